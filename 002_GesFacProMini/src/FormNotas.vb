' A dialog for editing two note texts held in the public fields publicas and privadas, which are
' set before it loads and are written back from the text boxes when it closes. On load it applies
' colors from settings and, when publicas holds the marker "NO_USAR", hides the public notes box.
Imports System.ComponentModel
Public Class FormNotas
    Public publicas As String = ""
    Public privadas As String = ""

    Private Sub FormNotas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        Dim ctl As Control
        Dim ctl2 As Control
        ' Me.Controls reaches only top-level controls, so labels inside the splitter panels need
        ' the two loops below.
        For Each ctl In Me.Controls
            If TypeOf ctl Is Label Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ctl2 In SplitContainer1.Panel1.Controls
            If TypeOf ctl2 Is Label Then
                ctl2.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctl3 As Control In SplitContainer1.Panel2.Controls
            If TypeOf ctl3 Is Label Then
                ctl3.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next


        If publicas = "NO_USAR" Then
            TextBoxPublicas.Visible = False
            LabelLeyendaPublicas.Visible = False
            LabelLeyendaPrivadas.Text = "Notas"
            SplitContainer1.SplitterDistance = 0
        End If
        ' With the "NO_USAR" marker, the hidden box still receives that text, so closing writes
        ' "NO_USAR" back into publicas unchanged.
        If Not String.IsNullOrEmpty(publicas) Then
            TextBoxPublicas.Text = publicas
        End If
        If Not String.IsNullOrEmpty(privadas) Then
            TextBoxPrivadas.Text = privadas
        End If

    End Sub

    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing runs however the form is closed, not only through Aceptar, so text box edits are
    ''' always copied back.
    ''' </summary>
    Private Sub FormNotas_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        publicas = TextBoxPublicas.Text
        privadas = TextBoxPrivadas.Text
    End Sub
End Class
