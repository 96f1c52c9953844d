''' <summary>
''' Login control that fills the user combo from dicUsuariosAcceso on Load and checks the typed
''' password against that user's "clave" in OPERARIOS. Clicking the button or pressing Enter
''' triggers the check. A match sets Autenticado and closes the parent form; a mismatch flags the
''' box.
''' </summary>
Public Class UserControlLogin
    Public Property UsuarioDefectoId As Integer = 0
    Public Property BloqueaCombo As Boolean = False ' bloquea el combo si solo es para ese usuario especifico
    Public Property Autenticado As Boolean = False

    Private Sub Identificarse()

        Dim claveIntroducida As String = ""
        Dim usuarioSeleccionado As Integer = 0

        With ComboBoxUsuario
            claveIntroducida = TextBoxClave.Text
            ' With no selection, CInt(Nothing) yields 0.
            usuarioSeleccionado = CInt(.SelectedValue)
        End With

        ' Looks up by primary key; an unknown id returns silently without flagging anything.
        Dim dsrow As DataRow = DScomun.Tables("OPERARIOS").Rows.Find(usuarioSeleccionado)
        If dsrow Is Nothing Then Return
        If claveIntroducida = CStr(dsrow.Item("clave")) Then
            Autenticado = True

            Salir()
        Else
            ErrorProvider1.SetError(TextBoxClave, "INCORRECTA")
            ' Selecting the whole wrong password lets the next keystroke replace it.
            TextBoxClave.Select(0, TextBoxClave.Text.Length)
            TextBoxClave.Focus()
        End If

    End Sub

    Private Sub ButtonLogin_Click(sender As Object, e As EventArgs) Handles ButtonLogin.Click

        Identificarse()

    End Sub

    Private Sub TextBoxClave_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxClave.KeyDown

        If e.KeyCode = Keys.Enter Then
            Identificarse()
        End If

    End Sub

    Private Sub UserControlLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ComboBoxUsuario.DataSource = New BindingSource(dicUsuariosAcceso, Nothing)
        ComboBoxUsuario.DisplayMember = "Value"
        ComboBoxUsuario.ValueMember = "Key"

        ' Only positive ids preselect, and locking applies only then.
        If UsuarioDefectoId > 0 Then

            ComboBoxUsuario.SelectedValue = UsuarioDefectoId

            If BloqueaCombo Then ComboBoxUsuario.Enabled = False

        End If

    End Sub

    Private Sub TextBoxClave_TextChanged(sender As Object, e As EventArgs) Handles TextBoxClave.TextChanged

        ' Clear removes every error on the provider.
        If Not String.IsNullOrEmpty(ErrorProvider1.GetError(TextBoxClave)) Then ErrorProvider1.Clear()

    End Sub

    Private Sub Salir()
        ' Autenticado is already set when this closes the parent form.
        CType(Me.Parent, Form).Close()
    End Sub

End Class
