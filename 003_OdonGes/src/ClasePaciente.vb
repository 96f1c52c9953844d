''' <summary>
''' Data-access class for patient rows in the PACIENTES table, built on ClassBD's shared command
''' text, parameter dictionary and execution helpers. Each method rebuilds comandoSql and
''' listaParametros from scratch, so calls don't share parameters, and then runs the command against
''' ccMain. Reads and writes go through the EntidadPaciente held on the instance, so a caller fills
''' the entity (at least PacienteCp for lookups and updates) before calling. Further helpers check
''' and assign the accounting account, check that a clinical-history number HC is unique, and
''' propose the next HC.
''' </summary>
Public Class ClasePaciente
    Inherits ClassBD

    ''' <summary>
    ''' Backing field for the patient entity that every query reads from and that InsertarPaciente
    ''' writes the new key back into.
    ''' </summary>
    Private _EntidadPaciente As ClassEntidadPaciente
    Public Property EntidadPaciente() As ClassEntidadPaciente
        Get
            Return _EntidadPaciente
        End Get
        Set(ByVal value As ClassEntidadPaciente)
            _EntidadPaciente = value
        End Set
    End Property

    Private ReadOnly campos As String = ""
    Private ReadOnly valores As String = ""
    Private ReadOnly camposValores As String = ""

    Public Sub New()
        ' Gives a fresh instance an empty entity, so property reads in the query methods don't hit
        ' Nothing before a caller assigns one.
        EntidadPaciente = New ClassEntidadPaciente
        campos = "HC, NIF, Nombre, Apellidos, Direccion, CPostal, Localidad, Provincia, Telefono, CorreoE, FechaN, Profesion, F_Ult_Act, Notas, Alerta1, Alerta2, Alerta3, Alerta4, Movil, Sexo, CorreoConsentimiento, AseguradoraId, MedicoId, TutorId, Antecedentes, CuentaId"
        valores = "@HC, @NIF, @Nombre, @Apellidos, @Direccion, @CPostal, @Localidad, @Provincia, @Telefono, @CorreoE, @FechaN, @Profesion, @F_Ult_Act, @Notas, @Alerta1, @Alerta2, @Alerta3, @Alerta4, @Movil, @Sexo, @CorreoConsentimiento, @AseguradoraId, @MedicoId, @TutorId, @Antecedentes, @CuentaId"
        camposValores = "HC=@HC, NIF=@NIF, Nombre=@Nombre, Apellidos=@Apellidos, Direccion=@Direccion, CPostal=@CPostal, Localidad=@Localidad, Provincia=@Provincia, Telefono=@Telefono, CorreoE=@CorreoE, FechaN=@FechaN, Profesion=@Profesion, F_Ult_Act=@F_Ult_Act, Notas=@Notas, Alerta1=@Alerta1, Alerta2=@Alerta2, Alerta3=@Alerta3, Alerta4=@Alerta4, Movil=@Movil, Sexo=@Sexo, CorreoConsentimiento=@CorreoConsentimiento, AseguradoraId=@AseguradoraId, MedicoId=@MedicoId, TutorId=@TutorId, Antecedentes=@Antecedentes, CuentaId=@CuentaId"
    End Sub

    Public Function ObtenerDatosPaciente() As DataRow
        ' Looks the row up by the key cp, so PacienteCp must already be set.
        Me.comandoSql = "SELECT * FROM PACIENTES WHERE cp=@cp"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@cp", Me.EntidadPaciente.PacienteCp)
        Return ObtenerRegistro(ccMain, Me.comandoSql, Me.listaParametros)
    End Function

    Public Function InsertarPaciente() As Boolean
        Dim respuesta As Boolean = False
        ' Expands to INSERT INTO PACIENTES (HC, NIF, …) VALUES (@HC, @NIF, …), pairing each column
        ' with its parameter by position.
        Me.comandoSql = String.Format("INSERT INTO PACIENTES ({0}) VALUES ({1});", campos, valores)
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@HC", Me.EntidadPaciente.PacienteHc)
        Me.listaParametros.Add("@NIF", Me.EntidadPaciente.PacienteNif)
        Me.listaParametros.Add("@Nombre", Me.EntidadPaciente.PacienteNombre)
        Me.listaParametros.Add("@Apellidos", Me.EntidadPaciente.PacienteApellidos)
        Me.listaParametros.Add("@Direccion", Me.EntidadPaciente.PacienteDireccion)
        Me.listaParametros.Add("@CPostal", Me.EntidadPaciente.PacienteCpostal)
        Me.listaParametros.Add("@Localidad", Me.EntidadPaciente.PacienteLocalidad)
        Me.listaParametros.Add("@Provincia", Me.EntidadPaciente.PacienteProvincia)
        Me.listaParametros.Add("@Telefono", Me.EntidadPaciente.PacienteTelefono)
        Me.listaParametros.Add("@CorreoE", Me.EntidadPaciente.PacienteCorreoE)
        Me.listaParametros.Add("@FechaN", Me.EntidadPaciente.PacienteFechaN)
        Me.listaParametros.Add("@Profesion", Me.EntidadPaciente.PacienteProfesion)
        ' The last-update column takes today's date as a short date string in the current culture,
        ' not a value from the entity.
        Me.listaParametros.Add("@F_Ult_Act", Now.ToShortDateString)
        Me.listaParametros.Add("@Notas", Me.EntidadPaciente.PacienteNotas)
        Me.listaParametros.Add("@Alerta1", Me.EntidadPaciente.PacienteAlerta1)
        Me.listaParametros.Add("@Alerta2", Me.EntidadPaciente.PacienteAlerta2)
        Me.listaParametros.Add("@Alerta3", Me.EntidadPaciente.PacienteAlerta3)
        Me.listaParametros.Add("@Alerta4", Me.EntidadPaciente.PacienteAlerta4)
        Me.listaParametros.Add("@Movil", Me.EntidadPaciente.PacienteMovil)
        Me.listaParametros.Add("@Sexo", Me.EntidadPaciente.PacienteSexo)
        Me.listaParametros.Add("@CorreoConsentimiento", Me.EntidadPaciente.PacienteCorreoConsentimiento)
        Me.listaParametros.Add("@AseguradoraId", Me.EntidadPaciente.PacienteAseguradoraId)
        Me.listaParametros.Add("@MedicoId", Me.EntidadPaciente.PacienteMedicoId)
        Me.listaParametros.Add("@TutorId", Me.EntidadPaciente.PacienteTutorId)
        Me.listaParametros.Add("@Antecedentes", Me.EntidadPaciente.PacienteAntecedentes)
        Me.listaParametros.Add("@CuentaId", Me.EntidadPaciente.PacienteCuentaId)
        ' Only the insert passes True as the fourth argument. The positive result is then treated
        ' as the new row's key.
        Me.respComando = EjecutarComando(ccMain, Me.comandoSql, Me.listaParametros, True)

        ' When the result is zero or negative, the entity's PacienteCp is left as it was and the
        ' method returns False.
        If Me.respComando > 0 Then
            Me.EntidadPaciente.PacienteCp = Me.respComando
            respuesta = True
        End If

        Return respuesta
    End Function

    Public Function ActualizarPaciente() As Boolean
        Dim respuesta As Boolean = False
        ' Rewrites every column listed in camposValores, so entity fields left empty overwrite
        ' stored values. cp itself is only used to pick the row.
        Me.comandoSql = String.Format("UPDATE PACIENTES SET {0} WHERE cp=@cp", Me.camposValores)
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@HC", Me.EntidadPaciente.PacienteHc)
        Me.listaParametros.Add("@NIF", Me.EntidadPaciente.PacienteNif)
        Me.listaParametros.Add("@Nombre", Me.EntidadPaciente.PacienteNombre)
        Me.listaParametros.Add("@Apellidos", Me.EntidadPaciente.PacienteApellidos)
        Me.listaParametros.Add("@Direccion", Me.EntidadPaciente.PacienteDireccion)
        Me.listaParametros.Add("@CPostal", Me.EntidadPaciente.PacienteCpostal)
        Me.listaParametros.Add("@Localidad", Me.EntidadPaciente.PacienteLocalidad)
        Me.listaParametros.Add("@Provincia", Me.EntidadPaciente.PacienteProvincia)
        Me.listaParametros.Add("@Telefono", Me.EntidadPaciente.PacienteTelefono)
        Me.listaParametros.Add("@CorreoE", Me.EntidadPaciente.PacienteCorreoE)
        Me.listaParametros.Add("@FechaN", Me.EntidadPaciente.PacienteFechaN)
        Me.listaParametros.Add("@Profesion", Me.EntidadPaciente.PacienteProfesion)
        Me.listaParametros.Add("@F_Ult_Act", Now.ToShortDateString)
        Me.listaParametros.Add("@Notas", Me.EntidadPaciente.PacienteNotas)
        Me.listaParametros.Add("@Alerta1", Me.EntidadPaciente.PacienteAlerta1)
        Me.listaParametros.Add("@Alerta2", Me.EntidadPaciente.PacienteAlerta2)
        Me.listaParametros.Add("@Alerta3", Me.EntidadPaciente.PacienteAlerta3)
        Me.listaParametros.Add("@Alerta4", Me.EntidadPaciente.PacienteAlerta4)
        Me.listaParametros.Add("@Movil", Me.EntidadPaciente.PacienteMovil)
        Me.listaParametros.Add("@Sexo", Me.EntidadPaciente.PacienteSexo)
        Me.listaParametros.Add("@CorreoConsentimiento", Me.EntidadPaciente.PacienteCorreoConsentimiento)
        Me.listaParametros.Add("@AseguradoraId", Me.EntidadPaciente.PacienteAseguradoraId)
        Me.listaParametros.Add("@MedicoId", Me.EntidadPaciente.PacienteMedicoId)
        Me.listaParametros.Add("@TutorId", Me.EntidadPaciente.PacienteTutorId)
        Me.listaParametros.Add("@Antecedentes", Me.EntidadPaciente.PacienteAntecedentes)
        Me.listaParametros.Add("@CuentaId", Me.EntidadPaciente.PacienteCuentaId)
        ' Added last because it only appears in the WHERE clause, not in camposValores.
        Me.listaParametros.Add("@cp", Me.EntidadPaciente.PacienteCp)
        Me.respComando = EjecutarComando(ccMain, Me.comandoSql, Me.listaParametros, False)

        ' Success means the command reported more than zero. If PacienteCp matches no row, the
        ' method returns False.
        If Me.respComando > 0 Then
            respuesta = True
        End If

        Return respuesta
    End Function

    ''' <summary>
    ''' Returns the cp of a patient already holding account cc, or 0 when none does. For example, if
    ''' patient cp 17 has CuentaId 430, passing 430 returns 17.
    ''' </summary>
    Public Function ComprobarDisponibilidadCuentaContable(cc As Integer) As Integer
        Me.comandoSql = "SELECT cp FROM PACIENTES WHERE CuentaId=@P_CuentaId"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@P_CuentaId", cc)

        Me.respEscalar = EjecutarEscalar(ccMain, comandoSql, listaParametros)

        ' A null, non-numeric or non-positive result all map to 0, which callers can read as
        ' "account free".
        If (Not IsNothing(respEscalar)) AndAlso IsNumeric(respEscalar) AndAlso CInt(respEscalar) > 0 Then
            Return CInt(Me.respEscalar)
        Else
            Return 0
        End If
    End Function

    Public Function ActualizarCuentaContable(cc As Integer) As Boolean
        ' Changes only the account of the patient whose PacienteCp is set on the entity.
        Me.comandoSql = "UPDATE PACIENTES SET CuentaId=@P_CuentaId WHERE cp=@P_cp"
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@P_CuentaId", cc)
        Me.listaParametros.Add("@P_cp", Me.EntidadPaciente.PacienteCp)

        ' Success requires exactly one affected row. Zero rows, or any other count, returns False.
        If EjecutarComando(ccMain, Me.comandoSql, Me.listaParametros, False) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' idEvitar = -1 checks the whole table. Any other value excludes that cp, so a patient being
    ''' edited does not clash with its own HC.
    ''' </summary>
    Public Function ComprobarNumeroHistoriaClinicaUnico(numeroHC As Integer, idEvitar As Integer) As Boolean
        Me.listaParametros = New Dictionary(Of String, Object)
        Me.listaParametros.Add("@P_HC", numeroHC)

        If idEvitar = -1 Then
            Me.comandoSql = "SELECT COUNT(cp) FROM PACIENTES WHERE HC=@P_HC"
        Else
            ' With numeroHC 120 and idEvitar 5, a count of 1 means some other patient already uses
            ' 120, so the method returns False.
            Me.comandoSql = "SELECT COUNT(cp) FROM PACIENTES WHERE (HC=@P_HC) AND (cp<>@P_cp)"
            Me.listaParametros.Add("@P_cp", idEvitar)
        End If

        Me.respEscalar = EjecutarEscalar(ccMain, comandoSql, listaParametros)

        ' Only a positive numeric count makes the number a duplicate. A null or non-numeric result
        ' is treated as unique.
        If (Not IsNothing(respEscalar)) AndAlso IsNumeric(respEscalar) AndAlso CInt(respEscalar) > 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function ObtenerNumeroHistoriaClinica() As Integer
        ' The next number is computed from the current maximum HC. No parameters are passed, so
        ' Nothing goes to the helper.
        Me.comandoSql = "SELECT MAX(HC) AS NUMHC FROM PACIENTES"
        Me.respEscalar = EjecutarEscalar(ccMain, comandoSql, Nothing)

        ' A null or non-numeric maximum falls to the Else branch and yields -1 rather than a
        ' number.
        If (Not IsNothing(respEscalar)) AndAlso IsNumeric(respEscalar) Then
            ' A maximum of 0 starts numbering at 1. Otherwise the result is max + 1, so a maximum
            ' of 41 gives 42.
            If CInt(Me.respEscalar) = 0 Then
                Return 1
            Else
                Return CInt(Me.respEscalar) + 1
            End If
        Else
            ' -1 signals that no usable maximum was read, so callers should check for it before
            ' using the result as an HC.
            Return -1
        End If
    End Function

End Class
