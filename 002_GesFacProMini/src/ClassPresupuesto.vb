''' <summary>
''' Persists quotes through the inherited database layer: a header row in D_PRESUPUESTOS and its
''' lines in D_PRESUPUESTOS_LINEAS, with the in-memory copy kept in entidad and the customer in
''' entidadTitular. Every method first fills the shared comandoSql and listaParametros and only then
''' calls EjecutarComando or EjecutarComandoConTrasaccion, so both must be set together right before
''' each call. Multi-statement changes open a transaction with CrearConexion and pass a success flag
''' to CerrarConexion, which decides whether the work is committed. Header totals and concept are
''' not computed here; callers update entidad.Total and entidad.Concepto before calling the line
''' methods.
''' </summary>
Public Class ClassPresupuesto
    Inherits ClassBD

    ''' <summary>
    ''' Working copy of the quote. Its Id selects the rows for every read, update and delete, and
    ''' its Total and Concepto are written to the header as they stand.
    ''' </summary>
    Public entidad As New ClassEntidadPresupuesto
    ''' <summary>
    ''' Customer of the loaded quote. ObtenerDocumento replaces it with a fresh object, which is
    ''' loaded by IdCliente or named CONTADO when IdCliente is not above zero.
    ''' </summary>
    Public entidadTitular As New ClassEntidadCliente
    ''' <summary>
    ''' Header column list for the insert. It must keep the same count and order as
    ''' valoresDocumento, because the two are joined position by position into one INSERT statement.
    ''' </summary>
    Private ReadOnly camposDocumento As String = "Anyo, NumDocumento, Fecha, IdCliente, Cliente, NotasPrivadas, NotasPublicas, IdUsuario, Concepto, Total, PorDescuento, PorRetencion"
    Private ReadOnly valoresDocumento As String = "@pAnyo, @pNumDocumento, @pFecha, @pIdCliente, @pCliente, @pNotasPrivadas, @pNotasPublicas, @pIdUsuario, @pConcepto, @pTotal, @pPorDescuento, @pPorRetencion"
    ''' <summary>
    ''' Line column list shared by GrabarNuevoDocumento and InsertarLinea. It omits Id and must
    ''' match valoresLinea one to one.
    ''' </summary>
    Private ReadOnly camposLinea As String = "IdDocumento, IdArticulo, Codigo, Concepto, Cantidad, PC, PVP, Descuento, Impuesto, Importe, Detalles"
    Private ReadOnly valoresLinea As String = "@pIdDocumento, @pIdArticulo, @pCodigo, @pConcepto, @pCantidad, @pPC, @pPVP, @pDescuento, @pImpuesto, @pImporte, @pDetalles"

    ''' <summary>
    ''' Rebuilds entidad.LineasDocumento from the grid and derives the header concept. If a named
    ''' cell is missing or a value does not fit its column, it logs the exception and returns False,
    ''' leaving the table partly filled.
    ''' </summary>
    Public Function PasarLineasTabla(ByVal grid As DataGridView) As Boolean
        Try
            Dim concepto As String = ""
            Dim drLineaDoc As DataRow = Nothing
            Dim oTableNueva As DataTable

            ' Clone copies only the column layout of LINEAS_PRESUPUESTO. The new table therefore
            ' starts empty and replaces the old one on every call instead of being merged into it.
            oTableNueva = DScomun.Tables("LINEAS_PRESUPUESTO").Clone
            entidad.LineasDocumento = oTableNueva
            'primero creamos la tabla vacía para luego llenarla con las líneas del grid
            For Each filaGrid As DataGridViewRow In grid.Rows
                drLineaDoc = entidad.LineasDocumento.NewRow
                drLineaDoc("Id") = filaGrid.Cells("Id").Value
                drLineaDoc("IdDocumento") = filaGrid.Cells("IdDocumento").Value
                drLineaDoc("IdArticulo") = filaGrid.Cells("IdArticulo").Value
                drLineaDoc("Codigo") = filaGrid.Cells("Codigo").Value
                drLineaDoc("Concepto") = filaGrid.Cells("Concepto").Value
                ' Numeric columns are read from each cell's Tag, not its Value, so the grid must
                ' keep the raw number in Tag.
                drLineaDoc("Cantidad") = filaGrid.Cells("Cantidad").Tag
                drLineaDoc("PC") = filaGrid.Cells("PC").Tag
                drLineaDoc("PVP") = filaGrid.Cells("PVP").Tag
                drLineaDoc("Descuento") = filaGrid.Cells("Descuento").Tag
                drLineaDoc("Impuesto") = filaGrid.Cells("Impuesto").Tag
                drLineaDoc("Importe") = filaGrid.Cells("Importe").Tag
                drLineaDoc("Detalles") = filaGrid.Cells("Detalles").Value
                entidad.LineasDocumento.Rows.Add(drLineaDoc)
                ' Concepts are joined with " + ", so lines Mesa and Silla give Mesa + Silla. While
                ' the accumulated text is still empty, the next line replaces it instead of
                ' appending, so a leading blank concept is dropped. With no rows, entidad.Concepto
                ' keeps its previous value.
                If String.IsNullOrEmpty(concepto) Then
                    entidad.Concepto = filaGrid.Cells("Concepto").Value
                Else
                    entidad.Concepto += String.Format(" + {0}", filaGrid.Cells("Concepto").Value)
                End If
                concepto = entidad.Concepto
            Next
            Return True
        Catch ex As Exception
            SalvarError("ClassPresupuesto->PasarLineasTabla" & vbCrLf & ex.ToString)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Saves entidad as a new quote in one transaction: it takes the next number, inserts the
    ''' header, then inserts every line under the new header Id. Any failure closes without commit
    ''' and returns False with NumDocumento cleared.
    ''' </summary>
    Public Function GrabarNuevoDocumento() As Boolean
        Dim Resultado As Boolean = False
        Dim NumIntentos As Integer = 0

        'abrimos conexión arrancamos transacción
        If Not CrearConexion(True, True, Nothing) Then Return Resultado

        'obtener número documento para la serie
        NumIntentos = ObtenerNumeroDocumento(True, "PRESUPUESTO")
        ' A result above zero is the next sequence number for the PRESUPUESTO series. Zero or less
        ' aborts before anything is inserted.
        If NumIntentos > 0 Then
            entidad.NumDocumento = FormatearNumeroDocumento("PRESUPUESTO", NumIntentos)
        Else
            entidad.NumDocumento = ""
            CerrarConexion(True, False)
            Return Resultado
        End If

        'el número de documento se ha actualizado en la tabla 
        'ahora toca insertar la cabecera
        comandoSql = String.Format("INSERT INTO D_PRESUPUESTOS ({0}) VALUES ({1})", camposDocumento, valoresDocumento)
        ' Parameters are added in the same order as the placeholders in valoresDocumento.
        listaParametros = New Dictionary(Of String, Object)()
        ' Anyo comes from the current clock year, not from entidad.Fecha. Mid from position 3
        ' keeps the last two digits of a four-digit year.
        listaParametros.Add("@pAnyo", Mid(Now.Year, 3))
        listaParametros.Add("@pNumDocumento", entidad.NumDocumento)
        listaParametros.Add("@pFecha", entidad.Fecha)
        listaParametros.Add("@pIdCliente", entidad.IdCliente)
        listaParametros.Add("@pCliente", entidad.Cliente)
        listaParametros.Add("@pNotasPrivadas", entidad.NotasPrivadas)
        listaParametros.Add("@pNotasPublicas", entidad.NotasPublicas)
        listaParametros.Add("@pIdUsuario", entidad.IdUsuario)
        listaParametros.Add("@pConcepto", entidad.Concepto)
        listaParametros.Add("@pTotal", entidad.Total)
        listaParametros.Add("@pPorDescuento", entidad.PorDescuento)
        listaParametros.Add("@pPorRetencion", entidad.PorRetencion)
        ' With the fifth argument True, the call's result is taken as the new header Id. A value
        ' not above zero rolls back.
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, True, "")
        If respComando > 0 Then
            entidad.Id = respComando
        Else
            'en teoría está mal ya que debería haber insertado
            entidad.NumDocumento = ""
            CerrarConexion(True, False)
            Return Resultado
        End If

        'ahora las líneas del documento
        comandoSql = String.Format("INSERT INTO D_PRESUPUESTOS_LINEAS ({0}) VALUES ({1})", camposLinea, valoresLinea)
        ' Each line is linked through entidad.Id. The Id and IdDocumento copied from the grid into
        ' the row are not sent.
        For Each LineaDoc As DataRow In entidad.LineasDocumento.Rows
            listaParametros = New Dictionary(Of String, Object)()
            listaParametros.Add("@pIdDocumento", entidad.Id)
            listaParametros.Add("@pIdArticulo", LineaDoc("IdArticulo"))
            listaParametros.Add("@pCodigo", LineaDoc("Codigo"))
            listaParametros.Add("@pConcepto", LineaDoc("Concepto"))
            listaParametros.Add("@pCantidad", LineaDoc("Cantidad"))
            listaParametros.Add("@pPC", LineaDoc("PC"))
            listaParametros.Add("@pPVP", LineaDoc("PVP"))
            listaParametros.Add("@pDescuento", LineaDoc("Descuento"))
            listaParametros.Add("@pImpuesto", LineaDoc("Impuesto"))
            listaParametros.Add("@pImporte", LineaDoc("Importe"))
            listaParametros.Add("@pDetalles", LineaDoc("Detalles"))
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            ' One failed line undoes the header and the lines already inserted. Id is reset to 0
            ' so entidad does not point at a rolled-back row.
            If respComando <= 0 Then
                'algo ha ido mal, cerramos sin Commit para deshacer
                entidad.NumDocumento = ""
                entidad.Id = 0
                CerrarConexion(True, False)
                Return Resultado
            End If
        Next

        'llegamos hasta aquí y todo ha ido OK
        If CerrarConexion(True, True) Then
            Resultado = True
        End If
        Return Resultado
    End Function
    ''' <summary>
    ''' Returns Nothing when the quote can be saved, otherwise a code. Lines are checked first, so a
    ''' quote with no lines and no customer reports NO LINEAS. LineasDocumento must already exist,
    ''' for example after PasarLineasTabla.
    ''' </summary>
    Public Function ComprobarDocumento() As String
        Dim Resultado As String

        Resultado = Nothing
        If entidad.LineasDocumento.Rows.Count = 0 Then
            Resultado = "NO LINEAS"
        ElseIf entidad.IdCliente = 0 Then
            Resultado = "NO CLIENTE"
        End If

        Return Resultado
    End Function
    ''' <summary>
    ''' Loads the lines of the quote whose Id is in entidad.Id into entidad.LineasDocumento. A query
    ''' that finds no rows still counts as success; only a Nothing result returns False.
    ''' </summary>
    Public Function ObtenerLineas() As Boolean
        comandoSql = "SELECT * FROM D_PRESUPUESTOS_LINEAS WHERE IdDocumento=@pIdDocumento"
        listaParametros = New Dictionary(Of String, Object)()
        listaParametros.Add("@pIdDocumento", entidad.Id)
        tResp = New DataTable
        Using tResp
            tResp = EjecutarConsulta("", "", False, "")
            If tResp Is Nothing Then Return False
            'si llega aquí es que se ha ejecutado bien la consulta
            'pasamos la tabla resultado a la entidad
            entidad.LineasDocumento = tResp
            Return True
        End Using
    End Function
    ''' <summary>
    ''' Deletes one line and writes the header's Total and Concepto from entidad in one transaction,
    ''' so entidad must already hold the totals without that line. The commit happens only when both
    ''' statements affect at least one row, so an unknown line Id rolls back and returns False.
    ''' </summary>
    Public Function EliminarLinea(ByVal linea As ClassEntidadLinea) As Boolean
        Dim Resultado As Boolean = False
        Dim actualizadoTotales As Boolean = False

        'abrimos conexión y arrancamos transacción
        If Not CrearConexion(True, True, Nothing) Then Return Resultado

        'eliminamos la línea
        comandoSql = "DELETE * FROM D_PRESUPUESTOS_LINEAS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)()
        listaParametros.Add("@pId", linea.Id)
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
        If respComando > 0 Then
            'se ha eliminado la línea y ahora toca actualizar el total del documento
            comandoSql = "UPDATE D_PRESUPUESTOS SET Total=@pTotal, Concepto=@pConcepto"
            listaParametros = New Dictionary(Of String, Object)()
            listaParametros.Add("@pTotal", entidad.Total)
            listaParametros.Add("@pConcepto", entidad.Concepto)
            comandoSql += " WHERE Id=@pId"
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            If respComando > 0 Then
                actualizadoTotales = True
            End If
        End If

        'estamos listo para cerrar la conexión con o sin Commit
        If CerrarConexion(True, actualizadoTotales) Then
            ' A rollback close that succeeds still returns False, because Resultado needs both the
            ' commit flag and a successful close.
            If actualizadoTotales Then
                Resultado = True
            End If
        End If

        Return Resultado
    End Function
    Public Function ActualizarTotal(cliente As Boolean, descuento As Boolean) As Boolean
        Dim resultado As Boolean = False

        Try
            listaParametros = New Dictionary(Of String, Object)()
            comandoSql = "UPDATE D_PRESUPUESTOS SET Total=@pTotal"
            'aquí nunca toca el concepto ya que tiene que actualizarse desde las líneas
            listaParametros.Add("@pTotal", entidad.Total)
            If descuento Then
                comandoSql += ", PorDescuento=@pPorDescuento"
                listaParametros.Add("@pPorDescuento", entidad.PorDescuento)
            End If
            If cliente Then
                comandoSql += ", IdCliente=@pIdCliente, Cliente=@pCliente"
                listaParametros.Add("@pIdCliente", entidad.IdCliente)
                listaParametros.Add("@pCliente", entidad.Cliente)
            End If
            ' WHERE is appended last and @pId is added last, which keeps the parameters in the
            ' order their placeholders appear in the text.
            comandoSql += " WHERE Id=@pId"
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComando(False, "")
            If respComando > 0 Then
                resultado = True
            End If
        Catch ex As Exception
            ' The log includes the SQL text, so the combination of optional clauses that failed
            ' can be seen.
            SalvarError("ClassPresupuesto->ActualizarTotal" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try

        Return resultado
    End Function
    ''' <summary>
    ''' Stores entidad.IdUsuario on the header without a transaction. It returns True only when a
    ''' row with entidad.Id was updated.
    ''' </summary>
    Public Function ActualizarUsuario() As Boolean
        Dim resultado As Boolean = False

        Try
            comandoSql = "UPDATE D_PRESUPUESTOS SET IdUsuario=@pIdUsuario WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)()
            listaParametros.Add("@pIdUsuario", entidad.IdUsuario)
            listaParametros.Add("@pId", entidad.Id)
            respComando = EjecutarComando(False, "")
            If respComando > 0 Then
                resultado = True
            End If
        Catch ex As Exception
            SalvarError("ClassPresupuesto->ActualizarUsuario" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try

        Return resultado
    End Function
    ''' <summary>
    ''' Inserts one line under entidad.Id and rewrites the header Total and Concepto from entidad in
    ''' one transaction, so entidad must already include the new line in its totals. Returns the new
    ''' line's Id, or 0 when the insert or the header update affects no row or the close fails.
    ''' </summary>
    Public Function InsertarLinea(ByVal cLinea As ClassEntidadLinea) As Integer
        Dim resultado As Integer = 0
        Dim actualizadoTotales As Boolean = False

        'la primera: Insertar la línea del documento en la tabla D_PRESUPUESTOS_LINEAS
        Try
            'Abrimos conexión y arrancamos transacción
            If Not CrearConexion(True, True, Nothing) Then Return resultado

            comandoSql = String.Format("INSERT INTO D_PRESUPUESTOS_LINEAS ({0}) VALUES ({1})", camposLinea, valoresLinea)
            listaParametros = New Dictionary(Of String, Object)()
            listaParametros.Add("@pIdDocumento", entidad.Id)
            listaParametros.Add("@pIdArticulo", cLinea.IdArticulo)
            listaParametros.Add("@pCodigo", cLinea.Codigo)
            listaParametros.Add("@pConcepto", cLinea.Concepto)
            listaParametros.Add("@pCantidad", cLinea.Cantidad)
            listaParametros.Add("@pPC", cLinea.PC)
            listaParametros.Add("@pPVP", cLinea.PVP)
            listaParametros.Add("@pDescuento", cLinea.Descuento)
            listaParametros.Add("@pImpuesto", cLinea.Impuesto)
            listaParametros.Add("@pImporte", cLinea.Importe)
            listaParametros.Add("@pDetalles", cLinea.Detalles)
            ' The fifth argument True makes the result the new line Id rather than a row count.
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, True, "")
            If respComando > 0 Then
                resultado = respComando
            End If
            If resultado > 0 Then
                'segunda: con la nueva línea insertada
                '         procedemos a actualizar los totales
                '    - Actualizar el total del documento y concepto sobre D_PRESUPUESTOS
                comandoSql = "UPDATE D_PRESUPUESTOS SET Total=@pTotal, Concepto=@pConcepto"
                listaParametros = New Dictionary(Of String, Object)()
                listaParametros.Add("@pTotal", entidad.Total)
                listaParametros.Add("@pConcepto", entidad.Concepto)
                comandoSql += " WHERE Id=@pId"
                listaParametros.Add("@pId", entidad.Id)
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando > 0 Then
                    actualizadoTotales = True
                Else
                    ' A header update that touches no row voids the line Id and forces a rollback.
                    resultado = 0
                    actualizadoTotales = False
                End If
            End If
        Catch ex As Exception
            SalvarError("ClassPresupuesto->InsertarLinea" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try

        'estamos listo para cerrar la conexión con o sin Commit
        If Not CerrarConexion(True, actualizadoTotales) Then resultado = 0

        Return resultado
    End Function
    ''' <summary>
    ''' Sends only the fields that differ between cLinea and cLineaOld, then refreshes the header.
    ''' When nothing differs it returns True without touching the database.
    ''' </summary>
    Public Function ActualizarLinea(ByVal cLinea As ClassEntidadLinea, _
                                     ByVal cLineaOld As ClassEntidadLinea) As Boolean
        Dim resultado As Boolean = False
        Dim actualizadoLinea As Boolean = False
        Dim actualizadoTotales As Boolean = False
        Dim cambiadoImporte As Boolean = False
        Dim cambiadoConcepto As Boolean = False

        Try
            comandoSql = ""
            listaParametros = New Dictionary(Of String, Object)()
            'comparamos los cambios para crear de forma dinámica la consulta
            If DetectarCambioEnLinea("IdArticulo", cLinea, cLineaOld) Then
                comandoSql = "UPDATE D_PRESUPUESTOS_LINEAS SET IdArticulo=@pIdArticulo"
                listaParametros.Add("@pIdArticulo", cLinea.IdArticulo)
            End If
            If DetectarCambioEnLinea("Codigo", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql = "UPDATE D_PRESUPUESTOS_LINEAS SET"
                Else
                    comandoSql += " ,"
                End If
                comandoSql += " Codigo=@pCodigo"
                listaParametros.Add("@pCodigo", cLinea.Codigo)
            End If
            If DetectarCambioEnLinea("Concepto", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql = "UPDATE D_PRESUPUESTOS_LINEAS SET"
                Else
                    comandoSql += " ,"
                End If
                comandoSql += " Concepto=@pConcepto"
                ' Only a change of the line text marks the header Concepto for rewriting.
                cambiadoConcepto = True
                listaParametros.Add("@pConcepto", cLinea.Concepto)
            End If
            ' Cantidad, PVP, Descuento and Impuesto mark the amount as changed. IdArticulo,
            ' Codigo, PC and Detalles do not, so a change to PC alone leaves the stored Importe as
            ' it was.
            If DetectarCambioEnLinea("Cantidad", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql = "UPDATE D_PRESUPUESTOS_LINEAS SET"
                Else
                    comandoSql += " ,"
                End If
                comandoSql += " Cantidad=@pCantidad"
                cambiadoImporte = True
                listaParametros.Add("@pCantidad", cLinea.Cantidad)
            End If
            If DetectarCambioEnLinea("PC", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql = "UPDATE D_PRESUPUESTOS_LINEAS SET"
                Else
                    comandoSql += " ,"
                End If
                comandoSql += " PC=@pPC"
                listaParametros.Add("@pPC", cLinea.PC)
            End If
            If DetectarCambioEnLinea("PVP", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql = "UPDATE D_PRESUPUESTOS_LINEAS SET"
                Else
                    comandoSql += " ,"
                End If
                comandoSql += " PVP=@pPVP"
                cambiadoImporte = True
                listaParametros.Add("@pPVP", cLinea.PVP)
            End If
            If DetectarCambioEnLinea("Descuento", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql += "UPDATE D_PRESUPUESTOS_LINEAS SET"
                Else
                    comandoSql += " ,"
                End If
                comandoSql += " Descuento=@pDescuento"
                cambiadoImporte = True
                listaParametros.Add("@pDescuento", cLinea.Descuento)
            End If
            If DetectarCambioEnLinea("Impuesto", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql = "UPDATE D_PRESUPUESTOS_LINEAS SET"
                Else
                    comandoSql += " ,"
                End If
                comandoSql += " Impuesto=@pImpuesto"
                cambiadoImporte = True
                listaParametros.Add("@pImpuesto", cLinea.Impuesto)
            End If
            If DetectarCambioEnLinea("Detalles", cLinea, cLineaOld) Then
                If String.IsNullOrEmpty(comandoSql) Then
                    comandoSql = "UPDATE D_PRESUPUESTOS_LINEAS SET"
                Else
                    comandoSql += " ,"
                End If
                comandoSql += " Detalles=@pDetalles"
                listaParametros.Add("@pDetalles", cLinea.Detalles)
            End If
            If Not String.IsNullOrEmpty(comandoSql) Then
                'vemos si hay que actualizar el importe (por cambios en cantidad/precio/iva/dto)
                If cambiadoImporte Then
                    ' Importe is taken from cLinea as the caller computed it; this method does not
                    ' recalculate it.
                    comandoSql += " ,Importe=@pImporte"
                    listaParametros.Add("@pImporte", cLinea.Importe)
                End If
                comandoSql += " WHERE Id=@pId"
                listaParametros.Add("@pId", cLinea.Id)

                'abrimos conexión y arrancamos transacción
                If Not CrearConexion(True, True, Nothing) Then Return resultado
                ' A result not above zero, such as an unknown cLinea.Id, leaves actualizadoLinea
                ' False, so the close below rolls back.
                respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                If respComando > 0 Then
                    actualizadoLinea = True
                End If

                If actualizadoLinea Then
                    ' The header Total is rewritten when the amount or the line text changed, and
                    ' its Concepto only when the line text changed. Without either change, the
                    ' line update alone is committed.
                    If cambiadoImporte OrElse cambiadoConcepto Then
                        'se ha actualizado la línea con cambio de importe
                        'se actualiza ahora el total del documento
                        listaParametros = New Dictionary(Of String, Object)()
                        comandoSql = "UPDATE D_PRESUPUESTOS SET Total=@pTotal"
                        listaParametros.Add("@pTotal", entidad.Total)
                        If cambiadoConcepto Then
                            comandoSql += ", Concepto=@pConcepto"
                            listaParametros.Add("@pConcepto", entidad.Concepto)
                        End If
                        comandoSql += " WHERE Id=@pId"
                        listaParametros.Add("@pId", entidad.Id)
                        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
                        If respComando > 0 Then
                            actualizadoTotales = True
                        Else
                            ' A failed header update also fails the line update, so both are
                            ' rolled back together.
                            actualizadoLinea = False
                            actualizadoTotales = False
                        End If
                    Else
                        actualizadoTotales = True
                    End If
                End If
                'cerramos conexión y hacemos Commit en la transacción si TODO ha ido OK
                If Not CerrarConexion(True, actualizadoTotales) Then actualizadoLinea = False
            Else
                'si no se han cambiado datos de la línea se comprueba si es por el Concepto
                'este solo existe en doc. D_PRESUPUESTOS
                If cambiadoConcepto Then
                    comandoSql = "UPDATE D_PRESUPUESTOS SET Concepto=@pConcepto WHERE Id=@pId"
                    listaParametros = New Dictionary(Of String, Object)()
                    listaParametros.Add("@pConcepto", entidad.Concepto)
                    listaParametros.Add("@pId", entidad.Id)
                    respComando = EjecutarComando(False, "")
                    If respComando > 0 Then
                        actualizadoLinea = True
                    End If
                Else
                    'si llega hasta aquí es que realmente no ha habido cambios en la línea
                    'entonces retornará un TRUE pero sin haber hecho nada
                    actualizadoLinea = True
                End If
            End If

        Catch ex As Exception
            SalvarError("ClassPresupuesto->ActualizarLinea" & vbCrLf & comandoSql & vbCrLf & ex.Message)
        End Try

        ' The return reports the whole operation. It is False when the transaction was not
        ' committed, even if the line statement itself succeeded.
        Return actualizadoLinea
    End Function
    ''' <summary>
    ''' Compares one named field of the new and old line. A name not listed returns False, so
    ''' callers must pass these exact names.
    ''' </summary>
    Private Function DetectarCambioEnLinea(ByVal aComprobar As String, _
                                           ByVal cLinea As ClassEntidadLinea, _
                                           ByVal cLineaOld As ClassEntidadLinea) As Boolean
        Dim resultado As Boolean

        Select Case aComprobar
            Case "IdArticulo"
                If cLinea.IdArticulo <> cLineaOld.IdArticulo Then
                    resultado = True
                End If
            Case "Codigo"
                If cLinea.Codigo <> cLineaOld.Codigo Then
                    resultado = True
                End If
            Case "Concepto"
                If cLinea.Concepto <> cLineaOld.Concepto Then
                    resultado = True
                End If
            Case "Cantidad"
                If cLinea.Cantidad <> cLineaOld.Cantidad Then
                    resultado = True
                End If
            Case "PC"
                If cLinea.PC <> cLineaOld.PC Then
                    resultado = True
                End If
            Case "PVP"
                If cLinea.PVP <> cLineaOld.PVP Then
                    resultado = True
                End If
            Case "Descuento"
                If cLinea.Descuento <> cLineaOld.Descuento Then
                    resultado = True
                End If
            Case "Impuesto"
                If cLinea.Impuesto <> cLineaOld.Impuesto Then
                    resultado = True
                End If
            Case "Detalles"
                If cLinea.Detalles <> cLineaOld.Detalles Then
                    resultado = True
                End If
            Case Else
                resultado = False
        End Select

        Return resultado
    End Function
    ''' <summary>
    ''' Writes both note fields from entidad to the header without a transaction. Unlike the
    ''' neighbouring methods it has no Try, so an exception raised by EjecutarComando is not caught
    ''' here.
    ''' </summary>
    Public Function ActualizarNotas() As Boolean
        Dim resultado As Boolean = False

        comandoSql = "UPDATE D_PRESUPUESTOS SET NotasPrivadas=@pNotasPrivadas, NotasPublicas=@pNotasPublicas WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)()
        listaParametros.Add("@pNotasPrivadas", entidad.NotasPrivadas)
        listaParametros.Add("@pNotasPublicas", entidad.NotasPublicas)
        listaParametros.Add("@pId", entidad.Id)
        respComando = EjecutarComando(False, "")
        If respComando > 0 Then
            resultado = True
        Else
            resultado = False
        End If

        Return resultado
    End Function
    ''' <summary>
    ''' Loads the header, lines and customer for entidad.Id. Lines are loaded before the header
    ''' fields are copied, so a later failure can leave entidad with new lines but old header
    ''' values. A failed customer load returns False after entidad is already filled.
    ''' </summary>
    Public Function ObtenerDocumento() As Boolean
        Try
            'obtenemos la cabecera
            comandoSql = "SELECT * FROM D_PRESUPUESTOS WHERE Id=@pId"
            listaParametros = New Dictionary(Of String, Object)()
            listaParametros.Add("@pId", entidad.Id)
            respObtenerRegistro = ObtenerRegistro()
            ' Key True signals a failed read; a Value of Nothing means there is no header with
            ' that Id.
            If respObtenerRegistro.Key = True Then
                Return False
            End If
            drRegistro = respObtenerRegistro.Value
            If drRegistro Is Nothing Then Return False

            'obtenemos las líneas
            If Not ObtenerLineas() Then
                Return False
            End If

            'con los campos del registro montamos la entidad
            With entidad
                .Anyo = drRegistro("Anyo")
                .NumDocumento = drRegistro("NumDocumento")
                .Fecha = drRegistro("Fecha")
                .IdCliente = drRegistro("IdCliente")
                .Cliente = drRegistro("Cliente")
                .NotasPrivadas = drRegistro("NotasPrivadas")
                .NotasPublicas = drRegistro("NotasPublicas")
                .IdUsuario = drRegistro("IdUsuario")
                .Concepto = drRegistro("Concepto")
                .Total = drRegistro("Total")
                .PorDescuento = drRegistro("PorDescuento")
                .PorRetencion = drRegistro("PorRetencion")
            End With

            'obtenemos el cliente (si procede)
            entidadTitular = New ClassEntidadCliente
            ' When IdCliente is zero or less, entidadTitular stays a blank customer whose
            ' NombreRazon is CONTADO.
            If entidad.IdCliente > 0 Then
                Dim cCliente As New ClassClientes
                cCliente.entidad.Id = entidad.IdCliente
                If Not cCliente.ObtenerCliente() Then Return False
                entidadTitular = cCliente.entidad
            Else
                entidadTitular.NombreRazon = "CONTADO"
            End If

        Catch ex As Exception
            SalvarError("ClassPresupuesto->ObtenerDocumento" & vbCrLf & ex.Message)
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Deletes the header and then its lines in one transaction. The header delete must affect at
    ''' least one row, or everything is rolled back; the lines delete may affect none.
    ''' </summary>
    Public Function EliminarDocumento() As Boolean
        Dim Resultado As Boolean = False
        Dim EliminadoRegistro As Boolean = False

        'abrimos conexión y arrancamos transacción
        If Not CrearConexion(True, True, Nothing) Then Return Resultado

        'si llega aquí se elimina el registro
        comandoSql = "DELETE * FROM D_PRESUPUESTOS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)()
        listaParametros.Add("@pId", entidad.Id)
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
        ' A header Id that matches nothing leaves EliminadoRegistro False, so the lines are not
        ' touched and the close rolls back.
        If respComando > 0 Then
            EliminadoRegistro = True
        End If

        'eliminamos las líneas si se ha eliminado la cabecera
        If EliminadoRegistro Then
            comandoSql = "DELETE * FROM D_PRESUPUESTOS_LINEAS WHERE IdDocumento=@pIdDocumento"
            listaParametros = New Dictionary(Of String, Object)()
            listaParametros.Add("@pIdDocumento", entidad.Id)
            respComando = EjecutarComandoConTrasaccion(False, False, True, False, False, "")
            ' A quote with no lines gives zero rows here, which still counts as deleted.
            If respComando < 0 Then EliminadoRegistro = False
        End If

        'estamos listo para cerrar la conexión con o sin Commit
        If CerrarConexion(True, EliminadoRegistro) Then
            ' A rollback close that succeeds still yields False; True needs both the deletion flag
            ' and a successful close.
            If EliminadoRegistro Then
                Resultado = True
            End If
        End If

        Return Resultado
    End Function

End Class
