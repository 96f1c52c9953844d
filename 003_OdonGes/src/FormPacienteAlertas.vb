''' <summary>
''' Lets the user edit four alert texts for one patient. The texts are loaded from htAlertas under
''' keys 1 to 4 and written back to the PACIENTES row whose cp equals pacienteCp. Before showing the
''' form, set pacienteCp, pacienteNombre, htAlertas and modo. Editing any box sets hayCambios. On
''' closing, changed alerts are saved either after a Yes/No prompt or at once, depending on modo. An
''' open patient window is then given the first alert text.
''' </summary>
Public Class FormPacienteAlertas

    Public pacienteCp As Integer = 0
    Public pacienteNombre As String = ""
    Public htAlertas As New Hashtable
    ''' <summary>
    ''' True makes closing ask before saving changed alerts; False saves them without asking.
    ''' </summary>
    Public modo As Boolean = False
    Public seGrabo As Boolean = False
    ''' <summary>
    ''' Only DetectarCambios sets this, and only FormClosing reads it. When it is False, closing
    ''' neither saves nor touches the patient window.
    ''' </summary>
    Dim hayCambios As Boolean = False

    Private Sub FormPacienteAlertas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim resolucion As Rectangle
        resolucion = My.Computer.Screen.Bounds

        Dim left As Integer
        Dim top As Integer
        ' Integer division centres the form on the whole screen. For example, a 1920-wide screen
        ' and a 600-wide form give left = 660.
        left = ((resolucion.Width - Me.Width) \ 2)
        top = ((resolucion.Height - Me.Height) \ 2)
        Me.Location = New Point(left, top)

        'COLORES
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is System.Windows.Forms.Label Then    'no afecta a los botones
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next 'controles

        LabelPaciente.Text = pacienteNombre

        If Not IsNothing(htAlertas) Then
            ' A non-empty table must hold entries under the Integer keys 1 to 4. If one is absent,
            ' Item returns Nothing and ToString throws.
            If htAlertas.Count > 0 Then
                TextBoxAlerta1.Text = htAlertas.Item(1).ToString
                TextBoxAlerta2.Text = htAlertas.Item(2).ToString
                TextBoxAlerta3.Text = htAlertas.Item(3).ToString
                TextBoxAlerta4.Text = htAlertas.Item(4).ToString
            End If
        End If

        hayCambios = False  'resetearlo en caso de que haya habido asignaciones en los text
    End Sub

    Private Sub ButtonCerrar_Click(sender As Object, e As EventArgs) Handles ButtonCerrar.Click
        Me.Close()
    End Sub

    Private Sub DetectarCambios(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxAlerta1.TextChanged, TextBoxAlerta2.TextChanged, TextBoxAlerta3.TextChanged, TextBoxAlerta4.TextChanged
        hayCambios = True
    End Sub

    Private Sub FormPacienteAlertas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If hayCambios Then 'si hay cambios
            If modo Then 'si estamos en modo grabar
                ' Answering No leaves the database, htAlertas and seGrabo unchanged.
                If MessageBox.Show("Se han detectado cambios" & vbCrLf & "¿Desea actualizar estos cambios?", "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    If Not Grabar() Then
                        MsgBox("Error al actualizar", MsgBoxStyle.Critical)
                    End If
                End If
            Else 'Grabar directamente
                If Not Grabar() Then
                    MsgBox("Error al actualizar", MsgBoxStyle.Critical)
                End If
            End If 'modo

            ' ya que en los datos personales han tenido que cambiar el color
            For Each frm As Form In My.Forms.FormMain.MdiChildren
                ' The patient window is matched by name, e.g. cp 57 gives "Paciente57". It is
                ' refreshed with the box text whether the save ran, failed or was declined.
                If frm.Name = "Paciente" & pacienteCp Then
                    CType(frm, FormPaciente).ActualizaAlerta1(TextBoxAlerta1.Text)
                End If
            Next
        End If 'cambios
    End Sub

    Private Sub CajaTextoObtieneFoco(sender As Object, e As System.EventArgs) Handles TextBoxAlerta1.GotFocus, TextBoxAlerta2.GotFocus, TextBoxAlerta3.GotFocus, TextBoxAlerta4.GotFocus
        ' Yellow marks the focused alert box, and LostFocus restores white.
        CType(sender, TextBox).BackColor = Color.Yellow
    End Sub
    Private Sub CajaTextoPierdeFoco(sender As Object, e As System.EventArgs) Handles TextBoxAlerta1.LostFocus, TextBoxAlerta2.LostFocus, TextBoxAlerta3.LostFocus, TextBoxAlerta4.LostFocus
        CType(sender, TextBox).BackColor = Color.White
    End Sub

    Private Function Grabar() As Boolean
        Dim bd As New ClassBD
        bd.comandoSql = "UPDATE PACIENTES SET Alerta1=@Alerta1,Alerta2=@Alerta2,Alerta3=@Alerta3,Alerta4=@Alerta4 WHERE cp=@cp"
        bd.listaParametros = New Dictionary(Of String, Object)
        bd.listaParametros.Add("@Alerta1", TextBoxAlerta1.Text)
        bd.listaParametros.Add("@Alerta2", TextBoxAlerta2.Text)
        bd.listaParametros.Add("@Alerta3", TextBoxAlerta3.Text)
        bd.listaParametros.Add("@Alerta4", TextBoxAlerta4.Text)
        bd.listaParametros.Add("@cp", pacienteCp)

        ' A result above zero counts as saved. Zero or less makes Grabar return False and leaves
        ' htAlertas and seGrabo as they were.
        bd.respComando = bd.EjecutarComando(ModuleMain.ccMain, bd.comandoSql, bd.listaParametros, False)

        If bd.respComando > 0 Then 'grabado
            ' These are the same keys Load reads, so a later load from this table shows the saved
            ' texts.
            htAlertas.Item(1) = TextBoxAlerta1.Text
            htAlertas.Item(2) = TextBoxAlerta2.Text
            htAlertas.Item(3) = TextBoxAlerta3.Text
            htAlertas.Item(4) = TextBoxAlerta4.Text
            ' This stays True once any save in this form's life succeeds, even if a later one
            ' fails.
            seGrabo = True
            Return True
        Else
            Return False
        End If
    End Function

End Class 'class
