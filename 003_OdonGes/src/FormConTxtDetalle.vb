' Edits one text consent record: its title, its body and the set of parameter IDs linked to it.
' When consentimientoID is above zero, the load event reads the record and its linked parameter
' IDs into listaParametros. The insert and remove buttons keep that list in step with bracketed
' "[description]" markers in the body text. Saving inserts the record when the ID is zero and
' updates it otherwise, then replaces the record's link rows with the contents of listaParametros,
' and callers can read seGrabo afterwards.
Imports System.Windows.Forms

Public Class FormConTxtDetalle

    ''' <summary>
    ''' Zero means a new record. It is set by the caller before Load and replaced after a successful
    ''' insert, so a second save updates instead of inserting again.
    ''' </summary>
    Public consentimientoID As Integer = 0
    ''' <summary>
    ''' Becomes True only after a save whose main insert or update affected rows; nothing in this
    ''' form sets it back to False.
    ''' </summary>
    Public seGrabo As Boolean = False

    ' mensajin
    Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        ' Disabling before re-enabling restarts the timer, so a new message gets its full display
        ' time even if an older one was still showing.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Private claseBD As New ClassBD
    ''' <summary>
    ''' Parameter IDs currently linked to the consent: loaded from the database, changed by the
    ''' insert and remove buttons, and written out on save. It is separate from
    ''' claseBD.listaParametros, which holds the SQL parameters for each query.
    ''' </summary>
    Private listaParametros As New List(Of Integer)

    Private Sub FormConTxtDetalle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' formato
        BackColor = My.Settings.ColorFormPrincipal
        For Each control As Control In Controls
            ' Labels whose Tag is empty get the configured colour; giving a label any Tag keeps
            ' its designer colour.
            If TypeOf control Is Label Then
                If String.IsNullOrEmpty(control.Tag) Then
                    control.ForeColor = My.Settings.ColorLabelPrincipal
                End If
            End If
        Next

        ' cargar
        If consentimientoID > 0 Then
            ' Only existing records are read. For a new one the boxes stay empty and
            ' listaParametros starts empty.
            CargarConsentimiento()
        End If

        ' combobox
        If dicParametros.Count > 0 Then
            ' Binding to the dictionary's pairs makes SelectedItem a KeyValuePair(Of Integer,
            ' String), with the ID in Key and the shown text in Value, which is what both
            ' parameter buttons cast it to. If the dictionary is empty, the combo stays unbound.
            Me.ComboBoxParametros.DataSource = New BindingSource(dicParametros, Nothing)
            Me.ComboBoxParametros.DisplayMember = "Value"
            Me.ComboBoxParametros.ValueMember = "Key"
        End If

    End Sub

    Private Sub CargarConsentimiento()

        Me.Cursor = Cursors.WaitCursor

        Dim fila As DataRow = Nothing

        claseBD.comandoSql = "SELECT TITULO,CONTENIDO " & _
                             "FROM CONSENTIMIENTOS_TXT " & _
                             "WHERE ID=@p1"

        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", consentimientoID)
        fila = claseBD.ObtenerRegistro(ccMain, claseBD.comandoSql, claseBD.listaParametros)

        ' If no row comes back, the boxes are cleared rather than left with earlier text.
        If Not fila Is Nothing Then
            TextBoxTitulo.Text = fila("TITULO")
            TextBoxContenido.Text = fila("CONTENIDO")
        Else
            TextBoxTitulo.Text = ""
            TextBoxContenido.Text = ""
        End If

        ' parámetros insertados
        claseBD.comandoSql = "SELECT PARAMETRO_ID " & _
                             "FROM CONSENTIMIENTOS_TXT_RELACION_PARAMETROS " & _
                             "WHERE CONSENTIMIENTO_ID=@p1"

        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", consentimientoID)

        Dim dt As New DataTable

        Using dt
            dt = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    For Each dr As DataRow In dt.Rows
                        ' Appends to whatever the list already holds; in this form the method is
                        ' called only from Load.
                        listaParametros.Add(dr("PARAMETRO_ID"))
                    Next
                End If
            End If
        End Using

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ButtonGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGrabar.Click
        ' A failed check writes nothing and leaves the cursor alone; Comprobaciones has already
        ' shown the reason.
        If Comprobaciones() Then

            Me.Cursor = Cursors.WaitCursor

            Dim registrosAfectados As Integer = 0

            If Me.consentimientoID = 0 Then
                claseBD.comandoSql = "INSERT INTO CONSENTIMIENTOS_TXT (TITULO,CONTENIDO) VALUES (@p1,@p2)"

                claseBD.listaParametros = New Dictionary(Of String, Object)
                claseBD.listaParametros.Add("@p1", TextBoxTitulo.Text)
                claseBD.listaParametros.Add("@p2", TextBoxContenido.Text)

                ' With the last argument True, the returned value is taken as the new record's ID,
                ' so the link rows below are written against it. Zero means nothing was saved.
                registrosAfectados = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, True)

                If registrosAfectados > 0 Then
                    Me.consentimientoID = registrosAfectados
                End If
            Else
                claseBD.comandoSql = "UPDATE CONSENTIMIENTOS_TXT SET TITULO=@p1,CONTENIDO=@p2 WHERE ID=@p3"

                claseBD.listaParametros = New Dictionary(Of String, Object)
                claseBD.listaParametros.Add("@p1", TextBoxTitulo.Text)
                claseBD.listaParametros.Add("@p2", TextBoxContenido.Text)
                claseBD.listaParametros.Add("@p3", Me.consentimientoID)

                registrosAfectados = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
            End If

            ' Links are rewritten only when the record itself was saved.
            If registrosAfectados > 0 Then

                ' borramos todos los parámetros de del consentimiento
                claseBD.comandoSql = "DELETE * FROM CONSENTIMIENTOS_TXT_RELACION_PARAMETROS WHERE CONSENTIMIENTO_ID=@p1"
                claseBD.listaParametros = New Dictionary(Of String, Object)
                claseBD.listaParametros.Add("@p1", consentimientoID)
                ' Deleting every link first and reinserting from listaParametros makes the stored
                ' set match the list exactly, including parameters removed in this session. The
                ' counts from these link commands overwrite registrosAfectados but are not
                ' checked.
                registrosAfectados = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)

                ' tenemos que añadir los nuevos
                If listaParametros.Count > 0 Then
                    For Each parametroID In listaParametros
                        claseBD.comandoSql = "INSERT INTO CONSENTIMIENTOS_TXT_RELACION_PARAMETROS (CONSENTIMIENTO_ID,PARAMETRO_ID) VALUES (@p1,@p2)"
                        claseBD.listaParametros = New Dictionary(Of String, Object)
                        claseBD.listaParametros.Add("@p1", consentimientoID)
                        claseBD.listaParametros.Add("@p2", parametroID)
                        registrosAfectados = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
                    Next
                End If

                Mensajin("GRABACIÓN SATISFACTORIA", False)
                Me.seGrabo = True
            Else
                Mensajin("NO GRABADO", True)
            End If

            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ButtonCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

    Private Function Comprobaciones() As Boolean
        ' Because of Trim, a title or body of only spaces counts as empty. The title is checked
        ' first, so only one message shows at a time.
        If TextBoxTitulo.Text.Trim.Length = 0 Then
            Mensajin("TITULO OBLIGATORIO", True)
            Return False
        End If
        If TextBoxContenido.Text.Trim.Length = 0 Then
            Mensajin("CONTENDIDO OBLIGATORIO", True)
            Return False
        End If
        Return True
    End Function

    Private Sub ButtonInsertarParametro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInsertarParametro.Click
        Dim parametroMostrar As String = ""
        Dim parametroDescripcion As String = ""
        Dim item As New KeyValuePair(Of Integer, String)
        Try
            ' The cast throws if nothing is selected; the Catch below shows an error box and
            ' passes the message to SalvarError.
            item = CType(Me.ComboBoxParametros.SelectedItem, KeyValuePair(Of Integer, String))
            ' estamos seguros de que cuando se produce el click existe algún string en el combobox
            ' comprobamos que el parámetro no existe en el contenido para no incluirlo varias veces
            If Me.listaParametros.Contains(item.Key) Then
                Mensajin("PARAMETRO YA AÑADIDO", True)
                Exit Sub
            End If

            parametroDescripcion = item.Value
            parametroMostrar = String.Format("[{0}]", parametroDescripcion)

            ' lo insertamos
            TextBoxContenido.Text = TextBoxContenido.Text.Insert(TextBoxContenido.SelectionStart, parametroMostrar)

            ' lo añadimos a la lista
            Me.listaParametros.Add(item.Key)

        Catch ex As Exception
            MsgBox("Se ha producido un error al intentar insertar el parámetro", MsgBoxStyle.Critical)
            SalvarError("FormConTxtDetalle->ButtonInsertarParametro_Click" & vbCrLf & _
                        ex.Message)
        End Try
    End Sub

    ' quitar parámetro
    Private Sub ButtonQuitarParametro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQuitarParametro.Click
        Dim parametro As New KeyValuePair(Of Integer, String)
        Dim parametroMostrar As String = ""
        Dim parametroDescripcion As String = ""
        Try
            parametro = CType(Me.ComboBoxParametros.SelectedItem, KeyValuePair(Of Integer, String))

            If Not Me.listaParametros.Contains(parametro.Key) Then
                Mensajin("EL PARAMETRO NO FIGURA", True)
                Exit Sub
            End If

            parametroDescripcion = parametro.Value
            parametroMostrar = String.Format("[{0}]", parametroDescripcion)

            ' buscamos la posición del parámetro
            Dim posicionParametro As Integer = InStr(TextBoxContenido.Text, parametroMostrar)
            If posicionParametro > 0 Then
                If posicionParametro > 1 Then
                    ' InStr devuelve la posición en base uno
                    TextBoxContenido.Text = TextBoxContenido.Text.Remove(posicionParametro - 1, parametroMostrar.Length)
                Else
                    ' Position 1 means the marker starts the text, which is index 0.
                    TextBoxContenido.Text = TextBoxContenido.Text.Remove(0, parametroMostrar.Length)
                End If
                ' lo eliminamos de la lista
                Me.listaParametros.Remove(parametro.Key)
            End If

        Catch ex As Exception
            MsgBox("Se ha producido un error al intentar eliminar el parámetro", MsgBoxStyle.Critical)
            SalvarError("FormConTxtDetalle->ButtonQuitarParametro_Click" & vbCrLf & _
                        ex.Message)
        End Try
    End Sub
End Class
