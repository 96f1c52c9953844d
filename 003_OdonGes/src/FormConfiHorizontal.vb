''' <summary>
''' Shows the workstation rows of the shared CONFI_HORIZONTAL table in an editable grid, sized to
''' fill the main window beside its left panel. On load the grid is bound straight to the DScomun
''' table, so edits land in that table. Closing is blocked until some row is marked as server;
''' otherwise pending changes are saved through ClassBD and the configuration is reloaded through
''' pConfiguracion. The evitarEvento flag stops the single-server rule in CellValidating from firing
''' while data is reloaded.
''' </summary>
Public Class FormConfiHorizontal
    Private gridFormateada As Boolean = False
    Private claseBD As ClassBD = Nothing
    Private evitarEvento As Boolean = False

    ''' <summary>
    ''' Shows a timed status message; passing 1 or True paints it red as an error, and 0 or False
    ''' paints it green as a success.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = 1)
        ' Tipo : 1 error
        '      : 0 ok

        ' Mensaje y tiempo de visualización
        TimerMensajin.Enabled = False

        LabelMensajin.Text = Mensaje

        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If

        LabelMensajin.Visible = True

        ' Disabling and re-enabling the timer restarts its countdown, so each new message gets the
        ' full display time before the tick hides it.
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

    Private Sub FormConfiHorizontal_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Damos formato al formulario
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each control As Control In Me.Controls
            If TypeOf (control) Is Label Then
                control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Me.Location = New Point(0, 0)
        ' The size is what is left of the main form's client area after the left panel, menu, tool
        ' and status strips, so the form fills the work area.
        Me.Width = FormMain.ClientRectangle.Width - FormMain.PanelLeft.Width - 4
        Me.Height = FormMain.ClientRectangle.Height - FormMain.MenuStrip1.Height - FormMain.ToolStrip1.Height - FormMain.StatusStrip1.Height - 4

        ' Obtenemos la clase de acceso a datos
        claseBD = New ClassBD()


        ' Raising the flag around the load stops binding from running the single-server rule in
        ' Dgv_CellValidating.
        evitarEvento = True
        CargaDatos()
        evitarEvento = False
    End Sub

    ' Devuelve si ha encontrado algún dato
    Private Function CargaDatos() As Boolean
        Dim hayAlgunDato As Boolean = False

        ' Binding to the shared table itself, not a copy, is what lets GetChanges in FormClosing
        ' see the user's edits.
        Dgv.DataSource = DScomun.Tables("CONFI_HORIZONTAL")

        ' The flag makes the column setup run only on the first load; later reloads from
        ' ButtonLiberar rebind the grid and keep the same layout.
        If Not gridFormateada Then
            FormateaGrid()
        End If

        Return hayAlgunDato
    End Function

    ' Cómo quiero que se vea la grid
    Private Sub FormateaGrid()
        ' Estacion is hidden but still read from the current row in ButtonLiberar_Click as the key
        ' of the update.
        Dgv.Columns.Item("Estacion").Visible = False
        Dgv.Columns.Item("NombrePC").ReadOnly = True
        Dgv.Columns.Item("NombrePC").DefaultCellStyle.BackColor = System.Drawing.Color.LightSteelBlue

        gridFormateada = True
    End Sub

    Private Sub FormConfiHorizontal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mono leaves the row being edited in the grid outside the table until it is ended
        Dgv.EndEdit() : Me.BindingContext(Dgv.DataSource).EndCurrentEdit()
        ' --- Comprobaciones... se hacen con la grid y no con la DS penando que están tanto en la grid como en la clase
        Dim hayServidor As Boolean = False

        ' The check stops at the first row whose Servidor cell is checked; if there is none,
        ' setting e.Cancel keeps the form open.
        For Each dr As DataGridViewRow In Dgv.Rows
            If CType(dr.Cells.Item("Servidor").Value, Boolean) Then
                hayServidor = True
                Exit For
            End If
        Next

        If Not hayServidor Then
            MessageBox.Show("Debe asignar el rol de servidor a uno de los equipos. Normalmente se asigna al ordenador que se usa a diario y que además puede que sea el que aloja la base de datos del programa", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
            Exit Sub
        End If
        ' ---

        Dim dt As DataTable = DScomun.Tables("CONFI_HORIZONTAL").GetChanges

        ' GetChanges returns Nothing when the table has no changes, so this test must come before
        ' reading Rows.
        If Not dt Is Nothing Then
            If dt.Rows.Count > 0 Then
                ' Grabamos cambios
                Me.Cursor = Cursors.WaitCursor
                Me.Mensajin("ACTUALIZANDO DATOS...", 0)
                Dim sql As String = String.Format("SELECT {0} FROM CONFI_HORIZONTAL", camposConfiHorizontal)

                ' After a successful save the configuration is reloaded, and if that reload fails,
                ' End closes the whole program.
                If claseBD.GrabaConjuntoRegistros("CONFI_HORIZONTAL", sql, Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing) Then
                    'Cargamos la configuración horizontal
                    If Not pConfiguracion.CargarHorizontal() Then
                        End
                    End If
                End If
                ' The message and cursor are reset whether or not the save worked.
                Me.PararMensajin()
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub Dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        ' Si el usuario elije otro servidor hay que desmarcar el que estaba puesto como servidor
        If evitarEvento Then Exit Sub

        If Dgv.Columns.Item(e.ColumnIndex).Name = "Servidor" Then
            ' FormattedValue is the value about to be committed. Example: if row A is the server
            ' and the user ticks row B, every row except B, A included, is set to False.
            If CType(e.FormattedValue, Boolean) Then
                Dim filaCambiada As Integer = Dgv.CurrentRow.Index
                For Each dr As DataGridViewRow In Dgv.Rows
                    If Not dr.Index = filaCambiada Then
                        dr.Cells.Item("Servidor").Value = False
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub ButtonLiberar_Click(sender As Object, e As EventArgs) Handles ButtonLiberar.Click
        If Dgv.CurrentRow Is Nothing Then
            Mensajin("SELECCIONE EL REGISTRO CON EL EQUIPO A ELIMINAR", 1)
            Exit Sub
        End If

        Dim NombrePC As String = Dgv.CurrentRow.Cells.Item("NombrePC").Value
        ' The station running the program cannot be freed from itself.
        If NombrePC = puestoNombre Then
            Mensajin("NO PUEDE ELIMINAR ESTE EQUIPO DESDE EL PROPIO EQUIPO")
            Exit Sub
        End If

        Dim estacion As Integer = Dgv.CurrentRow.Cells.Item("Estacion").Value

        If MessageBox.Show(String.Format("¿Desea eliminar el equipo {0}?", NombrePC), "Confirmar eliminación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The row is not deleted but reset: NombrePC becomes LIBRE, IP becomes empty and both
            ' flags become False, found by its Estacion.
            claseBD.comandoSql = "" & _
                    "UPDATE CONFI_HORIZONTAL SET " & _
                    "NombrePC=@p1, " & _
                    "IP=@p2, " & _
                    "Servidor=@p3, " & _
                    "SesionIniciada=@p4 " & _
                    "WHERE Estacion=@pEstacion"
            claseBD.listaParametros = New System.Collections.Generic.Dictionary(Of String, Object)()
            claseBD.listaParametros.Add("@p1", "LIBRE")
            claseBD.listaParametros.Add("@p2", String.Empty)
            claseBD.listaParametros.Add("@p3", False)
            claseBD.listaParametros.Add("@p4", False)
            claseBD.listaParametros.Add("@pEstacion", estacion)

            ' Only when the update touched a row and the configuration reloads is the grid
            ' rebound, again with the validating rule held off.
            If claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False) > 0 Then
                If pConfiguracion.CargarHorizontal() Then
                    evitarEvento = True
                    CargaDatos()
                    evitarEvento = False
                End If
            End If
        End If
    End Sub
End Class
