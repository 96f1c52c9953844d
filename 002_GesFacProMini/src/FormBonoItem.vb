Public Class FormBonoItem

    Public Property Item As ClassEntidadBonoDetalle

    ''' <summary>
    ''' Muestra un mensajin correspondiente a clase LabelMensajin en la parte inferior
    ''' </summary>
    ''' <param name="Mensaje">Mensaje a mostrar en formulario actual</param>
    ''' <param name="Color">Si true lo muestra en ROJO y si false en VERDE</param>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        ' Stopping the timer first restarts the ten second countdown, so a new message gets its
        ' full time.
        TimerMensajin.Enabled = False

        ' Cargamos el mensaje en el label
        LabelMensajin.Text = Mensaje

        ' Cambiamos el color
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If

        ' Hacemos visible el panel
        LabelMensajin.BringToFront()
        ' LabelMensajin is a Label, so the loop in Load also recolours it; the colour set above
        ' wins while it is shown.
        LabelMensajin.Visible = True

        ' Activamos el timer
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Oculta la clase LabelMensajin en la parte inferior del formulario
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False

        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As Object, e As EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As Object, e As EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    ''' <summary>
    ''' Evento que maneja todo cuando se carga cada vez el formulario
    ''' </summary>
    Private Sub FormBonoItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' COLOR GENERAL DEL FORMULARIO
        Dim ColorForm As Drawing.Color
        ColorForm = My.Settings.ColorFormBono
        Me.BackColor = ColorForm

        ' COLOR DE LOS LABEL
        For Each Boton As Control In Me.Controls
            If TypeOf (Boton) Is Label Then
                Boton.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

    End Sub

    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

    Private Sub ButtonSeleccionarItem_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarItem.Click
        Me.Cursor = Cursors.WaitCursor

        ' Bajamos la vista del almacen
        Dim VentanaAlmacen As New FormAlmacen
        VentanaAlmacen.quienLlama = "VENTAS"
        VentanaAlmacen.modoCaptura = True
        ' ShowDialog does not dispose the window on close, so RegistroSeleccionado can still be
        ' read before the Dispose below.
        VentanaAlmacen.ShowDialog()

        ' Comprobamos si ha regresado algun item
        If Not VentanaAlmacen.RegistroSeleccionado Is Nothing Then

            ' Vaciamos clase
            Item = New ClassEntidadBonoDetalle

            ' A fresh entity replaces any earlier pick, so values from a previous selection are
            ' not carried over.
            With Item
                ' Cargamos datos
                .IdItem = VentanaAlmacen.RegistroSeleccionado.Cells("Id").Value
                .Item = VentanaAlmacen.RegistroSeleccionado.Cells("Descripcion").Value
                .TipoImpuesto = VentanaAlmacen.RegistroSeleccionado.Cells("IgicVenta").Value
            End With

            TextBoxItem.Text = Item.Item
            TextBoxTipoImpuesto.Text = Item.TipoImpuesto.ToString()

            ' Saltamos a captura de sesiones
            TextBoxNumSesiones.Focus()
        End If

        ' Cerramos la ventana de almacen
        VentanaAlmacen.Dispose()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonAceptar_Click(sender As Object, e As EventArgs) Handles ButtonAceptar.Click
        Me.Cursor = Cursors.WaitCursor

        ' COMPROBAMOS DATOS DEL FORMULARIO
        If Item Is Nothing OrElse Item.IdItem = 0 Then
            Mensajin("FALTA ITEM")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim NumSesiones As Integer
        If Not Integer.TryParse(TextBoxNumSesiones.Text, NumSesiones) Then
            Mensajin("NÚMERO DE SESIONES INCORRECTO")
            TextBoxNumSesiones.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim PrecioSesion As Single
        If Not Single.TryParse(TextBoxPrecioSesion.Text, PrecioSesion) Then
            Mensajin("PRECIO POR SESION INCORRECTO")
            TextBoxPrecioSesion.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Integer times Single gives a Single, so 10 sessions at 25.5 give 255. Single keeps only
        ' about seven significant digits, so large amounts can be rounded.
        Dim Importe As Single = NumSesiones * PrecioSesion

        ' A count or a price that is zero or negative is rejected here, as is a zero amount.
        If NumSesiones <= 0 OrElse PrecioSesion <= 0 OrElse Importe <= 0 Then
            Mensajin("REVISE Nº SESIONES O PRECIO")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim TipoImpuesto As Single
        ' This box is hidden and is filled by the product pick, so the rate comes from the stock
        ' list. It was written with ToString and is read back here, both in the current culture,
        ' so decimal separators match.
        If Not Single.TryParse(TextBoxTipoImpuesto.Text, TipoImpuesto) Then
            Mensajin("TIPO DE IMPUESTO INCORRECTO")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        With Item
            .NumSesiones = NumSesiones
            .PrecioSesion = PrecioSesion
            .Importe = Importe
            .TipoImpuesto = TipoImpuesto
        End With
        Me.Close()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TextBoxNumSesiones_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxNumSesiones.KeyDown
        If e.KeyCode = Keys.Enter Then
            TextBoxPrecioSesion.Focus()
        End If
    End Sub

    Private Sub TextBoxPrecioSesion_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxPrecioSesion.KeyDown
        If e.KeyCode = Keys.Enter Then
            ButtonAceptar.PerformClick()
        End If
    End Sub

    Private Sub TextBoxTipoImpuesto_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxTipoImpuesto.KeyDown
        If e.KeyCode = Keys.Enter Then
            ButtonAceptar.PerformClick()
        End If
    End Sub

    Private Sub TextBoxItem_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxItem.KeyDown
        If e.KeyCode = Keys.Enter Then
            TextBoxNumSesiones.Focus()
        End If
    End Sub
End Class
