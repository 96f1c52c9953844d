' STAND-IN for Compactador2012.exe, the outside program OdonGes starts from %SystemDrive%\Lanletec\Utilidades\ when the
' server station closes (FormMain.CerrarAplicacion): "/ruta=<data folder> /basedatos=<database file> /clave=DEFECTO".
' It compacts that database, which here is a SQLite file (see stubs/OleDb), with VACUUM through Mono.Data.Sqlite,
' waiting while OdonGes still holds it. /clave is not used.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Module Compactador

    Function Main(argumentos As String()) As Integer
        ' The values are not quoted by OdonGes, so a folder may hold spaces: each value runs up to the next " /name=".
        Dim valores As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(String.Join(" ", argumentos), "/(\w+)=(.*?)(?=\s+/\w+=|$)")
            valores(m.Groups(1).Value.ToLower) = m.Groups(2).Value
        Next
        If Not valores.ContainsKey("ruta") OrElse Not valores.ContainsKey("basedatos") Then
            Console.Error.WriteLine("Uso: Compactador2012 /ruta=<carpeta> /basedatos=<archivo> /clave=<clave>")
            Return 1
        End If
        Dim ruta As String = valores("ruta")
        If Not ruta.EndsWith("\") AndAlso Not ruta.EndsWith("/") Then ruta &= "\"
        Dim cadena As New SqliteConnectionStringBuilder With {.DataSource = (ruta & valores("basedatos")).Replace("\", "/"), .FailIfMissing = True, .DefaultTimeout = 60}
        Try
            Using conexion As New SqliteConnection(cadena.ConnectionString)
                conexion.Open()
                Using orden As SqliteCommand = conexion.CreateCommand()
                    orden.CommandText = "VACUUM"
                    orden.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try
        Return 0
    End Function

End Module
