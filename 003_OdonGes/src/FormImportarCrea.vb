''' <summary>
''' Imports client records into the patient table in two clicks of one button, and the button's
''' caption decides which step runs. The first click reads every client through a
''' GesFacProMini.ClassBD query. It splits each NombreRazon into given name and surnames in the
''' order the radio buttons choose, and loads the results into tFinal, which is shown in an editable
''' grid. The second click validates the grid rows, deletes all patients and inserts each row,
''' keeping each returned value in the hidden IdPaciente column. It then writes those values back to
''' the matching clients through a second ClassBD object and closes the form.
''' </summary>
Public Class FormImportarCrea
    ''' <summary>
    ''' Holds the rows built by the first click and read by the second. Because the grid is bound to
    ''' it, edits made in the grid land here. It stays Nothing until a first click has built it.
    ''' </summary>
    Private tFinal As DataTable = Nothing
    ''' <summary>
    ''' Runs step one while the caption is "Continuar" and step two otherwise. Step one sets the new
    ''' caption only when at least one row was loaded, so an empty client list leaves the form on
    ''' step one.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Cursor = Cursors.WaitCursor
        ' Declared outside the Try so the handler at the end can close its connection if the
        ' delete or an insert throws.
        Dim ob As ClassBD = Nothing

        Try
            If Button1.Text = "Continuar" Then
                If RadioButton1.Checked Or RadioButton2.Checked Then
                    Dim opcion As String = ""
                    ' RadioButton1 means the name comes first and the surnames after. Any other
                    ' checked state falls to surnames first, so opcion is never empty past this
                    ' line.
                    If RadioButton1.Checked Then opcion = "NOMBRE_APELLIDOS" Else opcion = "APELLIDOS_NOMBRE"

                    If Not String.IsNullOrEmpty(opcion) Then
                        ' Each run of step one builds a new table, replacing any earlier one.
                        tFinal = New DataTable

                        Dim col As DataColumn
                        col = New DataColumn
                        col.ColumnName = "NIF"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "Nombre"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "Apellidos"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "Direccion"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "CPostal"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "Localidad"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "Provincia"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "Telefono"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "Movil"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "CorreoE"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        ' FechaN is text rather than a date so the user can type freely in the
                        ' grid; step two checks it with IsDate before converting it.
                        col = New DataColumn
                        col.ColumnName = "FechaN"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        col = New DataColumn
                        col.ColumnName = "Genero"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        ' CuentaID keeps the client's Id so step two can find which client to
                        ' update; the grid hides it.
                        col = New DataColumn
                        col.ColumnName = "CuentaID"
                        col.DataType = Type.GetType("System.String")
                        tFinal.Columns.Add(col)

                        ' IdPaciente is the only integer column. It stays DBNull until an insert
                        ' in step two returns a value for it.
                        col = New DataColumn
                        col.ColumnName = "IdPaciente"
                        col.DataType = Type.GetType("System.Int32")
                        tFinal.Columns.Add(col)

                        Dim obcf As New GesFacProMini.ClassBD
                        obcf.comandoSql = "SELECT Id, Nif, NombreRazon, Telefono, Movil, Direccion, Localidad, Provincia, Postal, Provincia, Correo, Activo FROM CLIENTES"
                        Using dt As DataTable = obcf.EjecutarConsulta("", "", False, "")
                            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then

                                For Each dr As DataRow In dt.Rows
                                    Dim c As New ClasePaciente
                                    ' Splitting on single spaces means a run of spaces gives empty
                                    ' parts that are counted, so "Ana  López" has three parts with
                                    ' an empty one in the middle.
                                    Dim partesNombre() As String = CStr(dr.Item("NombreRazon")).Trim.Split(" "c)
                                    Dim numPartes As Integer = partesNombre.Length
                                    Dim pApellidos As String = ""
                                    Dim pNombre As String = ""

                                    ' A null text field is read as an empty string. A failure
                                    ' on NombreRazon, read outside this Try, ends the whole load
                                    ' through the outer handler instead.
                                    Try
                                        With c.EntidadPaciente
                                            .PacienteNif = dr.Item("Nif").ToString
                                            If opcion = "NOMBRE_APELLIDOS" Then
                                                ' Name first: one part is the name only, two parts
                                                ' are name and surname, and three parts are a name
                                                ' plus two surnames.
                                                Select Case numPartes
                                                    Case 0
                                                    Case 1
                                                        pNombre = partesNombre(0)
                                                    Case 2
                                                        pApellidos = partesNombre(1)
                                                        pNombre = partesNombre(0)
                                                    Case 3
                                                        pApellidos = String.Format("{0} {1}", partesNombre(1), partesNombre(2))
                                                        pNombre = partesNombre(0)
                                                    Case Else
                                                        ' With four or more parts, the last two are the
                                                        ' surnames and all the parts before them form the
                                                        ' name. For "Ana María López García", posApel2 is 2,
                                                        ' giving the name "Ana María" and the surnames
                                                        ' "López García"; five parts put three words in the
                                                        ' name.
                                                        Dim posApel2 As Integer = numPartes - 2
                                                        For i As Integer = 0 To posApel2 - 1
                                                            If i = 0 Then
                                                                pNombre = partesNombre(i)
                                                            Else
                                                                pNombre &= String.Format(" {0}", partesNombre(i))
                                                            End If
                                                        Next
                                                        For i As Integer = posApel2 To numPartes - 1
                                                            If i = posApel2 Then
                                                                pApellidos = partesNombre(i)
                                                            Else
                                                                pApellidos &= String.Format(" {0}", partesNombre(i))
                                                            End If
                                                        Next
                                                End Select
                                            Else
                                                ' Surnames first: two parts give surname then name,
                                                ' and three give two surnames then name. With four
                                                ' or more, the first two are the surnames and the
                                                ' rest the name, so "López García Ana María" gives
                                                ' surnames "López García" and name "Ana María".
                                                Select Case numPartes
                                                    Case 1
                                                        pNombre = partesNombre(0)
                                                    Case 2
                                                        pApellidos = partesNombre(0)
                                                        pNombre = partesNombre(1)
                                                    Case 3
                                                        pApellidos = String.Format("{0} {1}", partesNombre(0), partesNombre(1))
                                                        pNombre = partesNombre(2)
                                                    Case 0
                                                    Case Else
                                                        pApellidos = String.Format("{0} {1}", partesNombre(0), partesNombre(1))
                                                        For i As Integer = 2 To numPartes - 1
                                                            If i = 2 Then
                                                                pNombre = partesNombre(i)
                                                            Else
                                                                pNombre &= String.Format(" {0}", partesNombre(i))
                                                            End If
                                                        Next
                                                End Select
                                            End If
                                            .PacienteApellidos = pApellidos
                                            .PacienteNombre = pNombre
                                            ' Mid keeps at most the first 45 characters of the
                                            ' address and the first 25 of the province, and
                                            ' returns shorter text unchanged.
                                            .PacienteDireccion = Mid(dr.Item("Direccion").ToString, 1, 45)
                                            .PacienteCpostal = dr.Item("Postal").ToString
                                            .PacienteLocalidad = dr.Item("Localidad").ToString
                                            .PacienteProvincia = Mid(dr.Item("Provincia").ToString, 1, 25)
                                            .PacienteTelefono = dr.Item("Telefono").ToString
                                            .PacienteMovil = dr.Item("Movil").ToString
                                            .PacienteCorreoE = dr.Item("Correo").ToString
                                            ' Every row gets the same birth date and gender "M".
                                            ' Both pass the checks in step two unless the user
                                            ' edits them.
                                            .PacienteFechaN = CDate("01/01/1900")
                                            .PacienteSexo = "M"
                                            ' CInt fails on a null Id. The catch below reports it,
                                            ' and the row is still added with the fields set so
                                            ' far.
                                            .PacienteCuentaId = CInt(dr.Item("Id"))
                                        End With
                                    Catch ex As Exception
                                        ' After the message the loop goes on, so a row that failed
                                        ' still reaches tFinal with whatever fields were set
                                        ' before the failure.
                                        MsgBox(ex.Message)
                                    End Try

                                    'Almacenar la información del paciente para su posterior carga
                                    Dim drNew As DataRow = tFinal.NewRow
                                    drNew("NIF") = c.EntidadPaciente.PacienteNif
                                    drNew("Nombre") = c.EntidadPaciente.PacienteNombre
                                    drNew("Apellidos") = c.EntidadPaciente.PacienteApellidos
                                    drNew("Direccion") = c.EntidadPaciente.PacienteDireccion
                                    drNew("CPostal") = c.EntidadPaciente.PacienteCpostal
                                    drNew("Localidad") = c.EntidadPaciente.PacienteLocalidad
                                    drNew("Provincia") = c.EntidadPaciente.PacienteProvincia
                                    drNew("Telefono") = c.EntidadPaciente.PacienteTelefono
                                    drNew("Movil") = c.EntidadPaciente.PacienteMovil
                                    drNew("CorreoE") = c.EntidadPaciente.PacienteCorreoE
                                    ' The date goes in as short-date text in the current culture,
                                    ' which IsDate and CDate read back in step two.
                                    drNew("FechaN") = c.EntidadPaciente.PacienteFechaN.ToShortDateString
                                    drNew("Genero") = c.EntidadPaciente.PacienteSexo
                                    ' The integer account id is stored as text in the string
                                    ' column and turned back into a number with CInt in step two.
                                    drNew("CuentaID") = c.EntidadPaciente.PacienteCuentaId

                                    tFinal.Rows.Add(drNew)
                                Next

                                If tFinal.Rows.Count > 0 Then
                                    ' Binding shows the rows for editing. The two id columns are
                                    ' hidden so that only the patient fields are changed by hand.
                                    Dgv.DataSource = tFinal
                                    Dgv.Columns("CuentaID").Visible = False
                                    Dgv.Columns("IdPaciente").Visible = False

                                    Panel2.Visible = False
                                    ' The button takes the hidden panel's place, and the new
                                    ' caption sends the next click to the import branch.
                                    Button1.Left = Panel2.Left
                                    Button1.Text = "Proceder con la importación"
                                    MsgBox("Revise el listado por si falta algún nombre o apellido y si quiere actualizar la fecha de nacimiento o el género de la persona")
                                End If
                            End If
                        End Using
                    End If
                End If
            Else
                ' Step one sets the caption only after filling tFinal, so this guards the case
                ' where the table was never built.
                If tFinal Is Nothing Then Exit Sub

                'Comprobar que todos los datos estén correctos
                For Each dr As DataRow In tFinal.Rows
                    ' The checks stop at the first bad row. Each exit restores the cursor itself,
                    ' because Exit Sub skips the reset at the end of the method.
                    If IsDBNull(dr.Item("Nombre")) Then
                        Me.Cursor = Cursors.Default
                        MsgBox("Revise el listado. Hay al menos un registro sin el nombre")
                        Exit Sub
                    Else
                        If String.IsNullOrEmpty(CStr(dr.Item("Nombre"))) Then
                            Me.Cursor = Cursors.Default
                            MsgBox("Revise el listado. Hay al menos un registro sin el nombre")
                            Exit Sub
                        End If
                    End If

                    If IsDBNull(dr.Item("Apellidos")) Then
                        Me.Cursor = Cursors.Default
                        MsgBox("Revise el listado. Hay al menos un registro sin los apellidos")
                        Exit Sub
                    Else
                        If String.IsNullOrEmpty(CStr(dr.Item("Apellidos"))) Then
                            Me.Cursor = Cursors.Default
                            MsgBox("Revise el listado. Hay al menos un registro sin los apellidos")
                            Exit Sub
                        End If
                    End If

                    If IsDBNull(dr.Item("FechaN")) Then
                        Me.Cursor = Cursors.Default
                        MsgBox("Revise el listado. Hay al menos un registro con fecha de nacimiento no válida")
                        Exit Sub
                    Else
                        ' IsDate reads the text in the current culture, so a date the user types
                        ' in another format may be refused here.
                        If Not IsDate(CStr(dr.Item("FechaN"))) Then
                            Me.Cursor = Cursors.Default
                            MsgBox("Revise el listado. Hay al menos un registro con fecha de nacimiento no válida")
                            Exit Sub
                        End If
                    End If

                    If IsDBNull(dr.Item("Genero")) Then
                        Me.Cursor = Cursors.Default
                        MsgBox("Revise el listado. Hay al menos un registro con el género incorrecto." & vbNewLine & "M=MUJER y H=HOMBRE")
                        Exit Sub
                    Else
                        ' The comparison is case-sensitive: "m" and "h" are refused, and only "M"
                        ' or "H" passes.
                        If (CStr(dr.Item("Genero")) <> "M") And (CStr(dr.Item("Genero")) <> "H") Then
                            Me.Cursor = Cursors.Default
                            MsgBox("Revise el listado. Hay al menos un registro con el género incorrecto." & vbNewLine & "M=MUJER y H=HOMBRE")
                            Exit Sub
                        End If
                    End If
                Next

                ' Disabling the button blocks a second import while this one runs. DoEvents lets
                ' the form repaint before the database work starts.
                Button1.Enabled = False
                Application.DoEvents()

                'Eliminar todos los pacientes en este punto
                ob = New ClassBD
                ' The delete opens the transaction that the inserts below share, so the old
                ' patients go only when the last insert commits it; a failure rolls it back.
                ob.comandoSql = "DELETE * FROM PACIENTES"
                ' A respComando below zero is taken as failure of the delete.
                ob.respComando = ob.EjecutarComandoConTrasaccion(ob.comandoSql, False, Nothing, True, False, True, False, False)

                If ob.respComando < 0 Then
                    ' Closes the connection the delete used and re-enables the button so the user
                    ' can try again.
                    ob.CerrarConexion(True, False)
                    Me.Cursor = Cursors.Default
                    Button1.Enabled = True
                    MsgBox("No se ha podido resetear el fichero de pacientes")
                    Exit Sub
                End If

                'Añadir registros a la tabla de pacientes
                Dim contador As Integer = 1
                ' contador counts rows from 1, so the row where it reaches total is the last one.
                ' With three rows, rows one and two use the plain call and row three uses the
                ' finishing call; with one row, the first insert is also the last.
                Dim total As Integer = tFinal.Rows.Count
                ' finImp ends True only when every insert returned a positive value, because the
                ' first failure leaves the loop with it False.
                Dim finImp As Boolean = False
                For Each drImp As DataRow In tFinal.Rows
                    ' Each row is read back from the bound table, so grid edits reach the insert.
                    ' Fields that tFinal does not carry, such as HC, profession, notes and alerts,
                    ' keep whatever a new ClasePaciente holds.
                    Dim c As New ClasePaciente
                    With c.EntidadPaciente
                        .PacienteNif = CStr(drImp("NIF"))
                        .PacienteNombre = CStr(drImp("Nombre"))
                        .PacienteApellidos = CStr(drImp("Apellidos"))
                        .PacienteDireccion = CStr(drImp("Direccion"))
                        .PacienteCpostal = CStr(drImp("CPostal"))
                        .PacienteLocalidad = CStr(drImp("Localidad"))
                        .PacienteProvincia = CStr(drImp("Provincia"))
                        .PacienteTelefono = CStr(drImp("Telefono"))
                        .PacienteMovil = CStr(drImp("Movil"))
                        .PacienteCorreoE = CStr(drImp("CorreoE"))
                        .PacienteFechaN = CDate(drImp("FechaN"))
                        .PacienteSexo = CStr(drImp("Genero"))
                        ' CInt turns the CuentaID text stored in step one back into a number.
                        .PacienteCuentaId = CInt(drImp("CuentaID"))
                    End With

                    Dim camposInsert As String = "HC, NIF, Nombre, Apellidos, Direccion, CPostal, Localidad, Provincia, Telefono, CorreoE, FechaN, Profesion, F_Ult_Act, Notas, Alerta1, Alerta2, Alerta3, Alerta4, Movil, Sexo, CorreoConsentimiento, AseguradoraId, MedicoId, TutorId, Antecedentes, CuentaId"
                    Dim valoresInsert As String = "@HC, @NIF, @Nombre, @Apellidos, @Direccion, @CPostal, @Localidad, @Provincia, @Telefono, @CorreoE, @FechaN, @Profesion, @F_Ult_Act, @Notas, @Alerta1, @Alerta2, @Alerta3, @Alerta4, @Movil, @Sexo, @CorreoConsentimiento, @AseguradoraId, @MedicoId, @TutorId, @Antecedentes, @CuentaId"
                    ' The column list and the parameter names are matched by position, 26 of each,
                    ' so adding a field means adding it to both strings and to the dictionary
                    ' below.
                    ob.comandoSql = String.Format("INSERT INTO PACIENTES ({0}) VALUES ({1});", camposInsert, valoresInsert)
                    ob.listaParametros = New Dictionary(Of String, Object)
                    With ob.listaParametros
                        .Add("@HC", c.EntidadPaciente.PacienteHc)
                        .Add("@NIF", c.EntidadPaciente.PacienteNif)
                        .Add("@Nombre", c.EntidadPaciente.PacienteNombre)
                        .Add("@Apellidos", c.EntidadPaciente.PacienteApellidos)
                        .Add("@Direccion", c.EntidadPaciente.PacienteDireccion)
                        .Add("@CPostal", c.EntidadPaciente.PacienteCpostal)
                        .Add("@Localidad", c.EntidadPaciente.PacienteLocalidad)
                        .Add("@Provincia", c.EntidadPaciente.PacienteProvincia)
                        .Add("@Telefono", c.EntidadPaciente.PacienteTelefono)
                        .Add("@CorreoE", c.EntidadPaciente.PacienteCorreoE)
                        .Add("@FechaN", c.EntidadPaciente.PacienteFechaN)
                        .Add("@Profesion", c.EntidadPaciente.PacienteProfesion)
                        ' The last-update field gets today's date as short-date text rather than a
                        ' date value.
                        .Add("@F_Ult_Act", Now.ToShortDateString())
                        .Add("@Notas", c.EntidadPaciente.PacienteNotas)
                        .Add("@Alerta1", c.EntidadPaciente.PacienteAlerta1)
                        .Add("@Alerta2", c.EntidadPaciente.PacienteAlerta2)
                        .Add("@Alerta3", c.EntidadPaciente.PacienteAlerta3)
                        .Add("@Alerta4", c.EntidadPaciente.PacienteAlerta4)
                        .Add("@Movil", c.EntidadPaciente.PacienteMovil)
                        .Add("@Sexo", c.EntidadPaciente.PacienteSexo)
                        .Add("@CorreoConsentimiento", c.EntidadPaciente.PacienteCorreoConsentimiento)
                        .Add("@AseguradoraId", c.EntidadPaciente.PacienteAseguradoraId)
                        .Add("@MedicoId", c.EntidadPaciente.PacienteMedicoId)
                        .Add("@TutorId", c.EntidadPaciente.PacienteTutorId)
                        .Add("@Antecedentes", c.EntidadPaciente.PacienteAntecedentes)
                        .Add("@CuentaId", c.EntidadPaciente.PacienteCuentaId)
                    End With

                    ' Every row runs in the delete's transaction; the last row commits it and closes
                    ' the connection.
                    If contador >= total Then
                        ob.respComando = ob.EjecutarComandoConTrasaccion(ob.comandoSql, True, ob.listaParametros, False, True, True, True, False)
                    Else
                        ob.respComando = ob.EjecutarComandoConTrasaccion(ob.comandoSql, True, ob.listaParametros, False, False, True, False, False)
                    End If

                    ' A positive result counts as success and is kept in the row's IdPaciente,
                    ' which the client update reads later.
                    If ob.respComando > 0 Then
                        drImp("IdPaciente") = ob.respComando
                        finImp = True
                    Else
                        finImp = False
                        ' Leaving on the first failure skips the remaining rows; the Else branch
                        ' further down then closes the connection.
                        Exit For
                    End If

                    contador += 1
                Next

                'Actualizar la tabla de clientes para añadir el id del paciente
                If finImp = True Then
                    ' The client update runs on its own object after the last insert has
                    ' committed, so a failure here leaves the imported patients in place.
                    Dim ob2 As New GesFacProMini.ClassBD
                    contador = 1
                    Dim finUp As Boolean = False
                    For Each dr As DataRow In tFinal.Rows
                        ob2.comandoSql = "UPDATE CLIENTES SET IdAppVinculada=@pIdAppVinculada WHERE Id=@pId"
                        ob2.listaParametros = New Dictionary(Of String, Object)
                        ' Every row has an IdPaciente here, because finImp is True only when the
                        ' insert loop ran to its end.
                        ob2.listaParametros.Add("@pIdAppVinculada", CInt(dr.Item("IdPaciente")))
                        ob2.listaParametros.Add("@pId", CInt(dr.Item("CuentaID")))

                        ' The first row, the last row and the rows between each call with a
                        ' different set of flags. With a single row, contador is 1, so only the
                        ' first-row call runs.
                        If contador = 1 Then
                            ob2.respComando = ob2.EjecutarComandoConTrasaccion(True, False, True, False, False, "")
                        ElseIf contador >= total Then
                            ob2.respComando = ob2.EjecutarComandoConTrasaccion(False, True, True, True, False, "")
                        Else
                            ob2.respComando = ob2.EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                        End If

                        ' The same success rule as the inserts applies: a non-positive result
                        ' stops the loop and leaves finUp False.
                        If ob2.respComando > 0 Then
                            finUp = True
                        Else
                            finUp = False
                            Exit For
                        End If

                        contador += 1
                    Next

                    If finUp = True Then
                        MsgBox("FIN DEL PROCESO CON RESULTADO SATISFACTORIO")
                    Else
                        ' Reaching this branch means the patients are imported but at least one
                        ' client was not linked to its patient id.
                        MsgBox("La importación ha finalizado con éxito pero no se ha podido actualizar el ID del paciente en CreaGestión")
                    End If

                    ' The form closes after either message, and the grid rows go with it.
                    Close()
                Else
                    ' The inserts stopped early, so the connection still held by ob is closed
                    ' before the failure is reported.
                    ob.CerrarConexion(True, False)
                    MsgBox("El proceso de importación ha fallado")
                    Close()
                End If
            End If

        Catch ex As Exception
            ' The caption stays on the import step, so after an error the next click runs
            ' validation and import again on the same rows.
            If ob IsNot Nothing Then ob.CerrarConexion(True, False)
            Button1.Enabled = True
            MsgBox(ex.Message)
        End Try

        ' Reached only when no Exit Sub ran earlier in the method.
        Me.Cursor = Cursors.Default
    End Sub
End Class
