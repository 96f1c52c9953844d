Imports System.Reflection
Imports OdonGes

''' <summary>
''' The patient record (FormPaciente) and the jobs reached from it, clicked through the forms' own handlers on a fresh
''' copy of OdonGes's empty database.
''' </summary>
Public Class FormPacienteTests
    Private ReadOnly carpeta As String = Unidad & "\Lanletec\Odonges\"
    ''' <summary>
    ''' The constructor also puts this instance into ModuleMain's private claseBD, so the forms and
    ''' the checks share one ClassBD.
    ''' </summary>
    Private ReadOnly bd As New ClassBD

    Public Sub New()
        ' The database starts with no patients, so the first one saved gets cp 1.
        ModuleMain.ccMain = Copia(carpeta, "OdongesInicial.accdb")
        ModuleMain.carpetaDatos = carpeta
        ModuleMain.DScomun = New DataSet
        ' Empty dictionaries, so forms that read insurers and doctors find nothing left over from
        ' another test.
        ModuleMain.dicAseguradoras = New Dictionary(Of Integer, String)
        ModuleMain.dicUsuariosMedicos = New Dictionary(Of Integer, String)
        ' Clinical history numbers and invoicing start off; the tests that need them switch them
        ' on.
        ModuleMain.UsoHC = False
        ModuleMain.facturacionPresente = False
        ModuleMain.pConfiguracion = New ClaseSetup
        ModuleMain.pConfiguracion.CargarVertical()
        ' What Sub Main sets: the module's own ClassBD (ObtenerNombreTutor)
        GetType(ModuleMain).GetField("claseBD", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, bd)
    End Sub

    ''' <summary>A user's click: raises the control's Click, also in a window that is not on screen (MDI children here).</summary>
    Private Shared Sub Pulsar(control As Windows.Forms.Control)
        ' The method is looked up on the base Control type, so the same call works for any
        ' control.
        GetType(Windows.Forms.Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Private Shared Function Mostrar(Of T As Windows.Forms.Form)(ventana As T) As T
        ' DoEvents runs the messages queued by Show, so the form has loaded before it is returned.
        ventana.Show()
        Windows.Forms.Application.DoEvents()
        Return ventana
    End Function

    Private Shared Function AbrirFicha(cp As Integer) As FormPaciente
        ' The window's name carries the cp. A record opened with cp 0 is renamed after its first
        ' save, for example to Paciente1.
        Dim ficha As New FormPaciente With {.Name = "Paciente" & cp}
        ' The cp is set before Show, so the form loads that patient, or a blank record when cp is
        ' 0.
        ficha.ClasePaciente.EntidadPaciente.PacienteCp = cp
        Return Mostrar(ficha)
    End Function

    ''' <summary>
    ''' Patients are inserted directly through ClasePaciente, with fixed sex, NIF and doctor 1. A
    ''' tutor of 0 means no tutor, and an hc of 0 means no history number.
    ''' </summary>
    Private Shared Function NuevoPaciente(apellidos As String, nombre As String, fechaN As Date, Optional tutor As Integer = 0, Optional hc As Integer = 0) As Integer
        Dim paciente As New ClasePaciente
        With paciente.EntidadPaciente
            .PacienteApellidos = apellidos
            .PacienteNombre = nombre
            .PacienteFechaN = fechaN
            .PacienteSexo = "H"
            .PacienteNif = "12345678Z"
            .PacienteTutorId = tutor
            .PacienteHc = hc
            .PacienteMedicoId = 1
        End With
        ' The insert fills PacienteCp, which is returned as the new patient's cp.
        Assert.True(paciente.InsertarPaciente())
        Return paciente.EntidadPaciente.PacienteCp
    End Function

    Private Function Valor(sql As String, cp As Integer) As Object
        ' Every query here has a single parameter, @p1, bound to cp.
        Return bd.EjecutarEscalar(ModuleMain.ccMain, sql, New Dictionary(Of String, Object) From {{"@p1", cp}})
    End Function

    ''' <summary>
    ''' The lower-case "per" finds only the first of the two patients, and the NIF column stays
    ''' hidden after the search.
    ''' </summary>
    <Fact>
    Public Sub LaBusquedaPorApellidosEncuentraAlPacienteConLasColumnasDeLaLista()
        NuevoPaciente("PEREZ LOPEZ", "ANA", #3/15/1990#)
        NuevoPaciente("GARCIA", "LUIS", #3/15/1990#)
        Using lista As FormPacientes = Mostrar(New FormPacientes)
            lista.TextBoxApellidos.Text = "per"
            Pulsar(lista.ButtonBuscar)
            Assert.Equal(1, lista.Dgv.Rows.Count)
            Assert.Equal("ANA", lista.Dgv.Rows(0).Cells("Nombre").Value)
            ' FormateaGrid after every search, not only the first
            Assert.False(lista.Dgv.Columns("NIF").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub UnPacienteNuevoSeGrabaSeCorrigeYSeReabreConSusDatos()
        Using nueva As FormPaciente = AbrirFicha(0)
            nueva.TextBoxApellidos.Text = "PEREZ LOPEZ"
            nueva.TextBoxNombre.Text = "ANA"
            nueva.TextBoxFechaN.Text = "15/03/1990"
            nueva.ComboBoxSexo.SelectedIndex = 1
            Pulsar(nueva.ButtonGrabar)
            ' The first save inserts the record as cp 1, and the window's name follows it.
            Assert.Equal("Paciente1", nueva.Name)
            nueva.TextBoxNotas.Text = "REVISION ANUAL"
            ' The second save updates the same record instead of inserting another.
            Pulsar(nueva.ButtonGrabar)
            Assert.Equal("ACTUALIZACIÓN SATISFACTORIA", nueva.LabelMensajin.Text)
        End Using
        Using abierta As FormPaciente = AbrirFicha(1)
            Assert.Equal("PEREZ LOPEZ", abierta.TextBoxApellidos.Text)
            Assert.Equal("15/03/1990", abierta.TextBoxFechaN.Text)
            ' Index 1 of the sex combo reads back as MUJER.
            Assert.Equal("MUJER", abierta.ComboBoxSexo.Text)
            Assert.Equal("REVISION ANUAL", abierta.TextBoxNotas.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LaFichaRechazaCadaCampoObligatorioVacioOErroneoHastaQueSeCorrige()
        ModuleMain.UsoHC = True
        NuevoPaciente("GARCIA", "LUIS", #3/15/1990#, hc:=7)
        Using ficha As FormPaciente = AbrirFicha(0)
            ' With history numbers on, a new record proposes the next number: after a patient with
            ' 7, the box shows 8.
            Assert.Equal("8", ficha.TextBoxHC.Text)
            ' A repeated history number and a malformed e-mail are planted so that the last two
            ' checks fail as well.
            ficha.TextBoxHC.Text = "7"
            ficha.TextBoxCorreo.Text = "eva@"
            Dim pasos As New List(Of (mensaje As String, corregir As Action)) From {
                ("APELLIDOS OBLIGATORIOS", Sub() ficha.TextBoxApellidos.Text = "RUIZ"),
                ("NOMBRE OBLIGATORIO", Sub() ficha.TextBoxNombre.Text = "EVA"),
                ("FECHA DE NACIMIENTO OBLIGATORIA (DD/MM/AAAA)", Sub() ficha.TextBoxFechaN.Text = "01/02/2000"),
                ("SEXO OBLIGATORIO", Sub() ficha.ComboBoxSexo.SelectedIndex = 1),
                ("CORREO ELECTRÓNICO NO VÁLIDO", Sub() ficha.TextBoxCorreo.Text = "Eva@Correo.example"),
                ("Nº DE HISTORIA CLÍNICA DE OTRO PACIENTE", Sub() ficha.TextBoxHC.Text = "8")}
            ' The checks run in the listed order, and each save stops at the first one that fails:
            ' its message shows, nothing is saved, and only then is that field corrected for the
            ' next attempt.
            For Each paso In pasos
                Pulsar(ficha.ButtonGrabar)
                Assert.Equal(paso.mensaje, ficha.LabelMensajin.Text)
                Assert.False(ficha.SeGrabo)
                paso.corregir()
            Next
            Pulsar(ficha.ButtonGrabar)
            Assert.True(ficha.SeGrabo)
        End Using
        ' The new patient is cp 2 and keeps history number 8.
        Assert.Equal(8, Valor("SELECT HC FROM PACIENTES WHERE cp=@p1", 2))
    End Sub

    <Fact>
    Public Sub LaEdadSaleDeLaFechaDeNacimiento()
        Using ficha As FormPaciente = AbrirFicha(0)
            ' Changing the date updates the age at once. A date exactly 30 years ago gives 30; one
            ' day later gives 29, because that birthday has not come yet.
            ficha.TextBoxFechaN.Text = Today.AddYears(-30).ToShortDateString
            Assert.Equal("30 años", ficha.LabelEdad.Text)
            ficha.TextBoxFechaN.Text = Today.AddYears(-30).AddDays(1).ToShortDateString
            Assert.Equal("29 años", ficha.LabelEdad.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LasAlertasGrabadasSeVenEnLaFichaAbiertaDelPaciente()
        Dim cp As Integer = NuevoPaciente("RUIZ", "EVA", #3/15/1990#)
        Using ficha As FormPaciente = AbrirFicha(cp)
            ' The record gets FormMain as its MDI parent before the alerts are edited, and its
            ' label below shows the alert without being reopened.
            ficha.MdiParent = Global.OdonGes.My.MyProject.Forms.FormMain
            ' As the odontogram opens them: saved on closing without asking
            Using alertas As New FormPacienteAlertas With {.pacienteCp = cp, .htAlertas = New Hashtable From {{1, ""}, {2, ""}, {3, ""}, {4, ""}}}
                Mostrar(alertas).TextBoxAlerta1.Text = "DEBE DOS VISITAS"
                alertas.Close()
            End Using
            ' The open record already shows the alert that Close saved, and the database holds it
            ' too.
            Assert.Equal("DEBE DOS VISITAS", ficha.LabelAlerta1.Text)
        End Using
        Assert.Equal("DEBE DOS VISITAS", Valor("SELECT Alerta1 FROM PACIENTES WHERE cp=@p1", cp))
    End Sub

    <Fact>
    Public Sub ImagenesElegidasEnLaCarpetaDelDialogo_UnaDePaleta_SeGuardanConLaFraseEnImagenesPacientes()
        ' The phrase set here is expected to be drawn on every photo saved below.
        ModuleMain.pConfiguracion("FRASE PARA INCRUSTAR EN FOTOS", "FOTOS", "TEXT", False) = "CLINICA"
        Dim cp As Integer = NuevoPaciente("RUIZ", "EVA", #3/15/1990#)
        ' The folder the dialog opens in (FormImagenes' RutaImagenesCamara), with two photos
        Dim carpetaDialogo As String = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        ' CreateDirectory does nothing if the folder already exists.
        Directory.CreateDirectory(carpetaDialogo)
        ' Each name has a space and a random part, so runs do not collide and the removal of the
        ' space can be checked.
        Dim fotos As String() = {"foto " & Guid.NewGuid.ToString("N"), "foto " & Guid.NewGuid.ToString("N")}
        For Each foto As String In fotos
            Using azul As New Drawing.Bitmap(400, 300), dibujo As Drawing.Graphics = Drawing.Graphics.FromImage(azul)
                dibujo.Clear(Drawing.Color.Navy)
                azul.Save(Path.Combine(carpetaDialogo, foto & ".jpg"), Drawing.Imaging.ImageFormat.Jpeg)
            End Using
        Next
        ' and a palette PNG
        Dim paleta As String = "paleta" & Guid.NewGuid.ToString("N")
        ' An 8-bit indexed bitmap, saved as PNG, serves as the palette image.
        Using indexada As New Drawing.Bitmap(400, 300, Drawing.Imaging.PixelFormat.Format8bppIndexed)
            indexada.Save(Path.Combine(carpetaDialogo, paleta & ".png"), Drawing.Imaging.ImageFormat.Png)
        End Using
        Using ficha As FormPaciente = AbrirFicha(cp), imagenes As FormImagenes = Mostrar(ficha.NuevasImagenes())
            ' In the dialog, the three names typed in its file name box, then Open
            Dim control = Function(nombre As String) CType(GetType(FileDialog).GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(imagenes.OpenFileDialog1), Windows.Forms.Control)
            ' Each tick returns until the dialog's open button is visible. It then disposes the
            ' timer so it acts only once, types the three quoted names separated by spaces and
            ' presses Open.
            Dim reloj As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler reloj.Tick, Sub()
                                       If Not control("openSaveButton").Visible Then Return
                                       reloj.Dispose()
                                       control("fileNameComboBox").Text = String.Join(" ", fotos.Select(Function(foto) """" & foto & ".jpg""")) & " """ & paleta & ".png"""
                                       CType(control("openSaveButton"), Windows.Forms.Button).PerformClick()
                                   End Sub
            ' The timer starts before the clicks, so it is already running when BtnImagen brings
            ' up the dialog.
            reloj.Start()
            Pulsar(imagenes.BtnNuevaImagen)
            Pulsar(imagenes.BtnImagen)
            Pulsar(imagenes.BtnAceptarNuevo)
        End Using
        Dim pacientes As String = Path.Combine(Unidad, "Lanletec", "Odonges", "Imagenes", "Pacientes")
        ' The palette image keeps its PNG format and its name. The name is prefixed with DGI_, the
        ' patient's name and surname joined, and the cp.
        Assert.True(File.Exists(Path.Combine(pacientes, String.Format("DGI_EVARUIZ_{0}_{1}.png", cp, paleta))))
        File.Delete(Path.Combine(carpetaDialogo, paleta & ".png"))
        For Each foto As String In fotos
            ' The space is removed from the photo's name: "foto abc" becomes "fotoabc".
            Dim guardada As String = String.Format("EVARUIZ_{0}_{1}.jpg", cp, foto.Replace(" ", ""))
            Assert.Equal(1L, Valor("SELECT COUNT(*) FROM IMAGENES WHERE Cp=@p1 AND TABLA='TODAS' AND Nombre='DGI_" & guardada & "'", cp))
            Assert.True(File.Exists(Path.Combine(pacientes, "Thumbnail_" & guardada)))
            Using imagen As New Drawing.Bitmap(Path.Combine(pacientes, "DGI_" & guardada))
                ' On a plain navy image, pixels in row 10, within the first 80 columns, with high
                ' red and green and low blue can only come from the phrase drawn on it.
                Dim amarillos = From x In Enumerable.Range(0, 80) Let color = imagen.GetPixel(x, 10) Where color.R > 180 AndAlso color.G > 180 AndAlso color.B < 120
                Assert.NotEmpty(amarillos)
            End Using
            ' The source files are removed so the pictures folder is left as it was.
            File.Delete(Path.Combine(carpetaDialogo, foto & ".jpg"))
        Next
    End Sub

    <Fact>
    Public Sub UnDocumentoDeUnTipoSeCopiaEnDocumentosYSaleEnLaListaDelPaciente()
        ' With True, the command returns the new type's id, used both as the dictionary key and as
        ' the combo's value.
        Dim tipo As Integer = bd.EjecutarComando(ModuleMain.ccMain, "INSERT INTO GESTION_DOCUMENTAL_TIPOS (Tipo) VALUES (@p1)", New Dictionary(Of String, Object) From {{"@p1", "INFORME"}}, True)
        ModuleMain.dicTiposDocumentos = New Dictionary(Of Integer, String) From {{tipo, "INFORME"}}
        Dim cp As Integer = NuevoPaciente("RUIZ", "EVA", #3/15/1990#)
        ' GetTempFileName creates an empty .tmp file, and the copy in Documentos keeps its
        ' extension.
        Dim origen As String = Path.GetTempFileName
        ModuleMain.dicUsuariosAgenda = New Dictionary(Of Integer, String)
        ModuleMain.puestoMensajeria = False
        ' The documents' windows are MDI children: they load only in a main window on screen
        Using principal As FormMain = Mostrar(Global.OdonGes.My.MyProject.Forms.FormMain), ficha As FormPaciente = AbrirFicha(cp)
            Pulsar(ficha.ButtonDocumentos)
            ' The documents window is named FormGD plus the cp, which picks this patient's list.
            Using lista As FormGestionDocumental = principal.MdiChildren.OfType(Of FormGestionDocumental).Single(Function(f) f.Name = "FormGD" & cp)
                Pulsar(lista.ButtonNuevo)
                Dim detalle As FormGesDocDetalle = principal.MdiChildren.OfType(Of FormGesDocDetalle).Single
                detalle.LabelDocSeleccionado.Text = origen
                detalle.ComboBoxTipo.SelectedValue = tipo
                Pulsar(detalle.ButtonGrabar)
                detalle.Close()
                Assert.Equal("INFORME", lista.Dgv.Rows(0).Cells("Tipo").Value)
            End Using
        End Using
        ' The copy is named doc_, then the joined name, the cp and the document id 1, with the
        ' source's extension.
        Assert.True(File.Exists(Path.Combine(Unidad, "Lanletec", "Odonges", "Documentos", String.Format("doc_EVARUIZ_{0}_1.tmp", cp))))
    End Sub

    <Fact>
    Public Sub UnDocumentoEditadoConservaSuExtension_YUnArchivoQueNoSePuedeCopiarNoBorraOtroDocumento()
        Dim tipo As Integer = bd.EjecutarComando(ModuleMain.ccMain, "INSERT INTO GESTION_DOCUMENTAL_TIPOS (Tipo) VALUES (@p1)", New Dictionary(Of String, Object) From {{"@p1", "INFORME"}}, True)
        ModuleMain.dicTiposDocumentos = New Dictionary(Of Integer, String) From {{tipo, "INFORME"}}
        Dim cp As Integer = NuevoPaciente("RUIZ", "EVA", #3/15/1990#)
        Dim origen As String = Path.GetTempFileName
        ModuleMain.dicUsuariosAgenda = New Dictionary(Of Integer, String)
        ModuleMain.puestoMensajeria = False
        Using principal As FormMain = Mostrar(Global.OdonGes.My.MyProject.Forms.FormMain), ficha As FormPaciente = AbrirFicha(cp)
            Pulsar(ficha.ButtonDocumentos)
            Using lista As FormGestionDocumental = principal.MdiChildren.OfType(Of FormGestionDocumental).Single(Function(f) f.Name = "FormGD" & cp)
                For documento = 1 To 2
                    Pulsar(lista.ButtonNuevo)
                    Dim nuevo As FormGesDocDetalle = principal.MdiChildren.OfType(Of FormGesDocDetalle).Single
                    nuevo.LabelDocSeleccionado.Text = origen
                    nuevo.ComboBoxTipo.SelectedValue = tipo
                    Pulsar(nuevo.ButtonGrabar)
                    nuevo.Close()
                Next
                ' The current cell is placed on document 2, which is the one the edit button
                ' opens.
                lista.Dgv.CurrentCell = lista.Dgv.Rows.Cast(Of DataGridViewRow).Single(Function(f) CInt(f.Cells("Id").Value) = 2).Cells("Nota")
                Pulsar(lista.ButtonEditar)
                Dim detalle As FormGesDocDetalle = principal.MdiChildren.OfType(Of FormGesDocDetalle).Single
                detalle.TextBoxNota.Text = "REVISADO"
                Pulsar(detalle.ButtonGrabar)
                ' Saving a new note alone keeps the stored extension.
                Assert.Equal(".tmp", Valor("SELECT Extension FROM GESTION_DOCUMENTAL WHERE Id=@p1", 2))
                ' A new file that is gone by the time it is saved: the copy fails
                File.Delete(origen)
                ' The label now points to a file that was just deleted, so the copy fails when it
                ' is saved.
                detalle.LabelDocSeleccionado.Text = origen
                detalle.TextBoxNota.Text = "NUEVA COPIA"
                Pulsar(detalle.ButtonGrabar)
                detalle.Close()
            End Using
        End Using
        ' The failed copy adds no row and removes none, and document 2 keeps its extension.
        Assert.Equal(2L, Valor("SELECT COUNT(*) FROM GESTION_DOCUMENTAL WHERE PacienteId=@p1", cp))
        Assert.Equal(".tmp", Valor("SELECT Extension FROM GESTION_DOCUMENTAL WHERE Id=@p1", 2))
    End Sub

    <Fact>
    Public Sub ElConsentimientoDeUnMenorSaleEnPdfConSusDatosLosDeSuTutorYSuMedico_UnSegundoLoSustituye()
        ' User 1 becomes an active doctor with Genero 0, which appears in the text as "la Dra.
        ' Dña."; USUARIOS is then reloaded into DScomun so the change is seen.
        bd.EjecutarComando(ModuleMain.ccMain, "UPDATE Usuarios SET Nombre=@p1, EsMedico=1, Activo=1, Genero=0 WHERE Id=1", New Dictionary(Of String, Object) From {{"@p1", "LAURA GOMEZ"}}, False)
        bd.EjecutarConsulta(ModuleMain.DScomun, "SELECT * FROM Usuarios", "USUARIOS", Nothing, False, True)
        bd.EjecutarComando(ModuleMain.ccMain, "INSERT INTO CONSENTIMIENTOS_TXT (TITULO, CONTENIDO) VALUES ('IMPLANTE', 'Autoriza a [DOCTOR] en la zona [ZONA].')", Nothing, False)
        ' Template 1 is linked to two parameter rows; its text has the [DOCTOR] and [ZONA]
        ' placeholders.
        bd.EjecutarComando(ModuleMain.ccMain, "INSERT INTO CONSENTIMIENTOS_TXT_RELACION_PARAMETROS VALUES (1, 1), (1, 3)", Nothing, False)
        Dim tutor As Integer = NuevoPaciente("RUIZ", "EVA", #3/15/1990#)
        ' The minor is eleven years old, with the first patient as tutor.
        Dim menor As Integer = NuevoPaciente("PEREZ RUIZ", "LUIS", Today.AddYears(-11), tutor)
        Using ficha As FormPaciente = AbrirFicha(menor), consentimiento As FormGenerarConsentimientoTxt = ficha.NuevoConsentimiento()
            ' NuevoConsentimiento fills in the patient's id, NIF, full name, age as text and sex,
            ' the tutor's id and the doctor's id.
            Assert.Equal((menor, "12345678Z", "LUIS PEREZ RUIZ", "11", "HOMBRE", tutor, 1),
                         (consentimiento.pacienteId, consentimiento.pacienteNIF, consentimiento.pacienteNombre, consentimiento.pacienteEdad, consentimiento.pacienteSexo, consentimiento.tutorId, consentimiento.medicoId))
            Mostrar(consentimiento).CheckBoxMembrete.Checked = False
            ' The action is handed to AlAbrirse before ButtonSeleccionarConsentimiento opens the
            ' list, and it presses the list's capture button.
            AlAbrirse(Of FormConsentimientosTxt)(Sub(lista) Pulsar(lista.ButtonCapturar))
            Pulsar(consentimiento.ButtonSeleccionarConsentimiento)
            ' The ZONA placeholder gets a text box named after it inside GroupBox1.
            consentimiento.GroupBox1.Controls("TextBoxZONA").Text = "36"
            Pulsar(consentimiento.ButtonGenerar)
        End Using
        Dim texto As String = TextoDelConsentimiento()
        Assert.Contains("PACIENTE: D. LUIS PEREZ RUIZ, de 11 años de edad, con DNI 12345678Z", texto)
        Assert.Contains("D. EVA RUIZ, de ", texto)
        Assert.Contains("Autoriza a la Dra. Dña. LAURA GOMEZ en la zona 36.", texto)

        ' The second consent is written to the same Consentimiento.pdf, so the file now holds zone
        ' 46.
        Using ficha As FormPaciente = AbrirFicha(menor), consentimiento As FormGenerarConsentimientoTxt = Mostrar(ficha.NuevoConsentimiento())
            AlAbrirse(Of FormConsentimientosTxt)(Sub(lista) Pulsar(lista.ButtonCapturar))
            Pulsar(consentimiento.ButtonSeleccionarConsentimiento)
            consentimiento.GroupBox1.Controls("TextBoxZONA").Text = "46"
            Pulsar(consentimiento.ButtonGenerar)
        End Using
        Assert.Contains("Autoriza a la Dra. Dña. LAURA GOMEZ en la zona 46.", TextoDelConsentimiento())
    End Sub

    Private Shared Function TextoDelConsentimiento() As String
        Dim pdf As New iTextSharp.text.pdf.PdfReader(Path.Combine(Unidad, "Lanletec", "Odonges", "Consentimientos", "Consentimiento.pdf"))
        ' The raw content stream of page 1 is decoded with code page 1252, which keeps accented
        ' letters, and the checks search it for the literal text.
        Dim texto As String = Text.Encoding.GetEncoding(1252).GetString(pdf.GetPageContent(1))
        pdf.Close()
        Return texto
    End Function

    <Fact>
    Public Sub LaCuentaContableSeCreaEnFacturacionYQuedaEnLaFicha()
        ModuleMain.facturacionPresente = True
        ' The invoicing side has its own ccMain, pointed here at a fresh copy of its initial
        ' database.
        GesFacProMini.ModuleMain.ccMain = Copia(Unidad & "\Lanletec\CreaGestion\", "CreaGestionInicial.accdb")
        Dim cp As Integer = NuevoPaciente("RUIZ", "EVA", #3/15/1990#)
        Dim cuenta As Integer
        Using ficha As FormPaciente = AbrirFicha(cp)
            Pulsar(ficha.ButtonCuenta)
            ' The message confirms the link, and the entity now holds the new account's id.
            Assert.Equal("CUENTA CONTABLE ASOCIADA", ficha.LabelMensajin.Text)
            cuenta = ficha.ClasePaciente.EntidadPaciente.PacienteCuentaId
        End Using
        Assert.Equal(cuenta, Valor("SELECT CuentaId FROM PACIENTES WHERE cp=@p1", cp))
        Dim cliente As New GesFacProMini.ClassClientes
        ' The invoicing side finds the same client through the patient's cp.
        Assert.Equal(cuenta, cliente.ObtenerIdClientePorIdVinculada(cp))
    End Sub
End Class
