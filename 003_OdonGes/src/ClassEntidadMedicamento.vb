''' <summary>
''' Clase que permite mantener los valores de un medicamento
''' </summary>
''' <remarks></remarks>
Public Class ClassEntidadMedicamento
    ''' <summary>
    ''' Text fields start as empty strings, so an unset field is never Nothing.
    ''' </summary>
    Public Property Id() As Integer = 0
    Public Property Nombre() As String = ""
    Public Property Rmo() As Boolean = False
    Public Property Modo() As String = ""
    Public Property Datos() As String = ""
    Public Property Caracteristicas() As String = ""
    Public Property Multi() As String = ""
End Class
