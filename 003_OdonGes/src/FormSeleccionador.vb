''' <summary>
''' Pops up a pick-one list built from tables in the shared DScomun data set. Before showing it, the
''' caller sets queQuiero to choose the table and filter, campoId to the key column and campo to the
''' column shown. Each row becomes a clickable label. A click copies the label's tag and text into
''' seleccionadoId and seleccionado and closes the form, so the caller reads them after it closes.
''' If the form is closed without a click, they keep Nothing and "".
''' </summary>
Public Class FormSeleccionador

    ''' <summary>
    ''' Declared without a type, so it holds whatever the tag was, which is a String after a pick.
    ''' </summary>
    Public seleccionadoId = Nothing
    Public seleccionado As String = ""
    Public queQuiero As String = ""
    Public campoId As String = ""
    Public campo As String = ""
    Public posX As Integer = 0
    Public posY As Integer = 0
    Public centrar As Boolean = False

    Private claseBD As New ClassBD
    ''' <summary>
    ''' Created once on first use, shared by every label, and released in the Disposed handler.
    ''' </summary>
    Private fuenteEtiquetas As Font = Nothing

    Private Sub FormSeleccionador_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rws() As DataRow = Nothing

        ' Any other queQuiero value leaves rws as Nothing, and the form opens with no labels.
        Select Case queQuiero
            Case "ESTADOSCITA"
                ' The filter is built from campoId: "Id" gives "Id>0", which drops rows whose key
                ' is zero or negative. Rows are sorted by Numero.
                rws = DScomun.Tables("ESTADOS_LEYENDAS").Select(String.Format("{0}>0", campoId), "Numero")
                Me.Text = "¿Estado cita?"
            Case "ASEGURADORAS"
                rws = DScomun.Tables("ASEGURADORAS").Select(String.Format("{0}>0", campoId))
                Me.Text = "¿Aseguradora?"
            Case "MOTIVOSCONSULTA"
                rws = DScomun.Tables("O_TRATAMIENTOS_GRUPOS").Select()
                Me.Text = "¿Motivo consulta?"
            Case "OPERARIOS"
                rws = DScomun.Tables("USUARIOS").Select("(EsMedico=True OR EsATS=True) AND (Activo=True)")
                Me.Text = "¿Operario?"
            Case "MEDICOS"
                rws = DScomun.Tables("USUARIOS").Select("(EsMedico=True) AND (Activo=True)")
                Me.Text = "¿Médico?"
        End Select

        If Not rws Is Nothing Then
            If rws.Length > 0 Then
                Dim coordY = 4
                Dim xx As Label = Nothing
                Dim coordY_trabajo = coordY
                Dim ancho_trabajo = 0
                Dim alto_trabajo = 40
                ' This first pass lets each label auto-size so that the widest text sets the
                ' common width.
                For Each r As DataRow In rws
                    xx = New Label
                    xx.Left = 0
                    xx.Top = coordY_trabajo
                    xx.AutoSize = True
                    xx.BackColor = Color.SteelBlue
                    xx.ForeColor = Color.White
                    xx.Text = r(campo)
                    xx.TextAlign = ContentAlignment.MiddleCenter
                    If fuenteEtiquetas Is Nothing Then fuenteEtiquetas = New Font(Me.Font.Name, 15)
                    xx.Font = fuenteEtiquetas
                    ' The key is stored as a string, so seleccionadoId comes back as text and not
                    ' as the column's own type.
                    xx.Tag = CStr(r(campoId))
                    coordY_trabajo += xx.Height + 4
                    Me.Controls.Add(xx)
                    AddHandler xx.Click, AddressOf SeleccionarElemento
                    'Mirar si es ancho mayor
                    If xx.Width > ancho_trabajo Then
                        ancho_trabajo = xx.Width
                    End If
                Next
                If ancho_trabajo < 275 Then ancho_trabajo = 275
                'Aplicar tamaño a las label
                coordY_trabajo = coordY
                ' This second pass walks every Label on the form and stacks them at a fixed
                ' 40-pixel height with a 4-pixel gap. For three rows, the tops are 4, 48 and 92,
                ' and coordY_trabajo ends at 136.
                For Each x As Control In Me.Controls
                    If TypeOf x Is Label Then
                        x.AutoSize = False
                        x.Top = coordY_trabajo
                        x.Height = alto_trabajo
                        If ancho_trabajo > Me.Width Then
                            x.Width = ancho_trabajo
                        Else
                            x.Width = ancho_trabajo
                        End If
                        coordY_trabajo += alto_trabajo + 4
                    End If
                Next
                ' The extra 16 pixels leave room for the window border around the labels.
                Me.Width = ancho_trabajo + 16
                Dim mitadDePantalla = My.Computer.Screen.Bounds
                ' A list taller than the screen is capped, widened by a scrollbar width and pinned
                ' to the top. Otherwise it is centred: with three rows on a 1080-pixel screen, the
                ' height is 176 and the top is (1080 - 166) / 2 = 457.
                If coordY_trabajo + 50 > mitadDePantalla.Height Then
                    Me.Height = mitadDePantalla.Height - 50
                    Me.Width += SystemInformation.VerticalScrollBarWidth
                    Me.Top = 0
                Else
                    Me.Height = coordY_trabajo + alto_trabajo
                    Me.Top = (mitadDePantalla.Height - (coordY_trabajo + 30)) / 2
                End If
            End If
        End If
    End Sub

    Private Sub SeleccionarElemento(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only the labels built in Load are wired to this handler, so the cast holds.
        Dim elegido As Label = CType(sender, Label)
        seleccionadoId = elegido.Tag
        seleccionado = elegido.Text
        Me.Close()
    End Sub

    Private Sub FormSeleccionador_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        If fuenteEtiquetas IsNot Nothing Then fuenteEtiquetas.Dispose()
    End Sub

End Class
