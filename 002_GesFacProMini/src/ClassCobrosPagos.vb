Imports System.Data.OleDb

Public Class ClassCobrosPagos
    Inherits ClassBD

    ''' <summary>
    ''' entidad holds the movement to insert or delete, and in ActualizarForma the new form and
    ''' user. entidadOld is read only by ActualizarForma, for the stored movement's Id, IdCierre,
    ''' Forma and Importe.
    ''' </summary>
    Public entidad, entidadOld As ClassEntidadMovimiento
    ''' <summary>
    ''' Id of the D_FACTURAS or D_COMPRAS row whose Pendiente is rewritten. It is also the filter in
    ''' ObtenerMovimientos and the DocumentoId of advance rows.
    ''' </summary>
    Public idDocumento As Integer = 0
    ''' <summary>
    ''' Outstanding amount supplied by the caller. The new Pendiente is computed from this value
    ''' rather than re-read from the table, so it must match the stored one before a call.
    ''' </summary>
    Public pendiente As Single = 0
    ''' <summary>
    ''' Any value other than "C" is treated as an invoice for sign and table choice. The CLIENTES
    ''' updates, however, run only for "F".
    ''' </summary>
    Public vieneDesde As String = "F" ' F: Facturas de clientes    C: Compras
    ''' <summary>
    ''' Client id used in the CLIENTES updates and as ClienteId in ANTICIPOS_CLIENTES. The plain
    ''' collected-total update is skipped when it is 0 or less.
    ''' </summary>
    Public titularId As Integer = 0
    ''' <summary>
    ''' Selects the advance branch (ledger row plus AnticipoDebe) instead of the plain
    ''' ImporteCobrado/ImportePendiente update.
    ''' </summary>
    Public esAnticipo As Boolean = False
    Public abonoEfectivoCaja As Boolean = True ' Si el cobro/pago engloba la operación dentro del efectivo en caja

    ''' <summary>
    ''' Returns the positive value reported by the MOVIMIENTOS insert only when that insert, the
    ''' Pendiente update, the optional cash-close update, the client or advance updates and the
    ''' connection close all succeed. Otherwise it returns 0.
    ''' </summary>
    Function InsertarMovimiento() As Integer
        ' ********************************************************
        ' Inserta un credito o debito en una factura de cliente
        ' ********************************************************
        Dim resultado As Integer = 0 ' 0 = ha habido un fallo
        ' todoCorrecto is True while every step so far has succeeded; each later step runs only
        ' if it is still True.
        Dim todoCorrecto As Boolean = False

        Try
            If CrearConexion(True, True, Nothing) = False Then Return resultado

            ' For purchases the amount is negated and used for the movement, cash close and
            ' advance rows, so a 30 purchase payment is stored as -30.
            Dim importe As Single = entidad.Importe
            Dim tablaDoc As String = "D_FACTURAS"
            If vieneDesde = "C" Then
                importe *= -1
                tablaDoc = "D_COMPRAS"
            End If

            ' --- Crear nuevo movimiento
            comandoSql = "INSERT INTO MOVIMIENTOS (TipoDoc, IdDocumento, IdCierre, IdTPV, IdUsuario, Fecha, Importe, IdForma, Notas) VALUES (@TipoDoc, @pIdDocumento, @pIdCierre, @pIdTPV, @pIdUsuario, @pFecha, @pImporte, @pIdForma, @pNotas)"
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pTipoDoc", vieneDesde)
                .Add("@pIdDocumento", idDocumento)
                .Add("@pIdCierre", entidad.IdCierre)
                .Add("@pIdTPV", entidad.IdTPV)
                .Add("@pIdUsuario", entidad.IdUsuario)
                .Add("@pFecha", entidad.Fecha)
                .Add("@pImporte", importe)
                .Add("@pIdForma", entidad.IdForma)
                .Add("@pNotas", entidad.Notas)
            End With
            ' This is the only call here with the fifth argument True. Its positive result becomes
            ' the method's return value.
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, True, "")
            If respComando > 0 Then
                resultado = respComando
                todoCorrecto = True
            End If

            If todoCorrecto Then
                Dim newPendiente As Single = 0
                ' The unsigned entidad.Importe is used here for both document types. For example,
                ' pendiente 120.50 with Importe 20.25 writes 100.25, rounded to gNumDecimales.
                newPendiente = Math.Round(pendiente - entidad.Importe, gNumDecimales)
                ' --- Actualizar el pendiente del documento
                comandoSql = String.Format("UPDATE {0} SET Pendiente=@pPendiente WHERE Id=@pId", tablaDoc)
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pPendiente", newPendiente)
                    .Add("@pId", idDocumento)
                End With
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then todoCorrecto = False
            End If

            ' Runs only for a movement tied to a cash close (IdCierre > 0). entidad.Forma is
            ' spliced into the SQL as a column name, so it must name a CIERRES column.
            If todoCorrecto AndAlso entidad.IdCierre > 0 Then
                ' --- Actualizar el efectivo del cierre de caja
                listaParametros = New Dictionary(Of String, Object)
                ' The same signed amount is added to TotalIngresos, TotalCaja and the form's
                ' column. For a purchase of 30, each falls by 30.
                comandoSql = String.Format("UPDATE CIERRES SET TotalIngresos=TotalIngresos+@pImporte1, TotalCaja=TotalCaja+@Importe2, {0}={0}+@pImporte3", entidad.Forma)
                listaParametros.Add("@pImporte1", importe)
                listaParametros.Add("@pImporte2", importe)
                listaParametros.Add("@pImporte3", importe)
                If vieneDesde = "C" Then
                    ' For purchases TotalGastos also receives the negative amount, so it decreases
                    ' along with the cash totals.
                    comandoSql += ", TotalGastos=TotalGastos+@pImporte4"
                    listaParametros.Add("@pImporte4", importe)
                End If
                comandoSql += " WHERE Id=@pId"
                listaParametros.Add("@pId", entidad.IdCierre)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then todoCorrecto = False
            End If

            If todoCorrecto Then
                If esAnticipo Then
                    ' --- Anotar el movimiento en la tabla de anticipos
                    comandoSql = "INSERT INTO ANTICIPOS_CLIENTES (Fecha,ClienteId,Debe,Haber,DocumentoId,LineaId,TPVId,CierreId) VALUES (@pFecha,@pClienteId,@pDebe,@pHaber,@pDocumentoId,@pLineaId,@pTPVId,@pCierreId)"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pFecha", entidad.Fecha)
                    listaParametros.Add("@pClienteId", titularId)
                    listaParametros.Add("@pDebe", importe)
                    listaParametros.Add("@pHaber", 0)
                    listaParametros.Add("@pDocumentoId", idDocumento)
                    listaParametros.Add("@pLineaId", 0)
                    listaParametros.Add("@pTPVId", puestoIdTPV)
                    listaParametros.Add("@pCierreId", 0)
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando <= 0 Then todoCorrecto = False

                    If todoCorrecto Then
                        ' Only invoices touch CLIENTES in the advance branch. A purchase advance
                        ' stops after the ledger row.
                        Select Case vieneDesde
                            Case "F"
                                ' --- Anotar el anticipo del cliente
                                comandoSql = "UPDATE CLIENTES SET AnticipoDebe=AnticipoDebe+@pAnticipoDebe,"
                                comandoSql += "ImporteCobrado=ImporteCobrado+@pImporteCobrado,"
                                comandoSql += "ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                                listaParametros = New Dictionary(Of String, Object)
                                listaParametros.Add("@pAnticipoDebe", importe)
                                listaParametros.Add("@pImporteCobrado", importe)
                                listaParametros.Add("@pImportePendiente", importe)
                                listaParametros.Add("@pId", titularId)
                                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                                If respComando <= 0 Then todoCorrecto = False
                        End Select
                    End If
                Else
                    ' Without an advance, only an invoice with a known client updates CLIENTES.
                    ' Purchases end after the cash-close step.
                    If vieneDesde = "F" AndAlso titularId > 0 Then
                        ' --- Actualizar el total cobrado del cliente
                        comandoSql = "UPDATE CLIENTES SET ImporteCobrado=ImporteCobrado+@pImporteCobrado, ImportePendiente=ImportePendiente-@pImportePendiente WHERE Id=@pId"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pImporteCobrado", importe)
                        listaParametros.Add("@pImportePendiente", importe)
                        listaParametros.Add("@pId", titularId)
                        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                        If respComando <= 0 Then todoCorrecto = False
                    End If
                End If
            End If

            ' todoCorrecto is passed to CerrarConexion together with the close. A failed close also
            ' forces 0 even when every step succeeded.
            If CerrarConexion(True, todoCorrecto) Then
                If todoCorrecto = False Then resultado = 0
            Else
                resultado = 0
            End If
        Catch ex As Exception
            ' On any exception the method returns 0 and closes with False. It logs the method
            ' name, the SQL text last assigned to comandoSql, and the message.
            resultado = 0
            CerrarConexion(True, False)
            SalvarError("ClassCobrosPagos->InsertarMovimiento" & vbNewLine & comandoSql & vbNewLine & ex.Message)
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Lists the document's movements from V_MOVIMIENTOS, matched on vieneDesde and idDocumento.
    ''' The form filter is strictly greater-than, so the default 0 returns rows with IdForma above
    ''' 0, and passing 3 returns forms 4 and up. The table is also left in the shared tResp field.
    ''' </summary>
    Function ObtenerMovimientos(Optional idForma As Integer = 0) As DataTable
        ' ********************************************************
        ' Devuelve los movimientos del documento
        ' ********************************************************
        comandoSql = "SELECT * FROM V_MOVIMIENTOS WHERE (TipoDoc=@pTipoDoc) AND (IdDocumento=@pIdDocumento) AND (IdForma>@pIdForma)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pTipoDoc", vieneDesde)
        listaParametros.Add("@pIdDocumento", idDocumento)
        listaParametros.Add("@pIdForma", idForma)
        tResp = EjecutarConsulta("", "", False, "")

        Return tResp
    End Function

    ''' <summary>
    ''' Changes a stored movement's form and user. For a movement with no cash close this is a
    ''' single EjecutarComando. Otherwise the amount is also moved between form columns of the close
    ''' row, inside the CrearConexion/CerrarConexion pair.
    ''' </summary>
    Function ActualizarForma() As Boolean
        ' **********************************************************************************
        ' Actualizar la forma de pago de un cobro/pago
        ' **********************************************************************************
        Dim resultado As Boolean = False

        ' entidadOld, not entidad, decides the branch, because the stored movement determines
        ' whether a close row holds its amount.
        If entidadOld.IdCierre = 0 Then
            ' --- No se ha efectuado ningún cobro, por lo que es sin trasacción
            comandoSql = "UPDATE MOVIMIENTOS SET IdForma=@pIdForma, IdUsuario=@pIdUsuario WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdForma", entidad.IdForma)
            listaParametros.Add("@pIdUsuario", entidad.IdUsuario)
            listaParametros.Add("@pId", entidadOld.Id)
            respComando = EjecutarComando(False, "")
            If respComando > 0 Then resultado = True
        Else
            ' --- Si hay caja abierta, hay que ajustar el efectivo en caja con transacciones
            Dim todoCorrecto As Boolean = False

            If CrearConexion(True, True, Nothing) = False Then Return resultado

            comandoSql = "UPDATE MOVIMIENTOS SET IdForma=@pIdForma, IdUsuario=@pIdUsuario WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdForma", entidad.IdForma)
            listaParametros.Add("@pIdUsuario", entidad.IdUsuario)
            listaParametros.Add("@pId", entidadOld.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando > 0 Then
                ' Both column names come from Forma values. With Importe 50, the old column drops
                ' by 50 and the new one gains 50, while TotalIngresos and TotalCaja stay
                ' unchanged.
                comandoSql = String.Format("UPDATE CIERRES SET {0}={0}-@pImporte1, {1}={1}+@pImporte2 WHERE Id=@pId", entidadOld.Forma, entidad.Forma)
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pImporte1", entidadOld.Importe)
                listaParametros.Add("@pImporte2", entidadOld.Importe)
                listaParametros.Add("@pId", entidadOld.IdCierre)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                ' Success needs both updates to affect rows; otherwise todoCorrecto stays False and
                ' that is passed on to CerrarConexion.
                If respComando > 0 Then
                    resultado = True
                    todoCorrecto = True
                End If
            End If

            ' A failed close turns an otherwise successful update into False.
            If CerrarConexion(True, todoCorrecto) = False Then resultado = False
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Removes a movement and undoes the totals that InsertarMovimiento added: document Pendiente,
    ''' cash close, and then either the advance row and client advance or the client's collected
    ''' totals. Returns True only when every step and the close succeed.
    ''' </summary>
    Function BorrarAsiento() As Boolean
        ' ********************************************************
        ' Borrar un asiento de un documento
        ' ********************************************************
        Dim resultado As Boolean = 0
        Dim nuevoPendiente As Single = 0
        Dim todoCorrecto As Boolean = False
        Dim importe As Single = 0
        Dim tablaDoc As String = ""

        ' Same sign and table choice as InsertarMovimiento.
        importe = entidad.Importe
        tablaDoc = "D_FACTURAS"
        If vieneDesde = "C" Then
            importe *= -1
            tablaDoc = "D_COMPRAS"
        End If

        If CrearConexion(True, True, Nothing) = False Then Return resultado

        ' The movement is deleted in both branches. Only a movement with a cash close also has its
        ' amount taken back out of CIERRES, before Pendiente is restored.
        If entidad.IdCierre <= 0 Then
            ' --- Borrar el movimiento
            comandoSql = "DELETE * FROM MOVIMIENTOS WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando > 0 Then todoCorrecto = True

            If todoCorrecto Then
                ' Adds the signed amount back. For an invoice, pendiente 70 with Importe 30
                ' becomes 100.
                nuevoPendiente = Math.Round(pendiente + importe, gNumDecimales)
                ' --- Actualizar el pendiente del documento
                comandoSql = String.Format("UPDATE {0} SET Pendiente=@pPendiente WHERE Id=@pId", tablaDoc)
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@pPendiente", nuevoPendiente)
                    .Add("@pId", idDocumento)
                End With
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then todoCorrecto = False
            End If
        Else
            ' --- Borrar el movimiento
            comandoSql = "DELETE * FROM MOVIMIENTOS WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando > 0 Then todoCorrecto = True

            If todoCorrecto Then
                ' --- Actualizar el efectivo del cierre de caja
                listaParametros = New Dictionary(Of String, Object)
                ' Subtracts entidad.Importe, as the caller supplied it, from TotalIngresos,
                ' TotalCaja and the form column named by entidad.Forma.
                comandoSql = String.Format("UPDATE CIERRES SET TotalIngresos=TotalIngresos-@pImporte1, TotalCaja=TotalCaja-@pImporte2, {0}={0}-@pImporte3", entidad.Forma)
                listaParametros.Add("@pImporte1", entidad.Importe)
                listaParametros.Add("@pImporte2", entidad.Importe)
                listaParametros.Add("@pImporte3", entidad.Importe)
                If vieneDesde = "C" Then
                    ' TotalGastos is reduced only for purchases.
                    comandoSql += ", TotalGastos=TotalGastos-@pImporte4"
                    listaParametros.Add("@pImporte4", entidad.Importe)
                End If
                comandoSql += " WHERE Id=@pId"
                listaParametros.Add("@pId", entidad.IdCierre)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then todoCorrecto = False

                If todoCorrecto Then
                    nuevoPendiente = Math.Round(pendiente + importe, gNumDecimales)
                    ' --- Actualizar el pendiente del documento
                    comandoSql = String.Format("UPDATE {0} SET Pendiente=@pPendiente WHERE Id=@pId", tablaDoc)
                    listaParametros = New Dictionary(Of String, Object)
                    With listaParametros
                        .Add("@pPendiente", nuevoPendiente)
                        .Add("@pId", idDocumento)
                    End With
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando <= 0 Then todoCorrecto = False
                End If
            End If
        End If

        ' Client and advance reversal runs after either branch, and only when the delete and all
        ' total updates succeeded.
        If todoCorrecto Then
            If esAnticipo Then
                ' --- Borrar el movimiento de la tabla de anticipos
                ' Only one of the document's advance rows, one that holds this amount.
                comandoSql = "UPDATE ANTICIPOS_CLIENTES SET Debe=Debe-@pDebe WHERE Id IN (SELECT MAX(Id) FROM ANTICIPOS_CLIENTES WHERE DocumentoId=@pDocumentoId AND Abs(Debe)=@pImporte)"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pDebe", importe)
                listaParametros.Add("@pDocumentoId", idDocumento)
                listaParametros.Add("@pImporte", Math.Abs(importe))
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando <= 0 Then todoCorrecto = False

                If todoCorrecto Then
                    Select Case vieneDesde
                        Case "F"
                            ' --- QUITAR el anticipo del cliente
                            comandoSql = "UPDATE CLIENTES SET AnticipoDebe=AnticipoDebe-@pAnticipoDebe,"
                            comandoSql += "ImporteCobrado=ImporteCobrado-@pImporteCobrado,"
                            comandoSql += "ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
                            listaParametros = New Dictionary(Of String, Object)
                            listaParametros.Add("@pAnticipoDebe", importe)
                            listaParametros.Add("@pImporteCobrado", importe)
                            listaParametros.Add("@pImportePendiente", importe)
                            listaParametros.Add("@pId", titularId)
                            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                            If respComando <= 0 Then todoCorrecto = False
                    End Select
                End If
            Else
                ' As on insert, only invoices with a client id above 0 adjust the client's
                ' collected and pending totals.
                If vieneDesde = "F" AndAlso titularId > 0 Then
                    ' --- Actualizar el total cobrado del cliente
                    comandoSql = "UPDATE CLIENTES SET ImporteCobrado=ImporteCobrado-@pImporteCobrado, ImportePendiente=ImportePendiente+@pImportePendiente WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@pImporteCobrado", importe)
                    listaParametros.Add("@pImportePendiente", importe)
                    listaParametros.Add("@pId", titularId)
                    respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                    If respComando <= 0 Then todoCorrecto = False
                End If
            End If
        End If

        resultado = False
        If CerrarConexion(True, todoCorrecto) Then
            If todoCorrecto Then resultado = True
        End If

        Return resultado
    End Function
End Class
