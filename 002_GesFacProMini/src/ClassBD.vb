Imports System.Data.OleDb

''' <summary>
''' Connection, command, adapter and transaction live in fields shared by every method. One instance
''' therefore carries one operation or transaction at a time. Methods read their SQL and parameters
''' from comandoSql and listaParametros, which must be set before each call.
''' </summary>
Public Class ClassBD

    ' ****************************************************************************************************************
    ' ************** Declaraciones de variables públicas para ser usadas por cualquiera de sus metodos ***************
    '    dsBD                :    Guarda el DataSet por defecto para una base de datos
    '    comandoSql          :    Comando o consulta sql que será ejecutado en la base de datos
    '    listaParametros     :    Lista de parámetros que necesita una consula SQL para su ejecución
    '    tResp               :    Respuesta a una consulta que retorna una DataTable
    '    respEscalar         :    Respuesta a una consulta que retorna un valor escalar
    '    respComando         :    Respuesta a una consulta que retonar un valor numérico 0,1,2,..
    '    drRegistro          :    Retorna una DataRow con un solo registro
    '    respObtenerRegistro :    Retona un KeyValuePair para los datos al obtener un registro desde la base de datos
    ' ****************************************************************************************************************
    Public dsBD As DataSet = Nothing
    Public comandoSql As String = ""
    ''' <summary>
    ''' Not cleared after a call. A query without parameters must set this to Nothing, or the
    ''' previous parameters are added again.
    ''' </summary>
    Public listaParametros As Dictionary(Of String, Object) = Nothing
    Public tResp As DataTable = Nothing
    Public respEscalar As Object = Nothing
    Public respComando As Integer = 0
    Public drRegistro As DataRow = Nothing
    ''' <summary>
    ''' Key True means an error occurred. Key False with Value Nothing means no row matched.
    ''' </summary>
    Public respObtenerRegistro As New KeyValuePair(Of Boolean, DataRow)

    ' **************************************************************************************************************
    ' ************** Declaraciones de variables privada, usadas por todas las metodos de esta clase ************
    '   connexion        :   Conexión a la base de datos, debe abrirse y/o cerrarse antes de usarse y después
    '   comando          :   Comando que se ejecutará en la base de datos
    '   adaptador        :   Adaptador entre la base de datos y el recordset
    '   transaccion      :   Transacción para el manejo de errores al grabar o actualizar tablas relacionadas
    '   constructor      :   Constructor de consultas
    ' **************************************************************************************************************
    Private conexion As OleDbConnection = Nothing
    Private comando As OleDbCommand = Nothing
    Private adaptador As OleDbDataAdapter = Nothing
    Private transaccion As OleDbTransaction = Nothing
    Private constructor As OleDbCommandBuilder = Nothing

    ' ************************************************************************************
    ' ********** Inicializar el DataSet local ********************************************
    ' ************************************************************************************
    Public Sub New()
        ' The DataSet filled by EjecutarConsulta when conjuntoDatos is "LOCAL". Other non-empty
        ' values fill DScomun instead.
        dsBD = New DataSet
        dsBD.DataSetName = "DSLocal"
    End Sub


    ' *******************************************************************************************************
    ' ************************************** METODOS PÚBLICOS ***********************************************
    ' *******************************************************************************************************

#Region "METODOS PUBLICOS"

    ' ************************************************************************************
    ' ********** Crear una nueva conexión ************************************************
    ' ************************************************************************************
    Public Function CrearConexion(abrirConexion As Boolean, Optional iniciarTransaccion As Boolean = True, Optional cadenaConexion As String = "") As Boolean
        Try
            ' crear
            If String.IsNullOrEmpty(cadenaConexion) Then
                conexion = New OleDbConnection(ccMain)
            Else
                conexion = New OleDbConnection(cadenaConexion)
            End If
            ' abrir si procede
            If abrirConexion Then
                If OpenConexion(iniciarTransaccion) Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' Returns with the connection created but still closed.
                Return True
            End If
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al crear la conexión con la base de datos.", MsgBoxStyle.Critical)
            SalvarError(ex.Message)
        End Try
        Return False
    End Function

    ' ********************************************************************************
    ' *************** Abrir conexión cal a una base de datos *************************
    ' ********************************************************************************
    Private Function OpenConexion(iniciarTransaccion As Boolean) As Boolean
        Try
            ' Abrir la conexión
            conexion.Open()
            ' deberá usarse transacciones
            If iniciarTransaccion Then
                ' The transaction stays in transaccion until CerrarConexion. OleDb requires every
                ' command run on this connection meanwhile to carry it in Transaction.
                transaccion = conexion.BeginTransaction
            End If
            Return True
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al abrir la conexión con la base de datos.", MsgBoxStyle.Critical)
            SalvarError(ex.Message)
        End Try
        Return False
    End Function

    ' ********************************************************************************
    ' *************** cerrar una conexión a una base de datos ************************
    ' ********************************************************************************
    Public Function CerrarConexion(conTransaccion As Boolean, transaccionExitosa As Boolean) As Boolean
        Try
            ' si hay transacción confirmar la transacción
            If conTransaccion Then
                If transaccionExitosa Then
                    transaccion.Commit()
                Else
                    transaccion.Rollback()
                End If
            End If
            ' cerrar la conexión
            conexion.Close()
            Return True
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al cerrar la conexión con la base de datos.", MsgBoxStyle.Critical)
            SalvarError(ex.Message)
        Finally
            If conexion IsNot Nothing Then conexion.Close()
        End Try
        Return False
    End Function


    ' ************************************************************************************
    ' ********** Ejecutar un comando sql de consulta a la base de datos ******************
    ' ************************************************************************************
    Public Function EjecutarConsulta(Optional conjuntoDatos As String = "", Optional nombreTabla As String = "", Optional conPK As Boolean = False, Optional cadenaConexion As String = "") As DataTable
        ' inicializar el datatable
        tResp = New DataTable
        ' crar la conexión
        If CrearConexion(False, False, cadenaConexion) Then
            ' usar la conexión
            Using conexion
                ' The connection was created closed. Fill opens it and closes it again when it
                ' finds it closed.
                Try
                    ' crear el comando
                    comando = New OleDbCommand(comandoSql, conexion)
                    Using comando
                        ' generar los parámetros
                        If Not listaParametros Is Nothing Then
                            ' OleDb binds parameters by position, not by name. The entries must be
                            ' added in the order the placeholders appear in comandoSql.
                            For Each item As KeyValuePair(Of String, Object) In listaParametros
                                comando.Parameters.AddWithValue(item.Key, item.Value)
                            Next
                        End If
                        ' crear adaptador
                        adaptador = New OleDbDataAdapter(comando)
                        Using adaptador
                            ' verificar si se retornará el PK y los metadatos
                            If conPK Then
                                ' Brings the primary key and column constraints into the table
                                ' schema, so Rows.Find works and a refill matches rows by key.
                                adaptador.MissingSchemaAction = MissingSchemaAction.AddWithKey
                            End If
                            ' verificar si la consulta se hará sobre un comjunto de tablas
                            If String.IsNullOrEmpty(conjuntoDatos) Then
                                adaptador.Fill(tResp)
                            Else
                                If conjuntoDatos = "LOCAL" Then
                                    ' Fill appends to an existing table, so old rows are cleared
                                    ' first. Without this, the shared table would hold the
                                    ' previous results as well as the new ones.
                                    If dsBD.Tables(nombreTabla) IsNot Nothing Then
                                        If dsBD.Tables(nombreTabla).Rows.Count > 0 Then
                                            dsBD.Tables(nombreTabla).Clear()
                                        End If
                                    End If
                                    adaptador.Fill(dsBD, nombreTabla)
                                    ' The returned table is the one inside dsBD, so callers
                                    ' holding it see later refills of the same name.
                                    tResp = dsBD.Tables(nombreTabla)
                                Else
                                    ' llenar las tomas en el DataSet de Presentación
                                    If DScomun.Tables(nombreTabla) IsNot Nothing Then
                                        If DScomun.Tables(nombreTabla).Rows.Count > 0 Then
                                            DScomun.Tables(nombreTabla).Clear()
                                        End If
                                    End If
                                    adaptador.Fill(DScomun, nombreTabla)
                                    tResp = DScomun.Tables(nombreTabla)
                                End If
                            End If
                        End Using
                    End Using
                Catch ex As Exception
                    ' Nothing marks a failed query. A connection that could not be created returns
                    ' an empty table instead.
                    tResp = Nothing
                    ' A caller can set MostrarMensaje False to silence the next failure. It is
                    ' switched back on only when an error is swallowed, so a successful query
                    ' leaves it off.
                    If MostrarMensaje Then
                        MsgBox("Ha ocurrido un error al ejecutar una consulta a la base de datos.", MsgBoxStyle.Critical)
                    Else
                        MostrarMensaje = True
                    End If
                    SalvarError("ClassBD->EjecutarConsulta" & vbCrLf & comandoSql & vbCrLf & ex.Message)
                End Try
            End Using
        End If
        ' retornar la respuesta
        Return tResp
    End Function

    ' ************************************************************************************
    ' ********** Ejecutar un comando sql de consulta a la base de datos ******************
    ' ********** usando una conexión existente y una transacción en curso ****************
    ' ************************************************************************************
    Public Function EjecutarConsultaConConexion(conTransaccion As Boolean) As DataTable
        ' crear el comando
        comando = New OleDbCommand(comandoSql, conexion)
        ' inicializar el datatable
        tResp = New DataTable
        ' usar el comando
        Using comando
            ' generar los parámetros
            If Not listaParametros Is Nothing Then
                For Each item As KeyValuePair(Of String, Object) In listaParametros
                    comando.Parameters.AddWithValue(item.Key, item.Value)
                Next
            End If
            ' esta dentro o no de una transacción
            If conTransaccion Then comando.Transaction = transaccion
            ' crear adaptador
            adaptador = New OleDbDataAdapter(comando)
            Using adaptador
                ' LLenar la tabla
                adaptador.Fill(tResp)
            End Using
        End Using
        ' retornar la respuesta
        Return tResp
    End Function

    ' ************************************************************************************
    ' ******************** Ejecutar un comando sql escalar *******************************
    ' ************************************************************************************
    Public Function EjecutarEscalarConTransaccion(generarConexion As Boolean, cerrarConexion As Boolean, conTransaccion As Boolean, finTransaccion As Boolean, Optional cadenaConexion As String = "") As Object
        ' respuesta
        Dim resp As Object = Nothing
        ' crar la conexión
        If generarConexion Then
            ' The flags let several calls share one connection and transaction. The first call
            ' creates it, and the one with finTransaccion and cerrarConexion ends it.
            If Not CrearConexion(True, conTransaccion, cadenaConexion) Then
                Return resp
            End If
        End If
        Try
            ' abrir la conexión si hace falta
            If conexion.State = 0 Then conexion.Open()
            ' crear el comando
            comando = New OleDbCommand(comandoSql, conexion)
            ' usar el comando
            Using comando
                ' esta dentro o no de una transacción
                If conTransaccion Then comando.Transaction = transaccion
                ' generar los parámetros
                If Not listaParametros Is Nothing Then
                    For Each item As KeyValuePair(Of String, Object) In listaParametros
                        comando.Parameters.AddWithValue(item.Key, item.Value)
                    Next
                End If
                ' ejecutar la consulta
                resp = comando.ExecuteScalar
            End Using
            ' confirmar transacción
            If conTransaccion And finTransaccion Then
                ' Commits only when this call is marked as the last step of the transaction.
                transaccion.Commit()
            End If
            ' cerrar la conexión si procede
            If cerrarConexion Then
                conexion.Close()
            End If
        Catch ex As Exception
            ' abortar transacción
            If conTransaccion Then transaccion.Rollback()
            ' cerrar la conección con la base de datos
            conexion.Close()
            ' -1 marks the failure: a statement without a result also returns Nothing.
            resp = -1
            MsgBox("Ha ocurrido un error al ejecutar una consulta a la base de datos.", MsgBoxStyle.Critical)
            SalvarError("ClassBD->EjecutarEscalarConTransaccion" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try
        ' retornar respuesta
        Return resp
    End Function

    ' ************************************************************************************
    ' ******************** Ejecutar un comando sql *************************************
    ' ************************************************************************************
    Public Function EjecutarComandoConTrasaccion(Optional generarConexion As Boolean = False, Optional cerrarConexion As Boolean = False, Optional conTransaccion As Boolean = True, Optional finTransaccion As Boolean = False, Optional retornarUltimoId As Boolean = False, Optional cadenaConexion As String = "") As Integer
        ' inicializar el respose
        Dim resp As Integer = 0
        ' crar la conexión
        If generarConexion Then
            If Not CrearConexion(True, conTransaccion, cadenaConexion) Then
                Return resp
            End If
        End If
        ' protección
        Try
            ' abrir la conexión si hace falta
            If conexion.State = 0 Then conexion.Open()
            ' crear el comando
            comando = New OleDbCommand(comandoSql, conexion)
            ' usar el comando
            Using comando
                ' esta dentro o no de una transacción
                If conTransaccion Then comando.Transaction = transaccion
                ' generar los parámetros
                If Not listaParametros Is Nothing Then
                    For Each item As KeyValuePair(Of String, Object) In listaParametros
                        comando.Parameters.AddWithValue(item.Key, item.Value)
                    Next
                End If
                '  ejecutar el comando
                resp = comando.ExecuteNonQuery
                ' hay que retornar el PK
                If resp > 0 Then
                    If retornarUltimoId Then
                        ' Access keeps @@IDENTITY per connection. It must run on the same open
                        ' connection and transaction as the insert to return that insert's
                        ' autonumber. When it runs, the row count in resp is replaced by the new
                        ' id.
                        comando = New OleDbCommand("SELECT @@IDENTITY;", conexion)
                        Using comando
                            If conTransaccion Then comando.Transaction = transaccion
                            respEscalar = comando.ExecuteScalar
                            If Not respEscalar Is Nothing Then
                                resp = CInt(respEscalar)
                            Else
                                resp = 0
                            End If
                        End Using
                    End If
                End If
            End Using
            ' ¿se confirma toda la transacción?
            If conTransaccion And finTransaccion Then
                transaccion.Commit()
            End If
            ' cerrar la conexión si procede
            If cerrarConexion Then
                conexion.Close()
            End If
        Catch ex As Exception
            ' hubo error, informar
            resp = -1
            ' On failure the transaction and connection are left as they are, and no message box
            ' is shown. The caller decides commit or rollback, for example through CerrarConexion.
            ' Results: rows affected, or the new id; 0 for no rows or a failed connection; -1 on
            ' exception.
            SalvarError("ClassBD->EjecutarComandoConTrasaccion" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try
        ' retornar la respuesta
        Return resp
    End Function

    ' ****************************************************************************************************************
    ' ******************** Graba el contenido de un DataSet en una tabla de la base de datos *************************
    '    tablaNombre      :     Nombre de la tabla que guarda los registros que serán modificados
    '    instSql          :     Consulta que permitirá sincronizar los datos grabados en lel DataSet,
    '                           debe contener los parámetros necesarios
    '    listaParametros  :     Lista de parámetros usados por la consulta SQL para modificar la base de datos 
    '                           Se envía con [Nothing] si la consulta no usa parámetros
    '    operacion        :      Puede ser [D],[U] o [I] (Borrar, actualizar o insertar)
    '    generarConexion  :      Se debe o no generar una conexión a la base de datos para grabar el jconjunto de datos
    '    cerrarConexion   :      Debe o no cerrarse la conexión luego de hacer la grabación del conjunto de datos
    '    conTransaccion   :      Debe o no iniciarse, dejarse abierta o finalizarse la transacción iniciada
    '    finTransaccion   :      Debe o no finalizarse la transacción, puede dejarse una transacción iniciada en otra
    '                            instancia de este mismo proceso
    '    cadenaConexion   :      Cadena de conexión a la base de datos que se usará para crear la conexión, si se envía 
    '                            con [Vbnullstring] usará una por defecto
    '    queDS            :      Conjunto de Datos que se usar paramodificar la fuente de datos, 
    '                            se enviar con [Nothing] para usar el DS Común de la aplicación
    ' *****************************************************************************************************************
    Public Function GrabaConjuntoRegistros(tablaNombre As String, instSql As String, listaParametros As Dictionary(Of String, Object),
                      operacion As String, generarConexion As Boolean, cerrarConexion As Boolean, conTransaccion As Boolean,
                      finTransaccion As Boolean, Optional cadenaConexion As String = "", Optional queDS As DataSet = Nothing) As Boolean
        ' inicialar la respuesta
        Dim resp As Boolean = False
        ' crar la conexión
        If generarConexion Then
            If Not CrearConexion(True, conTransaccion, cadenaConexion) Then
                Return resp
            End If
        End If
        ' usar protección por la transación
        Try
            ' crear el comando
            comando = New OleDbCommand
            Using comando
                ' inicializar el comando SQL
                comando.CommandText = instSql
                ' asignar la cadena de conexión al comando
                comando.Connection = conexion
                ' si es transacción
                If conTransaccion Then comando.Transaction = transaccion
                ' generar los parámetros
                If Not listaParametros Is Nothing Then
                    For Each item As KeyValuePair(Of String, Object) In listaParametros
                        comando.Parameters.AddWithValue(item.Key, item.Value)
                    Next
                End If
                ' inicializar el adaptador
                adaptador = New OleDbDataAdapter(comando)
                Using adaptador
                    ' crear el comando generador (siempre para que sepa el tipo de comando que ejecutará)
                    constructor = New OleDbCommandBuilder(adaptador)
                    Using constructor
                        ' preferencias para las actualizaciones
                        constructor.ConflictOption = ConflictOption.OverwriteChanges
                        ' grbar los datos
                        If queDS IsNot Nothing Then
                            ' Only rows in the Added, Modified or Deleted state are sent.
                            ' tablaNombre must be the name the table has in that DataSet.
                            adaptador.Update(queDS, tablaNombre)
                        Else
                            adaptador.Update(DScomun, tablaNombre)
                        End If
                    End Using
                End Using
            End Using
            ' ¿se confirma toda la transacción?
            If conTransaccion And finTransaccion Then
                ' Committed only after Update finished for every changed row, so a failure on any
                ' row rolls back the whole set.
                transaccion.Commit()
            End If
            ' cerrar la conexión si procede
            If cerrarConexion Then
                conexion.Close()
            End If
            ' grabers ok
            resp = True
        Catch ex As Exception
            ' abortar transacción
            If conTransaccion Then transaccion.Rollback()
            ' cerrar la conección con la base de datos
            conexion.Close()
            MsgBox("Ha ocurrido un error al grabar un conjunto de registros.", MsgBoxStyle.Critical)
            SalvarError(ex.Message)
        End Try
        ' retornar la respuesta
        Return resp
    End Function

    ' ************************************************************************************
    ' ********** Retornar un solo registro desde un comando sql **************************
    ' ************************************************************************************
    Public Function ObtenerRegistro() As KeyValuePair(Of Boolean, DataRow)
        ' inicializar el datatable
        Dim resp As DataTable = Nothing
        Dim salida As KeyValuePair(Of Boolean, DataRow) = New KeyValuePair(Of Boolean, DataRow)(False, Nothing)
        ' iniciar una conexión a la base de datos
        Dim conexionLevemente As OleDbConnection = Nothing
        ' Always uses its own connection on ccMain, independent of conexion and any pending
        ' transaccion.
        conexionLevemente = New OleDbConnection(ccMain)
        Using conexionLevemente
            Try
                conexionLevemente.Open()
                comando = New OleDbCommand(comandoSql, conexionLevemente)
                Using comando
                    ' generar los parámetros
                    If Not listaParametros Is Nothing Then
                        For Each item As KeyValuePair(Of String, Object) In listaParametros
                            comando.Parameters.AddWithValue(item.Key, item.Value)
                        Next
                    End If
                    adaptador = New OleDbDataAdapter(comando)
                    Using adaptador
                        resp = New DataTable
                        adaptador.Fill(resp)
                    End Using
                End Using
                Using resp
                    If resp IsNot Nothing AndAlso resp.Rows.Count > 0 Then
                        ' Only the first row is returned when several match.
                        salida = New KeyValuePair(Of Boolean, DataRow)(False, resp.Rows(0))
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Ha ocurrido un error al obtener un registro desde la base de datos.", MsgBoxStyle.Critical)
                SalvarError("ClassBD->ObtenerRegistro" & vbCrLf & comandoSql & vbCrLf & ex.Message)
                ' Key True marks an error, distinguishing it from a query that found no row.
                salida = New KeyValuePair(Of Boolean, DataRow)(True, Nothing)
            End Try
        End Using
        Return salida
    End Function

    ' ************************************************************************************
    ' ********** Retornar un solo registro desde un comando sql usando una conexión
    ' ********** ya abierta en curso *****************************************************
    ' ************************************************************************************
    Public Function ObtenerRegistroConConexion(conTransaccion As Boolean) As KeyValuePair(Of Boolean, DataRow)
        ' inicializar el datatable
        Dim resp As DataTable = New DataTable
        ' Needs conexion already created by CrearConexion. With conTransaccion True it must carry
        ' the open transaccion.
        Dim salida As KeyValuePair(Of Boolean, DataRow) = New KeyValuePair(Of Boolean, DataRow)(False, Nothing)
        Try
            comando = New OleDbCommand(comandoSql, conexion)
            Using comando
                ' esta dentro o no de una transacción
                If conTransaccion Then comando.Transaction = transaccion
                ' generar los parámetros
                If Not listaParametros Is Nothing Then
                    For Each item As KeyValuePair(Of String, Object) In listaParametros
                        comando.Parameters.AddWithValue(item.Key, item.Value)
                    Next
                End If
                ' inicializar el adaptador
                adaptador = New OleDbDataAdapter(comando)
                Using adaptador
                    ' generar un conjunto de registros
                    adaptador.Fill(resp)
                End Using
            End Using
            Using resp
                If resp IsNot Nothing AndAlso resp.Rows.Count > 0 Then
                    salida = New KeyValuePair(Of Boolean, DataRow)(False, resp.Rows(0))
                End If
            End Using
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al obtener un registro desde la base de datos.", MsgBoxStyle.Critical)
            SalvarError(ex.Message)
            salida = New KeyValuePair(Of Boolean, DataRow)(True, Nothing)
        End Try
        ' retornar la respuesta
        Return salida
    End Function

    ' ************************************************************************************
    ' ********** Ejecutar un comando sql para retornar un valor escalar ******************
    ' ************************************************************************************
    Public Function EjecutarEscalar(Optional cadenaConexion As String = "") As Object
        ' variable de respuesta
        Dim resp As Object = Nothing
        ' crar la conexión
        If CrearConexion(True, False, cadenaConexion) Then
            ' usar la conexión
            Using conexion
                Try
                    ' crear el comando
                    comando = New OleDbCommand(comandoSql, conexion)
                    Using comando
                        ' generar los parámetros
                        If Not listaParametros Is Nothing Then
                            For Each item As KeyValuePair(Of String, Object) In listaParametros
                                comando.Parameters.AddWithValue(item.Key, item.Value)
                            Next
                        End If
                        ' ejecutar la consulta
                        resp = comando.ExecuteScalar
                    End Using
                Catch ex As Exception
                    MsgBox("Se ha producido un error al ejecutar una consulta a la base de datos.", MsgBoxStyle.Critical)
                    SalvarError("ClassBD :: EjecutarEscalar" & vbCrLf & comandoSql & vbCrLf & ex.Message)
                    ' The string "ERROR" marks a failure. Nothing comes back when the connection
                    ' cannot be created or the query returns no rows.
                    resp = "ERROR"
                End Try
            End Using
        End If
        ' retornar el resultado
        Return resp
    End Function

    ' ************************************************************************************
    ' ********** Ejecutar un comando sql *************************************************
    ' ************************************************************************************
    Public Function EjecutarComando(Optional retornaIdInserccion As Boolean = False, Optional cadenaConexion As String = "") As Integer
        Dim resp As Integer = 0
        ' crar la conexión
        If CrearConexion(True, False, cadenaConexion) Then
            ' usar la conexión
            Using conexion
                Try
                    ' crear el comando
                    comando = New OleDbCommand(comandoSql, conexion)
                    Using comando
                        ' generar los parámetros
                        If Not listaParametros Is Nothing Then
                            For Each item As KeyValuePair(Of String, Object) In listaParametros
                                comando.Parameters.AddWithValue(item.Key, item.Value)
                            Next
                        End If
                        '  ejecutar el comando
                        resp = comando.ExecuteNonQuery
                    End Using
                    ' hay que retornar el PK
                    If retornaIdInserccion And resp > 0 Then
                        ' Runs while conexion is still open from the insert, since @@IDENTITY is
                        ' only meaningful on the connection that inserted.
                        comando = New OleDbCommand("SELECT @@IDENTITY", conexion)
                        Using comando
                            respEscalar = comando.ExecuteScalar
                            If Not respEscalar Is Nothing Then
                                resp = CInt(respEscalar)
                            Else
                                resp = 0
                            End If
                        End Using
                    End If
                Catch ex As Exception
                    MsgBox("Se ha producido un error al ejecutar el comando.", MsgBoxStyle.Critical)
                    SalvarError("ClassBD->EjecutarComando" & vbCrLf & ex.Message & vbCrLf & comandoSql)
                    ' -1 marks an exception. 0 means no rows were affected or the connection could
                    ' not be created.
                    resp = -1
                End Try
            End Using
        End If
        ' vovler
        Return resp
    End Function


    ' ************************************************************************************
    ' ********** Probar una conexión con la base de datos ********************************
    ' ************************************************************************************
    Public Function ProbarConexion(cadenaConexion As String) As String
        Dim salida As String = ""
        Try
            ' Crear la cadena de conexión
            If String.IsNullOrEmpty(cadenaConexion) Then
                ' Replaces the shared conexion field, which is disposed when the test ends.
                conexion = New OleDbConnection(ccMain)
            Else
                conexion = New OleDbConnection(cadenaConexion)
            End If
            ' Abrir y cerrar la conexión
            Using conexion
                ' Abrir la conexión
                conexion.Open()
            End Using
            salida = "OK"
        Catch ex As Exception
            ' An error naming the ACE.OLEDB provider is reported as "FALTA MOTOR" without a
            ' message box, so the caller can handle it. Other failures return an empty string.
            If InStr(ex.Message.ToUpper, "ACE.OLEDB") > 0 Then
                salida = "FALTA MOTOR"
            Else
                MsgBox("Se ha producido un error al probar la conexión con la base de datos", MsgBoxStyle.Critical)
                SalvarError("ClassBD :: ProbarConexion" & vbCrLf & ex.Message)
            End If
        End Try
        Return salida
    End Function

    ' ************************************************************************************
    ' ***************************** Obtener una tabla de la base de datos ****************
    ' ************************************************************************************
    Public Function ObtenerTabla(queTabla As String, conPK As Boolean, guardarDS As Boolean, Optional cadenaConexion As String = "", Optional ordenarPor As String = "") As DataTable
        ' inicializar el datatable
        Dim resp As New DataTable
        ' verificar el sql
        Dim sql As String = ""
        ' Table and column names cannot be OleDb parameters, so queTabla and ordenarPor go into
        ' the SQL text as given.
        sql = String.Format("SELECT * FROM {0}", queTabla)
        If Not String.IsNullOrEmpty(ordenarPor) Then
            sql += String.Format(" ORDER BY {0}", ordenarPor)
        End If
        ' crar la conexión
        If CrearConexion(False, False, cadenaConexion) Then
            ' usar la conexión
            Using conexion
                Try
                    ' crear adaptador
                    adaptador = New OleDbDataAdapter(sql, conexion)
                    Using adaptador
                        ' verificar si se retornará el PK
                        If conPK Then
                            adaptador.MissingSchemaAction = MissingSchemaAction.AddWithKey
                        End If
                        ' si es una actulización para el DS comun
                        If guardarDS Then
                            ' Cleared before refilling so the shared table in DScomun holds only
                            ' the fresh rows.
                            If DScomun.Tables(queTabla) IsNot Nothing Then
                                If DScomun.Tables(queTabla).Rows.Count > 0 Then
                                    DScomun.Tables(queTabla).Clear()
                                End If
                            End If
                            adaptador.Fill(DScomun, queTabla)
                            resp = DScomun.Tables(queTabla)
                        Else
                            adaptador.Fill(resp)
                        End If
                    End Using
                Catch ex As Exception
                    ' On failure an empty table is returned, not Nothing.
                    MsgBox("Ha ocurrido un error al obtener la tabla desde la base de datos.", MsgBoxStyle.Critical)
                    SalvarError("ClassBD :: ObtenerTabla" & vbCrLf & sql & vbCrLf & ex.Message)
                End Try
            End Using
        End If
        ' retornar la respuesta
        Return resp
    End Function

    ' ************************************************************************************
    ' ***************************** Obtiene el ultimo número de un documento *************
    ' ************************************************************************************
    Public Function ObtenerNumeroDocumento(conConexion As Boolean, tipo As String) As Integer
        ' 0 is returned when the own connection cannot be opened. -1 is returned for a failed read
        ' or update.
        Dim resp As Integer = 0
        Dim nuevaLista As String = ""
        Dim arrayDigitos() As String = Nothing
        Dim bandNumerosLibres As Byte = 0
        ' si conConexion es false deberá abrirse una conexion, luego se cerrará y se enviará a actualizar la fecha de ultima contabilización
        If Not conConexion Then
            ' With conConexion False this opens its own connection and transaction. Nothing falls
            ' back to ccMain. With True, the caller must already have conexion open with
            ' transaccion started, because the read and the updates below both use them.
            If Not CrearConexion(True, True, Nothing) Then
                Return resp
            End If
        End If
        ' obtener el número del ultimo documento 
        comandoSql = "SELECT Numero,NumerosLibres FROM CONTADORES WHERE Documento=@pTipo"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pTipo", tipo)
        ' se obtiene así porque la función que obtiene un registro diseñada exclusivamente para comunicar configuracion general usa una cadena  distinta y no funciona para esta consulta
        respObtenerRegistro = ObtenerRegistroConConexion(True)
        ' Key True means the read failed, so -1 is returned.
        If respObtenerRegistro.Key Then
            If conConexion = False Then
                CerrarConexion(True, False)
            End If
            Return -1
        Else
            drRegistro = respObtenerRegistro.Value
            ' There is no CONTADORES row for tipo.
            If drRegistro Is Nothing Then
                If conConexion = False Then
                    CerrarConexion(True, False)
                End If
                Return -1
            Else
                ' chequear los números libres
                If IsDBNull(drRegistro("NumerosLibres")) = False Then
                    nuevaLista = CStr(drRegistro("NumerosLibres")).Trim
                    If nuevaLista.Length = 0 Then
                        resp = CInt(drRegistro("Numero")) + 1
                    Else
                        bandNumerosLibres = 1
                        ' hay números libres
                        arrayDigitos = nuevaLista.Split(";"c)
                        ' usar de inmediato el primer número libre
                        ' el nuevo listado o cadena de números libres estará formado por el resto de los números
                        nuevaLista = ""
                        ' Takes the first free number and rebuilds the list from the rest.
                        ' Example: NumerosLibres "15;22;30" gives resp = 15 and nuevaLista =
                        ' "22;30". A single entry "15" gives 15 and an empty list, which later
                        ' calls treat as no free numbers. Each item must convert with CInt once it
                        ' becomes first, or the exception reaches the caller.
                        For i As Integer = 0 To arrayDigitos.Length - 1
                            If i = 0 Then
                                resp = CInt(arrayDigitos(i))
                            ElseIf i = 1 Then
                                nuevaLista = arrayDigitos(i)
                            Else
                                nuevaLista += ";" & arrayDigitos(i)
                            End If
                        Next
                    End If
                Else
                    resp = CInt(drRegistro("Numero")) + 1
                End If
                ' A number that is not positive is not recorded in CONTADORES.
                If resp > 0 Then
                    ' Only one column is written. A reused free number leaves Numero unchanged,
                    ' and a new number leaves the list unchanged. Example: Numero 41 with no free
                    ' numbers gives 42, and 42 is stored as Numero.
                    If bandNumerosLibres = 0 Then
                        ' actualizar el registro
                        comandoSql = "UPDATE CONTADORES SET Numero=@pNumero WHERE Documento=@pTipo"
                        listaParametros = New Dictionary(Of String, Object)
                        ' Added in the same order as the placeholders in the UPDATE text, because
                        ' binding is positional.
                        listaParametros.Add("@pNumero", resp)
                        listaParametros.Add("@pTipo", tipo)
                        ' The update joins the open transaction and does not commit it. The commit
                        ' happens in CerrarConexion below, or in the caller when conConexion is
                        ' True. A result of 0 means no CONTADORES row was updated, and -1 a failure.
                        respComando = EjecutarComandoConTrasaccion(False, False, True, False)
                        If respComando <= 0 Then
                            resp = -1
                        End If
                    Else
                        ' actualizar el registro
                        comandoSql = "UPDATE CONTADORES SET NumerosLibres=@pNumerosLibres WHERE Documento=@pTipo"
                        listaParametros = New Dictionary(Of String, Object)
                        listaParametros.Add("@pNumerosLibres", nuevaLista)
                        listaParametros.Add("@pTipo", tipo)
                        respComando = EjecutarComandoConTrasaccion(False, False, True, False)
                        If respComando <= 0 Then
                            resp = -1
                        End If
                    End If
                End If
                ' esta tambien debe confirmar la transaccion
                If Not conConexion Then
                    ' With its own connection, the number is kept only if the commit succeeds. A
                    ' non-positive result rolls back, so no counter change is stored.
                    If resp > 0 Then
                        If CerrarConexion(True, True) = False Then
                            resp = -1
                        End If
                    Else
                        CerrarConexion(True, False)
                    End If
                End If
            End If
        End If
        ' retornar el resultado
        Return resp
    End Function

#End Region


End Class
