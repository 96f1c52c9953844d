''' <summary>
''' Holds six Single amounts, each starting at zero, with no calculation or checks between them.
''' </summary>
Public Class ClassBaseImponible

    Public Property Suma As Single = 0
    Public Property Descuento As Single = 0
    Public Property Base As Single = 0
    Public Property Tipo As Single = 0
    Public Property Impuesto As Single = 0
    Public Property Subtotal As Single = 0


End Class
