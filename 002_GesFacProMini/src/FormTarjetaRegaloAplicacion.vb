Imports GesFacProMini.ModuleMain
Public Class FormTarjetaRegaloAplicacion

    ''' <summary>
    ''' Holds the card from the last successful lookup. A failed lookup or a cancel replaces it with
    ''' a new entity, and the handlers treat an Id that is not positive as no card.
    ''' </summary>
    Private _Tarjeta As New ClassEntidadTarjetaRegalo
    Public Property Tarjeta() As ClassEntidadTarjetaRegalo
        Get
            Return _Tarjeta
        End Get
        Set(value As ClassEntidadTarjetaRegalo)
            _Tarjeta = value
        End Set
    End Property

    ''' <summary>
    ''' Amount still owed, supplied by the caller. It is the prefill for Justo and the upper limit
    ''' in Aceptar, so if it is left at 0, any positive amount is rejected.
    ''' </summary>
    Private _ImportePendiente As Single = 0
    Public Property ImportePendiente() As Single
        Get
            Return _ImportePendiente
        End Get
        Set(value As Single)
            _ImportePendiente = value
        End Set
    End Property


#Region "Rutinas del mensajín"
    ''' <summary>
    ''' Color True, the default, paints the text red and False paints it green. Disabling the timer
    ''' before enabling it again restarts the timeout, so a new message gets its full display time.
    ''' </summary>
    Public Sub Mensajin( _
                        ByVal Mensaje As String, _
                        Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then LabelMensajin.ForeColor = Drawing.Color.Red _
            Else LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by the timer tick and the label click, so either one clears and hides the message.
    ''' </summary>
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub
#End Region

    Private Sub FormTarjetaRegaloAplicacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        BackColor = My.Settings.ColorFormPrincipal
        ' Only the form's direct controls are visited, so labels inside containers keep their own
        ' colours. A label without a Tag always takes the settings colour. With a Tag, CInt
        ' decides: "1" recolours the label and "0" keeps the designer colour.
        For Each C As Control In Controls
            If TypeOf C Is Label Then
                If C.Tag IsNot Nothing Then
                    If CInt(C.Tag) Then C.ForeColor = My.Settings.ColorLabelPrincipal
                Else
                    C.ForeColor = My.Settings.ColorLabelPrincipal
                End If
            End If
        Next

    End Sub

    Private Sub ButtonLocalizarTarjeta_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLocalizarTarjeta.Click

        Cursor = Cursors.WaitCursor

        Dim NumTarjeta As String = TextBoxTarjeta.Text
        If String.IsNullOrEmpty(NumTarjeta) Then
            Mensajin("INTRODUZCA EL Nº DE TARJETA", True)
            Cursor = Cursors.Default
            Exit Sub
        End If


        ' The number is set on the helper's entity, and ObtenerTarjeta returns True when the card
        ' exists, leaving the loaded data in .Tarjeta.
        Dim ObjetoTarjeta As New ClassTarjetaRegalo
        ObjetoTarjeta.Tarjeta = New ClassEntidadTarjetaRegalo
        With ObjetoTarjeta
            .Tarjeta.NumTarjeta = NumTarjeta
            If .ObtenerTarjeta _
            Then 'LA TARJETA EXISTE
                Tarjeta = New ClassEntidadTarjetaRegalo
                ' The form adopts the helper's entity, and the balance is shown with gNumDecimales
                ' decimals.
                Tarjeta = .Tarjeta
                LabelSaldoDisponible.Text = FormatNumber(Tarjeta.Saldo, gNumDecimales)
            Else 'LA TARJETA NO EXISTE
                ' Clearing the card after a failed lookup stops an earlier card from being charged
                ' with the new number showing.
                Tarjeta = New ClassEntidadTarjetaRegalo
                LabelSaldoDisponible.Text = ""
                Mensajin("LA TARJETA REGALO NO EXISTE", True)
            End If
        End With

        Cursor = Cursors.Default

    End Sub

    Private Sub ButtonTodo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTodo.Click

        ' Prefills the whole balance whatever is owed. With balance 50 and 30 pending, the box
        ' shows 50, and Aceptar then refuses it as more than the pending amount.
        If Tarjeta.Id > 0 Then
            'HAY TARJETA
            If Tarjeta.Saldo > 0 Then
                ' SI HAY SALDO LLENAMOS EL TEXTBOX SALDO DISPONIBLE
                TextBoxImporte.Text = Tarjeta.Saldo.ToString
            Else 'NO HAY SALDO

                Mensajin("NO HAY SALDO", True)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Prefills exactly the pending amount when the balance covers it. With balance 50 and 30
    ''' pending, the box shows 30. With balance 20, the message appears instead.
    ''' </summary>
    Private Sub ButtonJusto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonJusto.Click

        If Tarjeta.Id > 0 Then
            'EXISTE LA TARJETA
            If Tarjeta.Saldo > 0 Then
                'TIENE SALDO DISPONIBLE
                If Tarjeta.Saldo >= ImportePendiente Then
                    ' SI SALDO JUSTO
                    TextBoxImporte.Text = ImportePendiente.ToString
                Else 'NO HAY SALDO SUFICIENTE

                    Mensajin("NO HAY SALDO SUFICIENTE", True)

                End If
            Else 'NO HAY SALDO

                Mensajin("NO HAY SALDO", True)

            End If
        End If

    End Sub

    Private Sub ButtonCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelar.Click

        ' Resetting the card means the caller finds no card and no Aplicacion after a cancel.
        Tarjeta = New ClassEntidadTarjetaRegalo
        Me.Close()

    End Sub

    Private Sub ButtonAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAceptar.Click

        Cursor = Cursors.WaitCursor

        If Tarjeta.Id = 0 Then
            Mensajin("NO HA INTRODUCIDO TARJETA", True)
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim ElImporte As Single
        ' TryParse uses the current culture, so the decimal separator follows the machine's
        ' regional settings.
        If Not Single.TryParse(TextBoxImporte.Text, ElImporte) Then
            Mensajin("IMPORTE NO VÁLIDO", True)
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' The checks run in order: card present, number parses, within balance, within pending.
        ' The first check that fails shows its message and leaves the form open.
        If ElImporte > Tarjeta.Saldo Then
            Mensajin("SALDO INSUFICIENTE", True)
            Cursor = Cursors.Default
            Exit Sub
        End If

        If ElImporte > ImportePendiente Then
            Mensajin("SE SUPERA EL IMPORTE PENDIENTE", True)
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Only the chosen amount is recorded on the entity. The balance is not changed here.
        Tarjeta.Aplicacion = ElImporte

        Cursor = Cursors.Default
        Me.Close()

    End Sub

#Region "Rutinas de los textbox"

    ''' <summary>
    ''' Both text boxes turn yellow while they have focus and white when they lose it.
    ''' </summary>
    Private Sub TextBoxTarjeta_GotFocus( _
ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTarjeta.GotFocus
        TextBoxTarjeta.BackColor = Drawing.Color.Yellow
    End Sub

    Private Sub TextBoxTarjeta_LostFocus( _
ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTarjeta.LostFocus
        TextBoxTarjeta.BackColor = Drawing.Color.White
    End Sub

    Private Sub TextBoxTarjeta_KeyDown( _
         ByVal sender As Object, _
         ByVal e As System.Windows.Forms.KeyEventArgs _
         ) Handles TextBoxTarjeta.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the card box runs the lookup, as if Localizar had been clicked.
            ButtonLocalizarTarjeta.PerformClick()
        End If
    End Sub

    Private Sub TextBoxImporte_GotFocus( _
ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxImporte.GotFocus
        TextBoxImporte.BackColor = Drawing.Color.Yellow
    End Sub

    Private Sub TextBoxImporte_LostFocus( _
ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxImporte.LostFocus
        TextBoxImporte.BackColor = Drawing.Color.White
    End Sub

    Private Sub TextBoxImporte_KeyDown( _
         ByVal sender As Object, _
         ByVal e As System.Windows.Forms.KeyEventArgs _
         ) Handles TextBoxImporte.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the amount box runs the same validation as the Aceptar button.
            ButtonAceptar.PerformClick()
        End If
    End Sub

#End Region

End Class
