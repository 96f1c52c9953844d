''' <summary>
''' Stores one customer record as plain properties, each backed by a private field, with no
''' validation and no derived values. The constructor fills every property, so a new instance is
''' already the record with Id 1 named "CONTADO": it is active, has FormaPago and TipoPVP at 1, and
''' has every amount at 0. ClassEntidadFactura's constructor uses the same Id 1 and "CONTADO" as its
''' default customer. Callers load or edit a customer by overwriting these properties after
''' construction. The three Importe totals and the two Anticipo amounts are held as separate values,
''' and none is computed from another here.
''' </summary>
Public Class ClassEntidadCliente
    Private _Id As Integer
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(value As Integer)
            _Id = value
        End Set
    End Property
    Private _Nif As String
    Public Property Nif() As String
        Get
            Return _Nif
        End Get
        Set(value As String)
            _Nif = value
        End Set
    End Property
    Private _NombreRazon As String
    Public Property NombreRazon() As String
        Get
            Return _NombreRazon
        End Get
        Set(value As String)
            _NombreRazon = value
        End Set
    End Property
    Private _NombreComercial As String
    Public Property NombreComercial() As String
        Get
            Return _NombreComercial
        End Get
        Set(value As String)
            _NombreComercial = value
        End Set
    End Property
    Private _Telefono As String
    Public Property Telefono() As String
        Get
            Return _Telefono
        End Get
        Set(value As String)
            _Telefono = value
        End Set
    End Property
    Private _Movil As String
    Public Property Movil() As String
        Get
            Return _Movil
        End Get
        Set(value As String)
            _Movil = value
        End Set
    End Property
    Private _Direccion As String
    Public Property Direccion() As String
        Get
            Return _Direccion
        End Get
        Set(value As String)
            _Direccion = value
        End Set
    End Property
    Private _Localidad As String
    Public Property Localidad() As String
        Get
            Return _Localidad
        End Get
        Set(value As String)
            _Localidad = value
        End Set
    End Property
    Private _Postal As String
    Public Property Postal() As String
        Get
            Return _Postal
        End Get
        Set(value As String)
            _Postal = value
        End Set
    End Property
    Private _Provincia As String
    Public Property Provincia() As String
        Get
            Return _Provincia
        End Get
        Set(value As String)
            _Provincia = value
        End Set
    End Property
    Private _Correo As String
    Public Property Correo() As String
        Get
            Return _Correo
        End Get
        Set(value As String)
            _Correo = value
        End Set
    End Property
    Private _Usuario As String
    Public Property Usuario() As String
        Get
            Return _Usuario
        End Get
        Set(value As String)
            _Usuario = value
        End Set
    End Property
    Private _Clave As String
    Public Property Clave() As String
        Get
            Return _Clave
        End Get
        Set(value As String)
            _Clave = value
        End Set
    End Property
    ''' <summary>
    ''' FormaPago is a Byte, so it holds only 0 to 255. Assigning a larger Integer fails at the
    ''' conversion with an overflow exception.
    ''' </summary>
    Private _FormaPago As Byte
    Public Property FormaPago() As Byte
        Get
            Return _FormaPago
        End Get
        Set(value As Byte)
            _FormaPago = value
        End Set
    End Property
    Private _Observaciones As String
    Public Property Observaciones() As String
        Get
            Return _Observaciones
        End Get
        Set(value As String)
            _Observaciones = value
        End Set
    End Property
    ''' <summary>
    ''' FechaAlta and FechaModificacion are full Date values. The constructor gives them a date with
    ''' no time part, but the setter keeps any time a caller passes.
    ''' </summary>
    Private _FechaAlta As Date
    Public Property FechaAlta() As Date
        Get
            Return _FechaAlta
        End Get
        Set(value As Date)
            _FechaAlta = value
        End Set
    End Property
    Private _FechaModificacion As Date
    Public Property FechaModificacion() As Date
        Get
            Return _FechaModificacion
        End Get
        Set(value As Date)
            _FechaModificacion = value
        End Set
    End Property
    Private _Activo As Boolean
    Public Property Activo() As Boolean
        Get
            Return _Activo
        End Get
        Set(value As Boolean)
            _Activo = value
        End Set
    End Property
    Private _TitularExtra As String
    Public Property TitularExtra() As String
        Get
            Return _TitularExtra
        End Get
        Set(value As String)
            _TitularExtra = value
        End Set
    End Property
    ''' <summary>
    ''' TipoPVP has the same 0 to 255 Byte range as FormaPago and also starts at 1.
    ''' </summary>
    Private _TipoPVP As Byte
    Public Property TipoPVP() As Byte
        Get
            Return _TipoPVP
        End Get
        Set(value As Byte)
            _TipoPVP = value
        End Set
    End Property
    ''' <summary>
    ''' Descuento is stored without any range check, and nothing in this class applies it to an
    ''' amount.
    ''' </summary>
    Private _Descuento As Single
    Public Property Descuento() As Single
        Get
            Return _Descuento
        End Get
        Set(value As Single)
            _Descuento = value
        End Set
    End Property
    ''' <summary>
    ''' AnticipoDebe and AnticipoHaber are kept separately, and no balance between them is computed
    ''' here.
    ''' </summary>
    Private _AnticipoDebe As Single
    Public Property AnticipoDebe() As Single
        Get
            Return _AnticipoDebe
        End Get
        Set(value As Single)
            _AnticipoDebe = value
        End Set
    End Property
    Private _AnticipoHaber As Single
    Public Property AnticipoHaber() As Single
        Get
            Return _AnticipoHaber
        End Get
        Set(value As Single)
            _AnticipoHaber = value
        End Set
    End Property
    Private _Alerta As String
    Public Property Alerta() As String
        Get
            Return _Alerta
        End Get
        Set(value As String)
            _Alerta = value
        End Set
    End Property
    Private _IdAppVinculada As Integer
    Public Property IdAppVinculada() As Integer
        Get
            Return _IdAppVinculada
        End Get
        Set(value As Integer)
            _IdAppVinculada = value
        End Set
    End Property
    Private _IdUsuario As Integer
    Public Property IdUsuario() As Integer
        Get
            Return _IdUsuario
        End Get
        Set(value As Integer)
            _IdUsuario = value
        End Set
    End Property
    Private _ImporteFacturado As Single
    Public Property ImporteFacturado() As Single
        Get
            Return _ImporteFacturado
        End Get
        Set(value As Single)
            _ImporteFacturado = value
        End Set
    End Property
    Private _ImporteCobrado As Single
    Public Property ImporteCobrado() As Single
        Get
            Return _ImporteCobrado
        End Get
        Set(value As Single)
            _ImporteCobrado = value
        End Set
    End Property
    ''' <summary>
    ''' ImportePendiente is not derived from ImporteFacturado and ImporteCobrado. With 100 invoiced
    ''' and 40 collected, it holds whatever was last assigned, not 60, so a caller that updates
    ''' either amount must set it too.
    ''' </summary>
    Private _ImportePendiente As Single
    Public Property ImportePendiente() As Single
        Get
            Return _ImportePendiente
        End Get
        Set(value As Single)
            _ImportePendiente = value
        End Set
    End Property

    Public Sub New()
        ' With Id 1 and NombreRazon "CONTADO", an unfilled instance stands for that existing
        ' record rather than an unsaved one. ClassEntidadFactura and ClassEntidadBonoDetalle
        ' differ here, since their Id starts at 0.
        Id = 1
        Nif = ""
        NombreRazon = "CONTADO"
        NombreComercial = ""
        Telefono = ""
        Movil = ""
        Direccion = ""
        Localidad = ""
        Postal = ""
        Provincia = ""
        Correo = ""
        Usuario = ""
        Clave = ""
        FormaPago = 1
        Observaciones = ""
        ' ToShortDateString produces a string that is implicitly converted back to Date using the
        ' current culture, which drops the time. A call at 15:42 stores the current day at 00:00.
        FechaAlta = Now.ToShortDateString
        FechaModificacion = Now.ToShortDateString
        ' Activo starts True, so a new customer counts as active unless a caller clears it.
        Activo = True
        TitularExtra = ""
        TipoPVP = 1
        Descuento = 0
        AnticipoDebe = 0
        AnticipoHaber = 0
        Alerta = ""
        IdAppVinculada = 0
        ' IdUsuario starts at 0 here, while ClassEntidadFactura starts its own IdUsuario at 1.
        IdUsuario = 0
        ImporteFacturado = 0
        ImporteCobrado = 0
        ImportePendiente = 0
    End Sub
End Class
