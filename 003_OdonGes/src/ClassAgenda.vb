' Manages a practitioner's daily appointment schedule. It finds which weekly template applies to
' an operator on a weekday, expands a template or a plain time range into an ordered list of
' slots, and reads and writes appointments and per-day settings. Template lookups filter in-memory
' tables of the shared DScomun data set. Appointments, day records and past holidays go to the
' database through inherited helpers. State passes through public fields: callers fill eCita
' before InsertarCita or ActualizarCita, and ComprobarAgendaDiaEspecifico loads the day settings
' that ObtenerPlantilla and the note and lock methods use afterwards.
Imports System.Windows.Forms
Public Class ClassAgenda
    Inherits ClassBD

    ''' <summary>
    ''' The appointment that InsertarCita and ActualizarCita write; InsertarCita also stores the new
    ''' row Id back into it.
    ''' </summary>
    Public eCita As New ClassEntidadCita
    ''' <summary>
    ''' Id of the loaded AGENDA_DIA row, filled by ComprobarAgendaDiaEspecifico or by the inserts in
    ''' GrabarNotaAgenda and BloqueaAgenda.
    ''' </summary>
    Public agendaDiaId As Integer = 0
    Public adFecha As Date = Nothing
    Public adOperarioId As Integer = 0
    Public adObservaciones As String = ""
    Public adBloqueada As Boolean = False
    Public adPlantilla As Boolean = False
    ''' <summary>
    ''' Start time, end time and step in minutes that ObtenerPlantilla uses to build slots when the
    ''' day has no template id; the step must be positive or the slot loop never advances.
    ''' </summary>
    Public adPlantillaDesde As String = ""
    Public adPlantillaHasta As String = ""
    Public adPlantillaIntervalo As Integer = 0
    ''' <summary>
    ''' Set by ObtenerPlantilla only when a template has blocked rows; otherwise they keep whatever
    ''' they held before.
    ''' </summary>
    Public primeraHoraIntervaloNoDisponible As Date = Nothing
    Public ultimaHoraIntervaloNoDisponible As Date = Nothing
    ''' <summary>
    ''' Number of slots that ObtenerPlantilla adds before it meets the first blocked row.
    ''' </summary>
    Public numeroHorasAntesDeIntervaloNoDisponible As Integer = 0
    ''' <summary>
    ''' Slot length of the template row last matched by ObtenerPlantillaId;
    ''' GeneraTablaPlantillasHoras overwrites it for every operator and day it walks.
    ''' </summary>
    Public Property Intervalo As Integer = 0
    ''' <summary>
    ''' Returns the Id of the PLANTILLAS row for the operator whose Dias text contains the weekday
    ''' initial, e.g. operator 3 on a Wednesday gives the filter "Operario=3 AND Dias LIKE '%X%'".
    ''' Only a single exact match counts: zero or several matches return 0 and leave Intervalo
    ''' unchanged.
    ''' </summary>
    Public Function ObtenerPlantillaId(ByVal operarioId As Integer, ByVal inicialDia As String, ByVal fecha As Date) As Integer
        Dim prId As Integer = 0
        Dim drSeleccion As DataRow() = Nothing
        Dim strFiltro As String

        'Obtenemos la inicial
        strFiltro = ""
        ' The date is read only when no initial is passed, so callers that pass an initial can
        ' send Date.MinValue.
        If String.IsNullOrEmpty(inicialDia) = True Then inicialDia = ObtenerInicialDia(fecha)

        'Si existe inicial, buscamos la plantilla para el operario y la inicial
        If String.IsNullOrEmpty(inicialDia) = False Then
            strFiltro = String.Format("Operario={0} AND Dias LIKE '%{1}%'", operarioId, inicialDia)
            drSeleccion = DScomun.Tables("PLANTILLAS").Select(strFiltro)
            If Not drSeleccion Is Nothing AndAlso drSeleccion.Length = 1 Then
                prId = drSeleccion(0)("Id")
                '-El intervalo de las horas
                Intervalo = drSeleccion(0)("Intervalo")
            End If
        End If

        Return prId
    End Function
    ''' <summary>
    ''' Slot rows sorted by Hora so that callers see them earliest first; the blocked-range tracking
    ''' in ObtenerPlantilla depends on this order.
    ''' </summary>
    Public Function ObtenerPlantillaHoras(ByVal plantillaId As Integer) As DataRow()
        Dim strFiltro As String = String.Format("Plantilla_ID={0}", plantillaId)
        Dim strOrden As String = "Hora ASC"
        Return DScomun.Tables("PLANTILLA_HORAS").Select(strFiltro, strOrden)
    End Function
    ''' <summary>
    ''' Counts only rows flagged Activo; the Object returned by Compute is converted to Integer on
    ''' return.
    ''' </summary>
    Public Function ObtenerHuecosLibresPlantilla(ByVal plantillaId As Integer) As Integer
        Dim strFiltro As String = String.Format("Plantilla_ID={0} AND Activo=True", plantillaId)
        Return DScomun.Tables("PLANTILLA_HORAS").Compute("COUNT(Id)", strFiltro)
    End Function
    ''' <summary>
    ''' Builds the slot list keyed by time text, each value a Hashtable holding HORA_ESTADO and an
    ''' INDICE_FILA that starts at 0. SortedList orders the keys as strings, so zero-padded "HH:mm"
    ''' keys sort in time order, and a duplicate key makes Add throw.
    ''' </summary>
    Public Function ObtenerPlantilla(ByVal plantillaId As Integer) As SortedList(Of String, Hashtable)
        'Tipo Hastable (contenido formado por estado de cita (Disponible,No disponible,etc), indice de fila)
        Dim slPlantilla As New SortedList(Of String, Hashtable)
        Dim htHorasTabla As Hashtable = Nothing
        Dim estadoHora As String = ""

        ' Reset so that the count covers only this call's template.
        numeroHorasAntesDeIntervaloNoDisponible = 0
        ' Id 0 means there is no template: slots run from adPlantillaDesde to adPlantillaHasta,
        ' both ends included, every adPlantillaIntervalo minutes. Example: "09:00", "10:00" and 30
        ' give 09:00, 09:30 and 10:00, all Disponible.
        If plantillaId = 0 Then  'Agendas sin plantilla
            'Rango de horas iniciales
            Dim _hActual As Date = adPlantillaDesde
            While _hActual <= adPlantillaHasta
                htHorasTabla = New Hashtable
                htHorasTabla.Add("HORA_ESTADO", "Disponible")
                htHorasTabla.Add("INDICE_FILA", 0)
                slPlantilla.Add(Format(_hActual, "HH:mm"), htHorasTabla)
                ' Formatting back to "HH:mm" before assigning to the Date drops any date part, so
                ' each pass compares only the time of day against adPlantillaHasta.
                _hActual = Format(DateAdd(DateInterval.Minute, adPlantillaIntervalo, _hActual), "HH:mm")
            End While
        Else 'Sí existe plantilla
            '-Las plantillas sin horas no se permiten, por lo que no miramos si lo están
            Dim huecosOcupadosDiaIntervaloNoDisponible As Boolean = False
            ' Blocked rows stay out of the list and are tracked only by their first and last hour.
            ' Example: 09:00 and 09:30 Disponible, 10:00 and 10:30 No disponible, 11:00 Disponible
            ' give the keys 09:00, 09:30 and 11:00, a count of 2, primera 10:00 and ultima 10:30.
            Dim drHoras As DataRow() = ObtenerPlantillaHoras(plantillaId)
            If Not drHoras Is Nothing AndAlso drHoras.Length > 0 Then
                For Each drHora As DataRow In drHoras
                    'Obtenemos el estado de la fila
                    estadoHora = drHora.Item("Estado")
                    'Comprobamos si es un intervalo no disponible
                    If estadoHora = "No disponible" Then
                        ' Rows come sorted by Hora, so the first "No disponible" row is the
                        ' earliest. Every later one overwrites ultimaHora, including rows in a
                        ' second blocked run. With a single blocked row, ultimaHora equals
                        ' primeraHora.
                        If huecosOcupadosDiaIntervaloNoDisponible = False Then
                            primeraHoraIntervaloNoDisponible = drHora.Item("Hora")
                            ultimaHoraIntervaloNoDisponible = drHora.Item("Hora")
                            huecosOcupadosDiaIntervaloNoDisponible = True
                        Else
                            ultimaHoraIntervaloNoDisponible = drHora.Item("Hora")
                        End If
                    Else
                        'Añadimos la hora a la colección
                        htHorasTabla = New Hashtable
                        htHorasTabla.Add("HORA_ESTADO", estadoHora)
                        htHorasTabla.Add("INDICE_FILA", 0)
                        ' The key is Hora.ToString as stored, not reformatted, so its sort order
                        ' follows whatever text the column yields.
                        slPlantilla.Add(drHora.Item("Hora").ToString, htHorasTabla)

                        'Comprobamos si es un hueco antes del primer intervalo no disponible para contarlo
                        If huecosOcupadosDiaIntervaloNoDisponible = False Then numeroHorasAntesDeIntervaloNoDisponible += 1

                    End If
                Next
            End If
        End If

        Return slPlantilla
    End Function
    ''' <summary>
    ''' Rebuilds two lookup tables in DScomun for every operator in dicUsuariosAgenda and every
    ''' weekday. PLANTILLAS-HORAS holds only Disponible hours, and PLANTILLAS-HORAS-TODAS holds
    ''' every hour with its Estado. Any exception is shown, logged, and makes the method return
    ''' False.
    ''' </summary>
    Public Function GeneraTablaPlantillasHoras() As Boolean
        '-Creamos un DataTable con tres columnas: inicial_dia,operario y hora. Esta tabla solo la guardaremos en el dataSet comun
        Dim column As DataColumn = Nothing
        Dim mtPlantillas As DataTable = Nothing
        Dim mtPlantillasTodas As DataTable = Nothing
        Dim diasSemana As List(Of String) = Nothing
        Dim operarioId As Integer = 0
        Dim inicialDia As String = ""
        Dim plantillaId As Integer = 0

        Try

            '-Iniciales de los días
            diasSemana = New List(Of String)
            diasSemana.Add("L")
            diasSemana.Add("M")
            diasSemana.Add("X")
            diasSemana.Add("J")
            diasSemana.Add("V")
            diasSemana.Add("S")
            diasSemana.Add("D")

            mtPlantillas = New DataTable
            mtPlantillas.TableName = "PLANTILLAS-HORAS"
            column = New DataColumn()
            column.ColumnName = "INICIAL_DIA"
            column.DataType = Type.GetType("System.String")
            mtPlantillas.Columns.Add(column)
            column = New DataColumn()
            column.ColumnName = "OPERARIO_ID"
            column.DataType = Type.GetType("System.Int32")
            mtPlantillas.Columns.Add(column)
            column = New DataColumn()
            column.ColumnName = "HORA"
            column.DataType = Type.GetType("System.String")
            mtPlantillas.Columns.Add(column)

            ' Clone copies the three columns but no rows, so the full table shares the same
            ' leading schema and only adds ESTADO.
            mtPlantillasTodas = New DataTable
            mtPlantillasTodas = mtPlantillas.Clone
            mtPlantillasTodas.TableName = "PLANTILLAS-HORAS-TODAS"
            column = New DataColumn()
            column.ColumnName = "ESTADO"
            column.DataType = Type.GetType("System.String")
            mtPlantillasTodas.Columns.Add(column)

            '-El otro id para buscar las horas es el de plantilla
            operarioId = 0
            inicialDia = ""
            plantillaId = 0
            ' Each operator is crossed with all seven initials; an operator with no unique
            ' template for a day adds no rows for that day.
            For Each keyValor As KeyValuePair(Of Integer, String) In dicUsuariosAgenda
                operarioId = keyValor.Key
                For Each inicialDia In diasSemana
                    'Buscamos la plantilla para el operario y el día
                    plantillaId = ObtenerPlantillaId(operarioId, inicialDia, Date.MinValue)
                    'Encontramos la plantilla, buscamos sus horas
                    If plantillaId > 0 Then
                        Dim drHoras As DataRow() = ObtenerPlantillaHoras(plantillaId)
                        For Each drHora As DataRow In drHoras
                            'Solo las horas disponibles van a la tabla de plantillas-horas
                            If drHora.Item("Estado").ToString = "Disponible" Then
                                ' Positional Add must follow the column order INICIAL_DIA,
                                ' OPERARIO_ID, HORA.
                                mtPlantillas.Rows.Add(inicialDia, operarioId, drHora.Item("Hora"))
                            End If
                            mtPlantillasTodas.Rows.Add(inicialDia, operarioId, drHora.Item("Hora"), drHora.Item("Estado"))
                        Next
                    End If
                Next
            Next

            '-Quitamos las tablas que ya existen
            If DScomun.Tables.Contains("PLANTILLAS-HORAS") Then
                Dim tb As DataTable = DScomun.Tables("PLANTILLAS-HORAS")
                If DScomun.Tables.CanRemove(tb) Then DScomun.Tables.Remove(tb)
            End If
            If DScomun.Tables.Contains("PLANTILLAS-HORAS-TODAS") Then
                Dim tb As DataTable = DScomun.Tables("PLANTILLAS-HORAS-TODAS")
                If DScomun.Tables.CanRemove(tb) Then DScomun.Tables.Remove(tb)
            End If
            DScomun.Tables.Add(mtPlantillas)
            DScomun.Tables.Add(mtPlantillasTodas)

            Return True
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al generar la tabla de plantillas-horas.", MsgBoxStyle.Critical)
            SalvarError(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the titular's appointments for one date, ordered by start time, into the inherited
    ''' tResp through EjecutarConsulta against dsBD under the name "CITAS". Returns True only when a
    ''' table comes back.
    ''' </summary>
    Public Function ObtenerCitas(ByVal fecha As Date, ByVal titularId As Integer) As Boolean
        Dim strConsulta As String = ""
        Dim dicParam As Dictionary(Of String, Object) = Nothing

        'Consulta para obtener las citas
        strConsulta = "SELECT * FROM AGENDA_CITACION WHERE (Fecha=@P_Fecha) AND (TitularId=@P_TitularId) ORDER BY Fecha, HoraI ASC"
        dicParam = New Dictionary(Of String, Object)
        dicParam.Add("@P_Fecha", fecha)
        dicParam.Add("@P_TitularId", titularId) 'Este ID siempre es el BD (Por si existen varias citas con el mismo ID en distintas BD)
        tResp = New DataTable
        Using tResp

            tResp = EjecutarConsulta(dsBD, strConsulta, "CITAS", dicParam, False, True)

            If tResp Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Using
    End Function
    ''' <summary>
    ''' Dates from today on are checked against the in-memory FESTIVOS table, and earlier dates go
    ''' to the database through EsFestivo. Both paths match the titular's own holidays and those
    ''' with UsuarioId 0.
    ''' </summary>
    Public Function ComprobarDiaFestivo(ByVal fecha As Date, ByVal titularId As Integer) As Boolean
        Dim flag As Boolean = False
        Dim strFiltro As String
        Dim drDatos As DataRow()
        ' Comparing with today's short date string drops the time of day, so today itself takes
        ' the in-memory path.
        If fecha >= Now.ToShortDateString Then
            strFiltro = String.Format("Fecha='{0}' AND (UsuarioId='{1}' OR UsuarioId='{2}')", fecha, titularId, "0")
            drDatos = DScomun.Tables("FESTIVOS").Select(strFiltro)
            If drDatos.Length > 0 Then flag = True
        Else
            If EsFestivo(fecha, titularId) = True Then flag = True
        End If

        Return flag
    End Function
    ''' <summary>
    ''' Counts FESTIVOS rows for the date that belong to the titular or to UsuarioId 0. A Nothing
    ''' result, the helper's "ERROR" text or a count of 0 all give False, so a failed query reads as
    ''' a working day.
    ''' </summary>
    Private Function EsFestivo(ByVal fecha As Date, ByVal titularId As Integer) As Boolean

        comandoSql = "SELECT COUNT(Id) FROM FESTIVOS WHERE (UsuarioId=@p1 OR UsuarioId=@p2) AND Fecha=@p3;"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", 0)
        listaParametros.Add("@p2", titularId)
        listaParametros.Add("@p3", fecha)

        respEscalar = EjecutarEscalar(ccMain, comandoSql, listaParametros)

        If respEscalar Is Nothing Then
            Return False

        ElseIf CStr(respEscalar) = "ERROR" Then
            Return False

        ElseIf CInt(respEscalar) = 0 Then
            Return False

        Else
            Return True

        End If
    End Function
    ''' <summary>
    ''' Inserts eCita as a new AGENDA_CITACION row, recording the current application user as both
    ''' creator and last editor. With the last argument True, a positive result from EjecutarComando
    ''' is taken as the new row Id and copied to eCita.Id. A result of 0 or an exception returns
    ''' False; the exception path also shows a message and logs the SQL.
    ''' </summary>
    Public Function InsertarCita() As Boolean
        Dim strCampos As String = "Fecha,HoraI,HoraF,Paciente,PacienteId,Motivo,MotivoId,TitularId,Telefono,Movil,Notas,EstadoId,Sms,UsuarioCita,UsuarioUltimo"
        Dim strParams As String = "@P_Fecha,@P_HoraI,@P_HoraF,@P_Paciente,@P_PacienteId,@P_Motivo,@P_MotivoId,@P_TitularId,@P_Telefono,@P_Movil,@P_Notas,@P_EstadoId,@P_Sms,@P_UsuarioCita,@P_UsuarioUltimo"

        Try
            comandoSql = String.Format("INSERT INTO AGENDA_CITACION ({0}) VALUES ({1})", strCampos, strParams)
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@P_Fecha", eCita.Fecha)
                .Add("@P_HoraI", eCita.HoraI)
                .Add("@P_HoraF", eCita.HoraF)
                .Add("@P_Paciente", eCita.Paciente)
                .Add("@P_PacienteId", eCita.PacienteId)
                .Add("@P_Motivo", eCita.Motivo)
                .Add("@P_MotivoId", eCita.MotivoId)
                .Add("@P_TitularId", eCita.TitularId)
                .Add("@P_Telefono", eCita.Telefono)
                .Add("@P_Movil", eCita.Movil)
                .Add("@P_Notas", eCita.Notas)
                .Add("@P_EstadoId", eCita.EstadoId)
                .Add("@P_Sms", eCita.Sms)
                .Add("@P_UsuarioCita", UsuarioApp.Id)
                .Add("@P_UsuarioUltimo", UsuarioApp.Id)
            End With

            respComando = EjecutarComando(ccMain, comandoSql, listaParametros, True)

            If respComando > 0 Then
                eCita.Id = respComando
                Return True
            End If

        Catch ex As Exception
            MsgBox("SE HA PRODUCIDO UN ERROR AL INSERTAR LA CITA EN LA BASE DE DATOS", MsgBoxStyle.Critical)
            SalvarError("ClassAgenda->InsertarCita" & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10) & comandoSql)

        End Try

        Return False
    End Function
    ''' <summary>
    ''' Updates eCita's row by Id. Fecha, TitularId, Sms and UsuarioCita are not in the SET list, so
    ''' they keep their stored values. Returns True only when at least one row changed, so an Id
    ''' that no longer exists gives False with no message.
    ''' </summary>
    Public Function ActualizarCita() As Boolean
        Dim strCampos As String = "HoraI=@P_HoraI,HoraF=@P_HoraF,Paciente=@P_Paciente,PacienteId=@P_PacienteId,Motivo=@P_Motivo,MotivoId=@P_MotivoId,Telefono=@P_Telefono,Movil=@P_Movil,Notas=@P_Notas,EstadoId=@P_EstadoId,UsuarioUltimo=@P_UsuarioUltimo"

        Try
            comandoSql = String.Format("UPDATE AGENDA_CITACION SET {0} WHERE Id=@P_Id", strCampos)
            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@P_HoraI", eCita.HoraI)
                .Add("@P_HoraF", eCita.HoraF)
                .Add("@P_Paciente", eCita.Paciente)
                .Add("@P_PacienteId", eCita.PacienteId)
                .Add("@P_Motivo", eCita.Motivo)
                .Add("@P_MotivoId", eCita.MotivoId)
                .Add("@P_Telefono", eCita.Telefono)
                .Add("@P_Movil", eCita.Movil)
                .Add("@P_Notas", eCita.Notas)
                .Add("@P_EstadoId", eCita.EstadoId)
                .Add("@P_UsuarioUltimo", UsuarioApp.Id)
                .Add("@P_Id", eCita.Id)
            End With

            respComando = EjecutarComando(ccMain, comandoSql, listaParametros, False)

            If respComando > 0 Then
                Return True
            End If

        Catch ex As Exception
            MsgBox("SE HA PRODUCIDO UN ERROR AL ACTUALIZAR LA CITA EN LA BASE DE DATOS", MsgBoxStyle.Critical)
            SalvarError("ClassAgenda->ActualizarCita" & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10) & comandoSql)

        End Try

        Return False
    End Function
    ''' <summary>
    ''' Deletes by Id and returns True only when a row was affected; an unknown Id returns False
    ''' without a message.
    ''' </summary>
    Public Function EliminarCita(ByVal citaId As Integer) As Boolean

        Try
            comandoSql = "DELETE * FROM AGENDA_CITACION WHERE Id=@P_Id"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@P_Id", citaId)
            respComando = EjecutarComando(ccMain, comandoSql, listaParametros, False)

            If respComando > 0 Then
                Return True
            End If

        Catch ex As Exception
            MsgBox("SE HA PRODUCIDO UN ERROR AL ELIMINAR LA CITA EN LA BASE DE DATOS", MsgBoxStyle.Critical)
            SalvarError("ClassAgenda->EliminarCita" & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10) & comandoSql)

        End Try

        Return False
    End Function
    ''' <summary>
    ''' adFecha and adOperarioId must be set first. On a match, the day record is copied into
    ''' agendaDiaId and the ad* fields, which the no-template path of ObtenerPlantilla and the note
    ''' and lock methods then use.
    ''' </summary>
    Public Function ComprobarAgendaDiaEspecifico() As Boolean

        'COMPROBAMOS SI EXISTE UNA AGENDA PARA EL DIA SELECCIONADO, 
        'EN EL CASO DE DISPONER DE ELLA EXTRAEMOS LOS PARAMETROS
        comandoSql = "SELECT * FROM AGENDA_DIA WHERE (Fecha=@P_Fecha) AND (OperarioId=@P_OperarioId)"

        listaParametros = New Dictionary(Of String, Object)
        With listaParametros
            .Add("@P_Fecha", adFecha)
            .Add("@P_OperarioId", adOperarioId)
        End With

        'NOS DEVUELVE LA COMPROBACION DE SI EXISTE O NO EL DIA DE AGENDA EN LA BASE DE DATOS
        drRegistro = ObtenerRegistro(ccMain, comandoSql, listaParametros)

        ' When no row exists, agendaDiaId and the day settings are reset to their defaults.
        ' GrabarNotaAgenda and BloqueaAgenda insert only when agendaDiaId is 0.
        If Not drRegistro Is Nothing Then
            agendaDiaId = drRegistro("Id")
            adBloqueada = drRegistro("Bloqueada")
            adObservaciones = drRegistro("Observaciones")
            adPlantilla = drRegistro("Plantilla")
            adPlantillaDesde = drRegistro("PlantillaDesde")
            adPlantillaHasta = drRegistro("PlantillaHasta")
            adPlantillaIntervalo = drRegistro("PlantillaIntervalo")
            Return True
        Else
            agendaDiaId = 0
            adBloqueada = False
            adObservaciones = ""
            adPlantilla = False
            adPlantillaDesde = ""
            adPlantillaHasta = ""
            adPlantillaIntervalo = 0
            Return False
        End If

    End Function
    ''' <summary>
    ''' Saves adObservaciones for the day. With no day row yet, it inserts one that is unlocked and
    ''' has no template settings, then keeps the new Id so the next call updates instead of
    ''' inserting again.
    ''' </summary>
    Public Function GrabarNotaAgenda() As Boolean
        Try
            If Me.agendaDiaId = 0 Then
                'No existe registro para el día, lo creamos con las notas

                comandoSql = "INSERT INTO AGENDA_DIA (Fecha,OperarioId,Bloqueada,Observaciones,Plantilla,PlantillaDesde,Plantillahasta,PlantillaIntervalo) VALUES (@P_Fecha,@P_OperarioId,@P_Bloqueada,@P_Observaciones,@P_Plantilla,@P_PlantillaDesde,@P_Plantillahasta,@P_PlantillaIntervalo)"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@P_Fecha", Me.adFecha)
                    .Add("@P_OperarioId", Me.adOperarioId)
                    .Add("@P_Bloqueada", False)
                    .Add("@P_Observaciones", Me.adObservaciones)
                    .Add("@P_Plantilla", False)
                    .Add("@P_PlantillaDesde", "")
                    .Add("@P_Plantillahasta", "")
                    .Add("@P_PlantillaIntervalo", 0)
                End With

                respComando = EjecutarComando(ccMain, comandoSql, listaParametros, True)

                If respComando > 0 Then
                    Me.agendaDiaId = respComando
                    Return True
                End If
            Else

                ' Only the notes column changes; the lock and template settings stay as stored.
                comandoSql = "UPDATE AGENDA_DIA SET Observaciones=@P_Observaciones WHERE Id=@P_id"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@P_Observaciones", Me.adObservaciones)
                    .Add("@P_id", Me.agendaDiaId)
                End With
                respComando = EjecutarComando(ccMain, comandoSql, listaParametros, False)
                If respComando > 0 Then
                    Return True
                End If
            End If
        Catch ex As Exception
            MsgBox("SE HA PRODUCIDO UN ERROR AL GRABAR LAS NOTAS DE LA AGENDA EN LA BASE DE DATOS", MsgBoxStyle.Critical)
            SalvarError("ClassAgenda->GrabarNotaAgenda" & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10) & comandoSql)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Sets the lock flag for the day. When agendaDiaId is 0, it inserts a row with the requested
    ''' lock and empty notes and keeps the new Id; otherwise it updates only Bloqueada. adBloqueada
    ''' in memory is left as it was.
    ''' </summary>
    Public Function BloqueaAgenda(ByVal bloqueo As Boolean) As Boolean

        Try

            'Si el agendaDiaId es cero, es que no hay un registro creado para ese día, así que siempre que cambiemos 
            'la propiedad como bloqueada debemos crearnos el registro en la base de datos
            If agendaDiaId = 0 Then
                comandoSql = "INSERT INTO AGENDA_DIA (Fecha,OperarioId,Bloqueada,Observaciones,Plantilla,PlantillaDesde,Plantillahasta,PlantillaIntervalo) VALUES (@P_Fecha,@P_OperarioId,@P_Bloqueada,@P_Observaciones,@P_Plantilla,@P_PlantillaDesde,@P_Plantillahasta,@P_PlantillaIntervalo)"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@P_Fecha", Me.adFecha)
                    .Add("@P_OperarioId", Me.adOperarioId)
                    .Add("@P_Bloqueada", bloqueo)
                    .Add("@P_Observaciones", "")
                    .Add("@P_Plantilla", False)
                    .Add("@P_PlantillaDesde", "")
                    .Add("@P_Plantillahasta", "")
                    .Add("@P_PlantillaIntervalo", 0)
                End With

                respComando = EjecutarComando(ccMain, comandoSql, listaParametros, True)

                If respComando > 0 Then
                    Me.agendaDiaId = respComando
                    Return True
                End If
            Else

                comandoSql = "UPDATE AGENDA_DIA SET Bloqueada=@P_Bloqueada WHERE Id=@P_id"
                listaParametros = New Dictionary(Of String, Object)
                With listaParametros
                    .Add("@P_Bloqueada", bloqueo)
                    .Add("@P_id", agendaDiaId)
                End With

                respComando = EjecutarComando(ccMain, comandoSql, listaParametros, False)

                If respComando > 0 Then
                    Return True
                End If
            End If

        Catch ex As Exception
            MsgBox("SE HA PRODUCIDO UN ERROR AL ACTUALIZAR EL ESTADO DE BLOQUEO DE LA AGENDA", MsgBoxStyle.Critical)
            SalvarError("ClassAgenda->BloqueaAgenda" & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10) & comandoSql)
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Maps a date to the Spanish weekday initial used in the Dias column of PLANTILLAS. Weekday
    ''' with Sunday as first day numbers Sunday 1 through Saturday 7, so 1 gives "D" (domingo) and 4
    ''' gives "X" (miércoles), which keeps Wednesday apart from Tuesday's "M".
    ''' </summary>
    Public Function ObtenerInicialDia(ByVal fecha As Date) As String
        Dim inicialDia As String = ""
        Dim _diaSemanaFecha As Integer = 0
        _diaSemanaFecha = Weekday(fecha, FirstDayOfWeek.Sunday)
        Select Case _diaSemanaFecha
            Case 1
                inicialDia = "D"
            Case 2
                inicialDia = "L"
            Case 3
                inicialDia = "M"
            Case 4
                inicialDia = "X"
            Case 5
                inicialDia = "J"
            Case 6
                inicialDia = "V"
            Case 7
                inicialDia = "S"
        End Select
        Return inicialDia
    End Function

End Class
