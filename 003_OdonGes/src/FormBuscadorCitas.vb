''' <summary>
''' A Windows form that looks up appointments whose patient name starts with the typed text and lets
''' the user open the matching agenda form. The Enter key, the search button, the two date-range
''' radio buttons and the Shown event each call BuscarRegistros to bind the grid, then FormatearGrid
''' to style it. The gridFormateada flag links those two calls, so columns are styled once per bound
''' table. The iniciandoForm flag keeps the radio handlers from querying until Shown has finished,
''' and a caller can preset buscar so the form searches as soon as it opens.
''' </summary>
Public Class FormBuscadorCitas
    ''' <summary>
    ''' Load copies a non-empty value into the search box, and Shown then runs the search for it.
    ''' </summary>
    Public buscar As String = ""
    Private claseBD As New ClassBD
    Private gridFormateada As Boolean = False
    Private iniciandoForm As Boolean = True

    ''' <summary>
    ''' Shows a transient message, red by default or green-yellow when Color is False. Disabling the
    ''' timer before re-enabling it restarts the countdown, so each new message stays for the full
    ''' interval before Tick hides it.
    ''' </summary>
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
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
    ''' Shared by timer expiry and a click on the label, so either one clears and hides the message.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Private Sub TextBoxBuscar_GotFocus(sender As Object, e As EventArgs) Handles TextBoxBuscar.GotFocus
        TextBoxBuscar.BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxBuscar_LostFocus(sender As Object, e As EventArgs) Handles TextBoxBuscar.LostFocus
        TextBoxBuscar.BackColor = Color.White
    End Sub


    Private Sub TextBoxBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The text is trimmed before the check, so "  ana " counts as three characters and
            ' shows the warning instead of searching.
            If TextBoxBuscar.Text.Trim.Length > 3 Then
                BuscarRegistros()
                FormatearGrid()
            Else
                Mensajin("MÍNIMO 4 CARACTERES PARA INICIAR LA BÚSQUEDA")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds the grid to a parameterized query on V_AGENDA_IMPRIMIR, newest date first. A non-empty
    ''' cadena overwrites the search box and becomes the pattern. Otherwise the box text is used
    ''' untrimmed. A "%" is appended, so "Garc" matches every patient whose name begins with "Garc".
    ''' </summary>
    Public Sub BuscarRegistros(Optional cadena As String = "")
        Try
            claseBD.comandoSql = "SELECT Fecha,HoraI,HoraF,Paciente,cp,TitularId,NombreCorto FROM V_AGENDA_IMPRIMIR WHERE (Fecha>=@P_Fecha) AND (Paciente LIKE @P_Paciente) ORDER BY Fecha DESC"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            ' "Todas" uses a fixed early lower bound. Otherwise Now.Date drops the time of day, so
            ' all of today's appointments are included, plus later ones.
            If RadioButtonTodas.Checked Then
                claseBD.listaParametros.Add("@P_Fecha", CDate("01/01/2000"))
            Else
                claseBD.listaParametros.Add("@P_Fecha", Now.Date)
            End If

            If String.IsNullOrEmpty(cadena) Then
                claseBD.listaParametros.Add("@P_Paciente", String.Format("{0}%", TextBoxBuscar.Text))
            Else
                TextBoxBuscar.Text = cadena
                claseBD.listaParametros.Add("@P_Paciente", String.Format("{0}%", cadena))
            End If
            claseBD.tResp = New DataTable
            claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)

            Dgv.DataSource = claseBD.tResp
            ' A new table regenerates the columns, so FormatearGrid formats them again.
            gridFormateada = False

        Catch ex As Exception
            ' On failure the user is told, the message and SQL text are logged, and the grid keeps
            ' the rows it already had.
            MsgBox("SE HA PRODUCIDO UN ERROR AL LOCALIZAR LAS CITAS EN LA BASE DE DATOS", MsgBoxStyle.Critical)
            SalvarError("FormBuscadorCitas->BuscarRegistros" & vbNewLine & ex.Message & vbNewLine & claseBD.comandoSql)
        End Try
    End Sub

    Private Sub ButtonBuscar_Click(sender As Object, e As EventArgs) Handles ButtonBuscar.Click
        ' Unlike the Enter key, the button searches without the four-character minimum.
        BuscarRegistros()
        FormatearGrid()
    End Sub

    ''' <summary>
    ''' Runs after each binding, and only once BuscarRegistros has bound data, because the columns it names
    ''' exist only after binding.
    ''' </summary>
    Private Sub FormatearGrid()
        ' The column check skips styling when nothing has been bound. cp and TitularId are only
        ' hidden, so the click handler can still read TitularId.
        If Not gridFormateada AndAlso Dgv.Columns.Count > 0 Then
            Dgv.Columns("cp").Visible = False
            Dgv.Columns("TitularId").Visible = False
            Dgv.Columns("HoraI").Width = 50
            Dgv.Columns("HoraF").Width = 50
            Dgv.Columns("Paciente").Width = 300
            Dgv.Columns("NombreCorto").HeaderText = "Agenda"
            Dgv.Columns("NombreCorto").DefaultCellStyle.ForeColor = Color.Blue
            ' Blue, bold and underlined text makes the Agenda column look like a link, matching
            ' the hand cursor set on mouse enter.
            Dgv.Columns("NombreCorto").DefaultCellStyle.Font = New Font(Dgv.DefaultCellStyle.Font, FontStyle.Underline Or FontStyle.Bold)
            gridFormateada = True
        End If
    End Sub


    Private Sub Dgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellContentClick

        If e.RowIndex > -1 And e.ColumnIndex > -1 Then
            If Dgv.Columns(e.ColumnIndex).Name = "NombreCorto" Then


                ' Any open agenda for the same holder is closed first, so the new one opens on the
                ' clicked row's date rather than leaving a second window.
                For Each child As Form In FormMain.MdiChildren
                    If TypeOf (child) Is FormAgenda Then
                        Dim miform As FormAgenda = DirectCast(child, FormAgenda)
                        If miform.titularId = CInt(Dgv.CurrentRow.Cells("TitularId").Value) Then miform.Close()
                    End If
                Next

                ' Opening stops when the holder has no agenda template. Any agenda of theirs open
                ' before the click has already been closed by this point.
                If Not ComprobarExistenciaPlantillaAgenda(Dgv.CurrentRow.Cells("TitularId").Value) Then
                    Beep()
                    MessageBox.Show("El usuario seleccionado tiene activada la agenda pero aún carece de plantilla de estructura de horas de la agenda", "Comprobando plantillas de agenda", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' The displayed holder name is looked up by primary key in the shared USUARIOS
                ' table, using the row's TitularId.
                Dim frmAgenda As New FormAgenda With {.titularId = Dgv.CurrentRow.Cells("TitularId").Value,
                                                      .titular = DScomun.Tables("USUARIOS").Rows.Find(CInt(Dgv.CurrentRow.Cells("TitularId").Value)).Item("NombreCorto"),
                                                      .fecha = CDate(Dgv.CurrentRow.Cells("Fecha").Value),
                                                      .MdiParent = FormMain}
                frmAgenda.Show()

            End If
        End If
    End Sub

    Private Sub Dgv_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellMouseEnter
        ' The hand cursor is set only while the pointer is over a data cell of the Agenda column,
        ' and the leave handler puts back the default cursor.
        Dim myDataGridView As DataGridView = DirectCast(sender, DataGridView)
        Try
            If e.RowIndex > -1 And e.ColumnIndex > -1 Then
                If myDataGridView.Columns(e.ColumnIndex).Name = "NombreCorto" Then
                    myDataGridView.Cursor = Cursors.Hand
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Dgv_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellMouseLeave
        Dim myDataGridView As DataGridView = DirectCast(sender, DataGridView)
        Try
            If e.RowIndex > -1 And e.ColumnIndex > -1 Then
                If myDataGridView.Columns(e.ColumnIndex).Name = "NombreCorto" Then
                    myDataGridView.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub FormBuscadorCitas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The wait cursor stays on until Shown resets it after the first search.
        Me.Cursor = Cursors.WaitCursor
        Left = 0 : Top = 0
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Colours only labels placed directly on the form, plus labels and radio buttons inside
        ' PanelUp.
        For Each myelement As Control In Controls
            If TypeOf (myelement) Is Label Then
                myelement.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each myelement As Control In PanelUp.Controls
            If TypeOf (myelement) Is Label Or TypeOf (myelement) Is RadioButton Then
                myelement.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        If Not String.IsNullOrEmpty(buscar) Then TextBoxBuscar.Text = buscar

    End Sub

    Private Sub FormBuscadorCitas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Searching here rather than in Load runs the query once the form is on screen. Clearing
        ' iniciandoForm afterwards lets later radio changes trigger searches.
        If Not String.IsNullOrEmpty(TextBoxBuscar.Text) Then
            BuscarRegistros()
            FormatearGrid()
        End If
        iniciandoForm = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub RadioButtonProximas_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonProximas.CheckedChanged
        ' Re-queries with the date range of whichever option is now checked.
        If Not iniciandoForm Then
            BuscarRegistros()
            FormatearGrid()
        End If
    End Sub


    Private Sub RadioButtonTodas_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonTodas.CheckedChanged
        If Not iniciandoForm Then
            BuscarRegistros()
            FormatearGrid()
        End If
    End Sub
End Class
