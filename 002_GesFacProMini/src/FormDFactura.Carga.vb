' Sets up the invoice form when it loads. It recolours the form and its panels from user settings,
' fills the operator, user and tax combos, then prepares either a new invoice or a saved one. For
' a new invoice it reads the client from eTitularDesdeVinculada when quienLlama is
' "GESFACPROMINI", or from cFactura.entidad.IdCliente otherwise, copies the client's discount,
' price type and advance balance into form state, and feeds preset, treatment and document lines
' through cLinea into the grid. A saved invoice is fetched with ObtenerDocumento and shown by
' PresentaDocumento. Mensajin shows a short coloured message that TimerMensajin or a click on the
' label hides again.
Imports GesFacProMini.ModuleMain

Partial Public Class FormDFactura
    Inherits System.Windows.Forms.Form

    Private _ModoModal As Boolean
    Public Property ModoModal As Boolean
        Get
            Return _ModoModal
        End Get
        Set(value As Boolean)
            _ModoModal = value
        End Set
    End Property

    ''' <summary>
    ''' Color True, the default, shows the message in red and False shows it in green-yellow.
    ''' Disabling the timer before enabling it again restarts its interval, so a new message gets
    ''' the full display time instead of what was left from the previous one.
    ''' </summary>
    Public Sub Mensajin(Mensaje As String, Optional ByVal Color As Boolean = True)
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If

        ' Raising the label keeps it above any panel that overlaps it.
        LabelMensajin.BringToFront()
        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub
    ''' <summary>
    ''' The timer tick and a click on the label both end here; the timer is stopped so it cannot
    ''' fire again for a message already hidden.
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

    Private Sub FormFactura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The same base colour goes through RebajarColor twice, with 30 for the form and 50 for
        ' PanelLinea, so the two backgrounds come from one setting with different amounts.
        Dim colorFondo As Color = My.Settings.ColorFormFactura
        Me.BackColor = RebajarColor(colorFondo, 30)

        ' This loop reaches only labels placed directly on the form. Labels inside panels are
        ' handled by the loops below, each with its own exclusion: Tag "0" in PanelUp, PanelDown
        ' and PanelIRPF, and the control name in PanelLinea and PanelCobrosPagos. Excluded labels
        ' keep their designer colour.
        For Each cr As Control In Me.Controls
            If TypeOf (cr) Is Label Then cr.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        For Each ctrl As Control In Me.PanelUp.Controls
            If TypeOf (ctrl) Is Label Then
                ' A label with no Tag gives Nothing, which VB compares as an empty string, so
                ' untagged labels are recoloured too.
                If CStr(ctrl.Tag) <> "0" Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctrl As Control In Me.PanelDown.Controls
            If TypeOf (ctrl) Is Label Then
                If CStr(ctrl.Tag) <> "0" Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctrl As Control In Me.PanelLinea.Controls
            If TypeOf (ctrl) Is Label Then
                If ctrl.Name <> "LabelImporte" Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctrl As Control In Me.PanelCobrosPagos.Controls
            If TypeOf (ctrl) Is Label Then
                If ctrl.Name <> "LabelImportePendiente" Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        For Each ctrl As Control In Me.PanelIRPF.Controls
            If TypeOf (ctrl) Is Label Then
                If CStr(ctrl.Tag) <> "0" Then ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Me.PanelLinea.BackColor = RebajarColor(colorFondo, 50)
        Me.Location = New Point(0, 0)
        ' The grid columns must exist before PrepararInterfaz adds any line to the grid.
        GenerarColumnasGridLineas()

        ' Both dictionaries refer to dicUsuariosAcceso, so both combos list the same entries.
        ' Binding a dictionary exposes key/value pairs, which is why Key is used as the value and
        ' Value as the text shown.
        dicUsuarios = dicUsuariosAcceso
        dicOperarios = dicUsuariosAcceso
        Me.ComboBoxOperario.DataSource = New BindingSource(dicOperarios, Nothing)
        Me.ComboBoxOperario.DisplayMember = "Value"
        Me.ComboBoxOperario.ValueMember = "Key"
        Me.ComboBoxUsuario.DataSource = New BindingSource(dicUsuarios, Nothing)
        Me.ComboBoxUsuario.DisplayMember = "Value"
        Me.ComboBoxUsuario.ValueMember = "Key"
        ' Zero goes in first so index 0 is the no-tax choice, followed by each rate from
        ' lisImpuestos.
        ComboBoxImpuesto.Items.Add(0)
        For Each iva As Single In lisImpuestos
            ComboBoxImpuesto.Items.Add(iva)
        Next
        Me.TextBoxDto.Text = "0"
        Me.TextBoxDto.Tag = 0
        Me.ComboBoxImpuesto.SelectedIndex = 0
        If gUsarIRPF Then
            Me.PanelIRPF.Visible = True
            ' For example, gPorIRPF 15 with gNumDecimales 2 shows "IRPF 15,00%" under a culture
            ' that uses a decimal comma.
            Me.LabelPorIRPF.Text = String.Format("IRPF {0}%", FormatNumber(gPorIRPF, gNumDecimales))
        End If
        ' This runs last because it depends on the bound combos and on the grid columns created
        ' above.
        PrepararInterfaz()
    End Sub

    Private Sub PrepararInterfaz()
        ' For any caller other than "GESFACPROMINI", the client label becomes bold and underlined
        ' and the invoice user is set to the current application user.
        If Me.quienLlama <> "GESFACPROMINI" Then
            Me.LabelFichaCliente.Font = New Font(LabelFichaCliente.Font.FontFamily, 9, FontStyle.Bold Or FontStyle.Underline)
            cFactura.entidad.IdUsuario = UsuarioApp.Id
        End If

        ' Id 0 means an invoice not yet saved: the save button is enlarged and shown, and the
        ' payments panel stays hidden.
        If cFactura.entidad.Id = 0 Then
            Me.LabelFecha.Text = cFactura.entidad.Fecha.ToShortDateString
            Me.ComboBoxImpuesto.SelectedIndex = 0
            Me.ButtonGrabar.Size = New Size(220, 100)
            Me.ButtonGrabar.Location = New Point(9, 34)
            Me.ButtonGrabar.Visible = True
            Me.PanelCobrosPagos.Visible = False
            Me.ComboBoxOperario.SelectedValue = cFactura.entidad.IdOperario
            Me.ComboBoxUsuario.SelectedValue = cFactura.entidad.IdUsuario

            Dim cCliente As New ClassClientes

            If Me.quienLlama = "GESFACPROMINI" Then
                ' Id 0 means no client was passed in. Setting cerrarFormulario and returning skips
                ' all further setup, including the bono and tarjeta block at the end.
                If eTitularDesdeVinculada.Id = 0 Then
                    MsgBox("NO SE HA PASADO TITULAR DE LA FACTURA. NO ES POSIBLE CONTINUAR", vbCritical)
                    cerrarFormulario = True
                    Return
                End If
                cCliente.entidad.Id = eTitularDesdeVinculada.Id
                If cCliente.ObtenerCliente() = False Then
                    MsgBox("NO SE HA PODIDO OBTENER LOS DATOS DEL CLIENTE. NO ES POSIBLE CONTINUAR", vbCritical)
                    cerrarFormulario = True
                    Return
                End If
                cFactura.entidad.IdCliente = eTitularDesdeVinculada.Id
                ' Id 1 is the cash client ("CONTADO" below), so contact details are compared only
                ' for real clients. Each differing field is copied from the incoming data, and
                ' ActualizarFiliacion is called once and only if something changed. A failed
                ' update only warns, and setup goes on.
                If cCliente.entidad.Id > 1 Then
                    Dim hayCambiosFiliacion As Boolean = False
                    If eTitularDesdeVinculada.Nif <> cCliente.entidad.Nif Then
                        cCliente.entidad.Nif = eTitularDesdeVinculada.Nif
                        hayCambiosFiliacion = True
                    End If
                    If eTitularDesdeVinculada.NombreRazon <> cCliente.entidad.NombreRazon Then
                        cCliente.entidad.NombreRazon = eTitularDesdeVinculada.NombreRazon
                        hayCambiosFiliacion = True
                    End If
                    If eTitularDesdeVinculada.Telefono <> cCliente.entidad.Telefono Then
                        cCliente.entidad.Telefono = eTitularDesdeVinculada.Telefono
                        hayCambiosFiliacion = True
                    End If
                    If eTitularDesdeVinculada.Movil <> cCliente.entidad.Movil Then
                        cCliente.entidad.Movil = eTitularDesdeVinculada.Movil
                        hayCambiosFiliacion = True
                    End If
                    If eTitularDesdeVinculada.Direccion <> cCliente.entidad.Direccion Then
                        cCliente.entidad.Direccion = eTitularDesdeVinculada.Direccion
                        hayCambiosFiliacion = True
                    End If
                    If eTitularDesdeVinculada.Localidad <> cCliente.entidad.Localidad Then
                        cCliente.entidad.Localidad = eTitularDesdeVinculada.Localidad
                        hayCambiosFiliacion = True
                    End If
                    If eTitularDesdeVinculada.Postal <> cCliente.entidad.Postal Then
                        cCliente.entidad.Postal = eTitularDesdeVinculada.Postal
                        hayCambiosFiliacion = True
                    End If
                    If eTitularDesdeVinculada.Provincia <> cCliente.entidad.Provincia Then
                        cCliente.entidad.Provincia = eTitularDesdeVinculada.Provincia
                        hayCambiosFiliacion = True
                    End If
                    If eTitularDesdeVinculada.Correo <> cCliente.entidad.Correo Then
                        cCliente.entidad.Correo = eTitularDesdeVinculada.Correo
                        hayCambiosFiliacion = True
                    End If
                    If hayCambiosFiliacion Then
                        If Not cCliente.ActualizarFiliacion(eTitularDesdeVinculada) Then
                            MsgBox("Se ha intentado actualizar los datos de filiación del cliente sin éxito", MsgBoxStyle.Exclamation)
                        End If
                    End If
                End If
            End If

            ' The cash client shows fixed texts and loads no client record.
            If cFactura.entidad.IdCliente = 1 Then
                LabelIdCliente.Text = "1"
                LabelCliente.Text = "CONTADO"
                LabTotalConIgic.Text = "0,00"

            Else
                ' On the "GESFACPROMINI" path cCliente was already loaded above, so it is read
                ' here only for other callers.
                If Me.quienLlama <> "GESFACPROMINI" Then
                    cCliente.entidad.Id = cFactura.entidad.IdCliente
                    If cCliente.ObtenerCliente() = False Then
                        MsgBox("NO SE HA PODIDO OBTENER LOS DATOS DEL CLIENTE. NO ES POSIBLE CONTINUAR", vbCritical)
                        cerrarFormulario = True
                        Return
                    End If
                End If
                cFactura.entidadTitular = New ClassEntidadCliente
                ' From here the invoice takes the client's id, name and default discount, and the
                ' form takes the price type and the advance balance.
                cFactura.entidadTitular = cCliente.entidad
                cFactura.entidad.IdCliente = cFactura.entidadTitular.Id
                cFactura.entidad.Cliente = cFactura.entidadTitular.NombreRazon
                clienteTipoPVP = cFactura.entidadTitular.TipoPVP
                cFactura.entidad.PorDescuento = cFactura.entidadTitular.Descuento
                ' The advance balance is debit minus credit, rounded to gNumDecimales; for
                ' example, 100 minus 40 gives 60.
                saldoAnticipo = Math.Round(cFactura.entidadTitular.AnticipoDebe - cFactura.entidadTitular.AnticipoHaber, gNumDecimales)

                Me.LabelIdCliente.Text = cFactura.entidad.IdCliente
                Me.LabelCliente.Text = cFactura.entidad.Cliente

                ' Invoices tied to a bono or a gift card start with a global discount of 0 instead
                ' of the client's default.
                If cFactura.entidad.IdBono = 0 And cFactura.entidad.IdTarjeta = 0 Then
                    Me.TextBoxDtoGlobal.Tag = cFactura.entidad.PorDescuento
                    Me.TextBoxDtoGlobal.Text = cFactura.entidad.PorDescuento
                Else
                    Me.TextBoxDtoGlobal.Tag = 0
                    Me.TextBoxDtoGlobal.Text = "0,00"
                End If
                If Not String.IsNullOrEmpty(cFactura.entidad.NotasPublicas) Then Me.ButtonNotas.BackColor = Color.Yellow


                If Me.quienLlama <> "GESFACPROMINI" Then
                    If cFactura.entidad.LineasPreEstablecidas IsNot Nothing Then
                        If cFactura.entidad.LineasPreEstablecidas.Rows.Count > 0 Then
                            ' Each preset row is copied field by field into cLinea, added through
                            ' GestionaLineaGrid, and then cleared by ReseteaLinea before the next
                            ' row. A DBNull in any of these columns makes its conversion throw.
                            For Each lp As DataRow In cFactura.entidad.LineasPreEstablecidas.Rows
                                cLinea.IdArticulo = CInt(lp.Item("IdArticulo"))
                                cLinea.Codigo = CStr(lp.Item("Codigo"))
                                cLinea.Concepto = CStr(lp.Item("Concepto"))
                                cLinea.Cantidad = CSng(lp.Item("Cantidad"))
                                cLinea.PVP = CSng(lp.Item("PVP"))
                                cLinea.Descuento = CSng(lp.Item("Descuento"))
                                cLinea.Importe = CSng(lp.Item("Importe"))
                                cLinea.Impuesto = CSng(lp.Item("Impuesto"))
                                cLinea.IdOperario = CInt(lp.Item("IdOperario"))
                                cLinea.IdAlbaran = CInt(lp.Item("IdAlbaran"))
                                cLinea.LineaAlbaranPrincipal = CBool(lp.Item("LineaAlbaranPrincipal"))
                                cLinea.IdBonoDetalle = CInt(lp.Item("IdBonoDetalle"))
                                cLinea.ContraIdBonoDetalle = CInt(lp.Item("ContraIdBonoDetalle"))
                                cLinea.IdTarjetaRegalo = CInt(lp.Item("IdTarjetaRegalo"))
                                GestionaLineaGrid()
                                ReseteaLinea()
                            Next
                        End If
                    End If
                End If

                If cFactura.entidad.LineasTratamientos IsNot Nothing Then
                    If cFactura.entidad.LineasTratamientos.Rows.Count > 0 Then
                        For Each lt As DataRow In cFactura.entidad.LineasTratamientos.Rows
                            Dim codigoArticuloTratamiento As String = CStr(lt.Item("codigo"))
                            ' Each treatment row starts from a fresh line with quantity 1. Only
                            ' when the article lookup leaves IdArticulo above 0 does the line
                            ' reach the grid, with its price used as the amount.
                            cLinea = New ClassEntidadLinea
                            cLinea.Cantidad = 1
                            If Not String.IsNullOrEmpty(codigoArticuloTratamiento) Then ObtenerArticuloPorCodigo(codigoArticuloTratamiento, False)
                            If cLinea.IdArticulo > 0 Then
                                cLinea.Importe = cLinea.PVP
                                If Not gAgruparElementosDocumento AndAlso CInt(lt.Item("pieza")) > 0 Then
                                    ' When elements are not grouped, a positive piece number is
                                    ' appended; for example, concept "Limpieza" with pieza 12
                                    ' becomes "Limpieza (12)".
                                    cLinea.Concepto = String.Format("{0} ({1})", cLinea.Concepto, lt.Item("pieza").ToString)
                                End If
                                GestionaLineaGrid()
                            Else
                                ' Rows with no matching article add their subgroup to a "#"-joined
                                ' list, e.g. "A#B" after two misses.
                                If String.IsNullOrEmpty(mensajeGeneraLineasDesdeTratamientos) Then
                                    mensajeGeneraLineasDesdeTratamientos = CStr(lt.Item("subgrupo"))
                                Else
                                    mensajeGeneraLineasDesdeTratamientos &= "#" & CStr(lt.Item("subgrupo"))
                                End If
                            End If
                            ' indiceLinea is reset after every row, whether or not a line was
                            ' added.
                            indiceLinea = -1
                        Next
                        ReseteaLinea()
                    End If
                End If


                If Not cFactura.entidad.LineasDocumento Is Nothing Then
                    ' Existing document lines are shown first, then the totals are calculated from
                    ' them.
                    PresentarLineasDocumento()
                    CalcularTotal()
                End If
            End If

        Else
            Me.ButtonGrabar.Visible = False
            ' A saved invoice hides the save button and shows the payments panel. Its data is
            ' shown only if ObtenerDocumento succeeds.
            Me.PanelCobrosPagos.Visible = True

            If cFactura.ObtenerDocumento() Then PresentaDocumento()

        End If

        ' This runs for both new and saved invoices. A bono or gift-card invoice hides line entry
        ' and client selection, and the matching action buttons.
        If cFactura.entidad.IdBono > 0 Or cFactura.entidad.IdTarjeta > 0 Then
            Me.PanelLinea.Visible = False
            Me.ButtonSeleccionarCliente.Visible = False

            If cFactura.entidad.IdBono > 0 Then Me.ButtonBono.Visible = False
            If cFactura.entidad.IdTarjeta > 0 Then
                Me.ButtonBono.Visible = False
                Me.ButtonAplicarTarjeta.Visible = False
            End If
        End If


    End Sub
    Private Sub PresentaDocumento()
        Me.LabelNumero.Text = cFactura.entidad.NumFactura
        Me.LabelDocumento.Text = cFactura.entidad.NumDocumento
        Me.LabelFecha.Text = cFactura.entidad.Fecha.ToShortDateString
        Me.LabelIdCliente.Text = cFactura.entidad.IdCliente.ToString
        Me.LabelCliente.Text = cFactura.entidad.Cliente
        Me.ComboBoxOperario.SelectedValue = cFactura.entidad.IdOperario
        Me.ComboBoxUsuario.SelectedValue = cFactura.entidad.IdUsuario
        ' The notes button turns yellow when either the public or the private notes have text.
        If String.IsNullOrEmpty(cFactura.entidad.NotasPublicas) And String.IsNullOrEmpty(cFactura.entidad.NotasPrivadas) Then
            Me.ButtonNotas.BackColor = Drawing.Color.Gainsboro
        Else
            Me.ButtonNotas.BackColor = Drawing.Color.Yellow
        End If
        Me.TextBoxDtoGlobal.Tag = cFactura.entidad.PorDescuento
        Me.TextBoxDtoGlobal.Text = cFactura.entidad.PorDescuento

        ' The accounted amount is total minus pending; for example, a total of 121 with 21 pending
        ' gives 100.
        cFactura.entidad.ImporteContable = CSng(Math.Round(CDbl(cFactura.entidad.Total - cFactura.entidad.Pendiente), ModuleMain.gNumDecimales))
        saldoAnticipo = CSng(Math.Round(CDbl(cFactura.entidadTitular.AnticipoDebe - cFactura.entidadTitular.AnticipoHaber), ModuleMain.gNumDecimales))

        PresentarLineasDocumento()
        ' documentoRecuperado is set only when CalcularTotal reports success, after the lines have
        ' been presented.
        If CalcularTotal() Then documentoRecuperado = True
        Me.ButtonImprimir.Visible = True
        ' The tax selector goes back to the zero entry for any new line entered on the saved
        ' invoice.
        Me.ComboBoxImpuesto.SelectedIndex = 0
    End Sub

End Class
