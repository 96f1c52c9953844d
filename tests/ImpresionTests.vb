Imports System.Drawing
Imports GesFacProMini

''' <summary>
''' Billing documents as ClassImpresion lays them out, drawn on an A4 bitmap of 4 pixels a millimetre (what the print
''' preview does): where the lines, the amounts and the totals land, and how a long document carries over.
''' </summary>
Public Class ImpresionTests

    Public Sub New()
        ModuleMain.ccMain = Copia(Entorno.Unidad & "\Lanletec\CreaGestion\", "CreaGestionInicial.accdb")
        ModuleMain.DScomun = New DataSet
        ModuleMain.pConfiguracion = New ClaseSetup
        ModuleMain.pConfiguracion.CargarVertical()
        ModuleMain.gListaEmpresaImpresionDocumentos = New SortedList From {{1, "B12345678"}, {2, "CLINICA DENTAL"}}
    End Sub

    Private Shared Function Factura(lineas As Integer) As ClassImpresion
        Dim impresion As New ClassImpresion
        With impresion.entidad
            .TipoDoc = "F" : .Factura = "00001/26" : .Documento = "F26000001" : .Fecha = Date.Today
            .ListaTitular = New SortedList From {{1, "12345678Z"}, {2, "GARCIA PEREZ ANA"}}
            .Lineas = New DataTable
            For Each columna As String In {"Codigo", "Concepto", "Cantidad", "PVP", "Descuento", "Impuesto", "Importe", "Detalles"}
                .Lineas.Columns.Add(columna)
            Next
            For i As Integer = 1 To lineas
                .Lineas.Rows.Add("0202", "EMPASTE " & i, 1, 50, 0, 7, 53.5, "")
            Next
            .Total = 53.5F * lineas : .Pendiente = .Total
            .ListaBasesImponibles = New List(Of ClassBaseImponible) From {New ClassBaseImponible With {.Base = 50 * lineas, .Tipo = 7, .Impuesto = 3.5F * lineas, .Subtotal = 53.5F * lineas}}
        End With
        Return impresion
    End Function

    Private Shared Function Hoja(dibujar As Func(Of Graphics, Boolean), ByRef masPaginas As Boolean) As Bitmap
        Dim imagen As New Bitmap(840, 1188)
        imagen.SetResolution(101.6F, 101.6F)
        Using g As Graphics = Graphics.FromImage(imagen)
            g.Clear(Color.White)
            masPaginas = dibujar(g)
        End Using
        Return imagen
    End Function

    ''' <summary>Whether anything is drawn between x0 and x1, y0 and y1 (millimetres).</summary>
    Private Shared Function Tinta(hoja As Bitmap, x0 As Integer, y0 As Integer, x1 As Integer, y1 As Integer) As Boolean
        For x As Integer = x0 * 4 To x1 * 4 - 1
            For y As Integer = y0 * 4 To y1 * 4 - 1
                If hoja.GetPixel(x, y).GetBrightness < 0.9 Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>Whether two sheets are drawn alike, pixel for pixel, between y0 and y1 (millimetres), across the width.</summary>
    Private Shared Function MismaTinta(hoja As Bitmap, otra As Bitmap, y0 As Integer, y1 As Integer) As Boolean
        For x As Integer = 0 To hoja.Width - 1
            For y As Integer = y0 * 4 To y1 * 4 - 1
                If hoja.GetPixel(x, y) <> otra.GetPixel(x, y) Then Return False
            Next
        Next
        Return True
    End Function

    ''' <summary>The invoice's rows, each with detalles lines of detail below it.</summary>
    Private Shared Function ConDetalles(lineas As Integer, detalles As Integer) As ClassImpresion
        Dim impresion As ClassImpresion = Factura(lineas)
        For Each fila As DataRow In impresion.entidad.Lineas.Rows
            fila("Detalles") = String.Join(vbCrLf, Enumerable.Range(1, detalles).Select(Function(d) "DETALLE " & d))
        Next
        Return impresion
    End Function

    <Fact>
    Public Sub UnaFacturaPoneSusLineasImportesYTotalesEnSuSitio()
        Dim mas As Boolean
        Dim pagina As Bitmap = Hoja(AddressOf Factura(3).ImprimirFacturaA4, mas)
        Assert.False(mas)
        Assert.True(Tinta(pagina, 14, 80, 30, 84)) ' the first line's concept, 73 mm below the top offset of 7
        Assert.True(Tinta(pagina, 14, 88, 30, 92)) ' the third, a line height of 4 mm further each
        Assert.False(Tinta(pagina, 14, 93, 207, 240))
        Assert.True(Tinta(pagina, 190, 80, 200, 92)) ' amounts right-aligned on 7 + 193 mm
        Assert.False(Tinta(pagina, 201, 45, 210, 240))
        Assert.True(Tinta(pagina, 160, 274, 197, 279)) ' TOTAL on its fixed row
        Assert.True(Enumerable.Range(56, 80).Any(Function(x) pagina.GetPixel(x, 1041).ToArgb = Color.Red.ToArgb)) ' still to be collected

        ' A5: the original on the upper half of the sheet and the copy on the lower, 143 mm further down
        pagina = Hoja(AddressOf Factura(3).ImprimirFacturaA5, mas)
        Assert.False(mas)
        Assert.True(Tinta(pagina, 14, 80, 30, 84))
        Assert.True(Tinta(pagina, 14, 223, 30, 227))
    End Sub

    <Fact>
    Public Sub UnDocumentoMasLargoQueLaHojaSigueEnOtraYLosTotalesVanALaUltima()
        Dim impresion As ClassImpresion = Factura(45)
        Dim mas As Boolean
        Dim primera As Bitmap = Hoja(AddressOf impresion.ImprimirFacturaA4, mas)
        Assert.True(mas)
        Assert.True(Tinta(primera, 120, 262, 187, 268)) ' SUMA Y SIGUE
        Assert.False(Tinta(primera, 100, 274, 207, 280))
        Dim segunda As Bitmap = Hoja(AddressOf impresion.ImprimirFacturaA4, mas)
        Assert.False(mas)
        Assert.True(Tinta(segunda, 14, 80, 30, 84))
        Assert.True(Tinta(segunda, 160, 274, 197, 279))
        ' the next job starts again at the first line
        Hoja(AddressOf impresion.ImprimirFacturaA4, mas)
        Assert.True(mas)
    End Sub

    <Fact>
    Public Sub UnaFilaCuyoDetalleSigueEnOtraHoja_SeImprimeUnaVezYSumaSuImporteUnaVez()
        ' A4: the sixth row's last two detail lines go to the second page
        Dim impresion As ClassImpresion = ConDetalles(9, 6)
        Dim mas As Boolean
        Hoja(AddressOf impresion.ImprimirFacturaA4, mas)
        Assert.True(mas)
        Dim ultima As Bitmap = Hoja(AddressOf impresion.ImprimirFacturaA4, mas)
        Assert.False(mas)
        ' SUMA, taxes and TOTAL as for the same rows without details
        Assert.True(MismaTinta(ultima, Hoja(AddressOf Factura(9).ImprimirFacturaA4, mas), 240, 285))

        ' A5: about a row and a half fits each half-sheet, the rest carries over
        impresion = ConDetalles(6, 3)
        Dim hojas As Integer = 0
        Do
            hojas += 1
            ultima = Hoja(AddressOf impresion.ImprimirFacturaA5, mas)
        Loop While mas AndAlso hojas < 12
        Assert.Equal(4, hojas)
        Assert.True(MismaTinta(ultima, Hoja(AddressOf Factura(6).ImprimirFacturaA5, mas), 102, 145))
    End Sub
End Class
