''' <summary>
''' Implements a time-of-day picker that shows hours and minutes in two labels and changes them with
''' step buttons, producing an "HH:mm" string. The caller sets the public properties and then calls
''' Carga, which lays out the minute buttons and seeds the labels from HoraInicial. Each step
''' handler parses a label with CInt, steps it with wrap-around and writes it back two digits wide.
''' OK joins the labels into HoraSeleccionada, copies it into ObjetoDestino when that is a Label or
''' TextBox, and hides the control. Cancel only hides it and leaves HoraSeleccionada unchanged.
''' </summary>
Public Class UcSeleccionarHora
    Property HoraSeleccionada As String = ""
    Property HoraInicial As String = ""
    Property ObjetoDestino As Object = Nothing
    Property SumarMinuto As Boolean = True
    Property Intervalo As Integer = 1
    Property Ocultar5Minutos As Boolean = False
    ''' <summary>
    ''' Every value is left-padded to two digits with this character, so 7 is shown as "07".
    ''' </summary>
    Private padChar As Char = "0"c

    Private Sub ButtonHoraMas_Click(sender As Object, e As EventArgs) Handles ButtonHoraMas.Click
        Dim valor As Integer
        valor = CInt(LabelHora.Text)
        ' The hour wraps from 23 to 0, keeping the label within 0..23.
        If valor = 23 Then
            valor = 0
        Else
            valor = valor + 1
        End If
        LabelHora.Text = CStr(valor).PadLeft(2, Me.padChar)
    End Sub

    Private Sub ButtonHoraMenos_Click(sender As Object, e As EventArgs) Handles ButtonHoraMenos.Click
        Dim valor As Integer
        valor = CInt(LabelHora.Text)
        If valor = 0 Then
            valor = 23
        Else
            valor = valor - 1
        End If
        LabelHora.Text = CStr(valor).PadLeft(2, Me.padChar)
    End Sub

    Private Sub ButtonOk_Click(sender As Object, e As EventArgs) Handles ButtonOk.Click
        HoraSeleccionada = LabelHora.Text & ":" & LabelMinutos.Text

        If ObjetoDestino IsNot Nothing Then
            Dim tipo As String
            ' The match is on the exact runtime type name, so a class derived from Label or
            ' TextBox has a different Name and is not updated.
            tipo = ObjetoDestino.GetType.Name
            Select Case tipo
                Case "Label"
                    DirectCast(ObjetoDestino, Label).Text = HoraSeleccionada
                Case "TextBox"
                    DirectCast(ObjetoDestino, TextBox).Text = HoraSeleccionada
            End Select
        End If

        Me.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles ButtonCancela.Click
        Me.Visible = False
    End Sub

    Public Sub Carga()

        If Ocultar5Minutos Then
            ButtonMenosCinco.Visible = False
            ButtonMasCinco.Visible = False

            ' With the five-minute buttons hidden, the interval buttons move up to the minutes
            ' label's row.
            ButtonMinutosMenos.Top = LabelMinutos.Top
            ButtonMinutosMas.Top = LabelMinutos.Top
        End If

        ' An interval of 60 allows whole hours only, so the interval buttons are hidden or
        ' disabled; any other value captions them, e.g. "-15" and "+15".
        If Intervalo = 60 Then
            If Ocultar5Minutos Then
                ButtonMinutosMenos.Visible = False
                ButtonMinutosMas.Visible = False
            Else
                ButtonMinutosMenos.Enabled = False
                ButtonMinutosMas.Enabled = False
            End If

        Else
            ' These buttons are re-shown and re-enabled so that calling Carga again with a smaller
            ' interval undoes an earlier 60-minute setup.
            ButtonMinutosMenos.Visible = True
            ButtonMinutosMas.Visible = True
            ButtonMinutosMenos.Enabled = True
            ButtonMinutosMas.Enabled = True
            ButtonMinutosMenos.Text = String.Format("-{0}", Intervalo.ToString)
            ButtonMinutosMas.Text = String.Format("+{0}", Intervalo.ToString)
        End If

        If Not String.IsNullOrEmpty(HoraInicial) Then
            Dim arreglo As String() = Nothing
            Dim hora As Integer = 0
            Dim minuto As Integer = 0
            ' "9:30" splits into "9" and "30", and the labels then show "09" and "30".
            arreglo = Split(HoraInicial, ":")
            If arreglo.Length > 0 Then
                hora = CInt(arreglo(0))
                minuto = CInt(arreglo(1))
                ' The start time moves forward five minutes; past 59 it snaps to the next hour's
                ' :00, so 10:57 becomes 11:00 and 23:58 becomes 00:00.
                If SumarMinuto Then
                    If minuto + 5 > 59 Then
                        minuto = 0
                        hora = hora + 1
                        If hora > 23 Then
                            hora = 0
                        End If
                    Else
                        minuto = minuto + 5
                    End If
                End If

                LabelHora.Text = CStr(hora).PadLeft(2, Me.padChar)
                LabelMinutos.Text = CStr(minuto).PadLeft(2, Me.padChar)
            End If

        End If

    End Sub

    Private Sub ButtonMinutosMas_Click(sender As Object, e As EventArgs) Handles ButtonMinutosMas.Click
        Dim valor As Integer
        valor = CInt(LabelMinutos.Text)
        ' Overflow resets to 0 rather than carrying the remainder, and the hour is not changed, so
        ' an interval of 15 at 50 gives 00.
        If valor + Intervalo > 59 Then
            valor = 0
        Else
            valor = valor + Intervalo
        End If
        LabelMinutos.Text = CStr(valor).PadLeft(2, Me.padChar)
    End Sub

    Private Sub ButtonMinutosMenos_Click(sender As Object, e As EventArgs) Handles ButtonMinutosMenos.Click
        Dim valor As Integer
        valor = CInt(LabelMinutos.Text)
        If valor - Intervalo < 0 Then
            ' Underflow wraps to the last multiple step below 60, so an interval of 15 at 05 gives
            ' 45.
            valor = 60 - Intervalo
        Else
            valor = valor - Intervalo
        End If
        LabelMinutos.Text = CStr(valor).PadLeft(2, Me.padChar)
    End Sub

    Private Sub ButtonMenosCinco_Click(sender As Object, e As EventArgs) Handles ButtonMenosCinco.Click
        Dim valor As Integer
        valor = CInt(LabelMinutos.Text)
        ' The same wrap uses a fixed step of 5, so 03 becomes 55.
        If valor - 5 < 0 Then
            valor = 55
        Else
            valor = valor - 5
        End If
        LabelMinutos.Text = CStr(valor).PadLeft(2, Me.padChar)
    End Sub

    Private Sub ButtonMasCinco_Click(sender As Object, e As EventArgs) Handles ButtonMasCinco.Click
        Dim valor As Integer
        valor = CInt(LabelMinutos.Text)
        ' With a fixed step of 5, 57 becomes 00 and the hour is left as it is.
        If valor + 5 > 59 Then
            valor = 0
        Else
            valor = valor + 5
        End If
        LabelMinutos.Text = CStr(valor).PadLeft(2, Me.padChar)

    End Sub
End Class
