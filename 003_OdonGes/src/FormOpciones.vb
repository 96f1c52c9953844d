' Shows a dialog for managing a list of predefined descriptions stored in the
' OPCIONES_PREDEFINIDAS table, filtered by the Ventana and Campo properties the caller sets. Load
' centres the form, lays out the grid and calls CargarDatos, which queries the table and formats
' the grid. Nuevo and Editar open PanelRegistro; saving goes through SalvarDescripcion and
' deleting through EliminarRegistro, and both then reload the grid. The shared field idOpcion
' decides whether the panel inserts, updates or can delete. Double-clicking a row puts its text in
' ValorRetornado and closes the form.
Imports GesFacProMini

Public Class FormOpciones

    Private _Ventana As String = "" ' Se guarda el nombre del formulario
    Private _Campo As String = "" ' Se guarda el nobre del control.
    Private _Titulo As String = "Opciones" ' Se guarda el titulo del formulario.
    Private _ValorRetornado As String = ""
    Private _LimiteTexto As Integer = 0

    ''' <summary>
    ''' Together with Campo, this picks which rows the form lists, checks for duplicates and
    ''' inserts; both should be set before the form loads, because Load queries with them straight
    ''' away.
    ''' </summary>
    Public Property Ventana As String
        Get
            Return _Ventana
        End Get
        Set(ByVal value As String)
            _Ventana = value
        End Set
    End Property

    Public Property Campo As String
        Get
            Return _Campo
        End Get
        Set(ByVal value As String)
            _Campo = value
        End Set
    End Property

    Public Property Titulo() As String
        Get
            Return _Titulo
        End Get
        Set(ByVal value As String)
            _Titulo = value
        End Set
    End Property

    ''' <summary>
    ''' Stays empty unless a grid row is double-clicked, so an empty value after closing means
    ''' nothing was picked.
    ''' </summary>
    Public Property ValorRetornado() As String
        Get
            Return _ValorRetornado
        End Get
        Set(ByVal value As String)
            _ValorRetornado = value
        End Set
    End Property

    ''' <summary>
    ''' Zero means no limit; any other value caps both the length typed in TextBoxDescripcion and
    ''' the length of the returned description.
    ''' </summary>
    Public Property LimiteTexto() As Integer
        Get
            Return _LimiteTexto
        End Get
        Set(ByVal value As Integer)
            _LimiteTexto = value
        End Set
    End Property

    ''' <summary>
    ''' These query fields are shared by every database method; each method rebuilds comandoSql and
    ''' listaParametros before its call, so none relies on values left by an earlier call.
    ''' </summary>
    Private Tabla As New DataTable
    Private claseBD As New ClassBD
    Private comandoSql As String = ""
    Private listaParametros As Dictionary(Of String, Object) = Nothing
    Private respComando As Integer = 0
    Private respEscalar As Object = Nothing

    Private gridFormateada As Boolean = False

    ''' <summary>
    ''' Zero means the panel is inserting a new record; a positive value is the row being edited or
    ''' deleted, set by EditarRegistro and reset by ButtonNuevo_Click.
    ''' </summary>
    Private idOpcion As Integer = 0 'ID del registro para Aliminar, Modifical y añadir en la BD.

    Private Sub FrmOpciones_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    ''' <summary>
    ''' A positive result from EjecutarComando is taken as success; anything else, including zero
    ''' when no row had that ID, returns False.
    ''' </summary>
    Private Function EliminarRegistro() As Boolean
        '-----
        'Elimina el registro con el "idOpcion" en la base de datos.
        '-----

        comandoSql = "DELETE FROM OPCIONES_PREDEFINIDAS WHERE ID=@ID"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@ID", idOpcion)

        respComando = claseBD.EjecutarComando(ccMain, comandoSql, listaParametros, False)

        If respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks run in order: duplicate count, then insert when idOpcion is 0 or update otherwise,
    ''' returning the first error message found.
    ''' </summary>
    Private Function SalvarDescripcion(ByVal descripcion As String, ByVal grupo As String) As String
        '--------
        ' Añade la descripcion a la base datos, o la actualiza
        ' si "idOpcion" tiene valor. Devulve "OK" si ha realizado
        ' el cambio en la base de datos, de lo contrario devuelve
        ' un mensaje de error.
        '--------


        'Comprobamos si existe la descripción a introcudir
        comandoSql = "SELECT COUNT(Id) FROM OPCIONES_PREDEFINIDAS WHERE" & _
            " (ventana=@ventana) AND (campo=@campo) AND (descripcion=@descripcion) AND (grupo=@grupo)"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@ventana", Ventana)
        listaParametros.Add("@campo", Campo)
        listaParametros.Add("@descripcion", descripcion)
        listaParametros.Add("@grupo", grupo)

        ' When editing, the row's own ID is left out of the count, so saving a row with unchanged
        ' text is not flagged as a duplicate; for example, editing ID 7 with its current text
        ' counts 0 matches.
        If idOpcion > 0 Then
            comandoSql &= " AND (ID<>@ID)"
            listaParametros.Add("@ID", idOpcion)
        End If

        respEscalar = claseBD.EjecutarEscalar(ccMain, comandoSql, listaParametros)
        ' Nothing and the "ERROR" text are tested before CInt, because converting "ERROR" to an
        ' integer would throw.
        If respEscalar Is Nothing Then
            Return "ERROR AL CONSULTAR LA TABLA"
        ElseIf CStr(respEscalar) = "ERROR" Then
            Return "ERROR DE ACCESO A LA BASE DE DATOS"
        ElseIf CInt(respEscalar) > 0 Then
            Return "LA DESCRIPCIÓN QUE DESEA AÑADIR YA EXISTE EN LA BASE DE DATOS"
        End If

        ' The update only changes Descripcion, so the existing row keeps its ventana, campo and
        ' grupo values.
        If idOpcion = 0 Then
            'INSERTAMOS UN NUEVO REGISTRO EN LA TABLA
            comandoSql = "INSERT INTO OPCIONES_PREDEFINIDAS" & _
                " (VENTANA,CAMPO,DESCRIPCION,GRUPO) VALUES (@VENTANA,@CAMPO,@DESCRIPCION,@GRUPO)"
            listaParametros = New Dictionary(Of String, Object)

            listaParametros.Add("@VENTANA", Ventana)
            listaParametros.Add("@CAMPO", Campo)
            listaParametros.Add("@DESCRIPCION", descripcion)
            listaParametros.Add("@GRUPO", grupo)
            'Ejecutamos la instrucción.
            respComando = claseBD.EjecutarComando(ccMain, comandoSql, listaParametros, False)
            If respComando > 0 Then
                Return "OK"
            Else
                Return "ERRRO AL INSERTAR EN REGISTRO EN LA BASE DE DATOS"
            End If
        Else
            'ACTUALIZAMOS EL REGISTRO EXISTENTE.
            comandoSql = "UPDATE OPCIONES_PREDEFINIDAS SET Descripcion=@Descripcion WHERE ID=@ID"
            listaParametros = New Dictionary(Of String, Object)
            'Informamos los parametros y los valores.
            listaParametros.Add("@Descripcion", descripcion)
            listaParametros.Add("@ID", idOpcion)

            respComando = claseBD.EjecutarComando(ccMain, comandoSql, listaParametros, False)
            If respComando > 0 Then
                Return "OK"
            Else
                Return "ERROR AL ACTUALIZA EL REGISTRO EN LA BASE DE DATOS"
            End If
        End If
    End Function

    Private Sub FrmOpciones_Load(sender As System.Object, _
                                 e As System.EventArgs) Handles MyBase.Load

        ' Posiciona la ventana en el centro de la pantalla.
        Dim r As Rectangle = My.Computer.Screen.Bounds
        ' Integer division centres the form on the screen; for example, a 1920x1080 screen and a
        ' 600x400 form give x = 660 and y = 340.
        Dim x As Integer = (r.Width - Me.Width) \ 2
        Dim y As Integer = (r.Height - Me.Height) \ 2
        Me.Location = New System.Drawing.Point(x, y)

        If Titulo <> "" Then Me.Text = Titulo

        'Formateamos al principio la grid
        DGV.Left = 3
        ' The grid fills the form below the search button; with BtnBuscar at Top 10 and Height 23
        ' on a 600x400 form, DGV.Top is 36, its width is 594 and its height is 400 - 4 - 36 = 360.
        DGV.Top = BtnBuscar.Top + BtnBuscar.Height + 3
        DGV.Width = Me.Width - 3 - 3
        DGV.Height = Me.Height - 3 - 1 - DGV.Top

        'Colorea el panel en la selección del color por defecto
        PanelRegistro.Visible = False
        PanelRegistro.BackColor = My.Settings.ColorPanel
        LabelDescripcion.ForeColor = My.Settings.ColorLabelPrincipal

        ' MaxLength is only set when a limit was given, so a limit of 0 leaves the text box at its
        ' default length.
        If LimiteTexto <> 0 Then TextBoxDescripcion.MaxLength = LimiteTexto

        'Cargamos los datos
        CargarDatos(Nothing)
    End Sub

    ''' <summary>
    ''' A null or empty descripcion lists every row for Ventana and Campo, whatever its grupo; any
    ''' other text filters by substring.
    ''' </summary>
    Private Sub CargarDatos(ByVal descripcion As String)
        'Carga los datos en la grid "DGV"

        If String.IsNullOrEmpty(descripcion) Then
            comandoSql = "SELECT ID, Descripcion FROM OPCIONES_PREDEFINIDAS WHERE" & _
                " (ventana=@ventana) AND (campo=@campo)"
            listaParametros = New Dictionary(Of String, Object) From {
                {"@ventana", Ventana},
                {"@campo", Campo}}
        Else
            comandoSql = "SELECT ID, Descripcion FROM OPCIONES_PREDEFINIDAS" & _
                " WHERE (Descripcion LIKE @Descripcion)" & _
                " AND (ventana=@ventana) AND (campo=@campo)"
            listaParametros = New Dictionary(Of String, Object) From {
                {"@Descripcion", String.Format("%{0}%", descripcion)},
                {"@ventana", Ventana},
                {"@campo", Campo}}
        End If

        ' Each call replaces Tabla completely and rebinds it, so the grid shows only the latest
        ' query.
        Tabla = claseBD.EjecutarConsulta(Nothing, comandoSql, Nothing, listaParametros, False, False)
        DGV.DataSource = Tabla
        ' A new table regenerates the columns, so they are formatted after each binding.
        gridFormateada = False

        ' FormateaGrid looks up the columns "ID" and "Descripcion" by name, so both SELECTs must
        ' keep returning those column names.
        If Not gridFormateada AndAlso Tabla IsNot Nothing Then
            FormateaGrid()
        End If
    End Sub

    ''' <summary>
    ''' Makes the grid display-only and hides the ID column, which stays readable from code; it must
    ''' run after binding because columns are found by name. The description column takes the grid
    ''' width minus 16, so a 594-pixel grid gives 578.
    ''' </summary>
    Private Sub FormateaGrid()
        Me.DGV.BorderStyle = Windows.Forms.BorderStyle.None
        Me.DGV.CellBorderStyle = Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DGV.ReadOnly = True
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.RowHeadersVisible = False
        Me.DGV.ColumnHeadersVisible = False
        ' Hace invisible la columna del ID
        DGV.Columns("ID").Visible = False
        ' Amplia la columna 
        DGV.Columns("Descripcion").Width = DGV.Width - 16

        ' Lets Resize know the columns exist before it touches them.
        gridFormateada = True
    End Sub

    ''' <summary>
    ''' Shown fires after Load, so focus goes to the search box once the form is visible.
    ''' </summary>
    Private Sub FrmOpciones_Shown(sender As System.Object, _
                                  e As System.EventArgs) Handles Me.Shown
        TexBuscar.Focus()
    End Sub

    Private Sub DGV_LostFocus(sender As System.Object, _
                               e As System.EventArgs) Handles DGV.LostFocus
        DGV.DefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        CargasDatos()
    End Sub

    ''' <summary>
    ''' Trimming is only used to decide; the untrimmed text is passed on, and text made only of
    ''' spaces shows the full list. Save and delete also call this, so the grid keeps the current
    ''' search after a change.
    ''' </summary>
    Private Sub CargasDatos()
        If TexBuscar.Text.Trim.Length > 0 Then
            CargarDatos(TexBuscar.Text)
        Else
            CargarDatos(Nothing)
        End If
    End Sub

    'AL CAMBIAR EL TAMAÑO DE LA HOJA
    Private Sub FormOpciones_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Cambia el ancho de la celda
        If gridFormateada Then
            ' Resize can fire before the grid has been bound and formatted, when the Descripcion
            ' column does not exist yet.
            DGV.Columns("Descripcion").Width = DGV.Width - 16
        End If
    End Sub

    Private Sub TexBuscar_GotFocus(sender As System.Object, _
                                   e As System.EventArgs) Handles TexBuscar.GotFocus
        TexBuscar.BackColor = Color.Yellow
    End Sub

    Private Sub TexBuscar_LostFocus(sender As System.Object, _
                                    e As System.EventArgs) Handles TexBuscar.LostFocus
        TexBuscar.BackColor = Color.White
    End Sub

    Private Sub TexBuscar_KeyUp(sender As System.Object, _
                                e As System.Windows.Forms.KeyEventArgs) Handles TexBuscar.KeyUp
        ' Enter in the search box does the same as BtnBuscar.
        If e.KeyCode = Keys.Enter Then
            If TexBuscar.Text.Trim.Length > 0 Then
                CargarDatos(TexBuscar.Text)
            Else
                CargarDatos(Nothing)
            End If
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As System.Object, _
                                     e As System.EventArgs) Handles ButtonCancelar.Click
        HabilitarPanelRegistro("DESHABILITAR")
    End Sub

    Private Sub ButtonAceptar_Click(sender As System.Object, _
                                    e As System.EventArgs) Handles ButtonAceptar.Click
        AceptarRegistro()
    End Sub

    ''' <summary>
    ''' The empty check uses the untrimmed length, so text made only of spaces gets through. The
    ''' group is always "TODAS". On success the grid is reloaded and the panel closed; on failure
    ''' the panel stays open with the text, so the user can correct it.
    ''' </summary>
    Private Sub AceptarRegistro()
        '-----
        'Añadimos/actualizamos la descripción a la base de datos
        '-----
        If TextBoxDescripcion.Text.Length = 0 Then
            MsgBox("No ha cumplimentado la descripción.", _
                   MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        'Guardamos el registro en la BD y recogemos e estado
        Dim respInsert As String = SalvarDescripcion(TextBoxDescripcion.Text, _
                                                     "TODAS")
        If respInsert = "OK" Then
            CargasDatos()
            HabilitarPanelRegistro("DESHABILITAR")
        Else
            MsgBox(respInsert, MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Any value other than "HABILITAR" closes the panel. While the panel is open the top panel and
    ''' the grid are disabled, so the selected row cannot change during editing; idOpcion must
    ''' already be set, since it decides whether ButtonBorrar is shown.
    ''' </summary>
    Private Sub HabilitarPanelRegistro(ByVal operacion As String)
        If operacion = "HABILITAR" Then
            PanelRegistro.Visible = True
            PanelUp.Enabled = False
            DGV.Enabled = False
            'Comprueba si es inserción o edición
            If idOpcion > 0 Then
                ButtonBorrar.Visible = True
            Else
                ButtonBorrar.Visible = False
            End If
        Else
            ' Clearing the text here means the next Nuevo starts empty; idOpcion is not reset here
            ' but by ButtonNuevo_Click or EditarRegistro.
            TextBoxDescripcion.Text = ""
            PanelRegistro.Visible = False
            PanelUp.Enabled = True
            DGV.Enabled = True
        End If
    End Sub

    Private Sub ButtonNuevo_Click(sender As System.Object, _
                                  e As System.EventArgs) Handles ButtonNuevo.Click
        '-----
        'Permite la inserción de un nuevo registro
        '-----
        idOpcion = 0
        ' Resetting idOpcion first hides ButtonBorrar and makes SalvarDescripcion insert instead
        ' of update.
        HabilitarPanelRegistro("HABILITAR")
    End Sub

    Private Sub ButtonEditar_Click(sender As System.Object, _
                                   e As System.EventArgs) Handles ButtonEditar.Click
        EditarRegistro()
    End Sub

    Private Sub EditarRegistro()
        '-----
        'Permite la edición del registro seleccionado
        '-----
        If DGV.CurrentRow IsNot Nothing Then
            ' The ID and Descripcion cells are read by the column names the SELECT returns.
            idOpcion = CInt(DGV.CurrentRow.Cells("ID").Value)
            TextBoxDescripcion.Text = CStr(DGV.CurrentRow.Cells("Descripcion").Value)
            HabilitarPanelRegistro("HABILITAR")
        Else
            MsgBox("Seleccione el registro a editar.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub TextBoxDescripcion_GotFocus(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) Handles TextBoxDescripcion.GotFocus
        TextBoxDescripcion.BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxDescripcion_LostFocus(ByVal sender As Object, _
                                             ByVal e As System.EventArgs) Handles TextBoxDescripcion.LostFocus
        TextBoxDescripcion.BackColor = Color.White
    End Sub

    Private Sub TextBoxDescripcion_KeyDown(ByVal sender As Object, _
                                           ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxDescripcion.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the description box saves, the same as ButtonAceptar.
            AceptarRegistro()
        End If
    End Sub

    Private Sub ButtonBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBorrar.Click
        ' ButtonBorrar is only visible when idOpcion is positive, so the delete targets the row
        ' loaded by EditarRegistro. On success the grid is reloaded and the panel closed.
        If MessageBox.Show("¿Desea borrar de la base de datos esta descripción?", _
                           "Confirmar", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If EliminarRegistro() Then
                CargasDatos()
                HabilitarPanelRegistro("DESHABILITAR")
            Else
                MsgBox("No se ha podido borrar la descripción.", MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        If DGV.CurrentRow IsNot Nothing Then
            'Retornamos el valor seleccionado en la grid
            If LimiteTexto <> 0 Then
                ' Mid is 1-based and cuts to LimiteTexto characters; with a limit of 5, "Limpieza"
                ' becomes "Limpi", and shorter texts come back unchanged.
                ValorRetornado = Mid(CStr(DGV.CurrentRow.Cells("Descripcion").Value), 1, LimiteTexto)
            Else
                ValorRetornado = CStr(DGV.CurrentRow.Cells("Descripcion").Value)
            End If
            ' ValorRetornado is set before closing, so it can still be read from the form object
            ' after it closes.
            Me.Close()
        End If
    End Sub

End Class
