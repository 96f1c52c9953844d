''' <summary>
''' A dialog that creates a day-specific schedule template for one holder on one date, using the
''' Fecha, Titular and TitularId properties the caller sets before showing it. Clicking either time
''' label opens the shared UcSeleccionarHora1 picker for that label, using the interval chosen in
''' the combo box. The generate button checks both times, queries AGENDA_DIA for an existing row
''' with that date and OperarioId, and inserts one only if none is found. After a successful insert
''' it opens FormAgenda for the same holder and date inside FormMain, then closes itself.
''' </summary>
Public Class FormPlantillaDia

    Public Property Fecha() As Date = Nothing
    Public Property Titular As String = ""
    Public Property TitularId As Integer = 0

    ''' <summary>
    ''' These three fields are set only by the generate button after its checks pass, and are then
    ''' sent to the insert.
    ''' </summary>
    Dim intervalo As Integer = 0
    Dim desde As Date = Nothing
    Dim hasta As Date = Nothing

    ''' <summary>
    ''' The loop gives every Label the settings colour, so the four value labels are set back to
    ''' black after it. Selecting "15" gives PresentarHora and the generate button an interval to
    ''' read even if the user never touches the combo.
    ''' </summary>
    Private Sub FormPlantillaDia_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Label Then

                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        LabelFecha.ForeColor = Color.Black
        LabelTitular.ForeColor = Color.Black
        LabelDesde.ForeColor = Color.Black
        LabelHasta.ForeColor = Color.Black

        LabelFecha.Text = Fecha.ToString
        LabelTitular.Text = Titular

        ComboBoxIntervalo.SelectedItem = "15"
    End Sub

    ''' <summary>
    ''' One picker serves both labels: it is moved next to the chosen label, seeded with that
    ''' label's current text or "09:00" when the label is empty, and given the label as
    ''' ObjetoDestino. The combo text becomes the step, so "15" gives 15.
    ''' </summary>
    Private Sub PresentarHora(ByVal destino As String)
        Dim objDestino As Label = Nothing
        If destino = "DESDE" Then
            objDestino = LabelDesde
            UcSeleccionarHora1.Left = 40
            UcSeleccionarHora1.Top = 64
        Else
            objDestino = LabelHasta
            UcSeleccionarHora1.Left = 120
            UcSeleccionarHora1.Top = 60
        End If
        If objDestino.Text.Length = 0 Then
            UcSeleccionarHora1.HoraInicial = "09:00"
        Else
            UcSeleccionarHora1.HoraInicial = objDestino.Text
        End If
        UcSeleccionarHora1.ObjetoDestino = objDestino
        UcSeleccionarHora1.Intervalo = CInt(ComboBoxIntervalo.SelectedItem)
        UcSeleccionarHora1.SumarMinuto = False
        UcSeleccionarHora1.Ocultar5Minutos = True
        UcSeleccionarHora1.Carga()
        UcSeleccionarHora1.Visible = True
    End Sub

    Private Sub LabelDesde_Click(sender As Object, e As EventArgs) Handles LabelDesde.Click
        PresentarHora("DESDE")
    End Sub

    ''' <summary>
    ''' The hand cursor set here is reset to the default by the matching MouseLeave handler.
    ''' </summary>
    Private Sub LabelDesde_MouseHover(sender As Object, e As EventArgs) Handles LabelDesde.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub LabelHasta_Click(sender As Object, e As EventArgs) Handles LabelHasta.Click
        PresentarHora("HASTA")
    End Sub

    Private Sub LabelHasta_MouseHover(sender As Object, e As EventArgs) Handles LabelHasta.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub ButtonGenerarPlantilla_Click(sender As Object, e As EventArgs) Handles ButtonGenerarPlantilla.Click
        Me.Cursor = Cursors.WaitCursor
        ' Each label must parse as a date or time before CDate, or CDate would throw on the text.
        If Not IsDate(LabelDesde.Text) Then
            MsgBox("La hora desde no es válida.", MsgBoxStyle.Critical)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If Not IsDate(LabelHasta.Text) Then
            MsgBox("La hora hasta no es válida.", MsgBoxStyle.Critical)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        desde = CDate(LabelDesde.Text)
        hasta = CDate(LabelHasta.Text)
        ' Equal times are rejected too: "09:00" to "09:00" fails, while "09:00" to "13:00" passes.
        If desde >= hasta Then
            MsgBox("La hora desde es igual o posterior a la hora hasta.", MsgBoxStyle.Critical)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        intervalo = CInt(ComboBoxIntervalo.SelectedItem)

        Dim bd As New ClassBD
        Dim comando As String = ""
        Dim parameter As Dictionary(Of String, Object) = Nothing
        Dim resultado As Object = Nothing
        Dim existe As Integer = 0

        'COMPROBAR SI YA EXISTE GENERADO UN DÍA ESPECÍFICO PARA EL TITULAR LA FECHA DADA

        comando = "SELECT Id FROM AGENDA_DIA WHERE (Fecha=@Fecha) AND (OperarioId=@OperarioId)"

        parameter = New Dictionary(Of String, Object)
        parameter.Add("@Fecha", Fecha)
        parameter.Add("@OperarioId", TitularId)

        resultado = bd.EjecutarEscalar(ccMain, comando, parameter)

        ' Nothing leaves existe at 0, a number is read as the existing Id, and the text "ERROR"
        ' ends the handler with no message and the form still open. Any other value is treated as
        ' no existing row.
        If resultado IsNot Nothing Then
            If IsNumeric(resultado) Then
                existe = CInt(resultado)
            ElseIf CStr(resultado) = "ERROR" Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        ' When a template already exists, the message is shown and the form still closes below.
        If existe > 0 Then
            MsgBox("YA EXISTE UNA PLANTILLA ESPECÍFICA PARA ESTE DÍA", MsgBoxStyle.Information)
        Else
            comando = "INSERT INTO AGENDA_DIA (Fecha,OperarioId,Bloqueada,Observaciones,Plantilla,PlantillaDesde,PlantillaHasta,PlantillaIntervalo)" & _
                    " VALUES (@Fecha,@OperarioId,@Bloqueada,@Observaciones,@Plantilla,@PlantillaDesde,@PlantillaHasta,@PlantillaIntervalo)"

            parameter = New Dictionary(Of String, Object)
            parameter.Add("@Fecha", Fecha)
            parameter.Add("@OperarioId", TitularId)
            parameter.Add("@Bloqueada", False)
            parameter.Add("@Observaciones", "")
            parameter.Add("@Plantilla", True)
            ' The times are stored as short time text in the current culture's format, not as Date
            ' values.
            parameter.Add("@PlantillaDesde", desde.ToShortTimeString)
            parameter.Add("@PlantillaHasta", hasta.ToShortTimeString)
            parameter.Add("@PlantillaIntervalo", intervalo)

            ' FormAgenda opens only when the insert reports at least one affected row; otherwise
            ' the form closes with no message.
            If bd.EjecutarComando(ccMain, comando, parameter, True) > 0 Then
                Dim f As New FormAgenda
                f.titularId = TitularId
                f.titular = Titular
                f.fecha = Fecha
                f.MdiParent = My.Forms.FormMain
                f.Show()
            End If
        End If
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel closes the form without writing anything to AGENDA_DIA.
    ''' </summary>
    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

    Private Sub LabelDesde_MouseLeave(sender As Object, e As EventArgs) Handles LabelDesde.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LabelHasta_MouseLeave(sender As Object, e As EventArgs) Handles LabelHasta.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
