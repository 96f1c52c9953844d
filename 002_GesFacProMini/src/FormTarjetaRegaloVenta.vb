''' <summary>
''' Lets the user create a gift card for a client, save it, and then invoice it through a modal
''' invoice form. The client and card entities are shared state that the caller may set before
''' showing the form. The expected order is: pick the client, save the card to get its Id and
''' number, then invoice it. Saving fills a separate entity for ClassTarjetaRegalo and copies the
''' new Id and number back. On closing, a saved card that has no invoice is deleted after the user
''' confirms, so only invoiced cards are kept when the form is left.
''' </summary>
Public Class FormTarjetaRegaloVenta

    ''' <summary>
    ''' Only Id and NombreRazon are used here; a client picked in the form changes only Id, and
    ''' NombreRazon stays as it was.
    ''' </summary>
    Public Property Cliente As New ClassEntidadCliente
    ''' <summary>
    ''' Id 0 means the card is not yet saved, and IdFactura 0 means it is not invoiced; the Closing
    ''' handler tests both.
    ''' </summary>
    Public Property Tarjeta As New ClassEntidadTarjetaRegalo
    ''' <summary>
    ''' When True, the client selector is hidden and the form is not moved to the screen corner.
    ''' </summary>
    Public Property ModoModal As Boolean = False

    ''' <summary>
    ''' Color True shows the text in red for errors, and False shows it in green-yellow. The timer
    ''' is switched off before it is switched on again, so a new message restarts the countdown.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    ''' <summary>
    ''' Called both by the timer and by a click on the label, so the user can dismiss the message
    ''' early.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(sender As System.Object, e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(sender As System.Object, e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Private Sub FormTarjetaRegaloVenta_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Tema de colores
        Dim ColorForm As Color = My.Settings.ColorFormTarjeta
        Me.BackColor = RebajarColor(ColorForm, 30)
        ' Only the form's direct child controls are visited; labels inside containers keep their
        ' color, and labels tagged "0" are skipped.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Label Then
                If CStr(ctl.Tag) <> "0" Then
                    ctl.ForeColor = My.Settings.ColorLabelPrincipal
                End If
            End If
        Next

        ' Titular
        Me.LabelCliente.Text = Cliente.NombreRazon

        ' Controles de la forma
        ButtonFacturar.Enabled = False
        ButtonBorrar.Enabled = False

        ' Caso nueva tarjeta
        If Tarjeta.Id = 0 Then
            Me.Text = "Nueva tarjeta regalo"
            LabelFechaAlta.Text = Now.ToShortDateString
        End If

        ' Gestión del Form en modo modal
        If ModoModal Then
            Me.ButtonSeleccionarCliente.Visible = False
        Else
            Me.Location = New System.Drawing.Point(0, 0)
        End If

    End Sub

    Private Sub ButtonSeleccionarCliente_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSeleccionarCliente.Click

        Me.Cursor = Cursors.WaitCursor
        Dim f As New FormClientes
        With f
            .modoCaptura = True
            .ShowDialog()
            ' Cancelling the client form leaves the current client unchanged.
            If Not .clienteSeleccionado Is Nothing Then
                Cliente.Id = CInt(.clienteSeleccionado("Id"))
                LabelCliente.Text = CStr(.clienteSeleccionado("NombreRazon"))
            End If
            .Dispose()
        End With
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ButtonGrabar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonGrabar.Click

        Me.Cursor = Cursors.WaitCursor
        If Cliente.Id = 0 Then
            Mensajin("FALTA CLIENTE", True)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' TryParse uses the current culture, so the decimal separator must match the system
        ' settings; empty text fails and shows the error.
        Dim dImporte As Single
        If Not Single.TryParse(TextBoxImporte.Text, dImporte) Then
            Mensajin("IMPORTE NO VÁLIDO", True)
            TextBoxImporte.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' The form's own Tarjeta keeps Importe and Saldo for the later invoice line, while
        ' cTarjeta gets a fresh entity to save.
        Dim cTarjeta As New ClassTarjetaRegalo
        With Tarjeta
            .IdCliente = Cliente.Id
            .Importe = dImporte
            .Saldo = dImporte
            .Beneficiario = Me.TextBoxBeneficiario.Text
        End With

        cTarjeta.Tarjeta = New ClassEntidadTarjetaRegalo
        With cTarjeta.Tarjeta
            .IdCliente = Cliente.Id
            .Importe = dImporte
            .Saldo = dImporte
            .Beneficiario = Me.TextBoxBeneficiario.Text
        End With

        If cTarjeta.GrabarTarjeta() Then
            ' The Id and NumTarjeta generated on save are copied back so that invoicing and the
            ' closing check can see them.
            Tarjeta.Id = cTarjeta.Tarjeta.Id
            Tarjeta.NumTarjeta = cTarjeta.Tarjeta.NumTarjeta
            LabelNumTarjeta.Text = Tarjeta.NumTarjeta
            Text = String.Format("Tarjeta Regalo nº {0}", Tarjeta.NumTarjeta)
            ' Locking save and client selection prevents a second card from being created for the
            ' same form.
            ButtonSeleccionarCliente.Enabled = False
            ButtonGrabar.Enabled = False
            ButtonFacturar.Enabled = True
            ButtonBorrar.Enabled = True
        Else
            Mensajin("TARJETA NO GRABADA", True)
        End If

        Me.Cursor = Cursors.Default

    End Sub
    Private Sub FormTarjetaRegaloVenta_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' This applies only to a card that is saved but not invoiced; an unsaved card closes
        ' without prompting.
        If Tarjeta.Id > 0 And Tarjeta.IdFactura = 0 Then
            If MessageBox.Show("La tarjeta regalo no ha sido facturada. Si sale ahora sin facturarla se eliminará." & ControlChars.NewLine _
                               & "¿Desea continuar de todas formas?", _
                               "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim cTarjeta As New ClassTarjetaRegalo
                cTarjeta.Tarjeta = New ClassEntidadTarjetaRegalo
                cTarjeta.Tarjeta.Id = Tarjeta.Id
                ' If deletion reports no rows, closing is cancelled so the card is not left behind
                ' without notice.
                If cTarjeta.BorrarTarjeta <= 0 Then
                    MsgBox("No se ha podido eliminar la tarjeta regalo")
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub ButtonFacturar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonFacturar.Click

        Me.Cursor = Cursors.WaitCursor
        Dim f As New FormDFactura
        With f
            .quienLlama = "GESFACPROMINI"
            .eTitularDesdeVinculada = Cliente
            .ModoModal = True
            ' The invoice is linked to the card and client before it is shown, and it gets one
            ' prefilled line for the full card amount.
            .cFactura.entidad.IdTarjeta = Tarjeta.Id
            .cFactura.entidad.IdCliente = Cliente.Id
            ' Clone copies the columns of the shared LINEAS_FACTURA table but none of its rows, so
            ' the new invoice starts with only this line.
            Dim dt As DataTable = DScomun.Tables("LINEAS_FACTURA").Clone
            Using dt
                .cFactura.entidad.LineasDocumento = dt
                Dim dr As DataRow
                dr = .cFactura.entidad.LineasDocumento.NewRow
                dr("Id") = 0
                dr("IdDocumento") = 0
                dr("IdArticulo") = -4
                dr("Codigo") = "TARJETA-REGALO"
                dr("Concepto") = String.Format("TARJETA REGALO Nº {0}", Tarjeta.NumTarjeta)
                dr("Cantidad") = 1
                dr("PC") = 0
                dr("PVP") = Tarjeta.Importe
                dr("Descuento") = 0
                dr("Impuesto") = 0
                ' With Cantidad 1 and no discount or tax, the line amount equals PVP; for example,
                ' a 50 card gives PVP 50 and Importe 50.
                dr("Importe") = Tarjeta.Importe
                dr("Detalles") = ""
                dr("IdOperario") = 1
                dr("IdAlbaran") = 0
                dr("LineaAlbaranPrincipal") = False
                dr("IdBonoDetalle") = 0
                dr("ContraIdBonoDetalle") = 0
                dr("IdTarjetaRegalo") = 0
                .cFactura.entidad.LineasDocumento.Rows.Add(dr)
                .cFactura.entidad.Concepto = String.Format("TARJETA REGALO Nº {0}", Tarjeta.NumTarjeta)
            End Using
            .ShowDialog()

            ' An invoice Id above zero means the invoice form saved the invoice; otherwise the
            ' card stays uninvoiced.
            If .cFactura.entidad.Id > 0 Then
                Tarjeta.IdFactura = .cFactura.entidad.Id
                Dim cTarjeta As New ClassTarjetaRegalo
                With cTarjeta
                    .Tarjeta = New ClassEntidadTarjetaRegalo
                    .Tarjeta.Id = Tarjeta.Id
                    .Tarjeta.IdFactura = Tarjeta.IdFactura
                End With
                If cTarjeta.ActualizarTarjetaIdFactura = 0 Then
                    Mensajin("NO SE HA PODIDO ACTUALIZAR LA FACTURA EN LA TARJETA", True)
                Else
                    ' IdFactura is already set, so the Closing check passes and the form closes
                    ' without offering to delete the card.
                    Me.Close()
                End If
            End If

            .Dispose()

        End With
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ButtonBorrar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonBorrar.Click

    End Sub
End Class
