''' <summary>
''' A titular's day: one row per hour of the weekly template (or of the day's own template in AGENDA_DIA), with the
''' day's appointments over them in their state's colour. A double click opens FormCita on the appointment, or on a
''' new one on a free row. Holidays and days without a template show no rows; a locked day takes no new appointment.
''' </summary>
Public Class FormAgenda

    Public titularId As Integer = 0
    Public titular As String = ""
    Public fecha As Date = Nothing
    ''' <summary>
    ''' Left position, so that agendas opened one after another from the calendar do not cover each other.
    ''' </summary>
    Public DesX As Integer = 0

    ''' <summary>
    ''' The day as loaded: its AGENDA_DIA values, its blocked band and its appointments (dsBD table CITAS).
    ''' </summary>
    Private agenda As New ClassAgenda
    Private intervalo As Integer = 0
    Private horaInicio As Date = Nothing
    Private horaFinal As Date = Nothing
    Private minutosNoDisponibles As Integer = 0

#Region "Mensajin"
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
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
    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
#End Region

    Private Sub FormAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each c As Control In PanelUp.Controls
            If TypeOf c Is Label AndAlso c IsNot LabelEstadoDia Then c.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        Me.Left = DesX
        Me.Top = 0
        Me.Text = "Agenda de " & titular

        Dgv.Columns.Add("Hora", "Hora")
        Dgv.Columns.Add("Cita", "Cita")
        Dgv.Columns.Add("Paciente", "Paciente")
        Dgv.Columns.Add("Motivo", "Motivo")
        Dgv.Columns.Add("Telefono", "Teléfono")
        Dgv.Columns.Add("Movil", "Móvil")
        Dgv.Columns.Add("Notas", "Notas")
        Dgv.Columns.Add("Estado", "Estado")
        Dgv.Columns("Hora").Width = 50
        Dgv.Columns("Paciente").Width = 200
        Dgv.Columns("Notas").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        RecargarAgenda(-1, "")
    End Sub

    ''' <summary>
    ''' Loads the day nuevaFecha (empty: fecha) and brings row filaVisible into view (negative: none). The calendar
    ''' calls it with -2 to move an open agenda to another day.
    ''' </summary>
    Public Sub RecargarAgenda(filaVisible As Integer, nuevaFecha As String)
        Me.Cursor = Cursors.WaitCursor
        If Not String.IsNullOrEmpty(nuevaFecha) Then fecha = CDate(nuevaFecha)
        agenda = New ClassAgenda With {.adFecha = fecha, .adOperarioId = titularId}
        agenda.ComprobarAgendaDiaEspecifico()
        ' A weekly template comes first; the day's own template (FormPlantillaDia) serves days without one.
        Dim plantillaId As Integer = agenda.ObtenerPlantillaId(titularId, "", fecha)
        intervalo = If(plantillaId > 0, agenda.Intervalo, agenda.adPlantillaIntervalo)

        LabelFecha.Text = FormateaFechaLarga(fecha)
        TextBoxNotas.Text = agenda.adObservaciones
        ButtonBloquear.Image = If(agenda.adBloqueada, My.Resources.candado_cerrado, My.Resources.candado_abierto)
        ButtonBloquear.Text = If(agenda.adBloqueada, "Desbloquear", "Bloquear")
        LabelEstadoDia.Text = If(agenda.adBloqueada, "DÍA BLOQUEADO", "")
        Dgv.Rows.Clear()

        If agenda.ComprobarDiaFestivo(fecha, titularId) Then
            LabelEstadoDia.Text = "FESTIVO: AGENDA CERRADA"
        ElseIf plantillaId = 0 AndAlso Not agenda.adPlantilla Then
            LabelEstadoDia.Text = "SIN PLANTILLA PARA ESTE DÍA"
        ElseIf agenda.ObtenerCitas(fecha, titularId) Then
            PresentarDia(agenda.ObtenerPlantilla(plantillaId), agenda.dsBD.Tables("CITAS"))
            If filaVisible >= 0 AndAlso filaVisible < Dgv.Rows.Count Then Dgv.FirstDisplayedScrollingRowIndex = filaVisible
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' One row per template hour and one grey row for the blocked band; each appointment goes on the free row of its
    ''' start, or on a row of its own when it starts off the template or shares the hour. Rows inside a longer
    ''' appointment take its colour and open it. A row's Tag is Nothing (free), the appointment's DataRow, or the
    ''' text of the blocked band.
    ''' </summary>
    Private Sub PresentarDia(horas As SortedList(Of String, Hashtable), citas As DataTable)
        Dim filas As New List(Of Tuple(Of Date, Object))
        For Each hora As String In horas.Keys
            filas.Add(Tuple.Create(CDate(hora), CObj(Nothing)))
        Next
        If filas.Count = 0 Then Exit Sub
        horaInicio = filas.First.Item1
        horaFinal = filas.Last.Item1

        ' With a single blocked hour ObtenerPlantilla gives it as first and last: the band is that hour.
        minutosNoDisponibles = 0
        If agenda.primeraHoraIntervaloNoDisponible <> Nothing Then
            If agenda.ultimaHoraIntervaloNoDisponible < agenda.primeraHoraIntervaloNoDisponible Then agenda.ultimaHoraIntervaloNoDisponible = agenda.primeraHoraIntervaloNoDisponible
            minutosNoDisponibles = DateDiff(DateInterval.Minute, agenda.primeraHoraIntervaloNoDisponible, agenda.ultimaHoraIntervaloNoDisponible) + intervalo
            filas.Add(Tuple.Create(agenda.primeraHoraIntervaloNoDisponible, CObj(String.Format("NO DISPONIBLE {0:HH:mm} - {1:HH:mm}", agenda.primeraHoraIntervaloNoDisponible, agenda.ultimaHoraIntervaloNoDisponible))))
        End If

        For Each cita As DataRow In citas.Rows
            Dim inicio As Date = CDate(cita("HoraI"))
            Dim libre As Integer = filas.FindIndex(Function(f) f.Item1 = inicio AndAlso f.Item2 Is Nothing)
            If libre >= 0 Then
                filas(libre) = Tuple.Create(inicio, CObj(cita))
            Else
                filas.Add(Tuple.Create(inicio, CObj(cita)))
            End If
        Next

        Dim enCurso As DataRow = Nothing
        For Each fila As Tuple(Of Date, Object) In filas.OrderBy(Function(f) f.Item1)
            Dim i As Integer
            Dim cita As DataRow = TryCast(fila.Item2, DataRow)
            If cita IsNot Nothing Then
                i = Dgv.Rows.Add(Format(fila.Item1, "HH:mm"), cita("HoraI") & " - " & cita("HoraF"), cita("Paciente"), cita("Motivo"),
                                 cita("Telefono"), cita("Movil"), cita("Notas"), LeyendaEstado(cita("EstadoId")))
                If enCurso Is Nothing OrElse CDate(cita("HoraF")) > CDate(enCurso("HoraF")) Then enCurso = cita
            Else
                i = Dgv.Rows.Add(Format(fila.Item1, "HH:mm"))
                If fila.Item2 Is Nothing AndAlso enCurso IsNot Nothing AndAlso fila.Item1 < CDate(enCurso("HoraF")) Then cita = enCurso
            End If
            Dgv.Rows(i).Tag = If(cita, fila.Item2)
            If cita IsNot Nothing Then
                Dgv.Rows(i).DefaultCellStyle.BackColor = ColorEstado(cita("EstadoId"))
            ElseIf fila.Item2 IsNot Nothing Then
                Dgv.Rows(i).Cells("Paciente").Value = fila.Item2
                Dgv.Rows(i).DefaultCellStyle.BackColor = Color.Gray
            End If
        Next
    End Sub

    Private Function LeyendaEstado(estadoId As Integer) As String
        If Not dicEstados.ContainsKey(estadoId) Then Return "SIN DEFINIR"
        Return dicEstados(estadoId)("LEYENDA")
    End Function

    Private Function ColorEstado(estadoId As Integer) As Color
        If Not dicEstados.ContainsKey(estadoId) OrElse dicEstados(estadoId)("COLOR") Is Nothing Then Return Color.White
        Return Color.FromArgb(dicEstados(estadoId)("COLOR"))
    End Function

    ''' <summary>
    ''' The appointment FormCita opens on for row fila: the row's own, or a new one an interval long on a free row.
    ''' Both carry the limits FormCita checks against: the template's first and last hour and the blocked band.
    ''' </summary>
    Friend Function CitaDeFila(fila As Integer) As ClassEntidadCita
        Dim eCita As New ClassEntidadCita With {.Fecha = fecha, .TitularId = titularId, .Titular = titular,
            .TitularEsMedico = CBool(DScomun.Tables("USUARIOS").Rows.Find(titularId)("EsMedico")), .Intervalo = intervalo,
            .HoraInicio = horaInicio, .HoraFinal = horaFinal, .MinutosIntervaloHorasNoDisponibles = minutosNoDisponibles,
            .HoraInicioIntervaloNoDisponibles = agenda.primeraHoraIntervaloNoDisponible,
            .HoraFinalIntervaloNoDisponibles = agenda.ultimaHoraIntervaloNoDisponible}
        Dim cita As DataRow = TryCast(Dgv.Rows(fila).Tag, DataRow)
        If cita Is Nothing Then
            eCita.HoraI = Dgv.Rows(fila).Cells("Hora").Value
            eCita.HoraF = Format(DateAdd(DateInterval.Minute, intervalo, CDate(eCita.HoraI)), "HH:mm")
        Else
            eCita.Id = cita("Id")
            eCita.HoraI = cita("HoraI")
            eCita.HoraF = cita("HoraF")
            eCita.Paciente = cita("Paciente").ToString
            eCita.PacienteId = cita("PacienteId")
            eCita.Motivo = cita("Motivo").ToString
            eCita.MotivoId = cita("MotivoId").ToString
            eCita.Telefono = cita("Telefono").ToString
            eCita.Movil = cita("Movil").ToString
            eCita.Notas = cita("Notas").ToString
            eCita.EstadoId = cita("EstadoId")
            eCita.Sms = cita("Sms").ToString
        End If
        Return eCita
    End Function

    Private Sub Dgv_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        If TypeOf Dgv.Rows(e.RowIndex).Tag Is String Then
            Mensajin("HORAS NO DISPONIBLES")
        ElseIf agenda.adBloqueada AndAlso Dgv.Rows(e.RowIndex).Tag Is Nothing Then
            Mensajin("DÍA BLOQUEADO. DESBLOQUÉELO PARA DAR CITAS")
        Else
            Dim formN As New FormCita With {.eCita = CitaDeFila(e.RowIndex)}
            formN.ShowDialog()
            If formN.seGrabo Then RecargarAgenda(Dgv.FirstDisplayedScrollingRowIndex, "")
            formN.Dispose()
            PresentarPortapapeles()
        End If
    End Sub

    ''' <summary>
    ''' After Cortar or Copiar in FormCita, FormMain's status label tells that an appointment waits to be pasted.
    ''' </summary>
    Private Sub PresentarPortapapeles()
        If pIdCitaCortar = 0 AndAlso pIidCitaCopiar = 0 Then Exit Sub
        FormMain.TsslCitaCopiadaCortada.Text = If(pIdCitaCortar > 0, "TIENE UNA CITA CORTADA EN EL PORTAPAPELES", "TIENE UNA CITA COPIADA EN EL PORTAPAPELES")
        FormMain.TsslCitaCopiadaCortada.BackColor = Color.Red
        FormMain.TsslCitaCopiadaCortada.ForeColor = Color.White
        FormMain.TsslCitaCopiadaCortada.Visible = True
    End Sub

    Private Sub ButtonAnterior_Click(sender As Object, e As EventArgs) Handles ButtonAnterior.Click
        RecargarAgenda(-1, fecha.AddDays(-1).ToShortDateString)
    End Sub

    Private Sub ButtonHoy_Click(sender As Object, e As EventArgs) Handles ButtonHoy.Click
        RecargarAgenda(-1, Now.ToShortDateString)
    End Sub

    Private Sub ButtonSiguiente_Click(sender As Object, e As EventArgs) Handles ButtonSiguiente.Click
        RecargarAgenda(-1, fecha.AddDays(1).ToShortDateString)
    End Sub

    ''' <summary>
    ''' The month of this titular and day, with its occupancy; a day chosen there opens in an agenda.
    ''' </summary>
    Private Sub ButtonCalendario_Click(sender As Object, e As EventArgs) Handles ButtonCalendario.Click
        Dim calendario As New FormCalendario With {.titularId = titularId, .fecha = fecha.ToShortDateString, .MdiParent = Me.MdiParent}
        calendario.Show()
    End Sub

    Private Sub ButtonBloquear_Click(sender As Object, e As EventArgs) Handles ButtonBloquear.Click
        If agenda.BloqueaAgenda(Not agenda.adBloqueada) Then RecargarAgenda(Dgv.FirstDisplayedScrollingRowIndex, "")
    End Sub

    Private Sub TextBoxNotas_Leave(sender As Object, e As EventArgs) Handles TextBoxNotas.Leave
        If TextBoxNotas.Text = agenda.adObservaciones Then Exit Sub
        agenda.adObservaciones = TextBoxNotas.Text
        If agenda.GrabarNotaAgenda() Then Mensajin("NOTAS DEL DÍA GRABADAS", False)
    End Sub

End Class
