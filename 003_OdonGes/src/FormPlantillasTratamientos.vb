' Maintains the treatment catalogue: groups shown in DGVgrupos and their treatments (subgroups) in
' DGVsubGrupos, both bound to the tables O_TRATAMIENTOS_GRUPOS and O_TRATAMIENTOS_SUBGRUPOS held
' in the shared dataset claseBD.dsBD. Load builds the grid columns by hand, reads both tables and
' shows only the current group's treatments through a DataView built by FiltrarSubgrupos, which
' group clicks, the search grid and both edit panels also use to refresh the treatment grid. The
' group and treatment panels add or change rows only in the in-memory tables, and
' HabilitarInterfaz disables the rest of the form while a panel is open. ControlDeCambios writes
' pending row changes to the database when the form closes or before an export. The export sends
' every treatment with its prices to the billing application through ClassAlmacen.
Imports GesFacProMini

Public Class FormPlantillasTratamientos
    ' ----------------------------------------------------------------------------------------------------
    Private claseBD As New ClassBD
    Private OmitirEjecucionCodigo As Boolean = False       ' Cuando modificamos algun elemento de interfaz que no queremos que salte el codigo
    ''' <summary>
    ''' Key (C_SubGrupo) of the treatment loaded into the edit panel. The accept step finds the row
    ''' by this value, so it must not change while the panel is open. It is reset to "" when the
    ''' panel closes or another group is clicked.
    ''' </summary>
    Private Property CodigoTratamientoOld As String = ""

    ' Una vez realizados los cambios, los enviamos a la BD
    Private Function ActualizarTratamientosBD(cambiosGrupos As Boolean, cambiosTratamientos As Boolean) As Boolean
        Dim resp As Boolean = False
        ' The wait cursor covers both saves and is restored before returning.
        Me.Cursor = Cursors.WaitCursor
        If cambiosGrupos Then
            claseBD.comandoSql = "SELECT * FROM O_TRATAMIENTOS_GRUPOS"
            resp = claseBD.GrabaConjuntoRegistros("O_TRATAMIENTOS_GRUPOS",
                                                    claseBD.comandoSql,
                                                    Nothing,
                                                    "ACTUALIZAR",
                                                    True,
                                                    True,
                                                    False,
                                                    False,
                                                    False,
                                                    claseBD.dsBD)
        End If

        If cambiosTratamientos Then
            claseBD.comandoSql = "SELECT * FROM O_TRATAMIENTOS_SUBGRUPOS"
            resp = claseBD.GrabaConjuntoRegistros("O_TRATAMIENTOS_SUBGRUPOS",
                                                    claseBD.comandoSql,
                                                    Nothing,
                                                    "ACTUALIZAR",
                                                    True,
                                                    True,
                                                    False,
                                                    False,
                                                    False,
                                                    claseBD.dsBD)
        End If

        Me.Cursor = Cursors.Default
        Return resp
    End Function

    ''' <summary>
    ''' Runs the change check with its questions enabled. The result is ignored and closing is never
    ''' cancelled, so pending edits are saved, and export is offered, before the window goes away.
    ''' </summary>
    Private Sub FrmPlantillasTratamientos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ControlDeCambios(False)
    End Sub

#Region "Comprobacion de cambios en las plantillas"
    ''' <summary>
    ''' Detects pending edits with DataTable.GetChanges, which returns Nothing when a table has no
    ''' added, modified or deleted rows. Edits typed directly into the group name cells count too,
    ''' because that column is bound and editable. Returns True whenever either table had changes,
    ''' whether or not the save then succeeded. Both tables must already be loaded in dsBD.
    ''' </summary>
    Private Function ControlDeCambios(evitar As Boolean) As Boolean
        ' Evitar =True indica que se evitan las comprobaciones y preguntas
        Dim hayCambios As Boolean = False
        Dim DsEnviarGrupos As New DataTable
        Dim DsEnviarSubGrupos As New DataTable
        Dim bCambiosGrupos As Boolean = False
        Dim bCambiosSubgrupos As Boolean = False

        Using DsEnviarGrupos
            DsEnviarGrupos = claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS").GetChanges
            If DsEnviarGrupos IsNot Nothing Then
                bCambiosGrupos = True
            End If
        End Using

        Using DsEnviarSubGrupos
            DsEnviarSubGrupos = claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").GetChanges
            If DsEnviarSubGrupos IsNot Nothing Then
                bCambiosSubgrupos = True
            End If
        End Using

        If bCambiosGrupos Or bCambiosSubgrupos Then
            hayCambios = True
            ' The reload and any export question happen only after a successful save.
            If ActualizarTratamientosBD(bCambiosGrupos, bCambiosSubgrupos) Then
                ' Recargamos los grupos y subgrupos
                CargarTratamientos()
                ' Preguntamos si desea sincronizar
                If Not evitar Then
                    ' The question appears only when treatments changed, since only treatment rows
                    ' carry the Importe and PC values that the export reads. Changes to groups
                    ' alone never prompt.
                    If facturacionPresente Then
                        If bCambiosSubgrupos Then
                            If MessageBox.Show(String.Format(
                                          "Han habido cambios en los tratamientos. Especialmente, si afectan a importes, debería exportar a {0}.", nombreAppFacturacion) + vbCrLf +
                                          String.Format("¿Desea exportar ahora esos cambios a {0}?", nombreAppFacturacion),
                                          "Exportar a facturación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                If ExportarCreaGestion() Then
                                    MsgBox(String.Format("Se han exportado satisfactoriamente los tratamientos a {0}.", nombreAppFacturacion), MsgBoxStyle.Information)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return hayCambios
    End Function
#End Region

#Region "Carga interfaz con grupos y subgrupos"
    ''' <summary>
    ''' Order matters here. Columns must exist before binding because AutoGenerateColumns is off,
    ''' and the treatments table must be loaded before FiltrarSubgrupos builds its DataView over it.
    ''' </summary>
    Private Sub FormPlantillasTratamientos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        ' Posiciona la ventana en el angulo superior izquierda
        Me.Left = 0
        Me.Top = 0

        BackColor = My.Settings.ColorFormPrincipal
        ' Only direct children of the form are recolored. Controls nested inside panels keep their
        ' own colors.
        For Each ctl As Control In Me.Controls
            If TypeOf (ctl) Is Label Then
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
            If TypeOf (ctl) Is Panel Then
                ctl.BackColor = My.Settings.ColorPanel
                ctl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        ' Ponemos los colores a los DGV (Un 15% sobre el color del Form)
        Dim ColorDgv As Color = RebajarColor(BackColor, 15)
        DGVgrupos.BackgroundColor = ColorDgv
        DGVsubGrupos.BackgroundColor = ColorDgv
        DGV.BackgroundColor = ColorDgv
        DGVgrupos.ColumnHeadersDefaultCellStyle.BackColor = ColorDgv
        DGVsubGrupos.ColumnHeadersDefaultCellStyle.BackColor = ColorDgv
        DGVgrupos.ColumnHeadersDefaultCellStyle.ForeColor = My.Settings.ColorLabelPrincipal
        DGVsubGrupos.ColumnHeadersDefaultCellStyle.ForeColor = My.Settings.ColorLabelPrincipal
        DGVgrupos.BorderStyle = BorderStyle.None
        DGVsubGrupos.BorderStyle = BorderStyle.None
        DGVgrupos.ScrollBars = ScrollBars.Vertical
        DGVsubGrupos.ScrollBars = ScrollBars.Vertical
        DGVgrupos.EnableHeadersVisualStyles = False
        DGVsubGrupos.EnableHeadersVisualStyles = False
        DGVgrupos.MultiSelect = False
        DGVsubGrupos.MultiSelect = False
        DGVgrupos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DGVsubGrupos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DGVgrupos.AllowUserToResizeRows = False   ' No se puede modificar la altura de las filas
        DGVsubGrupos.AllowUserToResizeRows = False
        DGVgrupos.AllowUserToOrderColumns = False
        DGVgrupos.RowTemplate.Height = 24         ' Altura de las filas
        DGVsubGrupos.RowTemplate.Height = 24
        DGVgrupos.RowHeadersWidth = 24
        DGVsubGrupos.RowHeadersWidth = 24
        DGVgrupos.RowHeadersVisible = False  ' Oculta la columna de encabezados
        DGVsubGrupos.RowHeadersVisible = False

        CrearDGVsubGrupos()
        CrearDGVgrupos()

        ' Blocks DGVgrupos_SelectionChanged while the group grid is bound and its first row is
        ' selected. CargarGrupos sets the flag back to False on its own exit, so the flag is
        ' already clear when the treatments load.
        OmitirEjecucionCodigo = True
        CargarGrupos()
        CargarSubGrupos()
        ' CurrentRow is Nothing when there are no groups, which leaves the treatment grid unbound.
        If Not IsNothing(DGVgrupos.CurrentRow) Then
            FiltrarSubgrupos(DGVgrupos.CurrentRow.Cells("c_grupo").Value)
        End If
        OmitirEjecucionCodigo = False

        ' Both edit panels sit at fixed points over the form. Only the new and edit actions make
        ' them visible.
        PanelGrupo.Location = New System.Drawing.Point(12, 40)
        PanelTratamiento.Location = New System.Drawing.Point(407, 40)

        ' "0" means no color. The group accept step stores a color only when this number is
        ' non-zero.
        LabelGrupoColorCodigo.Text = "0"
        LabelTratamientoImagen.Text = ""
        ComboBoxTratamientoAmbito.SelectedIndex = 0
        LabelTratamientoCodigoGrupo.Text = ""

        If facturacionPresente Then
            BtnExportarCG.Visible = True
        Else
            BtnExportarCG.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Adds Porcentaje percent to each RGB channel and caps it at 255. "/" yields a Double, and
    ''' assigning it to an Integer rounds it. With 15: R=200 gives 200+30=230, R=101 gives 116.15
    ''' and then 116, and R=240 gives 276, capped at 255. The result is built from the three
    ''' channels only.
    ''' </summary>
    Public Function RebajarColor(ColorArebajar As Color, Porcentaje As Integer) As Color
        Dim valorAlfa As Integer = ColorArebajar.A
        Dim rojo As Integer
        Dim verde As Integer
        Dim blue As Integer

        If ColorArebajar.R + (Porcentaje * ColorArebajar.R) / 100 > 255 Then
            rojo = 255
        Else
            rojo = ColorArebajar.R + (Porcentaje * ColorArebajar.R) / 100
        End If

        If ColorArebajar.G + (Porcentaje * ColorArebajar.G) / 100 > 255 Then
            verde = 255
        Else
            verde = ColorArebajar.G + (Porcentaje * ColorArebajar.G) / 100
        End If

        If ColorArebajar.B + (Porcentaje * ColorArebajar.B) / 100 > 255 Then
            blue = 255
        Else
            blue = ColorArebajar.B + (Porcentaje * ColorArebajar.B) / 100
        End If

        Return Color.FromArgb(rojo, verde, blue)
    End Function

    ''' <summary>
    ''' Defines the bound columns by hand. Each DataPropertyName must match a column returned by
    ''' SELECT * on the groups table. Other code looks these columns up by Name with other letter
    ''' cases, such as "c_grupo", and the lookup ignores case.
    ''' </summary>
    Private Sub CrearDGVgrupos()
        DGVgrupos.AutoGenerateColumns = False

        ' Primera columna C_grupo
        Dim col As New DataGridViewTextBoxColumn
        col.Name = "C_grupo"
        col.DataPropertyName = "C_grupo"
        col.HeaderText = "CODIGO"
        col.MaxInputLength = 5
        col.Width = 70
        col.DefaultCellStyle.BackColor = Color.LightGray
        ' The code is the primary key and is only typed in the group panel, so the grid shows it
        ' read-only in gray.
        col.ReadOnly = True
        DGVgrupos.Columns.Add(col)

        ' Segunda columna grupo
        col = New DataGridViewTextBoxColumn
        col.Name = "Grupo"
        col.DataPropertyName = "Grupo"
        col.HeaderText = "GRUPO DE TRATAMIENTO"
        col.MaxInputLength = 46
        ' The name column is editable in the grid itself, and such edits go straight into the
        ' bound row.
        DGVgrupos.Columns.Add(col)

        ' Ultima columna colorGrupo
        col = New DataGridViewTextBoxColumn
        ' Holds the color as an ARGB integer. DGVgrupos_CellPainting shows it as a swatch.
        col.Name = "ColorGrupo"
        col.DataPropertyName = "ColorGrupo"
        col.HeaderText = "C"
        col.MaxInputLength = 10
        col.Width = 30
        DGVgrupos.Columns.Add(col)

        Try
            ' Gives the name column the remaining width. For example, a grid 400 wide gives
            ' 400-70-30-20=280, which keeps 20 pixels free.
            DGVgrupos.Columns("Grupo").Width = DGVgrupos.Width - DGVgrupos.Columns("C_grupo").Width - DGVgrupos.Columns("ColorGrupo").Width - 20
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the treatment grid columns. C_imagen is bound but hidden so the selection handler can
    ''' read the image name from the current row.
    ''' </summary>
    Private Sub CrearDGVsubGrupos()
        DGVsubGrupos.AutoGenerateColumns = False

        ' Imagen
        Dim col As New DataGridViewTextBoxColumn
        col.Name = "C_imagen"
        col.DataPropertyName = "C_imagen"
        col.Visible = False
        DGVsubGrupos.Columns.Add(col)

        ' Primera columna C_subGrupo
        col = New DataGridViewTextBoxColumn
        col.Name = "C_SubGrupo"
        col.DataPropertyName = "C_SubGrupo"
        col.HeaderText = "CODIGO"
        col.MaxInputLength = 5
        col.Width = 70
        col.DefaultCellStyle.BackColor = Color.LightGray
        col.ReadOnly = True
        DGVsubGrupos.Columns.Add(col)

        ' Segunda columna subGrupo
        col = New DataGridViewTextBoxColumn
        col.Name = "SubGrupo"
        col.DataPropertyName = "SubGrupo"
        col.HeaderText = "TRATAMIENTO"
        col.MaxInputLength = 50
        DGVsubGrupos.Columns.Add(col)

        ' Importe
        col = New DataGridViewTextBoxColumn
        col.Name = "Importe"
        col.DataPropertyName = "Importe"
        col.HeaderText = "P.V.P."
        col.MaxInputLength = 7
        col.Width = 70
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DGVsubGrupos.Columns.Add(col)

        ' PC
        col = New DataGridViewTextBoxColumn
        col.Name = "PC"
        col.DataPropertyName = "PC"
        col.HeaderText = "P.C."
        col.MaxInputLength = 7
        col.Width = 70
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DGVsubGrupos.Columns.Add(col)

        col = New DataGridViewTextBoxColumn
        col.Name = "Ambito"
        col.DataPropertyName = "Ambito"
        col.HeaderText = "ÁMBITO"
        col.Width = 70
        col.MaxInputLength = 5
        DGVsubGrupos.Columns.Add(col)

        ' The name column takes what is left. For example, a grid 600 wide gives
        ' 600-70-70-70-70-22=248.
        DGVsubGrupos.Columns("SubGrupo").Width = DGVsubGrupos.Width - DGVsubGrupos.Columns("C_SubGrupo").Width - DGVsubGrupos.Columns("Importe").Width - DGVsubGrupos.Columns("PC").Width - DGVsubGrupos.Columns("Ambito").Width - 22

    End Sub

    ''' <summary>
    ''' Refills the groups table ordered by code and binds both the grid and ComboBoxGrupos to that
    ''' same DataTable. With no groups it empties any loaded treatments so none are listed.
    ''' Otherwise it makes the first row current and shows its name in LabGrupo.
    ''' </summary>
    Private Sub CargarGrupos()
        OmitirEjecucionCodigo = True
        claseBD.comandoSql = "SELECT * FROM O_TRATAMIENTOS_GRUPOS ORDER BY C_Grupo"
        claseBD.EjecutarConsulta(claseBD.dsBD, claseBD.comandoSql, "O_TRATAMIENTOS_GRUPOS", Nothing, False, True)
        DGVgrupos.DataSource = claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS")

        ' Si no hay registros ponemos las etiquetas de codigo y nombre vacios
        If claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS").Rows.Count = 0 Then
            LabGrupo.Text = ""
            ' On the first load, which calls this before the treatments are read, the treatments
            ' table does not exist yet.
            If claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS") IsNot Nothing Then
                If claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").Rows.Count > 0 Then
                    claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").Clear()
                End If
            End If
        Else
            ' Ponemos la primera fila
            DGVgrupos.CurrentCell = DGVgrupos.Rows(0).Cells("c_grupo")
            DGVgrupos.Rows(0).Selected = True
            LabGrupo.Text = DGVgrupos.CurrentRow.Cells("grupo").Value
        End If

        ' Para los combos de grupos
        ComboBoxGrupos.DataSource = claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS")
        ComboBoxGrupos.DisplayMember = "Grupo"
        ComboBoxGrupos.ValueMember = "c_grupo"

        OmitirEjecucionCodigo = False
    End Sub

    ''' <summary>
    ''' Binds a new DataView over the whole treatments table, filtered to one group code and sorted
    ''' by treatment name. Single quotes are doubled so the code is valid inside the RowFilter
    ''' expression: O'B becomes C_grupo='O''B'. With a match the first treatment is selected.
    ''' Without one, the title and preview are cleared.
    ''' </summary>
    Private Sub FiltrarSubgrupos(c_grupo As String)
        Dim dvsubGrupos As DataView = Nothing
        dvsubGrupos = New DataView(claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS"))
        dvsubGrupos.RowFilter = String.Format("C_grupo='{0}'", Replace(c_grupo, "'", "''"))
        dvsubGrupos.Sort = "SubGrupo"

        DGVsubGrupos.DataSource = dvsubGrupos

        If dvsubGrupos.Count > 0 Then
            DGVsubGrupos.CurrentCell = DGVsubGrupos.Rows(0).Cells("c_SubGrupo")
            DGVsubGrupos.Rows(0).Selected = True
            LabSubGrupo.Text = DGVsubGrupos.CurrentRow.Cells("subgrupo").Value
        Else
            ' Ponemos el titulo vacio
            LabSubGrupo.Text = ""
            ' Ponemos la imagen vacia
            PicImagen.Image = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Loads every treatment. Per-group display is done in memory by FiltrarSubgrupos, so no
    ''' further query is needed when switching groups.
    ''' </summary>
    Private Sub CargarSubGrupos()
        claseBD.comandoSql = "SELECT * FROM O_TRATAMIENTOS_SUBGRUPOS"
        claseBD.EjecutarConsulta(claseBD.dsBD, claseBD.comandoSql, "O_TRATAMIENTOS_SUBGRUPOS", Nothing, False, True)
    End Sub

    ''' <summary>
    ''' Restores the cursor that Load set to waiting, once the form is actually displayed.
    ''' </summary>
    Private Sub FormPantillasTratamientos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Header clicks (RowIndex -1) are ignored. A click locks the treatment code box again and
    ''' filters treatments to the clicked group. A Nothing code filters on "0".
    ''' </summary>
    Private Sub DGVgrupos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVgrupos.CellClick
        If e.RowIndex = -1 Then Exit Sub

        ' Reseteamos algunas variables
        CodigoTratamientoOld = ""
        TextBoxTratamientoCodigo.ReadOnly = True

        ' Filtramos los subgrupos por grupo
        If DGVgrupos.CurrentRow.Cells("C_grupo").Value IsNot Nothing Then
            FiltrarSubgrupos(DGVgrupos.CurrentRow.Cells("C_grupo").Value)
        Else
            FiltrarSubgrupos("0")
        End If
    End Sub

    ''' <summary>
    ''' A non-null, non-zero ColorGrupo cell is painted entirely in its ARGB color, text and
    ''' selection included, so the number is hidden and only the color shows. Zero or null keeps the
    ''' default style.
    ''' </summary>
    Private Sub DGVgrupos_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DGVgrupos.CellPainting
        If e.RowIndex = -1 Then Exit Sub

        If DGVgrupos.Columns(e.ColumnIndex).Name.ToLower = "colorgrupo" Then
            If Not IsDBNull(e.Value) Then
                If CInt(e.Value) <> 0 Then
                    e.CellStyle.BackColor = Color.FromArgb(e.Value)
                    e.CellStyle.ForeColor = Color.FromArgb(e.Value)
                    e.CellStyle.SelectionForeColor = Color.FromArgb(e.Value)
                    e.CellStyle.SelectionBackColor = Color.FromArgb(e.Value)
                End If
            End If
        End If
    End Sub

    Private Sub DGVgrupos_SelectionChanged(sender As Object, e As EventArgs) Handles DGVgrupos.SelectionChanged
        ' Skipped while CargarGrupos or Load rebind the grid, so LabGrupo is set there directly
        ' instead.
        If OmitirEjecucionCodigo Then Exit Sub

        If DGVgrupos.CurrentRow IsNot Nothing Then
            LabGrupo.Text = DGVgrupos.CurrentRow.Cells("grupo").Value.ToString
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected treatment's name and image. The path is pRutaImagenesOdontograma plus the
    ''' lowercased stored name, with "\" replaced by the platform separator. A null name turns into
    ''' "" through ToString and gets the green placeholder. A name whose file fails to load gets a
    ''' red placeholder naming the file.
    ''' </summary>
    Private Sub DGVSubGrupos_SelectionChanged(sender As Object, e As EventArgs) Handles DGVsubGrupos.SelectionChanged
        If Not IsNothing(DGVsubGrupos.CurrentRow) Then
            LabSubGrupo.Text = DGVsubGrupos.CurrentRow.Cells("subgrupo").Value.ToString
            ' Cargamos la imagen
            If Not String.IsNullOrEmpty(DGVsubGrupos.CurrentRow.Cells("c_imagen").Value.ToString) Then
                Try
                    PicImagen.Image = Image.FromFile((pRutaImagenesOdontograma & DGVsubGrupos.CurrentRow.Cells("c_imagen").Value.ToString.ToLower).Replace("\", IO.Path.DirectorySeparatorChar))
                    ToolTip1.SetToolTip(PicImagen, DGVsubGrupos.CurrentRow.Cells("c_imagen").Value.ToString)
                Catch ex As Exception
                    PicImagen.Image = Nothing
                    Dim bmp As New Bitmap(PicImagen.Width, PicImagen.Height)
                    Dim g As Graphics = Graphics.FromImage(bmp)
                    Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    g.FillRectangle(Brushes.Red, rect)
                    Dim fuenteTexto As New Font("arial", 14, FontStyle.Bold)
                    g.DrawString("NO ENCONTRADO: " & DGVsubGrupos.CurrentRow.Cells("c_imagen").Value.ToString, fuenteTexto, Brushes.White, rect)
                    PicImagen.Image = bmp
                End Try

            Else
                SinImagen()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Replaces the preview with a green bitmap the size of PicImagen that reads "SIN IMAGEN".
    ''' </summary>
    Private Sub SinImagen()
        PicImagen.Image = Nothing

        Dim bmp As New Bitmap(PicImagen.Width, PicImagen.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.FillRectangle(Brushes.Green, rect)
        Dim fuenteTexto As New Font("arial", 14, FontStyle.Bold)
        g.DrawString("SIN IMAGEN", fuenteTexto, Brushes.White, rect)
        PicImagen.Image = bmp
    End Sub

#End Region

#Region "Búsqueda de tratamientos"
    Private Sub TexBuscar_KeyUp(sender As Object, e As KeyEventArgs) Handles TexBuscar.KeyUp
        If e.KeyCode = Keys.Enter Then
            If TexBuscar.Text.Trim.Length > 0 Then
                claseBD.comandoSql = "SELECT O_TRATAMIENTOS_GRUPOS.C_grupo, O_TRATAMIENTOS_SUBGRUPOS.C_SubGrupo, O_TRATAMIENTOS_SUBGRUPOS.SubGrupo"
                claseBD.comandoSql += " FROM O_TRATAMIENTOS_GRUPOS INNER JOIN"
                claseBD.comandoSql += " O_TRATAMIENTOS_SUBGRUPOS ON O_TRATAMIENTOS_GRUPOS.C_grupo = O_TRATAMIENTOS_SUBGRUPOS.C_Grupo"
                claseBD.comandoSql += " WHERE O_TRATAMIENTOS_GRUPOS.C_grupo LIKE @p1"
                claseBD.comandoSql += " OR O_TRATAMIENTOS_SUBGRUPOS.C_SubGrupo LIKE @p1"
                claseBD.comandoSql += " OR O_TRATAMIENTOS_SUBGRUPOS.SubGrupo LIKE @p1"

                claseBD.listaParametros = New Dictionary(Of String, Object)
                claseBD.listaParametros.Add("@p1", TexBuscar.Text & "%")

                Dim DsBusqueda As New DataTable
                Using DsBusqueda
                    DsBusqueda = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)
                    DGV.DataSource = DsBusqueda
                End Using

                ' The result columns are generated on binding, so they can only be formatted
                ' afterwards. C_grupo is hidden but kept for DGV_CellClick.
                DGV.Columns("C_grupo").Visible = False
                DGV.Columns("C_SubGrupo").Width = 60
                DGV.Columns("SubGrupo").Width = DGV.Width - DGV.Columns("C_SubGrupo").Width - 2
            Else
                DGV.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves both grids to the clicked search result. It selects the group row with the same code,
    ''' filters treatments to that group, then selects the treatment by code. The filter must come
    ''' before the treatment search because the treatment grid only holds the current group's rows.
    ''' </summary>
    Private Sub DGV_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV.CellClick
        If IsNothing(DGV.CurrentRow) Then Exit Sub

        For Each row As DataGridViewRow In DGVgrupos.Rows
            If row.Cells("c_grupo").Value.ToString = DGV.CurrentRow.Cells("c_grupo").Value.ToString Then
                DGVgrupos.CurrentCell = row.Cells("c_grupo")
                row.Selected = True
                Exit For
            End If
        Next
        System.Windows.Forms.Application.DoEvents()  ' DE NO PONER ESTO el código no sigue

        ' Hace el filtro del DGVsubGrupos y nos obliga a buscar (en este caso)
        FiltrarSubgrupos(DGV.CurrentRow.Cells("c_grupo").Value.ToString)

        For Each row As DataGridViewRow In DGVsubGrupos.Rows
            If row.Cells("c_subgrupo").Value.ToString = DGV.CurrentRow.Cells("c_subgrupo").Value.ToString Then
                DGVsubGrupos.CurrentCell = row.Cells("c_subgrupo")
                row.Selected = True
                Exit For
            End If
        Next
    End Sub
#End Region

#Region "Exportar tratamientos a creagestión"
    ''' <summary>
    ''' Exports only when billing is present. Otherwise it returns False and no message is shown.
    ''' </summary>
    Private Function ExportarCreaGestion() As Boolean
        Dim bResp As Boolean = False

        If facturacionPresente Then
            Me.Cursor = Cursors.WaitCursor
            bResp = ActualizarTratamientoEnCreaGestion()
            Me.Cursor = Cursors.Default
        End If

        Return bResp
    End Function

    ''' <summary>
    ''' First saves pending edits silently through ControlDeCambios(True). If there were changes,
    ''' the export follows directly. Otherwise the user is asked whether to export anyway.
    ''' </summary>
    Private Sub BtnExportarCG_Click(sender As Object, e As EventArgs) Handles BtnExportarCG.Click
        Dim evitarSig As Boolean = False

        ' Controlamos si han habido cambios
        If ControlDeCambios(True) Then
            evitarSig = True
        Else
            ' Preguntamos si desea sincronizar
            If MessageBox.Show(
                                "No hay cambios que exportar." & vbCrLf &
                                "¿Desea de todas formas exportar?",
                                "Exportar a facturación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                evitarSig = True
            End If
        End If

        If evitarSig Then
            If ExportarCreaGestion() Then
                MsgBox(String.Format("Se han exportado satisfactoriamente los tratamientos a {0}.", nombreAppFacturacion), MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads every treatment with its group name, code, name, Importe and PC. The inner join leaves
    ''' out treatments whose group code matches no group. The rows go to
    ''' ClassAlmacen.ActualizaAlmacenDesdeTratamientos. Returns True only when rows exist and that
    ''' call reports success.
    ''' </summary>
    Private Function ActualizarTratamientoEnCreaGestion() As Boolean
        Dim bRespActualizarCG As Boolean = False

        claseBD.comandoSql = "SELECT O_TRATAMIENTOS_GRUPOS.Grupo," &
            "O_TRATAMIENTOS_SUBGRUPOS.C_SubGrupo,O_TRATAMIENTOS_SUBGRUPOS.SubGrupo," &
            "O_TRATAMIENTOS_SUBGRUPOS.Importe,O_TRATAMIENTOS_SUBGRUPOS.PC " &
            "FROM O_TRATAMIENTOS_SUBGRUPOS" &
            " INNER JOIN O_TRATAMIENTOS_GRUPOS ON O_TRATAMIENTOS_SUBGRUPOS.C_Grupo=O_TRATAMIENTOS_GRUPOS.C_grupo"

        claseBD.tResp = New DataTable

        claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, Nothing, False, False)

        If claseBD.tResp IsNot Nothing AndAlso claseBD.tResp.Rows.Count > 0 Then
            Dim clase As New ClassAlmacen
            If clase.ActualizaAlmacenDesdeTratamientos(claseBD.tResp) Then bRespActualizarCG = True
        End If

        Return bRespActualizarCG  ' Actualizado satisfactoriamente
    End Function

#End Region

#Region "Panel de Edición de grupos"
    ''' <summary>
    ''' Locks the rest of the form and opens the group panel with empty fields.
    ''' </summary>
    Private Sub ButtonNuevoGrupo_Click(sender As Object, e As EventArgs) Handles ButtonNuevoGrupo.Click
        HabilitarInterfaz("DESHABILITAR")
        PanelGrupo.Visible = True
        PreparaInterfazPanelGrupo("NUEVO")
    End Sub

    ''' <summary>
    ''' Keeps the chosen color both as the swatch and as its ARGB integer in text. The accept step
    ''' converts that text back to a number. Cancel keeps the previous color.
    ''' </summary>
    Private Sub LabelGrupoColor_Click_1(sender As Object, e As EventArgs) Handles LabelGrupoColor.Click
        If ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            LabelGrupoColor.BackColor = ColorDialog1.Color
            LabelGrupoColorCodigo.Text = ColorDialog1.Color.ToArgb.ToString
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        SalirPanelGrupo()
    End Sub

    ''' <summary>
    ''' Validates the panel and writes the group only into dsBD. The database is updated later by
    ''' ControlDeCambios. Code and name are trimmed and uppercased. The mode is read from the panel
    ''' title set by PreparaInterfazPanelGrupo.
    ''' </summary>
    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        Dim c_grupo As String = UCase(Trim(TextBoxGrupoCodigo.Text))
        Dim grupo As String = UCase(Trim(TextBoxGrupoNombre.Text))
        ' The label text is converted implicitly. It is always "0" or a ToArgb value written by
        ' this form.
        Dim colorgrupo As Integer = LabelGrupoColorCodigo.Text

        If String.IsNullOrEmpty(c_grupo) Then
            MsgBox("No puede dejar en blanco el código del grupo.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If String.IsNullOrEmpty(grupo) Then
            MsgBox("No puede dejar en blanco el nombre del grupo.", MsgBoxStyle.Information)
            Exit Sub
        End If

        If LabelTituloPanelGrupo.Text = "Nuevo grupo de tratamientos" Then
            If String.IsNullOrEmpty(grupo) Then
                MsgBox("No puede dejar en blanco el código del grupo.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Rows.Find searches by the table's primary key, so a code already present is rejected
            ' before the insert.
            If claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS").Rows.Find(c_grupo) IsNot Nothing Then
                MsgBox("Se ha encontrado un grupo con el mismo código.", MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                Dim Row As DataRow = claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS").NewRow
                Row("C_grupo") = c_grupo
                Row("Grupo") = grupo
                ' A zero color leaves ColorGrupo null on the new row.
                If colorgrupo <> 0 Then
                    Row("ColorGrupo") = colorgrupo
                End If
                claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS").Rows.Add(Row)

                If MsgBox("Grupo insertado satisfactoriamente." & vbNewLine & "¿Desea introducir otro grupo?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    PreparaInterfazPanelGrupo("NUEVO")
                Else
                    SalirPanelGrupo()
                End If
            End If
        Else
            ' In edit mode the code box is read-only, so c_grupo is still the row's key. A zero
            ' color leaves the stored color unchanged, so editing can set a color but not remove
            ' it. If the row is not found, the panel stays open.
            Dim Row As DataRow = claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS").Rows.Find(c_grupo)
            If Row IsNot Nothing Then
                Row("Grupo") = grupo
                If colorgrupo <> 0 Then
                    Row("ColorGrupo") = colorgrupo
                End If
                SalirPanelGrupo()
            End If
        End If
    End Sub

    ''' <summary>
    ''' "NUEVO" clears every field. Any other value switches to edit mode, locks the code and keeps
    ''' the values EditarGrupo already filled in.
    ''' </summary>
    Private Sub PreparaInterfazPanelGrupo(operacion As String)
        If operacion = "NUEVO" Then
            LabelTituloPanelGrupo.Text = "Nuevo grupo de tratamientos"
            TextBoxGrupoCodigo.Text = ""
            TextBoxGrupoCodigo.ReadOnly = False
            TextBoxGrupoCodigo.BackColor = Color.White
            TextBoxGrupoNombre.Text = ""
            LabelGrupoColor.BackColor = Color.White
            LabelGrupoColorCodigo.Text = "0"
            TextBoxGrupoCodigo.Focus()
        Else
            LabelTituloPanelGrupo.Text = "Editando grupo de tratamientos"
            TextBoxGrupoCodigo.ReadOnly = True
            TextBoxGrupoCodigo.BackColor = Color.LightGray
            TextBoxGrupoNombre.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closes the group panel. It unlocks the form, rebinds the grid and always returns to the
    ''' first group, refiltering its treatments. It does not return to the group that was edited.
    ''' </summary>
    Private Sub SalirPanelGrupo()
        HabilitarInterfaz("HABILITAR")

        ' Recargamos el DGV 
        DGVgrupos.DataSource = claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS")
        If claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS").Rows.Count > 0 Then
            DGVgrupos.CurrentCell = DGVgrupos.Rows(0).Cells("C_grupo")
            DGVgrupos.Rows(0).Selected = True
            FiltrarSubgrupos(DGVgrupos.Rows(0).Cells("C_grupo").Value.ToString)
        End If

        PanelGrupo.Visible = False
    End Sub

    Private Sub DGVgrupos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVgrupos.CellDoubleClick
        ' Header double-clicks are ignored.
        If e.RowIndex = -1 Then Exit Sub

        EditarGrupo()
    End Sub

    Private Sub ButtonEditarGrupo_Click(sender As Object, e As EventArgs) Handles ButtonEditarGrupo.Click
        EditarGrupo()
    End Sub

    ''' <summary>
    ''' Acts only when a group row is selected. It copies the current row into the panel, and a null
    ''' color is shown as white with code "0".
    ''' </summary>
    Private Sub EditarGrupo()
        Dim dgvGrupo As DataGridView = DGVgrupos
        If dgvGrupo.SelectedRows.Count > 0 Then
            HabilitarInterfaz("DESHABILITAR")
            PanelGrupo.Visible = True
            TextBoxGrupoCodigo.Text = dgvGrupo.CurrentRow.Cells("c_grupo").Value.ToString
            TextBoxGrupoNombre.Text = dgvGrupo.CurrentRow.Cells("Grupo").Value.ToString
            If IsDBNull(dgvGrupo.CurrentRow.Cells("colorgrupo").Value) Then
                LabelGrupoColor.BackColor = Color.White
                LabelGrupoColorCodigo.Text = "0"
            Else
                LabelGrupoColor.BackColor = Color.FromArgb(dgvGrupo.CurrentRow.Cells("colorgrupo").Value)
                LabelGrupoColorCodigo.Text = dgvGrupo.CurrentRow.Cells("colorgrupo").Value.ToString
            End If
            PreparaInterfazPanelGrupo("EDICION")
        End If
    End Sub

#End Region

#Region "Panel de edición de tratamientos"
    ''' <summary>
    ''' Needs at least one group. The panel opens for the current group: its code goes into a label,
    ''' and "code::name" goes into TextBoxTratamientoGrupo, which also titles the image selector.
    ''' </summary>
    Private Sub ButtonNuevoTratamiento_Click(sender As Object, e As EventArgs) Handles ButtonNuevoTratamiento.Click
        If claseBD.dsBD.Tables("O_TRATAMIENTOS_GRUPOS").Rows.Count = 0 Then
            MsgBox("Debe crear primero los grupos de tratamientos.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim dgvGrupo As DataGridView = DGVgrupos
        HabilitarInterfaz("DESHABILITAR")
        If Not IsDBNull(dgvGrupo.CurrentRow.Cells("C_grupo").Value) Then
            PanelTratamiento.Visible = True
            LabelTratamientoCodigoGrupo.Text = dgvGrupo.CurrentRow.Cells("C_grupo").Value.ToString
            TextBoxTratamientoGrupo.Text = dgvGrupo.CurrentRow.Cells("C_grupo").Value.ToString & "::" & dgvGrupo.CurrentRow.Cells("Grupo").Value.ToString
            PreparaInterfazPanelTratamiento("NUEVO")
        End If
    End Sub

    ''' <summary>
    ''' In edit mode the preview is loaded from the image name that EditarSubGrupo put into
    ''' LabelTratamientoImagen. Any load failure just empties the preview.
    ''' </summary>
    Private Sub PreparaInterfazPanelTratamiento(operacion As String)
        If operacion = "NUEVO" Then
            LabelTituloPanelTratamiento.Text = "Nuevo tratamiento"
            TextBoxTratamientoCodigo.Text = ""
            TextBoxTratamientoCodigo.ReadOnly = False
            TextBoxTratamientoCodigo.BackColor = Color.White
            TextBoxTratamientoNombre.Text = ""
            TextBoxTratamientoPC.Text = ""
            TextBoxTratamientoPVP.Text = ""
            ComboBoxTratamientoAmbito.SelectedIndex = 0
            LabelTratamientoImagen.Text = ""
            PictureBoxTratamientoImagen.Image = Nothing
            TextBoxTratamientoCodigo.Focus()
        Else
            LabelTituloPanelTratamiento.Text = "Edición tratamiento"
            TextBoxTratamientoCodigo.ReadOnly = True
            TextBoxTratamientoCodigo.BackColor = Color.LightGray
            Try
                If Not String.IsNullOrEmpty(pRutaImagenesOdontograma) And Not String.IsNullOrEmpty(LabelTratamientoImagen.Text) Then
                    PictureBoxTratamientoImagen.Image = Image.FromFile((pRutaImagenesOdontograma & LabelTratamientoImagen.Text.ToLower).Replace("\", IO.Path.DirectorySeparatorChar))
                Else
                    PictureBoxTratamientoImagen.Image = Nothing
                End If

            Catch ex As Exception
                PictureBoxTratamientoImagen.Image = Nothing
            End Try
            TextBoxTratamientoNombre.Focus()
        End If
    End Sub

    Private Sub ButtonCancelarTratamiento_Click(sender As Object, e As EventArgs) Handles ButtonCancelarTratamiento.Click
        ' Returns the treatment grid to the group the panel was opened for.
        SalirPanelTratamiento(LabelTratamientoCodigoGrupo.Text)
    End Sub

    ''' <summary>
    ''' Validates the treatment panel and writes the row only into dsBD. Each failing field is
    ''' marked with ErrorProvider, and the first failure stops the method.
    ''' </summary>
    Private Sub ButtonAceptarTratamiento_Click(sender As Object, e As EventArgs) Handles ButtonAceptarTratamiento.Click
        Dim c_subGrupo As String = ""
        Dim subGrupo As String = ""
        Dim pc As String = ""
        Dim importe As String = ""
        Dim ambito As String = ""
        Dim imagen As String = ""
        Dim codigoGrupo As String = ""
        Dim pc_Num As Single = 0
        Dim importe_num As Single = 0
        Dim cod_GrupoOriginal As String = ""

        c_subGrupo = Trim(TextBoxTratamientoCodigo.Text).ToUpper
        subGrupo = Trim(TextBoxTratamientoNombre.Text).ToUpper
        pc = Trim(TextBoxTratamientoPC.Text)
        importe = Trim(TextBoxTratamientoPVP.Text)
        ' SelectedItem must not be Nothing. Load and the "NUEVO" preparation set index 0 for this.
        ambito = ComboBoxTratamientoAmbito.SelectedItem.ToString
        imagen = LabelTratamientoImagen.Text
        codigoGrupo = LabelTratamientoCodigoGrupo.Text
        cod_GrupoOriginal = ComboBoxGrupos.SelectedValue

        If String.IsNullOrEmpty(c_subGrupo) Then
            Beep()
            ErrorProvider.SetError(TextBoxTratamientoCodigo, "No ha introducido el código del tratamiento.")
            Exit Sub
        End If
        If String.IsNullOrEmpty(subGrupo) Then
            Beep()
            ErrorProvider.SetError(TextBoxTratamientoNombre, "No ha introducido el nombre del tratamiento.")
            Exit Sub
        End If
        ' An empty price leaves pc_Num at 0 and shows "0,00". Otherwise dots become commas and
        ' Single.TryParse uses the current culture. In a comma-decimal culture, "12.5" becomes
        ' "12,5" and parses to 12.5.
        If String.IsNullOrEmpty(pc) Then
            pc = "0.00"
            TextBoxTratamientoPC.Text = "0,00"
        Else
            pc = pc.Replace(".", ",")
            If Not Single.TryParse(pc, pc_Num) Then
                Beep()
                ErrorProvider.SetError(TextBoxTratamientoPC, "El precio de coste no es correcto.")
                Exit Sub
            End If
        End If
        ' Same rules as the cost: an empty PVP stores 0, and dots are read as the decimal comma.
        If String.IsNullOrEmpty(importe) Then
            importe = "0.00"
            TextBoxTratamientoPVP.Text = "0,00"
        Else
            importe = importe.Replace(".", ",")
            If Not Single.TryParse(importe, importe_num) Then
                Beep()
                ErrorProvider.SetError(TextBoxTratamientoPVP, "El precio de venta no es correcto.")
                Exit Sub
            End If
        End If

        If String.IsNullOrEmpty(codigoGrupo) Then
            Beep()
            MsgBox("Falta el grupo al que pertenece el tratamiento.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The mode is told apart by the panel title set in PreparaInterfazPanelTratamiento.
        If LabelTituloPanelTratamiento.Text = "Nuevo tratamiento" Then
            If claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").Rows.Find(c_subGrupo) IsNot Nothing Then
                Beep()
                MsgBox("Se ha encontrado un tratamiento con el mismo código.", MsgBoxStyle.Exclamation)
                Exit Sub
            Else ' insertar el nuevo tratamiento
                Dim Row As DataRow = claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").NewRow
                Row("C_SubGrupo") = c_subGrupo
                Row("SubGrupo") = subGrupo
                ' When the combo's group differs from the group the panel was opened with, the
                ' combo wins and the new treatment is stored in that group.
                If cod_GrupoOriginal <> codigoGrupo Then
                    codigoGrupo = cod_GrupoOriginal
                End If
                Row("C_Grupo") = codigoGrupo   ' Grupo de tratamiento
                Row("Importe") = importe_num
                Row("PC") = pc_Num
                Row("C_imagen") = imagen
                Row("Ambito") = ambito

                claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").Rows.Add(Row)

                If MsgBox("Tratamiento insertado satisfactoriamente." & vbNewLine & "¿Desea introducir otro tratamiento?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    PreparaInterfazPanelTratamiento("NUEVO")
                Else
                    SalirPanelTratamiento(codigoGrupo)
                End If
            End If
        Else
            Dim Row As DataRow = Nothing
            ' Existe el tratamiento que estamos editando
            If CodigoTratamientoOld <> c_subGrupo Then
                Row = claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").Rows.Find(c_subGrupo)

                If Row IsNot Nothing Then
                    MessageBox.Show("El código de tratamiento introducido ya existe. No se puede actualizar el tratamiento", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If
            ' The row is found by the code it had when editing began, so a renamed key can still
            ' be located.
            Row = claseBD.dsBD.Tables("O_TRATAMIENTOS_SUBGRUPOS").Rows.Find(CodigoTratamientoOld)

            If Row IsNot Nothing Then
                If CodigoTratamientoOld <> c_subGrupo Then
                    Row("C_SubGrupo") = c_subGrupo
                End If
                Row("SubGrupo") = subGrupo
                Row("Importe") = importe_num
                Row("PC") = pc_Num
                Row("C_imagen") = imagen
                Row("Ambito") = ambito

                ' The treatment moves to another group only when the combo's group differs from
                ' the panel's group.
                If cod_GrupoOriginal <> codigoGrupo Then
                    codigoGrupo = cod_GrupoOriginal
                    Row("C_Grupo") = codigoGrupo
                End If
                SalirPanelTratamiento(codigoGrupo)
            End If
        End If

        ' Si la imagen existe y tiene texto, la expondremos
        Try
            If Not String.IsNullOrEmpty(pRutaImagenesOdontograma) And Not String.IsNullOrEmpty(LabelTratamientoImagen.Text) Then
                PicImagen.Image = Image.FromFile((pRutaImagenesOdontograma & LabelTratamientoImagen.Text.ToLower).Replace("\", IO.Path.DirectorySeparatorChar))
            Else
                SinImagen()
            End If

        Catch ex As Exception
            SinImagen()
        End Try

        ErrorProvider.Clear()
    End Sub

    ''' <summary>
    ''' Closes the treatment panel: unlocks the form, forgets the edited code, locks the code box
    ''' again, clears errors and filters the grid to the given group.
    ''' </summary>
    Private Sub SalirPanelTratamiento(codigoGrupo As String)
        HabilitarInterfaz("HABILITAR")
        CodigoTratamientoOld = ""
        TextBoxTratamientoCodigo.ReadOnly = True
        ErrorProvider.Clear()
        FiltrarSubgrupos(codigoGrupo)

        PanelTratamiento.Visible = False
    End Sub

    Private Sub TextBoxTratamientoCodigo_TextChanged(sender As Object, e As EventArgs) Handles TextBoxTratamientoCodigo.TextChanged
        Dim SenderText As TextBox = CType(sender, TextBox)
        ' The error mark goes away as soon as the box has text. The name, PVP and PC boxes use the
        ' same rule.
        If SenderText.Text.Length > 0 Then BorrarError(SenderText)
    End Sub

    Private Sub BorrarError(sender As Object)
        Dim SenderText As TextBox = CType(sender, TextBox)
        ' Passing Nothing as the message removes the error icon.
        ErrorProvider.SetError(SenderText, Nothing)
    End Sub

    Private Sub TextBoxTratamientoNombre_TextChanged(sender As Object, e As EventArgs) Handles TextBoxTratamientoNombre.TextChanged
        Dim SenderText As TextBox = CType(sender, TextBox)
        If SenderText.Text.Length > 0 Then BorrarError(SenderText)
    End Sub

    Private Sub TextBoxTratamientoPVP_TextChanged(sender As Object, e As EventArgs) Handles TextBoxTratamientoPVP.TextChanged
        Dim SenderText As TextBox = CType(sender, TextBox)
        If SenderText.Text.Length > 0 Then BorrarError(SenderText)
    End Sub
    Private Sub TextBoxTratamientoPC_TextChanged(sender As Object, e As EventArgs) Handles TextBoxTratamientoPC.TextChanged
        Dim SenderText As TextBox = CType(sender, TextBox)
        If SenderText.Text.Length > 0 Then BorrarError(SenderText)
    End Sub

    ''' <summary>
    ''' Opens FormSelImagenO. An empty NombreImagenRetornada means nothing was chosen. The name is
    ''' stored only if its file loads, and a load failure silently keeps the previous image. When
    ''' nothing was chosen and an image exists, the user decides whether to keep it.
    ''' </summary>
    Private Sub PictureBoxTratamientoImagen_Click(sender As Object, e As EventArgs) Handles PictureBoxTratamientoImagen.Click
        Dim frm As New FormSelImagenO
        frm.Titulo = TextBoxTratamientoGrupo.Text
        frm.ShowDialog()
        If frm.NombreImagenRetornada <> "" Then
            Try
                PictureBoxTratamientoImagen.Image = Image.FromFile((pRutaImagenesOdontograma & frm.NombreImagenRetornada.ToLower).Replace("\", IO.Path.DirectorySeparatorChar))
                LabelTratamientoImagen.Text = frm.NombreImagenRetornada
            Catch ex As Exception
            End Try
        Else
            If Not String.IsNullOrEmpty(LabelTratamientoImagen.Text) Then
                If MessageBox.Show("No ha seleccionado imagen para el tratamiento." + vbNewLine + _
                                   "¿Desea mantener la existente?", "Imagen tratamiento", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    LabelTratamientoImagen.Text = ""
                    PictureBoxTratamientoImagen.Image = Nothing
                End If
            End If
        End If
        ' A form shown with ShowDialog is not disposed on closing, so it is disposed here.
        frm.Dispose()
    End Sub

    Private Sub ButtonEditarTratamiento_Click(sender As Object, e As EventArgs) Handles ButtonEditarTratamiento.Click
        EditarSubGrupo()
    End Sub

    ''' <summary>
    ''' Acts only when a treatment row is selected. CodigoTratamientoOld records the key before any
    ''' change. A null C_imagen leaves LabelTratamientoImagen as it was.
    ''' </summary>
    Private Sub EditarSubGrupo()
        Dim dgvSubgrupo As DataGridView = DGVsubGrupos
        Dim DGVgrupo As DataGridView = DGVgrupos
        If dgvSubgrupo.SelectedRows.Count > 0 Then
            HabilitarInterfaz("DESHABILITAR")
            PanelTratamiento.Visible = True
            CodigoTratamientoOld = dgvSubgrupo.CurrentRow.Cells("C_SubGrupo").Value.ToString
            TextBoxTratamientoCodigo.Text = CodigoTratamientoOld
            TextBoxTratamientoNombre.Text = dgvSubgrupo.CurrentRow.Cells("SubGrupo").Value.ToString
            ' FormatNumber shows two decimals in the current culture and no thousands separator,
            ' e.g. 1234.5 becomes "1234,50", which the accept step parses back.
            TextBoxTratamientoPC.Text = FormatNumber(dgvSubgrupo.CurrentRow.Cells("PC").Value.ToString, 2, , , TriState.False)
            TextBoxTratamientoPVP.Text = FormatNumber(dgvSubgrupo.CurrentRow.Cells("Importe").Value.ToString, 2, , , TriState.False)
            ComboBoxTratamientoAmbito.SelectedItem = dgvSubgrupo.CurrentRow.Cells("Ambito").Value
            If Not IsDBNull(dgvSubgrupo.CurrentRow.Cells("C_imagen").Value) Then
                LabelTratamientoImagen.Text = dgvSubgrupo.CurrentRow.Cells("C_imagen").Value.ToString
            End If
            ' The group is taken from the current group row, since the treatment grid only lists
            ' that group.
            LabelTratamientoCodigoGrupo.Text = DGVgrupo.CurrentRow.Cells("C_grupo").Value.ToString
            TextBoxTratamientoGrupo.Text = DGVgrupo.CurrentRow.Cells("C_grupo").Value.ToString & "::" & DGVgrupo.CurrentRow.Cells("Grupo").Value.ToString
            PreparaInterfazPanelTratamiento("EDICION")
        End If
    End Sub

    Private Sub DGVsubGrupos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVsubGrupos.CellDoubleClick
        EditarSubGrupo()
    End Sub

    ''' <summary>
    ''' Unlocks the code for editing only when no row in O_TRATAMIENTOS uses it. A query that
    ''' returns Nothing counts as in use and shows the warning.
    ''' </summary>
    Private Sub TextBoxTratamientoCodigo_DoubleClick(sender As Object, e As EventArgs) Handles TextBoxTratamientoCodigo.DoubleClick
        Dim resp As Boolean = False
        claseBD.comandoSql = "SELECT TOP 1 Id_tratamiento FROM O_TRATAMIENTOS WHERE Codigo=@pCodigo ORDER BY Id_tratamiento DESC"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@pCodigo", TextBoxTratamientoCodigo.Text)
        claseBD.tResp = New DataTable
        Using claseBD.tResp
            claseBD.tResp = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)
            If claseBD.tResp IsNot Nothing AndAlso claseBD.tResp.Rows.Count = 0 Then
                resp = True
            End If
        End Using
        If resp Then
            TextBoxTratamientoCodigo.BackColor = Color.White
            TextBoxTratamientoCodigo.ReadOnly = False
        Else
            MessageBox.Show("No es posible editar el código de este tratamiento porque ha sido usado en el odontograma.", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
#End Region

#Region "Control de la interfaz para que no nos replandremos"
    ''' <summary>
    ''' "DESHABILITAR" disables the grids, search box and action buttons while a panel is open. Any
    ''' other value enables them all.
    ''' </summary>
    Private Sub HabilitarInterfaz(operacion As String)
        If operacion = "DESHABILITAR" Then
            DGVgrupos.Enabled = False
            DGVsubGrupos.Enabled = False
            TexBuscar.Enabled = False
            ButtonNuevoGrupo.Enabled = False
            ButtonEditarGrupo.Enabled = False
            ButtonNuevoTratamiento.Enabled = False
            ButtonEditarTratamiento.Enabled = False
            BtnExportarCG.Enabled = False
        Else
            DGVgrupos.Enabled = True
            DGVsubGrupos.Enabled = True
            TexBuscar.Enabled = True
            ButtonNuevoGrupo.Enabled = True
            ButtonEditarGrupo.Enabled = True
            ButtonNuevoTratamiento.Enabled = True
            ButtonEditarTratamiento.Enabled = True
            BtnExportarCG.Enabled = True
        End If
    End Sub
#End Region

End Class
