''' <summary>
''' Keeps one invoice in memory and saves changes to it, from creation through line edits to
''' deletion, in D_FACTURAS, D_FACTURAS_LINEAS and D_IMPUESTOS. It also keeps the side records an
''' invoice moves in step: ALMACEN stock, customer balances, albaran links, bono sessions, gift-card
''' balances, advance-payment entries and CIERRES totals. Most writers open a connection with
''' CrearConexion, run each statement through EjecutarComandoConTrasaccion, and hand their
''' accumulated success flag to CerrarConexion at the end. All statements go through the shared
''' comandoSql and listaParametros fields, so each one is built immediately before it runs.
''' entidadOld holds the last saved Total and Pendiente so customer balances can be moved by
''' difference.
''' </summary>
Public Class ClassFactura
    Inherits ClassBD

    ''' <summary>
    ''' The invoice being worked on. Callers fill its header fields, totals and tax bases before
    ''' calling a writer, and the writers store those values as they are without recalculating them.
    ''' </summary>
    Public entidad As New ClassEntidadFactura
    ''' <summary>
    ''' Only Total and Pendiente are kept here: the values last loaded or last written successfully.
    ''' Customer balance updates compute entidadOld.Total minus entidad.Total to apply just the
    ''' change, so these two must be refreshed only after CerrarConexion reports success with a true
    ''' flag, as every writer below does.
    ''' </summary>
    Public entidadOld As New ClassEntidadFactura
    ''' <summary>
    ''' The invoice's customer, set by ObtenerDocumento, which uses a blank entity named CONTADO
    ''' when there is no customer. GrabarNuevoDocumento reads its TipoPVP to decide whether sold
    ''' prices are written back to the article.
    ''' </summary>
    Public entidadTitular As New ClassEntidadCliente

    ''' <summary>
    ''' Column lists and matching parameter lists for the header insert (Documento) and for both
    ''' line inserts (Linea). The n-th parameter fills the n-th column, and every name must match a
    ''' key added to listaParametros. A column change must therefore be made in the list pair and in
    ''' every insert that fills it.
    ''' </summary>
    Private ReadOnly camposDocumento As String
    Private ReadOnly valoresDocumento As String
    Private ReadOnly camposLinea As String
    Private ReadOnly valoresLinea As String


    ''' <summary>
    ''' Id is in neither the header lists nor the line lists. The new Id comes back as the insert's
    ''' result, which is why GrabarNuevoDocumento and InsertarLinea read it from respComando.
    ''' </summary>
    Public Sub New()
        camposDocumento = "Anyo, NumDocumento, NumFactura, Fecha, IdCliente, Cliente, " &
        "NotasPrivadas, NotasPublicas, IdUsuario, IdOperario, Concepto, Total, Pendiente, " &
        "PorDescuento, PorRetencion, Retencion, IdRectificativa, IdRectificada, " &
        "Recibo, EsAnticipo, TotalSinAA, IdBono, IdTarjeta"
        valoresDocumento = "@pAnyo, @pNumDocumento, @pNumFactura, @pFecha, @pIdCliente, @pCliente, " &
        "@pNotasPrivadas, @pNotasPublicas, @pIdUsuario, @pIdOperario, @pConcepto, @pTotal, @pPendiente, " &
        "@pPorDescuento, @pPorRetencion, @pRetencion, @pIdRectificativa, @pIdRectificada, " &
        "@pRecibo, @pEsAnticipo, @pTotalSinAA, @pIdBono, @pIdTarjeta"
        camposLinea = "IdDocumento, IdArticulo, Codigo, Concepto, Cantidad, PC, PVP, " &
        "Descuento, Impuesto, Importe, Detalles, IdOperario, IdAlbaran, LineaAlbaranPrincipal, " &
        "IdBonoDetalle, ContraIdBonoDetalle, IdTarjetaRegalo"
        valoresLinea = "@pIdDocumento, @pIdArticulo, @pCodigo, @pConcepto, @pCantidad, @pPC, @pPVP, " &
        "@pDescuento, @pImpuesto, @pImporte, @pDetalles, @pIdOperario, @pIdAlbaran, @pLineaAlbaranPrincipal, " &
        "@pIdBonoDetalle, @pContraIdBonoDetalle, @pIdTarjetaRegalo"
    End Sub

    ''' <summary>
    ''' Copies the grid's rows into a fresh table that has the schema of DScomun's LINEAS_FACTURA
    ''' and makes that table entidad.LineasDocumento. Clone copies the structure only, not any rows.
    ''' Quantity, prices, discount, tax and amount are read from the cell Tag rather than the
    ''' displayed Value, so what is stored is whatever the grid kept in Tag. A missing column or a
    ''' failed conversion is logged and gives False.
    ''' </summary>
    Public Function PasarLineasTabla(grid As DataGridView) As Boolean

        Try
            Dim row As DataRow = Nothing
            Dim dt As DataTable
            dt = DScomun.Tables("LINEAS_FACTURA").Clone
            ' The new table is attached before the loop, so a failure partway leaves
            ' LineasDocumento holding only the rows copied up to that point.
            entidad.LineasDocumento = dt
            For Each item As DataGridViewRow In grid.Rows
                row = entidad.LineasDocumento.NewRow
                'pasar datos
                row.Item("Id") = item.Cells("Id").Value
                row.Item("IdDocumento") = item.Cells("IdDocumento").Value
                row.Item("IdArticulo") = item.Cells("IdArticulo").Value
                row.Item("Codigo") = item.Cells("Codigo").Value
                row.Item("Concepto") = item.Cells("Concepto").Value
                row.Item("Cantidad") = item.Cells("Cantidad").Tag
                row.Item("PC") = item.Cells("PC").Tag
                row.Item("PVP") = item.Cells("PVP").Tag
                row.Item("Descuento") = item.Cells("Descuento").Tag
                row.Item("Impuesto") = item.Cells("Impuesto").Tag
                row.Item("Importe") = item.Cells("Importe").Tag
                row.Item("Detalles") = item.Cells("Detalles").Value
                row.Item("IdOperario") = item.Cells("IdOperario").Value
                row.Item("IdAlbaran") = item.Cells("IdAlbaran").Value
                row.Item("LineaAlbaranPrincipal") = item.Cells("LineaAlbaranPrincipal").Value
                row.Item("IdBonoDetalle") = item.Cells("IdBonoDetalle").Value
                row.Item("ContraIdBonoDetalle") = item.Cells("ContraIdBonoDetalle").Value
                row.Item("IdTarjetaRegalo") = item.Cells("IdTarjetaRegalo").Value
                ' The copied Id and IdDocumento columns travel with the row but are not used by
                ' the line insert in GrabarNuevoDocumento, which takes IdDocumento from the new
                ' header instead.
                entidad.LineasDocumento.Rows.Add(row)
            Next
            Return True
        Catch ex As Exception
            SalvarError("ClassFactura->PasarLineasTabla" & vbCrLf & ex.ToString)
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Writes a new invoice in one connection: numbers, header, tax bases, then each line with its
    ''' side effects, and finally the customer totals. A failing step clears NumDocumento and
    ''' NumFactura (and Id once it is set), closes with a false flag and returns False. The method
    ''' returns True, and refreshes entidadOld, only when CerrarConexion succeeds. Callers must
    ''' first fill LineasDocumento (for example with PasarLineasTabla) and ListaBasesImponibles.
    ''' </summary>
    Public Function GrabarNuevoDocumento() As Boolean

        GrabarNuevoDocumento = False

        'crear conexion
        If CrearConexion(True, True) = False Then
            Exit Function
        End If

        'asignar numeros de documento
        Dim numDoc As Integer = 0
        Dim numFac As Integer = 0

        ' The internal document number is taken before the invoice number. A result of 0 or less
        ' means no number was obtained, and nothing has been written yet at that point.
        numDoc = ObtenerNumeroDocumento(True, "FACTURA_DOCUMENTO")
        If numDoc > 0 Then
            ' FormatearNumeroDocumento turns the counter value into the stored text.
            ' DevolverNumeroFactura later reads back the integer before the first slash of
            ' NumFactura.
            entidad.NumDocumento = FormatearNumeroDocumento("FACTURA_DOCUMENTO", numDoc)
        Else
            entidad.NumDocumento = ""
            CerrarConexion(True, False)
            Exit Function
        End If

        ' Failing at this point clears NumDocumento too, because it was assigned just above but
        ' the header is never written.
        numFac = ObtenerNumeroDocumento(True, "FACTURA")
        If numFac > 0 Then
            entidad.NumFactura = FormatearNumeroDocumento("FACTURA", numFac)
        Else
            entidad.NumDocumento = ""
            entidad.NumFactura = ""
            CerrarConexion(True, False)
            Exit Function
        End If

        'grabar encabezado
        comandoSql = $"INSERT INTO D_FACTURAS ({camposDocumento}) VALUES ({valoresDocumento})"
        listaParametros = New Dictionary(Of String, Object)
        With listaParametros
            ' Anyo comes from the clock, not from entidad.Fecha. Mid from position 3 of the
            ' four-digit year keeps its last two digits, so an invoice whose Fecha lies in another
            ' year still gets the current year here.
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
        ' With this five-argument form, a positive result is taken as the Id of the new row.
        ' InsertarLinea and the MOVIMIENTOS insert use the same form for the same reason.
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, True)

        If respComando > 0 Then
            entidad.Id = respComando
        Else
            entidad.NumDocumento = ""
            entidad.NumFactura = ""
            CerrarConexion(True, False)
            Exit Function
        End If

        'grabar bases imponibles
        For Each item As ClassBaseImponible In entidad.ListaBasesImponibles
            comandoSql = "INSERT INTO D_IMPUESTOS (IdDocumento, Base, Porcentaje, Importe) VALUES (@pIdDocumento, @pBase, @pPorcentaje, @pImporte)"
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pIdDocumento", entidad.Id)
                .Add("@pBase", item.Base)
                .Add("@pPorcentaje", item.Tipo)
                .Add("@pImporte", item.Impuesto)
            End With
            ' Any result of 0 or less clears Id along with both numbers before closing, so callers
            ' can test Id as well as the return value.
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando <= 0 Then
                entidad.NumDocumento = ""
                entidad.NumFactura = ""
                entidad.Id = 0
                CerrarConexion(True, False)
                Exit Function
            End If
        Next

        'grabar lineas
        For Each item As DataRow In entidad.LineasDocumento.Rows
            comandoSql = $"INSERT INTO D_FACTURAS_LINEAS ({camposLinea}) VALUES ({valoresLinea})"
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pIdDocumento", entidad.Id)
                .Add("@pIdArticulo", item.Item("IdArticulo"))
                .Add("@pCodigo", item.Item("Codigo"))
                .Add("@pConcepto", item.Item("Concepto"))
                .Add("@pCantidad", item.Item("Cantidad"))
                .Add("@pPC", item.Item("PC"))
                .Add("@pPVP", item.Item("PVP"))
                .Add("@pDescuento", item.Item("Descuento"))
                .Add("@pImpuesto", item.Item("Impuesto"))
                .Add("@pImporte", item.Item("Importe"))
                .Add("@pDetalles", item.Item("Detalles"))
                .Add("@pIdOperario", item.Item("IdOperario"))
                .Add("@pIdAlbaran", item.Item("IdAlbaran"))
                .Add("@pLineaAlbaranPrincipal", item.Item("LineaAlbaranPrincipal"))
                .Add("@pIdBonoDetalle", item.Item("IdBonoDetalle"))
                .Add("@pContraIdBonoDetalle", item.Item("ContraIdBonoDetalle"))
                .Add("@pIdTarjetaRegalo", item.Item("IdTarjetaRegalo"))
            End With
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando <= 0 Then
                entidad.NumDocumento = ""
                entidad.NumFactura = ""
                entidad.Id = 0
                CerrarConexion(True, False)
                Exit Function
            End If

            'marcar albaranes como facturados
            If CInt(item.Item("IdAlbaran")) > 0 Then
                If CBool(item.Item("LineaAlbaranPrincipal")) Then
                    comandoSql = "UPDATE D_ALBARANES SET IdFactura=@pIdFactura WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    With listaParametros
                        .Add("@pIdFactura", entidad.Id)
                        .Add("@pId", CInt(item.Item("IdAlbaran")))
                    End With
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando <= 0 Then
                        entidad.NumDocumento = ""
                        entidad.NumFactura = ""
                        entidad.Id = 0
                        CerrarConexion(True, False)
                        Exit Function
                    End If
                End If
            Else

                'actualizar stock
                If entidad.EsAnticipo = False And entidad.IdBono = 0 And entidad.IdTarjeta = 0 Then
                    Dim cantidad As Single = CSng(item.Item("Cantidad"))
                    Dim idArticulo As Integer = CInt(item.Item("IdArticulo"))
                    Dim pvp As Single = CSng(item.Item("PVP"))
                    Dim descuento As Single = CSng(item.Item("Descuento"))
                    If cantidad <> 0 And idArticulo > 0 Then
                        Dim operacion As String = ""
                        ' The sign of the quantity picks the direction, and the absolute value is
                        ' passed. For example, 3 becomes DECREMENTA 3 and -2 becomes INCREMENTA 2.
                        If cantidad > 0 Then
                            operacion = "DECREMENTA"
                        Else
                            operacion = "INCREMENTA"
                        End If
                        Dim pvpStock As Single = 0
                        ' The sold price is written back as the article's PVP1 only when the
                        ' setting is "1" and the customer's TipoPVP is 1. The discount is applied
                        ' first and the result rounded to 2 places, so PVP 10 with Descuento 15
                        ' stores 8.5. Otherwise pvpStock stays 0, which ActualizaStockConConexion
                        ' treats as no price change.
                        If pConfiguracion.Vertical("ACTUALIZAR PVP DESDE FACTURA") = "1" And entidadTitular.TipoPVP = 1 Then
                            If descuento > 0 Then pvpStock = Math.Round(pvp - (pvp * descuento / 100), 2) Else pvpStock = pvp
                        End If
                        If ActualizaStockConConexion(idArticulo, Math.Abs(cantidad), operacion, pvpStock) = False Then
                            entidad.NumDocumento = ""
                            entidad.NumFactura = ""
                            entidad.Id = 0
                            CerrarConexion(True, False)
                            Exit Function
                        End If
                    End If
                End If
                ' The absolute quantity is taken off the bono detail's NumSesionesRestantes. CInt
                ' rounds a fractional quantity to the nearest integer, with halves going to the
                ' even number, so 2.5 takes 2.
                If CInt(item.Item("IdBonoDetalle")) > 0 Then
                    comandoSql = "UPDATE BONOS_DETALLE SET NumSesionesRestantes=NumSesionesRestantes-@pSesiones WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    With listaParametros
                        .Add("@pSesiones", Math.Abs(CInt(item.Item("Cantidad"))))
                        .Add("@pId", CInt(item.Item("IdBonoDetalle")))
                    End With
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando <= 0 Then
                        entidad.NumDocumento = ""
                        entidad.NumFactura = ""
                        entidad.Id = 0
                        CerrarConexion(True, False)
                        Exit Function
                    End If
                End If

                'tarjeta de regalo
                If CInt(item.Item("IdTarjetaRegalo")) > 0 Then
                    ' The absolute line Importe is taken off the gift card's Saldo, so a line with
                    ' a negative amount still lowers the balance.
                    comandoSql = "UPDATE TARJETAS_REGALO SET Saldo=Saldo-@pImporte WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    With listaParametros
                        .Add("@pImporte", Math.Abs(CSng(item.Item("Importe"))))
                        .Add("@pId", CInt(item.Item("IdTarjetaRegalo")))
                    End With
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando <= 0 Then
                        entidad.NumDocumento = ""
                        entidad.NumFactura = ""
                        entidad.Id = 0
                        CerrarConexion(True, False)
                        Exit Function
                    End If
                End If
            End If
        Next

        'Actualizar cliente
        If entidad.IdCliente > 0 Then
            comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado+@pImporteFacturado,ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pImporteFacturado", entidad.Total)
                .Add("@pImportePendiente", entidad.Pendiente)
                .Add("@pId", entidad.IdCliente)
            End With
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando <= 0 Then
                entidad.NumDocumento = ""
                entidad.NumFactura = ""
                entidad.Id = 0
                CerrarConexion(True, False)
                Exit Function
            End If
        End If

        ' entidadOld is refreshed only on a successful close, because the later balance deltas
        ' assume these totals are what the customer record now includes.
        If CerrarConexion(True, True) Then
            GrabarNuevoDocumento = True
            'guardar valores antes de cambios
            entidadOld.Total = entidad.Total
            entidadOld.Pendiente = entidad.Pendiente
        End If
    End Function

    ''' <summary>
    ''' Moves cantidad units of one article: DECREMENTA subtracts and any other text adds. It can
    ''' also write pvp as the article's PVP1. What happens depends on the Tipo read from ALMACEN.
    ''' Tipo 0 changes stock only when ControlStock is set, 1 only updates the price, and 2 updates
    ''' its price and then recurses into each COMPUESTOS component. An obsolete article returns True
    ''' untouched. A read error, a missing row or any other Tipo leaves the result False. The method
    ''' overwrites comandoSql and listaParametros, so callers rebuild both afterwards.
    ''' </summary>
    Public Function ActualizaStockConConexion(idArticulo As Integer, cantidad As Single, operacion As String, Optional pvp As Single = 0) As Boolean

        ActualizaStockConConexion = False

        comandoSql = "SELECT Stock,Tipo,ControlStock,Obsoleto FROM ALMACEN WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", idArticulo)

        ' A true Key is treated as a failed read and a Nothing Value as a missing article; both
        ' return False before anything is written.
        respObtenerRegistro = ObtenerRegistroConConexion(True)

        If respObtenerRegistro.Key Then
            Exit Function
        End If

        drRegistro = respObtenerRegistro.Value

        If drRegistro Is Nothing Then
            Exit Function
        End If

        Dim stockNuevo As Single = 0
        Dim tipo As Integer = CInt(drRegistro.Item("Tipo"))
        Dim control As Boolean = CBool(drRegistro.Item("ControlStock"))
        Dim stock As Single = CSng(drRegistro.Item("Stock"))
        Dim obsoleto As Boolean = CBool(drRegistro.Item("Obsoleto"))

        ' Obsolete articles succeed with no change, so the caller carries on exactly as if the
        ' stock had moved.
        If obsoleto Then
            Return True
        End If

        Select Case tipo
            Case 0 'mercancia
                If control = True Then
                    If operacion = "DECREMENTA" Then
                        ' New stock is computed from the value just read and written back as an
                        ' absolute figure. Stock 10 with DECREMENTA 3 stores 7, and INCREMENTA 2
                        ' would store 12. A result below zero is written as it is.
                        stockNuevo = stock - cantidad
                        If pvp > 0 Then
                            comandoSql = "UPDATE ALMACEN SET Stock=@pStock, PVP1=@pPvp1 WHERE Id=@pId"
                        Else
                            comandoSql = "UPDATE ALMACEN SET Stock=@pStock WHERE Id=@pId"
                        End If
                    Else
                        stockNuevo = stock + cantidad
                        If pvp > 0 Then
                            comandoSql = "UPDATE ALMACEN SET Stock=@pStock, PVP1=@pPvp1 WHERE Id=@pId"
                        Else
                            comandoSql = "UPDATE ALMACEN SET Stock=@pStock WHERE Id=@pId"
                        End If
                    End If
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pStock", stockNuevo)
                    ' @pPvp1 is added only when the statement chosen above contains it, since both
                    ' choices test the same pvp > 0 condition.
                    If pvp > 0 Then
                        listaParametros.Add("@pPvp1", pvp)
                    End If
                    listaParametros.Add("@pId", idArticulo)

                    respComando = EjecutarComandoConTrasaccion(False, False, True)

                    If respComando > 0 Then
                        ActualizaStockConConexion = True
                    End If
                Else
                    If pvp > 0 Then
                        comandoSql = "UPDATE ALMACEN SET PVP1=@pPvp1 WHERE Id=@pId"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pPvp1", pvp)
                        listaParametros.Add("@pId", idArticulo)
                        respComando = EjecutarComandoConTrasaccion(False, False, True)
                        If respComando > 0 Then
                            ActualizaStockConConexion = True
                        End If
                    Else
                        ActualizaStockConConexion = True
                    End If
                End If

            Case 1 'servicio
                If pvp > 0 Then
                    comandoSql = "UPDATE ALMACEN SET PVP1=@pPvp1 WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pPvp1", pvp)
                    listaParametros.Add("@pId", idArticulo)
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando > 0 Then
                        ActualizaStockConConexion = True
                    End If
                Else
                    ActualizaStockConConexion = True
                End If

            ' For a composite, its own price is updated first. Its components are moved only if
            ' that step succeeded.
            Case 2 'compuesto
                If pvp > 0 Then
                    comandoSql = "UPDATE ALMACEN SET PVP1=@pPvp1 WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pPvp1", pvp)
                    listaParametros.Add("@pId", idArticulo)
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando > 0 Then
                        ActualizaStockConConexion = True
                    End If
                Else
                    ActualizaStockConConexion = True
                End If

                If ActualizaStockConConexion Then
                    ' The component query runs through the connection-bound
                    ' EjecutarConsultaConConexion, so it sees the rows already changed in this
                    ' connection.
                    comandoSql = "SELECT * FROM COMPUESTOS WHERE IdCompuesto=@pIdCompuesto"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pIdCompuesto", idArticulo)
                    tResp = New DataTable
                    Using tResp
                        tResp = EjecutarConsultaConConexion(True)
                        If tResp IsNot Nothing Then
                            If tResp.Rows.Count > 0 Then
                                Dim esValido As Boolean = True
                                Dim idArticuloDet As Integer = 0
                                Dim cantidadDet As Single = 0
                                For Each drComp As DataRow In tResp.Rows
                                    ' Each component row moves its Cantidad times the composite's
                                    ' quantity, in the same direction and with no price. Selling 2
                                    ' of a composite whose component row has Cantidad 3 moves 6
                                    ' units of that component. A component that is itself a
                                    ' composite recurses again.
                                    cantidadDet = CSng(drComp.Item("Cantidad")) * cantidad
                                    idArticuloDet = CInt(drComp.Item("IdArticulo"))
                                    ' The first failing component ends the loop and the method
                                    ' returns False. The caller then closes its connection with a
                                    ' false flag.
                                    If ActualizaStockConConexion(idArticuloDet, cantidadDet, operacion) = False Then
                                        esValido = False
                                        Exit For
                                    End If
                                Next
                                If esValido = False Then Exit Function
                                ActualizaStockConConexion = True
                            Else
                                ActualizaStockConConexion = True
                            End If
                        Else
                            ' A component query that returns Nothing counts as success, and so
                            ' does a composite with no component rows.
                            ActualizaStockConConexion = True
                            Exit Function
                        End If
                    End Using
                End If
        End Select
    End Function

    ''' <summary>
    ''' Checks the in-memory invoice. It returns "NO LINEAS" when LineasDocumento has no rows, which
    ''' is tested first, then "NO CLIENTE" when IdCliente is 0. Nothing means both checks passed.
    ''' LineasDocumento must already be set, for example by PasarLineasTabla or ObtenerLineas.
    ''' </summary>
    Public Function ComprobarDocumento() As String

        If entidad.LineasDocumento.Rows.Count = 0 Then
            Return "NO LINEAS"
        End If

        If entidad.IdCliente = 0 Then
            Return "NO CLIENTE"
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Replaces entidad.LineasDocumento with the saved rows for entidad.Id. A Nothing result
    ''' returns False and leaves the previous lines in place.
    ''' </summary>
    Public Function ObtenerLineas() As Boolean

        comandoSql = "SELECT * FROM D_FACTURAS_LINEAS WHERE IdDocumento=@pIdDocumento"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdDocumento", entidad.Id)

        tResp = New DataTable
        Using tResp
            tResp = EjecutarConsulta()
            If tResp Is Nothing Then
                Return False
            End If
            entidad.LineasDocumento = tResp
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Deletes one saved line and reverses its side effects in one connection: stock, header
    ''' totals, customer balance, advance-payment records, bono sessions and gift-card balance. Each
    ''' step runs only while EliminarLinea is still True, so the first failure skips the rest and
    ''' the close gets a false flag. Header totals come from entidad, so the caller must already
    ''' have recalculated Total, Pendiente, Concepto, TotalSinAA and Retencion without this line.
    ''' </summary>
    Public Function EliminarLinea(linea As ClassEntidadLinea) As Boolean

        EliminarLinea = False

        'crear conexion
        If CrearConexion(True, True) = False Then
            Exit Function
        End If

        'eliminar linea
        comandoSql = "DELETE * FROM D_FACTURAS_LINEAS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", linea.Id)
        respComando = EjecutarComandoConTrasaccion(False, False, True)
        If respComando > 0 Then
            EliminarLinea = True
        End If
        'actualizar stock
        If EliminarLinea = True AndAlso linea.Cantidad <> 0 And linea.IdArticulo > 0 And linea.IdAlbaran = 0 Then
            Dim operacion As String
            If linea.Cantidad > 0 Then
                operacion = "INCREMENTA"
            Else
                operacion = "DECREMENTA"
            End If
            If ActualizaStockConConexion(linea.IdArticulo, Math.Abs(linea.Cantidad), operacion) = False Then
                EliminarLinea = False
            End If
        End If

        'actualizar documento
        If EliminarLinea = True Then
            ' Retencion is written only when gUsarIRPF is on and gPorIRPF is positive. Otherwise
            ' the stored Retencion stays as it was.
            comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Concepto=@pConcepto, Pendiente=@pPendiente, TotalSinAA=@pTotalSinAA"
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pTotal", entidad.Total)
                .Add("@pConcepto", entidad.Concepto)
                .Add("@pPendiente", entidad.Pendiente)
                .Add("@pTotalSinAA", entidad.TotalSinAA)
                If gUsarIRPF And gPorIRPF > 0 Then
                    comandoSql &= ", Retencion=@pRetencion"
                    .Add("@pRetencion", entidad.Retencion)
                End If
            End With
            comandoSql &= " WHERE Id=@pId"
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando <= 0 Then
                EliminarLinea = False
            End If
        End If

        'actualizar cliente
        If EliminarLinea = True Then
            If entidad.IdCliente > 0 And linea.Importe <> 0 Then
                ' For an advance-application line, AnticipoHaber drops and ImportePendiente rises
                ' by the absolute amount plus tax. An Importe of -50 with Impuesto 21 gives 50 +
                ' 10.5 = 60.5, rounded to gNumDecimales. This mirrors the amount InsertarLinea
                ' added.
                If linea.IdArticulo = -ClassEnumerados.TipoArticulo.AplicacionAnticipos Then 'aplicacion de anticipo
                    Dim importe As Single = Math.Abs(linea.Importe)
                    Dim importeAnticipo As Single

                    If linea.Impuesto > 0 Then
                        importeAnticipo = importe + (importe * linea.Impuesto / 100)
                        importeAnticipo = Math.Round(importeAnticipo, gNumDecimales)
                    Else
                        importeAnticipo = importe
                    End If

                    comandoSql = "UPDATE CLIENTES SET AnticipoHaber=AnticipoHaber-@pAnticipoHaber, ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    With listaParametros
                        .Add("@pAnticipoHaber", importeAnticipo)
                        .Add("@pImportePendiente", importeAnticipo)
                        .Add("@pId", entidad.IdCliente)
                    End With
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando <= 0 Then
                        EliminarLinea = False
                    End If

                    Dim id As Integer = 0
                    Dim cierreId As Integer = 0
                    'Borrar registro en tabla ANTICIPOS_CLIENTES
                    If EliminarLinea = True Then

                        ' The ANTICIPOS_CLIENTES row written by InsertarLinea is found through
                        ' this line's Id. Its CierreId holds the Id of the MOVIMIENTOS row
                        ' inserted with it. A read error or a missing row fails the whole
                        ' deletion.
                        comandoSql = "SELECT Id,CierreId FROM ANTICIPOS_CLIENTES WHERE LineaId=@pLineaId"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pLineaId", linea.Id)

                        respObtenerRegistro = ObtenerRegistroConConexion(True)

                        If respObtenerRegistro.Key Then
                            EliminarLinea = False
                        Else
                            drRegistro = respObtenerRegistro.Value

                            If drRegistro Is Nothing Then
                                EliminarLinea = False
                            Else
                                id = CInt(drRegistro.Item("Id"))
                                cierreId = CInt(drRegistro.Item("CierreId"))
                            End If
                        End If

                    End If

                    'Borrar registro anticipos
                    If EliminarLinea = True Then

                        ' The advance row is deleted by its own Id, read just above, and only
                        ' after the customer balance was corrected.
                        comandoSql = "DELETE * FROM ANTICIPOS_CLIENTES WHERE Id=@pId"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pId", id)

                        respComando = EjecutarComandoConTrasaccion(False, False, True)

                        If respComando <= 0 Then
                            EliminarLinea = False
                        End If

                    End If

                    'Borrar registro movimientos
                    If EliminarLinea = True Then
                        ' The MOVIMIENTOS row to delete is the one whose Id InsertarLinea stored
                        ' in CierreId.
                        comandoSql = "DELETE * FROM MOVIMIENTOS WHERE Id=@pId"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pId", cierreId)
                        respComando = EjecutarComandoConTrasaccion(False, False, True)
                        If respComando <= 0 Then
                            EliminarLinea = False
                        End If
                    End If
                ElseIf linea.IdArticulo <> -3 Then

                    If linea.IdArticulo = -5 Then
                        comandoSql = "UPDATE CLIENTES SET ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                        listaParametros = New Dictionary(Of String, Object)
                        With listaParametros
                            .Add("@pImportePendiente", linea.Importe)
                            .Add("@pId", entidad.IdCliente)
                        End With
                        respComando = EjecutarComandoConTrasaccion(False, False, True)
                        If respComando <= 0 Then
                            EliminarLinea = False
                        End If
                    Else
                        ' Other lines take their Importe off both the invoiced and the pending
                        ' totals. Lines with a positive ContraIdBonoDetalle leave the customer
                        ' unchanged.
                        If linea.ContraIdBonoDetalle <= 0 Then
                            comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                            listaParametros = New Dictionary(Of String, Object)
                            With listaParametros
                                .Add("@pImporteFacturado", linea.Importe)
                                .Add("@pImportePendiente", linea.Importe)
                                .Add("@pId", entidad.IdCliente)
                            End With
                            respComando = EjecutarComandoConTrasaccion(False, False, True)
                            If respComando <= 0 Then
                                EliminarLinea = False
                            End If
                        End If
                    End If


                End If
            End If
        End If

        If EliminarLinea = True Then
            ' The bono detail gets back the absolute quantity of sessions, the reverse of the
            ' decrement made when the line was saved.
            If linea.IdBonoDetalle > 0 Then
                comandoSql = "UPDATE BONOS_DETALLE SET NumSesionesRestantes=NumSesionesRestantes+@pSesiones WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pSesiones", Math.Abs(linea.Cantidad))
                    .Add("@pId", linea.IdBonoDetalle)
                End With
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    EliminarLinea = False
                End If
            End If
        End If

        'tarjeta regalo
        If EliminarLinea = True Then
            ' The absolute Importe goes back onto the gift card's Saldo, the reverse of the
            ' subtraction made on insert.
            If linea.IdTarjetaRegalo > 0 Then
                comandoSql = "UPDATE TARJETAS_REGALO SET Saldo=Saldo+@pImporte WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pImporte", Math.Abs(linea.Importe))
                    .Add("@pId", linea.IdTarjetaRegalo)
                End With
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    EliminarLinea = False
                End If
            End If
        End If

        Dim aceptarCambios As Boolean
        If EliminarLinea = True Then
            aceptarCambios = True
        Else
            aceptarCambios = False
        End If

        ' entidadOld takes the new totals only when the close succeeds and the flag passed was
        ' true.
        If CerrarConexion(True, aceptarCambios) Then
            If aceptarCambios = True Then
                'guardar valores antes de cambios
                entidadOld.Total = entidad.Total
                entidadOld.Pendiente = entidad.Pendiente
            End If
        End If
    End Function

    'cambiar el total, concepto, cliente o descuento
    Public Function ActualizarTotal(cliente As Boolean, descuento As Boolean, Optional concepto As Boolean = False,
                                    Optional idClienteOld As Integer = 0) As Boolean

        ' Rewrites the header totals and, when asked through the flags, the discount, the customer
        ' and the concept. It then adjusts customer balances and rebuilds every tax row, all in
        ' one connection. cliente and idClienteOld describe a customer change, with idClienteOld
        ' being the previous customer or 0 if there was none. Otherwise only the Total difference
        ' is applied to the current customer. An exception is logged with the SQL that failed, and
        ' the close then receives whatever esValido held.
        ActualizarTotal = False
        Dim esValido As Boolean = False
        Dim finOk As Boolean = False

        Try

            'crear conexion
            If CrearConexion(True, True) = False Then
                Exit Function
            End If

            'Actualizar tablas
            listaParametros = New Dictionary(Of String, Object)

            ' The statement grows by appending ", column=@param" pieces, so each flag adds its
            ' column and its parameter together. WHERE is appended last.
            comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Pendiente=@pPendiente, TotalSinAA=@pTotalSinAA"
            listaParametros.Add("@pTotal", entidad.Total)
            listaParametros.Add("@pPendiente", entidad.Pendiente)
            listaParametros.Add("@pTotalSinAA", entidad.TotalSinAA)

            If descuento = True Then
                comandoSql &= ", PorDescuento=@pPorDescuento"
                listaParametros.Add("@pPorDescuento", entidad.PorDescuento)
            End If

            ' Retencion follows the same gUsarIRPF and gPorIRPF rule as the other header updates.
            If gUsarIRPF And gPorIRPF > 0 Then
                comandoSql &= ", Retencion=@pRetencion"
                listaParametros.Add("@pRetencion", entidad.Retencion)
            End If

            If cliente = True Then
                comandoSql &= ", IdCliente=@pIdCliente, Cliente=@pCliente"
                listaParametros.Add("@pIdCliente", entidad.IdCliente)
                listaParametros.Add("@pCliente", entidad.Cliente)
            End If

            If concepto = True Then
                comandoSql &= ", Concepto=@pConcepto"
                listaParametros.Add("@pConcepto", entidad.Concepto)
            End If

            comandoSql &= " WHERE Id=@pId"
            listaParametros.Add("@pId", entidad.Id)

            respComando = EjecutarComandoConTrasaccion(False, False, True)

            If respComando > 0 Then

                'actualizar saldos del cliente
                If entidad.IdCliente > 0 Then
                    ' On a customer change, also from none (idClienteOld 0), the new customer
                    ' receives the new Total and Pendiente, and the step below removes the
                    ' previously committed ones from the old customer. Moving to a cash sale
                    ' (IdCliente 0) only performs that removal.
                    If idClienteOld > 0 Or cliente Then
                        comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado+@pImporteFacturado, ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
                        listaParametros = New Dictionary(Of String, Object)
                        With listaParametros
                            .Add("@pImporteFacturado", entidad.Total)
                            .Add("@pImportePendiente", entidad.Pendiente)
                            .Add("@pId", entidad.IdCliente)
                        End With
                        respComando = EjecutarComandoConTrasaccion(False, False, True)
                    Else
                        ' Same customer: the balance moves by the change in Total only. With
                        ' entidadOld.Total 100 and a new Total 120, importeFacturado is -20, and
                        ' subtracting -20 adds 20 to both ImporteFacturado and ImportePendiente. A
                        ' difference that rounds to 0 runs no statement, and respComando keeps the
                        ' header update's result.
                        Dim importeFacturado As Single
                        importeFacturado = entidadOld.Total - entidad.Total
                        If Math.Round(importeFacturado, gNumDecimales) <> 0 Then
                            comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                            listaParametros = New Dictionary(Of String, Object)
                            With listaParametros
                                .Add("@pImporteFacturado", importeFacturado)
                                .Add("@pImportePendiente", importeFacturado)
                                .Add("@pId", entidad.IdCliente)
                            End With
                            respComando = EjecutarComandoConTrasaccion(False, False, True)
                        End If
                    End If
                End If


            End If

            ' The previous customer loses exactly what was last saved for this invoice,
            ' entidadOld.Total and entidadOld.Pendiente. respComando comes from whichever
            ' statement ran last, so a failed credit to the new customer stops this step.
            If respComando > 0 And idClienteOld > 0 Then
                comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pImporteFacturado", entidadOld.Total)
                    .Add("@pImportePendiente", entidadOld.Pendiente)
                    .Add("@pId", idClienteOld)
                End With
                respComando = EjecutarComandoConTrasaccion(False, False, True)
            End If

            'actualizar bases imponibles
            If respComando > 0 Then
                ' Tax rows are deleted and rebuilt from ListaBasesImponibles, with no filter on
                ' Base. esValido is set only in this block. The method therefore succeeds only
                ' when the delete reports a positive count and then every insert succeeds, or when
                ' the list is empty.
                comandoSql = "DELETE * FROM D_IMPUESTOS WHERE IdDocumento=@pIdDocumento"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pIdDocumento", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando > 0 Then
                    If entidad.ListaBasesImponibles.Count > 0 Then
                        For Each item As ClassBaseImponible In entidad.ListaBasesImponibles
                            comandoSql = "INSERT INTO D_IMPUESTOS (IdDocumento, Base, Porcentaje, Importe) VALUES (@pIdDocumento, @pBase, @pPorcentaje, @pImporte)"
                            listaParametros = New Dictionary(Of String, Object)
                            With listaParametros
                                .Add("@pIdDocumento", entidad.Id)
                                .Add("@pBase", item.Base)
                                .Add("@pPorcentaje", item.Tipo)
                                .Add("@pImporte", item.Impuesto)
                            End With
                            respComando = EjecutarComandoConTrasaccion(False, False, True)
                            If respComando > 0 Then
                                esValido = True
                            Else
                                esValido = False
                                Exit For
                            End If
                        Next
                    Else
                        esValido = True
                    End If
                End If
            End If

        Catch ex As Exception
            SalvarError("ClassFactura->ActualizarTotal" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try

        ' The close happens outside the Try, so it runs even after an exception. finOk is True
        ' only when both the close and esValido succeed.
        If CerrarConexion(True, esValido) Then
            If esValido = True Then
                finOk = True
                'guardar valores antes de cambios
                entidadOld.Total = entidad.Total
                entidadOld.Pendiente = entidad.Pendiente
            End If
        End If
        ActualizarTotal = finOk
    End Function

    ''' <summary>
    ''' Sets IdOperario on the header and on all lines of the invoice in one connection. Both
    ''' updates must report affected rows before esValido becomes True, so the line update must
    ''' change at least one saved line. Exceptions are logged and give False.
    ''' </summary>
    Public Function ActualizarOperario() As Boolean
        ActualizarOperario = False

        Dim estaOK As Boolean = False
        Dim esValido As Boolean = False

        Try
            'crear conexion
            If CrearConexion(True, True) = False Then
                Exit Function
            End If

            'actualizar registro documento
            comandoSql = "UPDATE D_FACTURAS SET IdOperario=@pIdOperario WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdOperario", entidad.IdOperario)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando > 0 Then
                'actualizar registro linea
                comandoSql = "UPDATE D_FACTURAS_LINEAS SET IdOperario=@pIdOperario WHERE IdDocumento=@pIdDocumento"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pIdOperario", entidad.IdOperario)
                listaParametros.Add("@pIdDocumento", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando > 0 Then
                    esValido = True
                End If
            End If

            If CerrarConexion(True, esValido) Then
                If esValido = True Then
                    estaOK = True
                End If
            End If

        Catch ex As Exception
            SalvarError("ClassFactura->ActualizarOperario" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try
        ActualizarOperario = estaOK
    End Function

    ''' <summary>
    ''' Writes only IdUsuario through EjecutarComando, without the CrearConexion and CerrarConexion
    ''' pair used by the other writers. True means at least one row changed; exceptions are logged
    ''' and give False.
    ''' </summary>
    Public Function ActualizarUsuario() As Boolean
        ActualizarUsuario = False

        Try
            comandoSql = "UPDATE D_FACTURAS SET IdUsuario=@pIdUsuario WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdUsuario", entidad.IdUsuario)
            listaParametros.Add("@pId", entidad.Id)

            respComando = EjecutarComando()
            If respComando > 0 Then
                ActualizarUsuario = True
            End If
        Catch ex As Exception
            SalvarError("ClassFactura->ActualizarUsuario" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Saves a new line on an already saved invoice and returns the new line Id, or 0 on any
    ''' failure. In one connection it inserts the line, moves stock, rewrites header totals and tax
    ''' rows, and updates the customer. It also records advance applications, bono sessions and
    ''' gift-card use. The caller must already have added the line to entidad's totals and tax
    ''' bases. Setting InsertarLinea to 0 skips every later step and closes with a false flag.
    ''' </summary>
    Public Function InsertarLinea(cLinea As ClassEntidadLinea) As Integer

        InsertarLinea = 0
        Dim operacionOk As Boolean = False

        Try
            'crear conexion
            If CrearConexion(True, True) = False Then
                Exit Function
            End If

            'insertar linea
            comandoSql = $"INSERT INTO D_FACTURAS_LINEAS ({camposLinea}) VALUES ({valoresLinea})"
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

            ' The positive result is the new line's Id. It is also stored as LineaId in
            ' ANTICIPOS_CLIENTES so that EliminarLinea can find the advance record.
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, True)
            If respComando > 0 Then
                InsertarLinea = respComando
            End If

            'actualizar stock
            If InsertarLinea > 0 Then
                ' Stock moves for any line with an article and a nonzero quantity, with the
                ' direction taken from the sign and no price written back.
                If cLinea.Cantidad <> 0 And cLinea.IdArticulo > 0 Then
                    Dim operacion As String = ""
                    If cLinea.Cantidad > 0 Then
                        operacion = "DECREMENTA"
                    Else
                        operacion = "INCREMENTA"
                    End If
                    If ActualizaStockConConexion(cLinea.IdArticulo, Math.Abs(cLinea.Cantidad), operacion) = False Then
                        InsertarLinea = 0
                    End If
                End If
            End If

            'actualizar documento
            If InsertarLinea > 0 Then
                comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Pendiente=@pPendiente, Concepto=@pConcepto, TotalSinAA=@pTotalSinAA"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pTotal", entidad.Total)
                    .Add("@pPendiente", entidad.Pendiente)
                    .Add("@pConcepto", entidad.Concepto)
                    .Add("@pTotalSinAA", entidad.TotalSinAA)
                    If gUsarIRPF And gPorIRPF > 0 Then
                        comandoSql &= ", Retencion=@pRetencion"
                        .Add("@pRetencion", entidad.Retencion)
                    End If
                End With
                comandoSql &= " WHERE Id=@pId"
                listaParametros.Add("@pId", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    InsertarLinea = 0
                End If
            End If

            'grabar bases imponibles
            If InsertarLinea > 0 Then
                ' Deleting the tax rows may affect none, so only a negative result counts as
                ' failure. After the delete, only bases with a positive Base are inserted again.
                comandoSql = "DELETE * FROM D_IMPUESTOS WHERE IdDocumento=@pIdDocumento"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pIdDocumento", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando < 0 Then
                    InsertarLinea = 0
                End If

            End If

            If InsertarLinea > 0 Then
                For Each item As ClassBaseImponible In entidad.ListaBasesImponibles
                    If item.Base > 0 Then
                        comandoSql = "INSERT INTO D_IMPUESTOS (IdDocumento, Base, Porcentaje, Importe) VALUES (@pIdDocumento, @pBase, @pPorcentaje, @pImporte)"
                        listaParametros = New Dictionary(Of String, Object)
                        With listaParametros
                            .Add("@pIdDocumento", entidad.Id)
                            .Add("@pBase", item.Base)
                            .Add("@pPorcentaje", item.Tipo)
                            .Add("@pImporte", item.Impuesto)
                        End With
                        respComando = EjecutarComandoConTrasaccion(False, False, True)
                        If respComando < 0 Then
                            InsertarLinea = 0
                        End If
                    End If
                Next

            End If

            'actualizar saldos del cliente
            If InsertarLinea > 0 And entidad.IdCliente > 0 Then
                ' An advance-application line raises AnticipoHaber and lowers ImportePendiente by
                ' its absolute Importe plus tax; for example 50 at Impuesto 21 gives 60.5. It then
                ' writes a MOVIMIENTOS row and an ANTICIPOS_CLIENTES row, which EliminarLinea
                ' later finds and deletes.
                If cLinea.IdArticulo = -ClassEnumerados.TipoArticulo.AplicacionAnticipos Then 'aplicacion de anticipo
                    'actualizar saldos del cliente
                    comandoSql = "UPDATE CLIENTES SET AnticipoHaber=AnticipoHaber+@pAnticipoHaber, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    Dim importeAnticipo As Single
                    Dim importe As Single = 0
                    importe = Math.Abs(cLinea.Importe)
                    If cLinea.Impuesto > 0 Then
                        importeAnticipo = importe + (importe * cLinea.Impuesto / 100)
                        importeAnticipo = Math.Round(importeAnticipo, gNumDecimales)
                    Else
                        importeAnticipo = importe
                    End If
                    With listaParametros
                        .Add("@pAnticipoHaber", importeAnticipo)
                        .Add("@pImportePendiente", importeAnticipo)
                        .Add("@pId", entidad.IdCliente)
                    End With
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando < 0 Then
                        InsertarLinea = 0
                    End If

                    Dim idCierre As Integer = 0
                    If InsertarLinea > 0 Then
                        'Insertar registro en movimientos
                        comandoSql = "INSERT INTO MOVIMIENTOS (TipoDoc, IdDocumento, IdCierre, IdTPV, IdUsuario, Fecha, Importe, IdForma, Notas) " &
                        "VALUES (@TipoDoc, @pIdDocumento, @pIdCierre, @pIdTPV, @pIdUsuario, @pFecha, @pImporte, @pIdForma, @pNotas)"
                        listaParametros = New Dictionary(Of String, Object)
                        With listaParametros
                            .Add("@pTipoDoc", "F")
                            .Add("@pIdDocumento", entidad.Id)
                            ' The movement is stored with IdCierre -1 and IdForma -2.
                            ' EliminarDocumento subtracts from closings only movements with
                            ' IdCierre above 0, so this row is never taken off a closing there.
                            .Add("@pIdCierre", -1)
                            .Add("@pIdTPV", puestoIdTPV)
                            .Add("@pIdUsuario", entidad.IdUsuario)
                            .Add("@pFecha", entidad.Fecha)
                            .Add("@pImporte", importeAnticipo)
                            .Add("@pIdForma", -2)
                            .Add("@pNotas", "APLICACIÓN DE ANTICIPO")
                        End With

                        ' The five-argument form returns the new movement's Id, which is kept in
                        ' idCierre and written below as CierreId.
                        respComando = EjecutarComandoConTrasaccion(False, False, True, False, True)

                        If respComando > 0 Then
                            idCierre = respComando
                        Else
                            InsertarLinea = 0
                        End If

                    End If

                    If InsertarLinea > 0 Then
                        'Insertar registro en anticipos
                        comandoSql = "INSERT INTO ANTICIPOS_CLIENTES (Fecha,ClienteId,Debe,Haber,DocumentoId,LineaId,TPVId,CierreId) " &
                        "VALUES (@pFecha,@pClienteId,@pDebe,@pHaber,@pDocumentoId,@pLineaId,@pTPVId,@pCierreId)"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pFecha", entidad.Fecha)
                        listaParametros.Add("@pClienteId", entidad.IdCliente)
                        listaParametros.Add("@pDebe", 0)
                        listaParametros.Add("@pHaber", importeAnticipo)
                        listaParametros.Add("@pDocumentoId", entidad.Id)
                        ' LineaId is the new line's Id, which is the key EliminarLinea uses to
                        ' find this row. Debe is 0 and Haber is the taxed amount.
                        listaParametros.Add("@pLineaId", InsertarLinea)
                        listaParametros.Add("@pTPVId", puestoIdTPV)
                        listaParametros.Add("@pCierreId", idCierre)

                        respComando = EjecutarComandoConTrasaccion(False, False, True)

                        If respComando <= 0 Then
                            InsertarLinea = 0
                        End If
                    End If

                ElseIf cLinea.IdArticulo = -5 Then    'devolucion de anticipo

                    ' A -5 line adds its signed Importe to ImportePendiente only. EliminarLinea
                    ' subtracts the same amount.
                    comandoSql = "UPDATE CLIENTES SET ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    With listaParametros
                        .Add("@pImportePendiente", cLinea.Importe)
                        .Add("@pId", entidad.IdCliente)
                    End With
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando < 0 Then
                        InsertarLinea = 0
                    End If
                Else

                    ' Any other line adds its signed Importe to both ImporteFacturado and
                    ' ImportePendiente, so a negative line lowers both.
                    comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado+@pImporteFacturado, ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    With listaParametros
                        .Add("@pImporteFacturado", cLinea.Importe)
                        .Add("@pImportePendiente", cLinea.Importe)
                        .Add("@pId", entidad.IdCliente)
                    End With
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando < 0 Then
                        InsertarLinea = 0
                    End If

                End If
            End If

            If InsertarLinea > 0 And cLinea.IdBonoDetalle > 0 Then
                comandoSql = "UPDATE BONOS_DETALLE SET NumSesionesRestantes=NumSesionesRestantes-@pSesiones WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    ' Here the absolute quantity is passed as it is, with no CInt conversion.
                    .Add("@pSesiones", Math.Abs(cLinea.Cantidad))
                    .Add("@pId", cLinea.IdBonoDetalle)
                End With
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    InsertarLinea = 0
                End If
            End If

            'tarjeta de regalo
            If InsertarLinea > 0 And cLinea.IdTarjetaRegalo > 0 Then
                comandoSql = "UPDATE TARJETAS_REGALO SET Saldo=Saldo-@pImporte WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pImporte", Math.Abs(cLinea.Importe))
                    .Add("@pId", cLinea.IdTarjetaRegalo)
                End With
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    InsertarLinea = 0
                End If
            End If

            If InsertarLinea > 0 Then
                operacionOk = True
            Else
                operacionOk = False
            End If

        Catch ex As Exception
            SalvarError("ClassFactura->InsertarLinea" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try

        ' If the close fails, the result is forced to 0 even when every step passed. entidadOld is
        ' refreshed only on full success.
        If CerrarConexion(True, operacionOk) = False Then
            InsertarLinea = 0
        ElseIf operacionOk Then
            'guardar valores anteriores
            entidadOld.Total = entidad.Total
            entidadOld.Pendiente = entidad.Pendiente
        Else
            InsertarLinea = 0
        End If

    End Function

    ''' <summary>
    ''' Writes only the fields of cLinea that differ from cLineaOld. In the same connection it then
    ''' corrects stock, header totals, customer balance and tax rows as needed. For an
    ''' advance-payment invoice only PVP and Impuesto are compared, and stock is never touched. The
    ''' method returns True when nothing differed, or when every step and the close succeeded.
    ''' entidad must already hold the recalculated totals and cLinea the new Importe.
    ''' </summary>
    Public Function ActualizarLinea(cLinea As ClassEntidadLinea, cLineaOld As ClassEntidadLinea) As Boolean

        ActualizarLinea = False
        Dim esValido As Boolean = False

        'definir comandoSql
        Dim hayCambios As Boolean = False
        Dim hayCambiosStock As Boolean = False
        Dim hayCambiosConcepto As Boolean = False
        Dim hayCambiosTotal As Boolean = False
        Dim conexionAbierta As Boolean = False

        Try
            comandoSql = ""
            listaParametros = New Dictionary(Of String, Object)

            ' Each change appends " column=@param", after the UPDATE prefix for the first change
            ' and after " ," for later ones. A changed concept and quantity give "UPDATE
            ' D_FACTURAS_LINEAS SET Concepto=@pConcepto , Cantidad=@pCantidad".
            If entidad.EsAnticipo = False Then
                If DetectarCambioEnLinea(NameOf(ClassEntidadLinea.IdArticulo), cLinea, cLineaOld) Then
                    comandoSql = "UPDATE D_FACTURAS_LINEAS SET IdArticulo=@pIdArticulo"
                    ' An article change sets hayCambiosStock, which swaps the whole quantity
                    ' between the two articles below instead of moving a difference.
                    hayCambiosStock = True
                    listaParametros.Add("@pIdArticulo", cLinea.IdArticulo)
                End If
                If DetectarCambioEnLinea(NameOf(ClassEntidadLinea.Codigo), cLinea, cLineaOld) Then
                    If String.IsNullOrEmpty(comandoSql) Then
                        comandoSql = "UPDATE D_FACTURAS_LINEAS SET"
                    Else
                        comandoSql &= " ,"
                    End If
                    comandoSql &= " Codigo=@pCodigo"
                    listaParametros.Add("@pCodigo", cLinea.Codigo)
                End If
                If DetectarCambioEnLinea(NameOf(ClassEntidadLinea.Concepto), cLinea, cLineaOld) Then
                    If String.IsNullOrEmpty(comandoSql) Then
                        comandoSql = "UPDATE D_FACTURAS_LINEAS SET"
                    Else
                        comandoSql &= " ,"
                    End If
                    comandoSql &= " Concepto=@pConcepto"
                    hayCambiosConcepto = True
                    listaParametros.Add("@pConcepto", cLinea.Concepto)
                End If
                If DetectarCambioEnLinea(NameOf(ClassEntidadLinea.Cantidad), cLinea, cLineaOld) Then
                    If String.IsNullOrEmpty(comandoSql) Then
                        comandoSql = "UPDATE D_FACTURAS_LINEAS SET"
                    Else
                        comandoSql &= " ,"
                    End If
                    comandoSql &= " Cantidad=@pCantidad"
                    hayCambiosTotal = True
                    listaParametros.Add("@pCantidad", cLinea.Cantidad)
                End If
                If DetectarCambioEnLinea(NameOf(ClassEntidadLinea.PC), cLinea, cLineaOld) Then
                    If String.IsNullOrEmpty(comandoSql) Then
                        comandoSql = "UPDATE D_FACTURAS_LINEAS SET"
                    Else
                        comandoSql &= " ,"
                    End If
                    comandoSql &= " PC=@pPC"
                    listaParametros.Add("@pPC", cLinea.PC)
                End If
            End If

            ' PVP and Impuesto are compared for every invoice, including advance payments, and
            ' both mark a change to the totals.
            If DetectarCambioEnLinea(NameOf(ClassEntidadLinea.PVP), cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql = "UPDATE D_FACTURAS_LINEAS SET"
                Else
                    comandoSql &= " ,"
                End If
                comandoSql &= " PVP=@pPVP"
                hayCambiosTotal = True
                listaParametros.Add("@pPVP", cLinea.PVP)
            End If

            If entidad.EsAnticipo = False Then
                If DetectarCambioEnLinea(NameOf(ClassEntidadLinea.Descuento), cLinea, cLineaOld) Then
                    If String.IsNullOrEmpty(comandoSql) Then
                        comandoSql = "UPDATE D_FACTURAS_LINEAS SET"
                    Else
                        comandoSql &= " ,"
                    End If
                    comandoSql &= " Descuento=@pDescuento"
                    hayCambiosTotal = True
                    listaParametros.Add("@pDescuento", cLinea.Descuento)
                End If
            End If

            If DetectarCambioEnLinea(NameOf(ClassEntidadLinea.Impuesto), cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql = "UPDATE D_FACTURAS_LINEAS SET"
                Else
                    comandoSql &= " ,"
                End If
                comandoSql &= " Impuesto=@pImpuesto"
                hayCambiosTotal = True
                listaParametros.Add("@pImpuesto", cLinea.Impuesto)
            End If

            If entidad.EsAnticipo = False Then
                If DetectarCambioEnLinea(NameOf(ClassEntidadLinea.Detalles), cLinea, cLineaOld) Then
                    If String.IsNullOrEmpty(comandoSql) Then
                        comandoSql = "UPDATE D_FACTURAS_LINEAS SET"
                    Else
                        comandoSql &= " ,"
                    End If
                    comandoSql &= " Detalles=@pDetalles"
                    listaParametros.Add("@pDetalles", cLinea.Detalles)
                End If
            End If

            ' hayCambiosTotal marks a change to quantity, PVP, discount or tax. Only then are
            ' Importe, header totals, customer and tax rows rewritten. The connection is opened
            ' only once there is something to write.
            If String.IsNullOrEmpty(comandoSql) = False Then

                'agregar importe si hay cambios en tabla LINEAS_FACTURA
                If hayCambiosTotal = True Then
                    comandoSql &= " ,Importe=@pImporte"
                    listaParametros.Add("@pImporte", cLinea.Importe)
                End If

                comandoSql &= " WHERE Id=@pId"
                listaParametros.Add("@pId", cLinea.Id)

                'crear conexion
                If CrearConexion(True, True) = False Then
                    Exit Function
                End If
                ' conexionAbierta tells the Catch block whether it has to close the connection
                ' with a false flag.
                conexionAbierta = True

                'actualizar tabla LINEAS_FACTURA
                respComando = EjecutarComandoConTrasaccion(False, False, True)

                If respComando > 0 Then
                    hayCambios = True
                End If

                'actualizar stock
                If hayCambios = True And entidad.EsAnticipo = False Then
                    Dim operacion As String = ""

                    If hayCambiosStock = True Then

                        'restablecer stock anterior
                        If cLineaOld.Cantidad <> 0 And cLineaOld.IdArticulo > 0 Then
                            If cLineaOld.Cantidad > 0 Then
                                operacion = "INCREMENTA"
                            Else
                                operacion = "DECREMENTA"
                            End If
                            If ActualizaStockConConexion(cLineaOld.IdArticulo, Math.Abs(cLineaOld.Cantidad), operacion) = False Then
                                hayCambios = False
                            End If
                        End If

                        'actualizar stock nuevo
                        If hayCambios = True Then
                            If cLinea.Cantidad <> 0 And cLinea.IdArticulo > 0 Then
                                If cLinea.Cantidad > 0 Then
                                    operacion = "DECREMENTA"
                                Else
                                    operacion = "INCREMENTA"
                                End If
                                If ActualizaStockConConexion(cLinea.IdArticulo, Math.Abs(cLinea.Cantidad), operacion) = False Then
                                    hayCambios = False
                                End If
                            End If
                        End If
                    Else
                        If cLinea.IdArticulo > 0 Then
                            Dim cantidadDiferencia As Single = 0
                            ' With the same article only the quantity difference moves. Old 5 to
                            ' new 8 gives DECREMENTA 3, and old 5 to new 2 gives INCREMENTA 3. No
                            ' difference leaves operacion empty, and no call is made.
                            cantidadDiferencia = cLinea.Cantidad - cLineaOld.Cantidad
                            If cantidadDiferencia > 0 Then
                                operacion = "DECREMENTA"
                            ElseIf cantidadDiferencia < 0 Then
                                operacion = "INCREMENTA"
                            End If
                            If String.IsNullOrEmpty(operacion) = False Then
                                If ActualizaStockConConexion(cLinea.IdArticulo, Math.Abs(cantidadDiferencia), operacion) = False Then
                                    hayCambios = False
                                End If
                            End If
                        End If
                    End If
                End If


                If hayCambios = True Then
                    If hayCambiosTotal = True Then
                        'actualizar tabla documentos
                        listaParametros = New Dictionary(Of String, Object)
                        comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Pendiente=@pPendiente, TotalSinAA=@pTotalSinAA"
                        listaParametros.Add("@pTotal", entidad.Total)
                        listaParametros.Add("@pPendiente", entidad.Pendiente)
                        listaParametros.Add("@pTotalSinAA", entidad.TotalSinAA)

                        ' Concepto goes into the header only when the line's concept changed along
                        ' with a total-affecting field.
                        If hayCambiosConcepto Then
                            comandoSql &= ", Concepto=@pConcepto"
                            listaParametros.Add("@pConcepto", entidad.Concepto)
                        End If
                        If gUsarIRPF And gPorIRPF > 0 Then
                            comandoSql &= ", Retencion=@pRetencion"
                            listaParametros.Add("@pRetencion", entidad.Retencion)
                        End If
                        comandoSql &= " WHERE Id=@pId"
                        listaParametros.Add("@pId", entidad.Id)
                        respComando = EjecutarComandoConTrasaccion(False, False, True)

                        If respComando <= 0 Then
                            hayCambios = False
                        End If

                        'actualizar cliente
                        If hayCambios = True Then
                            If entidad.IdCliente > 0 Then
                                Dim importeFacturado As Single
                                ' Customer balances move by entidadOld.Total minus entidad.Total,
                                ' as in ActualizarTotal. A difference that rounds to 0 writes
                                ' nothing.
                                importeFacturado = entidadOld.Total - entidad.Total
                                If Math.Round(importeFacturado, gNumDecimales) <> 0 Then
                                    comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                                    listaParametros = New Dictionary(Of String, Object)
                                    With listaParametros
                                        .Add("@pImporteFacturado", importeFacturado)
                                        .Add("@pImportePendiente", importeFacturado)
                                        .Add("@pId", entidad.IdCliente)
                                    End With
                                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                                    If respComando <= 0 Then
                                        hayCambios = False
                                    End If
                                End If
                            End If
                        End If

                        'actualizar bases imponibles
                        If hayCambios = True Then
                            comandoSql = "DELETE * FROM D_IMPUESTOS WHERE IdDocumento=@pIdDocumento"
                            listaParametros = New Dictionary(Of String, Object)
                            listaParametros.Add("@pIdDocumento", entidad.Id)
                            respComando = EjecutarComandoConTrasaccion(False, False, True)
                            ' A delete that affects no tax rows is accepted; only a negative
                            ' result fails. Bases with Base 0 or below are not inserted again.
                            If respComando < 0 Then
                                hayCambios = False
                            End If
                        End If

                        If hayCambios = True Then
                            For Each item As ClassBaseImponible In entidad.ListaBasesImponibles
                                If item.Base > 0 Then
                                    comandoSql = "INSERT INTO D_IMPUESTOS (IdDocumento, Base, Porcentaje, Importe) VALUES (@pIdDocumento, @pBase, @pPorcentaje, @pImporte)"
                                    listaParametros = New Dictionary(Of String, Object)
                                    With listaParametros
                                        .Add("@pIdDocumento", entidad.Id)
                                        .Add("@pBase", item.Base)
                                        .Add("@pPorcentaje", item.Tipo)
                                        .Add("@pImporte", item.Impuesto)
                                    End With
                                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                                    If respComando > 0 Then
                                        esValido = True
                                    Else
                                        hayCambios = False
                                        esValido = False
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    Else
                        esValido = True
                    End If
                End If

                ' The outcome is hayCambios, whatever esValido was set to above. conexionAbierta
                ' is cleared before the close, so a failure inside CerrarConexion is not followed
                ' by a second close in the Catch.
                esValido = hayCambios
                conexionAbierta = False
                If CerrarConexion(True, esValido) = False Then
                    hayCambios = False
                ElseIf esValido Then
                    'guardar valores anteriores
                    entidadOld.Total = entidad.Total
                    entidadOld.Pendiente = entidad.Pendiente
                End If

            Else
                If hayCambiosConcepto Then
                    'ACTUALIZAR CONCEPTO
                    comandoSql = "UPDATE D_FACTURAS SET Concepto=@pConcepto WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pConcepto", entidad.Concepto)
                    listaParametros.Add("@pId", entidad.Id)
                    respComando = EjecutarComando()
                    If respComando > 0 Then
                        hayCambios = True
                    End If
                Else
                    ' No compared field differed, so nothing is written and the call counts as a
                    ' success.
                    hayCambios = True
                End If
            End If

        Catch ex As Exception
            SalvarError("ClassFactura->ActualizarLinea" & vbCrLf & comandoSql & vbCrLf & ex.Message)
            If conexionAbierta Then CerrarConexion(True, False)
        End Try

        Return hayCambios
    End Function

    ''' <summary>
    ''' Compares one field of the two lines, chosen by the member name passed in; any other name
    ''' returns False. VB's string &lt;&gt; treats Nothing and "" as equal, so Codigo, Concepto or
    ''' Detalles going from Nothing to empty is not a change. Numeric fields are compared exactly.
    ''' </summary>
    Private Function DetectarCambioEnLinea(aComprobar As String, cLinea As ClassEntidadLinea, cLineaOld As ClassEntidadLinea) As Boolean

        Select Case aComprobar

            Case NameOf(ClassEntidadLinea.IdArticulo)
                If cLinea.IdArticulo <> cLineaOld.IdArticulo Then
                    Return True
                End If

            Case NameOf(ClassEntidadLinea.Codigo)
                If cLinea.Codigo <> cLineaOld.Codigo Then
                    Return True
                End If

            Case NameOf(ClassEntidadLinea.Concepto)
                If cLinea.Concepto <> cLineaOld.Concepto Then
                    Return True
                End If

            Case NameOf(ClassEntidadLinea.Cantidad)
                If cLinea.Cantidad <> cLineaOld.Cantidad Then
                    Return True
                End If

            Case NameOf(ClassEntidadLinea.PC)
                If cLinea.PC <> cLineaOld.PC Then
                    Return True
                End If

            Case NameOf(ClassEntidadLinea.PVP)
                If cLinea.PVP <> cLineaOld.PVP Then
                    Return True
                End If

            Case NameOf(ClassEntidadLinea.Descuento)
                If cLinea.Descuento <> cLineaOld.Descuento Then
                    Return True
                End If

            Case NameOf(ClassEntidadLinea.Impuesto)
                If cLinea.Impuesto <> cLineaOld.Impuesto Then
                    Return True
                End If

            Case NameOf(ClassEntidadLinea.Detalles)
                If cLinea.Detalles <> cLineaOld.Detalles Then
                    Return True
                End If

        End Select

        Return False

    End Function

    ''' <summary>
    ''' "ASIGNAR" takes the next FACTURA counter value and stores it on the saved header. Any other
    ''' operacion clears the stored number. When an invoice dated today is cleared, its number is
    ''' also added to the counter's NumerosLibres through DevolverNumeroFactura; older invoices just
    ''' lose it. In-memory NumFactura gets its old value back whenever the change is not accepted.
    ''' </summary>
    Public Function ActualizarNumeroFactura(operacion As String) As Boolean
        ActualizarNumeroFactura = False

        If operacion = "ASIGNAR" Then

            'crear conexion
            If CrearConexion(True, True) = False Then
                Exit Function
            End If

            'asignar numeros de documento
            Dim num As Integer = 0
            num = ObtenerNumeroDocumento(True, "FACTURA")
            If num > 0 Then
                entidad.NumFactura = FormatearNumeroDocumento("FACTURA", num)
            Else
                CerrarConexion(True, False)
                Exit Function
            End If

            comandoSql = "UPDATE D_FACTURAS SET NumFactura=@pNumFactura WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pNumFactura", entidad.NumFactura)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando > 0 Then
                ActualizarNumeroFactura = True
            End If
            ' The new number counts only when the close also succeeds; otherwise
            ' entidad.NumFactura is emptied again.
            If ActualizarNumeroFactura Then
                If CerrarConexion(True, True) = False Then
                    entidad.NumFactura = ""
                    ActualizarNumeroFactura = False
                End If
            Else
                entidad.NumFactura = ""
                CerrarConexion(True, False)
            End If
        Else

            ' The old number is kept so it can be put back in memory if any later step or the
            ' close fails.
            Dim numFacOld As String = entidad.NumFactura

            'crear conexion
            If CrearConexion(True, True) = False Then
                Exit Function
            End If

            comandoSql = "UPDATE D_FACTURAS SET NumFactura=@pNumFactura WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pNumFactura", String.Empty)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando > 0 Then
                ' Both dates go through ToShortDateString and back, which drops the time of day,
                ' so an invoice saved earlier today still matches.
                Dim fechaFac As Date = CDate(entidad.Fecha.ToShortDateString)
                Dim fecha As Date = CDate(Now.ToShortDateString)
                If fechaFac = fecha Then
                    ' DevolverNumeroFactura reads entidad.NumFactura, so the in-memory value must
                    ' still hold the old number at this point; it is emptied only afterwards.
                    If DevolverNumeroFactura() = True Then
                        ActualizarNumeroFactura = True
                        entidad.NumFactura = ""
                    Else
                        ActualizarNumeroFactura = False
                    End If
                Else
                    ActualizarNumeroFactura = True
                    entidad.NumFactura = ""
                End If
            End If

            If ActualizarNumeroFactura Then

                If CerrarConexion(True, True) = False Then
                    entidad.NumFactura = numFacOld
                    ActualizarNumeroFactura = False
                End If
            Else
                entidad.NumFactura = numFacOld
                CerrarConexion(True, False)
            End If

        End If

    End Function

    ''' <summary>
    ''' Adds the number of entidad.NumFactura to the FACTURA counter's semicolon-separated
    ''' NumerosLibres, kept in ascending order. With "12/..." and a stored "3;15" the new value is
    ''' "3;12;15", and an empty or null list becomes just "12". A number already in the list is
    ''' added again. Both the read and the write use the connection-bound calls, so the caller must
    ''' have a connection open.
    ''' </summary>
    Private Function DevolverNumeroFactura() As Boolean
        DevolverNumeroFactura = False

        comandoSql = "SELECT NumerosLibres FROM CONTADORES WHERE Documento=@pDocumento"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pDocumento", "FACTURA")

        respObtenerRegistro = ObtenerRegistroConConexion(True)

        If respObtenerRegistro.Key Then
            Exit Function
        End If

        drRegistro = respObtenerRegistro.Value

        If drRegistro Is Nothing Then
            Exit Function
        End If

        ' The number is the integer before the first "/" of NumFactura.
        Dim numFacturaAnyo As Integer = CInt(entidad.NumFactura.Split("/")(0))
        Dim numLibresString As String = numFacturaAnyo.ToString
        If IsDBNull(drRegistro.Item("NumerosLibres")) = False AndAlso String.IsNullOrEmpty(CStr(drRegistro.Item("NumerosLibres"))) = False Then
            Dim listaLibres() As String = CStr(drRegistro.Item("NumerosLibres")).Split(";"c)
            Dim lista As New List(Of Integer)
            For i As Integer = 0 To listaLibres.Length - 1
                lista.Add(CInt(listaLibres(i)))
            Next
            lista.Add(numFacturaAnyo)
            ' The list is parsed to integers before sorting, so the order is numeric: 9 comes
            ' before 10.
            lista.Sort()
            numLibresString = ""
            For Each item As Integer In lista
                If String.IsNullOrEmpty(numLibresString) Then
                    numLibresString = item.ToString
                Else
                    numLibresString &= String.Format(";{0}", item.ToString)
                End If
            Next
        End If

        comandoSql = "UPDATE CONTADORES SET NumerosLibres=@pNumerosLibres WHERE Documento=@pDocumento"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNumerosLibres", numLibresString)
        listaParametros.Add("@pDocumento", "FACTURA")

        respComando = EjecutarComandoConTrasaccion(False, False, True)
        If respComando > 0 Then
            DevolverNumeroFactura = True
        End If
    End Function

    ''' <summary>
    ''' Sets a typed invoice number on the saved header and returns a status text. "EXISTE" means an
    ''' invoice already has that number, "ERROR" means a read or write failed, "SUPERA" means the
    ''' number is not below the counter, and "OK" means it was saved. Only numbers for the current
    ''' year are checked against the counter, which is read and never changed. Runs through
    ''' EjecutarEscalar and EjecutarComando without CrearConexion.
    ''' </summary>
    Public Function AsignarNumeroFacturaManualmente(numero As String) As String

        comandoSql = "SELECT Id FROM D_FACTURAS WHERE NumFactura=@pNumFactura"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNumFactura", numero)
        respEscalar = EjecutarEscalar()
        ' A null scalar means no invoice has that number; a result that is not numeric returns
        ' "ERROR".
        If respEscalar IsNot Nothing Then
            If IsNumeric(respEscalar) Then
                If CInt(respEscalar) > 0 Then
                    Return "EXISTE"
                End If
            Else
                Return "ERROR"
            End If
        End If

        'Llevar contador al numero manual
        Dim aa As String = Right(numero, 2)
        If Right(Now.Year.ToString, 2) = aa Then
            comandoSql = "SELECT Numero FROM CONTADORES WHERE Documento=@pDocumento"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pDocumento", "FACTURA")
            respEscalar = EjecutarEscalar()
            If respEscalar IsNot Nothing Then
                If IsNumeric(respEscalar) Then
                    Dim numActual As Integer = CInt(respEscalar)
                    Dim numNuevo As Integer = CInt(numero.Split("/")(0))
                    If numNuevo < numActual Then
                        'no hacer nada
                    Else
                        Return "SUPERA"
                    End If
                Else
                    Return "ERROR"
                End If
            Else
                Return "ERROR"
            End If
        End If

        ' The update goes by entidad.Id, so the header must already be saved.
        comandoSql = "UPDATE D_FACTURAS SET NumFactura=@pNumFactura WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNumFactura", numero)
        listaParametros.Add("@pId", entidad.Id)
        respComando = EjecutarComando()
        If respComando > 0 Then
            Return "OK"
        Else
            Return "ERROR"
        End If
    End Function

    ''' <summary>
    ''' Writes only the header date; True when a row changed.
    ''' </summary>
    Public Function ActualizarFecha() As Boolean

        comandoSql = "UPDATE D_FACTURAS SET Fecha=@pFecha WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pFecha", entidad.Fecha)
        listaParametros.Add("@pId", entidad.Id)

        respComando = EjecutarComando()
        If respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes both note fields together from entidad; True when a row changed.
    ''' </summary>
    Public Function ActualizarNotas() As Boolean
        comandoSql = "UPDATE D_FACTURAS SET NotasPrivadas=@pNotasPrivadas, NotasPublicas=@pNotasPublicas WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNotasPrivadas", entidad.NotasPrivadas)
        listaParametros.Add("@pNotasPublicas", entidad.NotasPublicas)
        listaParametros.Add("@pId", entidad.Id)

        respComando = EjecutarComando()
        If respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads the header for entidad.Id, then its lines and its customer, into entidad, entidadOld
    ''' and entidadTitular. Only the columns listed are copied, and other entity fields keep
    ''' whatever they held. A failed customer load or any exception resets entidad and entidadOld to
    ''' new empty entities and returns False.
    ''' </summary>
    Public Function ObtenerDocumento() As Boolean
        ObtenerDocumento = False

        Try
            comandoSql = "SELECT * FROM D_FACTURAS WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pId", entidad.Id)

            respObtenerRegistro = ObtenerRegistro()

            If respObtenerRegistro.Key Then
                Return False
            End If

            drRegistro = respObtenerRegistro.Value

            If drRegistro Is Nothing Then
                Return False
            End If

            ' Lines are loaded before the header columns are copied. A failure here returns False
            ' with the header fields of entidad left as they were.
            If ObtenerLineas() = False Then
                Return False
            End If

            With entidad
                .Anyo = CStr(drRegistro.Item("Anyo"))
                .NumDocumento = CStr(drRegistro.Item("NumDocumento"))
                .NumFactura = CStr(drRegistro.Item("NumFactura"))
                .Fecha = CDate(drRegistro.Item("Fecha"))
                .IdCliente = CInt(drRegistro.Item("IdCliente"))
                .Cliente = CStr(drRegistro.Item("Cliente"))
                .NotasPrivadas = CStr(drRegistro.Item("NotasPrivadas"))
                .NotasPublicas = CStr(drRegistro.Item("NotasPublicas"))
                .IdUsuario = CInt(drRegistro.Item("IdUsuario"))
                .IdOperario = CInt(drRegistro.Item("IdOperario"))
                .Concepto = CStr(drRegistro.Item("Concepto"))
                .Total = CSng(drRegistro.Item("Total"))
                .Pendiente = CSng(drRegistro.Item("Pendiente"))
                .PorDescuento = CSng(drRegistro.Item("PorDescuento"))
                .PorRetencion = CSng(drRegistro.Item("PorRetencion"))
                .Retencion = CSng(drRegistro.Item("Retencion"))
                .EsAnticipo = CBool(drRegistro.Item("EsAnticipo"))
                .IdBono = CInt(drRegistro.Item("IdBono"))
                .IdTarjeta = CInt(drRegistro.Item("IdTarjeta"))

            End With

            'guardar valores antes de cambios
            With entidadOld
                .Total = CSng(drRegistro.Item("Total"))
                .Pendiente = CSng(drRegistro.Item("Pendiente"))
            End With

            entidadTitular = New ClassEntidadCliente
            ' A customer Id of 0 gives a blank titular named CONTADO without any lookup. Otherwise
            ' ClassClientes loads the customer by Id, and its entity becomes entidadTitular.
            If entidad.IdCliente > 0 Then
                Dim clsC As New ClassClientes
                clsC.entidad.Id = entidad.IdCliente
                If clsC.ObtenerCliente() = False Then
                    entidad = New ClassEntidadFactura
                    entidadOld = New ClassEntidadFactura
                    Return False
                End If
                entidadTitular = clsC.entidad
            Else
                entidadTitular.NombreRazon = "CONTADO"
            End If

        Catch ex As Exception
            entidad = New ClassEntidadFactura
            entidadOld = New ClassEntidadFactura
            SalvarError("ClassFactura->ObtenerDocumento" & vbCrLf & ex.Message)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Changes only the customer fields on the header. Customer balances are not touched here;
    ''' ActualizarTotal moves them when called with its cliente flag.
    ''' </summary>
    Public Function ActualizarTitular() As Boolean
        ActualizarTitular = False

        Try
            comandoSql = "UPDATE D_FACTURAS SET IdCliente=@pIdCliente, Cliente=@pCliente WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdCliente", entidad.IdCliente)
            listaParametros.Add("@pCliente", entidad.Cliente)
            listaParametros.Add("@pId", entidad.Id)

            respComando = EjecutarComando()
            If respComando > 0 Then
                ActualizarTitular = True
            End If
        Catch ex As Exception
            SalvarError("ClassFactura->ActualizarTitular" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a saved invoice and reverses its effects in one connection. It removes header,
    ''' advance records and lines, restores stock and bono sessions, and unlinks albaranes. It also
    ''' corrects customer balances, subtracts paid movements from their CIERRES rows, and deletes
    ''' movements, taxes, bono and gift card. The number is given back when the invoice is dated
    ''' today. Steps run only while esValido stays True, and the close receives the final flag.
    ''' </summary>
    Public Function EliminarDocumento() As Boolean

        EliminarDocumento = False

        Dim esValido As Boolean = False

        'obtener documento para recuperar los valores de las lineas
        Dim totalAnticipo As Single = 0
        Dim totalArticulo As Single = 0

        ' Reloading makes the lines, totals, EsAnticipo, IdBono, IdTarjeta and NumFactura used
        ' below come from the database rather than from unsaved edits.
        If ObtenerDocumento() = False Then
            Exit Function
        End If

        'comprobar pagos introducidos en cierres
        comandoSql = "SELECT IdCierre,Forma,Importe FROM V_MOVIMIENTOS WHERE (IdDocumento=@pIdDocumento) AND (IdCierre>@pIdCierre)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdDocumento", entidad.Id)
        listaParametros.Add("@pIdCierre", 0)
        tResp = New DataTable
        Using tResp
            tResp = EjecutarConsulta("LOCAL", "MOVIMIENTOS_CON_CIERRE")
            If tResp Is Nothing Then
                Exit Function
            End If
        End Using

        'crear conexion
        If CrearConexion(True, True) = False Then
            Exit Function
        End If

        'eliminar registro en la tabla de documentos
        comandoSql = "DELETE * FROM D_FACTURAS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", entidad.Id)
        respComando = EjecutarComandoConTrasaccion(False, False, True)

        If respComando > 0 Then
            esValido = True
        End If

        If esValido Then
            ' For an advance-payment invoice, its own ANTICIPOS_CLIENTES row is the one with
            ' LineaId 0. Rows tied to individual lines are removed later, and only when
            ' advance-application lines were found.
            If entidad.EsAnticipo Then
                comandoSql = "DELETE * FROM ANTICIPOS_CLIENTES WHERE (DocumentoId=@pDocumentoId) AND (LineaId=@pLineaId)"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pDocumentoId", entidad.Id)
                listaParametros.Add("@pLineaId", 0)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    esValido = False
                End If
            End If
        End If

        'eliminar las lineas
        If esValido Then
            ' Albaran lines only unlink their albaran, through the principal line. Every other
            ' line is handled by its IdArticulo.
            For Each item As DataRow In entidad.LineasDocumento.Rows
                If CInt(item.Item("IdAlbaran")) > 0 Then
                    If CBool(item.Item("LineaAlbaranPrincipal")) Then
                        comandoSql = "UPDATE D_ALBARANES SET IdFactura=@pIdFactura WHERE Id=@pId"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pIdFactura", 0)
                        listaParametros.Add("@pId", CInt(item.Item("IdAlbaran")))
                        respComando = EjecutarComandoConTrasaccion(False, False, True)
                        If respComando <= 0 Then
                            esValido = False
                            Exit For
                        End If
                    End If
                Else
                    'sumar total
                    Dim idArticulo As Integer = CInt(item.Item("IdArticulo"))
                    Dim cantidad As Single = CSng(item.Item("Cantidad"))
                    Dim imp As Single = CSng(item.Item("Impuesto"))
                    Dim importe As Single = CSng(item.Item("Importe"))
                    Select Case idArticulo

                        ' Article lines give back stock and add their taxed amount to
                        ' totalArticulo. Importe 100 with Impuesto 21 adds 121, rounded to
                        ' gNumDecimales.
                        Case Is > 0
                            If cantidad <> 0 Then
                                'actualizar stock
                                Dim operacion As String = ""
                                If cantidad > 0 Then
                                    operacion = "INCREMENTA"
                                Else
                                    operacion = "DECREMENTA"
                                End If
                                If ActualizaStockConConexion(idArticulo, Math.Abs(cantidad), operacion) = False Then
                                    esValido = False
                                    Exit For
                                End If
                            End If
                            If imp > 0 Then
                                totalArticulo = totalArticulo + CSng(Math.Round(importe + (importe * imp / 100), gNumDecimales))
                            Else
                                totalArticulo = totalArticulo + importe
                            End If

                        ' Advance-application lines add their absolute taxed amount to
                        ' totalAnticipo instead of totalArticulo.
                        Case -ClassEnumerados.TipoArticulo.AplicacionAnticipos 'anticipo
                            importe = Math.Abs(importe)
                            If imp > 0 Then
                                totalAnticipo = totalAnticipo + CSng(Math.Round(importe + (importe * imp / 100), gNumDecimales))
                            Else
                                totalAnticipo = totalAnticipo + importe
                            End If

                        ' Lines with IdArticulo 0 move no stock and count toward totalArticulo
                        ' only when their Importe is nonzero.
                        Case 0 'con codigo 0
                            If importe <> 0 Then
                                If imp > 0 Then
                                    totalArticulo = totalArticulo + CSng(Math.Round(importe + (importe * imp / 100), gNumDecimales))
                                Else
                                    totalArticulo = totalArticulo + importe
                                End If
                            End If

                        ' -3 lines give sessions back to their bono detail; any other IdArticulo
                        ' is ignored. A failure here sets esValido to False, but the loop goes on
                        ' to the next line.
                        Case -3
                            'restablecer sesiones
                            Dim idBonoDetalle As Integer = CInt(item.Item("IdBonoDetalle"))
                            comandoSql = "UPDATE BONOS_DETALLE SET NumSesionesRestantes=NumSesionesRestantes+@pSesiones WHERE Id=@pId"
                            listaParametros = New Dictionary(Of String, Object)
                            listaParametros.Add("@pSesiones", Math.Abs(cantidad))
                            listaParametros.Add("@pId", idBonoDetalle)
                            respComando = EjecutarComandoConTrasaccion(False, False, True)
                            If respComando <= 0 Then
                                esValido = False
                            End If
                    End Select
                End If
            Next
        End If

        'actualizar anticipo de cliente
        If esValido = True Then
            ' Line-linked advance rows (LineaId above 0) are deleted only when at least one
            ' advance-application line was counted.
            If totalAnticipo <> 0 Then
                comandoSql = "DELETE * FROM ANTICIPOS_CLIENTES WHERE (DocumentoId=@pDocumentoId) AND (LineaId>@pLineaId)"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pDocumentoId", entidad.Id)
                listaParametros.Add("@pLineaId", 0)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    esValido = False
                End If
            End If
        End If

        'borrar las lineas
        If esValido Then
            ' All lines go in a single delete. It is skipped when the invoice had no lines, so a
            ' zero count is never read as failure.
            If entidad.LineasDocumento.Rows.Count > 0 Then
                comandoSql = "DELETE * FROM D_FACTURAS_LINEAS WHERE IdDocumento=@pIdDocumento"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pIdDocumento", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True)

                If respComando <= 0 Then
                    esValido = False
                End If
            End If
        End If

        'Actualizar ficha de cliente
        If esValido = True Then
            ' For an advance-payment invoice, AnticipoDebe and ImporteCobrado both drop by its
            ' Total.
            If entidad.EsAnticipo Then
                comandoSql = "UPDATE CLIENTES SET AnticipoDebe=AnticipoDebe-@pAnticipoDebe"
                comandoSql &= ",ImporteCobrado=ImporteCobrado-@pImporteCobrado"
                comandoSql &= " WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pAnticipoDebe", entidad.Total)
                listaParametros.Add("@pImporteCobrado", entidad.Total)
                listaParametros.Add("@pId", entidad.IdCliente)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    esValido = False
                End If
            Else
                ' With advance applications, ImporteFacturado drops by totalArticulo and
                ' AnticipoHaber by totalAnticipo. ImporteCobrado drops by Total minus Pendiente
                ' when that is nonzero, and ImportePendiente by Pendiente when it is positive.
                ' Total 121 with Pendiente 21 takes 100 off ImporteCobrado and 21 off
                ' ImportePendiente.
                If totalAnticipo <> 0 Then
                    listaParametros = New Dictionary(Of String, Object)
                    comandoSql = "UPDATE CLIENTES SET "
                    comandoSql &= "ImporteFacturado=ImporteFacturado-@pImporteFacturado"
                    listaParametros.Add("@pImporteFacturado", totalArticulo)
                    Dim importeCobrado As Single = Math.Round(entidad.Total - entidad.Pendiente, gNumDecimales)
                    If importeCobrado <> 0 Then
                        comandoSql &= ",ImporteCobrado=ImporteCobrado-@pImporteCobrado"
                        listaParametros.Add("@pImporteCobrado", importeCobrado)
                    End If
                    If entidad.Pendiente > 0 Then
                        'ajustar importes pendientes
                        comandoSql &= ",ImportePendiente=ImportePendiente-@pImportePendiente"
                        listaParametros.Add("@pImportePendiente", entidad.Pendiente)
                    End If
                    comandoSql &= ",AnticipoHaber=AnticipoHaber-@pAnticipoHaber"
                    listaParametros.Add("@pAnticipoHaber", totalAnticipo)
                    comandoSql &= " WHERE Id=@pId"
                    listaParametros.Add("@pId", entidad.IdCliente)
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando <= 0 Then
                        esValido = False
                    End If
                Else
                    ' Without advance lines and with a customer, ImporteFacturado drops by the
                    ' full Total, with the same collected and pending adjustments. An invoice
                    ' without a customer changes no customer row.
                    If entidad.IdCliente > 0 Then
                        'ajustar importes del cliente
                        listaParametros = New Dictionary(Of String, Object)
                        comandoSql = "UPDATE CLIENTES SET "
                        comandoSql &= "ImporteFacturado=ImporteFacturado-@pImporteFacturado"
                        listaParametros.Add("@pImporteFacturado", entidad.Total)
                        Dim importeCobrado As Single = Math.Round(entidad.Total - entidad.Pendiente, gNumDecimales)
                        If importeCobrado <> 0 Then
                            comandoSql &= ",ImporteCobrado=ImporteCobrado-@pImporteCobrado"
                            listaParametros.Add("@pImporteCobrado", importeCobrado)
                        End If
                        If entidad.Pendiente > 0 Then
                            'ajustar importes pendientes
                            comandoSql &= ",ImportePendiente=ImportePendiente-@pImportePendiente"
                            listaParametros.Add("@pImportePendiente", entidad.Pendiente)
                        End If
                        comandoSql &= " WHERE Id=@pId"
                        listaParametros.Add("@pId", entidad.IdCliente)
                        respComando = EjecutarComandoConTrasaccion(False, False, True)
                        If respComando <= 0 Then
                            esValido = False
                        End If
                    End If
                End If
            End If
        End If

        'actualizar tabla de cierres de caja
        If esValido Then
            Dim forma As String = ""
            Dim importe As Single = 0
            Dim idCierre As Integer = 0
            ' Each movement in a closing is subtracted from its CIERRES row, rounded to
            ' gNumDecimales. Cash ("EFECTIVO") comes off TotalIngresos, TotalCaja and EFECTIVO.
            ' Any other Forma comes off TotalIngresos and off the column named after the form,
            ' which is put into the SQL inside brackets with "]" removed.
            For Each item As DataRow In dsBD.Tables("MOVIMIENTOS_CON_CIERRE").Rows
                forma = CStr(item.Item("Forma"))
                importe = Math.Round(CSng(item.Item("Importe")), gNumDecimales)
                idCierre = CInt(item.Item("IdCierre"))
                listaParametros = New Dictionary(Of String, Object)
                If forma = "EFECTIVO" Then
                    comandoSql = "UPDATE CIERRES SET TotalIngresos=TotalIngresos-@pImporte1"
                    comandoSql &= ",TotalCaja=TotalCaja-@pImporte2"
                    comandoSql &= ",EFECTIVO=EFECTIVO-@pImporte3"
                    comandoSql &= " WHERE Id=@pId"
                    listaParametros.Add("@pImporte1", importe)
                    listaParametros.Add("@pImporte2", importe)
                    listaParametros.Add("@pImporte3", importe)
                Else
                    comandoSql = "UPDATE CIERRES SET TotalIngresos=TotalIngresos-@pImporte1"
                    comandoSql &= String.Format(",[{0}]=[{0}]-@pImporte2", forma.Replace("]", ""))
                    comandoSql &= " WHERE Id=@pId"
                    listaParametros.Add("@pImporte1", importe)
                    listaParametros.Add("@pImporte2", importe)
                End If
                listaParametros.Add("@pId", idCierre)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    esValido = False
                    Exit For
                End If
            Next

            'borrar registros de la tabla MOVIMIENTOS
            comandoSql = "DELETE * FROM MOVIMIENTOS WHERE IdDocumento=@pIdDocumento"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdDocumento", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando <= -1 Then
                esValido = False
            End If
        End If

        'borrar bases imponibles
        If esValido Then
            comandoSql = "DELETE * FROM D_IMPUESTOS WHERE IdDocumento=@pIdDocumento"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdDocumento", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando <= -1 Then
                esValido = False
            End If
        End If

        'actualizar bono
        If esValido = True Then
            ' A header with IdBono set deletes its BONOS row and then all its BONOS_DETALLE rows,
            ' and a header with IdTarjeta set deletes that gift card. Both deletes must affect
            ' rows.
            If entidad.IdBono > 0 Then
                comandoSql = "DELETE * FROM BONOS WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pId", entidad.IdBono)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando > 0 Then
                    comandoSql = "DELETE * FROM BONOS_DETALLE WHERE IdBono=@pIdBono"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pIdBono", entidad.IdBono)
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando <= 0 Then
                        esValido = False
                    End If
                Else
                    esValido = False
                End If
            End If
            If entidad.IdTarjeta > 0 Then
                comandoSql = "DELETE * FROM TARJETAS_REGALO WHERE Id=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pId", entidad.IdTarjeta)
                respComando = EjecutarComandoConTrasaccion(False, False, True)
                If respComando <= 0 Then
                    esValido = False
                End If
            End If
        End If


        'devolver numero si es de hoy
        If esValido Then
            ' The number is given back only when there is one and the invoice is dated today. Here
            ' entidad.Fecha is compared directly with today's date at midnight.
            If String.IsNullOrEmpty(entidad.NumFactura) = False Then
                If entidad.Fecha = CDate(Now.ToShortDateString) Then
                    If DevolverNumeroFactura() = False Then
                        esValido = False
                    End If
                End If
            End If
        End If

        If CerrarConexion(True, esValido) = False Then
            EliminarDocumento = False
        Else
            If esValido = True Then
                EliminarDocumento = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Removes all lines of one albaran from invoice idDocumento and rewrites the header totals
    ''' from entidad. It charges the customer the Total difference and sets the albaran's IdFactura
    ''' back to 0. Stock is not touched, as GrabarNuevoDocumento and EliminarLinea move none for
    ''' albaran lines. idDocumento filters the delete, while entidad.Id keys the header update. The
    ''' caller must already have recalculated entidad without those lines.
    ''' </summary>
    Public Function EliminarVariasLineas(idDocumento As Integer, idAlbaran As Integer) As Boolean
        EliminarVariasLineas = False

        Dim esValido As Boolean = False

        'crear conexion
        If CrearConexion(True, True) = False Then
            Exit Function
        End If

        comandoSql = "DELETE * FROM D_FACTURAS_LINEAS WHERE (IdDocumento=@pIdDocumento) AND (IdAlbaran=@pIdAlbaran)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdDocumento", idDocumento)
        listaParametros.Add("@pIdAlbaran", idAlbaran)
        respComando = EjecutarComandoConTrasaccion(False, False, True)

        ' At least one line must be deleted, so an albaran with no lines on this invoice fails
        ' before any total is written.
        If respComando > 0 Then
            esValido = True
        End If

        'actualizar documento
        If esValido = True Then
            comandoSql = "UPDATE D_FACTURAS SET Total=@pTotal, Concepto=@pConcepto, Pendiente=@pPendiente, TotalSinAA=@pTotalSinAA"
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pTotal", entidad.Total)
                .Add("@pConcepto", entidad.Concepto)
                .Add("@pPendiente", entidad.Pendiente)
                .Add("@pTotalSinAA", entidad.TotalSinAA)
                If gUsarIRPF And gPorIRPF > 0 Then
                    comandoSql &= ", Retencion=@pRetencion"
                    .Add("@pRetencion", entidad.Retencion)
                End If
            End With
            comandoSql &= " WHERE Id=@pId"
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando <= 0 Then
                esValido = False
            End If
        End If

        'actualizar cliente
        If esValido = True Then
            If entidad.IdCliente > 0 Then
                Dim importeFacturado As Single
                ' With entidadOld.Total 300 and a new Total 200, 100 comes off both
                ' ImporteFacturado and ImportePendiente; a difference that rounds to 0 writes
                ' nothing.
                importeFacturado = entidadOld.Total - entidad.Total
                If Math.Round(importeFacturado, gNumDecimales) <> 0 Then
                    comandoSql = "UPDATE CLIENTES SET ImporteFacturado=ImporteFacturado-@pImporteFacturado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pImporteFacturado", importeFacturado)
                    listaParametros.Add("@pImportePendiente", importeFacturado)
                    listaParametros.Add("@pId", entidad.IdCliente)
                    respComando = EjecutarComandoConTrasaccion(False, False, True)
                    If respComando <= 0 Then
                        esValido = False
                    End If
                End If
            End If
        End If

        'quitar numero de factura en el albaran
        If esValido = True Then
            comandoSql = "UPDATE D_ALBARANES SET IdFactura=@pIdFactura WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdFactura", 0)
            listaParametros.Add("@pId", idAlbaran)
            respComando = EjecutarComandoConTrasaccion(False, False, True)
            If respComando <= 0 Then
                esValido = False
            End If
        End If

        If CerrarConexion(True, esValido) Then
            If esValido = True Then
                EliminarVariasLineas = True
                'guardar valores antes de cambios
                entidadOld.Total = entidad.Total
                entidadOld.Pendiente = entidad.Pendiente
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads IdBono and IdTarjeta from the saved header. It returns that pair when the row exists,
    ''' (-1, -1) on a read error and (0, 0) when no row is found.
    ''' </summary>
    Public Function ComprobarFacturaDesdeBonoTarjeta() As KeyValuePair(Of Integer, Integer)
        ComprobarFacturaDesdeBonoTarjeta = New KeyValuePair(Of Integer, Integer)(0, 0)

        comandoSql = "SELECT IdBono,IdTarjeta FROM D_FACTURAS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", entidad.Id)
        respObtenerRegistro = ObtenerRegistro()
        If respObtenerRegistro.Key Then
            Return New KeyValuePair(Of Integer, Integer)(-1, -1)
        End If
        drRegistro = respObtenerRegistro.Value
        If drRegistro IsNot Nothing Then
            Return New KeyValuePair(Of Integer, Integer)(CInt(drRegistro.Item("IdBono")), CInt(drRegistro.Item("IdTarjeta")))
        End If
    End Function

    ''' <summary>
    ''' Returns False only when the saved invoice is an advance payment and V_ANTICIPOS_SALDOS shows
    ''' a nonzero Saldo for idCliente. Any other case returns True, including a missing invoice or a
    ''' missing balance row.
    ''' </summary>
    Public Function ComprobarBorrarFacturaAnticipo(idCliente As Integer) As Boolean

        comandoSql = "SELECT EsAnticipo FROM D_FACTURAS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", entidad.Id)
        respEscalar = EjecutarEscalar()
        If respEscalar IsNot Nothing Then
            If CBool(respEscalar) Then

                'comprobar saldo de anticipos de cliente
                comandoSql = "SELECT Saldo FROM V_ANTICIPOS_SALDOS WHERE CC=@pId"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pId", idCliente)
                respEscalar = EjecutarEscalar()

                If respEscalar IsNot Nothing Then

                    If CSng(respEscalar) <> 0 Then
                        Return False
                    End If

                End If
            End If
        End If

        Return True

    End Function

End Class
