''' <summary>
''' Saves, edits and deletes invoices and their lines, and keeps stock, client balances, tax bases,
''' bono sessions, gift-card balances, advances and delivery-note links in step with each change.
''' Most write methods open a connection with CrearConexion, run a chain of
''' EjecutarComandoConTrasaccion calls that all share the inherited comandoSql and listaParametros
''' fields, and finish with CerrarConexion, whose second argument says whether the chain is
''' committed. entidad is the invoice being worked on, and entidadOld keeps the last committed Total
''' so client balances can be moved by the difference. entidadTitular holds the client loaded by
''' ObtenerDocumento. The line methods write the totals already stored in entidad and never
''' recompute them, so callers must update entidad before calling.
''' </summary>
Public Class ClassFacturaOriginal
    Inherits ClassBD
    
    ''' <summary>
    ''' The working invoice. Every method reads its Id, totals and flags, and GrabarNuevoDocumento
    ''' and ActualizarNumeroFactura write the assigned numbers and Id back into it.
    ''' </summary>
    Public entidad As ClassEntidadFactura
    ''' <summary>
    ''' Only its Total is used. It is set after each committed change and by ObtenerDocumento. The
    ''' line and total methods compute entidadOld.Total - entidad.Total to move the client's
    ''' ImporteFacturado and ImportePendiente by the change since the last commit. For example, an
    ''' old total of 100 and a new total of 120 give -20, and subtracting -20 raises both balances
    ''' by 20.
    ''' </summary>
    Public entidadOld As ClassEntidadFactura
    ''' <summary>
    ''' Set only by ObtenerDocumento. It holds the loaded client, or a fresh client whose Nif is
    ''' "CONTADO" when the invoice has no IdCliente.
    ''' </summary>
    Public entidadTitular As ClassEntidadCliente

    ''' <summary>
    ''' These four strings are fixed at construction and reused by every INSERT. Each column list
    ''' must match its placeholder list position by position, and every placeholder needs a matching
    ''' listaParametros key at the call site.
    ''' </summary>
    Private ReadOnly camposDocumento As String
    Private ReadOnly valoresDocumento As String
    Private ReadOnly camposLinea As String
    Private ReadOnly valoresLinea As String

    ''' <summary>
    ''' The constructor only creates empty entities and builds the SQL column and placeholder lists.
    ''' It does not touch the database.
    ''' </summary>
    Public Sub New()
        entidad = New ClassEntidadFactura
        entidadOld = New ClassEntidadFactura
        entidadTitular = New ClassEntidadCliente

        ' Lists the 23 header columns, with no Id column. GrabarNuevoDocumento takes the new Id
        ' from the result of the insert instead.
        camposDocumento = "Anyo, " & _
                          "NumDocumento, " & _
                          "NumFactura, " & _
                          "Fecha, " & _
                          "IdCliente, " & _
                          "Cliente, " & _
                          "NotasPrivadas, " & _
                          "NotasPublicas, " & _
                          "IdUsuario, " & _
                          "IdOperario, " & _
                          "Concepto, " & _
                          "Total, " & _
                          "Pendiente, " & _
                          "PorDescuento, " & _
                          "PorRetencion, " & _
                          "Retencion, " & _
                          "IdRectificativa, " & _
                          "IdRectificada, " & _
                          "Recibo, " & _
                          "EsAnticipo, " & _
                          "TotalSinAA, " & _
                          "IdBono, " & _
                          "IdTarjeta"
        ' Placeholders for the header insert, in the same order as camposDocumento.
        ' GrabarNuevoDocumento adds exactly these 23 keys.
        valoresDocumento = "@pAnyo, " & _
                          "@pNumDocumento, " & _
                          "@pNumFactura, " & _
                          "@pFecha, " & _
                          "@pIdCliente, " & _
                          "@pCliente, " & _
                          "@pNotasPrivadas, " & _
                          "@pNotasPublicas, " & _
                          "@pIdUsuario, " & _
                          "@pIdOperario, " & _
                          "@pConcepto, " & _
                          "@pTotal, " & _
                          "@pPendiente, " & _
                          "@pPorDescuento, " & _
                          "@pPorRetencion, " & _
                          "@pRetencion, " & _
                          "@pIdRectificativa, " & _
                          "@pIdRectificada, " & _
                          "@pRecibo, " & _
                          "@pEsAnticipo, " & _
                          "@pTotalSinAA, " & _
                          "@pIdBono, " & _
                          "@pIdTarjeta"

        ' Lists the 17 line columns, with no Id column. The same list serves the bulk insert in
        ' GrabarNuevoDocumento and the single insert in InsertarLinea.
        camposLinea = "IdDocumento, " & _
                      "IdArticulo, " & _
                      "Codigo, " & _
                      "Concepto, " & _
                      "Cantidad, " & _
                      "PC, " & _
                      "PVP, " & _
                      "Descuento, " & _
                      "Impuesto, " & _
                      "Importe, " & _
                      "Detalles, " & _
                      "IdOperario, " & _
                      "IdAlbaran, " & _
                      "LineaAlbaranPrincipal, " & _
                      "IdBonoDetalle, " & _
                      "ContraIdBonoDetalle, " & _
                      "IdTarjetaRegalo"
        ' Placeholders for the line insert. Both inserting methods must add every one of these
        ' keys, or the command will not bind.
        valoresLinea = "@pIdDocumento, " & _
                       "@pIdArticulo, " & _
                       "@pCodigo, " & _
                       "@pConcepto, " & _
                       "@pCantidad, " & _
                       "@pPC, " & _
                       "@pPVP, " & _
                       "@pDescuento, " & _
                       "@pImpuesto, " & _
                       "@pImporte, " & _
                       "@pDetalles, " & _
                       "@pIdOperario, " & _
                       "@pIdAlbaran, " & _
                       "@pLineaAlbaranPrincipal, " & _
                       "@pIdBonoDetalle, " & _
                       "@pContraIdBonoDetalle, " & _
                       "@pIdTarjetaRegalo"
    End Sub

    ''' <summary>
    ''' Rebuilds entidad.LineasDocumento from the grid before GrabarNuevoDocumento walks it. It
    ''' returns True when every row was copied. On any exception it logs the error and returns
    ''' False, and entidad.LineasDocumento may then hold only the rows copied before the failure.
    ''' </summary>
    Public Function PasarLineasTabla(ByVal grid As DataGridView) As Boolean
        Try
            Dim r As DataRow = Nothing
            Dim tLineas As New DataTable
            ' Clone copies only the schema of the shared LINEAS_FACTURA table, so the new table
            ' starts empty but has the columns and types that the indexer assignments below
            ' expect. The DataTable created on the previous line is discarded.
            tLineas = DScomun.Tables("LINEAS_FACTURA").Clone
            entidad.LineasDocumento = tLineas

            ' Every row in grid.Rows is copied in display order, and each one becomes a new row
            ' that is added at the end.
            For Each gRow As DataGridViewRow In grid.Rows
                r = entidad.LineasDocumento.NewRow
                r("Id") = gRow.Cells("Id").Value
                r("IdDocumento") = gRow.Cells("IdDocumento").Value
                r("IdArticulo") = gRow.Cells("IdArticulo").Value
                r("Codigo") = gRow.Cells("Codigo").Value
                r("Concepto") = gRow.Cells("Concepto").Value
                ' Quantity, cost, price, discount, tax and amount are read from each cell's Tag,
                ' while ids and text come from Value. The grid must therefore keep the raw numeric
                ' value in Tag for these six columns.
                r("Cantidad") = gRow.Cells("Cantidad").Tag
                r("PC") = gRow.Cells("PC").Tag
                r("PVP") = gRow.Cells("PVP").Tag
                r("Descuento") = gRow.Cells("Descuento").Tag
                r("Impuesto") = gRow.Cells("Impuesto").Tag
                r("Importe") = gRow.Cells("Importe").Tag
                r("Detalles") = gRow.Cells("Detalles").Value
                r("IdOperario") = gRow.Cells("IdOperario").Value
                r("IdAlbaran") = gRow.Cells("IdAlbaran").Value
                r("LineaAlbaranPrincipal") = gRow.Cells("LineaAlbaranPrincipal").Value
                r("IdBonoDetalle") = gRow.Cells("IdBonoDetalle").Value
                r("ContraIdBonoDetalle") = gRow.Cells("ContraIdBonoDetalle").Value
                r("IdTarjetaRegalo") = gRow.Cells("IdTarjetaRegalo").Value
                entidad.LineasDocumento.Rows.Add(r)
            Next

            Return True
        Catch ex As Exception
            ' Any exception is logged with its full ToString and the method falls through to
            ' return False.
            SalvarError("ClassFactura->PasarLineasTabla" & vbNewLine & ex.ToString)
        End Try

        Return False
    End Function


    ''' <summary>
    ''' Inserts a new invoice with everything it touches in a single transaction. The steps are: the
    ''' document number, the invoice number, the header, the tax bases, and then each line with its
    ''' delivery-note link, stock, bono and gift-card effects. The client balances come last. On any
    ''' failed step it blanks the assigned numbers, closes without commit and returns False. It
    ''' returns True only after a committed close.
    ''' </summary>
    Public Function GrabarNuevoDocumento() As Boolean
        Dim success As Boolean = False
        Dim num1 As Integer = 0
        Dim num2 As Integer = 0

        ' Nothing has been assigned yet, so a failed open simply returns False.
        If Not CrearConexion(True, True, Nothing) Then Return success

        ' Asigno el número de documento
        num1 = ObtenerNumeroDocumento(True, "FACTURA_DOCUMENTO")
        ' A counter result of zero or less means no document number could be taken. The number is
        ' blanked and the connection closed without commit before anything is written.
        If num1 > 0 Then
            entidad.NumDocumento = FormatearNumeroDocumento("FACTURA_DOCUMENTO", num1)
        Else
            entidad.NumDocumento = ""
            CerrarConexion(True, False)
            Return success
        End If

        ' asigno el número interno de factura
        num2 = ObtenerNumeroDocumento(True, "FACTURA")
        ' The invoice number comes from a separate FACTURA counter, taken inside the same
        ' transaction as the document number. If either is missing, neither is kept.
        If num2 > 0 Then
            entidad.NumFactura = FormatearNumeroDocumento("FACTURA", num2)
        Else
            ' Both numbers are blanked here so that entidad never keeps a document number from a
            ' discarded transaction.
            entidad.NumDocumento = ""
            entidad.NumFactura = ""
            CerrarConexion(True, False)
            Return False
        End If

        ' Inserto la factura
        comandoSql = String.Format("INSERT INTO D_FACTURAS ({0}) VALUES ({1})", camposDocumento, valoresDocumento)
        ' The shared parameter dictionary is replaced before every command, so no keys from an
        ' earlier statement leak into this one.
        listaParametros = New Dictionary(Of String, Object)
        With listaParametros
            ' Anyo is the current year from the clock, not from entidad.Fecha. Mid on the
            ' four-digit year from character 3 keeps its last two digits, so 2024 gives "24".
            .Add("@pAnyo", Mid(Now.Year, 3))
            .Add("@pNumDocumento", entidad.NumDocumento)
            .Add("@pNumFactura", entidad.NumFactura)
            .Add("@pFecha", entidad.Fecha)
            .Add("@pIdCliente", entidad.IdCliente)
            .Add("@pCliente", entidad.Cliente)
            .Add("@pNotasPrivadas", entidad.NotasPrivadas)
            .Add("@pNotasPublicas", entidad.NotasPublicas)
            .Add("@pIdUsuario", entidad.IdUsuario)
            .Add("@pIdOperario", entidad.IdOperario)
            .Add("@pConcepto", entidad.Concepto)
            .Add("@pTotal", entidad.Total)
            .Add("@pPendiente", entidad.Pendiente)
            .Add("@pPorDescuento", entidad.PorDescuento)
            .Add("@pPorRetencion", entidad.PorRetencion)
            .Add("@pRetencion", entidad.Retencion)
            .Add("@pIdRectificativa", entidad.IdRectificativa)
            .Add("@pIdRectificada", entidad.IdRectificada)
            .Add("@pRecibo", entidad.Recibo)
            .Add("@pEsAnticipo", entidad.EsAnticipo)
            .Add("@pTotalSinAA", entidad.TotalSinAA)
            .Add("@pIdBono", entidad.IdBono)
            .Add("@pIdTarjeta", entidad.IdTarjeta)
        End With
        ' This insert is the only one here that passes True as the fifth argument. Its positive
        ' result is kept as the new invoice Id, and every tax base, line and link below refers to
        ' that Id.
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, True, "")
        ' Ha fallado la inserción de la factura
        If respComando > 0 Then
            ' From here on entidad.Id is valid. The failure branches below reset it to 0 as well,
            ' so callers never see an Id from a discarded insert.
            entidad.Id = respComando
        Else
            entidad.NumDocumento = ""
            entidad.NumFactura = ""
            CerrarConexion(True, False)
            Return success
        End If

        ' Inserto las bases imponibles
        For Each bi As ClassBaseImponible In entidad.ListaBasesImponibles
            ' Writes one D_IMPUESTOS row per entry in ListaBasesImponibles, storing bi.Tipo as
            ' Porcentaje and bi.Impuesto as Importe. An empty list writes nothing and is not an
            ' error.
            comandoSql = "INSERT INTO D_IMPUESTOS (IdDocumento, Base, Porcentaje, Importe) VALUES (@pIdDocumento, @pBase, @pPorcentaje, @pImporte)"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdDocumento", entidad.Id)
            listaParametros.Add("@pBase", bi.Base)
            listaParametros.Add("@pPorcentaje", bi.Tipo)
            listaParametros.Add("@pImporte", bi.Impuesto)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando <= 0 Then
                ' Ha fallado la inserción de la base imponible, hay que eliminar el documento recién creado
                entidad.NumDocumento = ""
                entidad.NumFactura = ""
                entidad.Id = 0
                CerrarConexion(True, False)
                Return success
            End If
        Next

        ' Walks the table filled by PasarLineasTabla. Each line is inserted first and then applies
        ' its side effects, so a failure in any side effect discards the line and the whole
        ' invoice.
        For Each drLinea As DataRow In entidad.LineasDocumento.Rows

            ' The line Id column in the DataRow is not sent. The database assigns it, and
            ' IdDocumento always comes from the new header Id rather than from the row.
            comandoSql = String.Format("INSERT INTO D_FACTURAS_LINEAS ({0}) VALUES ({1})", camposLinea, valoresLinea)
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pIdDocumento", entidad.Id)
                .Add("@pIdArticulo", drLinea("IdArticulo"))
                .Add("@pCodigo", drLinea("Codigo"))
                .Add("@pConcepto", drLinea("Concepto"))
                .Add("@pCantidad", drLinea("Cantidad"))
                .Add("@pPC", drLinea("PC"))
                .Add("@pPVP", drLinea("PVP"))
                .Add("@pDescuento", drLinea("Descuento"))
                .Add("@pImpuesto", drLinea("Impuesto"))
                .Add("@pImporte", drLinea("Importe"))
                .Add("@pDetalles", drLinea("Detalles"))
                .Add("@pIdOperario", drLinea("IdOperario"))
                .Add("@pIdAlbaran", drLinea("IdAlbaran"))
                .Add("@pLineaAlbaranPrincipal", drLinea("LineaAlbaranPrincipal"))
                .Add("@pIdBonoDetalle", drLinea("IdBonoDetalle"))
                .Add("@pContraIdBonoDetalle", drLinea("ContraIdBonoDetalle"))
                .Add("@pIdTarjetaRegalo", drLinea("IdTarjetaRegalo"))
            End With
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            ' Hay que eliminar el documento recién creado
            If respComando <= 0 Then
                entidad.NumDocumento = ""
                entidad.NumFactura = ""
                entidad.Id = 0
                CerrarConexion(True, False)
                Return success
            End If

            ' Si la línea proviene de un albarán, actualizo el albarán como facturado
            If CInt(drLinea("IdAlbaran")) > 0 Then
                ' Only the row marked LineaAlbaranPrincipal writes the link. A delivery note
                ' copied as several lines therefore updates D_ALBARANES once, setting its
                ' IdFactura to the new invoice.
                If drLinea("LineaAlbaranPrincipal") Then
                    comandoSql = "UPDATE D_ALBARANES SET IdFactura=@pIdFactura WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pIdFactura", entidad.Id)
                    listaParametros.Add("@pId", CInt(drLinea("IdAlbaran")))
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando <= 0 Then
                        entidad.NumDocumento = ""
                        entidad.NumFactura = ""
                        entidad.Id = 0
                        CerrarConexion(True, False)
                        Return success
                    End If
                End If
                ' Delivery-note lines leave the loop iteration here. They never move stock, bono
                ' sessions or gift-card balances in this method, whether or not they are the
                ' principal line.
                Continue For
            Else  ' Proceso de descuentos de stock
                ' Stock moves only for a plain invoice: not an advance, and with IdBono and
                ' IdTarjeta both zero. Invoices built from a bono or a gift card leave the
                ' warehouse untouched here.
                If Not entidad.EsAnticipo And entidad.IdBono = 0 And entidad.IdTarjeta = 0 Then
                    Dim cantidad As Single = drLinea("Cantidad")
                    Dim idArticulo As Integer = drLinea("IdArticulo")
                    If cantidad <> 0 And idArticulo > 0 Then
                        Dim operacion As String = ""
                        ' The sign of the quantity picks the direction, and the absolute value is
                        ' passed on. Selling 3 decrements stock by 3, while a line of -3 (a
                        ' return) increments it by 3. A quantity of zero or a missing article
                        ' skips the stock step.
                        If cantidad > 0 Then operacion = "DECREMENTA" Else operacion = "INCREMENTA"

                        ' A false result from the stock update aborts the whole invoice, including
                        ' the lines already inserted in this transaction.
                        If Not ActualizaStockConConexion(idArticulo, Math.Abs(cantidad), operacion) Then
                            entidad.NumDocumento = ""
                            entidad.NumFactura = ""
                            entidad.Id = 0
                            CerrarConexion(True, False)
                            Return success
                        End If
                    End If
                End If
            End If

            ' Descuento la sesión del Bono
            If CInt(drLinea("IdBonoDetalle")) > 0 Then
                ' Subtracts the line quantity from the remaining sessions of the bono detail. This
                ' runs for any non-delivery-note line with IdBonoDetalle above zero, whatever the
                ' invoice type.
                comandoSql = "UPDATE BONOS_DETALLE SET NumSesionesRestantes=NumSesionesRestantes-@pSesiones WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                ' The quantity is converted with CInt before Math.Abs, which rounds half to even.
                ' A quantity of 2.5 therefore uses 2 sessions, and -1 uses 1.
                listaParametros.Add("@pSesiones", Math.Abs(CInt(drLinea("Cantidad"))))
                listaParametros.Add("@pId", CInt(drLinea("IdBonoDetalle")))
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                ' Hay que eliminar el documento recién creado
                If respComando <= 0 Then
                    entidad.NumDocumento = ""
                    entidad.NumFactura = ""
                    entidad.Id = 0
                    CerrarConexion(True, False)
                    Return success
                End If
            End If

            ' Descuento el importe de la tarjeta regalo
            If CInt(drLinea("IdTarjetaRegalo")) > 0 Then
                ' The gift card's Saldo drops by the absolute line amount. A line of -25 and a
                ' line of 25 both take 25 off the balance.
                comandoSql = "UPDATE TARJETAS_REGALO SET Saldo=Saldo-@pImporte WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pImporte", Math.Abs(CSng(drLinea("Importe"))))
                listaParametros.Add("@pId", CInt(drLinea("IdTarjetaRegalo")))
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                ' Hay que eliminar el documento recién creado
                If respComando <= 0 Then
                    entidad.NumDocumento = ""
                    entidad.NumFactura = ""
                    entidad.Id = 0
                    CerrarConexion(True, False)
                    Return success
                End If
            End If

        Next

        ' Si la factura pertenece a un cliente, actualizo su importe facturado y su importe pendiente
        If entidad.IdCliente > 0 Then
            ' An advance invoice only adds its Pendiente to the client's ImportePendiente. A
            ' normal invoice adds Total to ImporteFacturado and Pendiente to ImportePendiente in
            ' one statement. Invoices with no client skip this step.
            If entidad.EsAnticipo Then
                comandoSql = "UPDATE CLIENTES SET ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pImportePendiente", entidad.Pendiente)
                listaParametros.Add("@pId", entidad.IdCliente)
            Else
                comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado+@pImporteFacturado,ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pImporteFacturado", entidad.Total)
                listaParametros.Add("@pImportePendiente", entidad.Pendiente)
                listaParametros.Add("@pId", entidad.IdCliente)
            End If
            ' The client update must touch a row. A missing client therefore discards the whole
            ' invoice.
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            ' Ha fallado la actualización de importes del cliente, elimino el documento
            If respComando <= 0 Then
                entidad.NumDocumento = ""
                entidad.NumFactura = ""
                entidad.Id = 0
                CerrarConexion(True, False)
                Return success
            End If
        End If

        ' The invoice counts as saved only if the final close with commit succeeds.
        ' entidadOld.Total is then aligned so the next line edit computes its difference from this
        ' saved total.
        If CerrarConexion(True, True) Then
            success = True
            entidadOld.Total = entidad.Total
        End If

        Return success
    End Function

    ''' <summary>
    ''' Changes one article's stock by cantidad inside the caller's open transaction and returns
    ''' whether that succeeded. Any operacion other than "DECREMENTA" adds to stock. The article
    ''' type decides the work: type 0 updates stock only when ControlStock is set, type 1 changes
    ''' nothing, and type 2 recurses into each component listed in COMPUESTOS. Any other type value
    ''' returns False.
    ''' </summary>
    Public Function ActualizaStockConConexion(ByVal idArticulo As Integer, ByVal cantidad As Single, ByVal operacion As String) As Boolean
        Dim success As Boolean = False

        comandoSql = "SELECT Stock,Tipo,ControlStock,Obsoleto FROM ALMACEN WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", idArticulo)
        respObtenerRegistro = ObtenerRegistroConConexion(True)
        ' A True Key from ObtenerRegistroConConexion is treated as a read error. A Nothing row
        ' means the article does not exist. Both return False, so the calling method abandons its
        ' transaction.
        If respObtenerRegistro.Key Then Return success
        drRegistro = respObtenerRegistro.Value
        If drRegistro Is Nothing Then Return success

        Dim tipo As Integer = drRegistro("Tipo")
        Dim control As Boolean = drRegistro("ControlStock")
        Dim stock As Single = drRegistro("Stock")
        Dim obsoleto As Boolean = drRegistro("Obsoleto")
        Dim nuevoStock As Single = 0

        ' Obsolete articles report success without any stock change, so invoices can still carry
        ' them.
        If obsoleto Then Return True

        Select Case tipo
            Case 0 ' Genérico
                If control Then
                    ' The new stock is computed in code from the value just read and then written
                    ' as an absolute figure. For example, stock 10 with DECREMENTA 3 writes 7, and
                    ' stock 2 with DECREMENTA 3 writes -1, since there is no lower bound.
                    If operacion = "DECREMENTA" Then
                        nuevoStock = stock - cantidad
                        comandoSql = "UPDATE ALMACEN SET Stock=@pStock WHERE Id=@pId"
                    Else
                        nuevoStock = stock + cantidad
                        comandoSql = "UPDATE ALMACEN SET Stock=@pStock WHERE Id=@pId"
                    End If
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pStock", nuevoStock)
                    listaParametros.Add("@pId", idArticulo)
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando > 0 Then
                        success = True
                    End If
                Else
                    success = True
                End If
                Exit Select
            ' Services have no stock to move, so success is immediate.
            Case 1 ' Servicio
                success = True
                Exit Select
            Case 2 ' Pack
                ' A pack's own stock is not touched. Only its components are, and they are looked
                ' up by the pack's Id in COMPUESTOS.IdCompuesto.
                comandoSql = "SELECT * FROM COMPUESTOS WHERE IdCompuesto=@pIdCompuesto"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pIdCompuesto", idArticulo)
                tResp = New DataTable
                Using tResp
                    tResp = EjecutarConsultaConConexion(True)
                    ' A missing result or a pack with no components counts as success, with
                    ' nothing updated.
                    If tResp Is Nothing Then
                        success = True
                        Exit Select
                    End If
                    If tResp.Rows.Count <= 0 Then
                        success = True
                        Exit Select
                    End If

                    Dim elCompuestoTodo As Boolean = True
                    Dim idACausa As Integer = 0
                    For Each dataRow As DataRow In tResp.Rows
                        ' Component quantity is scaled by the pack quantity. With 2 units per pack
                        ' and 3 packs sold, each component moves by 6. A pack inside a pack
                        ' multiplies again on the recursive call.
                        nuevoStock = dataRow("Cantidad") * cantidad
                        idACausa = dataRow("IdArticulo")
                        ' The recursive call overwrites the shared comandoSql, listaParametros,
                        ' drRegistro and tResp fields. Nothing after this loop relies on them
                        ' except the row enumeration already in progress.
                        If Not ActualizaStockConConexion(idACausa, nuevoStock, operacion) Then
                            elCompuestoTodo = False
                            Exit For
                        End If
                    Next

                    ' The first failing component stops the loop. Components updated before it
                    ' stay in the open transaction, and the False result makes the caller close
                    ' without commit.
                    If Not elCompuestoTodo Then Exit Select
                    success = True
                End Using
                Exit Select
        End Select

        Return success
    End Function

    ''' <summary>
    ''' Validates the invoice before saving. It returns "NO LINEAS" when there are no lines, and
    ''' that check wins over the client check. It returns "NO CLIENTE" when IdCliente is 0, and
    ''' Nothing when both checks pass.
    ''' </summary>
    Public Function ComprobarDocumento() As String
        If entidad.LineasDocumento.Rows.Count = 0 Then Return "NO LINEAS"
        If entidad.IdCliente = 0 Then Return "NO CLIENTE"
        Return Nothing
    End Function

    ''' <summary>
    ''' Replaces entidad.LineasDocumento with the stored lines of entidad.Id, using a query outside
    ''' any transaction. It returns False only when the query gives Nothing. An invoice with no
    ''' lines still returns True with an empty table.
    ''' </summary>
    Public Function ObtenerLineas() As Boolean
        comandoSql = "SELECT * FROM D_FACTURAS_LINEAS WHERE IdDocumento=@pIdDocumento"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdDocumento", entidad.Id)
        tResp = New DataTable
        Using tResp
            tResp = EjecutarConsulta("", "", False, "")
            If tResp Is Nothing Then Return False
            entidad.LineasDocumento = tResp
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Removes one stored line and undoes what that line did, all in one transaction. It returns
    ''' the line's stock, rewrites the header totals already set in entidad, and moves the client
    ''' balance by the total difference. It also reverses an applied advance, gives back bono
    ''' sessions and restores the gift-card balance. commit becomes True only after the header
    ''' update, and any later failure clears it, so the close decides the whole set at once.
    ''' </summary>
    Public Function EliminarLinea(ByVal linea As ClassEntidadLinea) As Boolean
        Dim success As Boolean = False
        Dim commit As Boolean = False

        If Not CrearConexion(True, True, Nothing) Then Return success

        ' Primero elimino la línea del documento
        comandoSql = "DELETE * FROM D_FACTURAS_LINEAS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", linea.Id)
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
        ' All the follow-up steps run only if the delete removed a row. Otherwise commit stays
        ' False and the transaction is closed uncommitted.
        If respComando > 0 Then
            ' Si habia un producto y una cantidad en la linea, tengo que devolverla al stock original
            If linea.Cantidad <> 0 And linea.IdArticulo > 0 And linea.IdAlbaran = 0 Then
                Dim operacion As String = ""
                ' The direction is the reverse of insertion. Deleting a line that sold 2 units
                ' adds 2 back, and deleting a return line of -2 removes 2.
                If linea.Cantidad > 0 Then operacion = "INCREMENTA" Else operacion = "DECREMENTA"
                If Not ActualizaStockConConexion(linea.IdArticulo, Math.Abs(linea.Cantidad), operacion) Then
                    ' A stock failure closes the transaction without commit and returns False
                    ' before the header is touched.
                    CerrarConexion(True, commit)
                    Return success
                End If
            End If

            ' Paso a actualizar el total del documento
            comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Concepto=@pConcepto, Pendiente=@pPendiente, TotalSinAA=@pTotalSinAA"
            ' The header receives entidad's Total, Concepto, Pendiente and TotalSinAA as they
            ' stand, so the caller must already have recalculated them without the deleted line.
            ' Retencion is written only when IRPF is enabled with a rate above zero.
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pTotal", entidad.Total)
            listaParametros.Add("@pConcepto", entidad.Concepto)
            listaParametros.Add("@pPendiente", entidad.Pendiente)
            listaParametros.Add("@pTotalSinAA", entidad.TotalSinAA)
            If gUsarIRPF And gPorIRPF > 0 Then
                comandoSql += ", Retencion=@pRetencion"
                listaParametros.Add("@pRetencion", entidad.Retencion)
            End If
            comandoSql += " WHERE Id=@pId"
            listaParametros.Add("@pId", entidad.Id)

            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            ' This is the only place commit turns True. Every later step can only turn it back to
            ' False.
            If respComando > 0 Then commit = True

            ' Si el documento tiene titular, y la línea si era un importe no anticipo, actualizo las cuentas del cliente
            If commit And entidad.IdCliente > 0 And linea.IdArticulo <> -2 And linea.IdArticulo <> -3 And linea.IdArticulo <> -5 Then
                ' Si solo ha cambiado el titular actualizo con los nuevos importes, si tambien ha cambiado el total, reemplazo los importes por la diferencia
                Dim diferencia As Single = entidadOld.Total - entidad.Total
                ' Article ids -2, -3 and -5 skip this balance move, and -2 is handled by the
                ' advance block below. Rounding to gNumDecimales ignores float noise. For example,
                ' an old total of 150 and a new one of 100 give 50, which comes off both
                ' ImporteFacturado and ImportePendiente, while a difference of 0.0001 at 2
                ' decimals moves nothing.
                If Math.Round(diferencia, gNumDecimales) <> 0 Then
                    comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pImporteFacturado", diferencia)
                    listaParametros.Add("@pImportePendiente", diferencia)
                    listaParametros.Add("@pId", entidad.IdCliente)
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando <= 0 Then commit = False
                End If
            End If

            ' Si el documento tiene titular, y la línea era un anticipo del cliente, se actualizan los importes
            Dim idAnticipoDoc As Integer
            Dim idAnticipoMov As Integer
            ' Reverses an applied advance, a line with IdArticulo -2, recorded by InsertarLinea.
            ' The steps are the client's AnticipoHaber and ImportePendiente, then the
            ' ANTICIPOS_CLIENTES row, then the MOVIMIENTOS row it points to.
            If commit And entidad.IdCliente > 0 And linea.IdArticulo = -2 Then
                Dim importeClienteHaber As Single = Math.Abs(linea.Importe)
                Dim cantidadHaber As Single
                If linea.Impuesto > 0 Then
                    ' The credited amount is the absolute line amount plus its tax percentage,
                    ' rounded. For example, Importe -100 with Impuesto 21 gives 100 + 21 = 121,
                    ' while with no tax it stays 100. This matches the figure InsertarLinea added,
                    ' so the reversal cancels it exactly.
                    cantidadHaber = importeClienteHaber + ((importeClienteHaber * linea.Impuesto) / 100)
                    cantidadHaber = Math.Round(cantidadHaber, gNumDecimales)
                Else
                    cantidadHaber = importeClienteHaber
                End If

                ' Actualizo los importes de anticipo del cliente
                comandoSql = "UPDATE CLIENTES SET AnticipoHaber=AnticipoHaber-@pAnticipoHaber, ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
                ' Mirrors InsertarLinea with the signs flipped: AnticipoHaber goes down and
                ' ImportePendiente goes up by the same cantidadHaber.
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pAnticipoHaber", cantidadHaber)
                listaParametros.Add("@pImportePendiente", cantidadHaber)
                listaParametros.Add("@pId", entidad.IdCliente)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando > 0 Then commit = True Else commit = False

                ' Borro el anticipo del cliente
                idAnticipoDoc = 0
                idAnticipoMov = 0
                ' primero obtengo el ID del anticipo
                If commit Then
                    ' The advance record is found through LineaId, the deleted line's Id. Its
                    ' CierreId holds the MOVIMIENTOS Id that InsertarLinea stored there, and that
                    ' Id is used for the second delete below.
                    comandoSql = "SELECT Id,CierreId FROM ANTICIPOS_CLIENTES WHERE LineaId=@pLineaId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pLineaId", linea.Id)
                    respObtenerRegistro = ObtenerRegistroConConexion(True)
                    ' A read error is treated like a missing row. Either one clears commit, so the
                    ' client update above is discarded too.
                    If respObtenerRegistro.Key Then drRegistro = Nothing Else drRegistro = respObtenerRegistro.Value
                    If drRegistro Is Nothing Then commit = False
                    If commit Then idAnticipoDoc = drRegistro("Id")
                    If commit Then idAnticipoMov = drRegistro("CierreId")
                End If

                If commit Then
                    ' Runs only after both Ids were read. A delete that removes no row clears
                    ' commit.
                    comandoSql = "DELETE * FROM ANTICIPOS_CLIENTES WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pId", idAnticipoDoc)
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando > 0 Then commit = True Else commit = False
                End If

                If commit Then
                    ' Removes the movement created when the advance was applied, using the Id
                    ' taken from CierreId.
                    comandoSql = "DELETE * FROM MOVIMIENTOS WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pId", idAnticipoMov)
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando > 0 Then commit = True Else commit = False
                End If
            End If

            ' Si el documento tiene titular y la línea es una sesión de un bono
            If commit And entidad.IdCliente > 0 And linea.IdBonoDetalle > 0 Then
                ' Gives back the sessions only when the invoice has a client. The absolute line
                ' quantity is added to NumSesionesRestantes.
                comandoSql = "UPDATE BONOS_DETALLE SET NumSesionesRestantes=NumSesionesRestantes+@pSesiones WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pSesiones", Math.Abs(linea.Cantidad))
                listaParametros.Add("@pId", linea.IdBonoDetalle)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then
                    commit = False
                End If
            End If

            ' Si hay una tarjeta regalo, se incrementa el importe
            If commit And linea.IdTarjetaRegalo > 0 Then
                ' Returns the absolute line amount to the gift card's Saldo. This reverses the
                ' deduction made when the line was saved, and it does not depend on having a
                ' client.
                comandoSql = "UPDATE TARJETAS_REGALO SET Saldo=Saldo+@pImporte WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pImporte", Math.Abs(linea.Importe))
                listaParametros.Add("@pId", linea.IdTarjetaRegalo)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then
                    commit = False
                End If
            End If

        End If

        ' When the delete at the top removed nothing, commit is still False here, so the
        ' connection closes uncommitted and the method returns False.
        If CerrarConexion(True, commit) Then
            If commit Then
                success = True
                entidadOld.Total = entidad.Total
            End If
        End If

        Return success
    End Function

    ''' <summary>
    ''' Rewrites the header totals from entidad. The flags decide whether PorDescuento, IdCliente
    ''' with Cliente, and Concepto are also written. It then moves the client's balances by the
    ''' difference from entidadOld.Total and replaces every stored tax base with
    ''' ListaBasesImponibles. commit is set only by the tax-base step. Because CerrarConexion sits
    ''' after the Try block, an exception still closes the transaction, and it stays uncommitted.
    ''' </summary>
    Public Function ActualizarTotal(ByVal cliente As Boolean, ByVal descuento As Boolean, Optional ByVal concepto As Boolean = False) As Boolean
        Dim success As Boolean = False
        Dim commit As Boolean = False

        Try
            ' Returning here inside the Try skips the close below, which is fine because no
            ' connection was opened.
            If Not CrearConexion(True, True, Nothing) Then Return success

            listaParametros = New Dictionary(Of String, Object)
            comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Pendiente=@pPendiente, TotalSinAA=@pTotalSinAA"
            listaParametros.Add("@pTotal", entidad.Total)
            listaParametros.Add("@pPendiente", entidad.Pendiente)
            listaParametros.Add("@pTotalSinAA", entidad.TotalSinAA)
            ' The discount percentage is written only on request. The totals written beside it are
            ' assumed to already include the discount.
            If descuento Then
                comandoSql += ", PorDescuento=@pPorDescuento"
                listaParametros.Add("@pPorDescuento", entidad.PorDescuento)
            End If
            If gUsarIRPF And gPorIRPF > 0 Then
                comandoSql += ", Retencion=@pRetencion"
                listaParametros.Add("@pRetencion", entidad.Retencion)
            End If
            ' When the client changes, the new IdCliente is written, and the balance step below
            ' uses that new client. The previous client's balances are not touched here.
            If cliente Then
                comandoSql += ", IdCliente=@pIdCliente, Cliente=@pCliente"
                listaParametros.Add("@pIdCliente", entidad.IdCliente)
                listaParametros.Add("@pCliente", entidad.Cliente)
            End If
            If concepto Then
                comandoSql += ", Concepto=@pConcepto"
                listaParametros.Add("@pConcepto", entidad.Concepto)
            End If
            comandoSql += " WHERE Id=@pId"
            listaParametros.Add("@pId", entidad.Id)

            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            ' The balance move needs both a successful header update and a client. Invoices
            ' without a client skip straight to the tax bases.
            If respComando > 0 And entidad.IdCliente > 0 Then
                ' Si solo ha cambiado el titular actualizo con los nuevos importes, si tambien ha cambiado el total, reemplazo los importes por la diferencia
                Dim diferencia As Single = entidadOld.Total - entidad.Total
                ' When the rounded difference is nonzero, respComando is overwritten by the client
                ' update, so a failed client update also blocks the tax-base step. When it rounds
                ' to zero, the header result carries through.
                If Math.Round(diferencia, gNumDecimales) <> 0 Then
                    comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pImporteFacturado", diferencia)
                    listaParametros.Add("@pImportePendiente", diferencia)
                    listaParametros.Add("@pId", entidad.IdCliente)

                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                End If
            End If

            If respComando > 0 Then
                ' actualizo las bases imponibles
                ' elimino las bases que hubiera
                comandoSql = "DELETE * FROM D_IMPUESTOS WHERE IdDocumento=@pIdDocumento"
                ' Old tax bases are removed first so the list in entidad becomes the full set for
                ' the document.
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pIdDocumento", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando > 0 Then
                    ' inserto las nuevas
                    If entidad.ListaBasesImponibles.Count > 0 Then
                        For Each bi As ClassBaseImponible In entidad.ListaBasesImponibles
                            comandoSql = "INSERT INTO D_IMPUESTOS (IdDocumento, Base, Porcentaje, Importe) VALUES (@pIdDocumento, @pBase, @pPorcentaje, @pImporte)"
                            listaParametros = New Dictionary(Of String, Object)
                            listaParametros.Add("@pIdDocumento", entidad.Id)
                            listaParametros.Add("@pBase", bi.Base)
                            listaParametros.Add("@pPorcentaje", bi.Tipo)
                            listaParametros.Add("@pImporte", bi.Impuesto)
                            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                            ' Every insert must succeed. The first failure clears commit and stops
                            ' the loop, so none of the new bases are kept.
                            If respComando > 0 Then
                                commit = True
                            Else
                                commit = False
                                Exit For
                            End If
                        Next
                    Else
                        commit = True
                    End If
                End If
            End If

        Catch ex As Exception
            ' The log includes the SQL text that was running when the exception happened, which
            ' may be any of the statements above.
            SalvarError("ClassFactura->ActualizarTotal" & vbNewLine & comandoSql & vbNewLine & ex.Message)
        End Try

        ' entidadOld.Total follows entidad.Total only when the close committed, so a failed call
        ' keeps the old baseline for the next difference.
        If CerrarConexion(True, commit) Then
            If commit Then
                success = True
                entidadOld.Total = entidad.Total
            End If
        End If

        Return success
    End Function

    ''' <summary>
    ''' Writes entidad.IdOperario to the header and to every line of the invoice in one transaction.
    ''' Both updates must report at least one affected row for the change to be committed. The
    ''' result is True only after a successful committed close.
    ''' </summary>
    Public Function ActualizarOperario() As Boolean
        Dim success As Boolean = False
        Dim commit As Boolean = False

        Try
            If Not CrearConexion(True, True, Nothing) Then Return success

            comandoSql = "UPDATE D_FACTURAS SET IdOperario=@pIdOperario WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdOperario", entidad.IdOperario)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando > 0 Then
                comandoSql = "UPDATE D_FACTURAS_LINEAS SET IdOperario=@pIdOperario WHERE IdDocumento=@pIdDocumento"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pIdOperario", entidad.IdOperario)
                listaParametros.Add("@pIdDocumento", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando > 0 Then commit = True
            End If

            If CerrarConexion(True, commit) Then
                If commit Then success = True
            End If

        Catch ex As Exception
            SalvarError("ClassFactura->ActualizarOperario" & vbNewLine & comandoSql & vbNewLine & ex.Message)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Updates only the header's IdUsuario through EjecutarComando, with no transaction, and
    ''' returns True when a row was changed. Exceptions are logged and give False.
    ''' </summary>
    Public Function ActualizarUsuario() As Boolean
        Dim success As Boolean = False

        Try
            comandoSql = "UPDATE D_FACTURAS SET IdUsuario=@pIdUsuario WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdUsuario", entidad.IdUsuario)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComando(False, "")
            If respComando > 0 Then success = True
        Catch ex As Exception
            SalvarError("ClassFactura->ActualizarUsuario" & vbNewLine & comandoSql & vbNewLine & ex.Message)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Adds one line to a saved invoice and returns the new line Id, or 0 if anything failed.
    ''' idLinea doubles as the success flag: each step runs only while it is positive and sets it to
    ''' 0 on failure. The steps are the line insert, stock, header totals, client balance, the
    ''' tax-base rebuild, the advance application and the bono sessions.
    ''' </summary>
    Public Function InsertarLinea(cLinea As ClassEntidadLinea) As Integer
        Dim idLinea As Integer = 0
        Dim commit As Boolean = False

        Try
            ' Returning here skips the close, which is fine because no connection is open yet.
            If Not CrearConexion(True, True, Nothing) Then Return idLinea

            ' inserto la nueva línea
            comandoSql = String.Format("INSERT INTO D_FACTURAS_LINEAS ({0}) VALUES ({1})", camposLinea, valoresLinea)
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pIdDocumento", entidad.Id)
                .Add("@pIdArticulo", cLinea.IdArticulo)
                .Add("@pCodigo", cLinea.Codigo)
                .Add("@pConcepto", cLinea.Concepto)
                .Add("@pCantidad", cLinea.Cantidad)
                .Add("@pPC", cLinea.PC)
                .Add("@pPVP", cLinea.PVP)
                .Add("@pDescuento", cLinea.Descuento)
                .Add("@pImpuesto", cLinea.Impuesto)
                .Add("@pImporte", cLinea.Importe)
                .Add("@pDetalles", cLinea.Detalles)
                .Add("@pIdOperario", cLinea.IdOperario)
                .Add("@pIdAlbaran", cLinea.IdAlbaran)
                .Add("@pLineaAlbaranPrincipal", cLinea.LineaAlbaranPrincipal)
                .Add("@pIdBonoDetalle", cLinea.IdBonoDetalle)
                .Add("@pContraIdBonoDetalle", cLinea.ContraIdBonoDetalle)
                .Add("@pIdTarjetaRegalo", cLinea.IdTarjetaRegalo)
            End With
            ' The fifth argument True makes the positive result the new line's Id, which later
            ' becomes ANTICIPOS_CLIENTES.LineaId for advance lines.
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, True, "")
            If respComando > 0 Then idLinea = respComando

            ' actualizo el stock del producto si se ha indicado
            If idLinea > 0 Then
                ' Unlike GrabarNuevoDocumento, this step does not check the invoice type, a bono
                ' or a delivery note. Any line with an article and a nonzero quantity moves stock.
                ' A positive quantity decrements it and a negative one increments it by its
                ' absolute value.
                If cLinea.Cantidad <> 0 And cLinea.IdArticulo > 0 Then
                    Dim operacion As String = ""
                    If cLinea.Cantidad > 0 Then operacion = "DECREMENTA" Else operacion = "INCREMENTA"
                    If Not ActualizaStockConConexion(cLinea.IdArticulo, Math.Abs(cLinea.Cantidad), operacion) Then
                        idLinea = 0
                    End If
                End If
            End If

            ' Actualizo el total del documento
            If idLinea > 0 Then
                ' Writes the totals the caller has already recalculated to include the new line.
                ' Retencion is included only when IRPF is active with a positive rate.
                comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Pendiente=@pPendiente, Concepto=@pConcepto, TotalSinAA=@pTotalSinAA"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pTotal", entidad.Total)
                listaParametros.Add("@pPendiente", entidad.Pendiente)
                listaParametros.Add("@pConcepto", entidad.Concepto)
                listaParametros.Add("@pTotalSinAA", entidad.TotalSinAA)
                If gUsarIRPF And gPorIRPF > 0 Then
                    comandoSql += ", Retencion=@pRetencion"
                    listaParametros.Add("@pRetencion", entidad.Retencion)
                End If
                comandoSql += " WHERE Id=@pId"
                listaParametros.Add("@pId", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then
                    idLinea = 0
                End If
            End If

            ' Si el documento tiene titular, actualizo su facturado y pendiente
            If idLinea > 0 And entidad.IdCliente > 0 And cLinea.IdArticulo <> -2 And cLinea.IdArticulo <> -3 And cLinea.IdArticulo <> -5 Then
                ' La diferencia calculada es la diferencia entre la acción anterior y la posterior en el total
                Dim diferencia As Single = entidadOld.Total - entidad.Total
                ' Lines for articles -2, -3 and -5 are excluded by the condition above. For
                ' others, an old total of 80 and a new one of 100 give -20, and subtracting -20
                ' raises the client's balances by 20.
                If Math.Round(diferencia, gNumDecimales) <> 0 Then
                    comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@PpImportePendiente WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pImporteFacturado", diferencia)
                    listaParametros.Add("@pImportePendiente", diferencia)
                    listaParametros.Add("@pId", entidad.IdCliente)
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando <= 0 Then
                        idLinea = 0
                    End If
                End If
            End If

            ' Contemplo el borrado de bases imponibles
            If idLinea > 0 Then
                ' Clears the stored tax bases so they can be rewritten from ListaBasesImponibles.
                ' Only a negative result fails here, so an invoice with no stored bases passes.
                comandoSql = "DELETE * FROM D_IMPUESTOS WHERE IdDocumento=@pIdDocumento"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pIdDocumento", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando < 0 Then
                    idLinea = 0
                End If
            End If

            ' Contemplo la inserción de las bases imponibles
            If idLinea > 0 Then
                For Each bi As ClassBaseImponible In entidad.ListaBasesImponibles
                    ' Bases of zero or less are skipped and never stored.
                    If bi.Base > 0 Then
                        comandoSql = "INSERT INTO D_IMPUESTOS (IdDocumento, Base, Porcentaje, Importe) VALUES (@pIdDocumento, @pBase, @pPorcentaje, @pImporte)"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pIdDocumento", entidad.Id)
                        listaParametros.Add("@pBase", bi.Base)
                        listaParametros.Add("@pPorcentaje", bi.Tipo)
                        listaParametros.Add("@pImporte", bi.Impuesto)
                        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                        ' commit becomes True in this loop, in the advance and bono steps below,
                        ' and once every step has succeeded, so a line with no positive Base is
                        ' still saved.
                        If respComando > 0 Then
                            commit = True
                        Else
                            idLinea = 0
                            commit = False
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Actualizo el anticipo del cliente
            If idLinea > 0 And entidad.IdCliente > 0 And cLinea.IdArticulo = -2 Then
                ' Se acaba de insertar un anticipo en la factura, se insertan los importes en la cuenta del cliente
                comandoSql = "UPDATE CLIENTES SET AnticipoHaber=AnticipoHaber+@pAnticipoHaber, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                ' Applying an advance line (IdArticulo -2) to a client raises AnticipoHaber and
                ' lowers ImportePendiente by the same amount. EliminarLinea applies the exact
                ' opposite.
                listaParametros = New Dictionary(Of String, Object)
                Dim cantidadHaber As Single = 0
                Dim importeClienteHaber As Single = Math.Abs(cLinea.Importe)
                If cLinea.Impuesto > 0 Then
                    ' The amount is the absolute line amount plus its tax, rounded. For example,
                    ' Importe 200 with Impuesto 21 gives 242.
                    cantidadHaber = importeClienteHaber + ((importeClienteHaber * cLinea.Impuesto) / 100)
                    cantidadHaber = Math.Round(cantidadHaber, gNumDecimales)
                Else
                    cantidadHaber = importeClienteHaber
                End If
                listaParametros.Add("@pAnticipoHaber", cantidadHaber)
                listaParametros.Add("@pImportePendiente", cantidadHaber)
                listaParametros.Add("@pId", entidad.IdCliente)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando > 0 Then
                    commit = True
                Else
                    idLinea = 0
                    commit = False
                End If

                Dim idMovimiento As Integer = 0

                ' A movement is recorded for the applied advance. Its positive result, taken with
                ' the fifth argument True, becomes idMovimiento, which is stored as CierreId below
                ' so EliminarLinea can find and delete it.
                If commit Then
                    comandoSql = "INSERT INTO MOVIMIENTOS (TipoDoc, IdDocumento, IdCierre, IdTPV, IdUsuario, Fecha, Importe, IdForma, Notas) VALUES (@TipoDoc, @pIdDocumento, @pIdCierre, @pIdTPV, @pIdUsuario, @pFecha, @pImporte, @pIdForma, @pNotas)"
                    listaParametros = New Dictionary(Of String, Object)
                    With listaParametros
                        .Add("@pTipoDoc", "F")
                        .Add("@pIdDocumento", entidad.Id)
                        .Add("@pIdCierre", -1)
                        .Add("@pIdTPV", puestoIdTPV)
                        .Add("@pIdUsuario", entidad.IdUsuario)
                        .Add("@pFecha", entidad.Fecha)
                        .Add("@pImporte", cantidadHaber)
                        .Add("@pIdForma", -2)
                        .Add("@pNotas", "APLICACIÓN DE ANTICIPO")
                    End With
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, True, "")
                    If respComando > 0 Then
                        idMovimiento = respComando
                    Else
                        idLinea = 0
                        commit = False
                    End If
                End If

                If commit Then
                    comandoSql = "INSERT INTO ANTICIPOS_CLIENTES (Fecha,ClienteId,Debe,Haber,DocumentoId,LineaId,TPVId,CierreId) VALUES (@pFecha,@pClienteId,@pDebe,@pHaber,@pDocumentoId,@pLineaId,@pTPVId,@pCierreId)"
                    ' The advance row links the client, the document and the new line through
                    ' LineaId. Its Haber holds the credited amount and its Debe is 0.
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pFecha", entidad.Fecha)
                    listaParametros.Add("@pClienteId", entidad.IdCliente)
                    listaParametros.Add("@pDebe", 0)
                    listaParametros.Add("@pHaber", cantidadHaber)
                    listaParametros.Add("@pDocumentoId", entidad.Id)
                    listaParametros.Add("@pLineaId", idLinea)
                    listaParametros.Add("@pTPVId", puestoIdTPV)
                    listaParametros.Add("@pCierreId", idMovimiento)
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando <= 0 Then
                        idLinea = 0
                        commit = False
                    End If
                End If
            End If

            ' Actualizo la sesión de un bono de cliente
            If idLinea > 0 And entidad.IdCliente > 0 And cLinea.IdBonoDetalle > 0 Then
                ' Takes the absolute line quantity off the bono detail's remaining sessions, but
                ' only for invoices with a client. EliminarLinea restores the same amount under
                ' the same condition.
                comandoSql = "UPDATE BONOS_DETALLE SET NumSesionesRestantes=NumSesionesRestantes-@pSesiones WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pSesiones", Math.Abs(cLinea.Cantidad))
                listaParametros.Add("@pId", cLinea.IdBonoDetalle)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then
                    idLinea = 0
                    commit = False
                Else
                    commit = True
                End If
            End If

            ' The final commit depends only on idLinea, whatever the intermediate commit values
            ' were.
            commit = idLinea > 0

        Catch ex As Exception
            SalvarError("ClassFactura->InsertarLinea" & vbNewLine & comandoSql & vbNewLine & ex.Message)
        End Try

        ' The line Id is returned only when the close succeeded and committed. A failed close or
        ' an uncommitted close both return 0.
        If Not CerrarConexion(True, commit) Then
            idLinea = 0
        ElseIf commit Then
            ' entidadOld.Total is refreshed only when the close succeeds with commit set.
            entidadOld.Total = entidad.Total
        Else
            idLinea = 0
        End If

        Return idLinea
    End Function

    ''' <summary>
    ''' Saves the changes between cLineaOld and cLinea. It builds an UPDATE holding only the changed
    ''' columns, moves stock by the old and new article and quantity, and, when an amount changed,
    ''' rewrites the header totals, the client balance and the tax bases. If nothing changed it
    ''' returns True without touching the database. On advance invoices only PVP and Impuesto are
    ''' compared.
    ''' </summary>
    Public Function ActualizarLinea(ByVal cLinea As ClassEntidadLinea, ByVal cLineaOld As ClassEntidadLinea) As Boolean
        Dim success As Boolean = False
        Dim commit As Boolean = False

        Dim datosStock As Boolean = False
        Dim datosConcepto As Boolean = False
        Dim datosImportes As Boolean = False
        Dim conexionAbierta As Boolean = False

        Try
            comandoSql = ""
            listaParametros = New Dictionary(Of String, Object)

            ' For advance invoices the article, code, concept, quantity and cost are never
            ' compared, so they are never written and no stock moves.
            If Not entidad.EsAnticipo Then
                ' Detecto cual es el dato que ha cambiado y actualizo los demás datos en consecuencia.
                If DetectarCambioEnLinea("IdArticulo", cLinea, cLineaOld) Then
                    ' IdArticulo is always the first column checked, so it starts the statement
                    ' directly. datosStock makes the stock step return the old article's quantity
                    ' and take the new one's.
                    comandoSql = "UPDATE D_FACTURAS_LINEAS SET IdArticulo=@pIdArticulo"
                    datosStock = True
                    listaParametros.Add("@pIdArticulo", cLinea.IdArticulo)
                End If
                If DetectarCambioEnLinea("Codigo", cLinea, cLineaOld) Then
                    ' The first changed column starts the statement and each later one adds " ,".
                    ' For example, a change to Codigo and Cantidad gives "UPDATE D_FACTURAS_LINEAS
                    ' SET Codigo=@pCodigo , Cantidad=@pCantidad".
                    If String.IsNullOrEmpty(comandoSql) Then comandoSql = "UPDATE D_FACTURAS_LINEAS SET" Else comandoSql += " ,"
                    comandoSql += " Codigo=@pCodigo"
                    listaParametros.Add("@pCodigo", cLinea.Codigo)
                End If
                If DetectarCambioEnLinea("Concepto", cLinea, cLineaOld) Then
                    If String.IsNullOrEmpty(comandoSql) Then comandoSql = "UPDATE D_FACTURAS_LINEAS SET" Else comandoSql += " ,"
                    comandoSql += " Concepto=@pConcepto"         ' El concepto esta duplicado para el documento y para la línea.
                    datosConcepto = True
                    listaParametros.Add("@pConcepto", cLinea.Concepto)
                End If
                ' A change in quantity, PVP, discount or tax sets datosImportes. That adds Importe
                ' from cLinea to the same statement and triggers the header, client and tax-base
                ' updates.
                If DetectarCambioEnLinea("Cantidad", cLinea, cLineaOld) Then
                    If String.IsNullOrEmpty(comandoSql) Then comandoSql = "UPDATE D_FACTURAS_LINEAS SET" Else comandoSql += " ,"
                    comandoSql += " Cantidad=@pCantidad"
                    datosImportes = True
                    listaParametros.Add("@pCantidad", cLinea.Cantidad)
                End If
                ' A cost change is stored but does not count as an amount change, so totals and
                ' bases are left alone.
                If DetectarCambioEnLinea("PC", cLinea, cLineaOld) Then
                    If String.IsNullOrEmpty(comandoSql) Then comandoSql = "UPDATE D_FACTURAS_LINEAS SET" Else comandoSql += " ,"
                    comandoSql += " PC=@pPC"
                    listaParametros.Add("@pPC", cLinea.PC)
                End If
            End If

            If DetectarCambioEnLinea("PVP", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then comandoSql = "UPDATE D_FACTURAS_LINEAS SET" Else comandoSql += " ,"
                comandoSql += " PVP=@pPVP"
                datosImportes = True
                listaParametros.Add("@pPVP", cLinea.PVP)
            End If
            If Not entidad.EsAnticipo AndAlso DetectarCambioEnLinea("Descuento", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then comandoSql += "UPDATE D_FACTURAS_LINEAS SET" Else comandoSql += " ,"
                comandoSql += " Descuento=@pDescuento"
                datosImportes = True
                listaParametros.Add("@pDescuento", cLinea.Descuento)
            End If
            If DetectarCambioEnLinea("Impuesto", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then comandoSql = "UPDATE D_FACTURAS_LINEAS SET" Else comandoSql += " ,"
                comandoSql += " Impuesto=@pImpuesto"
                datosImportes = True
                listaParametros.Add("@pImpuesto", cLinea.Impuesto)
            End If
            If Not entidad.EsAnticipo AndAlso DetectarCambioEnLinea("Detalles", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then comandoSql = "UPDATE D_FACTURAS_LINEAS SET" Else comandoSql += " ,"
                comandoSql += " Detalles=@pDetalles"
                listaParametros.Add("@pDetalles", cLinea.Detalles)
            End If

            If Not String.IsNullOrEmpty(comandoSql) Then

                ' Importe is not compared itself. It is written only when one of its inputs
                ' changed.
                If datosImportes Then
                    comandoSql += " ,Importe=@pImporte"
                    listaParametros.Add("@pImporte", cLinea.Importe)
                End If

                comandoSql += " WHERE Id=@pId"
                listaParametros.Add("@pId", cLinea.Id)
                ' The connection is opened only after the statement is complete, so an unchanged
                ' line never opens a transaction.
                If Not CrearConexion(True, True, Nothing) Then
                    Return success
                End If
                conexionAbierta = True

                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando > 0 Then success = True

                ' miro que datos de stock han cambiado en la actualizacion
                If success And Not entidad.EsAnticipo Then
                    Dim operacion As String = ""
                    If datosStock Then      ' Si cambia el artículo, tengo que devolver al almacen la cantidad del primero y quitar del segundo
                        ' When the article changes, the old article gets its quantity back and the
                        ' new article gives up the new quantity. For example, old article 5 with
                        ' quantity 2 and new article 7 with quantity 3 give article 5 INCREMENTA 2
                        ' and then article 7 DECREMENTA 3.
                        If cLineaOld.Cantidad <> 0 And cLineaOld.IdArticulo > 0 Then
                            If cLineaOld.Cantidad > 0 Then operacion = "INCREMENTA" Else operacion = "DECREMENTA"
                            If Not ActualizaStockConConexion(cLineaOld.IdArticulo, Math.Abs(cLineaOld.Cantidad), operacion) Then success = False
                        End If
                        If success Then
                            If cLinea.Cantidad <> 0 And cLinea.IdArticulo > 0 Then
                                If cLinea.Cantidad > 0 Then operacion = "DECREMENTA" Else operacion = "INCREMENTA"
                                If Not ActualizaStockConConexion(cLinea.IdArticulo, Math.Abs(cLinea.Cantidad), operacion) Then success = False
                            End If
                        End If
                    Else        ' si no cambia el articulo solo tengo que actualizar la diferencia de cantidades
                        ' With the same article, only the change in quantity moves stock, and a
                        ' line without an article moves nothing.
                        If cLinea.IdArticulo > 0 Then
                            Dim cantidadDiferencia As Single = 0
                            ' For example, going from 5 to 8 gives 3, so stock goes down by 3.
                            ' Going from 10 to 8 gives -2, so stock goes up by 2. An unchanged
                            ' quantity leaves operacion empty and skips the call.
                            cantidadDiferencia = cLinea.Cantidad - cLineaOld.Cantidad
                            If cantidadDiferencia > 0 Then
                                operacion = "DECREMENTA"
                            ElseIf cantidadDiferencia < 0 Then
                                operacion = "INCREMENTA"
                            End If

                            If Not String.IsNullOrEmpty(operacion) Then
                                If Not ActualizaStockConConexion(cLinea.IdArticulo, Math.Abs(cantidadDiferencia), operacion) Then success = False
                            End If
                        End If
                    End If
                End If

                ' The header, client and tax-base steps run only if the line update and stock
                ' moves succeeded.
                If success Then
                    ' Miro que datos de importes han cambiado para actualizar la linea y el documento
                    If datosImportes Then
                        listaParametros = New Dictionary(Of String, Object)
                        ' The header takes entidad's recalculated totals. Concepto is added when
                        ' the line's concept changed, because the header keeps a copy of it.
                        comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Pendiente=@pPendiente, TotalSinAA=@pTotalSinAA"
                        listaParametros.Add("@pTotal", entidad.Total)
                        listaParametros.Add("@pPendiente", entidad.Pendiente)
                        listaParametros.Add("@pTotalSinAA", entidad.TotalSinAA)
                        If datosConcepto Then
                            comandoSql += ", Concepto=@pConcepto"
                            listaParametros.Add("@pConcepto", entidad.Concepto)   ' El concepto esta duplicado para el documento y para la línea.
                        End If
                        If gUsarIRPF And gPorIRPF > 0 Then
                            comandoSql += ", Retencion=@pRetencion"
                            listaParametros.Add("@pRetencion", entidad.Retencion)
                        End If
                        comandoSql += " WHERE Id=@pId"
                        listaParametros.Add("@pId", entidad.Id)
                        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                        If respComando <= 0 Then success = False

                        If success And entidad.IdCliente > 0 Then
                            ' Si solo ha cambiado el titular actualizo con los nuevos importes, si tambien ha cambiado el total, reemplazo los importes por la diferencia
                            Dim diferencia As Single = entidadOld.Total - entidad.Total
                            ' Rounding to gNumDecimales avoids moving client balances by float
                            ' noise. For example, an old total of 60 and a new one of 75 give -15,
                            ' which raises both balances by 15.
                            If Math.Round(diferencia, gNumDecimales) <> 0 Then
                                comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                                listaParametros = New Dictionary(Of String, Object)
                                listaParametros.Add("@pImporteFacturado", diferencia)
                                listaParametros.Add("@pImportePendiente", diferencia)
                                listaParametros.Add("@pId", entidad.IdCliente)

                                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                                ' Cliente OK -> continua
                                If respComando <= 0 Then success = False
                            End If
                        End If
                        ' Contemplo el borrado y la inserción de las bases imponibles
                        If success Then
                            ' Elimino las que hubiera en el documento
                            comandoSql = "DELETE * FROM D_IMPUESTOS WHERE IdDocumento=@pIdDocumento"
                            ' Removes the document's stored bases before rewriting them from
                            ' ListaBasesImponibles.
                            listaParametros = New Dictionary(Of String, Object)
                            listaParametros.Add("@pIdDocumento", entidad.Id)
                            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                            If respComando <= 0 Then success = False

                            ' Inserto las nuevas
                            If success Then
                                For Each bi As ClassBaseImponible In entidad.ListaBasesImponibles
                                    ' Only bases above zero are stored. The first failing insert
                                    ' clears success and stops the loop.
                                    If bi.Base > 0 Then
                                        comandoSql = "INSERT INTO D_IMPUESTOS (IdDocumento, Base, Porcentaje, Importe) VALUES (@pIdDocumento, @pBase, @pPorcentaje, @pImporte)"
                                        listaParametros = New Dictionary(Of String, Object)
                                        listaParametros.Add("@pIdDocumento", entidad.Id)
                                        listaParametros.Add("@pBase", bi.Base)
                                        listaParametros.Add("@pPorcentaje", bi.Tipo)
                                        listaParametros.Add("@pImporte", bi.Impuesto)
                                        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                                        If respComando > 0 Then
                                            commit = True
                                        Else
                                            success = False
                                            commit = False
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        End If

                    Else    ' No ha cambiado ningún importe
                        ' A change that did not touch any amount, such as code or details only, is
                        ' committed after the line update and any stock move.
                        commit = True
                    End If
                End If

                ' Cleared before closing so the Catch block does not try to close the connection a
                ' second time.
                conexionAbierta = False
                ' The commit decision comes from success alone, which overrides the commit values
                ' set inside the tax-base loop.
                commit = success
                If Not CerrarConexion(True, commit) Then
                    success = False
                ElseIf commit Then
                    entidadOld.Total = entidad.Total
                End If

            ElseIf datosConcepto Then
                ' Si se hubiera sido la única actualización y tenga que ver con el concepto, en la misma línea se ha cambiado el concepto del documento
                comandoSql = "UPDATE D_FACTURAS SET Concepto=@pConcepto WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pConcepto", entidad.Concepto)
                listaParametros.Add("@pId", entidad.Id)
                respComando = EjecutarComando(False, "")
                If respComando > 0 Then
                    success = True
                End If
            Else
                ' Nothing differs between the two lines, so the call counts as successful with no
                ' database work.
                success = True
            End If

        Catch ex As Exception
            SalvarError("ClassFactura->ActualizarLinea" & vbNewLine & comandoSql & vbNewLine & ex.Message)
            ' An exception after the connection was opened closes it without commit, and the
            ' method returns False.
            If conexionAbierta Then CerrarConexion(True, False)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Compares one named field of the two lines and returns True when it differs. Names not listed
    ''' fall through to False. String fields use VB comparison, where Nothing and an empty string
    ''' count as equal.
    ''' </summary>
    Private Function DetectarCambioEnLinea(ByVal aComprobar As String, ByVal cLinea As ClassEntidadLinea, ByVal cLineaOld As ClassEntidadLinea) As Boolean
        Select Case aComprobar
            Case "IdArticulo"
                If cLinea.IdArticulo <> cLineaOld.IdArticulo Then Return True
            Case "Codigo"
                If cLinea.Codigo <> cLineaOld.Codigo Then Return True
            Case "Concepto"
                If cLinea.Concepto <> cLineaOld.Concepto Then Return True
            Case "Cantidad"
                If cLinea.Cantidad <> cLineaOld.Cantidad Then Return True
            Case "PC"
                If cLinea.PC <> cLineaOld.PC Then Return True
            Case "PVP"
                If cLinea.PVP <> cLineaOld.PVP Then Return True
            Case "Descuento"
                If cLinea.Descuento <> cLineaOld.Descuento Then Return True
            Case "Impuesto"
                If cLinea.Impuesto <> cLineaOld.Impuesto Then Return True
            Case "Detalles"
                If cLinea.Detalles <> cLineaOld.Detalles Then Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Given "ASIGNAR", it takes the next FACTURA counter number for the invoice. Given any other
    ''' value, it blanks the stored number and, when the invoice is dated today, returns the number
    ''' to the counter's free list. Both paths run in their own transaction. On failure they restore
    ''' entidad.NumFactura to its previous value, or blank it in the assign path.
    ''' </summary>
    Public Function ActualizarNumeroFactura(ByVal operacion As String) As Boolean
        Dim success As Boolean = False

        ' Libera o asigna el número de factura actual
        If operacion = "ASIGNAR" Then

            If Not CrearConexion(True, True, Nothing) Then Return success

            ' Si existe un nuevo número de factura, lo asigno al documento
            Dim num1 As Integer = ObtenerNumeroDocumento(True, "FACTURA")
            ' A counter result of zero or less means no number is available. The transaction is
            ' closed uncommitted and nothing is written.
            If num1 > 0 Then
                entidad.NumFactura = FormatearNumeroDocumento("FACTURA", num1)
            Else
                CerrarConexion(True, False)
                Return success
            End If

            comandoSql = "UPDATE D_FACTURAS SET NumFactura=@pNumFactura WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pNumFactura", entidad.NumFactura)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando > 0 Then success = True

            ' cierro el trans
            If success Then
                ' The number counts as assigned only if the commit succeeds. Otherwise entidad is
                ' cleared so it matches the database.
                If Not CerrarConexion(True, True) Then
                    entidad.NumFactura = ""
                    success = False
                End If
            Else
                entidad.NumFactura = ""
                CerrarConexion(True, False)
            End If

        Else

            ' Saved so entidad can go back to the stored number when the release fails.
            Dim numeroOld As String = entidad.NumFactura

            If Not CrearConexion(True, True, Nothing) Then Return success

            comandoSql = "UPDATE D_FACTURAS SET NumFactura=@pNumFactura WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pNumFactura", "")
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando > 0 Then
                ' devuelvo el número de factura interno para que pueda reutilizarse
                If CDate(entidad.Fecha.ToShortDateString) = CDate(Now.ToShortDateString) Then
                    If DevolverNumeroFactura() Then   ' Solo si la liberacion es el mismo día que se chequeó se puede devolver
                        success = True
                        entidad.NumFactura = ""
                    Else
                        success = False
                    End If
                Else
                    success = True
                    entidad.NumFactura = ""
                End If
            End If

            ' cierro el trans
            If success Then
                If Not CerrarConexion(True, True) Then
                    ' The release is undone in entidad when the commit fails, to match the
                    ' unchanged database.
                    entidad.NumFactura = numeroOld
                    success = False
                End If
            Else
                entidad.NumFactura = numeroOld
                CerrarConexion(True, False)
            End If

        End If

        Return success
    End Function

    ''' <summary>
    ''' Adds the current invoice's number to CONTADORES.NumerosLibres for FACTURA, as a sorted list
    ''' separated by semicolons, inside the caller's open transaction. For example, "3;7" with
    ''' NumFactura "5/24" becomes "3;5;7", and a NULL or empty list becomes "5". The number is not
    ''' checked against the list, so an entry already present is stored twice.
    ''' </summary>
    Private Function DevolverNumeroFactura() As Boolean
        Dim success As Boolean = False

        ' miro si en contadores hay que devolver el número de factura
        comandoSql = "SELECT NumerosLibres FROM CONTADORES WHERE Documento=@pDocumento"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pDocumento", "FACTURA")
        respObtenerRegistro = ObtenerRegistroConConexion(True)
        If respObtenerRegistro.Key Then Return success
        drRegistro = respObtenerRegistro.Value
        If drRegistro Is Nothing Then Return success

        ' Only the part before the first "/" is used and converted to Integer. A number with no
        ' "/" converts whole.
        Dim numAux As Integer = entidad.NumFactura.Split("/")(0)
        Dim numAuxArr As String() = Nothing
        Dim lista As List(Of Integer)
        Dim cadena As String = numAux.ToString

        ' A NULL or empty column keeps cadena as the single returned number.
        If Not IsDBNull(drRegistro("NumerosLibres")) Then
            If Not String.IsNullOrEmpty(drRegistro("NumerosLibres")) Then
                numAuxArr = CStr(drRegistro("NumerosLibres")).Split(";"c)
                lista = New List(Of Integer)
                For i As Integer = 0 To numAuxArr.Length - 1
                    lista.Add(numAuxArr(i))
                Next
                lista.Add(numAux)
                lista.Sort()
                cadena = ""
                For Each n As Integer In lista
                    If String.IsNullOrEmpty(cadena) Then
                        cadena = n.ToString
                    Else
                        cadena += String.Format(";{0}", n.ToString)
                    End If
                Next
            End If
        End If

        comandoSql = "UPDATE CONTADORES SET NumerosLibres=@pNumerosLibres WHERE Documento=@pDocumento"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNumerosLibres", cadena)
        listaParametros.Add("@pDocumento", "FACTURA")
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
        If respComando > 0 Then success = True

        Return success
    End Function

    ''' <summary>
    ''' Sets a number chosen by hand after two checks, with no transaction. It returns "EXISTE" when
    ''' another invoice already has the number, and "SUPERA" when a number for the current year is
    ''' not below the FACTURA counter. It returns "ERROR" on bad results and "OK" once the header is
    ''' updated.
    ''' </summary>
    Public Function AsignarNumeroFacturaManualmente(ByVal numero As String) As String
        comandoSql = "SELECT Id FROM D_FACTURAS WHERE NumFactura=@pNumFactura"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNumFactura", numero)
        respEscalar = EjecutarEscalar("")
        ' A Nothing scalar means no invoice has this number. A non-numeric scalar is reported as
        ' "ERROR".
        If respEscalar IsNot Nothing Then
            If IsNumeric(respEscalar) Then
                If CInt(respEscalar) > 0 Then Return "EXISTE"
            Else
                Return "ERROR"
            End If
        End If

        ' Miro el año
        Dim anyo As String = Right(numero, 2)
        ' The year is taken from the last two characters of the number and compared with the
        ' clock's year. Numbers for other years skip the counter check.
        If Right(Now.Year.ToString, 2) = anyo Then
            comandoSql = "SELECT Numero FROM CONTADORES WHERE Documento=@pDocumento"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pDocumento", "FACTURA")
            respEscalar = EjecutarEscalar("")
            If respEscalar IsNot Nothing Then
                If IsNumeric(respEscalar) Then
                    Dim num As Integer = CInt(respEscalar)
                    Dim numeroAux As Integer
                    numeroAux = numero.Split("/")(0)
                    ' For example, with the counter at 120 in the current year, "118/24" passes
                    ' and "120/24" gives "SUPERA".
                    If numeroAux >= num Then Return "SUPERA"
                Else
                    Return "ERROR"
                End If
            Else
                Return "ERROR"
            End If
        End If

        ' Actualizo con el nuevo número de Factura
        comandoSql = "UPDATE D_FACTURAS SET NumFactura=@pNumFactura WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNumFactura", numero)
        listaParametros.Add("@pId", entidad.Id)
        ' The write goes through EjecutarComando with no transaction, and success means a row was
        ' changed.
        respComando = EjecutarComando(False, "")
        If respComando > 0 Then
            Return "OK"
        Else
            Return "ERROR"
        End If
    End Function
    ''' <summary>
    ''' Writes entidad.Fecha to the header outside any transaction. It returns True only when a row
    ''' was changed.
    ''' </summary>
    Public Function ActualizarFecha() As Boolean
        comandoSql = "UPDATE D_FACTURAS SET Fecha=@pFecha WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pFecha", entidad.Fecha)
        listaParametros.Add("@pId", entidad.Id)
        respComando = EjecutarComando(False, "")
        If respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Writes both note fields together outside any transaction. It returns True only when a row
    ''' was changed.
    ''' </summary>
    Public Function ActualizarNotas() As Boolean
        comandoSql = "UPDATE D_FACTURAS SET NotasPrivadas=@pNotasPrivadas, NotasPublicas=@pNotasPublicas WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNotasPrivadas", entidad.NotasPrivadas)
        listaParametros.Add("@pNotasPublicas", entidad.NotasPublicas)
        listaParametros.Add("@pId", entidad.Id)
        respComando = EjecutarComando(False, "")
        If respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads the header for entidad.Id, then its lines, then fills entidad and sets
    ''' entidadOld.Total as the baseline for later differences. It then loads the client into
    ''' entidadTitular, or marks it "CONTADO" when there is none. If the client load fails or an
    ''' exception occurs, entidad and entidadOld are replaced with empty objects, so the caller
    ''' loses the Id as well.
    ''' </summary>
    Public Function ObtenerDocumento() As Boolean
        Try
            comandoSql = "SELECT * FROM D_FACTURAS WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pId", entidad.Id)
            respObtenerRegistro = ObtenerRegistro()
            If respObtenerRegistro.Key Then Return False
            drRegistro = respObtenerRegistro.Value
            If drRegistro Is Nothing Then Return False

            ' Obtengo las líneas
            If Not ObtenerLineas() Then Return False

            ' The values are assigned by implicit conversion. A NULL in any of these columns
            ' raises an exception, which the Catch block turns into a reset and a False result.
            With entidad
                .Anyo = drRegistro("Anyo")
                .NumDocumento = drRegistro("NumDocumento")
                .NumFactura = drRegistro("NumFactura")
                .Fecha = drRegistro("Fecha")
                .IdCliente = drRegistro("IdCliente")
                .Cliente = drRegistro("Cliente")
                .NotasPrivadas = drRegistro("NotasPrivadas")
                .NotasPublicas = drRegistro("NotasPublicas")
                .IdUsuario = drRegistro("IdUsuario")
                .IdOperario = drRegistro("IdOperario")
                .Concepto = drRegistro("Concepto")
                .Total = drRegistro("Total")
                .Pendiente = drRegistro("Pendiente")
                .PorDescuento = drRegistro("PorDescuento")
                .PorRetencion = drRegistro("PorRetencion")
                .Retencion = drRegistro("Retencion")
                .EsAnticipo = drRegistro("EsAnticipo")
            End With

            ' Guardo los datos de importes para control
            entidadOld.Total = drRegistro("Total")

            ' Obtengo el titular
            entidadTitular = New ClassEntidadCliente
            ' A client Id above zero must load through ClassClientes, or the whole document load
            ' fails.
            If entidad.IdCliente > 0 Then
                Dim c As New ClassClientes
                c.entidad.Id = entidad.IdCliente
                If Not c.ObtenerCliente Then
                    entidad = New ClassEntidadFactura
                    entidadOld = New ClassEntidadFactura
                    Return False
                Else
                    entidadTitular = c.entidad
                End If
            Else
                ' Invoices without a client get a placeholder client whose Nif is "CONTADO".
                entidadTitular.Nif = "CONTADO"
            End If
        Catch ex As Exception
            entidad = New ClassEntidadFactura
            entidadOld = New ClassEntidadFactura
            SalvarError("ClassFactura->ObtenerDocumento" & vbNewLine & ex.Message)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Changes only the header's IdCliente and Cliente, with no transaction. It returns True when a
    ''' row was changed. Client balances are not moved here.
    ''' </summary>
    Public Function ActualizarTitular() As Boolean
        Dim success As Boolean = False

        Try
            comandoSql = "UPDATE D_FACTURAS SET IdCliente=@pIdCliente, Cliente=@pCliente WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdCliente", entidad.IdCliente)
            listaParametros.Add("@pCliente", entidad.Cliente)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComando(False, "")
            If respComando > 0 Then success = True

        Catch ex As Exception
            SalvarError("ClassFactura->ActualizarTitular" & vbNewLine & comandoSql & vbNewLine & ex.Message)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Deletes an invoice and undoes its effects in one transaction. It first reloads the document
    ''' with ObtenerDocumento and collects the movements that belong to cash closings (IdCierre &gt;
    ''' 0). Inside the transaction it removes the header, advance records, delivery-note links,
    ''' stock and lines, updates client balances, subtracts the closed movements from CIERRES, and
    ''' removes movements, tax bases and the bono. It frees the invoice number if the invoice is
    ''' dated today.
    ''' </summary>
    Public Function EliminarDocumento() As Boolean
        Dim success As Boolean = False
        Dim commit As Boolean = False
        Dim aCuenta As Single = 0
        Dim importeNeto As Single = 0

        ' Reloading makes the lines and totals used below match the database rather than unsaved
        ' edits in entidad.
        If Not ObtenerDocumento() Then Return success

        ' Primero obtengo los movimientos asociados a Cierre ya realizados para no eliminar la factura si existe 
        comandoSql = "SELECT IdCierre,Forma,Importe FROM V_MOVIMIENTOS WHERE (IdDocumento=@pIdDocumento) AND (IdCierre>@pIdCierre)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdDocumento", entidad.Id)
        listaParametros.Add("@pIdCierre", 0)
        tResp = New DataTable
        ' The query is tagged "MOVIMIENTOS_CON_CIERRE", and the closing loop further down reads
        ' its rows from dsBD under that name, so the two names must stay the same.
        Using tResp
            tResp = EjecutarConsulta("LOCAL", "MOVIMIENTOS_CON_CIERRE", False, "")
            If tResp Is Nothing Then Return success
        End Using

        If Not CrearConexion(True, True, Nothing) Then Return success

        ' Elimino el documento
        comandoSql = "DELETE * FROM D_FACTURAS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", entidad.Id)
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
        ' Every later step is skipped unless the header delete removed a row.
        If respComando > 0 Then commit = True

        ' Si el documento es un anticipo, elimino tanto el anticipo como los posibles anticipos hijos que se apliquen a este anticipo
        If commit And entidad.EsAnticipo Then
            ' For an advance invoice, removes this document's advance rows whose LineaId is 0.
            comandoSql = "DELETE * FROM ANTICIPOS_CLIENTES WHERE (DocumentoId=@pDocumentoId) AND (LineaId=@pLineaId)"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pDocumentoId", entidad.Id)
            listaParametros.Add("@pLineaId", 0)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando <= 0 Then commit = False
        End If

        Dim idArticulo As Integer = 0
        Dim cantidad As Single = 0
        Dim iva As Single = 0
        Dim importe As Single = 0
        If commit Then
            ' Si el documento tiene titular tengo que recalcular los importes de Titular del anticipo
            ' Para ello utilizo las líneas que hay en el documento
            For Each drLinea As DataRow In entidad.LineasDocumento.Rows
                ' Si una línea del documento es de albarán no se acumula para actualizar stock, sino que se elimina la relación Factura-Albarán
                If CInt(drLinea("IdAlbaran")) > 0 Then
                    ' Only the principal line of each delivery note clears its IdFactura, which
                    ' mirrors how GrabarNuevoDocumento linked it.
                    If drLinea("LineaAlbaranPrincipal") Then    '  Solo para la primera linea del albarán
                        comandoSql = "UPDATE D_ALBARANES SET IdFactura=@pIdFactura WHERE Id=@pId"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pIdFactura", 0)
                        listaParametros.Add("@pId", CInt(drLinea("IdAlbaran")))
                        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                        ' Ha habido un error actualizando alguna línea que corresponde a importes de Albarán, hay que abandonar
                        If respComando <= 0 Then
                            commit = False
                            Exit For
                        End If
                    End If
                Else    ' separo las lineas que actualizan stock de las que no
                    ' Lines outside delivery notes are read into local variables and handled by
                    ' article Id below.
                    idArticulo = drLinea("IdArticulo")
                    cantidad = drLinea("Cantidad")
                    iva = drLinea("Impuesto")
                    importe = drLinea("Importe")
                    ' Lines with an article return their stock and add their taxed amount to
                    ' importeNeto. Lines of -2 add their absolute taxed amount to aCuenta. Lines
                    ' of 0 add to importeNeto without stock. Other negative ids are ignored.
                    Select Case idArticulo
                        Case Is > 0
                            Dim operacion As String = ""
                            If cantidad <> 0 Then
                                ' The reverse of sale: a quantity of 4 is put back into stock and
                                ' a return of -4 is taken out again.
                                If cantidad > 0 Then operacion = "INCREMENTA" Else operacion = "DECREMENTA"
                                If Not ActualizaStockConConexion(idArticulo, Math.Abs(cantidad), operacion) Then
                                    commit = False
                                    Exit For
                                End If
                            End If

                            ' Obtengo la parte importe de la linea que se ha eliminado
                            If iva > 0 Then
                                ' The amount is grossed up by the tax and rounded. For example, an
                                ' amount of 50 with 21 tax adds 60.5.
                                importeNeto += CSng(Math.Round(importe + ((importe * iva) / 100), gNumDecimales))
                            Else
                                importeNeto += importe
                            End If
                        Case -2
                            importe = Math.Abs(importe)
                            If iva > 0 Then
                                aCuenta += CSng(Math.Round(importe + ((importe * iva) / 100), gNumDecimales))
                            Else
                                aCuenta += importe
                            End If
                        Case 0
                            If iva > 0 Then
                                importeNeto += CSng(Math.Round(importe + ((importe * iva) / 100), gNumDecimales))
                            Else
                                importeNeto += importe
                            End If
                    End Select
                End If
            Next
        End If

        ' Si he obtenido un anticipo en la factura, debo actualizar los demás anticipos que se han aplicado sobre ellos
        If commit And aCuenta <> 0 Then
            ' When the invoice applied an advance, its application rows (LineaId above 0) for this
            ' document are removed too. The statement must remove at least one row.
            comandoSql = "DELETE * FROM ANTICIPOS_CLIENTES WHERE (DocumentoId=@pDocumentoId) AND (LineaId>@pLineaId)"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pDocumentoId", entidad.Id)
            listaParametros.Add("@pLineaId", 0)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando <= 0 Then commit = False
        End If

        ' Elimino las líneas del documento
        If commit And entidad.LineasDocumento.Rows.Count > 0 Then
            ' Skipped when the invoice has no lines, since a delete that removes nothing would
            ' clear commit.
            comandoSql = "DELETE * FROM D_FACTURAS_LINEAS WHERE IdDocumento=@pIdDocumento"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdDocumento", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando <= 0 Then commit = False
        End If

        If commit Then
            ' Si ha sido un anticipo actualizo los importes de importes cobrados del cliente
            If entidad.EsAnticipo Then
                ' An advance invoice reduces the client's AnticipoDebe and ImporteCobrado by its
                ' Total.
                comandoSql = "UPDATE CLIENTES SET AnticipoDebe=AnticipoDebe-@pAnticipoDebe"
                comandoSql += ",ImporteCobrado=ImporteCobrado-@pImporteCobrado"
                comandoSql += " WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pAnticipoDebe", entidad.Total)
                listaParametros.Add("@pImporteCobrado", entidad.Total)
                listaParametros.Add("@pId", entidad.IdCliente)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then commit = False

                ' Si la factura era aplicación de anticipo, actualizo los demás importes de importes hacer del cliente
            ElseIf aCuenta <> 0 Then
                ' When an advance was applied, ImporteFacturado drops by the summed line amounts
                ' rather than by Total, and AnticipoHaber drops by aCuenta. Collected money is
                ' Total minus Pendiente. For example, Total 100 with Pendiente 30 takes 70 off
                ' ImporteCobrado and 30 off ImportePendiente.
                listaParametros = New Dictionary(Of String, Object)
                comandoSql = "UPDATE CLIENTES SET "
                comandoSql += "ImporteFacturado=ImporteFacturado-@pImporteFacturado"
                listaParametros.Add("@pImporteFacturado", importeNeto)
                Dim cobrado As Single = Math.Round(entidad.Total - entidad.Pendiente, gNumDecimales)
                If cobrado <> 0 Then
                    comandoSql += ",ImporteCobrado=ImporteCobrado-@pImporteCobrado"
                    listaParametros.Add("@pImporteCobrado", cobrado)
                End If
                If entidad.Pendiente > 0 Then
                    comandoSql += ",ImportePendiente=ImportePendiente-@pImportePendiente"
                    listaParametros.Add("@pImportePendiente", entidad.Pendiente)
                End If
                comandoSql += ",AnticipoHaber=AnticipoHaber-@pAnticipoHaber"
                listaParametros.Add("@pAnticipoHaber", aCuenta)
                comandoSql += " WHERE Id=@pId"
                listaParametros.Add("@pId", entidad.IdCliente)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then commit = False

                ' Sino actualizo los demás importes de importes hacer del cliente
            Else
                ' Ordinary invoices adjust balances only when they have a client. ImportePendiente
                ' is reduced only by a positive Pendiente.
                If entidad.IdCliente > 0 Then
                    listaParametros = New Dictionary(Of String, Object)
                    comandoSql = "UPDATE CLIENTES SET "
                    comandoSql += "ImporteFacturado=ImporteFacturado-@pImporteFacturado"
                    listaParametros.Add("@pImporteFacturado", entidad.Total)
                    Dim cobrado As Single = Math.Round(entidad.Total - entidad.Pendiente, gNumDecimales)
                    If cobrado <> 0 Then
                        comandoSql += ",ImporteCobrado=ImporteCobrado-@pImporteCobrado"
                        listaParametros.Add("@pImporteCobrado", cobrado)
                    End If
                    If entidad.Pendiente > 0 Then
                        comandoSql += ",ImportePendiente=ImportePendiente-@pImportePendiente"
                        listaParametros.Add("@pImportePendiente", entidad.Pendiente)
                    End If
                    comandoSql += " WHERE Id=@pId"
                    listaParametros.Add("@pId", entidad.IdCliente)
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando <= 0 Then commit = False
                End If
            End If
        End If

        ' Actualizo los acumulados del CIERRE
        If commit Then
            Dim forma As String = ""
            Dim total As Single = 0
            Dim idCierre As Integer = 0
            ' Each movement from a closed cash session is subtracted from that closing. Cash hits
            ' TotalIngresos, TotalCaja and EFECTIVO. Any other payment form hits TotalIngresos and
            ' the column named after the form, with "]" removed so the bracketed name stays
            ' intact.
            For Each drMov As DataRow In dsBD.Tables("MOVIMIENTOS_CON_CIERRE").Rows
                forma = drMov("Forma")
                ' The amount is rounded to gNumDecimales so the closing totals stay on the same
                ' decimal grid.
                total = Math.Round(CSng(drMov("Importe")), gNumDecimales)
                idCierre = drMov("IdCierre")
                listaParametros = New Dictionary(Of String, Object)
                If forma = "EFECTIVO" Then
                    comandoSql = "UPDATE CIERRES SET TotalIngresos=TotalIngresos-@pImporte1"
                    comandoSql += ",TotalCaja=TotalCaja-@pImporte2"
                    comandoSql += ",EFECTIVO=EFECTIVO-@pImporte3"
                    comandoSql += " WHERE Id=@pId"
                    listaParametros.Add("@pImporte1", total)
                    listaParametros.Add("@pImporte2", total)
                    listaParametros.Add("@pImporte3", total)
                Else
                    comandoSql = "UPDATE CIERRES SET TotalIngresos=TotalIngresos-@pImporte1"
                    comandoSql += String.Format(",[{0}]=[{0}]-@pImporte2", forma.Replace("]", ""))
                    comandoSql += " WHERE Id=@pId"
                    listaParametros.Add("@pImporte1", total)
                    listaParametros.Add("@pImporte2", total)
                End If
                listaParametros.Add("@pId", idCierre)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then
                    commit = False
                    Exit For
                End If
            Next
            ' All movements of the document are removed, closed or not. A result of zero rows is
            ' accepted, so invoices without movements still commit.
            comandoSql = "DELETE * FROM MOVIMIENTOS WHERE IdDocumento=@pIdDocumento"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdDocumento", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando <= -1 Then commit = False
        End If

        If commit Then
            comandoSql = "DELETE * FROM D_IMPUESTOS WHERE IdDocumento=@pIdDocumento"
            ' Tax bases are removed the same way, and having none is accepted.
            listaParametros = New Dictionary(Of String, Object) From {{"@pIdDocumento", entidad.Id}}
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando <= -1 Then commit = False
        End If

        ' Elimino el bono si se hubiera usado para crear la factura
        If commit Then
            If entidad.IdBono > 0 Then
                comandoSql = "DELETE * FROM BONOS WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pId", entidad.IdBono)
                ' The bono header and its details must both remove rows. These two commands pass
                ' different flag arguments from the rest of the method.
                respComando = EjecutarComandoConTrasaccion(False, True, True, True, False, "")
                If respComando > 0 Then
                    comandoSql = "DELETE * FROM BONOS_DETALLE WHERE IdBono=@pIdBono"
                    listaParametros = New Dictionary(Of String, Object) From {{"@pIdBono", entidad.IdBono}}
                    respComando = EjecutarComandoConTrasaccion(False, True, True, True, False, "")
                    If respComando <= 0 Then commit = False
                Else
                    commit = False
                End If
            End If
        End If

        ' Libero el número interno de factura para su reutilización
        If commit And Not String.IsNullOrEmpty(entidad.NumFactura) Then
            ' Fecha is compared with today's date at midnight. Only a match returns the number to
            ' the free list, and any other date simply frees the invoice without returning its
            ' number.
            If entidad.Fecha = CDate(Now.ToShortDateString) Then
                If Not DevolverNumeroFactura() Then commit = False
            End If
        End If

        ' A failed close returns False. Otherwise the result is the commit flag.
        If Not CerrarConexion(True, commit) Then Return success
        If commit Then success = True
        Return success
    End Function

    ''' <summary>
    ''' Removes every line of one delivery note from an invoice in one transaction. It then writes
    ''' the totals the caller has already recalculated, moves the client balance by the difference
    ''' from entidadOld.Total, and clears the note's IdFactura. Stock is not touched, matching
    ''' GrabarNuevoDocumento, which never took stock for delivery-note lines. The line delete uses
    ''' idDocumento while the header and client updates use entidad.Id.
    ''' </summary>
    Public Function EliminarVariasLineas(ByVal idDocumento As Integer, ByVal idAlbaran As Integer) As Boolean
        Dim success As Boolean = False
        Dim commit As Boolean = False

        If Not CrearConexion(True, True, Nothing) Then Return success

        ' Primero elimino las lineas que correspondan a un albarán
        comandoSql = "DELETE * FROM D_FACTURAS_LINEAS WHERE (IdDocumento=@pIdDocumento) AND (IdAlbaran=@pIdAlbaran)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdDocumento", idDocumento)
        listaParametros.Add("@pIdAlbaran", idAlbaran)
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
        ' At least one line must be deleted before anything else runs.
        If respComando > 0 Then commit = True

        ' Paso a actualizar el total del documento
        If commit Then
            comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Concepto=@pConcepto, Pendiente=@pPendiente, TotalSinAA=@pTotalSinAA"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pTotal", entidad.Total)
            listaParametros.Add("@pConcepto", entidad.Concepto)
            listaParametros.Add("@pPendiente", entidad.Pendiente)
            listaParametros.Add("@pTotalSinAA", entidad.TotalSinAA)
            If gUsarIRPF And gPorIRPF > 0 Then
                comandoSql += ", Retencion=@pRetencion"
                listaParametros.Add("@pRetencion", entidad.Retencion)
            End If
            comandoSql += " WHERE Id=@pId"
            listaParametros.Add("@pId", entidad.Id)

            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando <= 0 Then commit = False
        End If

        ' Si el documento tiene titular, actualizo las cuentas del cliente
        If commit And entidad.IdCliente > 0 Then
            ' Si solo ha cambiado el titular actualizo con los nuevos importes, si tambien ha cambiado el total, reemplazo los importes por la diferencia
            Dim diferencia As Single = entidadOld.Total - entidad.Total
            If Math.Round(diferencia, gNumDecimales) <> 0 Then
                comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pImporteFacturado", diferencia)
                listaParametros.Add("@pImportePendiente", diferencia)
                listaParametros.Add("@pId", entidad.IdCliente)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then commit = False
            End If
        End If

        ' Ahora pongo la cabecera del albarán como no facturada
        If commit Then
            comandoSql = "UPDATE D_ALBARANES SET IdFactura=@pIdFactura WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdFactura", 0)
            listaParametros.Add("@pId", idAlbaran)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando <= 0 Then commit = False
        End If

        If CerrarConexion(True, commit) Then
            If commit Then
                success = True
                entidadOld.Total = entidad.Total
            End If
        End If

        Return success
    End Function

    ''' <summary>
    ''' Reads the header's IdBono and IdTarjeta and returns them as the key and value. A read error
    ''' gives (-1, -1), and a missing header gives (0, 0).
    ''' </summary>
    Public Function ComprobarFacturaDesdeBonoTarjeta() As KeyValuePair(Of Integer, Integer)
        Dim idBono As Integer = 0
        Dim idTarjeta As Integer = 0
        comandoSql = "SELECT IdBono,IdTarjeta FROM D_FACTURAS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", entidad.Id)
        respObtenerRegistro = ObtenerRegistro()
        If respObtenerRegistro.Key Then Return New KeyValuePair(Of Integer, Integer)(-1, -1)
        drRegistro = respObtenerRegistro.Value
        If drRegistro Is Nothing Then Return New KeyValuePair(Of Integer, Integer)(idBono, idTarjeta)
        idBono = drRegistro("IdBono")
        idTarjeta = drRegistro("IdTarjeta")
        Return New KeyValuePair(Of Integer, Integer)(idBono, idTarjeta)
    End Function
End Class
