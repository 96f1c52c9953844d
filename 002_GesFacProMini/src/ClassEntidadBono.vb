''' <summary>
''' Holds one bono record in memory: its number, customer, concept, amount, date, linked invoice Id
''' and an optional detail table. Each property reads and writes its private field directly, with no
''' checks. A new instance starts with zero Ids and amount, empty strings, today's date and no
''' detail, so an Id of 0 marks a bono that has not been saved or linked.
''' </summary>
Public Class ClassEntidadBono
    Private _Id As Integer
    Private _NumBono As String
    Private _IdCliente As Integer
    Private _Concepto As String
    Private _Importe As Single
    Private _Fecha As Date
    Private _IdFactura As Integer
    Private _Detalle As DataTable
    Sub New()
        Me.Id = 0
        Me.NumBono = ""
        Me.IdCliente = 0
        Me.Concepto = ""
        Me.Importe = 0
        ' Only the date part of the current moment is kept, parsed back through the current
        ' culture.
        Me.Fecha = CDate(Now.ToShortDateString)
        Me.IdFactura = 0
        ' A freshly built object has no detail table, so callers must check for Nothing before
        ' reading rows.
        Me.Detalle = Nothing
    End Sub

    Public Property Id As Integer
        Get
            Return Me._Id
        End Get
        Set(value As Integer)
            Me._Id = value
        End Set
    End Property

    Public Property NumBono As String
        Get
            Return Me._NumBono
        End Get
        Set(value As String)
            Me._NumBono = value
        End Set
    End Property

    Public Property IdCliente As Integer
        Get
            Return Me._IdCliente
        End Get
        Set(value As Integer)
            Me._IdCliente = value
        End Set
    End Property

    Public Property Concepto As String
        Get
            Return Me._Concepto
        End Get
        Set(value As String)
            Me._Concepto = value
        End Set
    End Property

    Public Property Importe As Single
        Get
            Return Me._Importe
        End Get
        Set(value As Single)
            Me._Importe = value
        End Set
    End Property

    Public Property Fecha As Date
        Get
            Return Me._Fecha
        End Get
        Set(value As Date)
            Me._Fecha = value
        End Set
    End Property

    Public Property IdFactura As Integer
        Get
            Return Me._IdFactura
        End Get
        Set(value As Integer)
            Me._IdFactura = value
        End Set
    End Property

    Public Property Detalle As DataTable
        Get
            Return Me._Detalle
        End Get
        Set(value As DataTable)
            Me._Detalle = value
        End Set
    End Property

End Class
