''' <summary>
''' The free-text details of a document line, edited in FormNotas' single "Notas" pane.
''' </summary>
Public Class FormDetalleLinea
    Inherits FormNotas

    Public Sub New()
        publicas = "NO_USAR"
    End Sub

    Public Property detalles As String
        Get
            Return privadas
        End Get
        Set(value As String)
            privadas = value
        End Set
    End Property

End Class
