''' <summary>
''' Carries one user's record as auto-properties: Id, names, Iniciales, Clave, NumColegiado,
''' FichaId, notes, and a series of Boolean role and access flags such as EsMedico, EsAdministrador
''' and AccesoOdontograma. Every flag starts False, every string empty and both integers at 0.
''' </summary>
Public Class ClassEntidadUsuario
    Public Property Id() As Integer = 0
    Public Property Nombre() As String = ""
    Public Property NombreCorto() As String = ""
    Public Property Iniciales() As String = ""
    Public Property Clave() As String = ""
    Public Property EjecutarPrograma() As Boolean = False
    Public Property EsMedico() As Boolean = False
    Public Property NumColegiado() As String = ""
    Public Property EsAdministrador() As Boolean = False
    Public Property TieneAgenda() As Boolean = False
    Public Property Genero() As Boolean = False
    Public Property Activo() As Boolean = False
    Public Property AccesoFotos() As Boolean = False
    Public Property EsATS() As Boolean = False
    Public Property FichaId() As Integer = 0
    Public Property Notas() As String = ""
    Public Property Recetator() As Boolean = False
    Public Property RecetatorEnPrograma() As Boolean = False
    Public Property AccesoOdontograma() As Boolean = False
End Class
