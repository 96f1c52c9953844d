' Collects the company's details the first time the application runs, prepares the working
' database and can optionally register the company with the developer's web service. The Siguiente
' button checks the fields, cleans the tax id and, unless `soloRegistrar` is set, backs up the
' current database and replaces it with the empty template. It then stores the details in the
' configuration and either closes or posts them to the registration URL. The demo button instead
' installs the demo database and inserts sample appointments. Both paths rewrite the updater's XML
' setup file, and both set `SelecionOK` so the caller knows a choice was made.
Imports System.Xml

Public Class FormDatosIniciales

    ''' <summary>
    ''' Set to True once a database has been installed or the details saved, so the caller can tell
    ''' the form was not just dismissed.
    ''' </summary>
    Public SelecionOK As Boolean = False
    ''' <summary>
    ''' Set by the caller before showing the form; when True the database is left untouched and only
    ''' the details are saved and registered.
    ''' </summary>
    Public soloRegistrar As Boolean = False

    ''' <summary>
    ''' Becomes True after a registration attempt, so the next click on the same button only closes
    ''' the form.
    ''' </summary>
    Private registro As Boolean = False ' Sólo se llega aquí una vez
    Private appId As String = "odonges"
    Private bdDemo As String = "OdongesDemo.accdb"
    Private bdVacia As String = "OdongesInicial.accdb"

    Private Sub BtnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSiguiente.Click

        ' Hides the data-protection notice so it does not cover the result label shown after
        ' registration.
        If PanelLOPD.Visible = True Then PanelLOPD.Visible = False

        If registro = True Then
            Me.Close()
            Exit Sub
        End If

        ' `Or` evaluates both sides, and the length test uses the untrimmed text, so padded input
        ' such as " AB" has length 3 and passes.
        If TexEmpresa.Text.Trim = "" Or TexEmpresa.Text.Length < 3 Then
            MsgBox("Hay que indicar el nombre o razón social de la empresa.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            TexEmpresa.Focus()
            Exit Sub
        End If
        If TexCIF.Text.Trim = "" Or TexCIF.Text.Length < 5 Then
            MsgBox("Hay que indicar el Número de Identificación Fiscal de la empresa (CIF o NIF)", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            TexCIF.Focus()
            Exit Sub
        End If
        If TexCorreoE.Text.Trim = "" Or TexCorreoE.Text.Length < 5 Then
            MsgBox("Hay que indicar el correo electrónico", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            TexCorreoE.Focus()
            Exit Sub
        End If
        ' Needs both an "@" and a "." somewhere in the text, in any order; `InStr` returns 0 when
        ' the character is absent.
        If InStr(TexCorreoE.Text, "@") = 0 Or InStr(TexCorreoE.Text, ".") = 0 Then
            MsgBox("Hay que indicar el correo electrónico", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            TexCorreoE.Focus()
            Exit Sub
        End If

        ' Disabling the button and calling DoEvents repaints the cursor and button before the slow
        ' file and network work, and blocks a second click meanwhile.
        Me.Cursor = Cursors.WaitCursor
        BtnSiguiente.Enabled = False
        Application.DoEvents()

        'Revisar el formato del CIF y/o NIF

        TexCIF.Text = TexCIF.Text.Replace(" ", "")
        ' Strips separators and punctuation so the id is stored and sent as bare letters and
        ' digits, for example "B-12.345/678" becomes "B12345678".
        TexCIF.Text = TexCIF.Text.Replace("/", "")
        TexCIF.Text = TexCIF.Text.Replace("-", "")
        TexCIF.Text = TexCIF.Text.Replace("!", "")
        TexCIF.Text = TexCIF.Text.Replace("""", "")
        TexCIF.Text = TexCIF.Text.Replace("'", "")
        TexCIF.Text = TexCIF.Text.Replace("·", "")
        TexCIF.Text = TexCIF.Text.Replace("$", "")
        TexCIF.Text = TexCIF.Text.Replace("%", "")
        TexCIF.Text = TexCIF.Text.Replace("&", "")
        TexCIF.Text = TexCIF.Text.Replace("(", "")
        TexCIF.Text = TexCIF.Text.Replace(")", "")
        TexCIF.Text = TexCIF.Text.Replace("=", "")
        TexCIF.Text = TexCIF.Text.Replace("?", "")
        TexCIF.Text = TexCIF.Text.Replace("¿", "")
        TexCIF.Text = TexCIF.Text.Replace("¡", "")
        TexCIF.Text = TexCIF.Text.Replace("*", "")
        TexCIF.Text = TexCIF.Text.Replace("+", "")
        TexCIF.Text = TexCIF.Text.Replace(";", "")
        TexCIF.Text = TexCIF.Text.Replace(".", "")
        TexCIF.Text = TexCIF.Text.Replace("_", "")

        If Not soloRegistrar Then
            Try
                ' Keeps a copy of the existing database under the base folder before overwriting
                ' it. The backup name is the short date followed by the long time with "/" and ":"
                ' removed, so its exact form depends on the regional date format.
                If My.Computer.FileSystem.FileExists(carpetaDatos & nombreBBDD) Then
                    Dim hoy As String = (Now.ToShortDateString() & Now.ToLongTimeString()).Replace("/", "")
                    hoy = hoy.Replace(":", "")
                    My.Computer.FileSystem.CopyFile(carpetaDatos & nombreBBDD, carpetaBase & hoy & ".bak")
                End If
                ' Overwrites the active database with the empty template; any failure here ends
                ' the application after logging.
                My.Computer.FileSystem.CopyFile(carpetaBase & bdVacia, carpetaDatos & nombreBBDD, True)
            Catch ex As Exception
                MsgBox("Error al inicializar la base de datos. El programa finalizará.", MsgBoxStyle.Critical)
                SalvarError("FormDatosIniciales->BtnSiguiente_Click" & vbNewLine & ex.Message)
                End
            End Try

            ' Only reached when the database was replaced, so a registration-only run does not
            ' rewrite the updater file.
            ActualizaSetupUpdate()

        End If

        pConfiguracion("EMPRESA", "DATOS EMPRESA", "TEXT", False) = TexEmpresa.Text
        ' The tax id is the only field stored upper-cased.
        pConfiguracion("CIF", "DATOS EMPRESA", "TEXT", False) = TexCIF.Text.ToUpper
        pConfiguracion("DIRECCION", "DATOS EMPRESA", "TEXT", False) = TexDireccion.Text
        pConfiguracion("LOCALIDAD", "DATOS EMPRESA", "TEXT", False) = TexLocalidad.Text
        pConfiguracion("PROVINCIA", "DATOS EMPRESA", "TEXT", False) = TexProvincia.Text
        pConfiguracion("CP", "DATOS EMPRESA", "TEXT", False) = TexCP.Text
        pConfiguracion("TELEFONO", "DATOS EMPRESA", "TEXT", False) = TexTelefono.Text
        pConfiguracion("CORREO ELECTRONICO", "DATOS EMPRESA", "TEXT", False) = TexCorreoE.Text

        ' Set before the optional registration, so a failed registration does not undo the saved
        ' details.
        SelecionOK = True

        If Me.CheckBoxRegistrar.Checked = True Then
            LabUnMomento.Visible = True
            Application.DoEvents()
            Dim postData As String = ""
            Dim msgRegistro As String = ""
            Try
                Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(miEmpresaUrlRegistroPrimeraVez)

                ' Set the Method property of the request to POST.
                request.Method = "POST"
                '  Set the ContentType property of the WebRequest.
                request.ContentType = "application/x-www-form-urlencoded"

                Dim dataStream As System.IO.Stream = request.GetRequestStream()

                Dim encoding As New System.Text.UTF8Encoding()

                ' Every user value is percent-escaped so "&", "=" or spaces in a field cannot
                ' split the form-encoded body; the body is then encoded as UTF-8.
                postData = "aplicacion=" & appId & "&nombre=" & Uri.EscapeDataString(TexEmpresa.Text) & "&telefono=" & Uri.EscapeDataString(TexTelefono.Text) _
                    & "&nif=" & Uri.EscapeDataString(TexCIF.Text) & "&correoe=" & Uri.EscapeDataString(TexCorreoE.Text) & "&direccion=" & Uri.EscapeDataString(TexDireccion.Text) _
                    & "&cp=" & Uri.EscapeDataString(TexCP.Text) & "&localidad=" & Uri.EscapeDataString(TexLocalidad.Text) & "&provincia=" & Uri.EscapeDataString(TexProvincia.Text) _
                    & "&personacontacto=" & Uri.EscapeDataString(TexContacto.Text)
                Dim byteArray As Byte() = encoding.GetBytes(postData)
                ' Write the data to the request stream.
                dataStream.Write(byteArray, 0, byteArray.Length)
                ' Close the Stream object.
                dataStream.Close()
                ' Get the response.
                Dim response As System.Net.HttpWebResponse = request.GetResponse()
                ' Display the status.
                Dim obsPedido As String = response.StatusCode
                Dim obsPedidoDes As String = response.StatusDescription
                Dim respuestaServer As String = (New System.IO.StreamReader(request.GetResponse().GetResponseStream())).ReadToEnd()
                ' Clean up the streams.
                response.Close()
                ' `StatusCode` is an enum assigned to a String, which VB converts to its numeric
                ' text, so a success compares equal to "200".
                If obsPedido = "200" Then
                    'Tenemos que comprobar que el código del cliente no es cero
                    Dim inicioSubStr As Integer = 0
                    Dim codigoClienteString As String = ""
                    inicioSubStr = InStr(respuestaServer, "CODIGO_CLIENTE:") ' Pos(S,SubStr) 
                    If inicioSubStr > 0 Then
                        ' Takes the four characters after the 15-character marker
                        ' "CODIGO_CLIENTE:". For "...CODIGO_CLIENTE:0042..." this gives "0042",
                        ' `CInt` yields 42 and "0042" is stored. If the four characters are not
                        ' numeric, `CInt` throws and the catch reports failure.
                        codigoClienteString = Mid(respuestaServer, inicioSubStr + 15, 4)
                        If CInt(codigoClienteString) = 0 Then
                            msgRegistro = "El registro en la web del desarrollador no ha sido completado satisfactoriamente."
                        Else
                            pConfiguracion("CODIGO CLIENTE LANLETEC", "APLICACION", "TEXT", False) = codigoClienteString
                            msgRegistro = "Registro en la web del desarrollador satisfactorio. Su código de cliente es " & codigoClienteString
                        End If
                    Else
                        msgRegistro = "El registro en la web del desarrollador no ha sido completado satisfactoriamente."
                    End If
                Else
                    msgRegistro = "El registro en la web del desarrollador no ha sido completado satisfactoriamente."
                End If
            Catch ex As Exception
                ' Any network or parsing exception only changes the message; configuration already
                ' saved stays in place.
                msgRegistro = "El registro en la web del desarrollador ha fracasado."
            End Try
            LabUnMomento.Visible = False
            BtnSiguiente.Enabled = True
            LabelRegistro.Text = msgRegistro
            LabelRegistro.Visible = True
            BtnSiguiente.Text = "OK"
            ' Switches the button into close mode: the label shows the outcome and the next click
            ' closes through the check at the top.
            registro = True

            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Me.Cursor = Cursors.Default
        Me.Close()

    End Sub

    Private Sub FormDatosIniciales_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PanelLOPD.Location = New Point(10, 74)
        ' Builds the notice from the application name and the responsible-party and web values
        ' defined outside this form.
        LabelLOPD.Text = "Esta es la primera vez que ejecuta la aplicación '" & nombreApp & "'. Por este motivo necesitamos unos datos necesarios para la configuración." & Environment.NewLine & _
            "Atendiendo a la actual Ley de Protección de Datos, estos datos pasarán a un fichero informatizado cuyo responsable es " & miEmpresaLOPD & ". Estos datos se tratarán confidencialmente y nunca serán cedidos a un tercero salvo razón legal. La finalidad es la gestión de la relación comercial y soporte técnico. Los datos se conservarán hasta que el interesado revoque su consentimiento. Tiene derecho al acceso, rectificación o cancelación dirigiéndose al responsable." & _
            Environment.NewLine & "Podrá recabar más información complementaria sobre nuestra política de datos en el sitio web " & miEmpresaWeb

        ' In registration-only mode the demo database cannot be installed and registration cannot
        ' be turned off.
        If soloRegistrar Then
            ButtonDemo.Visible = False
            CheckBoxRegistrar.Enabled = False
        End If


    End Sub

    Private Sub ButtonDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDemo.Click

        Me.Cursor = Cursors.WaitCursor
        Dim carpetaJeringaUSB As String
        Try
            ' Uses the same backup naming as the Siguiente path, then overwrites the active
            ' database with the demo copy.
            If My.Computer.FileSystem.FileExists(carpetaDatos & nombreBBDD) Then
                Dim hoy As String = (Now.ToShortDateString() & Now.ToLongTimeString()).Replace("/", "")
                hoy = hoy.Replace(":", "")
                My.Computer.FileSystem.CopyFile(carpetaDatos & nombreBBDD, carpetaBase & hoy & ".bak")
            End If
            My.Computer.FileSystem.CopyFile(carpetaBase & bdDemo, carpetaDatos & nombreBBDD, True)
            ' Ensures folder "1" exists, then copies the contents of the "Base" subfolder into it,
            ' overwriting files already there.
            carpetaJeringaUSB = carpetaDatos & "RecetatorUSB\1\"
            If Not My.Computer.FileSystem.DirectoryExists(carpetaJeringaUSB) Then
                My.Computer.FileSystem.CreateDirectory(carpetaJeringaUSB)
            End If
            My.Computer.FileSystem.CopyDirectory(carpetaDatos & "RecetatorUSB\Base", carpetaJeringaUSB, True)
            ' Appointments are inserted only after the demo database has been copied into place.
            ' Any exception in this block ends the application.
            CrearRegistrosDemo()
            ActualizaSetupUpdate()
        Catch ex As Exception
            MsgBox("Error al copiar la base de datos demo como base de datos activa. La aplicación finalizará.", MsgBoxStyle.Critical)
            SalvarError("FormDatosIniciales :: ButtonDemo_Click" & vbNewLine & ex.Message)
            End
        End Try

        SelecionOK = True

        Me.Cursor = Cursors.Default
        Me.Close()

    End Sub

    Private Sub LabelSobreLOPD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelSobreLOPD.Click
        If PanelLOPD.Visible = True Then
            PanelLOPD.Visible = False
        Else
            PanelLOPD.Visible = True
            PanelLOPD.BringToFront()
        End If
    End Sub

    Private Sub Label7_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.DoubleClick
        ' Fills the form with sample values, but only on the machine with that exact name.
        If My.Computer.Name = "PCPRUEBAS" Then
            TexEmpresa.Text = "EMPRESA DE PRUEBAS SL"
            TexCIF.Text = "00000000T"
            TexCorreoE.Text = "pruebas@correo.example"
            TexDireccion.Text = "C/. CALLE EJEMPLO, 1"
            TexCP.Text = "00000"
            TexLocalidad.Text = "CIUDAD EJEMPLO"
            TexProvincia.Text = "PROVINCIA EJEMPLO"
            TexTelefono.Text = "600000000"
            TexContacto.Text = "CONTACTO PRUEBAS"
        End If
    End Sub

    Private Sub CrearRegistrosDemo()

        Dim eCita As New ClassEntidadCita
        Dim Agenda As New ClassAgenda

        Dim xFecha As Date
        Dim inicialDia As String

        ' Assigning the short date string back to a Date drops the time of day, so the
        ' appointments fall on today at the fixed hours below.
        xFecha = Now.ToShortDateString
        inicialDia = Agenda.ObtenerInicialDia(xFecha)
        eCita.Fecha = xFecha
        ' The day initial returned by the agenda selects morning slots (09:00 and 09:15) or
        ' afternoon slots (15:00 and 15:30) for the two appointments.
        If inicialDia = "L" Or inicialDia = "X" Or inicialDia = "V" Then
            eCita.HoraI = "09:00"
            eCita.HoraF = "09:15"
        Else
            eCita.HoraI = "15:00"
            eCita.HoraF = "15:30"
        End If

        eCita.PacienteId = 1
        eCita.Paciente = "FERNANDEZ MEJIAS, LUISA"
        eCita.MotivoId = "01"
        eCita.Motivo = "PREVENTIVA - limpieza completa"
        eCita.TitularId = 1
        eCita.Telefono = "928123123"
        eCita.Movil = "667123123"
        eCita.Notas = ""
        eCita.EstadoId = 11
        eCita.Sms = ""
        ' The application user id is set before each insert because `InsertarCita` runs under
        ' whatever user is current.
        UsuarioApp.Id = 4

        Agenda.eCita = eCita
        Agenda.InsertarCita()

        ' The same `eCita` instance is reused, so the first `InsertarCita` must finish before its
        ' fields are overwritten for the second appointment.
        If inicialDia = "L" Or inicialDia = "X" Or inicialDia = "V" Then
            eCita.HoraI = "09:15"
            eCita.HoraF = "09:30"
        Else
            eCita.HoraI = "15:30"
            eCita.HoraF = "16:00"
        End If

        eCita.PacienteId = 2
        eCita.Paciente = "SOCORRO FERNANDEZ, MARIANO"
        eCita.MotivoId = "02"
        eCita.Motivo = "CONSERVADORA.EMPASTE"
        eCita.TitularId = 1
        eCita.Telefono = "928123123"
        eCita.Movil = "667123123"
        eCita.Notas = "Hijo de Luisa (cita anterior)"
        eCita.EstadoId = 10
        eCita.Sms = ""

        UsuarioApp.Id = 4

        Agenda.eCita = eCita
        Agenda.InsertarCita()

    End Sub

    Private Sub ActualizaSetupUpdate()

        Try
            Dim setup As New XmlWriterSettings
            setup.Indent = True
            ' Indenting with an empty string puts each element on its own line with no leading
            ' spaces.
            setup.IndentChars = ""
            ' The "Update" folder must already exist, otherwise `Create` throws. Unlike the
            ' database steps, this failure is only reported and logged, and the program continues.
            ' Disposing the writer closes the still-open root element.
            Using writer As XmlWriter = XmlWriter.Create(carpetaBase & "Update\" & "SetupLanletecUpdate.xml", setup)
                writer.WriteStartElement("configuracion")
                writer.WriteElementString("carpetaorigen", carpetaBase & "Update\")
                writer.WriteElementString("carpetadestino", Application.StartupPath & "\")
                writer.WriteElementString("appid", "Odonges")
                writer.WriteElementString("appexe", "Odonges.exe")
                writer.Flush()
            End Using
        Catch ex As Exception
            MsgBox("Se ha producido un error al actualizar el fichero setup para las actualizaciones.", MsgBoxStyle.Critical)
            SalvarError("FormDatosIniciales->ActualizaSetupUpdate" & vbNewLine & ex.Message)

        End Try

    End Sub

End Class
