Imports GesFacProMini

''' <summary>
''' GesFacProMini started alone, as a user does it: the built exe runs as its own process (its End and message boxes
''' stay out of the runner) on a data folder of its own and is answered with xdotool on the runner's X display.
''' </summary>
Public Class GesFacProMiniInicioTests

    ''' <summary>A data folder (SystemDrive) the standalone start has initialised once, with this CIF typed in.</summary>
    Friend Shared ReadOnly Iniciada As New Lazy(Of String)(Function() Iniciar(Nueva(), "B-12345678"))

    ''' <summary>A new SystemDrive, inside the tests' data folder, holding a copy of the billing data folder of desde (default: the one scripts/datos made).</summary>
    Friend Shared Function Nueva(Optional desde As String = Nothing) As String
        ' Each call gets a folder of its own under Entorno.Unidad, named gesfac- plus a
        ' 32-hex-digit GUID, so no two tests share data.
        Dim unidad As String = Path.Combine(Entorno.Unidad, "gesfac-" & Guid.NewGuid.ToString("N"))
        ' With desde Nothing the copy comes from Entorno.Unidad. Passing Iniciada.Value instead
        ' copies the folder the standalone start already initialised.
        Dim origen As String = Path.Combine(If(desde, Entorno.Unidad), "Lanletec", "CreaGestion")
        ' origen is appended to its own subfolders so the root is created even when it has none.
        ' Every folder exists before any file is copied.
        For Each carpeta As String In Directory.GetDirectories(origen, "*", SearchOption.AllDirectories).Append(origen)
            ' Each source path maps to the same relative place under unidad by swapping the origen
            ' prefix for the new CreaGestion path.
            Directory.CreateDirectory(carpeta.Replace(origen, Path.Combine(unidad, "Lanletec", "CreaGestion")))
        Next
        For Each archivo As String In Directory.GetFiles(origen, "*", SearchOption.AllDirectories)
            ' File.Copy without the overwrite argument throws on an existing target. The folder is
            ' new, so no target exists yet.
            File.Copy(archivo, archivo.Replace(origen, Path.Combine(unidad, "Lanletec", "CreaGestion")))
        Next
        ' The root is returned, not the CreaGestion folder: Bd and the tests add
        ' \Lanletec\CreaGestion themselves.
        Return unidad
    End Function

    ''' <summary>sql with its values (@v0, @v1...) on the working database of unidad: a SELECT's first value, else the rows changed.</summary>
    Friend Shared Function Bd(unidad As String, sql As String, ParamArray valores() As Object) As Object
        Dim base As New ClassBD With {.comandoSql = sql, .listaParametros = New Dictionary(Of String, Object)}
        ' Values are named by position, so the first is @v0 and the next @v1. Every query here
        ' writes its placeholders in the order of its arguments, e.g. GRUPO=@v0 AND CLAVE=@v1 with
        ' "DATOS EMPRESA", "CIF".
        For i As Integer = 0 To valores.Length - 1
            base.listaParametros.Add("@v" & i, valores(i))
        Next
        ' The ACE 12.0 OLEDB provider opens CreaGestion.accdb inside unidad, so each folder is its
        ' own database.
        Dim cadena As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & unidad & "\Lanletec\CreaGestion\CreaGestion.accdb;"
        ' The choice rests on a case-sensitive StartsWith("SELECT"). A SELECT gives its first
        ' value, such as a COUNT(*). An UPDATE gives the rows changed, which the tests expect to
        ' be 1.
        Return If(sql.StartsWith("SELECT"), base.EjecutarEscalar(cadena), base.EjecutarComando(False, cadena))
    End Function

    ''' <summary>Runs the exe on unidad; types cif into the first-run box (Nothing: none asked, "": left empty); presses OK on the last message.</summary>
    Private Shared Function Iniciar(unidad As String, cif As String) As String
        ' The exe's path is the location of the assembly that holds ModuleMain. Using releases the
        ' process handle once the run has been checked.
        Using programa As Process = Process.Start(Entorno.Programa(GetType(ModuleMain).Assembly.Location, unidad))
            ' Nothing skips the first-run box for a folder that is already initialised, so only
            ' the closing OK is pressed.
            If cif IsNot Nothing Then
                ' A window whose title starts with Primera ejecuci must be found before anything
                ' is typed, or the test fails here.
                Assert.NotEqual("", Ventana("^Primera ejecuci"))
                ' An empty cif types nothing and only presses Return, so the box is accepted
                ' empty.
                If cif <> "" Then Xdotool("type " & cif)
                Xdotool("key Return")
                ' This polls up to 50 times, 200 ms apart (about 10 seconds), until xdotool finds
                ' no visible first-run window. If the window stays, the loop just ends and OK is
                ' pressed anyway.
                For intento As Integer = 1 To 50
                    If Xdotool("search --onlyvisible --name ""^Primera ejecuci""") = "" Then Exit For
                    Threading.Thread.Sleep(200)
                Next
            End If
            Pulsar("^OK$")
            ' A run still going after 30 seconds is killed so that no process outlives the test.
            ' HasExited must be true before the folder is read.
            If Not programa.WaitForExit(30000) Then programa.Kill()
            Assert.True(programa.HasExited)
        End Using
        ' unidad comes back unchanged so the call can feed straight into Bd.
        Return unidad
    End Function

    <Fact>
    Public Sub PrimeraEjecucion_SinCifNoSigue_ConCifEmpiezaLaDemoDe31Dias()
        ' With an empty CIF, no CLAVE PRIMARIA value is expected. Appending "" lets a Nothing
        ' result compare as the empty string.
        Assert.Equal("", Bd(Iniciar(Nueva(), ""), "SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE=@v0", "CLAVE PRIMARIA") & "")

        ' Iniciada is Lazy: the first access runs the standalone start once, and every later
        ' access gets the same folder. Tests that write to it must copy it with Nueva first; this
        ' one only reads.
        Dim unidad As String = Iniciada.Value
        Assert.Equal("B-12345678", Bd(unidad, "SELECT VALOR1 FROM CONFI_VERTICAL WHERE GRUPO=@v0 AND CLAVE=@v1", "DATOS EMPRESA", "CIF"))
        ' The year is stored as the four digits of the current year.
        Assert.Equal(Now.Year.ToString, Bd(unidad, "SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE=@v0", "AÑO EN CURSO FORMATO 9999"))
        ' The trial start written is yesterday: the licence check counts day 1 of 31. Users come from OdonGes.
        ModuleMain.carpetaLocal = unidad & "\Lanletec\CreaGestion\"
        ModuleMain.carpetaDatos = ModuleMain.carpetaLocal
        Assert.Equal("NO EXISTE USUARIO ALGUNO DE CREAGESTION", InicializarGesFacProMini())
        Assert.False(ModuleMain.DemoFinalizada)
        ' 31 days less the one already counted leaves 30.
        Assert.Equal(30, ModuleMain.DemoDiasRestantes)
    End Sub

    <Fact>
    Public Sub CambioDeAno_EscribeElAnoYPoneLosContadoresACero()
        ' This is a copy, because the updates below would otherwise change the folder every test
        ' shares.
        Dim unidad As String = Nueva(Iniciada.Value)
        ' Writing last year makes the next run see a change of year. Exactly one row must change.
        Assert.Equal(1, Bd(unidad, "UPDATE CONFI_VERTICAL SET VALOR1=@v0 WHERE CLAVE=@v1", (Now.Year - 1).ToString, "AÑO EN CURSO FORMATO 9999"))
        ' The invoice counter gets 7 and free numbers "3;5", so that the reset shows afterwards.
        Assert.Equal(1, Bd(unidad, "UPDATE CONTADORES SET Numero=@v0, NumerosLibres=@v1 WHERE Documento=@v2", 7, "3;5", "FACTURA"))

        ' An initialised folder asks for no CIF, so only the final OK is pressed.
        Iniciar(unidad, Nothing)
        Assert.Equal(Now.Year.ToString, Bd(unidad, "SELECT VALOR1 FROM CONFI_VERTICAL WHERE CLAVE=@v0", "AÑO EN CURSO FORMATO 9999"))
        ' After the change of year, the counter is back at 0 and its list of free numbers is
        ' empty.
        Assert.Equal(0, CInt(Bd(unidad, "SELECT Numero FROM CONTADORES WHERE Documento=@v0", "FACTURA")))
        Assert.Equal("", Bd(unidad, "SELECT NumerosLibres FROM CONTADORES WHERE Documento=@v0", "FACTURA"))
    End Sub
End Class

''' <summary>
''' The billing jobs on a data folder the standalone start initialised, with a user copied in as OdonGes copies it
''' (ActualizarUsuario), the treatment catalogue exported to stock (ClassAlmacen) and IRPF at 15 %. The editors are
''' opened in-process as the odontogram opens them and driven through their own controls.
''' </summary>
Public Class FacturacionTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own copy of the initialised
    ''' folder. The field initialiser runs before New, which reads unidad.
    ''' </summary>
    Private ReadOnly unidad As String = GesFacProMiniInicioTests.Nueva(GesFacProMiniInicioTests.Iniciada.Value)
    ''' <summary>
    ''' Holds every form shown through Abrir; Dispose disposes them.
    ''' </summary>
    Private ReadOnly abiertos As New List(Of Form)
    ''' <summary>
    ''' The two-digit year used in the expected numbers, e.g. "F" &amp; anyo &amp; "000001".
    ''' </summary>
    Private ReadOnly anyo As String = Format(Now, "yy")

    Public Sub New()
        ' All three module folders point into this test's copy before initialising. Base\ sits
        ' inside the CreaGestion folder.
        ModuleMain.carpetaLocal = unidad & "\Lanletec\CreaGestion\"
        ModuleMain.carpetaDatos = ModuleMain.carpetaLocal
        ModuleMain.carpetaBase = ModuleMain.carpetaLocal & "Base\"
        ' The copy has no users yet, so the first initialisation reports that.
        Assert.Equal("NO EXISTE USUARIO ALGUNO DE CREAGESTION", InicializarGesFacProMini())
        ' ANA is Id 1 with Nivel 0 and key 1111; LUIS is Id 2 with key 2222. The login test
        ' depends on these keys.
        Assert.True(ActualizarUsuario(New ClassEntidadUsuario With {.Id = 1, .Nombre = "ANA", .Nivel = 0, .Clave = "1111"}))
        Assert.True(ActualizarUsuario(New ClassEntidadUsuario With {.Id = 2, .Nombre = "LUIS", .Clave = "2222"}))
        ' IRPF at 15 % is switched on before the second initialisation, which must answer OK now
        ' that users exist.
        pConfiguracion("USAR IRPF") = "1"
        pConfiguracion("PORCENTAJE IRPF") = "15"
        Assert.Equal("OK", InicializarGesFacProMini())
        Dim tratamientos As New DataTable
        ' The columns are added without a type, so the values below are stored as strings.
        For Each columna As String In {"C_SubGrupo", "SubGrupo", "Importe", "PC"}
            tratamientos.Columns.Add(columna)
        Next
        ' LIMPIEZA at 40 and ENDODONCIA at 120 become stock items 0101 and 0303.
        tratamientos.Rows.Add("0101", "LIMPIEZA", 40, 5)
        tratamientos.Rows.Add("0303", "ENDODONCIA", 120, 20)
        Assert.True(New ClassAlmacen().ActualizaAlmacenDesdeTratamientos(tratamientos))
        ' Only 0303 gets the 7 % tax. The first invoice test expects 0101 at 0 %.
        Bd("UPDATE ALMACEN SET IgicVenta=@v0 WHERE Codigo=@v1", 7, "0303")
        ' The tests address this patient, with her 10 % discount, as customer 2, and the cash
        ' customer as 1.
        Dim paciente As New ClassClientes
        paciente.entidad.NombreRazon = "PEREZ LOPEZ ANA"
        paciente.entidad.Descuento = 10
        paciente.entidad.AnticipoDebe = 100
        Assert.True(paciente.InsertarCliente())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Tests that answer a confirmation set Respuesta. It goes back to None so the next test
        ' starts without an answer.
        Respuesta = DialogResult.None
        ' Start-up only ever sets this flag, never clears it: off again for the next test.
        gExigirTitular = False
        ' Only forms opened through Abrir are in this list and get disposed here.
        For Each abierto As Form In abiertos
            abierto.Dispose()
        Next
    End Sub

    Private Function Bd(sql As String, ParamArray valores() As Object) As Object
        ' This test's folder is bound in, so callers pass only the SQL and its values.
        Return GesFacProMiniInicioTests.Bd(unidad, sql, valores)
    End Function

    Private Function Tratamientos(codigos() As String) As DataTable
        Dim tabla As New DataTable
        For Each columna As String In {"id_tratamiento", "codigo", "subgrupo", "c_medico", "pieza", "fase"}
            tabla.Columns.Add(columna)
        Next
        ' facturado is a Boolean defaulting to False. Rows.Add gets six values, so every row
        ' starts not invoiced.
        tabla.Columns.Add("facturado", GetType(Boolean)).DefaultValue = False
        For Each codigo As String In codigos
            ' Ids run 1, 2, 3 from the row count. Each row gets subgrupo "TRATAMIENTO " plus its
            ' code, and c_medico "1", pieza "36", fase "1".
            tabla.Rows.Add(tabla.Rows.Count + 1, codigo, "TRATAMIENTO " & codigo, "1", "36", "1")
        Next
        Return tabla
    End Function

    Private Function Abrir(Of T As Form)(formulario As T) As T
        ' The form is registered before Show so that Dispose closes it whatever happens later in
        ' the test.
        abiertos.Add(formulario)
        formulario.Show()
        Return formulario
    End Function

    Private Shared Function Hijo(Of T As Control)(formulario As Control, nombre As String) As T
        ' Find searches nested controls too and the first match is taken. A missing name throws
        ' IndexOutOfRangeException, and a wrong type throws InvalidCastException.
        Return CType(formulario.Controls.Find(nombre, True)(0), T)
    End Function

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On&lt;evento&gt;.</summary>
    Private Shared Sub Lanzar(control As Control, evento As String, e As EventArgs)
        ' This looks up the protected instance method for the exact runtime type of e. KeyUp with
        ' KeyEventArgs finds OnKeyUp(KeyEventArgs), and DoubleClick with EventArgs.Empty finds
        ' OnDoubleClick(EventArgs). With no match, GetMethod returns Nothing and Invoke throws.
        control.GetType.GetMethod("On" & evento, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {e.GetType}, Nothing).Invoke(control, {e})
    End Sub

    ''' <summary>An invoice opened as the odontogram's BtnFacturar opens it, for the patient's account 2.</summary>
    Private Function Factura(ParamArray codigos() As String) As FormDFactura
        ' All of this is set before Abrir shows the editor, and the tests read its totals as soon
        ' as Show returns.
        Dim editor As New FormDFactura With {.quienLlama = "GESFACPROMINI"}
        editor.eTitularDesdeVinculada = New ClassEntidadCliente With {.Id = 2, .NombreRazon = "PEREZ LOPEZ ANA"}
        editor.cFactura.entidad.IdUsuario = 1
        editor.cFactura.entidad.IdOperario = 1
        ' Codes missing from stock, such as 9999, are passed through as well.
        editor.cFactura.entidad.LineasTratamientos = Tratamientos(codigos)
        Return Abrir(editor)
    End Function

    Private Function Grabada(ParamArray codigos() As String) As FormDFactura
        Dim editor As FormDFactura = Factura(codigos)
        ' Saving goes through the editor's own button. An Id above 0 shows the invoice reached the
        ' database.
        Hijo(Of Button)(editor, "ButtonGrabar").PerformClick()
        Assert.True(editor.cFactura.entidad.Id > 0)
        Return editor
    End Function

    <Fact>
    Public Sub Factura_DesdeTratamientos_ImpuestosPorTipoDescuentoEIrpfYSeGrabaConSuNumero()
        Dim editor As FormDFactura = Factura("0101", "0303", "9999")
        With editor.cFactura.entidad
            ' 40 at 0 % and 120 at 7 %, the customer's 10 % off: bases 36 and 108, tax 7,56, IRPF 15 % of 144.
            Assert.Equal({0F, 7F}, .ListaBasesImponibles.Select(Function(b) b.Tipo))
            Assert.Equal({36F, 108F}, .ListaBasesImponibles.Select(Function(b) b.Base))
            Assert.Equal(7.56F, .ListaBasesImponibles(1).Impuesto, 2)
            Assert.Equal(21.6F, .Retencion, 2)
            ' The total is 36 + 108 + 7,56 tax − 21,6 IRPF = 129,96.
            Assert.Equal(129.96F, .Total, 2)
        End With
        Hijo(Of Button)(editor, "ButtonGrabar").PerformClick()
        ' This is the first invoice of the year: a five-digit number with the year, and a document
        ' number of F, the year and six digits.
        Assert.Equal("00001/" & anyo, editor.cFactura.entidad.NumFactura)
        Assert.Equal("F" & anyo & "000001", editor.cFactura.entidad.NumDocumento)
        ' One tax row is stored for each rate, 0 % and 7 %.
        Assert.Equal(2L, Bd("SELECT COUNT(*) FROM D_IMPUESTOS WHERE IdDocumento=@v0", editor.cFactura.entidad.Id))
        ' The whole total is left pending on the patient.
        Assert.Equal(129.96, CDbl(Bd("SELECT ImportePendiente FROM CLIENTES WHERE Id=@v0", 2)), 2)
        ' As BtnFacturar marks the treatments invoiced: by code among the saved lines.
        editor.cFactura.entidad.LineasDocumento.PrimaryKey = {editor.cFactura.entidad.LineasDocumento.Columns("Codigo")}
        Assert.NotNull(editor.cFactura.entidad.LineasDocumento.Rows.Find("0303"))
        Assert.Null(editor.cFactura.entidad.LineasDocumento.Rows.Find("9999"))
        ' Once the invoice is saved, the Anticipo button shows.
        Assert.True(Hijo(Of Button)(editor, "ButtonAnticipo").Visible)
    End Sub

    <Fact>
    Public Sub Presupuesto_MismoTotalQueSuFacturaYSeGrabaConSuNumero()
        Dim editor As New FormDPresupuesto
        editor.eTitularDesdeVinculada = New ClassEntidadCliente With {.Id = 2, .NombreRazon = "PEREZ LOPEZ ANA"}
        editor.cPresupuesto.entidad.IdUsuario = 1
        editor.cPresupuesto.entidad.LineasTratamientos = Tratamientos({"0101", "0303"})
        Abrir(editor)
        ' Same lines and customer as the invoice, so the same 129,96.
        Assert.Equal(129.96F, editor.cPresupuesto.entidad.Total, 2)
        Hijo(Of Button)(editor, "ButtonGrabar").PerformClick()
        ' Budgets use P instead of F and have a count of their own, starting at 000001.
        Assert.Equal("P" & anyo & "000001", editor.cPresupuesto.entidad.NumDocumento)
        ' One line is saved for each treatment.
        Assert.Equal(2L, Bd("SELECT COUNT(*) FROM D_PRESUPUESTOS_LINEAS WHERE IdDocumento=@v0", editor.cPresupuesto.entidad.Id))
    End Sub

    <Fact>
    Public Sub ConTitularObligatorio_PresupuestoYFacturaConTitularSeGraban()
        ' The setting takes effect at the next initialisation. Dispose clears the flag afterwards.
        pConfiguracion("EXIGIR TITULAR") = "1"
        Assert.Equal("OK", InicializarGesFacProMini())
        Dim presupuesto As New FormDPresupuesto
        presupuesto.eTitularDesdeVinculada = New ClassEntidadCliente With {.Id = 2, .NombreRazon = "PEREZ LOPEZ ANA"}
        presupuesto.cPresupuesto.entidad.IdUsuario = 1
        presupuesto.cPresupuesto.entidad.LineasTratamientos = Tratamientos({"0101"})
        Abrir(presupuesto)
        Hijo(Of Button)(presupuesto, "ButtonGrabar").PerformClick()
        Assert.Equal("P" & anyo & "000001", presupuesto.cPresupuesto.entidad.NumDocumento)
        ' With a titular given, both documents are saved, and each is the first of its series.
        Assert.Equal("F" & anyo & "000001", Grabada("0101").cFactura.entidad.NumDocumento)
    End Sub

    <Fact>
    Public Sub Factura_SinLineasNoSeGrabaNiGastaNumero()
        Dim editor As FormDFactura = Factura()
        ' With no lines, nothing is saved: Id stays 0 and the invoice counter still reads 0.
        Hijo(Of Button)(editor, "ButtonGrabar").PerformClick()
        Assert.Equal(0, editor.cFactura.entidad.Id)
        Assert.Equal(0, CInt(Bd("SELECT Numero FROM CONTADORES WHERE Documento=@v0", "FACTURA")))
    End Sub

    <Fact>
    Public Sub Numeracion_UnNumeroQuitadoHoyLoTomaLaFacturaSiguiente()
        Dim primera As FormDFactura = Grabada("0101")
        ' QUITAR removes the number from the saved invoice, leaving NumFactura empty.
        Assert.True(primera.cFactura.ActualizarNumeroFactura("QUITAR"))
        Assert.Equal("", primera.cFactura.entidad.NumFactura)
        Dim segunda As FormDFactura = Grabada("0303")
        ' The freed 00001 is reused while the document number moves on to 000002, so the two
        ' series are counted separately.
        Assert.Equal("00001/" & anyo, segunda.cFactura.entidad.NumFactura)
        Assert.Equal("F" & anyo & "000002", segunda.cFactura.entidad.NumDocumento)
    End Sub

    <Fact>
    Public Sub Cobro_ParcialDejaPendienteYElRestoCierraElCobro()
        Dim factura As ClassFactura = Grabada("0101", "0303").cFactura
        Dim cobro As FormCobrosPagos = Abrir(New FormCobrosPagos With {.total = factura.entidad.Total, .pendiente = factura.entidad.Total,
            .idDocumento = factura.entidad.Id, .titularId = 2})
        ' Paying 100 of 129,96 leaves 29,96 pending on both the invoice and the customer.
        Hijo(Of TextBox)(cobro, "TexEntregado").Text = "100"
        Hijo(Of Button)(cobro, "ComAceptarOperacion").PerformClick()
        Assert.Equal(29.96, CDbl(Bd("SELECT Pendiente FROM D_FACTURAS WHERE Id=@v0", factura.entidad.Id)), 2)
        Assert.Equal(29.96, CDbl(Bd("SELECT ImportePendiente FROM CLIENTES WHERE Id=@v0", 2)), 2)
        ' The remainder is typed as a user types it. Paying it must close the form.
        Hijo(Of TextBox)(cobro, "TexEntregado").Text = "29,96"
        Hijo(Of Button)(cobro, "ComAceptarOperacion").PerformClick()
        Assert.True(cobro.IsDisposed)
        Assert.Equal(0.0, CDbl(Bd("SELECT Pendiente FROM D_FACTURAS WHERE Id=@v0", factura.entidad.Id)), 2)
        ' Two payments make two movements with IdForma 1.
        Assert.Equal(2L, Bd("SELECT COUNT(*) FROM MOVIMIENTOS WHERE IdDocumento=@v0 AND IdForma=@v1", factura.entidad.Id, 1))
    End Sub

    <Fact>
    Public Sub Anticipos_BorradoUnoDeDosSoloDescuentaElSuyo()
        Dim factura As ClassFactura = Grabada("0101", "0303").cFactura
        Dim cobro As FormCobrosPagos = Abrir(New FormCobrosPagos With {.total = factura.entidad.Total, .pendiente = factura.entidad.Total,
            .idDocumento = factura.entidad.Id, .titularId = 2, .esAnticipo = True})
        ' Two advances, of 30 and 20, go through the same form.
        For Each entregado As String In {"30", "20"}
            Hijo(Of TextBox)(cobro, "TexEntregado").Text = entregado
            Hijo(Of Button)(cobro, "ComAceptarOperacion").PerformClick()
        Next
        Dim asientos As DataGridView = Hijo(Of DataGridView)(cobro, "DGV")
        ' The row for 20 becomes current. First throws if no row has that amount.
        asientos.CurrentCell = asientos.Rows.Cast(Of DataGridViewRow).First(Function(f) CSng(f.Cells("Importe").Value) = 20).Cells("Importe")
        ' Yes answers the confirmation for the deletion.
        Respuesta = DialogResult.Yes
        Hijo(Of Button)(cobro, "BtnBorrarFila").PerformClick()
        ' Only the advance of 30 remains.
        Assert.Equal(30.0, CDbl(Bd("SELECT SUM(Debe) FROM ANTICIPOS_CLIENTES WHERE DocumentoId=@v0", factura.entidad.Id)))
    End Sub

    <Fact>
    Public Sub FacturaGrabada_OtroTitularSeLlevaSuTotalNuevo()
        Dim editor As FormDFactura = Grabada("0101")
        ' In the customer list that opens, the cash customer picked
        AlAbrirse(Of FormClientes)(
            Sub(clientes)
                Dim lista As DataGridView = Hijo(Of DataGridView)(clientes, "Dgv")
                lista.CurrentCell = lista.Rows.Cast(Of DataGridViewRow).First(Function(f) CInt(f.Cells("Id").Value) = 1).Cells("NombreRazon")
                Hijo(Of Button)(clientes, "ButtonCaptura").PerformClick()
            End Sub)
        ' This click opens the customer list, where the action registered above picks customer 1.
        Hijo(Of Button)(editor, "ButtonSeleccionarCliente").PerformClick()
        ' Without the 10 % off: 40 less the 15 % IRPF
        Assert.Equal(34.0, CDbl(Bd("SELECT ImporteFacturado FROM CLIENTES WHERE Id=@v0", 1)), 2)
        ' The 34 (40 − 6 IRPF) now belongs to customer 1, and customer 2's invoiced amount falls
        ' to 0.
        Assert.Equal(0.0, CDbl(Bd("SELECT ImporteFacturado FROM CLIENTES WHERE Id=@v0", 2)), 2)
    End Sub

    <Fact>
    Public Sub Cobro_EnEfectivoDeMasApuntaSoloLoPendienteYCierra()
        Dim factura As ClassFactura = Grabada("0101", "0303").cFactura
        Dim cobro As FormCobrosPagos = Abrir(New FormCobrosPagos With {.total = factura.entidad.Total, .pendiente = factura.entidad.Total,
            .idDocumento = factura.entidad.Id, .titularId = 2})
        ' 200 in cash against 129,96: only the pending amount is booked, and the form closes.
        Hijo(Of TextBox)(cobro, "TexEntregado").Text = "200"
        Hijo(Of Button)(cobro, "ComAceptarOperacion").PerformClick()
        Assert.Equal(0.0, CDbl(Bd("SELECT Pendiente FROM D_FACTURAS WHERE Id=@v0", factura.entidad.Id)), 2)
        Assert.True(cobro.IsDisposed)
    End Sub

    <Fact>
    Public Sub FacturaGrabada_OtraVezElMismoArticuloSumaCantidadEImporteEnSuLinea()
        Dim editor As FormDFactura = Grabada("0101")
        Dim codigo As TextBox = Hijo(Of TextBox)(editor, "TextBoxCodigo")
        ' Typing the same code and pressing Enter loads the article for another line.
        codigo.Text = "0101"
        Lanzar(codigo, "KeyUp", New KeyEventArgs(Keys.Enter))
        Hijo(Of Button)(editor, "ButtonLineaAceptar").PerformClick()
        ' Bd returns the first row, here the only line: it holds quantity 2 and amount 2 × 40 =
        ' 80, with no second line.
        Assert.Equal(2.0, CDbl(Bd("SELECT Cantidad FROM D_FACTURAS_LINEAS WHERE IdDocumento=@v0", editor.cFactura.entidad.Id)))
        Assert.Equal(80.0, CDbl(Bd("SELECT Importe FROM D_FACTURAS_LINEAS WHERE IdDocumento=@v0", editor.cFactura.entidad.Id)))
    End Sub

    <Fact>
    Public Sub FacturaGrabada_SuUnicaLineaAPrecioCeroSeGuarda()
        Dim editor As FormDFactura = Grabada("0101")
        ' A double click on cell (0, 0) opens the first line for editing.
        Lanzar(Hijo(Of DataGridView)(editor, "DgvLineas"), "CellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Hijo(Of TextBox)(editor, "TextBoxPVP").Text = "0"
        Respuesta = DialogResult.Yes ' selling below cost, confirmed
        Hijo(Of Button)(editor, "ButtonLineaAceptar").PerformClick()
        ' The only line is saved at PVP 0.
        Assert.Equal(0.0, CDbl(Bd("SELECT PVP FROM D_FACTURAS_LINEAS WHERE IdDocumento=@v0", editor.cFactura.entidad.Id)))
    End Sub

    <Fact>
    Public Sub FacturaGrabada_CambioDeFechaSeGuarda()
        Dim editor As FormDFactura = Grabada("0101")
        Respuesta = DialogResult.Yes ' both date confirmations
        ' The double click on the label brings the picker into use and gives it focus, as the
        ' assertion below checks.
        Lanzar(Hijo(Of Label)(editor, "LabelFecha"), "DoubleClick", EventArgs.Empty)
        Hijo(Of DateTimePicker)(editor, "DtpFecha").Value = Today.AddDays(-1)
        Assert.True(Hijo(Of DateTimePicker)(editor, "DtpFecha").Focused)
        ' The test relies on focus leaving the picker to store the date, which the next line reads
        ' back.
        Hijo(Of TextBox)(editor, "TextBoxCodigo").Focus()
        Assert.Equal(Today.AddDays(-1), CDate(Bd("SELECT Fecha FROM D_FACTURAS WHERE Id=@v0", editor.cFactura.entidad.Id)).Date)
    End Sub

    <Fact>
    Public Sub LineasDeAnticipoYDeSaldo_SeApuntanAlClienteYSeDeshacenAlBorrarlas()
        Dim factura As ClassFactura = Grabada("0101").cFactura
        ' IdArticulo -2 applies an advance of 20: quantity -1 and amount -20.
        Dim anticipo As New ClassEntidadLinea With {.IdArticulo = -2, .Codigo = "APLICA-ANTICIPO", .Cantidad = -1, .PVP = 20, .Importe = -20}
        anticipo.Id = factura.InsertarLinea(anticipo)
        ' Inserting the line books 20 to AnticipoHaber and one ANTICIPOS_CLIENTES row for it.
        Assert.Equal(20.0, CDbl(Bd("SELECT AnticipoHaber FROM CLIENTES WHERE Id=@v0", 2)))
        Assert.Equal(1L, Bd("SELECT COUNT(*) FROM ANTICIPOS_CLIENTES WHERE LineaId=@v0", anticipo.Id))
        ' Deleting the line undoes both and leaves no movement with IdForma -2.
        Assert.True(factura.EliminarLinea(anticipo))
        Assert.Equal(0.0, CDbl(Bd("SELECT AnticipoHaber FROM CLIENTES WHERE Id=@v0", 2)))
        Assert.Equal(0L, Bd("SELECT COUNT(*) FROM MOVIMIENTOS WHERE IdForma=@v0", -2))

        ' IdArticulo -5 applies 10 of balance.
        Dim saldo As New ClassEntidadLinea With {.IdArticulo = -5, .Codigo = "APLICACION-TR", .Cantidad = -1, .PVP = 10, .Importe = -10}
        saldo.Id = factura.InsertarLinea(saldo)
        ' An invoice for 0101 alone totals 40 − 10 % = 36, less 5,4 IRPF, which is 30,6. The −10
        ' line brings the pending amount down to 20,6, and deleting it restores 30,6.
        Assert.Equal(20.6, CDbl(Bd("SELECT ImportePendiente FROM CLIENTES WHERE Id=@v0", 2)), 2)
        Assert.True(factura.EliminarLinea(saldo))
        Assert.Equal(30.6, CDbl(Bd("SELECT ImportePendiente FROM CLIENTES WHERE Id=@v0", 2)), 2)
    End Sub

    <Fact>
    Public Sub CambioDeUsuario_PideLaClaveDelOperarioYQuedaEnLaFactura()
        Dim factura As ClassFactura = Grabada("0101").cFactura
        ' The login is preset to user 2, with the user list locked.
        Dim login As New UserControlLogin With {.UsuarioDefectoId = 2, .BloqueaCombo = True}
        Dim ventana As New Form
        ventana.Controls.Add(login)
        Abrir(ventana)
        ' 1111 is ANA's key, not user 2's, so it is refused.
        Hijo(Of TextBox)(login, "TextBoxClave").Text = "1111"
        Hijo(Of Button)(login, "ButtonLogin").PerformClick()
        Assert.False(login.Autenticado)
        Hijo(Of TextBox)(login, "TextBoxClave").Text = "2222"
        Hijo(Of Button)(login, "ButtonLogin").PerformClick()
        Assert.True(login.Autenticado)
        ' After the login, the invoice takes user 2 and ActualizarUsuario writes it.
        factura.entidad.IdUsuario = 2
        Assert.True(factura.ActualizarUsuario())
        Assert.Equal(2, CInt(Bd("SELECT IdUsuario FROM D_FACTURAS WHERE Id=@v0", factura.entidad.Id)))
    End Sub

    <Fact>
    Public Sub BusquedaDeArticulos_EncuentraLosTratamientosExportados()
        Dim busqueda As FormAlmacen = Abrir(New FormAlmacen With {.quienLlama = "VENTAS", .cadenaBusqueda = "endo", .modoCaptura = True})
        Dim filas As DataGridViewRowCollection = Hijo(Of DataGridView)(busqueda, "Dgv").Rows
        ' Lowercase endo must find only ENDODONCIA: one row, code 0303.
        Assert.Equal(1, filas.Count)
        Assert.Equal("0303", filas(0).Cells("Codigo").Value)
    End Sub
End Class
