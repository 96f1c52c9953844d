''' <summary>
''' Lists the rows of the V_FASE4SF view in a grid and opens a patient's odontogram as an MDI child
''' of the main form. Load applies the colour settings and calls CargarDatos, which queries the
''' view, binds the grid, reports the row count through the timed message label and formats the
''' columns. Choosing a patient through the dialog or the patient label stores pacienteId and
''' reloads the grid. pacienteId and gridFormateada are the state shared by these steps, and
''' AccederOdontograma reads the cp and Paciente columns of the current grid row.
''' </summary>
Public Class FormFase4SF

    ''' <summary>
    ''' The timer is stopped before the new text is set and then restarted, so each message gets a
    ''' full display period. The default Color True shows red for errors, and False shows
    ''' green-yellow for information.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    ''' <summary>
    ''' Both the timer tick and a click on the label call this, so the user can dismiss a message
    ''' before the timer does.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
    Private Sub FormFase4SF_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cursor = Cursors.WaitCursor
        MyBase.BackColor = My.Settings.ColorFormPrincipal
        ' Controls holds only direct children, so the labels inside PanelUp are coloured in a
        ' second loop.
        For Each c As Control In Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each c As Control In PanelUp.Controls
            ' LabelPaciente is skipped so it keeps its own colour.
            If TypeOf c Is Label AndAlso c.Name <> "LabelPaciente" Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Me.Left = 0
        Me.Top = 0

        ' AccederOdontograma checks the same flag again, which also covers the grid double-click.
        If UsuarioApp.AccesoOdontograma = False Then ButtonOdontograma.Enabled = False
        CargarDatos()
    End Sub
    Private Sub CargarDatos()
        Dim eClass As New ClassBD
        eClass.comandoSql = "SELECT * FROM V_FASE4SF"
        eClass.listaParametros = New Generic.Dictionary(Of String, Object)
        ' pacienteId stays 0 until a patient is chosen, so the first load lists every row of the
        ' view. A chosen patient adds the cp filter.
        If pacienteId > 0 Then
            eClass.comandoSql &= " WHERE cp=@P_cp"
            eClass.listaParametros.Add("@P_cp", pacienteId)
        Else
            ' Without a filter the query has no parameters, so the list is set to Nothing instead
            ' of being passed empty.
            eClass.listaParametros = Nothing
        End If
        eClass.tResp = New DataTable
        eClass.tResp = eClass.EjecutarConsulta(Nothing, eClass.comandoSql, Nothing, eClass.listaParametros, False, False)
        ' A Nothing result leaves the grid as it was and shows no message.
        If eClass.tResp IsNot Nothing Then
            Dgv.DataSource = eClass.tResp
            ' A new data source regenerates the columns, so formatting runs again after each load.
            gridFormateada = False
            If eClass.tResp.Rows.Count = 0 Then
                Mensajin("NO SE HAN ENCONTRADO REGISTROS", False)
            Else
                Mensajin(String.Format("SE HAN ENCONTRADO {0} REGISTROS", eClass.tResp.Rows.Count.ToString), False)
            End If
            If Not gridFormateada Then FormatearGrid()
        End If
    End Sub
    Private gridFormateada As Boolean = False
    ''' <summary>
    ''' Column names are fixed here, so a column missing from the view makes its access throw. The
    ''' message box then shows the error, and gridFormateada stays False.
    ''' </summary>
    Private Sub FormatearGrid()
        Try

            Dgv.Columns("cp").Visible = False
            Dgv.Columns("Fase").Visible = False
            Dgv.Columns("Id_documento").Visible = False
            Dgv.Columns("SubGrupo").HeaderText = "Tratamiento"
            ' "d" gives the short date and "c" gives currency, both in the current culture.
            Dgv.Columns("Fecha").DefaultCellStyle.Format = "d"
            Dgv.Columns("Importe").DefaultCellStyle.Format = "c"
            Dgv.Columns("Importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Dgv.Columns("Fecha").Width = 75
            Dgv.Columns("Pieza").Width = 50
            Dgv.Columns("Paciente").Width = 200
            Dgv.Columns("Observaciones").Width = 200
            Dgv.Columns("SubGrupo").Width = 150
            gridFormateada = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub


    Private Sub FormFase4SF_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
    End Sub
    Private Sub ButtonSeleccionarPaciente_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSeleccionarPaciente.Click
        IniciarSeleccionPaciente()
    End Sub
    Private Sub IniciarSeleccionPaciente()
        ' The dialog is disposed when the Using block ends, so the chosen patient's fields are
        ' read inside it.
        Using ePacientes As New FormPacientes
        ePacientes.modoCaptura = True
        ePacientes.ShowDialog()
        ' Nothing means no patient was chosen, so the current filter and label stay as they are.
        If ePacientes.Epaciente IsNot Nothing Then
            Cursor = Cursors.WaitCursor
            pacienteId = ePacientes.Epaciente.PacienteCp
            LabelPaciente.Text = ePacientes.Epaciente.PacienteApellidos + ", " + ePacientes.Epaciente.PacienteNombre
            CargarDatos()
            Cursor = Cursors.Default
        End If
        End Using
    End Sub
    Private Sub LabelPaciente_Click(sender As System.Object, e As System.EventArgs) Handles LabelPaciente.Click
        IniciarSeleccionPaciente()
    End Sub
    Private pacienteId As Integer = 0
    Private Sub ButtonOdontograma_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOdontograma.Click
        AccederOdontograma()
    End Sub
    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        AccederOdontograma()
    End Sub
    Private Sub AccederOdontograma()
        If UsuarioApp.AccesoOdontograma Then
            ' The odontogram opens only when exactly one row is selected. With no rows or several
            ' rows selected, the red message appears instead.
            If Dgv.SelectedRows.Count = 1 Then
                Cursor = Cursors.WaitCursor
                Dim cp As Integer = CInt(Dgv.CurrentRow.Cells("cp").Value)
                ' Odontogram windows are named Odontograma plus the cp, for example Odontograma42
                ' for cp 42. An open window for that patient is restored and brought forward, so a
                ' second one is not opened.
                For Each fo As Form In My.Forms.FormMain.MdiChildren
                    If fo.Name = String.Format("Odontograma{0}", cp.ToString) Then
                        fo.WindowState = FormWindowState.Normal
                        fo.BringToFront()
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                Next
                Dim f As New FormOdontograma
                f.Name = String.Format("Odontograma{0}", cp.ToString)
                f.Paciente = CStr(Dgv.CurrentRow.Cells("Paciente").Value)
                f.PacienteId = cp
                ' The user becomes titular only if their USUARIOS row has EsMedico or EsATS set.
                ' Otherwise the titular fields are left unset.
                Dim eRowUser As DataRow = DScomun.Tables("USUARIOS").Rows.Find(UsuarioApp.Id)
                If eRowUser IsNot Nothing AndAlso _
                    (CBool(eRowUser("EsMedico")) Or CBool(eRowUser("EsATS"))) Then
                    f.Titular = UsuarioApp.NombreCorto
                    f.TitularId = UsuarioApp.Id
                End If
                f.MdiParent = My.Forms.FormMain
                f.Show()
                Cursor = Cursors.Default
            Else
                Mensajin("REGISTRO NO SELECCIONADO", True)
            End If
        End If
    End Sub
End Class
