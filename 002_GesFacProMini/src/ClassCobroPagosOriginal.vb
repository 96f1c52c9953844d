' Records payments and collections, called movimientos, against a sales document (vieneDesde "F",
' table D_FACTURAS) or a purchase document ("C", table D_COMPRAS), and keeps the related totals in
' line. InsertarMovimiento and BorrarAsiento run as two halves of the same sequence inside one
' transaction: the movement row, the document's Pendiente, the cash-close totals in CIERRES, and
' then either an advance row in ANTICIPOS_CLIENTES or the client's running totals. Each step runs
' only if the one before it succeeded, and CerrarConexion commits or discards the whole set.
' Callers fill the public fields first, and ActualizarForma also needs entidadOld, the stored
' state of the movement.
Imports System.Data.OleDb

Public Class ClassCobroPagosOriginal

    'Clase Comun de Cobros-Pagos
    Inherits ClassBD

    ''' <summary>
    ''' New or target state of the movement; InsertarMovimiento, ActualizarForma and BorrarAsiento
    ''' all read from it.
    ''' </summary>
    Public entidad As ClassEntidadMovimiento
    ''' <summary>
    ''' Stored state before an edit; ActualizarForma uses its Id, IdCierre, Forma and Importe.
    ''' </summary>
    Public entidadOld As ClassEntidadMovimiento
    ''' <summary>
    ''' Id of the document whose Pendiente is updated and whose movements are listed.
    ''' </summary>
    Public idDocumento As Integer = 0
    ''' <summary>
    ''' Outstanding amount on the document as known by the caller; the new Pendiente is computed
    ''' from it rather than read back from the table.
    ''' </summary>
    Public pendiente As Single = 0
    ''' <summary>
    ''' "F" selects sales, and "C" selects purchases, flips the sign of the amount and also updates
    ''' TotalGastos; it is also stored as TipoDoc.
    ''' </summary>
    Public vieneDesde As String = "F"
    ''' <summary>
    ''' Client Id used for CLIENTES and advance rows; 0 skips the client update for normal payments.
    ''' </summary>
    Public titularId As Integer = 0
    ''' <summary>
    ''' When True, an advance row is written or reversed instead of a plain client update.
    ''' </summary>
    Public esAnticipo As Boolean = False
    Public abonoEfectivoCaja As Boolean = True

    'Nombre de columna entre corchetes
    Private Function ColumnaSegura(ByVal nombre As String) As String
        ' Column names come from the payment-method name, so they are wrapped in brackets with any
        ' ] doubled; for example Tarjeta]X becomes [Tarjeta]]X].
        Return "[" & Replace(nombre, "]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Returns the new movement Id, or 0 when any step, the commit or the connection fails.
    ''' </summary>
    Public Function InsertarMovimiento() As Integer
        Dim result As Integer = 0

        Dim ok As Boolean = False
        Dim tabla As DataTable = Nothing

        Try
            If CrearConexion(True) = False Then
                GoTo salir
            End If

            'NOTA IMPORTANTE
            'Forma es la relacion entre la Tabla Movimiento y Tiupos de Movimiento de PAgo. (p.ej. EFECTIVO)
            'Para poder saber a donde sumar en la tabla Cierres, busce el nombre en la tabla formas de Pago

            'Poner todo en negativo si Pago
            Dim importeMov As Single = entidad.Importe
            ' Pendiente is updated in the sales table by default; the "C" case switches this to
            ' the purchase table.
            Dim tablaCli As String = "D_FACTURAS"
            Select Case vieneDesde
                Case "C"
                    importeMov = entidad.Importe * -1
                    tablaCli = "D_COMPRAS"
            End Select

            ' The statement and its parameters are built fresh at each step because the execution
            ' helpers read the shared comandoSql and listaParametros.
            comandoSql = "INSERT INTO MOVIMIENTOS (TipoDoc, IdDocumento, IdCierre, IdTPV, IdUsuario, Fecha, Importe, IdForma, Notas) VALUES (@TipoDoc, @pIdDocumento, @pIdCierre, @pIdTPV, @pIdUsuario, @pFecha, @pImporte, @pIdForma, @pNotas)"

            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pTipoDoc", vieneDesde)
                .Add("@pIdDocumento", idDocumento)
                .Add("@pIdCierre", entidad.IdCierre)
                .Add("@pIdTPV", entidad.IdTPV)
                .Add("@pIdUsuario", entidad.IdUsuario)
                .Add("@pFecha", entidad.Fecha)
                .Add("@pImporte", importeMov)
                .Add("@pIdForma", entidad.IdForma)
                .Add("@pNotas", entidad.Notas)
            End With

            ' A positive return is taken as the new movement Id and becomes the method's result.
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, True)

            If respComando > 0 Then
                result = respComando
                ok = True
            End If


            'Actuaizar Factura o Compra
            If ok Then
                Dim pendienteValor As Single = 0

                ' Uses the unsigned amount. For example, pendiente 100 and Importe 30.456 with
                ' gNumDecimales 2 give 69.54.
                pendienteValor = Math.Round(pendiente - entidad.Importe, gNumDecimales)

                ' The table name is chosen from two fixed values, never from input.
                comandoSql = $"UPDATE {tablaCli} SET Pendiente=@pPendiente WHERE Id=@pId"

                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pPendiente", pendienteValor)
                    .Add("@pId", idDocumento)
                End With

                respComando = EjecutarComandoConTrasaccion()

                If respComando <= 0 Then
                    ok = False
                End If
            End If


            'Cierre
            If ok AndAlso entidad.IdCierre > 0 Then
                ' Cash-close totals are touched only when the movement belongs to a close
                ' (IdCierre > 0); otherwise this step is skipped and ok stays as it is.
                listaParametros = New Dictionary(Of String, Object)

                ' The totals and the column named after the payment method all grow by the signed
                ' amount, so a purchase lowers them.
                comandoSql = $"UPDATE CIERRES SET TotalIngresos=TotalIngresos+@pImporte1, TotalCaja=TotalCaja+@Importe2, {ColumnaSegura(entidad.Forma)}={ColumnaSegura(entidad.Forma)}+@pImporte3"

                listaParametros.Add("@pImporte1", importeMov)
                listaParametros.Add("@pImporte2", importeMov)
                listaParametros.Add("@pImporte3", importeMov)

                ' Purchases also add the negative amount to TotalGastos.
                Select Case vieneDesde
                    Case "C"
                        comandoSql &= ", TotalGastos=TotalGastos+@pImporte4"
                        listaParametros.Add("@pImporte4", importeMov)
                End Select

                comandoSql &= " WHERE Id=@pId"
                listaParametros.Add("@pId", entidad.IdCierre)

                respComando = EjecutarComandoConTrasaccion()

                If respComando <= 0 Then
                    ok = False
                End If
            End If

            If ok Then
                ' Advances write a ledger row and, for sales only, update the client's
                ' AnticipoDebe; normal payments update only the collected and pending totals.
                If esAnticipo Then
                    'Anticipos
                    comandoSql = "INSERT INTO ANTICIPOS_CLIENTES (Fecha,ClienteId,Debe,Haber,DocumentoId,LineaId,TPVId,CierreId) VALUES (@pFecha,@pClienteId,@pDebe,@pHaber,@pDocumentoId,@pLineaId,@pTPVId,@pCierreId)"

                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pFecha", entidad.Fecha)
                    listaParametros.Add("@pClienteId", titularId)
                    ' Debe takes the signed amount and Haber stays 0; BorrarAsiento later finds
                    ' this row by its absolute amount.
                    listaParametros.Add("@pDebe", importeMov)
                    listaParametros.Add("@pHaber", 0)
                    listaParametros.Add("@pDocumentoId", idDocumento)
                    listaParametros.Add("@pLineaId", 0)
                    listaParametros.Add("@pTPVId", puestoIdTPV)
                    listaParametros.Add("@pCierreId", 0)

                    respComando = EjecutarComandoConTrasaccion()

                    If respComando <= 0 Then
                        ok = False
                    End If


                    If ok Then    'Datos Cliente
                        Select Case vieneDesde
                            Case "F"
                                comandoSql = "UPDATE CLIENTES SET AnticipoDebe=AnticipoDebe+@pAnticipoDebe,"
                                comandoSql &= "ImporteCobrado=ImporteCobrado+@pImporteCobrado,"
                                comandoSql &= "ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"

                                listaParametros = New Dictionary(Of String, Object)
                                listaParametros.Add("@pAnticipoDebe", importeMov)
                                listaParametros.Add("@pImporteCobrado", importeMov)
                                listaParametros.Add("@pImportePendiente", importeMov)
                                listaParametros.Add("@pId", titularId)

                                respComando = EjecutarComandoConTrasaccion()

                                If respComando <= 0 Then
                                    ok = False
                                End If
                        End Select
                    End If
                Else        'Pagos Normales
                    Select Case vieneDesde
                        Case "F"
                            ' A sale with no client (titularId 0) skips the client update and
                            ' still commits.
                            If titularId > 0 Then
                                comandoSql = "UPDATE CLIENTES SET ImporteCobrado=ImporteCobrado+@pImporteCobrado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"

                                listaParametros = New Dictionary(Of String, Object)
                                listaParametros.Add("@pImporteCobrado", importeMov)
                                listaParametros.Add("@pImportePendiente", importeMov)
                                listaParametros.Add("@pId", titularId)

                                respComando = EjecutarComandoConTrasaccion()

                                If respComando <= 0 Then
                                    ok = False
                                End If
                            End If
                    End Select
                End If


            End If

            ' The result is kept only when every step succeeded and the commit closed cleanly; any
            ' other path returns 0.
            If CerrarConexion(True, ok) Then
                If ok = False Then
                    result = 0
                End If
            Else
                result = 0
            End If

        Catch ex As Exception
            ' On any exception the transaction is closed without committing and the SQL text is
            ' logged with the message.
            result = 0

            CerrarConexion(True, False)

            SalvarError("ClassCobrosPagos->InsertarMovimiento" & vbCrLf & comandoSql & vbCrLf & ex.Message)

        End Try

salir:
        Return result
    End Function

    'Obtener Movimientos
    Public Function ObtenerMovimientos() As DataTable

        ' IdForma > 0 leaves out movements with no payment method assigned.
        comandoSql = "SELECT * FROM V_MOVIMIENTOS WHERE (TipoDoc=@pTipoDoc) AND (IdDocumento=@pIdDocumento) AND (IdForma>@pIdForma)"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pTipoDoc", vieneDesde)
        listaParametros.Add("@pIdDocumento", idDocumento)
        listaParametros.Add("@pIdForma", 0)

        tResp = EjecutarConsulta()

        Return tResp
    End Function
    ''' <summary>
    ''' Changes a movement's payment method and user; for a movement inside a close, the amount is
    ''' also moved between the method columns of that close.
    ''' </summary>
    Public Function ActualizarForma() As Boolean
        Dim result As Boolean = False

        ' A movement outside any close changes only its own row, so no transaction is opened.
        If entidadOld.IdCierre = 0 Then
            comandoSql = "UPDATE MOVIMIENTOS SET IdForma=@pIdForma, IdUsuario=@pIdUsuario WHERE Id=@pId"

            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdForma", entidad.IdForma)
            listaParametros.Add("@pIdUsuario", entidad.IdUsuario)
            listaParametros.Add("@pId", entidadOld.Id)

            respComando = EjecutarComando

            If respComando > 0 Then
                result = True
            End If
        Else
            ' Stays False unless both updates succeed, and it decides whether CerrarConexion
            ' commits.
            Dim okTotal As Boolean = False

            If CrearConexion(True) = False Then
                GoTo salir
            End If

            comandoSql = "UPDATE MOVIMIENTOS SET IdForma=@pIdForma, IdUsuario=@pIdUsuario WHERE Id=@pId"

            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdForma", entidad.IdForma)
            listaParametros.Add("@pIdUsuario", entidad.IdUsuario)
            listaParametros.Add("@pId", entidadOld.Id)

            respComando = EjecutarComandoConTrasaccion

            If respComando > 0 Then
                ' The same stored amount is subtracted from the old method's column and added to
                ' the new one, so TotalIngresos and TotalCaja stay unchanged.
                comandoSql = $"UPDATE CIERRES SET {ColumnaSegura(entidadOld.Forma)}={ColumnaSegura(entidadOld.Forma)}-@pImporte1, {ColumnaSegura(entidad.Forma)}={ColumnaSegura(entidad.Forma)}+@pImporte2 WHERE Id=@pId"

                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pImporte1", entidadOld.Importe)
                listaParametros.Add("@pImporte2", entidadOld.Importe)
                listaParametros.Add("@pId", entidadOld.IdCierre)

                respComando = EjecutarComandoConTrasaccion()

                If respComando > 0 Then
                    result = True
                    okTotal = True
                End If
            End If

            ' result was set before the commit, so it is cleared again if closing fails.
            If CerrarConexion(True, okTotal) = False Then
                result = False
            End If
        End If

salir:
        Return result
    End Function
    ''' <summary>
    ''' Reverses a movement from InsertarMovimiento and returns True only when every step and the
    ''' commit succeed.
    ''' </summary>
    Public Function BorrarAsiento() As Boolean
        Dim result As Boolean = False
        Dim pendienteValor As Single = 0
        Dim ok As Boolean = False
        Dim ok2 As Boolean = False

        Dim importeMov As Single = 0
        Dim tablaCli As String = ""

        importeMov = entidad.Importe
        tablaCli = "D_FACTURAS"

        ' Purchases use the negative amount and the purchase table, as in InsertarMovimiento.
        Select Case vieneDesde
            Case "C"
                importeMov = entidad.Importe * -1
                tablaCli = "D_COMPRAS"
        End Select


        ' If no connection can be opened, nothing is touched and the method returns False.
        If CrearConexion(True) = False Then
            GoTo salidaFinal
        End If

        ' Movements outside a close only need the row deleted and Pendiente restored; movements
        ' inside a close also have their CIERRES totals reduced.
        If entidad.IdCierre <= 0 Then
            comandoSql = "DELETE * FROM MOVIMIENTOS WHERE Id=@pId"

            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pId", entidad.Id)

            respComando = EjecutarComandoConTrasaccion()

            If respComando > 0 Then
                ok = True
            End If

            If ok Then
                ' For a sale, pendiente 70 and Importe 30 give 100 again.
                pendienteValor = Math.Round(pendiente + importeMov, gNumDecimales)

                comandoSql = $"UPDATE {tablaCli} SET Pendiente=@pPendiente WHERE Id=@pId"

                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pPendiente", pendienteValor)
                    .Add("@pId", idDocumento)
                End With

                respComando = EjecutarComandoConTrasaccion

                If respComando <= 0 Then
                    ok = False
                End If
            End If
        Else
            comandoSql = "DELETE * FROM MOVIMIENTOS WHERE Id=@pId"

            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pId", entidad.Id)

            respComando = EjecutarComandoConTrasaccion()

            If respComando > 0 Then
                ok = True
            End If


            If ok Then
                listaParametros = New Dictionary(Of String, Object)

                ' These reductions use the unsigned entidad.Importe, unlike the insert, which
                ' added the signed amount.
                comandoSql = $"UPDATE CIERRES SET TotalIngresos=TotalIngresos-@pImporte1, TotalCaja=TotalCaja-@pImporte2, {ColumnaSegura(entidad.Forma)}={ColumnaSegura(entidad.Forma)}-@pImporte3"

                listaParametros.Add("@pImporte1", entidad.Importe)
                listaParametros.Add("@pImporte2", entidad.Importe)
                listaParametros.Add("@pImporte3", entidad.Importe)

                Select Case vieneDesde
                    Case "C"
                        comandoSql &= ", TotalGastos=TotalGastos-@pImporte4"
                        listaParametros.Add("@pImporte4", entidad.Importe)
                End Select

                comandoSql &= " WHERE Id=@pId"
                listaParametros.Add("@pId", entidad.IdCierre)

                respComando = EjecutarComandoConTrasaccion()

                If respComando <= 0 Then
                    ok = False
                End If
            End If

            If ok Then
                pendienteValor = Math.Round(pendiente + importeMov, gNumDecimales)

                comandoSql = $"UPDATE {tablaCli} SET Pendiente=@pPendiente WHERE Id=@pId"

                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pPendiente", pendienteValor)
                    .Add("@pId", idDocumento)
                End With

                respComando = EjecutarComandoConTrasaccion()

                If respComando <= 0 Then
                    ok = False
                End If
            End If
        End If

        If ok Then
            If esAnticipo Then
                ' Only one of the document's advance rows, one that holds this amount.
                comandoSql = "UPDATE ANTICIPOS_CLIENTES SET Debe=Debe-@pDebe WHERE Id IN (SELECT MAX(Id) FROM ANTICIPOS_CLIENTES WHERE DocumentoId=@pDocumentoId AND Abs(Debe)=@pImporte)"

                listaParametros = New Dictionary(Of String, Object)
                ' Subtracting the same signed amount brings the matching row's Debe to 0; for
                ' example, a Debe of 30 minus 30 gives 0.
                listaParametros.Add("@pDebe", importeMov)
                listaParametros.Add("@pDocumentoId", idDocumento)
                listaParametros.Add("@pImporte", Math.Abs(importeMov))

                respComando = EjecutarComandoConTrasaccion()

                ' If no advance row matches the amount, the update reports no rows and the whole
                ' deletion is rolled back.
                If respComando <= 0 Then
                    ok = False
                End If

                If ok Then
                    Select Case vieneDesde
                        Case "F"
                            ' Reverses the three client totals that InsertarMovimiento changed for
                            ' a sale advance.
                            comandoSql = "UPDATE CLIENTES SET AnticipoDebe=AnticipoDebe-@pAnticipoDebe,"
                            comandoSql &= "ImporteCobrado=ImporteCobrado-@pImporteCobrado,"
                            comandoSql &= "ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"

                            listaParametros = New Dictionary(Of String, Object)
                            listaParametros.Add("@pAnticipoDebe", importeMov)
                            listaParametros.Add("@pImporteCobrado", importeMov)
                            listaParametros.Add("@pImportePendiente", importeMov)
                            listaParametros.Add("@pId", titularId)

                            respComando = EjecutarComandoConTrasaccion()

                            If respComando <= 0 Then
                                ok = False
                            End If
                    End Select
                End If
            Else
                Select Case vieneDesde
                    Case "F"
                        ' As on insert, a sale with no client skips this step.
                        If titularId > 0 Then
                            comandoSql = "UPDATE CLIENTES SET ImporteCobrado=ImporteCobrado-@pImporteCobrado, ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"

                            listaParametros = New Dictionary(Of String, Object)
                            listaParametros.Add("@pImporteCobrado", importeMov)
                            listaParametros.Add("@pImportePendiente", importeMov)
                            listaParametros.Add("@pId", titularId)

                            respComando = EjecutarComandoConTrasaccion()

                            If respComando <= 0 Then
                                ok = False
                            End If
                        End If
                End Select
            End If
        End If

        ' ok2 becomes True only when all steps succeeded and the commit closed cleanly.
        If CerrarConexion(True, ok) Then
            If ok Then
                ok2 = True
            End If
        End If

salidaFinal:
        Return ok2
    End Function
End Class
