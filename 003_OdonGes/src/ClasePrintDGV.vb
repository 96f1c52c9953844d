Imports System.Drawing.Printing
Imports GesFacProMini

''' <summary>
''' Imprime un DataGridView en la impresora predeterminada: el título, la cabecera de las columnas y las filas,
''' en tantas páginas como hagan falta. Los márgenes van en centésimas de pulgada, como los de PageSettings.
''' </summary>
Public Class ClasePrintDGV
    Public Shared MargenIzquierdo As Integer = 40
    Public Shared MargenSuperior As Integer = 40
    Public Shared MargenDerecho As Integer = 40
    Public Shared MargenInferior As Integer = 40
    ' Multiplica el alto de cada fila
    Public Shared FactorHeightFilas As Single = 1

    Private ReadOnly dgv As DataGridView
    Private ReadOnly titulo As String
    Private ReadOnly columnas As New List(Of DataGridViewColumn)
    Private ReadOnly fuenteTitulo As Font = ClassImpresion.FuenteMm("arial", 14, FontStyle.Bold)
    Private ReadOnly fuenteCabecera As Font = ClassImpresion.FuenteMm("arial", 9, FontStyle.Bold)
    Private ReadOnly fuente As Font = ClassImpresion.FuenteMm("arial", 9, FontStyle.Regular)
    Private ReadOnly linea As New Pen(Color.Black, 0.2F)
    Private fila As Integer = 0
    Private pagina As Integer = 0

    ''' <summary>
    ''' columnas: los nombres (o los títulos) de las columnas a imprimir separados por @, en ese orden; vacío
    ''' imprime las columnas visibles en el orden en que se ven.
    ''' </summary>
    Public Shared Sub ImprimirDataGridView(dgv As DataGridView, titulo As String, apaisado As Boolean, columnas As String)
        Documento(dgv, titulo, apaisado, columnas).Print()
    End Sub

    ''' <summary>
    ''' El documento que imprime ImprimirDataGridView.
    ''' </summary>
    Public Shared Function Documento(dgv As DataGridView, titulo As String, apaisado As Boolean, columnas As String) As PrintDocument
        Dim impresion As New ClasePrintDGV(dgv, titulo, columnas)
        Dim doc As New PrintDocument
        doc.DocumentName = titulo
        If apaisado AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' Mono lays the page out in landscape and also asks CUPS for landscape, which turns it once more: there the
            ' paper itself is turned instead
            Dim papel As PaperSize = doc.DefaultPageSettings.PaperSize
            doc.DefaultPageSettings.PaperSize = New PaperSize(papel.PaperName, papel.Height, papel.Width)
        Else
            doc.DefaultPageSettings.Landscape = apaisado
        End If
        doc.DefaultPageSettings.Margins = New Margins(MargenIzquierdo, MargenDerecho, MargenSuperior, MargenInferior)
        AddHandler doc.PrintPage, AddressOf impresion.ImprimirPagina
        Return doc
    End Function

    Private Sub New(dgv As DataGridView, titulo As String, columnas As String)
        Me.dgv = dgv
        Me.titulo = titulo
        If String.IsNullOrEmpty(columnas) Then
            For Each columna As DataGridViewColumn In dgv.Columns
                If columna.Visible Then Me.columnas.Add(columna)
            Next
            Me.columnas.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
        Else
            For Each nombre As String In columnas.Split("@"c)
                For Each columna As DataGridViewColumn In dgv.Columns
                    If String.Equals(columna.Name, nombre, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(columna.HeaderText, nombre, StringComparison.OrdinalIgnoreCase) Then
                        Me.columnas.Add(columna)
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub ImprimirPagina(sender As Object, e As PrintPageEventArgs)
        Dim g As Graphics = e.Graphics
        ClassImpresion.PaginaEnMilimetros(g)
        ' De centésimas de pulgada a milímetros
        Dim area As New RectangleF(e.MarginBounds.X * 0.254F, e.MarginBounds.Y * 0.254F, e.MarginBounds.Width * 0.254F, e.MarginBounds.Height * 0.254F)
        Dim alto As Single = g.MeasureString("A", fuente).Height * FactorHeightFilas + 1
        Dim formato As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap, .LineAlignment = StringAlignment.Center}
        pagina += 1

        g.DrawString(titulo, fuenteTitulo, Brushes.Black, area.X, area.Y)
        Dim numero As String = "Página " & pagina
        g.DrawString(numero, fuente, Brushes.Black, area.Right - g.MeasureString(numero, fuente).Width, area.Y)
        Dim y As Single = area.Y + g.MeasureString(titulo, fuenteTitulo).Height + 2

        ' Los anchos de la rejilla, repartidos a lo ancho de la página
        Dim anchoRejilla As Single = 0
        For Each columna As DataGridViewColumn In columnas
            anchoRejilla += columna.Width
        Next
        Dim x As Single = area.X
        For Each columna As DataGridViewColumn In columnas
            Dim celda As New RectangleF(x, y, area.Width * columna.Width / anchoRejilla, alto)
            g.FillRectangle(Brushes.LightGray, celda)
            g.DrawRectangle(linea, celda.X, celda.Y, celda.Width, celda.Height)
            g.DrawString(columna.HeaderText, fuenteCabecera, Brushes.Black, RectangleF.Inflate(celda, -0.5F, 0), formato)
            x += celda.Width
        Next
        y += alto

        While fila < dgv.Rows.Count
            Dim filaRejilla As DataGridViewRow = dgv.Rows(fila)
            If filaRejilla.Visible AndAlso Not filaRejilla.IsNewRow Then
                If y + alto > area.Bottom Then
                    e.HasMorePages = True
                    Return
                End If
                x = area.X
                For Each columna As DataGridViewColumn In columnas
                    Dim celda As New RectangleF(x, y, area.Width * columna.Width / anchoRejilla, alto)
                    g.DrawRectangle(linea, celda.X, celda.Y, celda.Width, celda.Height)
                    g.DrawString(CStr(filaRejilla.Cells(columna.Index).FormattedValue), fuente, Brushes.Black, RectangleF.Inflate(celda, -0.5F, 0), formato)
                    x += celda.Width
                Next
                y += alto
            End If
            fila += 1
        End While
        e.HasMorePages = False
    End Sub
End Class
