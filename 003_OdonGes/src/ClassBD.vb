''' <summary>
''' OdonGes's database class: the call forms OdonGes uses, with the connection string, SQL and parameters
''' passed as arguments. Each sets comandoSql and listaParametros and runs GesFacProMini.ClassBD's method.
''' Calls without a connection string work on OdonGes's ccMain, and DataSet tables land in OdonGes's DScomun.
''' The Boolean named sinUso is False at every call and nothing shows what True would do, so it is not used.
''' </summary>
Public Class ClassBD
    Inherits GesFacProMini.ClassBD

    ''' <summary>
    ''' A parameter given as text with the database type it stands for.
    ''' </summary>
    Public Class EntidadParametro
        Public parametroNombre As String
        Public parametroValor As String
        Public parametroTipo As DbType
    End Class

    ' ************************************************************************************
    ' ********** Consulta: Nothing for no DataSet; ds.Tables(nombreTabla) refilled ********
    ' ************************************************************************************
    Public Overloads Function EjecutarConsulta(ds As DataSet, sql As String, nombreTabla As String, parametros As Dictionary(Of String, Object), sinUso As Boolean, conPK As Boolean) As DataTable
        comandoSql = sql
        listaParametros = parametros
        Return Consultar(ccMain, ds, nombreTabla, conPK)
    End Function

    ' ************************************************************************************
    ' ********** Una tabla entera, guardada en DScomun si guardarDS; Nothing si falla ****
    ' ************************************************************************************
    Public Overloads Function ObtenerTabla(cadenaConexion As String, tabla As String, conPK As Boolean, guardarDS As Boolean, ordenarPor As String) As DataTable
        comandoSql = "SELECT * FROM " & tabla & If(String.IsNullOrEmpty(ordenarPor), "", " ORDER BY " & ordenarPor)
        listaParametros = Nothing
        Return Consultar(cadenaConexion, If(guardarDS, DScomun, Nothing), tabla, conPK)
    End Function

    ' ************************************************************************************
    ' ********** El primer registro, o Nothing si no hay ninguno o falla *****************
    ' ************************************************************************************
    Public Overloads Function ObtenerRegistro(cadenaConexion As String, sql As String, parametros As Dictionary(Of String, Object)) As DataRow
        comandoSql = sql
        listaParametros = parametros
        ' The inherited ObtenerRegistro always reads GesFacProMini's database, so the row comes from a query.
        Dim tabla As DataTable = Consultar(cadenaConexion, Nothing, "", False)
        If tabla Is Nothing OrElse tabla.Rows.Count = 0 Then Return Nothing
        Return tabla.Rows(0)
    End Function

    Public Overloads Function EjecutarComando(cadenaConexion As String, sql As String, parametros As Dictionary(Of String, Object), retornarUltimoId As Boolean) As Integer
        comandoSql = sql
        listaParametros = parametros
        Return MyBase.EjecutarComando(retornarUltimoId, cadenaConexion)
    End Function

    Public Overloads Function EjecutarEscalar(cadenaConexion As String, sql As String, parametros As Dictionary(Of String, Object)) As Object
        comandoSql = sql
        listaParametros = parametros
        Return MyBase.EjecutarEscalar(cadenaConexion)
    End Function

    Public Overloads Function EjecutarComandoConTrasaccion(sql As String, retornarUltimoId As Boolean, parametros As Dictionary(Of String, Object), generarConexion As Boolean, cerrarConexion As Boolean, conTransaccion As Boolean, finTransaccion As Boolean, sinUso As Boolean) As Integer
        comandoSql = sql
        listaParametros = parametros
        Return MyBase.EjecutarComandoConTrasaccion(generarConexion, cerrarConexion, conTransaccion, finTransaccion, retornarUltimoId, ccMain)
    End Function

    Public Overloads Function EjecutarEscalarConTransaccion(sql As String, parametros As List(Of EntidadParametro), generarConexion As Boolean, cerrarConexion As Boolean, conTransaccion As Boolean, finTransaccion As Boolean, sinUso As Boolean) As Object
        comandoSql = sql
        listaParametros = Diccionario(parametros)
        Return MyBase.EjecutarEscalarConTransaccion(generarConexion, cerrarConexion, conTransaccion, finTransaccion, ccMain)
    End Function

    ' ************************************************************************************
    ' ********** Graba ds.Tables(tablaNombre), o la de DScomun si ds es Nothing **********
    ' ************************************************************************************
    Public Overloads Function GrabaConjuntoRegistros(tablaNombre As String, instSql As String, parametros As List(Of EntidadParametro), operacion As String, generarConexion As Boolean, cerrarConexion As Boolean, conTransaccion As Boolean, finTransaccion As Boolean, sinUso As Boolean, ds As DataSet) As Boolean
        Return MyBase.GrabaConjuntoRegistros(tablaNombre, instSql, Diccionario(parametros), operacion, generarConexion, cerrarConexion, conTransaccion, finTransaccion, ccMain, If(ds, DScomun))
    End Function

    ' The inherited "LOCAL" query clears and refills dsBD.Tables(nombreTabla), so dsBD stands for ds meanwhile.
    Private Function Consultar(cadenaConexion As String, ds As DataSet, nombreTabla As String, conPK As Boolean) As DataTable
        If ds Is Nothing Then Return MyBase.EjecutarConsulta("", "", conPK, cadenaConexion)
        Dim propio As DataSet = dsBD
        dsBD = ds
        Try
            Return MyBase.EjecutarConsulta("LOCAL", nombreTabla, conPK, cadenaConexion)
        Finally
            dsBD = propio
        End Try
    End Function

    Private Function Diccionario(parametros As List(Of EntidadParametro)) As Dictionary(Of String, Object)
        If parametros Is Nothing Then Return Nothing
        Dim resp As New Dictionary(Of String, Object)
        For Each p As EntidadParametro In parametros
            resp.Add(p.parametroNombre, If(p.parametroTipo = DbType.Int32, CObj(CInt(p.parametroValor)), p.parametroValor))
        Next
        Return resp
    End Function

End Class
