' Holds the process-wide state of the billing component and runs its start-up. Sub Main is the
' standalone entry: it checks the working folder, reads the setup XML into the connection string,
' tests the connection and loads the vertical configuration, then handles the first run and the
' yearly counter reset before calling InicializarGesFacProMini and ending the process.
' InicializarGesFacProMini is an ordered chain in which each step fills DScomun tables,
' dictionaries or globals that later steps and the forms read, stopping at the first failure with
' a message. Every database call goes through the one shared cDatos, whose command text and
' parameters are overwritten before each execution, so calls must not interleave. Proteccion
' leaves licence flags that ComprobarLicenciaUso later reads without re-checking.
Imports System.IO
Imports System.Xml
Public Module ModuleMain
    ''' <summary>
    ''' Read once at module initialisation; the folder fields below are built from it, so each
    ''' default path starts with the system drive and ends in a backslash.
    ''' </summary>
    Private ReadOnly unidadSistema As String = System.Environment.GetEnvironmentVariable("SystemDrive")
    '---------------------------------------------------
    'CARPETAS CONFIGURABLES DE LA APLICACION
    '---------------------------------------------------
    Public carpetaDatos As String = String.Format("{0}\Lanletec\CreaGestion\", unidadSistema)
    '---------------------------------------------------
    Public carpetaBase As String = String.Format("{0}Base\", carpetaDatos)
    ''' <summary>
    ''' Takes the initial value of carpetaDatos at module initialisation and is not moved
    ''' afterwards, while CargarSetUpPuestoXml may point carpetaDatos, carpetaBase and
    ''' carpetaFotosArticulos at another path; the setup XML is always read from and written to this
    ''' folder.
    ''' </summary>
    Public carpetaLocal As String = carpetaDatos
    Public carpetaLanletec As String = String.Format("{0}\Lanletec\", unidadSistema)
    ''' <summary>
    ''' Replaced by the configured path plus "Imagenes\" when the setup XML names a folder other
    ''' than LOCAL.
    ''' </summary>
    Public carpetaFotosArticulos As String = String.Format("{0}Imagenes\", carpetaDatos)
    '---------------------------------------------------
    Public DScomun As DataSet = Nothing
    ''' <summary>
    ''' Built by CargarSetUpPuestoXml as an ACE OLEDB connection string from the configured folder
    ''' and database name, followed by pCredenciales; it stays empty until that call succeeds, and
    ''' ProbarConexion receives it.
    ''' </summary>
    Public ccMain As String = ""
    ''' <summary>
    ''' Appended to ccMain after a semicolon, so it must stay a complete "key=value;" fragment.
    ''' </summary>
    Public pCredenciales As String = "Jet OLEDB:Database Password=<DB_PASSWORD>;"
    ''' <summary>
    ''' Raw text of the "ruta" element; "LOCAL" or an empty value leaves the default data folder in
    ''' place.
    ''' </summary>
    Public rutaBD As String = ""
    ''' <summary>
    ''' Database file name from the "basedatos" element; it is also the destination of the first-run
    ''' copy of the empty database.
    ''' </summary>
    Public nombreBBDD As String = ""
    ''' <summary>
    ''' Looked up in carpetaLocal; SalvarSetupPuestoXml writes the same name as a literal, so both
    ''' must change together.
    ''' </summary>
    Public archivoSetup As String = "SetupCreaGestion.xml"
    ''' <summary>
    ''' Used in message texts and window titles, and upper-cased in every failure text returned by
    ''' InicializarGesFacProMini.
    ''' </summary>
    Public nombreApp As String = "CreaGestion"

    'DATOS DE LA EMPRESA QUE DESARROLLA ESTE PROGRAMA PARA EL TITULO DE VENTANAS (SIN ACENTOS NI MAYUSCULAS)---
    Public miEmpresa As String = "Empresa Ejemplo"  'nombre empresa sin nada más
    Public miEmpresaLOPD As String = "Empresa Ejemplo Titular"  'nombre empresa para LOPD
    Public miEmpresaWeb As String = "www.empresa.example"
    Public miEmpresaCorreo As String = "contacto@empresa.example"
    ''' <summary>
    ''' Filled at the end of InicializarGesFacProMini from the vertical key "APP VINCULADA".
    ''' </summary>
    Public Property NombreAppVinculada As String = ""
    Public miEmpresaUrlProyecto As String = "http://www.empresa.example/proyectos/creagestion/"
    Public miEmpresaUrlManual As String = "http://www.empresa.example/manuales/CreaGestion.%20Manual%20del%20usuario.pdf"
    Public miEmpresaUrlRegistroPrimeraVez As String = "http://www.empresa.example/gestion/registroinsertar.aspx"
    Public miEmpresaUrlActivacion As String = "http://www.empresa.example/gestion/activacion.aspx"
    Public miEmpresaUrlAlquiler As String = "http://www.empresa.example/gestion/alquiler.aspx"
    ''' <summary>
    ''' Created anew by Main and by step 5 of InicializarGesFacProMini; settings are read through
    ''' Vertical and VerticalClave and written through the three-argument indexer (key, group,
    ''' type), as in the year, CIF and FUE writes below.
    ''' </summary>
    Public pConfiguracion As ClaseSetup = Nothing
    ''' <summary>
    ''' Read from the XML element C_UsuarioPorDefectoPrograma with CInt and written back by
    ''' SalvarSetupPuestoXml.
    ''' </summary>
    Public usuarioDefecto As Integer = 1
    ''' <summary>
    ''' CargaUsuarios loads only operators whose Id is at most this value, so users above 15 never
    ''' reach DScomun or the dictionaries.
    ''' </summary>
    Private _LimiteUsuarios As Integer = 15
    Public ReadOnly Property LimiteUsuarios() As Integer
        Get
            Return _LimiteUsuarios
        End Get
    End Property
    Private _LimiteOrdenadores As Integer = 15
    Public ReadOnly Property LimiteOrdenadores() As Integer
        Get
            Return _LimiteOrdenadores
        End Get
    End Property
    Public Property UsuarioApp() As ClassEntidadUsuario = New ClassEntidadUsuario
    ''' <summary>
    ''' The short date string is converted back to a Date, so this holds today at midnight as of
    ''' module initialisation; ComprobarLicenciaUso compares it with the current date, so a process
    ''' still running after midnight sees a difference.
    ''' </summary>
    Public Property FechaHoy() As Date = Now.ToShortDateString
    ''' <summary>
    ''' Set only by Proteccion when the decrypted secondary key equals the CIF; step 20 of
    ''' InicializarGesFacProMini uses it to choose between the built-in and the custom logo.
    ''' </summary>
    Public Property RegistradoOK() As Boolean = False
    ''' <summary>
    ''' Set by Proteccion to 31 minus the days elapsed since the trial start, e.g. 1 day elapsed
    ''' gives 30.
    ''' </summary>
    Public Property DemoDiasRestantes() As Integer = 0
    ''' <summary>
    ''' Starts True so that ComprobarLicenciaUso reports no licence until Proteccion clears it.
    ''' </summary>
    Public Property DemoFinalizada() As Boolean = True
    ''' <summary>
    ''' Taken from the MODOALQUILER vertical key with CBool; False when the key is empty.
    ''' </summary>
    Public Property AlquilerEnModo() As Boolean
    ''' <summary>
    ''' Day/month/year text produced by ConvertirNumeroFecha from the decrypted FFA key; Proteccion
    ''' compares today against it.
    ''' </summary>
    Public Property AlquilerFin() As String = ""
    Public Property AlquilerUltimaEjecucion() As String = ""
    Public Property AlquilerFechaEjecucionHoy() As String = ""
    Public Property AlquilerDiasRestantes() As Integer = 0
    ''' <summary>
    ''' True only when Proteccion accepted the rental period; ComprobarLicenciaUso reads it in
    ''' rental mode.
    ''' </summary>
    Public Property AlquilerAlCorriente() As Boolean = False
    ''' <summary>
    ''' Used as the Estacion key of CONFI_HORIZONTAL both in the database updates and in the
    ''' primary-key lookup of GestionaSesion.
    ''' </summary>
    Public puestoId As Integer = 0
    Public puestoNombre As String = ""
    Public puestoIp As String = ""
    Public puestoIdTPV As Byte = 1
    Public puestoSoyElServidor As Boolean = False
    Public puestoImpresoraTickets As String = ""
    Public puestoImpresoraDocumentos As String = ""
    Public gTPVnombre As String = "PRINCIPAL"
    Public gTPVFondo As Single = 0
    Public gListaEmpresaImpresionDocumentos As SortedList   'GUARDAREMOS LOS DATOS DE LA EMPRESA QUE SE IMPRIMIRAN EN LOS DOCUMENTOS. SE CARGA AL INICIO DEL PROGRAMA
    Public dicUsuariosAcceso As Dictionary(Of Integer, String) = Nothing    'GUARDA PARA CADA ID DE USUARIOS DE ACCESO, SU INFORMACION NOMBRE
    Public dicUsuariosActivos As Dictionary(Of Integer, String) = Nothing   'GUARDA PARA CADA ID DE USUARIOS ACTIVOS, SU INFORMACION NOMBRE
    Public dicFormas As Dictionary(Of Integer, String) = Nothing    'GUARDA LAS DIFERENTES FORMAS DE COBRO/PAGO (ID e INFORMACION NOMBRE PRESENTADO)
    Public dicFamilias As Dictionary(Of Integer, String) = Nothing  'GUARDA TODAS LAS FAMILIAS (ID e INFORMACION DESCRIPCION)
    Public dicAlmacenes As Dictionary(Of Integer, String) = Nothing  'GUARDA LOS ALMACENES (ID e INFORMACION CON LA DESCRIPCION
    Public dicTiposDocumentos As Dictionary(Of Integer, String) = Nothing  'GUARDARA EL ID DEL TIPO DE DOCUMENTO CON SU DESCRIPCIÓN
    ''' <summary>
    ''' Filled by CargaImpuestos in ascending order of Valor.
    ''' </summary>
    Public lisImpuestos As List(Of Single) = Nothing    'GUARDA EN UNA LISTA, TODOS LOS TIPOS DE IMPUESTOS DE IVA ASIGNADOS EN EL PROGRAMA
    Public gMoneda As String = ""
    Public gUsarIRPF As Boolean = False
    Public gPorIRPF As Single = 0
    ''' <summary>
    ''' Default of 2 decimals, replaced by the NUMERO DECIMALES setting when that is numeric.
    ''' </summary>
    Public gNumDecimales As Integer = 2
    Public gAgruparElementosDocumento As Boolean = True
    Public gBuscarPorBarra As Boolean = False
    Public gExigirTitular As Boolean = False
    ''' <summary>
    ''' Copied from carpetaBase over the working database by PrimeraEjecucion.
    ''' </summary>
    Public ReadOnly nombreBaseDatosVacia As String = "CreaGestionInicial.accdb"
    Public logoGesFacProMini As Image = Nothing
    ''' <summary>
    ''' Incremented after each completed start-up step and shown in the exception message, so the
    ''' figure identifies how far start-up got: an exception inside CargarHorizontal, for instance,
    ''' reports 10. It is never reset.
    ''' </summary>
    Private controlError As Integer = 0
    ''' <summary>
    ''' Set only when GestionaSesion's database update touched a row; SalirApp clears the station's
    ''' session flag only in that case.
    ''' </summary>
    Private sesionIniciada As Boolean = False
    ''' <summary>
    ''' The single data-access object shared by every method here; methods set comandoSql and, when
    ''' the SQL has parameters, a new listaParametros immediately before executing.
    ''' </summary>
    Private cDatos As ClassBD = Nothing
    ''' <summary>
    ''' Scratch holder for the last vertical value read; several methods overwrite it.
    ''' </summary>
    Private respVertical As String = ""
    ''' <summary>
    ''' Set by step 22 of InicializarGesFacProMini from whether the BONOS_DETALLE structure could be
    ''' loaded.
    ''' </summary>
    Public Property UsoDeBonos() As Boolean = False
    Public Property UsoDeTarjetasRegalo() As Boolean = False
    ''' <summary>
    ''' Steps 22 and 23 of InicializarGesFacProMini set this to False and nothing here sets it back.
    ''' </summary>
    Public Property MostrarMensaje() As Boolean = True
    '-----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Standalone start, what InicializarGesFacProMini asks the user to run: the first run (empty database, CIF,
    ''' trial start date) and the reset of the document counters on a change of year, then the usual start-up,
    ''' whose result is shown. There is no main window: the billing forms open from the linked application.
    ''' </summary>
    Sub Main()
        ' The data set, data object and configuration are created here because the first-run and
        ' year checks below need them before InicializarGesFacProMini recreates them.
        DScomun = New DataSet
        cDatos = New ClassBD()
        pConfiguracion = New ClaseSetup
        ' AndAlso short-circuits, so each check runs only after the previous one succeeded: the
        ' folder, then the XML that builds ccMain, then the connection test with it, then the
        ' vertical load. If any fails, first-run and year handling are skipped and
        ' InicializarGesFacProMini reports the failure.
        If My.Computer.FileSystem.DirectoryExists(carpetaLocal) AndAlso CargarSetUpPuestoXml() AndAlso cDatos.ProbarConexion(ccMain) = "OK" AndAlso pConfiguracion.CargarVertical() Then
            ' The first run is carried out only here; InicializarGesFacProMini merely reports it
            ' and tells the user to start the program standalone.
            If pConfiguracion.ComprobarPrimeraEjecucion Then PrimeraEjecucion()
            ' Stored year of the counters; an empty value means no year has been recorded yet and
            ' nothing is reset.
            respVertical = pConfiguracion.Vertical("AÑO EN CURSO FORMATO 9999")
            '- CAMBIO DE AÑO: LOS CONTADORES DE LOS DOCUMENTOS EMPIEZAN DE NUEVO (SOLO CON LICENCIA DE USO)
            If respVertical <> "" AndAlso respVertical <> Now.Year.ToString AndAlso Proteccion() Then
                ' No WHERE clause: every counter row returns to number 0 with no free numbers
                ' recorded, and this only happens when Proteccion accepts the licence.
                cDatos.comandoSql = "UPDATE CONTADORES SET Numero=@pNumero,NumerosLibres=@pNumerosLibres"
                cDatos.listaParametros = New Dictionary(Of String, Object) From {{"@pNumero", 0}, {"@pNumerosLibres", ""}}
                ' The new year is written only when at least one counter row was updated; with an
                ' empty CONTADORES table the old year stays and InicializarGesFacProMini keeps
                ' reporting the change of year.
                If cDatos.EjecutarComando(False, "") > 0 Then pConfiguracion("AÑO EN CURSO FORMATO 9999", "APLICACION", "TEXT") = Now.Year.ToString
            End If
        End If
        ' Repeats the folder, XML, connection and vertical steps, replacing DScomun, cDatos and
        ' pConfiguracion, then goes on with the rest of the start-up.
        Dim resp As String = InicializarGesFacProMini()
        ' "OK" becomes a readiness message, an error text is shown as it is, and an empty result
        ' (exception already reported by a message box) shows nothing.
        If resp = "OK" Then resp = String.Format("{0} está inicializado y listo para usarse desde la aplicación vinculada.", nombreApp)
        If resp <> "" Then MessageBox.Show(resp, nombreApp, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' SalirApp ends the process, so Main never returns normally.
        SalirApp()
    End Sub

    ''' <summary>
    ''' Returns "OK" when every step succeeded, an upper-case message naming the first step that
    ''' failed, or an empty string after an exception that has already been shown. The order
    ''' matters: GestionaSesion (step 14) looks up puestoId in DScomun's CONFI_HORIZONTAL table, so
    ''' it runs only after steps 11 to 13, and the OPERARIOS row check needs CargaUsuarios first.
    ''' </summary>
    Public Function InicializarGesFacProMini() As String
        Try
            '1
            If (Not My.Computer.FileSystem.DirectoryExists(carpetaLocal)) Then
                Return String.Format("NO EXISTE LA CARPETA DE TRABAJO DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '2
            If Not CargarSetUpPuestoXml() Then
                ' CargarSetUpPuestoXml has already shown its own message and logged the error
                ' before this text is returned.
                Return String.Format("NO SE HA PODIDO CARGAR EL ARCHIVO DE INICIO DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '3
            DScomun = New DataSet
            ' New instances replace those made by Main, so any tables loaded there are discarded.
            cDatos = New ClassBD()
            controlError += 1
            '4
            If Not cDatos.ProbarConexion(ccMain) = "OK" Then
                Return String.Format("NO SE HA PODIDO PROBAR LA CONEXIÓN CON LA BASE DE DATOS DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '5
            pConfiguracion = New ClaseSetup
            controlError += 1
            '6
            If Not pConfiguracion.CargarVertical() Then
                Return String.Format("NO SE HAN PODIDO CARGAR LOS PARÁMETROS VERTICALES DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '7
            If pConfiguracion.ComprobarPrimeraEjecucion Then
                MessageBox.Show(String.Format("Al cargar los datos de {0} se ha comprobado que no se ha inicializado.", nombreApp) + vbCrLf + String.Format("Ejecute {0} de forma independiente para inicializarlo.", nombreApp), String.Format("Cargando {0}", nombreApp), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return String.Format("NO SE HA INICIALIZADO EL PROGRAMA {0}", UCase(nombreApp))
            End If
            controlError += 1
            '8
            If Not Proteccion() Then
                Return String.Format("NO TIENE UNA LICENCIA VÁLIDA DE USO DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '9
            InicializarVariablesGlobales()
            controlError += 1
            '10
            '10 COMPROBAR SI SE HA PRODUCIDO UN CAMBIO DE AÑO
            '----------------------------------------------------------------------------------------------
            Dim hayCambioDeAno As Boolean = False
            ' A missing year is recorded as the current one and start-up continues; a different
            ' stored year stops it, since the counter reset only happens in Main.
            respVertical = pConfiguracion.Vertical("AÑO EN CURSO FORMATO 9999")
            '1. SI NO EXISTE EL APARTADO EN EL DATASET DE LA CONFIGURACION VERTICAL, SE AÑADIRÁ
            If String.IsNullOrEmpty(respVertical) Then
                pConfiguracion("AÑO EN CURSO FORMATO 9999", "APLICACION", "TEXT") = Now.Year.ToString
            Else
                If Not respVertical = Now.Year.ToString Then
                    hayCambioDeAno = True
                End If
            End If
            If hayCambioDeAno Then
                MessageBox.Show(String.Format("Se ha detectado un cambio de año en {0} y es necesario resetear los contadores de los documentos." + vbCrLf + "Ejecute {0} de forma independiente para realizar esta operación." + vbCrLf + "Se deshabilitan las operaciones relacionadas con {0}", nombreApp), String.Format("Cargando {0}", nombreApp), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return String.Format("ES NECESARIO RESETEAR LOS CONTADORES DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '11
            pConfiguracion.CargarHorizontal()
            controlError += 1
            '12
            If Not CargaTPVs() Then
                Return String.Format("NO SE HA PODIDO CARGAR LOS PUESTOS DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '13
            If Not pConfiguracion.CargarPuesto() Then
                If Not pConfiguracion.RegistrarEquipo() Then
                    MessageBox.Show(String.Format("No se ha podido añadir este ordenador a la configuración horizontal de {0}", nombreApp) + vbCrLf + String.Format("Se deshabilitan las operaciones relacionadas con {0}", nombreApp), String.Format("Cargando {0}", nombreApp), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return String.Format("NO SE HA PODIDO AÑADIR ESTE EQUIPO A LA CONFIGURACIÓN DE {0}", UCase(nombreApp))
                End If
            End If
            controlError += 1
            '14
            GestionaSesion()
            controlError += 1
            '15
            If Not CargaUsuarios() Then
                Return String.Format("NO SE HAN PODIDO CARGAR LOS USUARIOS DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            ' A loaded but empty OPERARIOS table, e.g. when every row is named LIBRE or has an Id
            ' above LimiteUsuarios, still stops start-up.
            If DScomun.Tables("OPERARIOS").Rows.Count = 0 Then
                Return String.Format("NO EXISTE USUARIO ALGUNO DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '16
            If Not CargaFormas() Then
                Return String.Format("NO SE HAN PODIDO CARGAR LAS FORMAS DE COBRO/PAGO DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '17
            If Not CargaFamilias() Then
                Return String.Format("NO SE HAN PODIDO CARGAR LAS FAMILIAS DE ARTÍCULOS DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '18
            If Not CargaImpuestos() Then
                Return String.Format("NO SE HAN PODIDO CARGAR LOS TIPOS DE IMPUESTOS DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '19
            If Not CrearTablaLineasDocumentos() Then
                Return String.Format("NO SE HA PODIDO CREAR LA TABLA TEMPORAL DE LAS LÍNEAS DE DOCUMENTOS DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '19
            If Not GenerarListaEmpresaImpresionDocumentos() Then
                Return String.Format("NO SE HA PODIDO CARGAR LOS DATOS DE LA EMPRESA DE {0}", UCase(nombreApp))
            End If
            controlError += 1
            '20
            If Not RegistradoOK Then
                logoGesFacProMini = My.Resources.logo_lanletec
            Else
                Dim elLogo As String = QueLogoCargar()
                If String.IsNullOrEmpty(elLogo) Then
                    logoGesFacProMini = My.Resources.logo_lanletec
                Else
                    ' The image is copied into a new Bitmap inside the Using blocks because a GDI+
                    ' image made from a stream needs that stream to stay open; the copy lets the
                    ' file be closed and released.
                    Using fs As New FileStream(elLogo, FileMode.Open, FileAccess.Read)
                        Using img As Image = Image.FromStream(fs)
                            logoGesFacProMini = New Bitmap(img)
                        End Using
                    End Using
                End If
            End If
            controlError += 1
            '21
            If Not CargaAlmacenes() Then
                Return String.Format("NO SE HA PODIDO CARGAR LOS ALMACENES DE {0}", UCase(nombreApp))
            End If
            '22. INICIALIZAR LA TABLA DE DETALLE DE BONOS
            MostrarMensaje = False
            ' Failing to load the voucher detail structure only turns vouchers off; start-up
            ' continues.
            If CreaTablaLineasBonosDetalle() = False Then
                UsoDeBonos = False
            Else
                UsoDeBonos = True
            End If
            '23. INICIALIZAR LA TABLA DE DETALLE DE TARJETAS REGALO
            MostrarMensaje = False
            ' No active gift cards, or a failed query, turns gift cards off without stopping
            ' start-up.
            If New ClassTarjetaRegalo().ObtenerTarjetasActivas() Is Nothing Then
                UsoDeTarjetasRegalo = False
            Else
                UsoDeTarjetasRegalo = True
            End If
            NombreAppVinculada = pConfiguracion.VerticalClave("APP VINCULADA", "?")

            Return "OK"
        Catch ex As Exception
            ' Shows the exception text with the step count; the function then returns an empty
            ' string.
            MsgBox(ex.Message + vbCrLf + "ERROR: " + controlError.ToString, MsgBoxStyle.Critical)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Reads the station setup XML, whose elements must appear in this exact order: configuracion,
    ''' then ruta, basedatos and C_UsuarioPorDefectoPrograma. Any other order, a missing file or a
    ''' non-numeric user makes ReadStartElement or CInt throw, which is logged and reported, and the
    ''' result is False.
    ''' </summary>
    Public Function CargarSetUpPuestoXml() As Boolean
        Dim flag As Boolean = False
        Dim Xreader As XmlTextReader
        Dim respBBDD As String = ""
        Dim respCarpetaBackupBBDD As String = ""

        Xreader = New XmlTextReader(carpetaLocal + archivoSetup)
        ' With no resolver, external references in the file are not fetched.
        Xreader.XmlResolver = Nothing
        Using Xreader
            Try
                ' ReadStartElement moves to content first, so the XML declaration and whitespace
                ' before the root are skipped.
                Xreader.Read()
                Xreader.ReadStartElement("configuracion")
                Xreader.ReadStartElement("ruta")
                ModuleMain.rutaBD = Xreader.ReadString
                respBBDD = ModuleMain.rutaBD
                ' ReadString leaves the reader on the closing tag; this Read moves past it so the
                ' next ReadStartElement finds the following element.
                Xreader.Read()

                Xreader.ReadStartElement("basedatos")
                ModuleMain.nombreBBDD = Xreader.ReadString()
                respCarpetaBackupBBDD = ModuleMain.nombreBBDD
                Xreader.Read()
                Xreader.ReadStartElement("C_UsuarioPorDefectoPrograma")
                ModuleMain.usuarioDefecto = CInt(Xreader.ReadString)
                ' For a configured folder, e.g. "D:\Datos", a trailing backslash is added and the
                ' data, Base and Imagenes folders move to "D:\Datos\", "D:\Datos\Base\" and
                ' "D:\Datos\Imagenes\"; carpetaLocal stays where it was.
                If respBBDD = "LOCAL" Or String.IsNullOrEmpty(respBBDD) Then
                    respBBDD = ModuleMain.carpetaDatos
                Else
                    If Not respBBDD.EndsWith("\") Then respBBDD += "\"
                    ModuleMain.carpetaDatos = respBBDD
                    ModuleMain.carpetaBase = respBBDD + "Base\"
                    ModuleMain.carpetaFotosArticulos = respBBDD + "Imagenes\"
                End If
                ' Data Source is the chosen folder followed by the basedatos value, e.g.
                ' "D:\Datos\" plus the file name; pCredenciales is appended after a semicolon.
                ModuleMain.ccMain = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & respBBDD & respCarpetaBackupBBDD
                ModuleMain.ccMain += ";" & ModuleMain.pCredenciales
                flag = True
            Catch e As Exception
                Dim desError As String = e.Message
                SalvarError("ModuleMain :: CargarSetUpPuestoXml" + vbCrLf + desError)
                If InStr(desError, "No se pudo encontrar el archivo") > 0 Then
                    MsgBox("El archivo de configuración (" + archivoSetup + ") no se ha podido encontrar. " + vbCrLf + "El programa no puede continuar.", MsgBoxStyle.Critical)
                Else
                    MsgBox(e.Message + vbCrLf + "RUTA BBDD: " + ModuleMain.rutaBD + vbCrLf + "NOMBRE BBDD: " + ModuleMain.nombreBBDD, MsgBoxStyle.Critical)
                End If
            End Try
        End Using
        Return flag
    End Function

    ''' <summary>
    ''' Chooses the licence mode from MODOALQUILER. Rental mode checks the decrypted end date (FFA)
    ''' and last-run date (FUE) against today and rewrites FUE; purchase or trial mode accepts a
    ''' decrypted secondary key equal to the CIF as registered, and otherwise allows 31 days from
    ''' the decrypted trial start date. Every path sets the module's licence flags that
    ''' ComprobarLicenciaUso reads later.
    ''' </summary>
    Public Function Proteccion() As Boolean
        Dim myReg As New claseRegistro
        ' These two figures drive the trial calculation below: 31 days of use.
        myReg.DiasCaducidad = 31
        myReg.DiasAviso = 10
        Dim respCIF As String = pConfiguracion.VerticalClave("CIF", "")
        Dim respClaveSegura As String = pConfiguracion.VerticalClave("CLAVE PRIMARIA", "?")
        ' A missing CIF fails the check in both modes before the mode is read.
        If String.IsNullOrEmpty(respCIF) Then
            Return False
        End If
        ' Normalised before comparison, e.g. " A-12 34 " becomes "A1234", so the key matches
        ' however the CIF was typed.
        respCIF = respCIF.Trim
        respCIF = respCIF.Replace(" ", "")
        respCIF = respCIF.Replace("-", "")

        '1
        Dim respAlquilerModo As String = pConfiguracion.VerticalClave("MODOALQUILER", "?")
        If Not String.IsNullOrEmpty(respAlquilerModo) Then
            ' CBool accepts "True", "False" or numeric text; any other non-empty value throws here
            ' and is not caught in this method.
            AlquilerEnModo = CBool(respAlquilerModo)
        Else
            AlquilerEnModo = False
        End If
        '2
        If AlquilerEnModo Then
            '******************************************************************
            ' MODO ALQUILER
            ' CUANDO SOLO SE ALQUILA EL PROGRAMA POR PERIODOS DE MESES
            ' SE ADOSA UN CONTADOR DE DIAS de forma interna
            '******************************************************************
            Dim resultado As String = ""

            ' The FFA value is decrypted and turned from digits into day/month/year text; without
            ' an end date the rental is not current.
            resultado = ConvertirNumeroFecha(myReg.Desencriptar(pConfiguracion.VerticalClave("FFA", "?")))
            If Not String.IsNullOrEmpty(resultado) Then
                AlquilerFin = resultado
            End If
            If String.IsNullOrEmpty(AlquilerFin) Then
                AlquilerAlCorriente = False
                Return False
            End If

            resultado = ConvertirNumeroFecha(myReg.Desencriptar(pConfiguracion.VerticalClave("FUE", "?")))
            If Not String.IsNullOrEmpty(resultado) Then
                AlquilerUltimaEjecucion = resultado
            End If
            ' The date text is converted to a Date for this comparison; a day past the end date
            ' makes the rental not current.
            If FechaHoy > AlquilerFin Then
                AlquilerAlCorriente = False
                Return False
            Else
                ' Today earlier than the recorded last run fails the check and leaves
                ' AlquilerAlCorriente as it was.
                If FechaHoy < AlquilerUltimaEjecucion Then
                    Return False
                End If
                ' FUE is rewritten on every accepted run: with the end date when the stored last
                ' run compares greater than the end date, otherwise with today.
                If AlquilerUltimaEjecucion > AlquilerFin Then
                    pConfiguracion("FUE", "APLICACION", "TEXT") = myReg.Encriptar(ModuleMain.ConvertirFechaNumero(AlquilerFin))
                Else
                    pConfiguracion("FUE", "APLICACION", "TEXT") = myReg.Encriptar(ModuleMain.ConvertirFechaNumero(FechaHoy.ToString))
                End If
                ' Absolute day count between the end date and today, e.g. an end date 12 days
                ' ahead gives 12.
                AlquilerDiasRestantes = Math.Abs(DateDiff(DateInterval.Day, CDate(AlquilerFin), CDate(Now.ToShortDateString)))
                If AlquilerDiasRestantes <= 10 AndAlso AlquilerDiasRestantes <> 0 Then
                    Dim elTexto As String = AlquilerDiasRestantes.ToString
                End If
                ' Reached only when today is within the period and not before the last recorded
                ' run.
                AlquilerAlCorriente = True
                AlquilerFechaEjecucionHoy = FechaHoy.ToString
                Return True
            End If
            '--------------------------------------------------------------------------------
        Else
            '******************************************************************
            ' MODO COMPRA PERSONALIZADA
            ' O COMPRA O PERIODO PRUEBA 31 DIAS
            '******************************************************************
            Dim respClaveCIF As String = pConfiguracion.VerticalClave("CLAVE SECUNDARIA", "?")
            ' A decrypted secondary key equal to the normalised CIF skips the trial branch and
            ' marks the copy as registered.
            respClaveCIF = myReg.Desencriptar(respClaveCIF)
            If Not respClaveCIF = respCIF Then
                '3A. CASO DE QUE LOS DATOS DE LA CLAVE DEL DISCO Y DEL CIF DEL DATASET SEAN = SIGUE ADELANTE
                'SINO ES AL CASO, SE LE DAN 31 DIAS
                respClaveSegura = myReg.Desencriptar(respClaveSegura)
                ' Days since the decrypted trial start date; PrimeraEjecucion stores yesterday, so
                ' the first day gives 1.
                Dim rf As Long = Math.Abs(myReg.DiasTrascurridosDesdeFecha(respClaveSegura))

                ' A count of 0 (start date today) or 31 and over ends the trial; e.g. 30 passes
                ' and leaves 1 day remaining.
                If rf >= 31 Or rf <= 0 Then
                    ModuleMain.DemoFinalizada = True
                    Return False
                End If
                ' DiasCaducidad minus elapsed days, e.g. 31 - 5 = 26.
                ModuleMain.DemoDiasRestantes = myReg.DiasCaducidad - rf
                If rf > myReg.DiasAviso AndAlso rf >= myReg.DiasCaducidad Then
                    ModuleMain.DemoFinalizada = True
                    Return False
                Else
                    ModuleMain.DemoFinalizada = False
                    Return True
                End If
            End If
            ' Registered copies never reach the day count, so DemoDiasRestantes keeps its earlier
            ' value.
            ModuleMain.RegistradoOK = True
            ModuleMain.DemoFinalizada = False
            Return True
            '--------------------------------------------------------------------------------
        End If
    End Function

    ''' <summary>
    ''' As the linked application's first run: the empty database over the working one, the company's CIF (which the
    ''' licence check needs) and the trial start date, written as yesterday because a count of 0 days is an ended trial.
    ''' </summary>
    Private Sub PrimeraEjecucion()
        Try
            ' The copy overwrites the working database; a failure is only reported and the CIF
            ' prompt still follows.
            My.Computer.FileSystem.CopyFile(carpetaBase & nombreBaseDatosVacia, carpetaDatos & nombreBBDD, True)
        Catch ex As Exception
            MsgBox("Se ha producido un error al inicializar la base de datos.", MsgBoxStyle.Information)
        End Try
        ' Reloaded so the settings written below go into the configuration of the freshly copied
        ' database.
        pConfiguracion.CargarVertical()
        Dim elCIF As String = InputBox("Número de Identificación Fiscal de la empresa (CIF o NIF)", String.Format("Primera ejecución de {0}", nombreApp)).Trim
        ' Cancelling the box returns an empty string, which also falls here; End terminates the
        ' process at once.
        If elCIF.Length < 5 Then
            MsgBox("No se puede continuar si no se facilita el CIF o NIF de la empresa.", MsgBoxStyle.Critical)
            End
        End If
        ' Stored upper-cased but with any spaces or hyphens kept; Proteccion strips them when
        ' reading.
        pConfiguracion("CIF", "DATOS EMPRESA", "TEXT") = elCIF.ToUpper
        ' The trial start is yesterday formatted as day, month, year, hours, minutes and seconds,
        ' encrypted into the hidden group so that Proteccion's first count is 1 rather than 0.
        pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT") = New claseRegistro().Encriptar(Format(DateAdd(DateInterval.Day, -1, Now), "ddMMyyyyHHmmss"))
    End Sub

    ''' <summary>
    ''' Each setting overrides its default only when present and in the expected form; the flags are
    ''' only ever switched away from their defaults here, so a later call never switches them back.
    ''' </summary>
    Public Sub InicializarVariablesGlobales()
        '1.- TEXTO DE MONEDA DE LA CONFIGURACION VERTICAL
        respVertical = pConfiguracion.Vertical("SIMBOLO O NOMBRE DE MONEDA")
        If Not String.IsNullOrEmpty(respVertical) Then
            gMoneda = respVertical
        End If

        '2.- USO DE RETENCIONES IRPF DE LA CONFIGURACION VERTICAL
        respVertical = pConfiguracion.Vertical("USAR IRPF")
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "1" Then
                gUsarIRPF = True
            End If
        End If

        '3.- PORCENTAJE DE LA RETENCION EN GLOBAL DE IRPF
        respVertical = pConfiguracion.Vertical("PORCENTAJE IRPF")
        If Not String.IsNullOrEmpty(respVertical) Then
            If IsNumeric(respVertical) Then
                ' The dot is turned into a comma before CSng, which suits a culture whose decimal
                ' separator is a comma, e.g. "15.5" becomes "15,5" and reads as 15.5 there.
                respVertical = respVertical.Replace(".", ",")
                gPorIRPF = CSng(respVertical)
            End If
        End If

        '4.- NUMERO DE DECIMALES PARA EL RESTO DE VARIABLES MONETARIAS DEL PROGRAMA
        respVertical = pConfiguracion.Vertical("NUMERO DECIMALES")
        If Not String.IsNullOrEmpty(respVertical) Then
            If IsNumeric(respVertical) Then
                ' CInt rounds a fractional value to the nearest even whole number, e.g. "2.5"
                ' gives 2.
                gNumDecimales = CInt(respVertical)
            End If
        End If

        '5.- PARA INDICAR SI SE AGRUPAN LOS ARTICULOS REPETIDOS EN LOS DOCUMENTOS O NO
        respVertical = pConfiguracion.Vertical("AGRUPAR ITEMS REPETIDOS EN DOCUMENTO")
        If Not String.IsNullOrEmpty(respVertical) Then
            ' Only an explicit "0" turns grouping off; any other value keeps repeated items
            ' grouped.
            If respVertical = "0" Then
                gAgruparElementosDocumento = False
            End If
        End If

        '6.- PARA INDICAR SI SE BUSCAN LOS ARTICULOS EN LOS DOCUMENTOS POR BARRA
        respVertical = pConfiguracion.Vertical("BUSCAR ARTICULOS POR CODIGOS BARRA")
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "1" Then
                gBuscarPorBarra = True
            End If
        End If

        '7.- PARA INDICAR SI SE EXIGE TITULAR A LAS CLIENTES A LA HORA DE AGREGARLOS AL HORARIO
        respVertical = pConfiguracion.Vertical("EXIGIR TITULAR")
        If Not String.IsNullOrEmpty(respVertical) Then
            If respVertical = "1" Then
                gExigirTitular = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends an entry to ErroresCreaGestion.txt in the current data folder: station name, tab,
    ''' timestamp, the description, then a separator line. A failure to write is shown with its
    ''' stack trace instead of being thrown.
    ''' </summary>
    Public Sub SalvarError(ByVal DescripcionError As String)
        Dim misDatos As StreamWriter = Nothing
        Try
            misDatos = New StreamWriter(carpetaDatos + "ErroresCreaGestion.txt", True)
            Using misDatos
                misDatos.WriteLine(puestoNombre & vbTab & Now.ToString & ": " & DescripcionError & vbCrLf & "----------------------------------------------------")
                misDatos.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Clears this station's session flag only when GestionaSesion set it, then End terminates the
    ''' process without running any further code.
    ''' </summary>
    Private Sub SalirApp()
        If sesionIniciada Then
            cDatos.comandoSql = "UPDATE CONFI_HORIZONTAL SET SesionIniciada=@p1 WHERE Estacion=@p2"
            cDatos.listaParametros = New Dictionary(Of String, Object)
            cDatos.listaParametros.Add("@p1", False)
            cDatos.listaParametros.Add("@p2", puestoId)
            cDatos.respComando = cDatos.EjecutarComando(False, "")
            If cDatos.respComando < 1 Then
                MsgBox("No se ha podido desvincular este equipo del inicio de sesión en la aplicación.", MsgBoxStyle.Critical)
            End If
        End If
        End
    End Sub

    ''' <summary>
    ''' Marks this station's session as started in memory and in the database. Rows.Find requires
    ''' the CONFI_HORIZONTAL table in DScomun to have a primary key; without one it throws, which
    ''' InicializarGesFacProMini catches.
    ''' </summary>
    Private Sub GestionaSesion()
        'PRIMERO EN EL DATASET Y EN LA BASE DE DATOS
        Dim queRegistro As DataRow = DScomun.Tables("CONFI_HORIZONTAL").Rows.Find(puestoId)
        If queRegistro IsNot Nothing Then
            queRegistro("SesionIniciada") = True
        Else
            MsgBox(String.Format("No se ha podido asignar este ordenador al inicio de sesión de {0} a nivel local.", nombreApp), MsgBoxStyle.Critical)
        End If
        cDatos.comandoSql = "UPDATE CONFI_HORIZONTAL SET SesionIniciada=@p1 WHERE Estacion=@p2"
        cDatos.listaParametros = New Dictionary(Of String, Object)
        cDatos.listaParametros.Add("@p1", True)
        cDatos.listaParametros.Add("@p2", puestoId)
        cDatos.respComando = cDatos.EjecutarComando(False, "")
        ' Only an update that touched a row records the session, so SalirApp knows to clear it.
        If cDatos.respComando > 0 Then
            sesionIniciada = True
        Else
            MsgBox(String.Format("No se ha podido asignar este ordenador al inicio de sesión de {0} a nivel base de datos.", nombreApp), MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Loads the operators into DScomun as table OPERARIOS, leaving out rows named LIBRE and Ids
    ''' above LimiteUsuarios, then rebuilds both operator dictionaries from it.
    ''' </summary>
    Public Function CargaUsuarios() As Boolean
        '1.- CARGAR LA TABLA DE USUARIOS
        cDatos.comandoSql = "SELECT * FROM OPERARIOS WHERE (NOMBRE<>@p1) AND (Id<=@p2)"
        cDatos.listaParametros = New Dictionary(Of String, Object)
        cDatos.listaParametros.Add("@p1", "LIBRE")
        cDatos.listaParametros.Add("@p2", LimiteUsuarios)
        If cDatos.EjecutarConsulta("COMUN", "OPERARIOS", True, "") Is Nothing Then
            Return False
        Else
            CrearDiccionarioOperarios()
        End If
        Return True
    End Function

    Public Function CargaFormas() As Boolean
        '1.- CARGAR LA TABLA DE FORMAS
        cDatos.comandoSql = "SELECT * FROM FORMAS"
        If cDatos.EjecutarConsulta("COMUN", "FORMAS", True, "") Is Nothing Then
            Return False
        Else
            CrearDiccionarioFormas()
        End If
        Return True
    End Function

    Public Function CargaFamilias() As Boolean
        '1.- CARGAR LAS TABLAS DE FAMILIAS Y SUBFAMILIAS
        cDatos.comandoSql = "SELECT * FROM FAMILIAS"
        If cDatos.EjecutarConsulta("COMUN", "FAMILIAS", True, "") Is Nothing Then
            Return False
        Else
            cDatos.comandoSql = "SELECT * FROM SUBFAMILIAS"
            If cDatos.EjecutarConsulta("COMUN", "SUBFAMILIAS", True, "") Is Nothing Then
                Return False
            Else
                CrearDiccionarioFamilias()
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Both dictionaries are rebuilt from scratch; an operator can be in both. A duplicate Id makes
    ''' Add throw, and a null Acceso or Activo makes CBool throw.
    ''' </summary>
    Public Sub CrearDiccionarioOperarios()
        dicUsuariosAcceso = New Dictionary(Of Integer, String)
        dicUsuariosActivos = New Dictionary(Of Integer, String)
        For Each FilaRegistro As DataRow In DScomun.Tables("OPERARIOS").Rows
            '1.- CREAR DICCIONARIO USUARIOS SÓLO CON LOS DE ACCESO
            If CBool(FilaRegistro("Acceso")) = True Then
                dicUsuariosAcceso.Add(CInt(FilaRegistro("Id")), CStr(FilaRegistro("Nombre")))
            End If
            '2.- CREAR DICCIONARIO USUARIOS ACTIVOS
            If CBool(FilaRegistro("Activo")) = True Then
                dicUsuariosActivos.Add(CInt(FilaRegistro("Id")), CStr(FilaRegistro("Nombre")))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilt from scratch; the key is the form's Id and the value its Forma text, and a duplicate
    ''' Id makes Add throw.
    ''' </summary>
    Public Sub CrearDiccionarioFormas()
        dicFormas = New Dictionary(Of Integer, String)
        For Each FilaRegistro As DataRow In DScomun.Tables("FORMAS").Rows
            '1.- CREAR DICCIONARIO FORMAS
            dicFormas.Add(CInt(FilaRegistro("Id")), CStr(FilaRegistro("Forma")))
        Next
    End Sub

    ''' <summary>
    ''' Only FAMILIAS feeds the dictionary; the SUBFAMILIAS table loaded alongside stays in DScomun
    ''' for other readers.
    ''' </summary>
    Public Sub CrearDiccionarioFamilias()
        dicFamilias = New Dictionary(Of Integer, String)
        For Each FilaRegistro As DataRow In DScomun.Tables("FAMILIAS").Rows
            '1.- CREAR DICCIONARIO FAMILIAS
            dicFamilias.Add(CInt(FilaRegistro("Id")), CStr(FilaRegistro("Descripcion")))
        Next
    End Sub

    ''' <summary>
    ''' Strips the slashes from a day/month/year text: a 9-character "d/MM/yyyy" takes day 1, month
    ''' 3-4 and year 6-9, giving "dMMyyyy"; any other length takes day 1-2, month 4-5 and year 7-10,
    ''' giving "ddMMyyyy" and ignoring any time part. The month must have two digits, and a length
    ''' over 255 makes CByte throw.
    ''' </summary>
    Public Function ConvertirFechaNumero(ByVal fecha As String) As String
        Dim fechaNumero As String = ""
        Dim dia As String = ""
        Dim ms As String = ""
        Dim anyo As String = ""
        If CByte(fecha.Length) = 9 Then
            dia = Mid(fecha, 1, 1)
            ms = Mid(fecha, 3, 2)
            anyo = Mid(fecha, 6, 4)
        Else
            dia = Mid(fecha, 1, 2)
            ms = Mid(fecha, 4, 2)
            anyo = Mid(fecha, 7, 4)
        End If
        fechaNumero = dia + ms + anyo
        Return fechaNumero
    End Function

    ''' <summary>
    ''' Inserts slashes into digits: with any length but 9, "ddMMyyyy" becomes "dd/MM/yyyy"; with 9
    ''' characters the day is the first, the month the second and third and the year the fourth to
    ''' seventh, and the last two are ignored. Empty input gives "//".
    ''' </summary>
    Public Function ConvertirNumeroFecha(ByVal numero As String) As String
        Dim fechaNumero As String = ""
        Dim dia As String = ""
        Dim ms As String = ""
        Dim anyo As String = ""
        If CByte(numero.Length) = 9 Then
            dia = Mid(numero, 1, 1)
            ms = Mid(numero, 2, 2)
            anyo = Mid(numero, 4, 4)
        Else
            dia = Mid(numero, 1, 2)
            ms = Mid(numero, 3, 2)
            anyo = Mid(numero, 5, 4)
        End If
        fechaNumero = dia + "/" + ms + "/" + anyo
        Return fechaNumero
    End Function

    ''' <summary>
    ''' Fills lisImpuestos with every tax rate in ascending order as Single; the query result is
    ''' read from the returned table, not from DScomun, and disposed when the Using block ends,
    ''' including on the early Return.
    ''' </summary>
    Public Function CargaImpuestos() As Boolean
        Dim flag As Boolean = False
        lisImpuestos = New List(Of Single)
        '1.- CARGAMOS TODOS LOS TIPOS DE IMPUESTOS QUE HAY EN FUNCIONAMIENTO
        '----------------------------------------------------------------------------------------------------
        cDatos.comandoSql = "SELECT * FROM IMPUESTOS ORDER BY Valor"
        cDatos.tResp = New DataTable
        Using cDatos.tResp
            cDatos.tResp = cDatos.EjecutarConsulta("", "", False, "")
            If cDatos.tResp IsNot Nothing Then
                For Each filaRegistro As DataRow In cDatos.tResp.Rows
                    lisImpuestos.Add(CSng(filaRegistro("Valor")))
                Next
                flag = True
            End If
            Return flag
        End Using
    End Function

    ''' <summary>
    ''' Loads the warehouses into DScomun as table ALMACENES and rebuilds dicAlmacenes from it.
    ''' </summary>
    Public Function CargaAlmacenes() As Boolean
        '1.- CARGAR LA TABLA DE ALMACENES
        cDatos.comandoSql = "SELECT * FROM ALMACENES"
        If cDatos.EjecutarConsulta("COMUN", "ALMACENES", True, "") Is Nothing Then
            Return False
        Else
            CrearDiccionarioAlmacenes()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rebuilt from scratch; a duplicate Id makes Add throw.
    ''' </summary>
    Public Sub CrearDiccionarioAlmacenes()
        dicAlmacenes = New Dictionary(Of Integer, String)
        For Each FilaRegistro As DataRow In DScomun.Tables("ALMACENES").Rows
            '1.- CREAR DICCIONARIO ALMACENES
            dicAlmacenes.Add(CInt(FilaRegistro("Id")), CStr(FilaRegistro("Descripcion")))
        Next
    End Sub

    ''' <summary>
    ''' Loads suppliers into DScomun as table PROVEEDORES; no dictionary is built from them.
    ''' </summary>
    Public Function CargaProveedores() As Boolean
        '1.- CARGAR LA TABLA DE PROVEEDORES
        cDatos.comandoSql = "SELECT * FROM PROVEEDORES"
        If cDatos.EjecutarConsulta("COMUN", "PROVEEDORES", True, "") Is Nothing Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Loads the points of sale into DScomun as table TPVS; step 12 of InicializarGesFacProMini
    ''' stops start-up when this fails.
    ''' </summary>
    Public Function CargaTPVs() As Boolean
        '1.- CARGAR LA TABLA DE TPVS
        cDatos.comandoSql = "SELECT * FROM TPVS"
        If cDatos.EjecutarConsulta("COMUN", "TPVS", True, "") Is Nothing Then
            Return False
        End If
        Return True
    End Function

    Private Function CrearTablaLineasDocumentos() As Boolean
        'ESTA FUNCION LO QUE HARA SERA CARGAR EN EL DATASET COMUN LAS TABLAS LINEAS_FACTURA Y LINEAS_PRESUPUESTO
        'SOLO PARA LA ESTRUCTURA
        cDatos.comandoSql = "SELECT * FROM D_FACTURAS_LINEAS WHERE Id=@pId"
        ' Asking for Id 0 normally returns no rows, so only the columns of each line table reach
        ' DScomun; each query gets its own new parameter dictionary.
        cDatos.listaParametros = New Dictionary(Of String, Object)
        cDatos.listaParametros.Add("@pId", 0)
        If cDatos.EjecutarConsulta("COMUN", "LINEAS_FACTURA", False, "") Is Nothing Then
            Return False
        Else
            cDatos.comandoSql = "SELECT * FROM D_PRESUPUESTOS_LINEAS WHERE Id=@pId"
            cDatos.listaParametros = New Dictionary(Of String, Object)
            cDatos.listaParametros.Add("@pId", 0)
            If cDatos.EjecutarConsulta("COMUN", "LINEAS_PRESUPUESTO", False, "") Is Nothing Then
                Return False
            End If
        End If
        '2
        Return True
    End Function

    ''' <summary>
    ''' Builds the company header for printed documents from the DATOS EMPRESA rows of
    ''' CONFI_VERTICAL, keyed 1 to 6 so a SortedList yields them in print order: CIF, EMPRESA,
    ''' DIRECCION, CP, LOCALIDAD, PROVINCIA. Missing keys are simply absent, a database null becomes
    ''' an empty string, and a CLAVE appearing twice makes SortedList.Add throw.
    ''' </summary>
    Public Function GenerarListaEmpresaImpresionDocumentos() As Boolean

        Dim resp() As DataRow = DScomun.Tables("CONFI_VERTICAL").Select("GRUPO='DATOS EMPRESA'")
        If resp Is Nothing Then
            Return False
        End If
        ' DataTable.Select returns an empty array rather than Nothing when no row matches, so this
        ' is the check that normally fails.
        If resp.Length = 0 Then
            Return False
        End If

        gListaEmpresaImpresionDocumentos = New SortedList
        For i As Integer = 0 To resp.Length - 1
            Dim clave As String = resp(i).Item("CLAVE").ToString
            Select Case clave
                Case "CIF"
                    gListaEmpresaImpresionDocumentos.Add(1, resp(i).Item("VALOR1").ToString)
                Case "EMPRESA"
                    gListaEmpresaImpresionDocumentos.Add(2, resp(i).Item("VALOR1").ToString)
                Case "DIRECCION"
                    If Not IsDBNull(resp(i).Item("VALOR1")) Then
                        gListaEmpresaImpresionDocumentos.Add(3, resp(i).Item("VALOR1").ToString)
                    Else
                        gListaEmpresaImpresionDocumentos.Add(3, String.Empty)
                    End If
                Case "CP"
                    If Not IsDBNull(resp(i).Item("VALOR1")) Then
                        gListaEmpresaImpresionDocumentos.Add(4, resp(i).Item("VALOR1").ToString)
                    Else
                        gListaEmpresaImpresionDocumentos.Add(4, String.Empty)
                    End If
                Case "LOCALIDAD"
                    If Not IsDBNull(resp(i).Item("VALOR1")) Then
                        gListaEmpresaImpresionDocumentos.Add(5, resp(i).Item("VALOR1").ToString)
                    Else
                        gListaEmpresaImpresionDocumentos.Add(5, String.Empty)
                    End If
                Case "PROVINCIA"
                    If Not IsDBNull(resp(i).Item("VALOR1")) Then
                        gListaEmpresaImpresionDocumentos.Add(6, resp(i).Item("VALOR1").ToString)
                    Else
                        gListaEmpresaImpresionDocumentos.Add(6, String.Empty)
                    End If
            End Select
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds the visible document number from the current two-digit year and the counter. E.g.
    ''' with 42: FACTURA gives "42/yy" padded to 8 as "00042/yy", ALBARAN gives "A", yy and
    ''' "000042", FACRECO gives "FR042/yy", and CAJA, BONO or TARJETA_REGALO pad to 3. Numbers wider
    ''' than the padding are not cut, and an unknown type returns an empty string.
    ''' </summary>
    Public Function FormatearNumeroDocumento(ByVal tipo As String, ByVal numero As Integer) As String
        Dim salida As String = ""
        Dim constructor As String = ""
        Select Case tipo
            Case "FACTURA"
                constructor = CStr(numero) + "/" + Format(Now, "yy")
                salida = String.Format(constructor.PadLeft(8, "0"))
            Case "FACTURA_DOCUMENTO"
                salida = "F" + Format(Now, "yy") + String.Format(CStr(numero).PadLeft(6, "0"))
            Case "ALBARAN"
                salida = "A" + Format(Now, "yy") + String.Format(CStr(numero).PadLeft(6, "0"))
            Case "PRESUPUESTO"
                salida = "P" + Format(Now, "yy") + String.Format(CStr(numero).PadLeft(6, "0"))
            Case "COMPRA"
                salida = "C" + Format(Now, "yy") + String.Format(CStr(numero).PadLeft(6, "0"))
            Case "PEDIDO"
                salida = "E" + Format(Now, "yy") + String.Format(CStr(numero).PadLeft(6, "0"))
            Case "FACREC"
                salida = "R" + Format(Now, "yy") + String.Format(CStr(numero).PadLeft(6, "0"))
            Case "FACRECO"
                constructor = String.Format("{0}/{1}", numero.ToString, Format(Now, "yy"))
                salida = "FR" + String.Format(constructor.PadLeft(6, "0"))
            Case "CAJA"
                salida = "CC" + Format(Now, "yy") + String.Format(CStr(numero).PadLeft(3, "0"))
            Case "BONO"
                salida = "B" + Format(Now, "yy") + String.Format(CStr(numero).PadLeft(3, "0"))
            Case "TARJETA_REGALO"
                salida = "TR" + Format(Now, "yy") + String.Format(CStr(numero).PadLeft(3, "0"))
            Case Else
                salida = constructor
        End Select
        Return salida
    End Function

    ''' <summary>
    ''' Moves each colour channel by Porcentaje percent of itself, capped at 255: R=200 with 20
    ''' gives 240, G=230 gives 276 and is capped to 255. A negative percentage darkens; below -100 a
    ''' channel goes negative and FromArgb throws. The three-argument FromArgb makes the result
    ''' opaque whatever the input alpha.
    ''' </summary>
    Public Function RebajarColor(ByVal ColorArebajar As Color, ByVal Porcentaje As Integer) As Color
        Dim salida As Color
        Dim auxA As Integer = ColorArebajar.A
        Dim auxR As Integer
        If (ColorArebajar.R + ((Porcentaje * ColorArebajar.R) / 100)) > 255 Then
            auxR = 255
        Else
            auxR = CInt(ColorArebajar.R + ((Porcentaje * ColorArebajar.R) / 100))
        End If
        Dim auxG As Integer
        If (ColorArebajar.G + ((Porcentaje * ColorArebajar.G) / 100)) > 255 Then
            auxG = 255
        Else
            auxG = CInt(ColorArebajar.G + ((Porcentaje * ColorArebajar.G) / 100))
        End If
        Dim auxB As Integer
        If (ColorArebajar.B + ((Porcentaje * ColorArebajar.B) / 100)) > 255 Then
            auxB = 255
        Else
            auxB = CInt(ColorArebajar.B + ((Porcentaje * ColorArebajar.B) / 100))
        End If
        salida = Color.FromArgb(auxR, auxG, auxB)
        Return salida
    End Function

    ''' <summary>
    ''' Logo.jpg is preferred over Logo.png; an empty result tells the caller to use the built-in
    ''' logo.
    ''' </summary>
    Public Function QueLogoCargar() As String
        Dim salida As String = ""
        If My.Computer.FileSystem.FileExists(carpetaDatos + "Logo.jpg") Then
            salida = carpetaDatos + "Logo.jpg"
        ElseIf My.Computer.FileSystem.FileExists(carpetaDatos + "Logo.png") Then
            salida = carpetaDatos + "Logo.png"
        Else
            salida = ""
        End If
        Return salida
    End Function

    ''' <summary>
    ''' Writes the three elements in the order CargarSetUpPuestoXml reads them. The full
    ''' carpetaDatos path is written as ruta, so a setup that said LOCAL is saved as the absolute
    ''' default folder, which reads back as the same folder through the configured-path branch.
    ''' </summary>
    Public Sub SalvarSetupPuestoXml()
        Dim settings As New XmlWriterSettings()
        settings.Indent = True
        ' Indentation with no indent characters puts each element on its own line without leading
        ' spaces.
        settings.IndentChars = ""


        If String.IsNullOrEmpty(ModuleMain.carpetaDatos) Then
            ' An empty data folder is saved as LOCAL, which CargarSetUpPuestoXml maps back to the
            ' default folder.
            ModuleMain.carpetaDatos = "LOCAL"
        End If
        Using writer As XmlWriter = XmlWriter.Create(carpetaLocal + "SetupCreaGestion.xml", settings)
            writer.WriteStartElement("configuracion")
            writer.WriteElementString("ruta", carpetaDatos)
            writer.WriteElementString("basedatos", nombreBBDD)
            writer.WriteElementString("C_UsuarioPorDefectoPrograma", usuarioDefecto.ToString)
            writer.Flush()
        End Using
    End Sub

    ''' <summary>
    ''' Looks up a document's Id by its visible number in the table chosen by the type letter.
    ''' Invoices ("F") also return their EsAnticipo flag through ObtenerRegistro; the other types
    ''' return the Id from a scalar query with False. Not found, a query error or a non-numeric
    ''' result all give (0, False).
    ''' </summary>
    Public Function ObtenerIdDocumento(ByVal numDoc As String, ByVal tipo As String) As KeyValuePair(Of Integer, Boolean)
        Select Case tipo
            Case "F"
                cDatos.comandoSql = "SELECT Id,EsAnticipo FROM D_FACTURAS WHERE NumDocumento=@pNumDocumento"
            Case "P"
                cDatos.comandoSql = "SELECT Id FROM D_PRESUPUESTOS WHERE NumDocumento=@pNumDocumento"
            Case "A"
                cDatos.comandoSql = "SELECT Id FROM D_ALBARANES WHERE NumDocumento=@pNumDocumento"
            Case "C"
                cDatos.comandoSql = "SELECT Id FROM D_COMPRAS WHERE NumDocumento=@pNumDocumento"
        End Select
        cDatos.listaParametros = New Dictionary(Of String, Object)
        cDatos.listaParametros.Add("@pNumDocumento", numDoc)
        '3.- AHORA DEVOLVEMOS LA RESPUESTA SEGUN SEA LA CONSULTA
        If tipo = "F" Then
            Dim flag As Boolean = True
            cDatos.respObtenerRegistro = cDatos.ObtenerRegistro
            ' The key of ObtenerRegistro's pair flags a query error and its value carries the row.
            If cDatos.respObtenerRegistro.Key Then '- HA DADO ERROR EN LA CONSULTA
                flag = False
            Else
                cDatos.drRegistro = cDatos.respObtenerRegistro.Value
            End If
            If cDatos.drRegistro Is Nothing Then flag = False
            If flag Then
                Return New KeyValuePair(Of Integer, Boolean)(cDatos.drRegistro("Id"), cDatos.drRegistro("EsAnticipo"))
            Else
                Return New KeyValuePair(Of Integer, Boolean)(0, False)
            End If
        Else
            cDatos.respEscalar = cDatos.EjecutarEscalar("")
            If cDatos.respEscalar Is Nothing Then
                Return New KeyValuePair(Of Integer, Boolean)(0, False)
            Else
                If Not IsNumeric(cDatos.respEscalar) Then
                    Return New KeyValuePair(Of Integer, Boolean)(0, False)
                Else
                    Return New KeyValuePair(Of Integer, Boolean)(CInt(cDatos.respEscalar), False)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses only the flags left by Proteccion, without re-checking: rental mode needs
    ''' AlquilerAlCorriente, any other mode needs an unfinished trial or a registered copy. The date
    ''' warning is independent of the licence result.
    ''' </summary>
    Public Function ComprobarLicenciaUso() As Boolean
        Dim salida As Boolean = True
        If AlquilerEnModo Then
            If Not AlquilerAlCorriente Then
                salida = False
            End If
        Else
            If DemoFinalizada Then
                salida = False
            End If
        End If
        If Not salida Then
            MessageBox.Show(String.Format("La licencia de uso de {0} no está al corriente.", nombreApp), "Comprobando licencia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            salida = True
        End If
        ' FechaHoy was fixed at module initialisation, so a run that crosses midnight, or a clock
        ' change, triggers this warning.
        If FechaHoy <> Now.ToShortDateString Then
            MessageBox.Show("Se informa de que es posible que la fecha de su sistema no sea correcta. Por favor, revise.", "Comprobando fecha del sistema", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Return salida
    End Function

    ''' <summary>
    ''' miT only signals failure; the dictionary is built from the GESTION_DOCUMENTAL_TIPOS table in
    ''' DScomun, and a duplicate Id makes Add throw.
    ''' </summary>
    Public Function CargarTiposDocumento() As Boolean
        Dim flag As Boolean = False
        dicTiposDocumentos = New Dictionary(Of Integer, String)
        Dim miT As DataTable = cDatos.ObtenerTabla("GESTION_DOCUMENTAL_TIPOS", True, True, "", "")
        If miT Is Nothing Then
            Return False
        End If
        For Each FilaRegistro As DataRow In DScomun.Tables("GESTION_DOCUMENTAL_TIPOS").Rows
            '1.- CREAR DICCIONARIO DE TIPOS DE DOCUMENTO
            dicTiposDocumentos.Add(CInt(FilaRegistro("Id")), CStr(FilaRegistro("Tipo")))
        Next
        flag = True
        Return flag
    End Function

    ''' <summary>
    ''' Writes the entity's fields back to its OPERARIOS row, stamping FechaClave with today and
    ''' setting IdUsuarioAppVinculada to the same Id as the row; True only when a row was updated.
    ''' </summary>
    Public Function ActualizarUsuario(ByVal eUsuario As ClassEntidadUsuario) As Boolean
        cDatos.comandoSql = "UPDATE OPERARIOS SET Nombre=@pNombre,Nivel=@pNivel,Clave=@pClave,Acceso=@pAcceso,Activo=@pActivo,FechaClave=@pFechaClave,IdUsuarioAppVinculada=@pIdUsuarioAppVinculada WHERE Id=@pId"
        cDatos.listaParametros = New Dictionary(Of String, Object)
        cDatos.listaParametros.Add("@pNombre", eUsuario.Nombre)
        cDatos.listaParametros.Add("@pNivel", eUsuario.Nivel)
        cDatos.listaParametros.Add("@pClave", eUsuario.Clave)
        cDatos.listaParametros.Add("@pAcceso", eUsuario.Acceso)
        cDatos.listaParametros.Add("@pActivo", eUsuario.Activo)
        cDatos.listaParametros.Add("@pFechaClave", CDate(Now.ToShortDateString))
        cDatos.listaParametros.Add("@pIdUsuarioAppVinculada", eUsuario.Id)
        cDatos.listaParametros.Add("@pId", eUsuario.Id)
        cDatos.respComando = cDatos.EjecutarComando(False, "")
        If cDatos.respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Records today as the last run date and clears this station's session flag whether or not
    ''' GestionaSesion set it; unlike SalirApp it does not end the process.
    ''' </summary>
    Public Sub CerrarCreagestion()
        pConfiguracion("FECHA ULTIMA EJECUCION", "APLICACION", "TEXT") = Now.ToShortDateString
        cDatos.comandoSql = "UPDATE CONFI_HORIZONTAL SET SesionIniciada=@p1 WHERE Estacion=@p2"
        cDatos.listaParametros = New Dictionary(Of String, Object)
        cDatos.listaParametros.Add("@p1", False)
        cDatos.listaParametros.Add("@p2", puestoId)
        cDatos.respComando = cDatos.EjecutarComando(False, "")
        If cDatos.respComando < 1 Then
            MsgBox(String.Format("No se ha podido desvincular este equipo del inicio de sesión en {0}.", nombreApp), MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Copies NombreCorto and Clave from each incoming row not named LIBRE into the OPERARIOS row
    ''' with the same Id. Each update overwrites salida, so the result reflects the last such row;
    ''' when it is True the users and both dictionaries are reloaded. An exception is shown, logged
    ''' and ends the loop.
    ''' </summary>
    Public Function SincronizarUsuarios(ByVal usuariosGesmecanic As DataTable) As Boolean
        Dim salida As Boolean = False
        Try
            For Each fila As DataRow In usuariosGesmecanic.Rows
                If Not CStr(fila("Nombre")) = "LIBRE" Then
                    '1.- ACTUALIZAMOS EL DATASET
                    '1.1 ACTUALIZAMOS EL NOMBRE DE USUARIO EN LA TABLA LOCAL
                    cDatos.comandoSql = "UPDATE OPERARIOS SET Nombre=@pNombre, Clave=@pClave WHERE Id=@pId"
                    cDatos.listaParametros = New Dictionary(Of String, Object)
                    cDatos.listaParametros.Add("@pNombre", CStr(fila("NombreCorto")))
                    cDatos.listaParametros.Add("@pClave", CStr(fila("Clave")))
                    cDatos.listaParametros.Add("@pId", CInt(fila("Id")))
                    If cDatos.EjecutarComando(False, "") > 0 Then
                        salida = True
                    Else
                        salida = False
                    End If
                End If
            Next
            If salida Then
                If Not CargaUsuarios() Then
                    salida = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Error en la operación", MsgBoxStyle.Critical)
            SalvarError("ModuleMain :: SincronizarUsuarios" & vbCrLf & ex.Message)
        End Try
        Return salida
    End Function

    ''' <summary>
    ''' The Id 0 query loads only the structure of BONOS_DETALLE into DScomun; its success decides
    ''' UsoDeBonos during start-up.
    ''' </summary>
    Public Function CreaTablaLineasBonosDetalle() As Boolean
        '1.- CARGAR LA ESTRUCTURA DE LA TABLA BONOS_DETALLE
        cDatos.comandoSql = "SELECT * FROM BONOS_DETALLE WHERE Id=@pId"
        cDatos.listaParametros = New Dictionary(Of String, Object)
        cDatos.listaParametros.Add("@pId", 0)
        If cDatos.EjecutarConsulta("COMUN", "BONOS_DETALLE", False, "") Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

End Module
