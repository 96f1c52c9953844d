' Handles the invoice holder (titular) and the line-entry panel of the invoice form.
' SeleccionarTitular swaps the customer through a FormClientes picker, copying name, price tier,
' discount and advance balance into the form, and rolls everything back if loading, recalculating
' totals or saving fails. ButtonLineaAlmacen_Click fills the shared cLinea entity from a
' FormAlmacen pick. The text boxes and their Tag values carry the edited figures, and
' PresentaImporteLinea together with CalcularLinea validates them and shows the line amount.
' ButtonLineaAceptar_Click requires that validation to pass, runs license, labour, stock and
' below-cost checks, hands cLinea to GestionaLineaGrid and clears the panel through ReseteaLinea.
Partial Public Class FormDFactura
    Inherits System.Windows.Forms.Form

    Private Sub SeleccionarTitular()
        ' The cursor is set back to Default on every exit path below, including each early Exit
        ' Sub.
        Me.Cursor = Cursors.WaitCursor

        ' Only an invoice that already has an Id is checked. If ObtenerMovimientos returns any row
        ' for this document (source "F"), the holder cannot be changed and nothing else in the
        ' method runs.
        If cFactura.entidad.Id > 0 Then
            Dim cCobrosPagos As New ClassCobrosPagos
            cCobrosPagos.vieneDesde = "F"
            cCobrosPagos.idDocumento = cFactura.entidad.Id
            Dim dtCobros As New DataTable
            Using dtCobros
                dtCobros = cCobrosPagos.ObtenerMovimientos(-100)
                If dtCobros IsNot Nothing Then
                    If dtCobros.Rows.Count > 0 Then
                        Beep()
                        Mensajin("ESTA FACTURA TIENE MOVIMIENTOS CONTABLES. ELIMINE ANTES", True)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End Using
        End If

        Dim errorSeleccionTitular As Boolean = False

        'Datos para restaurar si hay error.
        Dim idClienteOld As Integer = cFactura.entidad.IdCliente
        ' idClienteOld is also passed to ActualizarTotal below, and the whole snapshot, including
        ' the previous entidadTitular object, is written back in the error branch.
        Dim clienteOld As String = cFactura.entidad.Cliente
        Dim tipoPVPOld As Byte = clienteTipoPVP
        Dim dtoOld As Single = cFactura.entidad.PorDescuento
        Dim entidadTitularOld As ClassEntidadCliente = cFactura.entidadTitular
        Dim saldoOld As Single = saldoAnticipo

        ' modoCaptura opens the client list as a picker. When clienteSeleccionado is Nothing after
        ' ShowDialog returns, nothing changes and the picker is only disposed.
        Dim formC As New FormClientes
        formC.modoCaptura = True
        formC.ShowDialog()

        If formC.clienteSeleccionado IsNot Nothing Then
            Dim cCliente As New ClassClientes
            cCliente.entidad.Id = CInt(formC.clienteSeleccionado("Id"))

            ' Lines are scanned only when the holder actually changes. Picking the same client
            ' again skips the scan but still reloads its data below, which refreshes the price
            ' tier, discount and advance balance.
            If idClienteOld <> cCliente.entidad.Id Then
                'La idea es borrarlos o que pongan el cliente al que pertenece el documento.
                For Each linea As DataGridViewRow In DgvLineas.Rows
                    ' A line whose IdArticulo is the negated AplicacionAnticipos value, -3 or -5
                    ' stops the change with its own message. The picker is disposed and the cursor
                    ' reset here because the cleanup at the end of the method is skipped.
                    If CInt(linea.Cells("IdArticulo").Value) = -ClassEnumerados.TipoArticulo.AplicacionAnticipos Then
                        Beep()
                        Mensajin("EXISTE APLICACIÓN DE ANTICIPOS. ELIMINE ANTES", True)
                        formC.Dispose()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    If CInt(linea.Cells("IdArticulo").Value) = -3 Then
                        Beep()
                        Mensajin("EXISTE APLICACIÓN DE BONO. ELIMINE ANTES", True)
                        formC.Dispose()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    If CInt(linea.Cells("IdArticulo").Value) = -5 Then
                        Beep()
                        Mensajin("EXISTE APLICACIÓN DE SALDO TARJETA REGALO. ELIMINE ANTES", True)
                        formC.Dispose()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                Next
            End If

            ' When ObtenerCliente returns True, cCliente.entidad becomes the holder entity whose
            ' fields are copied next. A False result only sets the error flag, so the rollback
            ' below restores the previous state.
            If cCliente.ObtenerCliente = True Then
                cFactura.entidadTitular = New ClassEntidadCliente
                cFactura.entidadTitular = cCliente.entidad
            Else
                errorSeleccionTitular = True
            End If

            If errorSeleccionTitular = False Then
                cFactura.entidad.IdCliente = cFactura.entidadTitular.Id
                cFactura.entidad.Cliente = cFactura.entidadTitular.NombreRazon
                clienteTipoPVP = cFactura.entidadTitular.TipoPVP
                cFactura.entidad.PorDescuento = cFactura.entidadTitular.Descuento
                LabelIdCliente.Text = cFactura.entidad.IdCliente
                LabelCliente.Text = cFactura.entidad.Cliente
                ' The client's discount is shown as the global discount only when the invoice has
                ' neither IdBono nor IdTarjeta. Otherwise the box shows zero, even though
                ' entidad.PorDescuento still holds the client's value.
                If cFactura.entidad.IdBono = 0 And cFactura.entidad.IdTarjeta = 0 Then
                    TextBoxDtoGlobal.Tag = cFactura.entidad.PorDescuento
                    TextBoxDtoGlobal.Text = cFactura.entidad.PorDescuento
                Else
                    TextBoxDtoGlobal.Tag = 0
                    TextBoxDtoGlobal.Text = "0,00"
                End If

                'Actualizo el anticipo
                saldoAnticipo = Math.Round(cFactura.entidadTitular.AnticipoDebe - cFactura.entidadTitular.AnticipoHaber, gNumDecimales)
            End If

            ' Totals are recalculated even when loading failed, and a False result here also
            ' triggers the rollback.
            If CalcularTotal() = False Then
                errorSeleccionTitular = True
            End If


            'De hecho, si estoy en edición, actualizo el documento.
            If cFactura.entidad.Id > 0 And errorSeleccionTitular = False Then

                ' pasa tells ActualizarTotal whether the global discount changed. For example, an
                ' old value of 5 and a new client at 10 gives True, while both at 5 gives False.
                ' idClienteOld is passed alongside the new holder already set on cFactura.
                Dim pasa As Boolean = False

                If dtoOld <> cFactura.entidad.PorDescuento Then
                    pasa = True
                End If

                If cFactura.ActualizarTotal(True, pasa, False, idClienteOld) = False Then
                    errorSeleccionTitular = True
                End If

            End If


            ' The rollback restores every value captured before the picker opened, including the
            ' text and Tag of the discount box. It then recalculates totals from the restored
            ' values before reporting the error.
            If errorSeleccionTitular = True Then
                Beep()
                'Dejo los datos anteriores.
                cFactura.entidad.IdCliente = idClienteOld
                cFactura.entidad.Cliente = clienteOld
                clienteTipoPVP = tipoPVPOld
                cFactura.entidad.PorDescuento = dtoOld
                cFactura.entidadTitular = entidadTitularOld
                saldoAnticipo = saldoOld
                LabelIdCliente.Text = idClienteOld.ToString
                LabelCliente.Text = clienteOld
                TextBoxDtoGlobal.Tag = dtoOld
                TextBoxDtoGlobal.Text = dtoOld.ToString
                CalcularTotal()
                Mensajin("SE HA PRODUCIDO UN ERROR AL ACTUALIZAR EL TITULAR", True)
            End If

        End If

        ' Disposed here on the normal path; the early exits inside the line scan dispose it
        ' themselves.
        formC.Dispose()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ButtonSeleccionar_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarCliente.Click
        SeleccionarTitular()
    End Sub

    Private Sub LabelFichaCliente_Click(sender As Object, e As EventArgs) Handles LabelFichaCliente.Click

    End Sub

    Private Sub ButtonLineaAlmacen_Click(sender As Object, e As EventArgs) Handles ButtonLineaAlmacen.Click
        Me.Cursor = Cursors.WaitCursor

        ' quienLlama "VENTAS" and modoCaptura open the warehouse list as a picker. The chosen grid
        ' row and the quantity entered there are read once ShowDialog returns.
        Dim formA As New FormAlmacen
        formA.quienLlama = "VENTAS"
        formA.modoCaptura = True
        formA.ShowDialog()

        If formA.RegistroSeleccionado IsNot Nothing Then

            With cLinea
                .IdArticulo = formA.RegistroSeleccionado.Cells("Id").Value
                .Codigo = formA.RegistroSeleccionado.Cells("Codigo").Value
                .Concepto = formA.RegistroSeleccionado.Cells("Descripcion").Value
                .Cantidad = formA.cantidad
                .PC = formA.RegistroSeleccionado.Cells("PC").Value

                ' clienteTipoPVP, set from the holder in SeleccionarTitular, picks which of the
                ' four price columns is used. Any other value leaves PVP as it already was on
                ' cLinea.
                Select Case clienteTipoPVP
                    Case 1
                        .PVP = formA.RegistroSeleccionado.Cells("PVP1").Value
                    Case 2
                        .PVP = formA.RegistroSeleccionado.Cells("PVP2").Value
                    Case 3
                        .PVP = formA.RegistroSeleccionado.Cells("PVP3").Value
                    Case 4
                        .PVP = formA.RegistroSeleccionado.Cells("PVP4").Value
                End Select

                'Si no hay PVP alternativo, cojo el principal.
                If .PVP = 0 Then
                    ' A zero tier price falls back to PVP1. For example, tier 3 with PVP3 = 0 and
                    ' PVP1 = 12 gives 12.
                    .PVP = formA.RegistroSeleccionado.Cells("PVP1").Value
                End If

                .Impuesto = formA.RegistroSeleccionado.Cells("IgicVenta").Value
                .ControlStock = formA.RegistroSeleccionado.Cells("ControlStock").Value
                .Stock = formA.RegistroSeleccionado.Cells("Stock").Value
                .StockMinimo = formA.RegistroSeleccionado.Cells("StockMinimo").Value
                .Tipo = formA.RegistroSeleccionado.Cells("Tipo").Value
            End With

            ' The panel shows the article's values with a zero line discount. Each Tag mirrors its
            ' Text because ButtonLineaAceptar_Click later reads the numeric Tags, not the text.
            TextBoxCodigo.Text = cLinea.Codigo
            TextBoxConcepto.Text = cLinea.Concepto
            TextBoxCantidad.Tag = cLinea.Cantidad
            TextBoxCantidad.Text = cLinea.Cantidad
            TextBoxPVP.Tag = cLinea.PVP
            TextBoxPVP.Text = cLinea.PVP
            TextBoxDto.Tag = 0
            TextBoxDto.Text = "0"
            ComboBoxImpuesto.SelectedItem = cLinea.Impuesto

            ' The line amount is computed and shown at once, then focus moves to the accept button
            ' so Enter can confirm the line.
            PresentaImporteLinea()

            ButtonLineaAceptar.Focus()

        End If

        formA.Dispose()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' CalcularLinea re-reads the three text boxes, fills a blank quantity with 1 and a blank
    ''' discount with 0, validates each value and stores the line amount in cLinea.Importe. On any
    ''' invalid value it shows a message, resets and focuses that box, and returns False.
    ''' </summary>
    Private Function CalcularLinea() As Boolean
        Dim txtCantidad As String = ""
        Dim txtPvp As String = ""
        Dim txtDto As String = ""
        Dim cant As Single = 0
        Dim precio As Single = 0
        Dim descu As Single = 0

        txtCantidad = TextBoxCantidad.Text
        txtPvp = TextBoxPVP.Text
        txtDto = TextBoxDto.Text

        If txtCantidad.Length = 0 Then
            txtCantidad = "1"
            cant = 1
            TextBoxCantidad.Tag = 1
            TextBoxCantidad.Text = "1"
        End If

        If txtDto.Length = 0 Then
            txtDto = "0"
            descu = 0
            TextBoxDto.Tag = 0
            TextBoxDto.Text = "0"
        End If

        If txtPvp.Length = 0 Then
            Mensajin("PVP NO VÁLIDO", True)
            TextBoxPVP.Tag = 0
            TextBoxPVP.Text = "0"
            TextBoxPVP.Focus()
            Return False
        End If

        ' Points become commas so that, for example, "2.5" is parsed as two and a half by
        ' Single.TryParse under a culture whose decimal separator is the comma.
        txtDto = txtDto.Replace(".", ",")
        txtCantidad = txtCantidad.Replace(".", ",")
        txtPvp = txtPvp.Replace(".", ",")


        Try
            If Not Single.TryParse(txtCantidad, cant) Then
                Mensajin("CANTIDAD NO VÁLIDA", True)
                TextBoxCantidad.Tag = 1
                TextBoxCantidad.Text = "1"
                TextBoxCantidad.Focus()
                Return False
            End If

            If Not Single.TryParse(txtDto, descu) Then
                Mensajin("DESCUENTO NO VÁLIDO", True)
                TextBoxDto.Tag = 0
                TextBoxDto.Text = "0"
                TextBoxDto.Focus()
                Return False
            End If

            ' The discount must lie in 0..100 and the price must not be negative. Quantity has no
            ' range check, so negative quantities pass.
            If descu > 100 Or descu < 0 Then
                Mensajin("DESCUENTO NO VÁLIDO", True)
                TextBoxDto.Tag = 0
                TextBoxDto.Text = "0"
                TextBoxDto.Focus()
                Return False
            End If

            If Not Single.TryParse(txtPvp, precio) Then
                Mensajin("PVP NO VÁLIDO", True)
                TextBoxPVP.Tag = 0
                TextBoxPVP.Text = "0"
                TextBoxPVP.Focus()
                Return False
            End If

            If precio < 0 Then
                Mensajin("PVP NO VÁLIDO", True)
                TextBoxPVP.Tag = 0
                TextBoxPVP.Text = "0"
                TextBoxPVP.Focus()
                Return False
            End If

            ' The amount is the discounted unit price times the quantity: price 10, discount 20
            ' and quantity 3 give (10 - 2) * 3 = 24. It is not rounded here.
            cLinea.Importe = (precio - (precio * (descu / 100))) * cant
            Return True
        Catch ex As Exception
            ' Any exception is shown, logged through SalvarError, and falls through to Return
            ' False.
            Mensajin("ERROR AL CALCULAR LA LÍNEA DEL DOCUMENTO", True)
            SalvarError("FormDFactura->CalcularLinea" & vbNewLine & ex.Message)
        End Try

        Return False
    End Function


    ''' <summary>
    ''' Each LostFocus handler sets the box back to white, replaces a blank entry with its default
    ''' (1 for quantity, 0 for discount and price) and recalculates the shown amount.
    ''' </summary>
    Private Sub TextBoxCantidad_LostFocus(sender As Object, e As EventArgs) Handles TextBoxCantidad.LostFocus
        Dim controlTextCantidad As TextBox = CType(sender, TextBox)
        controlTextCantidad.BackColor = Color.White

        If controlTextCantidad.Text.Trim.Length = 0 Then
            controlTextCantidad.Tag = 1
            controlTextCantidad.Text = "1"
        End If

        PresentaImporteLinea()
    End Sub

    Private Sub TextBoxDto_LostFocus(sender As Object, e As EventArgs) Handles TextBoxDto.LostFocus
        Dim controlTextDto As TextBox = CType(sender, TextBox)
        controlTextDto.BackColor = Color.White

        If controlTextDto.Text.Trim.Length = 0 Then
            controlTextDto.Tag = 0
            controlTextDto.Text = "0"
        End If

        PresentaImporteLinea()
    End Sub

    ''' <summary>
    ''' A blank price becomes 0 here, so the amount is then computed as zero instead of being left
    ''' empty.
    ''' </summary>
    Private Sub TextBoxPVP_LostFocus(sender As Object, e As EventArgs) Handles TextBoxPVP.LostFocus
        Dim controlTextPVP As TextBox = CType(sender, TextBox)
        controlTextPVP.BackColor = Color.White

        If controlTextPVP.Text.Trim.Length = 0 Then
            controlTextPVP.Tag = 0
            controlTextPVP.Text = "0"
        End If

        PresentaImporteLinea()
    End Sub

    ''' <summary>
    ''' PresentaImporteLinea turns the box texts into numeric Tags. It fills blank quantity and
    ''' discount with defaults and returns False when the price is blank, without touching the
    ''' amount label. Otherwise it writes back the comma-normalized text and its Single value, but
    ''' only if CalcularLinea succeeds.
    ''' </summary>
    Private Function PresentaImporteLinea() As Boolean
        Dim cantidad As String = ""
        Dim pvp As String = ""
        Dim dto As String = ""

        cantidad = TextBoxCantidad.Text.Trim
        pvp = TextBoxPVP.Text.Trim
        dto = TextBoxDto.Text.Trim


        If cantidad.Length = 0 Then
            cantidad = "1"
            TextBoxCantidad.Tag = 1
            TextBoxCantidad.Text = "1"
        End If

        If dto.Length = 0 Then
            dto = "0"
            TextBoxDto.Tag = 0
            TextBoxDto.Text = "0"
        End If

        If pvp.Length = 0 Then
            Return False
        End If

        pvp = pvp.Replace(".", ",")
        dto = dto.Replace(".", ",")
        cantidad = cantidad.Replace(".", ",")

        If Not String.IsNullOrEmpty(cantidad) And Not String.IsNullOrEmpty(pvp) And Not String.IsNullOrEmpty(dto) Then
            ' CalcularLinea reads the boxes again, so the defaults written above are what it sees.
            ' On failure the amount label is cleared, and ButtonLineaAceptar_Click checks for that
            ' empty label.
            If CalcularLinea() Then
                TextBoxCantidad.Tag = CSng(cantidad)
                TextBoxCantidad.Text = cantidad
                TextBoxPVP.Tag = CSng(pvp)
                TextBoxPVP.Text = pvp
                TextBoxDto.Tag = CSng(dto)
                TextBoxDto.Text = dto
                LabelImporte.Tag = cLinea.Importe
                ' The Tag keeps the unrounded amount, while the text is formatted with
                ' gNumDecimales decimals.
                LabelImporte.Text = FormatNumber(cLinea.Importe, gNumDecimales)
                Return True
            Else
                LabelImporte.Tag = 0
                LabelImporte.Text = ""
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Enter moves the focus from quantity to price, then to discount, then to the accept button.
    ''' </summary>
    Private Sub TextBoxCantidad_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxCantidad.KeyUp
        If e.KeyCode = Keys.Enter Then
            TextBoxPVP.Focus()
        End If
    End Sub

    Private Sub TextBoxDto_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxDto.KeyUp
        If e.KeyCode = Keys.Enter Then
            ButtonLineaAceptar.Focus()
        End If
    End Sub

    Private Sub TextBoxPVP_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxPVP.KeyUp
        If e.KeyCode = Keys.Enter Then
            TextBoxDto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Accepting a line runs its checks in order: license, single labour line, amount validation,
    ''' required text, stock and cost. Any refusal leaves cLinea and the panel as they are, except
    ''' that declining a stock or cost prompt while editing calls CancelarEdicionLinea.
    ''' </summary>
    Private Sub ButtonLineaAceptar_Click(sender As Object, e As EventArgs) Handles ButtonLineaAceptar.Click
        Me.Cursor = Cursors.WaitCursor

        'Tema licencias.
        If ComprobarLicenciaUso() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'Verifica que no se ponga más de un servicio de mecánica.
        If UCase(TextBoxCodigo.Text) = "MO" And UCase(NombreAppVinculada) = "GESMECANIC" Then
            ' Only one line coded MO is allowed when the linked app is GESMECANIC. The row at
            ' indiceLinea is skipped, so the line currently being edited can be accepted again.
            For Each linea As DataGridViewRow In DgvLineas.Rows
                If UCase(CStr(linea.Cells("Codigo").Value)) = "MO" And linea.Index <> indiceLinea Then
                    Mensajin("YA TIENE UNA LÍNEA EN EL DOCUMENTO CON LA MANO DE OBRA", True)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Next
        End If

        ' This check must pass first because it writes the numeric Tags that are copied into
        ' cLinea below.
        If PresentaImporteLinea() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If String.IsNullOrEmpty(LabelImporte.Text) Then
            Mensajin("HAY UN ERROR EN LA LÍNEA", True)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' The line is rejected only when both the concept text and cLinea.Detalles are empty.
        If String.IsNullOrEmpty(TextBoxConcepto.Text.Trim) AndAlso String.IsNullOrEmpty(cLinea.Detalles) Then
            Mensajin("AL MENOS EL CONCEPTO O DETALLE ES OBLIGATORIO PARA ACEPTAR LA LÍNEA", True)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'Recupero Key IdOperario.
        Dim datosOperario As KeyValuePair(Of Integer, String) = ComboBoxOperario.SelectedItem


        ' Numeric fields come from the Tags that PresentaImporteLinea has just set. Every line
        ' accepted here gets IdAlbaran 0 and LineaAlbaranPrincipal False.
        cLinea.Codigo = TextBoxCodigo.Text.Trim
        cLinea.Concepto = TextBoxConcepto.Text.Trim
        cLinea.Cantidad = TextBoxCantidad.Tag
        cLinea.PVP = TextBoxPVP.Tag
        cLinea.Descuento = TextBoxDto.Tag
        cLinea.Importe = LabelImporte.Tag
        cLinea.Impuesto = ComboBoxImpuesto.SelectedItem
        cLinea.IdOperario = datosOperario.Key
        cLinea.IdAlbaran = 0
        cLinea.LineaAlbaranPrincipal = False

        'Control de Stock. **************************
        'Permitiré que se pueda sacar sin stock para servicios.
        If cLinea.Tipo = ClassEnumerados.TipoLinea.EntSal Then
            ' Stock is checked only for articles with ControlStock set and a non-zero quantity.
            ' cantCalc first sums the grid quantities of this article on rows with IdAlbaran 0.
            If cLinea.ControlStock = True And cLinea.Cantidad <> 0 Then
                Dim cantCalc As Single = 0

                'Recalculo la cantidad en el documento, y le sumo la nueva
                For Each linea As DataGridViewRow In DgvLineas.Rows
                    If CInt(linea.Cells("IdArticulo").Value) = cLinea.IdArticulo And CInt(linea.Cells("IdAlbaran").Value) = 0 Then
                        cantCalc = cantCalc + CSng(linea.Cells("Cantidad").Value)
                    End If
                Next


                'Conto con las cantidades existentes.
                Dim calculoCantidad As Single = 0

                ' calculoCantidad is the stock available and cantCalc the quantity required.
                ' Editing a line with the same article adds the grid sum back to Stock and
                ' requires only the new quantity. For example, Stock 10, grid 4 and new quantity 6
                ' give 14 available against 6 required. If the article changed, only plain Stock
                ' is available.
                If cLinea.Id > 0 Then 'Estoy en edición de línea
                    If cLinea.IdArticulo = cLineaOld.IdArticulo Then
                        calculoCantidad = cLinea.Stock + cantCalc
                        cantCalc = cLinea.Cantidad
                    Else
                        calculoCantidad = cLinea.Stock
                        cantCalc = cLinea.Cantidad
                    End If
                Else
                    ' For a new line, earlier grid quantities always count as required, but they
                    ' are added to Stock only on a saved invoice. For example, Stock 5, grid 3 and
                    ' new quantity 4 need 7: against 5 when unsaved (prompt), and against 8 when
                    ' saved (no prompt, 1 left).
                    If cantCalc > 0 Then
                        If cFactura.entidad.Id > 0 Then
                            calculoCantidad = cLinea.Stock + cantCalc
                            cantCalc = cLinea.Cantidad + cantCalc
                        Else
                            calculoCantidad = cLinea.Stock
                            cantCalc = cLinea.Cantidad + cantCalc
                        End If
                    Else
                        calculoCantidad = cLinea.Stock
                        cantCalc = cLinea.Cantidad
                    End If
                End If

                ' Declining the prompt aborts the accept. Accepting it continues with no
                ' minimum-stock notice, which appears only when stock suffices and what remains is
                ' at or below StockMinimo.
                If cantCalc > calculoCantidad Then
                    If MessageBox.Show("No hay stock suficiente." & vbNewLine & "¿Desea continuar de todas formas?", "Control de stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                        If cLinea.Id > 0 Then
                            CancelarEdicionLinea()
                        End If
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                Else
                    If calculoCantidad - cantCalc <= cLinea.StockMinimo Then
                        MessageBox.Show("Ha alcanzado el stock mínimo del artículo seleccionado", "Control de stock", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

        ElseIf cLinea.Tipo = 2 Then
            'Verificaré el stock de los artículos componentes como si hubiera ventas brutas.
            'Obtengo los artículos del compuesto.
            Dim stockCalculadoCompuesto As Single = 0

            'Tengo que consumir stock compuesto de las diferentes entradas de artículos simples en el documento.
            For Each linea As DataGridViewRow In DgvLineas.Rows
                If CInt(linea.Cells("IdArticulo").Value) = cLinea.IdArticulo And CInt(linea.Cells("IdAlbaran").Value) = 0 Then
                    stockCalculadoCompuesto = stockCalculadoCompuesto + CSng(linea.Cells("Cantidad").Value)
                End If
            Next

            'Conto con las cantidades existentes.
            Dim cantidadCalculo As Single = cLinea.Cantidad

            ' For a compound article, cantidadCalculo is the line quantity plus, on a new line
            ' only, the grid quantities of the same article on rows with IdAlbaran 0.
            If cLinea.Id = 0 Then 'Estoy en alta
                If stockCalculadoCompuesto > 0 Then
                    cantidadCalculo = cantidadCalculo + stockCalculadoCompuesto
                End If
            End If

            ' The same ClassAlmacen instance is reused. Its Id is set first to the compound to
            ' list its components, then to each component to load that component's stock through
            ' ObtenerArticuloFactura.
            Dim articuloCompuesoHijo As New ClassAlmacen
            articuloCompuesoHijo.entidad.Id = cLinea.IdArticulo
            Dim dtCompuesto As DataTable = articuloCompuesoHijo.ObtenerCompuesto
            If dtCompuesto IsNot Nothing Then
                For Each articuloHijoSimple As DataRow In dtCompuesto.Rows
                    articuloCompuesoHijo.entidad.Id = articuloHijoSimple.Item("IdArticulo")
                    If articuloCompuesoHijo.ObtenerArticuloFactura = True Then
                        If articuloCompuesoHijo.entidad.ControlStock = True Then
                            ' Each component needs cantidadCalculo times its per-unit quantity;
                            ' for example, 3 units at 2 per unit need 6. If that exceeds its Stock
                            ' the user may abort, and choosing to continue skips that component's
                            ' minimum-stock notice.
                            If cantidadCalculo * CInt(articuloHijoSimple.Item("Cantidad")) > articuloCompuesoHijo.entidad.Stock Then
                                If MessageBox.Show("No hay stock suficiente de uno de los elementos del artículo compuesto." & vbNewLine & "¿Desea continuar de todas formas?", "Control de stock", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                                    If cLinea.Id > 0 Then
                                        CancelarEdicionLinea()
                                    End If
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                Else
                                    Continue For
                                End If
                            End If
                            If articuloCompuesoHijo.entidad.Stock - cantidadCalculo * CInt(articuloHijoSimple.Item("Cantidad")) <= articuloCompuesoHijo.entidad.StockMinimo Then
                                MessageBox.Show("Ha alcanzado el stock mínimo de uno de los elementos del artículo compuesto", "Control de stock", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                Next
            End If
        End If


        'Control de beneficios
        If cLinea.Cantidad > 0 Then 'Contemplo la posibilidad de ventas con PVP=0
            ' This runs only for positive quantities. The cost PC is compared with the net unit
            ' price: PVP 10 with a 20% discount gives 8, so a cost of 9 asks for confirmation.
            If cLinea.PC > (cLinea.PVP - (cLinea.PVP * cLinea.Descuento / 100)) Then
                If MessageBox.Show("Se informa de que está vendiendo por debajo del coste." & vbNewLine & "¿Desea continuar de todas formas?", "Control del beneficio", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                    If cLinea.Id > 0 Then
                        CancelarEdicionLinea()
                    End If
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        End If

        'GestionaLineaGrid
        If GestionaLineaGrid() Then
            'Quito la posibilidad de dejar de editar la línea, si es que estoy editándola
            If ButtonCancelarEdicionLinea.Visible = True Then
                ' After a successful edit the cancel button is hidden, the grid is enabled again
                ' and the anticipo button is re-enabled.
                ButtonCancelarEdicionLinea.Visible = False
                DgvLineas.BackgroundColor = Color.DarkGray
                DgvLineas.Enabled = True
                ButtonLineaDetalles.BackColor = Color.Gainsboro
                ButtonAnticipo.Enabled = True
            End If

            ' The panel is cleared only when GestionaLineaGrid returns True; otherwise the entered
            ' values stay so they can be corrected.
            ReseteaLinea()
            TextBoxCodigo.Focus()
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' ReseteaLinea replaces cLinea and cLineaOld with new entities and sets indiceLinea to -1, so
    ''' no grid row counts as being edited in the MO check. Quantity and price are left blank, the
    ''' discount shows 0 and the tax combo returns to its first item.
    ''' </summary>
    Private Sub ReseteaLinea()
        indiceLinea = -1
        cLinea = New ClassEntidadLinea
        cLineaOld = New ClassEntidadLinea
        TextBoxCodigo.Text = cLinea.Codigo
        TextBoxConcepto.Text = cLinea.Concepto
        TextBoxCantidad.Tag = cLinea.Cantidad
        TextBoxPVP.Tag = cLinea.PVP
        TextBoxDto.Tag = cLinea.Descuento
        LabelImporte.Tag = cLinea.Importe
        TextBoxCantidad.Text = ""
        TextBoxPVP.Text = ""
        TextBoxDto.Text = "0"
        LabelImporte.Text = ""
        ComboBoxImpuesto.SelectedIndex = 0
    End Sub

End Class
