' Main MDI window of the application: its menu, toolbar and status-bar handlers open child
' windows, lock and unlock the session, manage the logo and the database file, and shut the
' program down. Most child windows are kept to a single instance by searching MdiChildren for a
' fixed Name before creating a new form, while agenda windows are matched by the owner id stored
' in the Tag of each agenda button. Shared state lives in module-level values such as ccMain,
' puestoId, dicUsuariosAgenda, UsuarioApp and the appointment clipboard ids, which these handlers
' read and update. Load builds the status bar, the agenda buttons and the logo, and CambioUsuario
' refreshes the user-dependent parts after load and after a successful unlock. Closing goes
' through CerrarAplicacion, which records the run, releases this station's session, may start the
' database compactor on the server station, and ends the process with End.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Imports GesFacProMini.ModuleMain

''' <summary>
''' Acts as the MDI container: the windows opened from its menus get MdiParent = Me and are found
''' again through MdiChildren, while the about box, the password forms and the local path settings
''' are shown modally instead.
''' </summary>
Public Class FormMain

    ''' <summary>
    ''' The menu item and the toolbar button both go through AccesoPacientes, so both paths share
    ''' the same single-instance check.
    ''' </summary>
    Private Sub MenuPacientes_Click(sender As Object, e As EventArgs) Handles MenuPacientes.Click

        AccesoPacientes()

    End Sub

    ''' <summary>
    ''' Single-instance pattern repeated by most menu handlers in this form: the loop looks for a
    ''' child whose Name is "Pacientes" and restores and raises it, and only when none is found is a
    ''' new FormPacientes created and given that Name. The Name given to the new form must equal the
    ''' string the loop tests, otherwise each click opens another copy.
    ''' </summary>
    Private Sub AccesoPacientes()

        ' The wait cursor is reset on both ways out, the early Exit Sub when a window is found and
        ' the normal end after Show.
        Me.Cursor = Cursors.WaitCursor
        'Compruebo si el childform de pacientes está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Pacientes" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        'Si no está abierto el childform de pacientes, cargo uno nuevo
        Dim childPacientes As New FormPacientes()
        ' MdiParent is set before Show so the form opens inside this window instead of as a
        ' separate top-level window.
        childPacientes.MdiParent = Me
        childPacientes.Name = "Pacientes"
        childPacientes.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same lookup-by-Name pattern as AccesoPacientes, keyed on "Aseguradoras"; the search string
    ''' and the assigned Name must stay identical.
    ''' </summary>
    Private Sub MenuAseguradoras_Click(sender As Object, e As EventArgs) Handles MenuAseguradoras.Click

        Me.Cursor = Cursors.WaitCursor
        'Compruebo si el childform de aseguradoras está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Aseguradoras" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de aseguradoras, cargo uno nuevo
        Dim childAseguradoras As New FormAseguradoras()
        childAseguradoras.MdiParent = Me
        childAseguradoras.Name = "Aseguradoras"
        childAseguradoras.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same single-instance pattern keyed on "Festivos"; the window behind it is FormFestivos.
    ''' </summary>
    Private Sub MenuFestivos_Click(sender As Object, e As EventArgs) Handles MenuFestivos.Click

        Me.Cursor = Cursors.WaitCursor
        'Compruebo si el childform de festivos está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Festivos" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de festivos y licencias, cargo uno nuevo
        Dim ChildFestivos As New FormFestivos()
        ChildFestivos.MdiParent = Me
        ChildFestivos.Name = "Festivos"
        ChildFestivos.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Keyed on "Tratamientos" although the form created is FormPlantillasTratamientos: the loop
    ''' matches the Name, not the type, so renaming either side alone breaks the single-instance
    ''' check.
    ''' </summary>
    Private Sub MenuTratamientos_Click(sender As Object, e As EventArgs) Handles MenuTratamientos.Click

        Me.Cursor = Cursors.WaitCursor
        'Compruebo si el childform de tratamientos está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Tratamientos" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de tratamientos, cargo uno nuevo
        Dim childTratamientos As New FormPlantillasTratamientos()
        childTratamientos.MdiParent = Me
        childTratamientos.Name = "Tratamientos"
        childTratamientos.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same single-instance pattern keyed on "Medicamentos".
    ''' </summary>
    Private Sub MenuMedicamentos_Click(sender As Object, e As EventArgs) Handles MenuMedicamentos.Click

        Me.Cursor = Cursors.WaitCursor
        'Compruebo si el childform de medicamentos está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Medicamentos" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de medicamentos, cargo uno nuevo
        Dim childmedicamentos As New FormMedicamentos()
        childmedicamentos.MdiParent = Me
        childmedicamentos.Name = "Medicamentos"
        childmedicamentos.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Toolbar twin of the patients menu item; both reach the same AccesoPacientes routine.
    ''' </summary>
    Private Sub TsbPacientes_Click(sender As Object, e As EventArgs) Handles TsbPacientes.Click

        AccesoPacientes()

    End Sub

    ''' <summary>
    ''' Uses the default instance of FormAcercaDe, so the same form object is reused across clicks,
    ''' unlike the activation status label, which creates its own instance and disposes it.
    ''' </summary>
    Private Sub AcercaDeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcercaDeToolStripMenuItem.Click

        Me.Cursor = Cursors.WaitCursor
        FormAcercaDe.ShowDialog()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The result of CerrarAplicacion is not needed here: when the user declines, nothing else
    ''' happens and the window stays open; when the user confirms, the process ends inside that
    ''' call.
    ''' </summary>
    Private Sub FinalizarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FinalizarToolStripMenuItem.Click

        CerrarAplicacion()

    End Sub

    ''' <summary>
    ''' The close is cancelled whenever CerrarAplicacion returns False. On confirmation
    ''' CerrarAplicacion ends the process itself with End, so a True result never comes back to this
    ''' handler.
    ''' </summary>
    Private Sub FormMain_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        If CerrarAplicacion() = False Then e.Cancel = True

    End Sub

    ''' <summary>
    ''' Asks for confirmation and then runs the shutdown sequence: store the last-run date, clear
    ''' this station's session flag, on the server station copy and start compacting the database,
    ''' close the messaging window if needed, close the billing module, dispose this form and End.
    ''' It returns False only when the user declines the close or declines to finish without
    ''' compacting; every other path ends the process.
    ''' </summary>
    Private Function CerrarAplicacion() As Boolean

        ' Any answer other than Yes goes to the Else branch and returns False, which is what lets
        ' the Closing handler cancel.
        If MessageBox.Show("¿Desea finalizar y cerrar la aplicación?", "Cerrar aplicación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor

            'Actualizo parámetro en base de datos FECHA ULTIMA EJECUCION
            Try
                ' Written first and inside the Try, so an exception here skips the session
                ' release, compaction and messaging steps, but execution still reaches the billing
                ' shutdown and End after the Catch.
                pConfiguracion("FECHA ULTIMA EJECUCION", "APLICACION", "TEXT", False) = Now.ToShortDateString

                'Desvinculo el equipo del inicio de sesión independientemente de la mensajería abierta
                Dim clsBd As New ClassBD
                ' Clears the session flag of this station only; the server check further down
                ' counts only the other stations whose flag is still True.
                clsBd.comandoSql = "UPDATE CONFI_HORIZONTAL SET SesionIniciada=@p1 WHERE Estacion=@p2"
                clsBd.listaParametros = New Dictionary(Of String, Object)
                clsBd.listaParametros.Add("@p1", False)
                clsBd.listaParametros.Add("@p2", puestoId)
                clsBd.respComando = clsBd.EjecutarComando(ccMain, clsBd.comandoSql, clsBd.listaParametros, False)
                ' A result below 1 is treated as failure: the user is warned, but the close
                ' carries on with the remaining steps.
                If clsBd.respComando < 1 Then
                    MsgBox("No se ha podido desvincular este equipo del inicio de sesión en la aplicación.", MsgBoxStyle.Critical)
                End If

                'Compactación BDD con Compactador2012.exe
                Dim nHorizontales As Integer = 0
                ' Only the station marked as server copies and compacts the database; every other
                ' station goes straight on to the messaging step.
                If puestoSoyElServidor = True Then

                    'Compruebo que no haya otros horizontales iniciados
                    clsBd.comandoSql = "SELECT COUNT(Estacion) FROM CONFI_HORIZONTAL WHERE (Estacion<>@p1) AND (SesionIniciada=@p2)"
                    clsBd.listaParametros = New Dictionary(Of String, Object)
                    clsBd.listaParametros.Add("@p1", puestoId)
                    clsBd.listaParametros.Add("@p2", True)
                    clsBd.respEscalar = clsBd.EjecutarEscalar(ccMain, clsBd.comandoSql, clsBd.listaParametros)
                    If clsBd.respEscalar IsNot Nothing Then
                        If IsNumeric(clsBd.respEscalar) = True Then
                            nHorizontales = CInt(clsBd.respEscalar)
                        End If
                    End If

                    ' With other sessions still open the user is asked what to do; answering No
                    ' resets the cursor and returns False, which keeps the application running
                    ' through the Closing handler's cancel, even though this station's session
                    ' flag was already cleared above.
                    If nHorizontales > 0 Then
                        If MessageBox.Show("Este ordenador tiene asignado el rol de servidor. Hay otros equipos con " & _
                                           nombreApp & " en ejecución. Cierre antes la aplicación en dichos ordenadores para poder compactar la base de datos." & vbNewLine & _
                                           "¿Desea finalizar sin compactar la base de datos?", "Compactar base de datos", _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then

                            Me.Cursor = Cursors.Default
                            Return False

                        Else
                            nHorizontales = 0
                        End If

                    End If

                    If nHorizontales = 0 Then

                        'Copio la BDD en zona de datos estática para evitar bloqueos a posteriori
                        Dim rutaCopiaBdd As String = WeekdayName(Weekday(Now, Microsoft.VisualBasic.FirstDayOfWeek.Monday), False, Microsoft.VisualBasic.FirstDayOfWeek.Monday) & _
                                                     "_" & nombreBBDD
                        ' Overwrite is True, so the copy made on the same weekday of the previous
                        ' week is replaced; this keeps at most seven such copies per database name
                        ' in carpetaBase, taken before the compactor starts working on the
                        ' original.
                        My.Computer.FileSystem.CopyFile(carpetaDatos & nombreBBDD, carpetaBase & rutaCopiaBdd, True)

                        'Se trata de una tarea lenta. Evito mensajes que interrumpen la compactación.
                        'Si se interrumpe este proceso la BDD resulta irrecuperable.
                        Dim ordenCompactador As String = ""
                        ' The compactor executable is looked up in the Utilidades folder under
                        ' carpetaLanletec.
                        Dim rutaCompactador As String = carpetaLanletec & "Utilidades\" & "Compactador2012.exe"
                        ' Three switches separated by spaces are passed: the data folder, the
                        ' database file name and a fixed /clave value.
                        ordenCompactador = "/ruta=" & carpetaDatos
                        ordenCompactador += " /basedatos=" & nombreBBDD
                        ordenCompactador += " /clave=DEFECTO"

                        ' The compactor is started without waiting for it. The End further down
                        ' then ends this process while the compactor is still working, so no step
                        ' between here and End may open the database again. Mono reads "\" in the
                        ' arguments as an escape, so the folder is handed on with the system's separator.
                        System.Diagnostics.Process.Start(rutaCompactador, ordenCompactador.Replace("\", Path.DirectorySeparatorChar))

                    End If

                End If

                'Si la mensajeria está abierta, la cierro (aviso al usuario de que se reiniciará la mensajería)
                If mensajeriaAbierta = True Then
                    ' Reads the per-machine setting whose key includes the computer name, with "?"
                    ' passed as default: an empty result closes the messaging window, "1" closes
                    ' it too, and any other value leaves it open.
                    Dim opcionCargarMensajeria As String = pConfiguracion.VerticalClave("CARGAR MENSAJERIA EN " & My.Computer.Name, "?", False)
                    If String.IsNullOrEmpty(opcionCargarMensajeria) = False Then
                        If opcionCargarMensajeria = "1" Then
                            ' OrdenCierreMDI is set before Close so the flag is already in place
                            ' when the messaging form's own closing code runs.
                            FormMensajeriaUDP.OrdenCierreMDI = True
                            FormMensajeriaUDP.Close()
                        End If
                    Else
                        FormMensajeriaUDP.OrdenCierreMDI = True
                        FormMensajeriaUDP.Close()
                    End If
                End If

            Catch ex As Exception
                ' Exceptions from any step in the Try are only shown to the user; execution
                ' continues to the billing shutdown and End, so the application still closes.
                MsgBox(ex.Message)
            End Try

            ' Placed outside the Try, so the billing module's close routine runs whenever
            ' facturacionPresente is True, whether or not the steps above failed.
            If facturacionPresente = True Then GesFacProMini.ModuleMain.CerrarCreagestion()

            Me.Cursor = Cursors.Default
            ' Mono's message boxes stay owned by this form: released now with its controls, their finalizers at End
            ' don't lay out its toolbar again with fonts already freed.
            Me.Dispose()
            End
        Else
            'Para evitar el cierre de la aplicación
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same single-instance pattern keyed on "Usuarios".
    ''' </summary>
    Private Sub MenuUsuarios_Click(sender As Object, e As EventArgs) Handles MenuUsuarios.Click

        Me.Cursor = Cursors.WaitCursor
        'Compruebo si el childform de usuarios está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Usuarios" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de Usuarios, cargo uno nuevo
        Dim childUsuarios As New FormUsuarios()
        childUsuarios.MdiParent = Me
        childUsuarios.Name = "Usuarios"
        childUsuarios.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Refreshes everything that depends on the logged-in user; called at load and after a
    ''' successful unlock in BloquearPrograma.
    ''' </summary>
    Private Sub CambioUsuario()

        ' The administration menu is shown to administrators only and hidden again when a
        ' non-administrator logs in.
        If UsuarioApp.EsAdministrador = True Then
            MenuAdministrador.Visible = True
        Else
            MenuAdministrador.Visible = False
        End If

        TsslUsuario.Text = String.Format("Usuario: {0}", UsuarioApp.NombreCorto)

        ' The messaging user list is synced only while that window is visible, selecting the entry
        ' whose value equals the current user's Id.
        If FormMensajeriaUDP.Visible Then
            FormMensajeriaUDP.ComboBoxUsuarios.SelectedValue = UsuarioApp.Id
        End If

    End Sub

    ''' <summary>
    ''' Builds the status bar, the agenda buttons, the logo and the menus that depend on
    ''' registration and on the billing module.
    ''' </summary>
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim EstadoFinal As String = "Aplicación: "
        ' Three activation states are shown: activated, demo finished, or demo with remaining
        ' days; for example DemoDiasRestantes = 12 gives "Aplicación: Modo DEMO. Nº días
        ' restantes: 12".
        If RegistradoOK = True Then
            EstadoFinal += "Activada."
            MenuBDVacia.Visible = False
        Else
            If DemoFinalizada = True Then
                EstadoFinal += "Fin modo DEMO."
            Else
                EstadoFinal += String.Format("Modo DEMO. Nº días restantes: {0}", DemoDiasRestantes)
            End If
            ' The empty-database menu is visible in both demo states and hidden once the
            ' application is activated.
            MenuBDVacia.Visible = True
        End If

        If RegistradoOK = True Then
            If pConfiguracion.VerticalExiste(ccMain, "OCULTAR MENU VACIAR BASE DATOS", "0", "BOOLEAN", "APLICACION") = "1" Then MenuBDVacia.Visible = False
        End If

        TsslActivacion.Text = EstadoFinal

        ' ProductVersion comes from the assembly's version attributes.
        TsslVersion.Text = "Versión: " & Me.ProductVersion

        TsslPuesto.Text = puestoNombre

        ' Agenda buttons are built once from dicUsuariosAgenda as it stands at load; no other
        ' place in this form rebuilds them, so later agenda changes show up only after the form is
        ' loaded again.
        CreaBotonesAgendas()

        CambioUsuario()

        ' The messaging window is opened at load only on stations with puestoMensajeria set, and
        ' CerrarAplicacion closes it again later.
        If puestoMensajeria = True Then FormMensajeriaUDP.Show()

        'Logo
        Dim nombreArchivoLogo As String = QueLogoCargar()

        ' An empty name from QueLogoCargar leaves the picture box without an image.
        If String.IsNullOrEmpty(nombreArchivoLogo) = True Then
            PictureBoxLogo.Image = Nothing
        Else
            ' The file is read through a stream and copied into a new Bitmap, so once both Using
            ' blocks end nothing keeps the logo file open; this lets the logo menu overwrite or
            ' delete Logo.jpg and Logo.png while the application is running.
            Using fs As New FileStream(nombreArchivoLogo, FileMode.Open, FileAccess.Read)
                Using img As Image = Image.FromStream(fs)
                    PictureBoxLogo.Image = New Bitmap(img)
                End Using
            End Using
        End If

        'Botón sincronización de usuarios con creagestión
        MenuSincronizarUsuarios.Text = String.Format("Sincronizar usuarios con {0}", nombreAppFacturacion)
        ' Shown once billing's start-up has read its setup file, also when it stopped because the billing database has
        ' no user yet: the users this menu copies are what it needs.
        If GesFacProMini.ModuleMain.ccMain <> "" Then
            MenuSincronizarUsuarios.Visible = True
        Else
            MenuSincronizarUsuarios.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Clicking the station label tries to obtain and store this station's IP address when none is
    ''' known yet.
    ''' </summary>
    Private Sub TsslPuesto_Click(sender As Object, e As EventArgs) Handles TsslPuesto.Click

        ' Acts only while puestoIp is empty; once an IP has been kept, further clicks do nothing.
        If String.IsNullOrEmpty(puestoIp) Then

            puestoIp = ObtenerIP()

            If String.IsNullOrEmpty(puestoIp) = False Then
                If MessageBox.Show(String.Format("¿Desea guardar la IP ({0}) obtenida en los parámetros?", puestoIp), _
                                   "Actualizar parámetro PC", _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    Me.Cursor = Cursors.WaitCursor

                    ' The label becomes "<station name>: IP-><ip>" before the update of
                    ' CONFI_HORIZONTAL for this station is sent.
                    TsslPuesto.Text = String.Format("{0}: IP->{1}", puestoNombre, puestoIp)
                    Dim clsBd As New ClassBD
                    clsBd.comandoSql = "UPDATE CONFI_HORIZONTAL SET IP=@p1 WHERE Estacion=@pID"
                    clsBd.listaParametros = New Dictionary(Of String, Object)
                    clsBd.listaParametros.Add("@p1", puestoIp)
                    clsBd.listaParametros.Add("@pID", puestoId)
                    clsBd.respComando = clsBd.EjecutarComando(ccMain, clsBd.comandoSql, clsBd.listaParametros, False)

                    Me.Cursor = Cursors.Default

                Else
                    ' Declining clears puestoIp again, so the next click asks ObtenerIP afresh
                    ' instead of reusing the unsaved value.
                    puestoIp = ""
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clicking the user label locks the program the same way as the lock toolbar button.
    ''' </summary>
    Private Sub TsslUsuario_Click(sender As Object, e As EventArgs) Handles TsslUsuario.Click

        BloquearPrograma()

    End Sub

    ''' <summary>
    ''' Locks the program: every MDI child is closed and the password form is shown modally until it
    ''' is dismissed.
    ''' </summary>
    Private Sub BloquearPrograma()

        'Cierre childforms
        For Each FormHijo In Me.MdiChildren
            ' MdiChildren returns an array of the children, so closing them inside the loop does
            ' not disturb the iteration.
            FormHijo.Close()
        Next

        Dim formClave As New FormClave
        formClave.cargando = False
        formClave.ShowDialog()
        ' Menus and the status bar are refreshed only when ClaveOK is True; otherwise they keep
        ' showing the previous user.
        If formClave.ClaveOK = True Then
            CambioUsuario()
        End If

    End Sub

    Private Sub TsbBloquear_Click(sender As Object, e As EventArgs) Handles TsbBloquear.Click

        BloquearPrograma()

    End Sub

    ''' <summary>
    ''' A fresh about window is created for this click and disposed after ShowDialog returns, so
    ''' nothing is kept between clicks.
    ''' </summary>
    Private Sub TsslActivacion_Click(sender As Object, e As EventArgs) Handles TsslActivacion.Click

        Dim MiFormAcercaDe As New FormAcercaDe
        MiFormAcercaDe.ShowDialog()
        MiFormAcercaDe.Dispose()

    End Sub

    ''' <summary>
    ''' Asks before opening the developer's manual page and does nothing when the user declines.
    ''' </summary>
    Private Sub MenuManual_Click(sender As Object, e As EventArgs) Handles MenuManual.Click

        If MessageBox.Show("¿Desea acceder a la web del desarrollador para descargar el manual de la aplicación?", _
                           "Manual de usuario", _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            ' Process.Start with an address hands it to the system's default handler for that kind
            ' of address.
            System.Diagnostics.Process.Start(miEmpresaUrlManual)
            Me.Cursor = Cursors.Default
        Else
            Exit Sub
        End If

    End Sub

    Private Sub MenuCambioClave_Click(sender As Object, e As EventArgs) Handles MenuCambioClave.Click

        ' A new instance per click, disposed once the modal dialog closes.
        Dim formCambioClave As New FormCambiaClave
        formCambioClave.ShowDialog()
        formCambioClave.Dispose()

    End Sub

    ''' <summary>
    ''' Adds one button per entry of dicUsuariosAgenda to PanelLeft, stacked from the top with 10 px
    ''' gaps; the key becomes the Tag and the value the caption.
    ''' </summary>
    Private Sub CreaBotonesAgendas()

        Dim contBotones As Integer = 0
        Dim PosY As Integer = 10
        Dim AltoBoton As Integer = 40

        For Each MiUsuario As KeyValuePair(Of Integer, String) In dicUsuariosAgenda

            Dim AgendaBoton As New Button
            ' Names run ButtonAgenda1, ButtonAgenda2 and so on in the dictionary's order; nothing
            ' in this form looks the buttons up by name.
            AgendaBoton.Name = String.Format("ButtonAgenda{0}", (contBotones + 1).ToString)
            AgendaBoton.Anchor = PanelLeft.Anchor
            AgendaBoton.Image = My.Resources.diario
            AgendaBoton.ImageAlign = ContentAlignment.MiddleLeft
            AgendaBoton.FlatStyle = FlatStyle.Flat
            AgendaBoton.FlatAppearance.BorderSize = 0
            AgendaBoton.TextAlign = ContentAlignment.MiddleRight
            ' Width is the panel width minus 20, which with Left = 10 leaves a 10 px margin on
            ' each side.
            AgendaBoton.Width = PanelLeft.Width - 20
            AgendaBoton.Height = AltoBoton
            AgendaBoton.Left = 10
            AgendaBoton.Text = MiUsuario.Value
            ' Tag carries the dictionary key; Click_Boton_Agenda reads it back with CInt to match
            ' an open agenda and to seed a new one.
            AgendaBoton.Tag = MiUsuario.Key
            AgendaBoton.Top = PosY
            ' One shared handler serves all agenda buttons; the sender tells which one was
            ' clicked.
            AddHandler AgendaBoton.Click, AddressOf Click_Boton_Agenda
            PanelLeft.Controls.Add(AgendaBoton)

            ' The step is the button height plus 10 px, so with 40 px buttons the tops are 10, 60,
            ' 110 and so on.
            PosY += (AgendaBoton.Height + 10)
            contBotones += 1
        Next

    End Sub

    ''' <summary>
    ''' Opens or raises the agenda of the user behind the clicked button, after checking that the
    ''' user has an hour-structure template.
    ''' </summary>
    Private Sub Click_Boton_Agenda(sender As Object, e As EventArgs)

        Dim clickButton As Button = CType(sender, Button)
        'Compruebo si el childform de la agenda correspondiente ya está abierto
        For Each FormHijo In Me.MdiChildren
            ' Agenda windows are matched by type and titularId instead of Name, because one agenda
            ' per user can be open at the same time.
            If TypeOf FormHijo Is FormAgenda Then
                Dim ChildSeleccionado As FormAgenda = FormHijo
                If ChildSeleccionado.titularId = CInt(clickButton.Tag) Then
                    'Si está abierto cargo el childform con el foco
                    ChildSeleccionado.Left = 0
                    ChildSeleccionado.Top = 0
                    ChildSeleccionado.BringToFront()
                    ChildSeleccionado.WindowState = FormWindowState.Normal
                    Exit Sub
                End If
            End If
        Next

        'Si el childform de la agenda de dicho usuario no está abierto, compruebo si
        'el usuario tiene hecha su plantilla de estructura de horas de la agenda
        If ComprobarExistenciaPlantillaAgenda(clickButton.Tag) = False Then
            Beep()
            If MessageBox.Show("El usuario seleccionado tiene activada la agenda pero aún carece de plantilla " & _
                         "de estructura de horas de la agenda" & vbNewLine & _
                         "¿Desea crear una plantilla ahora?", _
                         "Comprobando plantillas de agenda", _
                         MessageBoxButtons.YesNo, _
                         MessageBoxIcon.Question) = DialogResult.Yes Then
                AccesoPlantillas()
            Else
                Exit Sub
            End If
        Else
            'Si no está abierto el childform de la agenda correspondiente, cargo uno nuevo
            Dim childAgenda As New FormAgenda()
            childAgenda.titularId = clickButton.Tag
            childAgenda.titular = clickButton.Text
            ' CDate of the short date string drops the time of day, so the new agenda starts on
            ' today at midnight.
            childAgenda.fecha = CDate(Now.ToShortDateString)
            childAgenda.MdiParent = Me
            childAgenda.Show()
        End If

    End Sub

    Private Sub MenuPlantillas_Click(sender As Object, e As EventArgs) Handles MenuPlantillas.Click

        AccesoPlantillas()

    End Sub

    ''' <summary>
    ''' Opens or raises the agenda templates window, but only when at least one user has the agenda
    ''' enabled.
    ''' </summary>
    Private Sub AccesoPlantillas()

        Me.Cursor = Cursors.WaitCursor

        ' Stops before searching for the window when ComprobarUsuariosConAgenda has already told
        ' the user there is nothing to set up.
        If ComprobarUsuariosConAgenda() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'Compruebo si el childform de plantillas está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Plantillas" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de plantillas, cargo uno nuevo
        Dim childPlantillas As New FormPlantillas()
        childPlantillas.MdiParent = Me
        childPlantillas.Name = "Plantillas"
        childPlantillas.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows the explanation itself, so callers only need to stop when it returns False.
    ''' </summary>
    Private Function ComprobarUsuariosConAgenda() As Boolean

        If dicUsuariosAgenda.Count = 0 Then
            MessageBox.Show("No tiene usuario alguno con la agenda activada." & vbNewLine & _
                            "Edite al menos un usuario y active su agenda.", _
                            "Comprobaciones", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Clicking the clipboard label offers to empty the appointment clipboard, which holds either a
    ''' copied or a cut appointment id.
    ''' </summary>
    Private Sub TsslCitaCopiadaCortada_Click(sender As Object, e As EventArgs) Handles TsslCitaCopiadaCortada.Click

        ' The copy id is checked before the cut id, so when both are above zero this click deals
        ' with the copied appointment.
        If pIidCitaCopiar > 0 Then
            'Pregunto si vaciar el portapapeles citas
            If MessageBox.Show("¿Desea vaciar el portapapeles para citas que contiene una cita copiada?", _
                               "Vaciar portapapeles para citas", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                ' Setting the id to 0 is what marks the clipboard as empty; the label is hidden to
                ' match.
                pIidCitaCopiar = 0
                TsslCitaCopiadaCortada.Visible = False

            Else
                Exit Sub
            End If


        ElseIf pIdCitaCortar > 0 Then
            'Pregunto si vaciar el portapapeles citas
            If MessageBox.Show("¿Desea vaciar el portapapeles para citas que contiene una cita cortada?", _
                               "Vaciar portapapeles para citas", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                pIdCitaCortar = 0
                TsslCitaCopiadaCortada.Visible = False

            Else
                Exit Sub
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same single-instance pattern keyed on "EstadosCita".
    ''' </summary>
    Private Sub MenuEstadosCita_Click(sender As Object, e As EventArgs) Handles MenuEstadosCita.Click

        Me.Cursor = Cursors.WaitCursor

        'Compruebo si el childform de estados de cita está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "EstadosCita" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de estados citas, cargo uno nuevo
        Dim childEstadosCita As New FormEstadosCita()
        childEstadosCita.MdiParent = Me
        childEstadosCita.Name = "EstadosCita"
        childEstadosCita.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same single-instance pattern keyed on "Nana".
    ''' </summary>
    Private Sub MenuListadoNANA_Click(sender As Object, e As EventArgs) Handles MenuListadoNANA.Click

        Me.Cursor = Cursors.WaitCursor

        'Compruebo si el childform de NANA No acuden no avisan está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Nana" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de nana, cargo uno nuevo
        Dim CHildNana As New FormNana
        CHildNana.MdiParent = Me
        CHildNana.Name = "Nana"
        CHildNana.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same single-instance pattern keyed on "Fase4SF".
    ''' </summary>
    Private Sub MenuFase4SF_Click(sender As Object, e As EventArgs) Handles MenuFase4SF.Click

        Me.Cursor = Cursors.WaitCursor

        'Compruebo si el childform de Fase 4 sin factura está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Fase4SF" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de Fase 4 sin factura, cargo uno nuevo
        Dim Childf4sf As New FormFase4SF
        Childf4sf.MdiParent = Me
        Childf4sf.Name = "Fase4SF"
        Childf4sf.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The search box turns yellow while it has focus and back to white when it loses it.
    ''' </summary>
    Private Sub TstBuscar_GotFocus(sender As Object, e As EventArgs) Handles TstBuscar.GotFocus
        TstBuscar.BackColor = Color.Yellow
    End Sub

    Private Sub TstBuscar_LostFocus(sender As Object, e As EventArgs) Handles TstBuscar.LostFocus
        TstBuscar.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Enter starts a search only when the trimmed text has more than three characters: "abcd"
    ''' searches, while " abc " trims to three and does not.
    ''' </summary>
    Private Sub TstBuscar_KeyUp(sender As Object, e As KeyEventArgs) Handles TstBuscar.KeyUp
        If e.KeyCode = Keys.Enter Then
            If TstBuscar.Text.Trim.Length > 3 Then
                BuscarCitas()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands the search box text to the appointment locator, reusing an open locator or creating
    ''' one, and then clears the box.
    ''' </summary>
    Private Sub BuscarCitas()

        'Compruebo si el childform del localizador de citas está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "LOCALIZADOR_CITAS" Then

                ' The cast relies on the Name LOCALIZADOR_CITAS being given only to
                ' FormBuscadorCitas, as is done when a new locator is created below.
                Dim formBuscador As FormBuscadorCitas = FormHijo
                'Si está abierto cargo el childform con el foco
                If formBuscador.WindowState = FormWindowState.Minimized Then formBuscador.WindowState = FormWindowState.Normal

                ' An open locator reruns its search with the new text, passed untrimmed, and is
                ' raised; it is restored only when minimized, so a maximized window stays
                ' maximized.
                formBuscador.BuscarRegistros(TstBuscar.Text)
                formBuscador.BringToFront()
                formBuscador.Show()
                TstBuscar.Text = ""

                Exit Sub

            End If
        Next

        Dim childBuscador As New FormBuscadorCitas
        childBuscador.Name = "LOCALIZADOR_CITAS"
        ' For a new locator the text is handed over through buscar before Show.
        childBuscador.buscar = TstBuscar.Text
        childBuscador.MdiParent = Me
        childBuscador.Show()
        ' The box is cleared in both paths once its text has been handed over.
        TstBuscar.Text = ""

    End Sub

    ''' <summary>
    ''' Same threshold as pressing Enter: more than three characters after trimming.
    ''' </summary>
    Private Sub TsbBuscar_Click(sender As Object, e As EventArgs) Handles TsbBuscar.Click

        If TstBuscar.Text.Trim.Length > 3 Then
            BuscarCitas()
        End If

    End Sub

    ''' <summary>
    ''' Same single-instance pattern keyed on "CONFI_HORIZONTAL".
    ''' </summary>
    Private Sub MenuConfiHorizontal_Click(sender As Object, e As EventArgs) Handles MenuConfiHorizontal.Click

        Me.Cursor = Cursors.WaitCursor

        'Compruebo si el childform de configuración horizontal está abierta
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "CONFI_HORIZONTAL" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de consulta de la configuración horizontal, cargo uno nuevo
        Dim childAjustesEstacion As New FormConfiHorizontal
        childAjustesEstacion.MdiParent = Me
        childAjustesEstacion.Name = "CONFI_HORIZONTAL"
        childAjustesEstacion.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same single-instance pattern keyed on "CONFI_VERTICAL".
    ''' </summary>
    Private Sub MenuConfiVertical_Click(sender As Object, e As EventArgs) Handles MenuConfiVertical.Click

        Me.Cursor = Cursors.WaitCursor

        'Compruebo si el childform de configuración vertical está abierta
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "CONFI_VERTICAL" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform de consulta de la configuración vertical, cargo uno nuevo
        Dim childAjustesVertical As New FormConfiVertical
        childAjustesVertical.MdiParent = Me
        childAjustesVertical.Name = "CONFI_VERTICAL"
        ' Holding Shift while choosing the menu sets mostrarOcultos before Show; an already open
        ' window keeps the mode it was opened with.
        If My.Computer.Keyboard.ShiftKeyDown = True Then childAjustesVertical.mostrarOcultos = True
        childAjustesVertical.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Replaces the clinic logo with a chosen .jpg or .png, resized to fit configurable limits, and
    ''' mirrors the original file into a subfolder under carpetaDatos.
    ''' </summary>
    Private Sub MenuCargarLogo_Click(sender As Object, e As EventArgs) Handles MenuCargarLogo.Click

        Dim fileName As String = ""

        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.Filter = "Fichero de imágenes|*.jpg;*.png"
        openFileDialog1.FileName = ""
        openFileDialog1.Multiselect = False
        openFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Cursor = Cursors.WaitCursor

            Try
                Dim extensionLogo As String = ""
                Dim logoAnchoMax As Integer = 200
                Dim logoAltoMax As Integer = 150
                Dim contenidoCampoConfiVertical As String = Nothing

                'Parámetros de alto y ancho máximos del logotipo
                contenidoCampoConfiVertical = pConfiguracion.VerticalClave("MAX ANCHO LOGO", "200", False)
                ' An empty or non-numeric setting keeps the default of 200 px for the width and
                ' 150 px for the height.
                If String.IsNullOrEmpty(contenidoCampoConfiVertical) = False AndAlso IsNumeric(contenidoCampoConfiVertical) = True Then logoAnchoMax = CInt(contenidoCampoConfiVertical)
                contenidoCampoConfiVertical = pConfiguracion.VerticalClave("MAX ALTO LOGO", "150", False)
                If String.IsNullOrEmpty(contenidoCampoConfiVertical) = False AndAlso IsNumeric(contenidoCampoConfiVertical) = True Then logoAltoMax = CInt(contenidoCampoConfiVertical)

                fileName = openFileDialog1.FileName
                Dim rutaArchivo As String = Path.GetDirectoryName(fileName)
                Dim nombreArchivo As String = Path.GetFileNameWithoutExtension(fileName)
                ' The extension is lower-cased, so .JPG and .PNG are accepted; .jpeg and any other
                ' extension fall through to the unknown-extension message.
                extensionLogo = Path.GetExtension(fileName).ToLower
                Dim rutaArchivoDestinoAdatos As String = carpetaLocal & "RecetatorUSB\"
                Dim rutaArchivoDestinoLocalDatos As String = carpetaDatos & "RecetatorUSB\"

                ' JPEG branch: resize if needed and save as Logo.jpg, remove any Logo.png, then
                ' copy the original file into the subfolder.
                If extensionLogo = ".jpg" Then
                    'Procesamiento imagen jpg
                    Dim logoOriginal As Bitmap = CType(Image.FromFile(fileName), Bitmap)
                    Dim logoRedimensionado As Bitmap = Nothing

                    ' Wide or square images are limited by width only and tall ones by height
                    ' only; a 500×500 square with the defaults becomes 200×200.
                    If logoOriginal.Width >= logoOriginal.Height Then
                        'Horizontal
                        If logoOriginal.Width > logoAnchoMax Then
                            Dim porcentaje As Single = 0
                            Dim nuevoAlto As Integer = 0
                            ' Worked example: 800×400 with a 200 px limit gives porcentaje =
                            ' 200*100/800 = 25 and nuevoAlto = 400*25/100 = 100, so the logo
                            ' becomes 200×100; 300×101 gives 66.67 and 67.33, rounded to 67.
                            porcentaje = (logoAnchoMax * 100) / logoOriginal.Width
                            nuevoAlto = logoOriginal.Height * porcentaje / 100
                            logoRedimensionado = New Bitmap(logoAnchoMax, nuevoAlto)
                            Dim graf As Graphics = Graphics.FromImage(logoRedimensionado)
                            graf.SmoothingMode = SmoothingMode.AntiAlias
                            graf.InterpolationMode = InterpolationMode.HighQualityBicubic
                            graf.PixelOffsetMode = PixelOffsetMode.HighQuality
                            graf.DrawImage(logoOriginal, _
                                               New Rectangle(0, 0, logoRedimensionado.Width, logoRedimensionado.Height), _
                                               0, 0, logoOriginal.Width, logoOriginal.Height, _
                                               GraphicsUnit.Pixel)
                            ' The resized bitmap is written as Logo.jpg in carpetaDatos, replacing
                            ' any earlier file of that name.
                            logoRedimensionado.Save((carpetaDatos & "Logo.jpg").Replace("\", IO.Path.DirectorySeparatorChar), ImageFormat.Jpeg)

                        Else
                            ' Images within the limit are copied as they are instead of being
                            ' re-encoded.
                            My.Computer.FileSystem.CopyFile(fileName, carpetaDatos & "Logo.jpg", True)
                        End If

                    Else
                        'Vertical
                        If logoOriginal.Height > logoAltoMax Then
                            Dim porcentaje As Single = 0
                            Dim nuevoAncho As Integer = 0
                            ' Worked example: 300×600 with a 150 px height limit gives porcentaje
                            ' = 150*100/600 = 25 and nuevoAncho = 300*25/100 = 75, so the logo
                            ' becomes 75×150.
                            porcentaje = (logoAltoMax * 100) / logoOriginal.Height
                            nuevoAncho = logoOriginal.Width * porcentaje / 100
                            logoRedimensionado = New Bitmap(nuevoAncho, logoAltoMax)
                            Dim graf As Graphics = Graphics.FromImage(logoRedimensionado)
                            graf.SmoothingMode = SmoothingMode.AntiAlias
                            graf.InterpolationMode = InterpolationMode.HighQualityBicubic
                            graf.PixelOffsetMode = PixelOffsetMode.HighQuality
                            graf.DrawImage(logoOriginal, _
                                               New Rectangle(0, 0, logoRedimensionado.Width, logoRedimensionado.Height), _
                                               0, 0, logoOriginal.Width, logoOriginal.Height, _
                                               GraphicsUnit.Pixel)
                            logoRedimensionado.Save((carpetaDatos & "Logo.jpg").Replace("\", IO.Path.DirectorySeparatorChar), ImageFormat.Jpeg)
                        Else
                            My.Computer.FileSystem.CopyFile(fileName, carpetaDatos & "Logo.jpg", True)
                        End If

                    End If
                    'Elimino logo .png si existe
                    If My.Computer.FileSystem.FileExists(carpetaDatos & "Logo.png") Then
                        My.Computer.FileSystem.DeleteFile(carpetaDatos & "Logo.png")
                    End If
                    'Para recetatorUSB
                    My.Computer.FileSystem.CopyFile(fileName, carpetaDatos & "RecetatorUSB\LogoColegiado.jpg", True)
                    If My.Computer.FileSystem.FileExists(carpetaDatos & "RecetatorUSB\LogoColegiado.png") Then
                        My.Computer.FileSystem.DeleteFile(carpetaDatos & "RecetatorUSB\LogoColegiado.png")
                    End If
                    MsgBox("Logo sustituido satisfactoriamente.", MsgBoxStyle.Information)

                ElseIf extensionLogo = ".png" Then
                    'Procesamiento imagen png
                    Dim logoOriginal As Bitmap = CType(Image.FromFile(fileName), Bitmap)
                    Dim logoRedimensionado As Bitmap = Nothing

                    If logoOriginal.Width >= logoOriginal.Height Then
                        'Horizontal
                        If logoOriginal.Width > logoAnchoMax Then
                            Dim porcentaje As Single = 0
                            Dim nuevoAlto As Integer = 0
                            porcentaje = (logoAnchoMax * 100) / logoOriginal.Width
                            nuevoAlto = logoOriginal.Height * porcentaje / 100
                            logoRedimensionado = New Bitmap(logoAnchoMax, nuevoAlto)
                            Dim graf As Graphics = Graphics.FromImage(logoRedimensionado)
                            graf.SmoothingMode = SmoothingMode.AntiAlias
                            graf.InterpolationMode = InterpolationMode.HighQualityBicubic
                            graf.PixelOffsetMode = PixelOffsetMode.HighQuality
                            graf.DrawImage(logoOriginal, _
                                               New Rectangle(0, 0, logoRedimensionado.Width, logoRedimensionado.Height), _
                                               0, 0, logoOriginal.Width, logoOriginal.Height, _
                                               GraphicsUnit.Pixel)
                            ' A Bitmap built from width and height alone is 32-bit ARGB, so saving
                            ' it as PNG keeps any transparency drawn from the source.
                            logoRedimensionado.Save((carpetaDatos & "Logo.png").Replace("\", IO.Path.DirectorySeparatorChar), ImageFormat.Png)

                        Else
                            My.Computer.FileSystem.CopyFile(fileName, carpetaDatos & "Logo.png", True)
                        End If

                    Else
                        'Vertical
                        If logoOriginal.Height > logoAltoMax Then
                            Dim porcentaje As Single = 0
                            Dim nuevoAncho As Integer = 0
                            porcentaje = (logoAltoMax * 100) / logoOriginal.Height
                            nuevoAncho = logoOriginal.Width * porcentaje / 100
                            logoRedimensionado = New Bitmap(nuevoAncho, logoAltoMax)
                            Dim graf As Graphics = Graphics.FromImage(logoRedimensionado)
                            graf.SmoothingMode = SmoothingMode.AntiAlias
                            graf.InterpolationMode = InterpolationMode.HighQualityBicubic
                            graf.PixelOffsetMode = PixelOffsetMode.HighQuality
                            graf.DrawImage(logoOriginal, _
                                               New Rectangle(0, 0, logoRedimensionado.Width, logoRedimensionado.Height), _
                                               0, 0, logoOriginal.Width, logoOriginal.Height, _
                                               GraphicsUnit.Pixel)
                            logoRedimensionado.Save((carpetaDatos & "Logo.png").Replace("\", IO.Path.DirectorySeparatorChar), ImageFormat.Png)
                        Else
                            My.Computer.FileSystem.CopyFile(fileName, carpetaDatos & "Logo.png", True)
                        End If

                    End If
                    'Elimino logo .jpg si existe
                    If My.Computer.FileSystem.FileExists(carpetaDatos & "Logo.jpg") Then
                        My.Computer.FileSystem.DeleteFile(carpetaDatos & "Logo.jpg")
                    End If

                    'Para recetatorUSB
                    My.Computer.FileSystem.CopyFile(fileName, carpetaDatos & "RecetatorUSB\LogoColegiado.png", True)
                    If My.Computer.FileSystem.FileExists(carpetaDatos & "RecetatorUSB\LogoColegiado.jpg") Then
                        My.Computer.FileSystem.DeleteFile(carpetaDatos & "RecetatorUSB\LogoColegiado.jpg")
                    End If
                    MsgBox("Logo sustituido satisfactoriamente.", MsgBoxStyle.Information)

                Else
                    ' Reached only when a name typed into the dialog bypasses the filter with
                    ' another extension.
                    MsgBox("Extensión del archivo logo desconocida.", MsgBoxStyle.Critical)
                End If

            Catch ex As Exception
                ' Any failure in reading, resizing, saving, copying or deleting shows one generic
                ' message and is logged through SalvarError.
                MsgBox("Se ha producido un error al sustituir el logo demo por el de su clínica.", MsgBoxStyle.Critical)
                SalvarError("FormMain->ManuCargarLogo" & vbNewLine & ex.Message)
            End Try

            ' The cursor is reset after the Try, so it is restored whether the replacement worked
            ' or failed.
            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Replaces the live database with the initial template after two confirmations, keeping a
    ''' timestamped backup of the old file, and then ends the process.
    ''' </summary>
    Private Sub MenuBDVacia_Click(sender As Object, e As EventArgs) Handles MenuBDVacia.Click

        If MessageBox.Show("Se va a sustituir la base de datos actual por una vacía." & vbNewLine & _
                           "¿Está seguro de esta operación?", _
                           "Operación crítica", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            If MessageBox.Show("Perdone que insista. ¿Está seguro de sustituir la base de datos actual por una vacía?", _
                               "Confirmar operación crítica", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                Try
                    ' The backup is made only when the current database file exists; when it does
                    ' not, the template is copied straight in.
                    If My.Computer.FileSystem.FileExists(carpetaDatos & nombreBBDD) = True Then
                        ' The backup name is the short date followed by the long time with slashes
                        ' and colons removed, so its exact digits depend on the culture's date and
                        ' time formats.
                        Dim NombreCopiaBBD As String = Now.ToShortDateString & Now.ToLongTimeString
                        NombreCopiaBBD = NombreCopiaBBD.Replace("/", "")
                        NombreCopiaBBD = NombreCopiaBBD.Replace(":", "")
                        ' No overwrite flag: if a backup with the same name already exists,
                        ' CopyFile throws and, being in the same Try, the database is not
                        ' replaced.
                        My.Computer.FileSystem.CopyFile(carpetaDatos & nombreBBDD, carpetaBase & NombreCopiaBBD & ".bak")
                    End If
                    ' Overwrites the live database with the template file from carpetaBase.
                    My.Computer.FileSystem.CopyFile(carpetaBase & "OdongesInicial.accdb", carpetaDatos & nombreBBDD, True)
                    MsgBox("Operación realizada con éxito. A continuación la aplicación finalizará. Al ejecutarla de nuevo se cargará " & _
                           "con una base de datos vacía.", MsgBoxStyle.Information)
                    End
                Catch ex As Exception
                    ' Reached when either copy fails; the application keeps running with whatever
                    ' database is in place at that moment.
                    MsgBox("Se ha producido un error en la operación.", MsgBoxStyle.Critical)
                    SalvarError("FormMain :: MenuBBDDvacia_Click" & vbNewLine & ex.Message)
                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Shown through the default instance of FormConfiLocal as a modal dialog.
    ''' </summary>
    Private Sub MenuModificarRuta_Click(sender As Object, e As EventArgs) Handles MenuModificarRuta.Click

        FormConfiLocal.ShowDialog()

    End Sub

    ''' <summary>
    ''' Same single-instance pattern keyed on "TiposDocumentos".
    ''' </summary>
    Private Sub MenuTiposDocumentos_Click(sender As Object, e As EventArgs) Handles MenuTiposDocumentos.Click

        Me.Cursor = Cursors.WaitCursor

        'Compruebo si el childform está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "TiposDocumentos" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform, cargo uno nuevo
        Dim childTiposDocumentos As New FormGesDocTipos()
        childTiposDocumentos.MdiParent = Me
        childTiposDocumentos.Name = "TiposDocumentos"
        childTiposDocumentos.Show()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub MenuConsentimientosPDF_Click(sender As Object, e As EventArgs) Handles MenuConsentimientosPDF.Click

        Me.Cursor = Cursors.WaitCursor

        'Compruebo si el childform está abierto
        For Each FormHijo In Me.MdiChildren
            ' Keyed on "ConsentimientosTxt" for the consent menu; the Name assigned to the new
            ' form below must match it.
            If FormHijo.Name = "ConsentimientosTxt" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform, cargo uno nuevo
        Dim childConsentimientoTxt As New FormConsentimientosTxt()
        childConsentimientoTxt.MdiParent = Me
        childConsentimientoTxt.Name = "ConsentimientosTxt"
        childConsentimientoTxt.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same single-instance pattern keyed on "Calendario", preceded by its own check that at least
    ''' one user has the agenda enabled.
    ''' </summary>
    Private Sub TsbCalendario_Click(sender As Object, e As EventArgs) Handles TsbCalendario.Click

        Me.Cursor = Cursors.WaitCursor

        ' Unlike AccesoPlantillas this check is written inline, so it resets the cursor itself
        ' before leaving.
        If dicUsuariosAgenda.Count = 0 Then
            MessageBox.Show("No se ha encontrado usuario alguno con la agenda activa.", _
                            "Comprobaciones", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'Compruebo si el childform está abierto
        For Each FormHijo In Me.MdiChildren
            If FormHijo.Name = "Calendario" Then
                'Si está abierto cargo el childform con el foco
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        'Si no está abierto el childform, cargo uno nuevo
        Dim childNuevo As New FormCalendario()
        childNuevo.MdiParent = Me
        childNuevo.Name = "Calendario"
        childNuevo.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Copies this application's users onto the billing application's operators, one UPDATE per
    ''' user row, after the user confirms.
    ''' </summary>
    Private Sub MenuSincronizarUsuarios_Click(sender As Object, e As EventArgs) Handles MenuSincronizarUsuarios.Click

        If MessageBox.Show(String.Format("Este proceso reemplaza los usuarios de {0} por los usuarios de {1} para que haya " & _
                           "coincidencia entre ambas aplicaciones.", nombreAppFacturacion, nombreApp) & vbNewLine & _
                           "¿Desea ejecutar el proceso de sincronización?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

            Me.Cursor = Cursors.WaitCursor

            Dim nombreUsuarioCreaGestion As String = ""
            Dim nivelPermisos As Byte = 0
            Dim claveUsuario As String = ""
            Dim accesoAppFacturacion As Boolean = False
            Dim activoEnApp As Boolean = False
            Dim idUsuarioApp As Integer = 0

            Dim clsBd As New ClassBD
            Dim tablaUsuarios As New DataTable
            Dim problemasActualizacion As Boolean = False

            Using tablaUsuarios

                ' Rows are read from this application's USUARIOS table through ccMain, while the
                ' updates below go through the billing module's ccMain.
                tablaUsuarios = clsBd.ObtenerTabla(ccMain, "USUARIOS", True, False, "")

                ' A table of Nothing skips the loop, leaves problemasActualizacion False and so
                ' still reports success.
                If tablaUsuarios IsNot Nothing Then

                    For Each fila As DataRow In tablaUsuarios.Rows

                        'Asigno valores variables en la iteración
                        If CStr(fila("Nombre")) = "LIBRE" Then

                            nombreUsuarioCreaGestion = "LIBRE"
                            nivelPermisos = 1
                            claveUsuario = ""
                            accesoAppFacturacion = True
                            activoEnApp = True
                            idUsuarioApp = fila("Id")

                        Else

                            nombreUsuarioCreaGestion = fila("NombreCorto")
                            If CBool(fila("EsAdministrador")) = True Then
                                nivelPermisos = 0
                            Else
                                nivelPermisos = 1
                            End If
                            claveUsuario = fila("Clave")
                            accesoAppFacturacion = fila("EjecutarPrograma")
                            activoEnApp = fila("Activo")
                            idUsuarioApp = fila("Id")

                        End If

                        'Preparo los datos en la BDD de CreaGestión
                        clsBd.comandoSql = "UPDATE OPERARIOS SET Nombre=@pNombre,Nivel=@pNivel,Clave=@pClave,Acceso=@pAcceso," & _
                                           "Activo=@pActivo,IdUsuarioAppVinculada=@pIdUsuarioApp WHERE Id=@pId"
                        clsBd.listaParametros = New Dictionary(Of String, Object)
                        clsBd.listaParametros.Add("@pNombre", nombreUsuarioCreaGestion)
                        clsBd.listaParametros.Add("@pNivel", nivelPermisos)
                        clsBd.listaParametros.Add("@pClave", claveUsuario)
                        clsBd.listaParametros.Add("@pAcceso", accesoAppFacturacion)
                        clsBd.listaParametros.Add("@pActivo", activoEnApp)
                        clsBd.listaParametros.Add("@pIdUsuarioApp", idUsuarioApp)
                        clsBd.listaParametros.Add("@pId", idUsuarioApp)

                        'Actualizo los datos en BDD externa CreaGestión
                        If clsBd.EjecutarComando(GesFacProMini.ModuleMain.ccMain, clsBd.comandoSql, clsBd.listaParametros, False) = 0 Then
                            If nombreUsuarioCreaGestion <> "LIBRE" Then
                                MsgBox(String.Format("Se ha producido un error en la sincronización de usuarios con el usuario: {0}", _
                                                     nombreUsuarioCreaGestion), MsgBoxStyle.Critical)
                            End If
                            problemasActualizacion = True
                            Exit For
                        End If

                    Next

                End If

            End Using


            Me.Cursor = Cursors.Default
            ' The success message, asking for a restart, appears only when every row updated at
            ' least one operator.
            If problemasActualizacion = False Then
                MsgBox("Proceso finalizado satisfactoriamente" & vbNewLine & "Reinicie para aplicar los cambios.", MsgBoxStyle.Information)
            End If

        End If


    End Sub


    ''' <summary>
    ''' No single-instance check: each click opens another listing window.
    ''' </summary>
    Private Sub MenuListadoCitas_Click(sender As Object, e As EventArgs) Handles MenuListadoCitas.Click

        Me.Cursor = Cursors.WaitCursor
        Dim ChildlistadoCitas As New FormListadoCitas
        ChildlistadoCitas.MdiParent = Me
        ChildlistadoCitas.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' No single-instance check here either: each click opens another script window.
    ''' </summary>
    Private Sub MenuScripts_Click(sender As Object, e As EventArgs) Handles MenuScripts.Click

        Me.Cursor = Cursors.WaitCursor
        Dim Childscriptsbd As New FormScriptBd
        Childscriptsbd.MdiParent = Me
        Childscriptsbd.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Only an explicit Yes continues; the import window then opens without MdiParent, as a
    ''' separate top-level form.
    ''' </summary>
    Private Sub MenuImportarClientesCreagestion_Click(sender As Object, e As EventArgs) Handles MenuImportarClientesCreagestion.Click

        If MessageBox.Show(String.Format("Este proceso importará los clientes de CreaGestión como pacientes de OdonGes.{0}" & _
                           "Los actuales pacientes de OdonGes serán reemplazados.{0}" & _
                           "¿Está seguro de continuar con este proceso?", vbNewLine), _
                           "Importar clientes CreaGestión", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim ChildImportarClientes As New FormImportarCrea
        ChildImportarClientes.Show()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shift plus a double-click on the menu bar shows or hides the sensitive-operations menu,
    ''' toggling on each such double-click.
    ''' </summary>
    Private Sub MenuStrip1_DoubleClick(sender As Object, e As EventArgs) Handles MenuStrip1.DoubleClick

        If My.Computer.Keyboard.ShiftKeyDown = True Then
            MenuOperacionesDelicadas.Visible = Not MenuOperacionesDelicadas.Visible
        End If

    End Sub

End Class
