''' <summary>
''' A Windows Forms dialog lets the user pick a treatment phase and a treatment from treatments
''' grouped by category. On load it styles itself from settings and builds the columns of two grids
''' by hand. It then loads every group and every subgroup through ClassBD into one shared DataSet
''' and shows the subgroups through a DataView filtered by the current group or by search text.
''' Selecting a subgroup row copies its code, name, scope and image name into the public properties
''' and shows its image. The form closes on acceptance only when a phase and a treatment id are set;
''' Cancel clears the properties, so the caller reads them once the form has closed.
''' </summary>
Public Class FormSeleccionadorTratamiento

    ''' <summary>
    ''' Zero means no phase is chosen yet, and SeleccionarTratamiento refuses to close while it
    ''' stays zero; a caller may set it before showing the form to preselect a phase.
    ''' </summary>
    Private _Fase As Byte = 0
    Private _Tratamiento As String = ""
    Private _TratamientoId As String = ""
    Private _Ambito As String = ""
    Private _Imagen As String = ""

    Public Property Fase() As Byte
        Get
            Return _Fase
        End Get
        Set(ByVal value As Byte)
            _Fase = value
        End Set
    End Property

    Public Property Tratamiento() As String
        Get
            Return _Tratamiento
        End Get
        Set(ByVal value As String)
            _Tratamiento = value
        End Set
    End Property

    Public Property TratamientoId() As String
        Get
            Return _TratamientoId
        End Get
        Set(ByVal value As String)
            _TratamientoId = value
        End Set
    End Property

    Public Property Ambito() As String
        Get
            Return _Ambito
        End Get
        Set(ByVal value As String)
            _Ambito = value
        End Set
    End Property

    Public Property Imagen() As String
        Get
            Return _Imagen
        End Get
        Set(ByVal value As String)
            _Imagen = value
        End Set
    End Property

    ''' <summary>
    ''' Its dsBD DataSet is shared state: CargarGrupos and CargarSubGrupos fill it by table name,
    ''' and FiltrarSubgrupos and CargarGrupos read those tables back.
    ''' </summary>
    Dim claseBD As New ClassBD
    ' omitir la ejecucion de lógica en eventos al iniciar el formulario
    Dim OmitirEjecucionCodigo As Boolean = True
    ''' <summary>
    ''' Stays True until the end of Load, so the first subgroup filter never auto-confirms a single
    ''' match and closes the form before it is shown.
    ''' </summary>
    Dim iniciadoForm As Boolean = True

    '********************************************************************************
    '  MENSAJIN
    '********************************************************************************
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)

        ' Disabling and then re-enabling the timer restarts its interval, so a new message gets
        ' the full display time rather than what was left of the previous one.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        ' Color True, the default, paints the message red for errors; False paints it
        ' green-yellow.
        If Color Then LabelMensajin.ForeColor = Drawing.Color.Red Else LabelMensajin.ForeColor = Drawing.Color.GreenYellow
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


    Private Sub CrearDGVgrupos()

        ' Turning off auto-generation means only the columns added below appear, each bound to its
        ' DataTable field through DataPropertyName.
        DgvGrupos.AutoGenerateColumns = False

        'CodigoGrupo
        Dim oCol_c_grupo As New DataGridViewTextBoxColumn()
        oCol_c_grupo.Name = "C_grupo"
        oCol_c_grupo.DataPropertyName = "C_grupo"
        oCol_c_grupo.HeaderText = "ID"
        oCol_c_grupo.Width = 30
        oCol_c_grupo.DefaultCellStyle.BackColor = Color.LightGray
        DgvGrupos.Columns.Add(oCol_c_grupo)

        'Grupo
        Dim oCol_grupo As New DataGridViewTextBoxColumn()
        oCol_grupo.Name = "Grupo"
        oCol_grupo.DataPropertyName = "Grupo"
        oCol_grupo.HeaderText = "GRUPO"
        DgvGrupos.Columns.Add(oCol_grupo)

        'colorGrupo
        Dim oCol_colorGrupo As New DataGridViewTextBoxColumn()
        ' The column is bound to an integer colour value; DgvGrupos_CellPainting turns it into a
        ' solid block of that colour instead of visible text.
        oCol_colorGrupo.Name = "ColorGrupo"
        oCol_colorGrupo.DataPropertyName = "ColorGrupo"
        oCol_colorGrupo.HeaderText = "C"
        oCol_colorGrupo.Width = 30
        DgvGrupos.Columns.Add(oCol_colorGrupo)

        ' The group name column takes the width the other columns leave, minus a 20 pixel margin.
        ' For example, a 300 pixel grid gives 300 - 30 - 30 - 20 = 220. A narrow grid can push the
        ' result below the column's minimum width, which throws, so the Try shows the error
        ' instead.
        Try
            DgvGrupos.Columns("Grupo").Width = DgvGrupos.Width - DgvGrupos.Columns("C_grupo").Width - _
                                                  DgvGrupos.Columns("ColorGrupo").Width - 20
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub CrearDGVsubGrupos()

        DgvSubgrupos.AutoGenerateColumns = False

        'imagen
        Dim oCol_Imagen As New DataGridViewTextBoxColumn()
        ' Hidden columns stay bound, so their values can still be read from the row;
        ' DgvSubgrupos_SelectionChanged reads C_imagen to find the picture.
        oCol_Imagen.Name = "C_imagen"
        oCol_Imagen.DataPropertyName = "C_imagen"
        oCol_Imagen.Visible = False
        DgvSubgrupos.Columns.Add(oCol_Imagen)

        'codigo
        Dim oCol_C_subgrupo As New DataGridViewTextBoxColumn()
        oCol_C_subgrupo.Name = "C_SubGrupo"
        oCol_C_subgrupo.DataPropertyName = "C_SubGrupo"
        oCol_C_subgrupo.HeaderText = "CODIGO"
        oCol_C_subgrupo.Width = 50
        oCol_C_subgrupo.DefaultCellStyle.BackColor = Color.LightGray
        DgvSubgrupos.Columns.Add(oCol_C_subgrupo)

        'subgrupo
        Dim oCol_subgrupo As New DataGridViewTextBoxColumn()
        oCol_subgrupo.Name = "SubGrupo"
        oCol_subgrupo.DataPropertyName = "SubGrupo"
        oCol_subgrupo.HeaderText = "TRATAMIENTO"
        DgvSubgrupos.Columns.Add(oCol_subgrupo)

        'Importe
        Dim oCol_Importe As New DataGridViewTextBoxColumn()
        oCol_Importe.Name = "Importe"
        oCol_Importe.DataPropertyName = "Importe"
        oCol_Importe.Visible = False
        DgvSubgrupos.Columns.Add(oCol_Importe)

        'pc
        Dim oCol_pc As New DataGridViewTextBoxColumn()
        oCol_pc.Name = "PC"
        oCol_pc.DataPropertyName = "PC"
        oCol_pc.Visible = False
        DgvSubgrupos.Columns.Add(oCol_pc)

        'Ambito
        Dim oCol_Ambito As New DataGridViewTextBoxColumn()
        oCol_Ambito.Name = "Ambito"
        oCol_Ambito.DataPropertyName = "Ambito"
        oCol_Ambito.HeaderText = "ÁMBITO"
        oCol_Ambito.Width = 70
        DgvSubgrupos.Columns.Add(oCol_Ambito)

        ' The same fill-the-rest sizing as the group grid with a 22 pixel margin, but without a
        ' Try, so a grid too narrow for the result throws here during Load.
        DgvSubgrupos.Columns("SubGrupo").Width = DgvSubgrupos.Width - DgvSubgrupos.Columns("C_SubGrupo").Width - _
                                              DgvSubgrupos.Columns("Ambito").Width - 22

    End Sub
    Private Sub SeleccionarFase(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles BtnFase1.Click, BtnFase2.Click, BtnFase3.Click, BtnFase4.Click
        ' Each phase button keeps its phase number in Tag; CByte requires a numeric Tag between 0
        ' and 255.
        Dim obt As Button = sender
        Fase = CByte(obt.Tag)
        LabelFaseSeleccionada.BackColor = obt.BackColor
        LabelFaseSeleccionada.Text = obt.Tag
        ' Clearing and focusing the search box lets the user type a treatment right after choosing
        ' a phase.
        TextBoxBusca.Text = ""
        TextBoxBusca.Focus()
    End Sub

    Private Sub FormSeleccionadorTratamiento_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Cursor = Cursors.WaitCursor
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each ob As Control In Me.Controls
            If TypeOf ob Is Label Then
                ob.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ob As Control In PanelUp.Controls
            If TypeOf ob Is Label Then
                ob.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        For Each ob As Control In PanelDown.Controls
            If TypeOf ob Is Label Then
                If ob.Name <> "LabelTratamientoSeleccionado" Then
                    ob.ForeColor = My.Settings.ColorLabelPrincipal
                End If

            End If
        Next

        ' One derived colour serves as both the grid background and the header background, so the
        ' headers blend into the grid.
        Dim colorCabecera As Color = RebajarColor(Me.BackColor, 15)

        DgvGrupos.BackgroundColor = colorCabecera
        DgvSubgrupos.BackgroundColor = colorCabecera

        DgvGrupos.ColumnHeadersDefaultCellStyle.BackColor = colorCabecera
        DgvSubgrupos.ColumnHeadersDefaultCellStyle.BackColor = colorCabecera

        DgvGrupos.ColumnHeadersDefaultCellStyle.ForeColor = My.Settings.ColorLabelPrincipal
        DgvSubgrupos.ColumnHeadersDefaultCellStyle.ForeColor = My.Settings.ColorLabelPrincipal

        DgvGrupos.BorderStyle = BorderStyle.None
        DgvSubgrupos.BorderStyle = BorderStyle.None

        DgvGrupos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        DgvSubgrupos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical

        DgvGrupos.EnableHeadersVisualStyles = False
        DgvSubgrupos.EnableHeadersVisualStyles = False

        DgvGrupos.MultiSelect = False
        DgvSubgrupos.MultiSelect = False
        DgvGrupos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DgvSubgrupos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DgvGrupos.AllowUserToResizeRows = False
        DgvSubgrupos.AllowUserToResizeRows = False

        DgvGrupos.AllowUserToOrderColumns = False

        DgvGrupos.RowTemplate.Height = 24
        DgvSubgrupos.RowTemplate.Height = 24

        DgvGrupos.RowHeadersWidth = 24
        DgvSubgrupos.RowHeadersWidth = 24

        DgvGrupos.RowHeadersVisible = False
        DgvSubgrupos.RowHeadersVisible = False

        ' The columns must exist before CargarGrupos binds data, because it then reads cells by
        ' column name; column lookup by name ignores case, so "c_grupo" finds "C_grupo".
        CrearDGVsubGrupos()
        CrearDGVgrupos()

        OmitirEjecucionCodigo = True

        CargarGrupos()
        CargarSubGrupos()
        ' Subgroups load after groups, so the first filter for the selected group runs here. With
        ' no groups there is no current row, and the subgroup grid stays unbound.
        If Not IsNothing(DgvGrupos.CurrentRow) Then _
            FiltrarSubgrupos(DgvGrupos.CurrentRow.Cells("c_grupo").Value)

        OmitirEjecucionCodigo = False

        ' A phase preset by the caller is shown with the colour of its button; a value above 4
        ' shows the number but keeps the label's existing colour.
        If Fase > 0 Then
            LabelFaseSeleccionada.Text = Fase
            Select Case Fase
                Case 1
                    LabelFaseSeleccionada.BackColor = BtnFase1.BackColor
                Case 2
                    LabelFaseSeleccionada.BackColor = BtnFase2.BackColor
                Case 3
                    LabelFaseSeleccionada.BackColor = BtnFase3.BackColor
                Case 4
                    LabelFaseSeleccionada.BackColor = BtnFase4.BackColor
            End Select
        End If
        TextBoxBusca.Focus()

        ' From now on, a filter that leaves exactly one treatment confirms it at once through
        ' SeleccionarTratamiento.
        iniciadoForm = False

    End Sub

    Private Sub CargarGrupos()
        OmitirEjecucionCodigo = True
        ' EjecutarConsulta leaves the rows in the dsBD table named after the third argument, which
        ' the grid then binds to.
        claseBD.comandoSql = "SELECT * FROM O_TRATAMIENTOS_GRUPOS ORDER BY C_Grupo"
        claseBD.EjecutarConsulta(claseBD.dsBD, claseBD.comandoSql, "O_TRATAMIENTOS_GRUPOS", Nothing, False, True)
        DgvGrupos.DataSource = claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS")

        If claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS").Rows.Count = 0 Then
            LabGrupo.Text = ""
            ' With no groups, any loaded subgroup rows are emptied. The existence check covers the
            ' first load, when the subgroup table has not been created yet.
            If claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS") IsNot Nothing AndAlso claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").Rows.Count > 0 Then claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").Clear()
        Else
            ' Makes the first group current so the header label and the later subgroup filter have
            ' a row to read.
            DgvGrupos.CurrentCell = DgvGrupos.Rows(0).Cells("c_grupo")
            DgvGrupos.Rows(0).Selected = True
            LabGrupo.Text = DgvGrupos.CurrentRow.Cells("grupo").Value
        End If

        OmitirEjecucionCodigo = False
    End Sub
    ''' <summary>
    ''' A non-empty search text overrides the group. For example, "emp" keeps rows whose SubGrupo
    ''' starts with "emp" or whose C_SubGrupo equals "emp", across all groups. Single quotes in the
    ''' search are doubled so the RowFilter expression still parses; the group code is inserted as
    ''' it is.
    ''' </summary>
    Private Sub FiltrarSubgrupos(ByVal c_grupo As String, Optional ByVal tratamiento As String = "")

        Dim Dv As DataView = Nothing
        Dv = New DataView(claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS"))
        If Not String.IsNullOrEmpty(tratamiento) Then
            Dv.RowFilter = String.Format("SubGrupo LIKE '{0}%' OR C_SubGrupo='{0}'", tratamiento.Replace("'", "''"))
        Else
            Dv.RowFilter = String.Format("C_grupo='{0}'", c_grupo)
        End If
        ' Sorting by name makes row 0, which is auto-selected below, the alphabetically first
        ' match.
        Dv.Sort = "SubGrupo"
        DgvSubgrupos.DataSource = Dv
        If Dv.Count > 0 Then
            ' Setting the current cell raises DgvSubgrupos_SelectionChanged, which fills
            ' TratamientoId and the other properties from this row.
            DgvSubgrupos.CurrentCell = DgvSubgrupos.Rows(0).Cells("c_SubGrupo")
            DgvSubgrupos.Rows(0).Selected = True
            LabSubGrupo.Text = DgvSubgrupos.CurrentRow.Cells("subgrupo").Value
            ' A single match after Load counts as the user's choice. SeleccionarTratamiento then
            ' closes the form if a phase is set, or shows a message if not.
            If Dv.Count = 1 And iniciadoForm = False Then
                SeleccionarTratamiento()
            End If
        Else
            ' An empty result clears every output, so a treatment from an earlier filter can no
            ' longer be accepted.
            LabSubGrupo.Text = ""
            LabelTratamientoSeleccionado.Text = ""
            PicImagen.Image = Nothing
            Me.Tratamiento = ""
            TratamientoId = ""
            Ambito = ""
            Imagen = ""
        End If

    End Sub
    Private Sub CargarSubGrupos()
        claseBD.comandoSql = "SELECT * FROM O_TRATAMIENTOS_SUBGRUPOS"
        claseBD.EjecutarConsulta(claseBD.dsBD, claseBD.comandoSql, "O_TRATAMIENTOS_SUBGRUPOS", Nothing, False, True)
    End Sub

    Private Sub FormSeleccionadorTratamiento_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub DgvGrupos_SelectionChanged(ByVal sender As Object, e As EventArgs) Handles DgvGrupos.SelectionChanged
        ' Skips label updates while CargarGrupos or Load are binding the grid.
        If OmitirEjecucionCodigo Then Exit Sub
        If Not DgvGrupos.CurrentRow Is Nothing Then
            LabGrupo.Text = DgvGrupos.CurrentRow.Cells("grupo").Value.ToString
        End If
    End Sub
    Private Sub DgvGrupos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvGrupos.CellClick
        ' RowIndex is -1 for a header click, which must not refilter.
        If e.RowIndex = -1 Then
            Exit Sub
        End If
        ' A missing code filters on "0", which shows only the subgroups whose C_grupo is 0.
        If DgvGrupos.CurrentRow.Cells("C_grupo").Value IsNot Nothing Then
            FiltrarSubgrupos(DgvGrupos.CurrentRow.Cells("C_grupo").Value)
        Else
            FiltrarSubgrupos("0")
        End If

    End Sub
    Private Sub DgvGrupos_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles DgvGrupos.CellPainting
        ' Header cells, DBNull and zero keep the default style. Any other integer is read as ARGB;
        ' for example, -65536 gives opaque red. All four colours are set so the cell stays a solid
        ' swatch whether or not it is selected.
        If e.RowIndex = -1 Then Exit Sub
        If DgvGrupos.Columns(e.ColumnIndex).Name.ToLower = "colorgrupo" Then
            If IsDBNull(e.Value) Then Exit Sub
            If CInt(e.Value) = 0 Then Exit Sub
            e.CellStyle.BackColor = Color.FromArgb(CInt(e.Value))
            e.CellStyle.ForeColor = Color.FromArgb(CInt(e.Value))
            e.CellStyle.SelectionForeColor = Color.FromArgb(CInt(e.Value))
            e.CellStyle.SelectionBackColor = Color.FromArgb(CInt(e.Value))
        End If
    End Sub

    Private Sub DgvSubgrupos_SelectionChanged(ByVal sender As Object, e As EventArgs) Handles DgvSubgrupos.SelectionChanged
        ' The grid has no current row while it is being rebound or when a filter leaves it empty.
        If IsNothing(DgvSubgrupos.CurrentRow) Then Exit Sub

        ' These properties are what the caller reads after the form closes, so they always reflect
        ' the last selected row.
        TratamientoId = DgvSubgrupos.CurrentRow.Cells("C_SubGrupo").Value.ToString
        Tratamiento = DgvSubgrupos.CurrentRow.Cells("SubGrupo").Value.ToString
        Ambito = DgvSubgrupos.CurrentRow.Cells("Ambito").Value.ToString
        Imagen = DgvSubgrupos.CurrentRow.Cells("C_imagen").Value.ToString
        LabSubGrupo.Text = Tratamiento
        LabelTratamientoSeleccionado.Text = Tratamiento

        If Not String.IsNullOrEmpty(Imagen) Then
            Try
                ' The file path is the prefix plus the lowercased image name, with backslashes
                ' turned into the platform separator. For example, "Molar\A.PNG" becomes
                ' "molar/a.png" on a system that uses "/" as the separator.
                PicImagen.Image = Image.FromFile((pRutaImagenesOdontograma & Imagen.ToLower).Replace("\", IO.Path.DirectorySeparatorChar))
                ToolTip1.SetToolTip(PicImagen, Imagen)
            Catch ex As Exception

                ' If loading fails for any reason, a red placeholder naming the missing file is
                ' drawn at the picture box's size.
                PicImagen.Image = Nothing
                Dim bm As New Bitmap(PicImagen.Width, PicImagen.Height)
                Dim g As Graphics = Graphics.FromImage(bm)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Dim rc As New Rectangle(0, 0, bm.Width, bm.Height)
                g.FillRectangle(Brushes.Red, rc)
                Dim f As New Font("arial", 14, FontStyle.Bold)
                g.DrawString("NO ENCONTRADO: " & Imagen, f, Brushes.White, rc)
                PicImagen.Image = bm
                Exit Sub
            End Try
        Else
            SinImagen()
        End If

    End Sub
    ''' <summary>
    ''' Draws a green "SIN IMAGEN" placeholder at the picture box's current size for rows that have
    ''' no image name.
    ''' </summary>
    Private Sub SinImagen()

        PicImagen.Image = Nothing
        Dim bm As New Bitmap(PicImagen.Width, PicImagen.Height)
        Dim g As Graphics = Graphics.FromImage(bm)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim rc As New Rectangle(0, 0, bm.Width, bm.Height)
        g.FillRectangle(Brushes.Green, rc)
        Dim f As New Font("arial", 14, FontStyle.Bold)
        g.DrawString("SIN IMAGEN", f, Brushes.White, rc)
        PicImagen.Image = bm

    End Sub


    Private Sub TextBoxBusca_GotFocus(sender As Object, e As EventArgs) Handles TextBoxBusca.GotFocus
        TextBoxBusca.BackColor = Color.Yellow
    End Sub
    Private Sub TextBoxBusca_LostFocus(sender As Object, e As EventArgs) Handles TextBoxBusca.LostFocus
        TextBoxBusca.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Only Enter starts a search, so typing alone never refilters.
    ''' </summary>
    Private Sub TextBoxBusca_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxBusca.KeyUp
        If e.KeyCode = Keys.Enter Then
            BuscarTratamiento()
        End If
    End Sub

    Private Sub BuscarTratamiento()
        Dim buscar As String = ""
        Me.Cursor = Cursors.WaitCursor
        ' A blank or all-space entry leaves the current filter as it is, but the box is emptied in
        ' both cases.
        buscar = TextBoxBusca.Text.Trim
        If Not String.IsNullOrEmpty(buscar) Then
            FiltrarSubgrupos(String.Empty, buscar)
        End If
        TextBoxBusca.Text = String.Empty
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub ButtonBuscar_Click(sender As Object, e As EventArgs) Handles ButtonBuscar.Click
        BuscarTratamiento()
    End Sub
    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click

        ' Cancel resets every output, so the caller sees Fase 0 and an empty TratamientoId and can
        ' tell that nothing was chosen.
        Fase = 0
        Tratamiento = ""
        TratamientoId = ""
        Ambito = ""
        Imagen = ""
        Me.Close()
    End Sub
    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        SeleccionarTratamiento()
    End Sub
    Private Sub DgvSubgrupos_CellDoubleClick(ByVal sender As Object, e As DataGridViewCellEventArgs) Handles DgvSubgrupos.CellDoubleClick
        ' Ignores double-clicks on the header row.
        If e.RowIndex > -1 Then
            If DgvSubgrupos.CurrentRow Is Nothing Then Exit Sub
            SeleccionarTratamiento()
        End If
    End Sub

    ''' <summary>
    ''' This is the only path that accepts a choice. It checks the phase first, then the treatment
    ''' id, shows a red message and keeps the form open if either is missing, and otherwise closes
    ''' the form with the properties set.
    ''' </summary>
    Private Sub SeleccionarTratamiento()

        If Fase = 0 Then
            Me.Mensajin("NO HA SELECCIONADO LA FASE", True)
            Exit Sub
        End If
        If String.IsNullOrEmpty(TratamientoId) Then
            Me.Mensajin("NO HA SELECCIONADO EL TRATAMIENTO", True)
            Exit Sub
        End If
        Me.Close()

    End Sub

End Class
