' Lists warehouse items from the V_ALMACEN view in a grid, filtered by description, ID, code,
' similar items or family and subfamily, optionally narrowed to one warehouse and with or without
' obsolete items. Each search goes through IniciarBusqueda, which checks the typed text and picks
' a filter. CargarRegistros then builds the SQL text and parameters into the shared comandoSql and
' listaParametros fields, and ObtenerRegistros runs them through the ClassBD object and binds the
' result. Because the last query stays in those fields, ActualizarDatos can rerun it unchanged.
' With modoCaptura set before the form is shown, the form works as a picker: Capturar stores the
' current row and a quantity, then closes.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data

''' <summary>
''' Search form over V_ALMACEN, usable either for browsing or, in capture mode, for picking one row
''' plus a quantity.
''' </summary>
Public Class FormAlmacen
    'Public Properties
    Public modoCaptura As Boolean = False

    'Private Properties
    Private _RegistroSeleccionado As DataGridViewRow = Nothing
    ''' <summary>
    ''' Holds the grid row chosen by Capturar, so it can be read after the form closes; it stays
    ''' Nothing if the form is closed any other way.
    ''' </summary>
    Public Property RegistroSeleccionado() As DataGridViewRow
        Get
            Return _RegistroSeleccionado
        End Get
        Set(ByVal value As DataGridViewRow)
            _RegistroSeleccionado = value
        End Set
    End Property

    ''' <summary>
    ''' Text to search by description as soon as the form loads; if empty, the form starts with the
    ''' latest items.
    ''' </summary>
    Public cadenaBusqueda As String = ""
    ''' <summary>
    ''' Only the value "VENTAS" matters in FormateaGrid: it shows the PVP1 price column instead of
    ''' PC.
    ''' </summary>
    Public quienLlama As String = ""
    ''' <summary>
    ''' Quantity typed in capture mode, set by Capturar; it falls back to 1 when the text is not a
    ''' whole number.
    ''' </summary>
    Public cantidad As Integer = 1
    ''' <summary>
    ''' Set once FormateaGrid has run, so later searches keep the column layout without redoing it.
    ''' </summary>
    Private gridFormateada As Boolean = False
    Private cDatos As ClassBD = Nothing
    ''' <summary>
    ''' The last built query and its parameters are kept here so ObtenerRegistros and
    ''' ActualizarDatos can run them again.
    ''' </summary>
    Private comandoSQL As String = ""
    Private listaParametros As Dictionary(Of String, Object) = Nothing
    Private tRegistros As DataTable = Nothing
    ''' <summary>
    ''' Column list put into the SELECT; with "*" FormateaGrid expects every column it hides or
    ''' formats to exist in the view.
    ''' </summary>
    Private campos As String = "*"
    Private dicSubfamilias As Dictionary(Of Integer, String) = Nothing

    ''' <summary>
    ''' Color True shows the text in red, for errors; False shows it in green, for information.
    ''' Turning the timer off and on again restarts its interval, so every new message stays up for
    ''' the full period.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        'Hacemos visible el label de mensajin y su texto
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
    ''' Shared by the timer tick and a click on the label, so a message goes away either by itself
    ''' or when the user clicks it.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As System.Object, e As System.EventArgs) Handles TimerMensajin.Tick
        'Quitar mensajes
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As System.Object, e As System.EventArgs) Handles LabelMensajin.Click
        'Al hacer click borramos
        PararMensajin()
    End Sub

    Public Sub ActualizarDatos()
        ObtenerRegistros()
    End Sub

    ''' <summary>
    ''' Order matters here: the family combo must be bound before CargaDiccionarioSubfamilias reads
    ''' its selected item. The first search also runs before the warehouse combo is filled, so its
    ''' SelectedItem is still Nothing and becomes a default pair with Key 0, meaning no warehouse
    ''' filter.
    ''' </summary>
    Private Sub FormAlmacen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        BackColor = My.Settings.ColorFormPrincipal

        For Each c As Control In Me.Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each c As Control In PanelUp.Controls
            If TypeOf c Is Label Or TypeOf c Is RadioButton Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each c As Control In PanelDown.Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each c As Control In PanelFamilia.Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each c As Control In PanelBusqueda.Controls
            If TypeOf c Is Label Or TypeOf c Is RadioButton Or TypeOf c Is CheckBox Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        'Situamos la ventana
        Left = 0
        Top = 0

        'Creamos objeto datos
        cDatos = New ClassBD

        'Cargamos combobox de tipos de filtro
        ComboBoxFiltro.Items.Add("Descripción")
        ComboBoxFiltro.Items.Add("ID")
        ComboBoxFiltro.Items.Add("Código")
        ComboBoxFiltro.Items.Add("Similares")
        ComboBoxFiltro.Items.Add("Familia")
        ComboBoxFiltro.SelectedIndex = 0

        'Cargamos combobox de familia
        ComboBoxFamilias.DataSource = New BindingSource(dicFamilias, Nothing)
        ComboBoxFamilias.DisplayMember = "Value"
        ComboBoxFamilias.ValueMember = "Key"
        ' Starts on family key 1, and the subfamily list is built from that family.
        ComboBoxFamilias.SelectedValue = 1
        CargaDiccionarioSubfamilias()

        ButtonCaptura.Visible = False
        LabelCantidad.Visible = False
        TextBoxCantidad.Visible = False

        'Si venimos a seleccionar
        If modoCaptura Then
            ButtonCaptura.Visible = True
            LabelCantidad.Visible = True
            TextBoxCantidad.Visible = True
            CheckBoxBaja.Visible = False
        End If

        'Si hay cadena a buscar la cargamos
        If Not String.IsNullOrEmpty(cadenaBusqueda) Then
            If Not String.IsNullOrEmpty(cadenaBusqueda) Then
                TextBoxCadenaBuscar.Text = cadenaBusqueda
                CargarRegistros("Descripcion", cadenaBusqueda)
            ElseIf CargarRegistros("ULTIMOS", Nothing) Then
                Mensajin("MOSTRANDO ÚLTIMOS REGISTROS AÑADIDOS...", False)
            End If
        ElseIf CargarRegistros("ULTIMOS", Nothing) Then
            Mensajin("MOSTRANDO ÚLTIMOS REGISTROS AÑADIDOS...", False)
        End If

        'Cargamos comboBox de almacenes
        Dim par As KeyValuePair(Of Integer, String) = New KeyValuePair(Of Integer, String)(0, "TODOS")
        ComboBoxAlmacenes.Items.Add(par)
        For Each dr As DataRow In DScomun.Tables("ALMACENES").Rows
            par = New KeyValuePair(Of Integer, String)(dr("Id"), dr("Descripcion"))
            ComboBoxAlmacenes.Items.Add(par)
        Next
        ComboBoxAlmacenes.DisplayMember = "Value"
        ComboBoxAlmacenes.ValueMember = "Key"
        ComboBoxAlmacenes.SelectedIndex = 0

        ' The family panel sits exactly over the text-search panel, and
        ' ComboBoxFiltro_SelectionChangeCommitted shows one of the two at a time.
        PanelFamilia.Left = PanelBusqueda.Left
        PanelFamilia.Top = PanelBusqueda.Top
    End Sub

    Private Sub CajaTextoObtieneFoco(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCadenaBuscar.GotFocus
        'Poner la caja de texto con fondo de color para indicar el foco
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub CajaTextoPierdeFoco(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCadenaBuscar.LostFocus
        'Poner la caja de texto sin fondo de color
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Builds comandoSql and listaParametros from the fixed conditions plus the one chosen by
    ''' filtro, then calls ObtenerRegistros. It returns True when the query gave back a table, even
    ''' one with no rows; on an exception it shows and logs the error and returns False.
    ''' </summary>
    Private Function CargarRegistros(ByVal filtro As String, ByVal cadenaBuscar As String) As Boolean
        Dim hayDatos As Boolean = False

        Try
            ' Almacén
            Dim almacenSeleccionado As KeyValuePair(Of Integer, String) = ComboBoxAlmacenes.SelectedItem
            ' Familia
            Dim familiaSeleccionada As KeyValuePair(Of Integer, String)
            ' Subfamilia
            Dim subfamiliaSeleccionada As KeyValuePair(Of Integer, String)

            ' Preparamos el comando SQL
            listaParametros = New Dictionary(Of String, Object)
            ' Every query starts with the condition Id > 10, so rows with Id of 10 or less never
            ' appear.
            comandoSql = String.Format("SELECT {0} FROM V_ALMACEN WHERE (Id>@pEmpieza)", campos)
            listaParametros.Add("@pEmpieza", 10)

            ' Almacén seleccionado
            If almacenSeleccionado.Key > 0 Then
                comandoSql += " AND (IdAlmacen=@pIdAlmacen)"
                listaParametros.Add("@pIdAlmacen", almacenSeleccionado.Key)
            End If

            ' Incluir bajas
            If Not CheckBoxBaja.Checked Then
                ' When unchecked, obsolete items (Obsoleto = True) are left out. When checked,
                ' Obsoleto is not filtered at all.
                comandoSql += " AND (Obsoleto=@pObsoleto)"
                listaParametros.Add("@pObsoleto", False)
            End If

            ' filtro takes the column-style names that IniciarBusqueda passes in, without accents,
            ' not the combo texts.
            Select Case filtro
                Case "Todos"
                    comandoSql += " ORDER BY Id DESC"
                Case "ULTIMOS"
                    ' Mid from position 8 drops the leading "SELECT " (7 characters), so the WHERE
                    ' conditions already added are kept. With campos "*" the result is "SELECT TOP
                    ' 300 * FROM V_ALMACEN WHERE (Id>@pEmpieza) ... ORDER BY Id DESC", the 300
                    ' highest Ids.
                    comandoSql = String.Format("SELECT TOP 300 {0} {1}", Mid(comandoSql, 8), "ORDER BY Id DESC")
                Case "Id"
                    comandoSql += " AND (Id=@pId)"
                    listaParametros.Add("@pId", cadenaBuscar)
                Case "Codigo"
                    comandoSql += " AND (Codigo=@pCodigo)"
                    listaParametros.Add("@pCodigo", cadenaBuscar)
                ' Here filtro itself is the column name, so only these two fixed values ever reach
                ' the SQL text. RadioButtonEmpieza gives a prefix match: "tornillo" becomes
                ' "tornillo%". Otherwise the text is matched anywhere, as "%tornillo%".
                Case "Descripcion", "Similares"
                    comandoSql += String.Format(" AND ({0} LIKE @pDescripcion)", filtro)
                    If RadioButtonEmpieza.Checked Then
                        listaParametros.Add("@pDescripcion", String.Format("{0}%", cadenaBuscar))
                    Else
                        listaParametros.Add("@pDescripcion", String.Format("%{0}%", cadenaBuscar))
                    End If
                Case "Familia"
                    ' Familia seleccionada
                    familiaSeleccionada = ComboBoxFamilias.SelectedItem
                    ' Subfamilia seleccionada
                    subfamiliaSeleccionada = ComboBoxSubFamilias.SelectedItem
                    ' Key 0 is the "TODAS" entry that CargaDiccionarioSubfamilias always puts
                    ' first, so it filters by family only.
                    If subfamiliaSeleccionada.Key = 0 Then
                        comandoSql += " AND (IdFamilia=@pIdFamilia)"
                        listaParametros.Add("@pIdFamilia", familiaSeleccionada.Key)
                    Else
                        comandoSql += " AND (IdFamilia=@pIdFamilia) AND (IdSubFamilia=@pIdSubFamilia)"
                        listaParametros.Add("@pIdFamilia", familiaSeleccionada.Key)
                        listaParametros.Add("@pIdSubFamilia", subfamiliaSeleccionada.Key)
                    End If
            End Select

            'Obtenemos registros
            hayDatos = ObtenerRegistros()
        Catch ex As Exception
            Mensajin("ERROR CARGA REGISTROS")
            SalvarError("FormAlmacen->CargarRegistros" & vbNewLine & ex.Message)
        End Try

        Return hayDatos
    End Function

    ''' <summary>
    ''' Sends the stored query to ClassBD. Nothing returned counts as no data; an empty table still
    ''' counts as data but shows a "not found" message. The grid is formatted only on the first
    ''' result.
    ''' </summary>
    Private Function ObtenerRegistros() As Boolean
        Dim hayDatos = False

        ' Realizamos la consulta
        cDatos.comandoSql = comandoSql
        cDatos.listaParametros = New Dictionary(Of String, Object)
        cDatos.listaParametros = listaParametros
        tRegistros = New DataTable
        tRegistros = cDatos.EjecutarConsulta("", "", False, "")
        Using tRegistros
            If Not (tRegistros Is Nothing) Then
                hayDatos = True

                'Refrescamos grid
                Dgv.DataSource = tRegistros
                If tRegistros.Rows.Count = 0 Then
                    Mensajin("NO SE HAN ENCONTRADO REGISTROS", False)
                End If
                LabelNumRegistros.Text = "Nº Registros: " + tRegistros.Rows.Count.ToString

                'Formateamos grid
                If gridFormateada = False Then
                    FormateaGrid()
                End If
            Else
                LabelNumRegistros.Text = "Nº Registros: 0"
                Mensajin("NO SE HAN ENCONTRADO REGISTROS", False)
            End If
        End Using

        Return hayDatos
    End Function

    ''' <summary>
    ''' Hides internal columns by name, so every name here must exist in the result, or indexing the
    ''' Columns collection fails. The price shown depends on quienLlama: PVP1 for sales, PC
    ''' otherwise, formatted as currency.
    ''' </summary>
    Private Sub FormateaGrid()
        'Ocultamos columnas de la tabla
        Dgv.Columns("IdAlmacen").Visible = False
        Dgv.Columns("IdFamilia").Visible = False
        Dgv.Columns("IdSubfamilia").Visible = False
        Dgv.Columns("PVP2").Visible = False
        Dgv.Columns("PVP3").Visible = False
        Dgv.Columns("PVP4").Visible = False
        Dgv.Columns("IgicVenta").Visible = False
        Dgv.Columns("IgicCompra").Visible = False
        Dgv.Columns("Tipo").Visible = False

        If Me.quienLlama = "VENTAS" Then
            Dgv.Columns("PC").Visible = False

            Dgv.Columns("PVP1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Dgv.Columns("PVP1").DefaultCellStyle.Format = "c"
        Else
            Dgv.Columns("PVP1").Visible = False

            Dgv.Columns("PC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Dgv.Columns("PC").DefaultCellStyle.Format = "c"
        End If
        Dgv.Columns("Obsoleto").Visible = False
        Dgv.Columns("Similares").Visible = False
        Dgv.Columns("StockMinimo").Visible = False
        Dgv.Columns("ControlStock").Visible = False

        Dgv.Columns("Descripcion").Width = 200

        Dgv.Columns("Stock").Width = 75
        Dgv.Columns("Id").HeaderText = "ID"
        Dgv.Columns("Stock").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        'Formateo hecho
        gridFormateada = True
    End Sub

    ''' <summary>
    ''' Rebuilds the subfamily combo for the family currently selected, with key 0 "TODAS" first so
    ''' the default choice means the whole family. The wait cursor is reset after the Try block, so
    ''' it is restored even when loading fails.
    ''' </summary>
    Private Sub CargaDiccionarioSubfamilias()
        Me.Cursor = Cursors.WaitCursor

        Try
            'Familia seleccionada
            Dim familiaSeleccionada As KeyValuePair(Of Integer, String) = ComboBoxFamilias.SelectedItem
            dicSubfamilias = New Dictionary(Of Integer, String)

            ' Subfamilias de la familia seleccionada
            Dim registrosSub As DataRow() = DScomun.Tables("SUBFAMILIAS").Select(String.Format("IdFamilia={0}", familiaSeleccionada.Key))

            ' Primer valor del combo
            dicSubfamilias.Add(0, "TODAS")

            For Each dr As DataRow In registrosSub
                dicSubfamilias.Add(dr("Id"), dr("Descripcion"))
            Next

            ' Preparamos cargar el diccionario de subfamilias
            ComboBoxSubFamilias.DataSource = New BindingSource(dicSubfamilias, Nothing)
            ComboBoxSubFamilias.DisplayMember = "Value"
            ComboBoxSubFamilias.ValueMember = "Key"
            ComboBoxSubFamilias.SelectedIndex = 0
        Catch ex As Exception
            MsgBox("Se ha producido un error al cargar la lista de subfamilias.", MsgBoxStyle.Critical)
            SalvarError("FormAlmacen->CargaDiccionarioSubfamilias" & vbNewLine & ex.Message)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' A new family needs its own subfamily list before searching, otherwise the old subfamily key
    ''' would still be in the combo.
    ''' </summary>
    Private Sub ComboBoxFamilias_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxFamilias.SelectionChangeCommitted
        CargaDiccionarioSubfamilias()
        IniciarBusqueda()
    End Sub

    Private Sub ComboBoxSubFamilias_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxSubFamilias.SelectionChangeCommitted
        IniciarBusqueda()
    End Sub

    ''' <summary>
    ''' Changing the filter type clears the search text. Choosing "Familia" swaps in the family
    ''' panel, goes back to the first family and searches right away. ID and Código disable the
    ''' prefix or contains choice, because those filters match exactly.
    ''' </summary>
    Private Sub ComboBoxFiltro_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles ComboBoxFiltro.SelectionChangeCommitted
        Dim tipoSeleccionado As String = CStr(DirectCast(sender, ComboBox).SelectedItem)
        TextBoxCadenaBuscar.Text = ""

        If tipoSeleccionado = "Familia" Then
            PanelBusqueda.Visible = False

            ComboBoxFamilias.SelectedIndex = 0
            CargaDiccionarioSubfamilias()
            IniciarBusqueda()

            PanelFamilia.Visible = True
        Else
            If tipoSeleccionado = "ID" Or tipoSeleccionado = "Código" Then
                RadioButtonEmpieza.Enabled = False
                RadioButtonContenga.Enabled = False
            Else
                RadioButtonEmpieza.Enabled = True
                RadioButtonContenga.Enabled = True
            End If

            PanelFamilia.Visible = False
            PanelBusqueda.Visible = True
            TextBoxCadenaBuscar.Focus()
        End If
    End Sub

    Private Sub FormAlmacen_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        TextBoxCadenaBuscar.Focus()
    End Sub

    Private Sub SeleccionaFiltroEmpiezaContiene(sender As System.Object, e As System.EventArgs) Handles RadioButtonEmpieza.CheckedChanged, RadioButtonContenga.CheckedChanged
        TextBoxCadenaBuscar.Focus()
    End Sub

    Private Sub TextBoxCadenaBuscar_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBoxCadenaBuscar.KeyUp
        If e.KeyCode = Keys.Enter Then
            IniciarBusqueda()
        End If
    End Sub

    Private Sub ButtonBuscar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonBuscar.Click
        IniciarBusqueda()
    End Sub

    ''' <summary>
    ''' Reads the trimmed text with any % removed, so the user cannot add wildcards of their own to
    ''' the LIKE pattern. It turns the combo text into the filter name that CargarRegistros expects.
    ''' </summary>
    Private Sub IniciarBusqueda()
        Dim criterio As String = ""
        Dim tipo As String = ""

        'Obtenemos criterios de búsqueda
        criterio = TextBoxCadenaBuscar.Text.Trim.Replace("%", "")
        tipo = CStr(ComboBoxFiltro.SelectedItem)

        'Antes de llamar a buscacliente verificamos que si ha puesto algo tenga al menos 3 caracteres
        If criterio.Length > 0 And criterio.Length < 3 Then
            If tipo = "ID" Then
                If Not IsNumeric(criterio) Then
                    Mensajin("SE ESPERA UN NÚMERO")
                    Return
                End If
            ElseIf tipo = "Código" Then
                'En este caso no pedimos nada
            Else
                Mensajin("MÍNIMO 3 CARACTERES A BUSCAR")
                Return
            End If
        Else
            'Si no hemos escrito nada entonces mostramos todoas los más recientes
            If tipo <> "Familia" AndAlso criterio.Length = 0 Then
                tipo = "ULTIMOS"
            End If
        End If

        Select Case tipo
            Case "Descripción"
                CargarRegistros("Descripcion", criterio)
            Case "ID"
                CargarRegistros("Id", criterio)
            Case "Código"
                CargarRegistros("Codigo", criterio)
            Case "Similares"
                CargarRegistros("Similares", criterio)
            Case "Familia"
                CargarRegistros("Familia", criterio)
            Case "ULTIMOS"
                CargarRegistros(tipo, criterio)
        End Select
    End Sub

    Private Sub ButtonNuevo_Click(sender As System.Object, e As System.EventArgs) Handles ButtonNuevo.Click
        NuevoRegistro()
    End Sub

    Private Sub NuevoRegistro()
    End Sub

    Private Sub ButtonDetalle_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDetalle.Click
        EditarRegistro()
    End Sub

    Private Sub EditarRegistro()
    End Sub

    ''' <summary>
    ''' Header cells report -1 as their index, so only real cells trigger a capture or an edit.
    ''' </summary>
    Private Sub Dgv_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        If e.ColumnIndex > -1 And e.RowIndex > -1 Then
            If modoCaptura Then
                Capturar()
            Else
                EditarRegistro()
            End If
        End If
    End Sub

    Private Sub ButtonCaptura_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCaptura.Click
        Capturar()
    End Sub

    ''' <summary>
    ''' If TryParse fails it leaves cantidad at 0, so it is set back to 1. The chosen row is kept in
    ''' RegistroSeleccionado before closing; with no current row the form stays open.
    ''' </summary>
    Private Sub Capturar()
        'Capturamos el registro seleccionado en el grid
        Dim gridActual As DataGridView = Me.Dgv

        'Validamos cantidad
        If Not Integer.TryParse(TextBoxCantidad.Text, Me.cantidad) Then
            Me.cantidad = 1
        End If

        If gridActual.CurrentRow IsNot Nothing Then
            'Obtenemos el  row del dgv actual
            Me.RegistroSeleccionado = gridActual.CurrentRow
            Me.Close()
        Else
            Mensajin("SELECCIONE REGISTRO")
        End If
    End Sub

    Private Sub TextBoxCantidad_GotFocus(sender As System.Object, e As System.EventArgs) Handles TextBoxCantidad.GotFocus
        'Poner la caja de texto con fondo de color para indicar el foco
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxCantidad_LostFocus(sender As System.Object, e As System.EventArgs) Handles TextBoxCantidad.LostFocus
        'Poner la caja de texto sin fondo de color
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub

    ''' <summary>
    ''' A new warehouse reruns the search with whatever text and filter type are shown.
    ''' </summary>
    Private Sub ComboBoxAlmacenes_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles ComboBoxAlmacenes.SelectionChangeCommitted
        IniciarBusqueda()
    End Sub
End Class
