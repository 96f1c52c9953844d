''' <summary>
''' Loading screen that shows a wait cursor while open, applies the settings colours to the form and
''' its three labels, and writes the product version into LabelVersion; closing restores the default
''' cursor.
''' </summary>
Public Class FormCarga
    
    Private Sub FormCarga_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Cursor = Cursors.WaitCursor

        Me.BackColor = My.Settings.ColorFormPrincipal
        Label1.ForeColor = My.Settings.ColorLabelPrincipal
        Label2.ForeColor = My.Settings.ColorLabelPrincipal
        Label3.ForeColor = My.Settings.ColorLabelPrincipal

        LabelVersion.Text = String.Format("Versión {0}. {1}. {2}-{3}", Me.ProductVersion, miEmpresaWeb, "2016", Now.Year.ToString)

    End Sub

    Private Sub FormCarga_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Me.Cursor = Cursors.Default
    End Sub
End Class
