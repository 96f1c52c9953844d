' Handles the invoice form's interface actions: changing the document date, editing notes, checks
' on closing, printing, and adding special lines for applied customer advances, voucher sessions
' and gift-card balances. All of them read and write the shared cFactura.entidad, where an Id of 0
' means the invoice is not yet saved. For an unsaved invoice, date and note changes stay in
' memory; for a saved one they go through ActualizarFecha or ActualizarNotas, and the previous
' value is put back if that call returns False. Each special line is built by filling cLinea
' completely and then calling GestionaLineaGrid.
Partial Public Class FormDFactura
    Inherits System.Windows.Forms.Form

#Region "CONTROLES DE INTERFAZ"

    ''' <summary>
    ''' Double-clicking the date label swaps it for the date picker. A saved invoice (Id &gt; 0)
    ''' asks for confirmation first and leaves everything unchanged on No, while an unsaved invoice
    ''' goes straight to editing.
    ''' </summary>
    Private Sub LabelFecha_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelFecha.DoubleClick
        'EN MODO DE EDICIÓN PRIMERO SE MUESTRA UN AVISO, Y DESPUES SE
        'HABILITA LA FECHA COMO CONTROL DE EDICIÓN
        hayCambioFecha = False
        If cFactura.entidad.Id > 0 Then
            If MessageBox.Show("¿Está seguro de que desea cambiar la fecha del documento?", "Cambio de fecha", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Return
            End If
        End If
        ' evitarEvento stays True while the picker is moved and loaded with the current date, so
        ' handlers that check it can ignore this change made by code; it is cleared once the
        ' picker has focus.
        evitarEvento = True
        DtpFecha.Location = New Point(80, 65)
        DtpFecha.Value = cFactura.entidad.Fecha
        ' Reset again here so that hayCambioFecha becomes True only after DtpFecha_LostFocus has
        ' finished handling the date.
        hayCambioFecha = False
        LabelFecha.Visible = False
        DtpFecha.Visible = True
        DtpFecha.Focus()
        evitarEvento = False
    End Sub

    ''' <summary>
    ''' Runs when the picker loses focus. It checks the picked date against the invoice's fiscal
    ''' year, warns about breaking the invoice sequence, and then applies the date. Any No answer
    ''' hides the picker, shows the label again and returns without touching the entity, leaving
    ''' hayCambioFecha False.
    ''' </summary>
    Private Sub DtpFecha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFecha.LostFocus
        Dim dEditada As Date
        ' Round-tripping through the short date string drops the time of day, so only the calendar
        ' day is compared and stored.
        dEditada = CDate(DtpFecha.Value.ToShortDateString)
        'AÑO DEL EJERCICIO -NO EL DEL DATETIMEPICKER-
        Dim sEjercicio As String
        ' Mid from position 3 keeps the last two characters of a four-digit year, so Anyo must
        ' hold a two-character year for the check to pass without a warning.
        sEjercicio = Mid(CStr(dEditada.Year), 3)
        If cFactura.entidad.Anyo <> sEjercicio Then
            If MessageBox.Show("La fecha asignada se corresponde con otro ejercicio distinto al del documento." & vbCrLf & _
                               "Aún así ¿Desea continuar?", "Cambio de fecha", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                DtpFecha.Visible = False
                LabelFecha.Visible = True
                Return
            End If
        End If
        ' This warning appears only when the day really differs, so choosing the same day again
        ' skips it.
        If CDate(dEditada.ToShortDateString) <> CDate(cFactura.entidad.Fecha.ToShortDateString) Then
            If MessageBox.Show("Se informa de que cambiar la fecha del documento rompe con lo que sería la" & _
                               " secuencia normal de la facturación." & vbCrLf & "¿Desea continuar de todas formas?", "Cambio de fecha", _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                DtpFecha.Visible = False
                LabelFecha.Visible = True
                Return
            End If
        End If
        ' An unsaved invoice only updates the entity and the label; the date is saved later
        ' together with the document.
        If cFactura.entidad.Id = 0 Then
            'EN ALTA NO HAGO INSERCION EN LA BASE DE DATOS, SINO SACAR EL AÑO
            DtpFecha.Visible = False
            cFactura.entidad.Fecha = dEditada
            LabelFecha.Text = cFactura.entidad.Fecha.ToShortDateString
            LabelFecha.Visible = True
        Else
            'EN EDICION SI AFECTA A LA BASE DE DATOS
            Me.Cursor = Cursors.WaitCursor
            ' fechaAnt lets the entity go back to the old date if ActualizarFecha returns False,
            ' so the entity keeps matching what is stored; the label then still shows the old
            ' date.
            Dim fechaAnt As Date = cFactura.entidad.Fecha
            cFactura.entidad.Fecha = dEditada
            If cFactura.ActualizarFecha() Then

                LabelFecha.Text = cFactura.entidad.Fecha.ToShortDateString

            Else
                cFactura.entidad.Fecha = fechaAnt
                Mensajin("ERROR AL MODIFICAR LA FECHA DEL DOCUMENTO", True)
            End If
            LabelFecha.Visible = True
            DtpFecha.Visible = False
            Me.Cursor = Cursors.Default
        End If
        ' Reached on both the unsaved and the saved path, including when the database update
        ' failed, so the flag marks that the edit finished, not that it was saved.
        hayCambioFecha = True
    End Sub

    ''' <summary>
    ''' The notes are edited in a modal FormNotas. Its values are copied in before ShowDialog and
    ''' read back afterwards, whatever way the dialog was closed.
    ''' </summary>
    Private Sub ButtonNotas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNotas.Click

        ' The previous notes are kept so both can be restored if saving fails.
        Dim notaPublicaAnt As String = cFactura.entidad.NotasPublicas
        Dim notaPrivadaAnt As String = cFactura.entidad.NotasPrivadas

        Dim fNotas As New FormNotas
        fNotas.publicas = cFactura.entidad.NotasPublicas
        fNotas.privadas = cFactura.entidad.NotasPrivadas
        fNotas.ShowDialog()

        cFactura.entidad.NotasPublicas = fNotas.publicas
        cFactura.entidad.NotasPrivadas = fNotas.privadas
        ' Only saved invoices write the notes now; an unsaved invoice keeps them in the entity.
        If cFactura.entidad.Id > 0 Then
            If Not cFactura.ActualizarNotas() Then
                cFactura.entidad.NotasPublicas = notaPublicaAnt
                cFactura.entidad.NotasPrivadas = notaPrivadaAnt
                Mensajin("ERROR AL ACTUALIZAR LAS NOTAS DEL DOCUMENTO", True)
            End If
        End If
        ' The button is Gainsboro when both notes are null or empty and Yellow when either has
        ' text.
        If String.IsNullOrEmpty(cFactura.entidad.NotasPublicas) And _
                    String.IsNullOrEmpty(cFactura.entidad.NotasPrivadas) Then
            ButtonNotas.BackColor = Color.Gainsboro
        Else
            ButtonNotas.BackColor = Color.Yellow
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is disposed here after its
        ' values have been read.
        fNotas.Dispose()

    End Sub

    ''' <summary>
    ''' On an unsaved invoice the user must confirm leaving, and No cancels the close. A saved
    ''' invoice with a number but no lines or a zero total asks whether to leave anyway. A saved
    ''' invoice without NumFactura closes without asking.
    ''' </summary>
    Private Sub FormDFactura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If cFactura.entidad.Id = 0 Then
            If MessageBox.Show("La factura no ha sido grabada." & vbCrLf & _
                            "¿Desea salir de todas formas?", "Factura no grabada", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Return
            End If
        Else
            If Not String.IsNullOrEmpty(cFactura.entidad.NumFactura) Then
                ' Or evaluates both sides, and either condition alone is enough to show the
                ' warning.
                If DgvLineas.Rows.Count = 0 Or cFactura.entidad.Total = 0 Then
                    If MessageBox.Show("La factura no tiene líneas o su total es cero." & vbCrLf & _
                                    "Considere devolver el número de factura al programa." & vbCrLf & _
                                    "¿Desea salir de todas formas?", "Factura no grabada", _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub ButtonImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImprimir.Click

        ' The lines are reloaded before being handed to the print form.
        RecargarLineasDocumento()

        'GENERO UNA LISTA DE DATOS DEL TITULAR
        Dim lista As New SortedList
        ' Keys 1 to 6 fix the order NIF, name, address, postal code, locality, province. A sale
        ' without a client (IdCliente 0) puts "CONTADO" under key 1 and blanks under the other
        ' five, so the print form always gets six entries.
        If cFactura.entidad.IdCliente > 0 Then
            lista.Add(1, cFactura.entidadTitular.Nif)
            lista.Add(2, cFactura.entidadTitular.NombreRazon)
            lista.Add(3, cFactura.entidadTitular.Direccion)
            lista.Add(4, cFactura.entidadTitular.Postal)
            lista.Add(5, cFactura.entidadTitular.Localidad)
            lista.Add(6, cFactura.entidadTitular.Provincia)
        Else
            lista.Add(1, "CONTADO")
            lista.Add(2, "")
            lista.Add(3, "")
            lista.Add(4, "")
            lista.Add(5, "")
            lista.Add(6, "")
        End If

        Dim fImprimir As New FormImprimirDocumento
        'SOBREESCRIBO LA ENTIDAD DE IMPRESION CON LA DE LA FACTURA
        fImprimir.cImpresion.entidad.Documento = cFactura.entidad.NumDocumento
        fImprimir.cImpresion.entidad.Factura = cFactura.entidad.NumFactura
        fImprimir.cImpresion.entidad.TipoDoc = "F"
        fImprimir.cImpresion.entidad.ListaTitular = lista
        fImprimir.cImpresion.entidad.Lineas = New DataTable
        fImprimir.cImpresion.entidad.Lineas = cFactura.entidad.LineasDocumento
        fImprimir.cImpresion.entidad.Notas = cFactura.entidad.NotasPublicas
        fImprimir.cImpresion.entidad.PorDescuento = cFactura.entidad.PorDescuento
        ' The retention percentage comes from the global gPorIRPF, not from the invoice entity.
        fImprimir.cImpresion.entidad.PorRetencion = gPorIRPF
        fImprimir.cImpresion.entidad.Total = cFactura.entidad.Total
        fImprimir.cImpresion.entidad.Pendiente = cFactura.entidad.Pendiente
        fImprimir.cImpresion.entidad.ListaBasesImponibles = New List(Of ClassBaseImponible)
        fImprimir.cImpresion.entidad.ListaBasesImponibles = cFactura.entidad.ListaBasesImponibles
        fImprimir.cImpresion.entidad.Fecha = cFactura.entidad.Fecha
        fImprimir.ShowDialog()
        fImprimir.Dispose()

    End Sub

    Private Sub ButtonAnticipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAnticipo.Click
        ' The dialog opens only when both an advance balance and a pending amount exist. Otherwise
        ' each condition that fails shows its own message, so both messages can appear.
        If saldoAnticipo > 0 And cFactura.entidad.Pendiente > 0 Then
            'SI HAY SALDO DE ANTICIPO Y ADEMÁS EXISTE IMPORTE PENDIENTE
            Me.Cursor = Cursors.WaitCursor
            Dim fAnticipoAplicar As New FormAnticipoAplicar
            fAnticipoAplicar.AnticipoSaldo = saldoAnticipo
            fAnticipoAplicar.Cliente = cFactura.entidad.Cliente
            fAnticipoAplicar.ImportePendiente = cFactura.entidad.Pendiente
            fAnticipoAplicar.ShowDialog()
            ' A positive AnticipoAplicado means the user applied an amount. The line uses quantity
            ' -1 and a negative Importe so it subtracts from the document, priced at the applied
            ' amount before tax.
            If fAnticipoAplicar.AnticipoAplicado > 0 Then
                'OBRENEMOS EL OPERARIO SELECCIONADO EN EL COMBOBOX
                Dim item As KeyValuePair(Of Integer, String) = ComboBoxOperario.SelectedItem
                'MODIFICACIÓN 201113 APLICACION DE ANTICIPOS DESDE ALMACÉN CON OPERARIO EN LÍNEA COMO CLIENTE
                cLinea.IdArticulo = -ClassEnumerados.TipoArticulo.AplicacionAnticipos
                cLinea.Codigo = "APLICA-ANTICIPO"
                cLinea.Concepto = "APLICACIÓN DE ANTICIPO DE CLIENTE"
                cLinea.Cantidad = -1
                cLinea.PVP = fAnticipoAplicar.AnticipoAplicado
                cLinea.Descuento = 0
                cLinea.Importe = -fAnticipoAplicar.AnticipoAplicado
                cLinea.Impuesto = fAnticipoAplicar.Impuesto
                cLinea.IdOperario = item.Key
                If GestionaLineaGrid() Then
                    'ha ido bien. Las lineas negativas se restan del documento, por lo que creo el anticipo en negativo
                    'y en valor absoluto (con el IVA tambien)
                    Dim anticipo As Single = Math.Abs(cLinea.Importe)
                    Dim anticipoTotal As Single
                    If cLinea.Impuesto > 0 Then
                        anticipoTotal = Math.Round(anticipo + (anticipo * cLinea.Impuesto / 100), gNumDecimales)
                    Else
                        anticipoTotal = anticipo
                    End If
                    saldoAnticipo -= anticipoTotal
                End If
                ' Called whether or not GestionaLineaGrid added the line.
                ReseteaLinea()
            End If
            'liberamos formulario
            fAnticipoAplicar.Dispose()
            Me.Cursor = Cursors.Default
        Else
            'indico el motivo por el que no muestro el formulario
            If saldoAnticipo <= 0 Then Mensajin("ANTICIPOS. NO HAY SALDO", True)
            If cFactura.entidad.Pendiente <= 0 Then Mensajin("NO HAY IMPORTE PENDIENTE", True)
        End If

    End Sub

    Private Sub ButtonBono_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBono.Click
        ' The module must be enabled and the invoice must have a client, because the voucher list
        ' is filtered by IdCliente.
        If UsoDeBonos = False Then
            Mensajin("NO ESTÁ HABILITADO EL MÓDULO DE BONOS", True)
            Return
        End If
        If cFactura.entidad.IdCliente = 0 Then
            Mensajin("NO SE HA ASIGNADO EL TITULAR A LA FACTURA", True)
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        'MUESTRA EL FORMULARIO DE BONOS EN MODO SELECCION PARA APLICAR UN BONO A LA COMPRA EN EL TPV O ALMACEN
        Dim fBonos As New FormBonos
        fBonos.ModoCaptura = True
        fBonos.ClienteId = cFactura.entidad.IdCliente
        fBonos.ClienteNombre = cFactura.entidad.Cliente
        fBonos.StartPosition = FormStartPosition.CenterScreen
        fBonos.ShowDialog()
        ' The selected Id is copied out before fBonos is disposed. Zero means no voucher was
        ' chosen, and then nothing more happens.
        Dim idBono As Integer = 0
        If fBonos.BonoSeleccionadoId > 0 Then
            idBono = fBonos.BonoSeleccionadoId
        End If
        fBonos.Dispose()
        If idBono > 0 Then

            Dim fBonoAp As New FormBonoAplicacion
            fBonoAp.BonoId = idBono
            fBonoAp.ClienteNombre = cFactura.entidad.Cliente
            fBonoAp.ShowDialog()
            'GENERO LAS LINEAS DEL DOCUMENTO A PARTIR DE LAS LINEAS ASOCIADAS AL BONO PERO SOLO
            'LAS QUE TENGAN ACTIVADA LA CASILLA
            If fBonoAp.Bono.Id > 0 Then

                ' Each detail row adds two lines: a sale line for the item at the session price,
                ' and an APLICA-BONO line with negated quantity and amount that cancels it.
                ' Example: Aplicar 2 at PrecioSesion 15 gives Importe 30 and then Cantidad -2 with
                ' Importe -30.
                For Each fila As DataRow In fBonoAp.Bono.Detalle.Rows

                    'OBRENEMOS EL OPERARIO SELECCIONADO EN EL COMBOBOX DEL FORMULARIO
                    Dim item As KeyValuePair(Of Integer, String) = ComboBoxOperario.SelectedItem
                    'OBTENEMOS EL TIPO DE IMPUESTO DEL ARTICULO
                    Dim cAlmacen As ClassAlmacen = New ClassAlmacen
                    cAlmacen.entidad.Id = CInt(fila("IdItem"))
                    ' When ObtenerArticulo returns False, stock control is turned off for the
                    ' line, and the other article fields keep whatever cAlmacen.entidad already
                    ' held.
                    If Not cAlmacen.ObtenerArticulo(False) Then
                        'es un servicio (IdItem<0)
                        cAlmacen.entidad.ControlStock = False
                    End If

                    'LINEA DE VENTA DESDE BONO
                    cLinea = New ClassEntidadLinea
                    With cLinea
                        .IdArticulo = CInt(fila("IdItem"))
                        .Codigo = cAlmacen.entidad.Codigo
                        .Concepto = CStr(fila("Item"))
                        .Cantidad = CInt(fila("Aplicar"))
                        .PC = cAlmacen.entidad.PC
                        .PVP = CSng(fila("PrecioSesion"))
                        .Impuesto = CSng(fila("TipoImpuesto"))
                        .Importe = CInt(fila("Aplicar")) * CSng(fila("PrecioSesion"))
                        .ControlStock = cAlmacen.entidad.ControlStock
                        .Stock = cAlmacen.entidad.Stock
                        .StockMinimo = cAlmacen.entidad.StockMinimo
                        .Tipo = ClassEnumerados.TipoLinea.EntSal   'CAPTURA DESDE TPV
                        .IdOperario = item.Key
                        .IdBonoDetalle = 0  'lo incorpora el documento factura
                        .ContraIdBonoDetalle = CInt(fila("IdBonoDetalle")) 'resta al stock del almacen cuando se sirve con un botón
                        .IdTarjetaRegalo = 0
                    End With
                    ' The first failure stops the loop, and lines already added for earlier rows
                    ' stay in the document.
                    If Not GestionaLineaGrid() Then
                        Mensajin("ERROR AL GESTIONAR LA LÍNEA DESDE UN BONO", True)
                        Exit For
                    End If
                    ' Set back to -1 after each line, so every GestionaLineaGrid call in the loop
                    ' sees the same value as the first.
                    indiceLinea = -1
                    'LINEA DE SERVICIO PARA RESTAR UNA SESION
                    cLinea = New ClassEntidadLinea
                    With cLinea
                        ' -3 marks the offsetting session line, which carries no cost and no stock
                        ' control.
                        .IdArticulo = -3
                        .Codigo = "APLICA-BONO"
                        .Concepto = String.Format("APLICACIÓN SESIÓN BONO {0}", fBonoAp.Bono.NumBono)
                        .Cantidad = CInt(fila("Aplicar")) * -1
                        .PC = 0
                        .PVP = CSng(fila("PrecioSesion"))
                        .Importe = (CInt(fila("Aplicar")) * CSng(fila("PrecioSesion"))) * -1
                        .Impuesto = CSng(fila("TipoImpuesto"))
                        .ControlStock = False
                        .Stock = 0
                        .StockMinimo = 0
                        .Tipo = ClassEnumerados.TipoLinea.EntSal   'CAPTURA DESDE TPV
                        .IdOperario = item.Key
                        .IdBonoDetalle = CInt(fila("IdBonoDetalle"))
                        .ContraIdBonoDetalle = 0
                        .IdTarjetaRegalo = 0
                    End With
                    If Not GestionaLineaGrid() Then
                        Mensajin("ERROR AL GESTIONAR LA LÍNEA DESDE UN BONO", True)
                        Exit For
                    End If
                    indiceLinea = -1
                Next

            End If
            fBonoAp.Dispose()

        End If

        ' Restores the cursor on every path after WaitCursor was set; the early returns above
        ' happen before it.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ButtonAplicarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAplicarTarjeta.Click
        ' The module must be enabled, the invoice saved and something pending. Every return after
        ' WaitCursor puts the default cursor back itself.
        If UsoDeTarjetasRegalo = False Then
            Mensajin("NO ESTÁ HABILITADO EL MÓDULO DE TARJETAS REGALO", True)
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        If cFactura.entidad.Id = 0 Then
            Mensajin("ANTES DE APLICAR SALDO DE TARJETA REGALO GRABAR EL DOCUMENTO", True)
            Me.Cursor = Cursors.Default
            Return
        End If
        ' Only an exact zero stops here; the advance button instead rejects any Pendiente of 0 or
        ' less.
        If cFactura.entidad.Pendiente = 0 Then
            Mensajin("NO HAY IMPORTE PENDIENTE", True)
            Me.Cursor = Cursors.Default
            Return
        End If
        Dim fTarjetaAp As New FormTarjetaRegaloAplicacion
        fTarjetaAp.ImportePendiente = cFactura.entidad.Pendiente
        fTarjetaAp.ShowDialog()
        ' A positive Tarjeta.Id means a card was chosen. Its Aplicacion amount becomes a tax-free
        ' line with quantity -1 and a negated Importe, and IdTarjetaRegalo links the line to the
        ' card.
        If fTarjetaAp.Tarjeta.Id > 0 Then
            'APLICACIÓN DE SALDO EN LA FACTURA
            Tarjeta = New ClassEntidadTarjetaRegalo
            ' The form field Tarjeta keeps the chosen card after fTarjetaAp is disposed.
            Tarjeta = fTarjetaAp.Tarjeta
            'OBRENEMOS EL OPERARIO SELECCIONADO EN EL COMBOBOX DEL FORMULARIO
            Dim item As KeyValuePair(Of Integer, String) = ComboBoxOperario.SelectedItem
            cLinea = New ClassEntidadLinea
            With cLinea
                .IdArticulo = -5
                .Codigo = "APLICACION-TR"
                .Concepto = String.Format("APLICACIÓN SALDO TARJETA REGALO Nº {0}", Tarjeta.NumTarjeta)
                .Cantidad = -1
                .PC = 0
                .PVP = Tarjeta.Aplicacion
                .Impuesto = 0
                .Importe = Tarjeta.Aplicacion * -1
                .ControlStock = False
                .Stock = 0
                .StockMinimo = 0
                .Tipo = ClassEnumerados.TipoLinea.EntSal   'CAPTURA DESDE TPV
                .IdOperario = item.Key
                .IdBonoDetalle = 0
                .ContraIdBonoDetalle = 0
                .IdTarjetaRegalo = Tarjeta.Id
            End With
            If Not GestionaLineaGrid() Then
                Mensajin("ERROR AL GESTIONAR LA LÍNEA DESDE UNA APLICACIÓN DE SALDO DE TARJETA REGALO", True)
            End If
        End If
        fTarjetaAp.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

#End Region

End Class
