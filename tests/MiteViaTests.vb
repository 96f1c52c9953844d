' MiteVia's jobs as a user does them: the built MiteVia.exe runs as its own process (its End and MsgBox
' stay out of the runner) from a folder of its own, with the update server stand-in behind http_proxy,
' and its windows are read and clicked with xdotool on the runner's X display.
Public Class MiteViaTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own temporary folder holding MiteVia.exe, the installed program under
    ''' Programa and the stub server's files; Dispose deletes it.
    ''' </summary>
    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), "mitevia-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly instalada As String = Path.Combine(carpeta, "Programa", "Odonges.exe")
    ''' <summary>
    ''' The version label expected after a download: today's date as yy.M.d, because the downloaded
    ''' file is written today.
    ''' </summary>
    Private ReadOnly hoy As String = "^Ver.: " & Today.ToString("yy.M.d") & "$"
    Private ReadOnly servidor As Diagnostics.Process
    Private ReadOnly puerto As Integer
    Private miteVia As Diagnostics.Process

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(carpeta, "servidor", "proyectosupdate"))
        Directory.CreateDirectory(Path.GetDirectoryName(instalada))
        File.Copy(GetType(MiteVia.Form1).Assembly.Location, Path.Combine(carpeta, "MiteVia.exe"))
        ' The offered file holds 'nueva' and the installed one 'instalada', so each file's content
        ' shows which copy ended up where.
        File.WriteAllText(Path.Combine(carpeta, "servidor", "proyectosupdate", "Odonges.exe"), "nueva")
        File.WriteAllText(instalada, "instalada")
        ' An old write time makes the installed copy older than any download; the start-up label
        ' shows this time as Ver.: yy.M.d.
        File.SetLastWriteTime(instalada, New Date(2025, 3, 5))
        Dim libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 lets the system pick a free port, and the listener is stopped at once so the stub
        ' server can bind to it.
        libre.Start() : puerto = CType(libre.LocalEndpoint, Net.IPEndPoint).Port : libre.Stop()
        Dim raiz = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        servidor = Diagnostics.Process.Start("python3", String.Format("""{0}"" ""{1}"" {2}", Path.Combine(raiz, "stubs", "updates-server.py"), Path.Combine(carpeta, "servidor"), puerto))
        ' Waits until the server accepts a connection: up to 50 tries 200 ms apart, about 10
        ' seconds.
        For intento = 1 To 50
            Try
                Using cliente As New Net.Sockets.TcpClient("127.0.0.1", puerto)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(200)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If miteVia IsNot Nothing AndAlso Not miteVia.HasExited Then miteVia.Kill() : miteVia.WaitForExit()
        servidor.Kill() : servidor.WaitForExit()
        Directory.Delete(carpeta, True)
    End Sub

    ' The file as OdonGes writes it, paths with "\" as on Windows: MiteVia's own folder receives the download.
    Private Sub EscribirSetup()
        ' carpetaorigen is MiteVia's own folder, which is where Comprobar expects the downloaded
        ' Odonges.exe.
        File.WriteAllText(Path.Combine(carpeta, "SetupLanletecUpdate.xml"), "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf &
            "<configuracion>" & vbLf & "<carpetaorigen>" & carpeta & "\</carpetaorigen>" & vbLf &
            "<carpetadestino>" & carpeta & "\Programa\</carpetadestino>" & vbLf &
            "<appid>Odonges</appid>" & vbLf & "<appexe>Odonges.exe</appexe>" & vbLf & "</configuracion>")
    End Sub

    Private Sub Arrancar()
        Dim inicio As Diagnostics.ProcessStartInfo = Programa(Path.Combine(carpeta, "MiteVia.exe"), Nothing)
        ' http_proxy sends MiteVia's requests to the stub on the local port.
        inicio.EnvironmentVariables("http_proxy") = "http://127.0.0.1:" & puerto
        miteVia = Diagnostics.Process.Start(inicio)
    End Sub

    Private Sub Comprobar()
        Arrancar()
        Pulsar("^Comprobar actuali")
        ' After the check, both the new-version window and a label with today's date must appear.
        Assert.NotEqual("", Ventana("^Nueva versi"))
        Assert.NotEqual("", Ventana(hoy))
    End Sub

    <Fact>
    Public Sub Inicio_SinSetupAvisaYSale_ConSetupMuestraLaAplicacionYSuVersion()
        Arrancar()
        Assert.NotEqual("", Ventana("^MiteVia$"))
        ' Without SetupLanletecUpdate.xml, only the MiteVia message shows and no Lanletec window;
        ' OK then ends the process.
        Assert.Equal("", Xdotool("search --onlyvisible --name ^Lanletec"))
        Pulsar("^OK$")
        Assert.True(miteVia.WaitForExit(30000))

        EscribirSetup()
        Arrancar()
        Assert.NotEqual("", Ventana("^Odonges$"))
        ' With the setup written, the label shows the installed file's write time, set in the
        ' constructor.
        Assert.NotEqual("", Ventana("^Ver\.: 25\.3\.5$"))
        Assert.Equal("", Xdotool("search --onlyvisible --name ^MiteVia$"))
    End Sub

    <Fact>
    Public Sub Comprobar_DescargaLaNuevaVersionYMuestraSuFecha()
        EscribirSetup()
        Comprobar()
        Assert.Equal("nueva", File.ReadAllText(Path.Combine(carpeta, "Odonges.exe")))
    End Sub

    <Fact>
    Public Sub Actualizar_ConVersionNueva_GuardaLaInstaladaComoOldYCopiaLaDescargada()
        EscribirSetup()
        Comprobar()
        Pulsar("^Actualizar$")
        Pulsar("^OK$")
        Assert.True(miteVia.WaitForExit(30000))
        Assert.Equal("instalada", File.ReadAllText(Path.Combine(carpeta, "Odonges_OLD.exe")))
        Assert.Equal("nueva", File.ReadAllText(instalada))
    End Sub

    <Fact>
    Public Sub Actualizar_SinVersionNueva_AvisaYNoCopia()
        ' The installed file is now as new as the download, so there is no newer version.
        File.SetLastWriteTime(instalada, Now)
        EscribirSetup()
        Comprobar()
        Pulsar("^Actualizar$")
        Pulsar("^OK$")
        ' The process is still running 2 seconds after OK, and the installed file was neither
        ' renamed nor replaced.
        Assert.False(miteVia.WaitForExit(2000))
        Assert.False(File.Exists(Path.Combine(carpeta, "Odonges_OLD.exe")))
        Assert.Equal("instalada", File.ReadAllText(instalada))
    End Sub
End Class
