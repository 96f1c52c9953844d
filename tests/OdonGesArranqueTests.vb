Imports System.Reflection
Imports OdonGes

''' <summary>
''' OdonGes's start as its user meets it. The paths that end in End (first-run setup, clock check) run in OdonGes.exe
''' as a process of its own on a copy of the fresh data folder, read and clicked with xdotool; the demo count and the
''' password check run here through ModuleMain and FormClave.
''' </summary>
Public Class OdonGesArranqueTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own temporary folder holding a copy of the whole Lanletec folder; Dispose
    ''' deletes it.
    ''' </summary>
    Private ReadOnly unidad As String = Path.Combine(Path.GetTempPath(), "odonges-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly datos As String = Path.Combine(unidad, "Lanletec", "Odonges") & "/"
    ''' <summary>
    ''' The working database in that copy, which Valor reads and which DemoEmpezadaAyer points
    ''' ccMain at.
    ''' </summary>
    Private ReadOnly trabajo As String = "Data Source=" & datos & "Odonges.accdb"
    Private odonGes As Process

    Public Sub New()
        My.Computer.FileSystem.CopyDirectory(Path.Combine(Entorno.Unidad, "Lanletec"), Path.Combine(unidad, "Lanletec"))
        ' Until a test calls DemoEmpezadaAyer, ccMain points to a separate copy of the demo
        ' database, not to the folder the process uses.
        ModuleMain.ccMain = Copia(Entorno.Unidad & "\Lanletec\Odonges\", "OdongesDemo.accdb")
        ModuleMain.DScomun = New DataSet
        ModuleMain.pConfiguracion = New ClaseSetup
        ' What Sub Main sets before these steps: the loading window and the module's database access.
        GetType(ModuleMain).GetField("Fcarga", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New FormCarga)
        GetType(ModuleMain).GetField("claseBD", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New ClassBD)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If odonGes IsNot Nothing AndAlso Not odonGes.HasExited Then odonGes.Kill() : odonGes.WaitForExit()
        Directory.Delete(unidad, True)
    End Sub

    Private Sub Arrancar()
        odonGes = ArrancarOdonGes(unidad)
    End Sub

    Private Function Valor(clave As String) As Object
        ' Reads straight from the working copy with a new ClassBD, so it sees what the launched
        ' program wrote, whatever ccMain holds.
        Return New ClassBD().EjecutarEscalar(trabajo, "SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE=@p1", New Dictionary(Of String, Object) From {{"@p1", clave}})
    End Function

    Private Shared Sub EmpezarDemo(dias As Integer)
        ' Stores as the demo start the moment dias days from now, formatted ddMMyyyyHHmmss and
        ' encrypted; -1 means the demo started yesterday.
        pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT", False) = New claseRegistro().Encriptar(Format(Now.AddDays(dias), "ddMMyyyyHHmmss"))
    End Sub

    ''' <summary>The demo database in use, its demo started yesterday.</summary>
    Private Sub DemoEmpezadaAyer()
        ' The working database is replaced first, so the settings written next land in the file
        ' the launched program uses.
        File.Copy(datos & "Base/OdongesDemo.accdb", datos & "Odonges.accdb", True)
        ModuleMain.ccMain = trabajo
        Assert.True(pConfiguracion.CargarVertical())
        EmpezarDemo(-1)
    End Sub

    <Fact>
    Public Sub PrimeraEjecucion_ConLaEmpresaDemo_GrabaElInicioDeLaDemoPideLaClave_YLaAgendaDelDoctorSeAbre()
        Arrancar()
        Pulsar("USAR EMPRESA DEMO")
        Assert.NotEqual("", Ventana("^Identificaci"))
        Dim registro As New claseRegistro
        ' The first run stores a start that decrypts to 1 day elapsed, and it also writes the demo
        ' company's CIF.
        Assert.Equal(1, registro.DiasTrascurridosDesdeFecha(registro.Desencriptar(Valor("CLAVE PRIMARIA"))))
        Assert.Equal("00000000T", Valor("CIF"))
        IdentificarseComoDemo()
        Pulsar("^DR. DEMO$")
        Assert.NotEqual("", Ventana("^Agenda de DR. DEMO$"))
    End Sub

    <Fact>
    Public Sub FinalizarTrasUnNo_TerminaConEstado0()
        DemoEmpezadaAyer()
        odonGes = EntrarComoDemo(unidad)
        Dim barra As String = Ventana("^MenuStrip1$")
        SincronizarUsuariosTests.SegundaOpcion(barra, 251, 279)
        ' Answering No keeps the program running; Finalizar then ends it with exit code 0.
        Pulsar("^No$")
        SincronizarUsuariosTests.Finalizar(barra)
        Assert.True(odonGes.WaitForExit(30000))
        Assert.Equal(0, odonGes.ExitCode)
    End Sub

    <Fact>
    Public Sub UnaUltimaEjecucionPosteriorAHoy_AvisaYTerminaSinPedirLaClave()
        DemoEmpezadaAyer()
        ' A last run dated tomorrow makes the start-up warn and stop.
        pConfiguracion("FECHA ULTIMA EJECUCION") = Today.AddDays(1).ToShortDateString
        Arrancar()
        Assert.NotEqual("", Ventana("^Iniciando programa"))
        Pulsar("^OK$")
        Assert.True(odonGes.WaitForExit(30000))
        ' The identification window was never shown.
        Assert.Equal("", Xdotool("search --onlyvisible --name ^Identificaci"))
    End Sub

    <Fact>
    Public Sub LaDemo_ElPrimerDiaQuedan30Dias_A31DiasHaFinalizado()
        Assert.True(pConfiguracion.CargarVertical())
        EmpezarDemo(-1)
        ' One day in, Proteccion returns False with 30 of the 31 days left; at 31 days back it
        ' still returns False, but DemoFinalizada is set.
        Assert.False(Proteccion())
        Assert.False(DemoFinalizada)
        Assert.Equal(30, DemoDiasRestantes)
        EmpezarDemo(-31)
        Assert.False(Proteccion())
        Assert.True(DemoFinalizada)
    End Sub

    <Fact>
    Public Sub ElBloqueo_RechazaLaClaveErroneaSinCerrarse_ConLaBuenaCambiaDeUsuario()
        Assert.True(CargaUsuarios())
        CrearDiccionarios()
        ' The session starts as user 4, so a change of user is visible in the asserts.
        UsuarioApp = New ClassEntidadUsuario With {.Id = 4}
        Using clave As New FormClave With {.cargando = False}
            clave.Show()
            clave.ComboBoxUsuario.SelectedValue = 1
            clave.TextBoxClave.Text = "mala"
            clave.ButtonAceptar.PerformClick()
            ' After a wrong password the form refuses to close, and the current user stays 4.
            clave.Close()
            Assert.False(clave.ClaveOK)
            Assert.True(clave.Visible)
            Assert.Equal(4, UsuarioApp.Id)
            ' The right password for user 1 replaces UsuarioApp with DR. DEMO, an administrator.
            clave.TextBoxClave.Text = "demo"
            clave.ButtonAceptar.PerformClick()
            Assert.True(clave.ClaveOK)
            Assert.Equal("DR. DEMO", UsuarioApp.NombreCorto)
            Assert.True(UsuarioApp.EsAdministrador)
        End Using
    End Sub
End Class
