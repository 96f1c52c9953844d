' Lays out a sales document (invoice, receipt, delivery note or quote) with GDI+ and sends it to a
' printer. It prints either one document per A4 page, or an original in the upper half of each
' page and a copy in the lower half. The caller fills entidad and the public options, then calls
' InicializarA4 or InicializarA5. Each of these builds a PrintDocument whose PrintPage handler
' calls ImprimirFacturaA4 or ImprimirFacturaA5 once per page, and the return value says whether
' another page follows. The drawing works in millimetres offset by desX and desY. Pagination state
' passes from page to page in Static locals of this instance, which are cleared only when the last
' page is drawn. The constructor reads layout offsets and texts from the configuration once per
' instance.
Option Strict Off

Imports System.Drawing.Printing
Imports GesFacProMini.ModuleMain

''' <summary>
''' All positions below are whole millimetres from the page origin, plus desX and desY. Text, images
''' and lines agree on that unit only because PaginaEnMilimetros runs at the start of every page.
''' </summary>
Public Class ClassImpresion
    ''' <summary>
    ''' Document data read by both layouts: the holder lines (ListaTitular), TipoDoc, the Lineas
    ''' table, Notas, the tax bases, the totals and the date. Each row of Lineas must have the
    ''' columns Concepto, Cantidad, descuento, Impuesto, Importe and DETALLES, plus PVP when prices
    ''' are printed and Codigo when the linked app is GESMECANIC.
    ''' </summary>
    Public entidad As New ClassEntidadImpresion
    ''' <summary>
    ''' Read only by InicializarA4. The values it recognises are "ORIGINAL+COPIA",
    ''' "ORIGINAL+2COPIA", "ORIGINAL" and "COPIA". Any other value prints one job with whatever
    ''' title tituloOriginalCopia already holds.
    ''' </summary>
    Public queImprimir As String = "ORIGINAL+COPIA"
    ''' <summary>
    ''' When True, the price columns, the running sum, the paid/pending box, the tax table and the
    ''' totals are all left out. MO is not accumulated either, since that addition sits inside the
    ''' same branch.
    ''' </summary>
    Public sinPrecios As Boolean = False
    ''' <summary>
    ''' Suppresses both the logo and the right-hand block of company lines from
    ''' gListaEmpresaImpresionDocumentos, because both are drawn inside the same If.
    ''' </summary>
    Public sinLogo As Boolean = False
    ''' <summary>
    ''' Compared exactly, case included, with the installed printer names. When nothing matches, the
    ''' PrintDocument keeps the system default printer.
    ''' </summary>
    Public impresoraDestino As String = ""
    ''' <summary>
    ''' Set by InicializarA4 before each Print call and drawn on every A4 page. ImprimirFacturaA5
    ''' overwrites it with ORIGINAL or COPIA for each half.
    ''' </summary>
    Public tituloOriginalCopia As String = ""

    Dim ImprimirDoc As PrintDocument
    ''' <summary>
    ''' Scratch holder for each configuration lookup in the constructor.
    ''' </summary>
    Dim respVertical As String = ""
    ''' <summary>
    ''' desX and desY shift almost everything drawn. ImprimirFacturaA5 moves desY to 150 for the
    ''' lower half, and both routines restore it from desYoriginal at the start of each page.
    ''' </summary>
    Dim desX As Integer = 7
    Dim desY As Integer = 7
    Dim desLogoX As Integer = 7
    Dim desLogoY As Integer = 7
    ''' <summary>
    ''' Logo height in mm. The logo's width follows from this height and the image's aspect ratio.
    ''' This field is rewritten when that width would exceed 100 mm, and later pages and jobs of
    ''' this instance start from the reduced height.
    ''' </summary>
    Dim altoLogo As Integer = 25
    Dim imagenLogo As Image = logoGesFacProMini
    ''' <summary>
    ''' On A4, the body text must end before desY + lineaFinal. The A5 halves use lineaFinalA5
    ''' instead, which the constructor does not override.
    ''' </summary>
    Dim lineaFinal As Integer = 230
    Dim lineaFinalA5 As Integer = 94
    Dim parrafoProteccionDatos As String = ""
    Dim nombreImpuesto As String = "IGIC"
    Dim desYoriginal As Integer = 0
    ''' <summary>
    ''' Width in mm beyond which a detail, note or paragraph line is counted as wrapping onto extra
    ''' lines when the space it needs is estimated.
    ''' </summary>
    Dim limiteAnchoLinea As Integer = 200

    ''' <summary>
    ''' These fonts are created once per instance in world units (see FuenteMm), so the millimetre
    ''' transform set per page scales them. The numbers in the names are point sizes.
    ''' </summary>
    Private ReadOnly Fuente6 As Drawing.Font = FuenteMm("arial", 6, FontStyle.Regular)
    Private ReadOnly Fuente8 As Drawing.Font = FuenteMm("arial", 8, FontStyle.Regular)
    Private ReadOnly Fuente9 As Drawing.Font = FuenteMm("arial", 9, FontStyle.Regular)
    Private ReadOnly Fuente10 As Drawing.Font = FuenteMm("arial", 10, FontStyle.Regular)
    Private ReadOnly Fuente10B As Drawing.Font = FuenteMm("arial", 10, FontStyle.Bold)
    Private ReadOnly Fuente11 As Drawing.Font = FuenteMm("arial", 11, FontStyle.Regular)
    Private ReadOnly Fuente14 As Drawing.Font = FuenteMm("Arial", 14, FontStyle.Regular)
    Private ReadOnly Fuente16 As Drawing.Font = FuenteMm("arial", 16, FontStyle.Regular)
    Private ReadOnly FuenteCourier10 As Drawing.Font = FuenteMm("courier new", 10, FontStyle.Bold)
    Private ReadOnly FuenteD As Drawing.Font = FuenteMm("Arial Narrow", 20, FontStyle.Bold)

    ''' <summary>
    ''' What PageUnit = Millimeter does, for all the drawing that follows. Mono's libgdiplus places and
    ''' measures text in the device's own unit whatever PageUnit says (lines and images follow it), so
    ''' under Mono the millimetres go into the world transform over that unit instead: points in a print
    ''' job (whose Graphics has no visible clip), pixels in a preview. Fonts are then given in
    ''' millimetres (FuenteMm), which the transform scales like the rest, as on Windows.
    ''' </summary>
    Public Shared Sub PaginaEnMilimetros(g As Graphics)
        If Type.GetType("Mono.Runtime") Is Nothing Then
            g.PageUnit = GraphicsUnit.Millimeter
        Else
            Dim impresora As Boolean = g.IsVisibleClipEmpty
            g.PageUnit = If(impresora, GraphicsUnit.Point, GraphicsUnit.Pixel)
            ' For a print job the scale is 72 / 25.4 ≈ 2.835 points per mm. For a 96 dpi preview
            ' it is 96 / 25.4 ≈ 3.78 pixels per mm.
            Dim escala As Single = If(impresora, 72, g.DpiX) / 25.4F
            ' Mono draws every page of a job on the same Graphics, so the transform is set, not added to.
            g.Transform = New Drawing2D.Matrix(escala, 0, 0, escala, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' The font of that size in points, measured in millimetres (see PaginaEnMilimetros).
    ''' </summary>
    Public Shared Function FuenteMm(nombre As String, puntos As Single, estilo As FontStyle) As Font
        ' Converts points to millimetres at 25.4 mm per 72 points. For example, a 10-point font
        ' becomes 10 × 25.4 / 72 ≈ 3.53 world units, which the page transform maps to 3.53 mm.
        Return New Font(nombre, puntos * 25.4F / 72, estilo, GraphicsUnit.World)
    End Function

    ''' <summary>
    ''' Each layout setting keeps its default unless its configuration entry is non-empty and
    ''' numeric. The paragraph and the tax name only need to be non-empty.
    ''' </summary>
    Sub New()

        respVertical = ModuleMain.pConfiguracion.Vertical("LINEA FINAL IMPRESION DOCUMENTOS")
        If Not String.IsNullOrEmpty(respVertical) Then
            If IsNumeric(respVertical) Then
                ' CInt rounds to the nearest integer with ties to even, so "230.5" gives 230 and
                ' "7.6" gives 8. All offsets stay whole millimetres.
                lineaFinal = CInt(respVertical)
            End If
        End If

        respVertical = ModuleMain.pConfiguracion.Vertical("X0 IMPRESION DOCUMENTO")
        If Not String.IsNullOrEmpty(respVertical) Then
            If IsNumeric(respVertical) Then
                desX = CInt(respVertical)
            End If
        End If

        respVertical = ModuleMain.pConfiguracion.Vertical("Y0 IMPRESION DOCUMENTO")
        If Not String.IsNullOrEmpty(respVertical) Then
            If IsNumeric(respVertical) Then
                desY = CInt(respVertical)
            End If
        End If
        ' Saved after Y0 is read, so every page can restore desY after ImprimirFacturaA5 has moved
        ' it to the lower half.
        desYoriginal = desY

        respVertical = ModuleMain.pConfiguracion.Vertical("X LOGO IMPRESORA DOCUMENTOS")
        If Not String.IsNullOrEmpty(respVertical) Then
            If IsNumeric(respVertical) Then
                desLogoX = CInt(respVertical)
            End If
        End If

        respVertical = ModuleMain.pConfiguracion.Vertical("Y LOGO IMPRESORA DOCUMENTOS")
        If Not String.IsNullOrEmpty(respVertical) Then
            If IsNumeric(respVertical) Then
                desLogoY = CInt(respVertical)
            End If
        End If

        respVertical = ModuleMain.pConfiguracion.Vertical("ALTO LOGO IMPRESORA DOCUMENTOS")
        If Not String.IsNullOrEmpty(respVertical) Then
            If IsNumeric(respVertical) Then
                altoLogo = CInt(respVertical)
            End If
        End If

        ' The privacy paragraph is looked up by a second key as well. It may hold several lines
        ' separated by CR LF, which the drawing routines split.
        respVertical = ModuleMain.pConfiguracion.VerticalClave("PARRAFO DOCUMENTOS", "COMENTARIO")
        If Not String.IsNullOrEmpty(respVertical) Then
            parrafoProteccionDatos = respVertical
        End If

        respVertical = ModuleMain.pConfiguracion.Vertical("NOMBRE DADO AL IMPUESTO")
        If Not String.IsNullOrEmpty(respVertical) Then
            nombreImpuesto = respVertical
        End If


    End Sub

    ''' <summary>
    ''' Scans the installed printers by index and assigns the name only on an exact match. This runs
    ''' after ImprimirDoc is created and before any Print call.
    ''' </summary>
    Private Sub EstablecerImpresora()

        For i As Integer = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            If Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i).ToString = impresoraDestino Then
                ImprimirDoc.PrinterSettings.PrinterName = Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i).ToString
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each Print call is a separate job. It raises PrintPage until HasMorePages is False before it
    ''' returns, so changing tituloOriginalCopia between calls retitles the next job only. The
    ''' handler is attached once and serves every job of this PrintDocument.
    ''' </summary>
    Public Sub InicializarA4()

        ImprimirDoc = New Drawing.Printing.PrintDocument
        AddHandler ImprimirDoc.PrintPage, AddressOf FacturaA4

        EstablecerImpresora()

        ' Traced through the cases: "ORIGINAL+COPIA" prints ORIGINAL here, then COPIA at the
        ' unconditional Print below, giving 2 jobs. "ORIGINAL+2COPIA" gives ORIGINAL, COPIA and
        ' COPIA, which is 3 jobs. "ORIGINAL" and "COPIA" give one job each.
        Select Case queImprimir
            Case "ORIGINAL+COPIA"
                tituloOriginalCopia = "ORIGINAL"
                ImprimirDoc.Print()
                tituloOriginalCopia = "COPIA"
            Case "ORIGINAL+2COPIA"
                tituloOriginalCopia = "ORIGINAL"
                ImprimirDoc.Print()
                tituloOriginalCopia = "COPIA"
                ImprimirDoc.Print()
            Case "ORIGINAL"
                tituloOriginalCopia = "ORIGINAL"
            Case "COPIA"
                tituloOriginalCopia = "COPIA"
        End Select

        ' Prints the last, or only, job with whatever title the Select left behind.
        ImprimirDoc.Print()


    End Sub

    ''' <summary>
    ''' Only one job is started here. The original and the copy share each page, and
    ''' ImprimirFacturaA5 titles the two halves itself, so queImprimir and tituloOriginalCopia play
    ''' no part.
    ''' </summary>
    Public Sub InicializarA5()

        ImprimirDoc = New Drawing.Printing.PrintDocument
        AddHandler ImprimirDoc.PrintPage, AddressOf FacturaA5

        EstablecerImpresora()

        ImprimirDoc.Print()

    End Sub

    ''' <summary>
    ''' Hands the page's Graphics to the A4 layout and passes on its answer as HasMorePages. A True
    ''' return makes PrintDocument raise PrintPage again for the next page.
    ''' </summary>
    Private Sub FacturaA4(sender As Object, e As Printing.PrintPageEventArgs)

        If ImprimirFacturaA4(e.Graphics) Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

    End Sub

    Private Sub FacturaA5(sender As Object, e As Printing.PrintPageEventArgs)

        If ImprimirFacturaA5(e.Graphics) Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

    End Sub

    ''' <summary>
    ''' Draws one A4 page and returns True if the body did not fit, which means another page is
    ''' needed. The Static locals carry state from page to page: PagLinea counts the rows already
    ''' finished, CasoEspecial gives the split-text line to resume at, and the flags say which
    ''' sections to skip. Totals appear only on the page where everything fits. There all statics
    ''' are reset, so the next job starts clean.
    ''' </summary>
    Public Function ImprimirFacturaA4(ByVal L As Graphics) As Boolean
        ' Count of the non-MO rows of Lineas finished on earlier pages. Rows whose running number
        ' is at or below it are skipped.
        Static PagLinea As Integer = 0
        ' Page number shown in the "SUMA Y SIGUE" footer.
        Static Pag As Integer = 1
        ' Set when notes or the privacy paragraph overflow, so later pages skip every row of
        ' Lineas.
        Static TodoImp As Boolean = False
        ' Set when the privacy paragraph overflows, so the next page skips the notes as well.
        Static NoImpNotas As Boolean = False
        ' Running sum of the rounded line amounts across pages, printed as SUMA on the last page.
        Static MO As Single = 0.0
        ' Index of the first text line still to draw, in whichever split text (row details, notes
        ' or the paragraph) overflowed last. It is reset to 0 once a line is drawn, so only one
        ' section at a time resumes from it.
        Static CasoEspecial As Integer = 0
        ' True when a row's details were cut off. On the next page that row is walked again, but
        ' its columns are not redrawn and its amount is not added again.
        Static CasoEspecialImp As Boolean = False

        Dim Concepto As String = ""
        Dim PosX As Integer = 0
        Dim PosY As Integer = 0
        Dim LineaAlto As Integer = 0
        Dim AnchoTitulo As Integer
        Dim MySize As SizeF

        Dim auxVariable As Single
        Dim PosYpunto5 As Integer

        Dim LineaCazos As Integer = 0

        Dim camposCantidadPrecios As String = ""
        Dim entidadMO As DataRow = Nothing

        Concepto = ""
        PosX = 0
        PosY = 0
        LineaAlto = 0
        ' The layout is drawn relative to desY, and ImprimirFacturaA5 on the same instance may
        ' have moved it, so it is restored before anything is drawn.
        desY = desYoriginal

        ' Must precede every measure and draw call. MeasureString results are in mm only after
        ' this, and all the positions below depend on that.
        PaginaEnMilimetros(L)


        ' The blank form image is drawn first, so the text lands on top of it.
        Using imgPlantilla As Image = My.Resources.DocumentoA4
            L.DrawImage(imgPlantilla, New Point(desX, desY))
        End Using

        If Not sinLogo Then
            If imagenLogo IsNot Nothing Then
                Dim anchoLogo As Single = 0.0

                ' Keeps the logo's aspect ratio: with altoLogo 25 and a 400 × 200 px image the
                ' width is 25 × 400 / 200 = 50 mm. A 1000 × 100 px image would give 250 mm. That
                ' is clamped to 100 mm, and the height becomes 100 × 100 / 1000 = 10 mm.
                anchoLogo = altoLogo * imagenLogo.Width / imagenLogo.Height
                If anchoLogo > 100.0 Then
                    anchoLogo = 100.0
                    altoLogo = anchoLogo * imagenLogo.Height / imagenLogo.Width
                End If
                L.DrawImage(imagenLogo, desX + desLogoX, desY + desLogoY, anchoLogo, altoLogo)
            End If

            Dim Cont As Integer = 0

            AnchoTitulo = 0

            MySize = L.MeasureString("A", Fuente10B)
            ' Assigning the Single height to an Integer rounds it, so line pitches here are whole
            ' millimetres.
            LineaAlto = MySize.Height

            '' Linea de cabeceras 
            For Each C As DictionaryEntry In gListaEmpresaImpresionDocumentos
                Concepto = C.Value
                If Not String.IsNullOrEmpty(Concepto) Then
                    MySize = L.MeasureString(Concepto, Fuente11)
                    Cont = MySize.Width
                    If Cont > AnchoTitulo Then AnchoTitulo = Cont
                End If
            Next

            For Each C As DictionaryEntry In gListaEmpresaImpresionDocumentos
                Concepto = C.Value
                If Not String.IsNullOrEmpty(Concepto) Then
                    Dim oRect As New Rectangle
                    ' With a negative Y offset the company block is pinned to the top edge at 0,
                    ' so it does not move off the page with the rest of the layout.
                    If desY < 0 Then
                        oRect = New Rectangle(desX + 200 - AnchoTitulo, 0 + PosY * LineaAlto, AnchoTitulo + 1, LineaAlto)
                    Else
                        oRect = New Rectangle(desX + 200 - AnchoTitulo, desY + PosY * LineaAlto, AnchoTitulo + 1, LineaAlto)
                    End If

                    L.DrawString(Concepto, Fuente10B, Brushes.Black, oRect)

                    PosY += 1
                End If
            Next
        End If

        '' Linea de cabeceras 
        PosY = 0
        PosX = 0

        MySize = L.MeasureString("A", Fuente10)
        LineaAlto = MySize.Height

        ' Holder lines run down from desY + 30 at the Fuente10 line pitch. Empty entries take no
        ' line.
        For Each C As DictionaryEntry In entidad.ListaTitular
            Concepto = C.Value
            If Not String.IsNullOrEmpty(Concepto) Then
                ' PosX here holds a vertical position, not a horizontal one.
                PosX = desY + 30 + PosY * LineaAlto
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 7, PosX)
                PosY += 1
            End If
        Next

        ' The title word is measured so the number can follow it directly on the same baseline.
        ' Only an invoice prints the number and the document reference separately. A TipoDoc
        ' outside these four cases prints no title.
        Select Case entidad.TipoDoc
            Case "F"
                MySize = L.MeasureString("FACTURA", FuenteD)
                AnchoTitulo = MySize.Width
                L.DrawString("FACTURA", FuenteD, Brushes.Black, desX + 111, desY + 28)
                L.DrawString(entidad.Factura, FuenteD, Brushes.Black, desX + 111 + AnchoTitulo, desY + 28)
                L.DrawString(entidad.Documento, Fuente8, Brushes.Black, desX + 118, desY + 40)
            Case "R"
                MySize = L.MeasureString("RECIBO", FuenteD)
                AnchoTitulo = MySize.Width
                L.DrawString("RECIBO", FuenteD, Brushes.Black, desX + 111, desY + 28)
                L.DrawString(entidad.Documento, FuenteD, Brushes.Black, desX + 111 + AnchoTitulo, desY + 28)
            Case "A"
                MySize = L.MeasureString("ALBARÁN", FuenteD)
                AnchoTitulo = MySize.Width
                L.DrawString("ALBARÁN", FuenteD, Brushes.Black, desX + 111, desY + 28)
                L.DrawString(entidad.Documento, FuenteD, Brushes.Black, desX + 111 + AnchoTitulo, desY + 28)
            Case "P"
                MySize = L.MeasureString("PRESUPUESTO", FuenteD)
                AnchoTitulo = MySize.Width
                L.DrawString("PRESUPUESTO", FuenteD, Brushes.Black, desX + 100, desY + 28)
                L.DrawString(entidad.Documento, FuenteD, Brushes.Black, desX + 100 + AnchoTitulo, desY + 28)
        End Select

        MySize = L.MeasureString(tituloOriginalCopia, Fuente10)
        AnchoTitulo = MySize.Width
        ' Right-aligns the ORIGINAL/COPIA label so it ends at desX + 193. For example, a label 20
        ' mm wide gives auxVariable 55 and starts at desX + 173.
        auxVariable = 75 - AnchoTitulo

        L.DrawString(tituloOriginalCopia, Fuente10, Brushes.Black, desX + 118 + auxVariable, desY + 40)

        ' Vertical cursor for the body. It starts just under the form's column headings and moves
        ' down as each row, detail line, note and paragraph line is placed.
        PosYpunto5 = desY + 73
        Dim CLineas As Integer = 0
        Dim LineasListadoCompleto As Boolean = False
        camposCantidadPrecios = ""
        ' The unit price is read from the PVP column for the listed types only.
        If entidad.TipoDoc = "F" OrElse entidad.TipoDoc = "A" OrElse entidad.TipoDoc = "P" OrElse entidad.TipoDoc = "R" OrElse entidad.TipoDoc = "FR" Then camposCantidadPrecios = "PVP"
        entidadMO = Nothing
        If Not TodoImp Then
            For Each dr As DataRow In entidad.Lineas.Rows
                ' For the GESMECANIC link, rows coded MO (any case) are not counted or drawn in
                ' the list. The last such row is kept and drawn on its own in the box near the
                ' bottom of the last page.
                If UCase(NombreAppVinculada) = "GESMECANIC" And Not LineasListadoCompleto AndAlso UCase(CStr(dr("Codigo"))) = "MO" Then
                    entidadMO = dr
                    ' This adds the MO amount once across all pages. Suppose page 1 stopped inside
                    ' row 6's details, which gives PagLinea 5 and CasoEspecialImp True, and an MO
                    ' row sits between rows 5 and 6. It was added on page 1 when CLineas was 5 and
                    ' PagLinea 0. On page 2, CLineas equals PagLinea while CasoEspecialImp is
                    ' True, so it is not added again.
                    If CLineas > PagLinea OrElse (CLineas = PagLinea AndAlso Not CasoEspecialImp) Then
                        MO += CSng(Math.Round(CSng(dr("importe")), gNumDecimales))
                    End If
                Else
                    ' CLineas numbers only the rows that appear in the list. PagLinea is measured
                    ' in these same numbers.
                    CLineas += 1
                    If CLineas > PagLinea Then
                        ' Skipped when this row is being resumed part-way through its details. Its
                        ' columns and amount were already handled on the previous page.
                        If Not CasoEspecialImp Then
                            Concepto = dr("Concepto")
                            L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 7, PosYpunto5)
                            Concepto = dr("Cantidad")
                            MySize = L.MeasureString(Concepto, Fuente10)
                            AnchoTitulo = MySize.Width
                            ' Numeric columns are right-aligned by subtracting the measured width
                            ' from a fixed right edge: 125, 145, 160, 170 and 193 mm from desX.
                            L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 125 - AnchoTitulo, PosYpunto5)
                            If Not sinPrecios Then
                                Concepto = FormatNumber(dr(camposCantidadPrecios), gNumDecimales)
                                MySize = L.MeasureString(Concepto, Fuente10)
                                AnchoTitulo = MySize.Width
                                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 145 - AnchoTitulo, PosYpunto5)

                                Concepto = FormatNumber(dr("descuento"), gNumDecimales)
                                MySize = L.MeasureString(Concepto, Fuente10)
                                AnchoTitulo = MySize.Width
                                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 160 - AnchoTitulo, PosYpunto5)

                                Concepto = FormatNumber(dr("Impuesto"), gNumDecimales)
                                MySize = L.MeasureString(Concepto, Fuente10)
                                AnchoTitulo = MySize.Width
                                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 170 - AnchoTitulo, PosYpunto5)

                                Concepto = FormatNumber(dr("Importe"), gNumDecimales)
                                MySize = L.MeasureString(Concepto, Fuente10)
                                AnchoTitulo = MySize.Width
                                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 193 - AnchoTitulo, PosYpunto5)
                                ' Each amount is rounded to gNumDecimales before it is summed, so
                                ' SUMA matches the printed line amounts.
                                MO += CSng(Math.Round(CSng(dr("importe")), gNumDecimales))
                            End If
                        End If

                        Concepto = dr("DETALLES")
                        If Not String.IsNullOrEmpty(Concepto) Then
                            Dim arLineas() As String
                            Dim cada As Integer = 0
                            ' Details may hold several lines separated by CR LF, and each one is
                            ' placed and checked against the bottom limit separately.
                            arLineas = Split(Concepto, vbCrLf)

                            ' CasoEspecial is nonzero only when resuming details cut off on the
                            ' previous page. It is cleared after the first line drawn, so later
                            ' rows start at their first line.
                            For cada = CasoEspecial To arLineas.Length - 1
                                MySize = L.MeasureString("A", Fuente10)
                                LineaAlto = MySize.Height
                                Concepto = arLineas(cada)
                                If Not String.IsNullOrEmpty(Concepto) Then
                                    ' The cursor moves down before the line is drawn, so detail
                                    ' lines sit under the row's main line.
                                    PosYpunto5 += LineaAlto

                                    LineaCazos = 0

                                    MySize = L.MeasureString(Concepto, Fuente10)
                                    AnchoTitulo = MySize.Width
                                    If AnchoTitulo > limiteAnchoLinea Then
                                        ' Estimated extra wrapped lines, using integer division of
                                        ' the measured width. At 450 mm that is 2 extra lines, at
                                        ' 250 mm 1, and at 200 mm or less none.
                                        LineaCazos = AnchoTitulo \ limiteAnchoLinea
                                    End If

                                    ' The whole line, wrap included, must fit above desY +
                                    ' lineaFinal. With desY 7, lineaFinal 230 and LineaAlto 5, a
                                    ' line at 232 with one extra wrap reaches 237, which is not
                                    ' beyond 237, so it is drawn. With two extra wraps it reaches
                                    ' 242, so it moves to the next page.
                                    If PosYpunto5 + LineaAlto * LineaCazos > desY + lineaFinal Then
                                        CasoEspecial = cada
                                        CasoEspecialImp = True
                                        ' Minus one so that this row is walked again on the next
                                        ' page. CasoEspecialImp then stops its columns being
                                        ' redrawn, and CasoEspecial resumes its details at line
                                        ' cada.
                                        PagLinea = CLineas - 1
                                        LineasListadoCompleto = True
                                        Exit For
                                    End If

                                    If Not LineasListadoCompleto Then
                                        Dim oRect As New Rectangle(desX + 7 + 4, PosYpunto5, 180, PosYpunto5 + LineaCazos)
                                        L.DrawString(Concepto, Fuente9, Brushes.Black, oRect)
                                        PosYpunto5 = PosYpunto5 + (LineaAlto * LineaCazos)
                                        ' A line was drawn, so any resume point has been consumed
                                        ' and the flags return to normal for later rows.
                                        CasoEspecial = 0
                                        CasoEspecialImp = False
                                    End If
                                Else
                                    ' Blank detail lines still take up one line pitch.
                                    PosYpunto5 += LineaAlto
                                End If
                            Next
                        End If

                        If LineasListadoCompleto Then
                            Exit For
                        End If


                        MySize = L.MeasureString("A", Fuente10)
                        LineaAlto = MySize.Height
                        ' A gap of one line pitch follows each row. If the cursor then passes the
                        ' limit, this row is complete and the next page begins after it.
                        PosYpunto5 += LineaAlto
                        If PosYpunto5 > desY + lineaFinal Then
                            ' The whole row fitted, so PagLinea includes it. This differs from the
                            ' details overflow above, which uses CLineas − 1.
                            PagLinea = CLineas
                            LineasListadoCompleto = True
                            Exit For
                        End If


                    End If
                End If
            Next

        End If

        ' Notes come after the rows and only on a page where the rows finished. The notes section
        ' is skipped once NoImpNotas is set by a paragraph overflow.
        If Not NoImpNotas And Not LineasListadoCompleto Then

            Concepto = entidad.Notas
            If Not String.IsNullOrEmpty(Concepto) And Not LineasListadoCompleto Then
                Dim arLineasNotas() As String
                Dim cada As Integer = 0

                arLineasNotas = Split(Concepto, vbCrLf)

                ' This resumes from the shared CasoEspecial. That value is nonzero here only after
                ' a notes overflow, because row details always reset it once a line is drawn.
                For cada = CasoEspecial To arLineasNotas.Length - 1
                    MySize = L.MeasureString("A", Fuente10)
                    LineaAlto = MySize.Height
                    Concepto = arLineasNotas(cada)
                    If Not String.IsNullOrEmpty(Concepto) Then
                        PosYpunto5 += LineaAlto
                        LineaCazos = 0
                        MySize = L.MeasureString(Concepto, Fuente10)
                        AnchoTitulo = MySize.Width
                        If AnchoTitulo > limiteAnchoLinea Then
                            LineaCazos = AnchoTitulo \ limiteAnchoLinea
                        End If

                        If PosYpunto5 + LineaAlto * LineaCazos > desY + lineaFinal Then
                            CasoEspecial = cada
                            TodoImp = True
                            LineasListadoCompleto = True
                            Exit For
                        End If
                        If Not LineasListadoCompleto Then
                            Dim oRect As New Rectangle(desX + 7 + 4, PosYpunto5, 180, PosYpunto5 + LineaCazos)
                            L.DrawString(Concepto, Fuente9, Brushes.Black, oRect)
                            PosYpunto5 = PosYpunto5 + (LineaAlto * LineaCazos)
                            CasoEspecial = 0
                        End If
                    Else
                        PosYpunto5 += LineaAlto
                    End If
                Next

                ' One line pitch of spacing separates the notes from what follows.
                PosYpunto5 += LineaAlto
            End If

        End If

        ' The MO row is drawn only for the GESMECANIC link, on the page where all the rows fitted,
        ' and only if the walk over the rows found one.
        If UCase(NombreAppVinculada) = "GESMECANIC" And Not LineasListadoCompleto Then
            If entidadMO IsNot Nothing Then
                Dim posMO As Integer = 240

                ' The box and the MO row use fixed page coordinates that desX and desY do not
                ' shift, apart from the desX added to the text columns.
                Dim oRectMO As New Rectangle(13, 238, 188, 7)
                Using penMO As New Drawing.Pen(Color.Black, 0.4)
                    L.DrawRectangle(penMO, oRectMO)
                End Using

                Concepto = entidadMO("Concepto")
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 7, posMO)

                Concepto = entidadMO("Cantidad")
                MySize = L.MeasureString(Concepto, Fuente10)
                AnchoTitulo = MySize.Width
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 125 - AnchoTitulo, posMO)

                Concepto = FormatNumber(entidadMO(camposCantidadPrecios), gNumDecimales)
                MySize = L.MeasureString(Concepto, Fuente10)
                AnchoTitulo = MySize.Width
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 145 - AnchoTitulo, posMO)

                Concepto = FormatNumber(entidadMO("descuento"), gNumDecimales)
                MySize = L.MeasureString(Concepto, Fuente10)
                AnchoTitulo = MySize.Width
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 160 - AnchoTitulo, posMO)

                Concepto = FormatNumber(entidadMO("Impuesto"), gNumDecimales)
                MySize = L.MeasureString(Concepto, Fuente10)
                AnchoTitulo = MySize.Width
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 170 - AnchoTitulo, posMO)

                Concepto = FormatNumber(entidadMO("Importe"), gNumDecimales)
                MySize = L.MeasureString(Concepto, Fuente10)
                AnchoTitulo = MySize.Width
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 193 - AnchoTitulo, posMO)
            End If

        End If

        ' The privacy paragraph closes the body and uses the same split, wrap estimate and limit
        ' as the details and notes.
        If Not String.IsNullOrEmpty(parrafoProteccionDatos) And Not LineasListadoCompleto Then
            Dim arrPermits() As String

            arrPermits = Split(parrafoProteccionDatos, vbCrLf)
            Dim cada As Integer = 0

            For cada = CasoEspecial To arrPermits.Length - 1
                MySize = L.MeasureString("A", Fuente10)
                LineaAlto = MySize.Height

                Concepto = arrPermits(cada)
                If Not String.IsNullOrEmpty(Concepto) Then
                    PosYpunto5 += LineaAlto
                    LineaCazos = 0
                    MySize = L.MeasureString(Concepto, Fuente10)
                    AnchoTitulo = MySize.Width
                    If AnchoTitulo > limiteAnchoLinea Then
                        LineaCazos = AnchoTitulo \ limiteAnchoLinea
                    End If

                    If PosYpunto5 + LineaAlto * LineaCazos > desY + lineaFinal Then
                        CasoEspecial = cada
                        TodoImp = True
                        NoImpNotas = True
                        LineasListadoCompleto = True
                        Exit For
                    End If
                    If Not LineasListadoCompleto Then
                        Dim oRect As New Rectangle(desX + 7 + 4, PosYpunto5, 180, PosYpunto5 + LineaCazos)
                        L.DrawString(Concepto, Fuente9, Brushes.Black, oRect)
                        PosYpunto5 = PosYpunto5 + (LineaAlto * LineaCazos)
                        CasoEspecial = 0
                    End If
                Else
                    PosYpunto5 += LineaAlto
                End If

            Next
        End If

        ' The page overflowed, so the footer shows the page number and the caller is asked for
        ' another page. The totals wait for the last page.
        If LineasListadoCompleto Then
            Concepto = "SUMA Y SIGUE...Pag: " & CStr(Pag)
            MySize = L.MeasureString(Concepto, Fuente14)
            AnchoTitulo = MySize.Width
            ' The footer is right-aligned at desX + 180, at a fixed y of 262 that desY does not
            ' move.
            L.DrawString(Concepto, Fuente14, Brushes.Black, desX + 180 - AnchoTitulo, 262)

            Pag += 1

            ImprimirFacturaA4 = True

        Else

            ' Last page: the date goes on the left of the summary row, and SUMA is right-aligned
            ' on the same y.
            PosYpunto5 = desY + 242
            L.DrawString("FECHA: " & entidad.Fecha.ToShortDateString, Fuente16, Brushes.Black, desX + 7, PosYpunto5)

            If entidad.TipoDoc = "F" AndAlso Not sinPrecios Then
                ' The paid/pending stamp sits at desY + 252, below the date.
                PosY = 270 - 18
                Dim Pendiente As Single = 0.0
                Dim FuenteCent As Font = FuenteMm("courier new", 9, FontStyle.Bold)
                Pendiente = Math.Round(entidad.Pendiente, gNumDecimales)
                ' A rounded pending amount of zero means settled: "COBRADO" for a non-negative
                ' total and "ABONADO" for a negative one, on green. Anything else prints the
                ' pending amount on red. The box is filled to the measured text size first, so the
                ' white text shows on it.
                If Pendiente = 0.0 Then
                    If CSng(Math.Round(entidad.Total, gNumDecimales)) >= 0.0 Then
                        Concepto = "C O B R A D O"
                    Else
                        Concepto = "A B O N A D O"
                    End If
                    MySize = L.MeasureString(Concepto, FuenteCent)
                    AnchoTitulo = MySize.Width
                    MySize = L.MeasureString(Concepto, FuenteCent)
                    LineaAlto = MySize.Height
                    L.FillRectangle(Brushes.Green, desX + 7, desY + PosY, AnchoTitulo, LineaAlto)
                    L.DrawString(Concepto, FuenteCent, Brushes.White, desX + 7, desY + PosY)
                Else
                    If CSng(Math.Round(entidad.Total, gNumDecimales)) >= 0.0 Then
                        Concepto = "PENDIENTE DE COBRO: " & FormatNumber(Pendiente, gNumDecimales) & " "
                    Else
                        Concepto = "PENDIENTE DE ABONO: " & FormatNumber(Pendiente, gNumDecimales) & " "
                    End If
                    MySize = L.MeasureString(Concepto, FuenteCent)
                    AnchoTitulo = MySize.Width
                    MySize = L.MeasureString(Concepto, FuenteCent)
                    LineaAlto = MySize.Height
                    L.FillRectangle(Brushes.Red, desX + 7, desY + PosY, AnchoTitulo, LineaAlto)
                    L.DrawString(Concepto, FuenteCent, Brushes.White, desX + 7, desY + PosY)
                End If
                FuenteCent.Dispose()
            End If

            ' SUMA shows MO, the sum built up over every page of this job, next to the document
            ' discount percentage.
            If Not sinPrecios Then
                MySize = L.MeasureString("A", Fuente10)
                LineaAlto = MySize.Height
                PosYpunto5 = desY + 242
                Concepto = "SUMA: " & FormatNumber(MO, gNumDecimales) _
                            & " DESCUENTO (%): " & FormatNumber(entidad.PorDescuento, gNumDecimales)
                MySize = L.MeasureString(Concepto, Fuente10)
                AnchoTitulo = MySize.Width
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 190 - AnchoTitulo, PosYpunto5)

                PosYpunto5 += LineaAlto
                Concepto = "BASE IMP."
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 80, PosYpunto5)

                L.DrawString(nombreImpuesto, Fuente10, Brushes.Black, desX + 110, PosYpunto5)
                Concepto = "IMPORTE"
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 140, PosYpunto5)

                Concepto = "SUBTOTAL"
                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 170, PosYpunto5)

                PosYpunto5 += LineaAlto
                Dim Sum As Single = 0.0
                MySize = L.MeasureString("A", FuenteCourier10)
                LineaAlto = MySize.Height
                ' One row per tax base. The bases are also added up into Sum for the withholding
                ' below.
                For Each Elemento As ClassBaseImponible In entidad.ListaBasesImponibles
                    Sum += Elemento.Base
                    ' Padding to 12 characters in the fixed-width Courier font right-aligns the
                    ' numbers within each column, starting at 72, 102, 132 and 162 mm.
                    Concepto = FormatNumber(Elemento.Base, gNumDecimales).PadLeft(12, Chr(32))
                    L.DrawString(Concepto, FuenteCourier10, Brushes.Black, desX + 72, PosYpunto5)
                    Concepto = FormatNumber(Elemento.Tipo, gNumDecimales).PadLeft(12, Chr(32))
                    L.DrawString(Concepto, FuenteCourier10, Brushes.Black, desX + 102, PosYpunto5)
                    Concepto = FormatNumber(Elemento.Impuesto, gNumDecimales).PadLeft(12, Chr(32))
                    L.DrawString(Concepto, FuenteCourier10, Brushes.Black, desX + 132, PosYpunto5)
                    Concepto = FormatNumber(Elemento.Subtotal, gNumDecimales).PadLeft(12, Chr(32))
                    L.DrawString(Concepto, FuenteCourier10, Brushes.Black, desX + 162, PosYpunto5)
                    PosYpunto5 += LineaAlto
                Next

                ' TOTAL and IRPF share a fixed y of 274 that desY does not move.
                Dim PosyAlto As Integer = 274
                If entidad.PorRetencion > 0 Then
                    ' Withholding is taken from the sum of the bases and shown as negative. For
                    ' example, bases of 100 and 50 at 15 % give 150 × 15 / 100 = 22.5, printed as
                    ' −22.50 with two decimals.
                    Dim ImporRet As Single = Sum * entidad.PorRetencion / 100
                    Concepto = "IRPF (" & FormatNumber(entidad.PorRetencion, gNumDecimales) & "%) " & FormatNumber((ImporRet * -1), gNumDecimales) & " " & gMoneda
                    MySize = L.MeasureString(Concepto, Fuente10)
                    AnchoTitulo = MySize.Width
                    L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 120 - AnchoTitulo, PosyAlto)
                End If

                Concepto = "TOTAL " & FormatNumber(entidad.Total, gNumDecimales) & " " & gMoneda
                MySize = L.MeasureString("A", Fuente10)
                LineaAlto = MySize.Height
                MySize = L.MeasureString(Concepto, Fuente14)
                AnchoTitulo = MySize.Width
                L.DrawString(Concepto, Fuente14, Brushes.Black, desX + 190 - AnchoTitulo, PosyAlto)

            End If

            ' The job is complete, so all pagination state goes back to its starting values.
            ' Without this, the next Print on this instance would skip rows and carry on the old
            ' page count and sum.
            PagLinea = 0
            Pag = 1
            TodoImp = False
            NoImpNotas = False
            MO = 0.0
            CasoEspecial = 0
            CasoEspecialImp = False

            ImprimirFacturaA4 = False

        End If


    End Function

    ''' <summary>
    ''' Draws one page holding two stacked copies: ORIGINAL at desY and COPIA at desY = 150. Each
    ''' copy paginates with its own Static set, plain names for the top and the II suffix for the
    ''' bottom, and the While loop draws the top half and then the bottom. The function returns True
    ''' if the bottom half overflowed. When both halves are finished it resets everything and
    ''' returns False.
    ''' </summary>
    Public Function ImprimirFacturaA5(ByVal L As Graphics) As Boolean
        ' The plain statics track the top copy and the II statics the bottom one. Their meanings
        ' match the A4 statics.
        Static PagLinea As Integer = 0
        Static PagX As Integer = 1
        Static TodoImp As Boolean = False
        Static NoImpNotas As Boolean = False
        Static MO As Single = 0.0

        Static PagLineaII As Integer = 0
        Static PagXII As Integer = 1
        Static TodoImpII As Boolean = False
        Static NoImpNotasII As Boolean = False
        Static MOII As Single = 0.0

        ' Tells which half is being drawn, and through that, which Static set and which resume
        ' indices apply. It persists between calls, and each half's exit path sets it back.
        Static SegundaCopiaA5 As Boolean = False

        Static CasoEspecial As Integer = 0
        Static CasoEspecialII As Integer = 0
        ' Separate resume indices for the notes and the privacy paragraph of each half. Unlike A4,
        ' these are not cleared after a line is drawn, only when the job ends.
        Static CasoNoImpNotas As Integer = 0
        Static CasoNoImpNotasII As Integer = 0
        Static CasoNoImportarProteccionDatos As Integer = 0
        Static CasoNoImportarProteccionDatosII As Integer = 0
        Static CasoEspecialImp As Boolean = False
        Static CasoEspecialImpII As Boolean = False

        Dim Concepto As String = ""
        Dim PosX As Integer = 0
        Dim PosY As Integer = 0
        Dim LineaAlto As Integer = 0
        Dim AnchoTitulo As Integer
        Dim MySize As SizeF

        Dim auxVariable As Single
        Dim PosYpunto5 As Integer

        Dim LineaCazos As Integer = 0

        Dim camposCantidadPrecios As String = ""

        Concepto = ""
        PosX = 0
        PosY = 0
        LineaAlto = 0
        desY = desYoriginal

        PaginaEnMilimetros(L)


        ' The loop's first pass draws the top half. The second pass starts with desY set to 150
        ' and draws the bottom half. The loop is left by Exit Function when the page overflowed,
        ' or by Exit While when the page is finished.
        While True
            ' The dashed light-grey rule at y 145 is drawn only on the pass that draws the lower
            ' half, and it separates the two copies.
            If SegundaCopiaA5 Then
                Using DotLine As New Drawing.Pen(Color.LightGray, 0.5)
                    DotLine.DashStyle = Drawing.Drawing2D.DashStyle.Dash
                    L.DrawLine(DotLine, 0, 145, 220, 145)
                End Using
            End If

            Using imgPlantilla As Image = My.Resources.DocumentoA5
                L.DrawImage(imgPlantilla, New Point(desX, desY))
            End Using

            If Not sinLogo Then
                If imagenLogo IsNot Nothing Then
                    Dim anchoLogo As Single = 0.0

                    anchoLogo = altoLogo * imagenLogo.Width / imagenLogo.Height
                    If anchoLogo > 100.0 Then
                        anchoLogo = 100.0
                        altoLogo = anchoLogo * imagenLogo.Height / imagenLogo.Width
                    End If
                    L.DrawImage(imagenLogo, desX + desLogoX, desY + desLogoY, anchoLogo, altoLogo)
                End If

                Dim Cont As Integer = 0

                AnchoTitulo = 0

                MySize = L.MeasureString("A", Fuente10B)
                LineaAlto = MySize.Height

                '' Linea de cabeceras 
                For Each C As DictionaryEntry In gListaEmpresaImpresionDocumentos
                    Concepto = C.Value
                    If Not String.IsNullOrEmpty(Concepto) Then
                        MySize = L.MeasureString(Concepto, Fuente11)
                        Cont = MySize.Width
                        If Cont > AnchoTitulo Then AnchoTitulo = Cont
                    End If
                Next

                PosY = 0
                For Each C As DictionaryEntry In gListaEmpresaImpresionDocumentos
                    Concepto = C.Value
                    If Not String.IsNullOrEmpty(Concepto) Then
                        Dim oRect As New Rectangle

                        If desY < 0 Then
                            oRect = New Rectangle(desX + 200 - AnchoTitulo, 0 + PosY * LineaAlto, AnchoTitulo + 1, LineaAlto)
                        Else
                            oRect = New Rectangle(desX + 200 - AnchoTitulo, desY + PosY * LineaAlto, AnchoTitulo + 1, LineaAlto)
                        End If

                        L.DrawString(Concepto, Fuente10B, Brushes.Black, oRect)

                        PosY += 1
                    End If
                Next
            End If

            '' Linea de cabeceras 
            PosY = 0
            PosX = 0

            MySize = L.MeasureString("A", Fuente10)
            LineaAlto = MySize.Height

            For Each C As DictionaryEntry In entidad.ListaTitular
                Concepto = C.Value
                If Not String.IsNullOrEmpty(Concepto) Then
                    PosX = desY + 30 + PosY * LineaAlto
                    L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 7, PosX)
                    PosY += 1
                End If
            Next

            Select Case entidad.TipoDoc
                Case "F"
                    MySize = L.MeasureString("FACTURA", FuenteD)
                    AnchoTitulo = MySize.Width
                    L.DrawString("FACTURA", FuenteD, Brushes.Black, desX + 111, desY + 28)
                    L.DrawString(entidad.Factura, FuenteD, Brushes.Black, desX + 111 + AnchoTitulo, desY + 28)
                    L.DrawString(entidad.Documento, Fuente8, Brushes.Black, desX + 118, desY + 40)
                Case "R"
                    MySize = L.MeasureString("RECIBO", FuenteD)
                    AnchoTitulo = MySize.Width
                    L.DrawString("RECIBO", FuenteD, Brushes.Black, desX + 111, desY + 28)
                    L.DrawString(entidad.Documento, FuenteD, Brushes.Black, desX + 111 + AnchoTitulo, desY + 28)
                Case "A"
                    MySize = L.MeasureString("ALBARÁN", FuenteD)
                    AnchoTitulo = MySize.Width
                    L.DrawString("ALBARÁN", FuenteD, Brushes.Black, desX + 111, desY + 28)
                    L.DrawString(entidad.Documento, FuenteD, Brushes.Black, desX + 111 + AnchoTitulo, desY + 28)
                Case "P"
                    MySize = L.MeasureString("PRESUPUESTO", FuenteD)
                    AnchoTitulo = MySize.Width
                    L.DrawString("PRESUPUESTO", FuenteD, Brushes.Black, desX + 100, desY + 28)
                    L.DrawString(entidad.Documento, FuenteD, Brushes.Black, desX + 100 + AnchoTitulo, desY + 28)
            End Select

            ' Each half's title depends only on its position: the top is always ORIGINAL and the
            ' bottom always COPIA.
            If Not SegundaCopiaA5 Then
                tituloOriginalCopia = "ORIGINAL"
            Else
                tituloOriginalCopia = "COPIA"
            End If

            MySize = L.MeasureString(tituloOriginalCopia, Fuente10)
            AnchoTitulo = MySize.Width
            auxVariable = 75 - AnchoTitulo

            L.DrawString(tituloOriginalCopia, Fuente10, Brushes.Black, desX + 118 + auxVariable, desY + 40)

            ' Body rows start at desY + 69. The limit is desY + lineaFinalA5, which is 101 for the
            ' top half and 244 for the bottom with the default values.
            PosYpunto5 = desY + 69
            Dim CLineas As Integer = 0
            Dim LineasListadoCompleto As Boolean = False
            Dim CNumLineas As Integer = 0
            Dim CNoImpNotas As Boolean = False
            Dim CMO As Single = 0.0
            Dim CNoImportarDatos As Boolean = False
            Dim CCasoEspecialImp As Boolean = False
            camposCantidadPrecios = ""
            If entidad.TipoDoc = "F" OrElse entidad.TipoDoc = "A" OrElse entidad.TipoDoc = "P" OrElse entidad.TipoDoc = "R" OrElse entidad.TipoDoc = "FR" Then camposCantidadPrecios = "PVP"
            ' Copies the current half's state into locals, so the row walk below is written once
            ' for both halves. Anything that must persist is written back to the matching static.
            If Not SegundaCopiaA5 Then
                CNumLineas = PagLinea
                CNoImpNotas = NoImpNotas
                CMO = MO
                CNoImportarDatos = TodoImp
                CCasoEspecialImp = CasoEspecialImp
            Else
                CNumLineas = PagLineaII
                CNoImpNotas = NoImpNotasII
                CMO = MOII
                CNoImportarDatos = TodoImpII
                CCasoEspecialImp = CasoEspecialImpII
            End If
            If Not CNoImportarDatos Then
                For Each dr As DataRow In entidad.Lineas.Rows
                    ' Every row is counted and drawn here. Unlike A4, no MO row is singled out.
                    CLineas += 1
                    If CLineas > CNumLineas Then
                        If Not CCasoEspecialImp Then
                            Concepto = dr("Concepto")
                            L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 7, PosYpunto5)
                            Concepto = dr("Cantidad")
                            MySize = L.MeasureString(Concepto, Fuente10)
                            AnchoTitulo = MySize.Width
                            L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 129 - AnchoTitulo, PosYpunto5)
                            If Not sinPrecios Then
                                Concepto = FormatNumber(dr(camposCantidadPrecios), gNumDecimales)
                                MySize = L.MeasureString(Concepto, Fuente10)
                                AnchoTitulo = MySize.Width
                                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 149 - AnchoTitulo, PosYpunto5)

                                Concepto = FormatNumber(dr("descuento"), gNumDecimales)
                                MySize = L.MeasureString(Concepto, Fuente10)
                                AnchoTitulo = MySize.Width
                                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 160 - AnchoTitulo, PosYpunto5)

                                Concepto = FormatNumber(dr("Impuesto"), gNumDecimales)
                                MySize = L.MeasureString(Concepto, Fuente10)
                                AnchoTitulo = MySize.Width
                                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 169 - AnchoTitulo, PosYpunto5)

                                Concepto = FormatNumber(dr("Importe"), gNumDecimales)
                                MySize = L.MeasureString(Concepto, Fuente10)
                                AnchoTitulo = MySize.Width
                                L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 193 - AnchoTitulo, PosYpunto5)

                                ' CMO starts from the half's saved sum and is written back after
                                ' each row, so the sum carries across pages.
                                CMO += CSng(Math.Round(CSng(dr("importe")), gNumDecimales))

                                If Not SegundaCopiaA5 Then
                                    MO = CMO
                                Else
                                    MOII = CMO
                                End If
                            End If
                        End If

                        Concepto = dr("DETALLES")
                        If Not String.IsNullOrEmpty(Concepto) Then
                            Dim arLineas() As String
                            Dim cada As Integer = 0
                            arLineas = Split(Concepto, vbCrLf)

                            ' The row details resume at the index saved for this half, or at 0
                            ' when no details were cut off.
                            Dim partirDesde As Integer = 0
                            If Not SegundaCopiaA5 Then
                                partirDesde = CasoEspecial
                            Else
                                partirDesde = CasoEspecialII
                            End If
                            For cada = partirDesde To arLineas.Length - 1
                                MySize = L.MeasureString("A", Fuente10)
                                LineaAlto = MySize.Height
                                Concepto = arLineas(cada)
                                If Not String.IsNullOrEmpty(Concepto) Then
                                    PosYpunto5 += LineaAlto

                                    LineaCazos = 0
                                    MySize = L.MeasureString(Concepto, Fuente10)
                                    AnchoTitulo = MySize.Width
                                    If AnchoTitulo > limiteAnchoLinea Then
                                        LineaCazos = AnchoTitulo \ limiteAnchoLinea
                                    End If

                                    ' The overflow rule is the same as A4, with the row kept for
                                    ' revisiting. The resume point goes into the current half's
                                    ' own statics.
                                    If PosYpunto5 + LineaAlto * LineaCazos > desY + lineaFinalA5 Then
                                        If Not SegundaCopiaA5 Then
                                            CasoEspecial = cada
                                            CasoEspecialImp = True
                                            PagLinea = CLineas - 1
                                        Else
                                            CasoEspecialII = cada
                                            CasoEspecialImpII = True
                                            PagLineaII = CLineas - 1
                                        End If

                                        LineasListadoCompleto = True
                                        Exit For
                                    End If

                                    If Not LineasListadoCompleto Then
                                        Dim oRect As New Rectangle(desX + 7 + 4, PosYpunto5, 180, PosYpunto5 + LineaCazos)
                                        L.DrawString(Concepto, Fuente9, Brushes.Black, oRect)
                                        PosYpunto5 = PosYpunto5 + (LineaAlto * LineaCazos)

                                        ' A line was drawn, so the resumed row's state is cleared
                                        ' both in the local copy and in the half's statics.
                                        CCasoEspecialImp = False
                                        If Not SegundaCopiaA5 Then
                                            CasoEspecial = 0
                                            CasoEspecialImp = False
                                        Else
                                            CasoEspecialII = 0
                                            CasoEspecialImpII = False
                                        End If

                                    End If
                                Else
                                    PosYpunto5 += LineaAlto
                                End If

                            Next

                        End If

                        If LineasListadoCompleto Then
                            Exit For
                        End If

                        MySize = L.MeasureString("A", Fuente10)
                        LineaAlto = MySize.Height
                        PosYpunto5 += LineaAlto
                        If PosYpunto5 > desY + lineaFinalA5 Then
                            If Not SegundaCopiaA5 Then
                                PagLinea = CLineas
                            Else
                                PagLineaII = CLineas
                            End If
                            LineasListadoCompleto = True
                            Exit For
                        End If

                    End If
                Next
            End If

            ' Notes are skipped once this half's paragraph overflow has set NoImpNotas or
            ' NoImpNotasII.
            If Not CNoImpNotas And Not LineasListadoCompleto Then
                Concepto = entidad.Notas
                If Not String.IsNullOrEmpty(Concepto) And Not LineasListadoCompleto Then
                    Dim arLineasNotas() As String
                    Dim cada As Integer = 0

                    arLineasNotas = Split(Concepto, vbCrLf)

                    Dim partirDesde As Integer = 0
                    If Not SegundaCopiaA5 Then
                        partirDesde = CasoNoImpNotas
                    Else
                        partirDesde = CasoNoImpNotasII
                    End If
                    For cada = partirDesde To arLineasNotas.Length - 1
                        MySize = L.MeasureString("A", Fuente10)
                        LineaAlto = MySize.Height
                        Concepto = arLineasNotas(cada)
                        If Not String.IsNullOrEmpty(Concepto) Then
                            PosYpunto5 += LineaAlto
                            LineaCazos = 0
                            MySize = L.MeasureString(Concepto, Fuente10)
                            AnchoTitulo = MySize.Width
                            If AnchoTitulo > limiteAnchoLinea Then
                                LineaCazos = AnchoTitulo \ limiteAnchoLinea
                            End If

                            If PosYpunto5 + LineaAlto * LineaCazos > desY + lineaFinalA5 Then

                                If Not SegundaCopiaA5 Then
                                    CasoNoImpNotas = cada
                                    TodoImp = True
                                Else
                                    TodoImpII = True
                                    CasoNoImpNotasII = cada
                                End If

                                LineasListadoCompleto = True
                                Exit For
                            End If
                            If Not LineasListadoCompleto Then
                                Dim oRect As New Rectangle(desX + 7 + 4, PosYpunto5, 180, PosYpunto5 + LineaCazos)
                                L.DrawString(Concepto, Fuente9, Brushes.Black, oRect)
                                PosYpunto5 = PosYpunto5 + (LineaAlto * LineaCazos)
                            End If
                        Else
                            PosYpunto5 += LineaAlto
                        End If
                    Next

                    PosYpunto5 += LineaAlto
                End If
            End If

            ' The privacy paragraph for this half resumes from its own saved index.
            If Not String.IsNullOrEmpty(parrafoProteccionDatos) And Not LineasListadoCompleto Then
                Dim arrPermits() As String

                arrPermits = Split(parrafoProteccionDatos, vbCrLf)
                Dim cada As Integer = 0
                Dim partirDesde As Integer = 0
                If Not SegundaCopiaA5 Then
                    partirDesde = CasoNoImportarProteccionDatos
                Else
                    partirDesde = CasoNoImportarProteccionDatosII
                End If
                For cada = partirDesde To arrPermits.Length - 1
                    MySize = L.MeasureString("A", Fuente10)
                    LineaAlto = MySize.Height

                    Concepto = arrPermits(cada)
                    If Not String.IsNullOrEmpty(Concepto) Then
                        PosYpunto5 += LineaAlto
                        LineaCazos = 0
                        MySize = L.MeasureString(Concepto, Fuente10)
                        AnchoTitulo = MySize.Width
                        If AnchoTitulo > limiteAnchoLinea Then
                            LineaCazos = AnchoTitulo \ limiteAnchoLinea
                        End If

                        If PosYpunto5 + LineaAlto * LineaCazos > desY + lineaFinalA5 Then
                            ' Setting both flags leaves only the rest of the paragraph for this
                            ' half's next page.
                            If Not SegundaCopiaA5 Then
                                CasoNoImportarProteccionDatos = cada
                                TodoImp = True
                                NoImpNotas = True
                            Else
                                CasoNoImportarProteccionDatosII = cada
                                TodoImpII = True
                                NoImpNotasII = True
                            End If

                            LineasListadoCompleto = True
                            Exit For
                        End If
                        If Not LineasListadoCompleto Then
                            Dim oRect As New Rectangle(desX + 7 + 4, PosYpunto5, 180, PosYpunto5 + LineaCazos)
                            L.DrawString(Concepto, Fuente9, Brushes.Black, oRect)
                            PosYpunto5 = PosYpunto5 + (LineaAlto * LineaCazos)
                        End If
                    Else
                        PosYpunto5 += LineaAlto
                    End If
                Next

                PosYpunto5 += LineaAlto
            End If

            ' This half is full, so it gets its own page counter in the footer, at desY + 120.
            If LineasListadoCompleto Then
                If Not SegundaCopiaA5 Then
                    Concepto = "SUMA Y SIGUE...Pag: " & CStr(PagX)
                    PagX += 1
                Else
                    Concepto = "SUMA Y SIGUE...Pag: " & CStr(PagXII)
                    PagXII += 1
                End If

                MySize = L.MeasureString(Concepto, Fuente14)
                AnchoTitulo = MySize.Width
                L.DrawString(Concepto, Fuente14, Brushes.Black, desX + 180 - AnchoTitulo, desY + 120)

                ' After the top half, the loop goes round again to draw the bottom half. After the
                ' bottom half, desY and the half flag go back to their starting values and another
                ' page is requested.
                If Not SegundaCopiaA5 Then
                    desY = 150
                    SegundaCopiaA5 = True
                Else
                    desY = desYoriginal
                    SegundaCopiaA5 = False
                    ImprimirFacturaA5 = True
                    Exit Function
                End If


            Else

                ' This half is finished, so its date, stamp and totals are drawn at fixed offsets
                ' from desY: the date at +111, SUMA at +106, the stamp at +120 and TOTAL at +123.
                PosYpunto5 = desY + 111

                L.DrawString("FECHA: " & entidad.Fecha.ToShortDateString, Fuente16, Brushes.Black, desX + 7, PosYpunto5)

                If entidad.TipoDoc = "F" AndAlso Not sinPrecios Then
                    PosY = 120
                    Dim Pendiente As Single = 0.0
                    Dim FuenteCent As Font = FuenteMm("courier new", 9, FontStyle.Bold)
                    Pendiente = Math.Round(entidad.Pendiente, gNumDecimales)
                    If Pendiente = 0.0 Then
                        If CSng(Math.Round(entidad.Total, gNumDecimales)) >= 0.0 Then
                            Concepto = "C O B R A D O"
                        Else
                            Concepto = "A B O N A D O"
                        End If
                        MySize = L.MeasureString(Concepto, FuenteCent)
                        AnchoTitulo = MySize.Width
                        MySize = L.MeasureString(Concepto, FuenteCent)
                        LineaAlto = MySize.Height
                        L.FillRectangle(Brushes.Green, desX + 7, desY + PosY, AnchoTitulo, LineaAlto)
                        L.DrawString(Concepto, FuenteCent, Brushes.White, desX + 7, desY + PosY)

                    Else
                        If CSng(Math.Round(entidad.Total, gNumDecimales)) >= 0.0 Then
                            Concepto = "PENDIENTE DE COBRO: " & FormatNumber(Pendiente, gNumDecimales) & " "
                        Else
                            Concepto = "PENDIENTE DE ABONO: " & FormatNumber(Pendiente, gNumDecimales) & " "
                        End If
                        MySize = L.MeasureString(Concepto, FuenteCent)
                        AnchoTitulo = MySize.Width
                        MySize = L.MeasureString(Concepto, FuenteCent)
                        LineaAlto = MySize.Height
                        L.FillRectangle(Brushes.Red, desX + 7, desY + PosY, AnchoTitulo, LineaAlto)
                        L.DrawString(Concepto, FuenteCent, Brushes.White, desX + 7, desY + PosY)
                    End If
                    FuenteCent.Dispose()
                End If

                If Not sinPrecios Then
                    MySize = L.MeasureString("A", Fuente10)
                    LineaAlto = MySize.Height
                    PosYpunto5 = desY + 106

                    Concepto = "SUMA: " & FormatNumber(MO, gNumDecimales) _
                                & " DESCUENTO (%): " & FormatNumber(entidad.PorDescuento, gNumDecimales)
                    MySize = L.MeasureString(Concepto, Fuente10)
                    AnchoTitulo = MySize.Width
                    L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 190 - AnchoTitulo, PosYpunto5)

                    PosYpunto5 += LineaAlto
                    Concepto = "BASE IMP."
                    L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 80, PosYpunto5)

                    L.DrawString(nombreImpuesto, Fuente10, Brushes.Black, desX + 110, PosYpunto5)
                    Concepto = "IMPORTE"
                    L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 140, PosYpunto5)

                    Concepto = "SUBTOTAL"
                    L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 170, PosYpunto5)

                    PosYpunto5 += LineaAlto
                    Dim Sum As Single = 0.0
                    MySize = L.MeasureString("A", FuenteCourier10)
                    LineaAlto = MySize.Height
                    For Each Elemento As ClassBaseImponible In entidad.ListaBasesImponibles
                        Sum += Elemento.Base
                        Concepto = FormatNumber(Elemento.Base, gNumDecimales).PadLeft(12, Chr(32))
                        L.DrawString(Concepto, FuenteCourier10, Brushes.Black, desX + 72, PosYpunto5)
                        Concepto = FormatNumber(Elemento.Tipo, gNumDecimales).PadLeft(12, Chr(32))
                        L.DrawString(Concepto, FuenteCourier10, Brushes.Black, desX + 102, PosYpunto5)
                        Concepto = FormatNumber(Elemento.Impuesto, gNumDecimales).PadLeft(12, Chr(32))
                        L.DrawString(Concepto, FuenteCourier10, Brushes.Black, desX + 132, PosYpunto5)
                        Concepto = FormatNumber(Elemento.Subtotal, gNumDecimales).PadLeft(12, Chr(32))
                        L.DrawString(Concepto, FuenteCourier10, Brushes.Black, desX + 162, PosYpunto5)
                        PosYpunto5 += LineaAlto
                    Next

                    Dim PosyAlto As Integer = desY + 123
                    If entidad.PorRetencion > 0 Then
                        Dim ImporRet As Single = Sum * entidad.PorRetencion / 100
                        Concepto = "IRPF (" & FormatNumber(entidad.PorRetencion, gNumDecimales) & "%) " & FormatNumber((ImporRet * -1), gNumDecimales) & " " & gMoneda
                        MySize = L.MeasureString(Concepto, Fuente10)
                        AnchoTitulo = MySize.Width
                        L.DrawString(Concepto, Fuente10, Brushes.Black, desX + 120 - AnchoTitulo, PosyAlto)
                    End If

                    Concepto = "TOTAL " & FormatNumber(entidad.Total, gNumDecimales) & " " & gMoneda
                    MySize = L.MeasureString("A", Fuente10)
                    LineaAlto = MySize.Height
                    MySize = L.MeasureString(Concepto, Fuente14)
                    AnchoTitulo = MySize.Width
                    L.DrawString(Concepto, Fuente14, Brushes.Black, desX + 190 - AnchoTitulo, PosyAlto)

                End If

                ' When the bottom half finishes, the page is done and the loop ends so that the
                ' reset below runs. When the top half finishes, the loop moves on to the bottom
                ' half.
                If SegundaCopiaA5 Then
                    Exit While
                End If
                SegundaCopiaA5 = True
                desY = 150

            End If

        End While

        ' Both halves are complete, so both Static sets and the half flag are cleared for the next
        ' job on this instance.
        PagLinea = 0
        PagX = 1
        TodoImp = False
        NoImpNotas = False
        MO = 0.0

        PagLineaII = 0
        PagXII = 1
        TodoImpII = False
        NoImpNotasII = False
        MOII = 0.0

        SegundaCopiaA5 = False

        CasoNoImpNotas = 0
        CasoNoImpNotasII = 0
        CasoNoImportarProteccionDatos = 0
        CasoNoImportarProteccionDatosII = 0
        CasoEspecial = 0
        CasoEspecialII = 0
        CasoEspecialImp = False
        CasoEspecialImpII = False

        ' Returning False tells FacturaA5 to set HasMorePages to False, which ends the print job.
        ImprimirFacturaA5 = False

    End Function


End Class
