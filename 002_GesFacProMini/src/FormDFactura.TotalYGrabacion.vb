Partial Public Class FormDFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the first grid row whose ContraIdBonoDetalle (when donde is "CONTRA") or IdBonoDetalle
    ''' (any other donde) equals id, and loads it into cLinea and indiceLinea. Returns False when no
    ''' row matches, and then cLinea and indiceLinea are left as they were.
    ''' </summary>
    Private Function LocalizarLineaContra(ByVal id As Integer, ByVal donde As String) As Boolean
        '' 2014_04_08 - a petición
        ''  Rutina para localizar la línea generadora de contravalor, por medio de la consulta convencional en DGV
        For Each fila As DataGridViewRow In DgvLineas.Rows
            Dim esta As Boolean = False
            If donde = "CONTRA" Then
                If CInt(fila.Cells("ContraIdBonoDetalle").Value) = id Then
                    esta = True
                End If
            Else
                If CInt(fila.Cells("IdBonoDetalle").Value) = id Then
                    esta = True
                End If
            End If
            If esta = True Then
                'Los datos de la línea
                Me.indiceLinea = fila.Index
                Me.cLinea.Id = CInt(fila.Cells("Id").Value)
                Me.cLinea.IdDocumento = Me.cFactura.entidad.Id
                Me.cLinea.IdArticulo = CInt(fila.Cells("IdArticulo").Value)
                Me.cLinea.Codigo = CStr(fila.Cells("Codigo").Value)
                Me.cLinea.Concepto = CStr(fila.Cells("Concepto").Value)
                ' Numeric fields are read from the cell Tag, which holds the raw number; the cell
                ' Value holds the formatted text shown in the grid.
                Me.cLinea.Cantidad = CInt(fila.Cells("Cantidad").Tag)
                Me.cLinea.PC = CSng(fila.Cells("PC").Tag)
                Me.cLinea.PVP = CSng(fila.Cells("PVP").Tag)
                Me.cLinea.Descuento = CSng(fila.Cells("Descuento").Tag)
                Me.cLinea.Impuesto = CSng(fila.Cells("Impuesto").Tag)
                Me.cLinea.Importe = CSng(fila.Cells("Importe").Tag)
                Me.cLinea.Detalles = CStr(fila.Cells("Detalles").Value)
                Me.cLinea.IdOperario = CInt(fila.Cells("IdOperario").Value)
                Me.cLinea.IdAlbaran = CInt(fila.Cells("IdAlbaran").Value)
                ' The grid stores this flag as a number, so any non-zero value counts as the main
                ' line of its delivery note.
                If CInt(fila.Cells("LineaAlbaranPrincipal").Value) = 0 Then
                    Me.cLinea.LineaAlbaranPrincipal = False
                Else
                    Me.cLinea.LineaAlbaranPrincipal = True
                End If
                ' Stock data is not held in the grid, so it is reset here instead of being carried
                ' over from an earlier line.
                Me.cLinea.ControlStock = False
                Me.cLinea.Stock = 0
                Me.cLinea.StockMinimo = 0
                Me.cLinea.IdBonoDetalle = CInt(fila.Cells("IdBonoDetalle").Value)
                Me.cLinea.ContraIdBonoDetalle = CInt(fila.Cells("ContraIdBonoDetalle").Value)
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub ButtonCancelarEdicionLinea_Click(ByVal sender As Object, _
                                             ByVal e As EventArgs) Handles ButtonCancelarEdicionLinea.Click
        CancelarEdicionLinea()
    End Sub

    ''' <summary>
    ''' Puts the line inputs and the grid back into normal entry mode. It is also called before
    ''' saving, so an open line edit is dropped rather than saved.
    ''' </summary>
    Private Sub CancelarEdicionLinea()
        With Me.DgvLineas
            Me.ReseteaLinea()
            .BackgroundColor = Color.DarkGray
            .Enabled = True
            Me.ButtonCancelarEdicionLinea.Visible = False
            Me.ButtonLineaDetalles.BackColor = Color.Gainsboro
            Me.ButtonAnticipo.Enabled = True
            Me.TextBoxCodigo.Focus()
            Me.TextBoxCodigo.Enabled = True
            Me.TextBoxConcepto.Enabled = True
            Me.TextBoxCantidad.Enabled = True
            Me.TextBoxPVP.Enabled = True
            Me.TextBoxDto.Enabled = True
            Me.ComboBoxImpuesto.Enabled = True
            Me.ButtonLineaAlmacen.Enabled = True
            Me.ButtonLineaAceptar.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the per-rate tax breakdown, the totals, the withholding and the pending amount from
    ''' the grid rows. Returns False after a message and a logged error on any exception. Entity
    ''' fields set before the failure keep their new values.
    ''' </summary>
    Public Function CalcularTotal() As Boolean
        'Actualizada a febrero/2014
        Dim sumaImportes As Single = 0
        Dim dtoGlobal As Single = 0
        Dim totalSinRet As Single = 0
        Dim arrayTiposImpositivos As New List(Of Single)
        Dim indiceBase As Integer
        Dim total As Single = 0

        Dim cantidad As Single = 0
        Dim descuento As Single = 0
        Dim importeDto As Single = 0
        Dim pvp As Single = 0
        Dim precioConDto As Single = 0
        Dim baseSinDtoGlobal As Single = 0
        Dim baseConDtoGlobal As Single = 0
        Dim impuesto As Single = 0
        Dim subTotal As Single = 0
        Dim concepto As String = ""
        Dim importeDtoGlobal As Single = 0
        Dim indiceTipo As Single = 0
        Dim baseIRPF As Single = 0
        Dim sumaBases As Single = 0
        Dim idArticulo As Integer = 0

        ' A fresh list on every call, which then replaces the entity's list, so no earlier run can
        ' leave behind totals.
        Me.localListaBasesImponibles = New List(Of ClassBaseImponible)

        '######################################################
        ''APLICAR DESCUENTO GLOBAL AL DOCUMENTO
        If Me.ValidarDtoGlobal(TextBoxDtoGlobal.Text) = True Then
            ' Tag keeps the parsed discount, from 0 to 100 inclusive. Saving reads this Tag, not
            ' the text.
            Me.TextBoxDtoGlobal.Tag = CSng(Me.TextBoxDtoGlobal.Text)
        Else
            Me.Mensajin("EL DESCUENTO DEL DOCUMENTO NO ES VÁLIDO. SE ASIGNA VALOR POR DEFECTO", True)
            Me.TextBoxDtoGlobal.Tag = 0
            Me.TextBoxDtoGlobal.Text = "0"
        End If

        dtoGlobal = CSng(Me.TextBoxDtoGlobal.Tag)
        '######################################################

        ''EMPIEZA EL SUPER CÁLCULO 2.0
        ''Primero vaciamos la tabla Bases
        If Me.DataGridViewBases.Rows.Count > 0 Then Me.DataGridViewBases.Rows.Clear()

        ' Commits any cell still being edited, so the loop reads the edited value.
        Me.DgvLineas.EndEdit()

        '' Buscamos que no exista el albarán generador de la posible línea en proceso de borrado.
        '' El objetico es eliminar el doble cálculo que supone modificar la cantidad en la línea
        '' En estos momentos en proceso, por una parte, la línea original con la cantidad inicial
        '' y por la otra la línea en fase de modificación ( y regeneración de la cantidad )
        '' La idea es exlcuir la línea original de este cálculo ( y del total ) para evitar duplicar
        '' importes, cantidades etc ( errores )

        Dim idAlbaran As Integer = 0
        ' This is a grid row index, and -1 means no line is being deleted.
        If Me.idLineaEnProcesoDeBorrado > -1 Then
            Dim fila As DataGridViewRow = Me.DgvLineas.Rows(Me.idLineaEnProcesoDeBorrado)
            ' Only the main line of a delivery note (IdAlbaran > 0) makes every row of that
            ' delivery note drop out of the calculation.
            If CInt(fila.Cells("IdAlbaran").Value) > 0 And CBool(fila.Cells("LineaAlbaranPrincipal").Value) = True Then
                idAlbaran = CInt(fila.Cells("IdAlbaran").Value)
            End If
        End If

        '' Calculamos
        Try
            For Each filas As DataGridViewRow In Me.DgvLineas.Rows
                ' A row is counted when IdAlbaran is DBNull, or when it is neither from the
                ' excluded delivery note nor the row being deleted. This keeps the old and the
                ' regenerated quantity from both being added.
                If (IsDBNull(filas.Cells("IdAlbaran").Value) = True) OrElse ( _
                   (idAlbaran > 0 And CInt(filas.Cells("IdAlbaran").Value) = idAlbaran) = False _
                   AndAlso filas.Index <> Me.idLineaEnProcesoDeBorrado _
                  ) Then

                    cantidad = 0
                    descuento = 0
                    importeDto = 0
                    pvp = 0
                    precioConDto = 0
                    baseSinDtoGlobal = 0
                    baseConDtoGlobal = 0
                    impuesto = 0
                    subTotal = 0
                    indiceTipo = 0
                    importeDtoGlobal = 0
                    indiceBase = 0
                    idArticulo = 0

                    If String.IsNullOrEmpty(CStr(filas.Cells("IdArticulo").Value)) = False AndAlso IsNumeric(filas.Cells("IdArticulo").Value) Then
                        idArticulo = CInt(filas.Cells("IdArticulo").Value)
                    End If
                    ' Each value is taken only when the displayed text is non-empty and numeric;
                    ' otherwise it stays 0.
                    If String.IsNullOrEmpty(CStr(filas.Cells("Cantidad").Value)) = False AndAlso IsNumeric(filas.Cells("Cantidad").Value) Then cantidad = CSng(filas.Cells("Cantidad").Tag)
                    If String.IsNullOrEmpty(CStr(filas.Cells("Descuento").Value)) = False AndAlso IsNumeric(filas.Cells("Descuento").Value) Then descuento = CSng(filas.Cells("Descuento").Tag)
                    If String.IsNullOrEmpty(CStr(filas.Cells("PVP").Value)) = False AndAlso IsNumeric(filas.Cells("PVP").Value) Then pvp = CSng(filas.Cells("PVP").Tag)
                    If String.IsNullOrEmpty(CStr(filas.Cells("Impuesto").Value)) = False AndAlso IsNumeric(filas.Cells("Impuesto").Value) Then indiceTipo = CSng(filas.Cells("Impuesto").Tag)


                    '' 1. Calculamos el descuento
                    '' La gráfica base es PVP - descuento = base01
                    '' Calculamos el importe del descuento
                    If descuento >= 0 And pvp > 0 Then
                        importeDto = pvp * (descuento / 100)
                        precioConDto = pvp - importeDto
                    Else
                        precioConDto = pvp
                    End If

                    '' 2. Calculamos la subtotal sin decuentos.
                    '' Esta graifca base es Suma total - Descuento de la línea
                    baseSinDtoGlobal = precioConDto * cantidad
                    baseConDtoGlobal = baseSinDtoGlobal

                    '' 3. Verificamos el tipo porcentual de impuesto en la tabla de basesPreTipo
                    indiceBase = arrayTiposImpositivos.IndexOf(indiceTipo)

                    '' 4. Aplicamos el descuento global
                    If dtoGlobal > 0 Then
                        '' Base la suma total
                        '' Calculamos el importe del descuento global
                        importeDtoGlobal = (baseSinDtoGlobal * (dtoGlobal / 100))
                        '' Aplicamos el importe al total de la suma para obtener la nueva base
                        baseConDtoGlobal -= importeDtoGlobal

                        impuesto = baseConDtoGlobal * (indiceTipo / 100)
                        subTotal = (baseConDtoGlobal + impuesto)
                    Else
                        impuesto = (baseSinDtoGlobal * (indiceTipo / 100))
                        subTotal = baseSinDtoGlobal + impuesto
                    End If

                    ' Each line value is rounded before it is added up, so the per-rate sums and
                    ' the document total are built from the same rounded figures shown in the
                    ' footer.
                    baseSinDtoGlobal = Math.Round(baseSinDtoGlobal, gNumDecimales)
                    baseConDtoGlobal = Math.Round(baseConDtoGlobal, gNumDecimales)
                    importeDtoGlobal = Math.Round(importeDtoGlobal, gNumDecimales)
                    impuesto = Math.Round(impuesto, gNumDecimales)
                    subTotal = Math.Round(subTotal, gNumDecimales)


                    '' Tratamos el acumulador global de la suma. Esta versión ya esta rediseñada
                    sumaImportes += baseSinDtoGlobal
                    sumaBases += baseConDtoGlobal

                    '' //////////////////////////////////////////////////////////////////////
                    '' 5. Volcamos al análisis de bases
                    If indiceBase = -1 Then 'Si falta el tipo impositivo en el array...
                        arrayTiposImpositivos.Add(indiceTipo)
                        Dim objetoBase As New ClassBaseImponible
                        objetoBase.Suma = baseSinDtoGlobal
                        objetoBase.Descuento = importeDtoGlobal
                        objetoBase.Base = baseConDtoGlobal
                        objetoBase.Tipo = indiceTipo
                        objetoBase.Impuesto = impuesto
                        objetoBase.Subtotal = subTotal
                        localListaBasesImponibles.Add(objetoBase)
                    Else
                        localListaBasesImponibles(indiceBase).Suma += baseSinDtoGlobal
                        localListaBasesImponibles(indiceBase).Descuento += importeDtoGlobal
                        localListaBasesImponibles(indiceBase).Base += baseConDtoGlobal
                        localListaBasesImponibles(indiceBase).Impuesto += impuesto
                        localListaBasesImponibles(indiceBase).Subtotal += subTotal
                    End If

                    '' 6. Añadimos a la gran suma total
                    total += subTotal
                    ' Lines whose IdArticulo is -2 count toward total but not toward totalSinRet
                    ' (TotalSinAA).
                    If idArticulo <> -2 Then totalSinRet += subTotal

                    '' ////////////////////////////////////////////////////////////
                    '' 7. Capturamos los conceptos de las líneas
                    Dim unConcepto As String = CStr(filas.Cells("Concepto").Value)
                    If String.IsNullOrEmpty(unConcepto) = False Then
                        If String.IsNullOrEmpty(concepto) Then
                            concepto = unConcepto
                        Else
                            concepto &= String.Format(" + {0}", unConcepto)
                        End If
                    End If
                End If
            Next
            '' Se terminó el súper cálculo 2.0


            '' HOTFIX 20120213
            ''EL PROBLEMA!!!!!!!!!!!! ( SOLUCIONADO )
            ''Detectado cuando se insertan artículos con descuento. En el total del documento y en el reparto
            ''del pié de la factura existen discrepancias: El importe total ( el importe que debe abonar el
            ''cliente ) es de un céntimo inferior a lo que debería según lo visible en el pié de la factura.
            ''Hay que averiguar por qué.
            ''BUSCANDO EL ORIGEN DE LA DISCREPANCIA:
            ''El problema se origina en un redondeo efectuado tranquilamente en el cálculo. Redondeo inocente, vaya.
            ''Este redondeo existe en el cálculo linea a linea ( importe total de la línea )
            ''Y tambien pasaba con cualquier Todo-Iva.


            '' Creamos la concepción final de las líneas
            Me.cFactura.entidad.Concepto = concepto

            '' Transferimos al entidad
            Me.cFactura.entidad.ListaBasesImponibles = localListaBasesImponibles
            Me.cFactura.entidad.Total = total
            Me.cFactura.entidad.TotalSinAA = totalSinRet

            '' Calculamos y le restamos la reteción
            If (gUsarIRPF = True) And (gPorIRPF > 0) Then
                ' Withholding is taken from the discounted bases before tax. Example: sumaBases 81
                ' at 15 gives 12.15, which is subtracted from Total and shown as -12.15.
                baseIRPF = Math.Round((sumaBases * gPorIRPF) / 100, gNumDecimales)
                Me.cFactura.entidad.Total -= baseIRPF
                Me.LabelImporteIRPF.Text = FormatNumber((baseIRPF * -1), gNumDecimales)
            End If
            ' Set on every run, so it becomes 0 when withholding is off or its rate is 0.
            Me.cFactura.entidad.Retencion = baseIRPF

            ' Id > 0 means the invoice is already saved, and pending is Total minus
            ' ImporteContable. Example: 100 - 60 = 40. An unsaved invoice owes its whole total,
            ' and the panel is not refreshed.
            If Me.cFactura.entidad.Id > 0 Then
                Dim totalPendiente As Single = 0
                totalPendiente = Math.Round(Me.cFactura.entidad.Total - Me.cFactura.entidad.ImporteContable, gNumDecimales)
                Me.cFactura.entidad.Pendiente = totalPendiente
                Me.PresentaPanelPendiente()
            Else
                Me.cFactura.entidad.Pendiente = Me.cFactura.entidad.Total
            End If

            '' Actualizamos los elementos del gestor
            Me.LabSuma.Text = FormatNumber(sumaImportes, gNumDecimales)
            Me.LabTotalConIgic.Text = FormatNumber(Me.cFactura.entidad.Total, gNumDecimales)

            Dim unaBase As DataGridViewRow
            Dim indiceFila As Integer = 0
            ' Indices 0 to 4 hold the sums for grid columns 0, 1, 2, 4 and 5. Column 3 (rate) is
            ' not summed.
            Dim sumatorios(5) As Single

            sumatorios(0) = 0 'suma
            sumatorios(1) = 0 'descuento global
            sumatorios(2) = 0 'base
            sumatorios(3) = 0 'impuesto
            sumatorios(4) = 0 'subtotal

            ' Rows come out in the order each tax rate first appeared in the lines.
            For Each indice As Single In arrayTiposImpositivos
                unaBase = New DataGridViewRow
                unaBase.CreateCells(Me.DataGridViewBases)

                sumatorios(0) += localListaBasesImponibles(indiceFila).Suma
                unaBase.Cells(0).Value = FormatNumber(localListaBasesImponibles(indiceFila).Suma, gNumDecimales)

                sumatorios(1) += localListaBasesImponibles(indiceFila).Descuento
                unaBase.Cells(1).Value = FormatNumber(localListaBasesImponibles(indiceFila).Descuento, gNumDecimales)

                sumatorios(2) += localListaBasesImponibles(indiceFila).Base
                unaBase.Cells(2).Value = FormatNumber(localListaBasesImponibles(indiceFila).Base, gNumDecimales)

                unaBase.Cells(3).Value = FormatNumber(localListaBasesImponibles(indiceFila).Tipo, gNumDecimales)

                sumatorios(3) += localListaBasesImponibles(indiceFila).Impuesto
                unaBase.Cells(4).Value = FormatNumber(localListaBasesImponibles(indiceFila).Impuesto, gNumDecimales)

                sumatorios(4) += localListaBasesImponibles(indiceFila).Subtotal
                unaBase.Cells(5).Value = FormatNumber(localListaBasesImponibles(indiceFila).Subtotal, gNumDecimales)

                Me.DataGridViewBases.Rows.Add(unaBase)
                indiceFila += 1
            Next

            '' ZONAS PARA MOSTRAR VALORES DE SUMATORIOS
            unaBase = New DataGridViewRow
            unaBase.CreateCells(Me.DataGridViewBases)
            unaBase.Cells(0).Value = FormatNumber(sumatorios(0), gNumDecimales)
            unaBase.Cells(1).Value = FormatNumber(sumatorios(1), gNumDecimales)
            unaBase.Cells(2).Value = FormatNumber(sumatorios(2), gNumDecimales)
            unaBase.Cells(4).Value = FormatNumber(sumatorios(3), gNumDecimales)
            unaBase.Cells(5).Value = FormatNumber(sumatorios(4), gNumDecimales)
            ' The totals row is always added last and shown in gray.
            indiceFila = Me.DataGridViewBases.Rows.Add(unaBase)
            Me.DataGridViewBases.Rows(indiceFila).DefaultCellStyle.BackColor = Color.Gray
            Me.DataGridViewBases.Rows(indiceFila).DefaultCellStyle.ForeColor = Color.White

        Catch ex As Exception
            MsgBox("Se ha producido un error al calcular el total de la factura.", MsgBoxStyle.Critical)
            SalvarError("FormDFactura->CalcularTotal" & vbNewLine & ex.ToString)
            Return False
        End Try

        If Me.DataGridViewBases.Rows.Count > 0 Then Me.DataGridViewBases.CurrentRow.Selected = False

        Return True
    End Function

    ''' <summary>
    ''' Accepts only a number from 0 to 100 inclusive. The text is parsed with the current culture.
    ''' </summary>
    Private Function ValidarDtoGlobal(ByVal contenidoValidar As String) As Boolean
        Dim valor As Single = 0

        If Single.TryParse(contenidoValidar, valor) Then
            If valor > 100 Or valor < 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the index of the first row with this article that does not come from a delivery note
    ''' (IdAlbaran 0), or -1 when there is none.
    ''' </summary>
    Private Function ExisteArticuloDGV(ByVal idArticulo As Integer) As Integer
        Dim gestor As DataGridView = Me.DgvLineas
        For Each fila As DataGridViewRow In gestor.Rows
            If CInt(fila.Cells("IdArticulo").Value) = idArticulo And CInt(fila.Cells("IdAlbaran").Value) = 0 Then
                Return fila.Index
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The checks run in order: licence, holder, cancelling a line edit, moving the lines to the
    ''' object, document check, then saving. Every early exit puts the cursor back to default.
    ''' </summary>
    Private Sub ButtonGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonGrabar.Click
        Me.Cursor = Cursors.WaitCursor

        If ComprobarLicenciaUso() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If gExigirTitular = True And cFactura.entidad.IdCliente < 1 Then
            Mensajin("FALTA EL TITULAR DEL DOCUMENTO", True)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        '' Si estamos en edición de línea, abortamos
        If Me.ButtonCancelarEdicionLinea.Visible = True Then CancelarEdicionLinea()

        '' Transferimos las líneas al objeto
        With Me.DgvLineas
            ' The pending cell edit must be committed before the lines are copied into the object.
            .EndEdit()
            If Me.cFactura.PasarLineasTabla(Me.DgvLineas) = False Then
                Me.Cursor = Cursors.Default
                Mensajin("ERROR AL TRASPASAR LAS LÍNEAS", True)
                Exit Sub
            End If
        End With

        '' Comprobamos errores
        Dim recibidoComprueba As String
        recibidoComprueba = Me.cFactura.ComprobarDocumento
        ' Only "NO LINEAS" and a refused "NO CLIENTE" stop the save; any other result goes on.
        Select Case recibidoComprueba
            Case "NO LINEAS"
                Me.Cursor = Cursors.Default
                Mensajin("EL DOCUMENTO NO TIENE LÍNEAS", True)
                Exit Sub
            Case "NO CLIENTE"
                If MessageBox.Show("El documento no tiene un titular asociado." & vbNewLine & _
                                  "¿Desea continuar de todas formas?", _
                                  "Documento sin titular", MessageBoxButtons.YesNo, _
                                  MessageBoxIcon.Question) = DialogResult.No Then
                    Me.Cursor = Cursors.Default
                    Mensajin("SE HA ABORTADO LA GRABACIÓN DEL DOCUMENTO POR FALTA DE TITULAR", True)
                    Exit Sub
                End If
        End Select

        '' Transformamos empresa y cliente (si lo hubiera)
        '' Llevamos el valor de dto general para que lo salve en la entidad
        Me.cFactura.entidad.PorDescuento = CSng(Me.TextBoxDtoGlobal.Tag)
        ' The date is parsed from the label text with the current culture.
        Me.cFactura.entidad.Fecha = CDate(Me.LabelFecha.Text)


        '' Ejecutamos
        If Me.cFactura.GrabarNuevoDocumento = False Then
            Me.Cursor = Cursors.Default
            Mensajin("ERROR AL GRABAR EL DOCUMENTO", True)
            Exit Sub
        Else
            '' Renombramos el formulario para anteponer la letra de la entidad
            Me.Name = String.Format("F{0}", Me.cFactura.entidad.Id.ToString)

            '' Refrescamos el DGV de las líneas
            Me.RecargarLineasDocumento()

            '' Transferimos el estado de las tablas y los paneles de cobros y pagos
            Me.LabelDocumento.Text = Me.cFactura.entidad.NumDocumento
            Me.LabelNumero.Text = Me.cFactura.entidad.NumFactura
            Me.PresentaPanelPendiente()

            '' Ponemos el botón de grabar en invisible y mostramos el de imprimir y el botón posterior
            Me.ButtonGrabar.Visible = False
            ' Hiding the save button means this handler saves a given invoice only once.
            Me.ButtonImprimir.Visible = True
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The pending amount, rounded to gNumDecimales, picks the state: 0 is settled (green), above 0
    ''' is still to collect (red), below 0 is to refund (yellow).
    ''' </summary>
    Private Sub PresentaPanelPendiente()
        Me.LabelImportePendiente.Text = FormatNumber(Me.cFactura.entidad.Pendiente, gNumDecimales)

        ' Hidden first, so the advance button shows only when money is owed and an advance balance
        ' exists.
        Me.ButtonAnticipo.Visible = False
        If Math.Round(Me.cFactura.entidad.Pendiente, gNumDecimales) = 0 Then
            Me.LabelImportePendiente.BackColor = Color.Green
            Me.LabelImportePendiente.ForeColor = Color.White
            Me.ButtonCobroPago.Text = "VER COBROS/PAGOS"
        ElseIf Math.Round(Me.cFactura.entidad.Pendiente, gNumDecimales) > 0 Then
            Me.LabelImportePendiente.BackColor = Color.Red
            Me.LabelImportePendiente.ForeColor = Color.White
            Me.ButtonCobroPago.Text = "C O B R A R"
            '' Mostramos el botón de anticipos para anularlos
            If saldoAnticipo > 0 Then
                Me.ButtonAnticipo.Text = String.Format("Anticipos (Disponible: {0})", FormatNumber(Me.saldoAnticipo, gNumDecimales))
                Me.ButtonAnticipo.Visible = True
            End If
        Else
            Me.LabelImportePendiente.BackColor = Color.Yellow
            Me.LabelImportePendiente.ForeColor = Color.Black
            Me.ButtonCobroPago.Text = "A B O N A R"
        End If

        If Me.PanelCobrosPagos.Visible = False Then Me.PanelCobrosPagos.Visible = True
    End Sub

    ''' <summary>
    ''' When the lines cannot be fetched again, the grid keeps its current rows.
    ''' </summary>
    Private Sub RecargarLineasDocumento()
        '' Para recargar las líneas del DGV, cargamos de nuevo las líneas del documento
        If Me.cFactura.ObtenerLineas() Then
            '' Una vez obtenidos, las presentamos
            Me.PresentarLineasDocumento()
        End If
    End Sub

End Class
