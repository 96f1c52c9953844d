Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports OdonGes

''' <summary>
''' ClasePrintDGV's pages as the preview controller draws them (bitmaps, no paper): the rows spread over the pages
''' and the columns it chooses.
''' </summary>
Public Class ClasePrintDGVTests

    ''' <summary>
    ''' The middle column is hidden, so the default print shows only FECHA and P; with
    ''' AllowUserToAddRows off, the grid holds exactly filas rows.
    ''' </summary>
    Private Shared Function Rejilla(filas As Integer) As DataGridView
        Dim dgv As New DataGridView With {.AllowUserToAddRows = False}
        dgv.Columns.Add("fecha", "FECHA")
        dgv.Columns.Add("oculta", "OCULTA")
        dgv.Columns("oculta").Visible = False
        dgv.Columns.Add("pieza", "P")
        For i As Integer = 1 To filas
            dgv.Rows.Add("15/12/2026", "WWWWWWWWWWWWWWWW", i)
        Next
        Return dgv
    End Function

    Private Shared Function Paginas(dgv As DataGridView, apaisado As Boolean, columnas As String) As Image()
        Dim documento As PrintDocument = ClasePrintDGV.Documento(dgv, "Listado", apaisado, columnas)
        ' PreviewPrintController draws each page to an image instead of paper, so after Print
        ' GetPreviewPageInfo returns one image per page.
        Dim controlador As New PreviewPrintController
        documento.PrintController = controlador
        documento.Print()
        Return controlador.GetPreviewPageInfo.Select(Function(p) p.Image).ToArray
    End Function

    ''' <summary>The rows on a page: the horizontal lines across the last column, right of its text, less the header's two.</summary>
    Private Shared Function Filas(pagina As Bitmap) As Integer
        ' Each change from light to dark pixel (brightness under 0.8) down the column at x counts
        ' one line; a page with three rows gives five lines and returns 3.
        Dim x As Integer = CInt(pagina.Width * 0.8), lineas As Integer = 0, antes As Boolean = False
        For y As Integer = 60 To pagina.Height - 1
            Dim oscuro As Boolean = pagina.GetPixel(x, y).GetBrightness < 0.8
            If oscuro AndAlso Not antes Then lineas += 1
            antes = oscuro
        Next
        Return lineas - 2
    End Function

    Private Shared Function Png(pagina As Image) As String
        Using flujo As New MemoryStream
            pagina.Save(flujo, Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(flujo.ToArray)
        End Using
    End Function

    <Fact>
    Public Sub LasFilasSeRepartenEnTantasPaginasComoHaganFaltaSinPerderNiRepetirNinguna()
        ' FactorHeightFilas is shared, so it is set back to 1 at the end to leave later tests
        ' unaffected.
        ClasePrintDGV.FactorHeightFilas = 1
        Dim vertical As Image() = Paginas(Rejilla(120), False, "")
        Assert.True(vertical.Length > 2)
        Assert.Equal(120, vertical.Sum(Function(p) Filas(p)))
        ' The first two pages are both full, so they hold the same number of rows.
        Assert.Equal(Filas(vertical(0)), Filas(vertical(1)))
        Dim apaisado As Image() = Paginas(Rejilla(120), True, "")
        Assert.True(apaisado(0).Width > apaisado(0).Height)
        Assert.Equal(120, apaisado.Sum(Function(p) Filas(p)))
        ' A landscape page is shorter, so it fits fewer rows and needs more pages.
        Assert.True(apaisado.Length > vertical.Length)
        ClasePrintDGV.FactorHeightFilas = 2
        ' Doubling the row-height factor fits fewer rows per page, so there are more pages.
        Assert.True(Paginas(Rejilla(120), False, "").Length > vertical.Length)
        ClasePrintDGV.FactorHeightFilas = 1
    End Sub

    <Fact>
    Public Sub SeImprimenLasColumnasVisiblesOLasNombradasEnEseOrden()
        Dim visibles As String = Png(Paginas(Rejilla(3), False, "")(0))
        ' Column names are separated by @ and, as this test expects, matched regardless of case.
        Assert.Equal(visibles, Png(Paginas(Rejilla(3), False, "FECHA@p")(0)))
        Assert.NotEqual(visibles, Png(Paginas(Rejilla(3), False, "P@FECHA")(0)))
        ' Naming the hidden column prints it, and its wide text changes the image.
        Assert.NotEqual(visibles, Png(Paginas(Rejilla(3), False, "FECHA@OCULTA@P")(0)))
    End Sub
End Class
