''' <summary>
''' Lists rows of the V_NANA view for the appointment state held in idNANA, limited to a period
''' counted back a chosen number of months from tomorrow. Load applies the configured colours,
''' selects the first period option, shows the state's legend and calls CargarDatos. Changing the
''' period, or double-clicking the state label to pick another state, reloads the grid, and each
''' reload rebinds and reformats it. The copy button puts the current row into the shared clipboard
''' appointment unless a cut appointment is already held. Mensajin shows a coloured message that a
''' timer tick or a click clears.
''' </summary>
Public Class FormNana
    ''' <summary>
    ''' Reset to False before each FormatearGrid call and set True at its end, so every successful
    ''' load formats the grid.
    ''' </summary>
    Dim gridFormateada As Boolean = False

    ' Para los mensajes que quedan estáticos un tiempo
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        ' Disabling and then enabling the timer restarts its interval, so a new message gets the
        ' full display time even while an older one is showing.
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
    Private Sub PararMensajin()
        ' Turning the timer off makes the message one-shot; tick and click both clear it the same
        ' way.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(sender As System.Object, e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
    Private Sub FormNana_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Cursor = Cursors.WaitCursor

        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each c As Control In Me.Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each c As Control In Me.PanelUp.Controls
            ' LabelEstado is skipped so it keeps its own colour from the designer.
            If TypeOf c Is Label AndAlso c.Name <> "LabelEstado" Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Me.Left = 0
        Me.Top = 0

        ' Must run before CargarDatos, which reads SelectedItem and would get Nothing with no
        ' selection.
        ComboBoxDesde.SelectedIndex = 0

        ObtieneNombreEstado()

        CargarDatos()
    End Sub

    Private Sub CargarDatos()
        Dim bd As New ClassBD
        Dim Fecha1 As Date = Nothing
        Dim Fecha2 As Date = Nothing
        Dim meses As Integer = 0

        ' Tomorrow at midnight. Used as an exclusive upper bound, it includes all of today's rows.
        Fecha1 = DateAdd(DateInterval.Day, 1, CDate(Now.ToShortDateString))
        meses = ComboBoxDesde.SelectedItem
        ' With 3 selected, the range runs from three months before tomorrow up to, but not
        ' including, tomorrow.
        Fecha2 = DateAdd(DateInterval.Month, -meses, Fecha1)

        bd.comandoSql = "SELECT * FROM V_NANA WHERE (EstadoId=@P_EstadoId) AND (Fecha>=@P_Fecha1 AND Fecha<@P_Fecha2)"
        bd.listaParametros = New Dictionary(Of String, Object)
        bd.listaParametros.Add("@P_EstadoId", idNANA)
        ' @P_Fecha1 takes the earlier date (Fecha2) and @P_Fecha2 the later one, matching the >=
        ' and < in the SQL.
        bd.listaParametros.Add("@P_Fecha1", Fecha2)
        bd.listaParametros.Add("@P_Fecha2", Fecha1)
        bd.tResp = New DataTable
        bd.tResp = bd.EjecutarConsulta(Nothing, bd.comandoSql, Nothing, bd.listaParametros, False, False)
        ' A Nothing result leaves the grid bound to its previous data.
        If bd.tResp IsNot Nothing Then
            Dgv.DataSource = bd.tResp
            ' A new data source regenerates the columns, so formatting runs again after each load.
            gridFormateada = False
            If Not gridFormateada Then
                FormatearGrid()
            End If

        End If
    End Sub

    Private Sub FormatearGrid()

        ' Every column named here must exist in V_NANA; a missing name makes the indexer fail.
        Dgv.Columns("Id").Visible = False
        Dgv.Columns("PacienteId").Visible = False
        Dgv.Columns("MotivoId").Visible = False
        Dgv.Columns("TitularId").Visible = False
        Dgv.Columns("EstadoId").Visible = False

        Dgv.Columns("HoraI").HeaderText = "Desde"
        Dgv.Columns("HoraF").HeaderText = "Hasta"
        Dgv.Columns("NombreCorto").HeaderText = "Agenda"

        Dgv.Columns("Fecha").Width = 75
        Dgv.Columns("HoraI").Width = 50
        Dgv.Columns("HoraF").Width = 50
        Dgv.Columns("Paciente").Width = 200
        Dgv.Columns("Notas").Width = 200

        gridFormateada = True
    End Sub

    Private Sub FormNana_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ObtieneNombreEstado()
        Dim dr As DataRow

        ' Rows.Find needs a primary key on ESTADOS_LEYENDAS; with no matching row, the label keeps
        ' its current text.
        dr = DScomun.Tables("ESTADOS_LEYENDAS").Rows.Find(idNANA)
        If dr IsNot Nothing Then
            LabelEstado.Text = dr.Item("Leyenda")
        End If
    End Sub

    ' Seleccionar el estado para llamar a consultar la Nana
    Private Sub LabelEstado_DoubleClick(sender As Object, e As EventArgs) Handles LabelEstado.DoubleClick
        Me.Cursor = Cursors.WaitCursor
        Dim formSelector As New FormSeleccionador
        formSelector.queQuiero = "ESTADOSCITA"
        formSelector.campo = "Leyenda"
        formSelector.campoId = "Id"
        ' Clamps the selector's left edge to 0 when this form sits partly off screen to the left.
        If Me.Left < 0 Then
            formSelector.posX = 0
        Else
            formSelector.posX = Me.Left
        End If
        formSelector.posY = 0
        formSelector.ShowDialog()
        ' An id of 0 or less means nothing was chosen, so the label, idNANA and the stored setting
        ' stay unchanged.
        If formSelector.seleccionadoId > 0 Then
            LabelEstado.Text = formSelector.seleccionado
            idNANA = formSelector.seleccionadoId
            ' Stores the chosen state in the configuration as well as in idNANA.
            pConfiguracion("ID NANA", "APLICACION", "TEXT", False) = idNANA
            CargarDatos()
        End If
        formSelector.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ComboBoxDesde_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxDesde.SelectionChangeCommitted
        CargarDatos()
    End Sub

    ' Según boton copiar hay que comprobar que no haya ya una cita en el portapapeles:
    Private Sub ButtonCopiar_Click(sender As Object, e As EventArgs) Handles ButtonCopiar.Click
        ' The guard checks SelectedRows, but the values below are read from CurrentRow.
        If Dgv.SelectedRows.Count > 0 Then

            ' bloqueo para que no me cree dos citas iguales en otra agenda.
            If pIdCitaCortar > 0 Then
                Beep()
                Mensajin("TIENE EN EL PORTAPAPELES PARA CITAS UN CITA CORTADA", True)
                Exit Sub
            End If
            '----------------------------------------------------------------------------

            pIidCitaCopiar = 1

            citaPortapapeles = New ClassEntidadCita()

            citaPortapapeles.Paciente = Dgv.CurrentRow.Cells.Item("Paciente").Value
            citaPortapapeles.PacienteId = Dgv.CurrentRow.Cells.Item("PacienteId").Value
            citaPortapapeles.Motivo = Dgv.CurrentRow.Cells.Item("Motivo").Value
            citaPortapapeles.MotivoId = Dgv.CurrentRow.Cells.Item("MotivoId").Value
            citaPortapapeles.TitularId = Dgv.CurrentRow.Cells.Item("TitularId").Value
            citaPortapapeles.Telefono = Dgv.CurrentRow.Cells.Item("Telefono").Value
            citaPortapapeles.Movil = Dgv.CurrentRow.Cells.Item("Movil").Value
            citaPortapapeles.Notas = Dgv.CurrentRow.Cells.Item("Notas").Value

            ' Tells the user, in the main form's status bar, that an appointment is waiting on the
            ' clipboard.
            FormMain.TsslCitaCopiadaCortada.Text = "TIENE UNA CITA COPIADA EN EL PORTAPAPELES"
            FormMain.TsslCitaCopiadaCortada.BackColor = Color.Red
            FormMain.TsslCitaCopiadaCortada.ForeColor = Color.White
            FormMain.TsslCitaCopiadaCortada.Visible = True

        End If
    End Sub

End Class
