' Lets the user review one patient's medicines marked for official prescription, writes them with
' the patient's details to an XML handoff file, and starts the external RecetatorUSB program. Load
' fills the grid in one of two ways: from the rows of dtMedicamentos whose RMO is true, or by
' binding to dtMedicamentosOficiales when the caller supplies it. Before the file is written or
' the program is started, ObtenerRutaRecetator resolves the folders once per form. They are either
' a per-user folder under carpetaDatos, or a drive or a manually picked folder that holds
' RecetatorUSB.exe. After a launch that does not throw, seImprimio makes the closing handler copy
' the grid into dtMedicamentosOficiales, where the caller can read it.
Imports System.Threading
Imports System.IO
Public Class FormImpRecetaOficial
    Public dtMedicamentos As DataTable = Nothing        ' Datatable con medicamentos 1-IdProducto 2-NombreComercial 3-Presentacion 4-ViaAdministracion 5-metod 6-rmo
    Public pacienteId As Integer = 0
    Public pacienteNombre As String = ""
    Public pacienteDni As String = ""
    Public pacienteAnyoNacimiento As String = ""
    ''' <summary>
    ''' Set only by BtnImprimir after Process.Start returns without throwing. The closing handler
    ''' rebuilds dtMedicamentosOficiales only when this is True; otherwise the field keeps whatever
    ''' the caller put there.
    ''' </summary>
    Public seImprimio As Boolean = False
    Public dtMedicamentosOficiales As DataTable = Nothing   ' Datatable con medicamentos impresos, para pasárselo al progenitor
    Dim rutaRecetator As String = ""                        'ruta externa al PC (USB) **** Si rutaRecetator=rutaRecetatorTitular --> rutas locales al PC
    Dim rutaRecetatorTitular As String = ""                 ' lugar de volcado de todos los datatables a imprimir
    ''' <summary>
    ''' Set True only when the search ends without cancelling. The GoTo exits jump past it, so a
    ''' cancelled search runs again on the next print or open click.
    ''' </summary>
    Dim rutasObtenidas As Boolean = False                   ' Para saber si ya ha buscado las rutas del archivo RecetatorUSB.exe

    Private Sub FrmImpRecetaOficial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = My.Settings.ColorFormPrincipal
        'recorremos los controles del formulario que sean tipo Label o RadioButton y les cambiamos su color
        For Each Ctrl As Control In Me.Controls
            If TypeOf Ctrl Is Label Or TypeOf Ctrl Is RadioButton Then
                Ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        'pantalla completa
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height - 30
        Me.Location = New Point(0, 0)
        ' A table supplied by the caller, such as one returned by an earlier printed session, is
        ' shown as it is. Otherwise the columns are created by name, and BtnImprimir and the
        ' closing snapshot look up those same names.
        If dtMedicamentosOficiales Is Nothing Then
            'dibujamos las columnas
            DGV.Columns.Add("Medicamento", "Medicamento")
            DGV.Columns.Add("Nº envases", "Nº envases")
            DGV.Columns.Add("Duración Tratamiento", "Duración Tratamiento")
            DGV.Columns.Add("Posología", "Posología")
            DGV.Columns.Add("Unidades", "Unidades")
            DGV.Columns.Add("Pauta", "Pauta")
            DGV.Columns.Add("Fecha prescripción", "Fecha prescripción")
            DGV.Columns.Add("Orden dispensación", "Orden dispensación")
            DGV.Columns.Add("Fecha prevista dispensación", "Fecha prevista dispensación")
            DGV.Columns.Add("Informacion al farmaceutico", "Informacion al farmaceutico")
            DGV.Columns.Add("Instrucciones al paciente", "Instrucciones al paciente")
            DGV.Columns.Add("Diagnóstico", "Diagnóstico")

            'dibujamos los datos
            DGV.Rows.Clear()
            Dim cont As Integer = 0
            ' Only rows whose RMO column is true become grid rows. Each starts with 1 package,
            ' dispensing order 1 and today's date for both prescription and expected dispensing;
            ' the other cells are left for the user. cont holds the grid index of the row just
            ' added, because skipped source rows leave gaps.
            For Each filaMed As DataRow In dtMedicamentos.Rows
                If CBool(filaMed("RMO")) Then
                    DGV.Rows.Add()
                    DGV.Rows(cont).Cells("Medicamento").Value = CStr(filaMed("Nombre Comercial"))
                    DGV.Rows(cont).Cells("Nº envases").Value = 1
                    DGV.Rows(cont).Cells("Fecha prescripción").Value = Now.ToShortDateString
                    DGV.Rows(cont).Cells("Orden dispensación").Value = 1
                    DGV.Rows(cont).Cells("Fecha prevista dispensación").Value = Now.ToShortDateString
                    DGV.Rows(cont).Height = 40
                    cont = cont + 1
                End If
            Next
            DGV.Columns("Medicamento").Width = 200
        Else
            ' The grid takes its columns from the table, so the table's column names must match
            ' the names BtnImprimir reads.
            DGV.DataSource = dtMedicamentosOficiales
        End If


        TexNombre.Text = Me.pacienteNombre
        TexNIF.Text = Me.pacienteDni
        TexNacimiento.Text = Me.pacienteAnyoNacimiento


        ' ACTIVAR O DESACTIVAR OPCION RECETATOR EN PROGRAMA
        ' --------------------------------------------------
        ' SI ESTA ACTIVADO, APARECERA EL BOTON EN ESTE FORMULARIO PARA ABRIRLO.
        If UsuarioApp.RecetatorEnPrograma Then
            Me.ButtonAbrirRecetator.Visible = True
        Else
            Me.ButtonAbrirRecetator.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Sets rutaRecetator, the folder passed to RecetatorUSB, and rutaRecetatorTitular, the folder
    ''' where the XML is written. In program mode both are local, the second being a subfolder named
    ''' after the user Id, and no search runs. Otherwise "CANCELAR" serves as a sentinel in the
    ''' loop: after the first failed scan the user is asked to insert the pendrive, and after a
    ''' second failed scan a manual file dialog is offered. Declining or cancelling jumps to the
    ''' label.
    ''' </summary>
    Private Sub ObtenerRutaRecetator()

        If UsuarioApp.RecetatorEnPrograma Then
            ' Trabajamos RecetatorUSB en carpeta local al ordenador
            rutaRecetator = carpetaDatos & "RecetatorUSB\"
            rutaRecetatorTitular = rutaRecetator & UsuarioApp.Id & "\"
        Else
            ' Trabajamos RecetatorUSB desde pendrive
        End If

        If String.IsNullOrEmpty(rutaRecetator) Then
            While True
                ' Drives are checked in order, and the first with RecetatorUSB\RecetatorUSB.exe at
                ' its root wins, replacing any sentinel.
                For i As Integer = 0 To My.Computer.FileSystem.Drives.Count - 1
                    If My.Computer.FileSystem.FileExists(My.Computer.FileSystem.Drives(i).Name & "RecetatorUSB\RecetatorUSB.exe") Then
                        rutaRecetator = My.Computer.FileSystem.Drives(i).Name & "RecetatorUSB\"
                        Exit For
                    Else
                    End If
                Next
                If rutaRecetator = "CANCELAR" Then
                    If MessageBox.Show("Examinadas las unidades de su sistema, no se ha encontrado RecetatorUSB." & vbNewLine & "¿Desea usted examinar de forma manual?", "Localizando Recetator...", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        GoTo FinObtencionRutas
                    Else
                        ' examinar manualmente -->
                        Dim o As New OpenFileDialog
                        o.Filter = "Ejecutable de RecetatorUSB|RecetatorUSB.exe"
                        o.FileName = ""
                        o.Multiselect = False
                        o.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                        If o.ShowDialog <> Windows.Forms.DialogResult.OK Then
                            GoTo FinObtencionRutas
                        End If
                        ' The trailing backslash matches the drive-scan results; for example,
                        ' picking E:\Tools\RecetatorUSB\RecetatorUSB.exe gives
                        ' E:\Tools\RecetatorUSB\.
                        rutaRecetator = IO.Path.GetDirectoryName(o.FileName) & "\"
                    End If
                End If
                If rutaRecetator = "" Then
                    MsgBox("No se ha indicado la ruta de acceso a RecetatorUSB del facultativo. Si lo tiene en un pendrive, inserte la unidad ahora y pulse aceptar.", MsgBoxStyle.Information)
                    rutaRecetator = "CANCELAR"
                Else
                    Exit While
                End If
            End While

        End If
        ' Outside program mode there is no per-user subfolder, so the XML goes into the same
        ' folder that is passed to RecetatorUSB.
        If Not UsuarioApp.RecetatorEnPrograma Then rutaRecetatorTitular = rutaRecetator
        rutasObtenidas = True
FinObtencionRutas:
        ' Clears the sentinel so callers see an empty path, which makes BtnImprimir skip the
        ' launch.
        If rutaRecetator = "CANCELAR" Then rutaRecetator = ""
    End Sub

    ''' <summary>
    ''' Writes Traspaso_Recetator.xml into rutaRecetatorTitular, then starts RecetatorUSB with
    ''' rutaRecetator and the user Id. The form closes afterwards whether the launch succeeded,
    ''' failed or was skipped.
    ''' </summary>
    Private Sub BtnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImprimir.Click

        Dim nombreImpresora As String = puestoImpresoraRecetas

        If Not rutasObtenidas Then ObtenerRutaRecetator()

        ' Presentar ventana de aviso 
        LabImprimiendo.Top = Me.ClientRectangle.Height / 2
        LabImprimiendo.Left = (Me.ClientRectangle.Width - LabImprimiendo.Width) / 2
        LabImprimiendo.Visible = True
        LabImprimiendo.BringToFront()
        ' Lets the notice paint before the file writing and launch block the UI thread.
        Application.DoEvents()

        Dim sw As StreamWriter = Nothing
        ' The StreamWriter overwrites any earlier handoff file, so each print carries only this
        ' session's rows.
        sw = New StreamWriter(rutaRecetatorTitular & "Traspaso_Recetator.xml")
        sw.WriteLine("<?xml version=" & """" & "1.0" & """" & "?>")
        sw.WriteLine("<" & "documento" & ">")
        sw.WriteLine("<paciente>")
        ' SecurityElement.Escape turns &, <, >, quotes and apostrophes into entities, so free text
        ' such as "A & B" keeps the XML well formed.
        sw.WriteLine("<nombrepaciente>" & System.Security.SecurityElement.Escape(Me.TexNombre.Text) & "</nombrepaciente>")
        sw.WriteLine("<nacimiento>" & System.Security.SecurityElement.Escape(Me.TexNacimiento.Text) & "</nacimiento>")
        sw.WriteLine("<nifpaciente>" & System.Security.SecurityElement.Escape(Me.TexNIF.Text) & "</nifpaciente>")
        sw.WriteLine("</paciente>")
        sw.WriteLine("<nombreimpresorarecetas>" & nombreImpresora & "</nombreimpresorarecetas>")
        For Each row As DataGridViewRow In DGV.Rows
            ' Rows without a medicine name are skipped, including the grid's empty new row. The
            ' lowercase lookup still finds the "Medicamento" column because DataGridView matches
            ' column names case-insensitively.
            If Not row.Cells("medicamento").Value Is Nothing AndAlso Not String.IsNullOrEmpty(row.Cells("medicamento").Value.ToString) Then
                sw.WriteLine("<medicamento>")
                sw.WriteLine("<nombremedicamento>" & System.Security.SecurityElement.Escape(row.Cells("Medicamento").Value.ToString) & "</nombremedicamento>")
                ' A field is left out when its cell holds Nothing. In a bound grid, blank cells
                ' hold DBNull instead; DBNull is not Nothing and its ToString is empty, so an
                ' empty element is written.
                If Not row.Cells("Nº envases").Value Is Nothing Then
                    sw.WriteLine("<numeroenvases>" & System.Security.SecurityElement.Escape(row.Cells("Nº envases").Value.ToString) & "</numeroenvases>")
                End If
                If Not row.Cells("Duración Tratamiento").Value Is Nothing Then
                    sw.WriteLine("<duraciontratamiento>" & System.Security.SecurityElement.Escape(row.Cells("Duración Tratamiento").Value.ToString) & "</duraciontratamiento>")
                End If
                If Not row.Cells("Posología").Value Is Nothing Then
                    sw.WriteLine("<psologia>" & System.Security.SecurityElement.Escape(row.Cells("Posología").Value.ToString) & "</psologia>")
                End If
                If Not row.Cells("Unidades").Value Is Nothing Then
                    sw.WriteLine("<unidades>" & System.Security.SecurityElement.Escape(row.Cells("Unidades").Value.ToString) & "</unidades>")
                End If
                If Not row.Cells("Pauta").Value Is Nothing Then
                    sw.WriteLine("<pauta>" & System.Security.SecurityElement.Escape(row.Cells("Pauta").Value.ToString) & "</pauta>")
                End If
                ' A date cell holding Nothing passes CStr as an empty string, so both DBNull and
                ' Nothing produce an empty element.
                If IsDBNull(row.Cells("Fecha prescripción").Value) Then
                    sw.WriteLine("<fechaprescripcion></fechaprescripcion>")
                Else
                    sw.WriteLine("<fechaprescripcion>" & System.Security.SecurityElement.Escape(CStr(row.Cells("Fecha prescripción").Value)) & "</fechaprescripcion>")
                End If
                If Not row.Cells("Orden dispensación").Value Is Nothing Then
                    sw.WriteLine("<numerodeordendedispensacion>" & System.Security.SecurityElement.Escape(row.Cells("Orden dispensación").Value.ToString) & "</numerodeordendedispensacion>")
                End If
                If IsDBNull(row.Cells("Fecha prevista dispensación").Value) Then
                    sw.WriteLine("<fechaprevistadispensacion></fechaprevistadispensacion>")
                Else
                    sw.WriteLine("<fechaprevistadispensacion>" & System.Security.SecurityElement.Escape(CStr(row.Cells("Fecha prevista dispensación").Value)) & "</fechaprevistadispensacion>")
                End If
                If Not row.Cells("Informacion al farmaceutico").Value Is Nothing Then
                    sw.WriteLine("<informacionalfarmaceutico>" & System.Security.SecurityElement.Escape(row.Cells("Informacion al farmaceutico").Value.ToString) & "</informacionalfarmaceutico>")
                End If
                If Not row.Cells("Instrucciones al paciente").Value Is Nothing Then
                    sw.WriteLine("<instruccionesalpaciente>" & System.Security.SecurityElement.Escape(row.Cells("Instrucciones al paciente").Value.ToString) & "</instruccionesalpaciente>")
                End If
                If Not row.Cells("Diagnóstico").Value Is Nothing Then
                    sw.WriteLine("<diagnostico>" & System.Security.SecurityElement.Escape(row.Cells("Diagnóstico").Value.ToString) & "</diagnostico>")
                End If
                sw.WriteLine("</medicamento>")
            End If
        Next
        sw.WriteLine("</" & "documento" & ">")
        ' Closing the writer flushes the file before the external program is started to read it.
        sw.Close()
        ' Si el programa llama Recetator
        Try
            ' With an empty path (the search was cancelled), only the file is written and
            ' seImprimio stays False, so no snapshot is taken on close.
            If Not String.IsNullOrEmpty(rutaRecetator) Then
                ' Spaces become "#" so that /rutadatos stays one token on the unquoted command
                ' line; under Mono "\" becomes "/", as Mono's command line takes "\" as an escape.
                rutaRecetator = rutaRecetator.Replace(" ", "#").Replace("\", IO.Path.DirectorySeparatorChar)
                Process.Start(carpetaLocal & "RecetatorUSB\RecetatorUSB.exe", String.Format("/rutadatos={0} /titularid={1}", rutaRecetator, UsuarioApp.Id.ToString))
                ' Process.Start returns without waiting for the program; the pause keeps the
                ' notice on screen for two seconds before the form closes.
                Threading.Thread.Sleep(2000)
                seImprimio = True
            End If
        Catch ex As Exception
            ' The notice is hidden so the error message is not covered.
            LabImprimiendo.Visible = False
            MsgBox(ex.Message & vbNewLine & "Ruta ejecutable: " & rutaRecetator & " :: " & vbNewLine & "Ruta Recetator titular: " & rutaRecetatorTitular)
        End Try
        Me.Close()
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' When printing happened, copies the grid, including user edits, into a new
    ''' dtMedicamentosOficiales before the form goes away.
    ''' </summary>
    Private Sub FormImpRecetaOficial_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try

            If seImprimio Then
                dtMedicamentosOficiales = New DataTable
                Dim dr As DataRow = Nothing
                Dim colCount = DGV.ColumnCount
                For Each col As DataGridViewColumn In DGV.Columns
                    ' HeaderText becomes the column name. The headers were created equal to the
                    ' column names in Load, so binding this table later yields the names the print
                    ' code looks up.
                    dtMedicamentosOficiales.Columns.Add(col.HeaderText)
                Next
                For Each row As DataGridViewRow In DGV.Rows
                    ' The placeholder new row is always last, so leaving the loop there ends after
                    ' the real rows.
                    If row.IsNewRow Then Exit For
                    dr = dtMedicamentosOficiales.NewRow
                    For icell As Integer = 0 To colCount - 1
                        ' Values are copied by position, so the table's column order follows the
                        ' grid's.
                        dr(icell) = row.Cells(icell).Value
                    Next
                    dtMedicamentosOficiales.Rows.Add(dr)
                Next

            End If

        Catch ex As Exception
            ' Errors in the snapshot are shown, but the close is not cancelled.
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Starts RecetatorUSB with the same arguments as printing but writes no XML and leaves
    ''' seImprimio unchanged.
    ''' </summary>
    Private Sub ButtonAbrirRecetator_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAbrirRecetator.Click
        If Not rutasObtenidas Then ObtenerRutaRecetator()
        Try
            ' The field itself is overwritten with the converted form. Later clicks apply the
            ' replacements again to a value with no spaces left, so on Windows it stays the same.
            rutaRecetator = rutaRecetator.Replace(" ", "#").Replace("\", IO.Path.DirectorySeparatorChar)
            Process.Start(carpetaLocal & "RecetatorUSB\RecetatorUSB.exe", String.Format("/rutadatos={0} /titularid={1}", rutaRecetator, UsuarioApp.Id.ToString))
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & "Ruta ejecutable: " & rutaRecetator & " :: " & vbNewLine & "Ruta Recetator titular: " & rutaRecetatorTitular)
        End Try
    End Sub


End Class
