Imports System.Reflection
Imports OdonGes

''' <summary>
''' The day diary of DR. DEMO (user 1) on a fresh copy of the demo database, with a weekly template from Monday to
''' Friday, 09:00 to 12:00 every 15 minutes, 10:30 and 10:45 not available, loaded as start-up loads it. Appointments
''' are made through FormCita opened as the agenda opens it.
''' </summary>
Public Class FormAgendaTests
    Implements IDisposable

    Private ReadOnly bd As New ClassBD
    ''' <summary>
    ''' Weekday with FirstDayOfWeek.Monday gives 1 for Monday through 7 for Sunday, so 8 minus it is
    ''' the distance to the next Monday. On a Wednesday that is 8 - 3 = 5 days; on a Monday it is 7,
    ''' so the day shown is a future Monday, never today.
    ''' </summary>
    Private ReadOnly lunes As Date = Today.AddDays(8 - Weekday(Today, FirstDayOfWeek.Monday))
    Private ReadOnly agenda As FormAgenda

    Public Sub New()
        ' Each test gets its own fresh copy of the demo database, so appointments, holidays and
        ' blocks saved by one test are not seen by the next.
        ModuleMain.ccMain = Copia(Unidad & "\Lanletec\Odonges\", "OdongesDemo.accdb")
        ModuleMain.DScomun = New DataSet
        ' A fresh install runs as a 31-day demo, which lets appointments be saved
        ModuleMain.DemoFinalizada = False
        ' Module fields outlive the test instance and one test switches this on, so it is reset on
        ' every construction.
        ModuleMain.UnaAgendaPorTitular = False
        ' Both ids start at 0, meaning nothing has been cut or copied; the cut-and-paste test
        ' expects pIdCitaCortar to be back at 0 after pasting.
        ModuleMain.pIdCitaCortar = 0
        ModuleMain.pIidCitaCopiar = 0
        ' In place of the demo's own weekly templates
        bd.EjecutarComando(ccMain, "DELETE FROM AGENDA_PLANTILLAS", Nothing, False)
        ' With True, EjecutarComando returns the new row's id, which every hour row below takes as
        ' its Plantilla_Id.
        Dim plantilla As Integer = bd.EjecutarComando(ccMain, "INSERT INTO AGENDA_PLANTILLAS (Intervalo, Desde, Hasta, Operario, Dias) VALUES (15, '09:00', '12:00', 1, 'L,M,X,J,V')", Nothing, True)
        ' Steps of 15 from 0 to 180 give thirteen hours, 09:00 to 12:00, both included.
        For minutos As Integer = 0 To 180 Step 15
            ' For example, minutos = 90 gives "10:30", one of the two hours stored as not
            ' available.
            Dim hora As String = Format(DateAdd(DateInterval.Minute, minutos, #9:00:00 AM#), "HH:mm")
            bd.EjecutarComando(ccMain, "INSERT INTO AGENDA_PLANTILLA_HORAS (Plantilla_Id, Hora, Estado) VALUES (@p1, @p2, @p3)",
                               New Dictionary(Of String, Object) From {{"@p1", plantilla}, {"@p2", hora}, {"@p3", If(hora = "10:30" OrElse hora = "10:45", "No disponible", "Disponible")}}, False)
        Next
        ' As Sub Main loads them
        GetType(ModuleMain).GetField("claseBD", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New ClassBD)
        ' These loaders run after the template rows are written and after claseBD is replaced, so
        ' they read the template just inserted.
        CargaUsuarios()
        CrearDiccionarios()
        CargarPlantillas()
        CreaDiccionarioAgendaPlantilla()
        ObtenerFestivos()
        CreaDiccionarioEstados()
        agenda = New FormAgenda With {.titularId = 1, .titular = "DR. DEMO", .fecha = lunes}
        agenda.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The open forms are copied to a list first because disposing a form removes it from
        ' Application.OpenForms while it is being walked; this also disposes FormMain and any
        ' FormCita a test left open.
        For Each ventana As Form In Application.OpenForms.Cast(Of Form).ToList
            ventana.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The main window on screen: the agendas that the calendar, the search and the day template open are its MDI
    ''' children, which load only then.
    ''' </summary>
    Private Shared Function MostrarPrincipal() As FormMain
        ModuleMain.puestoMensajeria = False
        OdonGes.My.MyProject.Forms.FormMain.Show()
        ' DoEvents runs the messages queued by Show, so the window has loaded before tests look at
        ' its MDI children.
        Application.DoEvents()
        Return OdonGes.My.MyProject.Forms.FormMain
    End Function

    Private Function FilaDe(hora As String) As Integer
        ' First throws if no row has that hour: FilaDe("10:45") fails, since the two unavailable
        ' hours show as the single 10:30 row.
        Return agenda.Dgv.Rows.Cast(Of DataGridViewRow).First(Function(f) CStr(f.Cells("Hora").Value) = hora).Index
    End Function

    ''' <summary>FormCita as a double click on the row of hora opens it, shown.</summary>
    Private Function Abrir(hora As String) As FormCita
        ' CitaDeFila gives the existing appointment when the row lies inside one, or a new entity
        ' with Id 0 on a free row, as the asserts below show.
        Dim cita As New FormCita With {.eCita = agenda.CitaDeFila(FilaDe(hora))}
        cita.Show()
        Return cita
    End Function

    ''' <summary>A new appointment typed in FormCita on the free row of hora, ending at horaF, accepted.</summary>
    Private Function Citar(hora As String, horaF As String) As FormCita
        Dim cita As FormCita = Abrir(hora)
        cita.TexNombre.Text = "FERNANDEZ MEJIAS, LUISA"
        cita.TexMovil.Text = "667123123"
        cita.TexMotivoC.Text = "PREVENTIVA"
        cita.LabHoraF.Text = horaF
        cita.ButtonAceptar.PerformClick()
        ' An empty date reloads the day already shown: after moving to Tuesday, a reload with ""
        ' still shows the appointment pasted there at 11:00.
        agenda.RecargarAgenda(-1, "")
        Return cita
    End Function

    Private Function Valor(sql As String) As Object
        ' Values come back as the database gives them, so counts are compared as Long (1L) and
        ' hours as strings.
        Return bd.EjecutarEscalar(ccMain, sql, Nothing)
    End Function

    ''' <summary>
    ''' The template has thirteen hours but the grid has twelve rows, because 10:30 and 10:45 merge
    ''' into one row tagged with the whole band.
    ''' </summary>
    <Fact>
    Public Sub UnDiaMuestraLasHorasDeSuPlantillaConLaFranjaNoDisponible()
        Assert.Equal(FormateaFechaLarga(lunes), agenda.LabelFecha.Text)
        Assert.Equal({"09:00", "09:15", "09:30", "09:45", "10:00", "10:15", "10:30", "11:00", "11:15", "11:30", "11:45", "12:00"},
                     agenda.Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(f) CStr(f.Cells("Hora").Value)))
        Assert.Equal("NO DISPONIBLE 10:30 - 10:45", agenda.Dgv.Rows(FilaDe("10:30")).Tag)
        ' A new appointment is one interval long and carries the day's limits
        Dim nueva As ClassEntidadCita = agenda.CitaDeFila(FilaDe("09:00"))
        Assert.Equal({"09:00", "09:15", "09:00", "12:00", "10:30", "10:45"}, {nueva.HoraI, nueva.HoraF, Format(nueva.HoraInicio, "HH:mm"), Format(nueva.HoraFinal, "HH:mm"),
                     Format(nueva.HoraInicioIntervaloNoDisponibles, "HH:mm"), Format(nueva.HoraFinalIntervaloNoDisponibles, "HH:mm")})
        ' The band covers two 15-minute slots, 10:30 and 10:45, hence 30 minutes, although its end
        ' is given as 10:45.
        Assert.Equal(30, nueva.MinutosIntervaloHorasNoDisponibles)
        ' Saturday has no template
        agenda.RecargarAgenda(-1, lunes.AddDays(5).ToShortDateString)
        Assert.Equal(0, agenda.Dgv.Rows.Count)
        Assert.Equal("SIN PLANTILLA PARA ESTE DÍA", agenda.LabelEstadoDia.Text)
    End Sub

    <Fact>
    Public Sub UnaCitaNuevaEnUnHuecoLibreSeGrabaYSeMuestraEnLasHorasQueOcupa()
        Assert.True(Citar("09:30", "10:00").seGrabo)
        Assert.Equal("10:00", Valor("SELECT HoraF FROM AGENDA_CITACION WHERE HoraI='09:30' AND TitularId=1"))
        Dim fila As DataGridViewRow = agenda.Dgv.Rows(FilaDe("09:30"))
        Assert.Equal({"09:30 - 10:00", "FERNANDEZ MEJIAS, LUISA", "PREVENTIVA", "CITADO"}, {fila.Cells("Cita").Value, fila.Cells("Paciente").Value, fila.Cells("Motivo").Value, fila.Cells("Estado").Value})
        ' The next row lies inside it and opens it; the one after is free
        Assert.Equal(CInt(Valor("SELECT Id FROM AGENDA_CITACION")), agenda.CitaDeFila(FilaDe("09:45")).Id)
        ' The end is exclusive: the 10:00 row is free and gives a new entity with Id 0.
        Assert.Equal(0, agenda.CitaDeFila(FilaDe("10:00")).Id)
    End Sub

    <Fact>
    Public Sub UnaCitaEditadaCambiaDeEstadoYDeColor()
        Citar("09:00", "09:15")
        Dim cita As FormCita = Abrir("09:00")
        Assert.Equal("FERNANDEZ MEJIAS, LUISA", cita.TexNombre.Text)
        ' As the state picker leaves it
        cita.eCita.EstadoId = 10
        cita.LabLEstado.Text = "EN SALA DE ESPERA"
        cita.TexNotas.Text = "Llega tarde"
        cita.ButtonAceptar.PerformClick()
        agenda.RecargarAgenda(-1, "")
        Dim fila As DataGridViewRow = agenda.Dgv.Rows(FilaDe("09:00"))
        Assert.Equal({"Llega tarde", "EN SALA DE ESPERA"}, {fila.Cells("Notas").Value, fila.Cells("Estado").Value})
        Assert.Equal(Color.FromArgb(-256), fila.DefaultCellStyle.BackColor)
    End Sub

    <Fact>
    Public Sub UnaCitaCortadaSePegaEnOtroDiaYUnaCopiadaSeQuedaEnSuSitio()
        Citar("09:00", "09:15")
        Abrir("09:00").ButtonCortar.PerformClick()
        agenda.RecargarAgenda(-1, lunes.AddDays(1).ToShortDateString)
        Dim pegada As FormCita = Abrir("11:00")
        ' Pasting on Tuesday's free 11:00 row and accepting moves the appointment: the count stays
        ' at one and the cut id returns to 0.
        pegada.ButtonPegar.PerformClick()
        pegada.ButtonAceptar.PerformClick()
        Assert.Equal(0, ModuleMain.pIdCitaCortar)
        Assert.Equal(1L, Valor("SELECT COUNT(*) FROM AGENDA_CITACION"))
        agenda.RecargarAgenda(-1, "")
        Assert.Equal("FERNANDEZ MEJIAS, LUISA", agenda.Dgv.Rows(FilaDe("11:00")).Cells("Paciente").Value)

        ' Copying leaves the appointment at 11:00, and pasting at 11:30 adds a second row for the
        ' same patient.
        Abrir("11:00").ButtonCopiar.PerformClick()
        pegada = Abrir("11:30")
        pegada.ButtonPegar.PerformClick()
        pegada.ButtonAceptar.PerformClick()
        Assert.Equal(2L, Valor("SELECT COUNT(*) FROM AGENDA_CITACION WHERE Paciente='FERNANDEZ MEJIAS, LUISA'"))
    End Sub

    <Fact>
    Public Sub UnaCitaQuePisaOtraOLaFranjaNoDisponibleSeRechaza()
        Citar("09:30", "10:00")
        ' 09:00 to 09:45 overlaps the saved 09:30 to 10:00 in the 09:30 slot, so it is refused and
        ' not saved.
        Dim pisa As FormCita = Citar("09:00", "09:45")
        Assert.False(pisa.seGrabo)
        Assert.Equal("INTERVALO DE LA CITA NO DISPONIBLE", pisa.LabelMensajin.Text)
        ' 10:15 to 10:30 ends exactly where the unavailable band starts and is still refused, with
        ' its own message, unlike two appointments whose ends touch.
        Dim franja As FormCita = Citar("10:15", "10:30")
        Assert.Equal("TIEMPO SELECCIONADO DENTRO DE RANGO DE HORAS NO PERMITIDO", franja.LabelMensajin.Text)
        Assert.Equal(1L, Valor("SELECT COUNT(*) FROM AGENDA_CITACION"))
        ' Ends may touch; an appointment does not clash with itself
        Dim id As Integer = Valor("SELECT Id FROM AGENDA_CITACION")
        ' The arguments are the user, the day, the start, the end and the id to leave out. Against
        ' the saved 09:30 to 10:00, the spans 09:00 to 09:30 and 10:00 to 10:15 only touch it,
        ' while 09:00 to 10:15 contains it.
        Assert.True(ComprobarIntervaloLibreCita(1, lunes, "09:00", "09:30", 0))
        Assert.True(ComprobarIntervaloLibreCita(1, lunes, "10:00", "10:15", 0))
        Assert.False(ComprobarIntervaloLibreCita(1, lunes, "09:00", "10:15", 0))
        Assert.True(ComprobarIntervaloLibreCita(1, lunes, "09:30", "09:45", id))
        ' User 2 has no appointments, so the same hours are free for it.
        Assert.True(ComprobarIntervaloLibreCita(2, lunes, "09:30", "09:45", 0))
    End Sub

    <Fact>
    Public Sub UnFestivoCierraElDiaDeTodosOElDeSuTitular()
        ' As FormFestivos saves them: Tuesday for everyone, Wednesday for user 2, a past Monday for user 1
        Dim festivo = Sub(fecha As Date, usuarioId As Integer) bd.EjecutarComando(ccMain, "INSERT INTO FESTIVOS (Fecha, Motivo, UsuarioId) VALUES (@p1, @p2, @p3)",
                                                                  New Dictionary(Of String, Object) From {{"@p1", fecha}, {"@p2", "FIESTA"}, {"@p3", usuarioId}}, False)
        ' A user id of 0 closes the day for every agenda; ObtenerFestivos is called again below so
        ' the new rows are seen.
        festivo(lunes.AddDays(1), 0)
        festivo(lunes.AddDays(2), 2)
        ' 7 * 60 = 420 days back is a Monday more than a year earlier; it is checked through
        ' ComprobarDiaFestivo rather than through the grid.
        festivo(lunes.AddDays(-7 * 60), 1)
        ObtenerFestivos()
        agenda.RecargarAgenda(-1, lunes.AddDays(1).ToShortDateString)
        Assert.Equal(0, agenda.Dgv.Rows.Count)
        Assert.Equal("FESTIVO: AGENDA CERRADA", agenda.LabelEstadoDia.Text)
        agenda.RecargarAgenda(-1, lunes.AddDays(2).ToShortDateString)
        ' Wednesday's holiday belongs to user 2, so user 1's agenda keeps all twelve rows.
        Assert.Equal(12, agenda.Dgv.Rows.Count)
        Assert.True(New ClassAgenda().ComprobarDiaFestivo(lunes.AddDays(-7 * 60), 1))
        Assert.False(New ClassAgenda().ComprobarDiaFestivo(lunes.AddDays(-7 * 60), 2))
    End Sub

    <Fact>
    Public Sub UnDiaBloqueadoYSusNotasSeGuardan()
        agenda.TextBoxNotas.Text = "Solo urgencias"
        ' OnLeave is protected, so it is raised by reflection, as focus leaving the box would; the
        ' Observaciones checked below show the note reached the day's row.
        GetType(Control).GetMethod("OnLeave", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(agenda.TextBoxNotas, {EventArgs.Empty})
        agenda.ButtonBloquear.PerformClick()
        Assert.Equal(1L, Valor("SELECT COUNT(*) FROM AGENDA_DIA WHERE Bloqueada=1 AND Observaciones='Solo urgencias'"))
        Assert.Equal({"DÍA BLOQUEADO", "Desbloquear"}, {agenda.LabelEstadoDia.Text, agenda.ButtonBloquear.Text})
        ' The second click unblocks the day and clears the state label.
        agenda.ButtonBloquear.PerformClick()
        Assert.Equal("", agenda.LabelEstadoDia.Text)
    End Sub

    <Fact>
    Public Sub ElCalendarioAbreElDiaElegidoYConUnaAgendaPorTitularLaMueve()
        Dim principal As FormMain = MostrarPrincipal()
        Dim calendario As New FormCalendario With {.titularId = 1, .fecha = lunes.ToShortDateString}
        calendario.Show()
        Dim dia = Sub(fecha As Date)
                      ' Only enabled buttons are matched, so a disabled button with the same day
                      ' number is skipped.
                      Dim boton As Button = calendario.Controls.OfType(Of Button).First(Function(b) b.Enabled AndAlso b.Text = CStr(fecha.Day))
                      boton.PerformClick()
                      boton.PerformClick()
                  End Sub
        dia(lunes)
        ' FormMain's MDI children do not include the constructor's agenda, which has no MDI
        ' parent, so Single shows the calendar opened exactly one agenda.
        Dim abierta As FormAgenda = principal.MdiChildren.OfType(Of FormAgenda).Single
        Assert.Equal(FormateaFechaLarga(lunes), abierta.LabelFecha.Text)
        ModuleMain.UnaAgendaPorTitular = True
        dia(lunes.AddDays(2))
        ' With one agenda per user, a second day reuses the same window and moves it to Wednesday.
        Assert.Same(abierta, principal.MdiChildren.OfType(Of FormAgenda).Single)
        Assert.Equal(FormateaFechaLarga(lunes.AddDays(2)), abierta.LabelFecha.Text)
    End Sub

    <Fact>
    Public Sub ElCalendarioDeUnMesDeUnAñoAnteriorAbreElDiaElegido()
        Dim principal As FormMain = MostrarPrincipal()
        Dim pasado As Date = lunes.AddDays(-7 * 60)
        Dim calendario As New FormCalendario With {.titularId = 1, .fecha = pasado.ToShortDateString}
        calendario.Show()
        Dim boton As Button = calendario.Controls.OfType(Of Button).First(Function(b) b.Enabled AndAlso b.Text = CStr(pasado.Day))
        boton.PerformClick()
        boton.PerformClick()
        Assert.Equal(FormateaFechaLarga(pasado), principal.MdiChildren.OfType(Of FormAgenda).Single.LabelFecha.Text)
    End Sub

    <Fact>
    Public Sub ElBuscadorAbreLaAgendaEnElDiaDeLaCita()
        Dim principal As FormMain = MostrarPrincipal()
        agenda.RecargarAgenda(-1, lunes.AddDays(3).ToShortDateString)
        Citar("11:00", "11:15")
        Dim buscador As New FormBuscadorCitas With {.buscar = "FERNANDEZ"}
        buscador.Show()
        ' DoEvents lets the search given in buscar fill the grid before row 0 is used.
        Application.DoEvents()
        buscador.Dgv.CurrentCell = buscador.Dgv.Rows(0).Cells("NombreCorto")
        ' OnCellContentClick is protected and is raised by reflection on the current cell, as a
        ' click on the short name would.
        buscador.Dgv.GetType.GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(buscador.Dgv, {New DataGridViewCellEventArgs(buscador.Dgv.CurrentCell.ColumnIndex, 0)})
        Dim abierta As FormAgenda = principal.MdiChildren.OfType(Of FormAgenda).Single
        Assert.Equal(FormateaFechaLarga(lunes.AddDays(3)), abierta.LabelFecha.Text)
        Assert.Equal("FERNANDEZ MEJIAS, LUISA", abierta.Dgv.Rows.Cast(Of DataGridViewRow).First(Function(f) CStr(f.Cells("Hora").Value) = "11:00").Cells("Paciente").Value)
    End Sub

    <Fact>
    Public Sub LaPlantillaDeUnDiaSinPlantillaSemanalLeDaSusHoras()
        Dim principal As FormMain = MostrarPrincipal()
        Dim plantillaDia As New FormPlantillaDia With {.Fecha = lunes.AddDays(5), .Titular = "DR. DEMO", .TitularId = 1}
        plantillaDia.Show()
        plantillaDia.LabelDesde.Text = "16:00"
        plantillaDia.LabelHasta.Text = "17:00"
        plantillaDia.ComboBoxIntervalo.SelectedItem = "30"
        ' 16:00 to 17:00 every 30 minutes gives three rows with both ends included, and a new
        ' appointment on the first row lasts one 30-minute interval.
        plantillaDia.ButtonGenerarPlantilla.PerformClick()
        Dim abierta As FormAgenda = principal.MdiChildren.OfType(Of FormAgenda).Single
        Assert.Equal({"16:00", "16:30", "17:00"}, abierta.Dgv.Rows.Cast(Of DataGridViewRow).Select(Function(f) CStr(f.Cells("Hora").Value)))
        Assert.Equal("16:30", abierta.CitaDeFila(0).HoraF)
    End Sub
End Class
