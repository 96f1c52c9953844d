Imports System.IO
Imports System.Net
Imports System.Text


''' <summary>
''' Checks an activation key that the user types in or fetches online, then stores proof of
''' activation. The key is decrypted by claseRegistro and split in two: its first three characters
''' must equal IdUnicoApp, and the rest must equal the CIF held in pConfiguracion once spaces and
''' hyphens are removed. On a match, the encrypted CIF part is saved in a hidden configuration entry
''' and the program ends. A Shift-click support path builds a key from valorAcodificar. The online
''' path posts the customer code and puts the returned key in the text box, where the user must
''' still accept it.
''' </summary>
Public Class FormRegistro
    ''' <summary>
    ''' Appended after IdUnicoApp when the support path builds a key, so it must hold the normalized
    ''' CIF for the built key to pass BtnAceptar.
    ''' </summary>
    Public valorAcodificar As String = ""
    Public Property AppRegistrada As Boolean = False
    ''' <summary>
    ''' Mid takes exactly three characters from the decrypted key, so this ID must stay three
    ''' characters long or no key can ever match; it is also sent online as codigoaplicacion.
    ''' </summary>
    Private Property IdUnicoApp As String = "ODO" 'ID único para que al generar el código de activación no coincida con el de otras aplicaciones

    Private Sub BtnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancelar.Click
        Me.Close()
    End Sub

    Private Sub BtnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles BtnAceptar.Click

        If TexRegistro.Text.Trim = "" Then
            MsgBox("Debe introducir la clave de registro.", MsgBoxStyle.Information)
            TexRegistro.Focus()
            Exit Sub
        End If

        Dim cReg As New claseRegistro 'encripta y desencripta las claves de registro.
        Dim claveEnCifrado As String = TexRegistro.Text
        ' The decrypted layout is the ID followed by the CIF. For example, "ODOB12345678" splits
        ' into "ODO" and "B12345678".
        Dim claveEnClaro As String = cReg.Desencriptar(claveEnCifrado) ' clave generada para el CIF en cuestión + clave genérica.
        Dim claveUnicaApp As String = Mid(claveEnClaro, 1, 3)  'Cogemos las 3 primeras letras que son el identificador de la aplicación
        ' The stored CIF is normalized, so "B-1234 5678" becomes "B12345678", but the key's part
        ' is not. The comparison is exact and case-sensitive.
        Dim claveUnicaRepositorio As String = CStr(pConfiguracion.VerticalClave("CIF", "", False))
        Dim clavePorCif As String = Mid(claveEnClaro, 4) 'la clave personalizada en función del cif
        claveUnicaRepositorio = claveUnicaRepositorio.Trim
        claveUnicaRepositorio = claveUnicaRepositorio.Replace(" ", "")
        claveUnicaRepositorio = claveUnicaRepositorio.Replace("-", "")

        ' The ID is checked first, so a key built for another application is rejected even when
        ' its CIF part matches.
        If claveUnicaApp <> IdUnicoApp Then
            MsgBox("El código de activación introducido no es válido" & vbNewLine & _
                   "Póngase en contacto con el soporte técnico de la aplicación.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If claveUnicaRepositorio = clavePorCif Then
            ' Only the re-encrypted CIF part is stored, not the typed key. End stops the process
            ' at once, so the new value is read on the next start.
            pConfiguracion("CLAVE SECUNDARIA", "_OCULTO", "TEXT", False) = cReg.Encriptar(clavePorCif)
            MsgBox("ACTIVACIÓN SATISFACTORIA." & vbNewLine & _
                  "El programa se cerrará. A continuación ejecútelo de nuevo para aplicar los cambios.", MsgBoxStyle.Information)
            End
        Else
            MsgBox("El código de activación introducido no es válido." & vbNewLine & _
                    "Póngase en contacto con el soporte técnico de la aplicación.", MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub FrmRegistro_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        If My.Computer.Keyboard.ShiftKeyDown Then
            ' The input is lowered before comparison, so any letter case is accepted.
            Dim passBoniato As String = InputBox("clave boniato").ToLower
            If passBoniato = "clave_soporte" Then
                Dim cReg As New claseRegistro 'encripta y desencripta las claves de registro.
                ' This mirrors BtnAceptar: encrypting ID plus value gives a key that decrypts and
                ' splits back into the same two parts.
                Dim elValorACodificar As String = IdUnicoApp & valorAcodificar 'Agregar a la clave las iniciales de cada aplicación tipo 'MML'milano.
                Dim clave As String = cReg.Encriptar(elValorACodificar)
                TexRegistro.Text = clave
            End If
        End If

    End Sub

    Private Sub ButtonComprobarEnLinea_Click(sender As System.Object, e As System.EventArgs) Handles ButtonComprobarEnLinea.Click
        Me.Cursor = Cursors.WaitCursor

        Dim codCliente As Integer = 0
        ' The value read here is the customer code, despite the variable's name. Non-numeric, zero
        ' or negative values lead to the registration offer instead.
        Dim cif As String = pConfiguracion.Vertical("CODIGO CLIENTE LANLETEC", False)

        If IsNumeric(cif) Then
            codCliente = CInt(cif)
        End If

        If codCliente > 0 Then

            Try

                Dim postData As String = ""
                Dim solicitudWeb As WebRequest
                Dim requestStream As Stream
                solicitudWeb = WebRequest.Create(miEmpresaUrlActivacion)
                Dim encoding As UTF8Encoding = New UTF8Encoding()

                solicitudWeb.Method = "POST"
                solicitudWeb.ContentType = "application/x-www-form-urlencoded"
                requestStream = solicitudWeb.GetRequestStream()
                ' For customer 42 the body is "codigocliente=42&codigoaplicacion=ODO", UTF-8
                ' encoded.
                postData = String.Format("codigocliente={0}&codigoaplicacion={1}", codCliente, IdUnicoApp)

                'Convierto la variable a array de bytes
                Dim arrayBytes As Byte() = encoding.GetBytes(postData)

                'Enviamos los datos
                requestStream.Write(arrayBytes, 0, arrayBytes.Length)
                requestStream.Close()

                'Obtenemos los datos
                Dim response As HttpWebResponse = solicitudWeb.GetResponse
                ' Under VB conversion rules the status enum becomes its numeric text, so OK
                ' compares equal to "200".
                Dim statusCode As String = response.StatusCode
                Dim strDescripcionStatus As String = response.StatusDescription

                Dim reader As New StreamReader(solicitudWeb.GetResponse().GetResponseStream())
                Dim respuesta As String = reader.ReadToEnd()
                response.Close()

                If statusCode = "200" Then

                    Dim InicioCodigoActivacion As Integer = 0
                    Dim FinCodigoActivacion As Integer = 0
                    Dim codigoActivacion As String = ""

                    InicioCodigoActivacion = InStr(respuesta, "CODIGO_ACTIVACION_1")
                    FinCodigoActivacion = InStr(respuesta, "2_CODIGO_ACTIVACION")

                    If InicioCodigoActivacion > 0 And FinCodigoActivacion > 0 Then
                        ' 19 is the length of the start marker. In
                        ' "xxCODIGO_ACTIVACION_1ABC2_CODIGO_ACTIVACION", the start marker is at 3
                        ' and the end marker at 25, so Mid(…, 22, 25-3-19=3) gives "ABC". If
                        ' either marker is missing, the code stays empty.
                        codigoActivacion = Mid(respuesta, InicioCodigoActivacion + 19, FinCodigoActivacion - InicioCodigoActivacion - 19)

                    End If

                    If String.IsNullOrEmpty(codigoActivacion) Then
                        MessageBox.Show("No existe el código de activación atendiendo a sus datos." & vbNewLine & _
                                        "Puede ocurrir que sus datos no hayan sido actualizados aún en la web de Lanletec. Intente obtenerlo en otro momento.", _
                                        "Respuesta Lanletec", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        TexRegistro.Text = codigoActivacion
                    End If

                Else
                    MsgBox("ERROR AL EJECUTAR LA CONSULTA AL SITIO WEB LANLETEC", MsgBoxStyle.Critical)
                End If

            Catch ex As Exception
                MsgBox("ERROR AL EJECUTAR LA CONSULTA AL SITIO WEB LANLETEC", MsgBoxStyle.Critical)
                ' The method name is logged with the message so the failing call can be located.
                SalvarError("FormRegistro->ButtonComprobarEnLinea_Click" & vbNewLine & ex.Message)
            End Try

        Else
            Beep()
            If MessageBox.Show("No se encontró su número de cliente." & vbNewLine & _
                               "Su empresa debe estar registrada en la web Lanletec para usar esta opción" & vbNewLine & _
                               "¿Desea registrarse ahora?", "Obtener código activación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim frmDatosIniciales As New FormDatosIniciales
                frmDatosIniciales.soloRegistrar = True
                ' The dialog is modal. No key is fetched after it closes, so the user must press
                ' the button again.
                frmDatosIniciales.ShowDialog()
                frmDatosIniciales.Dispose()

            End If
        End If

        ' This is reached on every path, including errors, because exceptions are caught above.
        Me.Cursor = Cursors.Default
    End Sub

End Class
