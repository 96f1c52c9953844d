''' <summary>
''' Shows an invoice in a print preview and sends it to a printer picked from a combo of installed
''' printers. On load the form selects the workstation's stored printer if it is installed, creates
''' the PrintDocument, hooks its page handler and attaches it to the preview control. Each page is
''' drawn by cImpresion according to formato, and the combo and radio buttons feed
''' cImpresion.impresoraDestino and indiceCopia, which the print button reads. The caller must set
''' formato and cImpresion before the form loads, because Load reads formato and
''' cImpresion.queImprimir.
''' </summary>
Public Class FormVisorDocumento

    ''' <summary>
    ''' Only "A4" and "A5" draw anything; any other value renders blank pages, and any value other
    ''' than "A4" hides the copies panel.
    ''' </summary>
    Public formato As String = ""
    Public cImpresion As New ClassImpresion
    Private pd As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Copy mode, 1 to 4, set by the radio buttons and read only for A4 printing.
    ''' </summary>
    Private indiceCopia As Integer = 1

    ''' <summary>
    ''' The ImprimirFactura methods return True while pages remain, so page progress lives in
    ''' cImpresion between calls.
    ''' </summary>
    Private Sub Pd_PrintPage_EVento(
            ByVal sender As Object,
            ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If formato = "A4" Then

            If cImpresion.ImprimirFacturaA4(e.Graphics) Then
                'Hay más paginas
                e.HasMorePages = True
                ' Runs on every render, in preview or on paper; a three-page A4 invoice adds two
                ' columns so the pages sit side by side.
                PrintPreviewControl1.Columns = PrintPreviewControl1.Columns + 1

            Else
                'No hay más paginas
                e.HasMorePages = False
            End If


        ElseIf formato = "A5" Then

            If cImpresion.ImprimirFacturaA5(e.Graphics) Then
                'Hay más paginas
                e.HasMorePages = True
                PrintPreviewControl1.Columns = PrintPreviewControl1.Columns + 1

            Else
                'No hay más paginas
                e.HasMorePages = False
            End If

        End If
    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImprimir.Click
        ' If the chosen name is not installed, pd keeps whatever printer it already had.
        EstablecerImpresora()
        ' Mono's preview leaves its own controller on pd, which would draw the job into the preview again.
        pd.PrintController = New System.Drawing.Printing.StandardPrintController

        If formato = "A4" Then

            ' Traced with the final Print below: case 1 prints ORIGINAL, COPIA, COPIA; case 2
            ' prints ORIGINAL then COPIA; case 3 prints only ORIGINAL; case 4 prints only COPIA.
            Select Case indiceCopia
                Case 1
                    cImpresion.tituloOriginalCopia = "ORIGINAL"
                    pd.Print()
                    cImpresion.tituloOriginalCopia = "COPIA"
                    pd.Print()

                Case 2
                    cImpresion.tituloOriginalCopia = "ORIGINAL"
                    pd.Print()
                    cImpresion.tituloOriginalCopia = "COPIA"

                Case 3
                    cImpresion.tituloOriginalCopia = "ORIGINAL"
                Case 4
                    cImpresion.tituloOriginalCopia = "COPIA"

            End Select

        End If
        ' For A5 this is the single job, titled with whatever tituloOriginalCopia holds, which is
        ' ORIGINAL from Load.
        pd.Print()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Matches by exact printer name and stops at the first match.
    ''' </summary>
    Private Sub EstablecerImpresora()
        For i As Integer = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1

            ' Si el nombre de la impresora de sistema coincide con el nombre que nos hemos
            ' guardado al seleccionar la impresora con la que trabajaremos entonces...
            If System.Drawing.Printing.PrinterSettings.InstalledPrinters(i).ToString = cImpresion.impresoraDestino Then
                ' ...lo establecemos como la impresora del documento
                pd.PrinterSettings.PrinterName = _
                                System.Drawing.Printing.PrinterSettings.InstalledPrinters(i).ToString
                Exit For
            End If
        Next i
    End Sub

    Private Sub BtnZoomMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoomMenos.Click
        Try
            ' Zoom rejects values of zero or below, so stepping down from 0.5 throws and only
            ' beeps.
            Me.PrintPreviewControl1.Zoom -= 0.5
        Catch ex As Exception
            Beep()
        End Try
    End Sub

    Private Sub BtnZoomMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoomMas.Click
        Try
            Me.PrintPreviewControl1.Zoom += 0.5
        Catch ex As Exception
            Beep()
        End Try
    End Sub

    Private Sub FrmVisor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Cursor = Cursors.WaitCursor

        LLenarComboImpresoras()
        ToolTip1.SetToolTip(CmbImpresoras, "Selección de impresora")

        ' A stored printer that is not installed leaves the combo empty, so the default printer is
        ' used further down.
        If Not String.IsNullOrEmpty(puestoImpresoraDocumentos) Then
            Try
                If CmbImpresoras.Items.Contains(puestoImpresoraDocumentos) Then
                    CmbImpresoras.Text = puestoImpresoraDocumentos
                Else
                    LabMsg.Text = "La impresora: " + puestoImpresoraDocumentos + " no existe."
                End If
            Catch ex As Exception
                LabMsg.Text = "La impresora: " + puestoImpresoraDocumentos + " no existe."
            End Try

        End If

        pd = New System.Drawing.Printing.PrintDocument()
        AddHandler pd.PrintPage, _
            (New System.Drawing.Printing.PrintPageEventHandler(AddressOf Pd_PrintPage_EVento))


        ' Checking a radio button raises its handler, which sets indiceCopia: 2 for original plus
        ' copy, otherwise 3 for original only.
        If cImpresion.queImprimir = "ORIGINAL+COPIA" Then
            RadioButton2.Checked = True
        Else
            RadioButton3.Checked = True
        End If

        ' Set before the preview renders so the preview shows the original.
        cImpresion.tituloOriginalCopia = "ORIGINAL"


        ' The preview renders from here on, so pd's handler and formato must already be in place.
        PrintPreviewControl1.Document = pd
        PrintPreviewControl1.AutoZoom = True

        Me.Text = "Visor " & pd.PrinterSettings.PrinterName

        ' Falls back to pd's default printer when no stored printer was selected.
        If CmbImpresoras.Text = "" Then
            CmbImpresoras.Text = pd.PrinterSettings.PrinterName

        End If
        cImpresion.impresoraDestino = CmbImpresoras.Text

        ' The copies panel is hidden because only A4 printing reads indiceCopia.
        If formato <> "A4" Then
            PanelCopias.Visible = False
        End If
    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Me.Close()

    End Sub

    Private Sub LLenarComboImpresoras()
        Dim i As Integer
        Dim respuesta As String
        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            respuesta = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            CmbImpresoras.Items.Add(respuesta)
        Next
    End Sub

    ''' <summary>
    ''' Keeps the print target in step with the combo.
    ''' </summary>
    Private Sub CmbImpresoras_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbImpresoras.SelectedIndexChanged
        cImpresion.impresoraDestino = CmbImpresoras.Text
    End Sub

    Private Sub FrmVisor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Restores the cursor set to waiting in Load.
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        indiceCopia = 1
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        indiceCopia = 2
    End Sub


    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        indiceCopia = 3
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        indiceCopia = 4
    End Sub
End Class
