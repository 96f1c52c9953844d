Imports GesFacProMini

''' <summary>
''' GesFacProMini.ClassBD, through which both programs reach their databases, against the SQLite files scripts/datos
''' builds from the shipped schema. Each test works on fresh copies of the empty databases; ccMain names the billing one.
''' </summary>
Public Class ClassBDTests
    Private Shared ReadOnly unidad As String = Entorno.Unidad
    Private ReadOnly bd As New ClassBD
    Private ReadOnly odonges As String

    Public Sub New()
        ' Copia joins this folder directly to "Base\" and a file name, so the path must end in a
        ' backslash and must be set before the copy on the next line.
        ModuleMain.carpetaDatos = unidad & "\Lanletec\CreaGestion\"
        ' Each test instance gets new GUID-named copies of the empty databases, so inserts in one
        ' test never reach another; ccMain becomes the default connection string the ClassBD calls
        ' use when none is passed.
        ModuleMain.ccMain = Copia(ModuleMain.carpetaDatos, "CreaGestionInicial.accdb")
        ' A new DataSet drops any tables an earlier test loaded into the shared one.
        ModuleMain.DScomun = New DataSet
        ' The OdonGes copy is never made the default; the date test passes this string to ClassBD
        ' explicitly.
        odonges = Copia(unidad & "\Lanletec\Odonges\", "OdongesInicial.accdb")
    End Sub

    Private Sub Sql(comando As String, ParamArray valores() As Object)
        bd.comandoSql = comando
        ' A new dictionary on each call, so no parameter of the previous command is left over;
        ' with no values it stays empty.
        bd.listaParametros = New Dictionary(Of String, Object)
        For i As Integer = 0 To valores.Length - 1
            bd.listaParametros.Add("@v" & i, valores(i))
        Next
    End Sub

    <Fact>
    Public Sub LaCarpetaDeDatosNuevaAbreSuBaseYPideLaPrimeraEjecucion()
        ModuleMain.carpetaLocal = ModuleMain.carpetaDatos
        ' The station setup is read while carpetaLocal points at the same data folder that holds
        ' the copied databases.
        Assert.True(CargarSetUpPuestoXml())
        Assert.Equal("OK", bd.ProbarConexion(ModuleMain.ccMain))
        ModuleMain.pConfiguracion = New ClaseSetup
        Assert.True(ModuleMain.pConfiguracion.CargarVertical())
        ' On a database just copied from the empty one, first-run detection must answer True.
        Assert.True(ModuleMain.pConfiguracion.ComprobarPrimeraEjecucion())
    End Sub

    <Fact>
    Public Sub UnClienteNuevoRecibeSuIdYSeLeeDeNuevo()
        Dim nuevo As New ClassClientes
        nuevo.entidad.NombreRazon = "PEREZ LOPEZ, ANA"
        Assert.True(nuevo.InsertarCliente())
        Assert.Equal(2, nuevo.entidad.Id) ' 1 is the cash customer
        Dim leido As New ClassClientes
        ' Only the Id is given; ObtenerCliente has to fill in the name and the registration date.
        leido.entidad.Id = 2
        Assert.True(leido.ObtenerCliente())
        Assert.Equal("PEREZ LOPEZ, ANA", leido.entidad.NombreRazon)
        ' The date is never set on the new client, so the insert supplies it, with no time part,
        ' or the comparison with Date.Today fails.
        Assert.Equal(Date.Today, leido.entidad.FechaAlta)
    End Sub

    <Fact>
    Public Sub LosTratamientosPasanAlAlmacenYUnNuevoPrecioLoActualiza()
        Dim tratamientos As New DataTable
        tratamientos.Columns.Add("C_SubGrupo")
        tratamientos.Columns.Add("SubGrupo")
        tratamientos.Columns.Add("Importe", GetType(Single))
        tratamientos.Columns.Add("PC", GetType(Single))
        tratamientos.Rows.Add("0202", "EMPASTE", 50, 8)
        ' The first call creates article 0202 at 50. The second, with 55, updates it, and the
        ' assertions below expect 55 in PVP1 and the earlier 50 kept in PVP2.
        Assert.True(New ClassAlmacen().ActualizaAlmacenDesdeTratamientos(tratamientos))
        tratamientos.Rows(0)("Importe") = 55
        Assert.True(New ClassAlmacen().ActualizaAlmacenDesdeTratamientos(tratamientos))
        Dim articulo As New ClassAlmacen
        articulo.entidad.Codigo = "0202"
        Assert.True(articulo.ObtenerArticulo(True))
        Assert.Equal(55, articulo.entidad.PVP1)
        Assert.Equal(50, articulo.entidad.PVP2)
        Assert.Equal(Date.Today, articulo.entidad.FechaModificacion)
    End Sub

    <Fact>
    Public Sub ElNumeroDeDocumentoQuedaAlConfirmarYNoAlAnular()
        ' Without a transaction the number is only read: 1 on an empty database.
        Assert.Equal(1, bd.ObtenerNumeroDocumento(False, "FACTURA"))
        Assert.True(bd.CrearConexion(True, True))
        ' Inside the open transaction, the same request gives 2.
        Assert.Equal(2, bd.ObtenerNumeroDocumento(True, "FACTURA"))
        Assert.True(bd.CerrarConexion(True, False))
        ' After CerrarConexion(True, False) a plain read still gives 2, so closing that way kept
        ' the increment.
        Assert.Equal(2, bd.ObtenerNumeroDocumento(False, "FACTURA"))
    End Sub

    <Fact>
    Public Sub DeleteAsteriscoBorraLasFilas()
        For Each documento As Integer In {7, 7, 8}
            ' Documents 7, 7 and 8 give two rows to delete and one to keep.
            Sql("INSERT INTO D_IMPUESTOS (IdDocumento, Base, Porcentaje, Importe) VALUES (@pIdDocumento, @pBase, @pPorcentaje, @pImporte)", documento, 100, 7, 7)
            Assert.Equal(1, bd.EjecutarComando())
        Next
        ' DELETE * is Access syntax; the database layer must still run it.
        Sql("DELETE * FROM D_IMPUESTOS WHERE IdDocumento=@pIdDocumento", 7)
        Assert.Equal(2, bd.EjecutarComandoConTrasaccion(True, True, True, True))
        Sql("SELECT COUNT(*) FROM D_IMPUESTOS")
        ' The count comes back as a Long, hence 1L.
        Assert.Equal(1L, bd.EjecutarEscalar())
    End Sub

    <Fact>
    Public Sub SelectTopDevuelveLasPrimerasFilasTrasOrdenar()
        ' Station 1 is taken; the other stations up to 15 keep the name LIBRE from the empty
        ' database.
        Sql("UPDATE CONFI_HORIZONTAL SET NombrePC=@p1 WHERE Estacion=@pId", "PC1", 1)
        Assert.Equal(1, bd.EjecutarComando())
        Sql("SELECT TOP 1 Estacion FROM CONFI_HORIZONTAL WHERE (NombrePC=@p1) AND (Estacion<=@p2)", "LIBRE", 15)
        Assert.Equal(1, bd.EjecutarConsulta().Rows.Count)
        ' With station 1 taken, the first LIBRE station at or below 15 is 2.
        Assert.Equal(2, bd.EjecutarEscalar())
        Sql("SELECT TOP 1 Estacion FROM CONFI_HORIZONTAL ORDER BY Estacion DESC")
        ' TOP applies after the ORDER BY, so the descending order yields 15 and not 1.
        Assert.Equal(15, bd.EjecutarEscalar())
    End Sub

    <Fact>
    Public Sub LosParametrosSeEnlazanPorPosicion()
        ' ClassCobrosPagos: @TipoDoc is given under the key @pTipoDoc.
        bd.comandoSql = "INSERT INTO MOVIMIENTOS (TipoDoc, IdDocumento, IdCierre, IdTPV, IdUsuario, Fecha, Importe, IdForma, Notas) VALUES (@TipoDoc, @pIdDocumento, @pIdCierre, @pIdTPV, @pIdUsuario, @pFecha, @pImporte, @pIdForma, @pNotas)"
        bd.listaParametros = New Dictionary(Of String, Object) From {{"@pTipoDoc", "F"}, {"@pIdDocumento", 5}, {"@pIdCierre", 0},
            {"@pIdTPV", 1}, {"@pIdUsuario", 1}, {"@pFecha", Now}, {"@pImporte", 30.5F}, {"@pIdForma", 1}, {"@pNotas", ""}}
        Assert.Equal(1, bd.EjecutarComandoConTrasaccion(True, True, True, True, True))
        Sql("SELECT * FROM V_MOVIMIENTOS WHERE (TipoDoc=@pTipoDoc) AND (IdDocumento=@pIdDocumento) AND (IdForma>@pIdForma)", "F", 5, 0)
        ' Form 1 is named EFECTIVO in the empty database, which the view brings in as Forma.
        Assert.Equal("EFECTIVO", bd.EjecutarConsulta().Rows(0)("Forma"))
        ' FormClientes: one name used twice is one value; the values left over are ignored.
        Dim cliente As New ClassClientes
        cliente.entidad.NombreRazon = "GOMEZ"
        cliente.entidad.NombreComercial = "CLINICA TADEO"
        Assert.True(cliente.InsertarCliente())
        Sql("SELECT Id FROM CLIENTES WHERE (Activo=True) AND (NombreRazon LIKE @p2 OR NombreComercial LIKE @p2)", "%tadeo%", "sobra")
        ' Id 1 is the cash customer, so the new client is 2; "%tadeo%" matches "CLINICA TADEO"
        ' despite the case.
        Assert.Equal(2L, bd.EjecutarEscalar())
    End Sub

    <Fact>
    Public Sub UnaFechaSeGuardaYSeLeeComoFechaAunqueLlegueComoTexto()
        ' Written as text, as ClasePaciente writes F_Ult_Act (Now.ToShortDateString).
        Sql("INSERT INTO FESTIVOS (Fecha, Motivo, UsuarioId) VALUES (@p1, @p2, @p3)", Now.ToShortDateString, "FIESTA", 0)
        Assert.Equal(1, bd.EjecutarComando(False, odonges))
        ' The date stored as text must equal a Date parameter for today; exactly one row matches.
        Sql("SELECT COUNT(Id) FROM FESTIVOS WHERE (UsuarioId=@p1 OR UsuarioId=@p2) AND Fecha=@p3;", 0, 1, Date.Today)
        Assert.Equal(1L, bd.EjecutarEscalar(odonges))
        Sql("SELECT * FROM V_FESTIVOS WHERE Fecha>=@p1", Now.ToShortDateString)
        ' V_FESTIVOS returns Fecha as a Date equal to today, not as the text that was written.
        Assert.Equal(Date.Today, bd.EjecutarConsulta("", "", False, odonges).Rows(0)("Fecha"))
    End Sub

    <Fact>
    Public Sub ElTextoSeComparaSinDistinguirMayusculas()
        ' The lowercase "general" finds family 1.
        Sql("SELECT Id FROM FAMILIAS WHERE Descripcion=@pDescripcion", "general")
        Assert.Equal(1L, bd.EjecutarEscalar())
        Sql("SELECT * FROM OPERARIOS WHERE (NOMBRE<>@p1) AND (Id<=@p2)", "libre", 15)
        ' Every operator up to Id 15 is named LIBRE in some case, so "<> libre" excludes them all.
        Assert.Equal(0, bd.EjecutarConsulta().Rows.Count)
    End Sub
End Class
