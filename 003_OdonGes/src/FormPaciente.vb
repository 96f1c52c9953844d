''' <summary>
''' A patient's record (PACIENTES through ClasePaciente) and the way into the patient's alerts, images, documents,
''' consents, odontogram and billing account. The caller sets ClasePaciente.EntidadPaciente.PacienteCp (0 = new)
''' and names the window "Paciente{cp}".
''' </summary>
Public Class FormPaciente

    ''' <summary>
    ''' Holds EntidadPaciente, the in-memory record that every method here reads and writes. Load
    ''' uses its PacienteCp to choose between a new and an existing patient, and the window name is
    ''' rebuilt from PacienteCp after each save.
    ''' </summary>
    Public ClasePaciente As New ClasePaciente
    ''' <summary>
    ''' Only Load reads this. When it is False and the form is not modal, the window is placed at
    ''' 0,0. When it is True, the location is left as it is.
    ''' </summary>
    Public desplazarForm As Boolean = False 'Para que el formulario se pueda desplazar a cualquier lugar
    ''' <summary>
    ''' When True, Load hides the images, odontogram, documents and consent buttons. A successful
    ''' save then closes the form, so the caller can read SeGrabo.
    ''' </summary>
    Public ModoCaptura As Boolean = False   'Modal: desde la búsqueda de una cita, el odontograma o un usuario
    ''' <summary>
    ''' True after any save of the record, its alerts or its account link, so the caller reloads the patient.
    ''' </summary>
    Public SeGrabo As Boolean = False
    ''' <summary>
    ''' These four values are copied into the entity only for a new patient (PacienteCp = 0), which
    ''' pre-fills the record from an appointment. Load ignores them for an existing patient.
    ''' </summary>
    Public CitaPacienteApellidos As String = ""
    Public CitaPacienteNombre As String = ""
    Public CitaPacienteTelefono As String = ""
    Public CitaPacienteMovil As String = ""

#Region "MENSAJES LABEL"

    ''' <summary>
    ''' Color True (the default) paints the text red for errors; False paints it GreenYellow for
    ''' success. The message stays until the timer ticks or the label is clicked.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        ' Switching the timer off before switching it back on restarts the interval. A new message
        ' therefore gets its full display time, not whatever was left from the previous one.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        ' Brings the label in front of the other controls so the message is never hidden behind
        ' them.
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the timer tick and the label click. It stops the timer first so a pending tick
    ''' cannot hide a later message early.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

#End Region

#Region "CARGA DE DATOS Y GRABACIÓN"

    ''' <summary>
    ''' The order matters: both combos are filled before PresentaDatos sets their SelectedValue, and
    ''' the entity is filled (pre-filled or loaded) before it is shown.
    ''' </summary>
    Private Sub FormPaciente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Colores: las label con Tag muestran datos y conservan los suyos
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Walks only the form's direct children, so labels and checkboxes inside panels keep their
        ' designer colours.
        For Each ctrl As Control In Me.Controls
            ' A label with a Tag keeps its own colour; every checkbox at this level is recoloured.
            If (TypeOf ctrl Is Label AndAlso ctrl.Tag Is Nothing) OrElse TypeOf ctrl Is CheckBox Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        'Modal centrado; MDI en cascada si se puede desplazar, si no arriba a la izquierda
        If Modal Then
            Dim pantalla As Rectangle = My.Computer.Screen.Bounds
            ' Integer division centres the form on the whole screen. For example, a 1920x1080
            ' screen and an 800x600 form give a location of (560, 240).
            Me.Location = New Point((pantalla.Width - Me.Width) \ 2, (pantalla.Height - Me.Height) \ 2)
            Me.MinimizeBox = False
        ElseIf Not desplazarForm Then
            Me.Location = New Point(0, 0)
        End If

        ' Both combos get a blank first entry with key 0, so an id of 0 shows as empty.
        CargarCombo(ComboBoxAseguradora, dicAseguradoras)
        CargarCombo(ComboBoxMedico, dicUsuariosMedicos)
        LabelHC.Visible = UsoHC
        TextBoxHC.Visible = UsoHC
        ButtonCuenta.Visible = facturacionPresente
        LabelCuenta.Visible = facturacionPresente
        ' Image and odontogram access need both the user's permission and a non-modal form; the
        ' other two buttons depend on ModoCaptura alone.
        ButtonImagenes.Visible = UsuarioApp.AccesoFotos AndAlso Not ModoCaptura
        ButtonOdontograma.Visible = UsuarioApp.AccesoOdontograma AndAlso Not ModoCaptura
        'Las ventanas MDI no se pueden usar desde una ficha modal
        ButtonDocumentos.Visible = Not ModoCaptura
        ButtonConsentimiento.Visible = Not ModoCaptura

        With ClasePaciente.EntidadPaciente
            ' A new patient starts only from the appointment values and, when clinical record
            ' numbers are in use, from the proposed next number. Every other field keeps the
            ' entity's defaults.
            If .PacienteCp = 0 Then
                .PacienteApellidos = CitaPacienteApellidos
                .PacienteNombre = CitaPacienteNombre
                .PacienteTelefono = CitaPacienteTelefono
                .PacienteMovil = CitaPacienteMovil
                ' With no patient yet the next number is -1; the first one is 1.
                If UsoHC Then .PacienteHc = Math.Max(1, ClasePaciente.ObtenerNumeroHistoriaClinica())
            ElseIf Not CargarPaciente() Then
                ' If loading fails, PresentaDatos still runs with whatever the entity holds, so
                ' the form opens with an error message instead of closing.
                Mensajin("ERROR AL CARGAR LOS DATOS DEL PACIENTE")
            End If
        End With
        PresentaDatos()
    End Sub

    ''' <summary>
    ''' Builds a list of KeyValuePair items: {0, ""} followed by the dictionary's entries, so
    ''' DisplayMember and ValueMember name the pair's Value and Key properties. For example, {5:
    ''' "A", 7: "B"} becomes [0: "", 5: "A", 7: "B"]. ToList gives the DataSource a list it can
    ''' bind.
    ''' </summary>
    Private Sub CargarCombo(combo As ComboBox, diccionario As Dictionary(Of Integer, String))
        combo.DisplayMember = "Value"
        combo.ValueMember = "Key"
        combo.DataSource = (New Dictionary(Of Integer, String) From {{0, ""}}).Concat(diccionario).ToList
    End Sub

    Private Function CargarPaciente() As Boolean
        ' Returns False as soon as no row comes back, leaving the entity untouched.
        Dim fila As DataRow = ClasePaciente.ObtenerDatosPaciente()
        If fila Is Nothing Then Return False
        With ClasePaciente.EntidadPaciente
            ' CInt and CBool throw on a DBNull value, so HC, CorreoConsentimiento, AseguradoraId,
            ' MedicoId, TutorId and CuentaId must hold values. The text columns become "" through
            ' ToString.
            .PacienteHc = CInt(fila("HC"))
            .PacienteNif = fila("NIF").ToString
            .PacienteNombre = fila("Nombre").ToString
            .PacienteApellidos = fila("Apellidos").ToString
            .PacienteDireccion = fila("Direccion").ToString
            .PacienteCpostal = fila("CPostal").ToString
            .PacienteLocalidad = fila("Localidad").ToString
            .PacienteProvincia = fila("Provincia").ToString
            .PacienteTelefono = fila("Telefono").ToString
            .PacienteCorreoE = fila("CorreoE").ToString
            ' A null birth date leaves PacienteFechaN at its current value; PresentaDatos then
            ' shows it blank.
            If Not IsDBNull(fila("FechaN")) Then .PacienteFechaN = CDate(fila("FechaN"))
            .PacienteProfesion = fila("Profesion").ToString
            .PacienteNotas = fila("Notas").ToString
            .PacienteAlerta1 = fila("Alerta1").ToString
            .PacienteAlerta2 = fila("Alerta2").ToString
            .PacienteAlerta3 = fila("Alerta3").ToString
            .PacienteAlerta4 = fila("Alerta4").ToString
            .PacienteMovil = fila("Movil").ToString
            .PacienteSexo = fila("Sexo").ToString
            .PacienteCorreoConsentimiento = CBool(fila("CorreoConsentimiento"))
            .PacienteAseguradoraId = CInt(fila("AseguradoraId"))
            .PacienteMedicoId = CInt(fila("MedicoId"))
            .PacienteTutorId = CInt(fila("TutorId"))
            .PacienteAntecedentes = fila("Antecedentes").ToString
            .PacienteCuentaId = CInt(fila("CuentaId"))
        End With
        Return True
    End Function

    ''' <summary>
    ''' Pushes the entity into the controls. It runs after loading, after each save and after
    ''' linking an account, so the labels and button states always follow the entity.
    ''' </summary>
    Private Sub PresentaDatos()
        With ClasePaciente.EntidadPaciente
            TextBoxHC.Text = .PacienteHc.ToString
            TextBoxNIF.Text = .PacienteNif
            TextBoxNombre.Text = .PacienteNombre
            TextBoxApellidos.Text = .PacienteApellidos
            TextBoxDireccion.Text = .PacienteDireccion
            TextBoxCPostal.Text = .PacienteCpostal
            TextBoxLocalidad.Text = .PacienteLocalidad
            TextBoxProvincia.Text = .PacienteProvincia
            TextBoxTelefono.Text = .PacienteTelefono
            TextBoxCorreo.Text = .PacienteCorreoE
            ' An unset date equals Nothing (the default DateTime) and is shown as an empty box
            ' rather than that default date.
            TextBoxFechaN.Text = If(.PacienteFechaN = Nothing, "", .PacienteFechaN.ToShortDateString)
            TextBoxProfesion.Text = .PacienteProfesion
            TextBoxNotas.Text = .PacienteNotas
            TextBoxMovil.Text = .PacienteMovil
            'Se guarda la inicial: H(ombre), M(ujer)
            ComboBoxSexo.SelectedIndex = Array.IndexOf({"H", "M"}, .PacienteSexo)
            CheckBoxCorreoConsentimiento.Checked = .PacienteCorreoConsentimiento
            ComboBoxAseguradora.SelectedValue = .PacienteAseguradoraId
            ComboBoxMedico.SelectedValue = .PacienteMedicoId
            ' The tutor's name is looked up only when a tutor id is set.
            LabelTutor.Text = If(.PacienteTutorId = 0, "", ObtenerNombreTutor(.PacienteTutorId))
            TextBoxAntecedentes.Text = .PacienteAntecedentes
            ActualizaAlerta1(.PacienteAlerta1)
            LabelId.Text = If(.PacienteCp = 0, "NUEVO", .PacienteCp.ToString)
            Me.Text = If(.PacienteCp = 0, "Nuevo paciente", String.Format("Paciente: {0}, {1}", .PacienteApellidos, .PacienteNombre))
            LabelCuenta.Text = If(.PacienteCuentaId = 0, "SIN CUENTA", .PacienteCuentaId.ToString)
            'Lo que trabaja sobre el paciente grabado
            ButtonCuenta.Enabled = .PacienteCp > 0 AndAlso .PacienteCuentaId = 0
            ' The access buttons open windows keyed on PacienteCp, so they stay disabled until the
            ' patient has a number.
            PanelAccesos.Enabled = .PacienteCp > 0
        End With
    End Sub

    ''' <summary>
    ''' Refuses the first empty required field, or a wrong birth date, e-mail or clinical record number, with a
    ''' message and the focus on that field.
    ''' </summary>
    Private Function Comprobaciones() As Boolean
        ' The checks run in screen order, and the first failure returns. Only one message appears,
        ' and the focus goes to the first field at fault.
        If TextBoxApellidos.Text.Trim.Length = 0 Then Return Rechazar("APELLIDOS OBLIGATORIOS", TextBoxApellidos)
        If TextBoxNombre.Text.Trim.Length = 0 Then Return Rechazar("NOMBRE OBLIGATORIO", TextBoxNombre)
        If dniObligatorio AndAlso TextBoxNIF.Text.Trim.Length = 0 Then Return Rechazar("NIF OBLIGATORIO", TextBoxNIF)
        If Not IsDate(TextBoxFechaN.Text) Then Return Rechazar("FECHA DE NACIMIENTO OBLIGATORIA (DD/MM/AAAA)", TextBoxFechaN)
        If ComboBoxSexo.SelectedIndex < 0 Then Return Rechazar("SEXO OBLIGATORIO", ComboBoxSexo)
        ' The address is lowercased only for this check; Asignaciones saves it trimmed but in the
        ' case it was typed.
        If TextBoxCorreo.Text.Trim.Length > 0 AndAlso Not ValidateEmail(TextBoxCorreo.Text.Trim.ToLower) Then Return Rechazar("CORREO ELECTRÓNICO NO VÁLIDO", TextBoxCorreo)
        If UsoHC Then
            ' Val reads the leading digits, so "" gives 0 and is refused, while "12a" gives 12.
            If Val(TextBoxHC.Text) < 1 Then Return Rechazar("Nº DE HISTORIA CLÍNICA OBLIGATORIO", TextBoxHC)
            Dim cp As Integer = ClasePaciente.EntidadPaciente.PacienteCp
            ' A new patient passes -1 instead of its PacienteCp of 0.
            If Not ClasePaciente.ComprobarNumeroHistoriaClinicaUnico(CInt(Val(TextBoxHC.Text)), If(cp = 0, -1, cp)) Then Return Rechazar("Nº DE HISTORIA CLÍNICA DE OTRO PACIENTE", TextBoxHC)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Always returns False, so each check can reject with a single Return statement.
    ''' </summary>
    Private Function Rechazar(mensaje As String, campo As Control) As Boolean
        Mensajin(mensaje)
        campo.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Assumes Comprobaciones passed: CDate on the birth date and Substring on the selected sex
    ''' would throw otherwise. The tutor, alerts and account id are not taken from controls here;
    ''' their own buttons set them on the entity.
    ''' </summary>
    Private Sub Asignaciones()
        With ClasePaciente.EntidadPaciente
            .PacienteHc = CInt(Val(TextBoxHC.Text))
            ' The NIF is stored trimmed and uppercased. Notes and background are stored exactly as
            ' typed, without trimming.
            .PacienteNif = TextBoxNIF.Text.Trim.ToUpper
            .PacienteNombre = TextBoxNombre.Text.Trim
            .PacienteApellidos = TextBoxApellidos.Text.Trim
            .PacienteDireccion = TextBoxDireccion.Text.Trim
            .PacienteCpostal = TextBoxCPostal.Text.Trim
            .PacienteLocalidad = TextBoxLocalidad.Text.Trim
            .PacienteProvincia = TextBoxProvincia.Text.Trim
            .PacienteTelefono = TextBoxTelefono.Text.Trim
            .PacienteCorreoE = TextBoxCorreo.Text.Trim
            .PacienteFechaN = CDate(TextBoxFechaN.Text)
            .PacienteProfesion = TextBoxProfesion.Text.Trim
            .PacienteNotas = TextBoxNotas.Text
            .PacienteMovil = TextBoxMovil.Text.Trim
            ' Keeps only the first letter of the shown item. That initial is what PresentaDatos
            ' looks for among "H" and "M" to reselect the item.
            .PacienteSexo = CStr(ComboBoxSexo.SelectedItem).Substring(0, 1)
            .PacienteCorreoConsentimiento = CheckBoxCorreoConsentimiento.Checked
            ' The blank first entry added by CargarCombo converts to 0.
            .PacienteAseguradoraId = CInt(ComboBoxAseguradora.SelectedValue)
            .PacienteMedicoId = CInt(ComboBoxMedico.SelectedValue)
            .PacienteAntecedentes = TextBoxAntecedentes.Text
        End With
    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        If Not Comprobaciones() Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Asignaciones()
        ' Decided before the insert, so the success message still knows the record was new once
        ' PacienteCp has its number.
        Dim nuevo As Boolean = ClasePaciente.EntidadPaciente.PacienteCp = 0
        If If(nuevo, ClasePaciente.InsertarPaciente(), ClasePaciente.ActualizarPaciente()) Then
            SeGrabo = True
            ' Renaming to "Paciente{cp}" lets other forms find this window by the saved patient's
            ' number; for a new patient the name gets its number here.
            Me.Name = "Paciente" & ClasePaciente.EntidadPaciente.PacienteCp
            ' Refreshes the id label and title, and enables the access panel and account button
            ' now that the patient is saved.
            PresentaDatos()
            'Listado de pacientes abierto (FormPacientes.ActualizarDatos)
            For Each lista As FormPacientes In FormMain.MdiChildren.OfType(Of FormPacientes)
                lista.ActualizarDatos()
            Next
            Mensajin(If(nuevo, "GRABACIÓN SATISFACTORIA", "ACTUALIZACIÓN SATISFACTORIA"), False)
            ' In capture mode the form closes after a successful save, and the caller sees SeGrabo
            ' = True.
            If ModoCaptura Then Me.Close()
        Else
            Mensajin("EL REGISTRO NO SE GRABÓ")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        Me.Close()
    End Sub

    Private Sub TextBoxFechaN_TextChanged(sender As Object, e As EventArgs) Handles TextBoxFechaN.TextChanged
        ' Recomputed on every change; the label is blank while the text is not a valid date.
        LabelEdad.Text = If(IsDate(TextBoxFechaN.Text), calculaEdad(TextBoxFechaN.Text) & " años", "")
    End Sub

    Private Sub CajaNumerica_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxHC.KeyUp, TextBoxTelefono.KeyUp, TextBoxMovil.KeyUp, TextBoxCPostal.KeyUp
        ' One KeyUp handler is shared by the clinical record number, phone, mobile and postcode
        ' boxes.
        SoloNumero(e.KeyCode, CType(sender, TextBox), "")
    End Sub

    Private Sub CajaTextoObtieneFoco(sender As Object, e As EventArgs) Handles TextBoxHC.GotFocus, TextBoxNIF.GotFocus, TextBoxNombre.GotFocus, TextBoxApellidos.GotFocus, TextBoxDireccion.GotFocus, TextBoxCPostal.GotFocus, TextBoxLocalidad.GotFocus, TextBoxProvincia.GotFocus, TextBoxTelefono.GotFocus, TextBoxCorreo.GotFocus, TextBoxFechaN.GotFocus, TextBoxProfesion.GotFocus, TextBoxNotas.GotFocus, TextBoxMovil.GotFocus, TextBoxAntecedentes.GotFocus
        ' The box with the focus is shown in yellow; CajaTextoPierdeFoco turns it back to white.
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub CajaTextoPierdeFoco(sender As Object, e As EventArgs) Handles TextBoxHC.LostFocus, TextBoxNIF.LostFocus, TextBoxNombre.LostFocus, TextBoxApellidos.LostFocus, TextBoxDireccion.LostFocus, TextBoxCPostal.LostFocus, TextBoxLocalidad.LostFocus, TextBoxProvincia.LostFocus, TextBoxTelefono.LostFocus, TextBoxCorreo.LostFocus, TextBoxFechaN.LostFocus, TextBoxProfesion.LostFocus, TextBoxNotas.LostFocus, TextBoxMovil.LostFocus, TextBoxAntecedentes.LostFocus
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub

    Private Sub ButtonTutor_Click(sender As Object, e As EventArgs) Handles ButtonTutor.Click
        ' A modal patient search in capture mode; its Epaciente holds the chosen patient, or
        ' Nothing if none was chosen.
        Using busqueda As New FormPacientes With {.modoCaptura = True}
            busqueda.ShowDialog()
            ' Cancelling leaves the tutor unchanged, and a patient cannot be picked as its own
            ' tutor. Only the entity and the label change here; nothing is written to the
            ' database.
            If busqueda.Epaciente IsNot Nothing AndAlso busqueda.Epaciente.PacienteCp <> ClasePaciente.EntidadPaciente.PacienteCp Then
                ClasePaciente.EntidadPaciente.PacienteTutorId = busqueda.Epaciente.PacienteCp
                LabelTutor.Text = ObtenerNombreTutor(ClasePaciente.EntidadPaciente.PacienteTutorId)
            End If
        End Using
    End Sub

    Private Sub ButtonQuitarTutor_Click(sender As Object, e As EventArgs) Handles ButtonQuitarTutor.Click
        ' Clears the tutor on the entity and label only; the record itself changes only when it is
        ' saved.
        ClasePaciente.EntidadPaciente.PacienteTutorId = 0
        LabelTutor.Text = ""
    End Sub

#End Region

#Region "ACCESOS DESDE LA FICHA"

    ''' <summary>
    ''' Called by FormPacienteAlertas on the open record "Paciente{cp}" after the alerts were edited elsewhere.
    ''' </summary>
    Public Sub ActualizaAlerta1(alerta As String)
        ' Keeps the entity and the label in step. The label turns red when the alert has text and
        ' takes the form's colour when it is empty.
        ClasePaciente.EntidadPaciente.PacienteAlerta1 = alerta
        LabelAlerta1.Text = alerta
        LabelAlerta1.BackColor = If(String.IsNullOrEmpty(alerta), Me.BackColor, Color.Red)
    End Sub

    Private Function NombreCompleto() As String
        ' Gives "Nombre Apellidos"; the odontogram title instead uses "Apellidos, Nombre".
        Return ClasePaciente.EntidadPaciente.PacienteNombre & " " & ClasePaciente.EntidadPaciente.PacienteApellidos
    End Function

    Private Sub ButtonAlertas_Click(sender As Object, e As EventArgs) Handles ButtonAlertas.Click
        Dim paciente As ClassEntidadPaciente = ClasePaciente.EntidadPaciente
        ' Alerts are keyed 1 to 4. After the dialog the values are read back from this same
        ' Hashtable, so edits reach this form only through it.
        Dim alertas As New Hashtable From {{1, paciente.PacienteAlerta1}, {2, paciente.PacienteAlerta2}, {3, paciente.PacienteAlerta3}, {4, paciente.PacienteAlerta4}}
        Using formAlertas As New FormPacienteAlertas With {.pacienteCp = paciente.PacienteCp, .pacienteNombre = NombreCompleto(), .htAlertas = alertas, .modo = True}
            formAlertas.ShowDialog()
            ' The entity changes only when the dialog reports a save. Alert 1 goes through
            ' ActualizaAlerta1 so its label and colour update as well.
            If formAlertas.seGrabo Then
                paciente.PacienteAlerta2 = CStr(alertas(2))
                paciente.PacienteAlerta3 = CStr(alertas(3))
                paciente.PacienteAlerta4 = CStr(alertas(4))
                ActualizaAlerta1(CStr(alertas(1)))
                SeGrabo = True
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Brings the patient's open window of that name to the front, or opens the one crear makes as an MDI child.
    ''' </summary>
    Private Sub AbrirVentana(nombre As String, crear As Func(Of Form))
        Me.Cursor = Cursors.WaitCursor
        ' Windows are found by name among the main form's MDI children. Because the names carry
        ' PacienteCp, each patient gets at most one window of each kind.
        Dim ventana As Form = FormMain.MdiChildren.FirstOrDefault(Function(f) f.Name = nombre)
        If ventana Is Nothing Then
            ' crear is called only when no window has that name, so an open window is reused, not
            ' duplicated.
            ventana = crear()
            ventana.Name = nombre
            ventana.MdiParent = FormMain
            ventana.Show()
        ElseIf ventana.WindowState = FormWindowState.Minimized Then
            ' A minimized window is restored before it is brought to the front.
            ventana.WindowState = FormWindowState.Normal
        End If
        ventana.BringToFront()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonImagenes_Click(sender As Object, e As EventArgs) Handles ButtonImagenes.Click
        AbrirVentana("Imagenes" & ClasePaciente.EntidadPaciente.PacienteCp, AddressOf NuevasImagenes)
    End Sub

    Friend Function NuevasImagenes() As FormImagenes
        ' Opens the images window with both the table and its description set to "TODAS".
        Return New FormImagenes With {.pacienteCp = ClasePaciente.EntidadPaciente.PacienteCp, .pacienteNombre = NombreCompleto(), .TABLA = "TODAS", .TablaDescripcion = "TODAS"}
    End Function

    Private Sub ButtonDocumentos_Click(sender As Object, e As EventArgs) Handles ButtonDocumentos.Click
        'FormGesDocDetalle recarga la lista de documentos del paciente por el nombre FormGD{cp}
        AbrirVentana("FormGD" & ClasePaciente.EntidadPaciente.PacienteCp, Function() New FormGestionDocumental With {.pacienteId = ClasePaciente.EntidadPaciente.PacienteCp, .pacienteNombre = NombreCompleto()})
    End Sub

    Private Sub ButtonConsentimiento_Click(sender As Object, e As EventArgs) Handles ButtonConsentimiento.Click
        AbrirVentana("Consentimiento" & ClasePaciente.EntidadPaciente.PacienteCp, AddressOf NuevoConsentimiento)
    End Sub

    Friend Function NuevoConsentimiento() As FormGenerarConsentimientoTxt
        Dim paciente As ClassEntidadPaciente = ClasePaciente.EntidadPaciente
        ' The age is computed from the stored birth date, not the text box. The sex is "HOMBRE"
        ' for "H" and "MUJER" for anything else.
        Return New FormGenerarConsentimientoTxt With {.pacienteId = paciente.PacienteCp, .pacienteNIF = paciente.PacienteNif, .pacienteNombre = NombreCompleto(),
            .pacienteEdad = calculaEdad(paciente.PacienteFechaN.ToShortDateString), .pacienteSexo = If(paciente.PacienteSexo = "H", "HOMBRE", "MUJER"),
            .tutorId = paciente.PacienteTutorId, .medicoId = paciente.PacienteMedicoId}
    End Function

    Private Sub ButtonOdontograma_Click(sender As Object, e As EventArgs) Handles ButtonOdontograma.Click
        AbrirVentana("Odontograma" & ClasePaciente.EntidadPaciente.PacienteCp, AddressOf NuevoOdontograma)
    End Sub

    Private Function NuevoOdontograma() As FormOdontograma
        ' The title uses "Apellidos, Nombre".
        Dim odontograma As New FormOdontograma With {.PacienteId = ClasePaciente.EntidadPaciente.PacienteCp,
            .Paciente = ClasePaciente.EntidadPaciente.PacienteApellidos & ", " & ClasePaciente.EntidadPaciente.PacienteNombre}
        'Titular si médico
        If UsuarioApp.EsMedico Or UsuarioApp.EsATS Then
            odontograma.Titular = UsuarioApp.NombreCorto
            odontograma.TitularId = UsuarioApp.Id
        End If
        Return odontograma
    End Function

    ''' <summary>
    ''' Links the patient to the billing customer that already points at it (IdAppVinculada), or to a new one made
    ''' from the patient's data, unless another patient holds that account.
    ''' </summary>
    Private Sub ButtonCuenta_Click(sender As Object, e As EventArgs) Handles ButtonCuenta.Click
        ' All data comes from the entity as last loaded or saved, so unsaved edits in the text
        ' boxes are not copied to the billing customer.
        Dim cliente As New GesFacProMini.ClassClientes With {.localUsuarioId = UsuarioApp.Id}
        With ClasePaciente.EntidadPaciente
            ' A result of 0 means no billing customer points at this patient yet, so one is
            ' created from the patient's data.
            Dim cuenta As Integer = cliente.ObtenerIdClientePorIdVinculada(.PacienteCp)
            If cuenta = 0 Then
                cliente.entidad.Nif = .PacienteNif
                cliente.entidad.NombreRazon = .PacienteApellidos & " " & .PacienteNombre
                cliente.entidad.Telefono = .PacienteTelefono
                cliente.entidad.Movil = .PacienteMovil
                cliente.entidad.Direccion = .PacienteDireccion
                cliente.entidad.Localidad = .PacienteLocalidad
                cliente.entidad.Postal = .PacienteCpostal
                cliente.entidad.Provincia = .PacienteProvincia
                cliente.entidad.Correo = .PacienteCorreoE
                cliente.entidad.IdAppVinculada = .PacienteCp
                ' If creation fails, the method stops before any link is made, and the entity
                ' stays unchanged.
                If Not cliente.CrearCuentaEnCreaGestion() Then
                    Mensajin("NO SE PUDO CREAR LA CUENTA EN " & nombreAppFacturacion.ToUpper)
                    Exit Sub
                End If
                ' After a successful creation, the new customer's Id becomes the account to link.
                cuenta = cliente.entidad.Id
            End If
            ' A positive result stops the link with a message that names the account, for example
            ' "LA CUENTA 42 ESTÁ ASOCIADA A OTRO PACIENTE".
            If ClasePaciente.ComprobarDisponibilidadCuentaContable(cuenta) > 0 Then
                Mensajin("LA CUENTA " & cuenta & " ESTÁ ASOCIADA A OTRO PACIENTE")
            ElseIf ClasePaciente.ActualizarCuentaContable(cuenta) Then
                ' The entity is updated only after the database link succeeds. PresentaDatos then
                ' shows the number and disables the account button.
                .PacienteCuentaId = cuenta
                SeGrabo = True
                PresentaDatos()
                Mensajin("CUENTA CONTABLE ASOCIADA", False)
            Else
                Mensajin("NO SE PUDO ASOCIAR LA CUENTA")
            End If
        End With
    End Sub

#End Region

End Class
