''' <summary>
''' Lists agenda templates from the V_PLANTILLAS view in a grid and opens FormPlantillaAgenda
''' modally, either for a new template or for the selected one. Load must run first, because it
''' creates claseBD, which ActualizarPlantillas uses to read the view. After the editor reports
''' seGrabo, both entry points run the same sequence: CargarPlantillas, then a grid refresh, then
''' CreaDiccionarioAgendaPlantilla and CrearDiccionarios.
''' </summary>
Public Class FormPlantillas
    Private claseBD As ClassBD
    Private gridFormateada As Boolean = False
    Private hayCambios As Boolean = False
    Private Sub BtnNuevaPlantilla_Click(sender As Object, e As EventArgs) Handles BtnNuevaPlantilla.Click
        Dim frmPlantillaAgenda As FormPlantillaAgenda
        frmPlantillaAgenda = New FormPlantillaAgenda
        ' An id of 0 is what this form passes when creating; editing passes the row's real Id
        ' instead.
        frmPlantillaAgenda.plantillaId = 0
        frmPlantillaAgenda.ShowDialog()
        If frmPlantillaAgenda.seGrabo Then
            ' The refresh and both dictionary calls run only when CargarPlantillas returns True.
            ' On False only the error box appears, and the grid keeps its previous rows.
            If (Not CargarPlantillas()) Then
                MessageBox.Show("No se ha podido actualizar las plantillas.", "Actualizar plantillas", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ActualizarPlantillas()
                CreaDiccionarioAgendaPlantilla()
                CrearDiccionarios()
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here
        ' after seGrabo has been read.
        frmPlantillaAgenda.Dispose()
    End Sub

    Private Sub FormPlantillas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctlstatic As Control In Me.Controls
            If TypeOf ctlstatic Is Label Then
                ctlstatic.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        Me.Left = 0
        Me.Top = 0

        claseBD = New ClassBD
        ActualizarPlantillas()
    End Sub
    Public Sub ActualizarPlantillas()
        ' actualizar la tabla de plantillas
        Dim tabla As DataTable = claseBD.ObtenerTabla(ccMain, "V_PLANTILLAS", False, False, "")
        DgvPlantillas.DataSource = tabla
        ' Binding a new table regenerates the columns, so the grid needs formatting again.
        gridFormateada = False
        ' The view must contain an Id column, which is hidden again after each binding.
        If Not gridFormateada Then
            FormatearGrid()
        End If
    End Sub
    Private Sub FormatearGrid()
        DgvPlantillas.Columns("Id").Visible = False
        gridFormateada = True
    End Sub

    Private Sub ButtonEditarPlantilla_Click(sender As System.Object, e As System.EventArgs) Handles ButtonEditarPlantilla.Click
        IniciarEdicionPlantilla()
    End Sub

    Private Sub DgvPlantillas_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvPlantillas.CellDoubleClick
        IniciarEdicionPlantilla()
    End Sub
    ''' <summary>
    ''' Shared by the button and by double-click. With zero rows or several rows selected it returns
    ''' silently, so only a single selected row opens the editor.
    ''' </summary>
    Private Sub IniciarEdicionPlantilla()
        Dim grid As DataGridView
        Dim fila As DataGridViewRow
        Dim frmPlantillaAgenda As FormPlantillaAgenda
        grid = DgvPlantillas
        If grid.SelectedRows.Count <> 1 Then
            Exit Sub
        End If
        fila = grid.CurrentRow
        frmPlantillaAgenda = New FormPlantillaAgenda
        ' The Id column stays in the bound table even though FormatearGrid hides it, so it can
        ' still be read here.
        frmPlantillaAgenda.plantillaId = CInt(fila.Cells("Id").Value)
        frmPlantillaAgenda.ShowDialog()
        If frmPlantillaAgenda.seGrabo Then
            If (Not CargarPlantillas()) Then
                MessageBox.Show("No se ha podido actualizar las plantillas.", "Actualizar plantillas", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ActualizarPlantillas()
                CreaDiccionarioAgendaPlantilla()
                CrearDiccionarios()
            End If
        End If
        frmPlantillaAgenda.Dispose()
    End Sub
End Class
