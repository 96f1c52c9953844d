' Loads the lines of one bono for a client into a grid, lets the user type how many sessions to
' apply on each line, checks those numbers and hands the result back through the Bono property. On
' load the client label is set and CargarBono copies the rows returned by
' cAsociada.ObtenerBono(BonoId) into the grid, keeping the header values of the first row in the
' bucle fields. ButtonAplicar_Click reads the grid back and, if every typed value passes its
' checks, fills Bono with those header values and a table of the applied lines, then closes. The
' caller sets BonoId and ClienteNombre before showing the form and reads Bono afterwards.
Imports System.Windows.Forms.DataGridViewContentAlignment

Public Class FormBonoAplicacion

    Property BonoId As Integer = 0
    Property ClienteNombre As String = ""
    Property Bono As ClassEntidadBono = New ClassEntidadBono
    Private ReadOnly cAsociada As ClassBonos = New ClassBonos
    ''' <summary>
    ''' Header values taken from the first row of the bono. A bucleIdBono of 0 means they have not
    ''' been captured yet.
    ''' </summary>
    Dim bucleBono As String = ""
    Dim bucleNumBono As String = ""
    Dim bucleIdBono As Integer = 0

    ''' <summary>
    ''' Shows a message in red when Color is True and in green-yellow otherwise. Disabling the timer
    ''' first restarts its interval, so a new message gets a full display time before the next tick
    ''' hides it.
    ''' </summary>
    Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color = True Then LabelMensajin.ForeColor = Drawing.Color.Red Else LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    ''' <summary>
    ''' Clears and hides the message. Called on the timer tick or when the user clicks the label.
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

    Private Sub FormBonoAplicacion_Load(sender As Object, e As EventArgs) Handles Me.Load
        LabelCliente.Text = ClienteNombre
        CargarBono()
    End Sub

    ''' <summary>
    ''' Builds the grid's table with Sesiones, Restantes and Aplicar as strings. This lets the
    ''' Aplicar cell hold any text the user types, and ButtonAplicar_Click validates it later. For
    ''' example, a count of 10 is converted with CInt and stored as "10".
    ''' </summary>
    Private Sub CargarBono()
        Me.Cursor = Cursors.WaitCursor
        Using dt = cAsociada.ObtenerBono(BonoId)
            If dt IsNot Nothing Then
                Using dtd = New DataTable
                    Dim col As DataColumn = New DataColumn("Item", Type.GetType("System.String"))
                    dtd.Columns.Add(col)
                    col = New DataColumn("Sesiones", Type.GetType("System.String"))
                    dtd.Columns.Add(col)
                    col = New DataColumn("Restantes", Type.GetType("System.String"))
                    dtd.Columns.Add(col)
                    col = New DataColumn("Aplicar", Type.GetType("System.String"))
                    dtd.Columns.Add(col)
                    col = New DataColumn("PrecioSesion", Type.GetType("System.Single"))
                    dtd.Columns.Add(col)
                    col = New DataColumn("TipoImpuesto", Type.GetType("System.Single"))
                    dtd.Columns.Add(col)
                    col = New DataColumn("IdItem", Type.GetType("System.Int32"))
                    dtd.Columns.Add(col)
                    col = New DataColumn("IdBonoDetalle", Type.GetType("System.Int32"))
                    dtd.Columns.Add(col)

                    If dt.Rows.Count > 0 Then
                        For Each drDt As DataRow In dt.Rows
                            ' Only the first row sets the header fields, because each row repeats
                            ' the bono's Id, name and number next to its own line data.
                            If bucleIdBono = 0 Then
                                bucleIdBono = drDt.Item("Id")
                                bucleBono = drDt.Item("Bono")
                                bucleNumBono = drDt.Item("NumBono")
                            End If

                            dtd.Rows.Add(CStr(drDt.Item("Item")), CInt(drDt.Item("Sesiones")), CInt(drDt.Item("Restantes")),
                                         String.Empty, CSng(drDt.Item("PrecioSesion")), CSng(drDt.Item("TipoImpuesto")),
                                         CInt(drDt.Item("IdItem")), CInt(drDt.Item("IdBonoDetalle")))
                        Next

                        LabelBono.Text = bucleBono
                    End If
                    ' When ObtenerBono returns an empty table, the grid is still bound, showing
                    ' the columns with no rows.
                    Dgv.DataSource = dtd
                End Using
                ' These hidden columns carry the price, tax and ids that ButtonAplicar_Click
                ' copies into the result table.
                Dgv.Columns("PrecioSesion").Visible = False
                Dgv.Columns("TipoImpuesto").Visible = False
                Dgv.Columns("IdItem").Visible = False
                Dgv.Columns("IdBonoDetalle").Visible = False

                Dgv.Columns("Item").Width = 200
                Dgv.Columns("Sesiones").Width = 60
                Dgv.Columns("Restantes").Width = 60
                Dgv.Columns("Aplicar").Width = 60

                Dgv.Columns("Sesiones").DefaultCellStyle.Alignment = MiddleRight
                Dgv.Columns("Restantes").DefaultCellStyle.Alignment = MiddleRight
                Dgv.Columns("Aplicar").DefaultCellStyle.Alignment = MiddleRight

                ' Aplicar is the only column left editable.
                Dgv.Columns("Item").ReadOnly = True
                Dgv.Columns("Sesiones").ReadOnly = True
                Dgv.Columns("Restantes").ReadOnly = True

                Dgv.Columns("Item").DefaultCellStyle.BackColor = Drawing.Color.LightYellow
                Dgv.Columns("Sesiones").DefaultCellStyle.BackColor = Drawing.Color.LightYellow
                Dgv.Columns("Restantes").DefaultCellStyle.BackColor = Drawing.Color.LightYellow

            End If
        End Using
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonAplicar_Click(sender As Object, e As EventArgs) Handles ButtonAplicar.Click
        Me.Cursor = Cursors.WaitCursor

        ' This table is typed, so Aplicar, Sesiones and Restantes hold integers in the result
        ' handed to the caller.
        Dim dtd = New DataTable
        Dim col As DataColumn = New DataColumn("Item", Type.GetType("System.String"))
        dtd.Columns.Add(col)
        col = New DataColumn("Sesiones", Type.GetType("System.Int32"))
        dtd.Columns.Add(col)
        col = New DataColumn("Restantes", Type.GetType("System.Int32"))
        dtd.Columns.Add(col)
        col = New DataColumn("Aplicar", Type.GetType("System.Int32"))
        dtd.Columns.Add(col)
        col = New DataColumn("PrecioSesion", Type.GetType("System.Single"))
        dtd.Columns.Add(col)
        col = New DataColumn("TipoImpuesto", Type.GetType("System.Single"))
        dtd.Columns.Add(col)
        col = New DataColumn("IdItem", Type.GetType("System.Int32"))
        dtd.Columns.Add(col)
        col = New DataColumn("IdBonoDetalle", Type.GetType("System.Int32"))
        dtd.Columns.Add(col)

        For Each item As DataGridViewRow In Dgv.Rows
            Dim strItem As String = item.Cells("Item").Value
            ' The string cell values are converted implicitly, so "10" becomes 10.
            Dim sesiones As Integer = item.Cells("Sesiones").Value
            Dim restantes As Integer = item.Cells("Restantes").Value
            Dim aplicarSesiones As Integer
            Dim precio As Single = item.Cells("PrecioSesion").Value
            Dim impuesto As Single = item.Cells("TipoImpuesto").Value
            Dim idItem As Integer = item.Cells("IdItem").Value
            Dim idBonoDetalle As Integer = item.Cells("IdBonoDetalle").Value

            ' An empty or DBNull Aplicar cell means the line is skipped and is not part of the
            ' result.
            If IsDBNull(item.Cells("Aplicar").Value) = False AndAlso String.IsNullOrEmpty(item.Cells("Aplicar").Value) = False Then
                ' Text such as "abc", or a value of 0 or less, aborts the whole operation. Bono
                ' stays unchanged and the form stays open.
                If Integer.TryParse(item.Cells("Aplicar").Value, aplicarSesiones) = False OrElse aplicarSesiones <= 0 Then
                    Mensajin("HAY UN VALOR A APLICAR NO VÁLIDO", True)
                    Me.Cursor = Cursors.Default : Exit Sub
                End If
                ' For example, 5 to apply against 3 remaining is rejected the same way.
                If aplicarSesiones > restantes Then
                    Mensajin("SE SUPERA LAS SESIONES RESTANTES", True)
                    Me.Cursor = Cursors.Default : Exit Sub
                End If

                dtd.Rows.Add(strItem, sesiones, restantes, aplicarSesiones, precio, impuesto, idItem, idBonoDetalle)
            End If
        Next

        ' If no line has a value to apply, nothing is assigned and the form stays open without any
        ' message.
        If dtd.Rows.Count > 0 Then
            With Bono
                .Id = bucleIdBono
                .NumBono = bucleNumBono
                .Concepto = bucleBono
                .Detalle = dtd
            End With

            ' Closing the form leaves Bono filled for the caller to read.
            Me.Close()
        End If

        Me.Cursor = Cursors.Default
    End Sub
End Class
