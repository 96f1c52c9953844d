' Lets the operator edit this workstation's data folder, database name and default operator, which
' are held in variables outside this form. Load styles the form and binds the operator list. Shown
' copies the current values into the controls and clears the change flag. Edits set that flag and
' enable Save, and saving normalises the path, stores the values through SalvarSetupPuestoXml and
' ends the program.
Imports System.Windows.Forms

Public Class FormConfiLocal
    ''' <summary>
    ''' True once any field is edited, and it gates both the Save button and the save handler.
    ''' </summary>
    Private hayCambios As Boolean = False

    Private Sub FrmConfiLocal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctr As Control In Me.Controls 'Cambiamos el color del texto de los label
            If TypeOf ctr Is Label Then
                ctr.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        If dicUsuariosEjecucion.Count > 0 Then
            ' Each dictionary entry becomes an item whose key is the operator id and whose value
            ' is the shown text.
            CmbOperario.DataSource = New BindingSource(dicUsuariosEjecucion, Nothing)
            CmbOperario.DisplayMember = "Value"
            CmbOperario.ValueMember = "Key"
        Else
            CmbOperario.Enabled = False
        End If
    End Sub

    Private Sub FrmConfiLocal_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TexNombreBD.Text = nombreBBDD
        TexRuta.Text = rutaBD
        If dicUsuariosEjecucion.Count > 0 And usuarioDefecto > 0 Then
            CmbOperario.SelectedValue = usuarioDefecto
        End If
        ' Filling the text boxes above fires their TextChanged handlers, so the flag and the
        ' button are reset here.
        hayCambios = False
        BtnSalvar.Enabled = False
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        Me.Close()
    End Sub

    Private Sub BtnSalvar_Click(sender As Object, e As EventArgs) Handles BtnSalvar.Click
        If Not hayCambios Then Exit Sub
        ' An empty path is stored as LOCAL, and any other path gets a trailing backslash, so
        ' C:\Datos becomes C:\Datos\.
        If TexRuta.Text.Trim = "" Then
            TexRuta.Text = "LOCAL" 'Una ruta vacía se guarda con el texto LOCAL
        ElseIf Not TexRuta.Text = "LOCAL" Then
            If Not TexRuta.Text.EndsWith("\") Then
                TexRuta.Text &= "\"
            End If
        End If
        If TexNombreBD.Text.Trim = "" Then TexNombreBD.Text = nombreBBDD
        If MsgBox("¿Desea salvar los datos?", vbQuestion + vbYesNo, "Confirmar") = vbYes Then
            carpetaDatos = TexRuta.Text
            nombreBBDD = TexNombreBD.Text
            Dim entradaSelecionada As KeyValuePair(Of Int32, String) = CmbOperario.SelectedItem
            usuarioDefecto = entradaSelecionada.Key
            Call SalvarSetupPuestoXml()
            ' End then stops the whole program at once, so the saved values only take effect on
            ' the next run.
            MsgBox("Ahora el programa se va a cerrar. Ejecútelo de nuevo para aplicar los cambios.", vbInformation)
            End
        End If
        hayCambios = False
    End Sub

    Private Sub TexRuta_TextChanged(sender As System.Object, e As System.EventArgs) Handles TexRuta.TextChanged
        hayCambios = True
        BtnSalvar.Enabled = True
    End Sub

    Private Sub CmbOperario_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CmbOperario.SelectionChangeCommitted
        hayCambios = True
        BtnSalvar.Enabled = True
    End Sub

    Private Sub TexNombreBD_TextChanged(sender As System.Object, e As System.EventArgs) Handles TexNombreBD.TextChanged
        hayCambios = True
        BtnSalvar.Enabled = True
    End Sub
End Class
