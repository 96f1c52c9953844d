''' <summary>
''' Lists patients from the PACIENTES table in a grid so the user can search them, open a patient's
''' record, start a new patient or open an odontogram. Load themes the controls, fills the filter
''' combo and runs a first query. IniciarBusqueda checks the typed text and maps the combo entry to
''' a column. CargarRegistros then fills the shared fields comandoSQL and listaParametros, and
''' ObtenerRegistros runs them through claseBD, binds the result and reformats the grid. When the
''' caller sets modoCaptura before showing the form, choosing a row or saving a new patient fills
''' Epaciente and closes the form, so the caller reads Epaciente afterwards.
''' </summary>
Public Class FormPacientes

    'Usado cuando el formulario se invoca como Modal desde la captura de una cita
    'Para cuando el usuario selecciona un paciente de los listados. Después se devolverá al form. que llamó
    '-------------------------------------------------------------------------------------------------------
    Public modoCaptura As Boolean = False


    ''' <summary>
    ''' Read only in Load and NuevoPaciente, so it must be set before the form loads. A value with
    ''' exactly one comma, such as "García López, Ana", starts a surname-and-name search and fills
    ''' the Cita properties. Any other non-empty value loads the latest patients instead.
    ''' </summary>
    Public cadenaBusqueda As String = "" 'Si viene informada se muestra inicialmente la búsqueda


    'PROPIEDAD PUBLICA ...
#Region "PROPIEDAD PUBLICA"

    'Clase paciente seleccionado (usado desde otras clases que llaman a este formulario/pag)
    Private _Epaciente As ClassEntidadPaciente
    ''' <summary>
    ''' Filled by Capturar from the selected grid row, or by NuevoPaciente from the saved new
    ''' patient, just before the form closes. It stays Nothing if the form is closed any other way,
    ''' and callers can use that to tell nothing was chosen.
    ''' </summary>
    Public Property Epaciente() As ClassEntidadPaciente
        Get
            Return _Epaciente
        End Get
        Set(value As ClassEntidadPaciente)
            _Epaciente = value
        End Set
    End Property

    Private _CitaPacienteApellidos As String = ""
    ''' <summary>
    ''' Load fills this and CitaPacienteNombre from cadenaBusqueda. NuevoPaciente hands all four
    ''' Cita values to a new record form, but only in capture mode and only when cadenaBusqueda was
    ''' given; the telephone and mobile ones hold whatever the caller set.
    ''' </summary>
    Public Property CitaPacienteApellidos() As String
        Get
            Return _CitaPacienteApellidos
        End Get
        Set(value As String)
            _CitaPacienteApellidos = value
        End Set
    End Property

    Private _CitaPacienteNombre As String = ""
    Public Property CitaPacienteNombre() As String
        Get
            Return _CitaPacienteNombre
        End Get
        Set(value As String)
            _CitaPacienteNombre = value
        End Set
    End Property

    Private _CitaPacienteTelefono As String = ""
    Public Property CitaPacienteTelefono() As String
        Get
            Return _CitaPacienteTelefono
        End Get
        Set(value As String)
            _CitaPacienteTelefono = value
        End Set
    End Property

    Private _CitaPacienteMovil As String = ""
    Public Property CitaPacienteMovil() As String
        Get
            Return _CitaPacienteMovil
        End Get
        Set(value As String)
            _CitaPacienteMovil = value
        End Set
    End Property


#End Region

#Region "MENSAJES LABEL"

    ''' <summary>
    ''' The timer is switched off before the label is updated and then on again, so a new message
    ''' gets the full display time even if an earlier one was still showing.
    ''' </summary>
    Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        'PARAMETROS: TextoMensajin, ColorTexto(Rojo=True / Verde=False)
        'Procedimiento que lanza mensajin con tiempo determinado por el TImer
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Called both on the timer tick and when the user clicks the label, so either one hides the
    ''' message.
    ''' </summary>
    Private Sub PararMensajin()
        'Oculta el mensajin y para el timer
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        'Después del tiempo ejecuta PararMensajin
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        'Por si el Usuario quiere quitar el mensaje
        PararMensajin()
    End Sub

#End Region


    ''' <summary>
    ''' Reruns the last comandoSQL with the last listaParametros, so the grid refreshes with the
    ''' same search the user last made rather than a fresh default list.
    ''' </summary>
    Public Sub ActualizarDatos()
        'Se llama desde FormPaciente, al grabar un paciente
        ObtenerRegistros()
    End Sub


    ''' <summary>
    ''' Created in Load, and ObtenerRegistros relies on it, so no query can run before the form has
    ''' loaded.
    ''' </summary>
    Private claseBD As ClassBD = Nothing
    ' no puede tener nulo en los radiobutton comandoSQL = ""
    Private comandoSQL As String = ""
    ''' <summary>
    ''' comandoSQL and listaParametros are written by CargarRegistros and read by ObtenerRegistros,
    ''' which is how a query is passed between them and how ActualizarDatos can repeat it.
    ''' </summary>
    Private listaParametros As Dictionary(Of String, Object) = Nothing
    Private tRegistros As DataTable = Nothing

    ''' <summary>
    ''' Inserted as-is into the column list of every SELECT. FormateaGrid and Capturar read columns
    ''' by name, so any narrower list must still include those columns.
    ''' </summary>
    Private campos As String = "*" 'Inicialmente todos los campos, después según opcion de usuario


    ' PROPIEDAD PRIVADA ......................
    Private gridFormateada As Boolean = False

    Private Sub FormPacientes_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Controls holds only direct children, so PanelUp and PanelDown are walked separately to
        ' color their labels and radio buttons as well.
        For Each c As Control In Me.Controls
            If TypeOf c Is Label Or TypeOf c Is RadioButton Then c.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        For Each c As Control In PanelUp.Controls
            If TypeOf c Is Label Or TypeOf c Is RadioButton Then c.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        For Each c As Control In PanelDown.Controls
            If TypeOf c Is Label Or TypeOf c Is RadioButton Then c.ForeColor = My.Settings.ColorLabelPrincipal
        Next

        'Clase acceso a datos
        claseBD = New ClassBD

        'Cargamos combo de filtros
        ComboBoxFiltro.Items.Add("Apellidos")
        ComboBoxFiltro.Items.Add("ID")
        ' The HC entry exists only when UsoHC is on, so the positions of later entries shift by
        ' one. The rest of the form compares entry text rather than index, which keeps that shift
        ' harmless.
        If UsoHC Then ComboBoxFiltro.Items.Add("HC")
        ComboBoxFiltro.Items.Add("NIF")
        ComboBoxFiltro.Items.Add("Dirección")
        ComboBoxFiltro.Items.Add("Teléfono")
        ComboBoxFiltro.Items.Add("Correo")
        ComboBoxFiltro.Items.Add("Notas")
        ComboBoxFiltro.Items.Add("Móvil")
        ComboBoxFiltro.Items.Add("Todos")

        'Inicialemente ocultamos los botones
        ButtonCaptura.Visible = False
        ' The capture button only makes sense when a caller is waiting for a chosen patient, so it
        ' appears only in capture mode.
        If modoCaptura Then ButtonCaptura.Visible = True
        ButtonOdontograma.Visible = False

        'Ajustamos a si es modal o no (Nuevo paciente en modoCAPTURA)
        If Me.Modal Then
            ' The modal form puts the capture button where the hidden odontogram button would be,
            ' and it centers on screen. The MDI version is pinned to the top-left corner and shows
            ' the odontogram button only to users with that access.
            ButtonCaptura.Left = ButtonOdontograma.Left
            Me.MinimizeBox = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Else
            'Nos olvidamos del botón captura
            Me.Location = New Point(0, 0)

            'Según accesos, habilitamos botones
            If UsuarioApp.AccesoOdontograma Then ButtonOdontograma.Visible = True

        End If

        ' Example: "García López, Ana" splits into two parts, giving surname "García López" and
        ' name "Ana". Each part is trimmed and then cut by Mid to 50 and 20 characters before the
        ' search. "García" alone, or "A, B, C", gives a different part count and loads the latest
        ' patients instead.
        If Not String.IsNullOrEmpty(cadenaBusqueda) Then
            'Se ha proporcionado una cadena de búsqueda
            Dim elementos() As String = cadenaBusqueda.Split(",")
            If elementos.Length = 2 Then
                CitaPacienteApellidos = elementos(0).Trim
                CitaPacienteNombre = elementos(1).Trim
                CitaPacienteApellidos = Mid(CitaPacienteApellidos, 1, 50)
                CitaPacienteNombre = Mid(CitaPacienteNombre, 1, 20)

                TextBoxApellidos.Text = CitaPacienteApellidos
                TextBoxNombre.Text = CitaPacienteNombre

                ' This search reads RadioButtonEmpieza during Load, so whatever that radio button
                ' starts as decides between a prefix match and a match anywhere.
                CargarRegistros("Apellidos", CitaPacienteApellidos, CitaPacienteNombre)
            Else
                'Cargamos UltimosPacientes
                CargarRegistros("ULTIMOS", Nothing)
                Mensajin("MOSTRANDO ÚLTIMOS PACIENTES AÑADIDOS...", False)
            End If
        Else
            'Cargamos UltimosPacientes
            CargarRegistros("ULTIMOS", Nothing)
            Mensajin("MOSTRANDO ÚLTIMOS PACIENTES AÑADIDOS...", False)
        End If

    End Sub

    Private Sub CajaTextoObtieneFoco(sender As Object, e As EventArgs) Handles TextBoxApellidos.GotFocus, TextBoxNombre.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub
    Private Sub CajaTextoPierdeFoco(sender As Object, e As EventArgs) Handles TextBoxApellidos.LostFocus, TextBoxNombre.LostFocus
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub


    Private Function CargarRegistros(ByVal filtro As String, ByVal cadenaBuscar As String, Optional ByVal nombre As String = "") As Boolean
        'Según el filtro, cargamos las consulta en comandoSQL, y posteriormente obtenemos los datos
        CargarRegistros = False

        Try
            Select Case filtro

                Case "cp"
                    ' ID searches arrive here as "cp" from IniciarBusqueda. This is an exact match
                    ' with no wildcards.
                    comandoSQL = String.Format("SELECT {0} FROM PACIENTES WHERE cp=@cp", campos)
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@cp", cadenaBuscar)

                Case "HC" 'No viene de radiobuton, se da como opcion puntual
                    comandoSQL = String.Format("SELECT {0} FROM PACIENTES WHERE HC=@HC", campos)
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@HC", cadenaBuscar)

                Case "ULTIMOS"
                    ' Caps the list at the 300 rows with the highest cp, highest first.
                    ' cadenaBuscar is ignored here.
                    comandoSQL = String.Format("SELECT TOP 300 {0} FROM PACIENTES ORDER BY cp DESC", campos)
                Case "Apellidos"
                    If String.IsNullOrEmpty(nombre) Then
                        ' With RadioButtonEmpieza checked, "gar" becomes "gar%" and matches only
                        ' surnames that start with it. Otherwise it becomes "%gar%" and matches
                        ' anywhere in the surname.
                        comandoSQL = String.Format("SELECT {0} FROM PACIENTES WHERE {1} LIKE @{1}", campos, filtro)
                        listaParametros = New Dictionary(Of String, Object)
                        If RadioButtonEmpieza.Checked Then
                            listaParametros.Add(String.Format("@{0}", filtro), String.Format("{0}%", cadenaBuscar))
                        Else
                            listaParametros.Add(String.Format("@{0}", filtro), String.Format("%{0}%", cadenaBuscar))
                        End If
                    Else
                        ' Both patterns follow the same radio button, so "gar" with "an" in prefix
                        ' mode needs a surname starting "gar" and a name starting "an".
                        comandoSQL = String.Format("SELECT {0} FROM PACIENTES WHERE (Apellidos LIKE @Apellidos) AND (Nombre LIKE @Nombre)", campos)
                        listaParametros = New Dictionary(Of String, Object)
                        If RadioButtonEmpieza.Checked Then
                            listaParametros.Add("@Apellidos", String.Format("{0}%", cadenaBuscar))
                            listaParametros.Add("@Nombre", String.Format("{0}%", nombre))
                        Else
                            listaParametros.Add("@Apellidos", String.Format("%{0}%", cadenaBuscar))
                            listaParametros.Add("@Nombre", String.Format("%{0}%", nombre))
                        End If
                    End If
                    ' Appended after either WHERE clause so both surname searches are sorted the
                    ' same way.
                    comandoSQL &= " ORDER BY Apellidos,Nombre"
                Case "Todos"
                    'Cuando buscar vacio: Busca coincidencias y muestra todos los registros
                    comandoSQL = String.Format("SELECT {0} FROM PACIENTES ORDER BY Apellidos,Nombre", campos)
                Case Else
                    'NIF, CORREO, DIRECCION, MOVIL,TELEFONO
                    comandoSQL = String.Format("SELECT {0} FROM PACIENTES WHERE {1} LIKE @{1}", campos, filtro)
                    listaParametros = New Dictionary(Of String, Object)

                    If RadioButtonEmpieza.Checked Then
                        listaParametros.Add(String.Format("@{0}", filtro), String.Format("{0}%", cadenaBuscar))
                    Else
                        listaParametros.Add(String.Format("@{0}", filtro), String.Format("%{0}%", cadenaBuscar))
                    End If
                    comandoSQL &= " ORDER BY Apellidos,Nombre"
            End Select

            'Obtenemos datos del paciente con el comandoSQL previamente construido
            CargarRegistros = ObtenerRegistros()

        Catch ex As Exception
            Mensajin("ERROR CARGA REGISTROS", True)
            SalvarError("FormPacientes :: CargarRegistros" & vbCrLf & ex.Message)
        End Try
    End Function

    Private Function ObtenerRegistros() As Boolean
        ObtenerRegistros = False

        ' The new empty table is replaced at once by the query result. A Nothing result is treated
        ' as a data access error and shown as zero records.
        tRegistros = New DataTable
        tRegistros = claseBD.EjecutarConsulta(Nothing, comandoSQL, Nothing, listaParametros, False, False)

        Using tRegistros
            If tRegistros IsNot Nothing Then
                ObtenerRegistros = True
                ' Binding a new table makes the grid rebuild its columns, which is why
                ' FormateaGrid runs after each load.
                Dgv.DataSource = tRegistros
                LabelNumRegistros.Text = "Nº Registros: " & tRegistros.Rows.Count.ToString

                ' An empty result is still a successful query, so the function returns True and
                ' only the warning is shown.
                If tRegistros.Rows.Count = 0 Then
                    Mensajin("NO SE HAN ENCONTRADO REGISTROS", True)
                End If
            Else
                LabelNumRegistros.Text = "Nº Registros: 0"
                Mensajin("SE HA PRODUCIDO UN ERROR DE ACCESO A LOS DATOS", True)
            End If
        End Using

        ' Each new table makes the grid build its columns again, so they are formatted after every
        ' load; every column named in FormateaGrid must exist in the grid.
        FormateaGrid()

    End Function

    ''' <summary>
    ''' Hides the detail columns, leaving cp, Apellidos, Nombre, CorreoE, the phone numbers and any
    ''' column not named here visible. It also sets three column widths and shows cp under the
    ''' header "ID". HC is hidden only when UsoHC is off.
    ''' </summary>
    Private Sub FormateaGrid()
        If Not UsoHC Then Dgv.Columns("HC").Visible = False

        Dgv.Columns("NIF").Visible = False
        Dgv.Columns("Direccion").Visible = False
        Dgv.Columns("CPostal").Visible = False
        Dgv.Columns("Localidad").Visible = False
        Dgv.Columns("Provincia").Visible = False
        Dgv.Columns("FechaN").Visible = False
        Dgv.Columns("Profesion").Visible = False
        Dgv.Columns("F_Ult_Act").Visible = False
        Dgv.Columns("Notas").Visible = False
        Dgv.Columns("Alerta1").Visible = False
        Dgv.Columns("Alerta2").Visible = False
        Dgv.Columns("Alerta3").Visible = False
        Dgv.Columns("Alerta4").Visible = False

        Dgv.Columns("Sexo").Visible = False
        Dgv.Columns("CorreoConsentimiento").Visible = False
        Dgv.Columns("AseguradoraId").Visible = False
        Dgv.Columns("MedicoId").Visible = False
        Dgv.Columns("TutorId").Visible = False
        Dgv.Columns("Antecedentes").Visible = False
        Dgv.Columns("CuentaId").Visible = False

        Dgv.Columns("Nombre").Width = 100
        Dgv.Columns("Apellidos").Width = 200
        Dgv.Columns("CorreoE").Width = 200

        Dgv.Columns("cp").HeaderText = "ID"

        gridFormateada = True
    End Sub

    Private Sub FormPacientes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Setting the index in code selects the first entry, "Apellidos", without raising
        ' SelectionChangeCommitted, which fires only on a user choice, so the text boxes keep what
        ' Load put in them.
        ComboBoxFiltro.SelectedIndex = 0
        TextBoxApellidos.Focus()
        ' When HC is in use, its column stays visible, and the form grows by that column's width.
        If UsoHC Then Me.Width += Dgv.Columns("HC").Width
    End Sub

    Private Sub ComboBoxFiltro_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxFiltro.SelectionChangeCommitted
        'Cambio la selección
        TextBoxApellidos.Text = ""
        TextBoxNombre.Text = ""

        If CStr(ComboBoxFiltro.SelectedItem) = "Apellidos" Then
            LabelNombre.Visible = True
            TextBoxNombre.Visible = True
            TextBoxApellidos.Visible = True
            ButtonBuscar.Visible = True
            TextBoxApellidos.Focus()
        ElseIf CStr(ComboBoxFiltro.SelectedItem) = "Todos" Then
            IniciarBusqueda()
            LabelNombre.Visible = False
            TextBoxNombre.Visible = False
            TextBoxApellidos.Visible = False
            ButtonBuscar.Visible = False
        Else
            LabelNombre.Visible = False
            TextBoxNombre.Visible = False
            TextBoxApellidos.Visible = True
            ButtonBuscar.Visible = True
            TextBoxApellidos.Focus()
        End If
    End Sub

    Private Sub IniciarBusqueda()
        'busca coincidencias para la cadena de búsqueda
        'En funcion del filtro usado y las cajas de texto empleadas muestra los datos

        Dim cadenaBuscar As String = ""
        Dim nombre As String = ""
        Dim filtro As String = ""
        filtro = CStr(ComboBoxFiltro.SelectedItem)

        'nombre no se usa como filtro aparte, es parte de apellidos.

        'En todos los filtros, primero validamos cadena de búsqueda
        If filtro <> "Todos" Then
            ' Removing "%" stops the user from typing their own wildcards; CargarRegistros adds
            ' them according to the radio buttons.
            cadenaBuscar = TextBoxApellidos.Text.Trim.Replace("%", "") 'Quitamos carácter de borrado para búsquedas
            ' Example: "ga" under Apellidos is refused, while "12" under ID or HC is allowed
            ' because numbers can be short. An empty box switches the filter to ULTIMOS, so
            ' searching with nothing typed reloads the latest 300 patients.
            If cadenaBuscar.Length > 0 And cadenaBuscar.Length < 3 Then
                'Controlamos que se usen más de 2 caracteres en cadena de búsqueda quitando ID, HC 
                If filtro <> "ID" And filtro <> "HC" Then
                    Mensajin("MÍNIMO 3 CARACTERES A BUSCAR", True)
                    Exit Sub
                End If
            ElseIf cadenaBuscar.Length = 0 Then
                filtro = "ULTIMOS"
            End If
        End If

        Select Case filtro
            Case "Apellidos"
                ' A name of one or two characters is dropped with a warning, and the search runs
                ' on surname only. Three or more characters add the name to the search.
                nombre = TextBoxNombre.Text.Trim.Replace("%", "") 'Quitamos carácter de borrado para búsquedas
                'Controlamos que haya más de 2 caracteres en el nombre
                Select Case nombre.Length
                    Case 1, 2
                        Mensajin("MÍNIMO 3 CARACTERES EN NOMBRE. CARGO SÓLO POR APELLIDOS", True)
                        CargarRegistros(filtro, cadenaBuscar)
                    Case 0
                        CargarRegistros(filtro, cadenaBuscar)
                    Case Else
                        CargarRegistros(filtro, cadenaBuscar, nombre)
                End Select
            Case "ID"
                ' ID is searched on the cp column with an exact match, so only numeric text is
                ' accepted.
                If Not IsNumeric((cadenaBuscar)) Then
                    Mensajin("SE ESPERA UN NÚMERO", True)
                    Exit Sub
                End If
                CargarRegistros("cp", cadenaBuscar)
            Case "HC"
                If Not IsNumeric(cadenaBuscar) Then
                    Mensajin("SE ESPERA UN NÚMERO", True)
                    Exit Sub
                End If

                ' Zero and negative HC values are refused after the numeric check.
                If CInt(cadenaBuscar) > 0 Then
                    CargarRegistros(filtro, cadenaBuscar)
                Else
                    Mensajin("SE ESPERA UN NÚMERO MAYOR QUE CERO", True)
                End If
            Case "NIF"
                CargarRegistros(filtro, cadenaBuscar)
            Case "Dirección"
                ' Combo labels carry accents but the column names do not, so each label is mapped
                ' to its column before the SQL is built.
                filtro = "Direccion"
                CargarRegistros(filtro, cadenaBuscar)
            Case "Teléfono"
                filtro = "Telefono"
                ' Telephone and mobile searches must be numeric, yet they still run as LIKE
                ' patterns, so part of a number matches.
                If Not IsNumeric(cadenaBuscar) Then
                    Mensajin("SE ESPERA UN NÚMERO", True)
                    Exit Sub
                End If
                CargarRegistros(filtro, cadenaBuscar)
            Case "Correo"
                filtro = "CorreoE"
                CargarRegistros(filtro, cadenaBuscar)
            Case "Notas"
                CargarRegistros(filtro, cadenaBuscar)
            Case "Móvil"
                filtro = "Movil"
                If Not IsNumeric(cadenaBuscar) Then
                    Mensajin("SE ESPERA UN NÚMERO", True)
                    Exit Sub
                End If
                CargarRegistros(filtro, cadenaBuscar)
            Case "ULTIMOS"
                CargarRegistros(filtro, cadenaBuscar)
            Case "Todos"
                CargarRegistros(filtro, cadenaBuscar)
            Case Else
        End Select

    End Sub

    Private Sub ButtonBuscar_Click(sender As Object, e As EventArgs) Handles ButtonBuscar.Click
        IniciarBusqueda()
    End Sub

    Private Sub TextBoxApellidos_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxApellidos.KeyUp
        If e.KeyCode = Keys.Enter Then
            IniciarBusqueda()
        End If
    End Sub

    Private Sub TextBoxNombre_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxNombre.KeyUp
        If e.KeyCode = Keys.Enter Then
            IniciarBusqueda()
        End If
    End Sub

    ''' <summary>
    ''' Needs a selected row because VerFicha reads the cp of the current row without checking.
    ''' </summary>
    Private Sub ButtonDetalle_Click(sender As Object, e As EventArgs) Handles ButtonDetalle.Click
        'Detalle de un paciente
        If Dgv.CurrentRow Is Nothing Then
            Mensajin("SELECCIONE REGISTRO", True)
            Exit Sub
        End If
        VerFicha()
    End Sub

    ''' <summary>
    ''' In capture mode the record opens as a modal dialog, and if it was saved the search runs
    ''' again so the grid shows the change. Otherwise it opens as an MDI child of FormMain named
    ''' "Paciente" plus cp, e.g. "Paciente125". If a child with that name is already open, it is
    ''' brought forward instead of opening a second one.
    ''' </summary>
    Private Sub VerFicha()
        'Crear un form con los datos del paciente del que se quiere ver la ficha
        Me.Cursor = Cursors.WaitCursor

        ' Localmente se crea FormPaciente
        If modoCaptura Then
            Dim fichaPaciente As New FormPaciente
            'Nombre
            fichaPaciente.Name = String.Format("Paciente{0}", CStr(Dgv.CurrentRow.Cells("cp").Value))
            'Cargamos DatosPaciente
            fichaPaciente.ClasePaciente.EntidadPaciente.PacienteCp = CInt(Dgv.CurrentRow.Cells("cp").Value)
            'Adaptamos Forma a modoCAPTURA
            fichaPaciente.desplazarForm = True
            fichaPaciente.ModoCaptura = True
            fichaPaciente.StartPosition = FormStartPosition.CenterScreen
            fichaPaciente.ShowDialog()
            If fichaPaciente.SeGrabo Then
                IniciarBusqueda()
            End If
            fichaPaciente.Dispose()
        Else
            'Si existe formulario, lo traemos a Primer plano, sino creamos
            For Each f As Form In FormMain.MdiChildren
                If f.Name = String.Format("Paciente{0}", CStr(Dgv.CurrentRow.Cells("cp").Value)) Then
                    f.WindowState = FormWindowState.Normal
                    f.BringToFront()
                    ' The cursor is reset here as well because Exit Sub skips the reset at the end
                    ' of the method.
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Next

            Dim fichaPaciente As New FormPaciente
            'Nombre
            fichaPaciente.Name = String.Format("Paciente{0}", CStr(Dgv.CurrentRow.Cells("cp").Value))
            'Cargamos DatosPaciente
            fichaPaciente.ClasePaciente.EntidadPaciente.PacienteCp = CInt(Dgv.CurrentRow.Cells("cp").Value)
            fichaPaciente.desplazarForm = True
            fichaPaciente.MdiParent = FormMain
            fichaPaciente.Show()
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        'Detalle de un paciente
        If e.RowIndex > -1 Then
            If modoCaptura Then
                Capturar()
            Else
                VerFicha()
            End If
        End If
    End Sub

    ''' <summary>
    ''' In capture mode the new record opens as a dialog, and if it is saved the new patient becomes
    ''' Epaciente and this form closes, so the caller gets the patient directly. Outside capture
    ''' mode it opens as an ordinary MDI child with no prefilled data.
    ''' </summary>
    Private Sub NuevoPaciente()
        'Crear un nuevo paciente
        Me.Cursor = Cursors.WaitCursor

        Dim fichaPaciente As New FormPaciente
        fichaPaciente.desplazarForm = True
        If modoCaptura Then
            fichaPaciente.ModoCaptura = True
            If Not String.IsNullOrEmpty(cadenaBusqueda) Then
                fichaPaciente.CitaPacienteApellidos = CitaPacienteApellidos
                fichaPaciente.CitaPacienteNombre = CitaPacienteNombre
                fichaPaciente.CitaPacienteTelefono = CitaPacienteTelefono
                fichaPaciente.CitaPacienteMovil = CitaPacienteMovil
            End If

            fichaPaciente.StartPosition = FormStartPosition.CenterScreen
            fichaPaciente.ShowDialog()
            If fichaPaciente.SeGrabo Then
                ' Epaciente ends up holding what the record form's EntidadPaciente returns after
                ' saving.
                Epaciente = New ClassEntidadPaciente
                'Nuevo paciente abierto en modo captura, nos traemos los datos para retornarlos
                Epaciente = fichaPaciente.ClasePaciente.EntidadPaciente

                ' Closing after a save ends the modal ShowDialog, so control goes back to the
                ' caller with Epaciente set.
                Me.Close()
            End If
            fichaPaciente.Dispose()
        Else
            'Abrimos Ficha paciente
            fichaPaciente.MdiParent = FormMain
            fichaPaciente.Show()
        End If


        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        'Nuevo paciente
        NuevoPaciente()
    End Sub

    ''' <summary>
    ''' Builds Epaciente from the cells of the selected row rather than from a new database read, so
    ''' every column read here must be in campos. AseguradoraId and TutorId are left unset when
    ''' their cell is NULL.
    ''' </summary>
    Private Sub Capturar()
        If Dgv.CurrentRow IsNot Nothing Then
            Epaciente = New ClassEntidadPaciente
            With Epaciente
                .PacienteCp = CInt(Dgv.CurrentRow.Cells("cp").Value)
                .PacienteNombre = CStr(Dgv.CurrentRow.Cells("Nombre").Value)
                .PacienteApellidos = CStr(Dgv.CurrentRow.Cells("Apellidos").Value)
                .PacienteTelefono = Convert.ToString(Dgv.CurrentRow.Cells("Telefono").Value)
                .PacienteMovil = Convert.ToString(Dgv.CurrentRow.Cells("Movil").Value)
                If Not IsDBNull(Dgv.CurrentRow.Cells("AseguradoraId").Value) Then .PacienteAseguradoraId = CInt(Dgv.CurrentRow.Cells("AseguradoraId").Value)
                .PacienteMedicoId = CInt(Dgv.CurrentRow.Cells("MedicoId").Value)
                .PacienteAlerta1 = Convert.ToString(Dgv.CurrentRow.Cells("Alerta1").Value)
                If Not IsDBNull(Dgv.CurrentRow.Cells("TutorId").Value) Then .PacienteTutorId = CInt(Dgv.CurrentRow.Cells("TutorId").Value)
            End With

            ' The alert is shown before the form closes, so the user sees it while making the
            ' appointment, e.g. "García, Ana" on one line and the alert text on the next.
            If Not String.IsNullOrEmpty(Epaciente.PacienteAlerta1) Then
                MessageBox.Show(String.Format("{0}, {1}" & vbCrLf & "{2}", Epaciente.PacienteApellidos, Epaciente.PacienteNombre, Epaciente.PacienteAlerta1), "ALERTA PACIENTE", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If


            Me.Close()
        Else
            Mensajin("SELECCIONE PACIENTE", True)
        End If
    End Sub

    Private Sub ButtonCaptura_Click(sender As Object, e As EventArgs) Handles ButtonCaptura.Click
        Capturar()
    End Sub

    ''' <summary>
    ''' Uses the same reuse rule as VerFicha, with names such as "Odontograma125", and passes the
    ''' patient as "Apellidos, Nombre" along with its cp.
    ''' </summary>
    Private Sub ButtonOdontograma_Click(sender As Object, e As EventArgs) Handles ButtonOdontograma.Click
        'Odontogramas de un paciente
        If Dgv.CurrentRow Is Nothing Then
            Mensajin("SELECCIONE REGISTRO", True)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        'Si existe formulario, lo traemos a Primer plano, sino creamos
        For Each f As Form In FormMain.MdiChildren
            If f.Name = String.Format("Odontograma{0}", Dgv.CurrentRow.Cells("cp").Value.ToString) Then
                f.WindowState = FormWindowState.Normal
                f.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim fodonto As New FormOdontograma
        'Nombre
        fodonto.Name = String.Format("Odontograma{0}", Dgv.CurrentRow.Cells("cp").Value.ToString)
        'ID paciente
        fodonto.Paciente = Dgv.CurrentRow.Cells("Apellidos").Value.ToString & ", " & Dgv.CurrentRow.Cells("Nombre").Value.ToString
        fodonto.PacienteId = CInt(Dgv.CurrentRow.Cells("cp").Value)
        'Titular si Médico
        If UsuarioApp.EsMedico Or UsuarioApp.EsATS Then
            fodonto.Titular = UsuarioApp.NombreCorto
            fodonto.TitularId = UsuarioApp.Id
        End If

        fodonto.MdiParent = FormMain
        fodonto.Show()
        Me.Cursor = Cursors.Default
    End Sub


End Class
