Public Class FormGesDocTipos
    Private claseBD As New ClassBD
    Private gridFormateada As Boolean = False
    Private tabla As String = "GESTION_DOCUMENTAL_TIPOS"

#Region "GESTIONAR MENSAJIN"

    Public Sub Mensajin(ByVal Mensaje As String, Optional Color As Boolean = True)
        'Color True:rojo (fondo negro), False: Verde.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        ' Turning the timer off and on again restarts the full 10-second countdown, so each new
        ' message gets its own time on screen.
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

#End Region

    Private Sub FormGesDocTipos_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Estilos
        Me.BackColor = My.Settings.ColorFormPrincipal
        'Fomateamos labels dejándolas al estilo común
        For Each ctRL As Control In Me.Controls
            ' Me.Controls only holds direct children; the labels inside the panels are handled by
            ' the loops below.
            If TypeOf ctRL Is Label Then
                ctRL.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctRL As Control In PanelUp.Controls
            If TypeOf ctRL Is Label Then
                ctRL.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctRL As Control In PanelDown.Controls
            If TypeOf ctRL Is Label Then
                ctRL.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        'Situamos form
        Me.Left = 0
        Me.Top = 0

        CargaDatos()

    End Sub

    Private Function CargaDatos() As Boolean
        Dim resu As Boolean = False
        Dgv.DataSource = DScomun.Tables(tabla)
        ' Formatting runs once, and it needs "Id" and "Tipo" columns in the table.
        If Not gridFormateada Then
            FormateaGrid()
        End If
        Return resu
    End Function

    Private Sub FormateaGrid()
        Dgv.Columns("Id").Visible = False
        Dgv.Columns("Tipo").Width = 150
        gridFormateada = True
    End Sub

    Private Sub Dgv_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
        'Si la columna que estamos modificando es la de "Tipo", limitamos el número de caracteres a lo que tiene la BD
        Dim columna As Integer = Dgv.CurrentCell.ColumnIndex
        Dim nombreCol As String = Dgv.Columns(columna).Name
        Select Case nombreCol
            Case "Tipo"
                ' This cast only holds while "Tipo" edits through a text box; 30 must match the
                ' column size in the database.
                CType(e.Control, TextBox).MaxLength = 30
        End Select
    End Sub

    Private Sub FormGesDocTipos_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing is never cancelled here, so the save prompt runs on every close.
        SalvarDatos()
    End Sub

    Private Sub SalvarDatos()
        'Guardamos los cambios realizados en el DataTable
        Dim dtaCambios As Data.DataTable
        ' Mono leaves the row being edited in the grid outside the table until it is ended
        Dgv.EndEdit() : Me.BindingContext(Dgv.DataSource).EndCurrentEdit()
        ' and binds the grid's empty new row to it as well, also while the table is reloaded: only the rows typed are
        ' kept, and the grid lets go of the table before it is saved
        For Each filaVacia As DataRow In DScomun.Tables(tabla).Select("Tipo IS NULL", "", DataViewRowState.Added) : filaVacia.Delete() : Next
        Dgv.DataSource = Nothing
        ' GetChanges returns Nothing when there are no pending changes, hence the check below.
        dtaCambios = DScomun.Tables(tabla).GetChanges()
        If (Not dtaCambios Is Nothing) AndAlso dtaCambios.Rows.Count > 0 Then
            'Realizar el volcado de cambios a la BD
            If MessageBox.Show("Hay cambios. ¿Desea guardar estos cambios?", "Guardar datos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                Mensajin("ACTUALIZANDO DATOS...", False)
                claseBD.comandoSql = String.Format("SELECT * FROM {0}", tabla)
                claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing)
                PararMensajin()
                'Cargar tipos documento actualizados
                If Not CargarTiposDocumento() Then
                    MsgBox("No se ha podido recargar el fichero de tipos de documentos. Reinicie aplicación.", MsgBoxStyle.Critical)
                End If
                Me.Cursor = Cursors.Default
            Else
                ' The shared DScomun table is reverted so unsaved edits don't show up elsewhere.
                DScomun.Tables(tabla).RejectChanges() 'No salvamos datos
            End If
        End If
    End Sub

    Private Sub Dgv_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        ' The blank new row is skipped so the user can leave it without typing a name.
        If Not Dgv.CurrentRow.IsNewRow Then
            Dim columna As Integer = e.ColumnIndex
            Dim nombreCol As String = Dgv.Columns(columna).Name
            Select Case nombreCol
                Case "Tipo"
                    Dim valor As String = CStr(e.FormattedValue)
                    If String.IsNullOrEmpty(valor) Then
                        Mensajin("EL VALOR DE LA CELDA ES OBLIGATORIO")
                        e.Cancel = True
                        ' The cancel keeps focus in the empty cell, and the queued ESC then
                        ' abandons the edit so the previous value comes back.
                        SendKeys.Send("{ESC}")
                    End If
            End Select
        End If
    End Sub

End Class
