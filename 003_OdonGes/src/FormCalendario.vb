' Shows a month calendar for one titular, with each day's free and booked agenda slots and its
' holidays, and opens that titular's agenda for the day the user accepts. Load builds the titular
' list and the month and year lists, and Shown then either closes the form or clicks BtnHoy to
' load the current month. Every reload goes through CargaDatos, which fills tFestivos,
' htOcupacionMes and the 42-button grid from _fecha. _fecha must hold day 1 of the shown month at
' that point. The NoEjecutarLis flags keep the list handlers from reloading while code sets the
' lists itself.
Imports GesFacProMini.ClassColor

Public Class FormCalendario

    ''' <summary>
    ''' Set by the caller to preselect a titular; 0 selects the first list entry. Load and the combo
    ''' handler overwrite it with the selected key.
    ''' </summary>
    Public titularId As Integer = 0
    ''' <summary>
    ''' Date text from the caller. When empty, the form opens on today through Shown and BtnHoy;
    ''' otherwise Load parses it with CDate and loads that month directly.
    ''' </summary>
    Public fecha As String = ""
    Private fechaSeleccionada As Date = Nothing
    Private titular As String = ""
    ''' <summary>
    ''' Rebuilt by ActualizaAlmanaque: key is the button name ("Button" &amp; cell), value is the
    ''' day number shown in that cell.
    ''' </summary>
    Private HTdias As Hashtable
    Private HTocupacion As Hashtable
    ''' <summary>
    ''' Working date. During CargaDatos it is day 1 of the shown month. A day click, or the end of
    ''' BtnHoy, changes it to the chosen day, which BtnAceptar then uses.
    ''' </summary>
    Private _fecha As Date = Nothing
    Private _dia As Integer
    Private _mes As Integer
    Private _año As Integer
    Private TotalHuecos As Integer
    ''' <summary>
    ''' Set only by BtnAceptar when the day has a weekly or day-specific template.
    ''' CargarFormularioAgenda does nothing while it is False.
    ''' </summary>
    Dim SeleccionOK As Boolean = False
    ''' <summary>
    ''' Starts True so that setting LisAños during Load does not trigger CargaDatos. CargaDatos
    ''' clears it after the first full load.
    ''' </summary>
    Dim NoEjecutarLisAño As Boolean = True
    Dim NoEjecutarLisMes As Boolean = True
    ''' <summary>
    ''' One shared slot: GotFocus stores the focused button's colour here and LostFocus puts it
    ''' back. This works only because focus leaves one button before it reaches the next.
    ''' </summary>
    Private AntColor As Color = Color.White
    ''' <summary>
    ''' Key is the day number as a boxed Integer (1..days in month). Value is a Dictionary with the
    ''' keys HUECOS-TOTALES, HUECOS-OCUPADOS and HUECOS-LIBRES. Button_Paint reads it.
    ''' </summary>
    Private htOcupacionMes As Hashtable = Nothing
    ''' <summary>
    ''' Grid column (1 = Monday … 7 = Sunday) of day 1. Day d sits in Button(d + valorDiaUnoMes -
    ''' 1). Example: a month starting on Wednesday gives 3, so day 10 is Button12.
    ''' </summary>
    Private valorDiaUnoMes As Integer = 0
    ''' <summary>
    ''' The day button clicked last. A second click on the same button acts as Accept; BtnAceptar
    ''' and a titular change reset it.
    ''' </summary>
    Private BotonAnt As Button = Nothing
    Private mostrarForm As Boolean = True
    ''' <summary>
    ''' Holidays of the shown month, keyed on Fecha, so that Rows.Find can test a date in
    ''' GenerarOcupacionMes and BtnAceptar.
    ''' </summary>
    Private tFestivos As DataTable = Nothing

    ''' <summary>
    ''' Cascade counter for new agenda windows. It runs 0..5, so DesX becomes 0, 50, …, 250 pixels
    ''' and then starts again at 0.
    ''' </summary>
    Private contadorAgendasAbiertas As Integer = 0
    Private desEjexAbrirAgenda As Integer = 50

    ''' <summary>
    ''' Shared click handler for all 42 day buttons. Only enabled buttons carry a day number, so the
    ''' button's Text parses as an Integer.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click, Button10.Click, Button11.Click, Button12.Click, Button13.Click, Button14.Click, Button15.Click, Button16.Click, Button17.Click, Button18.Click, Button19.Click, Button2.Click, Button20.Click, Button21.Click, Button22.Click, Button23.Click, Button24.Click, Button25.Click, Button26.Click, Button27.Click, Button28.Click, Button29.Click, Button3.Click, Button30.Click, Button31.Click, Button32.Click, Button33.Click, Button34.Click, Button35.Click, Button36.Click, Button37.Click, Button38.Click, Button39.Click, Button4.Click, Button40.Click, Button41.Click, Button42.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click

        Dim BotonPulsado As Button = DirectCast(sender, Button)
        _dia = CType(BotonPulsado.Text, Integer)
        ' Builds the date as day/month/year text, so the conversion needs a culture that reads
        ' dates day first. The same applies everywhere this pattern is used.
        _fecha = CType(String.Format("{0}/{1}/{2}", _dia.ToString, _mes.ToString, _año.ToString), Date)

        ' Clicking the same button twice in a row accepts the day as if BtnAceptar had been
        ' pressed.
        If Not IsNothing(BotonAnt) Then
            If BotonAnt.Equals(BotonPulsado) Then
                BtnAceptar.PerformClick()
                Exit Sub
            End If
        End If

        BotonAnt = BotonPulsado

    End Sub

    Private Sub Button_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.GotFocus, Button10.GotFocus, Button11.GotFocus, Button12.GotFocus, Button13.GotFocus, Button14.GotFocus, Button15.GotFocus, Button16.GotFocus, Button17.GotFocus, Button18.GotFocus, Button19.GotFocus, Button2.GotFocus, Button20.GotFocus, Button21.GotFocus, Button22.GotFocus, Button23.GotFocus, Button24.GotFocus, Button25.GotFocus, Button26.GotFocus, Button27.GotFocus, Button28.GotFocus, Button29.GotFocus, Button3.GotFocus, Button30.GotFocus, Button31.GotFocus, Button32.GotFocus, Button33.GotFocus, Button34.GotFocus, Button35.GotFocus, Button36.GotFocus, Button37.GotFocus, Button38.GotFocus, Button39.GotFocus, Button4.GotFocus, Button40.GotFocus, Button41.GotFocus, Button42.GotFocus, Button5.GotFocus, Button6.GotFocus, Button7.GotFocus, Button8.GotFocus, Button9.GotFocus
        ' Shared focus highlight: the focused day turns yellow and its previous colour is saved in
        ' AntColor.
        Dim Boton As Button = DirectCast(sender, Button)
        AntColor = Boton.BackColor
        Boton.BackColor = Color.Yellow
    End Sub

    Private Sub Button_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.LostFocus, Button10.LostFocus, Button11.LostFocus, Button12.LostFocus, Button13.LostFocus, Button14.LostFocus, Button15.LostFocus, Button16.LostFocus, Button17.LostFocus, Button18.LostFocus, Button19.LostFocus, Button2.LostFocus, Button20.LostFocus, Button21.LostFocus, Button22.LostFocus, Button23.LostFocus, Button24.LostFocus, Button25.LostFocus, Button26.LostFocus, Button27.LostFocus, Button28.LostFocus, Button29.LostFocus, Button3.LostFocus, Button30.LostFocus, Button31.LostFocus, Button32.LostFocus, Button33.LostFocus, Button34.LostFocus, Button35.LostFocus, Button36.LostFocus, Button37.LostFocus, Button38.LostFocus, Button39.LostFocus, Button4.LostFocus, Button40.LostFocus, Button41.LostFocus, Button42.LostFocus, Button5.LostFocus, Button6.LostFocus, Button7.LostFocus, Button8.LostFocus, Button9.LostFocus
        Dim Boton As Button = DirectCast(sender, Button)
        Boton.BackColor = AntColor
    End Sub

    ''' <summary>
    ''' Draws an occupancy gauge on the right edge of each enabled day button. A lime bar fills the
    ''' full height, a red bar rises from the bottom in proportion to booked slots, and the booked
    ''' and free counts are drawn on the left.
    ''' </summary>
    Private Sub Button_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button1.Paint, Button10.Paint, Button11.Paint, Button12.Paint, Button13.Paint, Button14.Paint, Button15.Paint, Button16.Paint, Button17.Paint, Button18.Paint, Button19.Paint, Button2.Paint, Button20.Paint, Button21.Paint, Button22.Paint, Button23.Paint, Button24.Paint, Button25.Paint, Button26.Paint, Button27.Paint, Button28.Paint, Button29.Paint, Button3.Paint, Button30.Paint, Button31.Paint, Button32.Paint, Button33.Paint, Button34.Paint, Button35.Paint, Button36.Paint, Button37.Paint, Button38.Paint, Button39.Paint, Button4.Paint, Button40.Paint, Button41.Paint, Button42.Paint, Button5.Paint, Button6.Paint, Button7.Paint, Button8.Paint, Button9.Paint
        Dim Boton As Button = DirectCast(sender, Button)

        If Boton.Enabled = True And Not htOcupacionMes Is Nothing Then
            ' Button1's width is used for every button, so all day buttons are assumed to be the
            ' same square size.
            Dim AnchuraGrafica As Integer = Button1.Width
            Dim AnchuraBarra As Integer = 6
            Dim TamañoGrafica As Integer = AnchuraGrafica - 3
            Dim PosicionBarraOcupados As Integer = 0
            Dim NumHuecosTotales As Integer = 0
            Dim NumHuecosOcupados As Integer = 0
            Dim NumHuecosLibres As Integer = 0

            Dim rectangulo As New Rectangle(AnchuraGrafica - AnchuraBarra - 1, 1, AnchuraBarra, TamañoGrafica)
            e.Graphics.FillRectangle(Brushes.Lime, rectangulo)

            Dim dicOcupacionDia As Dictionary(Of String, Integer)

            ' Tag holds the day as a string, but the hashtable keys are boxed Integers. The CInt
            ' is needed for the lookup to match. A day with no entry keeps all counts at 0 and
            ' shows only the lime bar.
            If Not Boton.Tag Is Nothing AndAlso Not htOcupacionMes(CInt(Boton.Tag)) Is Nothing Then

                dicOcupacionDia = DirectCast(htOcupacionMes(CInt(Boton.Tag)), Dictionary(Of String, Integer))

                NumHuecosTotales = dicOcupacionDia.Item("HUECOS-TOTALES")
                NumHuecosOcupados = dicOcupacionDia.Item("HUECOS-OCUPADOS")
                NumHuecosLibres = dicOcupacionDia.Item("HUECOS-LIBRES")
            End If

            If NumHuecosTotales > 0 Then
                If NumHuecosOcupados = 0 Then
                    ' With no booked slots the red bar gets zero height.
                    PosicionBarraOcupados = TamañoGrafica
                Else
                    ' Worked example with width 40 (gauge height 37), 10 total slots and 3 booked:
                    ' 37 - 111/10 = 25.9, which rounds to 26. The red bar then starts at y = 27
                    ' with height 11.
                    PosicionBarraOcupados = CInt(TamañoGrafica - (TamañoGrafica * NumHuecosOcupados) / NumHuecosTotales)
                    ' Keeps the red bar inside the button if the booked count ever exceeds the
                    ' total.
                    If PosicionBarraOcupados < 0 Then
                        PosicionBarraOcupados = 0
                    End If
                End If
                Dim rectangulo2 As New Rectangle(AnchuraGrafica - AnchuraBarra - 1, PosicionBarraOcupados + 1, AnchuraBarra, TamañoGrafica - PosicionBarraOcupados)
                e.Graphics.FillRectangle(Brushes.Red, rectangulo2)

                Using fnt As Font = New Font("arial", 8)
                    e.Graphics.DrawString(NumHuecosOcupados.ToString, fnt, Brushes.DarkRed, 1, AnchuraGrafica - 14)
                    e.Graphics.DrawString(NumHuecosLibres.ToString, fnt, Brushes.Green, 1, 0)
                End Using

            End If

        End If
    End Sub

    ''' <summary>
    ''' Fills tFestivos with the month starting at _fecha. Rows with UsuarioId 0 apply to everyone,
    ''' and rows with the current titularId apply only to that titular.
    ''' </summary>
    Private Sub FestivosMes()

        Me.Cursor = Cursors.WaitCursor

        tFestivos = New DataTable
        ' Clone copies only the FESTIVOS schema, so the table starts empty and rows are imported
        ' below.
        tFestivos = DScomun.Tables("FESTIVOS").Clone

        Dim PrimKey(1) As DataColumn
        PrimKey(0) = tFestivos.Columns("Fecha")
        tFestivos.PrimaryKey = PrimKey

        Dim fechaEntrada As Date = _fecha

        Dim dias As Integer = DateTime.DaysInMonth(fechaEntrada.Year, fechaEntrada.Month)
        ' Last day of the month. Example: 1 February 2024 has 29 days, so adding 28 days gives 29
        ' February.
        Dim fechaSalida As Date = DateAdd(DateInterval.Day, dias - 1, fechaEntrada)

        ' Months from 1 January of the current year onwards are filtered from the cached DScomun
        ' table. Earlier months are read from the database with a parameterised query.
        If fechaEntrada >= CDate(String.Format("01/01/{0}", Year(Now).ToString)) Then
            Dim Fil As DataRow() = Nothing
            ' The dates go into the filter as short-date text, so the Select depends on the
            ' current culture's date format.
            Dim Filtro As String = String.Format("(UsuarioId=0 OR UsuarioId={0}) AND (Fecha>='{1}' AND Fecha<='{2}')", titularId, fechaEntrada.ToShortDateString, (fechaSalida).ToShortDateString)
            Fil = DScomun.Tables("FESTIVOS").Select(Filtro)
            If Fil.Length > 0 Then
                For Each F As DataRow In Fil
                    tFestivos.ImportRow(F)
                Next
            End If
        Else
            Dim BDm As New ClassBD
            Dim sqlStr As String = String.Format("SELECT * FROM FESTIVOS WHERE (UsuarioId=@p1 OR UsuarioId=@p2) AND (Fecha BETWEEN @p3 AND @p4);")
            Dim Parametros As New Dictionary(Of String, Object)
            Parametros.Add("@p1", 0)
            Parametros.Add("@p2", titularId)
            Parametros.Add("@p3", fechaEntrada)
            Parametros.Add("@p4", fechaSalida)
            tFestivos = BDm.EjecutarConsulta(Nothing, sqlStr, Nothing, Parametros, False, False)
            ' The table returned by the query has no key, so one is set here; without it Rows.Find
            ' would fail later.
            tFestivos.PrimaryKey = New DataColumn() {tFestivos.Columns("Fecha")}
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub FrmAlmanaque_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only titulars for which ComprobarExistenciaPlantillaAgenda returns True are offered in
        ' the combo.
        Dim dicToAdd As New Dictionary(Of Integer, String)
        For Each item In ModuleMain.dicTitularesAgenda
            If ModuleMain.ComprobarExistenciaPlantillaAgenda(item.Key) = True Then
                dicToAdd.Add(item.Key, item.Value)
            End If
        Next

        ' With no eligible titular, nothing is loaded. Shown then sees mostrarForm False and
        ' closes the form.
        If dicToAdd.Count = 0 Then
            mostrarForm = False
            Return
        End If

        Me.BackColor = My.Settings.ColorFormPrincipal

        For Each Control As Control In Me.Controls
            If TypeOf Control Is Label Then
                Control.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        'Colocamos el formulario a la derecha del formPrincipal
        Dim X As Integer = FormMain.ClientSize.Width - Me.Width - FormMain.PanelLeft.Width - 30
        Me.Location = New Point(X, 0)

        ' Binding the dictionary through a BindingSource makes each combo item a KeyValuePair(Of
        ' Integer, String). This is why the code below casts SelectedItem that way.
        Me.ComboBoxMedicos.DataSource = New BindingSource(dicToAdd, Nothing)
        Me.ComboBoxMedicos.DisplayMember = "Value"
        Me.ComboBoxMedicos.ValueMember = "Key"
        If titularId > 0 Then
            Me.ComboBoxMedicos.SelectedValue = titularId
        Else
            Me.ComboBoxMedicos.SelectedIndex = 0
        End If

        ' Reads back the selection so that titularId and titular match what the combo really
        ' shows, including the first-entry default.
        Dim MedicoSelec As KeyValuePair(Of Integer, String) = DirectCast(ComboBoxMedicos.SelectedItem, KeyValuePair(Of Integer, String))

        titularId = MedicoSelec.Key
        titular = MedicoSelec.Value

        Me.Text = "Calendario de " & titular

        LisMeses.Items.Add("Enero")
        LisMeses.Items.Add("Febrero")
        LisMeses.Items.Add("Marzo")
        LisMeses.Items.Add("Abril")
        LisMeses.Items.Add("Mayo")
        LisMeses.Items.Add("Junio")
        LisMeses.Items.Add("Julio")
        LisMeses.Items.Add("Agosto")
        LisMeses.Items.Add("Septiembre")
        LisMeses.Items.Add("Octubre")
        LisMeses.Items.Add("Noviembre")
        LisMeses.Items.Add("Diciembre")

        ' Only the current year and the next one can be chosen.
        LisAños.Items.Add(Now.Year)

        LisAños.Items.Add(Now.Year + 1)

        ' No date given: the lists are only positioned here. The flags are still True, so no
        ' handler runs, and the data is loaded later by BtnHoy from Shown.
        If String.IsNullOrEmpty(fecha) Then
            fechaSeleccionada = CDate(Now.ToShortDateString)
            LisAños.Text = CStr(fechaSeleccionada.Year)
            LisMeses.SelectedIndex = fechaSeleccionada.Month - 1
        Else
            fechaSeleccionada = CDate(fecha)
            _año = fechaSeleccionada.Year
            _mes = fechaSeleccionada.Month
            _dia = fechaSeleccionada.Day
            ' The month is loaded from day 1; the requested day is kept in _dia and shown in
            ' LabFechaCorta.
            _fecha = CType(String.Format("{0}/{1}/{2}", "01", _mes.ToString, _año.ToString), Date)
            CargaDatos()
            ' CargaDatos has just cleared both flags, so they are raised again around each list
            ' assignment to avoid a second reload.
            NoEjecutarLisAño = True
            LisAños.Text = _año.ToString
            NoEjecutarLisAño = False
            NoEjecutarLisMes = True
            LisMeses.SelectedIndex = _mes - 1
            NoEjecutarLisMes = False
            LabFechaCorta.Text = CDate(_dia & "/" & _mes & "/" & _año).ToShortDateString
        End If

    End Sub

    ''' <summary>
    ''' Works out, for every day of the shown month, how many agenda slots exist and how many hold
    ''' an appointment. The result is stored in htOcupacionMes for Button_Paint. Holidays get all
    ''' counts at 0.
    ''' </summary>
    Private Sub GenerarOcupacionMes()
        Dim Filtro As String = ""
        Dim IniDia As String = ""
        Dim retCitasMes As DataTable = Nothing
        Dim tDiasEspec As DataTable = Nothing
        Dim objCita As New ClassAgenda

        Me.Cursor = Cursors.WaitCursor

        retCitasMes = New DataTable
        retCitasMes = ObtenerCitasMes()
        tDiasEspec = New DataTable
        tDiasEspec = ObtenerDiasEspecificos()

        ' If the appointment query returns Nothing, the method stops and htOcupacionMes is not
        ' rebuilt.
        If retCitasMes Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        htOcupacionMes = New Hashtable

        Dim TitularSelec As KeyValuePair(Of Integer, String) = DirectCast(ComboBoxMedicos.SelectedItem, KeyValuePair(Of Integer, String))

        Dim tDisponible As New DataTable
        With tDisponible
            .Columns.Add("HoraI", Type.GetType("System.String"))
            .Columns.Add("HoraF", Type.GetType("System.String"))
            .Columns.Add("Estado", Type.GetType("System.Boolean"))
        End With

        For i As Integer = 1 To ObtenerNumeroDiasMes()

            Dim fecha As String = i.ToString & "/" & _fecha.Month.ToString & "/" & _fecha.Year.ToString


            Dim esFestivo As Boolean = False

            ' tFestivos must already be filled for this month, which is why FestivosMes runs first
            ' in CargaDatos.
            If tFestivos.Rows.Find(CDate(fecha)) IsNot Nothing Then
                esFestivo = True
            End If

            Dim totHuecos As Integer = 0
            Dim huecosOcupados As Integer = 0
            Dim huecosLibres As Integer = 0

            If esFestivo = False Then

                ' The weekly template is chosen by the day's initial from ClassAgenda together
                ' with the titular, and sorted by HORA.
                IniDia = objCita.ObtenerInicialDia(CDate(fecha))

                Filtro = String.Format("INICIAL_DIA='{0}' AND OPERARIO_ID={1}", IniDia, titularId)
                Dim retPlantillas As DataRow() = DScomun.Tables("PLANTILLAS-HORAS-TODAS").Select(Filtro, "HORA ASC")

                tDisponible = New DataTable
                With tDisponible
                    .Columns.Add("HoraI", Type.GetType("System.String"))
                    .Columns.Add("HoraF", Type.GetType("System.String"))
                    .Columns.Add("Estado", Type.GetType("System.Boolean"))
                End With

                Dim hI As String = ""
                Dim hF As String = ""

                ' Consecutive rows marked "Disponible" are chained into slots, each running from
                ' one row's HORA to the next row's HORA. Example: 09:00, 09:30 and 10:00
                ' available, then 10:30 not available. This gives 09:00–09:30 and 09:30–10:00, so
                ' a run of n available rows yields n-1 slots.
                If retPlantillas.Count > 0 Then

                    For Each plantilla As DataRow In retPlantillas
                        If CStr(plantilla("ESTADO")) = "Disponible" Then
                            If String.IsNullOrEmpty(hI) Then
                                hI = CStr(plantilla("HORA"))
                            Else
                                hF = CStr(plantilla("HORA"))
                            End If

                            If Not String.IsNullOrEmpty(hI) And Not String.IsNullOrEmpty(hF) Then
                                Dim rw As DataRow = tDisponible.NewRow
                                rw("HoraI") = hI
                                rw("HoraF") = hF
                                rw("Estado") = False
                                tDisponible.Rows.Add(rw)
                                ' The end of this slot becomes the start of the next, so the chain
                                ' continues.
                                hI = hF
                                hF = ""
                            End If
                        Else
                            ' A row that is not available breaks the chain; the next available row
                            ' starts a new one.
                            hI = ""
                            hF = ""
                        End If
                    Next

                Else

                    ' Without a weekly template, the day can still have its own template in
                    ' AGENDA_DIA, provided that exactly one row matches with Plantilla set.
                    Filtro = String.Format("Fecha='{0}' AND Plantilla={1}", fecha, True)
                    Dim retDiaEspec() As DataRow = tDiasEspec.Select(Filtro)

                    If Not retDiaEspec Is Nothing AndAlso retDiaEspec.Count = 1 Then
                        Dim hDesde As Date = CDate(retDiaEspec(0)("PlantillaDesde"))


                        ' Cuts PlantillaDesde..PlantillaHasta into PlantillaIntervalo-minute
                        ' slots. Example: 09:00 to 10:00 every 20 minutes gives 09:00–09:20,
                        ' 09:20–09:40 and 09:40–10:00. The interval must be positive for the loop
                        ' to end.
                        While hDesde < CDate(retDiaEspec(0)("PlantillaHasta"))
                            Dim rw As DataRow = tDisponible.NewRow
                            rw("HoraI") = Format(hDesde, "HH:mm")
                            ' Formatting to "HH:mm" and parsing again drops the date part, so
                            ' hDesde stays a time of day for the comparison with PlantillaHasta.
                            hDesde = CDate(Format(DateAdd(DateInterval.Minute, CInt(retDiaEspec(0)("PlantillaIntervalo")), hDesde), "HH:mm"))
                            rw("HoraF") = Format(hDesde, "HH:mm")
                            rw("Estado") = False
                            tDisponible.Rows.Add(rw)
                        End While

                    End If

                End If


                Filtro = String.Format("Fecha='{0}'", CDate(fecha))
                Dim retCitasDia() As DataRow = retCitasMes.Select(Filtro, "HoraI ASC")

                For Each cita In retCitasDia
                    ' Compares zero-padded "HH:mm" strings, so text order matches time order. An
                    ' appointment at 09:15 falls in 09:00–09:30. Only the first matching slot is
                    ' marked, so two appointments in one slot count as one booked slot.
                    Dim huecoOcupado() As DataRow = tDisponible.Select(String.Format("'{0}'>=HoraI AND '{0}'<HoraF", CStr(cita("HoraI"))))
                    If huecoOcupado.Length > 0 Then
                        huecoOcupado(0)("Estado") = True
                    End If
                Next

                totHuecos = tDisponible.Rows.Count

                Dim Ocupados() As DataRow = tDisponible.Select("Estado=True")
                If Not Ocupados Is Nothing Then
                    huecosOcupados = Ocupados.Count
                End If

                ' A day with no template and no specific-day template ends with all three counts
                ' at 0.
                huecosLibres = totHuecos - huecosOcupados

            End If

            Dim dicOcupacionMes As New Dictionary(Of String, Integer)
            dicOcupacionMes.Add("HUECOS-TOTALES", totHuecos)
            dicOcupacionMes.Add("HUECOS-OCUPADOS", huecosOcupados)
            dicOcupacionMes.Add("HUECOS-LIBRES", huecosLibres)
            ' Integer key i; Button_Paint converts the button Tag to match it.
            htOcupacionMes.Add(i, dicOcupacionMes)

        Next

        Me.Cursor = Cursors.Default

    End Sub

    Private Function ObtenerNumeroDiasMes() As Integer
        Return DateTime.DaysInMonth(_fecha.Year, _fecha.Month)
    End Function

    ''' <summary>
    ''' Returns only Fecha and HoraI of the selected titular's appointments, from day 1 to the last
    ''' day of the month of _fecha.
    ''' </summary>
    Private Function ObtenerCitasMes() As DataTable

        Dim PlantillaSeleccionada() As DataRow = Nothing

        Dim fechaEntrada As Date = _fecha

        Dim dias As Integer = DateTime.DaysInMonth(fechaEntrada.Year, fechaEntrada.Month)
        Dim fechaSalida As Date = DateAdd(DateInterval.Day, dias - 1, fechaEntrada)

        Dim tCitasSemana As DataTable
        Dim Filtro As String = ""
        Dim par As New Dictionary(Of String, Object)
        Dim BD As New ClassBD
        Dim sqlStr As String = "SELECT Fecha, HoraI FROM AGENDA_CITACION WHERE " & _
            "(TitularId=@pTitularId) AND (Fecha BETWEEN @pFecha1 AND @pFecha2) ORDER BY Fecha"

        ' The titular is read from the combo selection, which Load and the combo handler keep
        ' equal to titularId.
        Dim TitularSelec As KeyValuePair(Of Integer, String) = DirectCast(ComboBoxMedicos.SelectedItem, KeyValuePair(Of Integer, String))

        par.Add("@pTitularId", TitularSelec.Key)

        par.Add("@pFecha1", fechaEntrada)
        par.Add("@pFecha2", fechaSalida)

        tCitasSemana = BD.EjecutarConsulta(Nothing, sqlStr, Nothing, par, False, False)

        Return tCitasSemana

    End Function

    ''' <summary>
    ''' Returns the selected titular's AGENDA_DIA rows for the month. GenerarOcupacionMes uses the
    ''' ones with a day-specific template (Plantilla, PlantillaDesde, PlantillaHasta,
    ''' PlantillaIntervalo).
    ''' </summary>
    Private Function ObtenerDiasEspecificos() As DataTable

        Dim PlantillaSeleccionada() As DataRow = Nothing

        Dim fechaEntrada As Date = _fecha

        Dim dias As Integer = DateTime.DaysInMonth(fechaEntrada.Year, fechaEntrada.Month)
        Dim fechaSalida As Date = DateAdd(DateInterval.Day, dias - 1, fechaEntrada)

        Dim tCitasSemana As DataTable
        Dim Filtro As String = ""
        Dim par As New Dictionary(Of String, Object)
        Dim BD As New ClassBD
        Dim sqlStr As String = "SELECT Fecha,Bloqueada,Plantilla,PlantillaDesde,PlantillaHasta,PlantillaIntervalo FROM AGENDA_DIA WHERE " & _
            "(OperarioId=@pOperarioId) AND (Fecha BETWEEN @pFecha1 AND @pFecha2) ORDER BY Fecha"

        Dim TitularSelec As KeyValuePair(Of Integer, String) = DirectCast(ComboBoxMedicos.SelectedItem, KeyValuePair(Of Integer, String))

        par.Add("@pOperarioId", TitularSelec.Key)

        par.Add("@pFecha1", fechaEntrada)
        par.Add("@pFecha2", fechaSalida)

        tCitasSemana = BD.EjecutarConsulta(Nothing, sqlStr, Nothing, par, False, False)

        Return tCitasSemana

    End Function

    Private Sub LisMeses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LisMeses.SelectedIndexChanged
        ' Skipped while code is setting the list itself, so a reload does not run twice.
        If NoEjecutarLisMes Then
            Exit Sub
        End If
        _mes = LisMeses.SelectedIndex + 1
        _dia = 1
        ' Always loads from day 1 of the chosen month. The year is taken from the year list, not
        ' from _año.
        _fecha = CType(String.Format("{0}/{1}/{2}", _dia.ToString, _mes.ToString, LisAños.SelectedItem.ToString), Date)
        LabFechaCorta.Text = _fecha.ToShortDateString
        CargaDatos()
    End Sub

    ''' <summary>
    ''' Lays out the month on a 6×7 grid of Button1..Button42, Monday first. First every button is
    ''' cleared and disabled, then the month's days are written into consecutive cells.
    ''' </summary>
    Private Sub ActualizaAlmanaque()
        Dim i As Integer = 0

        Me.Cursor = Cursors.WaitCursor

        ' Out-of-range month or year values leave the grid as it was.
        If _mes < 1 Or _mes > 12 Then Exit Sub
        If _año < 2008 Or _año > 9999 Then Exit Sub
        If _dia < 1 Or _dia > 31 Then
            _dia = 1
        End If

        For i = 1 To 42
            Dim Boton As Button = DirectCast(Controls("Button" & i.ToString), Button)
            Boton.Text = ""
            Boton.Enabled = False
            Boton.BackColor = Me.BackColor
        Next

        'Calculamos el número (1..7) de la posición en la primera celda 1=Lunes, 7=Domingo
        Select Case _fecha.DayOfWeek
            Case DayOfWeek.Monday
                valorDiaUnoMes = 1
            Case DayOfWeek.Tuesday
                valorDiaUnoMes = 2
            Case DayOfWeek.Wednesday
                valorDiaUnoMes = 3
            Case DayOfWeek.Thursday
                valorDiaUnoMes = 4
            Case DayOfWeek.Friday
                valorDiaUnoMes = 5
            Case DayOfWeek.Saturday
                valorDiaUnoMes = 6
            Case DayOfWeek.Sunday
                valorDiaUnoMes = 7
        End Select

        Dim dias As Integer = ObtenerNumeroDiasMes()

        'Rellena 
        Dim val As Integer = 1

        'Crea diccionario vacío
        HTdias = New Hashtable

        ' Example: a 31-day month starting on Sunday (7) fills cells 7..37. The largest possible
        ' cell is 31 + 6 = 37, inside the 42 buttons.
        For i = valorDiaUnoMes To dias + (valorDiaUnoMes - 1)
            Dim key As String = "Button" & Trim(CStr(i))
            HTdias.Add(key, val)
            Dim Boton As Button = DirectCast(Controls("Button" & i.ToString), Button)
            Boton.Text = val.ToString
            ' Tag is what Button_Paint uses to look up the day in htOcupacionMes. Disabled padding
            ' cells keep their old Tag, but Paint draws only on enabled buttons.
            Boton.Tag = val.ToString
            Boton.Enabled = True
            Boton.BackColor = Color.White
            val += 1
        Next

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Like the month handler, reloads from day 1 of the chosen month, here also updating _año from
    ''' the list text.
    ''' </summary>
    Private Sub LisAños_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LisAños.SelectedIndexChanged
        If NoEjecutarLisAño Then
            Exit Sub
        End If
        _año = CInt(LisAños.Text)
        _mes = LisMeses.SelectedIndex + 1
        _dia = 1
        _fecha = CType(String.Format("{0}/{1}/{2}", _dia.ToString, _mes.ToString, _año.ToString), Date)
        LabFechaCorta.Text = _fecha.ToShortDateString
        CargaDatos()
    End Sub

    'titularId 06/08/2012
    Private Sub BtnHoy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHoy.Click
        ' Loads the current month, updates the lists with their handlers held off, and then moves
        ' focus to today's button.
        _año = Now.Year
        _mes = Now.Month
        _dia = Now.Day
        _fecha = CType(String.Format("{0}/{1}/{2}", "01", _mes.ToString, _año.ToString), Date)
        CargaDatos()

        NoEjecutarLisAño = True
        LisAños.Text = _año.ToString
        NoEjecutarLisAño = False

        NoEjecutarLisMes = True
        LisMeses.SelectedIndex = _mes - 1
        NoEjecutarLisMes = False

        'Sólo para que tenga el foco, no valen las dos sentencias con frm.Activate y frm.BringToFront
        'Debe ser después de cargar el almanaque con los nuevos datos.
        Dim boton As String = CStr(_dia + (valorDiaUnoMes - 1))
        CType(Me.Controls("Button" & boton), Button).Focus()

        ' Only after loading does _fecha become today, so that Accept opens today rather than day
        ' 1.
        _fecha = CType(String.Format("{0}/{1}/{2}", _dia, _mes, _año), Date)
        LabFechaCorta.Text = CDate(_dia & "/" & _mes & "/" & _año).ToShortDateString
    End Sub

    ''' <summary>
    ''' Checks the chosen day (_fecha) and opens its agenda. Without a clicked day, _fecha is still
    ''' day 1 of the month after a list change. Holidays are refused. A weekly template in
    ''' PLANTILLAS-HORAS, or a day-specific template, opens the agenda. If there is neither, the
    ''' user can create a day template.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Me.Cursor = Cursors.WaitCursor

        ' Rows.Find relies on the Fecha key that FestivosMes sets on tFestivos.
        If Not tFestivos.Rows.Find(_fecha) Is Nothing Then
            Beep()
            MsgBox("FESTIVO", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim Filtro As String = ""
        Dim IniDia As String = ""
        Dim objAgenda As New ClassAgenda

        IniDia = objAgenda.ObtenerInicialDia(_fecha)

        Filtro = String.Format("INICIAL_DIA='{0}' AND OPERARIO_ID={1}", IniDia, titularId)
        Dim plT() As DataRow = DScomun.Tables("PLANTILLAS-HORAS").Select(Filtro)

        If plT.Count > 0 Then

            SeleccionOK = True
            fechaSeleccionada = _fecha

            If titularId > 0 Then
                CargarFormularioAgenda()
            End If

        Else

            objAgenda.adFecha = _fecha
            objAgenda.adOperarioId = titularId

            ' A day-specific row without a template opens nothing and shows no message. Only a
            ' missing day row leads to the offer to create a template.
            If objAgenda.ComprobarAgendaDiaEspecifico = True Then
                If objAgenda.adPlantilla = True Then
                    SeleccionOK = True
                    fechaSeleccionada = _fecha
                    CargarFormularioAgenda()
                End If
            Else
                Beep()
                If MessageBox.Show(String.Format("Para la fecha {0} el titular {1} no tiene plantilla de agenda.", _fecha.ToShortDateString, titular) & vbCrLf & _
                                   "¿Desea crear una plantilla específica para este titular y día?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    ' The new day template opens as a separate MDI child. The calendar is not
                    ' reloaded here, so its gauges refresh on the next CargaDatos.
                    Dim NuevaPlantillaDia As New FormPlantillaDia
                    NuevaPlantillaDia.Fecha = _fecha
                    NuevaPlantillaDia.Titular = titular
                    NuevaPlantillaDia.TitularId = titularId
                    NuevaPlantillaDia.MdiParent = FormMain
                    NuevaPlantillaDia.Show()

                End If

            End If

        End If

        ' Cleared so that the next single click on the same button selects the day again instead
        ' of accepting straight away.
        BotonAnt = Nothing

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        fechaSeleccionada = Nothing
        Me.Close()
    End Sub

    Private Sub LabFechaLarga_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LabFechaCorta.Text = _fecha.ToShortDateString
    End Sub

    Private Sub BtnFestivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFestivo.Click

        Me.Cursor = Cursors.WaitCursor

        ' Only one holidays window is kept: a child named "Festivos" is restored and brought
        ' forward instead of being opened again.
        For Each FormHijo As Form In FormMain.MdiChildren
            If FormHijo.Name = "Festivos" Then
                FormHijo.WindowState = FormWindowState.Normal
                FormHijo.BringToFront()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        Dim frm As New FormFestivos
        frm.Name = "Festivos"
        frm.MdiParent = FormMain
        frm.Show()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BtnMesMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMesMas.Click
        ' Changing SelectedIndex fires LisMeses_SelectedIndexChanged, which reloads the month.
        ' Navigation stops at January and December without wrapping to the next year.
        If LisMeses.SelectedIndex >= LisMeses.Items.Count - 1 Then Exit Sub
        LisMeses.SelectedIndex += 1
    End Sub

    Private Sub BtnMesMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMesMenos.Click
        If LisMeses.SelectedIndex <= 0 Then Exit Sub
        LisMeses.SelectedIndex -= 1
    End Sub

    Private Sub BtnAñoMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAñoMenos.Click
        ' Same as the month buttons: the year list change handler does the reload, and the year
        ' stays within the two listed years.
        If LisAños.SelectedIndex <= 0 Then Exit Sub
        LisAños.SelectedIndex -= 1
    End Sub

    Private Sub BtnAñoMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAñoMas.Click
        If LisAños.SelectedIndex >= LisAños.Items.Count - 1 Then Exit Sub
        LisAños.SelectedIndex += 1
    End Sub

    'titularId 06/08/2012
    Private Sub ComboBoxMedicos_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxMedicos.SelectionChangeCommitted

        ' Reloads the shown month for the newly chosen titular, starting from day 1. Any pending
        ' double-click selection is dropped.
        Dim MedicoSelec As KeyValuePair(Of Integer, String) = DirectCast(ComboBoxMedicos.SelectedItem, KeyValuePair(Of Integer, String))

        _mes = LisMeses.SelectedIndex + 1
        _dia = 1
        Dim S As String = CStr(LisAños.SelectedItem)
        _fecha = CDate(_dia.ToString & "/" & _mes.ToString & "/" & S)

        BotonAnt = Nothing

        Me.Text = "Calendario de " & MedicoSelec.Value

        titularId = MedicoSelec.Key
        titular = MedicoSelec.Value

        CargaDatos()

    End Sub

    ''' <summary>
    ''' The order is needed. FestivosMes fills tFestivos, which GenerarOcupacionMes uses.
    ''' ActualizaAlmanaque sets valorDiaUnoMes and resets button colours, which PresentaFestivos
    ''' then relies on and overwrites with pink. Clearing the flags last re-enables the list
    ''' handlers.
    ''' </summary>
    Private Sub CargaDatos()
        FestivosMes()
        GenerarOcupacionMes()
        ActualizaAlmanaque()
        PresentaFestivos()

        NoEjecutarLisAño = False
        NoEjecutarLisMes = False

    End Sub

    Private Sub PresentaFestivos()

        If Not tFestivos Is Nothing AndAlso tFestivos.Rows.Count > 0 Then
            For Each Fila As DataRow In tFestivos.Rows
                ' Same cell formula as ActualizaAlmanaque: the holiday's day plus the first day's
                ' column minus one.
                Dim Boton As String = "Button" & CStr(CDate(Fila("Fecha")).Day + (valorDiaUnoMes - 1))
                CType(Controls(Boton), Button).BackColor = Color.Pink
                ToolTip1.SetToolTip(CType(Controls(Boton), Button), Fila("Motivo").ToString)
            Next Fila
        End If

    End Sub

    'titularId 06/08/2012
    Private Sub CargarFormularioAgenda(Optional evitarFestivo As Boolean = False)

        ' Runs only after BtnAceptar has set SeleccionOK, and only for a real titular.
        If SeleccionOK = True And titularId > 0 Then

            Me.Cursor = Cursors.WaitCursor

            ' With UnaAgendaPorTitular set, an already open agenda of this titular is moved to
            ' fechaSeleccionada and brought forward, instead of a second one being opened.
            If ModuleMain.UnaAgendaPorTitular = True Then
                For Each frmHijo As Form In FormMain.MdiChildren
                    If TypeOf frmHijo Is FormAgenda Then
                        Dim agendaAbierta As FormAgenda = DirectCast(frmHijo, FormAgenda)
                        If agendaAbierta.titularId = titularId Then
                            agendaAbierta.fecha = fechaSeleccionada
                            agendaAbierta.RecargarAgenda(-2, fechaSeleccionada.ToShortDateString)
                            agendaAbierta.BringToFront()
                            agendaAbierta.WindowState = FormWindowState.Normal
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If
                Next
            End If

            ' Checked again here because the template state may have changed since Load filtered
            ' the combo.
            If ModuleMain.ComprobarExistenciaPlantillaAgenda(titularId) = False Then
                Beep()
                MessageBox.Show("El usuario seleccionado tiene activada la agenda pero aún carece de plantilla de estructura de horas de la agenda", "Comprobando plantillas de agenda", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim frmAgenda As New FormAgenda
            frmAgenda.titularId = titularId
            frmAgenda.titular = titular
            frmAgenda.fecha = fechaSeleccionada
            frmAgenda.MdiParent = FormMain

            ' Only when several agendas may be open are new windows shifted horizontally by the
            ' cascade counter.
            If ModuleMain.UnaAgendaPorTitular = False Then
                frmAgenda.DesX = desEjexAbrirAgenda * contadorAgendasAbiertas
                contadorAgendasAbiertas += 1
                If contadorAgendasAbiertas > 5 Then
                    contadorAgendasAbiertas = 0
                End If
            End If

            frmAgenda.Show()

            Me.Cursor = Cursors.Default

        End If


    End Sub

    Private Sub FormCalendario_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Closing is done here rather than in Load because Load had already returned early when no
        ' titular had a template.
        If mostrarForm = True Then
            If String.IsNullOrEmpty(fecha) Then
                BtnHoy.PerformClick()
            End If
        Else
            Me.Close()
        End If

    End Sub


End Class
