''' <summary>
''' Clase que representa el contenido de una línea de artículo
''' </summary>
''' <remarks></remarks>
Public Class ClassEntidadLinea

    ''' <summary>
    ''' A property declared without an access modifier is Public in Visual Basic. The same applies
    ''' to LineaAlbaranPrincipal.
    ''' </summary>
    Private _Id As Integer = 0
    ''' <summary>
    ''' Identificador único de la línea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Id As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Private _IdDocumento As Integer = 0
    ''' <summary>
    ''' Identificador del documento al que está asociado 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdDocumento As Integer
        Get
            Return _IdDocumento
        End Get
        Set(ByVal value As Integer)
            _IdDocumento = value
        End Set
    End Property

    Private _IdArticulo As Integer = 0
    ''' <summary>
    ''' Identificador del artículo utilizado como docente de la línea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdArticulo As Integer
        Get
            Return _IdArticulo
        End Get
        Set(ByVal value As Integer)
            _IdArticulo = value
        End Set
    End Property

    Private _Codigo As String = ""
    ''' <summary>
    ''' Código odbc del artículo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Codigo As String
        Get
            Return _Codigo
        End Get
        Set(ByVal value As String)
            _Codigo = value
        End Set
    End Property

    Private _Concepto As String = ""
    ''' <summary>
    ''' Descripción corta del artículo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Concepto As String
        Get
            Return _Concepto
        End Get
        Set(ByVal value As String)
            _Concepto = value
        End Set
    End Property

    ''' <summary>
    ''' Single allows fractional quantities, while Stock and StockMinimo below are Integer and hold
    ''' whole units only.
    ''' </summary>
    Private _Cantidad As Single = 0
    ''' <summary>
    ''' Cantidad de unidades utilizadas de esta línea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Cantidad As Single
        Get
            Return _Cantidad
        End Get
        Set(ByVal value As Single)
            _Cantidad = value
        End Set
    End Property

    Private _PC As Single = 0
    ''' <summary>
    ''' Precio de compra del artículo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PC As Single
        Get
            Return _PC
        End Get
        Set(ByVal value As Single)
            _PC = value
        End Set
    End Property

    ''' <summary>
    ''' Stored when the line is recorded. This class never refreshes it, so later price changes to
    ''' the article do not reach it.
    ''' </summary>
    Private _PVP As Single = 0
    ''' <summary>
    ''' Precio de venta del artículo en el momento de registrar la linea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PVP As Single
        Get
            Return _PVP
        End Get
        Set(ByVal value As Single)
            _PVP = value
        End Set
    End Property

    Private _Descuento As Single = 0
    ''' <summary>
    ''' Porcentaje de descuento aplicado a esta línea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Descuento As Single
        Get
            Return _Descuento
        End Get
        Set(ByVal value As Single)
            _Descuento = value
        End Set
    End Property

    Private _Impuesto As Single = 0
    ''' <summary>
    ''' Porcentaje de impuesto aplicado a esta línea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Impuesto As Single
        Get
            Return _Impuesto
        End Get
        Set(ByVal value As Single)
            _Impuesto = value
        End Set
    End Property

    ''' <summary>
    ''' Importe is not recalculated here. Changing Cantidad, PVP, Descuento or Impuesto leaves it as
    ''' it was, so the caller must set it again.
    ''' </summary>
    Private _Importe As Single = 0
    ''' <summary>
    ''' Cantidad en euros de la aportación de esta línea al documento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Importe As Single
        Get
            Return _Importe
        End Get
        Set(ByVal value As Single)
            _Importe = value
        End Set
    End Property

    Private _Detalles As String = ""
    ''' <summary>
    ''' Comentario largo sobre la linea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Detalles As String
        Get
            Return _Detalles
        End Get
        Set(ByVal value As String)
            _Detalles = value
        End Set
    End Property


    Private _IdOperario As Integer = 0
    ''' <summary>
    ''' Identificador del operario al que está asignada esta línea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdOperario As Integer
        Get
            Return _IdOperario
        End Get
        Set(ByVal value As Integer)
            _IdOperario = value
        End Set
    End Property

    ''' <summary>
    ''' ControlStock, Stock and StockMinimo are values taken at the moment of the sale. Nothing here
    ''' reads the article again to update them.
    ''' </summary>
    Private _ControlStock As Boolean = False
    ''' <summary>
    ''' Booleana que recoge si en el momento de la venta se aplicó control de stock a este artículo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ControlStock As Boolean
        Get
            Return _ControlStock
        End Get
        Set(ByVal value As Boolean)
            _ControlStock = value
        End Set
    End Property

    Private _Stock As Integer = 0
    ''' <summary>
    ''' Stock del artículo registrado en el momento de la linea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Stock As Integer
        Get
            Return _Stock
        End Get
        Set(ByVal value As Integer)
            _Stock = value
        End Set
    End Property

    Private _StockMinimo As Integer = 0
    ''' <summary>
    ''' Stock mínimo registrado en el momento de la linea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property StockMinimo As Integer
        Get
            Return _StockMinimo
        End Get
        Set(ByVal value As Integer)
            _StockMinimo = value
        End Set
    End Property


    ''' <summary>
    ''' Only 0 and 1 have a meaning. Byte accepts values up to 255, and nothing here rejects the
    ''' others.
    ''' </summary>
    Private _Tipo As Byte = 0
    ''' <summary>
    ''' Identificador de tipo de linea. 1=Línea de otros conceptos. 0=Línea normal
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Tipo As Byte
        Get
            Return _Tipo
        End Get
        Set(ByVal value As Byte)
            _Tipo = value
        End Set
    End Property

    ''' <summary>
    ''' IdAlbaran and LineaAlbaranPrincipal are set independently. Nothing here checks that they
    ''' agree with each other.
    ''' </summary>
    Private _IdAlbaran As Integer = 0
    ''' <summary>
    ''' Identificador del documento en el que se ha servido esta linea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdAlbaran As Integer
        Get
            Return _IdAlbaran
        End Get
        Set(ByVal value As Integer)
            _IdAlbaran = value
        End Set
    End Property

    Private _LineaAlbaranPrincipal As Boolean = False
    ''' <summary>
    ''' Booleana que detalla si esta línea utilizada en el albarán es la principal o la pendiente por servir
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property LineaAlbaranPrincipal As Boolean
        Get
            Return _LineaAlbaranPrincipal
        End Get
        Set(ByVal value As Boolean)
            _LineaAlbaranPrincipal = value
        End Set
    End Property


    ''' <summary>
    ''' IdBonoDetalle and ContraIdBonoDetalle have opposite roles: the first names the bono that
    ''' travels with the line, and the second the bono that paid it. Both start at 0, and nothing
    ''' prevents a line from carrying both.
    ''' </summary>
    Private _IdBonoDetalle As Integer = 0
    ''' <summary>
    ''' Identificador del bono que acompaña a esta linea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdBonoDetalle As Integer
        Get
            Return _IdBonoDetalle
        End Get
        Set(ByVal value As Integer)
            _IdBonoDetalle = value
        End Set
    End Property

    Private _ContraIdBonoDetalle As Integer = 0
    ''' <summary>
    ''' Identificador del bono que ha pagado esta linea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ContraIdBonoDetalle As Integer
        Get
            Return _ContraIdBonoDetalle
        End Get
        Set(ByVal value As Integer)
            _ContraIdBonoDetalle = value
        End Set
    End Property

    ''' <summary>
    ''' Only the id is stored here; the card itself is neither loaded nor checked in this class.
    ''' </summary>
    Private _IdTarjetaRegalo As Integer = 0
    ''' <summary>
    ''' Identificador de la tarjeta regalo que acompaña a esta linea
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdTarjetaRegalo As Integer
        Get
            Return _IdTarjetaRegalo
        End Get
        Set(ByVal value As Integer)
            _IdTarjetaRegalo = value
        End Set
    End Property


    ''' <summary>
    ''' IdReferencia and Referencia below are set separately, and neither one is derived from the
    ''' other.
    ''' </summary>
    Private _IdReferencia As Integer = 0
    ''' <summary>
    ''' Identificador de la linea del documento antecesor.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdReferencia As Integer
        Get
            Return _IdReferencia
        End Get
        Set(ByVal value As Integer)
            _IdReferencia = value
        End Set
    End Property


    Private _Referencia As String = ""
    ''' <summary>
    ''' Código del documento antecesor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Referencia As String
        Get
            Return _Referencia
        End Get
        Set(ByVal value As String)
            _Referencia = value
        End Set
    End Property

End Class
