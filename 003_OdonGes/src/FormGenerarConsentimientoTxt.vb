' Builds an informed-consent PDF for one patient from a stored text template, then opens it with
' the system's PDF viewer. The caller sets the public patient, tutor and doctor fields before
' showing the form. The user picks a template, which fills the parameter boxes through
' CargarParametros, and a doctor. ButtonGenerar then writes the letterhead, patient and tutor
' data, and the template with its placeholders replaced, before closing the form. The template
' text and the parameter list are kept in fields between these steps, so the template must be
' selected before generating.
Imports System.IO

Public Class FormGenerarConsentimientoTxt
    ''' <summary>
    ''' Patient data comes from the caller; the name is shown on load and printed in the patient
    ''' line and, when there is no tutor name, in the signature line.
    ''' </summary>
    Public pacienteId As Integer = 1
    Public pacienteNIF As String = ""
    Public pacienteNombre As String = ""
    Public pacienteEdad As String = ""
    Public pacienteSexo As String = ""
    ''' <summary>
    ''' A value above zero means the patient has a legal representative; its data is read from the
    ''' same patient table only when the PDF is generated.
    ''' </summary>
    Public tutorId As Integer = 0
    ''' <summary>
    ''' These four fields are filled only by BuscarPaciente("TUTOR"); if that lookup finds no row
    ''' they stay empty.
    ''' </summary>
    Private tutorNIF As String = ""
    Private tutorNombre As String = ""
    Private tutorEdad As String = ""
    Private tutorSexo As String = ""
    Public medicoId As Integer = 0


    Private claseBD As New ClassBD
    Private consentimientoId As Integer = 0
    ''' <summary>
    ''' The template text holds placeholders such as [DOCTOR], [COMPLICACIONES] and [ZONA], which
    ''' ButtonGenerar replaces in this field itself.
    ''' </summary>
    Private consentimientoContenido As String = ""
    ''' <summary>
    ''' Parameter names required by the selected template, in query order; ButtonGenerar walks this
    ''' list to decide which placeholders to fill.
    ''' </summary>
    Private listaParametros As New List(Of String)

    ' MENSAJINES 
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        ' Turning the timer off and on again restarts its interval, so a new message stays up for
        ' the full period even if an earlier one was still showing.
        TimerMensajin.Enabled = False

        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If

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

    ''' <summary>
    ''' Only Labels and CheckBoxes placed directly on the form with an empty Tag get the settings
    ''' colour; a non-empty Tag keeps the designer colour. Labels created later inside GroupBox1 are
    ''' coloured in CargarParametros.
    ''' </summary>
    Private Sub FormGenerarConsentimientoTxt_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Left = 0
        Me.Top = 0
        BackColor = My.Settings.ColorFormPrincipal
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Label Or TypeOf ctrl Is CheckBox Then
                If String.IsNullOrEmpty(ctrl.Tag) Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        LabelPaciente.Text = pacienteNombre
        'Médico del paciente que pasa la ficha, con el nombre que da el seleccionador
        If medicoId > 0 Then LabelMedico.Text = CStr(DScomun.Tables("USUARIOS").Rows.Find(medicoId)("Nombre"))
    End Sub

    ''' <summary>
    ''' "TUTOR" queries the row for tutorId and stores NIF, full name, sex and age in the tutor
    ''' fields; any other value queries pacienteId and only refreshes LabelPaciente. A missing row
    ''' changes nothing.
    ''' </summary>
    Private Sub BuscarPaciente(Optional queBuscar As String = "PACIENTE")
        Cursor = Cursors.WaitCursor

        Dim rowPaciente As DataRow = Nothing
        claseBD.comandoSql = "SELECT NIF,Nombre,Apellidos,FechaN,Sexo FROM PACIENTES WHERE cp=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        If queBuscar = "TUTOR" Then
            claseBD.listaParametros.Add("@p1", tutorId)
        Else
            claseBD.listaParametros.Add("@p1", pacienteId)
        End If

        rowPaciente = claseBD.ObtenerRegistro(ccMain, claseBD.comandoSql, claseBD.listaParametros)
        If rowPaciente IsNot Nothing Then
            If queBuscar = "TUTOR" Then
                tutorNIF = rowPaciente("NIF")
                tutorNombre = CStr(rowPaciente("Nombre")) & " " & CStr(rowPaciente("Apellidos"))
                tutorSexo = rowPaciente("Sexo")
                ' Age is worked out from the birth date read as a string.
                tutorEdad = calculaEdad(CStr(rowPaciente("FechaN")))
            Else
                LabelPaciente.Text = CStr(rowPaciente("Nombre")) & " " & CStr(rowPaciente("Apellidos"))

            End If
        End If

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the parameter form for consentimientoId, so it is safe to call again after choosing
    ''' another template: the list and the group box are emptied first.
    ''' </summary>
    Private Sub CargarParametros()
        Cursor = Cursors.WaitCursor

        listaParametros.Clear()
        GroupBox1.Controls.Clear()

        claseBD.comandoSql = "SELECT CONSENTIMIENTO_TXT_PARAMETROS.PARAMETRO " &
            "FROM CONSENTIMIENTOS_TXT_RELACION_PARAMETROS INNER JOIN CONSENTIMIENTO_TXT_PARAMETROS ON CONSENTIMIENTOS_TXT_RELACION_PARAMETROS.PARAMETRO_ID = CONSENTIMIENTO_TXT_PARAMETROS.Id " &
            "WHERE CONSENTIMIENTOS_TXT_RELACION_PARAMETROS.CONSENTIMIENTO_ID=@p1"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@p1", consentimientoId)
        Dim dt As New DataTable
        Using dt
            dt = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, False)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                Dim label As Label = Nothing
                Dim txtbox As TextBox = Nothing
                Dim MargenIzq As Integer = 30
                Dim MargenTop As Integer = 30
                Dim anchoLabel As Integer = 160
                ' Text boxes fill the rest of the group box width. For a width of 600 this gives
                ' 600 - 30 - 30 - 160 - 10 = 370.
                Dim anchoTxtBox As Integer = GroupBox1.Width - MargenIzq - MargenTop - anchoLabel - 10
                For Each fila As DataRow In dt.Rows
                    ' DOCTOR is kept in the list so its placeholder is filled, but it gets no
                    ' input box because its value comes from the selected doctor.
                    listaParametros.Add(fila("PARAMETRO"))
                    If CStr(fila("PARAMETRO")) <> "DOCTOR" Then
                        label = New Label
                        label.Text = fila("PARAMETRO")
                        label.Left = MargenIzq
                        label.Top = MargenTop
                        label.Width = anchoLabel
                        GroupBox1.Controls.Add(label)
                        txtbox = New TextBox
                        txtbox.Left = label.Left + label.Width + 10
                        ' The box name is "TextBox" plus the parameter name, which is how
                        ' ObtenerValorCaja finds the value later.
                        txtbox.Name = "TextBox" & CStr(fila("PARAMETRO"))
                        txtbox.Top = MargenTop
                        txtbox.Width = anchoTxtBox
                        GroupBox1.Controls.Add(txtbox)
                        ' Rows stack downward. With 20-pixel boxes, the rows sit at 30, 56, 82 and
                        ' so on.
                        MargenTop = MargenTop + txtbox.Height + 6
                    End If
                Next

                If MargenTop > GroupBox1.Height Then
                    GroupBox1.Height = MargenTop + 30
                End If


                ' The new form height is the current height plus the rows' bottom edge plus 90.
                ' For example, 400 + 82 + 90 = 572.
                Dim altoFORM As Integer = Me.Height + MargenTop + 30
                Me.Height = altoFORM + 60

                GroupBox1.ForeColor = My.Settings.ColorLabelPrincipal
                For Each ctrl As Control In GroupBox1.Controls
                    If TypeOf ctrl Is Label Then
                        ctrl.ForeColor = My.Settings.ColorLabelPrincipal
                    End If
                Next

                GroupBox1.Visible = True
            End If
        End Using


        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The consent list is opened in capture mode. idCapturado above zero means a template was
    ''' chosen; closing it without a choice keeps the previous template and parameters.
    ''' </summary>
    Private Sub ButtonSeleccionarConsentimiento_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarConsentimiento.Click
        Dim formConsentimientos As New FormConsentimientosTxt
        formConsentimientos.modoCaptura = True
        formConsentimientos.ShowDialog()
        If formConsentimientos.idCapturado > 0 Then
            consentimientoId = formConsentimientos.idCapturado
            LabelConsentimiento.Text = formConsentimientos.tituloCapturado
            consentimientoContenido = formConsentimientos.contenidoCapturado
            CargarParametros()
        End If

        formConsentimientos.Dispose()
    End Sub

    ''' <summary>
    ''' A selector id of zero or less clears the doctor, and ButtonGenerar then refuses to run.
    ''' </summary>
    Private Sub ButtonSeleccionarMedico_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarMedico.Click
        Dim formSel As New FormSeleccionador
        formSel.queQuiero = "MEDICOS"
        formSel.campo = "Nombre"
        formSel.campoId = "Id"
        formSel.posX = 0
        formSel.posY = 0
        formSel.ShowDialog()
        If CInt(formSel.seleccionadoId) > 0 Then
            LabelMedico.Text = formSel.seleccionado
            medicoId = CInt(formSel.seleccionadoId)
        Else
            LabelMedico.Text = ""
            medicoId = 0
        End If

        formSel.Dispose()
    End Sub

    ''' <summary>
    ''' Both a doctor and a template are required before any file is touched.
    ''' </summary>
    Private Sub ButtonGenerar_Click(sender As Object, e As EventArgs) Handles ButtonGenerar.Click
        If medicoId = 0 Then
            Mensajin("NO HA SELECCIONADO EL MEDICO", True)
            Exit Sub
        End If

        If consentimientoId = 0 Then
            Mensajin("NO HA SELECCIONADO EL CONSENTIMIENTO", True)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        ' The output name is fixed and FileMode.Create overwrites it, so each generation replaces
        ' the previous consent in the Consentimientos folder.
        Dim pdfFicheroSalida As String = "Consentimiento.pdf"
        Dim pdfDoc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 50.0F, 50.0F, 25.0F, 25.0F)
        Dim pdfStream As FileStream
        Try
            ' If the file cannot be created, for example because it is open elsewhere, the error
            ' is shown and nothing is written.
            pdfStream = New FileStream(carpetaDatos & "Consentimientos\" & pdfFicheroSalida, FileMode.Create)
            iTextSharp.text.pdf.PdfWriter.GetInstance(pdfDoc, pdfStream)
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        pdfDoc.Open()

        Dim Parrafo As New iTextSharp.text.Paragraph
        Dim Cadena As String = ""
        Dim PosicionY As Integer
        Dim QUEVALOR As String
        If CheckBoxMembrete.Checked Then
            ' 810 points is the default top edge for the logo; a numeric configuration value
            ' replaces it, and a non-numeric one is ignored.
            PosicionY = 810
            Cadena = pConfiguracion.VerticalClave("DESPLAZAMIENTO Y LOGO", "810")
            If Not String.IsNullOrEmpty(Cadena) Then
                If IsNumeric(Cadena) Then PosicionY = CInt(Cadena)
            End If
            QUEVALOR = QueLogoCargar()
            If Not String.IsNullOrEmpty(QUEVALOR) Then  'EN LA GLOBAL
                Dim logoPDF As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ConvertiImagenBytes(QUEVALOR))
                Dim altoLogo As Single = logoPDF.Height
                ' The logo's bottom-left corner is placed 25 points from the left, at PosicionY
                ' minus its height, so its top edge lands on PosicionY. With 810 and a logo 60
                ' high, y is 750.
                logoPDF.SetAbsolutePosition(25, PosicionY - altoLogo)
                pdfDoc.Add(logoPDF)
            End If

            Dim DV As DataRow() = pConfiguracion.VerticalGrupo("DATOS EMPRESA")
            If DV IsNot Nothing Then
                If DV.Count > 0 Then
                    For i As Integer = 0 To DV.Length - 1
                        ' Each non-empty company data value becomes its own right-aligned line
                        ' under the logo.
                        If Not IsDBNull(DV(i).Item("valor1")) AndAlso Not String.IsNullOrEmpty(DV(i).Item("valor1")) Then
                            Parrafo = New iTextSharp.text.Paragraph
                            Parrafo.Alignment = iTextSharp.text.Element.ALIGN_RIGHT
                            Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
                            Parrafo.Add(New iTextSharp.text.Chunk(Trim(DV(i).Item("valor1")), Parrafo.Font))
                            pdfDoc.Add(Parrafo)
                        End If
                    Next
                End If
            End If
        End If

        Dim saltos As Integer = 3
        Cadena = pConfiguracion.Vertical("SALTOS DESPUES DE CABECERA PDF")
        ' Three blank lines are the default gap after the header; a numeric configuration value
        ' overrides it.
        If IsNumeric(Cadena) Then saltos = CInt(Cadena)
        For i As Integer = 1 To saltos
            pdfDoc.Add(New iTextSharp.text.Paragraph(iTextSharp.text.Chunk.NEWLINE))
        Next
        ' TITULO
        Parrafo = New iTextSharp.text.Paragraph
        Parrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
        Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 20)
        Parrafo.Font.SetStyle("Bold")
        Parrafo.Font.SetStyle("Underline")
        Parrafo.Add(New iTextSharp.text.Chunk("CONSENTIMIENTO INFORMADO", Parrafo.Font))
        pdfDoc.Add(Parrafo)
        Parrafo = New iTextSharp.text.Paragraph
        Parrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
        Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 14)
        Parrafo.Font.SetStyle("Bold")
        Parrafo.Add(New iTextSharp.text.Chunk(LabelConsentimiento.Text, Parrafo.Font))
        pdfDoc.Add(Parrafo)
        For i As Integer = 1 To 1
            pdfDoc.Add(New iTextSharp.text.Paragraph(iTextSharp.text.Chunk.NEWLINE))
        Next
        ' DATOS PACIENTE
        Parrafo = New iTextSharp.text.Paragraph
        Parrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
        Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
        Cadena = ""
        ' Only the exact value "HOMBRE" gives "D. "; any other value, including empty, gives "Dña.
        ' ".
        If pacienteSexo = "HOMBRE" Then Cadena = "D. " Else Cadena = "Dña. "
        Cadena += pacienteNombre
        If Not String.IsNullOrEmpty(pacienteEdad) Then Cadena += String.Format(", de {0} años de edad", pacienteEdad)
        If Not String.IsNullOrEmpty(pacienteNIF) Then Cadena += String.Format(", con DNI {0}", pacienteNIF)
        ' With a tutor, the patient line is labelled "PACIENTE:" so it can be told apart from the
        ' representative's line that follows.
        If tutorId > 0 Then
            Parrafo.Add(New iTextSharp.text.Chunk(String.Format("PACIENTE: {0}", Cadena), Parrafo.Font))
        Else
            Parrafo.Add(New iTextSharp.text.Chunk(Cadena, Parrafo.Font))
        End If

        pdfDoc.Add(Parrafo)
        For i As Integer = 1 To 1
            pdfDoc.Add(New iTextSharp.text.Paragraph(iTextSharp.text.Chunk.NEWLINE))
        Next
        If tutorId > 0 Then
            ' The tutor is read from the database here, at generation time, rather than on load.
            BuscarPaciente("TUTOR")
            Parrafo = New iTextSharp.text.Paragraph
            Parrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
            Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
            Cadena = ""
            ' For the tutor, only the stored value "H" gives "D. ".
            If tutorSexo = "H" Then Cadena = "D. " Else Cadena = "Dña. "
            Cadena += tutorNombre
            If Not String.IsNullOrEmpty(tutorEdad) Then Cadena += String.Format(", de {0} años de edad", tutorEdad)
            If Not String.IsNullOrEmpty(tutorNIF) Then Cadena += String.Format(", con DNI {0}", tutorNIF)
            Parrafo.Add(New iTextSharp.text.Chunk(Cadena, Parrafo.Font))
            pdfDoc.Add(Parrafo)

            Parrafo = New iTextSharp.text.Paragraph
            Parrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
            Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
            Parrafo.Add(New iTextSharp.text.Chunk("como representante legal del paciente señalado", Parrafo.Font))
            pdfDoc.Add(Parrafo)

            For i As Integer = 1 To 1
                pdfDoc.Add(New iTextSharp.text.Paragraph(iTextSharp.text.Chunk.NEWLINE))
            Next
        End If
        ' DECLARO
        Parrafo = New iTextSharp.text.Paragraph
        Parrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
        Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
        Parrafo.Add(New iTextSharp.text.Chunk("D E C L A R O", Parrafo.Font))
        pdfDoc.Add(Parrafo)
        For i As Integer = 1 To 1
            pdfDoc.Add(New iTextSharp.text.Paragraph(iTextSharp.text.Chunk.NEWLINE))
        Next
        Dim cDoc As String = ""
        Dim cComp As String = ""
        ' Only placeholders whose parameter belongs to the selected template are replaced. DOCTOR,
        ' COMPLICACIONES and ZONA are handled here; any other parameter gets a box but is not read
        ' in this loop.
        For Each p In listaParametros
            If p = "DOCTOR" Then
                Dim usu As DataRow = DScomun.Tables("USUARIOS").Rows.Find(medicoId)
                If usu IsNot Nothing Then
                    ' A true Genero value gives the male title. If the doctor row is not found,
                    ' only a space and the label name remain.
                    If usu("Genero") Then cDoc = "el Dr. D." Else cDoc = "la Dra. Dña."
                End If
                cDoc = String.Format("{0} {1}", cDoc, LabelMedico.Text)
                consentimientoContenido = consentimientoContenido.Replace("[DOCTOR]", cDoc)
            ElseIf p = "COMPLICACIONES" Then
                Dim valor As String = ObtenerValorCaja(p)
                ' An empty complications box removes the placeholder entirely; otherwise the text
                ' is prefixed with "Otras complicaciones: ".
                If Not String.IsNullOrEmpty(valor) Then
                    cComp = "Otras complicaciones: " & valor
                    consentimientoContenido = consentimientoContenido.Replace("[COMPLICACIONES]", cComp)
                Else
                    consentimientoContenido = consentimientoContenido.Replace("[COMPLICACIONES]", "")
                End If
            ElseIf p = "ZONA" Then
                ' ZONA is inserted as typed, so an empty box just removes the placeholder.
                cComp = ObtenerValorCaja(p)
                consentimientoContenido = consentimientoContenido.Replace("[ZONA]", cComp)
            End If
        Next
        ' The filled template is written as one Times 11 paragraph; any placeholder left unmatched
        ' appears literally.
        pdfDoc.Add(New iTextSharp.text.Paragraph(consentimientoContenido, iTextSharp.text.FontFactory.GetFont("Times", 11, iTextSharp.text.Font.NORMAL)))
        For i As Integer = 1 To 1
            pdfDoc.Add(New iTextSharp.text.Paragraph(iTextSharp.text.Chunk.NEWLINE))
        Next
        ' DOY MI CONSENTIMIENTO
        Parrafo = New iTextSharp.text.Paragraph
        Parrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
        Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
        Parrafo.Font.SetStyle("Bold")

        Parrafo.Add(New iTextSharp.text.Chunk("AUTORIZO Y DOY MI CONSENTIMIENTO", Parrafo.Font))
        pdfDoc.Add(Parrafo)
        ' Six blank lines leave room for the handwritten signature above the name.
        For i As Integer = 1 To 6
            pdfDoc.Add(New iTextSharp.text.Paragraph(iTextSharp.text.Chunk.NEWLINE))
        Next
        Parrafo = New iTextSharp.text.Paragraph
        Parrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
        Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
        ' The representative signs when a tutor name was loaded; otherwise the patient signs.
        If String.IsNullOrEmpty(tutorNombre) Then
            Parrafo.Add(New iTextSharp.text.Chunk(String.Format("Fdo.: {0}", pacienteNombre), Parrafo.Font))
        Else
            Parrafo.Add(New iTextSharp.text.Chunk(String.Format("Fdo.: {0}", tutorNombre), Parrafo.Font))
        End If

        pdfDoc.Add(Parrafo)
        ' EN LOCALIDAD , A DIA de MES de AÑO
        Dim CadenaFinal As String = ""
        Dim QueLocalidad As String = pConfiguracion.Vertical("LOCALIDAD")
        If Not String.IsNullOrEmpty(QueLocalidad) Then
            CadenaFinal += "En " & QueLocalidad & " a, "
        End If
        ' Gives the day number, the month name in the current culture, and the year, preceded by
        ' the locality when one is configured.
        CadenaFinal += Now.Day.ToString & " de " & Format(Now, "MMMM") & " de " & Now.Year.ToString
        For i As Integer = 1 To 1
            pdfDoc.Add(New iTextSharp.text.Paragraph(iTextSharp.text.Chunk.NEWLINE))
        Next
        Parrafo = New iTextSharp.text.Paragraph
        Parrafo.Alignment = iTextSharp.text.Element.ALIGN_CENTER
        Parrafo.Font = iTextSharp.text.FontFactory.GetFont("Times", 12)
        Parrafo.Add(New iTextSharp.text.Chunk(CadenaFinal, Parrafo.Font))
        pdfDoc.Add(Parrafo)

        ' The document and its file must be closed before it is opened below, so the file is complete on disk; the
        ' writer leaves the stream open.
        pdfDoc.Close()
        pdfStream.Close()
        Try
            ' Opens the file with whatever program the system associates with PDF files.
            Process.Start(carpetaDatos & "Consentimientos\" & pdfFicheroSalida)
        Catch ex As Exception
            'Sin programa para abrir PDF: el documento queda en la carpeta
            MsgBox("No se ha podido abrir el documento " & carpetaDatos & "Consentimientos\" & pdfFicheroSalida, vbOKOnly + vbExclamation)
            SalvarError("FormGenerarConsentimientoTxt :: ButtonGenerar" & vbNewLine & ex.Message)
        End Try

        ' The form closes whether or not the viewer opened; the template placeholders have already
        ' been replaced in consentimientoContenido, so they cannot be filled a second time.
        Me.Close()

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the text of the first GroupBox1 control named "TextBox" plus the parameter, or an
    ''' empty string when the template created no such box.
    ''' </summary>
    Private Function ObtenerValorCaja(nombreCaja As String) As String
        Dim valor As String = String.Empty
        For Each ctrl As Control In GroupBox1.Controls
            If ctrl.Name = "TextBox" & nombreCaja Then
                valor = ctrl.Text
                Exit For
            End If
        Next

        Return valor
    End Function
End Class
