Public Class ClassEnumerados

    ''' <summary>
    ''' Special articles; a line carries the negated value as its IdArticulo.
    ''' </summary>
    Public Enum TipoArticulo
        AplicacionAnticipos = 2
    End Enum

    ''' <summary>
    ''' Line types of ClassEntidadLinea.Tipo.
    ''' </summary>
    Public Enum TipoLinea As Byte
        EntSal = 0
    End Enum

End Class
