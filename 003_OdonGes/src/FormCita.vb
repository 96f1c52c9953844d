''' <summary>
''' Dialog for creating or editing one agenda appointment held in eCita, and the point where
''' appointments are cut, copied and pasted between slots. Load sets which buttons are visible and
''' fills the controls from eCita through PresentaDatos. Edits raise hayCambios through the
''' TextChanged handlers and the patient selector. Aceptar validates with Comprobaciones, copies the
''' control values back into eCita, checks that the interval is free, and then inserts or updates
''' through ClassAgenda. The clipboard state in pIdCitaCortar, pIidCitaCopiar and citaPortapapeles
''' lives outside the form, so one instance can cut or copy and a later one can paste; seGrabo is
''' left public for whoever opened the dialog.
''' </summary>
Public Class FormCita
    ''' <summary>
    ''' Appointment shown and edited by the dialog; it must be set before the form loads, because
    ''' Load and PresentaDatos read it, and Id 0 marks a new appointment both there and in
    ''' ButtonAceptar_Click.
    ''' </summary>
    Public eCita As New ClassEntidadCita
    ''' <summary>
    ''' Set True after a successful insert, update or delete, and also when the dialog is closed
    ''' after a failed interval check.
    ''' </summary>
    Public seGrabo As Boolean = False
    Dim padChar As Char = "0"
    ''' <summary>
    ''' Raised when ComprobarIntervaloLibreCita refuses the times; CerrarFormulario then clears the
    ''' pending cut or copy, and a later successful save resets it.
    ''' </summary>
    Dim enIntervaloNoDisponible As Boolean = False
    ''' <summary>
    ''' Set by ControlDeCambios and by the patient selector; cleared after Load and after a
    ''' successful save, so CerrarFormulario only asks for confirmation about real edits.
    ''' </summary>
    Dim hayCambios As Boolean = False ' Para controlar que se debe grabar antes de salir

#Region "Mensajin"
    ''' <summary>
    ''' Shows a short-lived message, red by default or green-yellow when Color is False; it
    ''' disappears on the next timer tick or when the label is clicked.
    ''' </summary>
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        ' Disabling before re-enabling restarts the countdown, so a new message gets a full
        ' interval even if an older one was still showing.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(sender As System.Object, e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(sender As System.Object, e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
#End Region

#Region "load"
    Private Sub FormCita_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim resolucion As Rectangle = My.Computer.Screen.Bounds
        ' Integer division centres the dialog on the primary screen; e.g. a 1920-pixel-wide screen
        ' and an 800-pixel form give (1920 - 800) \ 2 = 560.
        Dim posx As Integer = (resolucion.Width - Me.Width) \ 2
        Dim posy As Integer = (resolucion.Height - Me.Height) \ 2
        Me.Location = New System.Drawing.Point(posx, posy)

        UcSeleccionarHora.Visible = False
        ' The time picker is an overlay at a fixed spot, hidden until one of the time labels is
        ' clicked.
        UcSeleccionarHora.Location = New Point(44, 26)

        ' A new appointment has no stored record yet, so every action that works on an existing
        ' one is hidden.
        If eCita.Id = 0 Then
            ' Ocultamos botones
            ButtonOdontograma.Visible = False
            ButtonPaciente.Visible = False
            ButtonCortar.Visible = False
            ButtonCopiar.Visible = False
            ButtonPegar.Visible = False
            ButtonBorrar.Visible = False
        Else
            If UsuarioApp.AccesoOdontograma Then
                ButtonOdontograma.Visible = True
            Else
                ButtonOdontograma.Visible = False
            End If
        End If
        ' Pegado
        ButtonPegar.Left = ButtonCortar.Left
        ButtonPegar.Visible = False
        If pIdCitaCortar > 0 Or pIidCitaCopiar > 0 Then
            ButtonCortar.Visible = False
            ButtonCopiar.Visible = False
            ButtonPegar.Visible = True
        End If
        PresentaDatos()
        ' Filling the text boxes in PresentaDatos fires ControlDeCambios, so the flag is cleared
        ' afterwards to avoid a false "unsaved changes" prompt.
        hayCambios = False
    End Sub
    ''' <summary>
    ''' Agenda, date and times are always shown; patient fields are filled only for an existing
    ''' appointment or when pasting (pegarCita True), since a new slot carries nothing else.
    ''' </summary>
    Private Sub PresentaDatos(Optional pegarCita As Boolean = False)
        LabelTitularAgenda.Text = eCita.Titular
        LabelFecha.Text = FormateaFechaLarga(eCita.Fecha)
        ' Times are left-padded with '0' to five characters; e.g. "9:30" becomes "09:30".
        LabHoraI.Text = eCita.HoraI.PadLeft(5, padChar)
        LabHoraF.Text = eCita.HoraF.PadLeft(5, padChar)
        If eCita.Id > 0 Or pegarCita Then
            TexNombre.Text = eCita.Paciente
            TexMovil.Text = eCita.Movil
            TexTelefono.Text = eCita.Telefono
            TexMotivoC.Text = eCita.Motivo
            TexNotas.Text = eCita.Notas
            Dim textoEstado As String = "SIN DEFINIR"
            ' An entry of dicEstados is read through a Hashtable built from it to get its
            ' "LEYENDA"; a state id that is not present keeps "SIN DEFINIR".
            If dicEstados.ContainsKey(eCita.EstadoId) Then
                textoEstado = (New Hashtable(dicEstados.Item(eCita.EstadoId)))("LEYENDA").ToString
            End If
            LabLEstado.Text = textoEstado
            ' A patient linked to the file (PacienteId > 0) locks the name and shows it in blue; a
            ' free-typed name stays editable.
            If eCita.PacienteId > 0 Then
                TexNombre.BackColor = Color.LightSkyBlue
                TexNombre.ReadOnly = True
            Else
                TexNombre.BackColor = Color.White
                TexNombre.ReadOnly = False
            End If
        Else
            LabLEstado.Text = "SIN DEFINIR"
        End If
    End Sub
#End Region

#Region "Selector Estado"
    ''' <summary>
    ''' Opens the generic selector modally on the "ESTADOSCITA" list, showing Leyenda keyed by Id,
    ''' at the top of the screen aligned with this form's left edge clamped to 0.
    ''' </summary>
    Private Sub LlamarSeleccionadorEstado()
        Dim formN As New FormSeleccionador
        formN.queQuiero = "ESTADOSCITA"
        formN.campo = "Leyenda"
        formN.campoId = "Id"
        If Me.Left < 0 Then
            formN.posX = 0
        Else
            formN.posX = Me.Left
        End If
        formN.posY = 0
        formN.ShowDialog()
        ' Only a positive id is applied, so cancelling leaves the state unchanged; the label text
        ' change then marks hayCambios.
        If CInt(formN.seleccionadoId) > 0 Then
            LabLEstado.Text = formN.seleccionado
            eCita.EstadoId = formN.seleccionadoId
        End If
        formN.Dispose()
    End Sub
    Private Sub ButtonSeleccionarEstado_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSeleccionarEstado.Click
        LlamarSeleccionadorEstado()
    End Sub
    Private Sub LabLEstado_Click(sender As System.Object, e As System.EventArgs) Handles LabLEstado.Click
        LlamarSeleccionadorEstado()
    End Sub
#End Region

#Region "Selector Paciente"
    Private Sub ButtonSeleccionarPaciente_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSeleccionarPaciente.Click
        IniciarSeleccionadorPaciente()
    End Sub
    ''' <summary>
    ''' Opens the patient list in capture mode. When no patient is linked and a name was typed, that
    ''' name must pass ComprobarFormateoPaciente and is passed as the search text together with both
    ''' phones; otherwise the selector is not shown.
    ''' </summary>
    Private Sub IniciarSeleccionadorPaciente()
        Dim formN As New FormPacientes
        If eCita.PacienteId = 0 And Not String.IsNullOrEmpty(TexNombre.Text.Trim) Then
            If ComprobarFormateoPaciente(TexNombre.Text) Then
                formN.cadenaBusqueda = TexNombre.Text
                formN.CitaPacienteMovil = TexMovil.Text
                formN.CitaPacienteTelefono = TexTelefono.Text
            Else
                Beep()
                Mensajin("FORMATO NOMBRE PACIENTE INCORRECTO. RECUERDE 'APELLIDOS, NOMBRE'", True)
                formN.Dispose()
                Exit Sub
            End If
        End If
        formN.modoCaptura = True
        formN.StartPosition = FormStartPosition.CenterScreen
        formN.ShowDialog()
        ' A non-Nothing Epaciente means a patient was chosen; its id, "Apellidos, Nombre" and
        ' phones replace the appointment's values and the text boxes.
        If formN.Epaciente IsNot Nothing Then
            eCita.PacienteId = formN.Epaciente.PacienteCp
            eCita.Paciente = formN.Epaciente.PacienteApellidos & ", " & formN.Epaciente.PacienteNombre
            eCita.Telefono = formN.Epaciente.PacienteTelefono
            eCita.Movil = formN.Epaciente.PacienteMovil
            If formN.Epaciente.PacienteMedicoId > 0 Then
                ' Only a warning: the patient is still accepted when the agenda owner is a doctor
                ' different from the patient's preferred one.
                If eCita.TitularEsMedico And Not formN.Epaciente.PacienteMedicoId = eCita.TitularId Then
                    Mensajin("EL MÉDICO PREFERIDO DEL PACIENTE NO CONCUERDA CON EL DE LA AGENDA")
                End If
            End If

            TexNombre.Text = eCita.Paciente
            TexTelefono.Text = eCita.Telefono
            TexMovil.Text = eCita.Movil
            TexNombre.BackColor = Color.LightSkyBlue
            TexNombre.ReadOnly = True
            ' Set explicitly because the linked id can change while the displayed name stays
            ' identical, in which case TextChanged would not fire.
            hayCambios = True ' Para detectar los cambios antes de salir
        End If
        formN.Dispose()
    End Sub
#End Region

#Region "hora"
    ''' <summary>
    ''' Shared by both time labels: the clicked label becomes the picker's ObjetoDestino, its text
    ''' the starting hour, and the appointment's Intervalo the step, before Carga runs and the
    ''' overlay is shown on top.
    ''' </summary>
    Private Sub PresentarHora(sender As Object, e As System.EventArgs) Handles LabHoraI.Click, LabHoraF.Click
        Dim lb As Label = sender
        UcSeleccionarHora.ObjetoDestino = lb
        UcSeleccionarHora.SumarMinuto = False
        UcSeleccionarHora.HoraInicial = lb.Text
        UcSeleccionarHora.Intervalo = eCita.Intervalo
        UcSeleccionarHora.Carga()
        UcSeleccionarHora.BringToFront()
        UcSeleccionarHora.Visible = True
    End Sub
#End Region

#Region "Selector MotivoConsulta"
    Private Sub TexMotivoC_DoubleClick(sender As System.Object, e As System.EventArgs) Handles TexMotivoC.DoubleClick
        LlamarSeleccionadorMotivo()
    End Sub
    Private Sub ButtonSeleccionarMotivo_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSeleccionarMotivo.Click
        LlamarSeleccionadorMotivo()
    End Sub
    ''' <summary>
    ''' Same selector on "MOTIVOSCONSULTA", showing Grupo keyed by C_grupo; any non-empty selected
    ''' id is accepted here, unlike the numeric test for states.
    ''' </summary>
    Private Sub LlamarSeleccionadorMotivo()
        Dim formN As New FormSeleccionador
        formN.queQuiero = "MOTIVOSCONSULTA"
        formN.campo = "Grupo"
        formN.campoId = "C_grupo"
        If Me.Left < 0 Then
            formN.posX = 0
        Else
            formN.posX = Me.Left
        End If
        formN.posY = 0
        formN.ShowDialog()
        If Not String.IsNullOrEmpty(formN.seleccionadoId) Then
            TexMotivoC.Text = formN.seleccionado
            eCita.MotivoId = formN.seleccionadoId
        End If
        formN.Dispose()
    End Sub
#End Region

#Region "Botones de acción"
#Region "Cancelar"
    Private Sub ButtonCancelar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancelar.Click
        CerrarFormulario()
    End Sub
    ''' <summary>
    ''' With unsaved changes the user must confirm, and No keeps the dialog open; after a successful
    ''' save hayCambios is already False, so it closes without asking.
    ''' </summary>
    Private Sub CerrarFormulario()
        If hayCambios Then
            If MessageBox.Show("Hay cambios sin grabar." & vbCrLf &
                               "¿Desea salir de todas formas?",
                               "Confirmación",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
        End If
        ' After a refused interval, closing drops the pending cut or copy, clears the status label
        ' in FormMain and reports seGrabo True.
        If enIntervaloNoDisponible Then
            pIdCitaCortar = 0
            pIidCitaCopiar = 0
            citaPortapapeles = Nothing
            FormMain.TsslCitaCopiadaCortada.Text = ""
            FormMain.TsslCitaCopiadaCortada.Visible = False
            seGrabo = True
        End If
        Me.Close()
    End Sub
#End Region

#Region "Cortar"
    ''' <summary>
    ''' Cutting only records the id and the appointment and closes; the original is deleted later,
    ''' when the pasted appointment is inserted in InsertarCita.
    ''' </summary>
    Private Sub ButtonCortar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCortar.Click
        pIdCitaCortar = eCita.Id
        citaPortapapeles = New ClassEntidadCita
        citaPortapapeles = eCita
        Close()
    End Sub
#End Region

#Region "Copiar"
    ''' <summary>
    ''' Copying works the same way but uses pIidCitaCopiar, so the original is never deleted.
    ''' </summary>
    Private Sub ButtonCopiar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCopiar.Click
        pIidCitaCopiar = eCita.Id
        citaPortapapeles = New ClassEntidadCita
        citaPortapapeles = eCita
        Close()
    End Sub
#End Region

#Region "Pegar"
    ''' <summary>
    ''' Copies the patient, motive, phones, notes and state from the clipboard while keeping this
    ''' slot's agenda, date and times; PresentaDatos(True) shows the fields even though Id is still
    ''' 0, and hiding the button allows one paste per dialog.
    ''' </summary>
    Private Sub ButtonPegar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonPegar.Click
        If pIdCitaCortar > 0 Or pIidCitaCopiar > 0 Then
            eCita.Paciente = citaPortapapeles.Paciente
            eCita.PacienteId = citaPortapapeles.PacienteId
            eCita.Motivo = citaPortapapeles.Motivo
            eCita.MotivoId = citaPortapapeles.MotivoId
            eCita.Telefono = citaPortapapeles.Telefono
            eCita.Movil = citaPortapapeles.Movil
            eCita.Notas = citaPortapapeles.Notas
            eCita.EstadoId = citaPortapapeles.EstadoId
            PresentaDatos(True)
            ButtonPegar.Visible = False
        End If
    End Sub
#End Region

#Region "Aceptar"
    ''' <summary>
    ''' With nothing changed the dialog just closes. Otherwise saving needs RegistradoOK, and OrElse
    ''' calls ComprobarLicenciaUso only when that is False; Id 0 inserts and any other id updates.
    ''' </summary>
    Private Sub ButtonAceptar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAceptar.Click
        If Not hayCambios Then
            CerrarFormulario()
            Exit Sub
        End If
        If RegistradoOK OrElse ComprobarLicenciaUso() Then
            If eCita.Id = 0 Then
                InsertarCita()
            Else
                ActualizarCita()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Order matters: validate, copy the controls into eCita, default the state, check the
    ''' interval, insert, then settle the clipboard and close; every early exit restores the cursor.
    ''' </summary>
    Private Sub InsertarCita()
        Me.Cursor = Cursors.WaitCursor
        If Not Comprobaciones() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        eCita.HoraI = LabHoraI.Text
        eCita.HoraF = LabHoraF.Text
        ' A linked patient's name is kept from eCita because the text box is read-only for it.
        If eCita.PacienteId = 0 Then
            eCita.Paciente = TexNombre.Text
        End If
        eCita.Telefono = TexTelefono.Text
        eCita.Movil = TexMovil.Text
        eCita.Notas = TexNotas.Text
        eCita.Motivo = TexMotivoC.Text
        If eCita.EstadoId = 0 Then
            eCita.EstadoId = 1 ' por defecto
        End If

        ' A False result flags enIntervaloNoDisponible and keeps the dialog open, so the user can
        ' change the times or cancel.
        If Not ComprobarIntervaloLibreCita(eCita.TitularId, eCita.Fecha, eCita.HoraI, eCita.HoraF, eCita.Id) Then
            enIntervaloNoDisponible = True
            Mensajin("INTERVALO DE LA CITA NO DISPONIBLE")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim eAgenda As New ClassAgenda
        eAgenda.eCita = eCita
        If eAgenda.InsertarCita Then
            ' si se había cortado o si se había copiado, se elimina de portapapeles o de FormMain
            If pIdCitaCortar > 0 Or pIidCitaCopiar > 0 Then
                If pIdCitaCortar > 0 Then
                    If eAgenda.EliminarCita(pIdCitaCortar) Then
                        pIdCitaCortar = 0
                        citaPortapapeles = Nothing
                        FormMain.TsslCitaCopiadaCortada.Text = ""
                        FormMain.TsslCitaCopiadaCortada.Visible = False
                    Else
                        MsgBox("NO SE HA PODIDO ELIMINAR LA CITA CORTADA DE LA BASE DE DATOS", MsgBoxStyle.Critical)
                    End If
                Else
                    pIidCitaCopiar = 0
                    citaPortapapeles = Nothing
                    FormMain.TsslCitaCopiadaCortada.Text = ""
                    FormMain.TsslCitaCopiadaCortada.Visible = False
                End If
            End If
            ' Resetting the flags before CerrarFormulario lets it close without the
            ' unsaved-changes prompt.
            enIntervaloNoDisponible = False
            seGrabo = True
            hayCambios = False
            CerrarFormulario()
        End If
        ' Also reached when InsertarCita returns False; the dialog then stays open with its data.
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same path as InsertarCita, except that the state gets no default and no clipboard handling
    ''' is done.
    ''' </summary>
    Private Sub ActualizarCita()
        Me.Cursor = Cursors.WaitCursor
        If Not Comprobaciones() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        eCita.HoraI = LabHoraI.Text
        eCita.HoraF = LabHoraF.Text
        If eCita.PacienteId = 0 Then
            eCita.Paciente = TexNombre.Text
        End If
        eCita.Telefono = TexTelefono.Text
        eCita.Movil = TexMovil.Text
        eCita.Notas = TexNotas.Text
        eCita.Motivo = TexMotivoC.Text

        If Not ComprobarIntervaloLibreCita(eCita.TitularId, eCita.Fecha, eCita.HoraI, eCita.HoraF, eCita.Id) Then
            enIntervaloNoDisponible = True
            Mensajin("INTERVALO DE LA CITA NO DISPONIBLE")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim eAgenda As New ClassAgenda
        eAgenda.eCita = eCita
        If eAgenda.ActualizarCita Then
            enIntervaloNoDisponible = False
            seGrabo = True
            hayCambios = False
            CerrarFormulario()
        End If
        Me.Cursor = Cursors.Default
    End Sub
#End Region
#End Region

#Region "Comprobaciones"
    ''' <summary>
    ''' Checks run in order and the first failure shows its message and returns False: name present,
    ''' name format, at least one phone (or the user confirms), start before end, inside the
    ''' agenda's hours, and clear of the unavailable block.
    ''' </summary>
    Private Function Comprobaciones() As Boolean
        If Trim(TexNombre.Text).Length = 0 Then
            Mensajin("FALTA PACIENTE")
            Return False
        End If
        If Not ComprobarFormateoPaciente(TexNombre.Text) Then
            Mensajin("FORMATO NOMBRE PACIENTE INCORRECTO. RECUERDE 'APELLIDOS(coma) NOMBRE'")
            Return False
        End If
        ' The concatenation is empty only when both phones are blank after trimming.
        If String.IsNullOrEmpty(Trim(TexTelefono.Text) & Trim(TexMovil.Text)) Then
            If MessageBox.Show("No ha cumplimentado teléfono alguno." & vbCrLf &
                               "¿Desea continuar de todas formas?", "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Return False
            End If
        End If

        ' CDate parses the "HH:mm" labels; the start must be strictly earlier, so 10:00–10:00 is
        ' rejected.
        If CDate(LabHoraI.Text) >= CDate(LabHoraF.Text) Then
            Mensajin("LA HORA FINAL NO PUEDE SER IGUAL O ANTERIOR A LA HORA INICIAL")
            Return False
        End If
        ' HoraInicio and HoraFinal bound the whole appointment: its start cannot be earlier than
        ' HoraInicio and its end cannot be later than HoraFinal.
        If CDate(LabHoraI.Text) < eCita.HoraInicio Then
            Mensajin("EL INTERVALO DE TIEMPO SELECCIONADO ES ANTERIOR AL PERMITIDO")
            Return False
        End If
        If CDate(LabHoraF.Text) > eCita.HoraFinal Then
            Mensajin("EL INTERVALO DE TIEMPO SELECCIONADO ES POSTERIOR AL PERMITIDO")
            Return False
        End If

        ' The unavailable block is widened by one Intervalo on each side and then compared
        ' strictly. E.g. Intervalo 15 and block 14:00–15:00 give 13:45–15:15: 13:30–14:00 is
        ' rejected because its end falls inside, while 13:30–13:45 passes.
        If eCita.MinutosIntervaloHorasNoDisponibles > 0 Then
            Dim horaIHa = DateAdd(DateInterval.Minute, -eCita.Intervalo, CDate(eCita.HoraInicioIntervaloNoDisponibles))
            Dim horaFHa = DateAdd(DateInterval.Minute, eCita.Intervalo, CDate(eCita.HoraFinalIntervaloNoDisponibles))
            If CDate(LabHoraI.Text) > horaIHa And CDate(LabHoraI.Text) < horaFHa Then
                Mensajin("TIEMPO SELECCIONADO DENTRO DE RANGO DE HORAS NO PERMITIDO")
                Return False
            End If
            If CDate(LabHoraF.Text) > horaIHa And CDate(LabHoraF.Text) < horaFHa Then
                Mensajin("TIEMPO SELECCIONADO DENTRO DE RANGO DE HORAS NO PERMITIDO")
                Return False
            End If
            ' Catches appointments that contain the whole widened block, such as 13:30–15:30 in
            ' the example above.
            If CDate(LabHoraI.Text) <= horaIHa And CDate(LabHoraF.Text) >= horaFHa Then
                Mensajin("TIEMPO SELECCIONADO DENTRO DE RANGO DE HORAS NO PERMITIDO")
                Return False
            End If
            If CDate(LabHoraI.Text) < horaIHa And CDate(LabHoraF.Text) > horaFHa Then
                Mensajin("TIEMPO SELECCIONADO DENTRO DE RANGO DE HORAS NO PERMITIDO")
                Return False
            End If
        End If
        Return True
    End Function
#End Region

#Region "Ver Paciente"
    ''' <summary>
    ''' A linked patient, or an empty name, opens the patient record; an unlinked typed name in the
    ''' right format opens the patient selector instead.
    ''' </summary>
    Private Sub ButtonPaciente_Click(sender As System.Object, e As System.EventArgs) Handles ButtonPaciente.Click
        Me.Cursor = Cursors.WaitCursor
        Dim operativa As String = ""
        If eCita.PacienteId > 0 Then
            operativa = "PACIENTE"
        Else
            If String.IsNullOrEmpty(TexNombre.Text) Then
                operativa = "PACIENTE"
            Else
                If ComprobarFormateoPaciente(TexNombre.Text) Then
                    operativa = "PACIENTES"
                Else
                    Beep()
                    Mensajin("FORMATO NOMBRE PACIENTE INCORRECTO. RECUERDE 'APELLIDOS, NOMBRE'", True)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        End If
        Select Case operativa
            Case "PACIENTE"
                ' Record windows are MDI children named "Paciente<id>"; an open one is restored
                ' and brought forward instead of opening a second, and this dialog closes.
                For Each f As Form In FormMain.MdiChildren
                    If f.Name = String.Format("Paciente{0}", eCita.PacienteId.ToString) Then
                        f.WindowState = FormWindowState.Normal
                        f.BringToFront()
                        Me.Cursor = Cursors.Default
                        Me.Close()
                        Exit Sub
                    End If
                Next
                Dim formN As New FormPaciente
                formN.ClasePaciente.EntidadPaciente.PacienteCp = eCita.PacienteId
                ' The name set here is what the loop above matches on later clicks.
                formN.Name = String.Format("Paciente{0}", eCita.PacienteId.ToString)
                formN.desplazarForm = True
                formN.MdiParent = FormMain
                formN.Show()
                Me.Close()
            Case "PACIENTES"
                IniciarSeleccionadorPaciente()
        End Select
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Odontograma"
    ''' <summary>
    ''' The odontogram needs a patient linked to the file, and one already open as
    ''' "Odontograma&lt;id&gt;" is reused.
    ''' </summary>
    Private Sub ButtonOdontograma_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOdontograma.Click
        If eCita.PacienteId = 0 Then
            Mensajin("PACIENTE NO SELECCIONADO DEL FICHERO")
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        For Each f As Form In FormMain.MdiChildren
            If f.Name = String.Format("Odontograma{0}", eCita.PacienteId.ToString) Then
                f.WindowState = System.Windows.Forms.FormWindowState.Normal
                f.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next
        Dim formN As New FormOdontograma
        formN.Name = String.Format("Odontograma{0}", eCita.PacienteId.ToString)
        formN.Paciente = eCita.Paciente
        formN.PacienteId = eCita.PacienteId
        ' ¿es médico o ATS?
        Dim dRowUsu = DScomun.Tables("USUARIOS").Rows.Find(eCita.TitularId)
        If dRowUsu IsNot Nothing Then
            If CBool(dRowUsu.Item("EsMedico")) Or CBool(dRowUsu.Item("EsATS")) Then
                formN.Titular = eCita.Titular
                formN.TitularId = eCita.TitularId
            End If
        End If
        formN.MdiParent = FormMain
        formN.Show()
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub
#End Region

#Region "Borrar"
    ''' <summary>
    ''' After confirmation the appointment is deleted by its id; seGrabo is set and the dialog
    ''' closes only if the delete succeeds, so No or a failure leaves it open.
    ''' </summary>
    Private Sub ButtonBorrar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonBorrar.Click
        Dim eAgenda As New ClassAgenda
        Me.Cursor = Cursors.WaitCursor
        If MessageBox.Show("¿Está seguro de que desea borrar la cita?",
                           "Borrando cita...",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = DialogResult.Yes Then
            If eAgenda.EliminarCita(eCita.Id) Then
                seGrabo = True
                Me.Close()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Controles"
    ''' <summary>
    ''' Any text change in these controls marks unsaved changes, including changes made by code such
    ''' as the selectors and the two time labels.
    ''' </summary>
    Private Sub ControlDeCambios(sender As Object, e As EventArgs) Handles _
        TexNombre.TextChanged, _
        TexMovil.TextChanged, _
        TexTelefono.TextChanged, _
        TexMotivoC.TextChanged, _
        TexNotas.TextChanged, _
        LabLEstado.TextChanged, _
        LabelAseguradora.TextChanged, _
        LabHoraF.TextChanged, _
        LabHoraI.TextChanged
        hayCambios = True
    End Sub
#End Region
End Class
