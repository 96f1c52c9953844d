''' <summary>
''' Holds one invoice document: header values, amounts, links to other records by integer Id, three
''' DataTable objects of lines and a list of ClassBaseImponible entries. Every property is a plain
''' stored value. Totals, the pending amount and the retention are never computed from the lines
''' here, so callers must keep them consistent. The constructor gives a usable header at once: the
''' current year's last two digits, the current date and time, customer 1 named "CONTADO", and user
''' and operator 1. It leaves the three tables and the list as Nothing, so code must assign them
''' before reading rows or items. The default customer matches the one ClassEntidadCliente's
''' constructor builds.
''' </summary>
Public Class ClassEntidadFactura
    Private _Id As Integer
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(value As Integer)
            _Id = value
        End Set
    End Property
    ''' <summary>
    ''' Anyo is a String, not a number, so it keeps the exact text it is given, such as the
    ''' two-character suffix the constructor sets.
    ''' </summary>
    Private _Anyo As String
    Public Property Anyo() As String
        Get
            Return _Anyo
        End Get
        Set(value As String)
            _Anyo = value
        End Set
    End Property
    ''' <summary>
    ''' NumDocumento and NumFactura are separate strings that both start empty. Nothing here builds
    ''' either one from the other or from Anyo.
    ''' </summary>
    Private _NumDocumento As String
    Public Property NumDocumento() As String
        Get
            Return _NumDocumento
        End Get
        Set(value As String)
            _NumDocumento = value
        End Set
    End Property
    Private _NumFactura As String
    Public Property NumFactura() As String
        Get
            Return _NumFactura
        End Get
        Set(value As String)
            _NumFactura = value
        End Set
    End Property
    ''' <summary>
    ''' Fecha keeps the full date and time, unlike the date-only defaults in ClassEntidadCliente.
    ''' </summary>
    Private _Fecha As Date
    Public Property Fecha() As Date
        Get
            Return _Fecha
        End Get
        Set(value As Date)
            _Fecha = value
        End Set
    End Property
    Private _IdCliente As Integer
    Public Property IdCliente() As Integer
        Get
            Return _IdCliente
        End Get
        Set(value As Integer)
            _IdCliente = value
        End Set
    End Property
    Private _Cliente As String
    Public Property Cliente() As String
        Get
            Return _Cliente
        End Get
        Set(value As String)
            _Cliente = value
        End Set
    End Property
    Private _NotasPrivadas As String
    Public Property NotasPrivadas() As String
        Get
            Return _NotasPrivadas
        End Get
        Set(value As String)
            _NotasPrivadas = value
        End Set
    End Property
    Private _NotasPublicas As String
    Public Property NotasPublicas() As String
        Get
            Return _NotasPublicas
        End Get
        Set(value As String)
            _NotasPublicas = value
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
    Private _IdOperario As Integer
    Public Property IdOperario() As Integer
        Get
            Return _IdOperario
        End Get
        Set(value As Integer)
            _IdOperario = value
        End Set
    End Property
    Private _Concepto As String
    Public Property Concepto() As String
        Get
            Return _Concepto
        End Get
        Set(value As String)
            _Concepto = value
        End Set
    End Property
    ''' <summary>
    ''' Total, Pendiente and Retencion are stored, not calculated. With PorRetencion at 15 on a base
    ''' of 200, Retencion stays whatever was assigned rather than becoming 30.
    ''' </summary>
    Private _Total As Single
    Public Property Total() As Single
        Get
            Return _Total
        End Get
        Set(value As Single)
            _Total = value
        End Set
    End Property
    Private _Pendiente As Single
    Public Property Pendiente() As Single
        Get
            Return _Pendiente
        End Get
        Set(value As Single)
            _Pendiente = value
        End Set
    End Property
    Private _PorDescuento As Single
    Public Property PorDescuento() As Single
        Get
            Return _PorDescuento
        End Get
        Set(value As Single)
            _PorDescuento = value
        End Set
    End Property
    Private _PorRetencion As Single
    Public Property PorRetencion() As Single
        Get
            Return _PorRetencion
        End Get
        Set(value As Single)
            _PorRetencion = value
        End Set
    End Property
    Private _Retencion As Single
    Public Property Retencion() As Single
        Get
            Return _Retencion
        End Get
        Set(value As Single)
            _Retencion = value
        End Set
    End Property
    ''' <summary>
    ''' IdRectificativa and IdRectificada both start at 0 and are set independently. No check here
    ''' links the two invoices they refer to.
    ''' </summary>
    Private _IdRectificativa As Integer
    Public Property IdRectificativa() As Integer
        Get
            Return _IdRectificativa
        End Get
        Set(value As Integer)
            _IdRectificativa = value
        End Set
    End Property
    Private _IdRectificada As Integer
    Public Property IdRectificada() As Integer
        Get
            Return _IdRectificada
        End Get
        Set(value As Integer)
            _IdRectificada = value
        End Set
    End Property
    Private _Recibo As Boolean
    Public Property Recibo() As Boolean
        Get
            Return _Recibo
        End Get
        Set(value As Boolean)
            _Recibo = value
        End Set
    End Property
    Private _EsAnticipo As Boolean
    Public Property EsAnticipo() As Boolean
        Get
            Return _EsAnticipo
        End Get
        Set(value As Boolean)
            _EsAnticipo = value
        End Set
    End Property
    ''' <summary>
    ''' TotalSinAA is held apart from Total and is not derived from it in this class.
    ''' </summary>
    Private _TotalSinAA As Single
    Public Property TotalSinAA() As Single
        Get
            Return _TotalSinAA
        End Get
        Set(value As Single)
            _TotalSinAA = value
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
    Private _IdTarjeta As Integer
    Public Property IdTarjeta() As Integer
        Get
            Return _IdTarjeta
        End Get
        Set(value As Integer)
            _IdTarjeta = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning a DataTable stores the reference. Rows added or removed through this property
    ''' therefore also appear in the caller's table, and the reverse holds too.
    ''' </summary>
    Private _LineasDocumento As DataTable
    Public Property LineasDocumento() As DataTable
        Get
            Return _LineasDocumento
        End Get
        Set(value As DataTable)
            _LineasDocumento = value
        End Set
    End Property
    Private _ImporteContable As Single
    Public Property ImporteContable() As Single
        Get
            Return _ImporteContable
        End Get
        Set(value As Single)
            _ImporteContable = value
        End Set
    End Property
    ''' <summary>
    ''' The list is held by reference in the same way. One list object can be handed to
    ''' ClassEntidadImpresion.ListaBasesImponibles without copying, and changes then show in both.
    ''' </summary>
    Private _ListaBasesImponibles As List(Of ClassBaseImponible)
    Public Property ListaBasesImponibles() As List(Of ClassBaseImponible)
        Get
            Return _ListaBasesImponibles
        End Get
        Set(value As List(Of ClassBaseImponible))
            _ListaBasesImponibles = value
        End Set
    End Property
    Private _LineasTratamientos As DataTable
    Public Property LineasTratamientos() As DataTable
        Get
            Return _LineasTratamientos
        End Get
        Set(value As DataTable)
            _LineasTratamientos = value
        End Set
    End Property
    Private _LineasPreEstablecidas As DataTable
    Public Property LineasPreEstablecidas() As DataTable
        Get
            Return _LineasPreEstablecidas
        End Get
        Set(value As DataTable)
            _LineasPreEstablecidas = value
        End Set
    End Property

    Public Sub New()
        Id = 0
        ' Mid turns the Integer year into text and takes it from the third character on. A
        ' four-digit year thus yields its last two digits as a string.
        Anyo = Mid(Now.Year, 3)
        NumDocumento = ""
        NumFactura = ""
        ' Now includes the time of day, so two invoices built a moment apart get different Fecha
        ' values.
        Fecha = Now
        IdCliente = 1
        Cliente = "CONTADO"
        NotasPrivadas = ""
        NotasPublicas = ""
        IdUsuario = 1
        IdOperario = 1
        Concepto = ""
        Total = 0
        Pendiente = 0
        PorDescuento = 0
        PorRetencion = 0
        Retencion = 0
        IdRectificativa = 0
        IdRectificada = 0
        Recibo = False
        EsAnticipo = False
        TotalSinAA = 0
        IdBono = 0
        IdTarjeta = 0
        ' Reading Rows or Count on these tables, or on the list below, before a caller assigns
        ' them throws a NullReferenceException.
        LineasDocumento = Nothing
        ImporteContable = 0
        ListaBasesImponibles = Nothing
        LineasTratamientos = Nothing
        LineasPreEstablecidas = Nothing
    End Sub
End Class
