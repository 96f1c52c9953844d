''' <summary>
''' Shown by Sub Main when ProbarConexion answers "FALTA MOTOR": the database engine (Microsoft Access Database
''' Engine, provider ACE OLEDB 12.0) is not installed, so the program cannot open its database and ends.
''' </summary>
Public Class FormFaltaMotor

    Private Sub FormFaltaMotor_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        LabelMotor.ForeColor = My.Settings.ColorLabelPrincipal
    End Sub

    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        Me.Close()
    End Sub

End Class
