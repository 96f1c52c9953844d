' STAND-IN for System.Data.OleDb with the Access engine (Provider=Microsoft.ACE.OLEDB.12.0), which cannot be had here:
' Mono's OleDb throws NotImplementedException on Open. Only the members GesFacProMini.ClassBD calls are present. The work
' is handed to SQLite through Mono.Data.Sqlite: the connection string's Data Source names the database file, which is a
' SQLite file (the Provider and the Jet password are not used). The SQL the code sends is given Access's meaning here:
' SELECT @@IDENTITY, DELETE * FROM, SELECT TOP n, @names bound by position in order of first appearance (a name used
' twice is one parameter, surplus values are ignored), and a date written as text into a date column. True/False and
' case-insensitive text (COLLATE NOCASE in the schema) SQLite gives by itself. Compiled into GesFacProMini (Friend), so
' Visual Basic takes these classes over System.Data's types of the same name.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(cadenaConexion As String)
            Dim origen As String = ""
            For Each parte As String In cadenaConexion.Split(";"c)
                Dim igual As Integer = parte.IndexOf("="c)
                If igual > 0 AndAlso parte.Substring(0, igual).Trim.ToLower = "data source" Then origen = parte.Substring(igual + 1).Trim
            Next
            ' Access opens only a file that exists; the Windows path is read with "/" for "\".
            Dim cadena As New SqliteConnectionStringBuilder With {.DataSource = origen.Replace("\", "/"), .FailIfMissing = True}
            Sqlite = New SqliteConnection(cadena.ConnectionString)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Sqlite.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub
    End Class

    Friend Class OleDbTransaction
        Friend ReadOnly Sqlite As SqliteTransaction

        Friend Sub New(transaccion As SqliteTransaction)
            Sqlite = transaccion
        End Sub

        Public Sub Commit()
            Sqlite.Commit()
        End Sub

        Public Sub Rollback()
            Sqlite.Rollback()
        End Sub
    End Class

    Friend Class OleDbParameterCollection
        ' OleDb binds by position: only the order of the values counts, not their names.
        Friend ReadOnly Valores As New List(Of Object)

        Public Sub AddWithValue(nombre As String, valor As Object)
            Valores.Add(valor)
        End Sub
    End Class

    Friend Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(sql As String, conexion As OleDbConnection)
            CommandText = sql
            Connection = conexion
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using comando As SqliteCommand = ComandoSqlite()
                Return comando.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using comando As SqliteCommand = ComandoSqlite()
                Return comando.ExecuteScalar()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' A string literal, a [name] or a parameter @name (group 1); @@IDENTITY is no parameter.
        Private Shared ReadOnly elementos As New Regex("'(?:[^']|'')*'|""(?:[^""]|"""")*""|\[[^\]]*\]|(?<!@)@(\w+)")

        ''' <summary>The SQLite command for CommandText in Access's meaning, with the values bound.</summary>
        Friend Function ComandoSqlite() As SqliteCommand
            Dim sql As String = Regex.Replace(CommandText, "@@IDENTITY", "last_insert_rowid()", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim top As Match = Regex.Match(sql, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*?)[\s;]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If top.Success Then sql = String.Format("SELECT {0} LIMIT {1}", top.Groups(2).Value, top.Groups(1).Value)
            ' Each distinct name (case aside) is one parameter, numbered in order of first appearance.
            Dim nombres As New List(Of String)
            sql = elementos.Replace(sql, Function(m As Match)
                                             If Not m.Groups(1).Success Then Return m.Value
                                             Dim nombre As String = m.Groups(1).Value.ToUpperInvariant
                                             If Not nombres.Contains(nombre) Then nombres.Add(nombre)
                                             Return "@p" & (nombres.IndexOf(nombre) + 1).ToString
                                         End Function)
            Dim comando As New SqliteCommand(sql, Connection.Sqlite)
            ' A transaction already committed or rolled back counts as none, as in OleDb.
            If Transaction IsNot Nothing AndAlso Transaction.Sqlite.Connection IsNot Nothing Then comando.Transaction = Transaction.Sqlite
            Dim columnas As Dictionary(Of String, String) = ColumnasDeParametros()
            For i As Integer = 0 To Math.Min(nombres.Count, Parameters.Valores.Count) - 1
                Dim valor As Object = Parameters.Valores(i)
                Dim fecha As Date
                If TypeOf valor Is String AndAlso Date.TryParse(CStr(valor), fecha) AndAlso columnas.ContainsKey(nombres(i)) AndAlso EsColumnaFecha(columnas(nombres(i))) Then valor = fecha
                comando.Parameters.Add(New SqliteParameter("@p" & (i + 1).ToString, If(valor, DBNull.Value)))
            Next
            Return comando
        End Function

        ''' <summary>For each parameter name, the column it is written to or compared with in CommandText.</summary>
        Private Function ColumnasDeParametros() As Dictionary(Of String, String)
            Dim columnas As New Dictionary(Of String, String)
            For Each m As Match In Regex.Matches(CommandText, "(\w+)\]?\s*(?:[<>=]{1,2}|\bBETWEEN\b)\s*@(\w+)(?:\s+AND\s+@(\w+))?", RegexOptions.IgnoreCase)
                columnas(m.Groups(2).Value.ToUpperInvariant) = m.Groups(1).Value
                If m.Groups(3).Success Then columnas(m.Groups(3).Value.ToUpperInvariant) = m.Groups(1).Value
            Next
            Dim insercion As Match = Regex.Match(CommandText, "\(([^()]*)\)\s*VALUES\s*\(([^()]*)\)", RegexOptions.IgnoreCase)
            If insercion.Success Then
                Dim nombres() As String = insercion.Groups(1).Value.Split(","c), valores() As String = insercion.Groups(2).Value.Split(","c)
                For i As Integer = 0 To Math.Min(nombres.Length, valores.Length) - 1
                    If valores(i).Trim.StartsWith("@") Then columnas(valores(i).Trim.Substring(1).ToUpperInvariant) = nombres(i).Trim(" "c, "["c, "]"c)
                Next
            End If
            Return columnas
        End Function

        ''' <summary>True when a table of the database declares a column of that name as a date.</summary>
        Private Function EsColumnaFecha(columna As String) As Boolean
            Using consulta As New SqliteCommand("SELECT COUNT(*) FROM sqlite_master m, pragma_table_info(m.name) c " &
                                                "WHERE m.type = 'table' AND c.name = @columna COLLATE NOCASE AND c.type LIKE 'DATE%'", Connection.Sqlite)
                consulta.Parameters.Add(New SqliteParameter("@columna", columna))
                Dim abierta As Boolean = Connection.Sqlite.State = ConnectionState.Open
                If Not abierta Then Connection.Sqlite.Open()
                Try
                    Return CLng(consulta.ExecuteScalar()) > 0
                Finally
                    If Not abierta Then Connection.Sqlite.Close()
                End Try
            End Using
        End Function
    End Class

    Friend Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly comando As OleDbCommand
        Friend Constructor As OleDbCommandBuilder
        Public Property MissingSchemaAction As MissingSchemaAction = MissingSchemaAction.Add

        Public Sub New(comandoSeleccion As OleDbCommand)
            comando = comandoSeleccion
        End Sub

        Public Sub New(sql As String, conexion As OleDbConnection)
            Me.New(New OleDbCommand(sql, conexion))
        End Sub

        Public Function Fill(tabla As DataTable) As Integer
            Using adaptador As SqliteDataAdapter = AdaptadorSqlite()
                Return adaptador.Fill(tabla)
            End Using
        End Function

        Public Function Fill(conjunto As DataSet, nombreTabla As String) As Integer
            Using adaptador As SqliteDataAdapter = AdaptadorSqlite()
                Return adaptador.Fill(conjunto, nombreTabla)
            End Using
        End Function

        ''' <summary>Writes the added, changed and deleted rows with the commands the command builder makes.</summary>
        Public Function Update(conjunto As DataSet, nombreTabla As String) As Integer
            Using adaptador As SqliteDataAdapter = AdaptadorSqlite(), constructorSqlite As New SqliteCommandBuilder(adaptador)
                If Constructor IsNot Nothing Then constructorSqlite.ConflictOption = Constructor.ConflictOption
                Return adaptador.Update(conjunto, nombreTabla)
            End Using
        End Function

        Private Function AdaptadorSqlite() As SqliteDataAdapter
            Return New SqliteDataAdapter(comando.ComandoSqlite()) With {.MissingSchemaAction = MissingSchemaAction}
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class OleDbCommandBuilder
        Implements IDisposable

        Public Property ConflictOption As ConflictOption = ConflictOption.CompareAllSearchableValues

        Public Sub New(adaptador As OleDbDataAdapter)
            adaptador.Constructor = Me
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
