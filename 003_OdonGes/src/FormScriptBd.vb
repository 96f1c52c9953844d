' Lets the user pick SQL script files and run them one after another against the main connection.
' Picking files appends their full paths to the list box and enables the run button. Running reads
' each listed file whole, sends its text through ClassBD.EjecutarEscalar using ccMain, and writes
' the path and an outcome line into the text box. The list box is the only hand-off between the
' two steps, and scripts run in the order they were added.
Imports System.IO

Public Class FormScriptBd

    Private Sub ButtonSeleccionarScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSeleccionarScript.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                Dim datosArchivo As FileInfo
                For Each nombreArchivo As String In OpenFileDialog1.FileNames
                    datosArchivo = New FileInfo(nombreArchivo)
                    ' Items pile up across repeated selections and duplicates are kept, so picking
                    ' the same file twice runs it twice.
                    ListBoxArchivosScripts.Items.Add(datosArchivo.DirectoryName & "\" & datosArchivo.Name)
                Next
                ButtonEjecutarScript.Enabled = True
            Catch ex As Exception
                MsgBox("Error al seleccionar los archivos de script.", MsgBoxStyle.Critical)
                ButtonEjecutarScript.Enabled = False
            End Try
        End If
    End Sub

    Private Sub ButtonEjecutarScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEjecutarScript.Click
        Me.Cursor = Cursors.WaitCursor
        Dim conn As New ClassBD
        ' With an empty list nothing runs and no FINALIZADO marker is written.
        If ListBoxArchivosScripts.Items.Count > 0 Then
            For Each ruta As String In ListBoxArchivosScripts.Items
                Try
                    ' The whole file is sent as a single command text, so a script is not split
                    ' into separate statements here.
                    conn.comandoSql = My.Computer.FileSystem.ReadAllText(ruta)
                    TextBoxContenidoScript.AppendText(vbCrLf & ruta)
                    conn.respEscalar = conn.EjecutarEscalar(ccMain, conn.comandoSql, Nothing)
                    ' A Nothing result counts as success, and so does any returned value other
                    ' than the exact text "ERROR".
                    If conn.respEscalar Is Nothing Then
                        TextBoxContenidoScript.AppendText(vbCrLf & "EJECUTADO CORRECTAMENTE")
                    Else
                        If conn.respEscalar.ToString = "ERROR" Then
                            TextBoxContenidoScript.AppendText(vbCrLf & "ERROR EN LA EJECUCIÓN")
                        Else
                            TextBoxContenidoScript.AppendText(vbCrLf & "EJECUTADO CORRECTAMENTE")
                        End If
                    End If
                    TextBoxContenidoScript.AppendText(vbCrLf & "##########################################" & vbCrLf)
                Catch ex As Exception
                    ' Any exception ends the whole run, so later scripts are skipped and the
                    ' closing marker is not written.
                    MsgBox("Se ha producido un error al recuperar el contenido del archivo " & ruta, MsgBoxStyle.Critical)
                    ' The cursor is reset here because Exit Sub skips the reset at the end.
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End Try
            Next
            TextBoxContenidoScript.AppendText(vbCrLf & "##########################################" & vbCrLf)
            TextBoxContenidoScript.AppendText(vbCrLf & "FINALIZADO")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FormScriptBd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0
    End Sub

End Class
