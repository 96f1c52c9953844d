' Draws a tooth's recorded treatments onto a shared off-screen bitmap and can copy the result onto
' that tooth's picture on the odontogram. DibujarTratamientoPieza reads the piece's rows from the
' HISTORICO_PACIENTE table and hands each row, by its lowercased image name, to a drawing routine.
' The routines draw through pG and then assign pBM to PicD3X.Image, so each row paints over what
' earlier rows left. The phase number of a row picks either the colour (ColorFase) or the numbered
' image file, and upper teeth get their image turned 180 degrees.
Imports GesFacProMini
Partial Public Class FormOdontograma
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the dataset whose HISTORICO_PACIENTE table supplies the treatment rows read by
    ''' DibujarTratamientoPieza.
    ''' </summary>
    Private claseBD As ClassBD
    ''' <summary>
    ''' Working bitmap that every drawing routine hands to PicD3X.Image after drawing.
    ''' </summary>
    Private pBM As Bitmap
    ''' <summary>
    ''' Graphics surface that all T_ routines draw on; the routines never create their own.
    ''' </summary>
    Private pG As Graphics

    Private Sub DibujarTratamientoPieza(ByVal NumPieza As Integer, ByVal MostrarResultadoEnDiente1X As Boolean)
        'Dibuja todos los tratamientos realizados sobre una pieza definida por su numero
        'Emplea como información para determinar los trtamientos el DataSet de la clase
        'Si el parámetro MostrarResultadoEnDiente1X se pone a true, dibuja en el diente real el resultado del tratamiento
        If NumPieza = 0 Then Exit Sub
        Dim i As Integer, j As Integer, ArrayAux() As String
        Dim FasePieza As Integer, NombreImagen As String
        Dim ARow() As DataRow, AreaAux As String

        DibujarContornoArea(NumPieza, 0, 0) 'Dibujamos el contorno sin relleno para que se vea en el odonto aunque no tenga tratamientos
        'Buscamos los tratamientos de la pieza en el dataset
        ARow = claseBD.dsBD.Tables("HISTORICO_PACIENTE").Select(String.Format("Pieza={0}", NumPieza), "Fecha,Id_Tratamiento")
        ' FasePieza is only reassigned for rows that have an image, so it always holds the phase
        ' of the row being drawn.
        FasePieza = 0
        For j = 0 To ARow.Length - 1
            ' A row with a null C_imagen draws nothing and does not change FasePieza.
            If Not IsDBNull(ARow(j)("C_imagen")) Then
                FasePieza = CInt(ARow(j)("Fase"))
                ' Lowercasing makes the match case-insensitive, for example "Corona.PNG" still
                ' selects the corona branch.
                NombreImagen = ARow(j)("C_imagen").ToString.ToLower()
                ' The routines do not agree on argument order: some take the piece first and the
                ' phase second, others take the phase first, so check each signature when adding a
                ' case.
                Select Case NombreImagen
                    Case "sin_imagen" : T_sinImagen(NumPieza, FasePieza)
                    ' This family receives the image name without its ".png" extension, as a base
                    ' name for T_Pieza_Imagen_Reflejada.
                    Case "implantebis.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "implantebis")
                    Case "perdida.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "perdida")
                    Case "dina.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "dina")
                    Case "circulo_hueco.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "circulo_hueco")
                    Case "estrella.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "estrella")
                    Case "at2.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "at2")
                    Case "at3.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "at3")
                    Case "at4.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "at4")
                    Case "bari.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "bari")
                    Case "oseo.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "oseo")
                    Case "oseo_bis.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "oseo_bis")
                    Case "limpieza.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "limpieza")
                    Case "protesis_ambas.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "protesis_ambas")
                    Case "protesis_sup.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "protesis_sup")
                    Case "protesis_inf.png" : T_Pieza_Imagen_Reflejada(FasePieza, NumPieza, "protesis_inf")
                    Case "incluida.png" : T_Incluida(NumPieza, FasePieza)
                    Case "mantenedor.png" : T_Mantenedor(NumPieza, FasePieza)
                    Case "impactada.png" : T_Impactada(NumPieza, FasePieza)
                    Case "contrapuesta.png" : T_Contrapuesta(NumPieza, FasePieza)
                    Case "reconstruccionm.png" : T_ReconstruccionM(NumPieza, FasePieza)
                    Case "decoloracion.png" : T_Decoloracion(NumPieza)
                    Case "sensibilidad.png" : T_Sensibilidad(NumPieza, FasePieza)
                    Case "malposicionada.png" : T_Malposicionada(NumPieza, FasePieza)
                    Case "sellado.png" : T_Sellado(NumPieza, FasePieza)
                    Case "pulpotomia.png" : T_Pulpotomia(NumPieza, FasePieza)
                    Case "ausente.png" : T_Ausente(NumPieza)
                    Case "implante.png" : T_Impante(FasePieza, NumPieza)
                    Case "perno.png" : T_Perno(FasePieza, NumPieza)
                    Case "pernodoble.png" : T_PernoDoble(FasePieza, NumPieza)
                    Case "coronastandar.png" : T_CoronaStandar(FasePieza, NumPieza)
                    Case "corona.png" : T_Corona(FasePieza, NumPieza)
                    Case "circulo.png" : T_Circulo(FasePieza, NumPieza)
                    Case "amputacion.png"
                        'Ejecuto T_Amputacion para cada una de las áreas sobre las que se haya aplicado el tto de amputación
                        'Las áreas pueden ser 1,2,3 o 4 y estar en superior o inferior
                        ArrayAux = Split(CStr(ARow(j)("superficies")), ";")
                        For i = 0 To ArrayAux.Length - 1
                            If IsNumeric(ArrayAux(i)) Then
                                If CInt(ArrayAux(i)) > 5 Then
                                    If ObtenerCoordenadasArea(ArrayAux(i)) <> "" Then
                                        ' The root contour is drawn before the amputation so that
                                        ' the amputation mark lies on top of it.
                                        DibujarContornoArea(NumPieza, 0, CInt(ArrayAux(i))) 'Necesito esto para la raiz
                                        T_Amputacion(NumPieza, CInt(ArrayAux(i)), FasePieza)
                                    End If
                                End If
                            End If
                        Next
                    Case "hemiseccion.png"
                        'Ejecuto T_Hemiseccion para cada una de las áreas sobre las que se haya aplicado el tto de hemiseccion
                        'Las áreas pueden ser 1,2,3 o 4 y estar en superior o inferior
                        ArrayAux = Split(CStr(ARow(j)("superficies")), ";")
                        For i = 0 To ArrayAux.Length - 1
                            If IsNumeric(ArrayAux(i)) Then
                                If CInt(ArrayAux(i)) > 5 Then
                                    If ObtenerCoordenadasArea(ArrayAux(i)) <> "" Then
                                        DibujarContornoArea(NumPieza, 0, CInt(ArrayAux(i))) 'Necesito esto para la raiz
                                        T_Hemiseccion(NumPieza, CInt(ArrayAux(i)), FasePieza)
                                    End If
                                End If
                            End If
                        Next
                    Case "apicectomia.png"
                        'Ejecutoo T_Apicectomia para cada una de las áreas (1,2 o 3) sobre las que se haya aplicado el tto
                        'Las áreas pueden ser 1,2,3 o 4 y estar en superior o inferior
                        ArrayAux = Split(CStr(ARow(j)("superficies")), ";")
                        For i = 0 To ArrayAux.Length - 1
                            If ObtenerCoordenadasArea(ArrayAux(i)) <> "" Then
                                ' The row's pieza column equals NumPieza here, because the rows
                                ' were selected with that filter.
                                DibujarContornoArea(CInt(ARow(j)("pieza")), 0, CInt(ArrayAux(i)))
                                T_Apicetomia(CInt(ARow(j)("pieza")), CInt(ArrayAux(i)), FasePieza)
                            End If
                        Next
                    ' The three filling treatments share one drawing: each mapped area is filled
                    ' with the phase colour and its contour is drawn afterwards so the outline
                    ' stays visible over the fill. For example "1;3" fills and outlines two areas.
                    Case "caries.png", "empaste.png", "amalgama.png"
                        ArrayAux = Split(CStr(ARow(j)("superficies")), ";")
                        For i = 0 To ArrayAux.Length - 1
                            AreaAux = ObtenerCoordenadasArea(ArrayAux(i)) 'Obtengo las coordenadas en la tabla de correspondencias
                            If AreaAux <> "" Then
                                RellenarAreaColor(CInt(ARow(j)("pieza")), AreaAux, ColorFase(FasePieza))
                                DibujarContornoArea(CInt(ARow(j)("pieza")), 0, CInt(ArrayAux(i)))
                            End If
                        Next
                    Case "post.png"
                        ArrayAux = Split(CStr(ARow(j)("superficies")), ";")
                        For i = 0 To ArrayAux.Length - 1
                            ' Post and root-canal marks need only a coordinate mapping for the
                            ' area; no numeric range check is made first.
                            If ObtenerCoordenadasArea(ArrayAux(i)) <> "" Then T_Post(NumPieza, CInt(ArrayAux(i)), FasePieza)
                        Next
                    Case "endodoncia.png"
                        ArrayAux = Split(CStr(ARow(j)("superficies")), ";")
                        For i = 0 To ArrayAux.Length - 1
                            If ObtenerCoordenadasArea(ArrayAux(i)) <> "" Then T_Endodoncia(NumPieza, CInt(ArrayAux(i)), FasePieza)
                        Next
                    Case Else
                        ' Any image name not listed above is passed unchanged (lowercased) to the
                        ' user-defined drawing routine.
                        T_DefinidoPorUsuario(FasePieza, NumPieza, ARow(j)("c_imagen").ToString.ToLower)
                End Select
            End If
        Next
        'Si hay que mostrar la pieza generada, en PicD1X se pasa al diente real
        If MostrarResultadoEnDiente1X Then
            Dim aux As PictureBox
            ' Piece numbers above 50 are looked up in PicOinfantil, the rest in PicO. The control
            ' name is "picDiente" plus the number, e.g. piece 52 maps to picDiente52 in
            ' PicOinfantil and piece 21 to picDiente21 in PicO.
            If NumPieza > 50 Then
                aux = CType(PicOinfantil.Controls("picDiente" & NumPieza.ToString), PictureBox)
                ' When no control of that name exists, the user hears a beep and sees a message
                ' box, and no image is assigned.
                If IsNothing(aux) Then
                    Beep()
                    MsgBox("¿la imagen pic1D1x?")
                Else
                    ' StretchImage scales the whole PicD3X image down to the size of the tooth
                    ' box.
                    aux.SizeMode = PictureBoxSizeMode.StretchImage
                    aux.Image = PicD3X.Image
                End If
            Else
                aux = CType(PicO.Controls("picDiente" & NumPieza.ToString), PictureBox)
                If IsNothing(aux) Then
                    Beep()
                    MsgBox("¿la imagen pic1D1x?")
                Else
                    aux.SizeMode = PictureBoxSizeMode.StretchImage
                    aux.Image = PicD3X.Image
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws a 16x16 ring with a 3-pixel pen in the phase colour at the top-left corner of the
    ''' bitmap and always returns True.
    ''' </summary>
    Private Function T_sinImagen(ByVal NumeroPieza As Integer, ByVal fase As Integer) As Boolean
        Dim pen As Pen
        pen = New Pen(ColorFase(fase), 3.0!)
        Dim Rec As New Rectangle(0, 0, 16, 16)
        pG.DrawEllipse(pen, Rec)
        PicD3X.Image = pBM

        Return True
    End Function

    ''' <summary>
    ''' Fills a 50x50 disc in the phase colour at a root tip. It returns False without drawing for
    ''' areas below 6 or pieces with no roots, and True otherwise.
    ''' </summary>
    Private Function T_Apicetomia(ByVal NumeroPieza As Integer, ByVal numArea As Integer, ByVal fase As Integer) As Boolean
        'Dibuja un círculo en la raiz de la pieza
        'Superior si Es Superior es true, inferior si es false
        If numArea < 6 Then Return False
        If NumeroRaicesPieza(NumeroPieza) = 0 Then Return False
        Dim EsSuperior As Boolean = (EsPiezaSuperior(NumeroPieza))
        Dim TamanoFijno As Integer = 50
        Dim alturaCompensacion As Integer = 0
        ' Lower teeth have their roots at the bottom, so the disc is moved to the bottom edge,
        ' e.g. a 200-pixel-high bitmap gives y = 200 - 50 = 150.
        If Not EsSuperior Then alturaCompensacion = pBM.Height - TamanoFijno

        Dim MiBrush As SolidBrush
        MiBrush = New SolidBrush(ColorFase(fase))
        Dim r As Rectangle
        ' Areas 6, 7 and 8 use x = 55, 6 and 105 and switch between top and bottom. Areas 9 to 11
        ' use fixed positions whether the tooth is upper or lower.
        Select Case numArea
            Case 6 '"ApicectomiaRaizCentral"
                If EsSuperior Then
                    r = New Rectangle(55, 0, TamanoFijno, TamanoFijno)
                Else
                    r = New Rectangle(55, alturaCompensacion, TamanoFijno, TamanoFijno)
                End If

            Case 7 '"ApicectomiaRaizVestibular"
                If EsSuperior Then
                    r = New Rectangle(6, 0, TamanoFijno, TamanoFijno)
                Else
                    r = New Rectangle(6, alturaCompensacion, TamanoFijno, TamanoFijno)
                End If

            Case 8 '"ApicectomiaRaizLingualPalatino"
                If EsSuperior Then
                    r = New Rectangle(105, 0, TamanoFijno, TamanoFijno)
                Else
                    r = New Rectangle(105, alturaCompensacion - 0, TamanoFijno, TamanoFijno)
                End If
            Case 9 'Para molar ApicectomiaPrimerRaiz vestibulodistal
                r = New Rectangle(5, 20, TamanoFijno, TamanoFijno)
            Case 10 'molar ApicectomiaPrimerRaiz lingualVestibular"
                r = New Rectangle(55, 0, TamanoFijno, TamanoFijno)
            Case 11 ' Molar ApicectomiaPrimerRaiz distolingual"
                r = New Rectangle(105, 20, TamanoFijno, TamanoFijno)
            ' For any other area a message is shown and r keeps its default empty Rectangle, so
            ' FillEllipse paints nothing, yet the function still returns True.
            Case Else
                MsgBox("No ")
        End Select
        pG.FillEllipse(MiBrush, r)

        PicD3X.Image = pBM


        Return True
    End Function

    ''' <summary>
    ''' Phases 1 to 4 pick the numbered implant image; any other phase leaves without drawing. The
    ''' image is loaded and turned for upper teeth. The piece contour is drawn with 1 as its second
    ''' argument, and then the image is stretched over the full PicD3X size.
    ''' </summary>
    Private Sub T_Impante(ByVal fase As Integer, ByVal numPieza As Integer)
        'Coloca una imagen de implante en el odontograma
        Dim impl As Bitmap
        Dim rutaImagen As String = ""
        Select Case fase
            Case 1
                rutaImagen = pRutaImagenesOdontograma & "_implante1.png"
            Case 2
                rutaImagen = pRutaImagenesOdontograma & "_implante2.png"
            Case 3
                rutaImagen = pRutaImagenesOdontograma & "_implante3.png"
            Case 4
                rutaImagen = pRutaImagenesOdontograma & "_implante4.png"
            Case Else
                Exit Sub
        End Select
        Try
            ' Backslashes in the path are swapped for the platform separator before loading; the
            ' loaded image is wrapped in a new Bitmap that RotateFlip can then change.
            impl = New Bitmap(Image.FromFile(rutaImagen.Replace("\", IO.Path.DirectorySeparatorChar)))
        Catch ex As Exception
            ' A load failure is logged with the patient id and the error text, and nothing is
            ' drawn for this treatment.
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
        If EsPiezaSuperior(numPieza) Then impl.RotateFlip(RotateFlipType.Rotate180FlipNone)
        DibujarContornoArea(numPieza, 1, 0)
        pG.DrawImage(impl, 0, 0, PicD3X.Width, PicD3X.Height)
        PicD3X.Image = pBM
    End Sub

    ''' <summary>
    ''' Same steps as T_Impante with the numbered post images, but no contour is drawn first, so the
    ''' image lands over whatever is already on the bitmap.
    ''' </summary>
    Private Sub T_Perno(ByVal fase As Integer, ByVal numPieza As Integer)
        Dim per As Bitmap
        Dim rutaImagen As String = ""
        Select Case fase
            Case 1
                rutaImagen = pRutaImagenesOdontograma & "_perno1.png"
            Case 2
                rutaImagen = pRutaImagenesOdontograma & "_perno2.png"
            Case 3
                rutaImagen = pRutaImagenesOdontograma & "_perno3.png"
            Case 4
                rutaImagen = pRutaImagenesOdontograma & "_perno4.png"
            Case Else
                Exit Sub
        End Select

        Try
            per = New Bitmap(Image.FromFile(rutaImagen.Replace("\", IO.Path.DirectorySeparatorChar)))
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
        If EsPiezaSuperior(numPieza) Then per.RotateFlip(RotateFlipType.Rotate180FlipNone)
        pG.DrawImage(per, 0, 0, PicD3X.Width, PicD3X.Height)
        PicD3X.Image = pBM
    End Sub

    ''' <summary>
    ''' Same steps as T_Perno, using the numbered double-post images.
    ''' </summary>
    Private Sub T_PernoDoble(ByVal fase As Integer, ByVal numPieza As Integer)
        Dim per As Bitmap
        Dim rutaImagen As String = ""
        Select Case fase
            Case 1
                rutaImagen = pRutaImagenesOdontograma & "_pernoDoble1.png"
            Case 2
                rutaImagen = pRutaImagenesOdontograma & "_pernoDoble2.png"
            Case 3
                rutaImagen = pRutaImagenesOdontograma & "_pernoDoble3.png"
            Case 4
                rutaImagen = pRutaImagenesOdontograma & "_pernoDoble4.png"
            Case Else
                Exit Sub
        End Select

        Try
            per = New Bitmap(Image.FromFile(rutaImagen.Replace("\", IO.Path.DirectorySeparatorChar)))
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
        If EsPiezaSuperior(numPieza) Then per.RotateFlip(RotateFlipType.Rotate180FlipNone)
        pG.DrawImage(per, 0, 0, PicD3X.Width, PicD3X.Height)
        PicD3X.Image = pBM
    End Sub

    ''' <summary>
    ''' Picks the numbered standard-crown image by phase and draws it stretched over the whole
    ''' bitmap, turned for upper teeth. Here a missing file is caught by an existence test rather
    ''' than by catching a load error.
    ''' </summary>
    Private Sub T_CoronaStandar(ByVal fase As Integer, ByVal numPieza As Integer)
        Dim coro As Bitmap
        Dim rutaImagen As String = ""
        Select Case fase
            Case 1
                rutaImagen = pRutaImagenesOdontograma & "_coronaStandar1.png"
            Case 2
                rutaImagen = pRutaImagenesOdontograma & "_coronaStandar2.png"
            Case 3
                rutaImagen = pRutaImagenesOdontograma & "_coronaStandar3.png"
            Case 4
                rutaImagen = pRutaImagenesOdontograma & "_coronaStandar4.png"
            Case Else
                Exit Sub
        End Select
        ' The existence test is made on rutaImagen as built, before its backslashes are replaced;
        ' the load on the next line uses the replaced path.
        If IO.File.Exists(rutaImagen) Then
            coro = New Bitmap(Image.FromFile(rutaImagen.Replace("\", IO.Path.DirectorySeparatorChar)))
        Else
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End If

        If EsPiezaSuperior(numPieza) Then coro.RotateFlip(RotateFlipType.Rotate180FlipNone)
        pG.DrawImage(coro, 0, 0, PicD3X.Width, PicD3X.Height)
        PicD3X.Image = pBM
    End Sub

    ''' <summary>
    ''' Same load, turn and draw steps as T_Perno, with the numbered crown images; a failed load is
    ''' logged and nothing is drawn.
    ''' </summary>
    Private Sub T_Corona(ByVal fase As Integer, ByVal numPieza As Integer)
        Dim coro As Bitmap
        Dim rutaImagen As String = ""
        Select Case fase
            Case 1
                rutaImagen = pRutaImagenesOdontograma & "_corona1.png"
            Case 2
                rutaImagen = pRutaImagenesOdontograma & "_corona2.png"
            Case 3
                rutaImagen = pRutaImagenesOdontograma & "_corona3.png"
            Case 4
                rutaImagen = pRutaImagenesOdontograma & "_corona4.png"
            Case Else
                Exit Sub
        End Select

        Try
            coro = New Bitmap(Image.FromFile(rutaImagen.Replace("\", IO.Path.DirectorySeparatorChar)))
        Catch ex As Exception
            SalvarError(PacienteId.ToString & ": " & Err.Description)
            Exit Sub
        End Try
        If EsPiezaSuperior(numPieza) Then coro.RotateFlip(RotateFlipType.Rotate180FlipNone)
        pG.DrawImage(coro, 0, 0, PicD3X.Width, PicD3X.Height)
        PicD3X.Image = pBM
    End Sub

End Class
