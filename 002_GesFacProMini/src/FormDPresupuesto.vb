''' <summary>
''' Edits a quote (presupuesto). Its parts are a header with titular, date, user and notes, a grid
''' of lines, a document discount, and totals grouped by tax rate. A new quote (entidad.Id = 0) is
''' built in memory from the titular in eTitularDesdeVinculada and is written to the database only
''' by ButtonGrabar. A stored quote is loaded through ObtenerDocumento, and each later change to a
''' line, the titular, the discount, the user or the notes is written through cPresupuesto at once.
''' The line editor keeps the working line in cLinea, its grid row in indiceLinea and its earlier
''' values in cLineaOld; GestionaLineaGrid places it in the grid, CalcularTotal rebuilds the totals
''' from the grid, and a failure in either step reverses the grid change. The caller must set
''' cPresupuesto or eTitularDesdeVinculada before showing the form, because PrepararInterfaz runs in
''' Load and the Shown handler closes the form when that setup failed.
''' </summary>
Public Class FormDPresupuesto
    'Propiedades
    Public cPresupuesto As New ClassPresupuesto
    ''' <summary>
    ''' Titular handed in by the caller for a new quote. PrepararInterfaz stops with an error when
    ''' its Id is 0. For stored clients with an Id above 1, each of its contact fields that differs
    ''' overwrites the value read from the database.
    ''' </summary>
    Public eTitularDesdeVinculada As New ClassEntidadCliente
    ''' <summary>
    ''' Working line behind the line editor. It is filled from the warehouse picker, from a code
    ''' lookup, from a treatment row or from a double-clicked grid row. ReseteaLinea replaces it
    ''' with a fresh object after each accepted line.
    ''' </summary>
    Private cLinea As New ClassEntidadLinea
    ''' <summary>
    ''' Before-image of the grid row being edited or merged into. It is passed with cLinea to
    ''' ActualizarLinea, and RestaurarLineaGrid writes it back into the row when saving the change
    ''' fails.
    ''' </summary>
    Private cLineaOld As New ClassEntidadLinea
    ''' <summary>
    ''' User Id to name pairs bound to ComboBoxUsuario: Key is the value and Value is the displayed
    ''' text.
    ''' </summary>
    Private dicUsuarios As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Grid row the working line maps to. -1 means the next accepted line is inserted as a new row
    ''' (or merged when grouping finds the same article). Any other value means that row is updated
    ''' on accept or removed by ButtonLineaBorrar.
    ''' </summary>
    Private indiceLinea As Integer = -1
    ''' <summary>
    ''' Price tier of the titular, expected to be 1 to 4, which selects PVP1 to PVP4 whenever an
    ''' article is loaded into a line. It stays 1 until a titular is set.
    ''' </summary>
    Private clienteTipoPVP As Byte = 1
    ''' <summary>
    ''' Grid row index that CalcularTotal leaves out, so the totals can be computed as if a row were
    ''' already gone before its database delete. -1 means no row is skipped.
    ''' </summary>
    Private idLineaEnProcesoDeBorrado As Integer = -1
    ''' <summary>
    ''' Per-tax-rate subtotals, rebuilt from scratch on each CalcularTotal call and handed to the
    ''' entity. Entries follow the order in which each rate first appears in the grid.
    ''' </summary>
    Private localListaBasesImponibles As List(Of ClassBaseImponible) = Nothing
    ''' <summary>
    ''' Set only when a stored quote was loaded and its totals computed. The Shown handler reports
    ''' an error and closes the form while it is False for a stored quote.
    ''' </summary>
    Private documentoRecuperado As Boolean = False
    'ctrl
    Private cerrarFormulario As Boolean = False
    ''' <summary>
    ''' Subgroup names of treatment rows whose code matched no article, joined with "#". The Shown
    ''' handler splits on "#" to list them one per line.
    ''' </summary>
    Private mensajeGeneraLineasDesdeTratamientos As String = ""

    '****************************************************************************************************************
    'MENSAJES APLICACION
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        'Color True=ROJO
        'Color False=VERDE
        TimerMensajin.Enabled = False

        LabelMensajin.Text = Mensaje

        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If

        LabelMensajin.Visible = True
        ' Disabling the timer at the start and enabling it again here restarts its interval, so a
        ' new message gets the full display time instead of what was left of the previous one.
        TimerMensajin.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides and clears the message and stops the timer. It is called on the timer's first tick and
    ''' on a click on the label, so a message stays at most one timer interval.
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
    '****************************************************************************************************************

    Private Sub FormFactura_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Aplicar colores skin
        Dim fondo As Color = My.Settings.ColorFormPresupuesto
        BackColor = fondo

        'Establecer colores del interfaz
        'ETIQUETAS TITULU
        For Each c As Control In Controls
            ' Only labels placed directly on the form are reached here. Controls does not include
            ' children of nested containers, so the three panels are walked separately below.
            If TypeOf c Is Label Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        'las del panel de cabecera
        For Each c As Control In PanelUp.Controls
            ' Header and footer labels tagged "0" keep their designer colour. CStr of a Nothing
            ' tag gives an empty string, so labels with no tag are recoloured.
            If TypeOf c Is Label AndAlso CStr(c.Tag) <> "0" Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        'las del panel de pie
        For Each c As Control In PanelDown.Controls
            If TypeOf c Is Label AndAlso CStr(c.Tag) <> "0" Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next
        'las del panel de líneas
        For Each c As Control In PanelLinea.Controls
            ' In the line panel every label except LabelImporte takes the main label colour;
            ' LabelImporte keeps its own.
            If TypeOf c Is Label AndAlso c.Name <> "LabelImporte" Then
                c.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        'establecer el color del panel de líneas un tono más claro que el fondo del formulario
        PanelLinea.BackColor = RebajarColor(fondo, 10)

        Me.Left = 0
        Me.Top = 0

        'DGV LINEAS
        GenerarColumnasGridLineas()

        'USUARIOS
        dicUsuarios = dicUsuariosAcceso
        ' A BindingSource over the dictionary exposes KeyValuePair items. DisplayMember "Value"
        ' shows the names, and ValueMember "Key" makes SelectedValue the user Id that
        ' PrepararInterfaz sets and CambiarUsuario reads.
        ComboBoxUsuario.DataSource = New BindingSource(dicUsuarios, Nothing)
        ComboBoxUsuario.DisplayMember = "Value"
        ComboBoxUsuario.ValueMember = "Key"

        'IMPUESTOS
        ComboBoxImpuesto.Items.Add(0)
        ' Rate 0 is added before the configured rates, so SelectedIndex 0 (used here, in
        ' ReseteaLinea and after loading) selects a tax-free line. Lines later set SelectedItem to
        ' their Impuesto value, which selects the list entry equal to that rate.
        For Each impuesto As Single In lisImpuestos
            ComboBoxImpuesto.Items.Add(impuesto)
        Next

        'DESCUENTO ARTICULO
        TextBoxDto.Text = "0"
        ' Throughout the editor, Tag holds the parsed number and Text the typed string. Building a
        ' line reads Tag (with CInt or CSng), so both are set together.
        TextBoxDto.Tag = 0

        ComboBoxImpuesto.SelectedIndex = 0

        ' When IRPF is enabled, the withholding panel becomes visible and its label shows the
        ' configured percentage. CalcularTotal fills in the amount.
        If gUsarIRPF Then
            PanelIRPF.Visible = True
            LabelPorIRPF.Text = String.Format("IRPF {0}%", FormatNumber(gPorIRPF, gNumDecimales))
        End If

        ' Runs last because it may add lines to the grid and set the user combo, which need the
        ' columns and bindings created above.
        PrepararInterfaz()
    End Sub

    ''' <summary>
    ''' Chooses the mode by entidad.Id. With 0, a new quote is built around eTitularDesdeVinculada,
    ''' including lines generated from treatments. Otherwise the stored quote is loaded and shown.
    ''' Failures raise nothing: they set cerrarFormulario or leave documentoRecuperado False, and
    ''' the Shown handler closes the form.
    ''' </summary>
    Private Sub PrepararInterfaz()
        If cPresupuesto.entidad.Id = 0 Then
            LabTotalConIgic.Text = "0,00"
            'comprobar si viene titular desde un vinculo
            If eTitularDesdeVinculada.Id = 0 Then
                'ERROR; ABORTAR
                MsgBox("NO SE HA PASADO TITULAR DEL PRESUPUESTO. NO ES POSIBLE CONTINUAR", MsgBoxStyle.Critical)
                ' The form cannot close cleanly from Load, so the flag is read later. Shown closes
                ' the form, and FormClosing then skips the unsaved-document prompt.
                cerrarFormulario = True
                Exit Sub
            Else
                'obtener los datos del cliente para asegurarnos de que tiene todos los datos
                '(si es recuperado de cartera de clientes vendrá completo pero puede ser que venga de un eTitular (FichaCliente) asignado sólo con nif y nombre;
                'es un pulso)
                'clientes: obtener cliente almacenado
                Dim cClientesLocal As New ClassClientes
                ' The full client record is reloaded by Id because the titular passed in may carry
                ' only some of its fields.
                cClientesLocal.entidad.Id = eTitularDesdeVinculada.Id
                If Not cClientesLocal.ObtenerCliente Then
                    'ERROR; ABORTAR
                    MsgBox("NO SE HA PODIDO OBTENER LOS DATOS DEL CLIENTE. NO ES POSIBLE CONTINUAR", MsgBoxStyle.Critical)
                    cerrarFormulario = True
                    Exit Sub
                Else
                    'verificar que el cliente es habitual (diferente del cliente de contado): si no es habitual existe la posibilidad de 
                    'que existan datos diferentes; de ser así, actualizarlos
                    If cClientesLocal.entidad.Id > 1 Then
                        'es cliente habitual; comprobar que los datos traidos son los mismos: nif, nr, direccion, localidad, postal, provincia, otros...
                        Dim actualizarFiliacion As Boolean = False
                        ' Only clients with an Id above 1 are compared. Each field of the passed
                        ' titular that differs from the stored one replaces it, and one
                        ' ActualizarFiliacion call is made when any field changed. Example: a new
                        ' phone number alone sets actualizarFiliacion and triggers a single
                        ' update.
                        If eTitularDesdeVinculada.Nif <> cClientesLocal.entidad.Nif Then
                            cClientesLocal.entidad.Nif = eTitularDesdeVinculada.Nif
                            actualizarFiliacion = True
                        End If
                        If eTitularDesdeVinculada.NombreRazon <> cClientesLocal.entidad.NombreRazon Then
                            cClientesLocal.entidad.NombreRazon = eTitularDesdeVinculada.NombreRazon
                            actualizarFiliacion = True
                        End If
                        If eTitularDesdeVinculada.Telefono <> cClientesLocal.entidad.Telefono Then
                            cClientesLocal.entidad.Telefono = eTitularDesdeVinculada.Telefono
                            actualizarFiliacion = True
                        End If
                        If eTitularDesdeVinculada.Movil <> cClientesLocal.entidad.Movil Then
                            cClientesLocal.entidad.Movil = eTitularDesdeVinculada.Movil
                            actualizarFiliacion = True
                        End If
                        If eTitularDesdeVinculada.Direccion <> cClientesLocal.entidad.Direccion Then
                            cClientesLocal.entidad.Direccion = eTitularDesdeVinculada.Direccion
                            actualizarFiliacion = True
                        End If
                        If eTitularDesdeVinculada.Localidad <> cClientesLocal.entidad.Localidad Then
                            cClientesLocal.entidad.Localidad = eTitularDesdeVinculada.Localidad
                            actualizarFiliacion = True
                        End If
                        If eTitularDesdeVinculada.Postal <> cClientesLocal.entidad.Postal Then
                            cClientesLocal.entidad.Postal = eTitularDesdeVinculada.Postal
                            actualizarFiliacion = True
                        End If
                        If eTitularDesdeVinculada.Provincia <> cClientesLocal.entidad.Provincia Then
                            cClientesLocal.entidad.Provincia = eTitularDesdeVinculada.Provincia
                            actualizarFiliacion = True
                        End If
                        If eTitularDesdeVinculada.Correo <> cClientesLocal.entidad.Correo Then
                            cClientesLocal.entidad.Correo = eTitularDesdeVinculada.Correo
                            actualizarFiliacion = True
                        End If
                        If actualizarFiliacion Then
                            ' A failed update only warns. The quote goes on with the merged values
                            ' held in cClientesLocal.entidad.
                            If Not cClientesLocal.ActualizarFiliacion(eTitularDesdeVinculada) Then
                                MsgBox("Se ha intentado actualizar los datos de filiación del cliente sin éxito",
                                       MsgBoxStyle.Exclamation)
                            End If
                        End If
                    End If
                    'establecer el titular con los datos obtenidos
                    cPresupuesto.entidadTitular = New ClassEntidadCliente
                    ' The titular takes the loaded client data, including any fields merged from
                    ' the passed titular.
                    cPresupuesto.entidadTitular = cClientesLocal.entidad
                    'establecer entidadDocumento con los datos del titular
                    cPresupuesto.entidad.IdCliente = cPresupuesto.entidadTitular.Id
                    cPresupuesto.entidad.Cliente = cPresupuesto.entidadTitular.NombreRazon
                    ' The client's price tier and default discount flow into the quote. The tier
                    ' drives article pricing from now on, and the discount fills the document
                    ' discount box, its Tag and the entity.
                    clienteTipoPVP = cPresupuesto.entidadTitular.TipoPVP
                    cPresupuesto.entidad.PorDescuento = cPresupuesto.entidadTitular.Descuento
                    'sustituir el interfaz con los datos obtenidos y su actualización simultánea a la BD
                    LabelIdCliente.Text = cPresupuesto.entidad.IdCliente
                    LabelCliente.Text = cPresupuesto.entidad.Cliente
                    TextBoxDtoGlobal.Tag = cPresupuesto.entidad.PorDescuento
                    TextBoxDtoGlobal.Text = cPresupuesto.entidad.PorDescuento

                    ' Selects the combo entry whose user Id the entity holds.
                    ComboBoxUsuario.SelectedValue = cPresupuesto.entidad.IdUsuario

                    ' A new quote highlights the notes button when public notes arrived with it.
                    If Not String.IsNullOrEmpty(cPresupuesto.entidad.NotasPublicas) Then
                        ButtonNotas.BackColor = Drawing.Color.Yellow
                    End If

                    'INCLUIR LÍNEAS GENERADAS AUTOMÁTICAMENTE DESDE TRATAMIENTOS
                    If cPresupuesto.entidad.LineasTratamientos IsNot Nothing AndAlso cPresupuesto.entidad.LineasTratamientos.Rows.Count > 0 Then
                        Dim codigoXTratamientoGrupo As String = ""
                        For Each lineaT As DataRow In cPresupuesto.entidad.LineasTratamientos.Rows
                            codigoXTratamientoGrupo = lineaT("codigo")
                            'obtener el artículo asociado al código si existe
                            cLinea = New ClassEntidadLinea
                            cLinea.Cantidad = 1
                            ' The lookup fills cLinea without touching the editor boxes (second
                            ' argument False). An empty code skips the lookup and leaves
                            ' IdArticulo at 0, which sends the row to the not-transferred list.
                            If Not String.IsNullOrEmpty(codigoXTratamientoGrupo) Then ObtenerArticuloPorCodigo(codigoXTratamientoGrupo, False)
                            ' Importe is set straight to PVP, which equals the line amount for
                            ' quantity 1 with no line discount.
                            If cLinea.IdArticulo > 0 Then
                                'insertar la línea con el precio del almacén en el pvp
                                cLinea.Importe = cLinea.PVP
                                'hay que añadir el número de pieza si éste existe
                                If Not gAgruparElementosDocumento Then
                                    ' With grouping off, a piece number above 0 is appended to the
                                    ' concept, e.g. concept "X" with piece 12 becomes "X (12)".
                                    ' With grouping on, GestionaLineaGrid adds lines of an article
                                    ' already in the grid to that row, and the piece is left out.
                                    If CInt(lineaT("pieza")) > 0 Then
                                        cLinea.Concepto = String.Format("{0} ({1})", cLinea.Concepto, lineaT("pieza").ToString)
                                    End If
                                End If
                                ' For a new quote this adds or merges the row in the grid and
                                ' recomputes the totals; nothing reaches the database until the
                                ' quote is saved.
                                GestionaLineaGrid()
                            Else
                                'acumular el grupo del tratamiento para avisar que no ha sido traspasado (suponemos que no existe en el almacén de artículos)
                                If String.IsNullOrEmpty(mensajeGeneraLineasDesdeTratamientos) Then
                                    ' The first subgroup is stored alone and each later one is
                                    ' prefixed with "#", e.g. A then B gives "A#B".
                                    mensajeGeneraLineasDesdeTratamientos = lineaT("subgrupo")
                                Else
                                    mensajeGeneraLineasDesdeTratamientos &= "#" & CStr(lineaT("subgrupo"))
                                End If
                            End If
                            'forzar la creación de una nueva línea
                            indiceLinea = -1
                        Next
                        ' After all treatment rows, the editor and working line are cleared so the
                        ' user starts on a blank new line.
                        ReseteaLinea()
                    End If
                End If
            End If
            ' Reached for a new quote whose titular loaded. The date label is parsed back into
            ' Fecha when the quote is saved.
            LabelFecha.Text = cPresupuesto.entidad.Fecha.ToShortDateString
            ' A new quote shows an enlarged save button over the header area. A stored quote hides
            ' it, because its changes are written one by one.
            ButtonGrabar.Size = New Size(220, 100)
            ButtonGrabar.Location = New Point(9, 34)
            ButtonGrabar.Visible = True
        Else
            ButtonGrabar.Visible = False
            ' When loading fails nothing is filled and documentoRecuperado stays False, so the
            ' Shown handler reports the failure and closes the form.
            If cPresupuesto.ObtenerDocumento Then
                'establecer cabecera
                LabelDocumento.Text = cPresupuesto.entidad.NumDocumento
                LabelFecha.Text = cPresupuesto.entidad.Fecha.ToShortDateString
                LabelIdCliente.Text = cPresupuesto.entidad.IdCliente.ToString
                LabelCliente.Text = cPresupuesto.entidad.Cliente

                ComboBoxUsuario.SelectedValue = cPresupuesto.entidad.IdUsuario

                If String.IsNullOrEmpty(cPresupuesto.entidad.NotasPublicas) And String.IsNullOrEmpty(cPresupuesto.entidad.NotasPrivadas) Then
                    ButtonNotas.BackColor = Drawing.Color.Gainsboro
                Else
                    ButtonNotas.BackColor = Drawing.Color.Yellow
                End If

                'establecer pie
                TextBoxDtoGlobal.Tag = cPresupuesto.entidad.PorDescuento
                TextBoxDtoGlobal.Text = cPresupuesto.entidad.PorDescuento.ToString

                'LINEAS
                PresentarLineasDocumento()

                'TOTAL
                If CalcularTotal() Then
                    ' The quote counts as recovered only when the totals also compute. The grid
                    ' must be filled first because CalcularTotal reads its rows.
                    documentoRecuperado = True
                End If

                ButtonImprimir.Visible = True

                ' The line editor's tax rate starts at index 0, rate 0, for the next new line.
                ComboBoxImpuesto.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick another titular from the client list and applies its Id, name, price tier
    ''' and discount. The current values are saved first. A failed client load, a failed total or a
    ''' failed database update restores all of them, including the labels and the discount box.
    ''' Closing the list without a selection changes nothing.
    ''' </summary>
    Private Sub SeleccionarTitular()
        Cursor = Cursors.WaitCursor
        Dim error_ As Boolean = False

        ' Snapshot of everything this method may change, restored below when error_ is set.
        Dim auxIdCliente As Integer = cPresupuesto.entidad.IdCliente
        Dim auxNombreCliente = cPresupuesto.entidad.Cliente
        Dim auxTipoPVPCliente = clienteTipoPVP
        Dim auxDtoDoc = cPresupuesto.entidad.PorDescuento
        Dim auxTitular As ClassEntidadCliente
        auxTitular = cPresupuesto.entidadTitular

        Dim fCliente As New FormClientes
        fCliente.modoCaptura = True
        fCliente.ShowDialog()
        If fCliente.clienteSeleccionado IsNot Nothing Then
            'clientes: obtener cliente almacenado
            Dim cClientesLocal As New ClassClientes
            ' The list returns a row; only its Id is used, and the full record is reloaded from
            ' the database.
            cClientesLocal.entidad.Id = fCliente.clienteSeleccionado("Id")
            If cClientesLocal.ObtenerCliente Then
                'establecer el titular con los datos obtenidos
                cPresupuesto.entidadTitular = New ClassEntidadCliente
                cPresupuesto.entidadTitular = cClientesLocal.entidad
            Else
                error_ = True
            End If
            If Not error_ Then
                'establecer entidadDocumento con los datos del titular
                cPresupuesto.entidad.IdCliente = cPresupuesto.entidadTitular.Id
                cPresupuesto.entidad.Cliente = cPresupuesto.entidadTitular.NombreRazon
                ' Existing lines keep their prices; the new tier applies only to articles loaded
                ' afterwards.
                clienteTipoPVP = cPresupuesto.entidadTitular.TipoPVP
                cPresupuesto.entidad.PorDescuento = cPresupuesto.entidadTitular.Descuento

                'sustituir el interfaz con los datos obtenidos y su actualización simultánea a la BD
                LabelIdCliente.Text = cPresupuesto.entidad.IdCliente
                LabelCliente.Text = cPresupuesto.entidad.Cliente
                TextBoxDtoGlobal.Tag = cPresupuesto.entidad.PorDescuento
                TextBoxDtoGlobal.Text = cPresupuesto.entidad.PorDescuento.ToString
            End If
            'totales: recalcular
            If Not CalcularTotal() Then error_ = True
            ' Only a stored quote writes the change. The second argument tells ActualizarTotal
            ' whether the document discount changed, e.g. an old discount of 5 and a new client
            ' discount of 10 gives True.
            If cPresupuesto.entidad.Id > 0 And Not error_ Then
                Dim dtoGlobal As Boolean = False
                If auxDtoDoc <> cPresupuesto.entidad.PorDescuento Then dtoGlobal = True
                If Not cPresupuesto.ActualizarTotal(True, dtoGlobal) Then error_ = True
            End If
            If error_ Then
                'restaurar valores anteriores
                cPresupuesto.entidad.IdCliente = auxIdCliente
                cPresupuesto.entidad.Cliente = auxNombreCliente
                clienteTipoPVP = auxTipoPVPCliente
                cPresupuesto.entidad.PorDescuento = auxDtoDoc
                cPresupuesto.entidadTitular = auxTitular
                LabelIdCliente.Text = auxIdCliente
                LabelCliente.Text = auxNombreCliente
                TextBoxDtoGlobal.Tag = auxDtoDoc
                TextBoxDtoGlobal.Text = auxDtoDoc.ToString
                ' The totals are recomputed with the restored discount, so the display matches the
                ' restored header again.
                CalcularTotal()

                Mensajin("SE HA PRODUCIDO UN ERROR AL ACTUALIZAR EL TITULAR", True)
            End If
        End If
        fCliente.Dispose()
        Cursor = Cursors.Default
    End Sub

    Private Sub ButtonSeleccionar_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionar.Click
        SeleccionarTitular()
    End Sub

    ''' <summary>
    ''' Picks an article in the warehouse form and loads it into the line editor without adding it;
    ''' the user still presses accept. Closing the picker without a selection leaves the editor as
    ''' it was.
    ''' </summary>
    Private Sub ButtonLineaAlmacen_Click(sender As Object, e As EventArgs) Handles ButtonLineaAlmacen.Click
        Cursor = Cursors.WaitCursor

        Dim f As New FormAlmacen
        f.quienLlama = "VENTAS"
        f.modoCaptura = True
        f.ShowDialog()
        If f.RegistroSeleccionado IsNot Nothing Then
            With cLinea
                .IdArticulo = f.RegistroSeleccionado.Cells("Id").Value
                .Codigo = f.RegistroSeleccionado.Cells("Codigo").Value
                .Concepto = f.RegistroSeleccionado.Cells("Descripcion").Value
                ' The quantity comes from the quantity chosen in the warehouse form, not from the
                ' editor box.
                .Cantidad = f.cantidad
                .PC = f.RegistroSeleccionado.Cells("PC").Value

                'ajustar el pvp de la línea al precio del almacén dependiendo del tipo de pvp que tenga asignado el cliente titular
                Select Case clienteTipoPVP
                    Case 1
                        .PVP = f.RegistroSeleccionado.Cells("PVP1").Value
                    Case 2
                        .PVP = f.RegistroSeleccionado.Cells("PVP2").Value
                    Case 3
                        .PVP = f.RegistroSeleccionado.Cells("PVP3").Value
                    Case 4
                        .PVP = f.RegistroSeleccionado.Cells("PVP4").Value
                End Select
                ' A zero price in the selected tier falls back to PVP1, e.g. tier 3 with PVP3 0
                ' and PVP1 12,50 gives 12,50. A tier outside 1 to 4 leaves PVP as it was before,
                ' so in that case the PVP1 fallback applies only if that value is 0.
                If .PVP = 0 Then .PVP = f.RegistroSeleccionado.Cells("PVP1").Value

                .Impuesto = f.RegistroSeleccionado.Cells("IgicVenta").Value
            End With

            TextBoxCodigo.Text = cLinea.Codigo
            TextBoxConcepto.Text = cLinea.Concepto
            TextBoxCantidad.Tag = cLinea.Cantidad
            TextBoxCantidad.Text = cLinea.Cantidad
            TextBoxPVP.Tag = cLinea.PVP
            TextBoxPVP.Text = cLinea.PVP.ToString
            ' Any line discount typed earlier is reset to 0 for the picked article.
            TextBoxDto.Tag = 0
            TextBoxDto.Text = "0"
            ComboBoxImpuesto.SelectedItem = cLinea.Impuesto

            ' Recomputes and shows the amount from the boxes just filled, and writes the parsed
            ' values into their Tags.
            PresentaImporteLinea()
            ButtonLineaAceptar.Focus()
        End If
        f.Dispose()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Validates the three line boxes and stores quantity × PVP less its discount in
    ''' cLinea.Importe. An empty quantity becomes 1 and an empty discount 0. An empty or unparsable
    ''' PVP, a non-integer quantity, or a discount outside 0 to 100 shows a message, clears the bad
    ''' box, focuses it and returns False. Example: quantity 3, PVP "12.50", discount 10 gives
    ''' (12,50 − 1,25) × 3 = 33,75.
    ''' </summary>
    Private Function CalcularLinea() As Boolean
        Dim cantidadString As String = "",
            PVPString As String = "",
            dtoString As String = "",
            cantidadInteger As Integer = 0,
            pvpSingle As Single = 0,
            dtoSingle As Single = 0

        cantidadString = TextBoxCantidad.Text
        PVPString = TextBoxPVP.Text
        dtoString = TextBoxDto.Text

        If cantidadString.Length = 0 Then
            cantidadString = "1"
            cantidadInteger = 1
            TextBoxCantidad.Tag = 1
            TextBoxCantidad.Text = "1"
        End If

        If dtoString.Length = 0 Then
            dtoString = "0"
            dtoSingle = 0
            TextBoxDto.Tag = 0
            TextBoxDto.Text = "0"
        End If


        If PVPString.Length = 0 Then
            Mensajin("PVP NO VÁLIDO", True)
            TextBoxPVP.Tag = 0
            TextBoxPVP.Text = "0"
            TextBoxPVP.Focus()
            Return False
        Else
            ' Dots become commas before parsing with the current culture, so "12.5" is read as
            ' 12,5 where the comma is the decimal separator. A quantity such as "2.5" becomes
            ' "2,5" and fails the integer parse.
            cantidadString = cantidadString.Replace(".", ",")
            PVPString = PVPString.Replace(".", ",")
            dtoString = dtoString.Replace(".", ",")


            Try
                If Not Integer.TryParse(cantidadString, cantidadInteger) Then
                    Mensajin("CANTIDAD NO VÁLIDA", True)
                    TextBoxCantidad.Tag = 0
                    TextBoxCantidad.Text = ""
                    TextBoxCantidad.Focus()
                    Return False
                Else
                    If Not Single.TryParse(dtoString, dtoSingle) Then
                        Mensajin("DESCUENTO NO VÁLIDO", True)
                        TextBoxDto.Tag = 0
                        TextBoxDto.Text = ""
                        TextBoxDto.Focus()
                        Return False
                    Else
                        ' The discount must lie between 0 and 100 inclusive.
                        If dtoSingle > 100 Or dtoSingle < 0 Then
                            Mensajin("DESCUENTO NO VÁLIDO", True)
                            TextBoxDto.Tag = 0
                            TextBoxDto.Text = ""
                            TextBoxDto.Focus()
                            Return False
                        Else
                            If Not Single.TryParse(PVPString, pvpSingle) Then
                                Mensajin("PVP NO VÁLIDO", True)
                                TextBoxPVP.Tag = 0
                                TextBoxPVP.Text = ""
                                TextBoxPVP.Focus()

                                Return False
                            Else
                                ' A PVP of 0 is accepted; only negative prices are refused.
                                If pvpSingle < 0 Then
                                    Mensajin("PVP NO VÁLIDO", True)
                                    TextBoxPVP.Tag = 0
                                    TextBoxPVP.Text = ""
                                    TextBoxPVP.Focus()
                                    Return False
                                Else
                                    'CALCULAR EL IMPORTE
                                    cLinea.Importe = (pvpSingle - (pvpSingle * (dtoSingle / 100))) * cantidadInteger

                                    Return True
                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' An unexpected error is shown, logged, and the function falls through to return
                ' False.
                Mensajin("ERROR AL CALCULAR LA LÍNEA DEL DOCUMENTO", True)
                SalvarError("FormDFactura->CalcularLinea" & vbCrLf & ex.Message)
            End Try
        End If

        Return False
    End Function

    ''' <summary>
    ''' Leaving any of the three numeric boxes restores its white background and refreshes the line
    ''' amount, so the amount follows each edit.
    ''' </summary>
    Private Sub TextBoxCantidad_LostFocus(sender As Object, e As EventArgs) Handles TextBoxCantidad.LostFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.White
        PresentaImporteLinea()
    End Sub

    Private Sub TextBoxDto_LostFocus(sender As Object, e As EventArgs) Handles TextBoxDto.LostFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.White
        PresentaImporteLinea()
    End Sub

    Private Sub TextBoxPVP_LostFocus(sender As Object, e As EventArgs) Handles TextBoxPVP.LostFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.White
        PresentaImporteLinea()
    End Sub

    ''' <summary>
    ''' Fills an empty quantity or discount with its default and asks CalcularLinea to validate and
    ''' compute. On success it writes the normalized strings and their numeric Tags back and shows
    ''' the amount. An empty PVP returns False without a message, and a failed calculation blanks
    ''' the amount. ButtonLineaAceptar depends both on its result and on the Tags it sets.
    ''' </summary>
    Private Function PresentaImporteLinea() As Boolean
        Dim cantidadString As String = "",
            PVPString As String = "",
            dtoString As String = ""

        cantidadString = TextBoxCantidad.Text.Trim
        PVPString = TextBoxPVP.Text.Trim
        dtoString = TextBoxDto.Text.Trim

        If cantidadString.Length = 0 Then
            cantidadString = "1"
            TextBoxCantidad.Tag = 1
            TextBoxCantidad.Text = "1"
        End If

        If dtoString.Length = 0 Then
            dtoString = "0"
            TextBoxDto.Tag = 0
            TextBoxDto.Text = "0"
        End If

        If PVPString.Length = 0 Then
            Return False
        Else
            ' Only PVP and discount get the dot-to-comma swap here; the quantity is written back
            ' trimmed.
            PVPString = PVPString.Replace(".", ",")
            dtoString = dtoString.Replace(".", ",")

            If Not String.IsNullOrEmpty(cantidadString) And Not String.IsNullOrEmpty(PVPString) And Not String.IsNullOrEmpty(dtoString) Then
                If CalcularLinea() Then
                    TextBoxCantidad.Tag = CInt(cantidadString)
                    TextBoxCantidad.Text = cantidadString
                    ' After success the Tags hold the numbers the accept button reads, e.g. PVP
                    ' text "12.5" becomes Text "12,5" and Tag 12,5.
                    TextBoxPVP.Tag = CSng(PVPString)
                    TextBoxPVP.Text = PVPString
                    TextBoxDto.Tag = CSng(dtoString)
                    TextBoxDto.Text = dtoString

                    LabelImporte.Tag = cLinea.Importe
                    LabelImporte.Text = FormatNumber(cLinea.Importe, gNumDecimales)

                    Return True
                Else
                    ' Tag 0 and empty text mark a failed calculation; the accept button refuses a
                    ' line whose amount text is empty.
                    LabelImporte.Tag = 0
                    LabelImporte.Text = ""

                    Return False
                End If
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Enter moves through the editor from quantity to PVP, then to discount and to the accept
    ''' button; leaving each box triggers the amount refresh on the way.
    ''' </summary>
    Private Sub TextBoxCantidad_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxCantidad.KeyUp
        If e.KeyCode = Keys.Enter Then
            TextBoxPVP.Focus()
        End If
    End Sub

    Private Sub TextBoxDto_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxDto.KeyUp
        If e.KeyCode = Keys.Enter Then
            ButtonLineaAceptar.Focus()
        End If
    End Sub

    Private Sub TextBoxPVP_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxPVP.KeyUp
        If e.KeyCode = Keys.Enter Then
            TextBoxDto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Commits the editor to the grid. It checks the licence, revalidates the amount and requires a
    ''' concept or details. It then copies the box Tags into cLinea and lets GestionaLineaGrid
    ''' insert, merge or update the row and write it for a stored quote. Only on success is edit
    ''' mode left and the editor cleared; on failure the typed values stay for correction.
    ''' </summary>
    Private Sub ButtonLineaAceptar_Click(sender As Object, e As EventArgs) Handles ButtonLineaAceptar.Click
        Cursor = Cursors.WaitCursor

        'Verificar licencia de uso
        If Not ComprobarLicenciaUso() Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        If Not PresentaImporteLinea() Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        If String.IsNullOrEmpty(LabelImporte.Text) Then
            Mensajin("HAY UN ERROR EN LA LÍNEA", True)
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Details entered through the details dialog count as content, so a line may have an empty
        ' concept.
        If String.IsNullOrEmpty(TextBoxConcepto.Text.Trim) AndAlso String.IsNullOrEmpty(cLinea.Detalles) Then
            Mensajin("AL MENOS EL CONCEPTO O DETALLE ES OBLIGATORIO PARA ACEPTAR LA LÍNEA", True)
            Cursor = Cursors.Default
            Exit Sub
        End If

        'Pasar los datos del interfaz a la clase cLinea
        With cLinea
            ' Values come from the Tags, where PresentaImporteLinea has just stored the parsed
            ' numbers. IdArticulo, PC and Detalles stay as the lookup, picker or double-click left
            ' them.
            .Codigo = TextBoxCodigo.Text.Trim
            .Concepto = TextBoxConcepto.Text.Trim
            .Cantidad = CInt(TextBoxCantidad.Tag)
            .PVP = CSng(TextBoxPVP.Tag)
            .Descuento = CSng(TextBoxDto.Tag)
            .Importe = CSng(LabelImporte.Tag)
            .Impuesto = CSng(ComboBoxImpuesto.SelectedItem)
        End With

        If GestionaLineaGrid() Then
            ' A visible cancel button marks that a grid row was double-clicked for editing. The
            ' grid is re-enabled and loses its edit colour, and the details button goes back to
            ' grey.
            If ButtonCancelarEdicionLinea.Visible Then
                'se estaba editando la línea
                ButtonCancelarEdicionLinea.Visible = False
                DgvLineas.BackgroundColor = Drawing.Color.DarkGray
                DgvLineas.Enabled = True
                ButtonLineaDetalles.BackColor = Drawing.Color.Gainsboro
            End If
            ReseteaLinea()
            TextBoxCodigo.Focus()
        End If

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the editor to a blank new line. indiceLinea becomes -1 so the next accept inserts,
    ''' and new cLinea and cLineaOld objects replace the old ones. The boxes are emptied, with the
    ''' discount at "0", and the tax rate goes back to index 0. The Tags take the new entity's
    ''' default values.
    ''' </summary>
    Private Sub ReseteaLinea()
        indiceLinea = -1

        cLinea = New ClassEntidadLinea
        cLineaOld = New ClassEntidadLinea

        TextBoxCodigo.Text = cLinea.Codigo
        TextBoxConcepto.Text = cLinea.Concepto
        TextBoxCantidad.Tag = cLinea.Cantidad
        TextBoxPVP.Tag = cLinea.PVP
        TextBoxDto.Tag = cLinea.Descuento
        LabelImporte.Tag = cLinea.Importe
        TextBoxCantidad.Text = ""
        TextBoxPVP.Text = ""
        TextBoxDto.Text = "0"
        LabelImporte.Text = ""

        ComboBoxImpuesto.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Places cLinea in the grid and keeps the grid, the totals and, for a stored quote, the
    ''' database in step. With indiceLinea -1 it inserts a row, unless grouping is on and the
    ''' article is already present, in which case it adds the quantity to that row. Otherwise it
    ''' overwrites row indiceLinea. If the totals or the database write fail, the grid change is
    ''' reversed and False is returned.
    ''' </summary>
    Private Function GestionaLineaGrid() As Boolean
        Dim correcto As Boolean = False
        With DgvLineas
            'obtener el tipo de línea a crear
            Dim esEdicion As Boolean = False
            Try
                ' Grouping applies only to new lines that carry an article. The first row with the
                ' same IdArticulo is found and its current values are copied into cLineaOld as the
                ' before-image for ActualizarLinea.
                If gAgruparElementosDocumento And indiceLinea = -1 And cLinea.IdArticulo > 0 Then
                    indiceLinea = ExisteArticuloDGV(cLinea.IdArticulo)
                    If indiceLinea > -1 Then
                        cLinea.Id = .Rows(indiceLinea).Cells.Item("Id").Value
                        cLineaOld.IdArticulo = .Rows(indiceLinea).Cells.Item("IdArticulo").Value
                        cLineaOld.Codigo = .Rows(indiceLinea).Cells.Item("Codigo").Value
                        cLineaOld.Concepto = .Rows(indiceLinea).Cells.Item("Concepto").Value
                        cLineaOld.Cantidad = CInt(.Rows(indiceLinea).Cells.Item("Cantidad").Tag)
                        cLineaOld.PC = .Rows(indiceLinea).Cells.Item("PC").Tag
                        cLineaOld.PVP = .Rows(indiceLinea).Cells.Item("PVP").Tag
                        cLineaOld.Descuento = .Rows(indiceLinea).Cells.Item("Descuento").Tag
                        cLineaOld.Impuesto = .Rows(indiceLinea).Cells.Item("Impuesto").Tag
                        cLineaOld.Detalles = .Rows(indiceLinea).Cells.Item("Detalles").Value
                        ' Here esEdicion means merging into an existing row; a double-clicked row
                        ' reaches the update branch with esEdicion False.
                        esEdicion = True
                    End If
                End If

                'crear la línea
                If indiceLinea = -1 Then
                    'INSERCION
                    If InsertarLineaGrid() Then
                        ' InsertarLineaGrid has set indiceLinea to the new row, so
                        ' EliminarLineaGrid removes exactly that row when the totals fail.
                        If Not CalcularTotal() Then
                            LabTotalConIgic.Text = "ERROR"

                            'restaurar el grid a su estado anterior
                            If EliminarLineaGrid() Then
                                CalcularTotal()
                            End If
                            Return correcto
                        Else
                            'actualizar la BD con la nueva línea
                            If cPresupuesto.entidad.Id > 0 Then
                                ' For a stored quote InsertarLinea is called at once. A returned
                                ' Id below 1 counts as a failure and removes the row again.
                                ' Otherwise the new Id goes into the hidden Id cell, which later
                                ' edits and deletes read back into cLinea.
                                Dim idNew As Integer = cPresupuesto.InsertarLinea(cLinea)
                                If idNew < 1 Then
                                    Mensajin("ERROR AL INSERTAR LA LÍNEA", True)

                                    'restaurar el grid a su estado anterior
                                    If EliminarLineaGrid() Then
                                        CalcularTotal()
                                    End If
                                    Return correcto
                                Else
                                    'establecer el Id de la línea insertada en el DGV
                                    .Item("Id", indiceLinea).Value = idNew
                                End If
                            End If
                        End If
                    Else
                        Return correcto
                    End If
                Else
                    'ACTUALIZACION
                    'a las cantidades existentes y/o nuevas de artículos habrá que aplicar el cambio de precio dependiendo del cliente (versión futura)
                    'recogemos los datos que se podrán mantener para reaprovechar 
                    'la formula matemática para el recalculo de la línea
                    Dim newCantidad As Single = 0, newImporte As Single = 0
                    ' The old quantity and amount are kept so a merged row can be put back if a
                    ' later step fails.
                    Dim oldCantidad As Integer = 0, oldImporte As Single = 0
                    ' Merge example: the row holds 2 units and the new line has 3 at PVP 10 with 5
                    ' %, giving 5 units and (10 − 0,5) × 5 = 47,50. The merged row takes the new
                    ' PVP and discount for all its units.
                    If esEdicion Then
                        oldCantidad = .Item("Cantidad", indiceLinea).Tag
                        oldImporte = CSng(.Item("Importe", indiceLinea).Tag)
                        newCantidad = oldCantidad + cLinea.Cantidad
                        newImporte = (cLinea.PVP - (cLinea.PVP * (cLinea.Descuento / 100))) * newCantidad
                        cLinea.Cantidad = newCantidad
                        cLinea.Importe = newImporte
                    Else
                        ' A double-clicked row simply takes the edited quantity and amount from
                        ' cLinea.
                        newCantidad = cLinea.Cantidad
                        newImporte = cLinea.Importe
                    End If

                    If ActualizarLineaGrid(newCantidad, newImporte) Then
                        If Not CalcularTotal() Then
                            LabTotalConIgic.Text = "ERROR"

                            'restaurar el grid a su estado anterior
                            If esEdicion Then
                                ' Restoring here covers the merge case, using the quantity and
                                ' amount saved above.
                                If RestaurarLineaGrid(oldCantidad, oldImporte) Then
                                    CalcularTotal()
                                End If
                            End If
                            Return correcto
                        Else
                            'actualizar los datos en la BD
                            If cPresupuesto.entidad.Id > 0 Then
                                ' ActualizarLinea receives the new line and its before-image. On
                                ' failure a merged row goes back to its saved quantity and amount,
                                ' and an edited row to the values captured when it was
                                ' double-clicked.
                                If Not cPresupuesto.ActualizarLinea(cLinea, cLineaOld) Then

                                    Mensajin("ERROR AL ACTUALIZAR LA LÍNEA", True)

                                    'restaurar el grid a su estado anterior
                                    If esEdicion Then
                                        If RestaurarLineaGrid(oldCantidad, oldImporte) Then
                                            CalcularTotal()
                                        End If
                                    Else
                                        If RestaurarLineaGrid(cLineaOld.Cantidad, cLineaOld.Importe) Then
                                            CalcularTotal()
                                        End If
                                    End If
                                    Return correcto
                                End If
                            End If
                        End If
                    Else
                        Return correcto
                    End If
                End If
                ' Reached only when every step above succeeded.
                correcto = True
            Catch ex As Exception
                Mensajin("ERROR AL GESTIONAR LA LÍNEA", True)
                SalvarError("FormDFactura->GestionaLineaGrid" & vbCrLf & ex.Message)
            End Try
        End With
        Return correcto
    End Function

    ''' <summary>
    ''' Appends a row from cLinea and points indiceLinea at it. Numeric columns carry the raw number
    ''' in the cell Tag and a formatted string in Value. CalcularTotal, the double-click editor and
    ''' the merge logic read the Tag, so both must be written. The Id cell holds 0 for a line not
    ''' yet in the database.
    ''' </summary>
    Private Function InsertarLineaGrid() As Boolean
        Dim fila As Integer = 0
        With DgvLineas
            Try
                'Insertar Fila en DGV
                fila = .Rows.Add()
                'Insertar Datos en el DGV
                Dim fila_ = New DataGridViewRow
                With .Rows.Item(fila)
                    .Cells.Item("Id").Value = cLinea.Id
                    .Cells.Item("IdDocumento").Value = cPresupuesto.entidad.Id
                    .Cells.Item("IdArticulo").Value = cLinea.IdArticulo
                    .Cells.Item("Codigo").Value = cLinea.Codigo
                    .Cells.Item("Concepto").Value = cLinea.Concepto
                    .Cells.Item("Cantidad").Tag = cLinea.Cantidad
                    .Cells.Item("PC").Tag = cLinea.PC
                    .Cells.Item("PVP").Tag = cLinea.PVP
                    .Cells.Item("Descuento").Tag = cLinea.Descuento
                    .Cells.Item("Impuesto").Tag = cLinea.Impuesto
                    .Cells.Item("Importe").Tag = cLinea.Importe

                    .Cells.Item("Cantidad").Value = cLinea.Cantidad
                    .Cells.Item("PC").Value = cLinea.PC
                    .Cells.Item("PVP").Value = FormatNumber(cLinea.PVP, gNumDecimales)
                    .Cells.Item("Descuento").Value = FormatNumber(cLinea.Descuento, gNumDecimales)
                    .Cells.Item("Impuesto").Value = FormatNumber(cLinea.Impuesto, gNumDecimales)
                    .Cells.Item("Importe").Value = FormatNumber(cLinea.Importe, gNumDecimales)
                    .Cells.Item("Detalles").Value = cLinea.Detalles
                End With
                'almacenar el indice de la línea insertada para futuras actualizaciones desde el grid
                indiceLinea = fila
                Return True
            Catch ex As Exception
                Mensajin("ERROR AL INSERTAR LA LÍNEA EN LA REJILLA", True)
                SalvarError("FormDFactura->InsertarLineaGrid" & vbCrLf & ex.Message)
            End Try
        End With
        Return False
    End Function

    ''' <summary>
    ''' Writes row indiceLinea back from cLineaOld with the given quantity and amount. cLinea is
    ''' left as it was.
    ''' </summary>
    Private Function RestaurarLineaGrid(cantidad As Single, importe As Single) As Boolean
        Dim actual As ClassEntidadLinea = cLinea
        cLinea = cLineaOld
        Try
            Return ActualizarLineaGrid(cantidad, importe)
        Finally
            cLinea = actual
        End Try
    End Function

    ''' <summary>
    ''' Overwrites row indiceLinea with the fields of cLinea, except that quantity and amount come
    ''' from the arguments so a merge can store the summed quantity. The Id and IdDocumento cells
    ''' are left alone. RestaurarLineaGrid reuses this method by putting cLineaOld in place of
    ''' cLinea for the call.
    ''' </summary>
    Private Function ActualizarLineaGrid(nuevaCantidad As Single, nuevoImporte As Single) As Boolean
        With DgvLineas
            Try
                .Item("IdArticulo", indiceLinea).Value = cLinea.IdArticulo
                .Item("Codigo", indiceLinea).Value = cLinea.Codigo
                .Item("Cantidad", indiceLinea).Tag = nuevaCantidad
                .Item("Cantidad", indiceLinea).Value = nuevaCantidad
                .Item("Importe", indiceLinea).Tag = nuevoImporte
                .Item("Importe", indiceLinea).Value = FormatNumber(nuevoImporte, gNumDecimales)
                .Item("Concepto", indiceLinea).Value = cLinea.Concepto

                .Item("PC", indiceLinea).Tag = cLinea.PC
                .Item("PVP", indiceLinea).Tag = cLinea.PVP
                .Item("Descuento", indiceLinea).Tag = cLinea.Descuento
                .Item("Impuesto", indiceLinea).Tag = cLinea.Impuesto

                .Item("PC", indiceLinea).Value = cLinea.PC
                .Item("PVP", indiceLinea).Value = FormatNumber(cLinea.PVP, gNumDecimales)
                .Item("Descuento", indiceLinea).Value = FormatNumber(cLinea.Descuento, gNumDecimales)
                .Item("Impuesto", indiceLinea).Value = FormatNumber(cLinea.Impuesto, gNumDecimales)
                .Item("Detalles", indiceLinea).Value = cLinea.Detalles
                Return True
            Catch ex As Exception
                Mensajin("ERROR AL ACTUALIZAR LA LÍNEA EN LA REJILLA", True)
                SalvarError("FormDFactura->ActualizarLineaGrid" & vbCrLf & ex.Message)
            End Try
        End With
        Return False
    End Function

    ''' <summary>
    ''' Builds the line grid's columns. Their names are the keys used by every cell access in this
    ''' form and the same names PresentarLineasDocumento reads from the lines table. Id,
    ''' IdDocumento, IdArticulo, PC and Detalles are hidden but carry data. Sorting is disabled on
    ''' the visible columns, since a re-sort would shift the row indexes held in indiceLinea.
    ''' </summary>
    Private Sub GenerarColumnasGridLineas()
        With DgvLineas
            Dim columna As DataGridViewTextBoxColumn = Nothing

            'ID
            columna = New DataGridViewTextBoxColumn
            columna.Name = "Id"
            columna.Visible = False
            .Columns.Add(columna)

            'IDDOCUMENTO
            columna = New DataGridViewTextBoxColumn
            columna.Name = "IdDocumento"
            columna.Visible = False
            .Columns.Add(columna)

            'IDARTICULO
            columna = New DataGridViewTextBoxColumn
            columna.Name = "IdArticulo"
            columna.Visible = False
            .Columns.Add(columna)

            'CODIGO
            columna = New DataGridViewTextBoxColumn
            columna.Name = "Codigo"
            columna.HeaderText = "CODIGO"
            columna.Width = 80
            columna.SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Add(columna)

            'CONCEPTO
            columna = New DataGridViewTextBoxColumn
            columna.Name = "Concepto"
            columna.HeaderText = "CONCEPTO"
            columna.Width = 380
            columna.SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Add(columna)

            'CANTIDAD
            columna = New DataGridViewTextBoxColumn
            columna.Name = "Cantidad"
            columna.HeaderText = "CAN."
            columna.Width = 50
            With columna
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            .Columns.Add(columna)

            'PC
            columna = New DataGridViewTextBoxColumn
            columna.Name = "PC"
            columna.Visible = False
            .Columns.Add(columna)

            'PVP
            columna = New DataGridViewTextBoxColumn
            columna.Name = "PVP"
            columna.HeaderText = "PVP"
            columna.Width = 80
            With columna
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' N2 applies only to numeric values. These cells receive strings already formatted
                ' by FormatNumber, so gNumDecimales decides the shown decimals.
                .DefaultCellStyle.Format = "N2"
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            .Columns.Add(columna)

            'DESCUENTO
            columna = New DataGridViewTextBoxColumn
            columna.Name = "Descuento"
            columna.HeaderText = "%DTO."
            columna.Width = 55
            With columna
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = "N2"
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            .Columns.Add(columna)

            'IMPUESTO
            columna = New DataGridViewTextBoxColumn
            columna.Name = "Impuesto"
            columna.HeaderText = "IMP."
            columna.Width = 55
            With columna
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            .Columns.Add(columna)

            'IMPORTE
            columna = New DataGridViewTextBoxColumn
            columna.Name = "Importe"
            columna.HeaderText = "IMPORTE"
            columna.Width = 80
            With columna
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = "N2"
                .SortMode = DataGridViewColumnSortMode.NotSortable
            End With
            .Columns.Add(columna)

            'DETALLES
            columna = New DataGridViewTextBoxColumn
            columna.Name = "Detalles"
            columna.Visible = False
            .Columns.Add(columna)
        End With
    End Sub

    ''' <summary>
    ''' Edits the free-text details of the working line in a dialog. Whatever the dialog returns is
    ''' stored in cLinea, and the button is yellow while details exist.
    ''' </summary>
    Private Sub ButtonLineaDetalles_Click(sender As Object, e As EventArgs) Handles ButtonLineaDetalles.Click
        Dim f As New FormDetalleLinea
        f.detalles = cLinea.Detalles
        f.ShowDialog()
        cLinea.Detalles = f.detalles
        If String.IsNullOrEmpty(cLinea.Detalles) Then
            ButtonLineaDetalles.BackColor = Drawing.Color.Gainsboro
        Else
            ButtonLineaDetalles.BackColor = Drawing.Color.Yellow
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Enters edit mode for the double-clicked row. It copies the row's cells into cLinea and into
    ''' the before-image cLineaOld, fills the editor, and disables the grid in red until accept,
    ''' cancel or delete. Clicks on headers (index -1) are ignored.
    ''' </summary>
    Private Sub DgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvLineas.CellDoubleClick
        'la idea consiste en pasar al interfaz de línea los datos de la línea a editar de la factura
        With DirectCast(sender, DataGridView)
            If e.RowIndex > -1 And e.ColumnIndex > -1 Then

                ' indiceLinea now points at this row, so the next accept updates it instead of
                ' inserting.
                indiceLinea = .CurrentRow.Index

                cLinea.Id = .CurrentRow.Cells.Item("Id").Value
                cLinea.IdDocumento = cPresupuesto.entidad.Id
                cLinea.IdArticulo = .CurrentRow.Cells.Item("IdArticulo").Value
                cLinea.Codigo = .CurrentRow.Cells.Item("Codigo").Value
                cLinea.Concepto = .CurrentRow.Cells.Item("Concepto").Value
                cLinea.Cantidad = CInt(.CurrentRow.Cells.Item("Cantidad").Tag)
                cLinea.PC = .CurrentRow.Cells.Item("PC").Tag
                cLinea.PVP = .CurrentRow.Cells.Item("PVP").Tag
                cLinea.Descuento = .CurrentRow.Cells.Item("Descuento").Tag
                cLinea.Impuesto = .CurrentRow.Cells.Item("Impuesto").Tag
                cLinea.Importe = .CurrentRow.Cells.Item("Importe").Tag
                cLinea.Detalles = .CurrentRow.Cells.Item("Detalles").Value

                TextBoxCodigo.Text = cLinea.Codigo
                TextBoxConcepto.Text = cLinea.Concepto
                TextBoxCantidad.Tag = cLinea.Cantidad
                TextBoxPVP.Tag = cLinea.PVP
                TextBoxDto.Tag = cLinea.Descuento
                LabelImporte.Tag = cLinea.Importe
                TextBoxCantidad.Text = cLinea.Cantidad
                TextBoxPVP.Text = cLinea.PVP.ToString
                TextBoxDto.Text = cLinea.Descuento.ToString
                LabelImporte.Text = FormatNumber(cLinea.Importe, gNumDecimales)
                ' Selects the combo entry equal to the row's tax rate.
                ComboBoxImpuesto.SelectedItem = cLinea.Impuesto

                cLineaOld = New ClassEntidadLinea
                cLineaOld.Id = .CurrentRow.Cells.Item("Id").Value
                cLineaOld.IdDocumento = cPresupuesto.entidad.Id
                cLineaOld.IdArticulo = .CurrentRow.Cells.Item("IdArticulo").Value
                cLineaOld.Codigo = .CurrentRow.Cells.Item("Codigo").Value
                cLineaOld.Concepto = .CurrentRow.Cells.Item("Concepto").Value
                cLineaOld.Cantidad = CInt(.CurrentRow.Cells.Item("Cantidad").Tag)
                cLineaOld.PC = .CurrentRow.Cells.Item("PC").Tag
                cLineaOld.PVP = .CurrentRow.Cells.Item("PVP").Tag
                cLineaOld.Descuento = .CurrentRow.Cells.Item("Descuento").Tag
                cLineaOld.Impuesto = .CurrentRow.Cells.Item("Impuesto").Tag
                cLineaOld.Importe = .CurrentRow.Cells.Item("Importe").Tag
                cLineaOld.Detalles = .CurrentRow.Cells.Item("Detalles").Value

                If Not String.IsNullOrEmpty(cLinea.Detalles) Then ButtonLineaDetalles.BackColor = Drawing.Color.Yellow
                .BackgroundColor = Drawing.Color.IndianRed
                .Enabled = False
                ButtonCancelarEdicionLinea.Visible = True
            End If
        End With
    End Sub

    Private Sub ButtonCancelarEdicionLinea_Click(sender As Object, e As EventArgs) Handles ButtonCancelarEdicionLinea.Click
        CancelarEdicionLinea()
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving anything: the grid row keeps its values, the editor is
    ''' cleared, and the grid is re-enabled with its normal colour.
    ''' </summary>
    Private Sub CancelarEdicionLinea()
        With DgvLineas
            ReseteaLinea()
            .BackgroundColor = Drawing.Color.DarkGray
            .Enabled = True
            ButtonCancelarEdicionLinea.Visible = False
            ButtonLineaDetalles.BackColor = Drawing.Color.Gainsboro
            TextBoxCodigo.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds every total from the grid. Per line: base = PVP × (1 − dto/100) × qty, then the
    ''' document discount, then tax on the discounted base. Example: PVP 20, 10 %, 5 units → 90;
    ''' document 10 % → 9 off, base 81; 7 % → tax 5,67, subtotal 86,67. IRPF 15 % is taken on the
    ''' base of 81 → 12,15, total 74,52.
    ''' </summary>
    Public Function CalcularTotal() As Boolean

        Dim sumaTotalBaseImponible As Single = 0
        Dim porDescuentoGlobal As Single = 0
        Dim arrayTiposImpuestos As New List(Of Single)

        Dim cantidad As Integer = 0
        Dim dtoLinea As Single = 0
        Dim pvpLinea As Single = 0
        Dim descuentoLinea As Single = 0
        Dim pvpLineaConDto As Single = 0
        Dim baseImponibleLinea As Single = 0
        Dim importeLineaSinDtoGlobal As Single = 0
        Dim importeLineaDtoGlobal As Single = 0
        Dim tipoImpuestoLinea As Single = 0
        Dim impuestosLinea As Single = 0
        Dim totalLinea As Single = 0

        Dim conceptos As String = ""

        Dim subtotal As Single = 0

        Dim indice As Integer = 0
        Dim descuentoGlobalAplicado As Single = 0

        Dim irpf As Single = 0

        ' A fresh list on each call; the entity receives this list below in place of the previous
        ' one.
        localListaBasesImponibles = New List(Of ClassBaseImponible)

        'Comprobar que el descuento que figura en el interfaz (es posible que no se haya capturado) es un
        'valor numérico válido. En el caso de que no sea así, en código se le asignará el valor cero.
        If ValidarDtoGlobal(TextBoxDtoGlobal.Text) Then
            TextBoxDtoGlobal.Tag = CSng(TextBoxDtoGlobal.Text)
        Else
            Mensajin("EL DESCUENTO DEL DOCUMENTO NO ES VÁLIDO. SE ASIGNA VALOR POR DEFECTO", True)
            TextBoxDtoGlobal.Tag = 0
            TextBoxDtoGlobal.Text = "0"
        End If

        porDescuentoGlobal = CSng(TextBoxDtoGlobal.Tag)

        If DataGridViewBases.Rows.Count > 0 Then
            ' The subtotal grid is rebuilt from scratch on each call.
            DataGridViewBases.Rows.Clear()
        End If

        Dim filaBase As DataGridViewRow = Nothing
        Dim numFilaBase As Integer = 0
        ' Commits any pending cell edit before the rows are read.
        DgvLineas.EndEdit()

        Try
            For Each lin As DataGridViewRow In DgvLineas.Rows
                'si el proceso de cálculo ha sido iniciado por una petición de borrado de línea
                'hará caso omiso de los datos existentes en la línea que se va a borrar
                If lin.Index = idLineaEnProcesoDeBorrado Then
                    ' Skips the row marked for deletion, so totals can be computed and stored
                    ' before the row leaves the grid.
                    Continue For
                Else
                    ' Every per-line value is reset so nothing carries over from the previous row.
                    cantidad = 0
                    dtoLinea = 0
                    pvpLinea = 0
                    descuentoLinea = 0
                    pvpLineaConDto = 0
                    baseImponibleLinea = 0
                    importeLineaSinDtoGlobal = 0
                    importeLineaDtoGlobal = 0
                    tipoImpuestoLinea = 0
                    impuestosLinea = 0
                    totalLinea = 0
                    indice = 0
                    descuentoGlobalAplicado = 0

                    ' The formatted Value only decides whether the cell is read; the number itself
                    ' comes from the Tag. A row with an empty or non-numeric Value contributes 0
                    ' for that field.
                    If Not String.IsNullOrEmpty(lin.Cells("Cantidad").Value) AndAlso IsNumeric(lin.Cells("Cantidad").Value) Then cantidad = lin.Cells("Cantidad").Tag
                    If Not String.IsNullOrEmpty(lin.Cells("Descuento").Value) AndAlso IsNumeric(lin.Cells("Descuento").Value) Then dtoLinea = lin.Cells("Descuento").Tag
                    If Not String.IsNullOrEmpty(lin.Cells("PVP").Value) AndAlso IsNumeric(lin.Cells("PVP").Value) Then pvpLinea = lin.Cells("PVP").Tag
                    If Not String.IsNullOrEmpty(lin.Cells("Impuesto").Value) AndAlso IsNumeric(lin.Cells("Impuesto").Value) Then tipoImpuestoLinea = lin.Cells("Impuesto").Tag
                    'calcular descuento de linea
                    If dtoLinea >= 0 And pvpLinea > 0 Then
                        ' The line discount applies only when the PVP is above 0; otherwise the
                        ' PVP is used unchanged.
                        descuentoLinea = pvpLinea * (dtoLinea / 100)
                        pvpLineaConDto = pvpLinea - descuentoLinea
                    Else
                        pvpLineaConDto = pvpLinea
                    End If
                    'establecer la base imponible de la línea
                    baseImponibleLinea = pvpLineaConDto * cantidad
                    'calcular el importe de la línea antes del descuento global
                    importeLineaSinDtoGlobal = baseImponibleLinea
                    'calcular el importe de la línea después de aplicar el descuento global
                    'calculamos el índice de la clase que agrupará los resultados obtenidos para la línea actual (p.ej 7 --> indice 0 Á 16 --> indice 1...)
                    importeLineaDtoGlobal = baseImponibleLinea
                    ' The position of this rate among the rates seen so far; -1 means this is the
                    ' first row with it, which opens a new group. Groups follow the order in which
                    ' rates first appear, e.g. rows at 7, 0, 7 give groups for 7 and 0.
                    indice = arrayTiposImpuestos.IndexOf(tipoImpuestoLinea)
                    If porDescuentoGlobal > 0 Then
                        ' Document discount example: a line base of 200 with 5 % loses 10, leaving
                        ' 190. Tax at 7 % on 190 is 13,30, so the line total is 203,30.
                        descuentoGlobalAplicado = baseImponibleLinea * (porDescuentoGlobal / 100)
                        importeLineaDtoGlobal = importeLineaDtoGlobal - descuentoGlobalAplicado
                        'calcular el impuesto
                        impuestosLinea = importeLineaDtoGlobal * (tipoImpuestoLinea / 100)
                        'calcular el total de la línea
                        totalLinea = importeLineaDtoGlobal + impuestosLinea
                    Else
                        'calcular el impuesto
                        impuestosLinea = baseImponibleLinea * (tipoImpuestoLinea / 100)
                        'calcular el total de la línea
                        totalLinea = baseImponibleLinea + impuestosLinea
                    End If

                    'redondear los valores monetarios de la línea
                    importeLineaSinDtoGlobal = Math.Round(importeLineaSinDtoGlobal, gNumDecimales)
                    ' Each line is rounded to gNumDecimales before being added, so a group sum is
                    ' a sum of rounded line values and can differ by one unit of the last decimal
                    ' from rounding the group as a whole.
                    importeLineaDtoGlobal = Math.Round(importeLineaDtoGlobal, gNumDecimales)
                    descuentoGlobalAplicado = Math.Round(descuentoGlobalAplicado, gNumDecimales)
                    impuestosLinea = Math.Round(impuestosLinea, gNumDecimales)
                    totalLinea = Math.Round(totalLinea, gNumDecimales)

                    'actualizar las sumas totales usadas posteriormente
                    'suma de las bases imponibles
                    sumaTotalBaseImponible += importeLineaSinDtoGlobal

                    If indice = -1 Then
                        'añadir los datos al grupo de impuestos
                        arrayTiposImpuestos.Add(tipoImpuestoLinea)
                        'guardar los datos para crear después las filas del conjunto de subtotales
                        Dim nueva As New ClassBaseImponible
                        With nueva
                            .Suma = importeLineaSinDtoGlobal
                            .Descuento = descuentoGlobalAplicado
                            .Base = importeLineaDtoGlobal
                            .Tipo = tipoImpuestoLinea
                            .Impuesto = impuestosLinea
                            .Subtotal = totalLinea
                        End With
                        ' A group's index in this list equals its rate's index in
                        ' arrayTiposImpuestos, which the accumulating branch below relies on.
                        localListaBasesImponibles.Add(nueva)

                    Else
                        'acumular los datos al grupo del impuesto
                        With localListaBasesImponibles(indice)
                            .Suma += importeLineaSinDtoGlobal
                            .Descuento += descuentoGlobalAplicado
                            .Base += importeLineaDtoGlobal
                            .Impuesto += impuestosLinea
                            .Subtotal += totalLinea
                        End With
                    End If
                    'suma total
                    subtotal = subtotal + totalLinea
                    'OBTENER LOS CONCEPTOS
                    Dim luego As String = lin.Cells("Concepto").Value
                    ' Non-empty concepts of all counted rows are joined with " + " into the
                    ' quote's Concepto, e.g. "A + B".
                    If Not String.IsNullOrEmpty(luego) Then
                        If String.IsNullOrEmpty(conceptos) Then
                            conceptos = luego
                        Else
                            conceptos &= String.Format(" + {0}", luego)
                        End If
                    End If
                End If
            Next
            cPresupuesto.entidad.Concepto = conceptos

            'actualizar la clase de trabajo con la nueva lista (OJO: inprecisiones por redondeos)
            cPresupuesto.entidad.ListaBasesImponibles = localListaBasesImponibles
            'insertar el subtotal
            cPresupuesto.entidad.Total = subtotal

            'APLICAR RETENCION IRPF
            If gUsarIRPF And gPorIRPF > 0 Then
                ' The withholding is taken on the bases after the document discount, as on the
                ' invoice, and is taken off Total. It is shown as a negative amount.
                irpf = Math.Round(localListaBasesImponibles.Sum(Function(b) b.Base) * gPorIRPF / 100, gNumDecimales)
                cPresupuesto.entidad.Total -= irpf
                LabelImporteIRPF.Text = FormatNumber(irpf * -1, gNumDecimales)
            End If


            'actualizar el interface posterior a las operaciones
            LabSuma.Text = FormatNumber(sumaTotalBaseImponible, gNumDecimales)
            ' LabSuma shows the sum of line bases before the document discount, while the total is
            ' after discount, tax and any IRPF.
            LabTotalConIgic.Text = FormatNumber(cPresupuesto.entidad.Total, gNumDecimales)
            'presentar gráficamente los datos en el DataGridView que recoge los subtotales de las bases imponibles y sus importes correspondientes
            filaBase = Nothing
            ' numFilaBase walks localListaBasesImponibles in step with the rate list, adding one
            ' grid row per rate.
            numFilaBase = 0
            For Each d As Single In arrayTiposImpuestos

                filaBase = New DataGridViewRow() 'llamamos al constructor de las filas del DGV
                filaBase.CreateCells(DataGridViewBases) 'creamos las celdas de la fila: 1) Suma, 2) DtoGlobal 3) Base, 4) Tipo, 5) Impuesto, 6) Subtotal
                filaBase.Cells(0).Value = FormatNumber(localListaBasesImponibles(numFilaBase).Suma(), gNumDecimales) 'añadimos la suma de la base
                filaBase.Cells(1).Value = FormatNumber(localListaBasesImponibles(numFilaBase).Descuento, gNumDecimales) 'añadimos el dto global que se le ha practicado a dicha base
                filaBase.Cells(2).Value = FormatNumber(localListaBasesImponibles(numFilaBase).Base, gNumDecimales) 'añadimos la base una vez aplicado el descuento global
                filaBase.Cells(3).Value = FormatNumber(localListaBasesImponibles(numFilaBase).Tipo, gNumDecimales) 'añadimos el tipo de impuestos para diferenciar el importe imponible
                filaBase.Cells(4).Value = FormatNumber(localListaBasesImponibles(numFilaBase).Impuesto, gNumDecimales)
                filaBase.Cells(5).Value = FormatNumber(localListaBasesImponibles(numFilaBase).Subtotal, gNumDecimales) 'añadimos el subtotal
                DataGridViewBases.Rows.Add(filaBase) 'añadimos la fila al DGV
                numFilaBase += 1 'incrementamos en uno el contador
            Next
        Catch ex As Exception
            ' Callers treat False as a failure: GestionaLineaGrid undoes its grid change and other
            ' callers show "ERROR" in the total.
            MsgBox("Se ha producido un error al calcular el total de la factura.", MsgBoxStyle.Critical)
            SalvarError("FormDFactura->CalcularTotal" & vbCrLf & ex.ToString)
            Return False
        End Try

        'deseleccionar fila del dgv
        If DataGridViewBases.Rows.Count > 0 Then DataGridViewBases.CurrentRow.Selected = False

        Return True
    End Function

    ''' <summary>
    ''' True only for a number from 0 to 100 inclusive in the current culture. For example, "" gives
    ''' False, "15" gives True and "120" gives False.
    ''' </summary>
    Private Function ValidarDtoGlobal(contenidoValidar As String) As Boolean
        Dim validacionOK As Single = 0
        If Single.TryParse(contenidoValidar, validacionOK) Then
            If validacionOK > 100 Or validacionOK < 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Returns the index of the first grid row with the given IdArticulo, or -1. It is only called
    ''' with an Id above 0, so free-text lines with article 0 are never matched.
    ''' </summary>
    Private Function ExisteArticuloDGV(idArticulo As Integer) As Integer
        For Each fila As DataGridViewRow In DgvLineas.Rows
            If CInt(fila.Cells("IdArticulo").Value) = idArticulo Then
                'Se ha encontrado el articulo en el DGV
                Return fila.Index
            End If
        Next
        'no se ha encontrado el artículo en el DGV
        Return -1
    End Function

    ''' <summary>
    ''' Saves a new quote. It checks the licence and titular, cancels an open row edit, and copies
    ''' the grid into the entity's line table. ComprobarDocumento may then stop a quote with no
    ''' lines or ask about a missing titular, before GrabarNuevoDocumento runs. After success the
    ''' lines are reloaded so the grid rows carry their stored Ids. The save button is then hidden,
    ''' and later changes go through the per-change updates.
    ''' </summary>
    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        Cursor = Cursors.WaitCursor
        'Verificar licencia de uso
        If Not ComprobarLicenciaUso() Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        'verificar que el documento tiene titular éste ¿es obligatorio?
        If gExigirTitular AndAlso cPresupuesto.entidad.IdCliente < 1 Then
            Mensajin("FALTA EL TITULAR DEL DOCUMENTO", True)
            Cursor = Cursors.Default
            Exit Sub
        End If

        'Si se estaba editando una línea cancelarlo
        If ButtonCancelarEdicionLinea.Visible Then
            Call CancelarEdicionLinea()
        End If

        Dim dgv = DgvLineas
        ' Commits a cell edit in progress so that PasarLineasTabla reads the final values.
        dgv.EndEdit()

        'pasar los datos a la tabla
        If Not cPresupuesto.PasarLineasTabla(dgv) Then
            Cursor = Cursors.Default
            Mensajin("ERROR AL TRASPASAR LAS LÍNEAS", True)
            Exit Sub
        End If

        'verificar requisitos del documento
        Dim res As String = cPresupuesto.ComprobarDocumento
        ' Any result other than the two below goes on to saving.
        Select Case res
            Case "NO LINEAS"
                Cursor = Cursors.Default
                Mensajin("EL DOCUMENTO NO TIENE LÍNEAS", True)
                Exit Sub
            Case "NO CLIENTE"
                If MessageBox.Show("El documento no tiene un titular asociado." & vbCrLf & "¿Desea continuar de todas formas?", "Documento sin titular", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Cursor = Cursors.Default
                    Mensajin("SE HA ABORTADO LA GRABACIÓN DEL DOCUMENTO POR FALTA DE TITULAR", True)
                    Exit Sub
                End If
        End Select

        ' The discount is taken from the box Tag and the date is parsed back from the label text.
        cPresupuesto.entidad.PorDescuento = TextBoxDtoGlobal.Tag
        cPresupuesto.entidad.Fecha = LabelFecha.Text
        If Not cPresupuesto.GrabarNuevoDocumento() Then
            Cursor = Cursors.Default
            Mensajin("ERROR AL GRABAR EL DOCUMENTO", True)
            Exit Sub
        Else
            'ha ido bien
            Me.Name = String.Format("P{0}", cPresupuesto.entidad.Id.ToString)
            ButtonImprimir.Visible = True
            'actualizar el interface con las líneas del documento: obtenemos líneas y retocamos el grid
            RecargarLineasDocumento()
            LabelDocumento.Text = cPresupuesto.entidad.NumDocumento
            ButtonGrabar.Visible = False
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reloads the stored lines and redraws the grid. When the reload fails or returns no rows, the
    ''' grid is left as it was.
    ''' </summary>
    Private Sub RecargarLineasDocumento()
        If cPresupuesto.ObtenerLineas() Then
            If cPresupuesto.entidad.LineasDocumento.Rows.Count > 0 Then
                PresentarLineasDocumento()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces the grid rows with the entity's LineasDocumento, writing raw values to Tag and
    ''' formatted strings to Value in the same way as InsertarLineaGrid. Totals are not recomputed
    ''' here; callers do that.
    ''' </summary>
    Private Sub PresentarLineasDocumento()
        With DgvLineas
            Dim indice As Integer = 0

            If .Rows.Count > 0 Then
                .Rows.Clear()
            End If
            For Each row As DataRow In cPresupuesto.entidad.LineasDocumento.Rows
                indice = .Rows.Add()

                Dim fila_ = New DataGridViewRow
                With .Rows.Item(indice)
                    .Cells.Item("Id").Value = row.Item("Id")
                    .Cells.Item("IdDocumento").Value = row.Item("IdDocumento")
                    .Cells.Item("IdArticulo").Value = row.Item("IdArticulo")
                    .Cells.Item("Codigo").Value = row.Item("Codigo")
                    .Cells.Item("Concepto").Value = row.Item("Concepto")
                    .Cells.Item("Cantidad").Tag = row.Item("Cantidad")
                    .Cells.Item("PC").Tag = row.Item("PC")
                    .Cells.Item("PVP").Tag = row.Item("PVP")
                    .Cells.Item("Descuento").Tag = row.Item("Descuento")
                    .Cells.Item("Impuesto").Tag = row.Item("Impuesto")
                    .Cells.Item("Importe").Tag = row.Item("Importe")

                    .Cells.Item("Cantidad").Value = row.Item("Cantidad")
                    .Cells.Item("PC").Value = row.Item("PC")
                    .Cells.Item("PVP").Value = FormatNumber(row.Item("PVP"), gNumDecimales)
                    .Cells.Item("Descuento").Value = FormatNumber(row.Item("Descuento"), gNumDecimales)
                    .Cells.Item("Impuesto").Value = FormatNumber(row.Item("Impuesto"), gNumDecimales)
                    .Cells.Item("Importe").Value = FormatNumber(row.Item("Importe"), gNumDecimales)
                    .Cells.Item("Detalles").Value = row.Item("Detalles")
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Enter moves focus away from the box, which fires LostFocus, where the discount is validated
    ''' and applied.
    ''' </summary>
    Private Sub TextBoxDtoGlobal_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxDtoGlobal.KeyUp
        If e.KeyCode = Keys.Enter Then
            'actualizar el descuento global en la entidadPresupuesto
            If ButtonGrabar.Visible Then
                ButtonGrabar.Focus()
            Else
                LabTotalConIgic.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the document discount after turning a dot into a comma, reformats it and stores it
    ''' in the entity. It then recomputes the totals and, for a stored quote, writes them with the
    ''' discount-changed flag. Example: "7.5" becomes Tag 7,5 and Text "7,50" with two decimals. An
    ''' invalid value empties the box and puts focus back on it.
    ''' </summary>
    Private Sub TextBoxDtoGlobal_LostFocus(sender As Object, e As EventArgs) Handles TextBoxDtoGlobal.LostFocus
        Cursor = Cursors.WaitCursor
        With DirectCast(sender, TextBox)
            Dim validado As String = .Text
            validado = validado.Replace(".", ",")
            If Not ValidarDtoGlobal(validado) Then
                Mensajin("DESCUENTO GLOBAL DOCUMENTO NO VÁLIDO", True)
                .Tag = 0
                .Text = ""
                .Focus()
                Cursor = Cursors.Default
                Exit Sub
            Else
                .Tag = CSng(validado)
                .Text = FormatNumber(validado, gNumDecimales)
                'actualizar el descuento global en la entidadPresupuesto
                cPresupuesto.entidad.PorDescuento = .Tag
                If CalcularTotal() Then
                    If cPresupuesto.entidad.Id > 0 Then
                        'si cambia el descuento de documento, cambiarán todas las bases/subtotales;
                        'para no queremos actualizar la tabla de bases y resto de subtotales se utiliza false,
                        'salvo que queramos actualizar los subtotales con las bases imponibles
                        If Not cPresupuesto.ActualizarTotal(False, True) Then
                            Mensajin("ERROR AL ACTUALIZAR LOS TOTALES DEL DOCUMENTO", True)
                        End If
                    End If
                Else
                    LabTotalConIgic.Text = "ERROR"
                End If
                .BackColor = Drawing.Color.White
            End If
        End With
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Editor boxes turn yellow while focused and go back to white when focus leaves them.
    ''' </summary>
    Private Sub TextBoxCodigo_GotFocus(sender As Object, e As EventArgs) Handles TextBoxCodigo.GotFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.Yellow
    End Sub

    Private Sub TextBoxCodigo_LostFocus(sender As Object, e As EventArgs) Handles TextBoxCodigo.LostFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.White
    End Sub

    Private Sub TextBoxConcepto_GotFocus(sender As Object, e As EventArgs) Handles TextBoxConcepto.GotFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.Yellow
    End Sub

    Private Sub TextBoxConcepto_LostFocus(sender As Object, e As EventArgs) Handles TextBoxConcepto.LostFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.White
    End Sub

    Private Sub TextBoxCantidad_GotFocus(sender As Object, e As EventArgs) Handles TextBoxCantidad.GotFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.Yellow
    End Sub
    Private Sub TextBoxPVP_GotFocus(sender As Object, e As EventArgs) Handles TextBoxPVP.GotFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.Yellow
    End Sub

    Private Sub TextBoxDto_GotFocus(sender As Object, e As EventArgs) Handles TextBoxDto.GotFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.Yellow
    End Sub

    Private Sub ComboBoxImpuesto_GotFocus(sender As Object, e As EventArgs) Handles ComboBoxImpuesto.GotFocus
        DirectCast(sender, ComboBox).BackColor = Drawing.Color.Yellow
    End Sub
    Private Sub ComboBoxImpuesto_LostFocus(sender As Object, e As EventArgs) Handles ComboBoxImpuesto.LostFocus
        DirectCast(sender, ComboBox).BackColor = Drawing.Color.White
    End Sub

    Private Sub TextBoxDtoGlobal_GotFocus(sender As Object, e As EventArgs) Handles TextBoxDtoGlobal.GotFocus
        DirectCast(sender, TextBox).BackColor = Drawing.Color.Yellow
    End Sub

    ''' <summary>
    ''' Enter with a non-empty code loads the matching article into the editor and moves focus to
    ''' the accept button. A miss only shows a message, and the typed code stays in the box.
    ''' </summary>
    Private Sub TextBoxCodigo_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxCodigo.KeyUp
        Dim codigo As String = DirectCast(sender, TextBox).Text.Trim
        'Si se pulsó tecla ENTER y el código NO viene vacío 
        If e.KeyCode = Keys.Enter AndAlso codigo.Length > 0 Then
            'Obtener artículo por código
            If Not ObtenerArticuloPorCodigo(codigo, True) Then
                Mensajin("EL ARTÍCULO NO EXISTE ATENDIENDO A SU CÓDIGO", True)
            End If
            ButtonLineaAceptar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Looks the code up first as an article code and then, when gBuscarPorBarra is on and nothing
    ''' matched, as a barcode. A hit overwrites the article, code, concept, cost, tier price and tax
    ''' of cLinea, with quantity 1. With cumplimentaGestorLineas the editor is also filled and the
    ''' amount computed. It returns whether an article was found; on a miss cLinea is left
    ''' untouched.
    ''' </summary>
    Private Function ObtenerArticuloPorCodigo(codigo As String, Optional cumplimentaGestorLineas As Boolean = True) As Boolean
        Dim articuloExiste As Boolean = False

        Dim cAlmacen As New ClassAlmacen
        'obtenemos si existe un artículo con ese código (buscamos por el código del articulo)
        cAlmacen.entidad.Codigo = codigo
        If cAlmacen.ObtenerArticulo(True) Then articuloExiste = True
        'si no se ha encontrado el artículo, se busca en la BD por su código de barra
        If gBuscarPorBarra And Not articuloExiste Then
            'obtenemos si existe un artículo con ese CodigoBarra (buscamos por el código de barra del articulo)
            If cAlmacen.ObtenerArticuloPorBarra(codigo) Then articuloExiste = True
        End If

        If articuloExiste Then
            'insertamos los datos del articulo en la linea de trabajo
            With cLinea
                .IdArticulo = cAlmacen.entidad.Id
                .Codigo = cAlmacen.entidad.Codigo
                .Concepto = cAlmacen.entidad.Descripcion
                ' Quantity goes back to 1 on every successful lookup.
                .Cantidad = 1
                .PC = cAlmacen.entidad.PC

                'ajustar el pvp de la línea al precio del almacén dependiendo del tipo de pvp que tenga asignado el cliente titular
                Select Case clienteTipoPVP
                    Case 1
                        .PVP = cAlmacen.entidad.PVP1
                    Case 2
                        .PVP = cAlmacen.entidad.PVP2
                    Case 3
                        .PVP = cAlmacen.entidad.PVP3
                    Case 4
                        .PVP = cAlmacen.entidad.PVP4
                End Select

                .Impuesto = cAlmacen.entidad.IgicVenta
            End With

            If cumplimentaGestorLineas Then
                'presentarlo en el interfaz
                TextBoxCodigo.Text = cLinea.Codigo
                TextBoxConcepto.Text = cLinea.Concepto
                TextBoxCantidad.Tag = cLinea.Cantidad
                TextBoxCantidad.Text = cLinea.Cantidad
                TextBoxPVP.Tag = cLinea.PVP
                TextBoxPVP.Text = cLinea.PVP.ToString
                TextBoxDto.Tag = 0
                TextBoxDto.Text = "0"
                ComboBoxImpuesto.SelectedItem = cLinea.Impuesto

                'calcular el importe de la línea
                PresentaImporteLinea()
            End If
        End If
        Return articuloExiste
    End Function

    ''' <summary>
    ''' Acts on the outcome of PrepararInterfaz once the form is visible. A stored quote that failed
    ''' to load is reported and closed, and a new quote whose setup failed is closed. Otherwise, any
    ''' treatments that were not transferred are listed.
    ''' </summary>
    Private Sub FormDFactura_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If cPresupuesto.entidad.Id > 0 Then
            If Not documentoRecuperado Then
                MsgBox("NO SE HA PODIDO RECUPERAR EL DOCUMENTO", MsgBoxStyle.Critical)
                Me.Close()
            End If
        Else
            If cerrarFormulario Then
                Me.Close()
            ElseIf Not String.IsNullOrEmpty(mensajeGeneraLineasDesdeTratamientos) Then
                Dim mensaje As String = "Los siguientes tratamientos no han sido traspasados porque no existen en el almacén del programa de facturación:"
                ' Splitting on "#" undoes the joining done in PrepararInterfaz, e.g. "A#B" shows A
                ' and B on separate lines.
                Dim lineasTratamientosNoTraspasados As String() = mensajeGeneraLineasDesdeTratamientos.Split("#")
                For Each linea As String In lineasTratamientosNoTraspasados
                    mensaje &= vbCrLf & linea
                Next
                mensaje &= vbCrLf & vbCrLf & "EJECUTE LA EXPORTACIÓN DE TRATAMIENTOS EN LA CONFIGURACIÓN DE TRATAMIENTOS"
                MessageBox.Show(mensaje, "Traspaso de tratamientos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        TextBoxCodigo.Focus()
    End Sub

    ''' <summary>
    ''' Enter on a non-empty concept while no article is loaded opens the warehouse search with the
    ''' concept as its search text. Once an article is loaded (IdArticulo above 0), Enter does
    ''' nothing here, so the concept can be edited freely.
    ''' </summary>
    Private Sub TextBoxConcepto_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxConcepto.KeyUp
        Dim concepto As String = DirectCast(sender, TextBox).Text.Trim
        If e.KeyCode = Keys.Enter AndAlso (concepto.Length > 0 And cLinea.IdArticulo = 0) Then
            Cursor = Cursors.WaitCursor

            Dim f As New FormAlmacen
            f.quienLlama = "VENTAS"
            f.cadenaBusqueda = concepto
            f.modoCaptura = True
            f.ShowDialog()
            If f.RegistroSeleccionado IsNot Nothing Then
                With cLinea
                    .IdArticulo = f.RegistroSeleccionado.Cells("Id").Value
                    .Codigo = f.RegistroSeleccionado.Cells("Codigo").Value
                    .Concepto = f.RegistroSeleccionado.Cells("Descripcion").Value
                    .Cantidad = f.cantidad
                    .PC = f.RegistroSeleccionado.Cells("PC").Value

                    'ajustar el pvp de la línea al precio del almacén dependiendo del tipo de pvp que tenga asignado el cliente titular
                    Select Case clienteTipoPVP
                        Case 1
                            .PVP = f.RegistroSeleccionado.Cells("PVP1").Value
                        Case 2
                            .PVP = f.RegistroSeleccionado.Cells("PVP2").Value
                        Case 3
                            .PVP = f.RegistroSeleccionado.Cells("PVP3").Value
                        Case 4
                            .PVP = f.RegistroSeleccionado.Cells("PVP4").Value
                    End Select

                    .Impuesto = f.RegistroSeleccionado.Cells("IgicVenta").Value
                End With

                TextBoxCodigo.Text = cLinea.Codigo
                TextBoxConcepto.Text = cLinea.Concepto
                TextBoxCantidad.Tag = cLinea.Cantidad
                TextBoxCantidad.Text = cLinea.Cantidad
                TextBoxPVP.Tag = cLinea.PVP
                TextBoxPVP.Text = cLinea.PVP.ToString
                TextBoxDto.Tag = 0
                TextBoxDto.Text = "0"
                ComboBoxImpuesto.SelectedItem = cLinea.Impuesto

                PresentaImporteLinea()
                ButtonLineaAceptar.Focus()
            End If
            f.Dispose()
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Deletes the line being edited. For an unsaved quote only the grid row is removed. For a
    ''' stored quote the totals are first computed without that row, then EliminarLinea removes it
    ''' from the database, and only then is it removed from the grid. With no row selected
    ''' (indiceLinea -1) it just clears the editor.
    ''' </summary>
    Private Sub ButtonLineaBorrar_Click(sender As Object, e As EventArgs) Handles ButtonLineaBorrar.Click
        Cursor = Cursors.WaitCursor
        Dim correcto As Boolean = False
        With Me.DgvLineas
            If indiceLinea > -1 Then
                'borrar
                If cPresupuesto.entidad.Id = 0 Then
                    'documento no guardado
                    If EliminarLineaGrid() Then
                        correcto = True
                        If Not CalcularTotal() Then
                            LabTotalConIgic.Text = "ERROR"
                        End If
                    End If
                Else
                    ' Marks the row so CalcularTotal leaves it out; the mark is cleared afterwards
                    ' on both success and failure.
                    idLineaEnProcesoDeBorrado = indiceLinea
                    If CalcularTotal() Then
                        'actualizar la BD con la linea a borrar
                        'documento guardado: recalcular totales y borrar linea BD
                        If cPresupuesto.EliminarLinea(cLinea) Then
                            If EliminarLineaGrid() Then
                                correcto = True
                            End If
                        Else
                            ' On a failed delete the mark is cleared first, so the totals are
                            ' recomputed with the row included again.
                            idLineaEnProcesoDeBorrado = -1
                            CalcularTotal()
                        End If
                        TextBoxCodigo.Focus()
                    Else
                        LabTotalConIgic.Text = "ERROR"
                    End If
                    idLineaEnProcesoDeBorrado = -1
                End If
                If correcto Then
                    .Enabled = True
                    ButtonCancelarEdicionLinea.Visible = False
                End If
            Else
                correcto = True
            End If
            If correcto Then
                ' Each successful path ends by clearing the editor and re-enabling the grid.
                Call CancelarEdicionLinea()
            End If
            Cursor = Cursors.Default
        End With
    End Sub

    ''' <summary>
    ''' Removes row indiceLinea. An invalid index raises inside the Try and is reported as False.
    ''' </summary>
    Private Function EliminarLineaGrid() As Boolean
        With DgvLineas
            Try
                .Rows.Remove(.Rows(indiceLinea))
                Return True
            Catch ex As Exception
                Mensajin("ERROR AL ELIMINAR LA LÍNEA DE LA REJILLA", True)
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Choosing a user other than the logged-in one (UsuarioApp.Id) requires that user to log in
    ''' through a modal dialog; a failed or cancelled login restores the combo. The new user is then
    ''' stored in the entity and, for a stored quote, written at once. A failed write restores both
    ''' the combo and the entity.
    ''' </summary>
    Private Sub CambiarUsuario(nuevoUsuario As Integer)
        Cursor = Cursors.WaitCursor
        Dim CBX As ComboBox = ComboBoxUsuario
        Dim UsuarioActual As Integer = cPresupuesto.entidad.IdUsuario
        If nuevoUsuario <> UsuarioApp.Id Then
            'solicitar autenticación
            Dim f_ As New Form
            Dim UCK As New UserControlLogin

            f_.FormBorderStyle = FormBorderStyle.FixedDialog
            f_.MaximizeBox = False
            f_.MinimizeBox = False
            f_.Text = "Autenticarse por cambio de usuario"
            f_.Width = UCK.Width + 20
            f_.Height = UCK.Height + 30
            f_.Controls.Add(UCK)
            f_.StartPosition = FormStartPosition.CenterScreen
            ' The login control starts on the chosen user, with BloqueaCombo set so the dialog
            ' asks for that user's credentials.
            UCK.UsuarioDefectoId = nuevoUsuario
            UCK.BloqueaCombo = True
            f_.ShowDialog()
            If Not UCK.Autenticado Then
                f_.Dispose()
                CBX.SelectedValue = UsuarioActual
                Mensajin("SE RESTABLECE EL USUARIO", False)
                Cursor = Cursors.Default

                Exit Sub
            End If
            f_.Dispose()
        End If
        cPresupuesto.entidad.IdUsuario = nuevoUsuario
        If cPresupuesto.entidad.Id > 0 Then
            If Not cPresupuesto.ActualizarUsuario Then
                CBX.SelectedValue = UsuarioActual
                cPresupuesto.entidad.IdUsuario = UsuarioActual
                Mensajin("SE HA PRODUCIDO UN ERROR AL ACTUALIZAR EL USUARIO DEL DOCUMENTO", True)
            End If
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for selections the user makes, not when code sets
    ''' SelectedValue, so restoring the value in CambiarUsuario does not run this again. A Nothing
    ''' item gives Key 0.
    ''' </summary>
    Private Sub ComboBoxUsuario_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxUsuario.SelectionChangeCommitted
        Dim item1 = ComboBoxUsuario.SelectedItem
        Dim Par1 As KeyValuePair(Of Integer, String) =
            (If(item1 Is Nothing, New KeyValuePair(Of Integer, String), DirectCast(item1, KeyValuePair(Of Integer, String))))
        CambiarUsuario(Par1.Key)
    End Sub

    ''' <summary>
    ''' Edits the public and private notes in a dialog. For a stored quote they are written at once,
    ''' and the previous text is restored when the write fails. The button is yellow while either
    ''' note has text.
    ''' </summary>
    Private Sub ButtonNotas_Click(sender As Object, e As EventArgs) Handles ButtonNotas.Click
        Dim tmpPublicas = cPresupuesto.entidad.NotasPublicas
        Dim tmpPrivadas = cPresupuesto.entidad.NotasPrivadas

        Dim f As New FormNotas
        f.publicas = cPresupuesto.entidad.NotasPublicas
        f.privadas = cPresupuesto.entidad.NotasPrivadas
        f.ShowDialog()
        cPresupuesto.entidad.NotasPublicas = f.publicas
        cPresupuesto.entidad.NotasPrivadas = f.privadas
        If cPresupuesto.entidad.Id > 0 Then
            'es un documento recuperado que hay que actualizarlo con las nuevas notas
            If Not cPresupuesto.ActualizarNotas Then
                cPresupuesto.entidad.NotasPublicas = tmpPublicas
                cPresupuesto.entidad.NotasPrivadas = tmpPrivadas
                Mensajin("ERROR AL ACTUALIZAR LAS NOTAS DEL DOCUMENTO", True)
            End If
        End If
        If String.IsNullOrEmpty(cPresupuesto.entidad.NotasPublicas) And String.IsNullOrEmpty(cPresupuesto.entidad.NotasPrivadas) Then
            ButtonNotas.BackColor = Drawing.Color.Gainsboro
        Else
            ButtonNotas.BackColor = Drawing.Color.Yellow
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' An unsaved new quote asks for confirmation before the form closes, unless setup failed and
    ''' set cerrarFormulario, in which case it closes without asking.
    ''' </summary>
    Private Sub FormDFactura_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If cPresupuesto.entidad.Id = 0 AndAlso Not cerrarFormulario Then
            If MessageBox.Show("El documento no ha sido grabado." & vbCrLf & "¿Desea salir de todas formas?", "Documento no grabado", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints the stored quote. It first reloads the lines from the database so the printout
    ''' matches the stored rows. It then builds a titular list keyed 1 to 6 and hands lines, public
    ''' notes, discounts, total, tax bases and date to the print form.
    ''' </summary>
    Private Sub ButtonImprimir_Click(sender As Object, e As EventArgs) Handles ButtonImprimir.Click
        'asegurarse que las líneas de la entidad están actualizadas permanentemente con lo que hay en la tabla
        'para ello, obtenemos las líneas actualizadas desde la BD
        RecargarLineasDocumento()

        Dim titular As New SortedList

        'CREAR EL TITULAR A PARTIR DE PRESUPUESTO:TITULAR O BIEN SI NO EXISTE CLIENTE: SU NOMBRE
        If cPresupuesto.entidad.IdCliente > 0 Then
            titular.Add(1, cPresupuesto.entidadTitular.Nif)
            titular.Add(2, cPresupuesto.entidadTitular.NombreRazon)
            titular.Add(3, cPresupuesto.entidadTitular.Direccion)
            titular.Add(4, cPresupuesto.entidadTitular.Postal)
            titular.Add(5, cPresupuesto.entidadTitular.Localidad)
            titular.Add(6, cPresupuesto.entidadTitular.Provincia)
        Else
            titular.Add(1, "CONTADO")
            titular.Add(2, "")
            titular.Add(3, "")
            titular.Add(4, "")
            titular.Add(5, "")
            titular.Add(6, "")
        End If

        'LLAMADA A IMPRESIÓN
        Dim f As New FormImprimirDocumento

        'asignar las propiedades del formulario necesarias para la impresión
        f.cImpresion.entidad.Documento = cPresupuesto.entidad.NumDocumento
        f.cImpresion.entidad.TipoDoc = "P"
        f.cImpresion.entidad.ListaTitular = titular
        f.cImpresion.entidad.Lineas = New DataTable
        f.cImpresion.entidad.Lineas = cPresupuesto.entidad.LineasDocumento
        f.cImpresion.entidad.Notas = cPresupuesto.entidad.NotasPublicas
        f.cImpresion.entidad.PorDescuento = cPresupuesto.entidad.PorDescuento
        f.cImpresion.entidad.PorRetencion = gPorIRPF
        f.cImpresion.entidad.Total = cPresupuesto.entidad.Total
        f.cImpresion.entidad.ListaBasesImponibles = New List(Of ClassBaseImponible)
        ' The tax bases are those CalcularTotal last set on the entity, so they reflect the grid
        ' as last totalled.
        f.cImpresion.entidad.ListaBasesImponibles = cPresupuesto.entidad.ListaBasesImponibles
        f.cImpresion.entidad.Fecha = cPresupuesto.entidad.Fecha

        f.ShowDialog()
        f.Dispose()
    End Sub

End Class
