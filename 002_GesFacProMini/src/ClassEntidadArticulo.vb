''' <summary>
''' Data holder for one stock item. The fields have no validation and no link to the database.
''' </summary>
Public Class ClassEntidadArticulo

    ''' <summary>
    ''' Sets every backing field, so a new instance never holds Nothing in its String fields and
    ''' each field has a known starting value. The values that matter most are the ones that differ
    ''' from the type defaults: IdAlmacen, IdFamilia and IdSubfamilia start at 1, and ControlStock
    ''' starts at True.
    ''' </summary>
    Public Sub New()
        ' **************************************************
        ' Inicializa variables
        ' **************************************************
        ' --- Inicializar las propiedades con valores por defecto si conviene
        _Id = 0
        ' Each String field starts as an empty string rather than Nothing, so callers can compare
        ' it or call string methods on it without a null check.
        _Codigo = ""
        ' The literal 1 fits in Byte, so this assignment cannot overflow. A new item points at
        ' warehouse 1 until the caller sets another value.
        _IdAlmacen = 1
        _Descripcion = ""
        _Stock = 0
        ' Family and subfamily both start at 1 rather than 0. Each setter stores whatever it is
        ' given, so nothing here ties the subfamily to the family.
        _IdFamilia = 1
        _IdSubfamilia = 1
        ' The four sale prices, the cost and both tax rates below all start at zero. The Integer
        ' literal 0 widens to Single with no loss.
        _PVP1 = 0
        _PVP2 = 0
        _PVP3 = 0
        _PVP4 = 0
        _PC = 0
        _IgicVenta = 0
        _IgicCompra = 0
        _Detalles = ""
        _Ubicacion = ""
        ' The short date text is converted back to Date, so the time part is dropped and the value
        ' is midnight of the current day.
        _FechaModificacion = Now.ToShortDateString
        ' The image, web and similar-items texts are stored exactly as set, with no format check.
        _Imagen = ""
        _Web = ""
        ' Obsoleto is False by default, while ControlStock further down is the only Boolean that
        ' starts True.
        _Obsoleto = False
        _Similares = ""
        _UltimoProveedor = ""
        _ControlStock = True
        ' The minimum stock starts at 0. The class never compares it with Stock, so any alert for
        ' low stock has to be worked out by the caller.
        _StockMinimo = 0
        _Tipo = 0
        ' This default date is built from its year, month and day when
        ' the object is built.
        _FechaUltimaCompra = New Date(1969, 5, 17)
        ' The last-purchase document number and id start blank and zero, while FechaUltimaCompra
        ' gets its fixed date above. The setters update the three fields one at a time, so the
        ' class does not keep them consistent.
        _NumDocUltimaCompra = ""
        _IdUltimaCompra = 0
        ' IdReferencia and Referencia start at 0 and empty and are set separately.
        _IdReferencia = 0
        _Referencia = ""
    End Sub

    ' --- Declaración de las propiedades de la entidad
    Private _Id As Integer
    ''' <summary>
    ''' The setter stores any Integer, including zero and negative values, with no check that an
    ''' item with that id exists.
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Private _Codigo As String
    Public Property Codigo() As String
        Get
            Return _Codigo
        End Get
        Set(ByVal value As String)
            _Codigo = value
        End Set
    End Property

    ''' <summary>
    ''' Byte limits the warehouse id to 0 through 255; a larger value fails on assignment.
    ''' </summary>
    Private _IdAlmacen As Byte
    Public Property IdAlmacen() As Byte
        Get
            Return _IdAlmacen
        End Get
        Set(ByVal value As Byte)
            _IdAlmacen = value
        End Set
    End Property

    Private _Descripcion As String
    Public Property Descripcion() As String
        Get
            Return _Descripcion
        End Get
        Set(ByVal value As String)
            _Descripcion = value
        End Set
    End Property

    Private _Stock As Integer
    ''' <summary>
    ''' Stock accepts negative values and is not checked against StockMinimo or ControlStock when it
    ''' is set.
    ''' </summary>
    Public Property Stock() As Integer
        Get
            Return _Stock
        End Get
        Set(ByVal value As Integer)
            _Stock = value
        End Set
    End Property

    Private _IdFamilia As Integer
    Public Property IdFamilia() As Integer
        Get
            Return _IdFamilia
        End Get
        Set(ByVal value As Integer)
            _IdFamilia = value
        End Set
    End Property

    Private _IdSubfamilia As Integer
    Public Property IdSubfamilia() As Integer
        Get
            Return _IdSubfamilia
        End Get
        Set(ByVal value As Integer)
            _IdSubfamilia = value
        End Set
    End Property

    ''' <summary>
    ''' Prices are Single, which keeps about seven significant digits. Values with many decimals can
    ''' drift when stored or summed.
    ''' </summary>
    Private _PVP1 As Single
    ''' <summary>
    ''' As a worked example of the drift, 0.1 stored here and later widened to Double reads back as
    ''' 0.100000001490116 rather than 0.1.
    ''' </summary>
    Public Property PVP1() As Single
        Get
            Return _PVP1
        End Get
        Set(ByVal value As Single)
            _PVP1 = value
        End Set
    End Property

    Private _PVP2 As Single
    Public Property PVP2() As Single
        Get
            Return _PVP2
        End Get
        Set(ByVal value As Single)
            _PVP2 = value
        End Set
    End Property

    Private _PVP3 As Single
    Public Property PVP3() As Single
        Get
            Return _PVP3
        End Get
        Set(ByVal value As Single)
            _PVP3 = value
        End Set
    End Property

    Private _PVP4 As Single
    Public Property PVP4() As Single
        Get
            Return _PVP4
        End Get
        Set(ByVal value As Single)
            _PVP4 = value
        End Set
    End Property

    Private _PC As Single
    Public Property PC() As Single
        Get
            Return _PC
        End Get
        Set(ByVal value As Single)
            _PC = value
        End Set
    End Property

    ''' <summary>
    ''' The tax rate is a bare Single. The class does not compute any tax from it or apply it to the
    ''' prices.
    ''' </summary>
    Private _IgicVenta As Single
    Public Property IgicVenta() As Single
        Get
            Return _IgicVenta
        End Get
        Set(ByVal value As Single)
            _IgicVenta = value
        End Set
    End Property

    Private _IgicCompra As Single
    Public Property IgicCompra() As Single
        Get
            Return _IgicCompra
        End Get
        Set(ByVal value As Single)
            _IgicCompra = value
        End Set
    End Property

    Private _Detalles As String
    Public Property Detalles() As String
        Get
            Return _Detalles
        End Get
        Set(ByVal value As String)
            _Detalles = value
        End Set
    End Property

    Private _Ubicacion As String
    Public Property Ubicacion() As String
        Get
            Return _Ubicacion
        End Get
        Set(ByVal value As String)
            _Ubicacion = value
        End Set
    End Property

    Private _FechaModificacion As Date
    ''' <summary>
    ''' Only the constructor drops the time of day. A Date assigned through this setter keeps its
    ''' time part unchanged.
    ''' </summary>
    Public Property FechaModificacion() As Date
        Get
            Return _FechaModificacion
        End Get
        Set(ByVal value As Date)
            _FechaModificacion = value
        End Set
    End Property

    Private _Imagen As String
    Public Property Imagen() As String
        Get
            Return _Imagen
        End Get
        Set(ByVal value As String)
            _Imagen = value
        End Set
    End Property

    Private _Web As String
    Public Property Web() As String
        Get
            Return _Web
        End Get
        Set(ByVal value As String)
            _Web = value
        End Set
    End Property

    Private _Obsoleto As Boolean
    Public Property Obsoleto() As Boolean
        Get
            Return _Obsoleto
        End Get
        Set(ByVal value As Boolean)
            _Obsoleto = value
        End Set
    End Property

    Private _Similares As String
    Public Property Similares() As String
        Get
            Return _Similares
        End Get
        Set(ByVal value As String)
            _Similares = value
        End Set
    End Property

    Private _UltimoProveedor As String
    Public Property UltimoProveedor() As String
        Get
            Return _UltimoProveedor
        End Get
        Set(ByVal value As String)
            _UltimoProveedor = value
        End Set
    End Property

    Private _ControlStock As Boolean
    ''' <summary>
    ''' This is only a flag that callers can read. Nothing in this class acts on it when Stock or
    ''' StockMinimo changes.
    ''' </summary>
    Public Property ControlStock() As Boolean
        Get
            Return _ControlStock
        End Get
        Set(ByVal value As Boolean)
            _ControlStock = value
        End Set
    End Property

    Private _StockMinimo As Integer
    Public Property StockMinimo() As Integer
        Get
            Return _StockMinimo
        End Get
        Set(ByVal value As Integer)
            _StockMinimo = value
        End Set
    End Property

    ''' <summary>
    ''' Byte, so Tipo ranges from 0 to 255. New items start at 0.
    ''' </summary>
    Private _Tipo As Byte
    Public Property Tipo() As Byte
        Get
            Return _Tipo
        End Get
        Set(ByVal value As Byte)
            _Tipo = value
        End Set
    End Property

    Private _FechaUltimaCompra As Date
    ''' <summary>
    ''' The setter accepts any Date, including values earlier than the constructor default.
    ''' </summary>
    Public Property FechaUltimaCompra() As Date
        Get
            Return _FechaUltimaCompra
        End Get
        Set(ByVal value As Date)
            _FechaUltimaCompra = value
        End Set
    End Property

    Private _NumDocUltimaCompra As String
    Public Property NumDocUltimaCompra() As String
        Get
            Return _NumDocUltimaCompra
        End Get
        Set(ByVal value As String)
            _NumDocUltimaCompra = value
        End Set
    End Property

    Private _IdUltimaCompra As Integer
    Public Property IdUltimaCompra() As Integer
        Get
            Return _IdUltimaCompra
        End Get
        Set(ByVal value As Integer)
            _IdUltimaCompra = value
        End Set
    End Property

    Private _IdReferencia As Integer
    Public Property IdReferencia() As Integer
        Get
            Return _IdReferencia
        End Get
        Set(ByVal value As Integer)
            _IdReferencia = value
        End Set
    End Property

    Private _Referencia As String
    ''' <summary>
    ''' The setter does not check Referencia against IdReferencia, so either one can change without
    ''' the other.
    ''' </summary>
    Public Property Referencia() As String
        Get
            Return _Referencia
        End Get
        Set(ByVal value As String)
            _Referencia = value
        End Set
    End Property

End Class
