''' <summary>
''' Keeps the program's configuration in memory and writes changes back to the database. There are
''' two kinds of configuration. The vertical table holds key/value rows in CONFI_VERTICAL, keyed on
''' CLAVE. The horizontal table holds one row per workstation in CONFI_HORIZONTAL. CargarVertical
''' must run before any vertical lookup, because Rows.Find depends on the primary key it sets.
''' CargarHorizontal must run before CargarPuesto, which copies this computer's row into the shared
''' puesto* variables. The write paths (VerticalSet, VerticalSetInsert, RegistrarEquipo) reload
''' their table after a change, and they end the program if that reload fails.
''' </summary>
Public Class ClaseSetup
    Inherits ClassBD
    ''' <summary>
    ''' Main vertical configuration table. After CargarVertical runs, its primary key is the CLAVE
    ''' column, so lookups by key use Rows.Find.
    ''' </summary>
    Dim _tablaConfi_vertical As DataTable
    ''' <summary>
    ''' Read in place of the main vertical table when a caller passes enCreaGestion as True.
    ''' </summary>
    Dim _tablaConfi_vertical_CreaGestion As DataTable
    'VARIABLES GLOBALES
    'varibles de configuración HORIZONTAl
    Dim _rowConfi_horizontal As DataRow
    ''' <summary>
    ''' Row read by Horizontal when enCreaGestion is True. The row above it is read otherwise.
    ''' </summary>
    Dim _rowConfi_horizontal_CreaGestion As DataRow
    Dim _tablaConfi_Horizontal_CreaGestion As DataTable

    Public Function CargarVertical() As Boolean
        'CARGAR REGISTROS VERTICAL
        _tablaConfi_vertical = New DataTable
        ' Loads CONFI_VERTICAL through ccMain and replaces whatever table was held before.
        _tablaConfi_vertical = ObtenerTabla(ccMain, "CONFI_VERTICAL", True, True, "")

        If _tablaConfi_vertical Is Nothing Then
            Return False
        Else
            ' An empty table counts as a failed load, so a database with no vertical rows makes
            ' this return False.
            If _tablaConfi_vertical.Rows.Count = 0 Then
                Return False
            Else
                ' The primary key is required by every Rows.Find(clave) in this class, and a key
                ' lookup fails without it.
                Dim pClaves(1) As DataColumn
                pClaves(0) = _tablaConfi_vertical.Columns("CLAVE")
                _tablaConfi_vertical.PrimaryKey = pClaves
                Return True
            End If
        End If
    End Function

    Public Function CargarHorizontal() As Boolean
        'inicializamos y cargamos tabla de configuración horizontal:
        comandoSql = String.Format("SELECT {0} FROM CONFI_HORIZONTAL " _
                                   + "WHERE (NombrePC<>@p1) AND (Estacion<=@p2)", camposConfiHorizontal)
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", "LIBRE")
        listaParametros.Add("@p2", LimiteOrdenadores)
        tResp = New DataTable
        ' The result goes into DScomun under the name CONFI_HORIZONTAL, which is the table
        ' CargarPuesto later filters.
        tResp = EjecutarConsulta(DScomun, comandoSql, "CONFI_HORIZONTAL", listaParametros, False, True)

        If tResp Is Nothing Then
            Return False
        Else
            ' As with the vertical table, zero assigned stations is reported as failure.
            If tResp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Public Function CargarPuesto() As Boolean
        ' The local machine name is the link between this computer and its CONFI_HORIZONTAL row,
        ' as written by RegistrarEquipo.
        Dim NomEstacion As String = My.Computer.Name
        Dim colRows() As DataRow
        colRows = Nothing
        colRows = DScomun.Tables("CONFI_HORIZONTAL").Select(String.Format("NombrePC='{0}'", NomEstacion))
        If colRows IsNot Nothing Then
            ' Exactly one matching row is required. An unregistered computer (no rows) or a name
            ' repeated on several stations both return False, and the puesto* values stay
            ' unchanged.
            If colRows.Count = 1 Then
                'Estacions
                puestoId = colRows(0)("Estacion")
                'NombrePC
                If Not IsDBNull(colRows(0)("NombrePC")) Then
                    puestoNombre = colRows(0)("NombrePC").ToString
                Else
                    ' A null NombrePC gets a fixed placeholder so that puestoNombre is never left
                    ' empty by this path.
                    puestoNombre = "PUESTO SIN NOMBRE"
                End If
                'ImpresoraRecetas
                If Not IsDBNull(colRows(0)("ImpresoraRecetas")) Then
                    ' When the printer column is null, puestoImpresoraRecetas keeps whatever value
                    ' it had before.
                    puestoImpresoraRecetas = colRows(0)("ImpresoraRecetas").ToString
                End If
                'XrecetasNombre
                puestoXrecetasNombre = colRows(0)("XrecetasNombre")
                'YrecetasNombre
                puestoYrecetasNombre = colRows(0)("YrecetasNombre")
                'Xrecetas
                puestoXrecetas = colRows(0)("Xrecetas")
                'Yrecetas
                puestoYrecetas = colRows(0)("Yrecetas")
                'NombrePCpreferidoUDP
                If Not IsDBNull(colRows(0)("NombrePCpreferidoUDP")) Then
                    puestoPreferidosUDP = colRows(0)("NombrePCpreferidoUDP")
                End If
                'UsarMensajeria
                puestoMensajeria = colRows(0)("UsarMensajeria")
                'salida
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Default write-only indexer that upserts a vertical key. If the key is missing, it inserts it
    ''' with VALOR1 and POR_DEFECTO both set to the value. If the key exists, it updates only
    ''' VALOR1, matched by ID. The grupo and tipo arguments matter only on insert.
    ''' </summary>
    Default Public WriteOnly Property VerticalSet(ByVal clave As String, _
                                Optional ByVal grupo As String = "APLICACION", _
                                Optional ByVal tipo As String = "TEXT", Optional ByVal enCreaGestion As Boolean = False) As Object
        Set(ByVal value As Object)
            Dim ROW As DataRow
            Dim queCC As String
            Dim hayCambio As Boolean = False
            'COMPORBAMOS SI EXISTE UNA ROW EN EL DATATABLE CON EL COMENTARIO DEL TEXTO ====================================
            ROW = _tablaConfi_vertical.Rows.Find(clave)
            queCC = ccMain
            If ROW Is Nothing Then
                comandoSql = "INSERT INTO CONFI_VERTICAL (GRUPO,CLAVE,VALOR1,VALOR2,COMENTARIO,TIPO,POR_DEFECTO) VALUES (@GRUPO,@CLAVE,@VALOR1,@VALOR2,@COMENTARIO,@TIPO,@POR_DEFECTO)"

                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@GRUPO", grupo)
                listaParametros.Add("@CLAVE", clave)
                listaParametros.Add("@VALOR1", value.ToString)
                listaParametros.Add("@VALOR2", "")
                listaParametros.Add("@COMENTARIO", "")
                listaParametros.Add("@TIPO", tipo)
                listaParametros.Add("@POR_DEFECTO", value.ToString)
                ' The True flag makes the code treat a positive respComando as the new row's ID,
                ' which is stored into ID below.
                respComando = EjecutarComando(queCC, comandoSql, listaParametros, True)

                If respComando > 0 Then
                    ROW = _tablaConfi_vertical.NewRow
                    ROW.Item("ID") = respComando
                    ROW.Item("GRUPO") = grupo
                    ROW.Item("CLAVE") = clave
                    ROW.Item("VALOR1") = value.ToString
                    ROW.Item("VALOR2") = ""
                    ROW.Item("COMENTARIO") = ""
                    ROW.Item("TIPO") = tipo
                    ROW.Item("POR_DEFECTO") = value.ToString
                    hayCambio = True

                End If
            Else
                comandoSql = "UPDATE CONFI_VERTICAL SET " _
                    + "VALOR1=@VALOR1 " _
                    + "WHERE ID=@ID"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@VALOR1", value.ToString)
                listaParametros.Add("@ID", ROW.Item("ID"))
                ' The update is done by ID, not by CLAVE, and POR_DEFECTO keeps the value from the
                ' original insert.
                respComando = EjecutarComando(queCC, comandoSql, listaParametros, False)

                If respComando > 0 Then
                    ROW.Item("VALOR1") = value.ToString
                    hayCambio = True
                End If
            End If
            ' After any successful write, the whole table is reloaded from the database, so the
            ' in-memory copy matches what was stored.
            If hayCambio Then
                If Not CargarVertical() Then
                    ' If the reload fails, the program shows a message and ends immediately
                    ' through End, rather than going on with stale configuration.
                    MsgBox("ERROR AL RECARGAR LA CONFIGURACIÓN VERTICAL. EL PROGRAMA FINALIZARÁ.", MsgBoxStyle.Critical)
                    End
                End If
            End If

        End Set

    End Property

    ''' <summary>
    ''' Inserts a key without first checking whether it already exists. Unlike VerticalSet, it
    ''' leaves POR_DEFECTO empty.
    ''' </summary>
    Public Function VerticalSetInsert(ByVal clave As String, _
                                ByVal valor As String, _
                                Optional ByVal grupo As String = "APLICACION", _
                                Optional ByVal tipo As String = "TEXT", Optional ByVal enCreaGestion As Boolean = False) As Boolean
        Dim queCC As String
        queCC = ccMain
        comandoSql = "INSERT INTO CONFI_VERTICAL " _
            + "(GRUPO,CLAVE,VALOR1,VALOR2,COMENTARIO,TIPO,POR_DEFECTO) " _
            + "VALUES (@GRUPO,@CLAVE,@VALOR1,@VALOR2,@COMENTARIO,@TIPO,@POR_DEFECTO)"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@GRUPO", grupo)
        listaParametros.Add("@CLAVE", clave)
        listaParametros.Add("@VALOR1", valor)
        listaParametros.Add("@VALOR2", String.Empty)
        listaParametros.Add("@COMENTARIO", String.Empty)
        listaParametros.Add("@TIPO", tipo)
        listaParametros.Add("@POR_DEFECTO", String.Empty)
        respComando = EjecutarComando(queCC, comandoSql, listaParametros, True)

        If respComando > 0 Then
            ' Blocks the calling thread for 5000 ms before the table is reloaded.
            System.Threading.Thread.Sleep(5000)
            If Not CargarVertical() Then
                MsgBox("ERROR AL RECARGAR LA CONFIGURACIÓN VERTICAL. EL PROGRAMA FINALIZARÁ.", MsgBoxStyle.Critical)
                End
            End If
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reads a vertical key and creates it on demand. Example: the key is absent and porDefecto is
    ''' "5". VerticalSet inserts "5" as both VALOR1 and POR_DEFECTO, and the call returns "5". If
    ''' the row exists but VALOR1 is null, the default is written over it through VerticalSet's
    ''' update path.
    ''' </summary>
    Public ReadOnly Property VerticalClave(ByVal clave As String, _
                                           ByVal porDefecto As String, Optional ByVal enCreaGestion As Boolean = False) As Object
        Get
            Dim str As String
            Dim colRows() As DataRow
            ' The key is placed in a DataTable.Select filter expression inside single quotes.
            str = "CLAVE='" + clave + "'"
            If enCreaGestion Then
                colRows = _tablaConfi_vertical_CreaGestion.Select(str)
            Else
                colRows = _tablaConfi_vertical.Select(str)
            End If
            If colRows.Length = 1 Then
                ' The special default "COMENTARIO" returns the row's COMENTARIO column instead of
                ' VALOR1.
                If porDefecto = "COMENTARIO" Then
                    If Not IsDBNull(colRows(0)("COMENTARIO")) Then
                        Return colRows(0)("COMENTARIO").ToString
                    End If
                Else
                    If Not IsDBNull(colRows(0)("valor1")) Then
                        Return colRows(0)("valor1")
                    End If
                End If
            End If
            ' For "COMENTARIO" with no usable row, the call returns an empty string and nothing is
            ' written to the database.
            If porDefecto = "COMENTARIO" Then
                porDefecto = ""
                Return porDefecto
            ElseIf porDefecto.ToUpper = "?" Then 'las que tengan este valor por defecto, no serán grabadas y se pedirá el valor en cada ejecución
                Return ""
            End If
            ' Persists the default through the indexer, which also reloads the table. The
            ' enCreaGestion flag is passed to VerticalSet, but the lookup above is the only place
            ' where this call uses it.
            VerticalSet(clave, , , enCreaGestion) = porDefecto
            Return porDefecto
        End Get
    End Property

    ''' <summary>
    ''' Overload with a group argument. The lookup still matches only on CLAVE, and Grupo is used
    ''' only when the default has to be inserted. It returns VALOR1 as a String.
    ''' </summary>
    Public ReadOnly Property VerticalClave(ByVal Grupo As String, _
                                           ByVal clave As String, _
                                           ByVal Porfefecto As String) As Object
        Get
            Dim str As String
            Dim colRows() As DataRow
            str = "CLAVE='" + clave + "'"
            colRows = _tablaConfi_vertical.Select(str)
            If colRows.Length = 1 Then
                If Not IsDBNull(colRows(0)("valor1")) Then
                    ' Appending "" makes the result a String, not the raw column value.
                    Return colRows(0)("valor1").ToString & ""
                End If
            End If
            If Porfefecto.ToUpper = "?" Then 'las que tengan este valor por defecto, no serán grabadas y se pedirá el valor en cada ejecución
                Return ""
            End If
            VerticalSet(clave, Grupo) = Porfefecto
            Return Porfefecto
        End Get
    End Property

    ''' <summary>
    ''' Plain lookup with no side effects. A missing key and a null VALOR1 both give an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property Vertical(ByVal clave As String, Optional ByVal enCreagestion As Boolean = False) As String
        Get
            Dim resp As String = ""
            Dim ROW As DataRow = Nothing
            If enCreagestion Then
                ROW = _tablaConfi_vertical_CreaGestion.Rows.Find(clave)
            Else
                ROW = _tablaConfi_vertical.Rows.Find(clave)
            End If
            If ROW IsNot Nothing Then
                If Not IsDBNull(ROW("VALOR1")) Then
                    resp = ROW("VALOR1")
                End If
            End If
            Return resp
        End Get
    End Property

    ''' <summary>
    ''' Returns one of three shapes. It returns Nothing when no row matches. It returns the single
    ''' VALOR1 value when exactly one row matches, unless ForzarMatrizDataRows is True. Otherwise it
    ''' returns the matching DataRow array. Example: grupo "APLICACION" with clave "" filters by
    ''' group only, so three rows in that group return an array of three.
    ''' </summary>
    Public ReadOnly Property Vertical(ByVal grupo As String, ByVal clave As String, ByVal ForzarMatrizDataRows As Boolean) As Object
        Get
            Dim str As String
            Dim colRows() As DataRow
            str = "GRUPO='" + grupo + "'"
            If clave <> "" Then
                str += " AND CLAVE='" + clave + "'"
            End If
            colRows = _tablaConfi_vertical.Select(str)
            If colRows.Length = 1 Then
                If ForzarMatrizDataRows Then
                    Return colRows
                Else
                    Return colRows(0)("valor1")
                End If
            ElseIf colRows.Length = 0 Then
                Return Nothing
            Else
                Return colRows
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads one field of the current station's horizontal row. A null field returns "". Any
    ''' exception, such as an unknown column name, is shown in a message box and also returns "".
    ''' </summary>
    Public ReadOnly Property Horizontal(ByVal NombreCampo As String, Optional ByVal enCreaGestion As Boolean = False) As Object
        Get
            Try
                If enCreaGestion Then
                    If IsDBNull(_rowConfi_horizontal_CreaGestion(NombreCampo)) Then
                        Return ""
                    Else
                        Return _rowConfi_horizontal_CreaGestion(NombreCampo)
                    End If
                Else
                    If IsDBNull(_rowConfi_horizontal(NombreCampo)) Then
                        Return ""
                    Else
                        Return _rowConfi_horizontal(NombreCampo)
                    End If
                End If
            Catch ex As Exception
                MsgBox("Horizontal: " + NombreCampo + ": " + ex.Message)
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns every row of a group. When nothing matches, DataTable.Select gives an empty array.
    ''' </summary>
    Public ReadOnly Property VerticalGrupo(ByVal grupo As String, Optional ByVal enCreaGestion As Boolean = False) As DataRow()
        Get
            Dim colRows() As DataRow = Nothing
            Dim Str As String = ""
            Str = String.Format("GRUPO='{0}'", grupo)
            If enCreaGestion Then
                colRows = _tablaConfi_vertical_CreaGestion.Select(Str)
            Else
                colRows = _tablaConfi_vertical.Select(Str)
            End If
            Return colRows
        End Get
    End Property

    Public Function ComprobarPrimeraEjecucion() As Boolean
        Dim esPrimera As Boolean = False
        Dim RespVertical As String
        ' Goes through the global pConfiguracion instance, not Me. Because the default is "?", a
        ' missing key returns "" without being saved, so the check does not create the key.
        RespVertical = pConfiguracion.VerticalClave("CLAVE PRIMARIA", "?")
        ' A missing "CLAVE PRIMARIA" key and one stored with an empty value both count as a first
        ' run.
        If String.IsNullOrEmpty(RespVertical) Then
            esPrimera = True
        End If
        Return esPrimera
    End Function

    ''' <summary>
    ''' Like the VerticalClave getters, this creates a missing key. Here, though, the caller chooses
    ''' the connection, and the new row is added to the in-memory table directly instead of
    ''' reloading the whole table.
    ''' </summary>
    Public ReadOnly Property VerticalExiste(ByVal queCC As String, _
                                            ByVal clave As String, _
                                            ByVal ValorPorDefecto As String, _
                                            ByVal Tipo As String, _
                                            ByVal grupo As String) As String
        Get
            Dim Row As DataRow = Nothing

            ' An existing key returns its VALOR1 as text. For a null value, DBNull.ToString gives
            ' "".
            Row = _tablaConfi_vertical.Rows.Find(clave)
            If Row Is Nothing Then
                'no encontrado, insertamos con el valor por defecto
                If Not String.IsNullOrEmpty(ValorPorDefecto) Then
                    'el valor por defecto no es nulo o cadena vacía, lo insertamos
                    comandoSql = "INSERT INTO CONFI_VERTICAL " _
                    + "(GRUPO,CLAVE,VALOR1,VALOR2,COMENTARIO,TIPO,POR_DEFECTO) " _
                    + "VALUES (@GRUPO,@CLAVE,@VALOR1,@VALOR2,@COMENTARIO,@TIPO,@POR_DEFECTO)"

                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@GRUPO", grupo)
                    listaParametros.Add("@CLAVE", clave)
                    listaParametros.Add("@VALOR1", ValorPorDefecto)
                    listaParametros.Add("@VALOR2", "")
                    listaParametros.Add("@COMENTARIO", "")
                    listaParametros.Add("@TIPO", Tipo)
                    listaParametros.Add("@POR_DEFECTO", ValorPorDefecto)
                    respComando = EjecutarComando(queCC, comandoSql, listaParametros, True)

                    If respComando > 0 Then
                        Row = _tablaConfi_vertical.NewRow
                        Row.Item("ID") = respComando
                        Row.Item("GRUPO") = grupo
                        Row.Item("CLAVE") = clave
                        Row.Item("VALOR1") = ValorPorDefecto
                        Row.Item("VALOR2") = ""
                        Row.Item("COMENTARIO") = ""
                        Row.Item("TIPO") = Tipo
                        Row.Item("POR_DEFECTO") = ValorPorDefecto
                        ' The row is added locally, and AcceptChanges marks it Unchanged, because
                        ' it already exists in the database.
                        _tablaConfi_vertical.Rows.Add(Row)
                        Row.AcceptChanges()
                        Return ValorPorDefecto
                    End If
                End If
                ' Reached when the default is empty (nothing is inserted) or when the insert did
                ' not report a positive result. In both cases the caller gets an empty string.
                Return String.Empty
            Else
                Return Row.Item("VALOR1").ToString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Claims a free station slot for this computer. It reads the first 'LIBRE' slot within
    ''' LimiteOrdenadores, writes this computer's name and IP into it, and then reloads the
    ''' horizontal table and this computer's own settings.
    ''' </summary>
    Public Function RegistrarEquipo() As Boolean
        Dim Resp As Boolean = False
        Dim NumLibre As Integer = 0
        Dim miIP As String = ""

        'comprobamos si existe una estación libre:
        comandoSql = "SELECT TOP 1 Estacion FROM CONFI_HORIZONTAL " _
            + "WHERE (NombrePC=@p1) AND (Estacion<=@p2)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", "LIBRE")
        listaParametros.Add("@p2", LimiteOrdenadores)
        respEscalar = EjecutarEscalar(ccMain, comandoSql, listaParametros)

        If respEscalar Is Nothing Then
            Return Resp
        ElseIf CStr(respEscalar) = "ERROR" Then
            Return Resp
        End If

        ' The scalar result is converted implicitly to Integer. For example, if free slot 3 is
        ' found, NumLibre is 3.
        NumLibre = respEscalar
        If NumLibre > 0 Then
            'esxiste una estación libre, procedemos a modificarla por este ordenador
            miIP = ObtenerIP()
            comandoSql = "UPDATE CONFI_HORIZONTAL " _
                + "SET NombrePC=@p1,IP=@p2 " _
                + "WHERE Estacion=@p3 AND NombrePC=@p4"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@p1", My.Computer.Name)
            listaParametros.Add("@p2", miIP)
            listaParametros.Add("@p3", NumLibre)
            listaParametros.Add("@p4", "LIBRE")
            respComando = EjecutarComando(ccMain, comandoSql, listaParametros, False)

            If respComando < 1 Then
                Return Resp
            End If

            ' CargarHorizontal must run first, because CargarPuesto filters the table it fills,
            ' and the station just claimed now appears there.
            If Not CargarHorizontal() Then
                MsgBox("No se han podido recargar los parámetros de la configuración horizontal. La aplicación finalizará. En la siguiente ejecución se cargarán los cambios.", MsgBoxStyle.Information)
                End
            End If
            If Not CargarPuesto() Then
                MsgBox("No se han podido recargar los parámetros de este ordenador. La aplicación finalizará. En la siguiente ejecución se cargarán los cambios.", MsgBoxStyle.Information)
                End
            End If

            Resp = True
        Else
            ' Shown when the query finds a slot number of zero or less. A query with no row at all
            ' returns earlier, without a message.
            MsgBox("No hay registros libres para añadir este ordenador.", MsgBoxStyle.Critical)
        End If
        Return Resp
    End Function

    Public Function DevolverNombreMedico(ByVal idMedico As Integer) As String
        Dim Rows As DataRow
        ' Rows.Find needs USUARIOS in DScomun to have a primary key. The lookup is done by that
        ' key with the given ID.
        Rows = DScomun.Tables("USUARIOS").Rows.Find(idMedico)

        If Rows IsNot Nothing Then
            Return Rows("NombreCorto").ToString
        End If

        ' An unknown ID returns Nothing, not an empty string.
        Return Nothing
    End Function

End Class
