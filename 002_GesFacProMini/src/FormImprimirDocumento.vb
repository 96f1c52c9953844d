''' <summary>
''' Lets the user pick print options for the document held in cImpresion, then either preview it or
''' print it directly in A4 or A5. Each of the four print buttons copies the checkbox states into
''' cImpresion. For invoices it also rewrites entidad.TipoDoc to "F" or "R". It then either opens
''' FormVisorDocumento with the same cImpresion object or calls its InicializarA4 or InicializarA5
''' method. The caller must set cImpresion.entidad before the form loads, because Load reads its
''' TipoDoc.
''' </summary>
Public Class FormImprimirDocumento

    Public cImpresion As New ClassImpresion
    ''' <summary>
    ''' Captured once at load because the print handlers overwrite entidad.TipoDoc. Without it,
    ''' after one print as "R", a later click would no longer recognise the document as an invoice
    ''' and the checkbox would stop having any effect.
    ''' </summary>
    Private tipoDocOriginal As String


    Private Sub FormImprimirDocumento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tipoDocOriginal = cImpresion.entidad.TipoDoc

        ' The print-as-receipt option applies only to invoices, so other document types never have
        ' their TipoDoc changed.
        If cImpresion.entidad.TipoDoc <> "F" Then
            CheckBoxFacturaComoRecibo.Visible = False
        End If

    End Sub

    Private Sub ButtonImpresionFacturaA4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImpresionA4.Click

        If tipoDocOriginal = "F" Then
            ' An invoice with no Factura number is forced to print as a receipt. For example,
            ' Factura "" turns the box on, so TipoDoc becomes "R".
            If String.IsNullOrEmpty(cImpresion.entidad.Factura) Then
                If Not CheckBoxFacturaComoRecibo.Checked Then
                    ' Inside this If, the toggle always results in Checked = True.
                    CheckBoxFacturaComoRecibo.Checked = Not CheckBoxFacturaComoRecibo.Checked
                End If
            End If

            ' TipoDoc is re-derived on every click, so unchecking the box before a later print
            ' restores "F".
            If CheckBoxFacturaComoRecibo.Checked Then
                cImpresion.entidad.TipoDoc = "R"
            Else
                cImpresion.entidad.TipoDoc = "F"
            End If

        End If

        ' queImprimir is set only in the A4 handlers.
        If CheckBoxOriginalCopia.Checked Then
            cImpresion.queImprimir = "ORIGINAL+COPIA"
        Else
            cImpresion.queImprimir = "ORIGINAL"
        End If

        If CheckBoxSinPrecios.Checked Then
            cImpresion.sinPrecios = True
        Else
            cImpresion.sinPrecios = False
        End If

        If CheckBoxSinLogo.Checked Then
            cImpresion.sinLogo = True
        Else
            cImpresion.sinLogo = False
        End If

        ' The viewer gets the same cImpresion object with the options just set. It is disposed
        ' explicitly because a form shown with ShowDialog is not disposed when it closes.
        Dim ventana As New FormVisorDocumento
        ventana.formato = "A4"
        ventana.cImpresion = cImpresion
        ventana.ShowDialog()
        ventana.Dispose()

    End Sub

    Private Sub ButtonCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

    Private Sub ButtonImpresionDirectaA4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImpresionDirectaA4.Click

        ' Same option mapping as the A4 preview, but the result goes to InicializarA4 instead of a
        ' viewer window.
        If tipoDocOriginal = "F" Then
            If String.IsNullOrEmpty(cImpresion.entidad.Factura) Then
                If Not CheckBoxFacturaComoRecibo.Checked Then
                    CheckBoxFacturaComoRecibo.Checked = Not CheckBoxFacturaComoRecibo.Checked
                End If
            End If

            If CheckBoxFacturaComoRecibo.Checked Then
                cImpresion.entidad.TipoDoc = "R"
            Else
                cImpresion.entidad.TipoDoc = "F"
            End If

        End If

        If CheckBoxOriginalCopia.Checked Then
            cImpresion.queImprimir = "ORIGINAL+COPIA"
        Else
            cImpresion.queImprimir = "ORIGINAL"
        End If

        If CheckBoxSinPrecios.Checked Then
            cImpresion.sinPrecios = True
        Else
            cImpresion.sinPrecios = False
        End If

        If CheckBoxSinLogo.Checked Then
            cImpresion.sinLogo = True
        Else
            cImpresion.sinLogo = False
        End If

        cImpresion.InicializarA4()

    End Sub

    Private Sub ButtonImpresionDirectaA5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImpresionDirectaA5.Click

        ' Same invoice and receipt handling as the A4 handlers.
        If tipoDocOriginal = "F" Then
            If String.IsNullOrEmpty(cImpresion.entidad.Factura) Then
                If Not CheckBoxFacturaComoRecibo.Checked Then
                    CheckBoxFacturaComoRecibo.Checked = Not CheckBoxFacturaComoRecibo.Checked
                End If
            End If

            If CheckBoxFacturaComoRecibo.Checked Then
                cImpresion.entidad.TipoDoc = "R"
            Else
                cImpresion.entidad.TipoDoc = "F"
            End If

        End If

        ' The A5 handlers leave queImprimir untouched, so it keeps whatever value an earlier A4
        ' click or the caller gave it.
        If CheckBoxSinPrecios.Checked Then
            cImpresion.sinPrecios = True
        Else
            cImpresion.sinPrecios = False
        End If

        If CheckBoxSinLogo.Checked Then
            cImpresion.sinLogo = True
        Else
            cImpresion.sinLogo = False
        End If

        ' Hands off to cImpresion with the options set above; no viewer is opened.
        cImpresion.InicializarA5()

    End Sub

    Private Sub ButtonImpresionA5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImpresionA5.Click

        If tipoDocOriginal = "F" Then
            If String.IsNullOrEmpty(cImpresion.entidad.Factura) Then
                If Not CheckBoxFacturaComoRecibo.Checked Then
                    CheckBoxFacturaComoRecibo.Checked = Not CheckBoxFacturaComoRecibo.Checked
                End If
            End If

            If CheckBoxFacturaComoRecibo.Checked Then
                cImpresion.entidad.TipoDoc = "R"
            Else
                cImpresion.entidad.TipoDoc = "F"
            End If

        End If

        If CheckBoxSinPrecios.Checked Then
            cImpresion.sinPrecios = True
        Else
            cImpresion.sinPrecios = False
        End If

        If CheckBoxSinLogo.Checked Then
            cImpresion.sinLogo = True
        Else
            cImpresion.sinLogo = False
        End If

        ' Identical to the A4 preview apart from formato "A5".
        Dim ventana As New FormVisorDocumento
        ventana.formato = "A5"
        ventana.cImpresion = cImpresion
        ventana.ShowDialog()
        ventana.Dispose()

    End Sub


End Class
