' Shows the About dialog: it centres itself, shows the website, version and whether the app is
' activated or how many demo days are left. Clicking the status label opens the registration
' dialog when the app is not activated. Double-clicking the developer label opens FormScriptBd
' inside FormMain.
Imports System.IO

Public Class FormAcercaDe

    Private Sub FrmAcercaDe_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' posiciona el formulario en el centro de la pantalla
        Dim MiEscritorio As Rectangle
        MiEscritorio = My.Computer.Screen.Bounds
        ' Integer division centres the form on the whole screen, e.g. a 1920-wide screen and a
        ' 400-wide form give (1920-400)\2 = 760.
        Dim MiCentroHor As Integer = (MiEscritorio.Width - Me.Width) \ 2
        Dim MiCentroVer As Integer = (MiEscritorio.Height - Me.Height) \ 2
        Me.Location = New System.Drawing.Point(MiCentroHor, MiCentroVer)

        ' pone web
        LinkLabel1.Text = miEmpresaWeb

        ' pone versión
        LabVer.Text = "Versión: " & Me.ProductVersion

        ' activado
        If RegistradoOK Then
            LabRegistro.Text = "Aplicación activada"
            LabRegistro.ForeColor = Color.Green
        Else

            Dim LeyendaDemoRestan As String = ""
            ' A negative remaining-days count is shown as 0, so an expired demo never displays
            ' negative days.
            If DemoDiasRestantes < 0 Then LeyendaDemoRestan = "0" Else LeyendaDemoRestan = DemoDiasRestantes.ToString
            LabRegistro.Text = "Modo DEMO. Nº días restantes: " & LeyendaDemoRestan

            LabRegistro.ForeColor = Color.Red

        End If


    End Sub

    Private Sub BtnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles BtnAceptar.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start(miEmpresaWeb)
        Me.LinkLabel1.LinkVisited = True
    End Sub

    Private Sub LabRegistro_Click(sender As System.Object, e As System.EventArgs) Handles LabRegistro.Click
        If RegistradoOK Then

            MsgBox("¡Aplicación activada!", MsgBoxStyle.Information)

        Else ' no registrado ?

            ' The "CIF" value from pConfiguracion is given to the registration form as the value
            ' to encode before it is shown.
            Dim EmpresaCif As String = pConfiguracion.VerticalClave("CIF", "?", False)
            Dim FrmReg As New FormRegistro
            FrmReg.valorAcodificar = EmpresaCif
            FrmReg.ShowDialog()
            ' ShowDialog does not dispose the modal form when it closes, so it is disposed here
            ' explicitly.
            FrmReg.Dispose()

        End If

    End Sub

    Private Sub LinManual_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinManual.LinkClicked
        System.Diagnostics.Process.Start(miEmpresaUrlManual)
        Me.LinManual.LinkVisited = True
    End Sub

    Private Sub LabelDesarrolloDe_DoubleClick(sender As System.Object, e As System.EventArgs) Handles LabelDesarrolloDe.DoubleClick
        ' The new form is made an MDI child of FormMain before Show, then this dialog closes
        ' itself.
        Dim frmEs = New FormScriptBd With {
            .MdiParent = FormMain
        }


        frmEs.Show()
        Me.Close()

    End Sub

End Class
