Imports System.Runtime.InteropServices

Module ModuleDimensionesPantalla
    ''' <summary>
    ''' Field order follows the Win32 RECT layout, which SystemParametersInfo fills in place through
    ''' the ByRef parameter.
    ''' </summary>
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Private Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" _
    (ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As RECT, ByVal fuWinIni As Integer) As Integer


    Private Const SPI_GETWORKAREA = 48

    Public Function ObtenerDimensionesPantalla() As Integer()
        Dim Resultado As Integer
        Dim Pantalla As RECT
        Dim Left As Single
        Dim Top As Single
        Dim Width As Single
        Dim Heigth As Single
        Dim Dim_pantalla() As Integer
        ' Fallback of 100 by 100, returned unchanged if the call fails.
        Dim_pantalla = {100, 100}

        ' A nonzero result means Pantalla now holds the work area in screen pixels.
        Resultado = SystemParametersInfo(SPI_GETWORKAREA, 0, Pantalla, 0)

        If Resultado Then
            Left = Pantalla.Left
            Top = Pantalla.Top
            ' Size comes from edge differences, e.g. Left 0 and Right 1920 give width 1920.
            Width = (Pantalla.Right - Pantalla.Left)
            Heigth = (Pantalla.Bottom - (Pantalla.Top))
            Dim_pantalla = {CInt(Width), CInt(Heigth)}
        End If
        ' Width is always first, height second.
        Return Dim_pantalla
    End Function
End Module
