<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPaciente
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
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelId = New System.Windows.Forms.Label()
        Me.LabelHC = New System.Windows.Forms.Label()
        Me.TextBoxHC = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxApellidos = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxNombre = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxNIF = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBoxFechaN = New System.Windows.Forms.TextBox()
        Me.LabelEdad = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBoxSexo = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBoxProfesion = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBoxTelefono = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBoxMovil = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBoxCorreo = New System.Windows.Forms.TextBox()
        Me.CheckBoxCorreoConsentimiento = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabelAlerta1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBoxDireccion = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBoxCPostal = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBoxLocalidad = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBoxProvincia = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ComboBoxAseguradora = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ComboBoxMedico = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LabelTutor = New System.Windows.Forms.Label()
        Me.ButtonTutor = New System.Windows.Forms.Button()
        Me.ButtonQuitarTutor = New System.Windows.Forms.Button()
        Me.LabelCuenta = New System.Windows.Forms.Label()
        Me.ButtonCuenta = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBoxNotas = New System.Windows.Forms.TextBox()
        Me.TextBoxAntecedentes = New System.Windows.Forms.TextBox()
        Me.PanelAccesos = New System.Windows.Forms.FlowLayoutPanel()
        Me.ButtonAlertas = New System.Windows.Forms.Button()
        Me.ButtonImagenes = New System.Windows.Forms.Button()
        Me.ButtonDocumentos = New System.Windows.Forms.Button()
        Me.ButtonConsentimiento = New System.Windows.Forms.Button()
        Me.ButtonOdontograma = New System.Windows.Forms.Button()
        Me.ButtonCerrar = New System.Windows.Forms.Button()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.LabelMensajin = New System.Windows.Forms.Label()
        Me.TimerMensajin = New System.Windows.Forms.Timer(Me.components)
        Me.PanelAccesos.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "ID"
        '
        'LabelId
        '
        Me.LabelId.BackColor = System.Drawing.Color.White
        Me.LabelId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelId.Location = New System.Drawing.Point(110, 12)
        Me.LabelId.Name = "LabelId"
        Me.LabelId.Size = New System.Drawing.Size(80, 21)
        Me.LabelId.Tag = "0"
        Me.LabelId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelHC
        '
        Me.LabelHC.AutoSize = True
        Me.LabelHC.Location = New System.Drawing.Point(200, 15)
        Me.LabelHC.Name = "LabelHC"
        Me.LabelHC.Text = "HC"
        '
        'TextBoxHC
        '
        Me.TextBoxHC.Location = New System.Drawing.Point(230, 12)
        Me.TextBoxHC.MaxLength = 9
        Me.TextBoxHC.Name = "TextBoxHC"
        Me.TextBoxHC.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxHC.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Apellidos *"
        '
        'TextBoxApellidos
        '
        Me.TextBoxApellidos.Location = New System.Drawing.Point(110, 40)
        Me.TextBoxApellidos.MaxLength = 100
        Me.TextBoxApellidos.Name = "TextBoxApellidos"
        Me.TextBoxApellidos.Size = New System.Drawing.Size(250, 20)
        Me.TextBoxApellidos.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Nombre *"
        '
        'TextBoxNombre
        '
        Me.TextBoxNombre.Location = New System.Drawing.Point(110, 68)
        Me.TextBoxNombre.MaxLength = 50
        Me.TextBoxNombre.Name = "TextBoxNombre"
        Me.TextBoxNombre.Size = New System.Drawing.Size(250, 20)
        Me.TextBoxNombre.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "NIF"
        '
        'TextBoxNIF
        '
        Me.TextBoxNIF.Location = New System.Drawing.Point(110, 96)
        Me.TextBoxNIF.MaxLength = 20
        Me.TextBoxNIF.Name = "TextBoxNIF"
        Me.TextBoxNIF.Size = New System.Drawing.Size(120, 20)
        Me.TextBoxNIF.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "F. nacimiento *"
        '
        'TextBoxFechaN
        '
        Me.TextBoxFechaN.Location = New System.Drawing.Point(110, 124)
        Me.TextBoxFechaN.MaxLength = 10
        Me.TextBoxFechaN.Name = "TextBoxFechaN"
        Me.TextBoxFechaN.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxFechaN.TabIndex = 5
        '
        'LabelEdad
        '
        Me.LabelEdad.AutoSize = True
        Me.LabelEdad.Location = New System.Drawing.Point(200, 127)
        Me.LabelEdad.Name = "LabelEdad"
        Me.LabelEdad.Text = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Sexo *"
        '
        'ComboBoxSexo
        '
        Me.ComboBoxSexo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSexo.FormattingEnabled = True
        Me.ComboBoxSexo.Items.AddRange(New Object() {"HOMBRE", "MUJER"})
        Me.ComboBoxSexo.Location = New System.Drawing.Point(110, 152)
        Me.ComboBoxSexo.Name = "ComboBoxSexo"
        Me.ComboBoxSexo.Size = New System.Drawing.Size(100, 21)
        Me.ComboBoxSexo.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 183)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Profesión"
        '
        'TextBoxProfesion
        '
        Me.TextBoxProfesion.Location = New System.Drawing.Point(110, 180)
        Me.TextBoxProfesion.MaxLength = 50
        Me.TextBoxProfesion.Name = "TextBoxProfesion"
        Me.TextBoxProfesion.Size = New System.Drawing.Size(250, 20)
        Me.TextBoxProfesion.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 211)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Teléfono"
        '
        'TextBoxTelefono
        '
        Me.TextBoxTelefono.Location = New System.Drawing.Point(110, 208)
        Me.TextBoxTelefono.MaxLength = 30
        Me.TextBoxTelefono.Name = "TextBoxTelefono"
        Me.TextBoxTelefono.Size = New System.Drawing.Size(120, 20)
        Me.TextBoxTelefono.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 239)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Móvil"
        '
        'TextBoxMovil
        '
        Me.TextBoxMovil.Location = New System.Drawing.Point(110, 236)
        Me.TextBoxMovil.MaxLength = 30
        Me.TextBoxMovil.Name = "TextBoxMovil"
        Me.TextBoxMovil.Size = New System.Drawing.Size(120, 20)
        Me.TextBoxMovil.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 267)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Correo"
        '
        'TextBoxCorreo
        '
        Me.TextBoxCorreo.Location = New System.Drawing.Point(110, 264)
        Me.TextBoxCorreo.MaxLength = 100
        Me.TextBoxCorreo.Name = "TextBoxCorreo"
        Me.TextBoxCorreo.Size = New System.Drawing.Size(250, 20)
        Me.TextBoxCorreo.TabIndex = 10
        '
        'CheckBoxCorreoConsentimiento
        '
        Me.CheckBoxCorreoConsentimiento.AutoSize = True
        Me.CheckBoxCorreoConsentimiento.Location = New System.Drawing.Point(110, 292)
        Me.CheckBoxCorreoConsentimiento.Name = "CheckBoxCorreoConsentimiento"
        Me.CheckBoxCorreoConsentimiento.Size = New System.Drawing.Size(160, 17)
        Me.CheckBoxCorreoConsentimiento.TabIndex = 11
        Me.CheckBoxCorreoConsentimiento.Text = "Consiente recibir correo"
        Me.CheckBoxCorreoConsentimiento.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(380, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Alerta"
        '
        'LabelAlerta1
        '
        Me.LabelAlerta1.BackColor = System.Drawing.Color.White
        Me.LabelAlerta1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelAlerta1.Location = New System.Drawing.Point(470, 12)
        Me.LabelAlerta1.Name = "LabelAlerta1"
        Me.LabelAlerta1.Size = New System.Drawing.Size(245, 21)
        Me.LabelAlerta1.Tag = "0"
        Me.LabelAlerta1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelAlerta1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAlerta1.ForeColor = System.Drawing.Color.White
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(380, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Dirección"
        '
        'TextBoxDireccion
        '
        Me.TextBoxDireccion.Location = New System.Drawing.Point(470, 40)
        Me.TextBoxDireccion.MaxLength = 45
        Me.TextBoxDireccion.Name = "TextBoxDireccion"
        Me.TextBoxDireccion.Size = New System.Drawing.Size(245, 20)
        Me.TextBoxDireccion.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(380, 71)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "C. postal"
        '
        'TextBoxCPostal
        '
        Me.TextBoxCPostal.Location = New System.Drawing.Point(470, 68)
        Me.TextBoxCPostal.MaxLength = 10
        Me.TextBoxCPostal.Name = "TextBoxCPostal"
        Me.TextBoxCPostal.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxCPostal.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(380, 99)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Localidad"
        '
        'TextBoxLocalidad
        '
        Me.TextBoxLocalidad.Location = New System.Drawing.Point(470, 96)
        Me.TextBoxLocalidad.MaxLength = 50
        Me.TextBoxLocalidad.Name = "TextBoxLocalidad"
        Me.TextBoxLocalidad.Size = New System.Drawing.Size(245, 20)
        Me.TextBoxLocalidad.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(380, 127)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Provincia"
        '
        'TextBoxProvincia
        '
        Me.TextBoxProvincia.Location = New System.Drawing.Point(470, 124)
        Me.TextBoxProvincia.MaxLength = 25
        Me.TextBoxProvincia.Name = "TextBoxProvincia"
        Me.TextBoxProvincia.Size = New System.Drawing.Size(245, 20)
        Me.TextBoxProvincia.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(380, 155)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Aseguradora"
        '
        'ComboBoxAseguradora
        '
        Me.ComboBoxAseguradora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAseguradora.FormattingEnabled = True
        Me.ComboBoxAseguradora.Location = New System.Drawing.Point(470, 152)
        Me.ComboBoxAseguradora.Name = "ComboBoxAseguradora"
        Me.ComboBoxAseguradora.Size = New System.Drawing.Size(245, 21)
        Me.ComboBoxAseguradora.TabIndex = 16
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(380, 183)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Médico"
        '
        'ComboBoxMedico
        '
        Me.ComboBoxMedico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMedico.FormattingEnabled = True
        Me.ComboBoxMedico.Location = New System.Drawing.Point(470, 180)
        Me.ComboBoxMedico.Name = "ComboBoxMedico"
        Me.ComboBoxMedico.Size = New System.Drawing.Size(245, 21)
        Me.ComboBoxMedico.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(380, 211)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Tutor"
        '
        'LabelTutor
        '
        Me.LabelTutor.BackColor = System.Drawing.Color.White
        Me.LabelTutor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTutor.Location = New System.Drawing.Point(470, 208)
        Me.LabelTutor.Name = "LabelTutor"
        Me.LabelTutor.Size = New System.Drawing.Size(175, 21)
        Me.LabelTutor.Tag = "0"
        Me.LabelTutor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonTutor
        '
        Me.ButtonTutor.Location = New System.Drawing.Point(650, 207)
        Me.ButtonTutor.Name = "ButtonTutor"
        Me.ButtonTutor.Size = New System.Drawing.Size(30, 23)
        Me.ButtonTutor.TabIndex = 18
        Me.ButtonTutor.Text = "..."
        Me.ButtonTutor.UseVisualStyleBackColor = True
        '
        'ButtonQuitarTutor
        '
        Me.ButtonQuitarTutor.Location = New System.Drawing.Point(685, 207)
        Me.ButtonQuitarTutor.Name = "ButtonQuitarTutor"
        Me.ButtonQuitarTutor.Size = New System.Drawing.Size(30, 23)
        Me.ButtonQuitarTutor.TabIndex = 19
        Me.ButtonQuitarTutor.Text = "X"
        Me.ButtonQuitarTutor.UseVisualStyleBackColor = True
        '
        'LabelCuenta
        '
        Me.LabelCuenta.BackColor = System.Drawing.Color.White
        Me.LabelCuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelCuenta.Location = New System.Drawing.Point(470, 238)
        Me.LabelCuenta.Name = "LabelCuenta"
        Me.LabelCuenta.Size = New System.Drawing.Size(125, 21)
        Me.LabelCuenta.Tag = "0"
        Me.LabelCuenta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonCuenta
        '
        Me.ButtonCuenta.Image = Global.OdonGes.My.Resources.Resources.factura16x16
        Me.ButtonCuenta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCuenta.Location = New System.Drawing.Point(600, 236)
        Me.ButtonCuenta.Name = "ButtonCuenta"
        Me.ButtonCuenta.Size = New System.Drawing.Size(115, 25)
        Me.ButtonCuenta.TabIndex = 20
        Me.ButtonCuenta.Text = "Asociar cuenta"
        Me.ButtonCuenta.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonCuenta.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 323)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Notas"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(380, 323)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Antecedentes"
        '
        'TextBoxNotas
        '
        Me.TextBoxNotas.Location = New System.Drawing.Point(12, 340)
        Me.TextBoxNotas.Name = "TextBoxNotas"
        Me.TextBoxNotas.TabIndex = 21
        Me.TextBoxNotas.Multiline = True
        Me.TextBoxNotas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxNotas.Size = New System.Drawing.Size(350, 80)
        '
        'TextBoxAntecedentes
        '
        Me.TextBoxAntecedentes.Location = New System.Drawing.Point(380, 340)
        Me.TextBoxAntecedentes.Name = "TextBoxAntecedentes"
        Me.TextBoxAntecedentes.TabIndex = 22
        Me.TextBoxAntecedentes.Multiline = True
        Me.TextBoxAntecedentes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxAntecedentes.Size = New System.Drawing.Size(335, 80)
        '
        'PanelAccesos
        '
        Me.PanelAccesos.Controls.Add(Me.ButtonAlertas)
        Me.PanelAccesos.Controls.Add(Me.ButtonImagenes)
        Me.PanelAccesos.Controls.Add(Me.ButtonDocumentos)
        Me.PanelAccesos.Controls.Add(Me.ButtonConsentimiento)
        Me.PanelAccesos.Controls.Add(Me.ButtonOdontograma)
        Me.PanelAccesos.Location = New System.Drawing.Point(12, 432)
        Me.PanelAccesos.Name = "PanelAccesos"
        Me.PanelAccesos.Size = New System.Drawing.Size(530, 36)
        Me.PanelAccesos.TabIndex = 23
        '
        'ButtonAlertas
        '
        Me.ButtonAlertas.Name = "ButtonAlertas"
        Me.ButtonAlertas.Size = New System.Drawing.Size(98, 30)
        Me.ButtonAlertas.TabIndex = 24
        Me.ButtonAlertas.Text = "Alertas"
        Me.ButtonAlertas.UseVisualStyleBackColor = True
        '
        'ButtonImagenes
        '
        Me.ButtonImagenes.Name = "ButtonImagenes"
        Me.ButtonImagenes.Size = New System.Drawing.Size(98, 30)
        Me.ButtonImagenes.TabIndex = 25
        Me.ButtonImagenes.Text = "Imágenes"
        Me.ButtonImagenes.UseVisualStyleBackColor = True
        '
        'ButtonDocumentos
        '
        Me.ButtonDocumentos.Image = Global.OdonGes.My.Resources.Resources.documentos
        Me.ButtonDocumentos.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDocumentos.Name = "ButtonDocumentos"
        Me.ButtonDocumentos.Size = New System.Drawing.Size(98, 30)
        Me.ButtonDocumentos.TabIndex = 26
        Me.ButtonDocumentos.Text = "Documentos"
        Me.ButtonDocumentos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonDocumentos.UseVisualStyleBackColor = True
        '
        'ButtonConsentimiento
        '
        Me.ButtonConsentimiento.Image = Global.OdonGes.My.Resources.Resources.nuevo_documento
        Me.ButtonConsentimiento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonConsentimiento.Name = "ButtonConsentimiento"
        Me.ButtonConsentimiento.Size = New System.Drawing.Size(98, 30)
        Me.ButtonConsentimiento.TabIndex = 27
        Me.ButtonConsentimiento.Text = "Consentimiento"
        Me.ButtonConsentimiento.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonConsentimiento.UseVisualStyleBackColor = True
        '
        'ButtonOdontograma
        '
        Me.ButtonOdontograma.Name = "ButtonOdontograma"
        Me.ButtonOdontograma.Size = New System.Drawing.Size(98, 30)
        Me.ButtonOdontograma.TabIndex = 28
        Me.ButtonOdontograma.Text = "Odontograma"
        Me.ButtonOdontograma.UseVisualStyleBackColor = True
        '
        'ButtonCerrar
        '
        Me.ButtonCerrar.Location = New System.Drawing.Point(560, 434)
        Me.ButtonCerrar.Name = "ButtonCerrar"
        Me.ButtonCerrar.Size = New System.Drawing.Size(75, 30)
        Me.ButtonCerrar.TabIndex = 29
        Me.ButtonCerrar.Text = "Cerrar"
        Me.ButtonCerrar.UseVisualStyleBackColor = True
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.Image = Global.OdonGes.My.Resources.Resources.salvar
        Me.ButtonGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGrabar.Location = New System.Drawing.Point(640, 434)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(75, 30)
        Me.ButtonGrabar.TabIndex = 30
        Me.ButtonGrabar.Text = "Grabar"
        Me.ButtonGrabar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'LabelMensajin
        '
        Me.LabelMensajin.BackColor = System.Drawing.Color.Black
        Me.LabelMensajin.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelMensajin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMensajin.ForeColor = System.Drawing.Color.White
        Me.LabelMensajin.Location = New System.Drawing.Point(0, 474)
        Me.LabelMensajin.Name = "LabelMensajin"
        Me.LabelMensajin.Size = New System.Drawing.Size(730, 26)
        Me.LabelMensajin.Tag = "0"
        Me.LabelMensajin.Text = "LabelMensajin"
        Me.LabelMensajin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelMensajin.Visible = False
        '
        'TimerMensajin
        '
        Me.TimerMensajin.Interval = 10000
        '
        'FormPaciente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(730, 500)
        Me.Controls.Add(Me.LabelMensajin)
        Me.Controls.Add(Me.ButtonGrabar)
        Me.Controls.Add(Me.ButtonCerrar)
        Me.Controls.Add(Me.PanelAccesos)
        Me.Controls.Add(Me.TextBoxAntecedentes)
        Me.Controls.Add(Me.TextBoxNotas)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.ButtonCuenta)
        Me.Controls.Add(Me.LabelCuenta)
        Me.Controls.Add(Me.ButtonQuitarTutor)
        Me.Controls.Add(Me.ButtonTutor)
        Me.Controls.Add(Me.LabelTutor)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.ComboBoxMedico)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.ComboBoxAseguradora)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBoxProvincia)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBoxLocalidad)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBoxCPostal)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBoxDireccion)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.LabelAlerta1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.CheckBoxCorreoConsentimiento)
        Me.Controls.Add(Me.TextBoxCorreo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TextBoxMovil)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBoxTelefono)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBoxProfesion)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ComboBoxSexo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelEdad)
        Me.Controls.Add(Me.TextBoxFechaN)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBoxNIF)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBoxNombre)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxApellidos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxHC)
        Me.Controls.Add(Me.LabelHC)
        Me.Controls.Add(Me.LabelId)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormPaciente"
        Me.Text = "Paciente"
        Me.PanelAccesos.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelId As System.Windows.Forms.Label
    Friend WithEvents LabelHC As System.Windows.Forms.Label
    Friend WithEvents TextBoxHC As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxApellidos As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNIF As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFechaN As System.Windows.Forms.TextBox
    Friend WithEvents LabelEdad As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSexo As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxProfesion As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTelefono As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMovil As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCorreo As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxCorreoConsentimiento As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabelAlerta1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDireccion As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCPostal As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLocalidad As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBoxProvincia As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxAseguradora As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMedico As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents LabelTutor As System.Windows.Forms.Label
    Friend WithEvents ButtonTutor As System.Windows.Forms.Button
    Friend WithEvents ButtonQuitarTutor As System.Windows.Forms.Button
    Friend WithEvents LabelCuenta As System.Windows.Forms.Label
    Friend WithEvents ButtonCuenta As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNotas As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAntecedentes As System.Windows.Forms.TextBox
    Friend WithEvents PanelAccesos As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ButtonAlertas As System.Windows.Forms.Button
    Friend WithEvents ButtonImagenes As System.Windows.Forms.Button
    Friend WithEvents ButtonDocumentos As System.Windows.Forms.Button
    Friend WithEvents ButtonConsentimiento As System.Windows.Forms.Button
    Friend WithEvents ButtonOdontograma As System.Windows.Forms.Button
    Friend WithEvents ButtonCerrar As System.Windows.Forms.Button
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents LabelMensajin As System.Windows.Forms.Label
    Friend WithEvents TimerMensajin As System.Windows.Forms.Timer
End Class
