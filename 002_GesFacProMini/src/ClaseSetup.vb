Imports System.Data

''' <summary>
''' Keeps CONFI_VERTICAL in memory, keyed by CLAVE, and loads the current station from
''' CONFI_HORIZONTAL. Each database call first sets the inherited comandoSql and listaParametros,
''' because the inherited executors are called without the SQL text.
''' </summary>
Public Class ClaseSetup
    Inherits ClassBD

    ''' <summary>
    ''' This copy is replaced on every CargarVertical. Its primary key on CLAVE is what lets
    ''' Rows.Find work in VerticalSet, Vertical and VerticalExiste.
    ''' </summary>
    Private _tablaConfi_vertical As DataTable
    Private _tablaConfi_vertical_CreaGestion As DataTable

    Private _rowConfi_horizontal As DataRow

    ''' <summary>
    ''' Carga la tabla CONFI-VERTICAL para consultas posteriores en memoria
    ''' </summary>
    ''' <returns>True en caso de ejecución correcta</returns>
    Public Function CargarVertical() As Boolean

        _tablaConfi_vertical = New DataTable()
        ' The new DataTable is replaced at once by the result of ObtenerTabla. A Nothing or empty
        ' result stays in the field, and the method returns False.
        _tablaConfi_vertical = ObtenerTabla("CONFI_VERTICAL", True, True, "", "")

        If _tablaConfi_vertical Is Nothing Then
            Return False
        ElseIf _tablaConfi_vertical.Rows.Count = 0 Then
            Return False
        Else
            ' Rows.Find needs CLAVE set as the primary key, and throws MissingPrimaryKeyException
            ' without one. A duplicate CLAVE in the loaded data makes this assignment throw.
            Dim keys(1) As DataColumn
            keys(0) = _tablaConfi_vertical.Columns("CLAVE")

            _tablaConfi_vertical.PrimaryKey = keys

            Return True
        End If

    End Function

    Public Function CargarHorizontal() As Boolean

        ' Selects the stations already assigned to a PC (NombrePC other than LIBRE) whose Estacion
        ' is within LimiteOrdenadores.
        comandoSql = "SELECT * FROM CONFI_HORIZONTAL WHERE " +
            "(NombrePC<>@p1) AND (Estacion<=@p2)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", "LIBRE")
        listaParametros.Add("@p2", LimiteOrdenadores)

        tResp = New DataTable()
        Using tResp
            tResp = EjecutarConsulta("COMUN", "CONFI_HORIZONTAL", True, "")
            ' Nothing and an empty table both count as failure. RegistrarEquipo ends the
            ' application when this returns False.
            If tResp Is Nothing Then
                Return False
            ElseIf tResp.Rows.Count = 0 Then
                Return False
            End If
        End Using

        Return True


    End Function

    ''' <summary>
    ''' Carga el puesto actual
    ''' </summary>
    ''' <returns>True en caso de ejecución correcta y disponer de este puesto en CONFI_HORIZONTAL. False en otro caso</returns>
    Public Function CargarPuesto() As Boolean
        ' Matches this machine's name against the CONFI_HORIZONTAL table already held in DScomun.
        ' Exactly one matching row is required, so zero or several matches return False and leave
        ' the puesto globals unchanged.
        Dim nombrePC As String = My.Computer.Name

        Dim filasPuesto() As DataRow = Nothing
        filasPuesto = DScomun.Tables("CONFI_HORIZONTAL").Select(String.Format("NombrePC='{0}'", nombrePC))

        If Not filasPuesto Is Nothing Then
            If filasPuesto.Count = 1 Then
                puestoId = filasPuesto(0)("Estacion")

                If IsDBNull(filasPuesto(0)("NombrePC")) = False Then
                    puestoNombre = filasPuesto(0)("NombrePC").ToString()
                Else
                    puestoNombre = "PUESTO SIN NOMBRE"
                End If


                ' A null ID_TPV assigns the station to TPV 1.
                If IsDBNull(filasPuesto(0)("ID_TPV")) = False Then
                    puestoIdTPV = filasPuesto(0)("ID_TPV")
                Else
                    puestoIdTPV = 1
                End If

                Dim filaTPV As DataRow = Nothing
                ' Rows.Find needs a primary key on TPVS. When no row matches, gTPVnombre and
                ' gTPVFondo keep their previous values.
                filaTPV = DScomun.Tables("TPVS").Rows.Find(puestoIdTPV)
                If filaTPV Is Nothing = False Then
                    gTPVnombre = CStr(filaTPV("Descripcion"))
                    gTPVFondo = CSng(filaTPV("Fondo"))
                End If


                ' Printer settings are overwritten only when the column has a value, so a null
                ' keeps the previous printer.
                If IsDBNull(filasPuesto(0)("ImpresoraTickets")) = False Then
                    puestoImpresoraTickets = filasPuesto(0)("ImpresoraTickets")
                End If


                If IsDBNull(filasPuesto(0)("ImpresoraDocumentos")) = False Then
                    puestoImpresoraDocumentos = filasPuesto(0)("ImpresoraDocumentos")
                End If



                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Default indexer, so obj("CLAVE") = valor writes the setting. An unknown clave is inserted
    ''' with grupo and tipo, and the value goes into both VALOR1 and POR_DEFECTO. A known clave has
    ''' only VALOR1 updated, by ID. value must not be Nothing, since ToString is called on it.
    ''' </summary>
    Default Public WriteOnly Property VerticalSet(clave As String, Optional grupo As String = "APLICACION", Optional tipo As String = "TEXT") As Object
        Set(ByVal value As Object)

            Dim fila As DataRow = Nothing
            Dim hayCambio As Boolean = False

            fila = _tablaConfi_vertical.Rows.Find(clave)
            If fila Is Nothing Then
                comandoSql = "INSERT INTO CONFI_VERTICAL (GRUPO,CLAVE,VALOR1,VALOR2,COMENTARIO,TIPO,POR_DEFECTO) VALUES (@GRUPO,@CLAVE,@VALOR1,@VALOR2,@COMENTARIO,@TIPO,@POR_DEFECTO)"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@GRUPO", grupo)
                listaParametros.Add("@CLAVE", clave)
                listaParametros.Add("@VALOR1", value.ToString())
                listaParametros.Add("@VALOR2", "")
                listaParametros.Add("@COMENTARIO", "")
                listaParametros.Add("@TIPO", tipo)
                listaParametros.Add("@POR_DEFECTO", value.ToString())

                ' Passing True here goes with reading respComando as the new row's ID below. A
                ' result of 0 or less counts as no insert, and nothing is reloaded.
                respComando = EjecutarComando(True, "")
                If respComando > 0 Then
                    Dim newfila As DataRow = _tablaConfi_vertical.NewRow()

                    newfila("ID") = respComando
                    newfila("GRUPO") = grupo
                    newfila("CLAVE") = clave
                    newfila("VALOR1") = value.ToString()
                    newfila("VALOR2") = ""
                    newfila("COMENTARIO") = ""
                    newfila("TIPO") = tipo
                    newfila("POR_DEFECTO") = value.ToString()

                    hayCambio = True
                End If

            Else
                comandoSql = "UPDATE CONFI_VERTICAL SET VALOR1=@VALOR1 WHERE ID=@ID"
                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@VALOR1", value.ToString())
                listaParametros.Add("@ID", fila("ID"))

                ' Here the result is tested only for rows affected, and the in-memory row is
                ' updated before the full reload.
                respComando = EjecutarComando(False, "")
                If respComando > 0 Then
                    fila("VALOR1") = value.ToString()
                    hayCambio = True
                End If


            End If

            ' Any successful write reloads the whole table, which brings in the inserted row and
            ' re-applies the CLAVE key. A failed reload ends the application through End.
            If hayCambio = True Then
                If Not CargarVertical() Then
                    MsgBox("ERROR AL RECARGAR LA CONFIGURACIÓN VERTICAL. EL PROGRAMA FINALIZARÁ.", vbCritical)
                    End
                End If
            End If


        End Set
    End Property

    ''' <summary>
    ''' Inserts without checking whether clave already exists, and leaves POR_DEFECTO empty, unlike
    ''' VerticalSet. It returns False, with no reload, when no row is reported affected.
    ''' </summary>
    Public Function VerticalSetInsert(clave As String, valor As String, Optional grupo As String = "APLICACION", Optional tipo As String = "TEXT") As Boolean


        comandoSql = "INSERT INTO CONFI_VERTICAL (GRUPO,CLAVE,VALOR1,VALOR2,COMENTARIO,TIPO,POR_DEFECTO) VALUES (@GRUPO,@CLAVE,@VALOR1,@VALOR2,@COMENTARIO,@TIPO,@POR_DEFECTO)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@GRUPO", grupo)
        listaParametros.Add("@CLAVE", clave)
        listaParametros.Add("@VALOR1", valor)
        listaParametros.Add("@VALOR2", String.Empty)
        listaParametros.Add("@COMENTARIO", String.Empty)
        listaParametros.Add("@TIPO", tipo)
        listaParametros.Add("@POR_DEFECTO", String.Empty)


        respComando = EjecutarComando(False, "")
        If respComando > 0 Then

            ' Blocks the calling thread for five seconds before the reload.
            Threading.Thread.Sleep(5000)

            If Not CargarVertical() Then
                MsgBox("ERROR AL RECARGAR LA CONFIGURACIÓN VERTICAL. EL PROGRAMA FINALIZARÁ.", vbCritical)
                End
            End If
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Lookup by exact CLAVE that needs exactly one match. porDefecto also selects a mode:
    ''' "COMENTARIO" returns the COMENTARIO column, or an empty string if it is missing. "?" returns
    ''' an empty string without writing anything. Any other text is stored through VerticalSet and
    ''' returned. Example: VerticalClave("X", "10") with no X row inserts X=10 in group APLICACION
    ''' with type TEXT, and returns "10".
    ''' </summary>
    Public ReadOnly Property VerticalClave(clave As String, porDefecto As String) As Object
        Get

            Dim filasEncontradas() As DataRow
            Dim filtro As String

            filtro = "CLAVE='" + clave + "'"

            filasEncontradas = _tablaConfi_vertical.Select(filtro)

            If filasEncontradas.Length = 1 Then
                If porDefecto = "COMENTARIO" Then
                    If IsDBNull(filasEncontradas(0)("COMENTARIO")) = False Then
                        Return filasEncontradas(0)("COMENTARIO").ToString()
                    End If
                Else
                    If IsDBNull(filasEncontradas(0)("valor1")) = False Then
                        ' Returns the raw VALOR1 object, not a string; ComprobarPrimeraEjecucion
                        ' converts it with CStr.
                        Return filasEncontradas(0)("valor1")
                    End If
                End If

            End If

            'si es un comentario y no se ha encontrado el registro
            If porDefecto = "COMENTARIO" Then
                porDefecto = ""
                Return porDefecto
            End If

            If porDefecto.ToUpper() = "?" Then
                Return ""
            Else
                ' Also reached when the row exists but VALOR1 is null, so the default then updates
                ' that row instead of inserting a new one.
                VerticalSet(clave) = porDefecto
                Return porDefecto
            End If


        End Get

    End Property

    ''' <summary>
    ''' Same lookup as the two-argument overload, filtered on CLAVE only. Grupo is used only as the
    ''' group of a row created for a missing key. There is no COMENTARIO mode, and the value comes
    ''' back as a string.
    ''' </summary>
    Public ReadOnly Property VerticalClave(Grupo As String, clave As String, porDefecto As String) As String
        Get

            Dim filasEncontradas() As DataRow
            Dim filtro As String = ""

            filtro = String.Format("CLAVE='{0}'", clave)

            filasEncontradas = _tablaConfi_vertical.Select(filtro)

            If filasEncontradas.Length = 1 Then
                If IsDBNull(filasEncontradas(0)("VALOR1")) = False Then
                    Return filasEncontradas(0)("VALOR1").ToString()
                End If

            End If


            If porDefecto.ToUpper() = "?" Then
                Return ""
            Else
                VerticalSet(clave, Grupo) = porDefecto
                Return porDefecto
            End If


        End Get

    End Property

    ''' <summary>
    ''' Read-only lookup by primary key that never writes. A missing key and a null VALOR1 both give
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property Vertical(clave As String) As String
        Get

            Dim fila As DataRow = Nothing
            Dim resp As String = ""

            fila = _tablaConfi_vertical.Rows.Find(clave)

            If fila Is Nothing = False Then
                If IsDBNull(fila("VALOR1")) = False Then
                    resp = fila("VALOR1")
                End If
            End If

            Return resp

        End Get

    End Property

    ''' <summary>
    ''' The result type depends on how many rows match. No match gives Nothing, and exactly one
    ''' gives the raw VALOR1. Several matches, or one match with ForzarMatrizDataRows set to True,
    ''' give the DataRow array, so callers must test what they receive. An empty clave matches every
    ''' row of the group.
    ''' </summary>
    Public ReadOnly Property Vertical(grupo As String, clave As String, ForzarMatrizDataRows As Boolean) As Object

        Get

            Dim filasEncontradas() As DataRow
            Dim filtro As String

            filtro = "GRUPO='" + grupo + "'"
            If clave <> "" Then
                filtro = filtro + " AND CLAVE='" + clave + "'"
            End If

            filasEncontradas = _tablaConfi_vertical.Select(filtro)

            If filasEncontradas.Length = 1 Then
                If ForzarMatrizDataRows = True Then
                    Return filasEncontradas
                Else
                    Return filasEncontradas(0)("valor1")
                End If

            ElseIf filasEncontradas.Length = 0 Then
                Return Nothing
            Else
                Return filasEncontradas
            End If


        End Get

    End Property

    ''' <summary>
    ''' Any failure reading the column, such as an unknown NombreCampo, is shown in a message box
    ''' and returns an empty string, the same value used for DBNull.
    ''' </summary>
    Public ReadOnly Property Horizontal(NombreCampo As String) As Object
        Get

            Try

                If IsDBNull(_rowConfi_horizontal(NombreCampo)) = True Then
                    Return ""
                Else
                    Return _rowConfi_horizontal(NombreCampo)
                End If

            Catch ex As Exception
                MsgBox("Horizontal: " + NombreCampo + ": " + ex.Message)
                Return ""
            End Try


        End Get

    End Property

    Public ReadOnly Property VerticalGrupo(grupo As String) As DataRow()
        Get
            Dim filtro As String = ""
            filtro = String.Format("GRUPO='{0}'", grupo)
            ' Returns an empty array when the group has no rows.
            Return _tablaConfi_vertical.Select(filtro)
        End Get
    End Property

    ''' <summary>
    ''' Uses the global pConfiguracion rather than this instance. The "?" default means the check
    ''' never creates the key. A missing key, an empty value and a null VALOR1 all report a first
    ''' run.
    ''' </summary>
    Public Function ComprobarPrimeraEjecucion() As Boolean

        Dim primeraEjecucion As Boolean = False

        If String.IsNullOrEmpty(CStr(pConfiguracion.VerticalClave("CLAVE PRIMARIA", "?"))) Then
            primeraEjecucion = True
        End If

        Return primeraEjecucion
    End Function

    ''' <summary>
    ''' Reports whether clave existed before the call. When it is missing and ValorPorDefecto is not
    ''' empty, the key is inserted with an empty GRUPO, yet the result is still False.
    ''' </summary>
    Public ReadOnly Property VerticalExiste(queCC As String, clave As String, ValorPorDefecto As String, Tipo As String) As Boolean
        Get

            Dim filtro As String = ""

            filtro = String.Format("CLAVE='{0}'", clave)

            Dim salida As Boolean

            If _tablaConfi_vertical.Rows.Find(clave) Is Nothing Then
                If String.IsNullOrEmpty(ValorPorDefecto) = False Then

                    comandoSql = "INSERT INTO CONFI_VERTICAL (GRUPO,CLAVE,VALOR1,VALOR2,COMENTARIO,TIPO,POR_DEFECTO) VALUES (@GRUPO,@CLAVE,@VALOR1,@VALOR2,@COMENTARIO,@TIPO,@POR_DEFECTO)"
                    listaParametros = New Dictionary(Of String, Object)
                    listaParametros.Add("@GRUPO", "")
                    listaParametros.Add("@CLAVE", clave)
                    listaParametros.Add("@VALOR1", ValorPorDefecto)
                    listaParametros.Add("@VALOR2", "")
                    listaParametros.Add("@COMENTARIO", "")
                    listaParametros.Add("@TIPO", Tipo)
                    listaParametros.Add("@POR_DEFECTO", ValorPorDefecto)

                    respComando = EjecutarComando(True, "")
                    If respComando > 0 Then
                        Dim newfila As DataRow = _tablaConfi_vertical.NewRow()

                        newfila("ID") = respComando
                        newfila("GRUPO") = ""
                        newfila("CLAVE") = clave
                        newfila("VALOR1") = ValorPorDefecto
                        newfila("VALOR2") = ""
                        newfila("COMENTARIO") = ""
                        newfila("TIPO") = Tipo
                        newfila("POR_DEFECTO") = ValorPorDefecto
                        ' The row is added to the in-memory table directly instead of through a
                        ' reload. AcceptChanges marks it Unchanged, so it is not held as a pending
                        ' insert.
                        _tablaConfi_vertical.Rows.Add(newfila)
                        newfila.AcceptChanges()

                    End If

                End If

                salida = False
            Else
                salida = True
            End If

            Return salida

        End Get

    End Property

    ''' <summary>
    ''' Claims one free station for this PC. It reads a free Estacion within LimiteOrdenadores and
    ''' sets that row's NombrePC to this machine's name. It then reloads the horizontal
    ''' configuration and the station globals.
    ''' </summary>
    Public Function RegistrarEquipo() As Boolean

        Dim registrado As Boolean = False
        Dim estacionAregistrar As Integer = 0

        comandoSql = "SELECT TOP 1 Estacion FROM CONFI_HORIZONTAL WHERE (NombrePC=@p1) AND (Estacion<=@p2)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", "LIBRE")
        listaParametros.Add("@p2", LimiteOrdenadores)

        respEscalar = EjecutarEscalar("")
        ' Nothing and the text ERROR from the scalar call are both failures, and return False
        ' without a message.
        If respEscalar Is Nothing Then
            Return registrado
        ElseIf CStr(respEscalar) = "ERROR" Then
            Return registrado
        Else
            estacionAregistrar = CInt(respEscalar)
        End If

        If estacionAregistrar > 0 Then

            ' The WHERE repeats NombrePC=LIBRE, so the update claims the station only if it is
            ' still free. If another PC took it after the SELECT, no row changes and the method
            ' returns False.
            comandoSql = "UPDATE CONFI_HORIZONTAL SET NombrePC=@p1 WHERE Estacion=@pId AND NombrePC=@p2"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@p1", My.Computer.Name)
            listaParametros.Add("@pId", estacionAregistrar)
            listaParametros.Add("@p2", "LIBRE")

            respComando = EjecutarComando(False, "")
            If respComando < 1 Then
                Return registrado
            End If

            ' Both reloads must succeed after the update, and either failure ends the application.
            If CargarHorizontal() = False Then
                MsgBox("No se han podido recargar los parámetros de la configuración horizontal. La aplicación finalizará. En la siguiente ejecución se cargarán los cambios.", MsgBoxStyle.Information)
                End
            End If

            If CargarPuesto() = False Then
                MsgBox("No se han podido recargar los parámetros de este ordenador. La aplicación finalizará. En la siguiente ejecución se cargarán los cambios.", MsgBoxStyle.Information)
                End
            End If

            registrado = True

        Else
            ' An Estacion of 0 or less is treated as no free station.
            MsgBox("No hay registros libres para añadir este ordenador.", MsgBoxStyle.Critical)
        End If

        Return registrado


    End Function

End Class
