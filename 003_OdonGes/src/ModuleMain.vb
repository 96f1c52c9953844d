''' <summary>
''' Starts the clinic application and holds the process-wide state its forms read: folders, the
''' connection string, the configuration object, the shared DataSet DScomun, lookup dictionaries,
''' licence flags and this computer's station settings. Main runs a fixed chain: it builds ccMain
''' from the setup XML, tests the connection, loads vertical configuration (with first-run setup),
''' checks the licence, loads horizontal configuration and registers the station, then loads users,
''' dictionaries, templates, holidays and other lookup tables before login and the main form. Each
''' loader fills DScomun or a dictionary and returns False on failure, and Main then ends the
''' process, mostly through SalirApp. Later steps read tables that earlier ones loaded, so the order
''' of calls matters. The remaining routines are shared helpers for station sessions, numeric key
''' filtering, date and age text, colours, e-mail checks and appointment overlap.
''' </summary>
Module ModuleMain

    '-----VARIABLES PUBLICAS------------------------------------------------------------------------
    Private ReadOnly unidadSistema As String = Environment.GetEnvironmentVariable("SystemDrive")
    ''' <summary>
    ''' Default data folder built from the SystemDrive variable, for example "C:\Lanletec\Odonges\"
    ''' when it is "C:". CargarSetUpPuestoXml replaces it with the path from the setup file when
    ''' that path is neither empty nor "LOCAL", and SalvarError, QueLogoCargar and PrimeraEjecucion
    ''' all follow the new value.
    ''' </summary>
    Public carpetaDatos As String = String.Format("{0}\Lanletec\Odonges\", unidadSistema)
    ''' <summary>
    ''' Module fields initialise in declaration order, so this and carpetaLocal take the default
    ''' carpetaDatos. CargarSetUpPuestoXml rebuilds it as the "Base" subfolder of a relocated data
    ''' folder. PrimeraEjecucion copies the empty template database from here.
    ''' </summary>
    Public carpetaBase As String = carpetaDatos & "Base\"
    ''' <summary>
    ''' carpetaLocal keeps the default folder, for example "C:\Lanletec\Odonges\", even after the
    ''' setup file moves carpetaDatos elsewhere. The setup file is therefore always read from and
    ''' written to this folder.
    ''' </summary>
    Public carpetaLocal As String = carpetaDatos
    Public carpetaLanletec As String = String.Format("{0}\Lanletec\", unidadSistema)
    ''' <summary>
    ''' Computed once from the default carpetaDatos, so it keeps pointing at the default folder
    ''' after the setup file moves carpetaDatos.
    ''' </summary>
    Public pRutaImagenesOdontograma As String = String.Format("{0}Imagenes\Odontograma\", carpetaDatos)
    ''' <summary>
    ''' Shared cache of tables loaded at startup (users, templates, holidays, states, insurers and
    ''' others). Several routines below read tables from it by name, so they need Main's loaders to
    ''' have run first.
    ''' </summary>
    Public DScomun As DataSet = Nothing
    ''' <summary>
    ''' OLE DB connection string for the Access database, empty until CargarSetUpPuestoXml builds
    ''' it; every database call in this module passes it.
    ''' </summary>
    Public ccMain As String = ""
    ''' <summary>
    ''' Appended to ccMain as its last segment by CargarSetUpPuestoXml.
    ''' </summary>
    Public pCredenciales As String = "Jet OLEDB:Database Password=<DB_PASSWORD>;"
    ''' <summary>
    ''' Raw "ruta" value from the setup file. It stays as read ("LOCAL", empty or a path) even when
    ''' carpetaDatos is derived from it.
    ''' </summary>
    Public rutaBD As String = ""
    ''' <summary>
    ''' Database file name from the setup file. It is used both in the connection string and as the
    ''' target name when PrimeraEjecucion copies the empty template.
    ''' </summary>
    Public nombreBBDD As String = ""
    ''' <summary>
    ''' Name of the setup file read from carpetaLocal. SalvarSetupPuestoXml writes to a literal with
    ''' the same text instead of this field, so changing the value here changes only the reading
    ''' side.
    ''' </summary>
    Public archivoSetup As String = "SetupOdonges.xml"

    Public nombreApp As String = "OdonGes"

    Public miEmpresa As String = "Carlos Martín"
    Public miEmpresaLOPD As String = "Carlos Martín"
    Public miEmpresaWeb As String = "www.gestor-clinico.example"
    Public miEmpresaCorreo As String = "contacto@gestor-clinico.example"
    Public miEmpresaUrlProyecto As String = "https://www.gestor-clinico.example/proyectos/odonges/"
    Public miEmpresaUrlManual As String = "https://www.gestor-clinico.example/manuales/OdonGes.%20Manual%20del%20usuario.pdf"
    Public miEmpresaUrlRegistroPrimeraVez As String = "https://www.gestor-clinico.example/gestion/registroinsertar.aspx"
    Public miEmpresaUrlActivacion As String = "https://www.gestor-clinico.example/gestion/activacion.aspx"
    Public miEmpresaUrlAlquiler As String = "https://www.gestor-clinico.example/gestion/alquiler.aspx"

    Public nombreAppFacturacion As String = "CreaGestión"
    ''' <summary>
    ''' Reset and set by InicializarVariablesGlobales from the CREAGESTION key. Main clears it again
    ''' when the billing module fails to initialise, so the rest of the session runs without
    ''' billing.
    ''' </summary>
    Public facturacionPresente As Boolean = False

    'Esta variable se usar para ocultar la facturación a las empresas que lo necesiten.
    Public mostrarInfoEconomica As Boolean = False
    ''' <summary>
    ''' Created in Main only after the connection test passes. Proteccion, PrimeraEjecucion and
    ''' InicializarVariablesGlobales dereference it, so they must not run before that.
    ''' </summary>
    Public pConfiguracion As ClaseSetup = Nothing
    'Esta variable corresponde con al login del usuario que se carga por defecto cuando arranca el programa.
    Public usuarioDefecto As Integer = 1

    'Nivel de usuarios de la aplicación incluyéndome a mi. Si la cantidad fuese superior el propietraio de la licencia debera pagar por tener mas usuarios habilitados.
    Private _LimiteUsuarios As Integer = 15 ' Propiedad que retorna el valor encapsulado.
    ''' <summary>
    ''' CargaUsuarios loads only users whose Id is at most this value; with 15, a user row with Id
    ''' 16 never reaches DScomun or any dictionary.
    ''' </summary>
    Public ReadOnly Property LimiteUsuarios() As Integer ' Propiedad de solo lectura.
        Get
            Return _LimiteUsuarios
        End Get
    End Property

    Private _LimiteOrdenadores As Integer = 15 ' Propiedad que retorna el valor encapsulado.
    ''' <summary>
    ''' Read-only cap of 15, fixed by the private field's initialiser; nothing in this module
    ''' changes it.
    ''' </summary>
    Public ReadOnly Property LimiteOrdenadores() As Integer ' Propiedad de solo lectura.
        Get
            Return _LimiteOrdenadores
        End Get
    End Property
    ''' <summary>
    ''' Starts as an empty instance rather than Nothing, so code reading UsuarioApp before login
    ''' gets an object with default values.
    ''' </summary>
    Private _UsuarioApp As New ClassEntidadUsuario
    Public Property UsuarioApp As ClassEntidadUsuario
        Get
            ' Retornar el valor encapsulado
            Return _UsuarioApp
        End Get
        Set(ByVal Value As ClassEntidadUsuario)
            _UsuarioApp = Value
        End Set
    End Property
    Public mensajeriaAbierta As Boolean = False
    ''' <summary>
    ''' Maps user Id to NombreCorto for users that are active and have an agenda. CrearDiccionarios
    ''' rebuilds it; it is Nothing until then.
    ''' </summary>
    Public dicUsuariosAgenda As Dictionary(Of Integer, String) = Nothing
    ''' <summary>
    ''' Users who are active and allowed to run the program. Main checks its Count to decide whether
    ''' anyone can log in.
    ''' </summary>
    Public dicUsuariosEjecucion As Dictionary(Of Integer, String) = Nothing
    ''' <summary>
    ''' Active users flagged as doctors, keyed by Id with their short name.
    ''' </summary>
    Public dicUsuariosMedicos As Dictionary(Of Integer, String) = Nothing
    ''' <summary>
    ''' Insurer name keyed by AseguradoraId, rebuilt by CargarAseguradoras.
    ''' </summary>
    Public dicAseguradoras As Dictionary(Of Integer, String) = Nothing
    ''' <summary>
    ''' Subset of agenda users that also own at least one row in the PLANTILLAS table;
    ''' CreaDiccionarioAgendaPlantilla rebuilds it.
    ''' </summary>
    Public dicTitularesAgenda As Dictionary(Of Integer, String) = Nothing
    ''' <summary>
    ''' Document type text keyed by Id, rebuilt by CargarTiposDocumento.
    ''' </summary>
    Public dicTiposDocumentos As Dictionary(Of Integer, String) = Nothing
    ''' <summary>
    ''' Appointment state Id mapped to a Hashtable with keys "NUMERO", "LEYENDA" and "COLOR". COLOR
    ''' holds Nothing when the database value is null, so readers must check it before converting.
    ''' </summary>
    Public dicEstados As Dictionary(Of Integer, Hashtable) = Nothing
    ''' <summary>
    ''' Consent parameter text keyed by ID. It has no initialiser but is also Nothing until
    ''' CargarParametrosConsentimientos runs.
    ''' </summary>
    Public dicParametros As Dictionary(Of Integer, String)
    Public pIdCitaCortar As Integer = 0
    Public pIidCitaCopiar As Integer = 0
    Public citaPortapapeles As ClassEntidadCita = Nothing
    Public UsoHC As Boolean = False
    Public dniObligatorio As Boolean = False
    ''' <summary>
    ''' Set only when the "ID NANA" key holds a numeric value; otherwise it keeps 0 or whatever an
    ''' earlier call set.
    ''' </summary>
    Public idNANA As Integer = 0
    ''' <summary>
    ''' True by default; InicializarVariablesGlobales turns it off only when "RECETA SIN MEMBRETE"
    ''' is exactly "0".
    ''' </summary>
    Public recetaConMembrete As Boolean = True

    '-----VARIABLES DE CONTROL DE ACCESO A LA APLICACIÓN-----------------------------------
    Private _FechaHoy As Date = Now.ToShortDateString
    ''' <summary>
    ''' Day-only date, initialised from the short date text of the current moment. Main resets it at
    ''' startup, and ComprobarLicenciaUso compares it with today to spot a calendar day change while
    ''' the program is open.
    ''' </summary>
    Public Property FechaHoy() As Date
        Get
            ' Retornar el valor encapsulado
            Return _FechaHoy
        End Get
        Set(ByVal Value As Date)
            _FechaHoy = Value
        End Set
    End Property
    Private _RegistradoOK As Boolean = False
    ''' <summary>
    ''' Set to True only by Proteccion, when the decrypted secondary key equals the company tax id.
    ''' </summary>
    Public Property RegistradoOK() As Boolean
        Get
            ' Retornar el valor encapsulado
            Return _RegistradoOK
        End Get
        Set(ByVal Value As Boolean)
            _RegistradoOK = Value
        End Set
    End Property
    Private _DemoDiasRestantes As Integer = 0
    ''' <summary>
    ''' Days left in the demo, computed by Proteccion; it stays 0 for a registered copy.
    ''' </summary>
    Public Property DemoDiasRestantes() As Integer
        Get
            ' Retornar el valor encapsulado
            Return _DemoDiasRestantes
        End Get
        Set(ByVal Value As Integer)
            _DemoDiasRestantes = Value
        End Set
    End Property
    Private _DemoFinalizada As Boolean = True
    ''' <summary>
    ''' Defaults to True, so ComprobarLicenciaUso reports the licence as not current until
    ''' Proteccion has run and cleared it.
    ''' </summary>
    Public Property DemoFinalizada() As Boolean
        Get
            ' Retornar el valor encapsulado
            Return _DemoFinalizada
        End Get
        Set(ByVal Value As Boolean)
            _DemoFinalizada = Value
        End Set
    End Property

    '----VARIABLE CONECTADO A CONFI_HORIZONTAL PARA IDENTIFICAR CADA PUESTO EN RED-----------
    Public puestoId As Integer = 0
    ''' <summary>
    ''' Host name of this station. ObtenerIP resolves it and SalvarError writes it at the start of
    ''' each log entry.
    ''' </summary>
    Public puestoNombre As String = ""
    Public puestoImpresoraRecetas As String = ""
    Public puestoXrecetasNombre As Integer = 0
    Public puestoYrecetasNombre As Integer = 0
    Public puestoXrecetas As Integer = 0
    Public puestoYrecetas As Integer = 0
    Public puestoPreferidosUDP As String = ""
    Public puestoMensajeria As Boolean = True
    Public puestoIp As String = ""
    ''' <summary>
    ''' Set by GestionaSesion when this station's Estacion matches the one flagged Servidor in
    ''' CONFI_HORIZONTAL; nothing in this module sets it back to False.
    ''' </summary>
    Public puestoSoyElServidor As Boolean = False
    ''' <summary>
    ''' Line table for GesFacProMini, built with a fixed column layout by CrearLineasTraspaso.
    ''' </summary>
    Public tlineasTraspaso As DataTable = Nothing
    ''' <summary>
    ''' True only after GestionaSesion has updated this station's row in the database. SalirApp uses
    ''' it to decide whether to clear that flag again on exit.
    ''' </summary>
    Public sesionIniciada As Boolean = False

    ''' <summary>
    ''' Comma-separated column names of CONFI_HORIZONTAL, including Estacion, Servidor and
    ''' SesionIniciada, the columns GestionaSesion and SalirApp read and write.
    ''' </summary>
    Public ReadOnly camposConfiHorizontal As String = "Estacion,NombrePC,NombrePCpreferidoUDP,ImpresoraRecetas,XrecetasNombre,YrecetasNombre,Xrecetas,Yrecetas,UsarMensajeria,Servidor,SesionIniciada"

    '-----VARIABLES PRIVADAS----------------------------------------------------------------
    Private claseBD As ClassBD = Nothing
    ''' <summary>
    ''' Scratch value reused for each key read by InicializarVariablesGlobales.
    ''' </summary>
    Private respVertical As String = ""
    ''' <summary>
    ''' Splash form created in Main. Proteccion and PrimeraEjecucion bring it forward after their
    ''' own dialogs, so they need Main to have created it.
    ''' </summary>
    Private Fcarga As FormCarga
    ''' <summary>
    ''' Step counter raised before each startup stage and shown in Main's catch message to locate
    ''' the failing stage. For example, an exception thrown by ProbarConexion is shown as "ERROR:
    ''' 5", after four increments from 1.
    ''' </summary>
    Private controlError As Integer = 1
    Private _UnaAgendaPorTitular As Boolean = False
    ''' <summary>
    ''' Template database copied from carpetaBase on first run.
    ''' </summary>
    Private ReadOnly nombreBaseDatosVacia As String = "OdongesInicial.accdb"

    ''' <summary>
    ''' Filled by InicializarVariablesGlobales from the "UNA AGENDA POR TITULAR" key.
    ''' </summary>
    Public Property UnaAgendaPorTitular() As Boolean
        Get
            ' Retornar el valor encapsulado
            Return _UnaAgendaPorTitular
        End Get
        Set(ByVal Value As Boolean)
            _UnaAgendaPorTitular = Value
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------
    Sub Main()

        ' Every stage depends on the ones before it: the connection string comes from the XML, the
        ' configuration needs the connection, the licence needs the configuration, and the
        ' dictionaries need the loaded tables. A failing stage ends the process through End or
        ' SalirApp, and any exception lands in the catch below.
        Try

            'Programo multihilo para dejar solo 1 instacia del programa en ejecución en el mismo ordenador. 
            Dim nuevaInstancia As Boolean = False
            ' Named mutex requested as initially owned. nuevaInstancia comes back False when
            ' another process already holds a mutex with this name. The Using block stays open
            ' through Application.Run, so a second launch is refused for as long as the first one
            ' runs.
            Using appMutex As New System.Threading.Mutex(True, nombreApp, nuevaInstancia)

                If Not nuevaInstancia Then
                    MessageBox.Show(String.Format("{0} ya se está ejecutando en su ordenador.", nombreApp), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Visual styles and text rendering must be set before the first window is created,
                ' which is why the splash form comes after these calls.
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                controlError += 1

                Fcarga = New FormCarga
                Fcarga.Show()
                ' Lets the splash form paint before the blocking database work that follows.
                Application.DoEvents()

                '----- PRIMEROS DATOS DESDE LA BBDD ---------------------------------

                controlError += 1

                ' DScomun and claseBD must exist before any loader runs, because the loaders write
                ' into DScomun through claseBD.
                DScomun = New DataSet
                claseBD = New ClassBD

                controlError += 1

                'CARGO LAS CONFIGURAS DE CONEXION DE PUESTOXML PARA SABER LA UBICACIÓN DEL ARCHIO DE LA BBDD
                If Not CargarSetUpPuestoXml() Then End

                controlError += 1

                'PROBAR LA EXISTENCIA DE LA BBDD
                Dim respConsulta As String = ""
                ' ProbarConexion reports "OK" on success. "FALTA MOTOR" opens FormFaltaMotor
                ' before ending, and any other answer ends the process directly.
                respConsulta = claseBD.ProbarConexion(ccMain)
                If respConsulta <> "OK" Then
                    If respConsulta = "FALTA MOTOR" Then FormFaltaMotor.ShowDialog()
                    End
                End If

                '----- CONFIGURACION VERTICAL Y HORIZONTAL --------------------------

                controlError += 1

                ' Created only after the connection test, since the configuration is read from the
                ' database.
                pConfiguracion = New ClaseSetup()

                controlError += 1
                ' The vertical configuration must load before ComprobarPrimeraEjecucion,
                ' InicializarVariablesGlobales and Proteccion, which all read keys from it.
                If Not pConfiguracion.CargarVertical() Then End

                ' On a first run, PrimeraEjecucion copies the empty database and collects the
                ' company data. It comes before InicializarVariablesGlobales and Proteccion so
                ' that the keys it writes are read back.
                controlError += 1

                'Comprobando si la configuración vertical cargada se corresponde con la primera ejecución o no
                If pConfiguracion.ComprobarPrimeraEjecucion Then PrimeraEjecucion()

                controlError += 1

                'Inicializando variables globales
                InicializarVariablesGlobales()

                controlError += 1

                'Comprobando licencia de uso y caducidad de la demo
                'Leer clave en la configuración vertical y desencripatar. Debe coincidir con el CIF de la empresa.
                'Restar a la fecha de hoy la fecha leída en la otra clave de la configuración. Sino aplicar las connotaciones de residencia en modo "DEMO"
                Dim fFechaAcustica As Date = Nothing
                Dim fFechaUltimaEjecucion As Date = Nothing
                ' Resets the start date to today; ComprobarLicenciaUso later compares against it.
                FechaHoy = Now.ToShortDateString
                ' Reads the stored last-run date, using today as the default when the key is
                ' absent, and converts the text to a Date.
                fFechaUltimaEjecucion = pConfiguracion.VerticalClave("FECHA ULTIMA EJECUCION", CStr(FechaHoy), False)
                ' A stored last run later than today means the system clock is behind the last
                ' use, so startup stops instead of letting the demo count run backwards.
                If fFechaUltimaEjecucion > FechaHoy Then
                    MessageBox.Show("Compruebe si la fecha de su ordenador es correcta." & vbCrLf & "El programa finalizará.", "Iniciando programa...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End If

                controlError += 1

                ' The return value is ignored. Proteccion sets DemoFinalizada and RegistradoOK
                ' itself and ends the process only when the tax id is empty, so an expired demo
                ' still continues to login.
                Proteccion()

                controlError += 1
                ' Horizontal (per-station) configuration must load before CargarPuesto looks up
                ' this computer.
                pConfiguracion.CargarHorizontal()

                controlError += 1

                'Deberá salvar un registro en la tabla horizontal si ha detectado que no existe.
                If Not pConfiguracion.CargarPuesto() Then
                    ' When CargarPuesto finds no entry for this computer, RegistrarEquipo adds
                    ' one; if that also fails, startup ends.
                    If Not pConfiguracion.RegistrarEquipo() Then
                        MsgBox("No se ha podido añadir este ordenador a la configuración horizontal. El programa finalizará.", MsgBoxStyle.Critical)
                        End
                    End If
                End If

                controlError += 1

                '----- HASTA AQUI TENGO LA CONFIGURACIÓN CARGADA --------------------

                '-----CARGAR EL DATASET COMUN A TODAS LAS CLASES-----------------------
                If Not CargaUsuarios() Then SalirApp()

                controlError += 1

                ' An empty USUARIOS table means a fresh database. An administrator is created
                ' through FormAdmin, users are reloaded, and startup stops if the table is still
                ' empty.
                If DScomun.Tables("USUARIOS").Rows.Count = 0 Then
                    MessageBox.Show("No se han encontrado usuarios del programa." & vbCrLf & _
                                                "En la siguiente ventana deberá crear el usuario principal o administrador.",
                                                "Comprobaciones inicio programa",
                                                MessageBoxButtons.OK,
                                                    MessageBoxIcon.Information)
                    Dim FAdmin As New FormAdmin
                    FAdmin.ShowDialog()
                    ' seGrabo tells whether the form saved the administrator. SalirApp ends the
                    ' process, so the Dispose below runs only on success.
                    If Not FAdmin.seGrabo Then
                        MessageBox.Show("No creó el usuario administrador. Sin el usuario administrador no se puede continuar. El programa finalizará.",
                                                        "Comprobaciones inicio programa",
                                                        MessageBoxButtons.OK,
                                                            MessageBoxIcon.Error)
                        SalirApp()
                    End If
                    FAdmin.Dispose()

                    controlError += 1

                    ' Reload so the administrator just saved appears in DScomun.
                    If Not CargaUsuarios() Then SalirApp()

                    controlError += 1

                    ' Second check after the reload; an empty table still ends the program.
                    If DScomun.Tables("USUARIOS").Rows.Count = 0 Then SalirApp()

                End If

                controlError += 1
                'Crear el diccionario de usuarios para la agenda, ejecución y médico. Esta lista se leerá antes de cargar cada formulario
                CrearDiccionarios()

                controlError += 1
                ' No active user is allowed to run the program, so an emergency prompt can
                ' reactivate the user with Id 1. The typed text is upper-cased before the
                ' comparison.
                If dicUsuariosEjecucion.Count = 0 Then
                    MsgBox("No hay ningún usuario habilitado para entrar a la aplicación.", MsgBoxStyle.Critical)
                    If UCase(InputBox("¿Contraseña de emergencia?", "Activar administrador", "")) = "<EMERGENCY_PASSWORD>" Then
                        Dim claseActivar As New ClassBD
                        Dim consultaComando As String = ""
                        Dim listaP As Dictionary(Of String, Object) = Nothing
                        ' Gives user 1 run rights, administrator status and active status in one
                        ' statement; the parameter entries are added in the same order as the
                        ' placeholders.
                        consultaComando = "UPDATE Usuarios SET EjecutarPrograma=@pEjecutarPrograma, EsAdministrador=@pEsAdministrador, Activo=@pActivo WHERE Id=@pId"
                        listaP = New Dictionary(Of String, Object)
                        listaP.Add("@pEjecutarPrograma", True)
                        listaP.Add("@pEsAdministrador", True)
                        listaP.Add("@pActivo", True)
                        listaP.Add("@pId", 1)
                        ' A result above 0 means a row was updated. Users and dictionaries are
                        ' then reloaded so the new rights take effect in memory.
                        If claseActivar.EjecutarComando(ccMain, consultaComando, listaP, False) > 0 Then
                            If Not CargaUsuarios() Then SalirApp()
                            CrearDiccionarios()
                        Else
                            MsgBox("No se ha podido activar al administrador. La aplicación finalizará.")
                            SalirApp()
                        End If
                    Else
                        MsgBox("No ha introducido la contraseña de emergencia para habilitar al administrador. La aplicación finalizará.", MsgBoxStyle.Critical)
                        SalirApp()
                    End If
                End If


                controlError += 1
                ' Templates must load before CreaDiccionarioAgendaPlantilla, which filters agenda
                ' users by the PLANTILLAS table.
                If Not CargarPlantillas() Then SalirApp()


                controlError += 1
                'Cargar el diccionario para las agendas por plantillas
                CreaDiccionarioAgendaPlantilla()

                ' Holidays from 1 January of the current year onward go into DScomun; failure is
                ' fatal.
                controlError += 1
                'Cargar los festivos del año que se está ejecutando.
                If Not ObtenerFestivos() Then
                    MessageBox.Show("No se ha podido obtener los festivos del año en curso.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SalirApp()
                End If

                controlError += 1
                'Obtengo las aseguradoras. Las uso en la ficha ASEGURADORA del tutor
                If Not CargarAseguradoras() Then
                    MessageBox.Show("No se ha podido cargar el fichero con las aseguradoras.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SalirApp()
                End If

                controlError += 1
                'Carga el fichero con los tipos de documentos para la gestión documental
                If Not CargarTiposDocumento() Then
                    MessageBox.Show("No se ha podido cargar el fichero con los tipos de documentos para la gestión documental.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SalirApp()
                End If

                controlError += 1
                'Carga el fichero con los parámetros predefinidos para los consentimientos informados 
                If Not CargarParametrosConsentimientos() Then
                    MessageBox.Show("No se ha podido cargar el fichero con los parámetros para los consentimientos en PDF.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SalirApp()
                End If

                controlError += 1
                'Obtengo los grupos de tratamiento
                If Not CargarGruposTratamientos() Then
                    MessageBox.Show("No se ha podido cargar el fichero con los grupos de tratamientos.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SalirApp()
                End If

                controlError += 1
                'Obtengo los tratamientos
                If Not CargarTratamientos() Then
                    MessageBox.Show("No se ha podido cargar el fichero con los tratamientos.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SalirApp()
                End If

                controlError += 1
                'Obtener la lista de estados de la cita
                If Not CreaDiccionarioEstados() Then
                    MessageBox.Show("No se ha podido cargar el fichero con los estados de la cita.", "Iniciando aplicación", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    SalirApp()
                End If

                controlError += 1
                'Cargar las coordenadas del odontograma
                If Not CargarCoordenadas() Then SalirApp()

                controlError += 1
                'Inicializo la tabla de las líneas de traspaso para GesFacproMini
                CrearLineasTraspaso()

                controlError += 1
                'Inicializando la clase de GesFacproMini
                If facturacionPresente Then
                    ' InicializarGesFacProMini answers "OK" on success. Anything else only
                    ' disables billing for this session, without stopping startup.
                    If GesFacProMini.ModuleMain.InicializarGesFacProMini() <> "OK" Then
                        facturacionPresente = False
                    End If
                End If
                ' Both flags are set whether or not billing is present.
                GesFacProMini.ModuleMain.UsoDeBonos = False
                GesFacProMini.ModuleMain.UsoDeTarjetasRegalo = False

                controlError += 1

                ' The splash form closes before the login dialog so it does not cover it.
                Fcarga.Close()
                Fcarga.Dispose()

                'acceso de usuario a la aplicación.
                Dim FClave As New FormClave
                FClave.ShowDialog()
                ' ClaveOK reports a successful login. Application.Run then blocks until FormMain
                ' closes, keeping the mutex held the whole time.
                If FClave.ClaveOK Then
                    FClave.Dispose()
                    Application.Run(FormMain)
                Else
                    FClave.Dispose()
                    SalirApp()
                End If

                '----------------------------------------------------------------------

            End Using

        Catch ex As Exception
            ' Shows the exception message together with controlError so the failing stage can be
            ' identified, then leaves through SalirApp.
            MsgBox(ex.Message & vbCrLf & "ERROR: " & CStr(controlError), MsgBoxStyle.Critical)
            SalirApp()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds dicEstados from ESTADOS_LEYENDAS and returns False when ObtenerTabla returns
    ''' Nothing. Duplicate Id values make Dictionary.Add throw, and that exception reaches Main's
    ''' catch.
    ''' </summary>
    Public Function CreaDiccionarioEstados() As Boolean

        Dim respBool As Boolean = False
        Dim elDiccionario As Hashtable = Nothing

        dicEstados = New Dictionary(Of Integer, Hashtable)
        ' The returned table is checked only for Nothing. The loop reads DScomun's table of the
        ' same name, so it relies on that table being present in DScomun.
        Dim tEstado As DataTable = claseBD.ObtenerTabla(ccMain, "ESTADOS_LEYENDAS", True, True, "Numero")

        If tEstado IsNot Nothing Then
            For Each fila As DataRow In DScomun.Tables("ESTADOS_LEYENDAS").Rows
                elDiccionario = New Hashtable
                With elDiccionario
                    .Add("NUMERO", CInt(fila.Item("Numero")))
                    .Add("LEYENDA", CStr(fila.Item("Leyenda")))
                    ' A null colour is stored as Nothing instead of failing the CInt conversion.
                    If IsDBNull(fila.Item("Color")) Then
                        .Add("COLOR", Nothing)
                    Else
                        .Add("COLOR", CInt(fila.Item("Color")))
                    End If

                End With
                dicEstados.Add(CInt(fila.Item("Id")), elDiccionario)
            Next
            respBool = True
        End If

        Return respBool

    End Function

    ''' <summary>
    ''' Appends one entry to ErroresOdonges.txt in carpetaDatos, creating the file if it is missing.
    ''' Before CargarSetUpPuestoXml runs, that is the default folder; afterwards it is the
    ''' configured data folder.
    ''' </summary>
    Public Sub SalvarError(ByVal DescripcionError As String)

        Dim sw As System.IO.StreamWriter = Nothing

        Try

            sw = New System.IO.StreamWriter(carpetaDatos & "ErroresOdonges.txt", True)
            Using sw
                ' Entry layout: station name, a tab, the timestamp, ": ", the description, then a
                ' dashed separator line.
                sw.WriteLine(puestoNombre & vbTab & Now.ToString & ": " & DescripcionError & vbCrLf & "----------------------------------------------------")
                sw.Close()
            End Using

        Catch ex As Exception
            ' A write failure is shown to the user rather than rethrown, so callers never see an
            ' exception from logging.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Clears this station's SesionIniciada flag when a session was registered, then stops the
    ''' process with End. Code after a call to SalirApp is therefore never reached.
    ''' </summary>
    Private Sub SalirApp()

        If sesionIniciada Then

            claseBD.comandoSql = "UPDATE CONFI_HORIZONTAL SET SesionIniciada=@p1 WHERE Estacion=@p2"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", False)
            claseBD.listaParametros.Add("@p2", puestoId)
            claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
            ' Fewer than one updated row means the flag stayed set in the database. The user is
            ' warned, but the program still ends.
            If claseBD.respComando < 1 Then MsgBox("No se ha podido desvincular este equipo del inicio de sesión en la aplicación.", MsgBoxStyle.Critical)

        End If

        End

    End Sub

    ''' <summary>
    ''' Reads the setup file from carpetaLocal and sets rutaBD, nombreBBDD and usuarioDefecto,
    ''' possibly relocating carpetaDatos and carpetaBase, then builds ccMain. Returns False after
    ''' logging when anything fails; Main then ends.
    ''' </summary>
    Public Function CargarSetUpPuestoXml() As Boolean

        Dim resp As Boolean = False
        Dim archivoXML As Xml.XmlTextReader
        Dim rBD As String = ""
        Dim nBBDD As String = ""

        '-----LECTURA DEL XML--------------------------------------------------------
        archivoXML = New Xml.XmlTextReader(carpetaLocal & archivoSetup)
        ' Stops the reader from fetching external resources referenced by the file.
        archivoXML.XmlResolver = Nothing

        Using archivoXML

            Try

                '----- LEER DATOS DE CONEXION A LA BASE DE DATOS ----------------
                archivoXML.Read()
                ' The elements must appear in this exact order (ruta, basedatos,
                ' C_UsuarioPorDefectoPrograma) inside configuracion. ReadStartElement throws on
                ' any other name, and that lands in the catch.
                archivoXML.ReadStartElement("configuracion")

                archivoXML.ReadStartElement("ruta")
                rutaBD = archivoXML.ReadString
                rBD = rutaBD

                ' Read steps past the closing tag left after ReadString. ReadStartElement then
                ' skips whitespace before checking the next name.
                archivoXML.Read()
                archivoXML.ReadStartElement("basedatos")
                nombreBBDD = archivoXML.ReadString
                nBBDD = nombreBBDD

                archivoXML.Read()
                archivoXML.ReadStartElement("C_UsuarioPorDefectoPrograma")
                ' A non-numeric value makes CInt throw, so the whole load fails.
                usuarioDefecto = CInt(archivoXML.ReadString)

                '-----MONTAR LA RUTA PARA LA VARIABLE DE CONEXIÓN-------------

                If rBD = "LOCAL" Or String.IsNullOrEmpty(rBD) Then
                    ' "LOCAL" or an empty path keeps the database in the default data folder.
                    rBD = carpetaDatos
                Else
                    ' A real path moves the data folder there. For example "D:\Datos" gives
                    ' carpetaDatos "D:\Datos\" and carpetaBase "D:\Datos\Base\".
                    carpetaDatos = rBD
                    ' The trailing backslash is trimmed first, so a path typed with or without one
                    ' yields a single separator before "Base".
                    carpetaBase = (rBD.TrimEnd("\"c) & "\Base")
                End If

                ' Every folder value ends in a backslash so later concatenations with file names
                ' form valid paths.
                If Not rBD.EndsWith("\") Then rBD = rBD & "\"
                If Not carpetaDatos.EndsWith("\") Then carpetaDatos = carpetaDatos & "\"
                If Not carpetaBase.EndsWith("\") Then carpetaBase = carpetaBase & "\"
                ' Access database through the ACE OLE DB provider; the data source is the folder
                ' plus the file name read from the XML.
                ccMain = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & rBD & nBBDD

                ccMain = ccMain & ";" & pCredenciales
                resp = True

            Catch ex As Exception
                Dim mensaje As String = ex.Message
                SalvarError("ModuleMain :: CargarSetUpPuestoXml" & vbCrLf & mensaje)
                ' A missing file is recognised by searching the exception text for a Spanish
                ' message, so it matches only when the framework reports in Spanish. Any other
                ' error shows the raw message plus the path and name read so far.
                If InStr(mensaje, "No se pudo encontrar el archivo") > 0 Then
                    MsgBox("El archivo de configuración (" & archivoSetup & ") no se ha podido encontrar. " & vbCrLf &
                                      "El programa no puede continuar.", MsgBoxStyle.Critical)
                Else
                    MsgBox(ex.Message & vbCrLf & "RUTA BBDD: " & rutaBD & vbCrLf & "NOMBRE BBDD: " & nombreBBDD, MsgBoxStyle.Critical)
                End If
            End Try

        End Using

        Return resp

    End Function

    ''' <summary>
    ''' Compares the decrypted "CLAVE SECUNDARIA" with the normalised tax id: a match marks the copy
    ''' registered. Otherwise the demo age is measured from the decrypted "CLAVE PRIMARIA" against a
    ''' 31-day limit, with a reminder during the last 10 days.
    ''' </summary>
    Public Function Proteccion() As Boolean

        Dim clase As New claseRegistro
        clase.DiasCaducidad = 31
        clase.DiasAviso = 10

        '-----COMPROBANDO EL LICENCIAMIENTOD DE USO---------------------------------------
        Dim CIF As String = pConfiguracion.VerticalClave("CIF", "", False)
        ' Spaces and hyphens are removed, so "B-12 345" becomes "B12345" before the comparison.
        CIF = CIF.Trim
        CIF = CIF.Replace(" ", "")
        CIF = CIF.Replace("-", "")
        Dim FechaRef As String = pConfiguracion.VerticalClave("CLAVE PRIMARIA", "?", False)

        ' An empty tax id stops the program outright, since the registration check compares
        ' against it.
        If String.IsNullOrEmpty(CIF) Then
            MsgBox("No ha cumplimentado el número de identificación fiscal de su empresa (CIF,NIF u OTRO)." & vbCrLf & _
                       "El programa no puede continuar sin este dato.", MsgBoxStyle.Critical)
            End
        End If

        Dim FechaAcustica As String = pConfiguracion.VerticalClave("CLAVE SECUNDARIA", "?", False)
        FechaAcustica = clase.Desencriptar(FechaAcustica)

        If FechaAcustica <> CIF Then 'Si es Activación automática

            FechaRef = clase.Desencriptar(FechaRef)

            ' The count is made positive, so a reference date in the future counts like one in the
            ' past.
            Dim DiasUsoDemo As Integer = Math.Abs(clase.DiasTrascurridosDesdeFecha(FechaRef))

            ' With the 31-day limit, a count of 31 or more, or exactly 0, marks the demo as
            ' finished.
            If DiasUsoDemo >= clase.DiasCaducidad Or DiasUsoDemo <= 0 Then
                DemoFinalizada = True
                If MessageBox.Show("El periodo de pruebas de la DEMO ha finalizado." & vbCrLf & _
                               "Si desea continuar usando esta aplicación debe adquirir una licencia para su activación." & vbCrLf & _
                               "¿Desea adquirir una licencia ahora?", "Comprobando licencia de uso", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Process.Start(miEmpresaUrlProyecto)
                End If
            Else
                DemoFinalizada = False
                ' Example: 25 days used gives 6 remaining, below the 10-day notice, so the
                ' reminder appears; 5 days used gives 26 and no message.
                DemoDiasRestantes = clase.DiasCaducidad - DiasUsoDemo
                If clase.DiasAviso > DemoDiasRestantes Then
                    MsgBox("Número de días para finalizar el periodo DEMO: " + CStr(DemoDiasRestantes) + "." & vbCrLf & _
                       "Si la aplicación le gusta y se adapta a sus necesidades, tendrá que comprar una licencia si quiere seguir usando la aplicación finalizado el periodo de preuba.", MsgBoxStyle.Information)
                End If
            End If

        Else
            ' Registered copy: DemoDiasRestantes is left at its current value and no demo check
            ' runs.
            RegistradoOK = True
            DemoFinalizada = False
        End If

        ' The message boxes above can push the splash form behind other windows, so it is shown
        ' again and repainted.
        Fcarga.BringToFront()
        Fcarga.Show()
        Application.DoEvents()

        ' Returns RegistradoOK, which stays False for a demo even when days remain.
        Return RegistradoOK

    End Function

    ''' <summary>
    ''' First-run setup. Copies the empty template over the configured database name, asks for the
    ''' company data, and stores the encrypted reference date from which Proteccion measures the
    ''' demo.
    ''' </summary>
    Private Sub PrimeraEjecucion()

        'Copiaremos en el disco duro una nuea base de datos para trabajar sobre ella.
        Try
            ' Overwrite is True, so an existing file with the configured name in carpetaDatos is
            ' replaced. A copy error only shows a message and setup continues.
            My.Computer.FileSystem.CopyFile(carpetaBase & nombreBaseDatosVacia, carpetaDatos & nombreBBDD, True)
        Catch ex As Exception
            MsgBox("Se ha producido un error al inicializar la base de datos.", MsgBoxStyle.Information)
        End Try

        'Llamaremos a un formulario para pedir los datos iniciales de la empresa.
        FormDatosIniciales.ShowDialog()

        ' FormDatosIniciales is modal and can leave the splash form hidden, so it is raised again.
        Fcarga.BringToFront()
        Fcarga.Show()
        Application.DoEvents()

        'Si el usuario ha completado el formulario FormDatosIniciales se grabará la fecha de ejecución como legal para validar la licencia de uso.
        If FormDatosIniciales.SelecionOK Then

            Dim clase As New claseRegistro
            Dim FechaEncriptada As String = ""
            Dim datosEncriptados As String = ""
            ' Fourteen digits (day, month, four-digit year, hours, minutes, seconds) for the
            ' moment one day before now. Proteccion treats a zero result from
            ' DiasTrascurridosDesdeFecha as expired, and the stored moment is a day behind the
            ' first run.
            FechaEncriptada = Format(DateAdd(DateInterval.Day, -1, Now), "ddMMyyyyHHmmss")
            datosEncriptados = clase.Encriptar(FechaEncriptada)
            ' Writes the encrypted value through ClaseSetup's indexed default property under key
            ' "CLAVE PRIMARIA", group "_OCULTO" and type "TEXT". The vertical configuration is
            ' then reloaded so Proteccion reads the new value.
            pConfiguracion("CLAVE PRIMARIA", "_OCULTO", "TEXT", False) = datosEncriptados
            pConfiguracion.CargarVertical()


        Else
            ' Without the initial company data the program ends here.
            MsgBox("No se puede continuar si no se facilitan los datos de la consulta o titular.", MsgBoxStyle.Critical)
            End

        End If

    End Sub

    ''' <summary>
    ''' Copies configuration keys into module flags. Only facturacionPresente is reset first.
    ''' idNANA, recetaConMembrete and UsoHC keep their earlier values when their key is absent,
    ''' because they are only ever set one way here.
    ''' </summary>
    Public Sub InicializarVariablesGlobales()

        'Comrpobando si ciertas variables se cargaron con el setup
        '"Facturación presente"
        facturacionPresente = False
        respVertical = pConfiguracion.Vertical("CREAGESTION", False)
        ' CBool accepts Boolean words and numeric text such as "1"; any other text throws, which
        ' Main's catch reports.
        If Not String.IsNullOrEmpty(respVertical) AndAlso CBool(respVertical) Then facturacionPresente = True

        'Si el gabinete usa la base de datos en contra de la privacidad, se usarán los datos del paciente desde su historia clínica(HC.PACIENTES)
        respVertical = pConfiguracion.Vertical("ID NANA", False)
        If Not String.IsNullOrEmpty(respVertical) AndAlso IsNumeric(respVertical) Then idNANA = CInt(respVertical)
        respVertical = pConfiguracion.Vertical("RECETA SIN MEMBRETE", False)
        If Not String.IsNullOrEmpty(respVertical) AndAlso respVertical = "0" Then recetaConMembrete = False
        respVertical = pConfiguracion.Vertical("USO DE HC", False)
        If Not String.IsNullOrEmpty(respVertical) AndAlso respVertical = "1" Then UsoHC = True

        ' VerticalExiste is given a default of "0", type "BOOLEAN" and group "APLICACION"; only an
        ' exact "1" switches the flag on.
        respVertical = pConfiguracion.VerticalExiste(ccMain, "UNA AGENDA POR TITULAR", "0", "BOOLEAN", "APLICACION")
        If respVertical = "1" Then
            UnaAgendaPorTitular = True
        Else
            UnaAgendaPorTitular = False
        End If

    End Sub

    ''' <summary>
    ''' Strips the separators from a date in day/month/year text. A 9-character input is read as
    ''' D/MM/YYYY and any other length as DD/MM/YYYY, so D/MM/YYYY becomes DMMYYYY (7 digits) and
    ''' DD/MM/YYYY becomes DDMMYYYY (8 digits). The month must always have two digits.
    ''' </summary>
    Public Function ConvertirFechaNumero(ByVal fecha As String) As String

        Dim dia As String = ""
        Dim mes As String = ""
        Dim ano As String = ""

        If CByte(fecha.Length) = 9 Then
            dia = Mid(fecha, 1, 1)
            mes = Mid(fecha, 3, 2)
            ano = Mid(fecha, 6, 4)
        Else
            dia = Mid(fecha, 1, 2)
            mes = Mid(fecha, 4, 2)
            ano = Mid(fecha, 7, 4)
        End If

        Return dia & mes & ano

    End Function

    ''' <summary>
    ''' Inserts slashes into digit text. Nine characters are read as one day digit, two month digits
    ''' from position 2 and four year digits from position 4; any other length is read as DDMMYYYY,
    ''' giving DD/MM/YYYY.
    ''' </summary>
    Public Function ConvertirNumeroFecha(ByVal numero As String) As String
        '24 11 2013 -> 24/11/2013
        '24112013
        Dim dia As String
        Dim mes As String
        Dim ano As String

        If CByte(numero.Length) = 9 Then
            dia = Mid(numero, 1, 1)
            mes = Mid(numero, 2, 2)
            ano = Mid(numero, 4, 4)
        Else
            dia = Mid(numero, 1, 2)
            mes = Mid(numero, 3, 2)
            ano = Mid(numero, 5, 4)
        End If

        Return dia & "/" & mes & "/" & ano

    End Function

    ''' <summary>
    ''' Picks the server station, warns when that station has no open session, and marks this
    ''' station's SesionIniciada both in the cached CONFI_HORIZONTAL row and in the database.
    ''' sesionIniciada becomes True only when the database update touches a row.
    ''' </summary>
    Public Sub GestionaSesion()

        Dim puestoServidor As Integer = 0
        Dim drEquipo As DataRow

        ' Only the first station flagged Servidor is taken.
        claseBD.comandoSql = "SELECT TOP 1 Estacion FROM CONFI_HORIZONTAL WHERE Servidor=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", True)
        claseBD.respEscalar = claseBD.EjecutarEscalar(ccMain, claseBD.comandoSql, claseBD.listaParametros)
        ' A missing or non-numeric result leaves puestoServidor at 0, which triggers the fallback
        ' below.
        If claseBD.respEscalar IsNot Nothing AndAlso IsNumeric(claseBD.respEscalar) Then puestoServidor = CInt(claseBD.respEscalar)
        If puestoServidor = 0 Then
            'Ejecución por primera vez de un servidor (También puede suceder al trapasar la BBDD a un nuevo servidor y ser la primera vez que se inicie la aplicación).
            'Le damos el rol de servidor al primer ordenador que se ha cargado la base de datos
            claseBD.comandoSql = "UPDATE CONFI_HORIZONTAL SET Servidor=True WHERE Estacion=1"
            ' With no server flagged, station 1 becomes the server. If no row is updated,
            ' puestoServidor stays 0 and none of the rows looked up below is Find(0).
            claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, Nothing, False)

            If claseBD.respComando > 0 Then
                ' Rows.Find searches by primary key, so the CONFI_HORIZONTAL table in DScomun must
                ' have one; the cached row is updated to match the database.
                drEquipo = DScomun.Tables("CONFI_HORIZONTAL").Rows.Find(1)
                If Not drEquipo Is Nothing Then drEquipo.Item("Servidor") = True

                puestoServidor = 1
            End If
        End If

        If puestoId = puestoServidor Then
            puestoSoyElServidor = True
        End If

        'Comprobar que el servidor ha iniciado sesión
        If Not puestoSoyElServidor Then
            drEquipo = DScomun.Tables("CONFI_HORIZONTAL").Rows.Find(puestoServidor)
            If Not drEquipo Is Nothing Then
                ' A null SesionIniciada value would make CBool throw here.
                If CBool(drEquipo.Item("SesionIniciada")) = False Then
                    MessageBox.Show("Se informa de que el ordenador con el rol de servidor no ha iniciado sesión." & vbCrLf & _
                                    "La compactación de la base de datos no se realizará al finalizar el programa en dicho ordenador.", _
                                    "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If

        'Vinculando este puesto al servidor
        drEquipo = DScomun.Tables("CONFI_HORIZONTAL").Rows.Find(puestoId)
        If drEquipo IsNot Nothing Then
            drEquipo.Item("SesionIniciada") = True
        Else
            MsgBox("No se ha podido asignar este ordenador al inicio de sesión en la aplicación. A nivel local.", MsgBoxStyle.Critical)
        End If

        claseBD.comandoSql = "UPDATE CONFI_HORIZONTAL SET SesionIniciada=@p1 WHERE Estacion=@p2"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", True)
        claseBD.listaParametros.Add("@p2", puestoId)
        claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)

        ' sesionIniciada is set only after the database update succeeds, so SalirApp clears the
        ' flag only when it was really set.
        If claseBD.respComando > 0 Then
            sesionIniciada = True
        Else
            MsgBox("No se ha podido asignar este ordenador al inicio de sesión en la aplicación. A nivel base de datos.", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Loads into DScomun every user whose name is not "LIBRE" and whose Id does not exceed
    ''' LimiteUsuarios. The table is named "Usuarios" here and read as "USUARIOS" elsewhere, which
    ''' works because DataSet table lookup ignores case when only one table matches.
    ''' </summary>
    Public Function CargaUsuarios() As Boolean

        Dim tablaU As New DataTable

        'Cargar todos los usuarios que se han configurado.
        claseBD.comandoSql = "SELECT * FROM Usuarios WHERE (Nombre<>@p1) AND (Id<=@p2)"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", "LIBRE")
        claseBD.listaParametros.Add("@p2", LimiteUsuarios)

        If claseBD.EjecutarConsulta(DScomun, claseBD.comandoSql, "Usuarios", claseBD.listaParametros, False, True) Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the three user dictionaries from USUARIOS; one user can appear in several of them.
    ''' A null flag column makes CBool throw.
    ''' </summary>
    Public Sub CrearDiccionarios()

        dicUsuariosAgenda = New Dictionary(Of Integer, String)
        dicUsuariosEjecucion = New Dictionary(Of Integer, String)
        dicUsuariosMedicos = New Dictionary(Of Integer, String)

        For Each fila As DataRow In DScomun.Tables("USUARIOS").Rows
            ' And evaluates both flags, so both columns must hold values even for inactive users.
            If CBool(fila.Item("TieneAgenda")) And CBool(fila.Item("Activo")) Then dicUsuariosAgenda.Add(CInt(fila.Item("Id")), CStr(fila.Item("NombreCorto")))
            If CBool(fila.Item("EjecutarPrograma")) And CBool(fila.Item("Activo")) Then dicUsuariosEjecucion.Add(CInt(fila.Item("Id")), CStr(fila.Item("NombreCorto")))
            If CBool(fila.Item("EsMedico")) And CBool(fila.Item("Activo")) Then dicUsuariosMedicos.Add(CInt(fila.Item("Id")), CStr(fila.Item("NombreCorto")))
        Next

    End Sub

    Public Function ObtenerFestivos() As Boolean

        Dim respBool As Boolean = False

        ' "01/01/year" reads as 1 January under either day-first or month-first culture settings,
        ' so CDate gives the same date in both.
        Dim fechas As String = String.Format("01/01/{0}", Year(Now).ToString())

        ' Uses >= with no upper bound, so holidays of later years are loaded too.
        claseBD.comandoSql = "SELECT * FROM FESTIVOS WHERE Fecha>=@Fecha"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@Fecha", CDate(fechas))
        Dim ddf As DataTable = claseBD.EjecutarConsulta(DScomun, claseBD.comandoSql, "FESTIVOS", claseBD.listaParametros, False, False)

        If ddf IsNot Nothing Then
            respBool = True
        End If

        Return respBool

    End Function

    ''' <summary>
    ''' Resolves puestoNombre through DNS and returns the first IPv4 address. It returns an empty
    ''' string when there is none or when resolution fails (after a message and a log entry).
    ''' </summary>
    Public Function ObtenerIP() As String

        Dim ip As String = ""

        Try

            Dim direccion() As Net.IPAddress
            direccion = Net.Dns.GetHostEntry(puestoNombre).AddressList

            For Each address As Net.IPAddress In direccion 'Miramos todas las direcciones de nuestro equipo
                If address.AddressFamily.ToString() = "InterNetwork" Then
                    ip = address.ToString
                    Exit For
                End If
            Next

        Catch ex As Exception
            MsgBox("Se ha producido un error al intentar obtener la IP de este ordenador", MsgBoxStyle.Critical)
            SalvarError("ModuleMain->ObtenerIP" & vbCrLf & ex.Message)
        End Try

        Return ip

    End Function

    ''' <summary>
    ''' Filters numeric input in a TextBox after the key has already reached its text, removing or
    ''' replacing the typed character. In Coma, a two-character value such as "+," allows a leading
    ''' sign and uses its second character as the decimal separator; "-" allows the sign with no
    ''' separator; any other value is the separator with no sign allowed.
    ''' </summary>
    Public Sub SoloNumero(ByVal KeyCode As Integer,
                          ByVal objeto As TextBox,
                          ByVal Coma As String,
                          Optional TabularCuandoEnter As Boolean = False,
                          Optional TabularCuandoUpDown As Boolean = False)

        Dim PrimeroMas As Boolean
        Dim Punto As Integer
        Dim Original As String = objeto.Text

        If Coma.Length = 2 Then
            PrimeroMas = True
            Coma = Mid(Coma, 2, 1)
        ElseIf Coma = "-" Then
            Coma = ""
            PrimeroMas = True
        End If

        Dim hayError As Boolean = False

        Select Case KeyCode
            ' Backspace and Tab are accepted unchanged.
            Case 8, 9 'Borrar,tab
            ' Enter moves to the next control only when TabularCuandoEnter is set; otherwise
            ' nothing changes.
            Case 13 'Eter
                If TabularCuandoEnter Then
                    SendKeys.Send("{TAB}")
                    Exit Sub
                End If

            Case 38 'Flecha arriba
                ' Up moves to the previous control and its start, Down to the next control and its
                ' end, each only when TabularCuandoUpDown is set.
                If TabularCuandoUpDown Then
                    SendKeys.Send("+{TAB}")
                    SendKeys.Send("{home}")
                    Exit Sub
                End If
            Case 40 'Flecha abajo
                If TabularCuandoUpDown Then
                    SendKeys.Send("{TAB}")
                    SendKeys.Send("{end}")
                    Exit Sub
                End If
            Case 46, 110, 190 'Punto
                ' When the text already holds a comma, the first point is deleted, so "1,5."
                ' becomes "1,5" with the caret at 3. Otherwise the point is replaced by Coma: with
                ' "," the text "12." becomes "12," with the caret at 3.
                Punto = InStr(1, UCase(Original), ".")
                If Punto > 0 Then
                    If InStr(1, Original, ",") > 0 Then
                        Original = Left(Original, Punto - 1) & Mid(Original, Punto + 1)
                        objeto.Text = Original
                        objeto.SelectionStart = Punto - 1
                        Exit Sub
                    End If
                    Original = Left(Original, Punto - 1) & Coma & Mid(Original, Punto + 1)
                    objeto.Text = Original
                    objeto.SelectionStart = Punto
                    Exit Sub
                End If
            Case 188 'coma
                Punto = InStr(1, UCase(Original), ",")
                If Punto > 0 Then
                    ' With a second comma after the first, the first one is removed, so "1,2,"
                    ' becomes "12," with the caret at 1. A single comma is replaced by Coma, and
                    ' an empty Coma removes it.
                    If InStr(Punto + 1, Original, ",") > 0 Then
                        Original = Left(Original, Punto - 1) & Mid(Original, Punto + 1)
                        objeto.Text = Original
                        objeto.SelectionStart = Punto - 1
                        Exit Sub
                    End If
                    Original = Left(Original, Punto - 1) & Coma & Mid(Original, Punto + 1)
                    objeto.Text = Original
                    objeto.SelectionStart = Punto
                    Exit Sub
                End If
            Case 109, 189
                ' When a sign is allowed, the last character is dropped, which assumes the minus
                ' was typed at the end; a one-character text is left unchanged.
                If PrimeroMas Then
                    If objeto.Text.Length > 1 Then
                        objeto.Text = Mid(objeto.Text, 1, objeto.Text.Length - 1)
                        objeto.SelectionStart = objeto.Text.Length
                    End If
                    Exit Sub
                Else
                    hayError = True
                End If
            ' Arithmetic sign keys take the same beep-and-remove path as any other rejected key.
            Case 41, 42, 43, 44, 45, 47, 106, 107, 108 'mas y menos ,signos +-*/
                GoTo ErrorTecla
            ' Top-row and numeric-pad digits are accepted unchanged.
            Case 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 96, 97, 98, 99, 100, 101, 102, 103, 104, 105
                'Aquí llegamos si está todo OK
            Case 37, 39
                'Fechas por flechas laterales
                Exit Sub
            Case Else
ErrorTecla:
                Beep()
                hayError = True
        End Select

        If hayError Then
            ' On a rejected key, a one-character text is cleared. Otherwise the first occurrence
            ' of the key's character is removed: typing "a" into "12" gives "12a", code 65 maps to
            ' "A", which is found in the upper-cased text at position 3, leaving "12".
            If Len(Original) = 1 Then
                objeto.Text = ""
                objeto.SelectionStart = 0
            Else
                Punto = InStr(1, UCase(Original), Chr(KeyCode))
                If Punto > 0 Then
                    Original = Left(Original, Punto - 1) & Mid(Original, Punto + 1)
                    objeto.Text = Original
                    objeto.SelectionStart = Punto - 1
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Despite the name, each channel is raised by Porcentaje percent and capped at 255: red 200 at
    ''' 50% gives 255, red 100 at 20% gives 120. A negative percentage darkens, with no lower cap.
    ''' The three-argument FromArgb returns an opaque colour, so the source alpha is not carried
    ''' over.
    ''' </summary>
    Public Function RebajarColor(ByVal ColorArebajar As Color, ByVal Porcentaje As Integer) As Color

        Dim Alfa As Integer = ColorArebajar.A
        Dim Rojo As Integer
        Dim Verde As Integer
        Dim Azul As Integer

        If (ColorArebajar.R + ((Porcentaje * ColorArebajar.R) / 100)) > 255 Then
            Rojo = 255
        Else
            Rojo = CInt(ColorArebajar.R + ((Porcentaje * ColorArebajar.R) / 100))
        End If
        If (ColorArebajar.G + ((Porcentaje * ColorArebajar.G) / 100)) > 255 Then
            Verde = 255
        Else
            Verde = CInt(ColorArebajar.G + ((Porcentaje * ColorArebajar.G) / 100))
        End If
        If (ColorArebajar.B + ((Porcentaje * ColorArebajar.B) / 100)) > 255 Then
            Azul = 255
        Else
            Azul = CInt(ColorArebajar.B + ((Porcentaje * ColorArebajar.B) / 100))
        End If

        Return Drawing.Color.FromArgb(Rojo, Verde, Azul)

    End Function

    ''' <summary>
    ''' Age in whole years as text, or "?" for blank input; the date text is parsed with the current
    ''' culture. The year difference is reduced by one when the birthday has not yet come this year.
    ''' Example: a year difference of 30 with the birthday on the 20th of this month and today the
    ''' 5th gives "29".
    ''' </summary>
    Public Function calculaEdad(ByVal fechaSol As String) As String

        If Trim(fechaSol) = "" Then
            Return "?"
        End If

        Dim fechaDia As Date
        Dim anyos As Integer
        Dim meses As Integer

        fechaDia = CDate(fechaSol)

        anyos = CInt(Math.Abs(DateDiff(DateInterval.Year, Now, fechaDia)))
        meses = DateAndTime.Month(Now) - DateAndTime.Month(fechaDia)

        If meses < 0 Then anyos = anyos - 1
        If meses = 0 Then
            If (Now.Day - fechaDia.Day) < 0 Then
                anyos = anyos - 1
            End If
        End If

        Return CStr(Math.Abs(anyos))

    End Function

    ''' <summary>
    ''' Looks up the PACIENTES row whose cp equals the tutor id and returns "Apellidos, Nombre", or
    ''' an empty string when no row exists.
    ''' </summary>
    Public Function ObtenerNombreTutor(ByVal idTutor As Integer) As String

        Dim elNombre As String = ""

        claseBD.comandoSql = "SELECT Apellidos, Nombre FROM PACIENTES WHERE cp=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", idTutor)
        claseBD.drRegistro = claseBD.ObtenerRegistro(ccMain, claseBD.comandoSql, claseBD.listaParametros)

        If Not claseBD.drRegistro Is Nothing Then
            elNombre = CStr(claseBD.drRegistro.Item("Apellidos")) & ", " & CStr(claseBD.drRegistro.Item("Nombre"))
        End If

        Return elNombre

    End Function

    ''' <summary>
    ''' Warns and returns False when the demo is over. It also warns when today's date differs from
    ''' FechaHoy set at startup, for example after midnight passes with the program open; that date
    ''' warning does not change the result.
    ''' </summary>
    Public Function ComprobarLicenciaUso() As Boolean
        Dim RespBool As Boolean = True

        If DemoFinalizada Then
            RespBool = False
        End If

        If Not RespBool Then
            MessageBox.Show("La licencia de uso de la aplicación no está al corriente.",
                            "Comprobando licenciamiento...",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
        Else
            RespBool = True
        End If

        If FechaHoy <> CDate(Now.ToShortDateString) Then MessageBox.Show("Se informa de que es posible que la fecha de su sistema no sea correcta. Por favor, revise.", "Comprobando fecha del sistema", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Return RespBool

    End Function

    Public Function ValidateEmail(ByVal email As String) As Boolean

        Dim expresion As String = ""

        ' The pattern is anchored to the whole string and built only from lower-case letter
        ' ranges. No ignore-case option is given, so an address with a capital letter returns
        ' False.
        expresion = "\A[a-z0-9!#$%&'*+/=?^_`{|}~-]+(?:\.[a-z0-9!#$%&'*+/=?^_`{|}~-]+)*@(?:[a-z0-9](?:[a-z0-9-]*[a-z0-9])?\.)+[a-z0-9](?:[a-z0-9-]*[a-z0-9])?\z"
        Dim myRegex As New Text.RegularExpressions.Regex(expresion)

        Return myRegex.Match(email).Success

    End Function

    ''' <summary>
    ''' Rebuilds dicAseguradoras from ASEGURADORAS. A duplicate AseguradoraId makes Add throw, and
    ''' that reaches Main's catch.
    ''' </summary>
    Public Function CargarAseguradoras() As Boolean

        Dim respBool As Boolean = False

        dicAseguradoras = New Dictionary(Of Integer, String)

        Using tbl As New DataTable
            If claseBD.ObtenerTabla(ccMain, "ASEGURADORAS", True, True, "") IsNot Nothing Then
                For Each fila As DataRow In DScomun.Tables("ASEGURADORAS").Rows
                    dicAseguradoras.Add(CInt(fila.Item("AseguradoraId")), CStr(fila.Item("Aseguradora")))
                Next
                respBool = True
            End If
        End Using

        Return respBool

    End Function

    ''' <summary>
    ''' Success depends only on ObtenerTabla returning a table; the result is not kept in this
    ''' routine.
    ''' </summary>
    Public Function CargarGruposTratamientos() As Boolean

        Dim respBool As Boolean = False

        Using tbl As New DataTable
            If claseBD.ObtenerTabla(ccMain, "O_TRATAMIENTOS_GRUPOS", True, True, "") IsNot Nothing Then
                respBool = True
            End If
        End Using
        Return respBool

    End Function

    Public Function CargarTratamientos() As Boolean

        Dim respBool As Boolean = False

        Using tbl As New DataTable
            If claseBD.ObtenerTabla(ccMain, "O_TRATAMIENTOS_SUBGRUPOS", True, True, "") IsNot Nothing Then
                respBool = True
            End If
        End Using
        Return respBool

    End Function

    ''' <summary>
    ''' Runs three steps in order and stops at the first failure: the PLANTILLAS table, then
    ''' PLANTILLA_HORAS, then ClassAgenda.GeneraTablaPlantillasHoras, whose result becomes the
    ''' return value.
    ''' </summary>
    Public Function CargarPlantillas() As Boolean

        If Not ObtenerPlantillas() Then

            Return False

        Else

            If Not ObtenerPlantillaHoras() Then
                Return False

            Else

                Dim ClasePlantilla As New ClassAgenda
                Return ClasePlantilla.GeneraTablaPlantillasHoras()

            End If

        End If

    End Function

    ''' <summary>
    ''' Rebuilds dicTitularesAgenda with active agenda users that own at least one template. It
    ''' needs USUARIOS and PLANTILLAS already in DScomun.
    ''' </summary>
    Public Sub CreaDiccionarioAgendaPlantilla()

        dicTitularesAgenda = New Dictionary(Of Integer, String)

        For Each fila As DataRow In DScomun.Tables("USUARIOS").Rows
            If CBool(fila.Item("TieneAgenda")) And CBool(fila.Item("Activo")) Then
                If ComprobarPlantillasUsuario(CInt(fila.Item("Id"))) Then
                    dicTitularesAgenda.Add(CInt(fila.Item("Id")), CStr(fila.Item("NombreCorto")))
                End If
            End If
        Next

    End Sub

    Private Function ObtenerPlantillas() As Boolean

        Dim cSql As String = ""
        Dim acceso As ClassBD = New ClassBD

        cSql = "SELECT * FROM AGENDA_PLANTILLAS"
        ' The rows are loaded under the name "PLANTILLAS", which is the name
        ' ComprobarPlantillasUsuario and ComprobarExistenciaPlantillaAgenda read, not the database
        ' table name.
        Dim dsPlantillas As DataTable = acceso.EjecutarConsulta(DScomun, cSql, "PLANTILLAS", Nothing, False, False)
        If dsPlantillas Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    Private Function ObtenerPlantillaHoras() As Boolean

        Dim cSql As String = ""
        Dim acceso As ClassBD = New ClassBD

        ' Sorted by Id so the hour rows keep their stored order.
        cSql = "SELECT * FROM AGENDA_PLANTILLA_HORAS ORDER BY Id"
        Dim dsPlantillas As DataTable = acceso.EjecutarConsulta(DScomun, cSql, "PLANTILLA_HORAS", Nothing, False, False)
        If dsPlantillas Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Function ComprobarPlantillasUsuario(ByVal usuarioId As Integer) As Boolean

        ' Filter text such as "Operario=5". Select returns an empty array when nothing matches; a
        ' missing PLANTILLAS table would throw instead.
        Dim drPlantilla() As DataRow = DScomun.Tables("PLANTILLAS").Select(String.Format("Operario={0}", usuarioId.ToString))

        If drPlantilla IsNot Nothing AndAlso drPlantilla.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function FormateaFechaLarga(ByVal fecha As Date) As String
        ' Uses the current culture's day and month names with the weekday capitalised, giving
        ' "Weekday, day de month de year".
        Dim elDia As String = StrConv(fecha.ToString("dddd"), VbStrConv.ProperCase)
        Dim elNumeroDia As String = fecha.Day.ToString
        Dim elMes As String = fecha.ToString("MMMM")
        Dim elAno As String = fecha.Year.ToString
        Return String.Format("{0}, {1} de {2} de {3}", elDia, elNumeroDia, elMes, elAno)
    End Function

    Public Function ComprobarFormateoPaciente(ByVal paciente As String) As Boolean

        Dim respBool As Boolean = False

        ' True only for exactly one comma, i.e. "Apellidos, Nombre": "Pérez, Ana" passes, while
        ' "Ana" and "A, B, C" fail.
        If paciente.Split(",").Length = 2 Then respBool = True

        Return respBool

    End Function

    ''' <summary>
    ''' True when the interval hora1 to hora2 does not overlap any other appointment of the titular
    ''' on that date; citaId excludes the appointment being edited. A query failure or exception
    ''' returns False, the exception after a message and a log entry.
    ''' </summary>
    Public Function ComprobarIntervaloLibreCita(ByVal titularId As Integer, ByVal fecha As Date, ByVal hora1 As String, ByVal hora2 As String, ByVal citaId As Integer) As Boolean

        Dim laConsulta As DataTable
        Dim laClase As New ClassBD

        Try

            'CARGAR LAS CITAS DEL TITULAR EN LA FECHA
            laClase.comandoSql = "SELECT Id,HoraI,HoraF FROM AGENDA_CITACION WHERE (Fecha=@P_Fecha) AND (TitularId=@P_TitularId)"
            laClase.listaParametros = New Dictionary(Of String, Object)
            laClase.listaParametros.Add("@P_Fecha", fecha)
            laClase.listaParametros.Add("@P_TitularId", titularId)
            laConsulta = laClase.EjecutarConsulta(Nothing, laClase.comandoSql, Nothing, laClase.listaParametros, False, False)

            Using laConsulta

                If laConsulta IsNot Nothing Then

                    Dim HoraI As Date = Nothing
                    Dim HoraF As Date = Nothing

                    Dim horaUno As Date = CDate(hora1)
                    Dim horaDos As Date = CDate(hora2)

                    For Each registro As DataRow In laConsulta.Rows

                        If CInt(registro.Item("Id")) <> citaId Then

                            HoraI = CDate(registro.Item("HoraI"))
                            HoraF = CDate(registro.Item("HoraF"))

                            ' Half-open intervals: against an existing 10:00 to 10:30, a new 09:30
                            ' to 10:00 is free and 09:45 to 10:15 clashes. A new interval starting
                            ' at 10:00 clashes, and one starting at 10:30 is free because the
                            ' start is not before the end.
                            If horaUno < HoraI Then
                                If horaDos <= HoraI Then
                                    Continue For
                                Else
                                    Return False
                                End If
                            ElseIf horaUno = HoraI Then
                                Return False
                            Else
                                If horaUno < HoraF Then Return False
                            End If

                        End If

                    Next

                    Return True

                Else
                    Return False
                End If

            End Using

        Catch ex As Exception
            MsgBox("SE HE PRODUCIDO UN ERROR AL COMPROBAR SI EL INTERVALO DE LA CITA ESTÁ DISPONIBLE", MsgBoxStyle.Critical)
            SalvarError("ModuleMain->ComprobarIntervaloLibreCita" & vbCrLf & ex.Message & vbCrLf & laClase.comandoSql)
        End Try

        Return False

    End Function

    Private Function CargarCoordenadas() As Boolean

        Dim respBool As Boolean = False

        ' A Using block captures its resource when it starts, so it disposes this empty table, not
        ' the one ObtenerTabla assigns next.
        claseBD.tResp = New DataTable
        Using claseBD.tResp
            claseBD.tResp = claseBD.ObtenerTabla(ccMain, "O_COORDENADAS", True, True, "")
            If claseBD.tResp IsNot Nothing Then
                respBool = True
            End If
        End Using

        Return respBool

    End Function

    Public Function ComprobarExistenciaPlantillaAgenda(ByVal operarioId As Integer) As Boolean

        'Plantilla para uno o varios días de la semana
        Dim drPlantilla() As DataRow = DScomun.Tables("PLANTILLAS").Select(String.Format("Operario={0}", operarioId))

        If drPlantilla IsNot Nothing AndAlso drPlantilla.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes the same three elements, in the same order, that CargarSetUpPuestoXml reads,
    ''' replacing the file in carpetaLocal. After a load with "LOCAL", carpetaDatos holds the
    ''' default folder path, so that explicit path is written and on the next load resolves to the
    ''' same folders.
    ''' </summary>
    Public Sub SalvarSetupPuestoXml()

        'ConfigXml.
        Dim settings As New Xml.XmlWriterSettings()
        settings.Indent = True
        ' Indent with an empty indent string puts each element on its own line without leading
        ' spaces. The XML declaration written by default is the node the reader's first Read
        ' consumes.
        settings.IndentChars = ""
        If String.IsNullOrEmpty(carpetaDatos) Then carpetaDatos = "LOCAL"
        Using writer As Xml.XmlWriter = Xml.XmlWriter.Create(carpetaLocal & "SetupOdonges.xml", settings)
            writer.WriteStartElement("configuracion")
            writer.WriteElementString("ruta", carpetaDatos)
            writer.WriteElementString("basedatos", nombreBBDD)
            '-----
            writer.WriteElementString("C_UsuarioPorDefectoPrograma", usuarioDefecto.ToString)

            writer.Flush()
        End Using

    End Sub

    Public Function QueLogoCargar() As String

        Dim respLogo As String = ""

        ' Logo.jpg wins when both files exist; an empty string means neither exists in
        ' carpetaDatos.
        If My.Computer.FileSystem.FileExists(carpetaDatos & "Logo.jpg") Then
            respLogo = carpetaDatos & "Logo.jpg"
        ElseIf My.Computer.FileSystem.FileExists(carpetaDatos & "Logo.png") Then
            respLogo = carpetaDatos & "Logo.png"
        End If

        Return respLogo

    End Function

    ''' <summary>
    ''' Rebuilds dicTiposDocumentos (Id to Tipo) from GESTION_DOCUMENTAL_TIPOS; a duplicate Id
    ''' throws.
    ''' </summary>
    Public Function CargarTiposDocumento() As Boolean

        Dim respBool As Boolean = False

        dicTiposDocumentos = New Dictionary(Of Integer, String)

        Dim tGdoc As DataTable = claseBD.ObtenerTabla(ccMain, "GESTION_DOCUMENTAL_TIPOS", True, True, "")

        If tGdoc IsNot Nothing Then
            For Each fila As DataRow In DScomun.Tables("GESTION_DOCUMENTAL_TIPOS").Rows
                dicTiposDocumentos.Add(CInt(fila.Item("Id")), CStr(fila.Item("Tipo")))
            Next
            respBool = True
        End If

        Return respBool


    End Function

    Public Function ConvertiImagenBytes(ByVal rutaImagen As String) As Byte()

        Dim mybytes() As Byte = Nothing

        Try
            ' Returns Nothing after showing the message when the file cannot be read, so callers
            ' must check before using the array.
            mybytes = System.IO.File.ReadAllBytes(rutaImagen)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Return mybytes


    End Function

    ''' <summary>
    ''' Rebuilds dicParametros (ID to PARAMETRO) from CONSENTIMIENTO_TXT_PARAMETROS, returning False
    ''' when ObtenerTabla returns Nothing.
    ''' </summary>
    Public Function CargarParametrosConsentimientos() As Boolean

        Dim respBool As Boolean = False

        dicParametros = New Dictionary(Of Integer, String)

        Dim tGdoc As DataTable = claseBD.ObtenerTabla(ccMain, "CONSENTIMIENTO_TXT_PARAMETROS", True, True, "")

        If tGdoc IsNot Nothing Then
            For Each fila As DataRow In DScomun.Tables("CONSENTIMIENTO_TXT_PARAMETROS").Rows
                dicParametros.Add(CInt(fila.Item("ID")), CStr(fila.Item("PARAMETRO")))
            Next
            respBool = True
        End If

        Return respBool

    End Function

    ''' <summary>
    ''' Replaces tlineasTraspaso with an empty table of seven columns for the lines passed to
    ''' GesFacProMini. Six are text; facturado is Boolean with default False, so a new line starts
    ''' as not billed.
    ''' </summary>
    Private Sub CrearLineasTraspaso()

        Dim mColumna As DataColumn = Nothing

        tlineasTraspaso = New DataTable

        'Crear las columnas que se usarán en la tabla que se enviará a GesFacProMini con las líneas donde se registra cada tratamiento.
        mColumna = New DataColumn
        mColumna.ColumnName = "id_tratamiento"
        mColumna.DataType = System.Type.GetType("System.String")
        tlineasTraspaso.Columns.Add(mColumna)

        mColumna = New DataColumn
        mColumna.ColumnName = "codigo"
        mColumna.DataType = System.Type.GetType("System.String")
        tlineasTraspaso.Columns.Add(mColumna)

        mColumna = New DataColumn
        mColumna.ColumnName = "subgrupo"
        mColumna.DataType = System.Type.GetType("System.String")
        tlineasTraspaso.Columns.Add(mColumna)

        mColumna = New DataColumn
        mColumna.ColumnName = "c_medico"
        mColumna.DataType = System.Type.GetType("System.String")
        tlineasTraspaso.Columns.Add(mColumna)

        mColumna = New DataColumn
        mColumna.ColumnName = "pieza"
        mColumna.DataType = System.Type.GetType("System.String")
        tlineasTraspaso.Columns.Add(mColumna)

        mColumna = New DataColumn
        mColumna.ColumnName = "fase"
        mColumna.DataType = System.Type.GetType("System.String")
        tlineasTraspaso.Columns.Add(mColumna)

        mColumna = New DataColumn
        mColumna.ColumnName = "facturado"
        mColumna.DataType = System.Type.GetType("System.Boolean")
        mColumna.DefaultValue = False
        tlineasTraspaso.Columns.Add(mColumna)

    End Sub

End Module
