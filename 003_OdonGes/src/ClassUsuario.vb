''' <summary>
''' Keeps the Usuarios table in step with the user held in eUsuario, which callers fill before
''' calling any method. An insert takes over an existing placeholder row whose Nombre is "LIBRE" and
''' whose Id is within LimiteUsuarios, then overwrites it with UPDATE, so the number of users is
''' capped by those pre-existing rows. After a successful write, both InsertarUsuario and
''' ActualizarUsuario may create a per-user folder from RecetatorUSB\Base and, if the user agrees,
''' send a reduced copy of the user to GesFacProMini. ComprobarExistencia and
''' ComprobarExistenciaAdministrador are the duplicate and single-administrator checks to run before
''' saving. The SQL text, parameters and results live in inherited fields (comandoSql,
''' listaParametros, respEscalar, respComando), and each call replaces them.
''' </summary>
Public Class ClassUsuario
    Inherits ClassBD
    ''' <summary>
    ''' Supplies every SQL parameter, and after a successful insert it receives the Id of the row
    ''' that was taken over.
    ''' </summary>
    Public eUsuario As New ClassEntidadUsuario

    ''' <summary>
    ''' Column list kept in the same order as valores, one placeholder per column.
    ''' </summary>
    Private ReadOnly campos As String = "Nombre, NombreCorto, Iniciales, Clave, EjecutarPrograma, EsMedico, " _
                                        & "NumColegiado, EsAdministrador, TieneAgenda, Genero, Activo, AccesoFotos, " _
                                        & "EsATS, FichaId, Notas, Recetator, RecetatorEnPrograma, AccesoOdontograma"
    Private ReadOnly valores As String = "@Nombre, @NombreCorto, @Iniciales, @Clave, @EjecutarPrograma, @EsMedico, " _
                                         & "@NumColegiado, @EsAdministrador, @TieneAgenda, @Genero, @Activo, @AccesoFotos, " _
                                         & "@EsATS, @FichaId, @Notas, @Recetator, @RecetatorEnPrograma, @AccesoOdontograma"
    Private ReadOnly camposValores As String = "Nombre=@Nombre, NombreCorto=@NombreCorto, Iniciales=@Iniciales, " _
                                               & "Clave=@Clave, EjecutarPrograma=@EjecutarPrograma, EsMedico=@EsMedico, " _
                                               & "NumColegiado=@NumColegiado, EsAdministrador=@EsAdministrador, TieneAgenda=@TieneAgenda, " _
                                               & "Genero=@Genero, Activo=@Activo, AccesoFotos=@AccesoFotos, " _
                                               & "EsATS=@EsATS, FichaId=@FichaId, Notas=@Notas, Recetator=@Recetator, " _
                                               & "RecetatorEnPrograma=@RecetatorEnPrograma, AccesoOdontograma=@AccesoOdontograma"

    Public Function InsertarUsuario() As Boolean
        ' Inserta un nuevo Usuario en la tabla Usuarios
        Dim res As Boolean = False
        ' Holds the Id of the placeholder row that will be overwritten; it stays 0 when no usable
        ' slot is found.
        Dim actId As Integer = 0 ' Se usa para la "actualización" del identificador libre
        ' 1. Se intenta actualizar el usuario "temporal"
        comandoSql = "SELECT Id FROM Usuarios WHERE (Nombre=@p1) AND (Id<=@p2)"
        listaParametros = New Dictionary(Of String, Object)
        ' Only rows named "LIBRE" with Id up to LimiteUsuarios qualify; e.g. with a limit of 5 and
        ' free rows 3 and 8, row 3 can be used, but if only row 8 is free nothing matches.
        listaParametros.Add("@p1", "LIBRE")
        listaParametros.Add("@p2", LimiteUsuarios)
        respEscalar = EjecutarEscalar(ccMain, comandoSql, listaParametros)
        ' Nothing means no free row within the limit, which is reported to the user as a full
        ' licence.
        If respEscalar Is Nothing Then
            MsgBox("No es posible añadir el usuario porque ha superado el número de usuarios disponibles de la aplicación." & vbCrLf _
                   & "Contacte con el servicio técnico para ampliar su licencia.", vbCritical + vbOKOnly)
            ' In a Boolean function Return Nothing yields False, so the caller cannot tell a full
            ' licence from a query error.
            Return Nothing
        ElseIf CStr(respEscalar) = "ERROR" Then
            Return Nothing
        End If
        ' A non-numeric or zero Id is also treated as no usable slot.
        If Not IsNumeric(respEscalar) Then Return Nothing
        actId = CInt(respEscalar)
        If actId = 0 Then Return Nothing ' No se ha encontrador un Id "temporal"
        ' An UPDATE rather than an INSERT: the placeholder row keeps its Id and only its data
        ' columns change.
        comandoSql = $"UPDATE Usuarios SET {camposValores} WHERE Id=@Id"
        listaParametros = New Dictionary(Of String, Object)
        With listaParametros
            .Add("@Nombre", eUsuario.Nombre)
            .Add("@NombreCorto", eUsuario.NombreCorto)
            .Add("@Iniciales", eUsuario.Iniciales)
            .Add("@Clave", eUsuario.Clave)
            .Add("@EjecutarPrograma", eUsuario.EjecutarPrograma)
            .Add("@EsMedico", eUsuario.EsMedico)
            .Add("@NumColegiado", eUsuario.NumColegiado)
            .Add("@EsAdministrador", eUsuario.EsAdministrador)
            .Add("@TieneAgenda", eUsuario.TieneAgenda)
            .Add("@Genero", eUsuario.Genero)
            .Add("@Activo", eUsuario.Activo)
            .Add("@AccesoFotos", eUsuario.AccesoFotos)
            .Add("@EsATS", eUsuario.EsATS)
            .Add("@FichaId", eUsuario.FichaId)
            .Add("@Notas", eUsuario.Notas)
            .Add("@Recetator", eUsuario.Recetator)
            .Add("@RecetatorEnPrograma", eUsuario.RecetatorEnPrograma)
            .Add("@AccesoOdontograma", eUsuario.AccesoOdontograma)
            .Add("@Id", actId)
        End With
        ' A positive count means the placeholder row was overwritten; only then does eUsuario get
        ' the new Id and the folder and sync steps run.
        respComando = EjecutarComando(ccMain, comandoSql, listaParametros, False)
        If respComando > 0 Then
            eUsuario.Id = actId
            ' Se debe crear la carpeta para el Recetator del médico
            If eUsuario.EsMedico And eUsuario.Recetator _
            And eUsuario.RecetatorEnPrograma Then
                Try
                    ' Assumes carpetaDatos ends with a path separator; e.g. for Id 12 the folder
                    ' is carpetaDatos plus "RecetatorUSB\12\".
                    Dim rutaRecetatorUsuario As String = carpetaDatos & $"RecetatorUSB\{eUsuario.Id}\"
                    Dim copiarArchivosNuevoUsuario As Boolean = False
                    ' A new folder is always filled from Base; an existing one is refilled only if
                    ' the user answers Yes, and otherwise its contents stay as they are.
                    If Not My.Computer.FileSystem.DirectoryExists(rutaRecetatorUsuario) Then
                        My.Computer.FileSystem.CreateDirectory(rutaRecetatorUsuario)
                        copiarArchivosNuevoUsuario = True
                    Else ' El directorio ya existe
                        Dim resp As DialogResult = MessageBox.Show("Ya existe la carpeta para el Recetator de este médico." & vbCrLf & "¿Desea sobreescribirla?",
                                                                   "Actualizando carpeta Recetator", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If resp = Windows.Forms.DialogResult.Yes Then copiarArchivosNuevoUsuario = True
                    End If
                    If copiarArchivosNuevoUsuario Then
                        ' Se copian los archivos desde la carpeta RecetatorUSB\Base
                        My.Computer.FileSystem.CopyDirectory(carpetaDatos & "RecetatorUSB\Base", rutaRecetatorUsuario, True)
                    End If
                Catch ex As Exception
                    ' A folder failure is shown and logged but does not change the result, because
                    ' the database row has already been written.
                    MsgBox("Se ha producido un error al crear el directorio de " _
                    & "Recetator del nuevo usuario.", vbCritical + vbOKOnly)
                    SalvarError("ClassUsuario :: InsertarUsuario :: Al crear los directorios de Recetator" & vbCrLf & ex.Message)
                End Try
            End If ' Fin del copiado e inicialización del Recetator del Médico
            ' Se debe escribir el usuario en la aplicación de Facturación también
            If facturacionPresente Then
                ' The sync is offered only when facturacionPresente is set, and answering No skips
                ' it entirely.
                If MessageBox.Show($"¿Desea actualizar el usuario en {GesFacProMini.nombreApp} también?", $"Traspasar usuario {GesFacProMini.nombreApp}",
                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim uFact As New GesFacProMini.ClassEntidadUsuario
                    With uFact
                        .Id = eUsuario.Id
                        ' The short name becomes the name there, and administrators map to Nivel 0
                        ' while everyone else gets 1.
                        .Nombre = eUsuario.NombreCorto
                        If eUsuario.EsAdministrador Then
                            .Nivel = 0
                        Else
                            .Nivel = 1
                        End If
                        .Clave = eUsuario.Clave
                        ' Id and the link field both carry this user's Id, so the two records
                        ' share the same key.
                        .IdUsuarioAppVinculada = eUsuario.Id
                        .Acceso = eUsuario.EjecutarPrograma
                        .Activo = eUsuario.Activo
                    End With
                    ' A sync failure is only reported; the method still returns True.
                    If Not GesFacProMini.ActualizarUsuario(uFact) Then
                        MsgBox(String.Format("No se ha podido actualizar el usuario en {0}", GesFacProMini.nombreApp), vbCritical + vbOKOnly)
                    End If
                End If
            End If
            res = True
        End If
        Return res
    End Function

    ''' <summary>
    ''' Same flow as InsertarUsuario but writes to eUsuario.Id directly; if no row has that Id,
    ''' nothing changes and it returns False without touching folders or the sync.
    ''' </summary>
    Public Function ActualizarUsuario() As Boolean
        Dim res As Boolean = False
        comandoSql = $"UPDATE Usuarios SET {camposValores} WHERE Id=@Id"
        listaParametros = New Dictionary(Of String, Object)
        With listaParametros
            .Add("@Nombre", eUsuario.Nombre)
            .Add("@NombreCorto", eUsuario.NombreCorto)
            .Add("@Iniciales", eUsuario.Iniciales)
            .Add("@Clave", eUsuario.Clave)
            .Add("@EjecutarPrograma", eUsuario.EjecutarPrograma)
            .Add("@EsMedico", eUsuario.EsMedico)
            .Add("@NumColegiado", eUsuario.NumColegiado)
            .Add("@EsAdministrador", eUsuario.EsAdministrador)
            .Add("@TieneAgenda", eUsuario.TieneAgenda)
            .Add("@Genero", eUsuario.Genero)
            .Add("@Activo", eUsuario.Activo)
            .Add("@AccesoFotos", eUsuario.AccesoFotos)
            .Add("@EsATS", eUsuario.EsATS)
            .Add("@FichaId", eUsuario.FichaId)
            .Add("@Notas", eUsuario.Notas)
            .Add("@Recetator", eUsuario.Recetator)
            .Add("@RecetatorEnPrograma", eUsuario.RecetatorEnPrograma)
            .Add("@AccesoOdontograma", eUsuario.AccesoOdontograma)
            .Add("@Id", eUsuario.Id)
        End With
        respComando = EjecutarComando(ccMain, comandoSql, listaParametros, False)
        ' Runs only when a row was actually updated, so the folder and sync steps never act on a
        ' missing user.
        If respComando > 0 Then
            ' Se debe crear la carpeta para el Recetator del médico
            If eUsuario.EsMedico And eUsuario.Recetator _
            And eUsuario.RecetatorEnPrograma Then
                Try
                    ' Same folder rule as on insert: create and fill when absent, ask before
                    ' refilling when present.
                    Dim rutaRecetatorUsuario As String = carpetaDatos & $"RecetatorUSB\{eUsuario.Id}\"
                    Dim copiarArchivosNuevoUsuario As Boolean = False
                    If Not My.Computer.FileSystem.DirectoryExists(rutaRecetatorUsuario) Then
                        My.Computer.FileSystem.CreateDirectory(rutaRecetatorUsuario)
                        copiarArchivosNuevoUsuario = True
                    Else ' El directorio ya existe
                        Dim resp As DialogResult = MessageBox.Show("Ya existe la carpeta para el Recetator de este médico." & vbCrLf & "¿Desea sobreescribirla?",
                                                                   "Actualizando carpeta Recetator", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If resp = Windows.Forms.DialogResult.Yes Then copiarArchivosNuevoUsuario = True
                    End If
                    If copiarArchivosNuevoUsuario Then
                        ' Se copian los archivos desde la carpeta RecetatorUSB\Base
                        My.Computer.FileSystem.CopyDirectory(carpetaDatos & "RecetatorUSB\Base", rutaRecetatorUsuario, True)
                    End If
                Catch ex As Exception
                    MsgBox("Se ha producido un error al crear el directorio de " _
                    & "Recetator del usuario.", vbCritical + vbOKOnly)
                    SalvarError("ClassUsuario :: ActualizarUsuario :: Al crear los directorios de Recetator" & vbCrLf & ex.Message)
                End Try
            End If ' Fin del copiado e inicialización del Recetator del Médico
            ' Se ha actualizado el registro en la base de datos de Odontogest,
            ' ahora ha de actualizarse el usuario en Facturación si es preciso.
            If facturacionPresente Then
                If MessageBox.Show($"¿Desea actualizar el usuario en {GesFacProMini.nombreApp} también?", $"Traspasar usuario {GesFacProMini.nombreApp}",
                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim uFact As New GesFacProMini.ClassEntidadUsuario
                    With uFact
                        .Id = eUsuario.Id
                        .Nombre = eUsuario.NombreCorto
                        If eUsuario.EsAdministrador Then
                            .Nivel = 0
                        Else
                            .Nivel = 1
                        End If
                        .Clave = eUsuario.Clave
                        .IdUsuarioAppVinculada = eUsuario.Id
                        .Acceso = eUsuario.EjecutarPrograma
                        .Activo = eUsuario.Activo
                    End With
                    If Not GesFacProMini.ActualizarUsuario(uFact) Then
                        MsgBox(String.Format("No se ha podido actualizar el usuario en {0}", GesFacProMini.nombreApp), vbCritical + vbOKOnly)
                    End If
                End If
            End If
            ' Success here depends only on the local UPDATE; folder or sync problems never turn it
            ' into False.
            res = True
        End If
        Return res
    End Function

    ''' <summary>
    ''' Pass evitarPropioRegistro True when editing, so the user's own row is not counted as its own
    ''' duplicate.
    ''' </summary>
    Public Function ComprobarExistencia(evitarPropioRegistro As Boolean) As Boolean
        ' Comprueba si ya existe en la tabla Usuarios algún usuario con el mismo
        ' nombre, nombre corto o iniciales
        ' Devuelve False si no hay ningún duplicado y True en caso contrario
        Dim res As Boolean = True
        comandoSql = "SELECT COUNT(Id) FROM Usuarios WHERE "
        If evitarPropioRegistro Then
            ' The opening parenthesis groups the three ORs, giving "(Id<>@Id) AND
            ' ((Nombre=@Nombre) OR ...)"; without it AND would bind only to the Nombre test and
            ' the user's own row could match on NombreCorto or Iniciales.
            comandoSql &= "(Id<>@Id) AND ("
        End If
        comandoSql &= "(Nombre=@Nombre) OR (NombreCorto=@NombreCorto) OR (Iniciales=@Iniciales)"
        If evitarPropioRegistro Then
            comandoSql &= ")"
        End If
        listaParametros = New Dictionary(Of String, Object)
        With listaParametros
            ' @Id is added only when the query contains it, so the parameters always match the SQL
            ' text.
            If evitarPropioRegistro Then .Add("@Id", eUsuario.Id)
            .Add("@Nombre", eUsuario.Nombre)
            .Add("@NombreCorto", eUsuario.NombreCorto)
            .Add("@Iniciales", eUsuario.Iniciales)
        End With
        respEscalar = EjecutarEscalar(ccMain, comandoSql, listaParametros)
        If respEscalar IsNot Nothing AndAlso IsNumeric(respEscalar) Then
            ' Any count other than 0, even 1, counts as a clash on name, short name or initials.
            If CInt(respEscalar) = 0 Then
                res = False
            End If
        End If
        Return res
    End Function

    ''' <summary>
    ''' E.g. when editing user 4 who is the only administrator, idEvitar 4 gives a count of 0 and
    ''' False, so that user may keep the flag; when creating a user, pass 0.
    ''' </summary>
    Public Function ComprobarExistenciaAdministrador(idEvitar As Integer) As Boolean
        ' Comprueba si ya existe un usuario con nivel Administrador, debiendo por lo tanto
        ' ser único (en nuestra aplicación). 
        ' Si no se desea evitar ninguno, establecer idEvitar en 0.
        ' Devuelve True si ya existía un Administrador y False en caso contrario
        comandoSql = "SELECT COUNT(Id) FROM Usuarios WHERE " _
                     & "(EsAdministrador=@p1) AND (Id<>@p2)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@p1", True)
        listaParametros.Add("@p2", idEvitar)
        respEscalar = EjecutarEscalar(ccMain, comandoSql, listaParametros)
        ' A failed or non-numeric query returns False here, the opposite of ComprobarExistencia,
        ' so an error does not block the administrator flag.
        If respEscalar IsNot Nothing AndAlso IsNumeric(respEscalar) Then
            If CInt(respEscalar) > 0 Then
                Return True
            End If
        End If
        Return False
    End Function
End Class
