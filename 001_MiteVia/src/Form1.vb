''' <summary>
''' Downloads a newer copy of a program from an update server and replaces the installed copy when
''' the download's date is later. On load, the installed executable's last-write date goes into
''' fechaDestino. The check button downloads into carpetaOrigen and stores that file's date in
''' fechaOrigen. The update button compares the two dates, backs up the installed file and copies
''' the download over it. The update button is enabled only after a successful check has set
''' fechaOrigen.
''' </summary>
Public Class Form1

    Dim fechaOrigen As Date
    Dim fechaDestino As Date

    Private Sub ButtonActualizar_Click(sender As Object, e As EventArgs) Handles ButtonActualizar.Click
        ' Holding Shift skips the date comparison and forces the copy even when the installed file
        ' is already current.
        If Not My.Computer.Keyboard.ShiftKeyDown Then
            ' Only the dates are compared, not the times, so two files written on the same day
            ' count as up to date.
            If fechaDestino >= fechaOrigen Then
                Beep()
                MsgBox("No es necesario actualizar. Tiene la última versión instalada.", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        Try
            ' The backup is made before the overwrite, so a failing second copy still leaves it.
            ' Any earlier appId_OLD.exe is overwritten.
            My.Computer.FileSystem.CopyFile(carpetaDestino & appExe, carpetaOrigen & appId & "_OLD.exe", True)
            My.Computer.FileSystem.CopyFile(carpetaOrigen & appExe, carpetaDestino & appExe, True)
            ' After a successful copy, End terminates the whole application.
            MsgBox("Actualización satisfactoria.", MsgBoxStyle.Information)
            End
        Catch ex As Exception
            MsgBox("ERROR" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LabelNuevaVersion.Text = ""
        If String.IsNullOrEmpty(appId) = False Then
            LabelAplicacionActualizar.Text = appId
            Dim fileInfo As New IO.FileInfo(carpetaDestino & appExe)
            ' The version label is the last two digits of the year, then the month and day without
            ' zero padding.
            LabelAplicacionActualizarVersion.Text = "Ver.: " & fileInfo.LastWriteTime.Year.ToString.Substring(2, 2) & "." & fileInfo.LastWriteTime.Month & "." & fileInfo.LastWriteTime.Day
            fechaDestino = fileInfo.LastWriteTime.Date
        Else
            MsgBox("Faltan parámetros para iniciar este procedimiento.", MsgBoxStyle.Critical)
            ' Without appId the check is disabled, so no download or update can start.
            ButtonComprobar.Enabled = False
        End If

    End Sub

    Private Sub ButtonComprobar_Click(sender As Object, e As EventArgs) Handles ButtonComprobar.Click

        Cursor = Cursors.WaitCursor
        Try
            ' The arguments are no credentials, no progress UI, a 100 ms connection timeout and
            ' overwriting any earlier download.
            My.Computer.Network.DownloadFile("http://updates.example/proyectosupdate/" & appExe, carpetaOrigen & appExe, "", "", False, 100, True)
            Dim fileInfo As New IO.FileInfo(carpetaOrigen & appExe)
            LabelNuevaVersion.Text = "Ver.: " & fileInfo.LastWriteTime.Year.ToString.Substring(2, 2) & "." & fileInfo.LastWriteTime.Month & "." & fileInfo.LastWriteTime.Day
            fechaOrigen = fileInfo.LastWriteTime.Date
            GroupBox2.Visible = True
            ButtonComprobar.Enabled = False
            ButtonActualizar.Enabled = True
        Catch ex As Exception
            MsgBox("ERROR" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' The cursor is restored after both success and error.
        Cursor = Cursors.Default

    End Sub

End Class
