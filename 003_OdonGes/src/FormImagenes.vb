' A patient image browser: it lists a patient's stored photos for one specialty as a vertical
' strip of thumbnails, shows the chosen one full size, and lets the user add, caption, annotate,
' zoom, drag and unlink photos. The opening code sets the public fields, then the form loads. Load
' sizes the window from Lado, Shown queries IMAGENES into TablaImg and builds the strip, and
' clicking a thumbnail loads the file and its embedded photo data. New photos go through a file
' dialog and a preview strip. They are then inserted into IMAGENES and written to the images
' folder as a captioned full image plus a thumbnail. ID_Imagen, RutaYfichero and NombreFichero
' hold the current selection that every later action works on.
Imports System.IO

Public Class FormImagenes
    Public pacienteNombre As String = ""
    Public pacienteCp As Integer = 0
    ''' <summary>
    ''' Selects the image block. "TODAS" lists all of the patient's images for the specialty, and
    ''' any other value also filters IMAGENES.TABLA. Shown forces it to "TODAS" in the half-screen
    ''' modes.
    ''' </summary>
    Public TABLA As String = ""
    Public TablaDescripcion As String = ""
    ''' <summary>
    ''' "I" docks the form on the left half of the screen and "D" on the right half, both borderless
    ''' and read-only; any other value is rewritten to "C" and the form opens maximized with add and
    ''' delete buttons.
    ''' </summary>
    Public Lado As String
    Public NombreCorto As String
    Public visitaId As Integer = 0
    Public visitaFecha As String = ""
    ''' <summary>
    ''' Id_Imagen of a thumbnail to open automatically once Shown has built the strip; 0 opens none.
    ''' </summary>
    Public imagenPrecargar As Integer = 0
    Public especialidadId As Integer = 0
    Public especialidad As String = ""

    Private RutaImagenes As String = ""
    Private RutaImagenesCamara As String = ""
    Private RutaYfichero As String = ""
    Private NombreFichero As String = ""
    ''' <summary>
    ''' Margin in pixels that bounds how far the thumbnail strip can scroll past the top or bottom
    ''' of PanLeft.
    ''' </summary>
    Private cuñaVertical As Integer = 4
    Private xIni As Integer
    Private yIni As Integer
    ''' <summary>
    ''' Width of the left thumbnail column. PanFotosVer is 8 pixels narrower, which is also the step
    ''' of each scroll click. The same value is the step of the horizontal preview strip.
    ''' </summary>
    Public AnchoPicleft As Integer = 120
    ''' <summary>
    ''' Rows of IMAGENES for the current filter; CargarDatosFotoTablaImagenes and SalvarDatosFoto
    ''' look rows up here by Id_Imagen.
    ''' </summary>
    Private TablaImg As New DataTable
    Private ID_Imagen As Integer = 0
    ''' <summary>
    ''' Zoom step counter. It is reset to 1 whenever an image is loaded and bounded by the zoom
    ''' buttons.
    ''' </summary>
    Private zoom As Integer = 0
    Private claseBD As New ClassBD
    Private respVertical As String = ""

    ''' <summary>
    ''' Lays out the left column from AnchoPicleft and derives the images and camera folders. It
    ''' places the form according to Lado. No images are loaded here; that happens in Shown.
    ''' </summary>
    Private Sub FrmImagenes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor = Cursors.WaitCursor
        PicImagen.ContextMenuStrip = MenFlotanteImagen
        PanLeft.Width = AnchoPicleft
        PanLeft.BackColor = PanFotosVer.BackColor
        PanFotosVer.Width = PanLeft.Width - 8
        PanFotosVer.Left = 4
        PanFotosVer.Top = 4
        PicFlechaRojaRespaldo.Left = PanFotosVer.Width - PicFlechaRojaRespaldo.Width

        RutaImagenes = carpetaDatos & "Imagenes\Pacientes\"
        RutaImagenesCamara = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)

        ' Both folders are later joined to bare file names, so each must end with a separator.
        If Mid(RutaImagenes, RutaImagenes.Length, 1) <> "\" Then RutaImagenes &= "\"
        If Mid(RutaImagenesCamara, RutaImagenesCamara.Length, 1) <> "\" Then RutaImagenesCamara &= "\"

        Select Case Lado
            Case "I"
                FormBorderStyle = Windows.Forms.FormBorderStyle.None
                WindowState = FormWindowState.Normal
                ' Half the working area wide and its full height, so an "I" form and a "D" form
                ' can sit side by side.
                Width = Screen.PrimaryScreen.WorkingArea.Width / 2
                Height = Screen.PrimaryScreen.WorkingArea.Height
                Top = 0
                Left = 0
                BtnNuevaImagen.Visible = False
                BtnEliminarImagen.Visible = False
            Case "D"
                FormBorderStyle = Windows.Forms.FormBorderStyle.None
                WindowState = FormWindowState.Normal
                Width = Screen.PrimaryScreen.WorkingArea.Width / 2
                Height = Screen.PrimaryScreen.WorkingArea.Height
                Top = 0
                Left = Screen.PrimaryScreen.WorkingArea.Width / 2
                BtnNuevaImagen.Visible = False
                BtnEliminarImagen.Visible = False
            Case Else
                Lado = "C"
                WindowState = FormWindowState.Maximized
                Top = 0
                Left = 0
                BtnNuevaImagen.Visible = True
                BtnEliminarImagen.Visible = True
        End Select
        LabelFechaAlta.Text = ""
        LabFechaCap.Text = ""
        LabObservaciones.Text = ""
        ButtonCargaTodas.Visible = False
        ' The toggle between visit photos and all photos is offered only to doctors, and only when
        ' the form is not already showing everything.
        If TABLA <> "TODAS" Then
            If UsuarioApp.EsMedico = True Then ButtonCargaTodas.Visible = True
        End If

        PanLeft.Visible = True
        PicImagen.Visible = False

    End Sub

    ''' <summary>
    ''' Lets the user pick files to add and builds a preview strip in PanFotosHor. Each preview is
    ''' scaled to the strip height and stamped with the photo's capture date when one is embedded.
    ''' </summary>
    Private Sub BtnImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImagen.Click
        Dim SaveCurrentDirectory As String = My.Computer.FileSystem.CurrentDirectory 'Guardamos el directorio actual, para después, más tarde, cuando seleccionemos el fichero, comprobar si el usuario lo ha cambiado, lo cual nos impediría rutas relativas
        OpenFileDialog1.Filter = "Ficheros de imagen(*.PNG;*.JPG)|*.PNG;*.JPG|All files (*.*)|*.*"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = RutaImagenesCamara

        OpenFileDialog1.ShowDialog()

        Dim posX As Integer = 2
        ' The preview strip is rebuilt from scratch on every pick, so earlier previews are
        ' dropped.
        PanFotosHor.Controls.Clear()
        PanFotosHor.Width = 0
        For i = 0 To OpenFileDialog1.SafeFileNames.Length - 1
            ' Index i pairs FileNames with SafeFileNames and also names the preview "fotoMini_" &
            ' i; BtnAceptarNuevo relies on that name to find the preview it saves as the
            ' thumbnail.
            RutaYfichero = OpenFileDialog1.FileNames(i).Replace("\", IO.Path.DirectorySeparatorChar)
            If RutaYfichero = "" Then Exit Sub
            NombreFichero = OpenFileDialog1.SafeFileNames(i)
            LabWait.Text = NombreFichero
            Application.DoEvents()
            ' Creamos la imagen Bitmap
            Dim imagen As Bitmap = Bitmap.FromFile(RutaYfichero)
            ' Creamos una nueva imagen redimensionada
            Dim razon As Single = (PanFotosHor.Height * imagen.Width) / imagen.Height
            Dim img As New Bitmap(CInt(razon), PanFotosHor.Height)
            ' Creamos el contexto de dibujo del objeto Graphics a partir de la imagen
            Dim g As Graphics = Graphics.FromImage(img)
            g.DrawImage(imagen, New Rectangle(0, 0, img.Width, img.Height), 0, 0, imagen.Width, imagen.Height, GraphicsUnit.Pixel)

            ' Tag &H9003 is read as the capture date text "YYYY:MM:DD hh:mm:ss". Characters 9-10,
            ' 6-7 and 1-4 are rearranged into DD/MM/YYYY. Text of 10 characters or fewer is
            ' treated as no date.
            Dim fecha As String = Image_GetImageDescription(imagen, &H9003) 'Hacemos esto porque el material usado lo haría así
            If fecha.Length > 10 Then
                Dim fecha2 As String = Mid(fecha, 9, 2) & "/" & Mid(fecha, 6, 2) & "/" & Mid(fecha, 1, 4)
                LabFechaCap.Text = "CAPTURA: " & fecha2
                ' Drawing black 1 pixel down and right, then yellow at the origin, gives a
                ' shadowed caption readable on light or dark photos.
                g.DrawString(fecha2, New Font("arial", 10, FontStyle.Bold), Brushes.Black, 1, 1)
                g.DrawString(fecha2, New Font("arial", 10, FontStyle.Bold), Brushes.Yellow, 0, 0)
            Else
                LabFechaCap.Text = ""
            End If

            Dim miniFoto As New PictureBox
            miniFoto.SizeMode = PictureBoxSizeMode.AutoSize
            miniFoto.Top = 0
            miniFoto.Left = posX
            miniFoto.Image = img
            miniFoto.Name = "fotoMini_" & i
            PanFotosHor.Controls.Add(miniFoto)
            posX += miniFoto.Width + 4
            PanFotosHor.Width += miniFoto.Width + 4
            g.Dispose()
        Next
        ' Puts back the working directory the dialog may have changed.
        My.Computer.FileSystem.CurrentDirectory = SaveCurrentDirectory
    End Sub

    ''' <summary>
    ''' Scans the bitmap's property items for the given Id and returns its value decoded as ASCII.
    ''' It returns an empty string when the Id is absent, so callers test the length rather than
    ''' Nothing. sDetodo gathers every property read before the match but is not returned.
    ''' </summary>
    Private Function Image_GetImageDescription(ByVal oBitmap As Bitmap, ByVal ValorEnDecimal As Integer) As String
        Dim cEncode As New System.Text.ASCIIEncoding
        Dim sResult As String = ""
        Dim sDetodo As String = ""
        For Each prop As System.Drawing.Imaging.PropertyItem In oBitmap.PropertyItems
            sDetodo &= prop.Id & "->" & cEncode.GetString(prop.Value) & vbNewLine
            If prop.Id = ValorEnDecimal Then
                'Encontrada
                sResult = cEncode.GetString(prop.Value)
                Exit For
            End If
        Next
        Return sResult
    End Function

    ''' <summary>
    ''' Refreshes the observation, block and registration date labels from the TablaImg row of the
    ''' given id, or blanks them when no row matches. Rows.Find needs the table to carry a primary
    ''' key.
    ''' </summary>
    Private Sub CargarDatosFotoTablaImagenes(ByVal Id_imagen As Integer)
        Dim fila As DataRow = TablaImg.Rows.Find(Id_imagen)
        If Not (fila Is Nothing) Then
            If Not (IsDBNull(fila("Observaciones"))) Then
                TexObservacionesEdit.Text = fila("Observaciones")
                LabObservaciones.Text = TexObservacionesEdit.Text.Replace(vbCrLf, " ")
            End If
            If Not (IsDBNull(fila("TABLA"))) Then
                LabTabla.Text = fila("TABLA")
            End If
            If Not (IsDBNull(fila("Fecha"))) Then
                LabelFechaAlta.Text = "ALTA: " & fila("Fecha")
            End If
            ' The capture date and observation labels are chained to the right of the registration
            ' date label, because their widths change with their text.
            LabFechaCap.Left = LabelFechaAlta.Left + LabelFechaAlta.Width + 4
            LabObservaciones.Left = LabFechaCap.Left + LabFechaCap.Width + 4
        Else
            TexObservacionesEdit.Text = ""
            LabObservaciones.Text = ""
            LabTabla.Text = ""
            LabelFechaAlta.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Shows the file at ruta in PicImagen fitted to the free area. It fills the capture date,
    ''' time, make and model labels from the file's embedded properties. It returns False when the
    ''' path is empty, the file is missing or any step throws. In the throw case a blank placeholder
    ''' is shown.
    ''' </summary>
    Private Function CargarImagenFotoYdatosIncrustados(ByVal ruta As String) As Boolean
        If ruta = "" Then Return False
        Try
            If Not (System.IO.File.Exists(ruta)) Then
                MessageBox.Show("La imagen no existe", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Dim miniFoto As New PictureBox
            miniFoto.SizeMode = PictureBoxSizeMode.AutoSize
            Dim fs As New System.IO.FileStream(ruta, IO.FileMode.Open, IO.FileAccess.Read)
            miniFoto.Image = Image.FromStream(fs)
            ' A throwaway auto-sized PictureBox gives the image's pixel size, and the ratio keeps
            ' proportions when PicImagen is sized below.
            Dim razon As Single = miniFoto.Width / miniFoto.Height

            PicImagen.Visible = False
            zoom = 1
            ' The same stream is rewound and decoded again for the visible PictureBox, so the file
            ' is opened only once.
            fs.Position = 0
            PicImagen.Image = Image.FromStream(fs)
            fs.Close()
            PicImagen.Top = PanUp.Height
            PicImagen.Left = PanLeft.Width
            ' Fit to height first, then clamp to width. With ratio 1.5 and 600 pixels of height
            ' the width is 900; if only 800 are free, the width becomes 800 and the height 800/1.5
            ' ≈ 533.
            PicImagen.Height = PanDn.Top - PanUp.Top - PanUp.Height
            PicImagen.Width = PicImagen.Height * razon
            If PicImagen.Width > Me.ClientRectangle.Width - PanLeft.Width Then
                PicImagen.Width = Me.ClientRectangle.Width - PanLeft.Width
                PicImagen.Height = PicImagen.Width / razon
            End If
            PicImagen.Visible = True
            'Leer las Props Intrínsecas de la foto incrustadas:
            Dim imagen2 As New Bitmap(ruta.Replace("\", IO.Path.DirectorySeparatorChar))
            Dim fechaFoto As String = Image_GetImageDescription(imagen2, &H9003)
            If fechaFoto.Length > 10 Then
                Dim fechaFoto2 As String = Mid(fechaFoto, 9, 2) & "/" & Mid(fechaFoto, 6, 2) & "/" & Mid(fechaFoto, 1, 4)
                LabFechaCap.Text = "CAPTURA: " & fechaFoto2
                LabFechaCaptura.Text = "Foto tomada el día " & fechaFoto2
                ' Mid from character 12 takes the time part after the date and the separating
                ' space.
                LabHoraCaptura.Text = " a las " & Mid(fechaFoto, 12) & " horas"
            Else
                LabFechaCap.Text = ""
                LabFechaCaptura.Text = ""
                LabHoraCaptura.Text = ""
            End If

            ' Tags 271 and 272 fill the make and model labels; a photo without them leaves the
            ' labels empty.
            Dim marca As String = Image_GetImageDescription(imagen2, 271)
            LabMarca.Text = marca
            Dim modelo As String = Image_GetImageDescription(imagen2, 272)
            LabModelo.Text = modelo
            imagen2.Dispose()
            miniFoto.Dispose()
            Return True
        Catch ex As Exception
            Beep()
            MsgBox(ex.Message)
            Try
                PicImagen.Image = PicEnBlanco.Image
            Catch exc As Exception
            End Try
        End Try
        Return False
    End Function

    ''' <summary>
    ''' After the user confirms, deletes the current image's IMAGENES row. With borrarArchivo True
    ''' and at least one row affected, it renames the full image and the thumbnail with "~" prefixes
    ''' instead of deleting them. It then reloads the strip. CargarMiniFoto calls it with False when
    ''' a file cannot be shown, so only the row goes.
    ''' </summary>
    Private Sub EliminarImagen(ByVal borrarArchivo As Boolean)
        If RutaYfichero = "" Then Exit Sub
        If MsgBox("¿Desea desasociar esta imagen de " & pacienteNombre & "?", MsgBoxStyle.Question + vbYesNo, "Confirmar") <> vbYes Then
            Exit Sub
        End If
        claseBD.comandoSql = "DELETE * FROM IMAGENES WHERE Id_Imagen=@Id_Imagen"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@Id_Imagen", ID_Imagen)
        claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
        If claseBD.respComando > 0 And borrarArchivo = True Then
            PicImagen.Image.Dispose()
            PicImagen.Image = Nothing
            Dim fichAbsol As String = RutaImagenes & NombreFichero
            ' RenameFile takes just the new name, not a path; the renamed file stays in
            ' RutaImagenes.
            Dim fichAbsolnuevo As String = "~" & NombreFichero
            ' A leftover "~" file of the same name is removed first, so the rename does not fail
            ' because the target exists.
            If My.Computer.FileSystem.FileExists(RutaImagenes & fichAbsolnuevo) Then
                File.Delete(RutaImagenes & fichAbsolnuevo)
            End If
            Try
                My.Computer.FileSystem.RenameFile(fichAbsol, fichAbsolnuevo)
            Catch ex As Exception
                Dim pp As Integer = 0
                ' A failure whose message contains this localized text is swallowed without a
                ' message, while every other failure is reported.
                If InStr(ex.Message, "no puede obtener acceso al archivo") > 0 Then pp = 1
                If pp <> 1 Then
                    MsgBox(ex.Message & ". Al renombrar la imagen")
                End If
            End Try

            ' Mid from character 5 drops the 4 character "DGI_" prefix, so "DGI_AB_57_photo1.jpg"
            ' maps to "Thumbnail_AB_57_photo1.jpg". The thumbnail is renamed to "~_" plus the full
            ' DGI name.
            fichAbsol = RutaImagenes & "Thumbnail_" & Mid(NombreFichero, 5)
            fichAbsolnuevo = "~_" & NombreFichero
            If My.Computer.FileSystem.FileExists(RutaImagenes & fichAbsolnuevo) Then
                File.Delete(RutaImagenes & fichAbsolnuevo)
            End If
            Try
                My.Computer.FileSystem.RenameFile(fichAbsol, fichAbsolnuevo)
            Catch ex As Exception
                Dim pp As Integer = 0
                If InStr(ex.Message, "no puede obtener acceso al archivo") > 0 Then pp = 1
                If pp <> 1 Then
                    MsgBox(ex.Message & ". Al renombrar la imagen")
                End If
            End Try
        End If
        RutaYfichero = ""
        TexObservacionesInsert.Text = ""
        LabObservaciones.Text = ""
        LabFechaCap.Text = ""
        LabelFechaAlta.Text = ""
        CargarImagenesPaciente(False)

    End Sub

    Private Sub BtnEliminarImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEliminarImagen.Click
        EliminarImagen(True)
    End Sub

    ''' <summary>
    ''' A right-click opens the context menu only on the thumbnail that is currently selected,
    ''' compared by the Id at the front of its Tag; on any other thumbnail the menu is hidden.
    ''' </summary>
    Private Sub Evento_MouseUp_FotoMini(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim cual As PictureBox = sender
        If e.Button = MouseButtons.Right Then
            If CLng(Split(cual.Tag, ";", -1)(0)) = ID_Imagen Then
                cual.ContextMenuStrip.Show()
            Else
                cual.ContextMenuStrip.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Right button presses are left to the MouseUp handler; any other button selects the
    ''' thumbnail.
    ''' </summary>
    Private Sub Evento_MouseDown_FotoMini(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then Exit Sub
        Dim cual As PictureBox = sender
        CargarMiniFoto(cual)
    End Sub

    ''' <summary>
    ''' Makes the clicked thumbnail the current image. The Tag "Id;Cp;C_vg;nombre;observaciones"
    ''' gives ID_Imagen, the file name and the observations. The file is then loaded, and the red
    ''' marker arrow is moved next to the thumbnail.
    ''' </summary>
    Private Sub CargarMiniFoto(ByVal cual As PictureBox)
        ' Thumbnails without a Tag carry no image record and are ignored.
        If If(CStr(cual.Tag), "") = "" Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim parametros() As String = Split(cual.Tag, ";", -1)

        ID_Imagen = parametros(0)
        RutaYfichero = RutaImagenes & parametros(3)
        NombreFichero = parametros(3)
        ' Index 4 holds the observations intact because insertion replaces any ";" in them with
        ' ":".
        LabObservaciones.Text = parametros(4)
        TexObservacionesEdit.Text = parametros(4)

        If CargarImagenFotoYdatosIncrustados(RutaImagenes & parametros(3)) = True Then
            CargarDatosFotoTablaImagenes(ID_Imagen)
        Else
            ' A record whose file cannot be shown is offered for unlinking, which keeps the files
            ' on disk.
            EliminarImagen(False)
        End If

        PicFlechaRojaRespaldo.Top = cual.Top + 32
        PicFlechaRojaRespaldo.Visible = True
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the IMAGENES query for the current context and titles the window with it. It then
    ''' rebuilds the vertical thumbnail strip from the result. Every query filters on especialidadId
    ''' and, in each branch, on pacienteCp. "TODAS", or all photos of a "Procesos"/"ProcesosVisitas"
    ''' visit, add nothing more. Any other visit with cargaTodas adds TABLA. A visit without
    ''' cargaTodas adds TABLA and C_vg. No visit adds TABLA.
    ''' </summary>
    Private Sub CargarImagenesPaciente(ByVal cargaTodas As Boolean)
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.comandoSql = "SELECT * FROM IMAGENES WHERE (EspecialidadId=@EspecialidadId)"
        claseBD.listaParametros.Add("@EspecialidadId", especialidadId)

        Dim cadena As String = ""
        If TABLA = "TODAS" Then
            claseBD.comandoSql &= " AND (Cp=@Cp)"
            claseBD.listaParametros.Add("@Cp", pacienteCp)
            cadena = String.Format("{0}. {1} (TODAS)", especialidad, pacienteNombre)
        Else
            If visitaId > 0 Then
                'Carga de las imágenes de una visita concreta
                If cargaTodas = True Then
                    'Cargamos todas las fotos de la pestaña y especialidad seleccionada
                    If TABLA = "Procesos" Or TABLA = "ProcesosVisitas" Then
                        claseBD.comandoSql &= " AND (Cp=@Cp)"
                        claseBD.listaParametros.Add("@Cp", pacienteCp)
                        cadena = String.Format("{0}. {1} (TODAS)", especialidad, pacienteNombre)
                    Else
                        claseBD.comandoSql &= " AND (Cp=@Cp) AND (TABLA=@TABLA)"
                        claseBD.listaParametros.Add("@Cp", pacienteCp)
                        claseBD.listaParametros.Add("@TABLA", TABLA)
                        cadena = String.Format("{0}. {1} (TODAS)", especialidad, pacienteNombre)
                    End If
                Else
                    'Cargamos todas las fotos asociadas a la visita seleccionada
                    claseBD.comandoSql &= " AND (Cp=@Cp) AND (TABLA=@TABLA) AND (C_vg=@C_vg)"
                    claseBD.listaParametros.Add("@Cp", pacienteCp)
                    claseBD.listaParametros.Add("@TABLA", TABLA)
                    claseBD.listaParametros.Add("@C_vg", visitaId)
                    If TABLA = "Procesos" Or TABLA = "ProcesosVisitas" Then
                        cadena = String.Format("{0}. {1} (HC Visita {2})", especialidad, (pacienteNombre), visitaFecha)
                    Else
                        cadena = String.Format("{0}. {1} ({2}. Visita {3})", especialidad, pacienteNombre, TablaDescripcion, visitaFecha)
                    End If
                End If

            Else
                'Cargamos las fotos de la pestaña y especialidad activa asociadas a ese paciente
                claseBD.comandoSql &= " AND (Cp=@Cp) AND (TABLA=@TABLA)"
                claseBD.listaParametros.Add("@Cp", pacienteCp)
                claseBD.listaParametros.Add("@TABLA", TABLA)
                cadena = String.Format("{0}. {1} ({2})", especialidad, pacienteNombre, TablaDescripcion)
            End If
        End If
        Me.Text = cadena
        TablaImg = New DataTable
        TablaImg = claseBD.EjecutarConsulta(Nothing, claseBD.comandoSql, Nothing, claseBD.listaParametros, False, True)
        ' On a failed query the existing strip and TablaImg contents are left as they were.
        If TablaImg Is Nothing Then Exit Sub
        PanFotosVer.Controls.Clear()
        ' The marker arrow is re-added first, so it is Controls(0) and the thumbnails follow from
        ' index 1 in query order.
        PanFotosVer.Controls.Add(PicFlechaRojaRespaldo)
        Dim i As Integer = 0
        Dim miniFoto As PictureBox
        ' The panel is hidden while it is filled and then sized to the stacked thumbnails plus a 6
        ' pixel gap each.
        PanFotosVer.Visible = False
        PanFotosVer.Height = 0
        For Each fila As DataRow In TablaImg.Rows
            miniFoto = New PictureBox
            miniFoto.ContextMenuStrip = MenFlotanteImagen
            miniFoto.SizeMode = PictureBoxSizeMode.AutoSize
            Try
                ' Thumbnails are read from "Thumbnail_" plus the stored name minus its "DGI_"
                ' prefix; any read error shows the blank placeholder instead.
                Dim fs As New System.IO.FileStream(RutaImagenes & "Thumbnail_" & Mid(fila("nombre"), 5), IO.FileMode.Open, IO.FileAccess.Read)
                miniFoto.Image = Image.FromStream(fs)
                fs.Close()
            Catch ex As Exception
                miniFoto.Image = PicEnBlanco.Image
            End Try

            miniFoto.Left = 0
            miniFoto.Top = i
            ' Shown finds the preloaded image by this "fotoMini" & Id name.
            miniFoto.Name = "fotoMini" & fila("Id_imagen")
            miniFoto.Tag = fila("Id_imagen") & ";" & fila("Cp") & ";" & fila("c_Vg") & ";" & fila("nombre") & ";" & fila("observaciones")
            AddHandler miniFoto.MouseDown, AddressOf Evento_MouseDown_FotoMini
            AddHandler miniFoto.MouseUp, AddressOf Evento_MouseUp_FotoMini
            PanFotosVer.Height = PanFotosVer.Height
            PanFotosVer.Controls.Add(miniFoto)
            i += miniFoto.Height + 6
            PanFotosVer.Height += miniFoto.Height + 6
        Next
        PanFotosVer.Visible = True
        PanFotosVer.SendToBack()
    End Sub

    ''' <summary>
    ''' Scrolls the strip down by one panel width, showing earlier thumbnails, while its top is
    ''' still above the margin. For example, a Top of -230 with a width of 112 becomes -118.
    ''' Otherwise it beeps.
    ''' </summary>
    Private Sub BtnFlechaUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFlechaUp.Click
        If PanFotosVer.Top < cuñaVertical Then
            PanFotosVer.Top += PanFotosVer.Width
        Else
            Beep()
        End If
    End Sub

    Private Sub BtnFlechaDn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFlechaDn.Click
        ' Scrolls up only while the strip's bottom still extends past PanLeft's bottom margin.
        If PanFotosVer.Top + PanFotosVer.Height > PanLeft.Height - cuñaVertical Then
            PanFotosVer.Top -= PanFotosVer.Width
        Else
            Beep()
        End If
    End Sub

    Private Sub BtnCerrarFormulario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrarFormulario.Click
        Me.Close()
    End Sub

    Private Sub FrmImagenes_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' The wheel scrolls the strip only when the pointer is over the left column between the
        ' top and bottom bars.
        If e.X < PanLeft.Width And e.Y > PanUp.Height And e.Y < PanDn.Top Then
            If e.Delta > 0 Then
                BtnFlechaUp.PerformClick()
            Else
                BtnFlechaDn.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after the form is visible so the waiting panel can paint. It loads the thumbnails once
    ''' the images folder is found. Otherwise it reports the configured path and closes. It then
    ''' opens imagenPrecargar if that thumbnail is present.
    ''' </summary>
    Private Sub FrmImagenes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        PanMensaje.Show()
        Application.DoEvents()
        If System.IO.Directory.Exists(RutaImagenes) Then
            ' Half-screen forms always show all of the patient's images, whatever block was passed
            ' in.
            If Lado = "I" Or Lado = "D" Then TABLA = "TODAS"
            CargarImagenesPaciente(False)
        Else
            PanMensaje.Visible = False
            Cursor = Cursors.Default
            MsgBox("No se encuentra <RUTA IMAGENES SERVIDOR>:" & vbCrLf & RutaImagenes & vbCrLf & "Verificar este parámetro en la configuración vertical o el estado de la red.", MsgBoxStyle.Critical)
            Me.Close()
        End If

        If Me.imagenPrecargar > 0 Then
            Dim nombre As String = "fotoMini" & imagenPrecargar.ToString
            For Each minifoto As PictureBox In PanFotosVer.Controls
                If minifoto.Name = nombre Then
                    CargarMiniFoto(minifoto)
                End If
            Next
        End If
        PanMensaje.Visible = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The grab point is recorded in PicImagen's own coordinates. Because the control moves with
    ''' the mouse, adding e.X - xIni on each move keeps that point under the pointer.
    ''' </summary>
    Private Sub PicImagen_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicImagen.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            xIni = e.X
            yIni = e.Y
            PicImagen.Cursor = Cursors.SizeAll
        End If
    End Sub

    Private Sub PicImagen_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicImagen.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If e.X <> xIni Then PicImagen.Left += (e.X - xIni)
            If e.Y <> yIni Then PicImagen.Top += (e.Y - yIni)
        End If
    End Sub

    Private Sub PicImagen_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicImagen.MouseUp
        PicImagen.Cursor = Cursors.Default
        If e.Button = Windows.Forms.MouseButtons.Right Then
            PicImagen.ContextMenuStrip.Show()
        End If
    End Sub

    Private Sub ZoomX2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomX2ToolStripMenuItem.Click
        BtnZoomMas.PerformClick()
    End Sub

    Private Sub ZoomX2ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomX2ToolStripMenuItem1.Click
        BtnZoonMenos.PerformClick()
    End Sub

    ''' <summary>
    ''' Remembers PanLeft's width while the column is hidden, so showing it again restores that
    ''' width.
    ''' </summary>
    Dim g As Integer
    ''' <summary>
    ''' Hides or shows the thumbnail column and refits the current image to the new free area. It
    ''' uses the image's displayed aspect ratio and the same height-then-width clamp as the image
    ''' loader.
    ''' </summary>
    Private Sub BtnMostrarOcultarPanFotos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMostrarOcultarPanFotos.Click
        Dim razon As Single = PicImagen.Width / PicImagen.Height
        If PanLeft.Width = 0 Then
            PanLeft.Width = g
            BtnMostrarOcultarPanFotos.Image = PicflechaFirst.Image
            Application.DoEvents()
        Else
            g = PanLeft.Width
            PanLeft.Width = 0
            BtnMostrarOcultarPanFotos.Image = PicFlechaLast.Image
            Application.DoEvents()
        End If
        PicImagen.Visible = False
        PicImagen.Top = PanUp.Height
        PicImagen.Left = PanLeft.Width
        PicImagen.Height = PanDn.Top - PanUp.Top - 2
        PicImagen.Width = PicImagen.Height * razon
        If PicImagen.Width > Me.ClientRectangle.Width - PanLeft.Width Then
            PicImagen.Width = Me.ClientRectangle.Width - PanLeft.Width
            PicImagen.Height = PicImagen.Width / razon
        End If
        PicImagen.Visible = True
    End Sub

    ''' <summary>
    ''' The 2 pixel black line on the left edge is drawn only when the form is borderless, which
    ''' Load sets just for the half-screen modes.
    ''' </summary>
    Private Sub PanUp_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanUp.Paint
        'formulas vertical
        If FormBorderStyle = Windows.Forms.FormBorderStyle.None Then
            e.Graphics.FillRectangle(Brushes.Black, New Rectangle(0, 0, 2, PanUp.Height))
        End If

    End Sub


    ''' <summary>
    ''' Opens the add-photo panel centred vertically and at most 1024 pixels wide. It clears any
    ''' previous previews, the selected file and the caption text. The strip is placed between the
    ''' left and right scroll buttons.
    ''' </summary>
    Private Sub BtnNuevaImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNuevaImagen.Click
        PanMensaje.Show()
        Application.DoEvents()
        PanMensaje.Visible = False
        Application.DoEvents()
        PanNuevo.Left = 32
        PanNuevo.Top = (Me.Height - PanNuevo.Height) / 2
        PanNuevo.Width = Me.ClientRectangle.Width - 64
        If PanNuevo.Width > 1024 Then
            PanNuevo.Width = 1024
            PanNuevo.Left = (Me.ClientRectangle.Width - PanNuevo.Width) / 2
        End If
        PanFotosHor.Width = PanNuevo.Width - (2 * BtnLeftPanHor.Width) - 8
        PanFotosHor.Left = BtnLeftPanHor.Width + 4
        PanFotosHor.Controls.Clear()
        PanFotosHor.SendToBack()
        RutaYfichero = ""
        NombreFichero = ""
        TexObservacionesInsert.Text = ""
        PanNuevo.Visible = True
        PanNuevo.BringToFront()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtnCerrarPanNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrarPanNuevo.Click
        PanNuevo.Visible = False
    End Sub

    ''' <summary>
    ''' For each file picked in the dialog, checks IMAGENES for a record of the same stored name and
    ''' asks before adding a duplicate. It inserts the row and stamps the configured phrase on the
    ''' photo. If the file is not already in the images folder, it saves the stamped photo and its
    ''' preview there as JPEG. Finally the strip is reloaded and its first thumbnail opened.
    ''' </summary>
    Private Sub BtnAceptarNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptarNuevo.Click

        If String.IsNullOrEmpty(TABLA) Then
            MsgBox("No se ha asignado a qué bloque pertenecen las imágenes", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If OpenFileDialog1.FileName = "" Then Exit Sub
        Cursor = Cursors.WaitCursor
        ' The phrase defaults to the configured company name and is then saved as the phrase
        ' setting, so later runs read it directly.
        Dim frasevertical As String = pConfiguracion.Vertical("FRASE PARA INCRUSTAR EN FOTOS", False)
        If String.IsNullOrEmpty(frasevertical) Then
            frasevertical = pConfiguracion.Vertical("EMPRESA", False)
            pConfiguracion("FRASE PARA INCRUSTAR EN FOTOS", "FOTOS", "TEXT", False) = frasevertical
        End If
        Dim posFrase As Integer = 0
        respVertical = pConfiguracion.Vertical("FRASE PARA INCRUSTAR EN FOTOS POSICION", False)
        If Not (String.IsNullOrEmpty(respVertical)) Then
            If IsNumeric(respVertical) Then posFrase = respVertical
        End If
        ' When the position setting is missing or not numeric, "1" is stored for later runs. This
        ' run keeps 0, which the Select below also draws at the top-left corner.
        If posFrase = 0 Then
            pConfiguracion("FRASE PARA INCRUSTAR EN FOTOS POSICION", "FOTOS", "TEXT", False) = "1"
        End If

        PanWait.Left = (Me.Width - PanWait.Width) / 2
        PanWait.Top = (Me.Height - PanWait.Height) / 2
        PanWait.Visible = True
        PanWait.BringToFront()

        Application.DoEvents()

        For i = 0 To OpenFileDialog1.SafeFileNames.Length - 1
            RutaYfichero = OpenFileDialog1.FileNames(i).Replace("\", IO.Path.DirectorySeparatorChar)
            NombreFichero = OpenFileDialog1.SafeFileNames(i)
            LabWait.Text = NombreFichero
            Application.DoEvents()
            Dim fichAbsol As String = ""
            Dim fichAbsolThumb As String = ""
            Dim NomArchSinExt As String = System.IO.Path.GetFileNameWithoutExtension(NombreFichero)
            Dim Ext As String = System.IO.Path.GetExtension(NombreFichero)
            ' Spaces are removed from the patient name and the file name: patient "A B", Cp 57 and
            ' "photo 1.jpg" give "AB_57_photo1.jpg", stored as "DGI_AB_57_photo1.jpg".
            Dim nombreArchivo As String = pacienteNombre.Replace(" ", "") & "_" & pacienteCp & "_" & NomArchSinExt.Replace(" ", "") & Ext
            fichAbsol = "DGI_" & nombreArchivo
            fichAbsolThumb = "Thumbnail_" & nombreArchivo
            Dim bInsert As Boolean = True

            'Control de posibilidad de duplicados de archivos
            claseBD.comandoSql = "SELECT COUNT(Id_Imagen) FROM IMAGENES WHERE Nombre=@Nombre"
            claseBD.listaParametros = New Dictionary(Of String, Object)
            claseBD.listaParametros.Add("@Nombre", fichAbsol)
            claseBD.respEscalar = claseBD.EjecutarEscalar(ccMain, claseBD.comandoSql, claseBD.listaParametros)
            If Not (claseBD.respEscalar Is Nothing) Then
                If IsNumeric(claseBD.respEscalar) Then
                    If CInt(claseBD.respEscalar) > 0 Then
                        If System.Windows.Forms.MessageBox.Show("La imagen (" & NomArchSinExt & ") que está intentado añadir ya existe." & vbCrLf & "¿Desea añadirla de todas formas?", "Comprobaciones", Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then bInsert = False
                    End If
                End If

            End If

            If bInsert = True Then
                claseBD.comandoSql = "INSERT INTO IMAGENES (Cp,C_vg,Nombre,Observaciones,TABLA,Fecha,EspecialidadId) VALUES (@Cp,@C_vg,@Nombre,@Observaciones,@TABLA,@Fecha,@EspecialidadId)"
                claseBD.listaParametros = New Dictionary(Of String, Object)
                claseBD.listaParametros.Add("@Cp", pacienteCp)
                claseBD.listaParametros.Add("@C_vg", visitaId)
                claseBD.listaParametros.Add("@Nombre", fichAbsol)
                ' Semicolons are replaced because the observations later become the last field of
                ' the thumbnail's ";"-separated Tag.
                claseBD.listaParametros.Add("@Observaciones", TexObservacionesInsert.Text.Replace(";", ":"))
                claseBD.listaParametros.Add("@TABLA", TABLA)
                ' Round-tripping through the short date string keeps only the date, with no time
                ' of day.
                claseBD.listaParametros.Add("@Fecha", CDate(Now.ToShortDateString))
                claseBD.listaParametros.Add("@EspecialidadId", especialidadId)

                claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, True)
                If claseBD.respComando > 0 Then
                    'Procesar VS No procesar
                    Dim imagen As Bitmap = Bitmap.FromFile(RutaYfichero)
                    ' A palette image takes no Graphics: the caption is drawn on a full-colour copy.
                    If (imagen.PixelFormat And Imaging.PixelFormat.Indexed) <> 0 Then imagen = New Bitmap(imagen)
                    Dim graDibujo As Graphics = Graphics.FromImage(imagen)
                    Dim coordInscr As Point
                    ' Phrase corner: 1 top-left, 2 top-right with a 2 pixel margin, 3
                    ' bottom-right, 4 bottom-left, anything else top-left. Each right or bottom
                    ' position subtracts the measured text size from the image size.
                    Select Case posFrase
                        Case 1
                            coordInscr.X = 0
                            coordInscr.Y = 0
                            Exit Select
                        Case 2
                            coordInscr.X = graDibujo.VisibleClipBounds.Width - graDibujo.MeasureString(frasevertical, New Font("arial", 14, FontStyle.Bold)).Width - 2
                            coordInscr.Y = 0
                            Exit Select
                        Case 3
                            coordInscr.X = graDibujo.VisibleClipBounds.Width - graDibujo.MeasureString(frasevertical, New Font("arial", 14, FontStyle.Bold)).Width
                            coordInscr.Y = graDibujo.VisibleClipBounds.Height - graDibujo.MeasureString(frasevertical, New Font("arial", 14, FontStyle.Bold)).Height
                            Exit Select
                        Case 4
                            coordInscr.X = 0
                            coordInscr.Y = graDibujo.VisibleClipBounds.Height - graDibujo.MeasureString(frasevertical, New Font("arial", 14, FontStyle.Bold)).Height
                            Exit Select
                        Case Else
                            coordInscr.X = 0
                            coordInscr.Y = 0
                    End Select
                    graDibujo.DrawString(frasevertical, New Font("arial", 14, FontStyle.Bold), Brushes.Black, coordInscr.X + 1, coordInscr.Y + 1)
                    graDibujo.DrawString(frasevertical, New Font("arial", 14, FontStyle.Bold), Brushes.Yellow, coordInscr.X, coordInscr.Y)
                    graDibujo.Dispose()
                    'Procesar o no la copia del archivo JPG; evitar duplicidad
                    Dim bCopiarArchivo As Boolean = False
                    ' When a file of that name already exists, the new record reuses it and
                    ' nothing is written, so an existing photo is never overwritten.
                    If (System.IO.File.Exists(RutaImagenes & fichAbsol)) Then
                        bCopiarArchivo = True
                    End If

                    If bCopiarArchivo = False Then
                        For Each con As Control In PanFotosHor.Controls
                            If con.Name = "fotoMini_" & i Then
                                Dim picResultante As PictureBox = con
                                Try
                                    ' The thumbnail is the dialog preview, already sized to the
                                    ' strip and carrying the capture date, saved as JPEG whatever
                                    ' the source format.
                                    picResultante.Image.Save((RutaImagenes & fichAbsolThumb).Replace("\", IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)
                                Catch ex As Exception
                                    MsgBox("Error al copiar la imagen " & NomArchSinExt & " en " & RutaImagenes)
                                End Try
                            End If
                        Next
                        Try
                            imagen.Save((RutaImagenes & fichAbsol).Replace("\", IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)
                        Catch ex As Exception
                            MsgBox("Error al copiar la imagen " & NomArchSinExt & " en " & RutaImagenes)
                        End Try
                    End If
                End If
            End If
        Next
        PanFotosHor.Controls.Clear()
        PanNuevo.Visible = False
        CargarImagenesPaciente(False)
        Try
            ' Index 1 is the first thumbnail after the marker arrow; any failure, such as an empty
            ' strip, is ignored.
            Dim picInse As PictureBox = PanFotosVer.Controls(1)
            Evento_MouseDown_FotoMini(picInse, e) 'Simulando que se ha pulsado sobre la foto recién actualizada en la relación de fotos del paciente
        Catch ex As Exception

        End Try

        PanWait.Visible = False
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same drag technique as PicImagen, applied to the add-photo panel so it can be moved aside.
    ''' </summary>
    Private Sub PanNuevo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanNuevo.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            xIni = e.X
            yIni = e.Y
            PanNuevo.Cursor = Cursors.SizeAll
        End If
    End Sub

    Private Sub PanNuevo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanNuevo.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If e.X <> xIni Then PanNuevo.Left += (e.X - xIni)
            If e.Y <> yIni Then PanNuevo.Top += (e.Y - yIni)
        End If
    End Sub

    Private Sub PanNuevo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanNuevo.MouseUp
        PanNuevo.Cursor = Cursors.Default
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso PanNuevo.ContextMenuStrip IsNot Nothing Then
            PanNuevo.ContextMenuStrip.Show()
        End If
    End Sub

    ''' <summary>
    ''' Closing the observations panel offers to save only when the text was edited since the panel
    ''' opened.
    ''' </summary>
    Private Sub BtncerrarExtendidas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtncerrarExtendidas.Click
        If BtnAceptarExtendidas.Tag = "CAMBIOS" Then
            If MsgBox("¿Desea guardar los cambios?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Han habido cambios") = MsgBoxResult.Yes Then
                SalvarDatosFoto()
            End If
        End If
        PanExtendidas.Visible = False
    End Sub

    Private Sub MenPropiedadesExtendidas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenPropiedadesExtendidas.Click
        PanExtendidas.Left = (Me.ClientRectangle.Width - PanNuevo.Width) / 2
        PanExtendidas.Top = (Me.ClientRectangle.Height - PanNuevo.Height) / 2
        PanExtendidas.Visible = True
        PanExtendidas.BringToFront()
        ' The flag is cleared on opening because selecting a thumbnail already set the edit box
        ' text and fired TextChanged.
        BtnAceptarExtendidas.Tag = ""
    End Sub

    Private Sub TexObservacionesEdit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TexObservacionesEdit.TextChanged
        BtnAceptarExtendidas.Tag = "CAMBIOS"
    End Sub

    Private Sub BtnAceptarExtendidas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptarExtendidas.Click
        If BtnAceptarExtendidas.Tag = "CAMBIOS" Then
            SalvarDatosFoto()
        End If
        PanExtendidas.Visible = False
    End Sub
    ''' <summary>
    ''' Writes the edited observations for ID_Imagen. On success it copies them into the TablaImg
    ''' row and the label, so no reload is needed. If no row is affected it warns that nothing was
    ''' saved.
    ''' </summary>
    Private Sub SalvarDatosFoto()
        Cursor = Cursors.WaitCursor

        claseBD.comandoSql = "UPDATE IMAGENES SET Observaciones=@Observaciones WHERE Id_Imagen=@Id_Imagen"
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@Observaciones", TexObservacionesEdit.Text)
        claseBD.listaParametros.Add("@Id_Imagen", ID_Imagen)
        claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
        If claseBD.respComando > 0 Then
            Dim fila As DataRow = TablaImg.Rows.Find(Me.ID_Imagen)
            If Not (fila Is Nothing) Then
                fila("Observaciones") = TexObservacionesEdit.Text
                LabObservaciones.Text = TexObservacionesEdit.Text
            End If
        Else
            MessageBox.Show("Las observaciones no se actualizaron.", "Actualizar datos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub PicNueva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BtnImagen.PerformClick()

    End Sub

    Private Sub MenDesasociarImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenDesasociarImagen.Click
        BtnEliminarImagen.PerformClick()
    End Sub


    Private Sub PanFotosHor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanFotosHor.Click
        BtnImagen.PerformClick()
    End Sub

    Private Sub MenAsociarNuevaImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenAsociarNuevaImagen.Click
        BtnNuevaImagen.PerformClick()
    End Sub

    ''' <summary>
    ''' Doubles the shown size. After a load sets zoom to 1, two doublings (zoom 2 and 3) are
    ''' allowed, ×4 in all; the third is refused with a beep.
    ''' </summary>
    Private Sub BtnZoomMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoomMas.Click
        zoom += 1
        If zoom = 4 Then
            Beep()
            zoom = 3
            Exit Sub
        End If
        PicImagen.Visible = False
        PicImagen.Width = PicImagen.Width * 2
        PicImagen.Height = PicImagen.Height * 2
        PicImagen.Visible = True
    End Sub

    ''' <summary>
    ''' Halves the shown size. From 1 the counter may reach -3, four halvings (÷16), before further
    ''' presses are refused; mixed presses share the one counter.
    ''' </summary>
    Private Sub BtnZoonMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZoonMenos.Click
        zoom -= 1
        If zoom = -4 Then
            Beep()
            zoom = -3
            Exit Sub
        End If
        PicImagen.Visible = False
        PicImagen.Width = PicImagen.Width / 2
        PicImagen.Height = PicImagen.Height / 2
        PicImagen.Visible = True
    End Sub

    ''' <summary>
    ''' Moves the preview strip right by one column width unless its left edge would pass the
    ''' panel's right edge.
    ''' </summary>
    Private Sub BtnLeftPanHor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeftPanHor.Click
        If (PanFotosHor.Left + AnchoPicleft > PanNuevo.Width) Then
            Beep()
            Exit Sub
        End If
        PanFotosHor.Left = PanFotosHor.Left + AnchoPicleft
    End Sub

    ''' <summary>
    ''' Moves the preview strip left unless its right edge is already within one column width of the
    ''' panel's left edge.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRightPanHo.Click
        If (PanFotosHor.Left + PanFotosHor.Width < AnchoPicleft) Then
            Beep()
            Exit Sub
        End If
        PanFotosHor.Left = PanFotosHor.Left - AnchoPicleft

    End Sub


    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Cursor = Cursors.WaitCursor
        Dim imagen As Image = PicImagen.Image
        ' Rotating 180 degrees and then mirroring horizontally flips the picture top to bottom;
        ' only the displayed copy changes, not the file.
        imagen.RotateFlip(RotateFlipType.Rotate180FlipX)
        PicImagen.Image = imagen
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The button's caption holds the mode. "Todas las fotos" loads the wider set and switches the
    ''' caption, and any other caption returns to the per-visit set.
    ''' </summary>
    Private Sub ButtonCargaTodas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCargaTodas.Click
        Dim BotonCarga As Button = sender
        Cursor = Cursors.WaitCursor
        PanMensaje.BringToFront()
        PanMensaje.Show()
        Application.DoEvents()
        If BotonCarga.Text = "Todas las fotos" Then
            CargarImagenesPaciente(True)
            BotonCarga.Text = "Fotos por visita"
        Else
            CargarImagenesPaciente(False)
            BotonCarga.Text = "Todas las fotos"
        End If
        PanMensaje.Visible = False
        Cursor = Cursors.Default
    End Sub

End Class
