Imports OdonGes

''' <summary>
''' OdonGes's ClassBD forms, through the OdonGes classes that call them, on a fresh copy of OdonGes's empty database.
''' </summary>
Public Class OdonGesClassBDTests
    Public Sub New()
        ' Copies the empty database to a fresh file, so each test starts from the same empty data,
        ' and points ModuleMain.ccMain at that copy.
        ModuleMain.ccMain = Copia(Unidad & "\Lanletec\Odonges\", "OdongesInicial.accdb")
        ' A new DataSet keeps tables loaded by one test from being seen by the next.
        ModuleMain.DScomun = New DataSet
    End Sub

    <Fact>
    Public Sub UnPacienteNuevoRecibeSuCpYSeLeeDeNuevo()
        Dim nuevo As New ClasePaciente
        nuevo.EntidadPaciente.PacienteApellidos = "PEREZ LOPEZ"
        nuevo.EntidadPaciente.PacienteCuentaId = 7
        Assert.True(nuevo.InsertarPaciente())
        ' On the empty copy, the first insert is expected to be given Cp 1.
        Assert.Equal(1, nuevo.EntidadPaciente.PacienteCp)
        Dim leido As New ClasePaciente
        leido.EntidadPaciente.PacienteCp = 1
        Assert.Equal("PEREZ LOPEZ", leido.ObtenerDatosPaciente()("Apellidos"))
        ' Account 7 now belongs to one patient, so the check is expected to return 1.
        Assert.Equal(1, leido.ComprobarDisponibilidadCuentaContable(7))
        leido.EntidadPaciente.PacienteCp = 2
        ' Cp 2 was never inserted, so the lookup is expected to return Nothing.
        Assert.Null(leido.ObtenerDatosPaciente())
    End Sub

    <Fact>
    Public Sub LaConfiguracionSeCargaEnDScomunYSeGrabaDesdeAhi()
        Dim setup As New ClaseSetup
        Assert.True(setup.CargarVertical())
        ' Rows.Find needs a primary key on the loaded CONFI_VERTICAL table, and "USO DE HC" must
        ' be one of its keys.
        ModuleMain.DScomun.Tables("CONFI_VERTICAL").Rows.Find("USO DE HC")("VALOR1") = "1"
        ' As FormConfiVertical saves it: Nothing stands for DScomun.
        Assert.True(New ClassBD().GrabaConjuntoRegistros("CONFI_VERTICAL", "SELECT * FROM CONFI_VERTICAL", Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing))
        ' The table is loaded again after saving, so the asserted value is the one that was read
        ' back.
        Assert.True(setup.CargarVertical())
        Assert.Equal("1", setup.Vertical("USO DE HC"))
    End Sub

    <Fact>
    Public Sub ElPuestoSeCargaEnDScomunConSuClave()
        Dim parametros As New Dictionary(Of String, Object) From {{"@p1", "PC3"}, {"@p2", 3}}
        ' Exactly one row is expected to change, so the copy must hold one row with Estacion 3.
        Assert.Equal(1, New ClassBD().EjecutarComando(ModuleMain.ccMain, "UPDATE CONFI_HORIZONTAL SET NombrePC=@p1 WHERE Estacion=@p2", parametros, False))
        Assert.True(New ClaseSetup().CargarHorizontal())
        ' CargarHorizontal is expected to load one row, the one for this station.
        Assert.Equal(1, ModuleMain.DScomun.Tables("CONFI_HORIZONTAL").Rows.Count)
        Assert.Equal("PC3", ModuleMain.DScomun.Tables("CONFI_HORIZONTAL").Rows.Find(3)("NombrePC"))
    End Sub

    <Fact>
    Public Sub LosTratamientosFacturadosSeGrabanEnUnaTransaccion()
        Dim bd As New ClassBD
        Dim tratamientos As New List(Of Integer)
        For pieza As Integer = 11 To 13
            ' With the last argument True, the returned value is kept as the new row's id, which
            ' gives three ids for pieces 11, 12 and 13.
            tratamientos.Add(bd.EjecutarComando(ModuleMain.ccMain, "INSERT INTO O_TRATAMIENTOS (cp, Pieza) VALUES (@p1, @p2)", New Dictionary(Of String, Object) From {{"@p1", 1}, {"@p2", pieza}}, True))
        Next
        Assert.True(New ClassOdontograma().ActualizaTratamientosFacturados(tratamientos, 40))
        ' The count comes back boxed as Object, so a Long 3 is asserted rather than an Integer.
        Assert.Equal(3L, bd.EjecutarEscalar(ModuleMain.ccMain, "SELECT COUNT(*) FROM O_TRATAMIENTOS WHERE Id_documento=@p1", New Dictionary(Of String, Object) From {{"@p1", 40}}))
    End Sub

    <Fact>
    Public Sub UnEscalarEnTransaccionQueFallaDevuelveMenosUno()
        ' FormPlantillaAgenda stops at -1; a DELETE that works gives Nothing.
        Dim plantilla As New ClassBD.EntidadParametro With {.parametroNombre = "@Plantilla_Id", .parametroValor = "5", .parametroTipo = DbType.Int32}
        Dim bd As New ClassBD
        Assert.Null(bd.EjecutarEscalarConTransaccion("DELETE FROM AGENDA_PLANTILLA_HORAS WHERE Plantilla_Id=@Plantilla_Id", New List(Of ClassBD.EntidadParametro) From {plantilla}, True, True, False, False, False))
        ' The table does not exist, so the command fails and -1 is expected.
        Assert.Equal(-1, bd.EjecutarEscalarConTransaccion("DELETE FROM NO_EXISTE", Nothing, True, True, False, False, False))
        ' The message box it shows, once closed, stays as a hidden window that MiteViaTests' xdotool would find.
        For Each ventana As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
            ' Disposing every open form removes the closed message box's hidden window before
            ' other tests run.
            ventana.Dispose()
        Next
    End Sub
End Class
