' Windows Forms screen that lists the rows of V_FESTIVOS dated today or later. It lets the user
' add a range of days for every user or one agenda user, delete selected rows, or purge rows dated
' before today. Every query goes through one ClassBD instance, whose comandoSql and
' listaParametros are overwritten before each call, so both must be set right before executing.
' After an insert or delete, the grid is reloaded with CargarDatos and ModuleMain.ObtenerFestivos
' refreshes the in-memory copy; if that refresh fails, the user only sees a message. Option Strict
' Off allows the string-to-Date assignments used throughout.
Option Strict Off
Public Class FormFestivos
    Public Fecha As Date
    ''' <summary>
    ''' Set by the caller before showing the form; the Shown handler then clicks BtnNuevo so the
    ''' form opens with the entry panel visible.
    ''' </summary>
    Public NuevoRegistro As Boolean = False

    Dim claseBD As New ClassBD
    Dim gridFormateada As Boolean = False

    Private Sub FrmFestivos_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Me.Left = 0
        Me.Top = 0

        Me.BackColor = My.Settings.ColorFormPrincipal

        ' Only direct children of the form are visited, so labels inside PanNuevo need the second
        ' loop below.
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Label Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ctrl As Control In Me.PanNuevo.Controls
            If TypeOf ctrl Is Label Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        CargarDatos()

        Dim kvPar As New KeyValuePair(Of Integer, String)(0, "TODOS")
        CmbNombre.Items.Add(kvPar)

        For Each a As KeyValuePair(Of Integer, String) In ModuleMain.dicUsuariosAgenda
            CmbNombre.Items.Add(a)
        Next

        CmbNombre.DisplayMember = "Value"
        CmbNombre.ValueMember = "Key"
        CmbNombre.SelectedIndex = 0

        ' Converting the short date string back to Date drops the time part, giving today at
        ' midnight.
        Fecha = Now.ToShortDateString
        DateTimePicker1.Value = Fecha
        DateTimePicker2.Value = Fecha

    End Sub

    Private Sub CargarDatos()
        claseBD.comandoSql = "SELECT * FROM V_FESTIVOS WHERE Fecha>=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", CDate(Now.ToShortDateString))
        ' When the result is Nothing, the grid keeps its previous data and FormatearGrid is not
        ' called.
        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)

        If claseBD.tResp IsNot Nothing Then
            DGV.DataSource = claseBD.tResp
            FormatearGrid()
        End If

    End Sub

    ''' <summary>
    ''' Columns are looked up by name, so the view must expose Id, UsuarioId, Motivo and Titular; a
    ''' missing name makes Item throw.
    ''' </summary>
    Private Sub FormatearGrid()
        DGV.RowHeadersWidth = 24
        DGV.Columns.Item("Id").Visible = False
        DGV.Columns.Item("UsuarioId").Visible = False

        DGV.Columns.Item("Motivo").Width = 186
        DGV.Columns.Item("Titular").Width = DGV.Columns.Item("Motivo").Width
        DGV.Columns.Item("Titular").HeaderText = "Afecta a"

        DGV.AllowUserToResizeRows = False
        DGV.ReadOnly = True

        gridFormateada = True

    End Sub

    Private Sub BtnMotivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMotivo.Click
        Dim frmOp As New FormOpciones
        frmOp.Ventana = Me.Name
        frmOp.Titulo = "Motivo"
        frmOp.Campo = "Festivos"
        frmOp.LimiteTexto = 25
        frmOp.ShowDialog()

        ' An empty return from the options dialog leaves the current motive text unchanged.
        If Not String.IsNullOrEmpty(frmOp.ValorRetornado) Then
            TexMotivo.Text = frmOp.ValorRetornado
        End If

        frmOp.Dispose()

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        PanNuevo.Visible = False
        Exit Sub
    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Me.Close()
    End Sub

    Private Sub BtnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNuevo.Click

        ' Centres the panel horizontally and places it 1 px above the bottom edge; the Double from
        ' "/" is converted implicitly to Integer.
        PanNuevo.Location = New Point((Me.ClientSize.Width - PanNuevo.Width) / 2, Me.ClientSize.Height - PanNuevo.Height - 1)
        LabTituloPanel.Text = "Nuevo día/s festivo/s o inhábil/es"

        PanNuevo.Show()
        PanNuevo.BringToFront()

    End Sub

    ''' <summary>
    ''' Wired to BtnBorrar despite its name; it issues one DELETE per selected row, keyed by that
    ''' row's Id.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBorrar.Click

        Dim mens As String = "Para borrar debe seleccionar al menos un registro."
        If DGV.SelectedRows.Count = 0 Then
            MsgBox(mens, MsgBoxStyle.Critical, "Atención")
            Exit Sub
        ElseIf DGV.SelectedRows.Count = 1 Then
            mens = "¿Desea borrar el registro seleccionado?"
        Else
            mens = "Se van a borrar " & DGV.SelectedRows.Count & " registros. ¿Desea continuar?"
        End If

        If MsgBox(mens, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmar") <> MsgBoxResult.Yes Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        claseBD.comandoSql = "DELETE * FROM FESTIVOS WHERE Id=@p1"

        For Each row As DataGridViewRow In DGV.SelectedRows
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", CInt(row.Cells.Item("Id").Value))
            ' Each command's result is not inspected; the grid is refreshed once after all
            ' deletes.
            claseBD.EjecutarComando(ModuleMain.ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
        Next

        CargarDatos()

        If ModuleMain.ObtenerFestivos = False Then
            MessageBox.Show("No se ha podido recargar los festivos en local. Reinicie el programa para cargarlos correctamente.", "Recargar festivos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Dim mot As String = ""
        Dim usuarioid As Integer = 0
        Dim totalDias As Long = 0

        ' The time part is stripped so the comparisons and the day count work on whole dates.
        Dim dDesde As Date = DateTimePicker1.Value.ToShortDateString
        Dim dHasta As Date = DateTimePicker2.Value.ToShortDateString

        ' Only the end date is checked against today, so a range that starts in the past but ends
        ' later passes without a warning.
        If dHasta < Today Then
            If MessageBox.Show("Está introduciendo valores de fecha ya pasados." & vbCrLf & "¿Desea continuar de todas formas?", "Fecha anterior a la actual", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        If dDesde > dHasta Then
            MsgBox("La fecha HASTA deber ser igual o posterior a la fecha DESDE", MsgBoxStyle.Critical, "Atención error")
            Exit Sub
        End If

        ' Example: Desde = 10th and Hasta = 12th gives totalDias 2, so the loop below runs 3 times
        ' and inserts the 10th, 11th and 12th.
        totalDias = DateDiff(DateInterval.Day, dDesde, dHasta)

        mot = TexMotivo.Text.Trim

        If mot.Length = 0 Then
            MsgBox("Hay que indicar un motivo por cual el intervalo es inhábil", MsgBoxStyle.Critical, "Atención error")
            TexMotivo.Focus()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        BtnAceptar.Enabled = False
        ' Lets the disabled button and wait cursor repaint before the insert loop blocks the UI
        ' thread.
        Application.DoEvents()

        Dim row As KeyValuePair(Of Integer, String) = Me.CmbNombre.SelectedItem
        usuarioid = row.Key

        claseBD.comandoSql = "INSERT INTO FESTIVOS (Fecha, Motivo, UsuarioId) VALUES (@p1, @p2, @p3)"

        Dim fec As Date = dDesde
        ' The first pass inserts dDesde itself, and each later pass advances one day, so both ends
        ' of the range are included.
        For a As Long = 1 To totalDias + 1
            If (a > 1) Then
                fec = DateAdd(DateInterval.Day, 1, fec)
            End If

            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", fec)
            claseBD.listaParametros.Add("@p2", mot)
            claseBD.listaParametros.Add("@p3", usuarioid)
            claseBD.respComando = claseBD.EjecutarComando(ModuleMain.ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
        Next

        CargarDatos()

        If ModuleMain.ObtenerFestivos = False Then
            MessageBox.Show("No se ha podido recargar los festivos en local. Reinicie el programa para cargarlos correctamente.", "Recargar festivos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        PanNuevo.Visible = False
        ' Setting DateTimePicker1 also fires its ValueChanged handler, which copies the value into
        ' DateTimePicker2.
        DateTimePicker1.Value = Now.ToShortDateString
        DateTimePicker2.Value = Now.ToShortDateString
        TexMotivo.Text = ""
        CmbNombre.SelectedIndex = 0

        BtnAceptar.Enabled = True

        Me.Cursor = Cursors.Default

        Exit Sub

    End Sub

    ''' <summary>
    ''' Shown runs after Load, so the combo and the pickers are already filled when the panel opens.
    ''' </summary>
    Private Sub FrmFestivos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If NuevoRegistro = True Then
            Me.BtnNuevo.PerformClick()
        End If
    End Sub

    Private Sub ButtonPasados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPasados.Click

        If MessageBox.Show("Se dispone a borrar todos los festivos/inhábiles con fecha anterior a la de hoy." & vbCrLf & "¿Desea continuar?", "Eliminar registros pasados", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' The grid only lists dates from today on, so these rows were never visible, and no reload
        ' follows.
        claseBD.comandoSql = "DELETE * FROM FESTIVOS WHERE Fecha<@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", CDate(Now.ToShortDateString))
        claseBD.EjecutarComando(ModuleMain.ccMain, claseBD.comandoSql, claseBD.listaParametros, False)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Keeps Hasta equal to Desde whenever Desde changes, so a single-day range is the default;
    ''' Hasta has to be changed after Desde.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        DateTimePicker2.Value = DateTimePicker1.Value
    End Sub

End Class
