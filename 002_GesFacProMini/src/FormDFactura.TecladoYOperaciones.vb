' Handles the invoice form's line grid, keyboard flow and document-level operations, working on
' the shared cFactura document and the cLinea line being edited. PresentarLineasDocumento copies
' cFactura.entidad.LineasDocumento into DgvLineas. The article lookups (by code, by barcode or
' through the FormAlmacen search) fill cLinea and then the line editor boxes. Line deletion,
' global discount, operator, user, payment and invoice-number changes follow one pattern: while
' cFactura.entidad.Id is 0 they only touch the in-memory entity and grid, and once the document
' has an Id they also persist through cFactura and roll back the in-memory value when that fails.
' Totals are refreshed through CalcularTotal after any change that affects amounts.
Partial Public Class FormDFactura
    Inherits System.Windows.Forms.Form

    '' Propiedades heredadas desde FormFacturas

    '' Propiedades

    Private Sub PresentarLineasDocumento()
        ' Rebuilds the grid from scratch on every call, so repeated calls never duplicate rows.
        With DgvLineas
            '' Elimimanos lasposibles existentes anteriormente
            If .Rows.Count > 0 Then
                .Rows.Clear()
            End If

            For Each registro As DataRow In cFactura.entidad.LineasDocumento.Rows
                ' Rows.Add returns the new row's index, which is then used to address that row.
                Dim rowNumber As Integer = .Rows.Add()
                With .Rows(rowNumber)
                    .Cells("Id").Value = registro("Id")
                    .Cells("IdDocumento").Value = registro("IdDocumento")
                    .Cells("IdArticulo").Value = registro("IdArticulo")
                    .Cells("Codigo").Value = registro("Codigo")
                    .Cells("Concepto").Value = registro("Concepto")
                    ' Numeric columns keep the raw value in Tag and the display text in Value, so
                    ' later code can compute from Tag without parsing text formatted with
                    ' gNumDecimales.
                    .Cells("Cantidad").Tag = registro("Cantidad")
                    .Cells("PC").Tag = registro("PC")
                    .Cells("PVP").Tag = registro("PVP")
                    .Cells("Descuento").Tag = registro("Descuento")
                    .Cells("Impuesto").Tag = registro("Impuesto")
                    .Cells("Importe").Tag = registro("Importe")

                    ' Cantidad and PC are shown as stored, while PVP, Descuento, Impuesto and
                    ' Importe go through FormatNumber; for example, with gNumDecimales = 2 a PVP
                    ' of 5 is shown as "5.00" or "5,00" depending on culture.
                    .Cells("Cantidad").Value = registro("Cantidad")
                    .Cells("PC").Value = registro("PC")
                    .Cells("PVP").Value = FormatNumber(registro("PVP"), gNumDecimales)
                    .Cells("Descuento").Value = FormatNumber(registro("Descuento"), gNumDecimales)
                    .Cells("Impuesto").Value = FormatNumber(registro("Impuesto"), gNumDecimales)
                    .Cells("Importe").Value = FormatNumber(registro("Importe"), gNumDecimales)

                    .Cells("Detalles").Value = registro("Detalles")
                    .Cells("IdOperario").Value = registro("IdOperario")
                    .Cells("IdAlbaran").Value = registro("IdAlbaran")
                    .Cells("LineaAlbaranPrincipal").Value = registro("LineaAlbaranPrincipal")
                    .Cells("IdBonoDetalle").Value = registro("IdBonoDetalle")
                    .Cells("ContraIdBonoDetalle").Value = registro("ContraIdBonoDetalle")
                    .Cells("IdTarjetaRegalo").Value = registro("IdTarjetaRegalo")
                    ' CInt throws if IdArticulo is DBNull, so every stored line must carry a
                    ' numeric article id.
                    Select Case CInt(registro("IdArticulo"))
                        Case 0
                            '' No se cambia nada. Es una línea normal, no tiene id de artículo.

                        Case -1, -2, -3, -4, -5, -6
                            ' Rows whose IdArticulo is any value from -1 to -6 get an orange
                            ' background; any other nonzero id keeps the default style.
                            DgvLineas.Rows(rowNumber).DefaultCellStyle.BackColor = Color.Orange
                    End Select
                End With
            Next
        End With
    End Sub

#Region "GESTIÓN TECLADO"

    ''' <summary>
    ''' On Enter, focus goes to the first visible control in this order: save button, then payment
    ''' button, then the total label.
    ''' </summary>
    Private Sub TextBoxDtoGlobal_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBoxDtoGlobal.KeyUp
        If e.KeyCode = Keys.Enter Then
            If ButtonGrabar.Visible Then
                ButtonGrabar.Focus()
            Else
                If ButtonCobroPago.Visible Then
                    ButtonCobroPago.Focus()

                Else
                    LabTotalConIgic.Focus()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Validates and applies the global discount when the box loses focus; the wait cursor set here
    ''' is reset on both branches.
    ''' </summary>
    Private Sub TextBoxDtoGlobal_LostFocus(sender As Object, e As System.EventArgs) Handles TextBoxDtoGlobal.LostFocus
        Me.Cursor = Cursors.WaitCursor

        Dim caja As TextBox = DirectCast(sender, TextBox)
        Dim cadena As String = caja.Text

        ' Dots are turned into commas before validation, so "5.5" and "5,5" reach ValidarDtoGlobal
        ' and CSng as the same text.
        cadena = cadena.Replace(".", ",")

        If ValidarDtoGlobal(cadena) Then
            ' The parsed value goes to both Tag and the entity before CalcularTotal runs, because
            ' the total reads the discount from the entity.
            caja.Tag = CSng(cadena)
            caja.Text = cadena
            cFactura.entidad.PorDescuento = CSng(caja.Tag)

            If CalcularTotal() Then
                ' Totals are written to storage only for a saved document; an unsaved one keeps
                ' them in memory until it is saved.
                If cFactura.entidad.Id > 0 Then
                    If Not cFactura.ActualizarTotal(False, True, False, 0) Then
                        Mensajin("ERROR AL ACTUALIZAR LOS TOTALES DEL DOCUMENTO", True)
                    End If
                End If
            Else
                LabTotalConIgic.Text = "ERROR"
            End If
            caja.BackColor = Color.White
        Else
            Mensajin("DESCUENTO GLOBAL DOCUMENTO NO VÁLIDO", True)
            ' An invalid entry resets the discount box to 0 and returns focus to it so the user
            ' must correct it. cFactura.entidad.PorDescuento is not changed on this path.
            caja.Tag = 0
            caja.Text = "0"
            caja.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The focus handlers paint the active input yellow; those that have a LostFocus handler here
    ''' turn it back to white.
    ''' </summary>
    Private Sub TextBoxCodigo_GotFocus(sender As Object, e As System.EventArgs) Handles TextBoxCodigo.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxCodigo_LostFocus(sender As Object, e As System.EventArgs) Handles TextBoxCodigo.LostFocus
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub

    Private Sub TextBoxConcepto_GotFocus(sender As Object, e As System.EventArgs) Handles TextBoxConcepto.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxConcepto_LostFocus(sender As Object, e As System.EventArgs) Handles TextBoxConcepto.LostFocus
        DirectCast(sender, TextBox).BackColor = Color.White
    End Sub

    Private Sub TextBoxCantidad_GotFocus(sender As Object, e As System.EventArgs) Handles TextBoxCantidad.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxPVP_GotFocus(sender As Object, e As System.EventArgs) Handles TextBoxPVP.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub TextBoxDto_GotFocus(sender As Object, e As System.EventArgs) Handles TextBoxDto.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    Private Sub ComboBoxImpuesto_GotFocus(sender As Object, e As System.EventArgs) Handles ComboBoxImpuesto.GotFocus
        DirectCast(sender, ComboBox).BackColor = Color.Yellow
    End Sub

    Private Sub ComboBoxImpuesto_LostFocus(sender As Object, e As System.EventArgs) Handles ComboBoxImpuesto.LostFocus
        DirectCast(sender, ComboBox).BackColor = Color.White
    End Sub

    Private Sub TextBoxDtoGlobal_GotFocus(sender As Object, e As System.EventArgs) Handles TextBoxDtoGlobal.GotFocus
        DirectCast(sender, TextBox).BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Enter with a non-blank trimmed code triggers the lookup. Success moves focus to the accept
    ''' button, so a scanner or typed code followed by Enter and Enter adds the line.
    ''' </summary>
    Private Sub TextBoxCodigo_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBoxCodigo.KeyUp
        Dim caja As TextBox = DirectCast(sender, TextBox)
        Dim cadena As String = caja.Text.Trim

        If e.KeyCode = Keys.Enter Then
            If cadena.Length > 0 Then
                If Not ObtenerArticuloPorCodigo(cadena) Then
                    Mensajin("EL ARTÍCULO NO EXISTE ATENDIENDO A SU CÓDIGO", True)
                Else
                    ButtonLineaAceptar.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks the article up first by code and then, only if that fails and gBuscarPorBarra is on,
    ''' by barcode. Any match fills cLinea with quantity 1 and the article's data. When
    ''' cumplimentaGestorLineas is False, only cLinea is filled and the editor boxes are left
    ''' untouched.
    ''' </summary>
    Private Function ObtenerArticuloPorCodigo(codigo As String, Optional cumplimentaGestorLineas As Boolean = True) As Boolean
        Dim resultado As Boolean = False
        Dim cAlmacen As New ClassAlmacen
        cAlmacen.entidad.Codigo = codigo

        If cAlmacen.ObtenerArticulo(True) Then
            resultado = True
        End If

        If Not resultado And gBuscarPorBarra Then
            If cAlmacen.ObtenerArticuloPorBarra(codigo) Then
                resultado = True
            End If
        End If

        If resultado Then
            With cAlmacen.entidad
                With cLinea
                    .IdArticulo = cAlmacen.entidad.Id
                    .Codigo = cAlmacen.entidad.Codigo
                    .Concepto = cAlmacen.entidad.Descripcion
                    .Cantidad = 1
                    .PC = cAlmacen.entidad.PC

                    ' clienteTipoPVP picks one of four price tiers. For any other value,
                    ' cLinea.PVP keeps whatever it already held.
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

                    .ControlStock = cAlmacen.entidad.ControlStock
                    .Stock = cAlmacen.entidad.Stock
                    .StockMinimo = cAlmacen.entidad.StockMinimo
                End With
                If cumplimentaGestorLineas Then
                    TextBoxCodigo.Text = cLinea.Codigo
                    TextBoxConcepto.Text = cLinea.Concepto
                    TextBoxCantidad.Tag = cLinea.Cantidad
                    TextBoxCantidad.Text = cLinea.Cantidad
                    TextBoxPVP.Tag = cLinea.PVP
                    TextBoxPVP.Text = cLinea.PVP
                    ' The line discount always starts at 0 for a freshly looked-up article.
                    TextBoxDto.Tag = 0
                    TextBoxDto.Text = "0"
                    ComboBoxImpuesto.SelectedItem = cLinea.Impuesto

                    ' Recomputes the displayed line amount from the boxes that were just filled.
                    PresentaImporteLinea()
                End If
            End With
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Runs after the form is displayed so it can close itself cleanly. A saved document (Id &gt;
    ''' 0) closes if it could not be recovered, and a new one closes when cerrarFormulario was set
    ''' during loading. Otherwise focus starts on the code box.
    ''' </summary>
    Private Sub FormDFactura_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If cFactura.entidad.Id > 0 Then
            If Not documentoRecuperado Then
                MsgBox("NO SE HA PODIDO RECUPERAR EL DOCUMENTO", MsgBoxStyle.Critical)
                Me.Close()
                Exit Sub
            End If
        Else
            If cerrarFormulario Then
                Me.Close()
                Exit Sub
            End If
        End If

        TextBoxCodigo.Focus()
    End Sub

    ''' <summary>
    ''' Enter in the concept box opens the article search only when the text is not blank and no
    ''' article is bound yet (IdArticulo = 0). Free-text lines for an already chosen article are
    ''' never searched.
    ''' </summary>
    Private Sub TextBoxConcepto_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBoxConcepto.KeyUp
        Dim caja As TextBox = DirectCast(sender, TextBox)
        Dim cadena As String = caja.Text.Trim

        If e.KeyCode = Keys.Enter Then
            If cadena.Length > 0 And cLinea.IdArticulo = 0 Then
                Me.Cursor = Cursors.WaitCursor

                Dim f As New FormAlmacen
                f.quienLlama = "VENTAS"
                f.cadenaBusqueda = cadena
                f.modoCaptura = True
                ' FormAlmacen runs modally in capture mode, seeded with the typed text. Its
                ' selected grid row and chosen quantity are read back after it closes.
                f.ShowDialog()

                ' Closing the search without selecting leaves cLinea and the boxes unchanged.
                If f.RegistroSeleccionado IsNot Nothing Then
                    With cLinea
                        .IdArticulo = CInt(f.RegistroSeleccionado.Cells("Id").Value)
                        .Codigo = CStr(f.RegistroSeleccionado.Cells("Codigo").Value)
                        .Concepto = CStr(f.RegistroSeleccionado.Cells("Descripcion").Value)
                        .Cantidad = f.cantidad
                        ' Values are read from the search grid's cells and converted with CSng,
                        ' CInt and CBool, so those columns must hold convertible values.
                        .PC = CSng(f.RegistroSeleccionado.Cells("PC").Value)

                        Select Case clienteTipoPVP
                            Case 1
                                .PVP = (CSng(f.RegistroSeleccionado.Cells("PVP1").Value))
                            Case 2
                                .PVP = (CSng(f.RegistroSeleccionado.Cells("PVP2").Value))
                            Case 3
                                .PVP = (CSng(f.RegistroSeleccionado.Cells("PVP3").Value))
                            Case 4
                                .PVP = (CSng(f.RegistroSeleccionado.Cells("PVP4").Value))
                        End Select

                        .Impuesto = CSng(f.RegistroSeleccionado.Cells("IgicVenta").Value)

                        .ControlStock = CBool(f.RegistroSeleccionado.Cells("ControlStock").Value)
                        .Stock = CInt(f.RegistroSeleccionado.Cells("Stock").Value)
                        .StockMinimo = CInt(f.RegistroSeleccionado.Cells("StockMinimo").Value)
                    End With

                    TextBoxCodigo.Text = cLinea.Codigo
                    TextBoxConcepto.Text = cLinea.Concepto
                    TextBoxCantidad.Tag = cLinea.Cantidad
                    TextBoxCantidad.Text = cLinea.Cantidad
                    TextBoxPVP.Tag = cLinea.PVP
                    TextBoxPVP.Text = cLinea.PVP
                    TextBoxDto.Tag = 0
                    TextBoxDto.Text = "0"
                    ComboBoxImpuesto.SelectedItem = cLinea.Impuesto

                    PresentaImporteLinea()
                    ButtonLineaAceptar.Focus()
                End If
                f.Dispose()
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

#End Region

#Region "Control operaciones ButtonLineaBorrar_Click"

    Private Sub ButtonLineaBorrar_Click(sender As Object, e As System.EventArgs) Handles ButtonLineaBorrar.Click
        BorrarLineaGrid()
    End Sub

    ''' <summary>
    ''' Removes the line at indiceLinea, or does nothing when no line is selected (-1). In every
    ''' successful case, including no selection, it ends by cancelling the line edit. It returns
    ''' False only when the removal failed.
    ''' </summary>
    Private Function BorrarLineaGrid() As Boolean
        Me.Cursor = Cursors.WaitCursor
        Dim resultado As Boolean = False
        Dim operacionCorrecta As Boolean = False

        Dim eliminado As Boolean = False

        If indiceLinea > -1 Then
            '' Documento sin guardar
            If cFactura.entidad.Id = 0 Then
                '' Debe eliminar una línea normal o todas las pertenecientes al mismo albarán
                If cLinea.IdAlbaran > 0 And cLinea.LineaAlbaranPrincipal Then
                    If EliminarVariasLineasGrid(cLinea.IdAlbaran) Then
                        eliminado = True
                    End If

                Else
                    If EliminarLineaGrid() Then
                        eliminado = True
                    End If
                End If

                If eliminado Then
                    operacionCorrecta = True

                    ' For an unsaved document only the grid changes, so the total is recomputed
                    ' from the remaining rows.
                    If Not CalcularTotal() Then
                        LabTotalConIgic.Text = "ERROR"
                    End If
                End If

            Else
                If cLinea.IdAlbaran > 0 And cLinea.LineaAlbaranPrincipal Then
                    ' For a saved document, removal happens in storage first and the grid is
                    ' reloaded afterwards, so it always mirrors what was stored.
                    If cFactura.EliminarVariasLineas(cFactura.entidad.Id, cLinea.IdAlbaran) Then
                        eliminado = True
                    End If
                Else

                    ' idLineaEnProcesoDeBorrado holds the line index only while CalcularTotal and
                    ' EliminarLinea run, and is reset to -1 even if either fails.
                    idLineaEnProcesoDeBorrado = indiceLinea

                    If CalcularTotal() Then
                        If cFactura.EliminarLinea(cLinea) Then
                            eliminado = True
                        End If
                    End If

                    idLineaEnProcesoDeBorrado = -1
                End If

                If eliminado Then
                    ' Reloads the lines from storage, then recomputes totals from the reloaded
                    ' grid.
                    RecargarLineasDocumento()
                    CalcularTotal()
                    operacionCorrecta = True
                End If
            End If
        Else
            operacionCorrecta = True

        End If

        If operacionCorrecta Then
            CancelarEdicionLinea()
            resultado = True
        End If

        Me.Cursor = Cursors.Default
        Return resultado
    End Function

    Private Function EliminarLineaGrid() As Boolean
        With DgvLineas
            Try
                ' Any exception, such as an index that no longer exists, is reported and turned
                ' into a False result.
                .Rows.Remove(.Rows(indiceLinea))
                Return True
            Catch ex As Exception
                Mensajin("ERROR AL ELIMINAR LA LÍNEA DE LA REJILLA", True)
            End Try
        End With
        Return False
    End Function

    ''' <summary>
    ''' Removes every grid row whose IdAlbaran equals id. Removing a row while enumerating the
    ''' collection invalidates the For Each, so after each removal the loop jumps back to Continuar
    ''' and starts over. Three matching rows cause three restarts and a final pass that finds none.
    ''' </summary>
    Private Function EliminarVariasLineasGrid(id As Integer) As Boolean
        Try
Continuar:
            For Each registro As DataGridViewRow In DgvLineas.Rows
                If CInt(registro.Cells("IdAlbaran").Value) = id Then
                    DgvLineas.Rows.Remove(registro)
                    GoTo Continuar
                End If
            Next
            Return True
        Catch ex As Exception
            Mensajin("ERROR AL ELIMINAR LA LÍNEA DE LA REJILLA", True)
        End Try
        Return False
    End Function

#End Region

#Region "Control operaciones ButtonCobroPago_click"

    ''' <summary>
    ''' Opens the payments dialog for the current document, but only when the usage licence check
    ''' passes.
    ''' </summary>
    Private Sub ButtonCobroPago_Click(sender As Object, e As System.EventArgs) Handles ButtonCobroPago.Click
        Me.Cursor = Cursors.WaitCursor

        If Not ComprobarLicenciaUso() Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' A pending line edit is cancelled and grid edits are committed so the totals passed on
        ' are current.
        If ButtonCancelarEdicionLinea.Visible Then
            CancelarEdicionLinea()
        End If
        DgvLineas.EndEdit()

        Dim f As New FormCobrosPagos
        Dim usuario As KeyValuePair(Of Integer, String) = CType(ComboBoxUsuario.SelectedItem, KeyValuePair(Of Integer, String))

        ' Total and pending amounts are rounded to gNumDecimales before they are handed to the
        ' dialog.
        f.total = CSng(Math.Round(cFactura.entidad.Total, gNumDecimales))
        f.pendiente = CSng(Math.Round(cFactura.entidad.Pendiente, gNumDecimales))
        f.idDocumento = cFactura.entidad.Id
        f.idUsuario = usuario.Key
        ' The deleted-entries list is passed in and taken back after the dialog, so entries
        ' removed there stay recorded on this form.
        f.listaAsientosBorrados = Me.listaAsientosBorrados
        f.titularId = cFactura.entidad.IdCliente
        f.titularIdForma = cFactura.entidadTitular.FormaPago

        f.ShowDialog()
        listaAsientosBorrados = f.listaAsientosBorrados

        cFactura.entidad.Pendiente = CSng(Math.Round(f.pendiente, gNumDecimales))
        ' The accounted amount is derived as total minus pending; for example, a total of 100.00
        ' with 30.00 still pending gives 70.00.
        cFactura.entidad.ImporteContable = CSng(Math.Round(cFactura.entidad.Total - cFactura.entidad.Pendiente, gNumDecimales))

        PresentaPanelPendiente()
        f.Dispose()

        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Otros eventos OperarioUsuario"

    ''' <summary>
    ''' Applies the chosen operator to the document and to every grid row. For a saved document it
    ''' persists the change first, and if that fails it restores the previous operator in both the
    ''' entity and the combo.
    ''' </summary>
    Private Sub ComboBoxOperario_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles ComboBoxOperario.SelectionChangeCommitted
        Me.Cursor = Cursors.WaitCursor

        Dim caja As ComboBox = DirectCast(sender, ComboBox)
        ' The old id is captured before the entity is overwritten so that it can be rolled back.
        Dim operarioAntiguoId As Integer = cFactura.entidad.IdOperario
        Dim registro As KeyValuePair(Of Integer, String) = CType(caja.SelectedItem, KeyValuePair(Of Integer, String))
        cFactura.entidad.IdOperario = registro.Key

        If cFactura.entidad.Id = 0 Then
            CambiarOperarioGrid(registro.Key)
        Else
            If cFactura.ActualizarOperario Then
                CambiarOperarioGrid(registro.Key)
            Else
                cFactura.entidad.IdOperario = operarioAntiguoId
                caja.SelectedValue = operarioAntiguoId
                Mensajin("SE HA PRODUCIDO UN ERROR AL ACTUALIZAR EL OPERARIO DEL DOCUMENTO", True)
            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CambiarOperarioGrid(nuevoIdOperario As Integer)
        With DgvLineas
            For Each registro As DataGridViewRow In .Rows
                registro.Cells("IdOperario").Value = nuevoIdOperario
            Next
        End With
    End Sub

    ''' <summary>
    ''' Changing to a user other than the application's logged-in user requires logging in as that
    ''' user in a modal dialog whose user combo is locked. Choosing the logged-in user skips the
    ''' login.
    ''' </summary>
    Private Sub CambiarUsuario(nuevoUsuario As Integer)
        Me.Cursor = Cursors.WaitCursor

        Dim cajaComboUsuario As ComboBox = ComboBoxUsuario
        Dim usuarioAntiguoId As Integer = cFactura.entidad.IdUsuario

        If nuevoUsuario <> UsuarioApp.Id Then  '' Si son iguales el cambio de combo deja de ser otra cosa que una recarga del mismo usuario
            Dim f As New Form
            Dim login As New UserControlLogin

            f.FormBorderStyle = FormBorderStyle.FixedDialog
            f.MaximizeBox = False
            f.MinimizeBox = False
            f.Text = "Autenticarse por cambio de usuario"
            f.Width = login.Width + 20
            f.Height = login.Height + 30
            f.Controls.Add(login)
            f.StartPosition = FormStartPosition.CenterScreen
            login.UsuarioDefectoId = nuevoUsuario
            login.BloqueaCombo = True

            f.ShowDialog()

            ' A failed or cancelled login puts the combo back to the document's previous user and
            ' leaves the entity unchanged.
            If Not login.Autenticado Then
                f.Dispose()
                cajaComboUsuario.SelectedValue = usuarioAntiguoId
                Mensajin("SE RESTABLECE EL USUARIO", False)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            f.Dispose()
        End If

        ' The entity is updated before persisting. If persisting a saved document fails, both the
        ' combo and the entity revert.
        cFactura.entidad.IdUsuario = nuevoUsuario
        If cFactura.entidad.Id > 0 Then
            If Not cFactura.ActualizarUsuario Then
                cajaComboUsuario.SelectedValue = usuarioAntiguoId
                cFactura.entidad.IdUsuario = usuarioAntiguoId
                Mensajin("SE HA PRODUCIDO UN ERROR AL ACTUALIZAR EL USUARIO DEL DOCUMENTO", True)
            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ComboBoxUsuario_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles ComboBoxUsuario.SelectionChangeCommitted
        Dim registro As KeyValuePair(Of Integer, String) = CType(ComboBoxUsuario.SelectedItem, KeyValuePair(Of Integer, String))
        CambiarUsuario(registro.Key)
    End Sub

#End Region

#Region "Numero Factura Edicion Manual"

    ''' <summary>
    ''' Works only on saved documents. Shift+double-click allows typing a number manually when the
    ''' document has none. A plain double-click assigns the next number when there is none, or
    ''' removes the existing one.
    ''' </summary>
    Private Sub LabelNumero_DoubleClick(sender As Object, e As System.EventArgs) Handles LabelNumero.DoubleClick
        If cFactura.entidad.Id > 0 Then
            Me.Cursor = Cursors.WaitCursor

            If My.Computer.Keyboard.ShiftKeyDown() Then
                If String.IsNullOrEmpty(cFactura.entidad.NumFactura) Then
                    Dim valido As Boolean = False

                    Dim Nnumero As String = InputBox("Introduzca el número correctamente formateado (xxxxx/xx)", "Asignar número de factura manualmente")

                    ' valido becomes True when any format check fails, and True leads to the
                    ' format message. A length other than 8, anything but two parts around "/", a
                    ' first part that is not five characters, or either part not numeric all
                    ' trigger it. "00032/19" passes every check.
                    If Nnumero.Length > 0 And Nnumero.Length <> 8 Then
                        valido = True
                    End If

                    If Not valido And Nnumero.Length > 0 Then
                        Dim mitad() As String = Nnumero.Split("/")
                        If mitad.Length <> 2 Then
                            valido = True
                        End If

                        If Not valido Then
                            If mitad(0).Length <> 5 Then
                                valido = True

                            Else
                                If Not IsNumeric(mitad(0)) Or Not IsNumeric(mitad(1)) Then
                                    valido = True
                                End If
                            End If
                        End If
                    End If

                    If valido Then
                        MsgBox("El número de factura debe tener 8 caracteres." & vbCrLf &
                               "Los cinco primeros representan el número de factura" &
                               " (complete con ceros a la izquierda si es necesario)" & vbCrLf &
                               "Sigue con una barra ( / )" & vbCrLf &
                               "Y finaliza con 2 dígitos que representan el año de la factura." & vbCrLf &
                               "Por ejemplo: 00032/19", MsgBoxStyle.Exclamation)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    ' The manual number is applied only on "OK". "ERROR", "EXISTE" and "SUPERA"
                    ' show their message, and any other result changes nothing on screen.
                    Dim resultado As String = cFactura.AsignarNumeroFacturaManualmente(Nnumero)

                    Select Case resultado
                        Case "ERROR"
                            Mensajin("ERROR AL ACTUALIZAR EL NÚMERO DE FACTURA", True)
                        Case "EXISTE"
                            Mensajin("EL NÚMERO DE FACTURA INTRODUCIDO YA EXISTE", True)
                        Case "SUPERA"
                            Mensajin("EL NÚMERO DE FACTURA INTRODUCIDO ES MAYOR O IGUAL AL ÚLTIMO ASIGNADO POR EL PROGRAMA", True)
                        Case "OK"
                            cFactura.entidad.NumFactura = Nnumero
                            LabelNumero.Text = cFactura.entidad.NumFactura
                    End Select
                End If
            Else
                If String.IsNullOrEmpty(cFactura.entidad.NumFactura) Then
                    ' Dates are compared through their short-date text, so only the day counts and
                    ' the time of day is ignored. A document dated on any other day asks for
                    ' confirmation.
                    If CDate(cFactura.entidad.Fecha.ToShortDateString) <> CDate(Now.ToShortDateString) Then
                        If MessageBox.Show("La fecha de la factura comparada con la fecha actual no coincide." & vbCrLf &
                                           "Asignar un número de factura en este caso rompe con lo que sería la" &
                                           " secuencia normal de la facturación." & vbCrLf & "¿Desea continuar de todas formas?", "Asignar número factura",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                    ' On success the number produced by ActualizarNumeroFactura is read back from
                    ' the entity for display.
                    If cFactura.ActualizarNumeroFactura("ASIGNAR") Then
                        LabelNumero.Text = cFactura.entidad.NumFactura
                    Else
                        Mensajin("NO SE HA PODIDO OBTENER EL NÚMERO DE FACTURA", True)
                    End If
                Else
                    If CDate(cFactura.entidad.Fecha.ToShortDateString) <> CDate(Now.ToShortDateString) Then
                        If MessageBox.Show("La fecha de la factura comparada con la fecha actual no coincide." & vbCrLf &
                                           "¿Está seguro de que desea quitar el número de factura a este documento?", "Quitar número factura",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                    ' Removing the number clears the label only when the store update succeeds.
                    If cFactura.ActualizarNumeroFactura("QUITAR") Then
                        LabelNumero.Text = ""
                    Else
                        Mensajin("NO SE HA PODIDO QUITAR EL NÚMERO DE FACTURA", True)
                    End If
                End If
            End If

            Me.Cursor = Cursors.Default
        End If
    End Sub

#End Region

End Class
