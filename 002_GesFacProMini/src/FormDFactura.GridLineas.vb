' Keeps the invoice line grid DgvLineas in step with the line being edited (cLinea), its pre-edit
' snapshot (cLineaOld) and, when the invoice already has a database Id, the stored invoice lines.
' Rows are addressed by the column names GenerarColumnasGridLineas creates, so it must run before
' any row is written. Each numeric cell holds its raw value in Tag and display text in Value, and
' reads go through Tag. The shared field indiceLinea selects the row: -1 adds a new row, otherwise
' that row is overwritten. A double click loads a row for editing or deletes it, and
' GestionaLineaGrid writes the edit back, rolling the grid back when totals or persistence fail.
Imports System.Math
Partial Public Class FormDFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies cLinea to the grid and, for a saved invoice, to the database. It returns True only
    ''' when every step succeeds, and False on any early exit or exception. With
    ''' gAgruparElementosDocumento on, a new line for an article already in the grid is merged into
    ''' that row instead of adding a second one.
    ''' </summary>
    Private Function GestionaLineaGrid() As Boolean
        ' Stays False on every Exit Function path and is only set True as the last step of a
        ' successful branch, so an exception also yields False.
        Dim _salir As Boolean = False
        Dim _grid As DataGridView = DgvLineas
        Dim _esModificacion As Boolean = False
        Dim _nuevaCantidad, _nuevoImporte, _cantidadOriginal, _importeOriginal As Single

        Try
            ' Merging is tried only for a new line (indiceLinea = -1) with a positive IdArticulo;
            ' lines with an IdArticulo of zero or less are always added as separate rows.
            If gAgruparElementosDocumento = True And indiceLinea = -1 And cLinea.IdArticulo > 0 Then
                ' ExisteArticuloDGV returns a row index or -1, and the result goes straight into
                ' indiceLinea, so a match turns the insert branch below into a modification of
                ' that row.
                indiceLinea = ExisteArticuloDGV(cLinea.IdArticulo)
                If indiceLinea > -1 Then
                    ' The merged line takes over the existing row's database Id, and cLineaOld is
                    ' filled from that row so ActualizarLinea receives the row's previous values.
                    cLinea.Id = _grid.Rows(indiceLinea).Cells("Id").Value
                    cLineaOld.IdArticulo = _grid.Rows(indiceLinea).Cells("IdArticulo").Value
                    cLineaOld.Codigo = _grid.Rows(indiceLinea).Cells("Codigo").Value
                    cLineaOld.Concepto = _grid.Rows(indiceLinea).Cells("Concepto").Value
                    cLineaOld.Cantidad = _grid.Rows(indiceLinea).Cells("Cantidad").Tag
                    cLineaOld.PC = _grid.Rows(indiceLinea).Cells("PC").Tag
                    cLineaOld.PVP = _grid.Rows(indiceLinea).Cells("PVP").Tag
                    cLineaOld.Descuento = _grid.Rows(indiceLinea).Cells("Descuento").Tag
                    cLineaOld.Impuesto = _grid.Rows(indiceLinea).Cells("Impuesto").Tag
                    cLineaOld.Detalles = _grid.Rows(indiceLinea).Cells("Detalles").Value
                    cLineaOld.IdOperario = _grid.Rows(indiceLinea).Cells("IdOperario").Value
                    _esModificacion = True

                End If
            End If

            'INSERTAR RENGLÓN
            If indiceLinea = -1 Then
                ' InsertarLineaGrid points indiceLinea at the new row, which the Id write-back
                ' below depends on.
                If InsertarLineaGrid() = True Then
                    ' Totals are recalculated before anything is saved; on failure the new row is
                    ' removed and totals are recalculated again so the grid returns to its
                    ' previous contents.
                    If CalcularTotal() = False Then
                        LabTotalConIgic.Text = "ERROR"
                        If EliminarLineaGrid() Then
                            CalcularTotal()
                        End If
                        Exit Function
                    End If
                    ' Lines are written to the database only once the invoice has an Id; for an
                    ' unsaved invoice the grid row is the only record and success is reported.
                    If cFactura.entidad.Id > 0 Then
                        Dim _idInsertado As Integer = cFactura.InsertarLinea(cLinea)
                        ' An Id below 1 counts as a failed insert, and the grid row is rolled back
                        ' so the grid and the database keep the same lines.
                        If _idInsertado < 1 Then
                            Mensajin("ERROR AL INSERTAR LA LÍNEA", True)
                            If EliminarLineaGrid() Then
                                CalcularTotal()
                            End If
                            Exit Function
                        Else
                            ' The database Id goes into the hidden Id cell so later edits or
                            ' deletions of this row can refer to the stored line.
                            _grid.Item("Id", indiceLinea).Value = _idInsertado
                            _salir = True

                        End If
                    Else
                        _salir = True
                    End If
                Else
                    Exit Function
                End If
            Else
                'MODIFICAR LÍNEA SELECCIONADA
                _cantidadOriginal = 0
                _importeOriginal = 0

                ' The original quantity and amount are captured only in the merge case, for
                ' RestaurarLineaGrid if a later step fails; for a plain edit they stay 0 and
                ' cLineaOld supplies the rollback values instead.
                If _esModificacion = True Then
                    _cantidadOriginal = _grid.Item("Cantidad", indiceLinea).Tag
                    _importeOriginal = _grid.Item("Importe", indiceLinea).Tag
                    ' Merged quantity is the row's quantity plus the added units, and the amount
                    ' is the discounted unit price times that total. Example: row quantity 2,
                    ' cLinea quantity 3, PVP 10, Descuento 20 gives quantity 5 and amount (10 - 10
                    ' * 0.2) * 5 = 40.
                    _nuevaCantidad = _cantidadOriginal + cLinea.Cantidad
                    _nuevoImporte = (cLinea.PVP - cLinea.PVP * (cLinea.Descuento / 100)) * _nuevaCantidad
                    ' cLinea is updated as well, so the database update receives the merged totals
                    ' rather than only the added units.
                    cLinea.Cantidad = _nuevaCantidad
                    cLinea.Importe = _nuevoImporte
                Else
                    ' For a plain edit, cLinea's own quantity and amount are written to the row as
                    ' they are.
                    _nuevaCantidad = cLinea.Cantidad
                    _nuevoImporte = cLinea.Importe
                End If

                ' ActualizarLineaGrid reports its own errors, so a False result simply ends the
                ' method with False.
                If ActualizarLineaGrid(_nuevaCantidad, _nuevoImporte) = True Then
                    If CalcularTotal() = False Then
                        LabTotalConIgic.Text = "ERROR"
                        If _esModificacion = True Then
                            If RestaurarLineaGrid(_cantidadOriginal, _importeOriginal) Then
                                CalcularTotal()
                            End If
                        End If
                        Exit Function
                    End If

                    If cFactura.entidad.Id > 0 Then
                        ' ActualizarLinea receives both the new line and the snapshot. On failure,
                        ' a merge is restored from the captured original numbers, and a plain edit
                        ' from cLineaOld's quantity and amount.
                        If cFactura.ActualizarLinea(cLinea, cLineaOld) = False Then
                            Mensajin("ERROR AL ACTUALIZAR LA LÍNEA", True)
                            If _esModificacion = True Then
                                If RestaurarLineaGrid(_cantidadOriginal, _importeOriginal) Then
                                    CalcularTotal()
                                End If
                            Else
                                ' RestaurarLineaGrid also writes every other field from cLineaOld,
                                ' so the whole row returns to its pre-edit values, not just the
                                ' numbers.
                                If RestaurarLineaGrid(cLineaOld.Cantidad, cLineaOld.Importe) Then
                                    CalcularTotal()
                                End If
                            End If
                            Exit Function
                        Else
                            _salir = True
                        End If
                    Else
                        _salir = True
                    End If
                Else
                    Exit Function
                End If

            End If

        Catch ex As Exception
            ' Any exception is shown to the user and logged with the method name before the method
            ' falls through to return False.
            Mensajin("ERROR AL GESTIONAR LA LÍNEA", True)
            SalvarError("FormDFactura->GestionaLineaGrid" & ControlChars.NewLine & ex.Message)
        End Try
        Return _salir

    End Function
    ''' <summary>
    ''' Appends a row filled from cLinea and points indiceLinea at it. If an exception occurs before
    ''' the end, indiceLinea is not moved to the new row and False is returned after reporting and
    ''' logging.
    ''' </summary>
    Private Function InsertarLineaGrid() As Boolean
        Try
            Dim _grid As DataGridView = DgvLineas
            Dim _renglon As Integer = 0
            ' Rows.Add returns the new row's index, which is used for every cell write and then
            ' copied to indiceLinea.
            _renglon = _grid.Rows.Add()
            Dim _dgvRow As DataGridViewRow = _grid.Rows(_renglon)

            _dgvRow.Cells("Id").Value = cLinea.Id
            ' IdDocumento comes from the invoice rather than cLinea, so it holds whatever Id the
            ' invoice has at insert time.
            _dgvRow.Cells("IdDocumento").Value = cFactura.entidad.Id
            _dgvRow.Cells("IdArticulo").Value = cLinea.IdArticulo
            _dgvRow.Cells("Codigo").Value = cLinea.Codigo
            _dgvRow.Cells("Concepto").Value = cLinea.Concepto


            ' Raw numbers go into Tag, and that is what the rest of the form reads back. Value
            ' below is the display copy, with prices, discount, tax and amount formatted to
            ' gNumDecimales decimals.
            _dgvRow.Cells("Cantidad").Tag = cLinea.Cantidad
            _dgvRow.Cells("PC").Tag = cLinea.PC
            _dgvRow.Cells("PVP").Tag = cLinea.PVP
            _dgvRow.Cells("Descuento").Tag = cLinea.Descuento
            _dgvRow.Cells("Impuesto").Tag = cLinea.Impuesto
            _dgvRow.Cells("Importe").Tag = cLinea.Importe

            ' Quantity and cost (PC) are stored unformatted; the Cantidad column's N2 format
            ' handles display, and PC is a hidden column.
            _dgvRow.Cells("Cantidad").Value = cLinea.Cantidad
            _dgvRow.Cells("PC").Value = cLinea.PC
            _dgvRow.Cells("PVP").Value = FormatNumber(cLinea.PVP, gNumDecimales)
            _dgvRow.Cells("Descuento").Value = FormatNumber(cLinea.Descuento, gNumDecimales)
            _dgvRow.Cells("Impuesto").Value = FormatNumber(cLinea.Impuesto, gNumDecimales)

            _dgvRow.Cells("Importe").Value = FormatNumber(cLinea.Importe, gNumDecimales)
            _dgvRow.Cells("Detalles").Value = cLinea.Detalles
            _dgvRow.Cells("IdOperario").Value = cLinea.IdOperario
            _dgvRow.Cells("IdAlbaran").Value = cLinea.IdAlbaran
            _dgvRow.Cells("LineaAlbaranPrincipal").Value = cLinea.LineaAlbaranPrincipal
            _dgvRow.Cells("IdBonoDetalle").Value = cLinea.IdBonoDetalle
            _dgvRow.Cells("ContraIdBonoDetalle").Value = cLinea.ContraIdBonoDetalle
            _dgvRow.Cells("IdTarjetaRegalo").Value = cLinea.IdTarjetaRegalo

            ' indiceLinea must point at the new row before returning, because GestionaLineaGrid
            ' writes the database Id into this index.
            indiceLinea = _renglon
            'si es un artículo de gestión de bono marcar el renglón en el grid con color
            Select Case cLinea.IdArticulo
                ' Article ids from -6 to -1 inclusive get an orange row: -5 and -1 match, while 0
                ' and -7 do not.
                Case -6 To -1
                    _grid.Rows(indiceLinea).DefaultCellStyle.BackColor = Color.Orange
            End Select
            Return True
        Catch ex As Exception
            Mensajin("ERROR AL INSERTAR LA LÍNEA EN LA REJILLA", True)
            SalvarError("FormDFactura->InsertarLineaGrid" & ControlChars.NewLine & ex.Message)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Writes row indiceLinea back from cLineaOld with the given quantity and amount. cLinea is
    ''' left as it was.
    ''' </summary>
    Private Function RestaurarLineaGrid(cantidad As Single, importe As Single) As Boolean
        ' ActualizarLineaGrid reads only the cLinea field, so the field is pointed at cLineaOld
        ' for the call. The Finally block puts the original reference back even if the call
        ' throws.
        Dim actual As ClassEntidadLinea = cLinea
        cLinea = cLineaOld
        Try
            Return ActualizarLineaGrid(cantidad, importe)
        Finally
            cLinea = actual
        End Try
    End Function

    ''' <summary>
    ''' Overwrites row indiceLinea from cLinea, except quantity and amount, which come from the
    ''' parameters so callers can pass merged or restored values. Id, IdDocumento and the
    ''' delivery-note, bono and gift-card columns are not touched. Returns False after reporting and
    ''' logging any exception.
    ''' </summary>
    Private Function ActualizarLineaGrid(ByVal nuevaCantidad As Single, ByVal nuevoImporte As Single) As Boolean
        Try
            Dim _grid As DataGridView
            _grid = DgvLineas

            _grid.Item("IdArticulo", indiceLinea).Value = cLinea.IdArticulo
            _grid.Item("Codigo", indiceLinea).Value = cLinea.Codigo
            ' Tag and Value are written in pairs to keep the raw and display copies matching; the
            ' double-click handler reads the Tag side back into cLinea.
            _grid.Item("Cantidad", indiceLinea).Tag = nuevaCantidad
            _grid.Item("Cantidad", indiceLinea).Value = nuevaCantidad
            _grid.Item("Importe", indiceLinea).Tag = nuevoImporte
            _grid.Item("Importe", indiceLinea).Value = FormatNumber(nuevoImporte, gNumDecimales)
            _grid.Item("Concepto", indiceLinea).Value = cLinea.Concepto
            _grid.Item("PC", indiceLinea).Tag = cLinea.PC
            _grid.Item("PVP", indiceLinea).Tag = cLinea.PVP
            _grid.Item("Descuento", indiceLinea).Tag = cLinea.Descuento
            _grid.Item("Impuesto", indiceLinea).Tag = cLinea.Impuesto

            _grid.Item("PC", indiceLinea).Value = cLinea.PC
            _grid.Item("PVP", indiceLinea).Value = FormatNumber(cLinea.PVP, gNumDecimales)
            _grid.Item("Descuento", indiceLinea).Value = FormatNumber(cLinea.Descuento, gNumDecimales)
            _grid.Item("Impuesto", indiceLinea).Value = FormatNumber(cLinea.Impuesto, gNumDecimales)

            _grid.Item("Detalles", indiceLinea).Value = cLinea.Detalles
            _grid.Item("IdOperario", indiceLinea).Value = cLinea.IdOperario

            Return True
        Catch ex As Exception
            Mensajin("ERROR AL ACTUALIZAR LA LÍNEA EN LA REJILLA", True)
            SalvarError("FormDFactura->ActualizarLineaGrid" & ControlChars.NewLine & ex.Message)

        End Try

        Return False
    End Function
    ''' <summary>
    ''' Builds the grid's columns one by one. Every cell access in this file uses these Name
    ''' strings, so a rename here must be matched everywhere. Visible columns are not sortable, so
    ''' users cannot reorder rows by clicking a header.
    ''' </summary>
    Private Sub GenerarColumnasGridLineas()

        Dim _grid As DataGridView
        _grid = DgvLineas

        Dim _col As DataGridViewTextBoxColumn
        'Creamos una a una las Columnas del DataGridView

        'Id
        _col = New DataGridViewTextBoxColumn
        ' Id, IdDocumento and IdArticulo are hidden keys that travel with each row but are never
        ' shown.
        _col.Name = "Id"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'IdDocumento
        _col = New DataGridViewTextBoxColumn
        _col.Name = "IdDocumento"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'IdArticulo
        _col = New DataGridViewTextBoxColumn
        _col.Name = "IdArticulo"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'Codigo
        _col = New DataGridViewTextBoxColumn
        _col.Name = "Codigo"
        _col.HeaderText = "CODIGO"
        _col.Width = 80
        _col.SortMode = DataGridViewColumnSortMode.NotSortable
        _grid.Columns.Add(_col)

        'Concepto
        _col = New DataGridViewTextBoxColumn
        _col.Name = "Concepto"
        _col.HeaderText = "CONCEPTO"
        _col.Width = 380
        _col.SortMode = DataGridViewColumnSortMode.NotSortable
        _grid.Columns.Add(_col)

        'Cantidad
        _col = New DataGridViewTextBoxColumn
        _col.Name = "Cantidad"
        _col.HeaderText = "CAN."
        _col.Width = 50
        With _col
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        _grid.Columns.Add(_col)

        'PC
        _col = New DataGridViewTextBoxColumn
        _col.Name = "PC"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'PVP
        _col = New DataGridViewTextBoxColumn
        _col.Name = "PVP"
        _col.HeaderText = "PVP"
        _col.Width = 80
        With _col
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' PVP, Descuento and Importe cells receive strings from FormatNumber, which this N2
            ' format leaves as they are; it only affects numeric values.
            .DefaultCellStyle.Format = "N2"
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        _grid.Columns.Add(_col)

        'Dto.
        _col = New DataGridViewTextBoxColumn
        _col.Name = "Descuento"
        _col.HeaderText = "%DTO."
        _col.Width = 55
        With _col
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        _grid.Columns.Add(_col)

        'Impuesto
        _col = New DataGridViewTextBoxColumn
        _col.Name = "Impuesto"
        _col.HeaderText = "IMP."
        _col.Width = 55
        With _col
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        _grid.Columns.Add(_col)

        'Importe
        _col = New DataGridViewTextBoxColumn
        _col.Name = "Importe"
        _col.HeaderText = "IMPORTE"
        _col.Width = 80
        With _col
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        _grid.Columns.Add(_col)

        'Detalles
        _col = New DataGridViewTextBoxColumn
        _col.Name = "Detalles"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'IdOperario
        _col = New DataGridViewTextBoxColumn
        _col.Name = "IdOperario"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'IdAlbaran
        _col = New DataGridViewTextBoxColumn
        _col.Name = "IdAlbaran"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'LineaAlbaranPrincipal
        _col = New DataGridViewTextBoxColumn
        _col.Name = "LineaAlbaranPrincipal"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'IdBonoDetalle
        _col = New DataGridViewTextBoxColumn
        _col.Name = "IdBonoDetalle"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'ContraIdBonoDetalle
        _col = New DataGridViewTextBoxColumn
        _col.Name = "ContraIdBonoDetalle"
        _col.Visible = False
        _grid.Columns.Add(_col)

        'IdTarjetaRegalo
        _col = New DataGridViewTextBoxColumn
        _col.Name = "IdTarjetaRegalo"
        _col.Visible = False
        _grid.Columns.Add(_col)

    End Sub
    ''' <summary>
    ''' Opens the detail-text dialog on cLinea.Detalles and keeps whatever text the dialog returns.
    ''' The button turns yellow when text is present and gainsboro when the text is empty or
    ''' Nothing. The text reaches the grid only when the line is later written.
    ''' </summary>
    Private Sub ButtonLineaDetalles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLineaDetalles.Click

        Dim _frm As New FormDetalleLinea
        _frm.detalles = cLinea.Detalles
        _frm.ShowDialog()
        cLinea.Detalles = _frm.detalles

        If String.IsNullOrEmpty(cLinea.Detalles) Then
            ButtonLineaDetalles.BackColor = Color.Gainsboro
        Else
            ButtonLineaDetalles.BackColor = Color.Yellow
        End If

        ' Disposed explicitly because a form shown with ShowDialog is not disposed when it closes.
        _frm.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the double-clicked row into cLinea and cLineaOld for editing, or deletes it when it is
    ''' a special line that may only be removed. Header cells give index -1 and are ignored. Row
    ''' data is read from CurrentRow.
    ''' </summary>
    Private Sub DgvLineas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvLineas.CellDoubleClick
        Dim _grid As DataGridView = sender

        'comprobar que el renglón no es nulo o vacío
        If e.RowIndex > -1 And e.ColumnIndex > -1 Then

            'comprobaciones ...
            'documento de bono, no se pueden editar las líneas
            If cFactura.entidad.IdBono > 0 Then
                ' Whole bono-sale and gift-card-sale documents are locked here, before any row
                ' data is read.
                MessageBox.Show("La línea de la factura pertenece a la venta de una bono." & vbNewLine & _
                              "No se puede editar ni borrar. Solo puede eliminar el documento desde la ventana de consulta de documentos.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            'documento de tarjeta regalo, no se pueden editar las líneas
            If cFactura.entidad.IdTarjeta > 0 Then
                MessageBox.Show("La línea de la factura pertenece a la venta de una tarjeta regalo." & vbNewLine & _
                              "No se puede editar ni borrar. Solo puede eliminar el documento desde la ventana de consulta de documentos.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            'comprobar si es una línea de bono o viene de contraparte de bono, ... no se pueden editar las líneas si teniene contraparte
            'ejemplo: linea en contra de devolución de bono ( necesarie identificar la contraparte ), linea en haber (aplicación de bono) ( es necesario borrar su contraparte)
            'si la línea era de entrada de bonos ( haber, contra ), no dejar que se pueda modificar a mano (entrada de teclado) ni con el botón de cantidades 
            Dim _iddbdeb As Integer = _grid.CurrentRow.Cells("IdBonoDetalle").Value
            ' A nonzero value in either id marks a line tied to a counterpart line. Answering No
            ' ends the handler; Yes continues, and the line is deleted further down rather than
            ' opened for editing.
            Dim _iddbhab As Integer = _grid.CurrentRow.Cells("ContraIdBonoDetalle").Value
            'si la línea viene de un contraparte de bono, preguntar si la desea borrar, y borrar en este caso la contraparte
            If (_iddbdeb > 0 Or _iddbhab > 0) AndAlso MessageBox.Show("La línea seleccionada pertenece a una aplicación de bono. " & _
                               "Solamente puede borrarla y al hacerlo se eliminará también su contrapartida." & vbNewLine & _
                               "¿Desea borrar la línea?", "Comprobaciones", MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' Sets the shared row index that all later steps use, including the delete branches
            ' and GestionaLineaGrid when the edit is accepted.
            indiceLinea = _grid.CurrentRow.Index 'obtiene el índice del renglón seleccionado
            Dim _saldoAnticipoAnterior As Single = saldoAnticipo 'guarda el saldo para no tener que volver a sacarlo de la BD

            cLinea.Id = _grid.CurrentRow.Cells("Id").Value
            cLinea.IdDocumento = cFactura.entidad.Id
            cLinea.IdArticulo = _grid.CurrentRow.Cells("IdArticulo").Value
            cLinea.Codigo = _grid.CurrentRow.Cells("Codigo").Value
            cLinea.Concepto = _grid.CurrentRow.Cells("Concepto").Value
            ' The quantity is read from Tag as it is, decimals included.
            cLinea.Cantidad = _grid.CurrentRow.Cells("Cantidad").Tag
            cLinea.PC = _grid.CurrentRow.Cells("PC").Tag
            cLinea.PVP = _grid.CurrentRow.Cells("PVP").Tag
            cLinea.Descuento = _grid.CurrentRow.Cells("Descuento").Tag
            cLinea.Impuesto = _grid.CurrentRow.Cells("Impuesto").Tag
            cLinea.Importe = _grid.CurrentRow.Cells("Importe").Tag
            cLinea.Detalles = _grid.CurrentRow.Cells("Detalles").Value
            cLinea.IdOperario = _grid.CurrentRow.Cells("IdOperario").Value
            cLinea.IdAlbaran = _grid.CurrentRow.Cells("IdAlbaran").Value
            ' Any value other than 0 counts as principal; a Boolean True compares unequal to 0 in
            ' VB, so it also yields True.
            If _grid.CurrentRow.Cells("LineaAlbaranPrincipal").Value = 0 Then
                cLinea.LineaAlbaranPrincipal = False
            Else
                cLinea.LineaAlbaranPrincipal = True
            End If
            cLinea.ControlStock = False 'resetear estos campos, son usados para otra cosa que no es incluir en documentos
            cLinea.Stock = 0
            cLinea.StockMinimo = 0
            cLinea.IdBonoDetalle = _iddbdeb
            cLinea.ContraIdBonoDetalle = _iddbhab
            cLinea.IdTarjetaRegalo = _grid.CurrentRow.Cells("IdTarjetaRegalo").Value

            'si es artículo normal obtener el stock por si hay que controlarlo en esta línea (pasar como paramétro)
            If cLinea.IdArticulo > 0 And cLinea.IdAlbaran = 0 Then
                ' Stock fields are refreshed only for positive article ids not coming from a
                ' delivery note; other lines keep the reset values. A failed lookup is reported,
                ' but editing continues.
                Dim _cAlmacenStock As New ClassAlmacen
                _cAlmacenStock.entidad.Id = cLinea.IdArticulo
                If _cAlmacenStock.ObtenerArticuloFactura Then
                    cLinea.ControlStock = _cAlmacenStock.entidad.ControlStock
                    cLinea.Stock = _cAlmacenStock.entidad.Stock
                    cLinea.StockMinimo = _cAlmacenStock.entidad.StockMinimo
                Else
                    Mensajin("NO SE HA PODIDO OBTENER LOS DATOS REFERENTES AL STOCK DEL ARTÍCULO", True)
                End If
            End If

            ' Two special article ids are delete-only: advance applications (the negated enum
            ' value) and -5. Both branches end with ReseteaLinea and never reach the edit
            ' controls.
            Select Case cLinea.IdArticulo
                Case -ClassEnumerados.TipoArticulo.AplicacionAnticipos
                    If MessageBox.Show("Esta es una línea de aplicación de anticipo." _
                                 & ControlChars.NewLine & _
                                 "No se puede editar esta línea, sólo borrarla." & ControlChars.NewLine & _
                                 "¿Desea borrar la aplicación de anticipo?", "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        'calcular el importe de la línea
                        Dim _importeLineaNeto As Single = Abs(cLinea.Importe)
                        Dim _importeLineaConIgic As Single
                        ' Tax is added to the absolute amount and rounded to gNumDecimales.
                        ' Example: Importe -50 and Impuesto 7 with two decimals gives 50 + 3.5 =
                        ' 53.5, which is given back to saldoAnticipo.
                        If cLinea.Impuesto > 0 Then _importeLineaConIgic = Round(_importeLineaNeto + (_importeLineaNeto * cLinea.Impuesto / 100), gNumDecimales) Else _importeLineaConIgic = _importeLineaNeto
                        'devolver el saldo del anticipo
                        saldoAnticipo += _importeLineaConIgic
                        'si el borrado falla se repone el saldo anterior
                        If Not BorrarLineaGrid() Then saldoAnticipo = _saldoAnticipoAnterior
                    End If
                    ReseteaLinea()
                    Exit Sub

                Case -5 'devolver el saldo a la tarjeta regalo 
                    If MessageBox.Show("Esta es una línea de aplicación de saldo de tarjeta regalo." _
                     & ControlChars.NewLine & _
                     "No se puede editar esta línea, sólo borrarla." & ControlChars.NewLine & _
                     "¿Desea borrar la aplicación de saldo de tarjeta regalo?", "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        'calcular el importe de la línea
                        If Not BorrarLineaGrid() Then Mensajin("NO SE HA PODIDO ELIMINAR LA LÍNEA", True)
                    End If
                    ReseteaLinea()
                    Exit Sub
            End Select

            'si la línea era una de bono, o una entrada de contraparte de bono
            If _iddbdeb > 0 Or _iddbhab > 0 Then
                'intentar borrar la de bono
                If BorrarLineaGrid() Then
                    ' The counterpart is searched by the id that is set: an IdBonoDetalle looks
                    ' for the CONTRA line, otherwise the ContraIdBonoDetalle looks for the BONO
                    ' line. Either outcome of the search ends the handler.
                    Dim _idBase As Integer
                    Dim _linea As String
                    'obtener el identificador de la línea contra en la base de datos
                    If _iddbdeb > 0 Then
                        _idBase = _iddbdeb
                        _linea = "CONTRA"
                    Else
                        _idBase = _iddbhab
                        _linea = "BONO"
                    End If
                    'buscar y seleccionar ( obtener índice) de la línea contra ... y borrarla
                    If LocalizarLineaContra(_idBase, _linea) Then
                        BorrarLineaGrid()
                        Exit Sub
                    End If
                    Exit Sub
                End If
            End If

            ' From here the row becomes an ordinary edit. Tag keeps the raw numbers for
            ' recalculation and Text shows them, with only the amount formatted.
            TextBoxCodigo.Text = cLinea.Codigo
            TextBoxConcepto.Text = cLinea.Concepto
            TextBoxCantidad.Tag = cLinea.Cantidad
            TextBoxPVP.Tag = cLinea.PVP
            TextBoxDto.Tag = cLinea.Descuento
            LabelImporte.Tag = cLinea.Importe

            TextBoxCantidad.Text = cLinea.Cantidad
            TextBoxPVP.Text = cLinea.PVP
            TextBoxDto.Text = cLinea.Descuento
            LabelImporte.Text = FormatNumber(cLinea.Importe, gNumDecimales)
            ComboBoxImpuesto.SelectedItem = cLinea.Impuesto

            ' cLineaOld is a new object read again from the row, so later changes to cLinea cannot
            ' alter the snapshot used by ActualizarLinea and RestaurarLineaGrid. The bono and
            ' gift-card ids are not copied into it.
            cLineaOld = New ClassEntidadLinea
            cLineaOld.Id = _grid.CurrentRow.Cells("Id").Value
            cLineaOld.IdDocumento = cFactura.entidad.Id
            cLineaOld.IdArticulo = _grid.CurrentRow.Cells("IdArticulo").Value
            cLineaOld.Codigo = _grid.CurrentRow.Cells("Codigo").Value
            cLineaOld.Concepto = _grid.CurrentRow.Cells("Concepto").Value
            cLineaOld.Cantidad = _grid.CurrentRow.Cells("Cantidad").Tag
            cLineaOld.PC = _grid.CurrentRow.Cells("PC").Tag
            cLineaOld.PVP = _grid.CurrentRow.Cells("PVP").Tag
            cLineaOld.Descuento = _grid.CurrentRow.Cells("Descuento").Tag
            cLineaOld.Impuesto = _grid.CurrentRow.Cells("Impuesto").Tag
            cLineaOld.Importe = _grid.CurrentRow.Cells("Importe").Tag
            cLineaOld.Detalles = _grid.CurrentRow.Cells("Detalles").Value
            cLineaOld.IdOperario = _grid.CurrentRow.Cells("IdOperario").Value
            cLineaOld.IdAlbaran = _grid.CurrentRow.Cells("IdAlbaran").Value
            If _grid.CurrentRow.Cells("LineaAlbaranPrincipal").Value = 0 Then
                cLineaOld.LineaAlbaranPrincipal = False
            Else
                cLineaOld.LineaAlbaranPrincipal = True
            End If

            If String.IsNullOrEmpty(cLinea.Detalles) = False Then
                ButtonLineaDetalles.BackColor = Color.Yellow
            End If

            ' The grid is disabled and tinted during an edit so no other row can be double-clicked
            ' and move indiceLinea while this line is open.
            _grid.BackgroundColor = Color.IndianRed
            _grid.Enabled = False

            ButtonCancelarEdicionLinea.Visible = True
            ButtonAnticipo.Enabled = False

            'no se pueden editar líneas procedentes de albaranes 
            If cLinea.IdAlbaran > 0 Then
                ' Delivery-note lines have every input and the Accept button disabled, so the open
                ' line can be removed but not changed.
                TextBoxCodigo.Enabled = False
                TextBoxConcepto.Enabled = False
                TextBoxCantidad.Enabled = False
                TextBoxPVP.Enabled = False
                TextBoxDto.Enabled = False
                ComboBoxImpuesto.Enabled = False
                ButtonLineaAlmacen.Enabled = False
                ButtonLineaAceptar.Enabled = False
                Mensajin("LÍNEA BLOQUEADA POR PROCEDER DE ALBARÁN. SÓLO PUEDE BORRAR", True)
            End If
        End If
    End Sub

End Class
