''' <summary>
''' Gathers what a printed document needs: a ListaTitular SortedList, document type and numbers,
''' line rows, notes, percentages, totals, the ClassBaseImponible list and a date. The properties
''' only store values. Several share names and types with ClassEntidadFactura, and the same
''' DataTable or list objects can be passed in from it, but nothing in this class copies or
''' recalculates them. The constructor leaves ListaTitular, Lineas and ListaBasesImponibles as
''' Nothing, so each must be assigned before use.
''' </summary>
Public Class ClassEntidadImpresion
    ''' <summary>
    ''' A SortedList keeps its entries ordered by key, so enumerating ListaTitular returns them in
    ''' key order whatever the insertion order. Adding a duplicate key throws.
    ''' </summary>
    Private _ListaTitular As SortedList
    Public Property ListaTitular() As SortedList
        Get
            Return _ListaTitular
        End Get
        Set(value As SortedList)
            _ListaTitular = value
        End Set
    End Property
    Private _TipoDoc As String
    Public Property TipoDoc() As String
        Get
            Return _TipoDoc
        End Get
        Set(value As String)
            _TipoDoc = value
        End Set
    End Property
    Private _Documento As String
    Public Property Documento() As String
        Get
            Return _Documento
        End Get
        Set(value As String)
            _Documento = value
        End Set
    End Property
    ''' <summary>
    ''' TipoDoc, Documento and Factura are independent strings, and nothing here relates one to
    ''' another.
    ''' </summary>
    Private _Factura As String
    Public Property Factura() As String
        Get
            Return _Factura
        End Get
        Set(value As String)
            _Factura = value
        End Set
    End Property
    Private _Lineas As DataTable
    Public Property Lineas() As DataTable
        Get
            Return _Lineas
        End Get
        Set(value As DataTable)
            _Lineas = value
        End Set
    End Property
    Private _Notas As String
    Public Property Notas() As String
        Get
            Return _Notas
        End Get
        Set(value As String)
            _Notas = value
        End Set
    End Property
    ''' <summary>
    ''' PorDescuento and PorRetencion are kept only as given. This class applies neither to Total or
    ''' Pendiente.
    ''' </summary>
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
    Private _ListaBasesImponibles As List(Of ClassBaseImponible)
    Public Property ListaBasesImponibles() As List(Of ClassBaseImponible)
        Get
            Return _ListaBasesImponibles
        End Get
        Set(value As List(Of ClassBaseImponible))
            _ListaBasesImponibles = value
        End Set
    End Property
    Private _Fecha As Date
    Public Property Fecha() As Date
        Get
            Return _Fecha
        End Get
        Set(value As Date)
            _Fecha = value
        End Set
    End Property

    Public Sub New()
        ListaTitular = Nothing
        TipoDoc = ""
        Documento = ""
        Factura = ""
        Lineas = Nothing
        Notas = ""
        PorDescuento = 0
        PorRetencion = 0
        Total = 0
        Pendiente = 0
        ListaBasesImponibles = Nothing
        ' Fecha starts at the current date and time, as in ClassEntidadFactura, rather than at the
        ' date of any invoice it is filled from.
        Fecha = Now
    End Sub

End Class
