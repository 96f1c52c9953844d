Imports system.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.ComponentModel

Public Class FormMensajeriaUDP

    ''' <summary>
    ''' When True, closing the form really shuts it down. When False, FormClosing only minimizes it,
    ''' so the receiving thread keeps listening. Only ButtonCerrarMensajeria sets it in this class.
    ''' </summary>
    Public OrdenCierreMDI As Boolean = False
    ''' <summary>
    ''' The same port is used twice: receptor listens on it, and EnviarMensaje sends every packet to
    ''' it on the IpTodos address. Every station that runs this form therefore hears the others.
    ''' </summary>
    Private ReadOnly puerto As Integer = 59900
    ''' <summary>
    ''' Bound to the listening port when the form is constructed. Load gives it a 100 ms receive
    ''' timeout, and HiloRecibiendoDatos only reads it after Available shows pending bytes.
    ''' </summary>
    Private ReadOnly receptor As New UdpClient(puerto)
    Private HiloRecibir As Thread
    ''' <summary>
    ''' Checked by the receive loop on every pass. Cerrar sets it before aborting the thread, so the
    ''' While condition also ends the loop.
    ''' </summary>
    Private Saliendo As Boolean = False
    Private ReadOnly ficheroSonido As String = "ringout.wav"

    ''' <summary>
    ''' Holds only the last destination CheckBox created in Load. The other boxes are reached
    ''' through PanDestinatarios.Controls.
    ''' </summary>
    Friend WithEvents R As CheckBox
    ''' <summary>
    ''' Maps each station key to its PuestoMensajeria record. Load uses NombrePC for the checkbox
    ''' captions, and the receive path uses Color to tint the lines of the station that sent them.
    ''' </summary>
    Private mensajeriaPuestos As Dictionary(Of String, ClaseMensajeriaUDP.PuestoMensajeria)

    ''' <summary>
    ''' Sending socket, bound to local port 59899 so it does not clash with receptor on the
    ''' listening port. It is connected anew to the same endpoint on each send.
    ''' </summary>
    Private ReadOnly emisor As New UdpClient(59899)
    Private pGrupo As String
    Private pPuesto As String

    Private mensajeriaEmergente As Boolean = True

    ' ############################################################################################
    ' ############################################################################################
    ' ############################################################################################
    ' PROCESOS INICIALES 
    ' ############################################################################################
    ' ############################################################################################
    ' ############################################################################################

    Private Sub FrmMensajeriaUDP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only the MDI close path tears down the thread and sockets. Any other close request, such
        ' as the title-bar X, is cancelled and turned into a minimize, so messages keep arriving.
        If OrdenCierreMDI Then
            Cerrar()
            mensajeriaAbierta = False
        Else
            Me.WindowState = FormWindowState.Minimized
            e.Cancel = True
        End If
    End Sub

    Private Sub Cerrar()
        ' The sockets are closed only while the thread is alive. If the thread was never started
        ' or has already ended, Cerrar leaves them open.
        If HiloRecibir IsNot Nothing AndAlso HiloRecibir.IsAlive Then
            Saliendo = True
            Timer500ms.Enabled = False
            HiloRecibir.Abort()
            receptor.Close()
            emisor.Close()
        End If
    End Sub

    Private Sub FrmMensajeriaUDP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Keeps a blocking Receive from waiting longer than 100 ms. In practice the loop calls
        ' Receive only after Available reports data.
        receptor.Client.ReceiveTimeout = 100

        pGrupo = pConfiguracion.Vertical("GRUPO UDP", False)

        ' If the group setting is empty, "MENSAJERIA" is used and written back to the
        ' configuration, so the next Load finds it.
        If pGrupo = "" Then
            pGrupo = "MENSAJERIA"
            pConfiguracion("GRUPO UDP", "CONSULTA", "TEXT", False) = pGrupo
        End If

        pPuesto = puestoNombre

        LabGrupo.Text = pGrupo
        LabPuesto.Text = pPuesto

        LabPuerto.Text = puerto.ToString

        ' The station list comes from ClaseMensajeriaUDP. If it is empty or Nothing, a critical
        ' message is shown and no destination checkboxes are created.
        Dim mu As New ClaseMensajeriaUDP()
        mensajeriaPuestos = mu.RetornarMensajeriaPuestos()

        '####################################
        Dim primerasLetras As String = puestoPreferidosUDP
        '####################################

        If Not mensajeriaPuestos Is Nothing Then
            If mensajeriaPuestos.Count > 0 Then
                Dim puntoY As Integer = 0
                Dim contador As Integer = 0
                Dim tamanoCheckBox As Integer = PanDestinatarios.Width  '168
                For Each elem In mensajeriaPuestos
                    ' Entries with an empty key are skipped. Each remaining station gets one
                    ' CheckBox stacked below the previous one, with Y advancing by the box height.
                    ' Tag keeps the key and Text shows NombrePC, which Enviar later sends as the
                    ' recipient name.
                    If Not String.IsNullOrEmpty(elem.Key) Then
                        contador += 1
                        R = New CheckBox
                        ' The handler is attached before Checked is set below. Pre-checking a
                        ' preferred station therefore runs the handler and adds that station to
                        ' LabCaption.
                        AddHandler R.CheckedChanged, AddressOf Evento_CheckedChanged_ChexBoxDestinatarios
                        PanDestinatarios.Controls.Add(R)
                        ' contador is increased twice per station, so the names come out as CB1,
                        ' CB3, CB5 and so on.
                        R.Name = "CB" & Trim(contador)
                        R.Location = New System.Drawing.Point(0, puntoY)
                        R.Tag = elem.Key
                        contador += 1
                        R.TabStop = True
                        R.Text = elem.Value.NombrePC
                        R.Width = tamanoCheckBox
                        puntoY += R.Height
                        R.BringToFront()
                        ' A station is pre-selected when its NombrePC appears anywhere inside the
                        ' preferred string. For example, with preferred "RECEPCION;GAB1", the box
                        ' "GAB1" is checked.
                        If InStr(primerasLetras, elem.Value.NombrePC) > 0 Then
                            R.Checked = True
                        End If
                    End If
                Next
            Else
                MsgBox("No se han especificado los ordenadores para la mensajeria.", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("No se han especificado los ordenadores para la mensajeria.", MsgBoxStyle.Critical)
        End If

        Dim usuarios As New Dictionary(Of Integer, String)
        ' Only users with both EjecutarPrograma and Activo true are offered as senders. A
        ' duplicate Id would make Dictionary.Add throw.
        For Each drUsuario As DataRow In DScomun.Tables("USUARIOS").Rows
            If CBool(drUsuario("EjecutarPrograma")) And CBool(drUsuario("Activo")) Then
                usuarios.Add(CInt(drUsuario("Id")), CStr(drUsuario("NombreCorto")))
            End If
        Next

        ComboBoxUsuarios.DisplayMember = "Value"
        ComboBoxUsuarios.ValueMember = "Key"
        ' Binding a dictionary through a BindingSource makes each item a KeyValuePair(Of Integer,
        ' String). Enviar relies on this when it casts SelectedItem. SelectedValue then
        ' pre-selects the logged-in user by Id.
        ComboBoxUsuarios.DataSource = New BindingSource(usuarios, Nothing)

        ComboBoxUsuarios.SelectedValue = UsuarioApp.Id

        ' Comprobar si el usuario quiere que la mensajería esté en modo emergente
        respVertical = pConfiguracion.Vertical("MENSAJERIA EMERGENTE EN: " & puestoNombre, False)

        ' Pop-up mode stays on unless the per-station setting exists and converts to False. A
        ' value that CBool cannot convert raises an exception here.
        If Not String.IsNullOrEmpty(respVertical) AndAlso Not CBool(respVertical) Then
            mensajeriaEmergente = False
        End If

        respVertical = pConfiguracion.Vertical("IP MENSAJERIA TODOS", False)

        If Not String.IsNullOrEmpty(respVertical) Then
            IpTodos = respVertical
        Else
            ' puestoIp is known only once the Puesto label was clicked; ObtenerIP gives what that click gets.
            Dim miArray() As String = ObtenerIP().Split(".")
            Dim Ip As String = String.Format("{0}.{1}.{2}.{3}", miArray(0), miArray(1), miArray(2), "255")

            pConfiguracion("IP MENSAJERIA TODOS", "APLICACION", "TEXT", False) = Ip
            IpTodos = Ip
        End If
    End Sub


    Private Sub Evento_CheckedChanged_ChexBoxDestinatarios(sender As Object, e As EventArgs)
        If evitar Then Exit Sub

        Dim caja As CheckBox = CType(sender, CheckBox)

        If caja.Checked = True Then
            caja.BackColor = Color.Yellow
            If LabCaption.Text = "TODOS" Then LabCaption.Text = ""
            If InStr(LabCaption.Text, caja.Text) = 0 Then
                If LabCaption.Text = "" Then
                    LabCaption.Text = caja.Text
                Else
                    LabCaption.Text = LabCaption.Text & ";" & caja.Text
                End If
            End If
            TxtMensaje.Focus()
        Else
            ' Unchecking rebuilds the caption without that exact name. For example, "A;B;C" with B
            ' unchecked becomes "A;C", and removing the only name leaves "".
            caja.BackColor = PanDestinatarios.BackColor
            Dim textos() As String

            ' Convirtiendo los textos delimitado por ";" en un array se puede ver
            ' si el que se está borrando existe y si existe se borra
            textos = Strings.Split(LabCaption.Text, ";")
            LabCaption.Text = ""
            For n As Integer = 0 To textos.Length - 1
                If caja.Text <> textos(n) Then
                    If LabCaption.Text <> "" Then
                        LabCaption.Text = LabCaption.Text & ";"
                    End If
                    LabCaption.Text = LabCaption.Text & textos(n)
                End If
            Next
        End If
    End Sub

    ' ############################################################################################
    ' ############################################################################################
    ' ############################################################################################
    ' FIN de procesos iniciales 
    ' ############################################################################################
    ' ############################################################################################
    ' ############################################################################################

    ' ############################################################################################
    ' ############################################################################################
    '  PROCESOS DE ENVIO 
    ' ############################################################################################
    ' ############################################################################################

    Private Sub Enviar(msg As String)
        Dim mensaje As String = ""

        Dim puestoDestino As String = ""

        ' Sending needs both a non-empty text and a non-empty recipient caption. Otherwise only a
        ' local notice is written to the console and nothing goes on the network.
        If msg.Length > 0 And LabCaption.Text.Length > 0 Then
            ' The selected user's short name travels as the third field of the packet. Receivers
            ' display it after the sending station's name.
            Dim miPuestoEmisor As KeyValuePair(Of Int32, String) = DirectCast(ComboBoxUsuarios.SelectedItem, 
                                                                          KeyValuePair(Of Int32, String))

            puestoDestino = miPuestoEmisor.Value

            If LabCaption.Text = "TODOS" Then
                mensaje = String.Format("TODOS|{0}|{1}|{2}", puestoNombre, puestoDestino, msg)
                EnviarMensaje(mensaje)

            Else
                Dim ListaNombrePC As String = ""

                ' Recipients come from the checked boxes, not from LabCaption. Names are joined
                ' with "#", which is the separator receivers split on. For example, checking
                ' RECEPCION and GAB1 while sending "hola" from GAB2 as user U gives
                ' "RECEPCION#GAB1|GAB2|U|hola".
                For Each caja As CheckBox In PanDestinatarios.Controls
                    If caja.Checked Then
                        If String.IsNullOrEmpty(ListaNombrePC) Then
                            ListaNombrePC = caja.Text
                        Else
                            ListaNombrePC &= String.Format("#{0}", caja.Text)
                        End If
                    End If
                Next

                mensaje &= String.Format("{0}|{1}|{2}|{3}", ListaNombrePC, puestoNombre, puestoDestino, msg)
                EnviarMensaje(mensaje)
            End If

            ' The sender echoes its own message in black as "YO >>". Receivers skip packets
            ' carrying their own station name, so this echo is the only local copy.
            With RichTextBox1
                .SelectionStart = RichTextBox1.TextLength
                .SelectionColor = Color.FromName("Black")
                .AppendText(vbCrLf & "YO >> " & msg)
                .ScrollToCaret()
            End With

            TxtMensaje.Text = ""

        Else
            With RichTextBox1
                .SelectionStart = RichTextBox1.TextLength
                .SelectionColor = Color.FromName("Black")
                ' These branches combine into one notice. An empty text with recipients gives
                ' "NINGÚN MENSAJE QUE ENVIAR". A text with no recipients gives "NINGÚN
                ' DESTINATARIO PARA MENSAJE". Both missing gives the two phrases joined by " Y ".
                If msg.Length = 0 Then
                    msg = "NINGÚN MENSAJE QUE ENVIAR"
                Else
                    msg = ""
                End If
                If LabCaption.Text.Length = 0 Then
                    If String.IsNullOrEmpty(msg) Then
                        msg = "NINGÚN DESTINATARIO PARA MENSAJE"
                    Else
                        msg &= " Y NINGÚN DESTINATARIO PARA MENSAJE"
                    End If
                End If
                .AppendText(vbCrLf & "YO >> " & msg)
                .ScrollToCaret()
            End With
        End If
    End Sub

    Private Sub EnviarMensaje(mensaje As String)
        ' To the setting IP MENSAJERIA TODOS (Load): by default the broadcast address of this station's network.
        Dim despachoUDP As New IPEndPoint(IPAddress.Parse(IpTodos), puerto)
        Dim despachoBYTE() As Byte = Encoding.UTF8.GetBytes(mensaje)

        ' EnableBroadcast must be set before a packet can be sent to a broadcast address such as
        ' x.x.x.255. The text is encoded as UTF-8, matching the decoding in HiloRecibiendoDatos.
        emisor.EnableBroadcast = True
        emisor.Connect(despachoUDP)
        emisor.Send(despachoBYTE, despachoBYTE.Length)

    End Sub

    ' ############################################################################################
    ' ############################################################################################
    '  FIN de procesos de envio 
    ' ############################################################################################
    ' ############################################################################################

    ' ############################################################################################
    ' ############################################################################################
    'PROCESO DE RECEPCIÓN DE MENSAJES 
    ' ############################################################################################
    ' ############################################################################################

    ' RECIBE UN MENSAJE DE TIPO STRING CODIFICADO 
    ' EL RECEPTOR SOLO LO ATENDERA SI ES UNO DE SUS DESTINATARIOS 

    Private Sub HiloRecibiendoDatos()
        ' The loop polls rather than blocks. It checks Available, reads at most one datagram, then
        ' sleeps 100 ms, so the Saliendo flag is seen within about one interval.
        While Not Saliendo
            Try
                Dim datosCliente As New IPEndPoint(IPAddress.Any, puerto)
                Dim llegadaString As String = ""

                Dim miIPRemota As String

                ' SI HAY ALGO EN LA CUNETA DEL PUERTO SOCKET QUE HEMOS 
                ' ESPECIFICADO LO LEEMOS
                If receptor.Available > 0 Then

                    ' Receive fills datosCliente with the sender's address. That address is stored
                    ' in miIPRemota, which the code below does not read.
                    Dim datosByte() As Byte = receptor.Receive(datosCliente)

                    miIPRemota = datosCliente.Address.ToString

                    '################################
                    '  PROCESO DE DECODIFICACIÓN
                    '################################

                    Const separador As String = "|"

                    ' EL MENSAJE CODIFICADO EN EL objReceptor 
                    ' VA DIRIGIDO ENTRE LOS # CON SOLO EL VALOR 

                    Dim decodificado As String = Encoding.UTF8.GetString(datosByte)

                    Dim miArray() As String

                    ' Only the first four "|" fields are used. A text that itself contains "|"
                    ' arrives cut at that character. Packets with fewer than four fields are
                    ' ignored.
                    miArray = Strings.Split(decodificado, separador)

                    '################################
                    ' FIN PROCESO DE DECODIFICACIÓN
                    '################################

                    If decodificado.Length > 0 AndAlso miArray.Length >= 4 Then
                        ' QUIEN RECIBE 
                        Dim origen As String = miArray(0)

                        ' QUIEN ESCRIBE 
                        Dim destino As String = miArray(1)

                        ' EMISOR 
                        Dim puestoOrigen As String = miArray(2)

                        ' MENSAJE 
                        Dim textoMensaje As String = miArray(3)

                        Dim PM As New ClaseMensajeriaUDP.PuestoMensajeria

                        ' Whatever the field names say, miArray(1) holds the sending station's
                        ' name. Comparing it with puestoNombre discards this station's own
                        ' packets. The station's registered color is looked up by that name, with
                        ' black as the fallback.
                        If origen = "TODOS" Then
                            If destino <> puestoNombre Then
                                llegadaString = vbCrLf & destino & " - " & puestoOrigen & " >> " & textoMensaje
                                Dim miColor As String = "Black"
                                If mensajeriaPuestos.TryGetValue(destino, PM) Then miColor = PM.Color
                                ActualizarConsola(miColor, llegadaString)
                            End If
                        Else
                            If destino <> puestoNombre Then
                                ' For addressed messages, the first field is split on "#". The
                                ' message is shown once if any part equals this station's name
                                ' exactly.
                                Dim parteDE() As String = Strings.Split(origen, "#")
                                If parteDE.Length > 0 Then
                                    For Each p As String In parteDE
                                        If p = puestoNombre Then
                                            llegadaString = vbCrLf & destino & " - " & puestoOrigen & " >> " & textoMensaje
                                            Dim miColor As String = "Black"
                                            If mensajeriaPuestos.TryGetValue(destino, PM) Then miColor = PM.Color
                                            ActualizarConsola(miColor, llegadaString)
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            Catch err As SocketException
                ' Errors are reported with a message box raised from the receiving thread, and the
                ' loop then continues with its next pass.
                MsgBox("Error número " & err.ErrorCode & " de socket: " & err.Message)
            Catch err As System.Threading.ThreadAbortException
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' This pause sets the polling interval. Together with the Available check, it keeps
            ' the thread from spinning while idle.
            Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>
    ''' Delegate with the same signature as ActualizarConsola, so the method can re-invoke itself on
    ''' the UI thread.
    ''' </summary>
    Public Delegate Sub actualizarConsolaDel(miColor As String, miTexto As String)

    Private Sub ActualizarConsola(miColor As String, miTexto As String)

        ' ESTO ES PARA INVOCAR AL PROPIO HILO QUE GESTIONA EL 
        ' OBJETO RICHTEXTBOX EXTRAÑO AL 
        If RichTextBox1.InvokeRequired Then
            Dim d As New actualizarConsolaDel(AddressOf ActualizarConsola)
            Me.Invoke(d, New Object() {miColor, miTexto})

        Else
            With RichTextBox1
                .SelectionStart = RichTextBox1.TextLength
                ' Color.FromName receives the name stored in the station's Color field, or "Black"
                ' when the sender was not found.
                .SelectionColor = Color.FromName(miColor)
                .AppendText(miTexto)
                .ScrollToCaret()
            End With

            ' In pop-up mode the form is restored and brought to the front. Otherwise the timer
            ' starts blinking the icon, which continues until the form is next restored.
            If mensajeriaEmergente Then
                ' PASAR A PRIMER TERMINO 
                Me.WindowState = FormWindowState.Normal
                Me.BringToFront()
            Else
                Timer500ms.Enabled = True
                Timer500ms.Start()
            End If


            ' The sound is looked up in carpetaLocal and played without blocking the UI thread.
            My.Computer.Audio.Play(
                carpetaLocal & ficheroSonido, AudioPlayMode.Background)
        End If
    End Sub

    Private Sub FrmMensajeriaUDP_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Control.CheckForIllegalCrossThreadCalls = False

        ' The receiver is started only once the form is shown. As a background thread, it does not
        ' keep the process alive at exit. mensajeriaAbierta is set True here and False in
        ' FormClosing.
        HiloRecibir = New Thread(AddressOf HiloRecibiendoDatos)
        HiloRecibir.IsBackground = True
        HiloRecibir.Start()
        TxtMensaje.Focus()
        mensajeriaAbierta = True
    End Sub

    ' ############################################################################################
    ' ############################################################################################
    ' FIN PROCESO DE RECEPCIÓN DE MENSAJES 
    '  ############################################################################################
    ' ############################################################################################

    Private evitar As Boolean = False
    ''' <summary>
    ''' Destination address for every send, filled in by Load from the configuration or derived from
    ''' the local address.
    ''' </summary>
    Private IpTodos As String = ""
    Private respVertical As String

    Private Sub BtnTodos_Click(sender As Object, e As EventArgs) Handles BtnTodos.Click
        evitar = True
        For Each caja As CheckBox In PanDestinatarios.Controls
            caja.Checked = True
            ' PARA EVITAR QUE EL MISMO SE PUEDA DESTILDAR
            caja.Enabled = False
        Next
        LabCaption.Text = "TODOS"
        TxtMensaje.Focus()
        evitar = False
    End Sub

    Private Sub BtnNiguno_Click(sender As Object, e As EventArgs) Handles BtnNiguno.Click
        evitar = True
        For Each caja As CheckBox In PanDestinatarios.Controls
            caja.Checked = False
            ' Undoes BtnTodos: boxes are unchecked, re-enabled and reset to the form's background
            ' color, and the caption is cleared.
            caja.BackColor = BackColor
            caja.Enabled = True
        Next
        LabCaption.Text = ""
        evitar = False
    End Sub

    Private Sub BtnMinimizar_Click(sender As Object, e As EventArgs) Handles BtnMinimizar.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub TxtMensaje_LostFocus(sender As Object, e As EventArgs) Handles TxtMensaje.LostFocus
        TxtMensaje.BackColor = Color.White
    End Sub

    Private Sub BtnBorrar_Click(sender As Object, e As EventArgs) Handles BtnBorrar.Click
        RichTextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Returns the mensajeriaPuestos key of the first station whose NombrePC matches exactly, or ""
    ''' when none does.
    ''' </summary>
    Private Function ObtenerIpPuesto(nombrePC As String) As String
        Dim resp As String = ""
        Dim destNombrePc As String = ""
        Dim destNumeroPC As String = ""

        For Each elem In mensajeriaPuestos
            destNumeroPC = elem.Key
            destNombrePc = elem.Value.NombrePC

            If nombrePC = destNombrePc Then
                resp = destNumeroPC
                Exit For
            End If
        Next

        Return resp
    End Function


    ''' <summary>
    ''' Toggled on each timer tick to choose between the red and the green icon.
    ''' </summary>
    Private h As Boolean
    ''' <summary>
    ''' Alternates the form icon on each tick to signal an unread message while pop-up mode is off.
    ''' </summary>
    Private Sub Timer500ms_Tick(sender As Object, e As EventArgs) Handles Timer500ms.Tick
        h = Not h
        If h Then
            Icon = My.Resources.IconRed
        Else
            Icon = My.Resources.IconGreen
        End If
    End Sub

    Private Sub TxtMensaje_GotFocus(sender As Object, e As EventArgs) Handles TxtMensaje.GotFocus
        TxtMensaje.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Enter sends the typed text, the same as ButtonEnviar. Escape minimizes through BtnMinimizar,
    ''' so any future logic on that button also runs here.
    ''' </summary>
    Private Sub TxtMensaje_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMensaje.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Enviar(TxtMensaje.Text)

            Case Keys.Escape
                BtnMinimizar.PerformClick()

        End Select
    End Sub

    Private Sub FrmMensajeriaUDP_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            ' The minimized title shows "Ctrl+M". Restoring the form sets the normal title and
            ' stops the blinking timer started by ActualizarConsola.
            Text = "Ctrl+M"
        Else
            Me.Text = "Mensajería"
            Timer500ms.Stop()
        End If
    End Sub

    Private Sub PictureBox1_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox1.DoubleClick
        ' Double-clicking the picture reveals the real close button. It also writes sample lines:
        ' one per font size from 8 to 18, one per standard Color, and one per station in its
        ' registered color.
        ButtonCerrarMensajeria.Visible = True
        RichTextBox1.AppendText(vbCrLf & "Test de tamaño de fuente" & vbCrLf)
        For i As Byte = 8 To 18
            With RichTextBox1
                .SelectionStart = RichTextBox1.TextLength
                .SelectionFont = New Font("Microsoft Sans Serif", i)
                .AppendText(i & " >> En una país multicolor nación una abeja bajo el ..." & vbCrLf)
                .ScrollToCaret()
            End With
        Next

        RichTextBox1.AppendText(vbCrLf & "Test de colores" & vbCrLf)
        For Each miColor As Color In [TypeDescriptor].GetConverter(GetType(Color)).GetStandardValues
            With RichTextBox1
                .SelectionStart = RichTextBox1.TextLength
                .SelectionFont = New Font("Courier", 12)
                .SelectionColor = miColor
                .AppendText(miColor.Name & " >> En una país multicolor nación una abeja bajo el ..." & vbCrLf)
                .ScrollToCaret()
            End With
        Next

        For Each elem In mensajeriaPuestos.Values
            With RichTextBox1
                .SelectionStart = RichTextBox1.TextLength
                .SelectionFont = New Font("Courier", 12)
                .SelectionColor = Color.FromName(elem.Color)
                .AppendText(elem.NombrePC & " >> En una país multicolor nación una abeja bajo el ..." & vbCrLf)
                .ScrollToCaret()
            End With
        Next
    End Sub

    ''' <summary>
    ''' Ids 1 to 4 map to fixed texts sent through Enviar with the current recipients. Any other id
    ''' does nothing.
    ''' </summary>
    Private Sub EnviarPreDefinidos(id As Byte)
        Select Case id
            Case 1
                Enviar("OK")
            Case 2
                Enviar("SIGUIENTE PACIENTE")
            Case 3
                Enviar("CUANDO PUEDA VENGA PARA LA CONSULTA")
            Case 4
                Enviar("GRACIAS")
        End Select
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        EnviarPreDefinidos(1)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        EnviarPreDefinidos(2)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        EnviarPreDefinidos(3)
    End Sub

    Private Sub ButtonEnviar_Click(sender As Object, e As EventArgs) Handles ButtonEnviar.Click
        Enviar(TxtMensaje.Text)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        EnviarPreDefinidos(4)
    End Sub

    Private Sub ButtonCerrarMensajeria_Click(sender As Object, e As EventArgs) Handles ButtonCerrarMensajeria.Click
        ' Setting the flag before Close makes FormClosing run Cerrar instead of minimizing.
        OrdenCierreMDI = True
        Me.Close()
    End Sub

End Class
