Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports OdonGes

''' <summary>
''' Station messaging between two stations of a copy of the demo database, PUESTO1 (this one) and PUESTO2, with the
''' setting IP MENSAJERIA TODOS at this machine. A listener on 127.0.0.1 takes what is sent before the form's own
''' socket (on every address) does.
''' </summary>
Public Class MensajeriaTests
    Public Sub New()
        ' Each test instance works on its own copy of the demo database.
        ModuleMain.ccMain = Copia(Unidad & "\Lanletec\Odonges\", "OdongesDemo.accdb")
        ModuleMain.DScomun = New DataSet
        Dim bd As New ClassBD
        For Each puesto In {"PUESTO1", "PUESTO2"}
            ' Substring(6) of "PUESTO1" is "1", so stations 1 and 2 get the names PUESTO1 and
            ' PUESTO2, with messaging on.
            bd.EjecutarComando(ModuleMain.ccMain, "UPDATE CONFI_HORIZONTAL SET NombrePC=@p1, UsarMensajeria=@p2 WHERE Estacion=@p3",
                               New Dictionary(Of String, Object) From {{"@p1", puesto}, {"@p2", True}, {"@p3", CInt(puesto.Substring(6))}}, False)
        Next
        ModuleMain.pConfiguracion = New ClaseSetup
        ModuleMain.pConfiguracion.CargarVertical()
        ' Messages addressed to all stations go to the loopback address, where the listener below
        ' waits.
        ModuleMain.pConfiguracion("IP MENSAJERIA TODOS") = "127.0.0.1"
        ' The users table is loaded into DScomun as USUARIOS; the sender's user name, looked up
        ' for user 1, appears in each message.
        bd.EjecutarConsulta(ModuleMain.DScomun, "SELECT * FROM Usuarios", "USUARIOS", Nothing, False, True)
        ModuleMain.puestoNombre = "PUESTO1"
        ModuleMain.UsuarioApp = New ClassEntidadUsuario With {.Id = 1}
        ModuleMain.carpetaLocal = Unidad & "\Lanletec\Odonges\"
    End Sub

    <Fact>
    Public Sub UnMensajeLlegaAUnPuestoYATodosYElDeOtroPuestoSaleEnLaConsola()
        Dim mensajeria As New FormMensajeriaUDP
        Dim remoto As New IPEndPoint(IPAddress.Any, 0)
        ' Port 59900 on loopback is bound before the form opens, so this listener receives what
        ' the form sends. The timeout makes Receive throw after 3 s instead of hanging.
        Using escucha As New UdpClient(New IPEndPoint(IPAddress.Loopback, 59900))
            escucha.Client.ReceiveTimeout = 3000
            mensajeria.Show()
            ' Single fails unless exactly one recipient checkbox reads PUESTO2.
            mensajeria.PanDestinatarios.Controls.Cast(Of CheckBox).Single(Function(c) c.Text = "PUESTO2").Checked = True
            mensajeria.TxtMensaje.Text = "hola"
            mensajeria.ButtonEnviar.PerformClick()
            ' Wire format: recipient|sending station|user|text, in UTF-8.
            Assert.Equal("PUESTO2|PUESTO1|DR. DEMO|hola", Encoding.UTF8.GetString(escucha.Receive(remoto)))
            mensajeria.BtnTodos.PerformClick()
            mensajeria.TxtMensaje.Text = "a todos"
            mensajeria.ButtonEnviar.PerformClick()
            Assert.Equal("TODOS|PUESTO1|DR. DEMO|a todos", Encoding.UTF8.GetString(escucha.Receive(remoto)))
        End Using
        ' Two messages close together both show within seconds
        Using otroPuesto As New UdpClient
            For Each texto In {"buenos días", "sala 2 libre"}
                ' Addressed to PUESTO1 as if sent from PUESTO2, once the listener has released the
                ' port.
                Dim mensaje As Byte() = Encoding.UTF8.GetBytes("PUESTO1|PUESTO2|RECEPCION|" & texto)
                otroPuesto.Send(mensaje, mensaje.Length, New IPEndPoint(IPAddress.Loopback, 59900))
            Next
        End Using
        Dim limite As Date = Now.AddSeconds(3)
        ' The form shows received messages only while the message loop runs, so DoEvents is pumped
        ' for up to 3 s, until the second text appears.
        Do Until mensajeria.RichTextBox1.Text.Contains("PUESTO2 - RECEPCION >> sala 2 libre") OrElse Now > limite
            Application.DoEvents()
        Loop
        mensajeria.OrdenCierreMDI = True
        mensajeria.Close()
        Assert.Contains("PUESTO2 - RECEPCION >> buenos días", mensajeria.RichTextBox1.Text)
        Assert.Contains("PUESTO2 - RECEPCION >> sala 2 libre", mensajeria.RichTextBox1.Text)
    End Sub
End Class

Public Class RecetaOficialTests
    <Fact>
    Public Sub ImprimirDejaARecetatorElTraspasoConElPacienteYLosMedicamentosOficiales()
        ' Recetator kept in the program: the transfer file goes to carpetaDatos\RecetatorUSB\<user id>\.
        ModuleMain.carpetaDatos = Unidad & "\Lanletec\Odonges\"
        ModuleMain.carpetaLocal = ModuleMain.carpetaDatos
        ' Id 9 fixes the transfer folder RecetatorUSB\9.
        ModuleMain.UsuarioApp = New ClassEntidadUsuario With {.Id = 9, .Recetator = True, .RecetatorEnPrograma = True}
        ' The folder is created beforehand, with forward slashes for the Mono file system.
        Directory.CreateDirectory(Unidad & "/Lanletec/Odonges/RecetatorUSB/9")
        Dim medicamentos As New DataTable
        medicamentos.Columns.Add("RMO", GetType(Integer))
        medicamentos.Columns.Add("Nombre Comercial")
        medicamentos.Rows.Add(1, "AMOXICILINA 500 MG")
        ' RMO 0: the assertions expect only the RMO 1 medicine in the transfer file.
        medicamentos.Rows.Add(0, "PARACETAMOL 1 G")
        Dim receta As New FormImpRecetaOficial With {.dtMedicamentos = medicamentos, .pacienteNombre = "LUISA FERNANDEZ MEJIAS",
                                                     .pacienteDni = "00000001R", .pacienteAnyoNacimiento = "1975"}
        receta.Show()
        receta.DGV.Rows(0).Cells("Posología").Value = "1-1-1"
        ' The ampersand checks that the text is escaped in the XML and read back unchanged.
        receta.DGV.Rows(0).Cells("Instrucciones al paciente").Value = "Con alimentos & agua"
        receta.BtnImprimir.PerformClick()
        Dim traspaso As XElement = XDocument.Load(Unidad & "/Lanletec/Odonges/RecetatorUSB/9/Traspaso_Recetator.xml").Root
        Assert.Equal("LUISA FERNANDEZ MEJIAS", traspaso.Element("paciente").Element("nombrepaciente").Value)
        Assert.Equal("00000001R", traspaso.Element("paciente").Element("nifpaciente").Value)
        Assert.Equal({"AMOXICILINA 500 MG"}, traspaso.Elements("medicamento").Select(Function(m) m.Element("nombremedicamento").Value))
        ' The element is named psologia as it stands.
        Assert.Equal("1-1-1", traspaso.Element("medicamento").Element("psologia").Value)
        Assert.Equal("Con alimentos & agua", traspaso.Element("medicamento").Element("instruccionesalpaciente").Value)
    End Sub
End Class

Public Class SelImagenOTests
    <Fact>
    Public Sub LaSeleccionDeImagenOcupaMediaAreaDeTrabajoYMuestraElCatalogo()
        ModuleMain.pRutaImagenesOdontograma = Unidad & "\Lanletec\Odonges\Imagenes\Odontograma\"
        ' The catalogue counts the image files whose names do not start with an underscore.
        Dim catalogo As Integer = Directory.GetFiles(Unidad & "/Lanletec/Odonges/Imagenes/Odontograma").Count(Function(f) Not Path.GetFileName(f).StartsWith("_"))
        Dim area As Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
        Using seleccion As New FormSelImagenO
            seleccion.Show()
            Dim limite As Date = Now.AddSeconds(5)
            ' The thumbnails are added after Show, so the loop waits up to 5 s for the first one.
            Do Until seleccion.FlpContenedor.Controls.Count > 0 OrElse Now > limite
                Application.DoEvents()
            Loop
            ' The work area comes from user32's SystemParametersInfoA (stubs/user32 under Mono), not the default 100x100.
            Assert.Equal(New Drawing.Size(area.Width \ 2, area.Height \ 2), seleccion.Size)
            ' Each thumbnail's Tag holds its image file name.
            Dim nombres As List(Of String) = seleccion.FlpContenedor.Controls.Cast(Of Control).Select(Function(c) CStr(c.Tag)).ToList
            Assert.Equal(catalogo, nombres.Count)
            Assert.Contains("CARIES.PNG", nombres)
        End Using
    End Sub
End Class
