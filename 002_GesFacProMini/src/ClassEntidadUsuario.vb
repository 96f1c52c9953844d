''' <summary>
''' Capa de datos de la entidad Usuario
''' </summary>
''' <remarks></remarks>
Public Class ClassEntidadUsuario

    Private _Id As Integer = 0
    Public Property Id As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Private _Nombre As String = ""
    Public Property Nombre As String
        Get
            Return _Nombre
        End Get
        Set(ByVal value As String)
            _Nombre = value
        End Set
    End Property

    ''' <summary>
    ''' New users start at level 1 unless a caller assigns another value.
    ''' </summary>
    Private _Nivel As Byte = 1
    Public Property Nivel As Byte
        Get
            Return _Nivel
        End Get
        Set(ByVal value As Byte)
            _Nivel = value
        End Set
    End Property

    Private _Clave As String = ""
    Public Property Clave As String
        Get
            Return _Clave
        End Get
        Set(ByVal value As String)
            _Clave = value
        End Set
    End Property

    ''' <summary>
    ''' No initializer, so it starts at zero. Being an Integer, it can only hold whole percentages:
    ''' a 7.5 cannot be kept, and an implicit conversion from a fractional value rounds it.
    ''' </summary>
    Private _PorComision As Integer
    Public Property PorComision As Integer
        Get
            Return _PorComision
        End Get
        Set(ByVal value As Integer)
            _PorComision = value
        End Set
    End Property


    ''' <summary>
    ''' Acceso and Activo below are independent flags that both default to True. Turning one off
    ''' leaves the other unchanged.
    ''' </summary>
    Private _Acceso As Boolean = True
    Public Property Acceso As Boolean
        Get
            Return _Acceso
        End Get
        Set(ByVal value As Boolean)
            _Acceso = value
        End Set
    End Property

    Private _Activo As Boolean = True
    Public Property Activo As Boolean
        Get
            Return _Activo
        End Get
        Set(ByVal value As Boolean)
            _Activo = value
        End Set
    End Property

    ''' <summary>
    ''' Same text round trip as other date defaults: today's short date string is parsed back into a
    ''' Date at midnight, using the current culture.
    ''' </summary>
    Private _FechaClave As Date = Now.ToShortDateString
    Public Property FechaClave As Date
        Get
            Return _FechaClave
        End Get
        Set(ByVal value As Date)
            _FechaClave = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True for every new object until a caller sets it otherwise.
    ''' </summary>
    Private _IncentivarVenta As Boolean = True
    Public Property IncentivarVenta As Boolean
        Get
            Return _IncentivarVenta
        End Get
        Set(ByVal value As Boolean)
            _IncentivarVenta = value
        End Set
    End Property


    ''' <summary>
    ''' Zero until assigned, so a user with no linked account keeps 0 here.
    ''' </summary>
    Private _IdUsuarioAppVinculada As Integer = 0
    Public Property IdUsuarioAppVinculada As Integer
        Get
            Return _IdUsuarioAppVinculada
        End Get
        Set(ByVal value As Integer)
            _IdUsuarioAppVinculada = value
        End Set
    End Property


End Class
