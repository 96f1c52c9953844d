''' <summary>
''' Shows the users from the shared dataset's "Usuarios" table in a grid and opens a detail dialog
''' to create or edit one. Loading binds the table and formats the grid only the first time, as
''' tracked by GridFormateada. Editing copies the selected row's cells into the dialog's user entity
''' before showing it. When either dialog closes reporting seGrabo, users are reloaded, dictionaries
''' rebuilt and the grid rebound.
''' </summary>
Public Class FormUsuarios

    ''' <summary>
    ''' Set by FormateaGrid so later reloads after a save skip reformatting.
    ''' </summary>
    Private Property GridFormateada As Boolean = False

    Private Sub FormUsuarios_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only Label controls directly inside PanelUp get the label colour; nested ones are not
        ' reached.
        For Each oControl As Control In PanelUp.Controls
            If TypeOf oControl Is Label Then
                oControl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        CargarRegistros()
    End Sub

    Private Function CargarRegistros() As Boolean
        Dim DT As New DataTable
        Using DT
            ' The grid is bound to the shared dataset table, so it shows the same rows the rest of
            ' the program loads.
            DT = DScomun.Tables("Usuarios")
            Dgv.DataSource = DT
        End Using
        If Not GridFormateada Then
            FormateaGrid()
        End If
    End Function

    Private Sub FormateaGrid()
        'Todas las no visibles
        For iCol As Integer = 2 To Dgv.ColumnCount - 1
            ' Hides every column from index 2 on, leaving only the first two visible; with 20
            ' columns, indexes 2 to 19 are hidden.
            Dgv.Columns(iCol).Visible = False
        Next
        Dgv.Columns("Id").Width = 100
        Dgv.Columns("Nombre").Width = 350
        GridFormateada = True
    End Sub

    Private Sub ButtonEditar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonEditar.Click
        EditarRegistro()
    End Sub

    Private Sub EditarRegistro()
        ' CurrentRow is Nothing when the grid is empty or nothing is selected.
        If Dgv.CurrentRow Is Nothing Then
            MessageBox.Show("Seleccione el registro a editar.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Me.Cursor = Cursors.WaitCursor
            Dim FormUsuariosDetalle As New FormUsuarioDetalle
            With FormUsuariosDetalle.cUsuario.eUsuario
                ' Cells are read by column name, including hidden columns, so each name must exist
                ' in the bound table or the lookup throws.
                .Id = Dgv.CurrentRow.Cells("Id").Value
                .Nombre = Dgv.CurrentRow.Cells("Nombre").Value
                .NombreCorto = Dgv.CurrentRow.Cells("NombreCorto").Value
                .Iniciales = Dgv.CurrentRow.Cells("Iniciales").Value
                .Clave = Dgv.CurrentRow.Cells("Clave").Value
                .EjecutarPrograma = Dgv.CurrentRow.Cells("EjecutarPrograma").Value
                .EsMedico = Dgv.CurrentRow.Cells("EsMedico").Value
                .EjecutarPrograma = Dgv.CurrentRow.Cells("EjecutarPrograma").Value
                .NumColegiado = Dgv.CurrentRow.Cells("NumColegiado").Value
                .EsAdministrador = Dgv.CurrentRow.Cells("EsAdministrador").Value
                .TieneAgenda = Dgv.CurrentRow.Cells("TieneAgenda").Value
                .Genero = Dgv.CurrentRow.Cells("Genero").Value
                .Activo = Dgv.CurrentRow.Cells("Activo").Value
                .AccesoFotos = Dgv.CurrentRow.Cells("AccesoFotos").Value
                .EsATS = Dgv.CurrentRow.Cells("EsATS").Value
                ' FichaId and Notas may be DBNull, so they are assigned only when set and
                ' otherwise keep the entity's defaults.
                If Not IsDBNull(Dgv.CurrentRow.Cells("FichaId").Value) Then .FichaId = Dgv.CurrentRow.Cells("FichaId").Value
                If Not IsDBNull(Dgv.CurrentRow.Cells("Notas").Value) Then .Notas = Dgv.CurrentRow.Cells("Notas").Value
                .Recetator = Dgv.CurrentRow.Cells("Recetator").Value
                .RecetatorEnPrograma = Dgv.CurrentRow.Cells("RecetatorEnPrograma").Value
                .AccesoOdontograma = Dgv.CurrentRow.Cells("AccesoOdontograma").Value
            End With
            FormUsuariosDetalle.ShowDialog()
            ' ShowDialog blocks until the dialog closes, so seGrabo is read only after the user
            ' has finished.
            If FormUsuariosDetalle.seGrabo Then RecargarRegistros()
            FormUsuariosDetalle.Dispose()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub NuevoRegistro()
        Me.Cursor = Cursors.WaitCursor
        Dim FormUsuariosDetalle As New FormUsuarioDetalle
        ' For a new record the dialog's entity is left unpopulated.
        FormUsuariosDetalle.ShowDialog()
        If FormUsuariosDetalle.seGrabo Then RecargarRegistros()
        FormUsuariosDetalle.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonNuevo_Click(sender As System.Object, e As System.EventArgs) Handles ButtonNuevo.Click
        NuevoRegistro()
    End Sub

    Private Sub RecargarRegistros()
        ' If CargaUsuarios returns False, End terminates the whole application at once.
        If Not CargaUsuarios() Then End
        CrearDiccionarios()
        CargarRegistros()
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        EditarRegistro()
    End Sub

End Class
