Public Class FormMedicamentos
    'public
    Public modoCaptura As Boolean = False
    ''' <summary>
    ''' A non-empty value runs a trade-name search on load with the "starts with" option checked in
    ''' the designer, without the trim, % removal or 3-character minimum applied to typed searches.
    ''' </summary>
    Public cadenaBusqueda As String = ""
    ''' <summary>
    ''' Stays Nothing unless Capturar runs with at least one toggled row, so a caller reading it
    ''' after the form closes must check for Nothing.
    ''' </summary>
    Public lMedicamentosSeleccionados As List(Of System.Windows.Forms.DataGridViewRow) = Nothing
    'private
    Private gridFormateada As Boolean = False
    'declaracion clase BD
    Dim claseBD As New ClassBD
    'Variables campos consulta
    Private sqlCampos As String = "*"
    Private sqlTabla As String = "MEDICAMENTOS"
    Private sqlCampoId As String = "Id_medicamento"
    Private listaFilaSeleccionadas As New List(Of Integer)
    ' ------------------------- LABEL MENSAJES ---------------------------------
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        'ponemos el valor en el label mensajin y queme visible
        TimerMensajin.Enabled = False
        ' The timer was stopped above, so enabling it again restarts the full 10-second interval
        ' for each new message.
        LabelMensajin.Text = Mensaje
        ' True shows the message in red, False in green-yellow.
        If Color = True Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
    ''' <summary>
    ''' Reruns whatever command and parameters claseBD holds, so it repeats the latest search rather
    ''' than the default list.
    ''' </summary>
    Public Sub ActualizarDatos()
        ObtenerRegistros()
    End Sub
    Private Sub FormMedicamentos_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'PONEMOS EL COLOR DE FONDO DEL FORM
        Me.BackColor = My.Settings.ColorFormPrincipal
        'Recorre todos los controles del formulario y establece el color de los labels
        For Each componente As Control In Me.Controls
            If TypeOf componente Is Label Or TypeOf componente Is RadioButton Then
                componente.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        'Recorre todos los controles del panelup y establece el color de los labels
        For Each componenteup As Control In PanelUp.Controls
            ' Controls lists only direct children, so each panel is walked on its own.
            If TypeOf componenteup Is Label Or TypeOf componenteup Is RadioButton Then
                componenteup.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        'Recorre todos los controles del paneldown y establece el color de los labels
        For Each componentedown As Control In PanelDown.Controls
            If TypeOf componentedown Is Label Or TypeOf componentedown Is RadioButton Then
                componentedown.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        'POSICION
        Me.Left = 0
        Me.Top = 0
        ButtonCaptura.Visible = False
        'modo captura
        If Me.modoCaptura Then
            ButtonNuevo.Visible = False
            ButtonDetalle.Visible = False
            ' Captura takes the slot of the hidden Nuevo button.
            ButtonCaptura.Left = ButtonNuevo.Left
            ButtonCaptura.Visible = True
            ' Capture mode tracks picks in listaFilaSeleccionadas through row-header clicks;
            ' Capturar does not read the grid's own selection.
            Dgv.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            Dgv.MultiSelect = True
        Else
            ButtonNuevo.Visible = True
            ButtonDetalle.Visible = True
            ButtonCaptura.Visible = False
            Dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Dgv.MultiSelect = False
        End If

        'Buscamos
        If Not String.IsNullOrEmpty(cadenaBusqueda) Then
            CargarRegistros("Nombre comercial", cadenaBusqueda)
        Else
            CargarRegistros("ULTIMOS", Nothing)
        End If
    End Sub
    Private Function CargarRegistros(ByVal filtro As String, ByVal cadenaBuscar As String) As Boolean
        'valor de respuesta
        Dim resp As Boolean = False
        Try
            ' Cases compare the exact combo item texts, including case and the accent in
            ' "Multibúsqueda"; any other value matches no case, so the command and parameters left
            ' in claseBD from the last call run again.
            Select Case filtro
                Case "Nombre comercial"
                    claseBD.comandoSql = String.Format("SELECT {0} FROM {1} WHERE [Nombre Comercial] LIKE @P1", sqlCampos, sqlTabla)
                    claseBD.listaParametros = New Dictionary(Of String, Object)
                    If Me.RadioButtonEmpieza.Checked Then
                        ' Starts with: "ibu" becomes "ibu%"; contains gives "%ibu%". Values go in
                        ' as parameters, and only the field list and table name are formatted into
                        ' the SQL.
                        claseBD.listaParametros.Add("@P1", String.Format("{0}%", cadenaBuscar))
                    Else
                        claseBD.listaParametros.Add("@P1", String.Format("%{0}%", cadenaBuscar))
                    End If
                Case "Multibúsqueda"
                    'consulta multibusqueda
                    claseBD.comandoSql = String.Format("SELECT {0} FROM {1} WHERE ([Nombre Comercial] LIKE @P1) OR (Multibusqueda LIKE @P2)", sqlCampos, sqlTabla)
                    claseBD.listaParametros = New Dictionary(Of String, Object)
                    If Me.RadioButtonEmpieza.Checked Then
                        claseBD.listaParametros.Add("@P1", String.Format("{0}%", cadenaBuscar))
                        claseBD.listaParametros.Add("@P2", String.Format("{0}%", cadenaBuscar))
                    Else
                        claseBD.listaParametros.Add("@P1", String.Format("%{0}%", cadenaBuscar))
                        claseBD.listaParametros.Add("@P2", String.Format("%{0}%", cadenaBuscar))
                    End If
                Case "ULTIMOS"
                    'consulta ultimos
                    claseBD.comandoSql = String.Format("SELECT TOP 50 {0} FROM {1} ORDER BY {2} DESC", sqlCampos, sqlTabla, sqlCampoId)
            End Select
            resp = ObtenerRegistros()
        Catch ex As Exception
            Mensajin("ERROR CARGA REGISTROS", True)
            ModuleMain.SalvarError("FormMedicamentos :: CargarRegistros" & vbNewLine & ex.Message)
        End Try
        Return resp
    End Function
    Private Function ObtenerRegistros() As Boolean
        'valor de respuesta
        Dim resp As Boolean = False
        'creamos tabla
        claseBD.tResp = New DataTable
        'llenamos los datos en tresp
        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)
        'comprobamos que no dé error
        Using claseBD.tResp
            'comprobamos que no sea nothing
            If claseBD.tResp IsNot Nothing Then
                ' A Nothing result from EjecutarConsulta counts as failure; the count shows 0
                ' while the grid keeps its old data.
                resp = True
                Dgv.DataSource = claseBD.tResp
                ' A new data source regenerates the columns, so formatting runs again after each load.
                gridFormateada = False
                listaFilaSeleccionadas.Clear()
                LabelNumRegistros.Text = "Nº Registros: " & claseBD.tResp.Rows.Count.ToString
            Else
                'ponemos nª registros a 0
                LabelNumRegistros.Text = "Nº Registros: 0"
            End If
        End Using
        'formateo
        If gridFormateada = False Then FormateaGrid()
        Return resp
    End Function
    Private Sub FormateaGrid()
        ' SELECT * builds the grid columns, so these names must match the MEDICAMENTOS columns
        ' exactly; a missing name returns Nothing and the property access throws.
        Dgv.Columns("Id_medicamento").Visible = False
        Dgv.Columns("Nombre Comercial").Width = 150
        Dgv.Columns("RMO").Width = 75
        Dgv.Columns("Modo de Empleo").Width = 100
        Dgv.Columns("Datos Tecnicos").Width = 100
        Dgv.Columns("Otras Caracteristicas").Width = 150
        Dgv.Columns("Multibusqueda").Width = 150
        ' Set only after every column is found, so a failed first format is tried again on the
        ' next load.
        gridFormateada = True
    End Sub
    Private Sub FormMedicamentos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Set here, after Load has already run its first query with a literal filter; until then
        ' SelectedItem is Nothing.
        ComboBoxFiltro.SelectedIndex = 0
        Dgv.Focus()
    End Sub
    Private Sub IniciarBusqueda()
        'filtro
        Dim filtro As String = ""
        'Cadena a buscar
        Dim cadenaBuscar As String = ""
        ' Removing % keeps the user from adding their own LIKE wildcards; the length checks below
        ' use the stripped text, so "%%ab" counts as 2 characters.
        cadenaBuscar = Me.TextBoxBuscar.Text.Trim.Replace("%", "")
        filtro = ComboBoxFiltro.SelectedItem
        'comprobamos
        If cadenaBuscar.Length > 0 And cadenaBuscar.Length < 3 Then
            ' One or two characters stop the search; an empty box lists the latest 50 instead.
            Mensajin("MÍNIMO 3 CARACTERES A BUSCAR")
            Exit Sub
        ElseIf cadenaBuscar.Length = 0 Then
            filtro = "ULTIMOS"
        End If
        CargarRegistros(filtro, cadenaBuscar)
    End Sub
    Private Sub ButtonBuscar_Click(sender As Object, e As EventArgs) Handles ButtonBuscar.Click
        IniciarBusqueda()
    End Sub
    Private Sub CajaTextoObtieneFoco(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxBuscar.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub CajaTextoPierdeFoco(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxBuscar.LostFocus
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub

    Private Sub TextBoxBuscar_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxBuscar.KeyUp
        If e.KeyCode = Keys.Enter Then
            IniciarBusqueda()
        End If
    End Sub
    ' ------------------------- MEDICAMENTOS EN CAPTURAR --------------------------------
    Private Sub Capturar()
        'guardamos los medicamentos seleccionados
        If listaFilaSeleccionadas.Count > 0 Then
            'lista medicamentos seleccionados
            lMedicamentosSeleccionados = New List(Of System.Windows.Forms.DataGridViewRow)
            'recorremos la lista de medicamentos seleccionados
            For Each indice As Integer In listaFilaSeleccionadas
                ' Rows are added in the order their headers were clicked, not grid order; the
                ' indices are positions in the rows bound at capture time.
                lMedicamentosSeleccionados.Add(Dgv.Rows(indice))
            Next
            'cerramos form
            Me.Close()
        Else
            Mensajin("NO HAY MEDICAMENTO SELECCIONADO")
        End If

    End Sub
    Private Sub ButtonCaptura_Click(sender As Object, e As EventArgs) Handles ButtonCaptura.Click
        Capturar()
    End Sub
    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        'modo captura
        If Me.modoCaptura Then
            ' Captures only rows toggled through their headers; the double-clicked row is not
            ' added by this.
            Capturar()
        Else
            'modo normal
            EditarMedicamento()
        End If
    End Sub
    Private Sub Dgv_MouseClick(sender As Object, e As MouseEventArgs) Handles Dgv.MouseClick
        ' The row header is found by HitTest, as Mono's grid raises no RowHeaderMouseClick.
        Dim zona As DataGridView.HitTestInfo = Dgv.HitTest(e.X, e.Y)
        'comprobamos que solo pinchen en las filas //No en la cabecera  y que estemos en modo captura
        If zona.Type = DataGridViewHitTestType.RowHeader Then
            If Me.modoCaptura Then
                SeleccionarFila(zona.RowIndex)
            End If
        End If
    End Sub
    Private Sub SeleccionarFila(indiceFila As Integer)
        'obtenemos el grid
        Dim grid As DataGridView = Dgv
        'quitamos el color
        grid.Rows(indiceFila).Selected = False
        'miramos si está en la lista para meterlo o sacarlo
        If listaFilaSeleccionadas.Contains(indiceFila) Then
            'está seleccionado, quitamos
            listaFilaSeleccionadas.Remove(indiceFila)
            ' Deselected rows go back to white; every row still in the list is repainted below.
            grid.Rows(indiceFila).DefaultCellStyle.BackColor = Color.White
        Else
            'no está seleccionado, añadimos
            listaFilaSeleccionadas.Add(indiceFila)
        End If
        'pintamos toda la lista
        For Each elem As Integer In listaFilaSeleccionadas
            grid.Rows(elem).DefaultCellStyle.BackColor = Color.GreenYellow
        Next
    End Sub
    ' ------------------------- NUEVO/ EDITAR MEDICAMENTO ---------------------------
    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        NuevoMedicamento()
    End Sub
    Private Sub NuevoMedicamento()
        '***PONEMOS RELOJ DE ESPERA
        Me.Cursor = Cursors.WaitCursor
        'instanciamos el form detalle
        Dim formNuevo As New FormMedicamentoDetalle
        formNuevo.desplazarForm = True
        'ponemos el parent
        formNuevo.MdiParent = FormMain
        'lo mostramos
        formNuevo.Show()
        'quitamos el reloj espera
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonDetalle_Click(sender As Object, e As EventArgs) Handles ButtonDetalle.Click
        EditarMedicamento()
    End Sub
    Private Sub EditarMedicamento()
        '***PONEMOS RELOJ DE ESPERA
        Me.Cursor = Cursors.WaitCursor
        'obtenemos los datos y los llevamos al form correspondiente
        With Dgv
            'comprobamos que solo se haya seleccionado una fila
            If .SelectedRows.Count = 1 Then
                'creamos formulario y le pasamos los datos
                Dim formEditar As New FormMedicamentoDetalle
                formEditar.desplazarForm = True
                'rellenamos la entidad
                formEditar.EntidadMedicamento.Id = .CurrentRow.Cells("Id_medicamento").Value
                formEditar.EntidadMedicamento.Nombre = .CurrentRow.Cells("Nombre Comercial").Value
                formEditar.EntidadMedicamento.Rmo = .CurrentRow.Cells("RMO").Value
                If .CurrentRow.Cells("Modo de Empleo").Value IsNot Nothing Then
                    formEditar.EntidadMedicamento.Modo = .CurrentRow.Cells("Modo de Empleo").Value
                End If
                If .CurrentRow.Cells("Datos Tecnicos").Value IsNot Nothing Then
                    formEditar.EntidadMedicamento.Datos = .CurrentRow.Cells("Datos Tecnicos").Value
                End If
                If .CurrentRow.Cells("Otras Caracteristicas").Value IsNot Nothing Then
                    formEditar.EntidadMedicamento.Caracteristicas = .CurrentRow.Cells("Otras Caracteristicas").Value
                End If
                If .CurrentRow.Cells("Multibusqueda").Value IsNot Nothing Then
                    formEditar.EntidadMedicamento.Multi = .CurrentRow.Cells("Multibusqueda").Value
                End If
                formEditar.MdiParent = FormMain
                formEditar.Show()
            Else
                'quitamos el reloj espera
                Me.Cursor = Cursors.Default
                Mensajin("SELECCIONE MEDICAMENTO A EDITAR")
            End If
        End With
        'quitamos el reloj espera
        Me.Cursor = Cursors.Default
    End Sub

End Class
