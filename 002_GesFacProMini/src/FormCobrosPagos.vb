''' <summary>
''' Records collections and payments against one document. The caller must set the public fields
''' (origin, pending amount, document and holder ids) before the form loads, because Load copies
''' them into a ClassCobrosPagos instance. On accept, the form works out the amount to book and asks
''' whether cash leaves the till, then hands a movement entity to that instance to insert. After
''' every insert, deletion or payment-method change, CargarAsientos reloads the grid of entries, and
''' PrepararInterfaz redraws the titles and width from the sign of pendiente. Deleting an entry that
''' sat in a till closing keeps that closing in listaAsientosBorrados, so a later cash entry can
''' reuse its id and date. The date, payment-method and closing-reuse panels disable PanForma while
''' open.
''' </summary>
Public Class FormCobrosPagos
    ''' <summary>
    ''' Compared only against "F" and "C". It flips the COBROS/PAGOS titles, decides which sign of
    ''' amount takes cash out of the till, and for "C" negates the amount of a deleted entry before
    ''' it is added back to pendiente.
    ''' </summary>
    Public vieneDesde As String = "F"
    ''' <summary>
    ''' Only shown in LabelImporteTotal at load; no calculation reads it.
    ''' </summary>
    Public total As Single = 0
    ''' <summary>
    ''' Amount still to settle. Its rounded sign picks the screen layout: positive and negative show
    ''' the entry panel, zero hides it. A successful insert moves it toward zero, a deletion moves
    ''' it back, and the form closes when it rounds to 0.
    ''' </summary>
    Public pendiente As Single = 0
    Public idDocumento As Integer = 0
    Public idUsuario As Integer = 1
    ''' <summary>
    ''' Closings freed by deleting entries that belonged to them, offered for reuse on the next cash
    ''' entry. An Id is added at most once.
    ''' </summary>
    Public listaAsientosBorrados As New List(Of ClassEntidadAsientoBorrado)
    Public titularId As Integer = 0
    Public esAnticipo As Boolean = False
    Public titularIdForma As Integer = 0
    Private cAsociada As New ClassCobrosPagos
    ''' <summary>
    ''' Payment method used by the next insert. It is normally the main combo's item, but accepting
    ''' a method change overwrites it with the modify combo's item until the main combo is committed
    ''' again.
    ''' </summary>
    Private formaSeleccionada As New KeyValuePair(Of Integer, String)
    ''' <summary>
    ''' Set by ComprobarEntregado to the typed amount rounded to gNumDecimales. For cash it may be
    ''' capped to pendiente before it becomes the booked Importe.
    ''' </summary>
    Private suministradoRedondeado As Single = 0
    ''' <summary>
    ''' Lets FormatearGrid run once, after the first successful load.
    ''' </summary>
    Private gridFormateada As Boolean = False
    ''' <summary>
    ''' Closing id picked in the reuse panel. It is read by the next accept and reset to 0 right
    ''' after the entity is built, so it applies to one insert only.
    ''' </summary>
    Private iDCierreReutizar As Integer = 0

    ''' <summary>
    ''' Shows a timed banner: Color True paints it red, False green-yellow. Turning the timer off
    ''' and on again restarts its interval, so a new message gets the full display time.
    ''' </summary>
    Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then LabelMensajin.ForeColor = Drawing.Color.Red Else LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub TimerMensajin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub LabelMensajin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    ''' <summary>
    ''' Positions and colours the form, primes cAsociada, fills both payment-method combos from
    ''' dicFormas, then lays out the overlay panels hidden over PanForma and PanelMovimientos.
    ''' </summary>
    Private Sub FormCobrosPagos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0
        Me.Height = 560
        Me.BackColor = My.Settings.ColorFormPrincipal
        For Each cL As Control In Me.Controls
            If TypeOf (cL) Is Label Then
                ' Labels tagged "0" keep their designer colour. In PanelReutilizar below, every
                ' label is recoloured regardless of tag.
                If CStr(cL.Tag) <> "0" Then cL.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each cL As Control In PanForma.Controls
            If TypeOf (cL) Is Label Then
                If CStr(cL.Tag) <> "0" Then cL.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each cL As Control In PanelModificarForma.Controls
            If TypeOf (cL) Is Label Then
                If CStr(cL.Tag) <> "0" Then cL.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each cL As Control In PanelReutilizar.Controls
            If TypeOf (cL) Is Label Then cL.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        Me.PanForma.BackColor = RebajarColor(My.Settings.ColorFormPrincipal, 20)
        Me.PanelModificarForma.BackColor = RebajarColor(My.Settings.ColorFormPrincipal, 20)
        Me.PanelReutilizar.BackColor = RebajarColor(My.Settings.ColorFormPrincipal, 20)

        ' These values are copied into cAsociada before any call to it, including the
        ' CargarAsientos load further down.
        cAsociada.idDocumento = idDocumento
        cAsociada.vieneDesde = vieneDesde
        cAsociada.titularId = titularId
        cAsociada.esAnticipo = esAnticipo
        'Forma
        ComboBoxForma.DataSource = New BindingSource(dicFormas, Nothing)
        ComboBoxForma.DisplayMember = "Value"
        ComboBoxForma.ValueMember = "Key"
        ' A positive titularIdForma preselects that method. Otherwise the first entry is used, so
        ' dicFormas must not be empty.
        If titularIdForma > 0 Then
            ComboBoxForma.SelectedValue = titularIdForma
        Else
            ComboBoxForma.SelectedIndex = 0
        End If
        ' SelectionChangeCommitted does not fire for programmatic selection, so the current method
        ' is read here explicitly.
        formaSeleccionada = ComboBoxForma.SelectedItem
        LabelFormaTitulo.Text = formaSeleccionada.Value
        'Modificar forma
        ComboBoxFormaModificar.DataSource = New BindingSource(dicFormas, Nothing)
        ComboBoxFormaModificar.DisplayMember = "Value"
        ComboBoxFormaModificar.ValueMember = "Key"
        ComboBoxFormaModificar.SelectedIndex = 0
        'Totales
        LabelImporteTotal.Text = FormatNumber(total, gNumDecimales)
        LabFecha.Text = Now.ToShortDateString

        ' PrepararInterfaz must run before the grid loads so the title, width and the default
        ' amount in TexEntregado reflect the initial pendiente.
        PrepararInterfaz()
        CargarAsientos()

        'Modificar forma
        Me.PanelModificarForma.Left = Me.PanelMovimientos.Left
        Me.PanelModificarForma.Top = Me.PanelMovimientos.Top + Me.LabRealizados.Height + 4
        Me.PanelModificarForma.Visible = False
        Me.PanelModificarForma.Enabled = False

        'Compatibilizar Concepto de fecha
        Me.PanFecha.Location = Me.PanForma.Location
        Me.PanFecha.Visible = False
        Me.PanFecha.Enabled = False
        'Reutilizar cierre
        Me.PanelReutilizar.Location = Me.PanForma.Location
        Me.PanelReutilizar.Visible = False
        Me.PanelReutilizar.Enabled = False
    End Sub
    Private Sub FormCobrosPagos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.ComAceptarOperacion.Focus()
    End Sub
    Private Sub ComboBoxForma_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxForma.SelectionChangeCommitted
        formaSeleccionada = ComboBoxForma.SelectedItem
        LabelFormaTitulo.Text = formaSeleccionada.Value
        ' The change label only makes sense for cash, where handing over more than is owed returns
        ' change.
        If formaSeleccionada.Value = "EFECTIVO" Then
            LabelCambio.Visible = True
            LabelCambioLeyenda.Visible = True
        Else
            LabelCambio.Visible = False
            LabelCambioLeyenda.Visible = False
        End If
        Me.ComAceptarOperacion.Focus()
    End Sub

    ''' <summary>
    ''' Accepts digits, control keys, ".", "," and "-". A typed "." becomes ",", so "12.5" appears
    ''' as "12,5", matching the comma-decimal parsing used elsewhere.
    ''' </summary>
    Private Sub TexEntregado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TexEntregado.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) AndAlso CStr(e.KeyChar) <> "." AndAlso CStr(e.KeyChar) <> "," AndAlso CStr(e.KeyChar) <> "-" Then
            e.Handled = True
        Else
            If e.KeyChar = "."c Then e.KeyChar = ","c
        End If
    End Sub
    Private Sub TexEntregado_KeyUp(sender As Object, e As KeyEventArgs) Handles TexEntregado.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                If ComprobarEntregado() = True Then
                    ComAceptarOperacion.Focus()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Normalises the text to the rounded value when it parses. When it does not,
    ''' ComprobarEntregado has already reset it to pendiente.
    ''' </summary>
    Private Sub TexEntregado_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TexEntregado.Leave
        If ComprobarEntregado() = True Then
            Dim Importe = Replace(TexEntregado.Text, ".", ",")
            TexEntregado.Text = Math.Round(CSng(Importe), gNumDecimales)
        End If
    End Sub

    ''' <summary>
    ''' Parses TexEntregado, stores the rounded amount and shows the change. Example with 2
    ''' decimals: pendiente 47.30 and 50 typed give change 2.70. Change stays 0 when pendiente is
    ''' zero or negative, or the amount does not exceed it. On a parse failure it warns, restores
    ''' pendiente as the text, refocuses the box and returns False, so callers abort.
    ''' </summary>
    Private Function ComprobarEntregado() As Boolean
        Dim Importe As Single = 0
        Dim Cambio As Single = 0
        If Single.TryParse(Replace(TexEntregado.Text, ".", ","), Importe) Then
            suministradoRedondeado = Math.Round(Importe, gNumDecimales)
            Dim P As Single = Math.Round(pendiente, gNumDecimales)
            If P > 0 AndAlso suministradoRedondeado > P Then
                Cambio = suministradoRedondeado - P
            End If
            LabelCambio.Text = FormatNumber(Cambio, gNumDecimales)
            Return True
        Else
            Mensajin("IMPORTE SUMINISTRADO INCORRECTO")
            LabelCambio.Text = "0,00"
            TexEntregado.Text = Math.Round(pendiente, gNumDecimales)
            TexEntregado.SelectAll()
            TexEntregado.Focus()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Validates the typed amount, settles the cash question for method key 1, picks a closing id
    ''' and date, inserts the movement, then updates pendiente and either closes the form or
    ''' refreshes the screen.
    ''' </summary>
    Private Sub ComAceptarOperacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComAceptarOperacion.Click
        Me.Cursor = Cursors.WaitCursor
        If ComprobarEntregado() = False Then
            Me.Cursor = Cursors.Default : Exit Sub
        Else
            ' Nothing is booked when pendiente already rounds to zero.
            If Math.Round(pendiente, gNumDecimales) = 0 Then
                Mensajin("EL DOCUMENTO ESTÁ SALDADO")
                TexEntregado.Text = "0"
                Me.Cursor = Cursors.Default : Exit Sub
            End If
        End If

        ' Defaults to True and stays True for non-cash methods; only declining the cash prompt
        ' below sets it to False.
        cAsociada.abonoEfectivoCaja = True

        If formaSeleccionada.Key = 1 Then 'EFECTIVO
            ' Only the pending amount is recorded. The rest is returned as change.
            If Math.Round(pendiente, gNumDecimales) > 0 AndAlso suministradoRedondeado > Math.Round(pendiente, gNumDecimales) Then suministradoRedondeado = Math.Round(pendiente, gNumDecimales)
            Dim Abonarle As Boolean = False
            ' Cash leaves the till for a positive amount when vieneDesde is "C", and for a
            ' negative amount otherwise. Only then is the user asked about paying from the till.
            If vieneDesde = "C" Then
                If suministradoRedondeado > 0 Then
                    Abonarle = True
                End If
            ElseIf suministradoRedondeado < 0 Then
                Abonarle = True
            End If

            If Abonarle = True Then
                Dim cC As New ClassCaja
                Dim EfectivoCaja As Single = cC.ObtenerEfectivoCaja
                If MessageBox.Show("¿Desea abonar el importe con el efectivo de caja?", "Salida efectivo caja", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Paying from the till requires a positive cash balance at least as large as
                    ' the absolute amount. Example: balance 40 with amount -50 aborts with a
                    ' warning.
                    If EfectivoCaja > 0 Then
                        If Math.Abs(suministradoRedondeado) > EfectivoCaja Then
                            Me.Cursor = Cursors.Default
                            Mensajin("NO TIENE SALDO EFECTIVO SUFICIENTE EN CAJA")
                            Exit Sub
                        End If
                    Else
                        Me.Cursor = Cursors.Default
                        Mensajin("NO TIENE SALDO EFECTIVO SUFICIENTE EN CAJA")
                        Exit Sub
                    End If
                Else
                    cAsociada.abonoEfectivoCaja = False
                End If
            End If
        End If

        Dim idCierre As Integer = 0
        Dim fecha As Date = CDate(LabFecha.Text)
        'comprobar necesita reutilizar id cierre
        If cAsociada.abonoEfectivoCaja Then 'No tiene sentido reutilizar cierre si no se toca el efectivo
            ' A closing chosen in the reuse panel takes priority, and its date replaces the one in
            ' LabFecha.
            If iDCierreReutizar > 0 Then idCierre = iDCierreReutizar : fecha = listaAsientosBorrados.Find(Function(x) x.Id = iDCierreReutizar).Fecha
            If idCierre = 0 Then
                If listaAsientosBorrados.Count > 0 Then
                    ' One freed closing is offered with a yes/no prompt. With several, the list
                    ' panel opens and the method exits; the user picks a closing and presses
                    ' accept again, which then takes the branch above.
                    If listaAsientosBorrados.Count = 1 Then
                        If MessageBox.Show(String.Format("Dispone de un cierre disponible (Por un asiento borrado con anterioridad cuya fecha es {0}).", listaAsientosBorrados(0).Fecha.ToShortDateString) & vbNewLine & "¿Desea reutilizarlo?", "Reutilizar cierre", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            idCierre = listaAsientosBorrados(0).Id
                            fecha = listaAsientosBorrados(0).Fecha
                        End If
                    Else
                        If MessageBox.Show("Dispone de varios cierres disponibles (Por asientos borrados con anterioridad)." & vbNewLine & "¿Desea reutilizar alguno?", "Reutilizar cierre", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Me.ListViewCierresReutilizar.Items.Clear()
                            For Each item In listaAsientosBorrados
                                Dim id As Integer = item.Id
                                Dim it As New ListViewItem(id.ToString)
                                it.SubItems.Add(item.Fecha.ToShortDateString)
                                Me.ListViewCierresReutilizar.Items.Add(it)
                            Next
                            Me.PanelReutilizar.BringToFront()
                            Me.PanelReutilizar.Visible = True
                            Me.PanelReutilizar.Enabled = True
                            Me.PanForma.Enabled = False
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Else
            ' -1 marks entries that did not move till cash. ButtonModificarForma refuses these,
            ' and BtnBorrarFila does not treat them as belonging to a closing.
            idCierre = -1 'No toca el efectivo
        End If

        cAsociada.entidad = New ClassEntidadMovimiento With {.IdCierre = idCierre, .IdTPV = puestoIdTPV, .IdUsuario = idUsuario, .Fecha = fecha, .Importe = suministradoRedondeado, .IdForma = formaSeleccionada.Key}
        If cAsociada.abonoEfectivoCaja Then
            cAsociada.entidad.Notas = TexNotas.Text
        Else
            ' The notes prefix records that the amount was not taken from the till.
            If TexNotas.Text.Length = 0 Then
                cAsociada.entidad.Notas = "NO ABONADO DESDE CAJA."
            Else
                cAsociada.entidad.Notas = "NO ABONADO DESDE CAJA. " & TexNotas.Text
            End If
        End If
        cAsociada.entidad.Forma = formaSeleccionada.Value
        iDCierreReutizar = 0
        cAsociada.pendiente = pendiente
        ' The pending amount before the insert is handed over too. InsertarMovimiento counts as
        ' success only when it returns a positive value.
        If cAsociada.InsertarMovimiento > 0 Then
            ' Positive pendiente is reduced by the booked amount; negative pendiente has the
            ' absolute amount added. Example: -20 with -20 booked gives -20 + 20 = 0, and the form
            ' closes.
            If Math.Round(pendiente, gNumDecimales) > 0 Then
                pendiente = Math.Round(pendiente, gNumDecimales) - suministradoRedondeado
            Else
                pendiente = Math.Round(pendiente, gNumDecimales) + Math.Abs(suministradoRedondeado)
            End If
            If Math.Round(pendiente, gNumDecimales) = 0 Then
                Close()
            Else
                PrepararInterfaz()
                If CargarAsientos() = False Then
                    Mensajin("ERROR AL CARGAR LOS MOVIMIENTOS CONTABLES")
                End If
            End If
        Else
            Mensajin("ERROR AL INSERTAR EL MOVIMIENTO CONTABLE")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows pendiente in both labels, proposes it as the amount to enter and clears the change.
    ''' The rounded sign and vieneDesde choose the title: positive is COBROS for "F" and PAGOS for
    ''' "C", negative the reverse. Zero hides the entry panel and narrows the form to 546 so only
    ''' the entry list remains.
    ''' </summary>
    Private Sub PrepararInterfaz()
        LabelImportePendiente.Text = FormatNumber(pendiente, gNumDecimales)
        LabImportePendiente.Text = FormatNumber(pendiente, gNumDecimales)
        TexEntregado.Text = Math.Round(pendiente, gNumDecimales)
        LabelCambio.Text = "0,00"
        If Math.Round(pendiente, gNumDecimales) > 0 Then
            Select Case vieneDesde
                Case "F"
                    Me.Text = "COBROS"
                    LabelForma.Text = "FORMA DE COBRO"
                Case "C"
                    Me.Text = "PAGOS"
                    LabelForma.Text = "FORMA DE PAGO"
            End Select
            PanForma.Visible = True
            Me.Width = 986
        ElseIf Math.Round(pendiente, gNumDecimales) < 0 Then
            Select Case vieneDesde
                Case "F"
                    Me.Text = "PAGOS"
                    LabelForma.Text = "FORMA DE PAGO"
                Case "C"
                    Me.Text = "COBROS"
                    LabelForma.Text = "FORMA DE COBRO"
            End Select
            PanForma.Visible = True
            Me.Width = 986
        Else
            Me.Text = "ASIENTOS CONTABLES"
            PanForma.Visible = False
            Me.Width = 546
        End If
    End Sub
    ''' <summary>
    ''' Always asks cAsociada for the movements with argument 0. Returns False only when no table
    ''' comes back, leaving the grid as it was.
    ''' </summary>
    Private Function CargarAsientos() As Boolean
        Dim dT As DataTable = cAsociada.ObtenerMovimientos(0)
        If dT IsNot Nothing Then
            DGV.DataSource = dT
            If gridFormateada = False Then FormatearGrid()
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Hides the id columns and sets the date and currency formats. The table from
    ''' ObtenerMovimientos must contain every column named here, including NOMBRE and Notas.
    ''' </summary>
    Private Sub FormatearGrid()
        With DGV
            .Columns("Id").Visible = False
            .Columns("TipoDoc").Visible = False
            .Columns("IdDocumento").Visible = False
            .Columns("IdCierre").Visible = False
            .Columns("IdTPV").Visible = False
            .Columns("IdUsuario").Visible = False
            .Columns("IdForma").Visible = False
            .Columns("Fecha").DefaultCellStyle.Format = "d"
            .Columns("Importe").DefaultCellStyle.Format = "c"
            .Columns("Importe").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("NOMBRE").HeaderText = "Usuario"
            .Columns("Fecha").Width = 75
            .Columns("Importe").Width = 75
            .Columns("Forma").Width = 75
        End With
        gridFormateada = True
    End Sub
    ''' <summary>
    ''' Copies the selected row into entidadOld and opens the method-change panel. This works only
    ''' for entries whose IdCierre is not negative, so entries booked without touching till cash are
    ''' excluded.
    ''' </summary>
    Private Sub ButtonModificarForma_Click(sender As Object, e As EventArgs) Handles ButtonModificarForma.Click
        Dim CD As DataGridView = Me.DGV
        With CD
            If IsNothing(.CurrentRow) = False Then
                cAsociada.entidadOld = New ClassEntidadMovimiento
                With cAsociada.entidadOld
                    .Id = CInt(CD.CurrentRow.Cells("Id").Value)
                    .IdCierre = CInt(CD.CurrentRow.Cells("IdCierre").Value)
                    .IdTPV = CByte(CD.CurrentRow.Cells("IdTPV").Value)
                    .IdUsuario = CInt(CD.CurrentRow.Cells("IdUsuario").Value)
                    .Fecha = CDate(CD.CurrentRow.Cells("Fecha").Value)
                    .Importe = CSng(CD.CurrentRow.Cells("Importe").Value)
                    .IdForma = CInt(CD.CurrentRow.Cells("IdForma").Value)
                    .Notas = CStr(CD.CurrentRow.Cells("Notas").Value)
                    .Forma = CStr(CD.CurrentRow.Cells("Forma").Value)
                End With
                'Modificar forma
                If cAsociada.entidadOld.IdCierre >= 0 Then
                    LabelAsientoFecha.Text = cAsociada.entidadOld.Fecha.ToShortDateString
                    LabelAsientoImporte.Text = FormatNumber(cAsociada.entidadOld.Importe, gNumDecimales)
                    LabelAsientoNotas.Text = cAsociada.entidadOld.Notas
                    ComboBoxFormaModificar.SelectedValue = cAsociada.entidadOld.IdForma
                    PanelModificarForma.BringToFront()
                    PanelModificarForma.Visible = True
                    Me.PanelModificarForma.Enabled = True
                Else
                    Mensajin("MODIFICAR FORMA NO HABILITADO PARA ESTE ASIENTO")
                End If
            Else
                Mensajin("SELECCIONE EL ASIENTO A MODIFICAR")
            End If
        End With
    End Sub
    ''' <summary>
    ''' Deletes the selected entry after confirmation and adds its amount back to pendiente. Example
    ''' with "F": deleting 30 while pendiente is 0 leaves 30 pending. With "C" the sign is flipped
    ''' first, so the same deletion gives -30.
    ''' </summary>
    Private Sub BtnBorrarFila_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBorrarFila.Click
        Dim CD As DataGridView = Me.DGV
        Dim Importe As Single = 0
        With CD
            If IsNothing(.CurrentRow) = False Then
                Importe = CSng(.CurrentRow.Cells("Importe").Value)
                Select Case vieneDesde
                    Case "C"
                        Importe *= -1
                End Select
                cAsociada.entidad = New ClassEntidadMovimiento
                With cAsociada.entidad
                    .Id = CInt(CD.CurrentRow.Cells("Id").Value)
                    .IdCierre = CInt(CD.CurrentRow.Cells("IdCierre").Value)
                    .IdTPV = CByte(CD.CurrentRow.Cells("IdTPV").Value)
                    .IdUsuario = CInt(CD.CurrentRow.Cells("IdUsuario").Value)
                    .Fecha = CDate(CD.CurrentRow.Cells("Fecha").Value)
                    .Importe = CSng(CD.CurrentRow.Cells("Importe").Value)
                    .IdForma = CInt(CD.CurrentRow.Cells("IdForma").Value)
                    .Notas = CStr(CD.CurrentRow.Cells("Notas").Value)
                    .Forma = CStr(CD.CurrentRow.Cells("Forma").Value)
                End With
                If MessageBox.Show("¿Desea borrar el asiento contable seleccionado?", "Borrar asiento", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
                ' An entry inside a closing needs a second confirmation. Its closing id and date
                ' are kept for reuse before the delete is attempted, so they stay in the list even
                ' if BorrarAsiento fails.
                If cAsociada.entidad.IdCierre > 0 Then
                    If MessageBox.Show("El asiento que desea borrar figura en un cierre de caja." & vbNewLine & "Si decide continuar los importes del cierre serán actualizados." & vbNewLine & "¿Desea continuar?", "Borrar asiento", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        Dim entBorrado As New ClassEntidadAsientoBorrado
                        With entBorrado
                            .Id = cAsociada.entidad.IdCierre
                            .Fecha = cAsociada.entidad.Fecha
                        End With
                        If Not listaAsientosBorrados.Exists(Function(x) x.Id = entBorrado.Id) Then listaAsientosBorrados.Add(entBorrado)
                    End If
                End If
                Me.Cursor = Cursors.WaitCursor
                ' The pending amount is passed before BorrarAsiento; pendiente itself changes only
                ' when the delete reports success.
                cAsociada.pendiente = pendiente
                If cAsociada.BorrarAsiento Then
                    pendiente = pendiente + Importe
                    PrepararInterfaz()
                    If CargarAsientos() = False Then
                        Mensajin("ERROR AL CARGAR LOS MOVIMIENTOS CONTABLES")
                    End If
                Else
                    Mensajin("ERROR AL BORRAR EL ASIENTO")
                End If
                Me.Cursor = Cursors.Default
            Else
                Mensajin("SELECCIONE EL ASIENTO A BORRAR")
            End If
        End With
    End Sub

    Private Sub ButtonCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub
    Private Sub ButtonCancelarModificarAsiento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelarModificarAsiento.Click
        CancelaModificarAsiento()
    End Sub
    Private Sub CancelaModificarAsiento()
        PanelModificarForma.Visible = False
        Me.PanelModificarForma.Enabled = False
    End Sub
    ''' <summary>
    ''' Applies the method chosen in the modify panel to the entry in entidadOld, which
    ''' ButtonModificarForma filled earlier. Choosing the same method just closes the panel. An
    ''' entry in a closing asks for confirmation first. pendiente is not touched; only the grid
    ''' reloads, and the panel closes whatever the outcome.
    ''' </summary>
    Private Sub ButtonAceptarModificarAsiento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAceptarModificarAsiento.Click
        formaSeleccionada = ComboBoxFormaModificar.SelectedItem
        If cAsociada.entidadOld.IdForma = formaSeleccionada.Key Then
            CancelaModificarAsiento() : Exit Sub
        End If
        If cAsociada.entidadOld.IdCierre > 0 Then
            If MessageBox.Show("El asiento al que va a cambiar la forma figura en un cierre de caja." & vbNewLine & "Por este motivo el cierre de caja será actualizado." & vbNewLine & "¿Desea continuar?", "Modificar forma", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                CancelaModificarAsiento() : Exit Sub
            End If
        End If
        Me.Cursor = Cursors.WaitCursor
        ' The new entity carries only the user and the new method; the rest of the entry's data is
        ' in entidadOld.
        cAsociada.entidad = New ClassEntidadMovimiento
        With cAsociada.entidad
            .IdUsuario = idUsuario
            .IdForma = formaSeleccionada.Key
            .Forma = formaSeleccionada.Value
        End With
        If cAsociada.ActualizarForma Then
            If CargarAsientos() = False Then
                Mensajin("ERROR AL CARGAR LOS MOVIMIENTOS CONTABLES")
            End If
        Else
            Mensajin("ERROR AL ACTUALIZAR LA FORMA DEL ASIENTO")
        End If
        CancelaModificarAsiento()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonCancelarReutilizar_Click(sender As Object, e As EventArgs) Handles ButtonCancelarReutilizar.Click
        CancelarReutilizar()
    End Sub
    Private Sub ListViewCierresReutilizar_DoubleClick(sender As Object, e As EventArgs) Handles ListViewCierresReutilizar.DoubleClick
        ReutilizarCierre()
    End Sub
    Private Sub CancelarReutilizar()
        Me.PanForma.Enabled = True
        Me.PanelReutilizar.Visible = False
        Me.PanelReutilizar.Enabled = False
    End Sub
    Private Sub ButtonUsarCierre_Click(sender As Object, e As EventArgs) Handles ButtonUsarCierre.Click
        ReutilizarCierre()
    End Sub
    ''' <summary>
    ''' The first column holds the closing Id written when the list was filled. Choosing one only
    ''' stores it and closes the panel; nothing is booked until accept is pressed again.
    ''' </summary>
    Private Sub ReutilizarCierre()
        With ListViewCierresReutilizar
            If .FocusedItem IsNot Nothing Then
                Me.iDCierreReutizar = CInt(.Items(.FocusedItem.Index).SubItems(0).Text)
                CancelarReutilizar()
            Else
                Mensajin("SELECCIONE EL ASIENTO A REUTILIZAR")
            End If
        End With
    End Sub

    ''' <summary>
    ''' LabFecha is the date store for new entries; accept reads it back with CDate. The calendar
    ''' opens on that date and PanForma is locked meanwhile.
    ''' </summary>
    Private Sub LabFecha_Click(sender As Object, e As EventArgs) Handles LabFecha.Click
        Me.MonthCalendar1.SelectionStart = CDate(Me.LabFecha.Text)
        Me.LabFechaSel.Text = Me.LabFecha.Text
        Me.PanFecha.BringToFront()
        Me.PanFecha.Visible = True
        Me.PanFecha.Enabled = True
        Me.PanForma.Enabled = False
    End Sub
    Private Sub BtnCancelarFecha_Click(sender As Object, e As EventArgs) Handles BtnCancelarFecha.Click
        CancelarFecha()
    End Sub
    Private Sub BtnAceptarFecha_Click(sender As Object, e As EventArgs) Handles BtnAceptarFecha.Click
        ' LabFecha changes only here. DateChanged below updates just the preview label, so
        ' cancelling keeps the previous date.
        Me.LabFecha.Text = Me.MonthCalendar1.SelectionRange.Start
        CancelarFecha()
    End Sub
    ''' <summary>
    ''' Shared by accept and cancel so PanForma is re-enabled on both paths.
    ''' </summary>
    Private Sub CancelarFecha()
        Me.PanFecha.Visible = False
        Me.PanFecha.Enabled = False
        Me.PanForma.Enabled = True
    End Sub

    Private Sub MonthCalendar1_DateChanged(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        Dim CD As MonthCalendar = sender
        Me.LabFechaSel.Text = CD.SelectionRange.Start
    End Sub

End Class
