''' <summary>
''' Lists one patient's documents in a grid and lets the user delete, open, add or edit them. The
''' load handler and RecargarDatos query the view by pacienteId into claseBD.tResp, and
''' PresentarDatos binds that table to Dgv, so pacienteId and pacienteNombre must be set before the
''' form loads. New and Edit open a FormGesDocDetalle child of FormMain, while Ver builds a file
''' path from the patient name, the ids and the stored extension and opens it. Status and error text
''' goes through Mensajin, a label that the timer or a click on it hides.
''' </summary>
Public Class FormGestionDocumental
    ''' <summary>
    ''' Filters the query, is passed to the detail form and is part of every document file name.
    ''' </summary>
    Public pacienteId As Integer = 0
    Public pacienteNombre As String = ""
    Dim claseBD As New ClassBD
    ''' <summary>
    ''' PresentarDatos reads this to decide whether to run FormatearGrid after binding.
    ''' </summary>
    Dim gridFormateada As Boolean = False

    ''' <summary>
    ''' Color True (the default) paints errors red and False paints success green. Disabling the
    ''' timer before re-enabling it restarts its interval, so each new message gets the full display
    ''' time.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color = True Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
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

    ''' <summary>
    ''' On a failed load the grid keeps its previous table and no message is shown, unlike the load
    ''' handler.
    ''' </summary>
    Public Sub RecargarDatos()
        If CargarDatos() = True Then
            PresentarDatos()
        End If
    End Sub

    Private Sub FormGestionDocumental_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Posición y apariencia estandar de los formularios
        Me.Left = 0
        Me.Top = 0
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only direct children of the form and of PanelUp are recoloured, so labels nested in
        ' other containers keep their colour.
        For Each controles As Control In Me.Controls
            If TypeOf (controles) Is Label Then
                controles.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each controles As Control In PanelUp.Controls
            If TypeOf (controles) Is Label Then
                controles.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        'Presentación de datos
        LabelPaciente.Text = pacienteNombre
        Me.Text = "Gestión documental de " & pacienteNombre
        If CargarDatos() = True Then
            PresentarDatos()
        Else
            Mensajin("ERROR AL CARGAR LOS DOCUMENTOS")
        End If

    End Sub

    Private Function CargarDatos() As Boolean
        claseBD.comandoSql = "SELECT * FROM V_GESTION_DOCUMENTAL WHERE PacienteId=@pPacienteId"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@pPacienteId", pacienteId)
        ' Success means only that a table came back, so a patient with no documents still returns
        ' True and shows an empty grid.
        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)
        If claseBD.tResp IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub FormatearGrid()
        'Ocultamos columnas no visibles
        Dgv.Columns("TipoId").Visible = False
        Dgv.Columns("Extension").Visible = False
        Dgv.Columns("PacienteId").Visible = False

        'Formateamos columnas
        Dgv.Columns("Nota").Width = 300
        gridFormateada = False
    End Sub

    Private Sub PresentarDatos()
        ' Rebinding replaces the whole table, so the current selection is lost after each reload.
        Dgv.DataSource = claseBD.tResp
        If gridFormateada = False Then
            FormatearGrid()
        End If
    End Sub

    Private Sub ButtonEliminar_Click(sender As Object, e As EventArgs) Handles ButtonEliminar.Click
        EliminarRegistro()
    End Sub

    Private Function EliminarRegistro() As Boolean
        With Dgv
            ' CurrentRow is Nothing when the grid has no rows.
            If .CurrentRow Is Nothing Then
                Mensajin("SELECCIONE REGISTRO A ELIMINAR")
                Return False
            End If
            If MessageBox.Show("Se va a eliminar el registro seleccionado." & vbNewLine &
                           "ID: " & .CurrentRow.Cells("Id").Value.ToString & vbNewLine &
                           "¿Desea continuar)",
                           "Eliminar registro",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = DialogResult.No Then
                Return False
            End If

            claseBD.comandoSql = "DELETE * FROM GESTION_DOCUMENTAL WHERE Id=@p1"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@p1", CInt(.CurrentRow.Cells("Id").Value))
            ' respComando holds the affected row count. Only a count above zero reloads the grid,
            ' so the deleted row disappears from view.
            claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
            If claseBD.respComando > 0 Then
                Mensajin("REGISTRO ELIMINADO SATISFACTORIAMENTE", False)
                If CargarDatos() = True Then
                    PresentarDatos()
                Else
                    Mensajin("ERROR AL CARGAR LOS DOCUMENTOS")
                End If
                Return True
            Else
                Mensajin("EL REGISTRO NO SE HA PODIDO ELIMINAR")
                Return False
            End If

        End With
    End Function

    Private Sub ButtonNuevo_Click(sender As Object, e As EventArgs) Handles ButtonNuevo.Click
        Me.Cursor = Cursors.WaitCursor
        ' The detail form is shown modeless, so this grid is not refreshed when it closes;
        ' RecargarDatos is the public way to refresh it.
        With New FormGesDocDetalle With {
            .MdiParent = FormMain, .PacienteId = pacienteId, .PacienteNombre = pacienteNombre}
            .Show()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonEditar_Click(sender As Object, e As EventArgs) Handles ButtonEditar.Click
        With Dgv
            If .CurrentRow Is Nothing Then
                Mensajin("SELECCIONE REGISTRO A EDITAR")
                Return
            Else
                Dim filaActual As DataGridViewRow = .CurrentRow
                Me.Cursor = Cursors.WaitCursor
                With New FormGesDocDetalle
                    .MdiParent = FormMain
                    .Id = CInt(filaActual.Cells("Id").Value)
                    .Fecha = CDate(filaActual.Cells("Fecha").Value)
                    .Id = CInt(filaActual.Cells("Id").Value)
                    .PacienteId = pacienteId
                    .PacienteNombre = pacienteNombre
                    .TipoId = CInt(filaActual.Cells("TipoId").Value)
                    .Nota = CStr(filaActual.Cells("Nota").Value)
                    .Extension = CStr(filaActual.Cells("Extension").Value)
                    ' Name without extension. For patient "Ana Ruiz", pacienteId 7 and Id 15 it
                    ' gives "doc_AnaRuiz_7_15", the same pattern the view handler uses before
                    ' adding the extension.
                    .Archivo = "doc_" & pacienteNombre.Replace(" ", "") & "_" & pacienteId.ToString & "_" & .Id.ToString
                    .Show()
                End With
                Me.Cursor = Cursors.Default
            End If
        End With
    End Sub

    Private Sub ButtonVer_Click(sender As Object, e As EventArgs) Handles ButtonVer.Click
        With Dgv
            If .CurrentRow Is Nothing Then
                Mensajin("SELECCIONE REGISTRO A ABRIR")
                Return
            Else
                Me.Cursor = Cursors.WaitCursor
                ButtonVer.Enabled = False
                Dim id As Integer = CInt(.CurrentRow.Cells("Id").Value)
                Dim extension As String = CStr(.CurrentRow.Cells("Extension").Value)
                ' The extension is appended with no separator, so a stored ".pdf" turns the
                ' example above into "doc_AnaRuiz_7_15.pdf".
                Dim nombreArchivo As String = "doc_" & pacienteNombre.Replace(" ", "") & "_" &
                    pacienteId.ToString & "_" & id.ToString & extension

                Dim rutaArchivo As String = carpetaDatos & "Documentos" & "\" & nombreArchivo
                Try
                    ' Process.Start on a file path opens it with the application the system
                    ' associates with its extension. A missing file or a missing association
                    ' raises an exception, which is shown to the user and logged through
                    ' SalvarError.
                    Process.Start(rutaArchivo)
                Catch ex As Exception
                    MsgBox("Se ha producido un error al intentar abrir el documento.", vbOKOnly + vbCritical)
                    SalvarError("FormGestionDocumental :: ButtonVer" & vbNewLine & ex.Message)
                End Try

                ' Reached after both success and a caught error, so the button and cursor are
                ' always restored.
                ButtonVer.Enabled = True
                Me.Cursor = Cursors.Default
            End If
        End With
    End Sub
End Class
