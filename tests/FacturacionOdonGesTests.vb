Imports System.Reflection
Imports OdonGes

''' <summary>
''' OdonGes with billing on (CREAGESTION), on a copy of the demo database and a billing data folder the standalone
''' start initialised, whose OPERARIOS hold no user yet: OdonGes's side of each billing job through its own forms.
''' </summary>
Public Class FacturacionOdonGesTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own billing data folder, made by GesFacProMiniInicioTests.Nueva
    ''' from the Iniciada value; Facturacion queries its database.
    ''' </summary>
    Private ReadOnly carpetaFacturacion As String = GesFacProMiniInicioTests.Nueva(GesFacProMiniInicioTests.Iniciada.Value)
    Private ReadOnly bd As New ClassBD

    Public Sub New()
        ' Billing's local, data and base folders all point into that copy; the base path ends in
        ' "Base\".
        GesFacProMini.ModuleMain.carpetaLocal = carpetaFacturacion & "\Lanletec\CreaGestion\"
        GesFacProMini.ModuleMain.carpetaDatos = GesFacProMini.ModuleMain.carpetaLocal
        GesFacProMini.ModuleMain.carpetaBase = GesFacProMini.ModuleMain.carpetaLocal & "Base\"
        ModuleMain.ccMain = Copia(Unidad & "\Lanletec\Odonges\", "OdongesDemo.accdb")
        ModuleMain.DScomun = New DataSet
        ModuleMain.facturacionPresente = True
        ' Every test starts from this state: billing's initialisation reports that it has no user.
        Assert.Equal("NO EXISTE USUARIO ALGUNO DE CREAGESTION", GesFacProMini.ModuleMain.InicializarGesFacProMini())
    End Sub

    ''' <summary>
    ''' Shared state is put back for the next test: message boxes closed again, billing off, and
    ''' gAgruparElementosDocumento True, because one test turns grouping off in billing's settings.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Respuesta = DialogResult.None
        ModuleMain.facturacionPresente = False
        GesFacProMini.ModuleMain.gAgruparElementosDocumento = True
    End Sub

    Private Function Facturacion(sql As String, ParamArray valores() As Object) As Object
        ' Parameters here are named @v0, @v1 and so on, in order.
        Return GesFacProMiniInicioTests.Bd(carpetaFacturacion, sql, valores)
    End Function

    Private Function Valor(sql As String, Optional p1 As Object = Nothing) As Object
        ' Queries the OdonGes copy, with one parameter @p1, or none when p1 is Nothing.
        Return bd.EjecutarEscalar(ModuleMain.ccMain, sql, If(p1 Is Nothing, Nothing, New Dictionary(Of String, Object) From {{"@p1", p1}}))
    End Function

    <Fact>
    Public Sub FacturacionActivadaEnParametros_EmpiezaAlReiniciar_NoAlGrabarlos()
        ' Billing off, as at a start-up where it was never active.
        ModuleMain.facturacionPresente = False
        ModuleMain.pConfiguracion = New ClaseSetup
        Assert.True(ModuleMain.pConfiguracion.CargarVertical())
        Using parametros As New FormConfiVertical
            parametros.Show()
            ' The loaded CREAGESTION row is changed directly; closing the form must save it, which
            ' the next check reads from the database.
            ModuleMain.DScomun.Tables("CONFI_VERTICAL").Rows.Find("CREAGESTION")("VALOR1") = "1"
            parametros.Close()
        End Using
        Assert.Equal("1", Valor("SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE='CREAGESTION'"))
        ' Exit would call CerrarCreagestion on a billing part start-up never initialised
        Assert.False(ModuleMain.facturacionPresente)
    End Sub

    <Fact>
    Public Sub UnUsuarioNuevoDeOdonGes_PasaAFacturacionEnSuHueco()
        ' Message boxes are answered Yes, so the question about billing is accepted.
        Respuesta = DialogResult.Yes
        Dim usuario As New ClassUsuario
        usuario.eUsuario = New ClassEntidadUsuario With {.Nombre = "ANA HIGIENISTA", .NombreCorto = "ANA", .Iniciales = "AH", .Clave = "1234", .EjecutarPrograma = True, .Activo = True}
        Assert.True(usuario.InsertarUsuario())
        ' User 1 already exists in the demo database, so the new user takes 2.
        Assert.Equal(2, usuario.eUsuario.Id)
        ' Billing receives the short name, the password, Acceso 1 and Nivel 1 under the same Id;
        ' || is SQLite's string concatenation.
        Assert.Equal("ANA|1234|1|1", Facturacion("SELECT Nombre || '|' || Clave || '|' || Acceso || '|' || Nivel FROM OPERARIOS WHERE Id=@v0", 2))
        ' With a user now in billing, initialisation succeeds.
        Assert.Equal("OK", GesFacProMini.ModuleMain.InicializarGesFacProMini())
    End Sub

    ''' <summary>Ficheros › Tratamientos, the export button, confirmed.</summary>
    Private Shared Sub ExportarCatalogo()
        ' Yes confirms the export; None is restored afterwards so later message boxes close.
        Respuesta = DialogResult.Yes
        Using plantillas As New FormPlantillasTratamientos
            plantillas.Show()
            plantillas.BtnExportarCG.PerformClick()
        End Using
        Respuesta = DialogResult.None
    End Sub

    <Fact>
    Public Sub ElCatalogoDeTratamientos_SeExportaAlAlmacenDeFacturacion()
        ExportarCatalogo()
        ' Every treatment subgroup must arrive as an article of the ODONGES family.
        Assert.Equal(Valor("SELECT COUNT(*) FROM O_TRATAMIENTOS_SUBGRUPOS"), Facturacion("SELECT COUNT(*) FROM ALMACEN A JOIN FAMILIAS F ON F.Id = A.IdFamilia WHERE F.Descripcion=@v0", "ODONGES"))
        ' Subgroup 0202 of the demo catalogue arrives at 50.
        Assert.Equal(50.0, CDbl(Facturacion("SELECT PVP1 FROM ALMACEN WHERE Codigo=@v0", "0202")))
    End Sub

    <Fact>
    Public Sub LosClientesDeFacturacion_EntranComoPacientesEnlazados()
        Dim cliente As New GesFacProMini.ClassClientes
        cliente.entidad.NombreRazon = "PEREZ LOPEZ ANA"
        Assert.True(cliente.InsertarCliente())
        Using importar As New FormImportarCrea
            importar.Show()
            importar.RadioButton2.Checked = True
            ' The first click fills the list, and the second click imports it.
            importar.Button1.PerformClick()
            ' The cash customer has no surname: given in the list, as the message asks
            CType(importar.Dgv.DataSource, DataTable).Rows(0)("Apellidos") = "VARIOS"
            importar.Button1.PerformClick()
        End Using
        ' The patient's surnames and name come from the client's single name, split into two
        ' fields, and the patient is linked through CuentaId.
        Dim cp As Object = Valor("SELECT cp FROM PACIENTES WHERE Nombre='ANA' AND Apellidos='PEREZ LOPEZ' AND CuentaId=@p1", cliente.entidad.Id)
        Assert.NotNull(cp)
        ' The link holds both ways: the client stores the patient's cp in IdAppVinculada.
        Assert.Equal(CInt(cp), CInt(Facturacion("SELECT IdAppVinculada FROM CLIENTES WHERE Id=@v0", cliente.entidad.Id)))
        Assert.Equal(2L, Valor("SELECT COUNT(*) FROM PACIENTES"))
    End Sub

    <Fact>
    Public Sub LosClientesDeFacturacion_UnaImportacionQueFallaNoBorraLosPacientes_YEnUnaTablaVaciaEntran()
        Dim cliente As New GesFacProMini.ClassClientes
        cliente.entidad.NombreRazon = "PEREZ LOPEZ ANA"
        Assert.True(cliente.InsertarCliente())
        ' The count before the import, to compare after the one that fails.
        Dim pacientes As Object = Valor("SELECT COUNT(*) FROM PACIENTES")
        Using importar As New FormImportarCrea
            importar.Show()
            importar.RadioButton2.Checked = True
            importar.Button1.PerformClick()
            Dim lista As DataTable = CType(importar.Dgv.DataSource, DataTable)
            lista.Rows(0)("Apellidos") = "VARIOS"
            ' A cell emptied in the list stops the import at its row
            lista.Rows(1)("Direccion") = DBNull.Value
            importar.Button1.PerformClick()
            ' The failed import leaves the patient count as it was.
            Assert.Equal(pacientes, Valor("SELECT COUNT(*) FROM PACIENTES"))
            ' Given again, on a patient table that is empty
            lista.Rows(1)("Direccion") = "MAYOR 1"
            ' The patient table is emptied before the second attempt.
            bd.EjecutarComando(ModuleMain.ccMain, "DELETE FROM PACIENTES", Nothing, False)
            importar.Button1.PerformClick()
        End Using
        ' On the emptied table, the two listed clients enter as the only patients.
        Assert.Equal(2L, Valor("SELECT COUNT(*) FROM PACIENTES"))
    End Sub

    <Fact>
    Public Sub LaFacturaDelOdontograma_QuedaApuntadaEnSusTratamientos()
        ' Billing gets user 1 so that its initialisation succeeds and the invoice form can open.
        Assert.True(GesFacProMini.ModuleMain.ActualizarUsuario(New GesFacProMini.ClassEntidadUsuario With {.Id = 1, .Nombre = "DR. DEMO", .Clave = "demo", .Acceso = True, .Activo = True}))
        Assert.Equal("OK", GesFacProMini.ModuleMain.InicializarGesFacProMini())
        ' The catalogue is exported first, so the invoice lines find their articles.
        ExportarCatalogo()
        Dim cliente As New GesFacProMini.ClassClientes
        cliente.entidad.NombreRazon = "FERNANDEZ MEJIAS LUISA"
        Assert.True(cliente.InsertarCliente())
        ' Patient 1 is linked to the new client, so the odontogram's invoice goes to that client.
        bd.EjecutarComando(ModuleMain.ccMain, "UPDATE PACIENTES SET CuentaId=@p1 WHERE cp=1", New Dictionary(Of String, Object) From {{"@p1", cliente.entidad.Id}}, False)
        ' What start-up loads for the odontogram and its lines to billing
        bd.ObtenerTabla(ModuleMain.ccMain, "O_TRATAMIENTOS_SUBGRUPOS", True, True, "")
        bd.ObtenerTabla(ModuleMain.ccMain, "O_COORDENADAS", True, True, "")
        ' CrearLineasTraspaso is private, so it is reached by reflection.
        GetType(ModuleMain).GetMethod("CrearLineasTraspaso", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        ModuleMain.UsuarioApp = New ClassEntidadUsuario With {.Id = 1}

        Using odonto As New FormOdontograma With {.Paciente = "FERNANDEZ MEJIAS, LUISA", .PacienteId = 1, .TitularId = 1}
            odonto.Show()
            For Each fila As DataGridViewRow In odonto.DGV.Rows
                ' Every treatment except 2 is marked for invoicing.
                fila.Cells("fac").Value = CInt(fila.Cells("Id_tratamiento").Value) <> 2
            Next
            ' The invoice the button opens: saved and closed as its user does
            AlAbrirse(Of GesFacProMini.FormDFactura)(
                Sub(factura)
                    CType(factura.Controls.Find("ButtonGrabar", True)(0), Button).PerformClick()
                    factura.Close()
                End Sub)
            odonto.BtnFacturar.PerformClick()
            ' The invoiced rows show their invoice in the grid
            Assert.True(odonto.DGV.Columns("Id_documento").Visible)
            ' Two rows, treatments 1 and 3, now carry an invoice Id.
            Assert.Equal(2, odonto.DGV.Rows.Cast(Of DataGridViewRow).Count(Function(f) CInt(f.Cells("Id_documento").Value) > 0))
        End Using
        Dim idFactura As Object = Facturacion("SELECT Id FROM D_FACTURAS WHERE IdCliente=@v0", cliente.entidad.Id)
        Assert.NotNull(idFactura)
        ' Treatments 1 and 3 carry the invoice's Id, and treatment 2 keeps 0.
        Assert.Equal($"1:{idFactura},2:0,3:{idFactura}", Valor("SELECT GROUP_CONCAT(Id_tratamiento || ':' || Id_documento) FROM O_TRATAMIENTOS WHERE cp=1"))
    End Sub

    <Fact>
    Public Sub SinAgruparRepetidos_LaFacturaDelOdontogramaQuedaApuntadaEnCadaTratamiento()
        ' Grouping is turned off in billing's settings; Dispose puts gAgruparElementosDocumento
        ' back afterwards.
        Facturacion("UPDATE CONFI_VERTICAL SET VALOR1=@v0 WHERE CLAVE=@v1", "0", "AGRUPAR ITEMS REPETIDOS EN DOCUMENTO")
        ' Two fillings: treatments 1 and 3 get a line each
        bd.EjecutarComando(ModuleMain.ccMain, "UPDATE O_TRATAMIENTOS SET Codigo=@p1 WHERE Id_tratamiento=1", New Dictionary(Of String, Object) From {{"@p1", "0202"}}, False)
        ' The whole odontogram invoicing scenario runs again, now with grouping off.
        LaFacturaDelOdontograma_QuedaApuntadaEnSusTratamientos()
        ' Without grouping, the two 0202 treatments stay two invoice lines instead of one.
        Assert.Equal(2L, Facturacion("SELECT COUNT(*) FROM D_FACTURAS_LINEAS WHERE Codigo=@v0", "0202"))
    End Sub
End Class

''' <summary>
''' How a clinic switches billing on, in OdonGes.exe as a process clicked with xdotool: CREAGESTION is on and billing's
''' database initialised but without users, so start-up leaves billing off; Administrador › Sincronizar usuarios copies
''' them, and after a restart billing is on and Odonges › Finalizar closes billing's session.
''' </summary>
Public Class SincronizarUsuariosTests
    Implements IDisposable

    ''' <summary>
    ''' This process-level test gets its own billing data folder, given to OdonGes as its unit.
    ''' </summary>
    Private ReadOnly unidad As String = GesFacProMiniInicioTests.Nueva(GesFacProMiniInicioTests.Iniciada.Value)
    Private odonGes As Process

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kills OdonGes if a failed step left it running.
        If Not odonGes.HasExited Then odonGes.Kill()
    End Sub

    ''' <summary>Starts OdonGes on unidad and enters as DR. DEMO; returns the window's menu bar.</summary>
    Private Function Entrar() As String
        odonGes = EntrarComoDemo(unidad)
        ' The window Id of the menu bar, used as the origin for the clicks.
        Return Ventana("^MenuStrip1$")
    End Function

    ''' <summary>A menu's second item: the menu at x on the bar, the item below it at x2.</summary>
    Friend Shared Sub SegundaOpcion(barra As String, x As Integer, x2 As Integer)
        ' y 15 is the bar; the half-second pause lets the menu drop down before its second item,
        ' at y 62, is clicked.
        Xdotool($"mousemove --window {barra} {x} 15 click 1")
        Threading.Thread.Sleep(500)
        Xdotool($"mousemove --window {barra} {x2} 62 click 1")
    End Sub

    ''' <summary>Odonges › Finalizar, confirmed; the compactor the server station starts is not built here: its error is passed.</summary>
    Friend Shared Sub Finalizar(barra As String)
        SegundaOpcion(barra, 251, 279)
        ' Yes confirms the exit, and OK passes the compactor's error.
        Pulsar("^Yes$")
        Pulsar("^OK$")
        ' Polls for up to 10 s (50 × 200 ms) for the menu bar to disappear.
        For intento As Integer = 1 To 50
            If Xdotool("search --onlyvisible --name ^MenuStrip1$") = "" Then Exit Sub
            Threading.Thread.Sleep(200)
        Next
        Assert.Fail("OdonGes did not end")
    End Sub

    Private Function Facturacion(sql As String, ParamArray valores() As Object) As Object
        Return GesFacProMiniInicioTests.Bd(unidad, sql, valores)
    End Function

    <Fact>
    Public Sub SinUsuariosEnFacturacion_SeSincronizanDesdeElMenu_YTrasReiniciarLaSalidaCierraSuSesion()
        Dim datos As String = Path.Combine(unidad, "Lanletec", "Odonges") & "/"
        ' The OdonGes data folder is copied into this unit so that the process started on it finds
        ' its images and databases.
        My.Computer.FileSystem.CopyDirectory(Path.Combine(Entorno.Unidad, "Lanletec", "Odonges"), datos)
        ' The demo database becomes the working Odonges.accdb that the process opens.
        File.Copy(datos & "Base/OdongesDemo.accdb", datos & "Odonges.accdb", True)
        ModuleMain.ccMain = "Data Source=" & datos & "Odonges.accdb"
        ModuleMain.DScomun = New DataSet
        ModuleMain.pConfiguracion = New ClaseSetup
        Assert.True(ModuleMain.pConfiguracion.CargarVertical())
        ' Writes, encrypted with claseRegistro.Encriptar, the time a day earlier as ddMMyyyyHHmmss
        ' under CLAVE PRIMARIA.
        ModuleMain.pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT", False) = New claseRegistro().Encriptar(Format(Now.AddDays(-1), "ddMMyyyyHHmmss"))
        ' CREAGESTION is on, but billing has no users, so this first start leaves billing off.
        ModuleMain.pConfiguracion("CREAGESTION") = "1"

        Dim barra As String = Entrar()
        ' Administrador › Sincronizar usuarios: the menu at x 356, the item at x 469.
        SegundaOpcion(barra, 356, 469)
        Pulsar("^Yes$")
        Pulsar("^OK$")
        ' User 1 arrives with Nivel 0.
        Assert.Equal("DR. DEMO|demo|0", Facturacion("SELECT Nombre || '|' || Clave || '|' || Nivel FROM OPERARIOS WHERE Id=@v0", 1))
        ' User 4 is copied as well.
        Assert.Equal("RECEPCION", Facturacion("SELECT Nombre FROM OPERARIOS WHERE Id=@v0", 4))
        Finalizar(barra)

        ' After the restart, billing has users and starts with OdonGes.
        barra = Entrar()
        ' One station has a session open in billing.
        Assert.Equal(1L, Facturacion("SELECT COUNT(*) FROM CONFI_HORIZONTAL WHERE SesionIniciada=@v0", True))
        Finalizar(barra)
        ' Finalizar closed billing's session.
        Assert.Equal(0L, Facturacion("SELECT COUNT(*) FROM CONFI_HORIZONTAL WHERE SesionIniciada=@v0", True))
        ' The exit records today's date, as short-date text, as the last run.
        Assert.Equal(Now.ToShortDateString, Facturacion("SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE=@v0", "FECHA ULTIMA EJECUCION"))
    End Sub
End Class
