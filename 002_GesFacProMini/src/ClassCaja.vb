''' <summary>
''' Works with one till (TPV) and one cash close at a time: idCierre and idTPV pick which movements,
''' close or till each query and update acts on, and a value of 0 in idCierre means movements not
''' yet closed. The query methods fill the inherited tResp and report success by whether the
''' returned table belongs to a DataSet, so callers read tResp after a True result. CerrarCaja
''' writes the close inside a single transaction and moves the open movements onto it. Every method
''' sets comandoSql and listaParametros before calling the inherited executor, which uses them.
''' </summary>
Public Class ClassCaja
    Inherits ClassBD
    Public idCierre As Integer = 0
    Public idTPV As Integer = 1
    ''' <summary>
    ''' Turning the date into a short string and back drops the time, so the default is today at
    ''' midnight. The parse follows the current culture.
    ''' </summary>
    Public fecha As Date = CDate(Now.ToShortDateString)
    Public numeroCajaTxt As String = ""
    ' *****************************************
    Public Function ObtenerMovimientos() As Boolean
        comandoSql = "SELECT * FROM V_MOVIMIENTOS " & _
                        "WHERE (IdCierre=@pIdCierre) AND (IdTPV=@pIdTPV)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdCierre", idCierre)
        listaParametros.Add("@pIdTPV", idTPV)
        ' The result stays in tResp under the table name given here, for the caller to read.
        tResp = EjecutarConsulta("LOCAL", "MOVIMIENTOS_CIERRE", True, "")
        If Not tResp.DataSet Is Nothing Then
            Return True
        End If
        Return False
    End Function
    ' *****************************************
    Public Function ObtenerDocumentosVentas() As Boolean
        comandoSql = "SELECT * FROM V_MOVIMIENTOS_VENTAS " & _
                        "WHERE (IdCierre=@pIdCierre) AND (IdTPV=@pIdTPV)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdCierre", idCierre)
        listaParametros.Add("@pIdTPV", idTPV)
        tResp = EjecutarConsulta("LOCAL", "V_MOVIMIENTOS_VENTAS", True, "")
        If Not tResp.DataSet Is Nothing Then
            Return True
        End If
        Return False
    End Function
    ' *****************************************
    Public Function ObtenerDocumentosCompras() As Boolean
        comandoSql = "SELECT * FROM V_MOVIMIENTOS_COMPRAS " & _
                        "WHERE (IdCierre=@pIdCierre) AND (IdTPV=@pIdTPV)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdCierre", idCierre)
        listaParametros.Add("@pIdTPV", idTPV)
        tResp = EjecutarConsulta("LOCAL", "V_MOVIMIENTOS_COMPRAS", True, "")
        If Not tResp.DataSet Is Nothing Then
            Return True
        End If
        Return False
    End Function
    ' *****************************************
    Public Function ObtenerAplicacionesAnticipo() As Boolean
        comandoSql = "SELECT * FROM V_APLICACIONES_ANTICIPO " & _
                        "WHERE (Fecha=@pFecha) AND (TPVId=@pTPVId)"
        listaParametros = New Dictionary(Of String, Object)
        ' With no close selected, the open session is taken to be today's. Otherwise the fecha
        ' field, which callers set to match the chosen close, filters the rows.
        If idCierre = 0 Then
            listaParametros.Add("@pFecha", CDate(Now.ToShortDateString))
        Else
            listaParametros.Add("@pFecha", fecha)
        End If
        listaParametros.Add("@pTPVId", idTPV)
        tResp = EjecutarConsulta("LOCAL", "V_APLICACIONES_ANTICIPO", True, "")
        If Not tResp.DataSet Is Nothing Then
            Return True
        End If
        Return False
    End Function
    ' *****************************************
    Public Function CerrarCaja(ByVal ventas As Single, ByVal compras As Single, ByVal saldo As Single, _
                               ByVal desglose As Hashtable, _
                               ByVal fondoInicial As Single, ByVal fondoFinal As Single) As Boolean
        Dim respuesta As Boolean = False
        Dim opeCorrecta As Boolean = False
        Dim idCierreFinal As Integer = 0
        Dim numeroCaja As Integer = 0
        ' Crear la conexión a la Base de Datos
        If Not CrearConexion(True, True, Nothing) Then
            Return respuesta
        End If
        ' Incrementar el numero de caja
        numeroCaja = ObtenerNumeroDocumento(True, "CAJA")
        If numeroCaja <= 0 Then
            ' Passing False as the success flag closes the connection without reporting a
            ' completed operation.
            CerrarConexion(True, False)
            Return respuesta
        End If
        numeroCajaTxt = FormatearNumeroDocumento("CAJA", numeroCaja)
        ' Insertar en la tabla de cierres
        comandoSql = "INSERT INTO CIERRES (NumCaja, Fecha, TotalIngresos, TotalGastos,"
        comandoSql &= "TotalCaja, EFECTIVO, TARJETA, TALON, TRANSFERENCIA, IdUsuario, Verificado"
        comandoSql &= ", FondoInicial, FondoFinal, IdTPV)"
        comandoSql &= " VALUES (@pNumCaja, @pFecha, @pTotalIngresos, @pTotalGastos, @pTotalCaja,"
        comandoSql &= "@pEFECTIVO, @pTARJETA, @pTALON, @pTRANSFERENCIA, @pIdUsuario, @pVerificado"
        comandoSql &= ", @pFondoInicial, @pFondoFinal, @pIdTPV)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNumCaja", numeroCajaTxt)
        ' Date plus short time, so seconds are dropped. For example, 14:37:52 is stored as 14:37.
        listaParametros.Add("@pFecha", CDate(Now.ToShortDateString & " " & Now.ToShortTimeString))
        listaParametros.Add("@pTotalIngresos", ventas)
        listaParametros.Add("@pTotalGastos", compras)
        listaParametros.Add("@pTotalCaja", saldo)
        ' A key that is missing from desglose gives Nothing, and CSng turns that into 0.
        listaParametros.Add("@pEFECTIVO", CSng(desglose.Item("EFECTIVO")))
        listaParametros.Add("@pTARJETA", CSng(desglose.Item("TARJETA")))
        listaParametros.Add("@pTALON", CSng(desglose.Item("TALON")))
        listaParametros.Add("@pTRANSFERENCIA", CSng(desglose.Item("TRANSFERENCIA")))
        listaParametros.Add("@pIdUsuario", UsuarioApp.Id)
        listaParametros.Add("@pVerificado", False)
        listaParametros.Add("@pFondoInicial", fondoInicial)
        listaParametros.Add("@pFondoFinal", fondoFinal)
        listaParametros.Add("@pIdTPV", idTPV)
        ' A positive result is taken as the Id of the new CIERRES row. It is needed for the UPDATE
        ' that follows.
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, True, "")
        If respComando > 0 Then
            ' OK... Actualizar los documentos con el número del cierra creado
            idCierreFinal = respComando
            ' Assigns every open (IdCierre 0) movement of this till to the new close, so later
            ' queries with idCierre 0 start from an empty session.
            comandoSql = "UPDATE MOVIMIENTOS SET Idcierre=@pIdCierreFinal WHERE (IdCierre=@pIdCierreInicial) AND (IdTPV=@pIdTPV)"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdCierreFinal", idCierreFinal)
            listaParametros.Add("@pIdCierreInicial", 0)
            listaParametros.Add("@pIdTPV", idTPV)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
        End If
        ' If either earlier step gave 0 or less, the till fund is not updated and opeCorrecta
        ' stays False.
        If respComando > 0 Then
            ' Actualizar el fondo del TPV
            comandoSql = "UPDATE TPVS SET Fondo=@pFondo WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pFondo", fondoFinal)
            listaParametros.Add("@pId", idTPV)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando > 0 Then
                ' OK. Todo terminado
                opeCorrecta = True
            End If
        End If
        ' The close succeeds only when all three statements succeeded and the connection also
        ' closed without error with opeCorrecta passed on.
        If CerrarConexion(True, opeCorrecta) Then
            If opeCorrecta Then
                respuesta = True
            End If
        End If
        Return respuesta
    End Function
    ' *****************************************
    Public Function ObtenerEfectivoCaja() As Single
        Dim _valor As Single = 0
        comandoSql = "SELECT SUM(Importe) FROM MOVIMIENTOS " & _
                        "WHERE (IdCierre=@pIdCierre) AND (IdTPV=@pIdTPV) AND (IdForma=@pIdForma)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdCierre", idCierre)
        listaParametros.Add("@pIdTPV", idTPV)
        ' Only movements with IdForma 1 are added up.
        listaParametros.Add("@pIdForma", 1)
        ' SUM over no rows gives DBNull, which the branch below handles.
        respEscalar = EjecutarEscalar("")
        If Not respEscalar Is Nothing Then
            If Not IsDBNull(respEscalar) Then
                ' The sum is rounded, then the till's opening fund gTPVFondo is added. For
                ' example, a sum of 123.456 with gNumDecimales 2 becomes 123.46, and a fund of 50
                ' gives 173.46.
                _valor = Math.Round(CSng(respEscalar), gNumDecimales)
                _valor += gTPVFondo
            Else
                ' No matching movements gives just the fund. If the scalar call returns Nothing,
                ' the result stays 0 and the fund is not added.
                _valor = gTPVFondo
            End If
        End If
        Return _valor
    End Function
    ' *****************************************
    Public Function ObtenerListadoCierres(ByVal desde As Date, ByVal hasta As Date) As Boolean
        Dim respuesta As Boolean = False
        comandoSql = "SELECT * FROM V_CIERRES " & _
        "WHERE Fecha>=@pDesde AND fecha<=@pHasta"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pDesde", desde)
        ' Close dates carry a time, so the upper limit is moved to midnight after hasta. For
        ' example, hasta 10th becomes the 11th at 00:00, which takes in every close made on the
        ' 10th.
        listaParametros.Add("@pHasta", DateAdd(DateInterval.Day, 1, hasta))
        tResp = New DataTable
        ' The Using block disposes the empty table created just above, not the table the query
        ' then places in tResp.
        Using tResp
            tResp = EjecutarConsulta("LOCAL", "V_CIERRES", False, "")
            If Not tResp.DataSet Is Nothing Then
                respuesta = True
            End If
        End Using
        Return respuesta
    End Function
    ' *****************************************
    Public Function Verificar() As Boolean
        comandoSql = "UPDATE CIERRES SET " & _
                    "Verificado=@pVerificado WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pVerificado", True)
        ' Acts on the close whose Id is in idCierre, so that field must be set before the call.
        ' True is returned only when the command result is positive.
        listaParametros.Add("@pId", idCierre)
        respComando = EjecutarComando(False, "")
        If respComando > 0 Then
            Return True
        End If
        Return False
    End Function
    ' *****************************************
End Class
