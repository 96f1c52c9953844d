Imports System.Drawing
Imports System.Reflection
Imports OdonGes

''' <summary>
''' FormOdontograma on patient 1 of a fresh copy of the demo database (treatments 1 whole mouth phase 4, 2 caries and
''' 3 filling of tooth 36 in phases 1 and 2; here 3 is invoiced), shown and driven through its own event handlers.
''' </summary>
Public Class FormOdontogramaTests
    Implements IDisposable

    Private ReadOnly bd As New ClassBD
    Private ReadOnly odonto As FormOdontograma

    Public Sub New()
        ModuleMain.ccMain = Copia(Unidad & "\Lanletec\Odonges\", "OdongesDemo.accdb")
        ModuleMain.DScomun = New DataSet
        ' As start-up loads them
        bd.ObtenerTabla(ModuleMain.ccMain, "O_TRATAMIENTOS_SUBGRUPOS", True, True, "")
        bd.ObtenerTabla(ModuleMain.ccMain, "O_COORDENADAS", True, True, "")
        bd.EjecutarComando(ModuleMain.ccMain, "UPDATE O_TRATAMIENTOS SET Id_documento=7 WHERE Id_tratamiento=3", Nothing, False)
        odonto = New FormOdontograma With {.Paciente = "FERNANDEZ MEJIAS, LUISA", .PacienteId = 1, .TitularId = 1}
        odonto.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        odonto.Dispose()
    End Sub

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On&lt;evento&gt;.</summary>
    Private Shared Sub Lanzar(control As Control, evento As String, e As EventArgs)
        ' The overload is chosen by the exact type of e, so MouseUp takes its MouseEventArgs and
        ' Click takes its EventArgs.
        control.GetType.GetMethod("On" & evento, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType}, Nothing).Invoke(control, {e})
    End Sub

    Private Sub Elegir(buscar As String, fase As Integer)
        odonto.TextBoxBuscar.Text = buscar
        odonto.ButtonBuscarTratamiento.PerformClick()
        ' The search fills DgvTratamientos, and the double click on cell (0, 0) takes the first
        ' match as the treatment to apply.
        Lanzar(odonto.DgvTratamientos, "CellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        ' Each click on the phase label moves one phase on: Elegir("EMPASTE", 2) clicks twice and
        ' the saved row has phase 2.
        For i As Integer = 1 To fase
            Lanzar(odonto.LabelFaseSeleccionada, "Click", EventArgs.Empty)
        Next
    End Sub

    Private Sub PulsarPieza(numPieza As Integer)
        ' A left-button MouseUp at (5, 5) on the tooth's picture box, found by name among PicO's
        ' controls.
        Lanzar(odonto.PicO.Controls("picDiente" & numPieza), "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Private Sub SeleccionarFila(idTratamiento As Integer)
        odonto.DGV.ClearSelection()
        ' Single throws if the id is missing or repeated; the earlier ClearSelection leaves this
        ' row as the only one selected.
        odonto.DGV.Rows.Cast(Of DataGridViewRow).Single(Function(f) CInt(f.Cells("Id_tratamiento").Value) = idTratamiento).Selected = True
    End Sub

    Private Function Valor(sql As String) As Object
        Return bd.EjecutarEscalar(ModuleMain.ccMain, sql, Nothing)
    End Function

    <Fact>
    Public Sub AreasDelDienteAmpliadoSeGrabanConSuPiezaYFaseYSeDibujan()
        Elegir("EMPASTE", 2)
        PulsarPieza(16)
        Assert.True(odonto.PanDiente3X.Visible)
        ' 16 is an upper tooth, drawn upside down: its centre (area 5) and its occlusal side (area 1) at the bottom
        Dim alto As Integer = odonto.PicD3X.Height
        ' The y values are counted from the bottom edge because the upper tooth is drawn flipped;
        ' each point gets a MouseDown followed by a Click.
        For Each punto As Point In {New Point(84, alto - 81), New Point(84, alto - 26)}
            Lanzar(odonto.PicD3X, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, punto.X, punto.Y, 0))
            Lanzar(odonto.PicD3X, "Click", EventArgs.Empty)
        Next
        odonto.BtnAceptarPic3X.PerformClick()
        ' The concatenated columns are checked in one value. Id 5 is the first treatment added
        ' after the demo's rows, and the surfaces keep the order they were clicked, 5 then 1.
        Assert.Equal("0202|16|2|5;1|1", Valor("SELECT Codigo || '|' || Pieza || '|' || Fase || '|' || Superficies || '|' || C_medico FROM O_TRATAMIENTOS WHERE Id_tratamiento=5"))
        Assert.Equal(4, odonto.DGV.Rows.Count)
        Dim dibujo As Bitmap = CType(odonto.PicO.Controls("picDiente16"), PictureBox).Image
        ' The clicked centre of the redrawn tooth takes the colour of the phase 2 button.
        Assert.Equal(odonto.BtnCambioF2.BackColor.ToArgb, dibujo.GetPixel(84, alto - 81).ToArgb)
    End Sub

    <Fact>
    Public Sub UnTratamientoDeBocaYUnoPorCuadrantes()
        ' LIMPIEZA is saved for the whole mouth with Pieza 0. RASPADO asks for quadrants, and
        ' checking 1 and 3 saves one row for each, with the quadrant as Pieza.
        Elegir("LIMPIEZA", 1)
        PulsarPieza(11)
        Elegir("RASPADO", 0)
        PulsarPieza(11)
        odonto.CheCuad1.Checked = True
        odonto.CheCuad3.Checked = True
        odonto.BtnAceptarCuad.PerformClick()
        Assert.Equal("0101:0,0103:1,0103:3", Valor("SELECT GROUP_CONCAT(Codigo || ':' || Pieza) FROM O_TRATAMIENTOS WHERE Id_tratamiento > 4"))
        Assert.Equal(4, odonto.panBoca.Controls.Count)
    End Sub

    <Fact>
    Public Sub SoloSeVenLasFasesMarcadas()
        odonto.CheFase1.Checked = False
        ' Unchecking phase 1 hides the phase 1 row and leaves phases 4 and 2 in grid order;
        ' unchecking all of them empties the grid.
        Assert.Equal({4, 2}, odonto.DGV.Rows.Cast(Of DataGridViewRow).Select(Function(f) CInt(f.Cells("Fase").Value)))
        odonto.CheFaseTodas.Checked = False
        Assert.Equal(0, odonto.DGV.Rows.Count)
    End Sub

    <Fact>
    Public Sub LaFaseDeLaFilaSeleccionadaCambia()
        SeleccionarFila(2)
        ' A CellClick on the Fase cell of the selected row opens the phase panel; BtnCambioF3
        ' writes phase 3 and hides the panel.
        Lanzar(odonto.DGV, "CellClick", New DataGridViewCellEventArgs(odonto.DGV.Columns("Fase").Index, odonto.DGV.SelectedRows(0).Index))
        odonto.BtnCambioF3.PerformClick()
        Assert.Equal(3L, Valor("SELECT Fase FROM O_TRATAMIENTOS WHERE Id_tratamiento=2"))
        Assert.False(odonto.PanCambioFaseDGV.Visible)
    End Sub

    <Fact>
    Public Sub UnTratamientoFacturadoNoSeBorra()
        SeleccionarFila(3)
        ' Treatment 3 was given a document in the constructor, so its deletion is refused with a
        ' message and the row stays.
        odonto.BtnBorrar.PerformClick()
        Assert.Equal(1L, Valor("SELECT COUNT(*) FROM O_TRATAMIENTOS WHERE Id_tratamiento=3"))
        Assert.StartsWith("HAY TRATAMIENTOS FACTURADOS", odonto.LabelMensajin.Text)
    End Sub

    <Fact>
    Public Sub ArcadaYRaicesSegunElNumeroDeLaPieza()
        ' The first digit decides the arch: 1, 2, 5 and 6 are upper teeth, 3, 4, 7 and 8 lower,
        ' for both permanent and primary teeth.
        Assert.All({18, 11, 21, 28, 55, 65}, Sub(n) Assert.True(odonto.EsPiezaSuperior(n)))
        Assert.All({48, 41, 31, 38, 85, 75}, Sub(n) Assert.False(odonto.EsPiezaSuperior(n)))
        ' incisor, canine, upper and lower first premolar, upper and lower molar, primary canine and molars
        Assert.Equal({1, 1, 2, 1, 3, 2, 1, 3, 2}, {11, 43, 24, 34, 16, 46, 53, 64, 85}.Select(AddressOf odonto.NumeroRaicesPieza))
    End Sub
End Class
