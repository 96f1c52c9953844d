''' <summary>
''' Clase que representa un movimiento del detalle de los documentos
''' </summary>
''' <remarks></remarks>
Public Class ClassEntidadMovimiento

    ' _______________________________________________________

    Private _Id As Integer = 0
    ''' <summary>
    ''' Identificador único del movimiento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    ''' <summary>
    ''' IdDocumento and IdCierre both start at 0 and nothing in this class fills them; the caller
    ''' must assign them.
    ''' </summary>
    Private _IdDocumento As Integer = 0
    ''' <summary>
    ''' Identificador del documento al que está asociado 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdDocumento() As Integer
        Get
            Return _IdDocumento
        End Get
        Set(ByVal value As Integer)
            _IdDocumento = value
        End Set
    End Property

    Private _IdCierre As Integer = 0
    ''' <summary>
    ''' Identificador del cierre al que está asociado 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdCierre() As Integer
        Get
            Return _IdCierre
        End Get
        Set(ByVal value As Integer)
            _IdCierre = value
        End Set
    End Property

    ''' <summary>
    ''' Byte limits terminal ids to 0 to 255, and converting a larger Integer into it throws
    ''' OverflowException. If nothing is assigned, the movement is attributed to terminal 1.
    ''' </summary>
    Private _IdTPV As Byte = 1
    ''' <summary>
    ''' Identificador del TPV donde se ha realizado el movimiento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdTPV() As Byte
        Get
            Return _IdTPV
        End Get
        Set(ByVal value As Byte)
            _IdTPV = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to user 1, not 0, so a movement never starts without a user id.
    ''' </summary>
    Private _IdUsuario As Integer = 1
    ''' <summary>
    ''' Identificador del usuario con quien se ha realizado el movimiento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdUsuario() As Integer
        Get
            Return _IdUsuario
        End Get
        Set(ByVal value As Integer)
            _IdUsuario = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the gift card dates, this keeps the time of day. It is taken when the object is
    ''' created, not when it is stored.
    ''' </summary>
    Private _Fecha As Date = Now
    ''' <summary>
    ''' Fecha del movimiento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Fecha() As Date
        Get
            Return _Fecha
        End Get
        Set(ByVal value As Date)
            _Fecha = value
        End Set
    End Property

    Private _Importe As Single = 0
    ''' <summary>
    ''' Cantidad en euros que se mueve
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Importe() As Single
        Get
            Return _Importe
        End Get
        Set(ByVal value As Single)
            _Importe = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to payment method 1 when the caller does not choose one.
    ''' </summary>
    Private _IdForma As Integer = 1
    ''' <summary>
    ''' Identificador de la forma de pago utilizada en el movimiento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IdForma() As Integer
        Get
            Return _IdForma
        End Get
        Set(ByVal value As Integer)
            _IdForma = value
        End Set
    End Property

    Private _Notas As String = ""
    ''' <summary>
    ''' Comentario general sobre el movimiento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Notas() As String
        Get
            Return _Notas
        End Get
        Set(ByVal value As String)
            _Notas = value
        End Set
    End Property

    ''' <summary>
    ''' Forma de pago utilizada en el movimiento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _Forma As String = ""
            ''' <summary>
            ''' Forma is independent of IdForma, and setting either one never updates the other.
            ''' Callers must keep the text and the id in step.
            ''' </summary>
            Public Property Forma As String
                Get
                    Return _Forma
                End Get
                Set(ByVal value As String)
                    _Forma = value
                End Set
            End Property

End Class
