''' <summary>
''' Holds only an id and a timestamp for a deleted entry.
''' </summary>
Public Class ClassEntidadAsientoBorrado
    Public Sub New()
        ' **************************************************
        ' Inicializa variables
        ' **************************************************
        ' --- Inicializar las propiedades con valores por defecto si conviene
        _Id = 0
        ' Unlike the item dates, this keeps the full current time, not just the day.
        _Fecha = Now
    End Sub

    ' --- Declaración de las propiedades de la entidad
    Private _Id As Integer
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Private _Fecha As DateTime
    Public Property Fecha() As DateTime
        Get
            Return _Fecha
        End Get
        Set(ByVal value As DateTime)
            _Fecha = value
        End Set
    End Property

End Class
