''' <summary>
''' Clase con la capa de datos de la entidad Presupuesto
''' </summary>
''' <remarks></remarks>
Public Class ClassEntidadPresupuesto

    Private _Id As Integer = 0
    ''' <summary>
    ''' Now.Year is implicitly turned into its four-digit text and Mid keeps it from the third
    ''' character on, so a document created in year 2031 gets "31". The value is taken once, when
    ''' the object is built, and does not follow a later change to Fecha.
    ''' </summary>
    Private _Anyo As String = Mid(Now.Year, 3)
    ''' <summary>
    ''' Stays empty until a caller assigns a number; nothing in this class derives it from Anyo or
    ''' Id.
    ''' </summary>
    Private _NumDocumento As String = ""
    ''' <summary>
    ''' Captured at construction with the time of day included. An object kept alive across midnight
    ''' keeps the earlier day unless Fecha is reassigned.
    ''' </summary>
    Private _Fecha As Date = Now
    ''' <summary>
    ''' The default client id and the "CONTADO" name below form a pair. Setting one property never
    ''' updates the other, so a caller changing the client must set both.
    ''' </summary>
    Private _IdCliente As Integer = 1
    Private _Cliente As String = "CONTADO"
    Private _NotasPrivadas As String = ""
    Private _NotasPublicas As String = ""
    Private _IdUsuario As Integer = 1
    Private _Concepto As String = ""
    ''' <summary>
    ''' Total is held as a plain stored value. Nothing here recalculates it from LineasDocumento or
    ''' ListaBasesImponibles, so it only matches the lines if the caller keeps it in step.
    ''' </summary>
    Private _Total As Single = 0
    Private _PorDescuento As Single = 0
    Private _PorRetencion As Single = 0

    ''' <summary>
    ''' Both tables and the list start as Nothing. Callers must check for Nothing, or assign a
    ''' container first, before reading rows or items.
    ''' </summary>
    Private _LineasDocumento As DataTable = Nothing
    Private _ListaBasesImponibles As List(Of ClassBaseImponible) = Nothing
    Private _LineasTratamientos As DataTable = Nothing

    ''' <summary>
    ''' Zero until assigned, which lets callers tell an object that was never given an identifier
    ''' from one that was.
    ''' </summary>
    Public Property Id As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Public Property Anyo As String
        Get
            Return _Anyo
        End Get
        Set(ByVal value As String)
            _Anyo = value
        End Set
    End Property

    Public Property NumDocumento As String
        Get
            Return _NumDocumento
        End Get
        Set(ByVal value As String)
            _NumDocumento = value
        End Set
    End Property

    Public Property Fecha As Date
        Get
            Return _Fecha
        End Get
        Set(ByVal value As Date)
            _Fecha = value
        End Set
    End Property

    Public Property IdCliente As Integer
        Get
            Return _IdCliente
        End Get
        Set(ByVal value As Integer)
            _IdCliente = value
        End Set
    End Property

    Public Property Cliente As String
        Get
            Return _Cliente
        End Get
        Set(ByVal value As String)
            _Cliente = value
        End Set
    End Property

    Public Property NotasPrivadas As String
        Get
            Return _NotasPrivadas
        End Get
        Set(ByVal value As String)
            _NotasPrivadas = value
        End Set
    End Property

    Public Property NotasPublicas As String
        Get
            Return _NotasPublicas
        End Get
        Set(ByVal value As String)
            _NotasPublicas = value
        End Set
    End Property

    Public Property IdUsuario As Integer
        Get
            Return _IdUsuario
        End Get
        Set(ByVal value As Integer)
            _IdUsuario = value
        End Set
    End Property

    Public Property Concepto As String
        Get
            Return _Concepto
        End Get
        Set(ByVal value As String)
            _Concepto = value
        End Set
    End Property

    ''' <summary>
    ''' Single keeps about seven significant digits, so sums of many line amounts can carry small
    ''' rounding differences.
    ''' </summary>
    Public Property Total As Single
        Get
            Return _Total
        End Get
        Set(ByVal value As Single)
            _Total = value
        End Set
    End Property


    Public Property PorDescuento As Single
        Get
            Return _PorDescuento
        End Get
        Set(ByVal value As Single)
            _PorDescuento = value
        End Set
    End Property

    Public Property PorRetencion As Single
        Get
            Return _PorRetencion
        End Get
        Set(ByVal value As Single)
            _PorRetencion = value
        End Set
    End Property


    ''' <summary>
    ''' Contenedor con todas las lineas del documento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LineasDocumento As DataTable
        Get
            ' Returns the stored reference, so rows added or edited through it change the table
            ' this object holds.
            Return _LineasDocumento
        End Get
        Set(ByVal value As DataTable)
            _LineasDocumento = value
        End Set
    End Property

    ''' <summary>
    ''' Lista con todos los impuestos que existen en las lineas del documento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ListaBasesImponibles As List(Of ClassBaseImponible)
        Get
            ' Items added through the returned list are seen by every holder of the same
            ' reference.
            Return _ListaBasesImponibles
        End Get
        Set(ByVal value As List(Of ClassBaseImponible))
            _ListaBasesImponibles = value
        End Set
    End Property

    ''' <summary>
    ''' Lista de tratamientos que es necesario restar a su sesión cuando se finaliza un servicio
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LineasTratamientos As DataTable
        Get
            ' Shares the same Nothing default as the other containers until a table is assigned.
            Return _LineasTratamientos
        End Get
        Set(ByVal value As DataTable)
            _LineasTratamientos = value
        End Set
    End Property

End Class
