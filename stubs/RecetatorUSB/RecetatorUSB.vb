' STAND-IN for RecetatorUSB.exe, the maker's official-prescription program, which cannot be had. OdonGes
' (FormImpRecetaOficial) writes Traspaso_Recetator.xml and starts carpetaLocal\RecetatorUSB\RecetatorUSB.exe
' /rutadatos=<folder, spaces as #> /titularid=<user id>. This reads the transfer file, in <rutadatos><titularid>\
' (Recetator kept in the program) or else in <rutadatos> itself (on a pendrive), and prints it: one page per
' medicine with the patient's data, on the printer the file names (nombreimpresorarecetas) or else the default one.
Module RecetatorUSB

    ' The transfer file's element names and the label each one prints under.
    ReadOnly Etiquetas As New Dictionary(Of String, String) From {
        {"nombremedicamento", "Medicamento"}, {"numeroenvases", "Nº envases"}, {"duraciontratamiento", "Duración tratamiento"},
        {"psologia", "Posología"}, {"unidades", "Unidades"}, {"pauta", "Pauta"}, {"fechaprescripcion", "Fecha prescripción"},
        {"numerodeordendedispensacion", "Orden dispensación"}, {"fechaprevistadispensacion", "Fecha prevista dispensación"},
        {"informacionalfarmaceutico", "Información al farmacéutico"}, {"instruccionesalpaciente", "Instrucciones al paciente"},
        {"diagnostico", "Diagnóstico"}}

    Function Main(argumentos() As String) As Integer
        Dim rutaDatos As String = "", titularId As String = ""
        For Each argumento As String In argumentos
            If argumento.StartsWith("/rutadatos=") Then rutaDatos = argumento.Substring(11).Replace("#", " ")
            If argumento.StartsWith("/titularid=") Then titularId = argumento.Substring(11)
        Next
        Dim archivo As String = IO.Path.Combine(rutaDatos, titularId, "Traspaso_Recetator.xml")
        If Not IO.File.Exists(archivo) Then archivo = IO.Path.Combine(rutaDatos, "Traspaso_Recetator.xml")
        If Not IO.File.Exists(archivo) Then
            Console.Error.WriteLine("RecetatorUSB: no se encuentra " & archivo)
            Return 1
        End If

        Dim documento As XElement = XDocument.Load(archivo).Root
        Dim paciente As XElement = documento.Element("paciente")
        Dim medicamentos As List(Of XElement) = documento.Elements("medicamento").ToList
        Dim impresion As New PrintDocument With {.DocumentName = "Receta oficial " & paciente.Element("nombrepaciente").Value}
        Dim impresora As String = documento.Element("nombreimpresorarecetas").Value
        If impresora <> "" Then impresion.PrinterSettings.PrinterName = impresora
        Dim pagina As Integer = 0
        AddHandler impresion.PrintPage,
            Sub(sender As Object, e As PrintPageEventArgs)
                ' In points, which Mono's printing uses for text whatever the page unit.
                e.Graphics.PageUnit = GraphicsUnit.Point
                Dim letra As New Font("Arial", 11), negrita As New Font("Arial", 14, FontStyle.Bold)
                Dim y As Single = 50
                e.Graphics.DrawString("RECETA OFICIAL", negrita, Brushes.Black, 50, y) : y += 30
                e.Graphics.DrawString("Paciente: " & paciente.Element("nombrepaciente").Value, letra, Brushes.Black, 50, y) : y += 18
                e.Graphics.DrawString("NIF: " & paciente.Element("nifpaciente").Value & "    Año de nacimiento: " &
                                      paciente.Element("nacimiento").Value, letra, Brushes.Black, 50, y) : y += 36
                For Each dato As XElement In medicamentos(pagina).Elements
                    Dim etiqueta As String = If(Etiquetas.ContainsKey(dato.Name.LocalName), Etiquetas(dato.Name.LocalName), dato.Name.LocalName)
                    e.Graphics.DrawString(etiqueta & ": " & dato.Value, letra, Brushes.Black, New RectangleF(50, y, 495, 60))
                    y += e.Graphics.MeasureString(etiqueta & ": " & dato.Value, letra, 495).Height + 6
                Next
                pagina += 1
                e.HasMorePages = pagina < medicamentos.Count
            End Sub
        If medicamentos.Count > 0 Then impresion.Print()
        Console.WriteLine("RecetatorUSB: {0} receta(s) de {1} enviadas a {2}", medicamentos.Count,
                          paciente.Element("nombrepaciente").Value, impresion.PrinterSettings.PrinterName)
        Return 0
    End Function

End Module
