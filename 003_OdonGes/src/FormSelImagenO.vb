Public Class FormSelImagenO
    Public Titulo As String = "" 'Titulo que aparecera en la parte superior izquierda
    Public NombreImagenRetornada As String = "" 'Retornara el nombre de la imagen seleccionada
    Public ImagenPreSeleccionada As String = "" 'Esta es la que estara pre sleccionada
    Private FotosCargadas As New List(Of PictureBox) 'Imagenes cargadas para liberarlas al cerrar
    Private Sub FormSelImagenO_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.Cursor = Cursors.WaitCursor
        Me.LabTratamiento.Text = Me.Titulo
        Me.LabTratamiento.Tag = pRutaImagenesOdontograma 'Ruta donde estan las imagenes
        Me.Location = New Point(0, 0)
        Dim Dimensiones() As Integer = ObtenerDimensionesPantalla()
        ' Half the screen size, e.g. 1920x1080 gives 960x540.
        Me.Width = CInt(Dimensiones(0) / 2)
        Me.Height = CInt(Dimensiones(1) / 2)
    End Sub

    Private Sub FormSelImagenO_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.PanMensaje.BringToFront()
        Me.PanMensaje.Visible = True
        ' Shown runs after Load has set the size, so this centring uses the final size; a width of
        ' 960 and a panel width of 330 give Left 315.
        Me.PanMensaje.Left = CInt(Me.Width / 2 - Me.PanMensaje.Width / 2)
        Me.PanMensaje.Top = CInt(Me.Height / 2 - Me.PanMensaje.Height / 2)
        If IO.Directory.Exists(pRutaImagenesOdontograma) = True Then
            CargarImagenesOdontograma()
        Else
            MsgBox("No se encuentra la ruta a las imágenes del odontograma en: " & pRutaImagenesOdontograma, MsgBoxStyle.Critical)
            ' NombreImagenRetornada stays empty, so the caller sees no selection.
            Me.Close()
        End If
        Me.PanMensaje.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CargarImagenesOdontograma()
        'Si bien vamos a cargar imágenes de gran tamaño las mostraremos pequeñas y solo las ampliaremos al seleccionar
        Dim Arc() As String
        Dim IniciaX As Integer = 8 'Donde iniciaran las imagenes
        Dim NewX As Integer = IniciaX 'Para ir iterando la posición
        Dim NewY As Integer = IniciaX
        Dim NomArc As String = ""
        Arc = IO.Directory.GetFiles(pRutaImagenesOdontograma) 'Importamos todos los archivos que estan ahi
        For t = 0 To Arc.Length - 1
            ' The file name alone (Mono joins the folder and the name with its own separator).
            NomArc = IO.Path.GetFileName(Arc(t))
            If UCase(IO.Path.GetExtension(NomArc)) = ".PNG" Then 'Solo trabajamos con imágenes PNG
                If Mid(NomArc, 1, 1) <> "_" Then 'Excluimos los archivos temporales que comienzan con "_"
                    Dim NPF As New PictureBox     'Creamos una PictureBox Nueva
                    NPF.Width = 83 'Ancho deseado
                    NPF.Height = 165 'Alto deseado
                    NPF.SizeMode = PictureBoxSizeMode.StretchImage 'Que se ajuste
                    NPF.Image = Image.FromFile(Arc(t).Replace("\", IO.Path.DirectorySeparatorChar)) 'Image
                    ' The upper-cased name is both the match key for the preselected image and the
                    ' value returned on click, so the returned name is always upper case.
                    NPF.Tag = NomArc.ToUpper
                    If NPF.Tag.ToString.ToUpper = ImagenPreSeleccionada.ToUpper Then 'Si esta sera la que inicia pre seleccionada
                        NPF.BackColor = Color.Blue
                        ' The border is drawn on a copy of the loaded image, so the file on disk
                        ' is left unchanged.
                        Dim ImagenTemporal2 As New Bitmap(NPF.Image)
                        Dim Pluma As Graphics = Graphics.FromImage(ImagenTemporal2)
                        ' The pen is 8 wide and centred on the outline, so pulling the far edges
                        ' in by 4 keeps the right and bottom lines inside the bitmap; a 200x400
                        ' image gets a 196x396 outline.
                        Dim Area As Rectangle = New Rectangle(0, 0, ImagenTemporal2.Width - 4, ImagenTemporal2.Height - 4)
                        Dim Lapiz As Pen = New Pen(Brushes.Blue, 8)
                        Pluma.DrawRectangle(Lapiz, Area)
                        Lapiz.Dispose()
                        Pluma.Dispose()
                        NPF.Image.Dispose()
                        NPF.Image = ImagenTemporal2 'Pasamos nuevamente nuestra imagen al objeto
                    End If
                    Me.ToolTipAyuda.SetToolTip(NPF, NPF.Tag.ToString)
                    NPF.BackColor = Color.White
                    NPF.Cursor = Cursors.Hand
                    NPF.Left = NewX
                    NPF.Top = NewY
                    NewX += NPF.Width + IniciaX
                    AddHandler NPF.Click, AddressOf Foto_Click
                    Me.FlpContenedor.Controls.Add(NPF)
                    FotosCargadas.Add(NPF)
                End If
            End If
        Next
    End Sub

    Private Sub Foto_Click(sender As Object, e As EventArgs)
        Dim Imagen As PictureBox = DirectCast(sender, PictureBox)
        Me.NombreImagenRetornada = CStr(Imagen.Tag)
        Me.Close()
    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        Me.Close()
    End Sub

    Private Sub FormSelImagenO_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        For Each Foto As PictureBox In FotosCargadas
            If Foto.Image IsNot Nothing Then
                Dim Imagen As Image = Foto.Image
                Foto.Image = Nothing
                Imagen.Dispose()
            End If
        Next
        FotosCargadas.Clear()
    End Sub

    Private Sub LabTratamiento_Click(sender As Object, e As EventArgs) Handles LabTratamiento.Click
        MsgBox("Ruta: " & pRutaImagenesOdontograma, MsgBoxStyle.Information)
    End Sub
End Class
