''' <summary>
''' Lists the active bonos returned by ClassBonos in a grid, optionally filtered by one client, and
''' in capture mode hands the chosen row's Id back to the caller through BonoSeleccionadoId before
''' closing. The caller sets ModoCaptura, ClienteId and ClienteNombre before showing the form. Load
''' copies ClienteId into idCliente, which then drives every reload through CargarDatos. Outside
''' capture mode the filter can be changed by picking a client in FormClientes or cleared back to 0.
''' </summary>
Public Class FormBonos

    Public Property ModoCaptura As Boolean = False
    Public Property ClienteId As Integer = 0
    Public Property ClienteNombre As String = ""
    Public Property BonoSeleccionadoId As Integer = 0
    Private ReadOnly cAsociada As New ClassBonos
    Private gridFormateada As Boolean = False
    ''' <summary>
    ''' Client filter passed to ObtenerBonosActivos on every load. It is taken from ClienteId only
    ''' in capture mode and is set to 0 by the reset button.
    ''' </summary>
    Private idCliente As Integer = 0

    ''' <summary>
    ''' Disabling and re-enabling the timer restarts its countdown, so a new message always gets the
    ''' full interval. Color True shows red and False shows green-yellow.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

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

    Private Sub FormBonos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Hiding the client buttons fixes the filter to the caller's client, and ButtonCapturar
        ' moves into the reset button's place.
        If ModoCaptura Then
            LabelCliente.Text = ClienteNombre
            ButtonResetearTitular.Visible = False
            ButtonSeleccionarTitular.Visible = False
            ButtonCapturar.Left = ButtonResetearTitular.Left
            idCliente = ClienteId
        End If

        Cursor = Cursors.WaitCursor
        If CargarDatos() Then
            ' Formatting runs only once and only when binding produced columns, because
            ' FormatearGrid looks columns up by name.
            If Not gridFormateada Then
                FormatearGrid()
            End If
        End If
        Cursor = Cursors.Default
    End Sub

    Private Function CargarDatos() As Boolean
        Dgv.DataSource = cAsociada.ObtenerBonosActivos(idCliente)
        Return Dgv.Columns.Count > 0
    End Function

    Private Sub FormatearGrid()
        Dgv.Columns("Id").Visible = False
        Dgv.Columns("IdCliente").Visible = False
        
        Dgv.Columns("NumBono").Width = 70
        Dgv.Columns("Fecha").Width = 70
        Dgv.Columns("Bono").Width = 300
        Dgv.Columns("Cliente").Width = 200
        Dgv.Columns("Item").Width = 200
        Dgv.Columns("Sesiones").Width = 60
        Dgv.Columns("Restantes").Width = 60

        Dgv.Columns("Sesiones").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dgv.Columns("Restantes").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridFormateada = True
    End Sub

    Private Sub ButtonResetearTitular_Click(sender As Object, e As EventArgs) Handles ButtonResetearTitular.Click
        idCliente = 0
        LabelCliente.Text = ""
        CargarDatos()
    End Sub

    Private Sub ButtonSeleccionarTitular_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarTitular.Click
        Cursor = Cursors.WaitCursor
        Dim fCliente As New FormClientes
        fCliente.modoCaptura = True
        fCliente.ShowDialog()
        ' clienteSeleccionado stays Nothing when the dialog closes without a choice, and then the
        ' current filter and grid are kept.
        If Not fCliente.clienteSeleccionado Is Nothing Then
            idCliente = fCliente.clienteSeleccionado.Item("Id")
            LabelCliente.Text = fCliente.clienteSeleccionado.Item("NombreRazon")
            CargarDatos()
        End If
        fCliente.Dispose()
        Cursor = Cursors.Default
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        ' Header cells report index -1. Outside capture mode a double-click does nothing.
        If e.ColumnIndex > -1 And e.RowIndex > -1 And ModoCaptura Then
            CapturarBono()
        End If
    End Sub

    Private Sub ButtonCapturar_Click(sender As Object, e As EventArgs) Handles ButtonCapturar.Click
        CapturarBono()
    End Sub

    Private Sub CapturarBono()
        ' OrElse skips reading the cells when there is no current row. Rows whose Id is empty are
        ' rejected with a message.
        If Dgv.CurrentRow Is Nothing OrElse String.IsNullOrEmpty(Dgv.CurrentRow.Cells("Id").Value) Then
            Mensajin("SELECCIONE LA LÍNEA PRINCIPAL DEL BONO", True)
            Exit Sub
        Else
            ' The caller reads this after Close. It stays 0 if the form is closed any other way.
            BonoSeleccionadoId = Dgv.CurrentRow.Cells("Id").Value
            Close()
        End If
    End Sub
End Class
