Imports GesFacProMini

''' <summary>
''' Holds the command text, parameters and result of the update between the steps of CambiarClave.
''' </summary>
Public Class FormCambiaClave

    Dim claseBD As New ClassBD

    ''' <summary>
    ''' Trimmed box contents written by Comprobaciones and read by CambiarClave, so the checks must
    ''' run before each update.
    ''' </summary>
    Dim actual As String = ""
    Dim nueva As String = ""
    Dim repita As String = ""

    Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        ' Switching the timer off before on restarts its interval, so a new message gets its full
        ' display time even over an older one.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the timer tick and a click on the label, so the user can dismiss a message early.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As System.Object, e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    ' COLOREAR CAJAS DE TEXTO
    Private Sub Caja_GotFocus(sender As Object, e As EventArgs) Handles TextBoxActual.GotFocus, TextBoxNueva.GotFocus, TextBoxRepita.GotFocus
        CType(sender, TextBox).BackColor = Color.Yellow
    End Sub
    Private Sub Caja_LostFocus(sender As Object, e As EventArgs) Handles TextBoxActual.LostFocus, TextBoxRepita.LostFocus, TextBoxNueva.LostFocus
        CType(sender, TextBox).BackColor = Color.White
    End Sub

    Private Sub FormCambiaClave_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus is set on Shown, not Load, because a control cannot take focus until the form is
        ' visible.
        TextBoxActual.Focus()
    End Sub

    Private Sub ButtonAceptar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAceptar.Click
        If Comprobaciones() Then CambiarClave()
    End Sub

    Private Function Comprobaciones() As Boolean

        ' Trimming means a password typed with leading or trailing spaces is compared and stored
        ' without them.
        actual = TextBoxActual.Text.Trim
        nueva = TextBoxNueva.Text.Trim
        repita = TextBoxRepita.Text.Trim

        ' Checks stop at the first failure: empty fields, then the current password against
        ' UsuarioApp.Clave, then the two new entries.
        If actual.Length = 0 Or nueva.Length = 0 Or repita.Length = 0 Then
            Mensajin("DATOS INCOMPLETOS", True)
            Return False

        ElseIf UsuarioApp.Clave <> actual Then
            Mensajin("CONTRASEÑA ACTUAL NO VÁLIDA", True)
            Return False

        ElseIf nueva <> repita Then
            Mensajin("LA ACTUAL Y REPETICIÓN NO COINCIDEN", True)
            Return False

        Else
            Return True
        End If

    End Function

    Private Sub CambiarClave()

        Dim row As DataRow

        Me.Cursor = Cursors.WaitCursor

        claseBD.comandoSql = "UPDATE Usuarios SET Clave=@p1 WHERE Id=@p2"

        claseBD.listaParametros = New Generic.Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", nueva)
        claseBD.listaParametros.Add("@p2", UsuarioApp.Id)

        claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)

        ' Zero counts as failure: the cursor is reset and the form stays open, with no message
        ' from this method.
        If claseBD.respComando = 0 Then
            Me.Cursor = Cursors.Default
            Return
        End If

        ' Rows.Find searches by the table's primary key, so Id must be that key.
        row = DScomun.Tables("USUARIOS").Rows.Find(UsuarioApp.Id)

        If row IsNot Nothing Then

            row("Clave") = nueva
            UsuarioApp.Clave = nueva
            MessageBox.Show("Cambio satisfactorio.", "Cambio de contraseña", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else

            ' UsuarioApp.Clave keeps the old value here, so in this session the old password still
            ' passes the current-password check.
            MessageBox.Show("No se ha podido actualizar la clave en la tabla local. El cambio se producirá la próxima vez que ejecute el programa.", _
                            "Cambio de contraseña", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Me.Close()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub FormCambiaClave_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim r As Rectangle = My.Computer.Screen.Bounds
        ' Integer division centres the form on the primary screen: width 1920 and form 400 give x
        ' = 760.
        Dim x As Integer = (r.Width - Me.Width) \ 2
        Dim y As Integer = (r.Height - Me.Height) \ 2
        Me.Location = New Point(x, y)

        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only direct children of the form are recoloured; labels inside containers keep their
        ' colours.
        For Each c As Control In Me.Controls
            If TypeOf c Is Label Then c.ForeColor = My.Settings.ColorLabelPrincipal
        Next
    End Sub

End Class
