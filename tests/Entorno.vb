''' <summary>
''' What the tests share: a data folder made by scripts/datos on an empty SystemDrive beside the tests, fresh copies
''' of its databases, and message boxes closed at once, so that a failing test fails instead of waiting.
''' </summary>
Public Module Entorno
    Public ReadOnly Raiz As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly Unidad As String = DatosNuevos()

    Private Function DatosNuevos() As String
        Dim carpeta As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "datos")
        If Directory.Exists(carpeta) Then Directory.Delete(carpeta, True)
        Dim inicio As New ProcessStartInfo("bash", Path.Combine(Raiz, "scripts", "datos")) With {.UseShellExecute = False}
        inicio.EnvironmentVariables("SystemDrive") = carpeta
        Using proceso As Process = Process.Start(inicio)
            proceso.WaitForExit()
        End Using
        Return carpeta
    End Function

    ''' <summary>A fresh copy of the database carpeta\Base\inicial, as an Access connection string.</summary>
    Public Function Copia(carpeta As String, inicial As String) As String
        Dim archivo As String = carpeta & Guid.NewGuid.ToString("N") & ".accdb"
        File.Copy(carpeta & "Base\" & inicial, archivo)
        Return "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & archivo & ";" & GesFacProMini.ModuleMain.pCredenciales
    End Function

    Private ReadOnly cierraMensajes As New Threading.Timer(
        Sub()
            For Each ventana As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                If ventana.IsHandleCreated AndAlso ventana.GetType.Name = "MessageBoxForm" Then ventana.BeginInvoke(New Action(AddressOf ventana.Close))
            Next
        End Sub, Nothing, 500, 500)
End Module
