''' <summary>
''' Lets the user keep the list of appointment status legends, each with a display order, a text and
''' a colour, shown in a grid bound to the table named by tabla in DScomun. New and Edit fill a
''' detail panel and lock the grid and buttons until OK or Cancel, with estadoLeyendaId telling
''' ButtonOk_Click whether to insert (0) or update. Saving runs SQL through claseBD and shifts the
''' other rows' Numero so the order stays a run 1..n. After a successful save,
''' CreaDiccionarioEstados is called and the grid is rebound.
''' </summary>
Public Class FormEstadosCita

    Private claseBD As New ClassBD
    Private gridFormateada As Boolean = False
    Private tabla As String = "ESTADOS_LEYENDAS"

    ''' <summary>
    ''' Set by EditarRegistro from the selected row and reset to 0 by ButtonNuevo_Click;
    ''' ButtonOk_Click inserts when it is 0 and updates that Id otherwise.
    ''' </summary>
    Private estadoLeyendaId As Integer = 0
    ''' <summary>
    ''' The row's order before editing, compared in ButtonOk_Click with the order picked in
    ''' ComboBoxOrden to decide whether other rows must be renumbered.
    ''' </summary>
    Private estadoLeyendaNumero As Integer = 0

    ''' <summary>
    ''' Color True paints the text red and False green-yellow. The timer is switched off before
    ''' being switched on again so each new message gets a full interval rather than the time left
    ''' from the previous one.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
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
    ''' <summary>
    ''' Called on timer tick or on a click on the label, so a message goes away on its own or can be
    ''' dismissed early.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(sender As Object, e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(sender As Object, e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
    Private Sub FormEstadosCita_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = My.Settings.ColorFormPrincipal

        ' Me.Controls holds only direct children, so the labels inside PanelUp and PanelDetalle
        ' need their own loops; labels nested any deeper keep their designer colour.
        For Each c As Control In Me.Controls
            If TypeOf (c) Is Label Then
                CType(c, Label).ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each c As Control In PanelUp.Controls
            If TypeOf (c) Is Label Then
                CType(c, Label).ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each c As Control In PanelDetalle.Controls
            If TypeOf (c) Is Label Then
                CType(c, Label).ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Me.Left = 0
        Me.Top = 0

        ' The columns must exist before CargaDatos binds, because AutoGenerateColumns is off and
        ' only these columns, matched by DataPropertyName, will show.
        CrearEstructuraGrid()
        CargaDatos()
    End Sub
    Private Sub CrearEstructuraGrid()

        Dim c As Color = RebajarColor(Me.BackColor, 15)
        Dgv.BackgroundColor = c
        Dgv.ColumnHeadersDefaultCellStyle.BackColor = c
        Dgv.ColumnHeadersDefaultCellStyle.ForeColor = My.Settings.ColorLabelPrincipal

        Dgv.BorderStyle = BorderStyle.None
        Dgv.ScrollBars = ScrollBars.Vertical
        Dgv.EnableHeadersVisualStyles = False
        Dgv.MultiSelect = False
        Dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Dgv.AllowUserToResizeRows = False
        Dgv.AllowUserToOrderColumns = False
        Dgv.RowTemplate.Height = 24
        Dgv.RowHeadersWidth = 24
        Dgv.RowHeadersVisible = False
        Dgv.AutoGenerateColumns = False

        Dim colNumero As New DataGridViewTextBoxColumn
        colNumero.Name = "Numero"
        colNumero.DataPropertyName = "Numero"
        colNumero.HeaderText = "ORDEN"
        colNumero.Width = 50
        Dgv.Columns.Add(colNumero)

        Dim colLeyenda As New DataGridViewTextBoxColumn
        colLeyenda.Name = "Leyenda"
        colLeyenda.DataPropertyName = "Leyenda"
        colLeyenda.HeaderText = "LEYENDA"
        colLeyenda.Width = 200
        Dgv.Columns.Add(colLeyenda)

        Dim colColor As New DataGridViewTextBoxColumn
        colColor.Name = "Color"
        colColor.DataPropertyName = "Color"
        colColor.HeaderText = "C"
        colColor.Width = 30
        Dgv.Columns.Add(colColor)

        ' Kept in the grid though hidden, because EditarRegistro reads the row's Id from this cell
        ' to build the UPDATE.
        Dim colId As New DataGridViewTextBoxColumn
        colId.Name = "Id"
        colId.DataPropertyName = "Id"
        colId.HeaderText = "ID"
        Dgv.Columns.Add(colId)
        Dgv.Columns("Id").Visible = False

    End Sub
    ''' <summary>
    ''' Rebinds the grid to the shared table; ButtonOk_Click calls it again after a save so the grid
    ''' shows the refreshed data.
    ''' </summary>
    Private Sub CargaDatos()
        Dgv.DataSource = DScomun.Tables(tabla)
    End Sub

    Private Sub Dgv_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Dgv.CellPainting
        ' RowIndex -1 is the header row, which keeps its header style.
        If e.RowIndex <> -1 Then
            If Dgv.Columns(e.ColumnIndex).Name = "Color" Then
                If Not IsDBNull(e.Value) Then
                    ' Fore and back colours are set alike so the number is hidden and the cell
                    ' shows only a colour swatch, also when the row is selected. A value of 0
                    ' draws a white cell; DBNull leaves the default style.
                    If CInt(e.Value) <> 0 Then
                        e.CellStyle.BackColor = Color.FromArgb(CInt(e.Value))
                        e.CellStyle.ForeColor = Color.FromArgb(CInt(e.Value))
                        e.CellStyle.SelectionForeColor = Color.FromArgb(CInt(e.Value))
                        e.CellStyle.SelectionBackColor = Color.FromArgb(CInt(e.Value))
                    Else
                        e.CellStyle.BackColor = System.Drawing.Color.White
                        e.CellStyle.ForeColor = System.Drawing.Color.White
                        e.CellStyle.SelectionForeColor = System.Drawing.Color.White
                        e.CellStyle.SelectionBackColor = System.Drawing.Color.White
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub LabelGrupoColor_Click(sender As Object, e As System.EventArgs) Handles LabelGrupoColor.Click
        Dim resp As DialogResult = ColorDialog1.ShowDialog()
        If resp <> Windows.Forms.DialogResult.Cancel Then
            LabelGrupoColor.BackColor = ColorDialog1.Color
            ' The colour is kept as its ARGB integer in text form; ButtonOk_Click turns it back
            ' with CInt and the grid paints it with Color.FromArgb.
            LabelGrupoColorCodigo.Text = ColorDialog1.Color.ToArgb.ToString
        End If
    End Sub

    Private Sub ButtonCancela_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancela.Click
        CancelarDetalle()
    End Sub
    ''' <summary>
    ''' Undoes the locking done by ButtonNuevo_Click and EditarRegistro, including showing the order
    ''' label and combo again.
    ''' </summary>
    Private Sub CancelarDetalle()
        PanelDetalle.Visible = False
        ButtonNuevo.Enabled = True
        ButtonEditar.Enabled = True
        Dgv.Enabled = True
        LabelLeyendaOrden.Visible = True
        ComboBoxOrden.Visible = True
    End Sub

    Private Sub ButtonNuevo_Click(sender As System.Object, e As System.EventArgs) Handles ButtonNuevo.Click
        ButtonNuevo.Enabled = False
        ButtonEditar.Enabled = False
        Dgv.Enabled = False
        estadoLeyendaId = 0
        TextBoxLeyenda.Text = ""
        LabelGrupoColorCodigo.Text = ""
        LabelGrupoColor.BackColor = Color.White
        ' The order picker is hidden for a new record because ButtonOk_Click always places a new
        ' row at row count + 1.
        LabelLeyendaOrden.Visible = False
        ComboBoxOrden.Visible = False
        PanelDetalle.BringToFront()
        PanelDetalle.Visible = True
        TextBoxLeyenda.Focus()
    End Sub

    Private Sub ButtonEditar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonEditar.Click
        EditarRegistro()
    End Sub
    Private Sub EditarRegistro()
        If Dgv.SelectedRows.Count > 0 Then
            ' The order choices run from 1 to the current row count; with 6 rows the combo lists 1
            ' to 6, so a row can be moved to any existing place but not beyond the end.
            Dim i As Integer = 1

            ButtonNuevo.Enabled = False
            ButtonEditar.Enabled = False
            Dgv.Enabled = False
            estadoLeyendaId = CInt(Dgv.CurrentRow.Cells("Id").Value)
            estadoLeyendaNumero = CInt(Dgv.CurrentRow.Cells("Numero").Value)
            ComboBoxOrden.Items.Clear()
            If Not DScomun.Tables(tabla) Is Nothing Then
                Dim c As Integer = DScomun.Tables(tabla).Rows.Count
                i = 1
                Do While i <= c
                    ComboBoxOrden.Items.Add(i)
                    i += 1
                Loop
            End If
            ' Items are Integers, so selecting by the row's CInt Numero picks the matching entry.
            ComboBoxOrden.SelectedItem = CInt(Dgv.CurrentRow.Cells("Numero").Value)
            TextBoxLeyenda.Text = CStr(Dgv.CurrentRow.Cells("Leyenda").Value)

            ' DBNull and 0 both show as code "0" with a white sample, matching how the grid paints
            ' those values.
            If IsDBNull(Dgv.CurrentRow.Cells("Color").Value) Then
                LabelGrupoColorCodigo.Text = "0"
                LabelGrupoColor.BackColor = Color.White
            ElseIf CInt(Dgv.CurrentRow.Cells("Color").Value) = 0 Then
                LabelGrupoColorCodigo.Text = "0"
                LabelGrupoColor.BackColor = Color.White
            Else
                LabelGrupoColorCodigo.Text = CStr(Dgv.CurrentRow.Cells("Color").Value)
                LabelGrupoColor.BackColor = Color.FromArgb(CInt(Dgv.CurrentRow.Cells("Color").Value))
            End If

            PanelDetalle.BringToFront()
            PanelDetalle.Visible = True
            TextBoxLeyenda.Focus()

        End If
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        ' A double click on the header (RowIndex -1) does not open the editor.
        If e.RowIndex <> -1 Then
            EditarRegistro()
        End If
    End Sub

    Private Sub ButtonOk_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOk.Click
        ' A legend made only of spaces counts as empty after Trim; a message is shown and nothing
        ' is written.
        If TextBoxLeyenda.Text.Trim.Length = 0 Then
            Mensajin("CUMPLIMENTE LA LEYENDA")
        Else
            Dim cambioOrden As Boolean = False

            If estadoLeyendaId = 0 Then
                'Es un nuevo registro
                claseBD.comandoSql = "INSERT INTO ESTADOS_LEYENDAS (Numero,Leyenda,Color) VALUES (@P_Numero,@P_Leyenda,@P_Color)"
                claseBD.listaParametros = New Dictionary(Of String, Object)
                ' Appends at the end: with 4 rows in the table the new legend gets Numero 5. An
                ' empty colour code is sent as -1.
                claseBD.listaParametros.Add("@P_Numero", DScomun.Tables(tabla).Rows.Count + 1)
                claseBD.listaParametros.Add("@P_Leyenda", TextBoxLeyenda.Text)
                If LabelGrupoColorCodigo.Text.Length = 0 Then
                    claseBD.listaParametros.Add("@P_Color", -1)
                Else
                    claseBD.listaParametros.Add("@P_Color", CInt(LabelGrupoColorCodigo.Text))
                End If
                claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
                ' A result of 0 is handled as failure: the panel closes and the grid is not
                ' refreshed.
                If claseBD.respComando = 0 Then CancelarDetalle() : Exit Sub

            Else
                If estadoLeyendaNumero <> CInt(ComboBoxOrden.SelectedItem) Then
                    cambioOrden = True
                End If

                'Es una modificación de datos
                If cambioOrden Then
                    ' A smaller chosen number means moving up the list. Example: moving from 5 to
                    ' 2, the rows numbered 2, 3 and 4 become 3, 4 and 5, then this row takes 2.
                    If estadoLeyendaNumero > CInt(ComboBoxOrden.SelectedItem) Then
                        'Voy subiendo a la posición correcta;
                        'incremento las que hubiera entre medias 
                        '(desde la posición seleccionada inclusive hasta mi posición excluida) y me voy para arriba
                        claseBD.comandoSql = "UPDATE ESTADOS_LEYENDAS SET Numero=Numero+1 WHERE (Numero>=@P_Numero1 AND Numero<@P_Numero2) AND (Id<>@P_Id)"
                        claseBD.listaParametros = New Dictionary(Of String, Object)
                        claseBD.listaParametros.Add("@P_Numero1", CInt(ComboBoxOrden.SelectedItem))
                        claseBD.listaParametros.Add("@P_Numero2", estadoLeyendaNumero)
                        claseBD.listaParametros.Add("@P_Id", estadoLeyendaId)
                        ' The three steps of the move-down path and the two of this path use the
                        ' same helper, with a different set of boolean flags for the first, middle
                        ' and last statement of each sequence.
                        claseBD.respComando = claseBD.EjecutarComandoConTrasaccion(claseBD.comandoSql, False, claseBD.listaParametros, True, False, True, False, False)
                        If claseBD.respComando = 0 Then CancelarDetalle() : Exit Sub

                        'Actualizo mis datos
                        claseBD.comandoSql = "UPDATE ESTADOS_LEYENDAS SET Numero=@P_Numero,Leyenda=@P_Leyenda,Color=@P_Color WHERE Id=@P_Id"
                        claseBD.listaParametros = New Dictionary(Of String, Object)
                        claseBD.listaParametros.Add("@p_Numero", CInt(ComboBoxOrden.SelectedItem))
                        claseBD.listaParametros.Add("@P_Leyenda", TextBoxLeyenda.Text)
                        claseBD.listaParametros.Add("@P_Color", CInt(LabelGrupoColorCodigo.Text))
                        claseBD.listaParametros.Add("@P_Id", estadoLeyendaId)
                        claseBD.respComando = claseBD.EjecutarComandoConTrasaccion(claseBD.comandoSql, False, claseBD.listaParametros, False, True, True, True, False)
                        If claseBD.respComando = 0 Then CancelarDetalle() : Exit Sub
                    Else
                        'Voy bajando a la posición correcta;
                        'reduzco las que hubiera entre medias y me voy para abajo

                        'primero me pongo un -1 (para luego no tener problemas con la clave)
                        claseBD.comandoSql = "UPDATE ESTADOS_LEYENDAS SET Numero=@P_Temporal WHERE Id=@P_Id"
                        claseBD.listaParametros = New Dictionary(Of String, Object)
                        claseBD.listaParametros.Add("@P_Temporal", -1)
                        claseBD.listaParametros.Add("@P_Id", estadoLeyendaId)
                        claseBD.respComando = claseBD.EjecutarComandoConTrasaccion(claseBD.comandoSql, False, claseBD.listaParametros, True, False, True, False, False)
                        If claseBD.respComando = 0 Then CancelarDetalle() : Exit Sub

                        'reduzco las que hubiera entre medias 
                        '(desde mi posición excluida hasta la posición seleccionada inclusive)
                        claseBD.comandoSql = "UPDATE ESTADOS_LEYENDAS SET Numero=Numero-1 WHERE (Numero>@P_Numero1 AND Numero<=@P_Numero2)"
                        claseBD.listaParametros = New Dictionary(Of String, Object)
                        claseBD.listaParametros.Add("@P_Numero1", estadoLeyendaNumero)
                        claseBD.listaParametros.Add("@P_Numero2", CInt(ComboBoxOrden.SelectedItem))
                        claseBD.listaParametros.Add("@P_Id", estadoLeyendaId)
                        claseBD.respComando = claseBD.EjecutarComandoConTrasaccion(claseBD.comandoSql, False, claseBD.listaParametros, False, False, True, False, False)
                        If claseBD.respComando = 0 Then CancelarDetalle() : Exit Sub

                        'Y ya puedo actualizar mis datos con la nueva posición
                        claseBD.comandoSql = "UPDATE ESTADOS_LEYENDAS SET Numero=@P_Temporal,Leyenda=@P_Leyenda,Color=@P_Color WHERE Id=@P_Id"
                        claseBD.listaParametros = New Dictionary(Of String, Object)
                        claseBD.listaParametros.Add("@P_Temporal", CInt(ComboBoxOrden.SelectedItem))
                        claseBD.listaParametros.Add("@P_Leyenda", TextBoxLeyenda.Text)
                        claseBD.listaParametros.Add("@P_Color", CInt(LabelGrupoColorCodigo.Text))
                        claseBD.listaParametros.Add("@P_Id", estadoLeyendaId)
                        claseBD.respComando = claseBD.EjecutarComandoConTrasaccion(claseBD.comandoSql, False, claseBD.listaParametros, False, True, True, True, False)
                        If claseBD.respComando = 0 Then CancelarDetalle() : Exit Sub
                    End If
                Else
                    'Me quedo en la misma posición, por lo que me limito a actualizar mis datos
                    claseBD.comandoSql = "UPDATE ESTADOS_LEYENDAS SET Numero=@P_Numero,Leyenda=@P_Leyenda,Color=@P_Color WHERE Id=@P_Id"
                    claseBD.listaParametros = New Dictionary(Of String, Object)
                    claseBD.listaParametros.Add("@p_Numero", CInt(ComboBoxOrden.SelectedItem))
                    claseBD.listaParametros.Add("@P_Leyenda", TextBoxLeyenda.Text)
                    claseBD.listaParametros.Add("@P_Color", CInt(LabelGrupoColorCodigo.Text))
                    claseBD.listaParametros.Add("@P_Id", estadoLeyendaId)
                    claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
                    If claseBD.respComando = 0 Then CancelarDetalle() : Exit Sub

                End If

            End If
            ' Reached only when every statement above returned nonzero; the grid is rebound only
            ' if CreaDiccionarioEstados reports True, while the panel is closed either way.
            If CreaDiccionarioEstados() Then
                CargaDatos()
            End If
            CancelarDetalle()
        End If
    End Sub

End Class
