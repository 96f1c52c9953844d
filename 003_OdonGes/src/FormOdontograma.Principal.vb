Imports GesFacProMini

''' <summary>
''' The main part of the odontogram: the patient it shows, the chart and its teeth, the treatment chosen and where it
''' goes (a tooth, areas of the enlarged tooth, quadrants, the whole mouth), and the grid of the patient's treatments.
''' </summary>
Partial Public Class FormOdontograma
    Inherits System.Windows.Forms.Form

    Public Property Paciente As String = ""
    Public Property PacienteId As Integer = 0
    Public Property Titular As String = ""
    Public Property TitularId As Integer = 0

    Private Epaciente As ClassEntidadPaciente
    Private Etutor As ClassEntidadPaciente

    ''' <summary>
    ''' The treatment to apply (code of O_TRATAMIENTOS_SUBGRUPOS and its Ambito); its phase is tratamientoSeleccionadoFase.
    ''' </summary>
    Private tratamientoSeleccionadoId As String = ""
    Private tratamientoSeleccionadoAmbito As String = ""
    ''' <summary>
    ''' The tooth shown in PanDiente3X, the areas ticked on it and the point last pressed on it.
    ''' </summary>
    Private piezaSeleccionada As Integer = 0
    Private superficiesSeleccionadas As New List(Of Integer)
    Private puntoD3X As Point
    Private vistaDGV As DataView
    Private tamanoDGV As Rectangle
    Private cambiandoFases As Boolean = False

    '********************************************************************************
    '  MENSAJIN
    '********************************************************************************
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then LabelMensajin.ForeColor = Drawing.Color.Red Else LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub LabelMensajin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelMensajin.Click, TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub FormOdontograma_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        claseBD = New ClassBD
        LabelPaciente.Text = Paciente
        LabelTitular.Text = If(String.IsNullOrEmpty(Titular), "¿TITULAR?", Titular)
        LabelTratamiento.Text = ""
        ' The areas of a tooth are the rows of O_COORDENADAS, loaded at start-up.
        Dim coordenadas = Function(numArea As Integer) CStr(DScomun.Tables("O_COORDENADAS").Rows.Find(numArea)("Coordenadas"))
        area1 = coordenadas(1) : area2 = coordenadas(2) : area3 = coordenadas(3) : area4 = coordenadas(4) : area5 = coordenadas(5)
        area6 = coordenadas(6) : area7 = coordenadas(7) : area8 = coordenadas(8)
        area9 = coordenadas(9) : area10 = coordenadas(10) : area11 = coordenadas(11)
        If ObtenerDatosPaciente(PacienteId, "PACIENTE") Then PresentarAlertas()
        CrearPiezas(PicO, 1, 8)
        CrearPiezas(PicOinfantil, 5, 5)
        PicOinfantil.Location = PicO.Location
        DGV.ReadOnly = True
        DGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        tamanoDGV = DGV.Bounds
        ' pre and fac are the grid's ticks for a quote and an invoice (BtnPresupuestar, BtnFacturar).
        With claseBD.dsBD.Tables.Add("HISTORICO_PACIENTE").Columns
            .Add("pre", GetType(Boolean)).DefaultValue = False
            .Add("fac", GetType(Boolean)).DefaultValue = False
        End With
        MostrarTratamientos()
    End Sub

    ''' <summary>
    ''' Puts on a chart the boxes picDiente&lt;n&gt; that DibujarTratamientoPieza draws into: the upper jaw above, quadrant
    ''' primerCuadrante on the left and the next on the right, the lower jaw below with primerCuadrante + 3 and + 2, each
    ''' quadrant from the middle outwards. A box hands its MouseUp to the chart's.
    ''' </summary>
    Private Sub CrearPiezas(ByVal odonto As PictureBox, ByVal primerCuadrante As Integer, ByVal piezasCuadrante As Integer)
        Dim x0 As Integer = (odonto.Width - 2 * piezasCuadrante * 64) \ 2
        For i As Integer = 0 To 4 * piezasCuadrante - 1
            Dim columna As Integer = i Mod (2 * piezasCuadrante), fila As Integer = i \ (2 * piezasCuadrante)
            Dim derecha As Boolean = columna >= piezasCuadrante
            Dim cuadrante As Integer = primerCuadrante + If(fila = 0, If(derecha, 1, 0), If(derecha, 2, 3))
            Dim numPieza As Integer = cuadrante * 10 + If(derecha, columna - piezasCuadrante + 1, piezasCuadrante - columna)
            Dim diente As New PictureBox With {.Name = "picDiente" & numPieza, .BackColor = Color.Transparent,
                                               .Bounds = New Rectangle(x0 + columna * 64, 30 + fila * 170, 64, 126)}
            ToolTip1.SetToolTip(diente, numPieza.ToString)
            AddHandler diente.MouseUp, AddressOf PicO_MouseUp
            odonto.Controls.Add(diente)
        Next
    End Sub

    ''' <summary>
    ''' Reads the patient's treatments of the phases ticked into HISTORICO_PACIENTE and shows them: each tooth of both
    ''' charts, the whole-mouth (tooth 0) and quadrant (1 to 8) ones as labels in panBoca, and the grid.
    ''' </summary>
    Private Sub MostrarTratamientos()
        claseBD.listaParametros = New Dictionary(Of String, Object) From {{"@P_cp", PacienteId},
            {"@P_Fase1", If(CheFase1.Checked, 1, 0)}, {"@P_Fase2", If(CheFase2.Checked, 2, 0)},
            {"@P_Fase3", If(CheFase3.Checked, 3, 0)}, {"@P_Fase4", If(CheFase4.Checked, 4, 0)}}
        claseBD.EjecutarConsulta(claseBD.dsBD, "SELECT T.*, S.SubGrupo, S.C_imagen FROM O_TRATAMIENTOS T " &
            "LEFT JOIN O_TRATAMIENTOS_SUBGRUPOS S ON S.C_SubGrupo = T.Codigo " &
            "WHERE T.cp=@P_cp AND T.Fase IN (@P_Fase1, @P_Fase2, @P_Fase3, @P_Fase4)", "HISTORICO_PACIENTE", claseBD.listaParametros, False, False)
        Dim historico As DataTable = claseBD.dsBD.Tables("HISTORICO_PACIENTE")
        If historico.PrimaryKey.Length = 0 Then historico.PrimaryKey = {historico.Columns("Id_tratamiento")}
        For Each odonto As PictureBox In {PicO, PicOinfantil}
            For Each diente As Control In odonto.Controls
                NuevoLienzo()
                DibujarTratamientoPieza(CInt(Mid(diente.Name, 10)), True)
            Next
        Next
        ' Docked left, the last label added stands leftmost: added newest first, they read oldest to newest.
        panBoca.Controls.Clear()
        For Each fila As DataRow In historico.Select("Pieza < 11", "Fecha DESC, Id_tratamiento DESC")
            panBoca.Controls.Add(New Label With {.AutoSize = True, .Dock = DockStyle.Left, .ForeColor = Color.White,
                .BackColor = ColorFase(fila("Fase")), .Text = If(fila("Pieza") > 0, "C" & fila("Pieza") & " ", "") & fila("SubGrupo").ToString})
        Next
        GenerarContenidoDGV(0)
        LLenarDGV()
    End Sub

    ''' <summary>
    ''' A new empty picture for PicD3X to draw one tooth on (pBM, pG).
    ''' </summary>
    Private Sub NuevoLienzo()
        pBM = New Bitmap(PicD3X.Width, PicD3X.Height)
        pG = Graphics.FromImage(pBM)
        PicD3X.Image = pBM
    End Sub

    ''' <summary>
    ''' The grid's rows: the history, only tooth numPieza's when it is not 0, and only the treatments whose name holds
    ''' the text of TextBoxFiltrarTrata.
    ''' </summary>
    Private Sub GenerarContenidoDGV(ByVal numPieza As Integer)
        Dim filtro As New List(Of String)
        If numPieza > 0 Then filtro.Add("Pieza = " & numPieza)
        If TextBoxFiltrarTrata.Text.Trim <> "" Then filtro.Add(String.Format("SubGrupo LIKE '%{0}%'", TextBoxFiltrarTrata.Text.Trim.Replace("'", "''")))
        vistaDGV = New DataView(claseBD.dsBD.Tables("HISTORICO_PACIENTE"), String.Join(" AND ", filtro), "Fecha, Id_tratamiento", DataViewRowState.CurrentRows)
    End Sub

    ''' <summary>
    ''' Shows the rows in the grid: the ticks, the invoice a row went into, date, treatment, tooth, phase (in its colour)
    ''' and notes; the headers are the ones BtnImprimir prints.
    ''' </summary>
    Private Sub LLenarDGV()
        Dim columnas() As String = {"pre", "fac", "Id_documento", "Fecha", "SubGrupo", "Pieza", "Fase", "Observaciones"}
        Dim titulos() As String = {"PRE", "FAC", "DOC", "FECHA", "TRATAMIENTO", "P", "F", "OBSERVACIONES"}
        Dim anchos() As Integer = {30, 30, 35, 80, 110, 30, 25, 150}
        ' The grid makes its columns in the order of the table's
        For i As Integer = 0 To columnas.Length - 1
            vistaDGV.Table.Columns(columnas(i)).SetOrdinal(i)
        Next
        DGV.DataSource = vistaDGV
        For Each columna As DataGridViewColumn In DGV.Columns
            Dim i As Integer = Array.IndexOf(columnas, columna.Name)
            columna.Visible = i >= 0
            If i < 0 Then Continue For
            columna.HeaderText = titulos(i)
            columna.Width = anchos(i)
        Next
        DGV.Columns("Fecha").DefaultCellStyle.Format = "d"
        For Each fila As DataGridViewRow In DGV.Rows
            fila.Cells("Fase").Style.BackColor = ColorFase(fila.Cells("Fase").Value)
            fila.Cells("Fase").Style.ForeColor = Color.White
        Next
    End Sub

#Region "Dientes y areas"

    ''' <summary>
    ''' FDI numbering: quadrants 1 and 2, and 5 and 6 of the child chart, are the upper jaw.
    ''' </summary>
    Public Function EsPiezaSuperior(ByVal numPieza As Integer) As Boolean
        Select Case numPieza \ 10
            Case 1, 2, 5, 6 : Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Roots by FDI number: incisors, canines and premolars one, but upper first premolars two; molars three above and
    ''' two below. Primary molars (4 and 5 of the child chart) count as molars.
    ''' </summary>
    Public Function NumeroRaicesPieza(ByVal numPieza As Integer) As Integer
        Dim posicion As Integer = numPieza Mod 10
        If numPieza > 50 AndAlso posicion > 3 Then posicion += 2
        Select Case posicion
            Case 1, 2, 3, 5 : Return 1
            Case 4 : Return If(EsPiezaSuperior(numPieza), 2, 1)
            Case Else : Return If(EsPiezaSuperior(numPieza), 3, 2)
        End Select
    End Function

    ''' <summary>
    ''' The areas of a tooth: the crown, 1 to 5, and its roots, 6 for one, 7 and 8 for two, 9 to 11 for three.
    ''' </summary>
    Private Function AreasPieza(ByVal numPieza As Integer) As Integer()
        Select Case NumeroRaicesPieza(numPieza)
            Case 1 : Return {1, 2, 3, 4, 5, 6}
            Case 2 : Return {1, 2, 3, 4, 5, 7, 8}
            Case Else : Return {1, 2, 3, 4, 5, 9, 10, 11}
        End Select
    End Function

    ''' <summary>
    ''' The polygon of an area on pBM: upper teeth mirror it top to bottom, as RellenarAreaColor does. Nothing for an
    ''' area without coordinates.
    ''' </summary>
    Private Function PuntosArea(ByVal numPieza As Integer, ByVal numArea As Integer) As Point()
        Dim coordenadas As String = ObtenerCoordenadasArea(CStr(numArea))
        If String.IsNullOrEmpty(coordenadas) Then Return Nothing
        Dim puntos() As Point = Array.ConvertAll(Split(coordenadas, ";"), Function(xy) New Point(CInt(Split(xy, ",")(0)), CInt(Split(xy, ",")(1))))
        If EsPiezaSuperior(numPieza) Then puntos = Array.ConvertAll(puntos, Function(p) New Point(p.X, pBM.Height - 1 - p.Y))
        Return puntos
    End Function

    ''' <summary>
    ''' Outlines one area of the tooth, or with numArea 0 the whole tooth; modo 1 first fills it white, wiping what was
    ''' drawn there.
    ''' </summary>
    Private Sub DibujarContornoArea(ByVal numPieza As Integer, ByVal modo As Integer, ByVal numArea As Integer)
        Using lapiz As New Pen(Color.DimGray, 3)
            For Each a As Integer In If(numArea = 0, AreasPieza(numPieza), {numArea})
                Dim puntos() As Point = PuntosArea(numPieza, a)
                If puntos Is Nothing Then Continue For
                If modo = 1 Then pG.FillPolygon(Brushes.White, puntos)
                pG.DrawPolygon(lapiz, puntos)
            Next
        End Using
        PicD3X.Image = pBM
    End Sub

    ''' <summary>
    ''' Fills the canal of a root (areas 6 to 11) with a line in the phase colour down its middle, from the crown to the
    ''' apex. The roots have four corners: the first and last at the crown, the middle two at the apex. Crown areas
    ''' return False with nothing drawn, as in T_Amputacion.
    ''' </summary>
    Private Function T_Endodoncia(ByVal NumeroPieza As Integer, ByVal NumArea As Integer, ByVal fase As Integer) As Boolean
        If NumArea < 6 Then Return False
        Dim v() As Point = PuntosArea(NumeroPieza, NumArea)
        Using lapiz As New Pen(ColorFase(fase), 10)
            pG.DrawLine(lapiz, (v(0).X + v(3).X) \ 2, (v(0).Y + v(3).Y) \ 2, (v(1).X + v(2).X) \ 2, (v(1).Y + v(2).Y) \ 2)
        End Using
        DibujarContornoArea(NumeroPieza, 0, NumArea)
        Return True
    End Function

#End Region

#Region "Tratamiento elegido y donde se aplica"

    Private Sub ButtonSeleccionarTratamiento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSeleccionarTratamiento.Click
        Dim selector As New FormSeleccionadorTratamiento With {.Fase = tratamientoSeleccionadoFase}
        selector.ShowDialog()
        ' Cancelar leaves the phase at 0.
        If selector.Fase > 0 AndAlso Not String.IsNullOrEmpty(selector.TratamientoId) Then
            SeleccionarTratamiento(selector.TratamientoId, selector.Tratamiento, selector.Ambito)
            SeleccionarFase(selector.Fase)
        End If
        selector.Dispose()
    End Sub

    Private Sub SeleccionarTratamiento(ByVal codigo As String, ByVal nombre As String, ByVal ambito As String)
        tratamientoSeleccionadoId = codigo
        tratamientoSeleccionadoAmbito = ambito.ToUpper
        LabelTratamiento.Text = String.Format("{0} ({1})", nombre, ambito)
        LabTttuloCuad.Text = nombre
    End Sub

    Private Sub SeleccionarFase(ByVal fase As Integer)
        tratamientoSeleccionadoFase = fase
        LabelFaseSeleccionada.Text = fase.ToString
        LabelFaseSeleccionada.BackColor = ColorFase(fase)
    End Sub

    ''' <summary>
    ''' Each click moves to the next phase, 1 to 4 and round, as a treatment found by TextBoxBuscar comes without one.
    ''' </summary>
    Private Sub LabelFaseSeleccionada_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelFaseSeleccionada.Click
        SeleccionarFase(tratamientoSeleccionadoFase Mod 4 + 1)
    End Sub

    Private Sub TextBoxBuscar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxBuscar.GotFocus
        TextBoxBuscar.BackColor = Color.Yellow
    End Sub
    Private Sub TextBoxBuscar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxBuscar.LostFocus
        TextBoxBuscar.BackColor = Color.White
    End Sub
    Private Sub TextBoxBuscar_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBoxBuscar.KeyUp
        If e.KeyCode = Keys.Enter Then BuscarTratamiento()
    End Sub
    Private Sub ButtonBuscarTratamiento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonBuscarTratamiento.Click
        BuscarTratamiento()
    End Sub

    ''' <summary>
    ''' Lists in PanelTratamientos the treatments of the catalogue whose name starts with the text, or whose code is it,
    ''' as FormSeleccionadorTratamiento's search does.
    ''' </summary>
    Private Sub BuscarTratamiento()
        Dim buscar As String = TextBoxBuscar.Text.Trim
        If buscar = "" Then Exit Sub
        ' Shown first: the grid makes its columns only once it is visible.
        PanelTratamientos.Visible = True
        PanelTratamientos.BringToFront()
        DgvTratamientos.DataSource = New DataView(DScomun.Tables("O_TRATAMIENTOS_SUBGRUPOS"), String.Format("SubGrupo LIKE '{0}%' OR C_SubGrupo='{0}'", buscar.Replace("'", "''")), "SubGrupo", DataViewRowState.CurrentRows)
        For Each columna As DataGridViewColumn In DgvTratamientos.Columns
            columna.Visible = {"C_SubGrupo", "SubGrupo", "Ambito"}.Contains(columna.Name)
        Next
        DgvTratamientos.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
    End Sub

    Private Sub DgvTratamientos_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DgvTratamientos.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        With DgvTratamientos.Rows(e.RowIndex)
            SeleccionarTratamiento(.Cells("C_SubGrupo").Value, .Cells("SubGrupo").Value, .Cells("Ambito").Value.ToString)
        End With
        PanelTratamientos.Visible = False
    End Sub

    Private Sub ButtonCancelaPanelTratamiento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancelaPanelTratamiento.Click
        PanelTratamientos.Visible = False
    End Sub

    ''' <summary>
    ''' A click on a chart between the teeth closes the tooth and quadrant panels and lists every tooth again.
    ''' </summary>
    Private Sub PicO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicO.Click, PicOinfantil.Click
        PanDiente3X.Visible = False
        PanCuad.Visible = False
        GenerarContenidoDGV(0)
        LLenarDGV()
    End Sub

    ''' <summary>
    ''' A tooth (its box hands its MouseUp here). With no treatment chosen the grid lists that tooth's; otherwise the
    ''' treatment goes where its Ambito says: ZONA and the roots to the areas chosen on the enlarged tooth, CUAD to the
    ''' quadrants chosen, BOCA to the whole mouth (tooth 0), the rest to the tooth.
    ''' </summary>
    Private Sub PicO_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PicO.MouseUp, PicOinfantil.MouseUp
        If Not sender.Name.StartsWith("picDiente") Then Exit Sub
        Dim numPieza As Integer = CInt(Mid(sender.Name, 10))
        If String.IsNullOrEmpty(tratamientoSeleccionadoId) Then
            GenerarContenidoDGV(numPieza)
            LLenarDGV()
        ElseIf tratamientoSeleccionadoAmbito = "ZONA" OrElse tratamientoSeleccionadoAmbito.EndsWith("RAIZ") Then
            MostrarDiente3X(numPieza)
        ElseIf tratamientoSeleccionadoAmbito = "CUAD" Then
            For Each cuadrante As CheckBox In {CheCuad1, CheCuad2, CheCuad3, CheCuad4}
                cuadrante.Checked = False
            Next
            PanCuad.Location = New Point((ClientSize.Width - PanCuad.Width) \ 2, PicO.Top + 50)
            PanCuad.Visible = True
            PanCuad.BringToFront()
        ElseIf GrabarTratamiento(If(tratamientoSeleccionadoAmbito = "BOCA", 0, numPieza), "") Then
            MostrarTratamientos()
        End If
    End Sub

    ''' <summary>
    ''' Saves the chosen treatment in its phase for the patient, the practitioner and today, at the catalogue's price.
    ''' </summary>
    Private Function GrabarTratamiento(ByVal numPieza As Integer, ByVal superficies As String) As Boolean
        If String.IsNullOrEmpty(tratamientoSeleccionadoId) OrElse tratamientoSeleccionadoFase = 0 Then
            Mensajin("NO HA SELECCIONADO EL TRATAMIENTO Y SU FASE", True)
            Return False
        End If
        claseBD.comandoSql = "INSERT INTO O_TRATAMIENTOS (cp, Fecha, Codigo, Pieza, Fase, Superficies, C_medico, Importe) " &
            "VALUES (@P_cp, @P_Fecha, @P_Codigo, @P_Pieza, @P_Fase, @P_Superficies, @P_C_medico, @P_Importe)"
        claseBD.listaParametros = New Dictionary(Of String, Object) From {{"@P_cp", PacienteId}, {"@P_Fecha", Today},
            {"@P_Codigo", tratamientoSeleccionadoId}, {"@P_Pieza", numPieza}, {"@P_Fase", CInt(tratamientoSeleccionadoFase)},
            {"@P_Superficies", superficies}, {"@P_C_medico", TitularId},
            {"@P_Importe", DScomun.Tables("O_TRATAMIENTOS_SUBGRUPOS").Rows.Find(tratamientoSeleccionadoId)("Importe")}}
        Return claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False) > 0
    End Function

    Private Sub MostrarDiente3X(ByVal numPieza As Integer)
        piezaSeleccionada = numPieza
        superficiesSeleccionadas.Clear()
        LabNumPieza.Text = numPieza.ToString
        DibujarDiente3X()
        PanDiente3X.Visible = True
        PanDiente3X.BringToFront()
    End Sub

    ''' <summary>
    ''' The enlarged tooth with its treatments and, over them, the areas ticked, in the colour of the chosen phase.
    ''' </summary>
    Private Sub DibujarDiente3X()
        NuevoLienzo()
        DibujarTratamientoPieza(piezaSeleccionada, False)
        For Each numArea As Integer In superficiesSeleccionadas
            RellenarAreaColor(piezaSeleccionada, ObtenerCoordenadasArea(numArea), ColorFase(tratamientoSeleccionadoFase))
            DibujarContornoArea(piezaSeleccionada, 0, numArea)
        Next
    End Sub

    Private Sub PicD3X_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PicD3X.MouseDown
        puntoD3X = e.Location
    End Sub

    ''' <summary>
    ''' Ticks the area of the enlarged tooth under the point pressed, or unticks it.
    ''' </summary>
    Private Sub PicD3X_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicD3X.Click
        For Each numArea As Integer In AreasPieza(piezaSeleccionada)
            Using trazado As New Drawing2D.GraphicsPath
                trazado.AddPolygon(PuntosArea(piezaSeleccionada, numArea))
                If trazado.IsVisible(puntoD3X) Then
                    If Not superficiesSeleccionadas.Remove(numArea) Then superficiesSeleccionadas.Add(numArea)
                    DibujarDiente3X()
                    Exit Sub
                End If
            End Using
        Next
    End Sub

    Private Sub BtnAceptarPic3X_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAceptarPic3X.Click
        If superficiesSeleccionadas.Count = 0 Then
            Mensajin("NO HA SELECCIONADO NINGUNA SUPERFICIE", True)
        ElseIf GrabarTratamiento(piezaSeleccionada, String.Join(";", superficiesSeleccionadas)) Then
            PanDiente3X.Visible = False
            MostrarTratamientos()
        End If
    End Sub

    Private Sub BtnCerrarPic3X_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCerrarPic3X.Click
        PanDiente3X.Visible = False
    End Sub

    ''' <summary>
    ''' One treatment for each quadrant ticked: its number is the tooth, 1 to 4, or 5 to 8 on the child chart.
    ''' </summary>
    Private Sub BtnAceptarCuad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAceptarCuad.Click
        Dim cuadrantes() As CheckBox = {CheCuad1, CheCuad2, CheCuad3, CheCuad4}
        For i As Integer = 0 To 3
            If cuadrantes(i).Checked AndAlso Not GrabarTratamiento(i + 1 + If(CheInfantil.Checked, 4, 0), "") Then Exit For
        Next
        PanCuad.Visible = False
        MostrarTratamientos()
    End Sub

    Private Sub BtnCancelarCuad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelarCuad.Click
        PanCuad.Visible = False
    End Sub

#End Region

#Region "Vista y rejilla"

    Private Sub CheInfantil_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheInfantil.CheckedChanged
        PicOinfantil.Visible = CheInfantil.Checked
        PicO.Visible = Not CheInfantil.Checked
    End Sub

    ''' <summary>
    ''' Shows only the phases ticked. CheFaseTodas ticks or clears the four; the designer ticks them before Load.
    ''' </summary>
    Private Sub CheFase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheFase1.CheckedChanged, CheFase2.CheckedChanged, CheFase3.CheckedChanged, CheFase4.CheckedChanged, CheFaseTodas.CheckedChanged
        If cambiandoFases OrElse claseBD Is Nothing Then Exit Sub
        If sender Is CheFaseTodas Then
            cambiandoFases = True
            For Each fase As CheckBox In {CheFase1, CheFase2, CheFase3, CheFase4}
                fase.Checked = CheFaseTodas.Checked
            Next
            cambiandoFases = False
        End If
        MostrarTratamientos()
    End Sub

    Private Sub ButtonFiltrarPorTratamiento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonFiltrarPorTratamiento.Click
        GenerarContenidoDGV(0)
        LLenarDGV()
    End Sub

    ''' <summary>
    ''' A click on pre or fac ticks or unticks it; on the phase it opens PanCambioFaseDGV beside it.
    ''' </summary>
    Private Sub DGV_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Dim celda As DataGridViewCell = DGV.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Select Case DGV.Columns(e.ColumnIndex).Name
            Case "pre", "fac"
                celda.Value = Not CBool(celda.Value)
            Case "Fase"
                Dim r As Rectangle = DGV.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
                PanCambioFaseDGV.Location = New Point(Math.Min(DGV.Left + r.Right, ClientSize.Width - PanCambioFaseDGV.Width), DGV.Top + r.Top)
                PanCambioFaseDGV.Visible = True
                PanCambioFaseDGV.BringToFront()
        End Select
    End Sub

    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        If e.RowIndex >= 0 AndAlso DGV.Rows(e.RowIndex).Cells("Pieza").Value > 10 Then MostrarDiente3X(DGV.Rows(e.RowIndex).Cells("Pieza").Value)
    End Sub

    ''' <summary>
    ''' Gives the selected rows the phase of the button (its Tag).
    ''' </summary>
    Private Sub BtnCambioF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCambioF1.Click, BtnCambioF2.Click, BtnCambioF3.Click, BtnCambioF4.Click
        For Each fila As DataGridViewRow In DGV.SelectedRows
            claseBD.EjecutarComando(ccMain, "UPDATE O_TRATAMIENTOS SET Fase=@P_Fase WHERE Id_tratamiento=@P_Id_tratamiento",
                New Dictionary(Of String, Object) From {{"@P_Fase", CInt(sender.Tag)}, {"@P_Id_tratamiento", fila.Cells("Id_tratamiento").Value}}, False)
        Next
        PanCambioFaseDGV.Visible = False
        MostrarTratamientos()
    End Sub

    Private Sub BBtnCambioFcancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BBtnCambioFcancelar.Click
        PanCambioFaseDGV.Visible = False
    End Sub

    ''' <summary>
    ''' Deletes the selected rows after asking; none when one of them is invoiced (Id_documento).
    ''' </summary>
    Private Sub BtnBorrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBorrar.Click
        If DGV.SelectedRows.Count = 0 Then Exit Sub
        For Each fila As DataGridViewRow In DGV.SelectedRows
            If CInt(fila.Cells("Id_documento").Value) > 0 Then
                Mensajin("HAY TRATAMIENTOS FACTURADOS ENTRE LOS SELECCIONADOS. NO SE PUEDEN BORRAR", True)
                Exit Sub
            End If
        Next
        If MessageBox.Show("¿Borrar los tratamientos seleccionados?", "Borrar tratamientos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        For Each fila As DataGridViewRow In DGV.SelectedRows
            claseBD.EjecutarComando(ccMain, "DELETE FROM O_TRATAMIENTOS WHERE Id_tratamiento=@P_Id_tratamiento",
                New Dictionary(Of String, Object) From {{"@P_Id_tratamiento", fila.Cells("Id_tratamiento").Value}}, False)
        Next
        MostrarTratamientos()
    End Sub

    ''' <summary>
    ''' Large over the chart, from its top to the buttons, or back where the designer puts it.
    ''' </summary>
    Private Sub BtnAmpliarDGV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAmpliarDGV.Click
        If DGV.Bounds = tamanoDGV Then
            DGV.Bounds = New Rectangle(PicO.Left, PicO.Top, PicO.Width, PanelDown.Top - PicO.Top)
            DGV.BringToFront()
        Else
            DGV.Bounds = tamanoDGV
        End If
    End Sub

    Private Sub BtnPaciente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPaciente.Click
        Dim formPaciente As New FormPaciente With {.Name = String.Format("Paciente{0}", PacienteId.ToString), .desplazarForm = True, .ModoCaptura = True}
        formPaciente.ClasePaciente.EntidadPaciente.PacienteCp = PacienteId
        formPaciente.ShowDialog()
        If formPaciente.SeGrabo AndAlso ObtenerDatosPaciente(PacienteId, "PACIENTE") Then PresentarAlertas()
        formPaciente.Dispose()
    End Sub

    ''' <summary>
    ''' The practitioner the new treatments are saved under (C_medico).
    ''' </summary>
    Private Sub LabelTitular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelTitular.Click
        Dim selector As New FormSeleccionador With {.queQuiero = "OPERARIOS", .campoId = "Id", .campo = "NombreCorto"}
        selector.ShowDialog()
        If CInt(selector.seleccionadoId) > 0 Then
            TitularId = CInt(selector.seleccionadoId)
            Titular = selector.seleccionado
            LabelTitular.Text = Titular
        End If
        selector.Dispose()
    End Sub

#End Region

End Class
