''' <summary>
''' A dialog that lets the user apply part or all of an advance-payment balance to a pending amount,
''' with a tax rate picked from a list. The caller sets AnticipoSaldo, ImportePendiente and Cliente
''' before showing it. On a valid accept, the amount and rate are stored in AnticipoAplicado and
''' Impuesto and the form closes. Cancelling closes without touching them, so a fresh instance still
''' reports 0 applied.
''' </summary>
Public Class FormAnticipoAplicar
    Public Property AnticipoSaldo As Single = 0
    Public Property AnticipoAplicado As Single = 0
    Public Property Impuesto As Single = 0
    Public Property Cliente As String = ""
    Public Property ImportePendiente As Single = 0


    '###################################################### MENSAJIN_1
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        ' Turning the timer off and back on restarts its interval, so each new message gets the
        ' full display time before the tick hides it.
        TimerMensajin.Enabled = False
        Me.LabelMensajin.Text = Mensaje
        If Color = True Then
            Me.LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            Me.LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        Me.LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the timer tick and a click on the label, so a message disappears either when it
    ''' expires or when the user dismisses it.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        Me.LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(sender As System.Object, e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As System.Object, e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
    Private Sub FormAnticipoAplicar_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' A label whose Tag is 0 keeps its designer colour, while untagged labels and nonzero tags
        ' take the theme colour. A non-numeric Tag would make CInt throw.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Label Then
                If ctl.Tag IsNot Nothing Then
                    If CInt(ctl.Tag) <> 0 Then
                        ctl.ForeColor = My.Settings.ColorLabelPrincipal
                    End If
                Else
                    ctl.ForeColor = My.Settings.ColorLabelPrincipal
                End If
            End If
        Next
        ' Index 0 is always a rate of 0, so the default selection means no tax.
        ComboBoxImpuesto.Items.Add(0)
        For Each imp As Single In lisImpuestos
            ComboBoxImpuesto.Items.Add(imp)
        Next
        ComboBoxImpuesto.SelectedIndex = 0

        Me.LabelCliente.Text = Me.Cliente
        Me.LabelSaldoDisponible.Text = FormatNumber(AnticipoSaldo, gNumDecimales)
    End Sub

    Private Sub ButtonCancelar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

    Private Sub FormAnticipoAplicar_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Me.TextBoxImporte.Focus()
    End Sub

    Private Sub ButtonTodo_Click(sender As System.Object, e As System.EventArgs) Handles ButtonTodo.Click
        Me.TextBoxImporte.Text = AnticipoSaldo.ToString
        Me.ButtonAceptar.Focus()
    End Sub

    Private Sub ButtonAceptar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAceptar.Click
        Dim Saldo As Single = 0
        ' Dots become commas before parsing, so typing 12.5 is read as 12,5 under a culture that
        ' uses a comma as the decimal separator.
        If Not Single.TryParse(TextBoxImporte.Text.Replace(".", ","), Saldo) Then
            Mensajin("IMPORTE NO VÁLIDO")
            Return
        End If
        ' Amounts under 1 are rejected, so 0.5 fails even when it is within both caps.
        If Saldo < 1 Then
            Mensajin("IMPORTE NO VÁLIDO")
            Return
        End If
        ' The caps are the pending total and the advance balance. Because the pending total defaults
        ' to 0, every amount fails unless the caller sets it.
        If Saldo > ImportePendiente OrElse Saldo > AnticipoSaldo Then
            Mensajin("IMPORTE NO VÁLIDO")
            Return
        End If
        AnticipoAplicado = Saldo
        ' The selected item is either the Integer 0 or a Single rate; CSng turns both into a
        ' Single.
        Impuesto = CSng(ComboBoxImpuesto.SelectedItem)
        Me.Close()
    End Sub

    Private Sub TextBoxImporte_GotFocus(sender As System.Object, e As System.EventArgs) Handles TextBoxImporte.GotFocus
        CType(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxImporte_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBoxImporte.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter moves to the rate list, and from there Enter or a committed choice submits the
            ' form.
            ComboBoxImpuesto.Focus()
        End If
    End Sub

    Private Sub TextBoxImporte_LostFocus(sender As System.Object, e As System.EventArgs) Handles TextBoxImporte.LostFocus
        CType(sender, TextBox).BackColor = Color.White
    End Sub


    Private Sub ComboBoxImpuesto_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles ComboBoxImpuesto.SelectionChangeCommitted
        ' Committing a rate submits immediately, so an invalid amount shows the error message here
        ' rather than at the button.
        ButtonAceptar.PerformClick()
    End Sub

    Private Sub ComboBoxImpuesto_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ComboBoxImpuesto.KeyUp
        If e.KeyCode = Keys.Enter Then
            ButtonAceptar.PerformClick()
        End If
    End Sub
End Class
