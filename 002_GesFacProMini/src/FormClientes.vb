''' <summary>
''' A client search window that lists active rows of CLIENTES in Dgv and can hand one chosen client
''' back to the caller. On Load it styles the controls, creates the ClassBD and fills the filter
''' combo. It then shows either the 50 newest clients or the name matches for a cadenaBusqueda
''' preset by the caller. On each search, IniciarBusqueda validates the text and maps the combo
''' caption to a column, CargarRegistros writes the SQL and parameters into shared fields, and
''' ObtenerRegistros runs them through ClassBD and binds the result. In capture mode, Capturar fills
''' clienteSeleccionado and closes the form, so the caller reads that field after the form closes.
''' </summary>
Public Class FormClientes

    ''' <summary>
    ''' Must be set before the form loads: it decides whether ButtonCaptura is shown and whether a
    ''' double-click captures the row or opens the detail view.
    ''' </summary>
    Public modoCaptura As Boolean = False
    ''' <summary>
    ''' Stays Nothing unless Capturar runs; when set it holds exactly the keys "Id" (Integer) and
    ''' "NombreRazon" (String).
    ''' </summary>
    Public clienteSeleccionado As Hashtable = Nothing
    ''' <summary>
    ''' When not empty at Load, it is copied into the search box and searched as a name.
    ''' </summary>
    Public cadenaBusqueda As String = ""

    ''' <summary>
    ''' Guard so FormateaGrid runs only once, after the first load that returns a table.
    ''' </summary>
    Private gridFormateada As Boolean = False

    Private cDatos As ClassBD = Nothing

    ''' <summary>
    ''' CargarRegistros writes comandoSQL and listaParametros, and ObtenerRegistros reads them, so
    ''' they always describe the most recent search.
    ''' </summary>
    Private comandoSQL As String = ""
    Private listaParametros As Dictionary(Of String, Object) = Nothing
    Private tRegistros As DataTable = Nothing

    ''' <summary>
    ''' FormateaGrid and Capturar look up columns by these names, so any column they use must stay
    ''' in this list.
    ''' </summary>
    Private campos As String = "Id, Nif, NombreRazon, NombreComercial, " & _
                                "Telefono, Movil, Direccion, Correo, " & _
                                "Observaciones, Alerta, TipoPVP, Descuento"


    ''' <summary>
    ''' Color True gives red for errors, and False gives green-yellow for information. Disabling the
    ''' timer first restarts its interval, so a new message gets the full display time even if an
    ''' older one was still showing.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Clears and hides the message; called when the timer ticks or when the label is clicked.
    ''' </summary>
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


    ''' <summary>
    ''' Reruns the last query without rebuilding it, so the grid refreshes with whatever filter and
    ''' parameters CargarRegistros last stored.
    ''' </summary>
    Public Sub ActualizarDatos()
        ObtenerRegistros()
    End Sub

    Private Sub FormPacientes_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Controls lists only direct children, so the two panels are walked separately; deeper
        ' nested labels keep their designer color.
        For Each ctl As Windows.Forms.Control In Controls
            If TypeOf ctl Is Label Or TypeOf ctl Is RadioButton Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ctl As Windows.Forms.Control In PanelUp.Controls
            If TypeOf ctl Is Label Or TypeOf ctl Is RadioButton Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ctl As Windows.Forms.Control In PanelDown.Controls
            If TypeOf ctl Is Label Or TypeOf ctl Is RadioButton Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Me.Left = 0 : Me.Top = 0

        cDatos = New ClassBD()

        ' IniciarBusqueda matches these exact captions, accents included, so renaming one means
        ' updating its Select Case too.
        ComboBoxFiltro.Items.Add("Nombre")
        ComboBoxFiltro.Items.Add("ID")
        ComboBoxFiltro.Items.Add("NIF")
        ComboBoxFiltro.Items.Add("Teléfono")
        ComboBoxFiltro.Items.Add("Móvil")
        ComboBoxFiltro.Items.Add("Dirección")
        ComboBoxFiltro.Items.Add("Correo")
        ComboBoxFiltro.Items.Add("Observaciones")

        ButtonCaptura.Visible = False
        If Me.modoCaptura Then
            ButtonCaptura.Visible = True
        End If

        ' The radio buttons' current state decides whether the preset string is matched as a
        ' prefix or anywhere in the name.
        If Not String.IsNullOrEmpty(cadenaBusqueda) Then
            If Not String.IsNullOrEmpty(cadenaBusqueda) Then

                Me.TextBoxCadenaBuscar.Text = cadenaBusqueda

                CargarRegistros("Nombre", cadenaBusqueda)

            Else

                If CargarRegistros("ULTIMOS", Nothing) Then
                    Mensajin("MOSTRANDO ÚLTIMOS CLIENTES AÑADIDOS...", False)
                End If

            End If
        Else
            If CargarRegistros("ULTIMOS", Nothing) Then
                Mensajin("MOSTRANDO ÚLTIMOS CLIENTES AÑADIDOS...", False)
            End If
        End If

    End Sub

    Private Sub CajaTextoObtieneFoco(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCadenaBuscar.GotFocus

        Dim cajatexto As TextBox
        cajatexto = CType(sender, TextBox)
        cajatexto.BackColor = Color.Yellow

    End Sub

    Private Sub CajaTextoPierdeFoco(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCadenaBuscar.LostFocus

        Dim cajatexto As TextBox
        cajatexto = CType(sender, TextBox)
        cajatexto.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' filtro is a mode key: "ULTIMOS", "Id" or "Nombre", or else a column name placed straight
    ''' into the SQL as both the column and the parameter name. Returns what ObtenerRegistros
    ''' returns, or False after showing a message and logging through ModuleMain.SalvarError if
    ''' anything throws.
    ''' </summary>
    Private Function CargarRegistros(ByVal filtro As String, ByVal cadenaBuscar As String) As Boolean

        Dim resultado As Boolean = False

        Try

            ' A fresh dictionary on every call keeps parameters from the previous search out of
            ' this query.
            listaParametros = New Dictionary(Of String, Object)

            Select Case filtro

                Case "ULTIMOS"

                    ' Newest first by Id, limited to 50 active rows; no parameters are added, so
                    ' the dictionary stays empty.
                    comandoSQL = String.Format("SELECT TOP 50 {0} FROM CLIENTES " & _
                                                "WHERE " & _
                                                "Activo=True " & _
                                                "ORDER BY Id DESC", campos)

                Case "Id"

                    comandoSQL = String.Format("SELECT {0} FROM CLIENTES " & _
                                                "WHERE " & _
                                                "(Activo=True) AND (Id=@p1)", campos)

                    listaParametros.Add("@p1", cadenaBuscar)

                Case "Nombre"


                    ' Both name columns share the single @p2 parameter, so one pattern matches
                    ' either the legal or the trade name.
                    comandoSQL = String.Format("SELECT {0} FROM CLIENTES " & _
                                            "WHERE " & _
                                            "(Activo=True) AND " & _
                                            "(NombreRazon LIKE @p2 OR NombreComercial LIKE @p2)", campos, filtro)

                    ' "Empieza" gives a prefix pattern: "gar" becomes "gar%". Otherwise the
                    ' pattern is "%gar%", which matches the text anywhere.
                    If Me.RadioButtonEmpieza.Checked Then
                        listaParametros.Add("@p2", String.Format("{0}%", cadenaBuscar))
                    Else
                        listaParametros.Add("@p2", String.Format("%{0}%", cadenaBuscar))
                    End If

                Case Else

                    ' For example, filtro "Nif" and text "B12" with "Empieza" checked produce
                    ' "(Nif LIKE @Nif)" with @Nif = "B12%".
                    comandoSQL = String.Format("SELECT {0} FROM CLIENTES " & _
                                            "WHERE " & _
                                            "(Activo=True) AND ({1} LIKE @{1})", campos, filtro)
                    If Me.RadioButtonEmpieza.Checked Then
                        listaParametros.Add(String.Format("@{0}", filtro), String.Format("{0}%", cadenaBuscar))
                    Else
                        listaParametros.Add(String.Format("@{0}", filtro), String.Format("%{0}%", cadenaBuscar))
                    End If

            End Select

            resultado = ObtenerRegistros()

        Catch ex As Exception

            Me.Mensajin("ERROR CARGA REGISTROS", True)
            ModuleMain.SalvarError("FormClientes->CargarRegistros" & vbCrLf & ex.Message)

        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Returns True whenever ClassBD gives back a table, even one with zero rows, and False only
    ''' when it returns Nothing; a zero-row table still shows the "not found" message.
    ''' </summary>
    Private Function ObtenerRegistros() As Boolean

        Dim resultado As Boolean = False

        cDatos.comandoSql = Me.comandoSQL
        cDatos.listaParametros = New Dictionary(Of String, Object)
        ' cDatos receives the form's own dictionary instance, the one CargarRegistros just filled.
        cDatos.listaParametros = Me.listaParametros

        Me.tRegistros = New DataTable
        Me.tRegistros = cDatos.EjecutarConsulta("", "", False, "")

        Using tRegistros

            If Me.tRegistros IsNot Nothing Then

                resultado = True
                ' Binding replaces the grid's rows; the record count label is refreshed from the
                ' same table.
                Me.Dgv.DataSource = tRegistros

                If Me.tRegistros.Rows.Count = 0 Then
                    Mensajin("NO SE HAN ENCONTRADO REGISTROS", False)
                End If

                Me.LabelNumRegistros.Text = "Nº Registros: " & Me.tRegistros.Rows.Count.ToString

            Else
                Me.LabelNumRegistros.Text = "Nº Registros: 0"
                Mensajin("NO SE HAN ENCONTRADO REGISTROS", False)
            End If

        End Using

        ' Formatting waits for a bound result because the columns it touches exist only after the
        ' first successful binding.
        If resultado AndAlso Not Me.gridFormateada Then
            FormateaGrid()
        End If


        Return resultado

    End Function

    ''' <summary>
    ''' Hides the secondary columns, widens the text columns and renames two headers; each name used
    ''' here must exist in campos or the indexer fails.
    ''' </summary>
    Private Sub FormateaGrid()

        Me.Dgv.Columns("NombreComercial").Visible = False
        Me.Dgv.Columns("Correo").Visible = False
        Me.Dgv.Columns("Observaciones").Visible = False
        Me.Dgv.Columns("Alerta").Visible = False
        Me.Dgv.Columns("TipoPVP").Visible = False
        Me.Dgv.Columns("Descuento").Visible = False

        Me.Dgv.Columns("NombreRazon").Width = 200
        Me.Dgv.Columns("Correo").Width = 200
        Me.Dgv.Columns("Direccion").Width = 200

        Me.Dgv.Columns("Id").HeaderText = "ID"
        Me.Dgv.Columns("NombreRazon").HeaderText = "Cliente"

        Me.gridFormateada = True

    End Sub

    Private Sub FormPacientes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Index 0 is "Nombre". Setting it in code does not raise SelectionChangeCommitted, so a
        ' preset search string in the box is kept.
        Me.ComboBoxFiltro.SelectedIndex = 0
        Me.TextBoxCadenaBuscar.Focus()
    End Sub

    ''' <summary>
    ''' Only a user's change of filter clears the search text, since the old text may not fit the
    ''' new column.
    ''' </summary>
    Private Sub ComboBoxFiltro_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxFiltro.SelectionChangeCommitted
        Me.TextBoxCadenaBuscar.Text = ""
        Me.TextBoxCadenaBuscar.Focus()
    End Sub

    Private Sub IniciarBusqueda()

        Dim cadena As String = ""
        Dim filtro As String = ""

        ' Trimming and removing "%" keep the user's text from acting as a LIKE wildcard; the
        ' patterns add their own.
        cadena = Me.TextBoxCadenaBuscar.Text.Trim.Replace("%", "")
        filtro = CStr(Me.ComboBoxFiltro.SelectedItem)

        ' Text of one or two characters is accepted only for ID and only if numeric. For example,
        ' "12" with ID searches Id = 12, while "12" with NIF shows the three-character message.
        If cadena.Length > 0 And cadena.Length < 3 Then
            If filtro = "ID" Then
                If Not IsNumeric(cadena) Then
                    Mensajin("SE ESPERA UN NÚMERO", True)
                    Exit Sub
                End If
            Else
                Mensajin("MÍNIMO 3 CARACTERES A BUSCAR", True)
                Exit Sub
            End If
        ElseIf cadena.Length = 0 Then
            ' Empty text ignores the combo and shows the newest clients.
            filtro = "ULTIMOS"
        End If

        Select Case filtro

            Case "Nombre"

                CargarRegistros("Nombre", cadena)

            Case "ID"

                ' Repeated because text of three or more characters skips the earlier numeric
                ' check.
                If Not IsNumeric(cadena) Then
                    Mensajin("SE ESPERA UN NÚMERO", True)
                    Exit Sub
                End If
                CargarRegistros("Id", cadena)

            Case "NIF"

                CargarRegistros("Nif", cadena)

            Case "Dirección"

                CargarRegistros("Direccion", cadena)

            Case "Teléfono"

                ' Telephone and mobile searches reject any text IsNumeric refuses; for example,
                ' "abc" shows the number message.
                If Not IsNumeric(cadena) Then
                    Mensajin("SE ESPERA UN NÚMERO", True)
                    Exit Sub
                End If
                CargarRegistros("Telefono", cadena)

            Case "Correo"

                CargarRegistros("Correo", cadena)

            Case "Observaciones"

                CargarRegistros("Observaciones", cadena)

            Case "Móvil"

                If Not IsNumeric(cadena) Then
                    Mensajin("SE ESPERA UN NÚMERO", True)
                    Exit Sub
                End If
                CargarRegistros("Movil", cadena)

            Case "ULTIMOS"

                CargarRegistros(filtro, cadena)

        End Select
    End Sub


    Private Sub ButtonBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBuscar.Click

        Me.IniciarBusqueda()

    End Sub

    Private Sub TextBoxApellidos_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxCadenaBuscar.KeyUp
        ' Enter in the search box starts the same search as the button.
        If e.KeyCode = Keys.Enter Then
            Me.IniciarBusqueda()
        End If
    End Sub
    Private Sub TextBoxNombre_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Me.IniciarBusqueda()
        End If
    End Sub

    Private Sub ButtonDetalle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDetalle.Click
        VerFicha()
    End Sub


    Private Sub VerFicha()

    End Sub

    Private Sub Dgv_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick

        ' RowIndex -1 is the column header row, so double-clicking a header does nothing.
        If e.RowIndex > -1 Then
            If Me.modoCaptura Then
                Capturar()
            Else
                VerFicha()
            End If
        End If

    End Sub

    Private Sub NuevoRegistro()

    End Sub

    Private Sub ButtonNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNuevo.Click
        NuevoRegistro()
    End Sub

    ''' <summary>
    ''' Acts on the current row only. If its Alerta text is not empty, that warning is shown before
    ''' the client is handed back, so the user sees it at selection time.
    ''' </summary>
    Private Sub Capturar()

        If Me.Dgv.CurrentRow IsNot Nothing Then

            If Not String.IsNullOrEmpty(CStr(Dgv.CurrentRow.Cells("Alerta").Value)) Then

                MessageBox.Show(CStr(Dgv.CurrentRow.Cells("NombreRazon").Value) & vbCrLf & CStr(Dgv.CurrentRow.Cells("Alerta").Value), "ALERTA", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            Me.clienteSeleccionado = New Hashtable
            ' The caller reads these two keys after the form closes; Id is converted to Integer
            ' here.
            Me.clienteSeleccionado.Add("Id", CInt(Dgv.CurrentRow.Cells("Id").Value))
            Me.clienteSeleccionado.Add("NombreRazon", CStr(Dgv.CurrentRow.Cells("NombreRazon").Value))

            Me.Close()

        Else
            Mensajin("SELECCIONE REGISTRO", True)
        End If

    End Sub

    Private Sub ButtonCaptura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCaptura.Click
        Capturar()
    End Sub


    ''' <summary>
    ''' Only returns focus to the search box; the new match mode takes effect on the next search and
    ''' does not rerun the current one.
    ''' </summary>
    Private Sub SeleccionaFiltroEmpiezaContiene(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEmpieza.CheckedChanged, RadioButtonContenga.CheckedChanged

        Me.TextBoxCadenaBuscar.Focus()

    End Sub

    Private Sub ButtonMayor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMayor.Click

    End Sub

    Private Sub ButtonAnticipos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAnticipos.Click

    End Sub
End Class
