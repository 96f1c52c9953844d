' Collects the data for a new user, checks it, copies it into cUsuario.eUsuario and inserts it
' through cUsuario.InsertarUsuario. On a successful insert it sets seGrabo and closes; on failure
' it leaves the form open with a message. Status and error text appear in LabelMensajin through
' Mensajin, and TimerMensajin's tick hides it again.
Option Strict On
Option Explicit On
Option Infer Off
Public Class FormAdmin

    Public cUsuario As New ClassUsuario
    ''' <summary>
    ''' Set to True only after InsertarUsuario returns True, just before the form closes, so it
    ''' stays False if the form is closed without a save.
    ''' </summary>
    Public seGrabo As Boolean = False

    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)

        ' Turning the timer off before turning it on restarts its countdown, so a new message gets
        ' a full interval instead of what was left of the previous one.
        TimerMensajin.Enabled = False

        LabelMensajin.Text = Mensaje
        ' The default True shows the text in red for errors; False shows it in green-yellow.
        If Color = True Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
        
    End Sub

    ''' <summary>
    ''' Both the timer tick and a click on the label end here, and stopping the timer keeps a hidden
    ''' label from being handled again on later ticks.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Private Sub FormAdmin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Colores
        Me.BackColor = My.Settings.ColorFormPrincipal
        Dim c As Control
        For Each c In Me.Controls
            ' Only direct children of the form are recolored; labels or check boxes inside
            ' containers keep their own colors.
            If TypeOf c Is Label Or TypeOf c Is CheckBox Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Dim ScreenWidth As Integer = My.Computer.Screen.Bounds.Width
        Dim ScreenHeight As Integer = My.Computer.Screen.Bounds.Height
        ' Centers on the full screen bounds; for example, a 1920-wide screen and a 600-wide form
        ' give posX = (1920 - 600) \ 2 = 660.
        Dim posX As Integer = (ScreenWidth - Me.Width) \ 2
        Dim posY As Integer = (ScreenHeight - Me.Height) \ 2

        Me.Location = New Drawing.Point(posX, posY)

        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog

        'Sexo previo
        Me.ComboBoxGenero.SelectedIndex = 0

    End Sub

    Private Sub ButtonGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGrabar.Click

        'Comprobamos que hay bien rellenado
        If Comprobaciones() = False Then Exit Sub
        ' Runs only after every check has passed.
        Asignaciones()

        If cUsuario.InsertarUsuario = True Then
            seGrabo = True
            Me.Close()
        Else
            Mensajin("EL REGISTRO NO SE GRABÓ")
        End If


    End Sub

    Private Function Comprobaciones() As Boolean
        ' Returns False at the first failing check and focuses that field. The checks run in
        ' order: name, short name, initials, password, then the repeated password.
        Comprobaciones = False

        If TbNombre.Text.Trim.Length = 0 Then
            Mensajin("NOMBRE USUARIO OBLIGATORIO")
            TbNombre.Focus()
            Exit Function

        ElseIf TbNombreCorto.Text.Trim.Length = 0 Then
            Mensajin("NOMBRE CORTO USUARIO OLIGATORIO")
            TbNombreCorto.Focus()
            Exit Function

        ElseIf TbIniciales.Text.Trim.Length = 0 Then
            Mensajin("INICIALES USUARIO OBLIGATORIO")
            TbIniciales.Focus()
            Exit Function

        ElseIf TbClave.Text.Trim.Length = 0 Then
            Mensajin("USAR CONTRASEÑA OBLIGATORIO")
            TbClave.Focus()
            Exit Function

        ElseIf String.Compare(TbClave.Text, TbClaveRepita.Text) <> 0 Then
            Mensajin("LAS CONTRASEÑAS NO COINCIDEN")
            TbClave.Text = ""
            TbClaveRepita.Text = ""
            TbClave.Focus()
            Exit Function

        End If

        Comprobaciones = True


    End Function

    Private Sub Asignaciones()


        Me.cUsuario.eUsuario.Nombre = Me.TbNombre.Text
        Me.cUsuario.eUsuario.Iniciales = Me.TbIniciales.Text
        Me.cUsuario.eUsuario.NombreCorto = Me.TbNombreCorto.Text
        Me.cUsuario.eUsuario.Clave = Me.TbClave.Text

        ' Any other selection, or no selection, stores False.
        If CStr(Me.ComboBoxGenero.SelectedItem) = "Hombre" Then
            Me.cUsuario.eUsuario.Genero = True
        Else
            Me.cUsuario.eUsuario.Genero = False
        End If

        ' Every user saved from this form gets all of these flags set to True.
        Me.cUsuario.eUsuario.EjecutarPrograma = True
        Me.cUsuario.eUsuario.EsMedico = True
        Me.cUsuario.eUsuario.EsAdministrador = True
        Me.cUsuario.eUsuario.TieneAgenda = True
        Me.cUsuario.eUsuario.Activo = True
        Me.cUsuario.eUsuario.AccesoFotos = True

        Me.cUsuario.eUsuario.Recetator = True
        Me.cUsuario.eUsuario.RecetatorEnPrograma = True
        Me.cUsuario.eUsuario.AccesoOdontograma = True
    End Sub


End Class
