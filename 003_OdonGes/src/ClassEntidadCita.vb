''' <summary>
''' Holds one appointment as plain auto-properties. It covers the day, the start and end times both
''' as strings (HoraI, HoraF) and as Dates (HoraInicio, HoraFinal), patient, Motivo, Titular and
''' contact data, EstadoId, Sms, an Intervalo, and the bounds and minute count of an unavailable
''' span. Every Date starts at Date's default value, every Integer at 0 and every String empty.
''' </summary>
Public Class ClassEntidadCita
    Public Property Id() As Integer = 0
    Public Property Fecha() As Date = Nothing
    Public Property HoraI() As String = ""
    Public Property HoraF() As String = ""
    Public Property Paciente() As String = ""
    Public Property PacienteId() As Integer = 0
    Public Property Motivo() As String = ""
    Public Property MotivoId() As String = ""
    Public Property TitularId() As Integer = 0
    Public Property Telefono() As String = ""
    Public Property Movil() As String = ""
    Public Property Notas() As String = ""
    Public Property EstadoId() As Integer = 0
    Public Property Sms() As String = ""
    Public Property Titular() As String = ""
    Public Property TitularEsMedico() As Boolean = False
    Public Property Intervalo() As Integer = 0
    Public Property HoraInicio() As Date = Nothing
    Public Property HoraFinal() As Date = Nothing
    Public Property HoraInicioIntervaloNoDisponibles() As Date = Nothing
    Public Property HoraFinalIntervaloNoDisponibles() As Date = Nothing
    Public Property MinutosIntervaloHorasNoDisponibles() As Integer = 0
End Class
