''' <summary>
''' Holds one detail row as plain get/set properties that only store values, with a constructor that
''' sets every property to zero or an empty string.
''' </summary>
Public Class ClassEntidadBonoDetalle
    Private _Id As Integer
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(value As Integer)
            _Id = value
        End Set
    End Property
    Private _IdBono As Integer
    Public Property IdBono() As Integer
        Get
            Return _IdBono
        End Get
        Set(value As Integer)
            _IdBono = value
        End Set
    End Property
    Private _IdItem As Integer
    Public Property IdItem() As Integer
        Get
            Return _IdItem
        End Get
        Set(value As Integer)
            _IdItem = value
        End Set
    End Property
    Private _Item As String
    Public Property Item() As String
        Get
            Return _Item
        End Get
        Set(value As String)
            _Item = value
        End Set
    End Property
    Private _NumSesiones As Integer
    Public Property NumSesiones() As Integer
        Get
            Return _NumSesiones
        End Get
        Set(value As Integer)
            _NumSesiones = value
        End Set
    End Property
    ''' <summary>
    ''' Single is a 32-bit floating-point type, so PrecioSesion, Importe and TipoImpuesto each keep
    ''' only about seven significant digits.
    ''' </summary>
    Private _PrecioSesion As Single
    Public Property PrecioSesion() As Single
        Get
            Return _PrecioSesion
        End Get
        Set(value As Single)
            _PrecioSesion = value
        End Set
    End Property
    Private _Importe As Single
    ''' <summary>
    ''' Importe is stored as given. Nothing here computes it from NumSesiones and PrecioSesion, so a
    ''' caller that changes either of those must set Importe as well.
    ''' </summary>
    Public Property Importe() As Single
        Get
            Return _Importe
        End Get
        Set(value As Single)
            _Importe = value
        End Set
    End Property
    Private _TipoImpuesto As Single
    Public Property TipoImpuesto() As Single
        Get
            Return _TipoImpuesto
        End Get
        Set(value As Single)
            _TipoImpuesto = value
        End Set
    End Property
    Private _NumSesionesRestantes As Integer
    ''' <summary>
    ''' NumSesionesRestantes is independent of NumSesiones. The setter accepts any Integer,
    ''' including negatives and values above NumSesiones.
    ''' </summary>
    Public Property NumSesionesRestantes() As Integer
        Get
            Return _NumSesionesRestantes
        End Get
        Set(value As Integer)
            _NumSesionesRestantes = value
        End Set
    End Property

    ''' <summary>
    ''' Item starts as an empty string rather than Nothing, so string calls on a newly built
    ''' instance do not fail on a null reference.
    ''' </summary>
    Public Sub New()
        Id = 0
        IdBono = 0
        IdItem = 0
        Item = ""
        NumSesiones = 0
        PrecioSesion = 0
        Importe = 0
        TipoImpuesto = 0
        NumSesionesRestantes = 0
    End Sub
End Class
