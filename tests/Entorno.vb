''' <summary>
''' What the tests share: a data folder made by scripts/datos on an empty SystemDrive beside the tests, fresh copies
''' of its databases, message boxes closed at once, so that a failing test fails instead of waiting, and xdotool for the
''' programs the tests run as processes.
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

    ''' <summary>
    ''' A built exe under mono as the start scripts run it (MONO_IOMAP, LANG), with its data folder on unidad when one is
    ''' given; callers may add to its environment before they start it.
    ''' </summary>
    Public Function Programa(exe As String, unidad As String) As ProcessStartInfo
        Dim inicio As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False}
        If unidad IsNot Nothing Then inicio.EnvironmentVariables("SystemDrive") = unidad
        inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        inicio.EnvironmentVariables("LANG") = "es_ES.UTF-8"
        Return inicio
    End Function

    ''' <summary>The built OdonGes.exe started on unidad.</summary>
    Public Function ArrancarOdonGes(unidad As String) As Process
        Return Process.Start(Programa(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OdonGes.exe"), unidad))
    End Function

    ''' <summary>OdonGes started on unidad (a demo database) and entered as DR. DEMO, the login's first user.</summary>
    Public Function EntrarComoDemo(unidad As String) As Process
        Dim odonGes As Process = ArrancarOdonGes(unidad)
        IdentificarseComoDemo()
        Return odonGes
    End Function

    ''' <summary>The login, when it shows, answered with DR. DEMO's password typed in its box.</summary>
    Public Sub IdentificarseComoDemo()
        Dim identificacion As String = Ventana("^Identificaci")
        Assert.NotEqual("", identificacion)
        ' A click in the password box: the window may come up without the focus
        Xdotool($"mousemove --window {identificacion} 242 52 click 1")
        Xdotool("type demo")
        Xdotool("key Return")
    End Sub

    ''' <summary>xdotool on the runner's X display, for the programs the tests run as processes.</summary>
    Public Function Xdotool(argumentos As String) As String
        Using proceso = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim salida = proceso.StandardOutput.ReadToEnd()
            proceso.WaitForExit()
            Return salida.Trim()
        End Using
    End Function

    ''' <summary>The window (control) whose text fits the pattern, waiting up to 30 s for it; "" if none shows.</summary>
    Public Function Ventana(patron As String) As String
        For intento = 1 To 150
            Dim encontrada = Xdotool("search --onlyvisible --name """ & patron & """")
            If encontrada <> "" Then Return encontrada.Split(ChrW(10))(0)
            Threading.Thread.Sleep(200)
        Next
        Return ""
    End Function

    Public Sub Pulsar(patron As String)
        Dim ventanaBoton = Ventana(patron)
        Assert.NotEqual("", ventanaBoton)
        Xdotool("mousemove --window " & ventanaBoton & " 10 5 click 1")
    End Sub

    ''' <summary>Runs accion on the window of type T as soon as it is on screen (a modal dialog the code opens and waits for).</summary>
    Public Sub AlAbrirse(Of T As Windows.Forms.Form)(accion As Action(Of T))
        Dim reloj As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler reloj.Tick,
            Sub()
                Dim abierto As T = Windows.Forms.Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                If abierto Is Nothing Then Return
                reloj.Dispose()
                accion(abierto)
            End Sub
        reloj.Start()
    End Sub

    ''' <summary>The answer the message boxes get: None closes them; a test that must answer Yes sets it and puts it back.</summary>
    Public Respuesta As Windows.Forms.DialogResult = Windows.Forms.DialogResult.None

    Private ReadOnly cierraMensajes As New Threading.Timer(
        Sub()
            For Each ventana As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                If ventana.IsHandleCreated AndAlso ventana.GetType.Name = "MessageBoxForm" Then ventana.BeginInvoke(
                    New Action(Sub() If Respuesta = Windows.Forms.DialogResult.None Then ventana.Close() Else ventana.DialogResult = Respuesta))
            Next
        End Sub, Nothing, 500, 500)
End Module
