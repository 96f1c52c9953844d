Public Class FormBonoVenta
#Region "Propiedades"
    Public Property Cliente As New ClassEntidadCliente
    Public Property Bono As New ClassEntidadBono
    Public Property ModoModal As Boolean = False
    Private ReadOnly cBonos As New ClassBonos
#End Region
#Region "Mensaje de UI"
    ''' <summary>
    ''' Color True shows the text in red, False in green-yellow.
    ''' </summary>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        ' Stopping the timer before starting it again gives every new message the full interval
        ' before it hides.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color = True Then LabelMensajin.ForeColor = System.Drawing.Color.Red Else LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        ' The label is docked at the bottom of PanelDown, so it is brought to the front to stay
        ' visible.
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub
    Private Sub _
        TimerMensajin_Tick(sender As System.Object, e As System.EventArgs) Handles _
        TimerMensajin.Tick
        PararMensajin()
    End Sub
    Private Sub _
        LabelMensajin_Click(sender As System.Object, e As System.EventArgs) Handles _
        LabelMensajin.Click
        PararMensajin()
    End Sub

#End Region
#Region "Load, unload"
    Private Sub FormBonoVenta_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        'Color del form
        Dim cf As Color = My.Settings.ColorFormBono
        Me.BackColor = RebajarColor(cf, 30)
        'color de los textos labels
        For Each c As Control In Me.Controls
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each c As Control In PanelUp.Controls
            If TypeOf c Is Label Then
                ' Labels tagged "0" are the value boxes and keep their designer colour. Only
                ' caption labels take the settings colour.
                If CStr(c.Tag) <> "0" Then c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each c As Control In PanelDown.Controls
            If TypeOf c Is Label Then
                If CStr(c.Tag) <> "0" Then c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        'Controles cliente, numBono, fecha, etc
        LabelCliente.Text = Cliente.NombreRazon
        ' Invoicing and deleting need a saved voucher, and ButtonGrabar_Click enables them after a
        ' successful save.
        ButtonFacturar.Enabled = False
        ButtonEliminarBono.Enabled = False
        ' Only a new voucher gets the default title and today's date.
        If Bono.Id = 0 Then Me.Text = "Nuevo bono"
        If Bono.Id = 0 Then LabelFecha.Text = Now.ToShortDateString
        'Grid
        GenerarColumnasGrid()
        ' cBonos works on its own entity. PasarLineasTabla fills its Detalle, and the fields it
        ' needs are copied in just before GrabarBono.
        cBonos.Bono = New ClassEntidadBono
        'Si se carga en modo modal al incluir una sesión en una ficha de un cliente, no se selecciona el cliente, ya está seleccionado
        If ModoModal = True Then
            ButtonSeleccionarCliente.Visible = False
        Else
            Me.Location = New Point(0, 0)
        End If
    End Sub
    ''' <summary>
    ''' Cells are read by these names in InsertarLineaGrid and CalculaTotal, so renaming a column
    ''' breaks them.
    ''' </summary>
    Private Sub GenerarColumnasGrid()
        Dim co As DataGridView = Dgv
        Dim c As DataGridViewTextBoxColumn = Nothing
        'id
        c = New DataGridViewTextBoxColumn
        c.Name = "Id"
        c.Visible = False
        co.Columns.Add(c)
        'Id del item
        c = New DataGridViewTextBoxColumn
        c.Name = "IdItem"
        c.HeaderText = "ID Item"
        c.Width = 80
        c.SortMode = DataGridViewColumnSortMode.NotSortable
        co.Columns.Add(c)
        'el item
        c = New DataGridViewTextBoxColumn
        c.Name = "Item"
        c.HeaderText = "Item"
        c.Width = 380
        c.SortMode = DataGridViewColumnSortMode.NotSortable
        co.Columns.Add(c)
        'numSesiones
        c = New DataGridViewTextBoxColumn
        c.Name = "NumSesiones"
        c.HeaderText = "Nº Sesiones"
        c.Width = 80
        c.SortMode = DataGridViewColumnSortMode.NotSortable
        c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        co.Columns.Add(c)
        'precioSesion
        c = New DataGridViewTextBoxColumn
        c.Name = "PrecioSesion"
        c.HeaderText = "Precio"
        c.Width = 80
        c.SortMode = DataGridViewColumnSortMode.NotSortable
        With c
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
        End With
        co.Columns.Add(c)
        'Tipoimpuesto
        c = New DataGridViewTextBoxColumn
        c.Name = "TipoImpuesto"
        c.HeaderText = "Impuesto"
        c.Width = 80
        c.SortMode = DataGridViewColumnSortMode.NotSortable
        With c
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
        End With
        co.Columns.Add(c)
        'Importe
        c = New DataGridViewTextBoxColumn
        c.Name = "Importe"
        c.HeaderText = "Importe"
        c.Width = 80
        c.SortMode = DataGridViewColumnSortMode.NotSortable
        With c
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = "N2"
        End With
        co.Columns.Add(c)
        'numSesionesRestantes (para cuando se quiera borrar alguna factura, que lo haga con las mínimas y que se incorporen a este campo)
        c = New DataGridViewTextBoxColumn
        c.Name = "NumSesionesRestantes"
        c.Visible = False
        co.Columns.Add(c)
    End Sub
#End Region
#Region "Control bonos"
    Private Sub ButtonNuevoItem_Click(sender As System.Object, e As System.EventArgs) Handles _
        ButtonNuevoItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim f As New FormBonoItem
        f.ShowDialog()
        ' With no item back from the dialog, the grid and totals stay unchanged.
        If Not f.Item Is Nothing Then
            'Inserto el item en el grid
            InsertarLineaGrid(f.Item)
            'Calculo el importe total
            CalculaTotal()
        End If
        ' ShowDialog does not dispose the form, and Item is read before this.
        f.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Function InsertarLineaGrid(ByVal item As ClassEntidadBonoDetalle) As Boolean
        Try
            With Dgv
                Dim i As Integer = .Rows.Add
                Dim l As DataGridViewRow = .Rows.Item(i)
                l.Cells("Id").Value = item.Id
                l.Cells("IdItem").Value = item.IdItem
                l.Cells("Item").Value = item.Item
                l.Cells("NumSesiones").Value = item.NumSesiones
                l.Cells("TipoImpuesto").Value = item.TipoImpuesto
                l.Cells("PrecioSesion").Value = item.PrecioSesion
                l.Cells("Importe").Value = item.Importe
                ' Remaining sessions start equal to the sessions sold.
                l.Cells("NumSesionesRestantes").Value = item.NumSesiones
            End With
            Return True
        Catch ex As Exception
            Me.Mensajin("ERROR AL INSERTAR LA LÍNEA EN LA REJILLA")
            SalvarError("FormBonoVenta->InsertarLineaGrid" & vbCrLf & ex.Message)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Base sums the row amounts, and total adds each row's tax on top. Example: Importe 100 at 21
    ''' gives base 100, tax 21, total 121. A rate of zero or below adds no tax.
    ''' </summary>
    Private Sub CalculaTotal()
        Dim total As Single = 0
        Dim base As Single = 0
        For Each l As DataGridViewRow In Dgv.Rows
            Dim tipoImpuesto As Single = l.Cells("TipoImpuesto").Value
            Dim importe As Single = l.Cells("Importe").Value
            Dim impuestos As Single = 0
            If tipoImpuesto > 0 Then impuestos = importe * tipoImpuesto / 100
            base += importe
            total += importe + impuestos
        Next
        ' Shown with the program's decimal count, while the grid columns always show two decimals.
        LabelBase.Text = FormatNumber(base, gNumDecimales)
        LabelTotal.Text = FormatNumber(total, gNumDecimales)
        ' The voucher amount is the tax-inclusive total, and GrabarBono stores it through
        ' cBonos.Bono.Importe.
        Bono.Importe = total
    End Sub
    Private Sub _
        ButtonGrabar_Click(sender As System.Object, e As System.EventArgs) Handles _
        ButtonGrabar.Click
        Me.Cursor = Cursors.WaitCursor
        '-----------------------------------------------------------------------------------------
        'Comprobaciones previas
        If Cliente.Id = 0 Then
            Mensajin("FALTA CLIENTE")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If String.IsNullOrEmpty(TextBoxConcepto.Text) Then
            Mensajin("FALTA NOMBRE DEL BONO")
            TextBoxConcepto.Focus()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Users cannot add rows in the grid, so a count of 0 really means no items.
        If Dgv.Rows.Count = 0 Then
            Mensajin("BONO SIN ITEMS")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------------
        'pasar las líneas de la tabla al objeto bono para poder grabarlo
        If Not cBonos.PasarLineasTabla(Dgv) Then
            Me.Cursor = Cursors.Default
            Mensajin("ERROR AL TRASPASAR LAS LÍNEAS")
            Exit Sub
        End If
        Bono.IdCliente = Cliente.Id
        Bono.Concepto = TextBoxConcepto.Text
        ' Keeps the saved detail rows on Bono, which ButtonFacturar_Click walks to build the
        ' invoice lines.
        Bono.Detalle = cBonos.Bono.Detalle
        'Bono.NumBono se crea dentro al grabar
        '------------------------------------------------
        'Lo pongo en cBonos
        cBonos.Bono.IdCliente = Bono.IdCliente
        cBonos.Bono.Concepto = Bono.Concepto
        cBonos.Bono.Importe = Bono.Importe
        '------------------------------------------------
        Dim bid As Integer = cBonos.GrabarBono()
        ' 0 means not saved. The controls stay enabled so the user can correct and retry.
        If bid = 0 Then
            Me.Mensajin("BONO NO GRABADO")
        Else
            'guardo los datos del bono en el objeto
            Bono.Id = bid
            Bono.NumBono = cBonos.Bono.NumBono
            'pongo controles
            ButtonNuevoItem.Enabled = False
            ButtonBorrarItem.Enabled = False
            ButtonSeleccionarCliente.Enabled = False
            ButtonGrabar.Enabled = False
            ButtonFacturar.Enabled = True
            ButtonEliminarBono.Enabled = True
            LabelNumBono.Text = Bono.NumBono
            Me.Text = String.Format("Bono nº {0}", Bono.NumBono)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub _
        FormBonoVenta_Closing(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles _
        Me.Closing
        'Si se sale sin facturar hay que preguntar si se elimina el bono, porque no se va a poder cobrar
        If Bono.Id > 0 And Bono.IdFactura = 0 Then
            Dim q As DialogResult = MessageBox.Show("El bono no ha sido facturado. Si sale ahora sin facturarlo se eliminará." & vbCrLf & "¿Desea continuar de todas formas?", "Comprobaciones", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If q = Windows.Forms.DialogResult.Yes Then
                If Not cBonos.BorrarBono() Then MsgBox("No se ha podido eliminar el bono")
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub _
        ButtonFacturar_Click(sender As System.Object, e As System.EventArgs) Handles _
        ButtonFacturar.Click
        Me.Cursor = Cursors.WaitCursor
        'Genero una factura con el total del bono y como conceptos lo detallado en cada item
        Dim f As New FormDFactura
        f.quienLlama = "GESFACPROMINI"
        'titular de la factura
        f.eTitularDesdeVinculada = Cliente
        f.cFactura.entidad.IdBono = Bono.Id
        f.cFactura.entidad.IdCliente = Cliente.Id
        'Dataset para insertar línea
        Dim dsl As DataTable = DScomun.Tables("LINEAS_FACTURA").Clone
        Using dsl
            'Puntero al dataset
            f.cFactura.entidad.LineasDocumento = dsl
            '-----------------------------------------------------------------------
            'insertar una línea con el nombre del bono sin importe para que imprima el titulo
            Dim r As DataRow = f.cFactura.entidad.LineasDocumento.NewRow
            ' Title row: every quantity and amount is zero, so it only carries the voucher number
            ' and name as text on the invoice.
            r("Id") = 0                                         'id de la entrada
            r("IdDocumento") = 0                                'id de la factura
            r("IdArticulo") = -6                                'id del articulo de bono
            r("Codigo") = ""                                    'código del artículo
            r("Concepto") = String.Format("BONO Nº {0} - {1}", Bono.NumBono, Bono.Concepto)  'Concepto de la factura
            r("Cantidad") = 0                                   'Unidades o kg
            r("PC") = 0                                         'Precio de coste
            r("PVP") = 0                                        'Precio de venta (sin iva)
            r("Descuento") = 0                                  'Descuento en %
            r("Impuesto") = 0                                   'Porcentaje de impuesto
            r("Importe") = 0                                    'Total de la línea IVA y Rec eq incluido
            r("Detalles") = ""                                  'Para cualquier detalle que se quiera poner en la línea
            r("IdOperario") = 1                                 'Id del operario que ha realizado el servicio
            r("IdAlbaran") = 0                                  'Id del albarán del que procede
            r("LineaAlbaranPrincipal") = False                  'Esta línea tiene la referencia al albarán en el concepto
            r("IdBonoDetalle") = 0
            r("ContraIdBonoDetalle") = 0
            r("IdTarjetaRegalo") = 0
            f.cFactura.entidad.LineasDocumento.Rows.Add(r)
            f.cFactura.entidad.Concepto = Bono.Concepto
            '-----------------------------------------------------------------------
            'insertar una línea por cada uno de los items del bono
            Dim objalm As New ClassAlmacen
            For Each l As DataRow In Bono.Detalle.Rows
                objalm.entidad.Id = l("IdItem")
                ' Items whose article is not found are skipped, so the invoice can have fewer
                ' lines and a lower total than the voucher.
                If objalm.ObtenerArticulo(False) Then
                    r = f.cFactura.entidad.LineasDocumento.NewRow
                    r("Id") = 0                                         'id de la entrada
                    r("IdDocumento") = 0                                'id de la factura
                    r("IdArticulo") = objalm.entidad.Id                 'id del articulo
                    r("Codigo") = objalm.entidad.Codigo                 'código del artículo
                    r("Concepto") = objalm.entidad.Descripcion          'Concepto de la factura
                    r("Cantidad") = l("NumSesiones")                    'Unidades o kg
                    r("PC") = objalm.entidad.PC                         'Precio de coste
                    r("PVP") = l("PrecioSesion")                        'Precio de venta (sin iva)
                    r("Descuento") = 0                                  'Descuento en %
                    r("Impuesto") = l("TipoImpuesto")                   'Porcentaje de impuesto
                    r("Importe") = l("Importe")                         'Total de la línea IVA y Rec eq incluido
                    r("Detalles") = ""                                  'Para cualquier detalle que se quiera poner en la línea
                    r("IdOperario") = 1                                 'Id del operario que ha realizado el servicio
                    r("IdAlbaran") = 0                                  'Id del albarán del que procede
                    r("LineaAlbaranPrincipal") = False                  'Esta línea tiene la referencia al albarán en el concepto
                    r("IdBonoDetalle") = 0
                    r("ContraIdBonoDetalle") = 0
                    r("IdTarjetaRegalo") = 0
                    f.cFactura.entidad.LineasDocumento.Rows.Add(r)
                    ' Each found article's description is appended to the voucher name in detail
                    ' order.
                    f.cFactura.entidad.Concepto &= objalm.entidad.Descripcion
                End If
            Next
        End Using
        'Mostrar el diálogo de facturas
        f.ShowDialog()
        'grabo el id de la factura en el bono
        If f.cFactura.entidad.Id > 0 Then
            ' Set before anything else so a later Close passes the Closing check and does not
            ' offer to delete an invoiced voucher. This holds even if the update below fails.
            Bono.IdFactura = f.cFactura.entidad.Id
            LabelFactura.Text = f.cFactura.entidad.NumFactura
            cBonos.Bono.IdFactura = Bono.IdFactura
            ' A result of 0 means the voucher row was not updated. The form stays open with the
            ' message, and only success closes it.
            If cBonos.ActualizarBonoIdFactura = 0 Then
                Me.Mensajin("NO SE HA PODIDO ACTUALIZAR LA FACTURA EN EL BONO")
            Else
                Me.Close()
            End If
        End If
        f.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub _
        ButtonEliminarBono_Click(sender As System.Object, e As System.EventArgs) Handles _
        ButtonEliminarBono.Click
        ' The voucher is deleted first. Its invoice is removed only if that works, and the form
        ' closes even if the invoice cannot be removed.
        If cBonos.BorrarBono() Then
            'Si tenía factura, eliminarla y actualizar bono.Id=0, IdFactura=0
            If Bono.IdFactura > 0 Then
                Dim cf As New ClassFactura
                cf.entidad.Id = Bono.IdFactura
                If cf.EliminarDocumento() Then
                    Bono.IdFactura = 0
                    LabelFactura.Text = ""
                End If
            End If
            MessageBox.Show("El bono ha sido eliminado de forma satisfactoria", "Eliminar bono", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Reset before Close so the Closing handler does not ask again or try to delete the
            ' voucher a second time.
            Bono.Id = 0
            Me.Close()
        Else
            Mensajin("NO SE HA PODIDO ELIMINAR EL BONO")
        End If
    End Sub
    Private Sub _
        ButtonSeleccionarItem_Click(sender As System.Object, e As System.EventArgs) Handles _
        ButtonSeleccionarCliente.Click
        'Seleccionar cliente. Llamar al form de clientes
        Me.Cursor = Cursors.WaitCursor
        Dim f As New FormClientes
        f.modoCaptura = True
        f.ShowDialog()
        ' Nothing means no client was picked. Only Id and the shown name are updated on Cliente.
        If f.clienteSeleccionado IsNot Nothing Then
            Cliente.Id = f.clienteSeleccionado("Id")
            LabelCliente.Text = f.clienteSeleccionado("NombreRazon")
        End If
        f.Dispose()
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub _
        ButtonBorrarItem_Click(sender As System.Object, e As System.EventArgs) Handles _
        ButtonBorrarItem.Click
        'borrar item de la rejilla
        If Dgv.SelectedRows.Count = 1 Then
            Try
                Dgv.Rows.Remove(Dgv.Rows(Dgv.CurrentRow.Index))
                CalculaTotal()
            Catch ex As Exception
                Me.Mensajin("ERROR AL ELIMINAR EL ITEM")
            End Try
        End If
    End Sub

#End Region

End Class
