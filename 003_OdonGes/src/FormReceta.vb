' Builds and prints a patient's prescription and keeps the record of what was prescribed. The
' caller fills the public patient fields, and the user then picks medicines from FormMedicamentos
' (F1 or the button). The chosen medicines are listed in TextBox1 and copied into two tables:
' every medicine goes into dtMedicamentos, and those flagged RMO also go into
' dtMedicamentosOficialesInicial. Any RMO medicine at once opens the official prescription dialog.
' The normal prescription is printed page by page from TextBox1, and when the form closes, every
' row of dtMedicamentos is saved as a history entry for the patient.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Drawing.Text

Public Class FormReceta

    ' En general medidas expresadas en milímetros
    Public pacienteId As Integer = 0
    Public pacienteNombre As String = ""
    Public pacienteDni As String = ""
    Public pacienteAnyoNacimiento As String = ""

    Dim PD As New PrintDocument 'Es el documento global de impresión
    Dim PDvisor As New PrintDocument
    Private WithEvents DocumentoVisor As New PrintDocument
    ''' <summary>
    ''' Replaced by each selection in FormMedicamentos; PresentarMedicamentosSeleccionados reads it
    ''' to rebuild both tables.
    ''' </summary>
    Dim listaMedicamentos As List(Of DataGridViewRow) = Nothing
    Dim dtMedicamentosOficialesInicial As DataTable = Nothing
    Dim dtMedicamentos As DataTable = Nothing
    Dim recetaImprimida As Boolean = False
    Dim recetaOficialImprimida As Boolean = False
    ''' <summary>
    ''' Table returned by FormImpRecetaOficial after its first run, passed back to it on a reprint
    ''' instead of the initial table.
    ''' </summary>
    Dim dtMedicamentosOficiales As DataTable = Nothing
    ''' <summary>
    ''' Working copies of the shared name position, reset at each print so the shifts made during a
    ''' page never change the shared settings.
    ''' </summary>
    Dim localPuestoXrecetasNombre As Integer = 0
    Dim localPuestoYrecetasNombre As Integer = 0

    ' +++++++++++  Imprimir Receta Delantera  +++++++++++++
    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        ' An empty prescription text gives a beep and nothing is printed.
        If TextBox1.Text.Length = 0 Then Beep() : Return
        Me.Cursor = Cursors.WaitCursor
        ' The page handler moves the local Y down (by 30 for the letterhead, and again in
        ' ImprimirTextoLargo), so it must start from the shared values on every print.
        localPuestoXrecetasNombre = puestoXrecetasNombre
        localPuestoYrecetasNombre = puestoYrecetasNombre
        ' A fresh document on each print means only one PrintPage handler is ever attached, so
        ' earlier clicks do not draw the page twice.
        PD = New PrintDocument
        Dim i As Integer = 0
        ' If no installed printer matches the configured name, PD keeps its default printer
        ' settings and prints there.
        For i = 0 To PrinterSettings.InstalledPrinters.Count - 1              ' Aqui se busca la impresora en concreto que se usa para imprimir las recetas

            If PrinterSettings.InstalledPrinters.Item(i).ToString = puestoImpresoraRecetas Then
                PD.PrinterSettings.PrinterName = PrinterSettings.InstalledPrinters.Item(i).ToString
                Exit For
            End If
        Next
        AddHandler PD.PrintPage, AddressOf Pd_PrintPage_Evento_RecetaDelantera
        PD.Print()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Pd_PrintPage_Evento_RecetaDelantera(sender As Object, e As PrintPageEventArgs)
        ' Font for the patient name and medicine lines takes the name and size of TextBox1, so the
        ' print looks like what was typed.
        Dim Letra As Font = GesFacProMini.ClassImpresion.FuenteMm(TextBox1.Font.Name, TextBox1.Font.Size, FontStyle.Regular)       ' Esta es la letra mas ligera y más pequeña y por defecto 12
        Dim g As Graphics = e.Graphics
        ' Page unit saved here and restored at the end, because PaginaEnMilimetros changes how g
        ' measures positions.
        Dim unidadesDePagina = g.PageUnit
        GesFacProMini.ClassImpresion.PaginaEnMilimetros(g)
        Dim FuenteRecuadroSerieNumero As Font = GesFacProMini.ClassImpresion.FuenteMm("arial", 10, FontStyle.Regular)
        Dim TextoParaImprimir As String = ""
        ' The height of one measured letter serves as the line step for the right-aligned
        ' letterhead lines.
        Dim interlineadoParrafoRecuadroSerie As Single = g.MeasureString("A", FuenteRecuadroSerieNumero).Height  'Mirando una letra se puede medir el alto que ocupa y así anticipar la posición

        If recetaConMembrete Then
            If FormMain.PictureBoxLogo.Image IsNot Nothing Then
                Dim alturaImagen As Single = 25
                ' Width follows the logo's aspect ratio at a fixed 25 high; a 400 by 200 image
                ' gives a width of 50.
                Dim anchuraImagen As Single = alturaImagen * FormMain.PictureBoxLogo.Image.Width / FormMain.PictureBoxLogo.Image.Height
                Dim mas_derecha_margen_logo As Single = 0
                Dim mas_abajo_margen_logo As Single = 0
                g.DrawImage(FormMain.PictureBoxLogo.Image, localPuestoXrecetasNombre + mas_derecha_margen_logo, localPuestoYrecetasNombre + mas_abajo_margen_logo, anchuraImagen, alturaImagen)
            End If

            ' Each non-empty valor1 of the company data group is drawn with its right edge at X +
            ' 192. The line counter only advances for printed rows, so empty values leave no gap.
            Dim rows() As DataRow = pConfiguracion.VerticalGrupo("DATOS EMPRESA", False)
            Dim puntero_lista As Integer = 0

            For i As Integer = 0 To rows.Length - 1
                If Not IsDBNull(rows(i).Item("valor1")) AndAlso Not String.IsNullOrEmpty(CStr(rows(i).Item("valor1"))) Then
                    TextoParaImprimir = Trim(CStr(rows(i).Item("valor1")))

                    g.DrawString(TextoParaImprimir, FuenteRecuadroSerieNumero, Brushes.Black, localPuestoXrecetasNombre + 192 - g.MeasureString(TextoParaImprimir, FuenteRecuadroSerieNumero).Width, localPuestoYrecetasNombre + puntero_lista * interlineadoParrafoRecuadroSerie)
                    puntero_lista += 1
                End If
            Next
            ' Pushes the patient name 30 units below the letterhead block.
            localPuestoYrecetasNombre += 30
        End If

        g.DrawString(pacienteNombre, Letra, Brushes.Black, localPuestoXrecetasNombre, localPuestoYrecetasNombre)
        ' Besides drawing the text, ImprimirTextoLargo sets localPuestoYrecetasNombre to just
        ' below the last line, so the date and signature below land under the medicines.
        ImprimirTextoLargo(TextBox1.Text, g, Letra)  ' Rutina que imprime los medicamentos recetados con un bucle

        Dim datosMedico As String = ""
        Dim localidad As String = pConfiguracion.Vertical("LOCALIDAD", False)
        If Not String.IsNullOrEmpty(localidad) Then datosMedico += "En " & localidad & " a, "
        ' Gives "En <locality> a, <day> de <month name> de <year>". The month name comes from the
        ' current culture, and the locality part is left out when it is not configured.
        datosMedico += Now.Day.ToString & " de " & Format(Now, "MMMM") & " de " & Now.Year.ToString

        TextoParaImprimir = datosMedico

        ' Right-aligned to the same X + 192 edge as the letterhead by subtracting the measured
        ' width.
        g.DrawString(TextoParaImprimir, FuenteRecuadroSerieNumero, Brushes.Black, localPuestoXrecetasNombre + 192 - g.MeasureString(TextoParaImprimir, FuenteRecuadroSerieNumero).Width, localPuestoYrecetasNombre)

        If UsuarioApp.EsMedico Then
            Dim medico As String = ""
            If UsuarioApp.Genero Then
                medico &= "DR. D. "
            Else
                medico += "DRA. DÑA. "
            End If
            medico += UCase(UsuarioApp.Nombre)
            ' The collegiate number goes on a second line. MeasureString returns the widest line,
            ' so both lines end at the right edge.
            If Not String.IsNullOrEmpty(UsuarioApp.NumColegiado) Then medico &= vbCrLf & "NÚMERO COLEGIADO: " & UsuarioApp.NumColegiado

            TextoParaImprimir = medico

            g.DrawString(TextoParaImprimir, FuenteRecuadroSerieNumero, Brushes.Black, localPuestoXrecetasNombre + 192 - g.MeasureString(TextoParaImprimir, FuenteRecuadroSerieNumero).Width, localPuestoYrecetasNombre + 25)
        End If
        ' Same heading as for doctors but without the collegiate number, drawn at the same spot; a
        ' user flagged as both would get two overlapping headings.
        If UsuarioApp.EsATS Then
            Dim medico As String = ""
            If UsuarioApp.Genero Then
                medico &= "DR. D. "
            Else
                medico += "DRA. DÑA. "
            End If
            medico += UCase(UsuarioApp.Nombre)

            TextoParaImprimir = medico

            g.DrawString(TextoParaImprimir, FuenteRecuadroSerieNumero, Brushes.Black, localPuestoXrecetasNombre + 192 - g.MeasureString(TextoParaImprimir, FuenteRecuadroSerieNumero).Width, localPuestoYrecetasNombre + 25)
        End If

        g.PageUnit = unidadesDePagina
        recetaImprimida = True
    End Sub

    ''' <summary>
    ''' Word-wraps the text onto the page. Positions come from the configured settings in
    ''' millimetres and are converted into whatever unit lienzo is using, and the Y below the last
    ''' line is written back into localPuestoYrecetasNombre.
    ''' </summary>
    Private Sub ImprimirTextoLargo(Texto As String, lienzo As Graphics, Letra As Font)
        Dim PosicionX As Single = 0
        Dim PosicionY As Single = 0
        Dim Anchura As Single = 0
        Dim Altura As Single = 0

        Dim anchuraLetra As Single = lienzo.MeasureString("A", Letra).Width
        Dim alturaLetra As Single = lienzo.MeasureString("A", Letra).Height

        ' PaperSize is given in hundredths of an inch; it is converted below.
        Anchura = PD.PrinterSettings.DefaultPageSettings.PaperSize.Width 'Coge el ancho de la hoja que se va a imprimir
        Altura = PD.PrinterSettings.DefaultPageSettings.PaperSize.Height

        PosicionX = puestoXrecetas
        PosicionY = 0

        ' A zero Y setting means the text follows the patient name, starting three letter heights
        ' below it; any other value is a fixed position.
        If puestoYrecetas = 0 Then PosicionY = localPuestoYrecetasNombre + alturaLetra * 3 Else PosicionY = puestoYrecetas

        Dim previoUnidadPagina As GraphicsUnit = lienzo.PageUnit
        lienzo.PageUnit = GraphicsUnit.Millimeter

        Dim AnchuraLetraEnmm As Single = lienzo.MeasureString("A", Letra).Width

        lienzo.PageUnit = previoUnidadPagina

        ' Units of the current page unit per millimetre, found by measuring the same letter in
        ' both units; if the page is already in millimetres this ratio is 1.
        Dim puntosPorMilimetroImpresora As Single = anchuraLetra / AnchuraLetraEnmm
        PosicionX = PosicionX * puntosPorMilimetroImpresora
        PosicionY = PosicionY * puntosPorMilimetroImpresora
        ' Multiplying hundredths of an inch by 0.254 gives millimetres, so an 827-wide A4 sheet
        ' becomes about 210 mm before conversion.
        Anchura = Anchura * 0.254F * puntosPorMilimetroImpresora

        ' Each line of TextBox1 starts a new printed line, and words within it are wrapped.
        Dim parrafo() As String = Split(Texto, vbCrLf)
        Dim palabraCompleta As String = ""
        Dim incrementoY As Integer = 0
        For i As Integer = 0 To parrafo.Length - 1


            Dim frase() As String = Split(parrafo(i), " ")
            Dim frase_completa As String = ""

            For j As Integer = 0 To frase.Length - 1
                palabraCompleta = frase(j)

                ' The left margin is mirrored on the right. With X = 20 mm on a 210 mm sheet, a
                ' line is flushed once its width would pass 170 mm, and the word that did not fit
                ' starts the next line.
                If PosicionX + lienzo.MeasureString(frase_completa & palabraCompleta, Letra).Width > Anchura - PosicionX Then
                    lienzo.DrawString(frase_completa, Letra, Brushes.Black, PosicionX, PosicionY + incrementoY * alturaLetra)
                    incrementoY += 1
                    frase_completa = palabraCompleta & " "
                Else
                    frase_completa = frase_completa & palabraCompleta & " "
                End If
            Next
            ' Draws what is left of the paragraph, so a paragraph always takes at least one line,
            ' even when empty.
            lienzo.DrawString(frase_completa, Letra, Brushes.Black, PosicionX, PosicionY + incrementoY * alturaLetra)
            incrementoY += 1
        Next

        ' Converted back to millimetres and rounded to a whole number so the caller can keep using
        ' it as a position in its own unit.
        localPuestoYrecetasNombre = CInt((PosicionY + incrementoY * alturaLetra) / puntosPorMilimetroImpresora)
    End Sub

    ''' <summary>
    ''' Saves every medicine of the last selection as a history row for this patient with today's
    ''' date. Errors are only shown in a message and do not stop the form from closing.
    ''' </summary>
    Private Sub FrmReceta_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If dtMedicamentos IsNot Nothing AndAlso dtMedicamentos.Rows.Count > 0 Then

                Dim bdT As New ClassBD
                Dim contador As Integer = 1
                Dim numRegistros As Integer = dtMedicamentos.Rows.Count
                bdT.comandoSql = "INSERT INTO MEDICAMENTOS_RECETADOS (PacienteId,Fecha,Medicamento) VALUES (@P_PacienteId,@P_Fecha,@P_Medicamento)"
                bdT.listaParametros = New Dictionary(Of String, Object)
                bdT.listaParametros.Add("P_PacienteId", pacienteId)
                ' Passing through the short date string drops the time, so only the day is stored.
                bdT.listaParametros.Add("P_Fecha", CDate(Now.ToShortDateString))
                ' The same parameter dictionary is reused for every row; only the medicine name is
                ' changed inside the loop.
                bdT.listaParametros.Add("P_Medicamento", "")
                For Each item As DataRow In dtMedicamentos.Rows
                    If item("Nombre Comercial") IsNot Nothing AndAlso Not String.IsNullOrEmpty(CStr(item("Nombre Comercial"))) Then
                        bdT.listaParametros("P_Medicamento") = CStr(item("Nombre Comercial"))
                        ' The flags passed to EjecutarComandoConTrasaccion differ for the first
                        ' row, the last row and the rows in between. A single row goes through
                        ' EjecutarComando on ccMain instead.
                        If contador = 1 Then
                            If numRegistros = 1 Then
                                bdT.respComando = bdT.EjecutarComando(ccMain, bdT.comandoSql, bdT.listaParametros, False)
                            Else
                                bdT.respComando = bdT.EjecutarComandoConTrasaccion(bdT.comandoSql, False, bdT.listaParametros, True, False, True, False, False)
                            End If
                        ElseIf contador = numRegistros Then
                            bdT.respComando = bdT.EjecutarComandoConTrasaccion(bdT.comandoSql, False, bdT.listaParametros, False, True, True, True, False)
                        Else
                            bdT.respComando = bdT.EjecutarComandoConTrasaccion(bdT.comandoSql, False, bdT.listaParametros, False, False, True, False, False)
                        End If
                        ' A zero response stops the loop, so the remaining medicines are not
                        ' inserted.
                        If bdT.respComando = 0 Then
                            Exit For
                        End If
                    End If
                    ' The counter also counts rows skipped for a blank name, so it always matches
                    ' the row's position in the table.
                    contador += 1
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub FrmReceta_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' Escape closes the form, which also triggers the history save in FormClosing.
            Case Keys.Escape
                Me.Close()
            Case Keys.F1
                SeleccionarMedicamento()
            Case Keys.F3
                BtnImprimir.PerformClick()
        End Select
    End Sub

    Private Sub FrmReceta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        ' Centres the form on the primary screen's full bounds.
        Dim rectangulo As Rectangle = My.Computer.Screen.Bounds
        Dim x As Integer = (rectangulo.Width - Me.Width) \ 2
        Dim y As Integer = (rectangulo.Height - Me.Height) \ 2
        Me.Location = New Point(x, y)
        Me.BackColor = My.Settings.ColorFormPrincipal
        ' Only controls placed directly on the form are recoloured; those inside containers are
        ' not.
        For Each controlItem As Control In Me.Controls
            If TypeOf controlItem Is Label Or TypeOf controlItem Is RadioButton Then
                controlItem.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        LabelPaciente.Text = pacienteNombre
        LabelDni.Text = pacienteDni
        LabelNacimiento.Text = pacienteAnyoNacimiento
    End Sub

    ''' <summary>
    ''' Opens the medicine list as a modal picker; when the user returns a selection, it replaces
    ''' the previous one.
    ''' </summary>
    Private Sub SeleccionarMedicamento()
        Dim fMedicamentos As New FormMedicamentos
        fMedicamentos.modoCaptura = True
        fMedicamentos.ShowDialog()
        If fMedicamentos.lMedicamentosSeleccionados IsNot Nothing Then
            listaMedicamentos = New List(Of DataGridViewRow)
            listaMedicamentos = fMedicamentos.lMedicamentosSeleccionados
            PresentarMedicamentosSeleccionados()
        End If
        fMedicamentos.Dispose()
    End Sub

    ''' <summary>
    ''' Both tables are rebuilt from scratch on each selection, while TextBox1 is only appended to.
    ''' A second selection therefore adds text lines but replaces the rows that are saved on close
    ''' and sent to the official form.
    ''' </summary>
    Private Sub PresentarMedicamentosSeleccionados()
        If listaMedicamentos.Count > 0 Then
            Dim nombreMedicamento As String = ""
            Dim viaNombreMedicamento As String = ""
            dtMedicamentosOficialesInicial = New DataTable
            Dim columna As DataColumn = Nothing
            columna = New DataColumn
            columna.ColumnName = "Id_medicamento"
            ' Both tables share this schema; dtMedicamentos is made as an empty clone of it.
            columna.DataType = Type.GetType("System.Int32")
            dtMedicamentosOficialesInicial.Columns.Add(columna)
            columna = New DataColumn
            columna.ColumnName = "Nombre Comercial"
            columna.DataType = Type.GetType("System.String")
            dtMedicamentosOficialesInicial.Columns.Add(columna)
            columna = New DataColumn
            columna.ColumnName = "RMO"
            columna.DataType = Type.GetType("System.Int32")
            dtMedicamentosOficialesInicial.Columns.Add(columna)
            dtMedicamentos = New DataTable
            dtMedicamentos = dtMedicamentosOficialesInicial.Clone
            For Each itemMedicamento As DataGridViewRow In listaMedicamentos
                ' A medicine with a "Modo de Empleo" is printed as "name: mode"; otherwise only
                ' its commercial name is printed.
                If Not String.IsNullOrEmpty(itemMedicamento.Cells("Modo de Empleo").Value.ToString) Then ' Si tiene vía es porque va por vía general en la receta
                    viaNombreMedicamento = itemMedicamento.Cells("Nombre Comercial").Value.ToString & ": " & itemMedicamento.Cells("Modo de Empleo").Value.ToString
                    If TextBox1.Text.Length = 0 Then
                        TextBox1.Text = viaNombreMedicamento
                    Else
                        TextBox1.AppendText(vbCrLf & viaNombreMedicamento)
                    End If
                Else
                    nombreMedicamento = itemMedicamento.Cells("Nombre Comercial").Value.ToString
                    If TextBox1.Text.Length = 0 Then
                        TextBox1.Text = nombreMedicamento
                    Else
                        TextBox1.AppendText(vbCrLf & nombreMedicamento)
                    End If
                End If
                Dim row As DataRow = Nothing
                row = dtMedicamentos.NewRow
                row("Id_medicamento") = CInt(itemMedicamento.Cells("Id_medicamento").Value)
                row("RMO") = CInt(itemMedicamento.Cells("RMO").Value)
                row("Nombre Comercial") = CStr(itemMedicamento.Cells("Nombre Comercial").Value)
                dtMedicamentos.Rows.Add(row)
                ' Any non-zero RMO marks the medicine for the official prescription as well.
                If CBool(itemMedicamento.Cells("RMO").Value) Then
                    row = dtMedicamentosOficialesInicial.NewRow
                    row("Id_medicamento") = CInt(itemMedicamento.Cells("Id_medicamento").Value)
                    row("RMO") = CInt(itemMedicamento.Cells("RMO").Value)
                    row("Nombre Comercial") = CStr(itemMedicamento.Cells("Nombre Comercial").Value)
                    dtMedicamentosOficialesInicial.Rows.Add(row)
                End If
            Next
            ' An official medicine in the selection opens the official print at once and enables
            ' its button for reprints.
            If dtMedicamentosOficialesInicial.Rows.Count > 0 Then
                Me.ImprimirRecetaOficial()
                BtnImprimirRO.Enabled = True
            End If
        End If

    End Sub

    Private Sub ImprimirRecetaOficial()
        If dtMedicamentosOficialesInicial IsNot Nothing Then
            If dtMedicamentosOficialesInicial.Rows.Count > 0 Then
                ' The user's Recetator permission is checked before anything is shown.
                If Not UsuarioApp.Recetator Then MsgBox("Usted no está habilitado para usar Recetator para la impresión de recetas oficiales. Consulte al administrador.", vbInformation) : Exit Sub
                ' A reprint uses the next official prescription number, so the user must confirm
                ' it.
                If recetaOficialImprimida Then
                    If MessageBox.Show("La receta oficial aparece como imprimida ya." _
                                    & vbCrLf & "Si la imprime de nuevo será con el siguiente número de receta oficial." _
                                    & vbCrLf & "¿Desea continuar?", "Imprimir receta oficial", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then _
                        Exit Sub
                End If
                Dim fImpRO As New FormImpRecetaOficial
                ' The first run gets the initial selection; later runs get the table that
                ' FormImpRecetaOficial returned last time.
                If recetaOficialImprimida Then
                    fImpRO.dtMedicamentosOficiales = dtMedicamentosOficiales
                Else
                    fImpRO.dtMedicamentos = dtMedicamentosOficialesInicial
                End If
                fImpRO.pacienteId = pacienteId
                fImpRO.pacienteNombre = pacienteNombre
                fImpRO.pacienteDni = pacienteDni
                fImpRO.pacienteAnyoNacimiento = pacienteAnyoNacimiento
                fImpRO.ShowDialog()
                dtMedicamentosOficiales = New DataTable
                ' The returned table is kept even if nothing was printed, so a later run starts
                ' from it only after seImprimio has set the flag.
                dtMedicamentosOficiales = fImpRO.dtMedicamentosOficiales
                If fImpRO.seImprimio Then
                    recetaOficialImprimida = True
                    recetaImprimida = True
                End If
                fImpRO.Dispose()
            Else
                MessageBox.Show("No hay medicamentos para receta oficial.", "Imprimir receta oficial", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show("No hay medicamentos para receta oficial.", "Imprimir receta oficial", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BtnRecetas_Click(sender As Object, e As EventArgs) Handles BtnRecetas.Click
        SeleccionarMedicamento()
    End Sub

    Private Sub pd_PrintPage_Evento_Visor(sender As Object, e As PrintPageEventArgs)
        Dim Letra As New Font("Arial", 11)
        Dim g As Graphics = e.Graphics

        ImprimirTextoLargo(TextBox1.Text, g, Letra)
    End Sub

    ''' <summary>
    ''' Draws the F3 shortcut, handled in FrmReceta_KeyDown, in the button's corner.
    ''' </summary>
    Private Sub BtnImprimir_Paint(sender As Object, e As PaintEventArgs) Handles BtnImprimir.Paint

        Using fuenteTecla As New Font("tahoma", 8, FontStyle.Underline)
            e.Graphics.DrawString("F3", fuenteTecla, Brushes.DarkRed, 2, 2)
        End Using
    End Sub

    Private Sub TextBox1_GotFocus(sender As Object, e As EventArgs) Handles TextBox1.GotFocus
        ' A value past the end puts the caret at the end of the text, so typing continues after
        ' the listed medicines.
        TextBox1.SelectionStart = TextBox1.Text.Length + 1
    End Sub

    Private Sub CrearXMLtraspaso()
        Dim sw As New StreamWriter(Application.StartupPath & "\traspaso_recetator.xml")
        sw.WriteLine("<?xml version=""1.0""?>")
        sw.WriteLine("<documento>")
        sw.WriteLine("<paciente>")
        sw.WriteLine("<nombrepaciente>NOMBRE COMPLETO PACIENTE</nombrepaciente>")
        sw.WriteLine("<nacimiento>0000</nacimiento>")
        sw.WriteLine("<nifpaciente>000000000X</nifpaciente>")
        sw.WriteLine("</paciente>")
        sw.WriteLine("<medicamento>")
        sw.WriteLine("<nombremedicamento>MEDICAMENTO NOMBRE</nombremedicamento>")
        sw.WriteLine("<numeroenvases>1</numeroenvases>")
        sw.WriteLine("<duraciontratamiento>X DIAS</duraciontratamiento>")
        sw.WriteLine("<psologia>1-0-1</psologia>")
        sw.WriteLine("<unidades>2</unidades>")
        sw.WriteLine("<pauta>X HORAS</pauta>")
        sw.WriteLine("<fechaprescripcion>01/02/2013</fechaprescripcion>")
        sw.WriteLine("<numerodeordendedispensacion>1</numerodeordendedispensacion>")
        sw.WriteLine("<fechaprevistadispensacion>01/03/2013</fechaprevistadispensacion>")
        sw.WriteLine("<informacionalfarmaceutico>INFORMACION AL FARMACEUTICO</informacionalfarmaceutico>")
        sw.WriteLine("<instruccionesalpaciente>INSTRUCCIONES AL PACIENTE</instruccionesalpaciente>")
        sw.WriteLine("<diagnostico>DIAGNOSTICO</diagnostico>")
        sw.WriteLine("</medicamento>")
        sw.WriteLine("</documento>")
        sw.Close()
    End Sub

    Private Sub BtnImprimirRO_Click(sender As Object, e As EventArgs) Handles BtnImprimirRO.Click
        ImprimirRecetaOficial()
    End Sub

    Private Sub FormReceta_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonHistorialRecetado_Click(sender As Object, e As EventArgs) Handles ButtonHistorialRecetado.Click
        Dim ver_hist_recet = New FormMedicamentosRecetados
        ver_hist_recet.pacienteId = pacienteId
        ver_hist_recet.paciente = pacienteNombre
        ' Opens the history modally when this form is modal; otherwise it opens as an MDI child of
        ' FormMain.
        If Modal Then
            ver_hist_recet.ShowDialog()
            ver_hist_recet.Dispose()
        Else
            ver_hist_recet.MdiParent = FormMain
            ver_hist_recet.Show()
        End If
    End Sub
End Class
