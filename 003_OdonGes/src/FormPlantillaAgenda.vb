Imports GesFacProMini

''' <summary>
''' Dialog that creates or edits one appointment-book template. The header goes to AGENDA_PLANTILLAS
''' and the time slots go to AGENDA_PLANTILLA_HORAS. A template is refused when the same person
''' already has another template on any of the chosen days.
''' </summary>
Public Class FormPlantillaAgenda

#Region "Públicas"

    ''' <summary>
    ''' 0 means a new template. Shown loads the stored template only when this is above 0, and
    ''' InsertarPlantilla sets it to the new Id so a second save updates instead of inserting.
    ''' </summary>
    Public plantillaId As Integer = 0

    ''' <summary>
    ''' Set to True after any successful insert or update, so the caller can tell whether something
    ''' was written.
    ''' </summary>
    Public seGrabo As Boolean = False

#End Region

#Region "Privadas"

    'Forzar el formateo de la columnas
    Private gridFormateada As Boolean = False

    'Relación de días en formato castellano/abreviado
    Private htDias1 As Hashtable = Nothing

    'Relación de días en formato abreviado/castellano
    Private htDias2 As Hashtable = Nothing

    ''' <summary>
    ''' Refers to the PLANTILLA_HORAS table of claseBD.dsBD, the same table the grid is bound to.
    ''' </summary>
    Private tPlantilla As DataTable = Nothing

    Private claseBD As ClassBD = Nothing

    'Se pone a True si se pulsó previamente el botón para generar la plantilla de horas
    Private generoPlantilla As Boolean = False

    'Se pone a True cuando cuando hay cambios en el formulario frente a los datos previos de la plantilla
    'implica que hay que generar de nuevo la plantilla antes de grabar los cambios
    Private hayCambios As Boolean = False

    'Para controlar si la plantilla es inicial o se está reestructurando, es decir, si hay 
    'intervalos NO DISPONIBLE
    Private hayIntervaloNoDispobible As Boolean = False

#End Region

#Region "Métodos"

    Private Sub ButtonGenerarPlantilla_Click(sender As Object, e As EventArgs) Handles ButtonGenerarPlantilla.Click

        'La gestión de fechas se realizará sin fechas, solo con horas

        Dim dtDesde As Date = Nothing
        Dim dtHasta As Date = Nothing

        ' Si la hora desde o la hora hasta no son correctas no se cargan las plantillas de horas
        If Not IsDate(TextBoxDesde.Text) Then
            MsgBox("La hora desde no es válida.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Not IsDate(TextBoxHasta.Text) Then
            MsgBox("La hora hasta no es válida.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        dtDesde = CDate(TextBoxDesde.Text)
        dtHasta = CDate(TextBoxHasta.Text)

        ' Si la hora desde es igual  o posterior  a la hora hasta no se cargan las plantillas horas
        If dtDesde >= dtHasta Then
            MsgBox("La hora desde es igual o posterior a la hora hasta.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Confirmation is asked only when slots already exist, because generating discards them,
        ' including any marked unavailable.
        If DgvPlantilla.Rows.Count > 0 Then
            If MessageBox.Show("Al generar la plantilla se procederá a eliminar la estructura actual de la plantilla" & vbCrLf &
                               "¿Desea continuar?",
                               "Generar plantilla",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then

                Exit Sub

            End If
        End If

        ' Vaciar la plantilla de horas y el dataSet
        claseBD.dsBD.Tables("PLANTILLA_HORAS").Clear()

        tPlantilla = claseBD.dsBD.Tables("PLANTILLA_HORAS")

        Dim dtFecha As Date = dtDesde

        Dim drAgenda As DataRow = Nothing

        ' Recorrer desde la hora desde hasta la hora hasta del formulario 
        ' en incrementos del intervalo
        '    Insertar nueva fila en el DtPlantillaHoras con los valores del recorrido
        Do While dtFecha <= dtHasta

            drAgenda = tPlantilla.NewRow
            ' On a new template this is still 0. InsertarPlantilla stamps the real Id before
            ' saving.
            drAgenda.Item("Plantilla_Id") = plantillaId
            ' Hours are stored as short-time text, e.g. 09:15, not as dates.
            drAgenda.Item("Hora") = FormatDateTime(dtFecha, DateFormat.ShortTime)
            drAgenda.Item("Estado") = "Disponible"

            tPlantilla.Rows.Add(drAgenda)

            ' The end hour is included and the last slot is the last one not after it. For
            ' example, 09:00 to 21:00 at 15 minutes gives 49 slots, and 09:00 to 09:50 gives
            ' 09:00, 09:15, 09:30 and 09:45.
            dtFecha = DateAdd(DateInterval.Minute, CInt(ComboBoxIntervalo.SelectedItem), dtFecha)

        Loop

        ' Formateamos el grid y cargamos la página  principal
        FormatearGrid()

        ' Generating clears hayCambios, so ButtonGrabar will let the template be saved.
        generoPlantilla = True
        hayCambios = False

    End Sub

    ''' <summary>
    ''' Needs the columns of PLANTILLA_HORAS, so the table must already be bound to the grid.
    ''' </summary>
    Private Sub FormatearGrid()

        'Para formateas las columnnas de la grid	
        DgvPlantilla.Columns("Id").Visible = False
        DgvPlantilla.Columns("Plantilla_Id").Visible = False

        ' La hora
        DgvPlantilla.Columns("Hora").SortMode = DataGridViewColumnSortMode.NotSortable
        DgvPlantilla.Columns("Hora").ReadOnly = True
        DgvPlantilla.Columns("Hora").DefaultCellStyle.BackColor = Color.LightBlue
        DgvPlantilla.Columns("Hora").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' El estado
        DgvPlantilla.Columns("Estado").SortMode = DataGridViewColumnSortMode.NotSortable
        ' The grid itself is read-only, so states change only through the context menu.
        DgvPlantilla.Columns("Estado").ReadOnly = False
        DgvPlantilla.Columns("Estado").DefaultCellStyle.BackColor = Color.LightGreen
        DgvPlantilla.Columns("Estado").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        'Para establecer el color de fondo de la celda "Estado"
        Dim estado As String = ""

        hayIntervaloNoDispobible = False

        ' También para poner el "Tag" en caso de que esté destacada
        For Each dgvRow As DataGridViewRow In DgvPlantilla.Rows

            estado = dgvRow.Cells("Estado").Value

            Select Case estado

                Case "Disponible"

                    ' The Tag values must match those set by Tsm1_Click and Tsm3_Click.
                    dgvRow.Cells("Estado").Tag = 1

                    dgvRow.Cells("Estado").Style.BackColor = Color.LightGreen

                Case "No disponible"

                    dgvRow.Cells("Estado").Tag = 3

                    dgvRow.Cells("Estado").Style.BackColor = Color.Red

                    'Cuando ya hay algún intervalo "No disponible" se activará el comportamiento
                    hayIntervaloNoDispobible = True

            End Select

        Next

        gridFormateada = True

    End Sub

    Private Sub DgvPlantilla_MouseDown(sender As Object, e As MouseEventArgs) Handles DgvPlantilla.MouseDown

        Dim dataGridView As DataGridView = CType(sender, DataGridView)

        'Si hay alguna fila seleccionada
        If dataGridView.CurrentRow IsNot Nothing Then

            'Y se ha pulsado el botón secundario del ratón
            If e.Button = Windows.Forms.MouseButtons.Right Then

                'Segun haya algún intervalo NO DISPONIBLE o no se activarán las opciones correspondientes 
                'en el menú contextual
                If hayIntervaloNoDispobible Then

                    CmsMain.Items("Tsm1").Enabled = True

                    CmsMain.Items("Tsm3").Enabled = False

                Else

                    CmsMain.Items("Tsm1").Enabled = False

                    CmsMain.Items("Tsm3").Enabled = True

                End If

                'Se asigna el menú contextual
                dataGridView.ContextMenuStrip = CmsMain

            End If

        End If

    End Sub

    Private Sub FormPlantillaAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Modificar el color de fondo del formulario
        Me.BackColor = My.Settings.ColorFormPrincipal

        For Each ctrl As Control In Me.Controls
            ' Los controles "Label" son diferentes al resto de controles por eso se cambia el color teniendo en cuentas sus propiedades
            If TypeOf ctrl Is Label Then
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal

            End If
        Next

        ' Index 2 is the 15-minute interval.
        ComboBoxIntervalo.SelectedIndex = 2

        ' The items are KeyValuePair(Of Integer, String). Key is the person's Id read back through
        ' SelectedValue and cast from SelectedItem when saving.
        ComboBoxOperarios.DataSource = New BindingSource(dicUsuariosAgenda, Nothing)
        ComboBoxOperarios.DisplayMember = "Value"
        ComboBoxOperarios.ValueMember = "Key"

        ' Keys must match the ClbDias item texts exactly for RetornaCadenaDias to find them.
        htDias1 = New Hashtable
        htDias1.Add("Lunes", "L")
        htDias1.Add("Martes", "M")
        htDias1.Add("Miércoles", "X")
        htDias1.Add("Jueves", "J")
        htDias1.Add("Viernes", "V")
        htDias1.Add("Sábado", "S")
        htDias1.Add("Domingo", "D")

        htDias2 = New Hashtable
        htDias2.Add("L", "Lunes")
        htDias2.Add("M", "Martes")
        htDias2.Add("X", "Miércoles")
        htDias2.Add("J", "Jueves")
        htDias2.Add("V", "Viernes")
        htDias2.Add("S", "Sábado")
        htDias2.Add("D", "Domingo")

        ' Created in Load because Shown, which runs after Load, already needs it.
        claseBD = New ClassBD

    End Sub

    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click

        ' ¿Se han modificado los valores de intervalo,desde o hasta despues de la generación de la plantilla de horas?
        If hayCambios Then
            MsgBox("Hay cambios en los parámetros. Genere la plantilla antes de grabarla.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Decides between insert and update. After an insert plantillaId is above 0, so saving
        ' again takes the update path.
        If plantillaId = 0 Then

            InsertarPlantilla()

        Else

            If MessageBox.Show("¿Está seguro que desea actualizar la plantilla?",
                               "Actualizar plantilla",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = DialogResult.Yes Then

                ActualizarPlantilla()

            End If

        End If

    End Sub

    Private Sub ActualizarPlantilla()

        If Not Comprobaciones(plantillaId) Then
            Exit Sub
        End If

        Dim diasCadena As String = RetornaCadenaDias()

        Dim sql As String = ""

        Dim dicParam As Dictionary(Of String, Object) = Nothing

        Dim itemOperario As KeyValuePair(Of Integer, String) = New KeyValuePair(Of Integer, String)

        itemOperario = ComboBoxOperarios.SelectedItem

        sql = "UPDATE AGENDA_PLANTILLAS SET Intervalo=@Intervalo,Desde=@Desde,Hasta=@Hasta,Operario=@Operario,Dias=@Dias,Huecos=@Huecos WHERE Id=@Id;"

        dicParam = New Dictionary(Of String, Object)

        ' The interval list only holds values up to 60, which fit in a Byte.
        dicParam.Add("@Intervalo", CByte(ComboBoxIntervalo.SelectedItem))

        dicParam.Add("@Desde", TextBoxDesde.Text)

        dicParam.Add("@Hasta", TextBoxHasta.Text)

        dicParam.Add("@Operario", itemOperario.Key)

        dicParam.Add("@Dias", diasCadena)

        dicParam.Add("@Huecos", 0)

        dicParam.Add("@Id", plantillaId)

        If claseBD.EjecutarComandoConTrasaccion(sql, False, dicParam, True, False, True, False, False) > 0 Then

            Dim listaParametroCmd = New List(Of ClassBD.EntidadParametro)

            Dim entParametro = New ClassBD.EntidadParametro

            entParametro.parametroNombre = "@Plantilla_Id"

            entParametro.parametroValor = plantillaId.ToString

            entParametro.parametroTipo = DbType.Int32

            listaParametroCmd.Add(entParametro)

            ' After regenerating, the stored slots are deleted and the new rows inserted.
            ' Otherwise only the state changes of the existing rows are written back.
            If generoPlantilla Then
                ' Insertar o borrar e insertar depende si la plantilla se ha generado desde cero o la existe cambios en la estructura

                sql = "DELETE FROM AGENDA_PLANTILLA_HORAS WHERE Plantilla_Id=@Plantilla_Id"

                'hay que borrar todos los registros de la plantilla de horas
                If claseBD.EjecutarEscalarConTransaccion(sql, listaParametroCmd, False, False, True, False, False) <> -1 Then


                    sql = "SELECT * FROM AGENDA_PLANTILLA_HORAS WHERE Plantilla_Id=@Plantilla_Id"

                    'se insertan todos los registros filtrando por nuevo 
                    If claseBD.GrabaConjuntoRegistros("PLANTILLA_HORAS",
                                                       sql,
                                                       listaParametroCmd,
                                                       "INSERTAR",
                                                       False,
                                                       True,
                                                       True,
                                                       True,
                                                       False,
                                                       claseBD.dsBD) Then

                        MsgBox("Plantilla actualizada satisfactoriamente", MsgBoxStyle.Information)

                        seGrabo = True

                        generoPlantilla = False
                        hayCambios = False

                    End If

                End If

            Else

                sql = "SELECT * FROM AGENDA_PLANTILLA_HORAS WHERE Plantilla_Id=@Plantilla_Id"

                'actualizar si el resultado de guardar no lanza un error
                If claseBD.GrabaConjuntoRegistros("PLANTILLA_HORAS",
                                                   sql,
                                                   listaParametroCmd,
                                                   "ACTUALIZAR",
                                                   False,
                                                   True,
                                                   True,
                                                   True,
                                                   False,
                                                   claseBD.dsBD) Then

                    MsgBox("Plantilla actualizada satisfactoriamente", MsgBoxStyle.Information)

                    seGrabo = True

                    generoPlantilla = False
                    hayCambios = False

                End If

            End If

        End If

    End Sub

    Private Sub InsertarPlantilla()

        If Not Comprobaciones(0) Then
            Exit Sub
        End If

        Dim diasCadena As String = RetornaCadenaDias()

        Dim sql As String = ""

        Dim dicParam As Dictionary(Of String, Object) = Nothing

        Dim itemOperario As KeyValuePair(Of Integer, String) = New KeyValuePair(Of Integer, String)

        itemOperario = ComboBoxOperarios.SelectedItem

        sql = "INSERT INTO AGENDA_PLANTILLAS (Intervalo,Desde,Hasta,Operario,Dias,Huecos) VALUES (@Intervalo,@Desde,@Hasta,@Operario,@Dias,@Huecos);"

        dicParam = New Dictionary(Of String, Object)

        dicParam.Add("@Intervalo", CByte(ComboBoxIntervalo.SelectedItem))

        dicParam.Add("@Desde", TextBoxDesde.Text)

        dicParam.Add("@Hasta", TextBoxHasta.Text)

        dicParam.Add("@Operario", itemOperario.Key)

        dicParam.Add("@Dias", diasCadena)

        dicParam.Add("@Huecos", 0)

        Dim resultado As Integer = 0

        ' With a positive result, that value is taken as the new template's Id.
        resultado = claseBD.EjecutarComandoConTrasaccion(sql, True, dicParam, True, False, True, False, False)

        ' Si la plantilla se ha insertado se inserta el detalle
        If resultado > 0 Then

            ' Si se ha insertado la plantilla es que no hay ninguna con los mismos criterios
            ' El  "Id" se usa en las inserciones posteriores para el detalle
            plantillaId = resultado

            ' Formatear la estructura con el "Id" de la plantilla
            For Each dr As DataRow In tPlantilla.Rows

                ' Every slot must carry the new Id before saving, or it would be stored under
                ' Plantilla_Id 0.
                dr.Item("Plantilla_Id") = plantillaId

            Next

            sql = "SELECT * FROM AGENDA_PLANTILLA_HORAS WHERE Plantilla_Id=@Plantilla_Id"

            Dim listaParametroCmd = New List(Of ClassBD.EntidadParametro)

            Dim entParametro = New ClassBD.EntidadParametro

            entParametro.parametroNombre = "@Plantilla_Id"

            entParametro.parametroValor = plantillaId.ToString

            entParametro.parametroTipo = DbType.Int32

            listaParametroCmd.Add(entParametro)

            ' Si el resultado de guardar no lanza un error
            If claseBD.GrabaConjuntoRegistros("PLANTILLA_HORAS",
                                               sql,
                                               listaParametroCmd,
                                               "INSERTAR",
                                               False,
                                               True,
                                               True,
                                               True,
                                               False,
                                               claseBD.dsBD) Then

                MsgBox("Plantilla grabada satisfactoriamente", MsgBoxStyle.Information)

                'para poder actualizar en caso de querer modificar la plantilla
                seGrabo = True

                generoPlantilla = False

                hayCambios = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when a day is checked, the grid has slots and no other template of the
    ''' same person shares a day. A plantillaIdEvitar of 0 checks against every template.
    ''' </summary>
    Private Function Comprobaciones(plantillaIdEvitar As Integer) As Boolean

        'Opción por defecto, es decir, no es posible crear la plantilla
        Dim bPlantillaCreada As Boolean = False

        ' Si no se ha seleccionado días en el "CheckedListBox" salimos
        If ClbDias.CheckedItems.Count = 0 Then

            MsgBox("No ha seleccionado día o días de la plantilla.", MsgBoxStyle.Information)

            Return bPlantillaCreada

        End If

        ' Si no se ha generado algún detalle de la plantilla de horas no se puede guardar la información
        If DgvPlantilla.RowCount = 0 Then

            MsgBox("No ha generado la plantilla.", MsgBoxStyle.Information)

            Return bPlantillaCreada

        End If

        ' ¿Se han modificado los valores de intervalo,desde o hasta despues de la generación de la plantilla de horas?
        If (plantillaId > 0) AndAlso (hayCambios And Not generoPlantilla) Then
            MsgBox("Antes de grabar debe generar la plantilla por cambios en sus parámetros.", MsgBoxStyle.Information)
            Return bPlantillaCreada
        End If

        'En caso de que ya exista una plantilla para el mismo operario y que tenga al menos uno de los días seleccionados
        'quedará prohibido grabar esos mismos valores en otro registro de la tabla AGENDA_PLANTILLAS

        'Necesario para poder saber si hay otra plantilla asociada al mismo operario y al menos uno de los días seleccionados
        'en el formulario
        Dim cadenaDias As String = RetornaCadenaDias()

        'Un arreglo de cadenas con los días seleccionados
        Dim arrayDias As String() = cadenaDias.Split(",")

        'Variable en la que se obtendrá el número de registros correspondientes a plantillas que coincidan con la que se quiere grabar
        Dim resultado As Integer = 0

        'Parámetros necesarios para la consulta en la que se comprobará si existe alguna otra plantilla igual o 
        'con coincidencias con respecto a la que se quiere grabar
        Dim listaParametroCmd As New List(Of ClassBD.EntidadParametro)

        Dim operario As Integer = CInt(ComboBoxOperarios.SelectedValue)

        Dim sqlComprobaPlantillaDuplicada As String = ""

        Dim sqlFiltroDias As String = ""

        Dim entParametro As ClassBD.EntidadParametro = Nothing

        'Para poder realizar la consulta paramatrizada correspondiente que nos ayudará a conocer si existe alguna 
        'plantilla ya dada de alta para el mismo operario y que coincida en alguno de los días con los seleccionados
        'en el formulario actual
        sqlComprobaPlantillaDuplicada = "SELECT COUNT(Id) FROM AGENDA_PLANTILLAS WHERE (Operario=@Operario)"

        entParametro = New ClassBD.EntidadParametro
        entParametro.parametroNombre = "@Operario"
        entParametro.parametroValor = operario.ToString
        entParametro.parametroTipo = DbType.Int32
        listaParametroCmd.Add(entParametro)


        For indice As Integer = 0 To arrayDias.Length - 1

            If indice = 0 Then
                ' For L,X this builds " AND ((Dias LIKE @Dia0) OR (Dias LIKE @Dia1))".
                sqlFiltroDias = String.Format(" AND ((Dias LIKE @Dia{0})", indice)
            Else
                sqlFiltroDias &= String.Format(" OR (Dias LIKE @Dia{0})", indice)
            End If

            entParametro = New ClassBD.EntidadParametro
            entParametro.parametroNombre = String.Format("@Dia{0}", indice)
            ' Every day code is a single distinct letter, so a substring match on the stored list
            ' such as "L,X,V" means the two templates share that day.
            entParametro.parametroValor = String.Format("%{0}%", arrayDias(indice))
            entParametro.parametroTipo = DbType.String
            listaParametroCmd.Add(entParametro)

        Next

        ' This closes the parenthesis opened for the first day. The filter is only well formed
        ' because the check above guarantees at least one checked day.
        sqlComprobaPlantillaDuplicada &= sqlFiltroDias & ")"

        'Si va a ser una actualización de plantilla y el valor de la variable plantillaIdEvitar es mayor de 0,
        'podemos averiguar, antes de actualizar, si ya existe otra plantilla para el mismo operario y con al menos
        'un día en común con la que se está actualizando
        If plantillaIdEvitar > 0 Then

            ' On an update the template's own record is excluded so it does not count as its own
            ' duplicate.
            sqlComprobaPlantillaDuplicada &= " AND (Id<>@Id)"

            entParametro = New ClassBD.EntidadParametro
            entParametro.parametroNombre = "@Id"
            entParametro.parametroValor = plantillaIdEvitar.ToString
            entParametro.parametroTipo = DbType.Int32
            listaParametroCmd.Add(entParametro)

        End If

        sqlComprobaPlantillaDuplicada &= ";"

        resultado = claseBD.EjecutarEscalarConTransaccion(sqlComprobaPlantillaDuplicada, listaParametroCmd, True, True, False, False, False)

        'Se ha encontrado al menos una plantilla ya creada en la que el operario y al menos un día coinciden con los que se
        'están actualmente manejando en el formulario
        If resultado > 0 Then

            Dim itemOperario As KeyValuePair(Of Integer, String) = New KeyValuePair(Of Integer, String)

            itemOperario = ComboBoxOperarios.SelectedItem

            'Estamos intentando crear una plantilla con el mismo operario y al menos un día común respecto a 
            'una plantilla ya creada, por eso nos saltan los mensajes, como no sabemos si va a ser una grabación 
            'o una actualización entonces tenemos que generalizar los mensajes
            MsgBox(String.Format("Se ha encontrado una plantilla asociada al operario {0} y al menos a uno " &
                                 "de los días seleccionados.",
                                 itemOperario.Value),
                   MsgBoxStyle.Critical)

            Return bPlantillaCreada

        ElseIf resultado = -1 Then

            Return bPlantillaCreada

        Else

            bPlantillaCreada = True

            Return bPlantillaCreada

        End If

    End Function

    Private Function RetornaCadenaDias() As String

        Dim cadenaDias As String = ""

        Dim diaCastellano As String = ""

        ' Days are collected in list order, so Monday and Wednesday give "L,X".
        For indice As Byte = 0 To ClbDias.Items.Count - 1

            If ClbDias.GetItemChecked(indice) Then

                ' The lookup uses the list text, so a key in htDias1 that differs from an item
                ' text, accents included, drops that day.
                diaCastellano = htDias1(ClbDias.Items(indice).ToString)

                If Not String.IsNullOrEmpty(diaCastellano) Then

                    If String.IsNullOrEmpty(cadenaDias) Then

                        cadenaDias = diaCastellano

                    Else

                        cadenaDias &= String.Format(",{0}", diaCastellano)

                    End If

                End If

            End If

        Next

        Return cadenaDias

    End Function

    Private Sub FormPlantillaAgenda_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim sql As String = ""

        Dim dicParam As Dictionary(Of String, Object) = Nothing

        Me.Cursor = Cursors.WaitCursor

        ' Si no tenemos "Id" es que estamos creando una nueva plantilla por lo tanto no cargamos  nada
        If plantillaId > 0 Then

            sql = "SELECT * FROM AGENDA_PLANTILLAS WHERE Id=@Id;"
            dicParam = New Dictionary(Of String, Object)
            dicParam.Add("@Id", plantillaId)

            Dim drAgenda As DataRow = claseBD.ObtenerRegistro(ModuleMain.ccMain, sql, dicParam)

            If drAgenda IsNot Nothing Then

                ''No seria necesario realizar el cast porque estoy 100% seguro que me devuelve un string.
                ComboBoxIntervalo.SelectedItem = CType(drAgenda.Item("Intervalo"), String)

                TextBoxDesde.Text = CStr(drAgenda.Item("Desde"))

                TextBoxHasta.Text = CStr(drAgenda.Item("Hasta"))

                ComboBoxOperarios.SelectedValue = CInt(drAgenda("Operario"))

                'Split cojerá lo que he comprobado previamente en select con los campos incluidos, obviamente serán letras
                Dim arrayDias As String() = drAgenda("Dias").ToString.Split(",")

                Dim dia As String = ""

                ' Recorro las cadenas de días obtenidas y marco los items del "CheckListBox"
                For idx As Integer = 0 To arrayDias.Count - 1

                    dia = arrayDias(idx).ToString

                    Select Case dia

                        Case "L"

                            ClbDias.SetItemChecked(0, True)

                        Case "M"

                            ClbDias.SetItemChecked(1, True)

                        Case "X"

                            ClbDias.SetItemChecked(2, True)

                        Case "J"

                            ClbDias.SetItemChecked(3, True)

                        Case "V"

                            ClbDias.SetItemChecked(4, True)

                        Case "S"

                            ClbDias.SetItemChecked(5, True)

                        Case "D"

                            ClbDias.SetItemChecked(6, True)

                    End Select

                Next

            End If

        End If

        ' Cargamos los detalles de la plantilla
        sql = "SELECT * FROM AGENDA_PLANTILLA_HORAS WHERE Plantilla_ID=@Plantilla_ID ORDER BY Hora"
        ' This query also runs for a new template (Id 0, no rows) because it creates the
        ' PLANTILLA_HORAS table with its columns. ButtonGenerarPlantilla clears and fills that
        ' table, and FormatearGrid needs its Id, Plantilla_Id, Hora and Estado columns.
        dicParam = New Dictionary(Of String, Object)
        dicParam.Add("@Plantilla_ID", plantillaId)

        ' Necesario insertar para poder controla las modificaciones del datagridview 
        tPlantilla = claseBD.EjecutarConsulta(claseBD.dsBD, sql, "PLANTILLA_HORAS", dicParam, False, False)

        ' Binding the dataset table means the state changes made through the context menu land in
        ' the rows that are later saved.
        DgvPlantilla.DataSource = claseBD.dsBD.Tables("PLANTILLA_HORAS")

        FormatearGrid()

        ' Filling the text boxes above raises TextChanged, which sets hayCambios, so it is reset
        ' once loading ends.
        hayCambios = False
        generoPlantilla = False

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only on a user change, so selecting the interval from code
    ''' does not mark changes.
    ''' </summary>
    Private Sub ComboBoxIntervalo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxIntervalo.SelectionChangeCommitted

        hayCambios = True

    End Sub

    Private Sub TextBoxDesde_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDesde.TextChanged

        hayCambios = True

    End Sub

    Private Sub TextBoxHasta_TextChanged(sender As Object, e As EventArgs) Handles TextBoxHasta.TextChanged

        hayCambios = True

    End Sub

    Private Sub DgvPlantilla_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvPlantilla.CellDoubleClick

    End Sub

    Private Sub TextBoxDesde_Click(sender As Object, e As EventArgs) Handles TextBoxDesde.Click

        PresentarHora(TextBoxDesde)

    End Sub

    Private Sub PresentarHora(ByRef instanciaText As TextBox)

        UcSeleccionarHora.ObjetoDestino = instanciaText

        ' An empty box opens the picker at 09:00.
        If instanciaText.Text.Length = 0 Then
            ' no se ha entrado hora disponible alguna dentro del formulario
            UcSeleccionarHora.HoraInicial = "09:00"

        Else
            UcSeleccionarHora.HoraInicial = instanciaText.Text

        End If

        ' The picker offers steps of the same length as the slots.
        UcSeleccionarHora.Intervalo = CInt(ComboBoxIntervalo.SelectedItem)


        UcSeleccionarHora.SumarMinuto = False
        UcSeleccionarHora.Ocultar5Minutos = True

        ' Carga el formato de las horas disponibles
        UcSeleccionarHora.Carga()
        ' The picker opens from the centre of the clicked box. The halves are Double values
        ' converted to Integer.
        UcSeleccionarHora.Top = instanciaText.Top + (instanciaText.Height / 2)
        UcSeleccionarHora.Left = instanciaText.Left + (instanciaText.Width / 2)

        'Presenta el control de selección de hora vacío       
        UcSeleccionarHora.Visible = True

    End Sub

    Private Sub TextBoxHasta_Click(sender As Object, e As EventArgs) Handles TextBoxHasta.Click

        PresentarHora(TextBoxHasta)

    End Sub

    Private Sub TextBoxDesde_MouseHover(sender As Object, e As EventArgs) Handles TextBoxDesde.MouseHover

        Me.Cursor = Cursors.Hand

    End Sub

    Private Sub TextBoxHasta_MouseHover(sender As Object, e As EventArgs) Handles TextBoxHasta.MouseHover

        Me.Cursor = Cursors.Hand

    End Sub

    Private Sub TextBoxHasta_MouseLeave(sender As Object, e As EventArgs) Handles TextBoxHasta.MouseLeave

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub TextBoxDesde_MouseLeave(sender As Object, e As EventArgs) Handles TextBoxDesde.MouseLeave

        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "Menús contextuales"

    Private Sub Tsm3_Click(sender As Object, e As EventArgs) Handles Tsm3.Click

        Dim dgv As DataGridView = Me.DgvPlantilla

        hayIntervaloNoDispobible = True

        ' Recorro las filas marcadas para sustituir su estado por "No disponible" y sustituir el color de fondo
        For Each dgvRow As DataGridViewRow In dgv.SelectedRows

            ' This acts on the selected rows, not on the row under the pointer.
            dgvRow.Cells("Estado").Value = "No disponible"

            dgvRow.Cells("Estado").Style.BackColor = Color.Red

            dgvRow.Cells("Estado").Tag = 3

        Next

    End Sub

    Private Sub Tsm1_Click(sender As Object, e As EventArgs) Handles Tsm1.Click

        Dim dgv As DataGridView = Me.DgvPlantilla

        hayIntervaloNoDispobible = False

        ' Recorro todas las filas para sustituir su estado por "Disponible" y sustituir el color de fondo

        For Each dgvRow As DataGridViewRow In dgv.Rows

            dgvRow.Cells("Estado").Value = "Disponible"

            dgvRow.Cells("Estado").Style.BackColor = Color.LightGreen

            dgvRow.Cells("Estado").Tag = 1

        Next

    End Sub

#End Region

End Class
