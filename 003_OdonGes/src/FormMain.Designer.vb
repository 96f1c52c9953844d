<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FicherosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPacientes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAseguradoras = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFestivos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTratamientos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuMedicamentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPlantillas = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEstadosCita = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTiposDocumentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConsentimientosPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuListadoNANA = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFase4SF = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuListadoCitas = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuMiUsuario = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCambioClave = New System.Windows.Forms.ToolStripMenuItem()
        Me.OdongesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinalizarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAdministrador = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUsuarios = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSincronizarUsuarios = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConfiHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConfiVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCargarLogo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuModificarRuta = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuScripts = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuBDVacia = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOperacionesDelicadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.TsbBloquear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.TsbPacientes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.TsbCalendario = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.TstBuscar = New System.Windows.Forms.ToolStripTextBox()
        Me.TsbBuscar = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TsslActivacion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TsslUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TsslPuesto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TsslVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TsslCitaCopiadaCortada = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.MenuImportarClientesCreagestion = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FicherosToolStripMenuItem, Me.ListadosToolStripMenuItem, Me.MenuMiUsuario, Me.OdongesToolStripMenuItem, Me.MenuAdministrador, Me.MenuOperacionesDelicadas})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(800, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FicherosToolStripMenuItem
        '
        Me.FicherosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPacientes, Me.MenuAseguradoras, Me.MenuFestivos, Me.MenuTratamientos, Me.MenuMedicamentos, Me.MenuPlantillas, Me.MenuEstadosCita, Me.MenuTiposDocumentos, Me.MenuConsentimientosPDF})
        Me.FicherosToolStripMenuItem.Name = "FicherosToolStripMenuItem"
        Me.FicherosToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.FicherosToolStripMenuItem.Text = "Ficheros"
        '
        'MenuPacientes
        '
        Me.MenuPacientes.Name = "MenuPacientes"
        Me.MenuPacientes.Size = New System.Drawing.Size(215, 22)
        Me.MenuPacientes.Text = "Pacientes"
        '
        'MenuAseguradoras
        '
        Me.MenuAseguradoras.Name = "MenuAseguradoras"
        Me.MenuAseguradoras.Size = New System.Drawing.Size(215, 22)
        Me.MenuAseguradoras.Text = "Aseguradoras"
        '
        'MenuFestivos
        '
        Me.MenuFestivos.Name = "MenuFestivos"
        Me.MenuFestivos.Size = New System.Drawing.Size(215, 22)
        Me.MenuFestivos.Text = "Festivos y licencias"
        '
        'MenuTratamientos
        '
        Me.MenuTratamientos.Name = "MenuTratamientos"
        Me.MenuTratamientos.Size = New System.Drawing.Size(215, 22)
        Me.MenuTratamientos.Text = "Tratamientos"
        '
        'MenuMedicamentos
        '
        Me.MenuMedicamentos.Name = "MenuMedicamentos"
        Me.MenuMedicamentos.Size = New System.Drawing.Size(215, 22)
        Me.MenuMedicamentos.Text = "Medicamentos"
        '
        'MenuPlantillas
        '
        Me.MenuPlantillas.Name = "MenuPlantillas"
        Me.MenuPlantillas.Size = New System.Drawing.Size(215, 22)
        Me.MenuPlantillas.Text = "Plantillas Agenda"
        '
        'MenuEstadosCita
        '
        Me.MenuEstadosCita.Name = "MenuEstadosCita"
        Me.MenuEstadosCita.Size = New System.Drawing.Size(215, 22)
        Me.MenuEstadosCita.Text = "Estados Cita"
        '
        'MenuTiposDocumentos
        '
        Me.MenuTiposDocumentos.Name = "MenuTiposDocumentos"
        Me.MenuTiposDocumentos.Size = New System.Drawing.Size(215, 22)
        Me.MenuTiposDocumentos.Text = "Gestión documental. Tipos"
        '
        'MenuConsentimientosPDF
        '
        Me.MenuConsentimientosPDF.Name = "MenuConsentimientosPDF"
        Me.MenuConsentimientosPDF.Size = New System.Drawing.Size(215, 22)
        Me.MenuConsentimientosPDF.Text = "Consentimientos PDF"
        '
        'ListadosToolStripMenuItem
        '
        Me.ListadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuListadoNANA, Me.MenuFase4SF, Me.MenuListadoCitas})
        Me.ListadosToolStripMenuItem.Name = "ListadosToolStripMenuItem"
        Me.ListadosToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ListadosToolStripMenuItem.Text = "Listados"
        '
        'MenuListadoNANA
        '
        Me.MenuListadoNANA.Name = "MenuListadoNANA"
        Me.MenuListadoNANA.Size = New System.Drawing.Size(276, 22)
        Me.MenuListadoNANA.Text = "NANA. Pacientes no acuden no avisan"
        '
        'MenuFase4SF
        '
        Me.MenuFase4SF.Name = "MenuFase4SF"
        Me.MenuFase4SF.Size = New System.Drawing.Size(276, 22)
        Me.MenuFase4SF.Text = "Fase 4 sin factura"
        '
        'MenuListadoCitas
        '
        Me.MenuListadoCitas.Name = "MenuListadoCitas"
        Me.MenuListadoCitas.Size = New System.Drawing.Size(276, 22)
        Me.MenuListadoCitas.Text = "Citas"
        '
        'MenuMiUsuario
        '
        Me.MenuMiUsuario.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuCambioClave})
        Me.MenuMiUsuario.Name = "MenuMiUsuario"
        Me.MenuMiUsuario.Size = New System.Drawing.Size(32, 20)
        Me.MenuMiUsuario.Text = "Yo"
        '
        'MenuCambioClave
        '
        Me.MenuCambioClave.Name = "MenuCambioClave"
        Me.MenuCambioClave.Size = New System.Drawing.Size(180, 22)
        Me.MenuCambioClave.Text = "Cambiar contraseña"
        '
        'OdongesToolStripMenuItem
        '
        Me.OdongesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AcercaDeToolStripMenuItem, Me.FinalizarToolStripMenuItem, Me.MenuManual})
        Me.OdongesToolStripMenuItem.Name = "OdongesToolStripMenuItem"
        Me.OdongesToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.OdongesToolStripMenuItem.Text = "Odonges"
        '
        'AcercaDeToolStripMenuItem
        '
        Me.AcercaDeToolStripMenuItem.Name = "AcercaDeToolStripMenuItem"
        Me.AcercaDeToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.AcercaDeToolStripMenuItem.Text = "Acerca de"
        '
        'FinalizarToolStripMenuItem
        '
        Me.FinalizarToolStripMenuItem.Name = "FinalizarToolStripMenuItem"
        Me.FinalizarToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.FinalizarToolStripMenuItem.Text = "Finalizar"
        '
        'MenuManual
        '
        Me.MenuManual.Name = "MenuManual"
        Me.MenuManual.Size = New System.Drawing.Size(126, 22)
        Me.MenuManual.Text = "Manual"
        '
        'MenuAdministrador
        '
        Me.MenuAdministrador.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuUsuarios, Me.MenuSincronizarUsuarios, Me.MenuConfiHorizontal, Me.MenuConfiVertical, Me.MenuCargarLogo, Me.ToolStripSeparator3, Me.MenuModificarRuta, Me.MenuScripts, Me.MenuBDVacia})
        Me.MenuAdministrador.Name = "MenuAdministrador"
        Me.MenuAdministrador.Size = New System.Drawing.Size(95, 20)
        Me.MenuAdministrador.Text = "Administrador"
        '
        'MenuUsuarios
        '
        Me.MenuUsuarios.Name = "MenuUsuarios"
        Me.MenuUsuarios.Size = New System.Drawing.Size(269, 22)
        Me.MenuUsuarios.Text = "Usuarios"
        '
        'MenuSincronizarUsuarios
        '
        Me.MenuSincronizarUsuarios.Name = "MenuSincronizarUsuarios"
        Me.MenuSincronizarUsuarios.Size = New System.Drawing.Size(269, 22)
        Me.MenuSincronizarUsuarios.Text = "Sincronizar usuarios con CreaGestión"
        '
        'MenuConfiHorizontal
        '
        Me.MenuConfiHorizontal.Name = "MenuConfiHorizontal"
        Me.MenuConfiHorizontal.Size = New System.Drawing.Size(269, 22)
        Me.MenuConfiHorizontal.Text = "Parámetros PC"
        '
        'MenuConfiVertical
        '
        Me.MenuConfiVertical.Name = "MenuConfiVertical"
        Me.MenuConfiVertical.Size = New System.Drawing.Size(269, 22)
        Me.MenuConfiVertical.Text = "Parámetros"
        '
        'MenuCargarLogo
        '
        Me.MenuCargarLogo.Name = "MenuCargarLogo"
        Me.MenuCargarLogo.Size = New System.Drawing.Size(269, 22)
        Me.MenuCargarLogo.Text = "Cargar logotipo"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(266, 6)
        '
        'MenuModificarRuta
        '
        Me.MenuModificarRuta.Name = "MenuModificarRuta"
        Me.MenuModificarRuta.Size = New System.Drawing.Size(269, 22)
        Me.MenuModificarRuta.Text = "Modificar ruta datos"
        '
        'MenuScripts
        '
        Me.MenuScripts.Name = "MenuScripts"
        Me.MenuScripts.Size = New System.Drawing.Size(269, 22)
        Me.MenuScripts.Text = "Cargar scripts BBDD"
        '
        'MenuBDVacia
        '
        Me.MenuBDVacia.Name = "MenuBDVacia"
        Me.MenuBDVacia.Size = New System.Drawing.Size(269, 22)
        Me.MenuBDVacia.Text = "Crear base datos vacía"
        '
        'MenuOperacionesDelicadas
        '
        Me.MenuOperacionesDelicadas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuImportarClientesCreagestion})
        Me.MenuOperacionesDelicadas.Name = "MenuOperacionesDelicadas"
        Me.MenuOperacionesDelicadas.Size = New System.Drawing.Size(137, 20)
        Me.MenuOperacionesDelicadas.Text = "Operaciones delicadas"
        Me.MenuOperacionesDelicadas.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.TsbBloquear, Me.ToolStripLabel2, Me.ToolStripSeparator1, Me.ToolStripLabel4, Me.TsbPacientes, Me.ToolStripLabel5, Me.TsbCalendario, Me.ToolStripLabel6, Me.ToolStripSeparator2, Me.ToolStripLabel3, Me.TstBuscar, Me.TsbBuscar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(800, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(10, 22)
        Me.ToolStripLabel1.Text = " "
        '
        'TsbBloquear
        '
        Me.TsbBloquear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbBloquear.Image = My.Resources.Resources.bloquear
        Me.TsbBloquear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbBloquear.Name = "TsbBloquear"
        Me.TsbBloquear.Size = New System.Drawing.Size(23, 22)
        Me.TsbBloquear.Text = "ToolStripButton1"
        Me.TsbBloquear.ToolTipText = "Bloquear el programa"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(10, 22)
        Me.ToolStripLabel2.Text = " "
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(10, 22)
        Me.ToolStripLabel4.Text = " "
        '
        'TsbPacientes
        '
        Me.TsbPacientes.Image = My.Resources.Resources.pacientes32x32
        Me.TsbPacientes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbPacientes.Name = "TsbPacientes"
        Me.TsbPacientes.Size = New System.Drawing.Size(77, 22)
        Me.TsbPacientes.Text = "Pacientes"
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(10, 22)
        Me.ToolStripLabel5.Text = " "
        '
        'TsbCalendario
        '
        Me.TsbCalendario.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbCalendario.Image = My.Resources.Resources.calendar
        Me.TsbCalendario.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbCalendario.Name = "TsbCalendario"
        Me.TsbCalendario.Size = New System.Drawing.Size(23, 22)
        Me.TsbCalendario.Text = "Calendario"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(10, 22)
        Me.ToolStripLabel6.Text = " "
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripLabel3.Text = "Buscador citas"
        '
        'TstBuscar
        '
        Me.TstBuscar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TstBuscar.Name = "TstBuscar"
        Me.TstBuscar.Size = New System.Drawing.Size(150, 25)
        ' Mono lays a hosted box out at its preferred width, which is 0 for an empty TextBox.
        Me.TstBuscar.TextBox.MinimumSize = Me.TstBuscar.Size
        '
        'TsbBuscar
        '
        Me.TsbBuscar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbBuscar.Image = My.Resources.Resources.lupa16x16
        Me.TsbBuscar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbBuscar.Name = "TsbBuscar"
        Me.TsbBuscar.Size = New System.Drawing.Size(23, 22)
        Me.TsbBuscar.Text = "Buscar citas"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsslActivacion, Me.TsslUsuario, Me.TsslPuesto, Me.TsslVersion, Me.TsslCitaCopiadaCortada})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 428)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(800, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TsslActivacion
        '
        Me.TsslActivacion.Image = My.Resources.Resources.app16x16
        Me.TsslActivacion.Name = "TsslActivacion"
        Me.TsslActivacion.Size = New System.Drawing.Size(97, 17)
        Me.TsslActivacion.Text = "TsslActivacion"
        '
        'TsslUsuario
        '
        Me.TsslUsuario.Image = My.Resources.Resources.llave16x16
        Me.TsslUsuario.Name = "TsslUsuario"
        Me.TsslUsuario.Size = New System.Drawing.Size(81, 17)
        Me.TsslUsuario.Text = "TsslUsuario"
        '
        'TsslPuesto
        '
        Me.TsslPuesto.Image = My.Resources.Resources.computer16x16
        Me.TsslPuesto.Name = "TsslPuesto"
        Me.TsslPuesto.Size = New System.Drawing.Size(77, 17)
        Me.TsslPuesto.Text = "TsslPuesto"
        '
        'TsslVersion
        '
        Me.TsslVersion.Name = "TsslVersion"
        Me.TsslVersion.Size = New System.Drawing.Size(63, 17)
        Me.TsslVersion.Text = "TsslVersión"
        '
        'TsslCitaCopiadaCortada
        '
        Me.TsslCitaCopiadaCortada.Name = "TsslCitaCopiadaCortada"
        Me.TsslCitaCopiadaCortada.Size = New System.Drawing.Size(114, 17)
        Me.TsslCitaCopiadaCortada.Text = "PORTAPAPELES CITA"
        Me.TsslCitaCopiadaCortada.Visible = False
        '
        'PanelLeft
        '
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Location = New System.Drawing.Point(0, 49)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(134, 379)
        Me.PanelLeft.TabIndex = 7
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.Location = New System.Drawing.Point(297, 137)
        Me.PictureBoxLogo.Name = "PictureBoxLogo"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(207, 177)
        Me.PictureBoxLogo.TabIndex = 17
        Me.PictureBoxLogo.TabStop = False
        Me.PictureBoxLogo.Visible = False
        '
        'MenuImportarClientesCreagestion
        '
        Me.MenuImportarClientesCreagestion.Name = "MenuImportarClientesCreagestion"
        Me.MenuImportarClientesCreagestion.Size = New System.Drawing.Size(230, 22)
        Me.MenuImportarClientesCreagestion.Text = "Importar clientes CreaGestión"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.PictureBoxLogo)
        Me.Controls.Add(Me.PanelLeft)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FormMain"
        Me.Text = "Odonges"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents FicherosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPacientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAseguradoras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFestivos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTratamientos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMedicamentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsbPacientes As System.Windows.Forms.ToolStripButton
    Friend WithEvents OdongesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcercaDeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinalizarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAdministrador As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuUsuarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuConfiHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuConfiVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCargarLogo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    Friend WithEvents TsslActivacion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TsslUsuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TsslPuesto As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TsbBloquear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents MenuManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMiUsuario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCambioClave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPlantillas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsslCitaCopiadaCortada As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuEstadosCita As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuListadoNANA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFase4SF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TstBuscar As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TsbBuscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuBDVacia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuModificarRuta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBoxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents MenuTiposDocumentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuConsentimientosPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TsbCalendario As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents MenuSincronizarUsuarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuListadoCitas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuScripts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsslVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuOperacionesDelicadas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuImportarClientesCreagestion As System.Windows.Forms.ToolStripMenuItem

End Class
