''' <summary>
''' Capa de datos de la entidad TarjetaRegalo
''' </summary>
''' <remarks></remarks>
Public Class ClassEntidadTarjetaRegalo

    Private _Id As Integer = 0
    Public Property Id As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other text fields, this one has no initializer, so it is Nothing rather than an
    ''' empty string until set.
    ''' </summary>
    Private _NumTarjeta As String
    Public Property NumTarjeta As String
        Get
            Return _NumTarjeta
        End Get
        Set(ByVal value As String)
            _NumTarjeta = value
        End Set
    End Property

    Private _IdCliente As Integer = 0
    Public Property IdCliente As Integer
        Get
            Return _IdCliente
        End Get
        Set(ByVal value As Integer)
            _IdCliente = value
        End Set
    End Property

    Private _IdFactura As Integer = 0
    Public Property IdFactura As Integer
        Get
            Return _IdFactura
        End Get
        Set(ByVal value As Integer)
            _IdFactura = value
        End Set
    End Property

    ''' <summary>
    ''' ToShortDateString turns today's date into text, which is then implicitly converted back to a
    ''' Date. The result is today's date at midnight, and both steps depend on the current culture's
    ''' short date format.
    ''' </summary>
    Private _Alta As Date = Now.ToShortDateString
    Public Property Alta As Date
        Get
            Return _Alta
        End Get
        Set(ByVal value As Date)
            _Alta = value
        End Set
    End Property

    ''' <summary>
    ''' AddMonths(6) moves the date six calendar months ahead, clamping the day to the end of the
    ''' target month, so a card created on the 31st expires on the last day of that later month. The
    ''' same text round trip then drops the time of day.
    ''' </summary>
    Private _Vencimiento As Date = Now.AddMonths(6).ToShortDateString
    Public Property Vencimiento As Date
        Get
            Return _Vencimiento
        End Get
        Set(ByVal value As Date)
            _Vencimiento = value
        End Set
    End Property

    Private _Importe As Single = 0
    Public Property Importe As Single
        Get
            Return _Importe
        End Get
        Set(ByVal value As Single)
            _Importe = value
        End Set
    End Property

    ''' <summary>
    ''' Saldo is stored apart from Importe; nothing here keeps it at or below Importe or lowers it
    ''' when Aplicacion is set.
    ''' </summary>
    Private _Saldo As Single = 0
    Public Property Saldo As Single
        Get
            Return _Saldo
        End Get
        Set(ByVal value As Single)
            _Saldo = value
        End Set
    End Property

    Private _Beneficiario As String = ""
    Public Property Beneficiario As String
        Get
            Return _Beneficiario
        End Get
        Set(ByVal value As String)
            _Beneficiario = value
        End Set
    End Property


    ''' <summary>
    ''' Starts at zero on every new object and is not checked against Saldo in this class.
    ''' </summary>
    Private _Aplicacion As Single = 0
    ''' <summary>
    ''' Campo temporal que guarda el importe de la tarjeta que se aplicará al documento pendiente de facturar
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Aplicacion As Single
        Get
            Return _Aplicacion
        End Get
        Set(ByVal value As Single)
            _Aplicacion = value
        End Set
    End Property

End Class
