''' <summary>
''' Clase que permite mantener los valores de un paciente
''' </summary>
''' <remarks></remarks>
Public Class ClassEntidadPaciente
    ''' <summary>
    ''' PacienteCp and PacienteHc are Integers starting at 0, so a fresh instance cannot be told
    ''' apart from one whose values were really set to 0.
    ''' </summary>
    Public Property PacienteCp() As Integer = 0
    Public Property PacienteHc() As Integer = 0
    Public Property PacienteNif() As String = ""
    Public Property PacienteNombre() As String = ""
    Public Property PacienteApellidos() As String = ""
    Public Property PacienteDireccion() As String = ""
    ''' <summary>
    ''' PacienteCpostal is a String, unlike the Integer PacienteCp, so any leading zeros in it are
    ''' kept.
    ''' </summary>
    Public Property PacienteCpostal() As String = ""
    Public Property PacienteLocalidad() As String = ""
    Public Property PacienteProvincia() As String = ""
    Public Property PacienteTelefono() As String = ""
    Public Property PacienteCorreoE() As String = ""
    ''' <summary>
    ''' Assigning Nothing to a Date gives Date.MinValue, not a null, so an unset PacienteFechaN or
    ''' PacienteFultAct holds that value.
    ''' </summary>
    Public Property PacienteFechaN() As Date = Nothing
    Public Property PacienteProfesion() As String = ""
    Public Property PacienteFultAct() As Date = Nothing
    Public Property PacienteNotas() As String = ""
    ''' <summary>
    ''' There are four separate alert strings, each empty until assigned.
    ''' </summary>
    Public Property PacienteAlerta1() As String = ""
    Public Property PacienteAlerta2() As String = ""
    Public Property PacienteAlerta3() As String = ""
    Public Property PacienteAlerta4() As String = ""
    Public Property PacienteMovil() As String = ""
    Public Property PacienteSexo() As String = ""
    Public Property PacienteCorreoConsentimiento() As Boolean = False
    ''' <summary>
    ''' The Id integers from here on start at 0 when no value is assigned.
    ''' </summary>
    Public Property PacienteAseguradoraId() As Integer = 0
    Public Property PacienteMedicoId() As Integer = 0
    Public Property PacienteTutorId() As Integer = 0
    Public Property PacienteAntecedentes() As String = ""
    Public Property PacienteCuentaId() As Integer = 0
End Class
