Imports GesFacProMini
Imports System.Drawing.Drawing2D


Partial Public Class FormOdontograma
    Inherits System.Windows.Forms.Form

#Region "Declaracion de variables"
    ''' <summary>
    ''' ColorFase sets this to 0 whenever it is given a phase outside 1 to 4.
    ''' </summary>
    Dim tratamientoSeleccionadoFase As Byte

    ''' <summary>
    ''' Each area holds a polygon as "x,y;x,y;..." in pixels of the unflipped picture, and upper
    ''' teeth mirror the y values when drawing. Areas 6 to 11 are used for amputation, hemisection
    ''' and post lines.
    ''' </summary>
    Dim area1 As String
    Dim area2 As String
    Dim area3 As String
    Dim area4 As String
    Dim area5 As String

    Dim area6 As String
    Dim area7 As String
    Dim area8 As String
    Dim area9 As String
    Dim area10 As String
    Dim area11 As String


#End Region

#Region "Metodos que insertan Imagenes"

    ''' <summary>
    ''' Agrega la imagen reflejada 180 grados de las piezas superiores.
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <param name="numPieza">numero de pieza</param>
    ''' <param name="queImagen">El prefijo del filename de la imagen que se debe reflejar para el caso del superior</param>
    ''' <remarks></remarks>
    Private Sub T_Pieza_Imagen_Reflejada(fase As Integer, numPieza As Integer, queImagen As String)
        Dim bm As Bitmap
        Dim ruta As String = ""
        ' fase is not limited to 1 to 4 here. For example, queImagen "corona" with fase 2 loads
        ' pRutaImagenesOdontograma & "_corona2.png".
        ruta = pRutaImagenesOdontograma & "_" & queImagen & fase & ".png"
        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
        Catch ex As Exception
            ' Inside a Catch block Err holds the caught exception, so the log gets the patient id
            ' and its message. The tooth is then left as it was.
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
        'Es una pieza segun el cuadrante
        If EsPiezaSuperior(numPieza) Then
            ' Rotate180FlipX equals a top-to-bottom mirror. Left and right stay in place, unlike
            ' the Rotate180FlipNone used by the other loaders, which also swaps the sides.
            bm.RotateFlip(RotateFlipType.Rotate180FlipX)
        End If
        ' The image is stretched to the full picture box, so its own size does not affect
        ' placement.
        pG.DrawImage(bm, 0, 0, PicD3X.Width, PicD3X.Height)
        ' Reassigning pBM makes the picture box show what was just drawn.
        PicD3X.Image() = pBM
    End Sub

    ''' <summary>
    ''' Agrega la imagen del circulo para reflejar la corona en la pieza en la fase requerida
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_Circulo(fase As Integer, numPieza As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_circulo1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_circulo2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_circulo3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_circulo4.png"
            Case Else : Exit Sub
        End Select
        ' A missing file is logged with the patient id, and the tooth is left unchanged.
        If IO.File.Exists(ruta) Then
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
        Else
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End If

        If EsPiezaSuperior(numPieza) Then
            bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
        End If
        pG.DrawImage(bm, 0, 0, PicD3X.Width, PicD3X.Height)
        PicD3X.Image() = pBM
    End Sub


    ''' <summary>
    ''' Rota una imagen cualquiera el ángulo especificado
    ''' </summary>
    ''' <param name="b"></param>
    ''' <param name="angle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RotateImage(b As Bitmap, angle As Single) As Bitmap

        'create a new empty bitmap to hold rotated image
        Dim returnBitmap As New Bitmap(b.Width, b.Height)
        'make a graphics object from the empty bitmap
        Dim g As Graphics = Graphics.FromImage(returnBitmap)
        'move rotation point to center of image
        g.TranslateTransform(CSng(b.Width / 2), CSng(b.Height / 2))
        'rotate
        g.RotateTransform(angle)
        'move image back
        g.TranslateTransform(-CSng(b.Width / 2), -CSng(b.Height / 2))
        'draw passed in image onto graphics object
        g.DrawImage(b, New Point(0, 0))
        ' The result keeps the source size, so any angle that is not a multiple of 180 cuts off
        ' the rotated corners. This applies to the tilted posts, while a 180° turn loses nothing.
        Return returnBitmap
    End Function

    ''' <summary>
    ''' Dibuja solo el contorno del area del tratamiento pieza ausente en el odontograma ya que se
    ''' pintara todo de blanco, toda el area pero solo se muestra el contorno.
    ''' </summary>
    ''' <param name="numPieza"></param>
    ''' <remarks></remarks>
    Private Sub T_Ausente(numPieza As Integer)
        DibujarContornoArea(numPieza, 1, 0)
    End Sub

    ''' <summary>
    ''' La reconstruccion cubre el area desde el corte hasta el extremo de la corona del diente, se dibuja un poligono con este fin
    ''' La coronal blanca y solo se colorea esta area del fase actual
    ''' </summary>
    ''' <param name="NumPieza">Numero de General de la pieza</param>
    ''' <param name="fase">Numero de General de la fase</param>
    ''' <remarks></remarks>
    Private Sub T_ReconstruccionM(NumPieza As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_reconstruccionm1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_reconstruccionm2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_reconstruccionm3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_reconstruccionm4.png"
            Case Else : Exit Sub
        End Select
        'pruebo cargar la imagen para la fase actual
        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
                ' Both jaws draw at (3, 1). Upper teeth differ only by the 180° turn.
                pG.DrawImage(bm, 3, 1) 'Comienzo arriba a la izquierda
            Else
                pG.DrawImage(bm, 3, 1) 'Comienzo abajo a la izquierda
            End If
            PicD3X.Image() = pBM
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Agrega la imagen para crear la pulpotomia en la fase requerida
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_Pulpotomia(NumPieza As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_pulpotomia1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_pulpotomia2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_pulpotomia3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_pulpotomia4.png"
            Case Else : Exit Sub
        End Select
        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                ' Pulpotomy and sealing put the image 43 px from the bottom on upper teeth and 43
                ' px from the top on lower ones. With a 300 px box and a 50 px image, the upper y
                ' is 300 - 43 - 50 = 207.
                pG.DrawImage(bm, 49, PicD3X.Height - (43) - bm.Height)
            Else
                pG.DrawImage(bm, 49, 43)
            End If
            PicD3X.Image() = pBM
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
        ' Runs only after the image was drawn, because a failed load exits before the area 5
        ' contour.
        DibujarContornoArea(NumPieza, 0, 5)
    End Sub

    Private Sub T_Decoloracion(NumPieza As Integer)
        Dim bm As Bitmap
        Dim ruta As String = pRutaImagenesOdontograma & "_decoloracion.png"

        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                ' Discoloration sits 120 px from the top on upper teeth and 120 px from the bottom
                ' on lower ones, the reverse edge order to pulpotomy and sealing. One image serves
                ' every phase.
                pG.DrawImage(bm, 146, 120)
            Else
                pG.DrawImage(bm, 146, PicD3X.Height - (120) - bm.Height)
            End If
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Agrega la imagen para crear la pieza incluida en la fase requerida
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_Incluida(NumPieza As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_incluida1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_incluida2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_incluida3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_incluida4.png"
            Case Else : Exit Sub
        End Select

        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                ' The image is centred horizontally with CInt, which rounds halves to even. A 167
                ' px box and a 60 px image give 53.5, drawn at x = 54. An image wider than the box
                ' gets a negative x.
                pG.DrawImage(bm, CInt((PicD3X.Width - bm.Width) / 2), 120)
            Else
                ' Here only lower teeth are turned 180°, and upper teeth stay as loaded.
                bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
                pG.DrawImage(bm, CInt((PicD3X.Width - bm.Width) / 2), PicD3X.Height - (120) - bm.Height)
            End If
            PicD3X.Image() = pBM
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Agrega la imagen para crear la pieza contrapuesta en la fase requerida
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_Contrapuesta(NumPieza As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_contrapuesta1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_contrapuesta2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_contrapuesta3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_contrapuesta4.png"
            Case Else : Exit Sub
        End Select

        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                pG.DrawImage(bm, CInt((PicD3X.Width - bm.Width) / 2), 25)
            Else
                pG.DrawImage(bm, CInt((PicD3X.Width - bm.Width) / 2), PicD3X.Height - (25) - bm.Height)
            End If
            PicD3X.Image() = pBM
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Agrega la imagen para crear la pieza impactada en la fase requerida
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_Impactada(NumPieza As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_impactada1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_impactada2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_impactada3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_impactada4.png"
            Case Else : Exit Sub
        End Select
        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                pG.DrawImage(bm, 112, 2)
            Else
                pG.DrawImage(bm, 112, PicD3X.Height - (2) - bm.Height)
            End If
            PicD3X.Image() = pBM
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Agrega la imagen para crear la sensibilidad en la fase requerida
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_Sensibilidad(NumPieza As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_sensibilidad1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_sensibilidad2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_sensibilidad3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_sensibilidad4.png"
            Case Else : Exit Sub
        End Select

        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                pG.DrawImage(bm, 54, 2)
            Else
                pG.DrawImage(bm, 54, PicD3X.Height - (2) - bm.Height)
            End If
            PicD3X.Image() = pBM
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Agrega la imagen para crear el mantenedor en la fase requerida
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_Mantenedor(NumPieza As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_mantenedor1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_mantenedor2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_mantenedor3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_mantenedor4.png"
            Case Else : Exit Sub
        End Select

        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                pG.DrawImage(bm, 0, 150)
            Else
                pG.DrawImage(bm, 0, PicD3X.Height - 150 - bm.Height)
            End If
            PicD3X.Image() = pBM
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Agrega la imagen para crear la pieza malposicionada en la fase requerida
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_Malposicionada(NumPieza As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""

        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_malposicionada1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_malposicionada2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_malposicionada3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_malposicionada4.png"
            Case Else : Exit Sub
        End Select

        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                pG.DrawImage(bm, 2, 2)
            Else
                pG.DrawImage(bm, 2, PicD3X.Height - (2) - bm.Height)
            End If
            PicD3X.Image() = pBM
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Agrega la imagen para crear el sellado en la fase requerida
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_Sellado(NumPieza As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_sellado1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_sellado2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_sellado3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_sellado4.png"
            Case Else : Exit Sub
        End Select
        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
            If EsPiezaSuperior(NumPieza) Then
                pG.DrawImage(bm, 49, PicD3X.Height - 43 - bm.Height)
            Else
                pG.DrawImage(bm, 49, 43)
            End If
            PicD3X.Image() = pBM
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
        ' As in the pulpotomy, the area 5 contour goes over the image and is skipped when loading
        ' fails.
        DibujarContornoArea(NumPieza, 0, 5)
    End Sub


    Private Function T_Amputacion(NumeroPieza As Integer, NumArea As Integer, fase As Integer) As Boolean
        ' Only areas 6 and above are drawn as amputation lines. Lower areas return False with
        ' nothing drawn.
        If NumArea >= 6 Then
            Dim partesArea() As String
            Dim XY() As String
            Dim x As Integer
            Dim y As Integer
            Dim Vertice() As Point
            Dim p_reflejada As Boolean

            ' Area coordinates are "x,y" pairs separated by ";". NumArea must have a non-empty
            ' string here, because an unknown area yields "", whose single empty entry has no y
            ' part and throws when indexed.
            partesArea = Split(ObtenerCoordenadasArea(CStr(NumArea)), ";")
            ReDim Vertice(partesArea.Length - 1)

            p_reflejada = EsPiezaSuperior(NumeroPieza)
            If p_reflejada Then
                For v As Integer = 0 To partesArea.Length - 1
                    XY = Split(partesArea(v), ",")
                    x = XY(0)
                    ' Upper teeth use the stored coordinates mirrored top-to-bottom inside the
                    ' bitmap. With a 300 px tall pBM, a stored y of 198 becomes 300 - 1 - 198 =
                    ' 101.
                    y = pBM.Height - 1 - CInt(XY(1))
                    Vertice(v) = New Point(x, y)
                Next v
            Else
                For v As Integer = 0 To partesArea.Length - 1
                    XY = Split(partesArea(v), ",")
                    x = XY(0)
                    y = XY(1)
                    Vertice(v) = New Point(x, y)
                Next v
            End If
            ' Phase 5 draws one solid light gray line and never calls ColorFase.
            If fase = 5 Then
                Dim linePen As New Pen(Brushes.LightGray, 6)
                pG.DrawLines(linePen, Vertice)
            Else
                ' The solid white line goes under the dashed phase line, so the gaps between
                ' dashes show white instead of whatever was drawn beneath.
                Dim linePen As New Pen(Brushes.White, 6)
                pG.DrawLines(linePen, Vertice)

                linePen = New Pen(ColorFase(fase), 6)
                linePen.DashStyle = Drawing2D.DashStyle.Dash
                pG.DrawLines(linePen, Vertice)
            End If
            PicD3X.Image() = pBM
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Metdodos que dibuja una hemiseccion las piezas
    ''' </summary>
    ''' <param name="NumeroPieza"></param>
    ''' <param name="NumArea"></param>
    ''' <param name="fase"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function T_Hemiseccion(NumeroPieza As Integer, NumArea As Integer, fase As Integer) As Boolean

        ' As with amputation, areas below 6 return False and nothing is drawn.
        If NumArea >= 6 Then
            Dim partesArea() As String
            Dim xy() As String
            Dim x As Integer
            Dim y As Integer
            Dim vertice() As Point
            Dim p_reflejada As Boolean


            partesArea = Split(ObtenerCoordenadasArea(CStr(NumArea)), ";")
            ReDim vertice(partesArea.Length - 1)

            p_reflejada = EsPiezaSuperior(NumeroPieza)

            If p_reflejada Then
                For i As Integer = 0 To partesArea.Length - 1
                    xy = Split(partesArea(i), ",")
                    x = xy(0)
                    y = pBM.Height - 1 - CInt(xy(1))
                    vertice(i) = New Point(x, y)
                Next i
            Else
                For i As Integer = 0 To partesArea.Length - 1
                    xy = Split(partesArea(i), ",")
                    x = xy(0)
                    y = xy(1)
                    vertice(i) = New Point(x, y)
                Next i
            End If


            Dim linePen As New Pen(ColorFase(fase), 6)
            pG.DrawLines(linePen, vertice)
            ' The style changes only after the polyline is drawn, so the area outline stays solid
            ' and only the crossing line is dashed.
            linePen.DashStyle = Drawing2D.DashStyle.Dash
            Select Case NumArea
                Case 6
                    If p_reflejada Then
                        ' The crossing line at y = 198 is mirrored like the vertices, so it keeps
                        ' its place on the flipped tooth.
                        pG.DrawLine(linePen, New Point(50, pBM.Height - 1 - 198), New Point(117, pBM.Height - 1 - 198))
                    Else
                        pG.DrawLine(linePen, New Point(50, 198), New Point(117, 198))
                    End If
                Case 7
                    If p_reflejada Then
                        pG.DrawLine(linePen, New Point(33, pBM.Height - 1 - 198), New Point(67, pBM.Height - 1 - 198))
                    Else
                        pG.DrawLine(linePen, New Point(33, 198), New Point(67, 198))
                    End If
                Case 8
                    If p_reflejada Then
                        pG.DrawLine(linePen, New Point(99, pBM.Height - 1 - 198), New Point(133, pBM.Height - 1 - 198))
                    Else
                        pG.DrawLine(linePen, New Point(99, 198), New Point(133, 198))
                    End If
                Case 9
                    ' Areas 9 to 11 use y = 152 for both jaws. Only areas 6 to 8 mirror their
                    ' crossing line for upper teeth.
                    pG.DrawLine(linePen, New Point(29, 152), New Point(57, 152))
                Case 10
                    pG.DrawLine(linePen, New Point(69, 152), New Point(99, 152))
                Case 11
                    pG.DrawLine(linePen, New Point(110, 152), New Point(138, 152))
            End Select

            PicD3X.Image() = pBM
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Carga la imagen definida por el usuario y la pinta en el area del diente segun el fase.
    ''' </summary>
    ''' <param name="fase">numero de fase</param>
    ''' <remarks></remarks>
    Private Sub T_DefinidoPorUsuario(fase As Integer, numPieza As Integer, NombreImagen As String)
        ' Names shorter than 5 characters are ignored, so at least one character remains after the
        ' 4-character extension is cut.
        If NombreImagen.Length < 5 Then
            Exit Sub
        End If
        Dim bm As Bitmap
        Dim ruta As String = ""
        ' The last 4 characters are dropped and the phase is appended, so "caries.png" in phase 3
        ' loads "_caries3.png".
        NombreImagen = Mid(NombreImagen, 1, NombreImagen.Length - 4)
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_" & NombreImagen & "1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_" & NombreImagen & "2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_" & NombreImagen & "3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_" & NombreImagen & "4.png"
            Case Else
                Exit Sub
        End Select
        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
        If EsPiezaSuperior(numPieza) Then bm.RotateFlip(RotateFlipType.Rotate180FlipNone)
        pG.DrawImage(bm, 0, 0, PicD3X.Width, PicD3X.Height)
        PicD3X.Image() = pBM
    End Sub


    Private Function ColorFase(NumFase As Integer) As Color
        Select Case NumFase
            ' Phase colours are read from the phase buttons, so recolouring a button changes every
            ' treatment drawn for that phase.
            Case 1 : Return BtnCambioF1.BackColor 'Color.BlueViolet
            Case 2 : Return BtnCambioF2.BackColor ' Color.OrangeRed
            Case 3 : Return BtnCambioF3.BackColor '  Color.Blue
            Case 4 : Return BtnCambioF4.BackColor '  Color.Red
            ' Any phase outside 1 to 4, including 5, also sets tratamientoSeleccionadoFase to 0 as
            ' a side effect of asking for a colour.
            Case Else : tratamientoSeleccionadoFase = 0 : Return Color.Silver
        End Select
    End Function


    ''' <summary>
    ''' Retorna las coordenadas para cada area
    ''' </summary>
    ''' <param name="numArea"></param>
    ''' <returns></returns>
    ''' <remarks>Area1: Cara superior de la corona clinica </remarks>
    Private Function ObtenerCoordenadasArea(numArea As String) As String
        'pudierta ser numero o letra, 
        If Not IsNumeric(numArea) Then
            ' Non-numeric area names, such as letters, have no coordinates. Val then maps "6" to
            ' case 6, and anything outside 1 to 11 also gets "".
            Return "" ' si es letra
        Else
            'Solo si es numero
            Select Case (Val(numArea))
                Case 1
                    Return area1
                Case 2
                    Return area2
                Case 3
                    Return area3
                Case 4
                    Return area4
                Case 5
                    Return area5
                Case 6
                    Return area6
                Case 7
                    Return area7
                Case 8
                    Return area8
                Case 9
                    Return area9
                Case 10
                    Return area10
                Case 11
                    Return area11
                Case Else
                    Return ""
            End Select
        End If
    End Function

    ''' <summary>
    ''' Rellena o colorea el area del fase actual del area dada como parametro
    ''' </summary>
    ''' <param name="coordenadasAreaStr">Puntos que definen la poligonal que define el area que sera coloreada</param>
    ''' <returns>Valor booleano</returns>
    ''' <remarks></remarks>
    Private Function RellenarAreaColor(NumeroPieza As Integer, coordenadasAreaStr As String, colorRelleno As Color) As Integer
        ' Returns 0 and draws nothing for a missing or empty coordinate string, and 1 after
        ' filling.
        If IsNothing(coordenadasAreaStr) Then Return 0
        If coordenadasAreaStr = "" Then Return 0

        Dim invertido As Integer = 0
        ' invertido is both the mirror base and the flag. Nonzero means an upper tooth, and each y
        ' is mapped to Height - 1 - y, as in the amputation lines.
        If EsPiezaSuperior(NumeroPieza) Then invertido = pBM.Height - 1
        Dim coordenadasArea() As String = Split(coordenadasAreaStr, ";")
        Dim coord() As String
        Dim Vertice(coordenadasArea.Length - 1) As Point

        For h As Integer = 0 To coordenadasArea.Length - 1
            coord = Split(coordenadasArea(h), ",")
            If invertido Then
                Vertice(h) = New Point(coord(0), invertido - CInt(coord(1)))
            Else
                Vertice(h) = New Point(coord(0), coord(1))
            End If
        Next

        Dim brocha As New SolidBrush(colorRelleno)
        pG.FillPolygon(brocha, Vertice)

        PicD3X.Image() = pBM
        Return 1
    End Function


    ''' <summary>
    ''' En un sentido general es con respecto a la parte donde se colocan para tratar, ya que su posición no es la misma referente al Odontograma
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub T_Post(NumeroPieza As Integer, NumArea As Integer, fase As Integer)
        Dim bm As Bitmap
        Dim ruta As String = ""
        Select Case fase
            Case 1 : ruta = pRutaImagenesOdontograma & "_post1.png"
            Case 2 : ruta = pRutaImagenesOdontograma & "_post2.png"
            Case 3 : ruta = pRutaImagenesOdontograma & "_post3.png"
            Case 4 : ruta = pRutaImagenesOdontograma & "_post4.png"
            ' Unlike the other phase loaders, posts also accept phase 5 with their own image.
            Case 5 : ruta = pRutaImagenesOdontograma & "_post5.png"
            Case Else : Exit Sub
        End Select

        Try
            bm = New Bitmap(System.Drawing.Bitmap.FromFile(ruta.Replace("\", IO.Path.DirectorySeparatorChar)))
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try

        Dim PosY As Integer = 0
        Select Case NumArea
            Case 6
                PosY = 25
                If EsPiezaSuperior(NumeroPieza) Then
                    pG.DrawImage(bm, New Point(59, PosY))
                Else
                    bm = RotateImage(bm, 180)
                    ' Lower teeth get the post turned 180° and placed so its lower edge sits PosY
                    ' above the bottom. With pBM 300 tall, PosY 25 and a 100 px post, y = 300 - 1
                    ' - 25 - 100 = 174.
                    pG.DrawImage(bm, New Point(59, pBM.Height - 1 - PosY - bm.Height))
                End If
            Case 7
                PosY = 38 'Lados
                If EsPiezaSuperior(NumeroPieza) Then
                    bm = RotateImage(bm, -8)
                    pG.DrawImage(bm, New Point(23, PosY))
                Else
                    ' Lower teeth take the opposite tilt to upper ones before the 180° turn.
                    bm = RotateImage(bm, 8)
                    bm = RotateImage(bm, 180)
                    pG.DrawImage(bm, New Point(23, pBM.Height - 1 - PosY - bm.Height))
                End If
            Case 8
                PosY = 38 'Lados
                If EsPiezaSuperior(NumeroPieza) Then
                    bm = RotateImage(bm, 8)
                    pG.DrawImage(bm, New Point(94, PosY))
                Else
                    bm = RotateImage(bm, -8)
                    bm = RotateImage(bm, 180)
                    pG.DrawImage(bm, New Point(94, pBM.Height - 1 - PosY - bm.Height))
                End If
            ' Side posts in areas 9 to 11 are drawn the same for both jaws, with no 180° turn and
            ' no mirrored y.
            Case 9
                PosY = 40 'Lados izquierdos
                bm = RotateImage(bm, -7.3)
                pG.DrawImage(bm, New Point(14, PosY))
            Case 10
                PosY = 25 'Lados Centro
                pG.DrawImage(bm, New Point(57, PosY))
            Case 11
                PosY = 40 ' Lados derechos
                bm = RotateImage(bm, 7.3)
                pG.DrawImage(bm, New Point(103, PosY))
        End Select

        ' The contour of the post's area is drawn over the post. This also runs when NumArea
        ' matched no case and no post was drawn.
        DibujarContornoArea(NumeroPieza, 0, NumArea)

        PicD3X.Image() = pBM

    End Sub

#End Region

End Class
