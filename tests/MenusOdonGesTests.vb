Imports System.Reflection
Imports OdonGes

''' <summary>
''' The jobs of OdonGes's menus (Ficheros, Listados, Yo, Odonges, Administrador) through their own forms, on a fresh
''' copy of the empty database with a user and the rows each job reads. What a user types into a grid is typed into
''' its cell's editing control and left there, as a user closes the window after typing.
''' </summary>
Public Class MenusOdonGesTests
    Implements IDisposable

    ''' <summary>
    ''' Used only by Sql, so every query the tests make goes to ModuleMain.ccMain, the copy made in
    ''' the constructor.
    ''' </summary>
    Private ReadOnly bd As New ClassBD

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts on its own copy of
    ''' OdongesInicial.accdb with the module state below set again.
    ''' </summary>
    Public Sub New()
        ' ccMain has to be set before CargarVertical, because the configuration is read from this
        ' copy.
        ModuleMain.ccMain = Copia(Unidad & "\Lanletec\Odonges\", "OdongesInicial.accdb")
        ModuleMain.DScomun = New DataSet
        ModuleMain.pConfiguracion = New ClaseSetup
        Assert.True(ModuleMain.pConfiguracion.CargarVertical())
        ' claseBD is a private shared field of ModuleMain, so it is given a new ClassBD through
        ' reflection before any module call in the tests.
        GetType(ModuleMain).GetField("claseBD", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New ClassBD)
        ' The tests rely on these values: CambiarContrasena expects Clave 'clave1', and the
        ' Usuarios tests find this row by Nombre 'ANA ADMIN'.
        Sql("UPDATE Usuarios SET Nombre='ANA ADMIN', NombreCorto='ANA', Iniciales='AA', Clave='clave1', EjecutarPrograma=1, EsAdministrador=1, Activo=1 WHERE Id=1")
    End Sub

    ''' <summary>
    ''' Some tests set Respuesta, which is shared module state, to Yes; putting it back to None
    ''' stops a later test from inheriting that answer.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Respuesta = DialogResult.None
    End Sub

    Private Function Sql(texto As String, ParamArray valores() As Object) As Object
        Dim parametros As New Dictionary(Of String, Object)
        For i As Integer = 0 To valores.Length - 1
            parametros.Add("@p" & i, valores(i))
        Next
        If texto.StartsWith("SELECT") Then Return bd.EjecutarEscalar(ModuleMain.ccMain, texto, parametros)
        Return bd.EjecutarComando(ModuleMain.ccMain, texto, parametros, False)
    End Function

    ''' <summary>Types texto into the cell as a user does, leaving it in the cell's editing control.</summary>
    Private Shared Sub Escribir(rejilla As DataGridView, fila As Integer, columna As String, texto As String)
        ' The assert fails the test at once if the cell cannot enter edit mode, rather than later
        ' on the saved value.
        rejilla.CurrentCell = rejilla.Rows(fila).Cells(columna)
        Assert.True(rejilla.BeginEdit(True))
        ' No EndEdit follows, so the value stays uncommitted in the editing control. The form's
        ' own closing has to commit it for the asserts after Close to pass.
        rejilla.EditingControl.Text = texto
    End Sub

    ''' <summary>
    ''' Returns the index of the first row whose cell in columna equals valor. First throws
    ''' InvalidOperationException when no row matches, which fails the test.
    ''' </summary>
    Private Shared Function Fila(rejilla As DataGridView, columna As String, valor As String) As Integer
        Return rejilla.Rows.Cast(Of DataGridViewRow).First(Function(f) CStr(f.Cells(columna).Value) = valor).Index
    End Function

    <Fact>
    Public Sub AseguradorasYTiposDeDocumento_LoQueSeEscribiaAlCerrar_SeGuardaYSeRecarga()
        ' Each table gets one row, so row 0 of each grid is that row, and each reloaded dictionary
        ' is expected to hold it under key 1.
        Sql("INSERT INTO ASEGURADORAS (Aseguradora) VALUES ('SANITAS')")
        Sql("INSERT INTO GESTION_DOCUMENTAL_TIPOS (Tipo) VALUES ('RADIOGRAFIA')")
        Assert.True(CargarAseguradoras())
        Assert.True(CargarTiposDocumento())
        ' Set before either Close, since both forms close with the typed text still uncommitted
        ' and the asserts expect it saved.
        Respuesta = DialogResult.Yes
        Using aseguradoras As New FormAseguradoras, tipos As New FormGesDocTipos
            aseguradoras.Show()
            Escribir(aseguradoras.Dgv, 0, "Aseguradora", "SANITAS SA")
            aseguradoras.Close()
            tipos.Show()
            Escribir(tipos.Dgv, 0, "Tipo", "ORTOPANTOMOGRAFIA")
            tipos.Close()
        End Using
        ' Both the table and the module dictionary are checked, so the form must save the row and
        ' also reload dicAseguradoras; the same holds for dicTiposDocumentos below.
        Assert.Equal("SANITAS SA", Sql("SELECT Aseguradora FROM ASEGURADORAS"))
        Assert.Equal("SANITAS SA", dicAseguradoras(1))
        Assert.Equal("ORTOPANTOMOGRAFIA", Sql("SELECT Tipo FROM GESTION_DOCUMENTAL_TIPOS"))
        Assert.Equal("ORTOPANTOMOGRAFIA", dicTiposDocumentos(1))
    End Sub

    <Fact>
    Public Sub TiposDeDocumento_UnoNuevoEsLaUnicaFilaNueva_YSeVuelvenACargar()
        Assert.True(CargarTiposDocumento())
        Respuesta = DialogResult.Yes
        Using tipos As New FormGesDocTipos
            tipos.Show()
            Escribir(tipos.Dgv, 0, "Tipo", "RADIOGRAFIA")
            ' Enter: on to the grid's next new row, which Mono binds to the table as well
            tipos.Dgv.CurrentCell = tipos.Dgv.Rows(1).Cells("Tipo")
            tipos.Close()
        End Using
        ' IFNULL turns a blank row into the text NULL. If the new row had been saved empty, the
        ' result would be 'RADIOGRAFIA,NULL' and the equality would fail.
        Assert.Equal("RADIOGRAFIA", Sql("SELECT GROUP_CONCAT(IFNULL(Tipo, 'NULL')) FROM GESTION_DOCUMENTAL_TIPOS"))
        ' Reloading must still succeed once the table has been saved.
        Assert.True(CargarTiposDocumento())
    End Sub

    <Fact>
    Public Sub Parametros_ElValorEscritoSeGuardaYSeAplica()
        Using parametros As New FormConfiVertical
            parametros.Show()
            ' The row is found by its CLAVE text rather than by position, so the order of the
            ' CONFI_VERTICAL rows does not matter.
            Escribir(parametros.Dgv, Fila(parametros.Dgv, "CLAVE", "USO DE HC"), "VALOR1", "1")
            parametros.Close()
        End Using
        Assert.Equal("1", Sql("SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE='USO DE HC'"))
        ' UsoHC is a module value, so this checks that the form also applies the saved setting to
        ' the running program, not only to the table.
        Assert.True(UsoHC)
    End Sub

    <Fact>
    Public Sub Parametros_UnoQueAñadeElArranqueSeGuardaYSeAplica()
        ' Not in a new database: start-up adds it
        InicializarVariablesGlobales()
        Using parametros As New FormConfiVertical
            parametros.Show()
            ' Without the start-up call above, Fila would find no such row and throw.
            Escribir(parametros.Dgv, Fila(parametros.Dgv, "CLAVE", "UNA AGENDA POR TITULAR"), "VALOR1", "1")
            parametros.Close()
        End Using
        Assert.Equal("1", Sql("SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE='UNA AGENDA POR TITULAR'"))
        Assert.True(UnaAgendaPorTitular)
    End Sub

    <Fact>
    Public Sub ParametrosPC_SinServidorNoSeCierra_LaImpresoraEscritaSeGuarda()
        ' Station 1 is named and marked as server before CargarHorizontal loads it for the grid.
        Sql("UPDATE CONFI_HORIZONTAL SET NombrePC='PC1', Servidor=1 WHERE Estacion=1")
        Assert.True(pConfiguracion.CargarHorizontal())
        Using puestos As New FormConfiHorizontal
            puestos.Show()
            ' The server box unticked, as a click leaves it: in the cell's edit
            puestos.Dgv.CurrentCell = puestos.Dgv.Rows(0).Cells("Servidor")
            puestos.Dgv.BeginEdit(True)
            CType(puestos.Dgv.CurrentCell, DataGridViewCheckBoxCell).EditingCellFormattedValue = False
            ' NotifyCurrentCellDirty(True) marks the edit as pending, as a real click would, so
            ' the unticked value is what the form sees when it closes.
            puestos.Dgv.NotifyCurrentCellDirty(True)
            ' With its only server unticked, the form refuses this Close and stays visible.
            puestos.Close()
            Assert.True(puestos.Visible)
            ' Ticking the box again through Value lets the second Close go through, and that Close
            ' also saves the printer typed next.
            puestos.Dgv.CurrentCell.Value = True
            Escribir(puestos.Dgv, 0, "ImpresoraRecetas", "PDF")
            puestos.Close()
        End Using
        ' 'PDF|1' shows that both the typed printer and the restored server flag were written.
        Assert.Equal("PDF|1", Sql("SELECT ImpresoraRecetas || '|' || Servidor FROM CONFI_HORIZONTAL WHERE Estacion=1"))
    End Sub

    <Fact>
    Public Sub ParametrosPC_EnUnaClinicaNuevaElPuesto1EsElServidor_YSeCierraSinCambios()
        ' Only the name is set; Servidor stays as the new database has it, yet the grid is still
        ' expected to show station 1 as server.
        Sql("UPDATE CONFI_HORIZONTAL SET NombrePC='PC1' WHERE Estacion=1")
        Assert.True(pConfiguracion.CargarHorizontal())
        ' puestoId and GestionaSesion record this station's session, which the final query reads
        ' back as SesionIniciada.
        puestoId = 1
        GestionaSesion()
        Using puestos As New FormConfiHorizontal
            puestos.Show()
            Assert.True(CBool(puestos.Dgv.Rows(0).Cells("Servidor").Value))
            puestos.Close()
            ' With nothing changed, the form closes at once without any answer being given.
            Assert.False(puestos.Visible)
        End Using
        Assert.Equal("1|1", Sql("SELECT Servidor || '|' || SesionIniciada FROM CONFI_HORIZONTAL WHERE Estacion=1"))
    End Sub

    <Fact>
    Public Sub Tratamientos_SinGrupos_YTrasElPrimerGrupoUnTratamientoNuevoConSuImagenQueSeCorrige()
        ' The images folder must be set before the treatment is saved, so that PicImagen can load
        ' CARIES.PNG from it.
        pRutaImagenesOdontograma = Unidad & "\Lanletec\Odonges\Imagenes\Odontograma\"
        Using plantillas As New FormPlantillasTratamientos, selector As New FormSeleccionadorTratamiento With {.Fase = 2}
            ' With no group yet the treatment picker opens for its phase, and editing a group leaves the form usable
            selector.Show()
            ' The selector opens although O_TRATAMIENTOS_GRUPOS is still empty, and it shows the
            ' Fase it was given.
            Assert.Equal("2", selector.LabelFaseSeleccionada.Text)
            plantillas.Show()
            plantillas.ButtonEditarGrupo.PerformClick()
            ' Editing when no group exists must not lock the panel, so the new-group button stays
            ' enabled.
            Assert.True(plantillas.ButtonNuevoGrupo.Enabled)
            plantillas.ButtonNuevoGrupo.PerformClick()
            plantillas.TextBoxGrupoCodigo.Text = "PR"
            plantillas.TextBoxGrupoNombre.Text = "Protesis"
            plantillas.ButtonAceptar.PerformClick()
            plantillas.ButtonNuevoTratamiento.PerformClick()
            plantillas.TextBoxTratamientoCodigo.Text = "COR"
            plantillas.TextBoxTratamientoNombre.Text = "Corona"
            ' The price is typed with a dot, and the stored Importe reads back as 1350.5.
            plantillas.TextBoxTratamientoPVP.Text = "1350.5"
            ' The name as the image picker returns it
            plantillas.LabelTratamientoImagen.Text = "CARIES.PNG"
            plantillas.ButtonAceptarTratamiento.PerformClick()
            ' The catalogue image (16x16), not the tile shown for no image or a file not found
            Assert.Equal(New Size(16, 16), plantillas.PicImagen.Image.Size)
            ' Renamed, its price left as the panel shows it
            plantillas.ButtonEditarTratamiento.PerformClick()
            ' Only the name changes; the price still on the panel must be saved unchanged, which
            ' the final query's 1350.5 checks.
            plantillas.TextBoxTratamientoNombre.Text = "Corona metal"
            plantillas.ButtonAceptarTratamiento.PerformClick()
            plantillas.Close()
        End Using
        ' Names are stored in upper case: Protesis and Corona metal come back as PROTESIS and
        ' CORONA METAL.
        Assert.Equal("PR|PROTESIS", Sql("SELECT C_grupo || '|' || Grupo FROM O_TRATAMIENTOS_GRUPOS"))
        Assert.Equal("COR|CORONA METAL|PR|1350.5|CARIES.PNG", Sql("SELECT C_SubGrupo || '|' || SubGrupo || '|' || C_Grupo || '|' || Importe || '|' || C_imagen FROM O_TRATAMIENTOS_SUBGRUPOS"))
    End Sub

    <Fact>
    Public Sub Medicamentos_SeDaDeAltaYSeCorrige_UnNombreRepetidoNo()
        ' Saving needs the licence: a 31-day demo in its first day
        pConfiguracion("CIF", "DATOS EMPRESA", "TEXT", False) = "B12345678"
        ' The start moment, one day back, is formatted ddMMyyyyHHmmss and encrypted with
        ' claseRegistro before it is stored.
        pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT", False) = New claseRegistro().Encriptar(Format(Now.AddDays(-1), "ddMMyyyyHHmmss"))
        ' Fcarga is a private shared field, so it is given a FormCarga through reflection before
        ' Proteccion runs.
        GetType(ModuleMain).GetField("Fcarga", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New FormCarga)
        ' Proteccion is expected to return False while the demo is still running, and saving a
        ' medicine is then allowed.
        Assert.False(Proteccion())
        Using detalle As New FormMedicamentoDetalle, otro As New FormMedicamentoDetalle, lista As New FormMedicamentos
            detalle.Show()
            detalle.TextBoxNombre.Text = "Amoxicilina 500"
            detalle.ComboBoxRMO.SelectedIndex = 1
            detalle.TextBoxEmpleo.Text = "cada 8 horas"
            ' The second Grabar on the same window updates the row it created. COUNT therefore
            ' stays 1, with both Modo de Empleo and Datos Tecnicos set.
            detalle.ButtonGrabar.PerformClick()
            detalle.TextBoxDatos.Text = "antibiotico"
            detalle.ButtonGrabar.PerformClick()
            otro.Show()
            otro.TextBoxNombre.Text = "amoxicilina 500"
            ' A name that differs only in case counts as repeated: nothing is saved from this
            ' window, as the final COUNT of 1 shows.
            otro.ButtonGrabar.PerformClick()
            lista.Show()
            Assert.Equal(1, lista.Dgv.Rows.Count)
            lista.TextBoxBuscar.Text = "amox"
            lista.ButtonBuscar.PerformClick()
            ' The search for 'amox' still finds the single row, although its name is stored in
            ' upper case.
            Assert.Equal(1, lista.Dgv.Rows.Count)
        End Using
        Assert.Equal("1|AMOXICILINA 500|1|CADA 8 HORAS|ANTIBIOTICO", Sql("SELECT COUNT(*) || '|' || [Nombre Comercial] || '|' || RMO || '|' || [Modo de Empleo] || '|' || [Datos Tecnicos] FROM MEDICAMENTOS"))
    End Sub

    ''' <summary>
    ''' Selects the row by its Leyenda, opens it for editing, gives it position orden among the
    ''' states and confirms.
    ''' </summary>
    Private Shared Sub Reordenar(estados As FormEstadosCita, leyenda As String, orden As Integer)
        estados.Dgv.CurrentCell = estados.Dgv.Rows(Fila(estados.Dgv, "Leyenda", leyenda)).Cells("Leyenda")
        estados.ButtonEditar.PerformClick()
        estados.ComboBoxOrden.SelectedItem = orden
        estados.ButtonOk.PerformClick()
    End Sub

    <Fact>
    Public Sub EstadosCita_SeDanDeAltaYSeReordenanHaciaArribaYHaciaAbajo()
        ' The new database holds one state, CITADO, so after two are added dicEstados must hold
        ' three.
        Assert.True(CreaDiccionarioEstados())
        Using estados As New FormEstadosCita
            estados.Show()
            For Each leyenda As String In {"EN SALA", "ATENDIDO"}
                estados.ButtonNuevo.PerformClick()
                estados.TextBoxLeyenda.Text = leyenda
                estados.ButtonOk.PerformClick()
            Next
            ' If the two new states follow CITADO, moving ATENDIDO to 1 gives ATENDIDO, CITADO, EN
            ' SALA. Moving CITADO to 3 then gives the asserted ATENDIDO, EN SALA, CITADO: one move
            ' up and one move down.
            Reordenar(estados, "ATENDIDO", 1)
            Reordenar(estados, "CITADO", 3)
        End Using
        ' The inner ORDER BY Numero fixes the order in which GROUP_CONCAT joins the names.
        Assert.Equal("ATENDIDO,EN SALA,CITADO", Sql("SELECT GROUP_CONCAT(Leyenda) FROM (SELECT Leyenda FROM ESTADOS_LEYENDAS ORDER BY Numero)"))
        Assert.Equal(3, dicEstados.Count)
    End Sub

    <Fact>
    Public Sub EstadosCita_UnoCorregidoYLlevadoMasAbajoGuardaSuTextoYSuColor()
        Assert.True(CreaDiccionarioEstados())
        Using estados As New FormEstadosCita
            estados.Show()
            estados.ButtonNuevo.PerformClick()
            estados.TextBoxLeyenda.Text = "ATENDIDO"
            estados.ButtonOk.PerformClick()
            ' CITADO is edited after ATENDIDO has been added, so giving it position 2 moves it
            ' down.
            estados.Dgv.CurrentCell = estados.Dgv.Rows(Fila(estados.Dgv, "Leyenda", "CITADO")).Cells("Leyenda")
            estados.ButtonEditar.PerformClick()
            estados.TextBoxLeyenda.Text = "CITADO POR TELEFONO"
            ' As the colour picker leaves it
            estados.LabelGrupoColorCodigo.Text = CStr(Color.Yellow.ToArgb)
            estados.ComboBoxOrden.SelectedItem = 2
            estados.ButtonOk.PerformClick()
        End Using
        ' -256 is Color.Yellow.ToArgb (0xFFFFFF00 as a signed 32-bit value), so the colour from
        ' the label is saved together with the new text, while ATENDIDO keeps -1.
        Assert.Equal("ATENDIDO|-1,CITADO POR TELEFONO|-256", Sql("SELECT GROUP_CONCAT(Leyenda || '|' || Color) FROM (SELECT Leyenda, Color FROM ESTADOS_LEYENDAS ORDER BY Numero)"))
    End Sub

    <Fact>
    Public Sub Listados_NoAcudenNiAvisan_Fase4SinFactura_Citas()
        ' This is the only patient; the appointments and treatments below refer to it as 1.
        Sql("INSERT INTO PACIENTES (Nombre, Apellidos) VALUES ('MARIA', 'PEREZ')")
        ' Each pair gives days from today and an EstadoId: two past appointments in state 2, and
        ' one in two days' time in state 1.
        For Each cita As Integer() In {({-10, 2}), ({-40, 2}), ({2, 1})}
            Sql("INSERT INTO AGENDA_CITACION (Fecha, HoraI, HoraF, Paciente, PacienteId, TitularId, EstadoId) VALUES (@p0, '10:00', '10:30', 'PEREZ, MARIA', 1, 1, @p1)", Today.AddDays(cita(0)), cita(1))
        Next
        ' Three rows: phase 4 without a document (piece 11), phase 4 with document 7 (piece 21),
        ' and phase 2 (piece 36). FormFase4SF is expected to list only the first.
        Sql("INSERT INTO O_TRATAMIENTOS (cp, Fecha, Pieza, Fase, Id_documento) VALUES (1, @p0, 11, 4, 0), (1, @p0, 21, 4, 7), (1, @p0, 36, 2, 0)", Today)
        Assert.True(CreaDiccionarioEstados())
        ' idNANA is set to state 2; of the two past appointments in that state, only one is
        ' expected in FormNana's grid.
        idNANA = 2
        ' A new, empty dictionary of agenda holders is given before the listing forms open.
        dicTitularesAgenda = New Dictionary(Of Integer, String)
        Using nana As New FormNana, fase4 As New FormFase4SF, citas As New FormListadoCitas
            nana.Show()
            Assert.Equal(1, nana.Dgv.Rows.Count)
            ' Copying puts the listed appointment into citaPortapapeles, which is read back just
            ' below.
            nana.ButtonCopiar.PerformClick()
            Assert.Equal("PEREZ, MARIA", citaPortapapeles.Paciente)
            fase4.Show()
            Assert.Equal(11, CInt(fase4.Dgv.Rows.Cast(Of DataGridViewRow).Single.Cells("Pieza").Value))
            citas.Show()
            ' The range runs exactly from the earliest appointment to the latest, so all three
            ' rows appear.
            citas.DtpDesde.Value = Today.AddDays(-40)
            citas.DtpHasta.Value = Today.AddDays(2)
            citas.ButtonGenerar.PerformClick()
            Assert.Equal(3, citas.Dgv.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Listados_LasCitasDeVariosDiasSalenPorDiaYHora()
        ' Tomorrow's appointment is inserted first and has the earlier hour. The expected order
        ' HOY, MAÑANA therefore shows the list is sorted by date before hour, not by insertion
        ' order or by hour alone.
        Sql("INSERT INTO AGENDA_CITACION (Fecha, HoraI, HoraF, Paciente, TitularId) VALUES (@p0, '09:00', '09:30', 'MAÑANA', 1), (@p1, '10:00', '10:30', 'HOY', 1)", Today.AddDays(1), Today)
        dicTitularesAgenda = New Dictionary(Of Integer, String)
        Using citas As New FormListadoCitas
            citas.Show()
            citas.DtpDesde.Value = Today
            citas.DtpHasta.Value = Today.AddDays(1)
            citas.ButtonGenerar.PerformClick()
            Assert.Equal({"HOY", "MAÑANA"}, citas.Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(f) CStr(f.Cells("Paciente").Value)))
        End Using
    End Sub

    <Fact>
    Public Sub CambiarContrasena_ConLaActualEquivocadaNo_ConLaActualSi()
        Assert.True(CargaUsuarios())
        ' UsuarioApp stands for user 1 and holds the same password as that user's row.
        UsuarioApp = New ClassEntidadUsuario With {.Id = 1, .Clave = "clave1"}
        Using cambio As New FormCambiaClave
            cambio.Show()
            cambio.TextBoxActual.Text = "mala"
            cambio.TextBoxNueva.Text = "nueva2"
            cambio.TextBoxRepita.Text = "nueva2"
            cambio.ButtonAceptar.PerformClick()
            ' A wrong current password leaves the row unchanged; the same new password is accepted
            ' once the current one is right.
            Assert.Equal("clave1", Sql("SELECT Clave FROM Usuarios WHERE Id=1"))
            cambio.TextBoxActual.Text = "clave1"
            cambio.ButtonAceptar.PerformClick()
        End Using
        Assert.Equal("nueva2", Sql("SELECT Clave FROM Usuarios WHERE Id=1"))
        ' The in-memory user is updated as well, not only the Usuarios row.
        Assert.Equal("nueva2", UsuarioApp.Clave)
    End Sub

    <Fact>
    Public Sub Activacion_NiUnCodigoInventadoNiElServidorDelFabricanteActivan()
        ' A customer code is stored before the form opens.
        pConfiguracion("CODIGO CLIENTE LANLETEC", "APLICACION", "TEXT", False) = "1234"
        Using registro As New FormRegistro With {.valorAcodificar = "B12345678"}
            registro.Show()
            registro.TexRegistro.Text = "ABCDEFG12345"
            ' A made-up code does not activate. Then, with the box emptied, the online check must
            ' leave it empty.
            registro.BtnAceptar.PerformClick()
            registro.TexRegistro.Text = ""
            registro.ButtonComprobarEnLinea.PerformClick()
            Assert.Equal("", registro.TexRegistro.Text)
        End Using
        ' Neither attempt wrote a CLAVE SECUNDARIA value, so the scalar comes back as Nothing.
        Assert.Null(Sql("SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE='CLAVE SECUNDARIA'"))
    End Sub

    ''' <summary>The user's access to the program and activity ticked or not, saved and the window closed.</summary>
    Private Shared Sub Grabar(detalle As FormUsuarioDetalle, alta As Boolean)
        detalle.CheckBoxEjecutar.Checked = alta
        detalle.CheckBoxActivo.Checked = alta
        detalle.ButtonGrabar.PerformClick()
        detalle.Close()
    End Sub

    <Fact>
    Public Sub Usuarios_UnoNuevoPuedeEntrar_DadoDeBajaYaNo()
        Assert.True(CargaUsuarios())
        ' dicUsuariosEjecucion is read below, so the module dictionaries are built first.
        CrearDiccionarios()
        Using lista As New FormUsuarios
            lista.Show()
            ' The action is registered before the click that opens FormUsuarioDetalle, so it runs
            ' on that window when it appears.
            AlAbrirse(Of FormUsuarioDetalle)(
                Sub(nuevo)
                    nuevo.TbNombre.Text = "LUIS MEDICO"
                    nuevo.TbNombreCorto.Text = "LUIS"
                    nuevo.TbIniciales.Text = "LM"
                    nuevo.TbClave.Text = "luis1"
                    nuevo.TbClaveRepita.Text = "luis1"
                    nuevo.ComboBoxGenero.SelectedItem = "Hombre"
                    nuevo.CheckBoxMedico.Checked = True
                    Grabar(nuevo, True)
                End Sub)
            lista.ButtonNuevo.PerformClick()
            ' The new user gets Id 2, after ANA ADMIN, and appears by its short name in
            ' dicUsuariosEjecucion once it is allowed to run the program.
            Assert.Equal("LUIS", dicUsuariosEjecucion(2))
            lista.Dgv.CurrentCell = lista.Dgv.Rows(Fila(lista.Dgv, "Nombre", "LUIS MEDICO")).Cells("Nombre")
            ' The detail window opens a second time, now for the existing user; both boxes are
            ' unticked and the user is saved.
            AlAbrirse(Of FormUsuarioDetalle)(Sub(detalle) Grabar(detalle, False))
            lista.ButtonEditar.PerformClick()
        End Using
        ' The password and the doctor flag stay as first saved, while EjecutarPrograma and Activo
        ' become 0; the user also leaves dicUsuariosEjecucion.
        Assert.Equal("luis1|1|0|0", Sql("SELECT Clave || '|' || EsMedico || '|' || EjecutarPrograma || '|' || Activo FROM Usuarios WHERE Id=2"))
        Assert.False(dicUsuariosEjecucion.ContainsKey(2))
    End Sub

    <Fact>
    Public Sub Usuarios_LaFichaAsociadaAUnoQueYaExisteSeGuarda()
        ' This is the only patient row; its Id 1 is the FichaId expected at the end.
        Sql("INSERT INTO PACIENTES (Nombre, Apellidos) VALUES ('ANA', 'ADMIN')")
        Assert.True(CargaUsuarios())
        CrearDiccionarios()
        Using lista As New FormUsuarios
            lista.Show()
            lista.Dgv.CurrentCell = lista.Dgv.Rows(Fila(lista.Dgv, "Nombre", "ANA ADMIN")).Cells("Nombre")
            AlAbrirse(Of FormUsuarioDetalle)(
                Sub(detalle)
                    ' Registered before ButtonVerFicha is clicked, since that click opens
                    ' FormPacientes; the capture button there then picks the patient.
                    AlAbrirse(Of FormPacientes)(Sub(fichas) fichas.ButtonCaptura.PerformClick())
                    detalle.ButtonVerFicha.PerformClick()
                    ' Saving must write FichaId for a user that already exists, not only for new
                    ' users.
                    detalle.ButtonGrabar.PerformClick()
                    detalle.Close()
                End Sub)
            lista.ButtonEditar.PerformClick()
        End Using
        Assert.Equal("1", Sql("SELECT FichaId FROM Usuarios WHERE Id=1"))
    End Sub

    <Fact>
    Public Sub Scripts_CadaArchivoSeEjecutaYSeDaSuResultado()
        ' Two temporary files are made: the first holds a valid insert, the second an update on a
        ' table that does not exist.
        Dim bueno As String = Path.GetTempFileName, malo As String = Path.GetTempFileName
        File.WriteAllText(bueno, "INSERT INTO ASEGURADORAS (Aseguradora) VALUES ('DKV');")
        File.WriteAllText(malo, "UPDATE NO_EXISTE SET x=1;")
        Using scripts As New FormScriptBd
            scripts.Show()
            scripts.ListBoxArchivosScripts.Items.AddRange({bueno, malo})
            ' Items are added straight to the list box, so the button is enabled by hand, as
            ' choosing files would.
            scripts.ButtonEjecutarScript.Enabled = True
            scripts.ButtonEjecutarScript.PerformClick()
            ' (?s) lets . cross line breaks, so the two results only have to appear in file order
            ' somewhere in the output.
            Assert.Matches("(?s)EJECUTADO CORRECTAMENTE.+ERROR EN LA EJECUCIÓN", scripts.TextBoxContenidoScript.Text)
        End Using
        ' The failing second script does not undo the first script's insert.
        Assert.Equal("DKV", Sql("SELECT Aseguradora FROM ASEGURADORAS"))
    End Sub

    <Fact>
    Public Sub Opciones_UnaNuevaSeGuardaYSeDevuelveAlElegirla()
        ' LimiteTexto 5 caps the returned value but not the saved one: the row keeps Vacaciones,
        ' while ValorRetornado is Vacac, its first five characters.
        Using opciones As New FormOpciones With {.Ventana = "Festivos", .Campo = "Festivos", .LimiteTexto = 5}
            opciones.Show()
            opciones.ButtonNuevo.PerformClick()
            opciones.TextBoxDescripcion.Text = "Vacaciones"
            opciones.ButtonAceptar.PerformClick()
            opciones.DGV.CurrentCell = opciones.DGV.Rows(0).Cells("Descripcion")
            ' The double-click handler is private, so it is called through reflection with the
            ' sender and arguments a double click on column 1, row 0 would give.
            GetType(FormOpciones).GetMethod("DGV_CellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(opciones, {opciones.DGV, New DataGridViewCellEventArgs(1, 0)})
            Assert.Equal("Vacac", opciones.ValorRetornado)
        End Using
        Assert.Equal("Festivos|Festivos|Vacaciones", Sql("SELECT VENTANA || '|' || CAMPO || '|' || Descripcion FROM OPCIONES_PREDEFINIDAS"))
    End Sub
End Class

''' <summary>
''' Administrador › Cargar logotipo, and the two jobs that end the program, Modificar ruta datos and Crear base datos
''' vacía, in OdonGes.exe as a process on a copy of the data folder with the demo practice, clicked with xdotool.
''' </summary>
Public Class MenusOdonGesProcesoTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder under Entorno.Unidad, so the launched program and the copies
    ''' never share data with another test.
    ''' </summary>
    Private ReadOnly unidad As String = Path.Combine(Entorno.Unidad, "menus-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Ends in '/' because the paths below are made by plain concatenation onto it.
    ''' </summary>
    Private ReadOnly datos As String = Path.Combine(unidad, "Lanletec", "Odonges") & "/"
    Private odonGes As Process

    Public Sub New()
        ' The whole data folder is copied, and the demo database is put in place as Odonges.accdb,
        ' the file the later asserts read.
        My.Computer.FileSystem.CopyDirectory(Path.Combine(Entorno.Unidad, "Lanletec", "Odonges"), datos)
        File.Copy(datos & "Base/OdongesDemo.accdb", datos & "Odonges.accdb", True)
        ModuleMain.ccMain = "Data Source=" & datos & "Odonges.accdb"
        ModuleMain.DScomun = New DataSet
        ModuleMain.pConfiguracion = New ClaseSetup
        Assert.True(ModuleMain.pConfiguracion.CargarVertical())
        ' The demo start is written one day back in this copy, so the launched program is still
        ' within its demo.
        ModuleMain.pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT", False) = New claseRegistro().Encriptar(Format(Now.AddDays(-1), "ddMMyyyyHHmmss"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kills the program if a test fails before the program ends on its own.
        If Not odonGes.HasExited Then odonGes.Kill()
    End Sub

    ''' <summary>Starts OdonGes on unidad, enters as DR. DEMO and opens the Administrador menu's item at y.</summary>
    Private Sub Administrador(y As Integer)
        odonGes = EntrarComoDemo(unidad)
        Dim barra As String = Ventana("^MenuStrip1$")
        ' The menu bar is clicked first; after half a second for the menu to drop, the item at
        ' height y is clicked in the same window.
        Xdotool($"mousemove --window {barra} 356 15 click 1")
        Threading.Thread.Sleep(500)
        Xdotool($"mousemove --window {barra} 400 {y} click 1")
    End Sub

    Private Function Usuarios(baseDatos As String) As Object
        ' Counts users not named LIBRE in the given database; the demo database is expected to
        ' hold two.
        Return New ClassBD().EjecutarEscalar("Data Source=" & baseDatos, "SELECT COUNT(*) FROM Usuarios WHERE Nombre<>'LIBRE'", Nothing)
    End Function

    <Fact>
    Public Sub ElLogotipoSeReduce_LaRutaDeDatosCambia_YAhiSeVaciaLaBaseDeDatos()
        ' A copy of the data folder that becomes the new data path.
        Dim otra As String = Path.Combine(unidad, "Red") & "/"
        My.Computer.FileSystem.CopyDirectory(datos, otra)
        ' 640x480 is expected to shrink to 200x150, the same 4:3 ratio, as the assert on the saved
        ' Logo.jpg checks.
        Using logo As New Bitmap(640, 480)
            logo.Save(unidad & "/logo.jpg", Imaging.ImageFormat.Jpeg)
        End Using

        Administrador(106)
        ' The item at 106 brings up a file dialog, and the logo path is typed into it.
        Assert.NotEqual("", Ventana("^Open$"))
        Xdotool($"type {unidad}/logo.jpg")
        Xdotool("key Return")
        Pulsar("^OK$")
        Using reducido As Image = Image.FromFile(datos & "Logo.jpg")
            Assert.Equal(New Size(200, 150), reducido.Size)
        End Using

        ' The item at 135 opens the configuration window. The field clicked there has its text
        ' replaced, after Ctrl+A, by the new folder.
        Xdotool($"mousemove --window {Ventana("^MenuStrip1$")} 356 15 click 1")
        Threading.Thread.Sleep(500)
        Xdotool($"mousemove --window {Ventana("^MenuStrip1$")} 400 135 click 1")
        Xdotool($"mousemove --window {Ventana("^Configuraci")} 40 66 click 1")
        Xdotool("key ctrl+a")
        Xdotool($"type {otra}")
        Pulsar("^Salvar$")
        Pulsar("^Yes$")
        Pulsar("^OK$")
        ' The path change ends the program and writes the new path, with '\' appended, to
        ' SetupOdonges.xml in the old folder.
        Assert.True(odonGes.WaitForExit(30000))
        Assert.Contains($"<ruta>{otra}\</ruta>", File.ReadAllText(datos & "SetupOdonges.xml"))

        ' Started again, the program works on otra, so the item at 179 empties the database there.
        Administrador(179)
        Pulsar("^Yes$")
        Pulsar("^Yes$")
        Pulsar("^OK$")
        Assert.True(odonGes.WaitForExit(30000))
        ' The emptied database has no users other than LIBRE ones, a .bak in Base keeps the two
        ' demo users, and the first folder's database is untouched.
        Assert.Equal(0L, Usuarios(otra & "Odonges.accdb"))
        Assert.Equal(2L, Usuarios(Directory.GetFiles(otra & "Base", "*.bak").Single))
        Assert.Equal(2L, Usuarios(datos & "Odonges.accdb"))
    End Sub
End Class
