''' <summary>
''' Lists the text consents stored in CONSENTIMIENTOS_TXT in a grid. The user can open one in
''' FormConTxtDetalle to create or edit it, or, when the caller sets modoCaptura before showing the
''' form, pick one and hand it back. Picking copies the current row's ID, title and content into the
''' public captured fields and closes the form, so the caller reads those fields once the form
''' returns. The grid is reloaded from the database only after a detail dialog reports a save.
''' Mensajin shows a status message that the timer or a click on the label hides again.
''' </summary>
Public Class FormConsentimientosTxt
    ''' <summary>
    ''' Load reads this flag once to swap the New and Edit buttons for Capture, so it must be set
    ''' before the form is shown.
    ''' </summary>
    Public modoCaptura As Boolean = False
    ''' <summary>
    ''' These keep their initial values (0 and empty strings) if the form closes without a capture.
    ''' </summary>
    Public idCapturado As Integer = 0
    Public tituloCapturado As String = ""
    Public contenidoCapturado As String = ""
    Private tabla As String = "Aseguradoras"
    ''' <summary>
    ''' Limits column setup to the first load that actually has data, so reloads after saves skip
    ''' it.
    ''' </summary>
    Private gridFormateada As Boolean = False
    ''' <summary>
    ''' Color True paints red, False green-yellow; disabling the timer first restarts its countdown
    ''' so each new message gets the full interval.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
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
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
    Private Sub FormConsentimientosTxt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Me.Controls lists only direct children, so labels inside PanelUp and PanelDown are
        ' recoloured in separate loops.
        For Each C As Control In Me.Controls
            If TypeOf C Is Label = True Then
                C.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each C As Control In PanelUp.Controls
            If TypeOf C Is Label = True Then
                C.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each C As Control In PanelDown.Controls
            If TypeOf C Is Label = True Then
                C.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        Me.Left = 0
        Me.Top = 0
        CargaDatos()
        If modoCaptura Then
            ButtonNuevo.Visible = False
            ButtonEditar.Visible = False
            ' The Capture button takes over the New button's position.
            ButtonCapturar.Left = ButtonNuevo.Left
            ButtonCapturar.Visible = True
        End If
    End Sub
    Private Sub CargaDatos()
        Dim Ds As New ClassBD
        Ds.comandoSql = "SELECT ID,TITULO,CONTENIDO FROM CONSENTIMIENTOS_TXT"
        Ds.tResp = New DataTable
        Ds.tResp = Ds.EjecutarConsulta(Nothing, Ds.comandoSql, Nothing, Ds.listaParametros, False, False)
        Using Ds.tResp
            If Not Ds.tResp Is Nothing Then
                Dgv.DataSource = Ds.tResp
            Else
                Dgv.DataSource = Nothing
            End If
        End Using
        ' FormateaGrid looks columns up by name, so it runs only once a data source is bound.
        If Not gridFormateada AndAlso Dgv.DataSource IsNot Nothing Then
            FormateaGrid()
        End If
    End Sub
    Private Sub FormateaGrid()
        Dgv.Columns("ID").Visible = False
        Dgv.Columns("CONTENIDO").Visible = False
        Dgv.Columns("TITULO").Width = 400
        gridFormateada = True
    End Sub

    Private Sub ButtonEditar_Click(sender As Object, e As EventArgs) Handles ButtonEditar.Click
        If Dgv.CurrentRow Is Nothing Then
            Return
        End If
        Dim F As New FormConTxtDetalle
        ' The CurrentRow check above keeps an empty grid from reaching this cell read.
        F.consentimientoID = CInt(Dgv.CurrentRow.Cells("ID").Value)
        F.ShowDialog()
        ' The grid is reloaded only when the dialog reports a save, and seGrabo is read before the
        ' dialog is disposed.
        If F.seGrabo Then
            CargaDatos()
        End If
        F.Dispose()
    End Sub

    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        Dim F As New FormConTxtDetalle
        ' ID 0 makes the detail form start a new record.
        F.consentimientoID = 0
        F.ShowDialog()
        If F.seGrabo Then
            CargaDatos()
        End If
        F.Dispose()
    End Sub

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        ' PerformClick routes the double-click through the button handler, so its empty-grid check
        ' still applies.
        If modoCaptura Then
            ButtonCapturar.PerformClick()
            Return
        End If
        ButtonEditar.PerformClick()
    End Sub

    Private Sub ButtonCapturar_Click(sender As Object, e As EventArgs) Handles ButtonCapturar.Click
        If Dgv.CurrentRow Is Nothing Then
            Return
        End If
        idCapturado = CInt(Dgv.CurrentRow.Cells("ID").Value)
        tituloCapturado = CStr(Dgv.CurrentRow.Cells("TITULO").Value)
        contenidoCapturado = CStr(Dgv.CurrentRow.Cells("CONTENIDO").Value)
        ' Closing returns control to the caller, which then reads the captured fields.
        Me.Close()
    End Sub

    Private Sub Dgv_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellContentClick

    End Sub
End Class
