' Lets the user edit the ASEGURADORAS table of the shared DScomun dataset in a grid and saves the
' edits when the form closes. On load it applies the colours from My.Settings, moves the form to
' the top-left corner and binds the grid directly to that table, so cell edits change the dataset
' rows in place. On closing it commits any pending edit and asks the user to confirm. If they
' accept, ClassBD writes the changes and the table is reloaded; if they decline, the changes are
' rejected. Mensajin shows short status messages in a label, which TimerMensajin or a click on the
' label hides.
Imports System.ComponentModel

Public Class FormAseguradoras
    Dim claseBD As New ClassBD
    ''' <summary>
    ''' Set by FormateaGrid so that the column setup runs only once for each form instance.
    ''' </summary>
    Dim gridFormateada As Boolean = False
    ''' <summary>
    ''' Names both the table in DScomun and the table read by the SELECT that is built when saving.
    ''' </summary>
    Dim tabla As String = "ASEGURADORAS"

    ''' <summary>
    ''' The timer is stopped before the text changes and started again after, so each new message
    ''' gets a full countdown.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        'MENSAJES Y AVISOS EN LABELS EN LUGAR DE MSGBOXES
        'true -> Rojo / false -> Verde
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then LabelMensajin.ForeColor = System.Drawing.Color.Red Else LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Private Sub FormAseguradoras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Controls lists only direct children, so the labels inside PanelUp and PanelDown each
        ' need their own loop.
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Label Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        For Each ctrl As Control In PanelUp.Controls
            If TypeOf ctrl Is Label Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        For Each ctrl As Control In PanelDown.Controls
            If TypeOf ctrl Is Label Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
        Next

        Me.Left = 0
        Me.Top = 0

        CargaDatos()

    End Sub

    Private Function CargaDatos() As Boolean
        Dim existe As Boolean = False
        ' Binding to the shared table itself means grid edits mark its rows as changed, which is
        ' what GetChanges in SalvarDatos later finds.
        Dgv.DataSource = DScomun.Tables(tabla)

        If Not gridFormateada Then FormateaGrid()

        Return existe
    End Function

    Private Sub FormateaGrid()
        'Detallamos las columnas que visualizaremos
        Dgv.Columns("AseguradoraId").Visible = False
        Dgv.Columns("Aseguradora").Width = 300

        gridFormateada = True
    End Sub

    Private Sub Dgv_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
        'LONGITUDES MAXIMAS COLUMNAS
        Dim cell As Int32 = Dgv.CurrentCell.ColumnIndex
        Dim grdColumn As String = Dgv.Columns(cell).Name
        Select Case grdColumn
            Case "Aseguradora" : CType(e.Control, TextBox).MaxLength = 30
        End Select
    End Sub

    Private Sub FormAseguradoras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SalvarDatos()
    End Sub

    Private Sub SalvarDatos()
        Dim dtCambios As DataTable

        ' Mono leaves the row being edited in the grid outside the table until it is ended
        Dgv.EndEdit() : Me.BindingContext(Dgv.DataSource).EndCurrentEdit()
        ' GetChanges returns Nothing when no row was added, modified or deleted, hence the check
        ' before Rows.Count.
        dtCambios = DScomun.Tables(tabla).GetChanges
        If dtCambios IsNot Nothing AndAlso dtCambios.Rows.Count > 0 Then
            If MessageBox.Show("Hay cambios. ¿Desea guardar estos cambios?", "Guardar datos",
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Me.Cursor = Cursors.WaitCursor
                Mensajin("ACTUALIZANDO DATOS...", False)

                ' With tabla as ASEGURADORAS, this gives "SELECT * FROM ASEGURADORAS".
                claseBD.comandoSql = String.Format("SELECT * FROM {0}", tabla)
                claseBD.GrabaConjuntoRegistros(tabla, claseBD.comandoSql, Nothing, "ACTUALIZAR",
                                                True, True, False, False, False, Nothing)
                PararMensajin()

                If Not CargarAseguradoras() Then MsgBox("No se ha podido recargar el fichero de aseguradoras. Reinicie aplicación.", MsgBoxStyle.Critical)

                Me.Cursor = Cursors.Default
            Else
                ' Restores the shared table to its last accepted state, so declined edits are not
                ' left in DScomun.
                DScomun.Tables(tabla).RejectChanges()
            End If
        End If
    End Sub

    Private Sub Dgv_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating
        'Valida los datos de entrada del Dgv
        If Dgv.CurrentRow.IsNewRow Then Exit Sub

        Dim grdColumn As String = Dgv.Columns(e.ColumnIndex).Name
        Select Case grdColumn
            Case "Aseguradora"
                If String.IsNullOrEmpty(CStr(e.FormattedValue)) Then
                    Mensajin("EL VALOR DE LA CELDA ES OBLIGATORIO", True)
                    ' Cancelling keeps focus in the cell, and the Escape keystroke makes the grid
                    ' abandon the empty value that was typed.
                    e.Cancel = True
                    SendKeys.Send("{ESC}")
                End If
        End Select
    End Sub

End Class
