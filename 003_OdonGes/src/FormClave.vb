''' <summary>
''' Login at start (cargando True) and lock / change of user from FormMain (cargando False). The user is chosen
''' among those allowed to run the program, the password is checked against DScomun's USUARIOS table, and a
''' correct one fills UsuarioApp and sets ClaveOK. At start it also marks this station's session.
''' </summary>
Public Class FormClave

    Public cargando As Boolean = True
    Public ClaveOK As Boolean = False

    Private Sub FormClave_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each c As Control In Me.Controls
            If TypeOf c Is Label AndAlso c IsNot LabelIncorrecta Then c.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        If Not cargando Then Me.Text = "Programa bloqueado"

        ComboBoxUsuario.DataSource = New BindingSource(dicUsuariosEjecucion, Nothing)
        ComboBoxUsuario.DisplayMember = "Value"
        ComboBoxUsuario.ValueMember = "Key"
        ' The setup's default user at start; the user who locked the program afterwards.
        ComboBoxUsuario.SelectedValue = If(cargando, usuarioDefecto, UsuarioApp.Id)

    End Sub

    Private Sub FormClave_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TextBoxClave.Focus()
    End Sub

    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click

        Dim fila As DataRow = DScomun.Tables("USUARIOS").Rows.Find(ComboBoxUsuario.SelectedValue)

        If fila Is Nothing OrElse TextBoxClave.Text <> fila.Item("Clave").ToString Then
            LabelIncorrecta.Visible = True
            TextBoxClave.SelectAll()
            TextBoxClave.Focus()
            Exit Sub
        End If

        UsuarioApp = New ClassEntidadUsuario
        With UsuarioApp
            .Id = fila.Item("Id")
            .Nombre = fila.Item("Nombre")
            .NombreCorto = fila.Item("NombreCorto")
            .Iniciales = fila.Item("Iniciales")
            .Clave = fila.Item("Clave")
            .EjecutarPrograma = fila.Item("EjecutarPrograma")
            .EsMedico = fila.Item("EsMedico")
            .NumColegiado = fila.Item("NumColegiado").ToString
            .EsAdministrador = fila.Item("EsAdministrador")
            .TieneAgenda = fila.Item("TieneAgenda")
            .Genero = fila.Item("Genero")
            .Activo = fila.Item("Activo")
            .AccesoFotos = fila.Item("AccesoFotos")
            .EsATS = fila.Item("EsATS")
            If Not IsDBNull(fila.Item("FichaId")) Then .FichaId = fila.Item("FichaId")
            .Notas = fila.Item("Notas").ToString
            .Recetator = fila.Item("Recetator")
            .RecetatorEnPrograma = fila.Item("RecetatorEnPrograma")
            .AccesoOdontograma = fila.Item("AccesoOdontograma")
        End With

        ClaveOK = True
        If cargando Then GestionaSesion()
        Me.Close()

    End Sub

    Private Sub TextBoxClave_TextChanged(sender As Object, e As EventArgs) Handles TextBoxClave.TextChanged
        LabelIncorrecta.Visible = False
    End Sub

    Private Sub FormClave_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A locked program opens only with a password: closing the window does not unlock it.
        If Not cargando AndAlso Not ClaveOK AndAlso e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub

End Class
