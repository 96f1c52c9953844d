''' <summary>
''' Reads and writes article records in the ALMACEN table and their linked rows (supplier
''' references, barcodes and composite components), using the public entidad field as both the input
''' to each query and the place where results land. Most methods fill the inherited comandoSql and
''' listaParametros, call an inherited executor (EjecutarComando, EjecutarEscalar, EjecutarConsulta
''' or ObtenerRegistro) and turn its result into a Boolean or a DataTable. Because that query state
''' is shared by every method, most of them build a new parameter dictionary before running. Some
''' calls chain: ObtenerArticuloPorBarra sets entidad.Id and then reuses ObtenerArticulo. Inserts
''' and updates of an article first run a duplicate-code check, and
''' ActualizaAlmacenDesdeTratamientos merges an external DataTable into a cached table and saves it
''' in bulk.
''' </summary>
Public Class ClassAlmacen
    Inherits ClassBD

    ''' <summary>
    ''' Carries the article between caller and database: its Id, Codigo and other properties are
    ''' read as query parameters and, after a successful load or insert, overwritten with the stored
    ''' values.
    ''' </summary>
    Public entidad As New ClassEntidadArticulo

    ''' <summary>
    ''' Column list for INSERT and SELECT; its order matches valores one to one, so adding a column
    ''' means adding it to both strings and a matching parameter in InsertarRegistro.
    ''' </summary>
    Private ReadOnly campos As String = "Codigo, IdAlmacen, Descripcion, Stock, IdFamilia, IdSubFamilia, PVP1, PVP2, PVP3, PVP4, PC, IgicVenta, IgicCompra, Detalles, Ubicacion, FechaModificacion, Imagen, Web, Obsoleto, Similares, UltimoProveedor, ControlStock, StockMinimo, Tipo, FechaUltimaCompra, NumDocUltimaCompra, IdUltimaCompra"
    ''' <summary>
    ''' Each placeholder must sit in the same position as its column in campos.
    ''' </summary>
    Private ReadOnly valores As String = "@pCodigo, @pIdAlmacen, @pDescripcion, @pStock, @pIdFamilia, @pIdSubFamilia, @pPVP1, @pPVP2, @pPVP3, @pPVP4, @pPC, @pIgicVenta, @pIgicCompra, @pDetalles, @pUbicacion, @pFechaModificacion, @pImagen, @pWeb, @pObsoleto, @pSimilares, @pUltimoProveedor, @pControlStock, @pStockMinimo, @pTipo, @pFechaUltimaCompra, @pNumDocUltimaCompra, @pIdUltimaCompra"
    ''' <summary>
    ''' SET clause used by ActualizarRegistro; it leaves out Stock, UltimoProveedor,
    ''' FechaUltimaCompra, NumDocUltimaCompra and IdUltimaCompra, so an update never changes those
    ''' stored values.
    ''' </summary>
    Private ReadOnly camposValores As String = "Codigo=@pCodigo, IdAlmacen=@pIdAlmacen, Descripcion=@pDescripcion, IdFamilia=@pIdFamilia, IdSubFamilia=@pIdSubFamilia, PVP1=@pPVP1, PVP2=@pPVP2, PVP3=@pPVP3, PVP4=@pPVP4, PC=@pPC, IgicVenta=@pIgicVenta, IgicCompra=@pIgicCompra, Detalles=@pDetalles, Ubicacion=@pUbicacion, FechaModificacion=@pFechaModificacion, Imagen=@pImagen, Web=@pWeb, Obsoleto=@pObsoleto, Similares=@pSimilares, ControlStock=@pControlStock, StockMinimo=@pStockMinimo, Tipo=@pTipo"

    ''' <summary>
    ''' Inserts entidad as a new ALMACEN row after checking that no row already uses its Codigo;
    ''' returns True and sets entidad.Id only when the insert reports a positive value.
    ''' </summary>
    Public Function InsertarRegistro() As Boolean

        ' False makes any row with the same Codigo count, since a new article has no Id of its own
        ' to exclude.
        Dim resp As String = ComprobarExisteArticuloCodigo(False)
        If resp = "ERROR" Then
            Return False
        ElseIf resp = "EXISTE" Then
            ' A duplicate code is reported to the user here; the caller only sees False.
            MessageBox.Show("Atendiendo al código el artículo ya existe en el almacén", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Else

            ' Both lists are inserted into the SQL text verbatim, while every value travels as a
            ' parameter from the dictionary below.
            comandoSql = String.Format("INSERT INTO ALMACEN ({0}) VALUES ({1})", campos, valores)

            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pCodigo", entidad.Codigo)
                .Add("@pIdAlmacen", entidad.IdAlmacen)
                .Add("@pDescripcion", entidad.Descripcion)
                .Add("@pStock", entidad.Stock)
                .Add("@pIdFamilia", entidad.IdFamilia)
                .Add("@pIdSubFamilia", entidad.IdSubfamilia)
                .Add("@pPVP1", entidad.PVP1)
                .Add("@pPVP2", entidad.PVP2)
                .Add("@pPVP3", entidad.PVP3)
                .Add("@pPVP4", entidad.PVP4)
                .Add("@pPC", entidad.PC)
                .Add("@pIgicVenta", entidad.IgicVenta)
                .Add("@pIgicCompra", entidad.IgicCompra)
                .Add("@pDetalles", entidad.Detalles)
                .Add("@pUbicacion", entidad.Ubicacion)
                .Add("@pFechaModificacion", entidad.FechaModificacion)
                .Add("@pImagen", entidad.Imagen)
                .Add("@pWeb", entidad.Web)
                .Add("@pObsoleto", entidad.Obsoleto)
                .Add("@pSimilares", entidad.Similares)
                .Add("@pUltimoProveedor", entidad.UltimoProveedor)
                .Add("@pControlStock", entidad.ControlStock)
                .Add("@pStockMinimo", entidad.StockMinimo)
                .Add("@pTipo", entidad.Tipo)
                .Add("@pFechaUltimaCompra", entidad.FechaUltimaCompra)
                .Add("@pNumDocUltimaCompra", entidad.NumDocUltimaCompra)
                .Add("@IdUltimaCompra", entidad.IdUltimaCompra)
            End With

            ' Passing True goes with reading respComando as the new row's Id below; the other
            ' single-row commands in this class pass False and only test for a positive result.
            respComando = EjecutarComando(True, "")

            If respComando > 0 Then
                entidad.Id = respComando
                Return True
            Else
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Loads one ALMACEN row into entidad, chosen by entidad.Codigo when porCodigo is True or by
    ''' entidad.Id otherwise; returns False when the query fails or no row matches.
    ''' </summary>
    Public Function ObtenerArticulo(Optional porCodigo As Boolean = False) As Boolean

        ' Id is prepended because campos does not contain it, giving "Id, Codigo, IdAlmacen, ..."
        ' as the select list.
        Dim campos2ret As String = String.Format("{0}, {1}", "Id", campos)

        listaParametros = New Dictionary(Of String, Object)

        If porCodigo Then
            comandoSql = String.Format("SELECT {0} FROM ALMACEN WHERE Codigo=@pCodigo", campos2ret)
            listaParametros.Add("@pCodigo", entidad.Codigo)
        Else
            comandoSql = String.Format("SELECT {0} FROM ALMACEN WHERE Id=@pId", campos2ret)
            listaParametros.Add("@pId", entidad.Id)
        End If

        respObtenerRegistro = ObtenerRegistro()

        ' A True Key from ObtenerRegistro signals failure, so the success path is the Else branch.
        If respObtenerRegistro.Key Then

            Return False

        Else

            drRegistro = respObtenerRegistro.Value
            ' A query that succeeds but matches nothing leaves drRegistro as Nothing, which is
            ' reported as False rather than as an error.
            If Not (drRegistro Is Nothing) Then

                With entidad

                    ' Each column goes through a strict VB conversion, so a DBNull in any of these
                    ' columns raises an exception instead of leaving a default value.
                    .Id = CInt(drRegistro("Id"))
                    .Codigo = CStr(drRegistro("Codigo"))
                    ' IdAlmacen and Tipo are narrowed to Byte, so a stored value outside 0 to 255
                    ' makes CByte throw an OverflowException.
                    .IdAlmacen = CByte(drRegistro("IdAlmacen"))
                    .Descripcion = CStr(drRegistro("Descripcion"))
                    .Stock = CInt(drRegistro("Stock"))
                    .IdFamilia = CInt(drRegistro("IdFamilia"))
                    .IdSubfamilia = CInt(drRegistro("IdSubfamilia"))
                    .PVP1 = CSng(drRegistro("PVP1"))
                    .PVP2 = CSng(drRegistro("PVP2"))
                    .PVP3 = CSng(drRegistro("PVP3"))
                    .PVP4 = CSng(drRegistro("PVP4"))
                    .PC = CSng(drRegistro("PC"))
                    .IgicVenta = CSng(drRegistro("IgicVenta"))
                    .IgicCompra = CSng(drRegistro("IgicCompra"))
                    .Detalles = CStr(drRegistro("Detalles"))
                    .Ubicacion = CStr(drRegistro("Ubicacion"))
                    .FechaModificacion = CDate(drRegistro("FechaModificacion"))
                    .Imagen = CStr(drRegistro("Imagen"))
                    .Web = CStr(drRegistro("Web"))
                    .Obsoleto = CBool(drRegistro("Obsoleto"))
                    .Similares = CStr(drRegistro("Similares"))
                    .UltimoProveedor = CStr(drRegistro("UltimoProveedor"))
                    .ControlStock = CBool(drRegistro("ControlStock"))
                    .StockMinimo = CInt(drRegistro("StockMinimo"))
                    .Tipo = CByte(drRegistro("Tipo"))
                    .FechaUltimaCompra = CDate(drRegistro("FechaUltimaCompra"))
                    .NumDocUltimaCompra = CStr(drRegistro("NumDocUltimaCompra"))
                    .IdUltimaCompra = CInt(drRegistro("IdUltimaCompra"))

                End With

                Return True

            Else
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Returns the supplier-reference rows of the article in entidad.Id, read from the
    ''' V_REFERENCIAS_PROVEEDOR view.
    ''' </summary>
    Public Function ObtenerReferenciasProveedor() As DataTable
        comandoSql = "SELECT * FROM V_REFERENCIAS_PROVEEDOR WHERE IdArticulo=@pIdArticulo"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdArticulo", entidad.Id)

        tResp = New DataTable
        tResp = EjecutarConsulta("", "", False, "")

        Return tResp
    End Function

    ''' <summary>
    ''' Returns the component rows of the composite article in entidad.Id; here entidad is the
    ''' parent, matched against IdCompuesto.
    ''' </summary>
    Public Function ObtenerCompuesto() As DataTable
        comandoSql = "SELECT * FROM V_COMPUESTOS WHERE IdCompuesto=@IdCompuesto"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@IdCompuesto", entidad.Id)

        tResp = New DataTable
        tResp = EjecutarConsulta("", "", False, "")

        Return tResp
    End Function

    ''' <summary>
    ''' Lists the barcode rows stored for the article in entidad.Id.
    ''' </summary>
    Public Function ObtenerCodigosBarra() As DataTable
        comandoSql = "SELECT * FROM CODIGOS_BARRA WHERE IdArticulo=@pIdArticulo"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@IdArticulo", entidad.Id)

        tResp = New DataTable
        tResp = EjecutarConsulta("", "", False, "")

        Return tResp
    End Function

    ''' <summary>
    ''' Writes only the Obsoleto flag of entidad to the row with entidad.Id; True needs a positive
    ''' result, so an Id that matches no row gives False.
    ''' </summary>
    Public Function ModificarObsoleto() As Boolean

        comandoSql = "UPDATE ALMACEN SET Obsoleto=@pObsoleto WHERE Id=@pId"

        listaParametros = New Dictionary(Of String, Object)
        With listaParametros
            .Add("@pObsoleto", entidad.Obsoleto)
            .Add("@pId", entidad.Id)
        End With

        respComando = EjecutarComando(False, "")

        If respComando > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Links a supplier reference to the article in entidad.Id, so that
    ''' ObtenerArticuloPorReferencia can later find the article from the same supplier and reference
    ''' pair.
    ''' </summary>
    Public Function InsertarReferencia(idProveedor As Integer, referencia As String) As Boolean

        comandoSql = "INSERT INTO REFERENCIAS_PROVEEDOR (IdArticulo, IdProveedor, Referencia) VALUES (@pIdArticulo, @pIdProveedor, @pReferencia)"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdArticulo", entidad.Id)
        listaParametros.Add("@pIdProveedor", idProveedor)
        listaParametros.Add("@pReferencia", referencia)

        respComando = EjecutarComando(False, "")

        If respComando > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Deletes the row with the given Id from a table named by the caller. A table name cannot be a
    ''' parameter, so it is checked first: only letters, digits and underscores pass, e.g.
    ''' CODIGOS_BARRA is accepted while a name containing a space, dot or semicolon returns False
    ''' before any SQL is built.
    ''' </summary>
    Public Function EliminarAdjunto(tabla As String, id As Integer) As Boolean

        If String.IsNullOrEmpty(tabla) OrElse Not System.Text.RegularExpressions.Regex.IsMatch(tabla, "^[A-Za-z0-9_]+$") Then
            Return False
        End If

        ' The table name goes into the text directly, which is why the pattern check above must
        ' come first.
        comandoSql = String.Format("DELETE * FROM {0} WHERE Id=@pId", tabla)

        listaParametros = New Dictionary(Of String, Object)    ' reinicializamos la colección Parámetros
        listaParametros.Add("@pId", id)

        respComando = EjecutarComando(False, "")

        If respComando > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Adds a barcode for the article in entidad.Id; ObtenerArticuloPorBarra resolves such a code
    ''' back to its article.
    ''' </summary>
    Public Function InsertarBarra(codigo As String) As Boolean

        comandoSql = "INSERT INTO CODIGOS_BARRA (IdArticulo, Codigo) VALUES (@pIdArticulo, @pCodigo)"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdArticulo", entidad.Id)
        listaParametros.Add("@pCodigo", codigo)

        respComando = EjecutarComando(False, "")

        If respComando > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Adds one component line: entidad.Id is the composite article, idArticulo is the component
    ''' and cantidad is its quantity.
    ''' </summary>
    Public Function InsertarCompuesto(idArticulo As Integer, cantidad As Integer) As Boolean

        comandoSql = "INSERT INTO COMPUESTOS (IdCompuesto, Cantidad, IdArticulo) VALUES (@pIdCompuesto, @pCantidad, @pIdArticulo)"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdCompuesto", entidad.Id)
        listaParametros.Add("@pCantidad", cantidad)
        listaParametros.Add("@pIdArticulo", idArticulo)

        respComando = EjecutarComando(False, "")

        If respComando > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Updates only the Imagen column, so a photo change touches no other field and skips the
    ''' duplicate-code check.
    ''' </summary>
    Public Function ActualizarFoto() As Boolean

        comandoSql = "UPDATE ALMACEN SET Imagen=@pImagen WHERE Id=@pId"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pImagen", entidad.Imagen)
        listaParametros.Add("@pId", entidad.Id)

        respComando = EjecutarComando(False, "")

        If respComando > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Finds the article that owns a barcode and loads it fully into entidad. The scalar must be
    ''' non-null, numeric and above zero: a result of 57 sets entidad.Id to 57 and loads that
    ''' article by Id, while no match, DBNull or 0 falls through to False.
    ''' </summary>
    Public Function ObtenerArticuloPorBarra(codigo As String) As Boolean

        Dim articuloId As Integer = 0

        comandoSql = "SELECT IdArticulo FROM CODIGOS_BARRA WHERE Codigo=@pCodigo"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pCodigo", codigo)

        respEscalar = EjecutarEscalar("")

        If Not respEscalar Is Nothing Then

            If IsNumeric(respEscalar) Then

                articuloId = CInt(respEscalar)

                If articuloId > 0 Then

                    ' entidad.Id is overwritten before the lookup and stays changed even if
                    ' ObtenerArticulo then finds no row.
                    entidad.Id = articuloId

                    If ObtenerArticulo(False) Then
                        Return True
                    End If

                End If

            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Actualiza el registro con los valores de la entidad
    ''' </summary>
    ''' <returns>True o False si se ha podido actualizar o no</returns>
    Public Function ActualizarRegistro() As Boolean

        ' True excludes the article's own row, so keeping the same Codigo is allowed while taking
        ' another article's code is refused.
        Dim resp As String = ComprobarExisteArticuloCodigo(True)
        If resp = "ERROR" Then
            Return False
        ElseIf resp = "EXISTE" Then
            MessageBox.Show("Atendiendo al código el artículo ya existe en el almacén", "Comprobaciones", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Else

            comandoSql = String.Format("UPDATE ALMACEN SET {0} WHERE Id=@pId", camposValores)

            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pCodigo", entidad.Codigo)
                .Add("@pIdAlmacen", entidad.IdAlmacen)
                .Add("@pDescripcion", entidad.Descripcion)
                .Add("@pIdFamilia", entidad.IdFamilia)
                .Add("@pIdSubFamilia", entidad.IdSubfamilia)
                .Add("@pPVP1", entidad.PVP1)
                .Add("@pPVP2", entidad.PVP2)
                .Add("@pPVP3", entidad.PVP3)
                .Add("@pPVP4", entidad.PVP4)
                .Add("@pPC", entidad.PC)
                .Add("@pIgicVenta", entidad.IgicVenta)
                .Add("@pIgicCompra", entidad.IgicCompra)
                .Add("@pDetalles", entidad.Detalles)
                .Add("@pUbicacion", entidad.Ubicacion)
                .Add("@pFechaModificacion", entidad.FechaModificacion)
                .Add("@pImagen", entidad.Imagen)
                .Add("@pWeb", entidad.Web)
                .Add("@pObsoleto", entidad.Obsoleto)
                .Add("@pSimilares", entidad.Similares)
                .Add("@pControlStock", entidad.ControlStock)
                .Add("@pStockMinimo", entidad.StockMinimo)
                .Add("@pTipo", entidad.Tipo)
                .Add("@Id", entidad.Id)
            End With

            ' A zero result, such as when no row has entidad.Id, is reported as False.
            respComando = EjecutarComando(False, "")

            If respComando > 0 Then
                Return True
            Else
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Resolves a supplier's reference to an article. On success entidad.IdReferencia holds the
    ''' reference row's Id, entidad.Referencia the given text and entidad.Id the article's Id, but
    ''' none of the article's other fields are loaded.
    ''' </summary>
    Public Function ObtenerArticuloPorReferencia(idProveedor As Integer, referencia As String) As Boolean
        comandoSql = "SELECT Id, IdArticulo FROM REFERENCIAS_PROVEEDOR WHERE (IdProveedor=@pIdProveedor) AND (Referencia=@pReferencia)"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdProveedor", idProveedor)
        listaParametros.Add("@pReferencia", referencia)

        respObtenerRegistro = ObtenerRegistro()
        If respObtenerRegistro.Key Then
            Return False
        Else
            drRegistro = respObtenerRegistro.Value

            If Not (drRegistro Is Nothing) Then

                entidad.IdReferencia = CInt(drRegistro("Id"))
                entidad.Referencia = referencia
                entidad.Id = CInt(drRegistro("IdArticulo"))

                Return True
            Else
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Runs the sales-movement query for one article between two dates, both ends included as with
    ''' BETWEEN, passing "LOCAL" and the name MOVIMIENTOS_ARTICULOS_VENTAS to EjecutarConsulta. The
    ''' result depends only on whether a table comes back rather than Nothing, not on its row count,
    ''' and the rows are not returned by this method.
    ''' </summary>
    Public Function ObtenerMovimientosVentas(fechaDesde As DateTime, fechaHasta As DateTime, articuloId As Integer) As Boolean
        comandoSql = "SELECT * FROM V_MOVIMIENTOS_ARTICULOS_VENTAS WHERE"
        comandoSql &= " (Fecha BETWEEN @pFecha1 AND @pFecha2) AND (IdArticulo=@pIdArticulo)"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pFecha1", fechaDesde)
        listaParametros.Add("@pFecha2", fechaHasta)
        listaParametros.Add("@pIdArticulo", articuloId)

        tResp = New DataTable
        Using tResp
            tResp = EjecutarConsulta("LOCAL", "MOVIMIENTOS_ARTICULOS_VENTAS", False, "")

            If Not tResp Is Nothing Then
                Return True
            End If

        End Using

        Return False

    End Function

    ''' <summary>
    ''' Works like ObtenerMovimientosVentas over the purchase-movement view, passing the name
    ''' MOVIMIENTOS_ARTICULOS_COMPRAS instead.
    ''' </summary>
    Public Function ObtenerMovimientosCompras(fechaDesde As DateTime, fechaHasta As DateTime, articuloId As Integer) As Boolean
        comandoSql = "SELECT * FROM V_MOVIMIENTOS_ARTICULOS_COMPRAS WHERE"
        comandoSql &= " (Fecha BETWEEN @pFecha1 AND @pFecha2) AND (IdArticulo=@pIdArticulo)"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pFecha1", fechaDesde)
        listaParametros.Add("@pFecha2", fechaHasta)
        listaParametros.Add("@pIdArticulo", articuloId)

        tResp = New DataTable
        Using tResp
            tResp = EjecutarConsulta("LOCAL", "MOVIMIENTOS_ARTICULOS_COMPRAS", False, "")

            If Not tResp Is Nothing Then
                Return True
            End If

        End Using

        Return False

    End Function

    ''' <summary>
    ''' Returns the V_ARTICULOS_BAJO_MINIMO view through the inherited ObtenerTabla; unlike the
    ''' queries above, it sets no comandoSql or parameters.
    ''' </summary>
    Public Function ObtenerArticulosBajoMinimo() As DataTable
        tResp = New DataTable

        tResp = ObtenerTabla("V_ARTICULOS_BAJO_MINIMO", False, False, "", "")

        Return tResp
    End Function

    ''' <summary>
    ''' Returns the V_ARTICULOS_BAJA view the same way, through ObtenerTabla.
    ''' </summary>
    Public Function ObtenerArticulosBaja() As DataTable
        tResp = New DataTable

        tResp = ObtenerTabla("V_ARTICULOS_BAJA", False, False, "", "")

        Return tResp
    End Function

    ''' <summary>
    ''' Refreshes only Stock, ControlStock and StockMinimo of entidad from the row with entidad.Id,
    ''' leaving its other properties as they were; returns False on query failure or when no row
    ''' matches.
    ''' </summary>
    Public Function ObtenerArticuloFactura() As Boolean

        comandoSql = "SELECT Stock,ControlStock,StockMinimo FROM ALMACEN WHERE Id=@pId"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", entidad.Id)

        respObtenerRegistro = ObtenerRegistro()

        If respObtenerRegistro.Key Then

            Return False

        Else

            drRegistro = respObtenerRegistro.Value
            If Not (drRegistro Is Nothing) Then

                With entidad

                    .Stock = CInt(drRegistro("Stock"))
                    .ControlStock = CBool(drRegistro("ControlStock"))
                    .StockMinimo = CInt(drRegistro("StockMinimo"))

                End With

                Return True

            Else
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Returns "EXISTE" when the scalar query finds a row with entidad.Codigo and "NO EXISTE"
    ''' otherwise. With evitarPropio set, the row whose Id equals entidad.Id is excluded, so an
    ''' update that keeps its own code passes.
    ''' </summary>
    Private Function ComprobarExisteArticuloCodigo(evitarPropio As Boolean) As String

        Dim resp As String = "NO EXISTE"

        listaParametros = New Dictionary(Of String, Object)

        If evitarPropio Then
            comandoSql = "SELECT Id FROM ALMACEN WHERE (Id<>@pId) AND (Codigo=@pCodigo)"
            listaParametros.Add("@pId", entidad.Id)
        Else
            comandoSql = "SELECT Id FROM ALMACEN WHERE Codigo=@pCodigo"
        End If

        listaParametros.Add("@pCodigo", entidad.Codigo)

        respEscalar = EjecutarEscalar("")

        ' A missing or DBNull scalar means no match. A numeric Id above 0, e.g. 12, counts as a
        ' duplicate, and any non-numeric value is treated as existing too.
        If Not respEscalar Is Nothing AndAlso Not IsDBNull(respEscalar) Then

            If IsNumeric(respEscalar) Then
                If CInt(respEscalar) > 0 Then
                    resp = "EXISTE"
                End If
            Else
                resp = "EXISTE"
            End If

        End If

        Return resp

    End Function

    ''' <summary>
    ''' Counts the COMPUESTOS rows that use entidad.Id as a component and returns True when the
    ''' count is above zero; e.g. a count of 3 gives True and 0 gives False.
    ''' </summary>
    Public Function ComprobarParticipacionEnCompuesto() As Boolean

        Dim resp As Boolean = False

        comandoSql = "SELECT COUNT(Id) FROM COMPUESTOS WHERE IdArticulo=@pIdArticulo"

        listaParametros = New Dictionary(Of String, Object)

        listaParametros.Add("@pIdArticulo", entidad.Id)

        respEscalar = EjecutarEscalar("")

        If Not respEscalar Is Nothing AndAlso Not IsDBNull(respEscalar) Then

            If IsNumeric(respEscalar) Then

                If CInt(respEscalar) > 0 Then
                    resp = True
                End If

            Else
                ' A non-numeric result returns True at once, the same outcome as a positive count.
                Return True
            End If

        End If

        Return resp

    End Function

    ''' <summary>
    ''' Merges a treatments table into the ALMACEN articles of the family described as ODONGES. The
    ''' family Id is looked up or created, that family's articles are loaded into the dsBD table
    ''' named ODONGES and keyed on Codigo, and each incoming row then either adds a new article or
    ''' updates the matching one. GrabaConjuntoRegistros finally saves the changes; any exception is
    ''' shown to the user and logged, and the method then returns False.
    ''' </summary>
    Public Function ActualizaAlmacenDesdeTratamientos(tTratamientos As DataTable) As Boolean
        Dim resp As Boolean = False

        Try

            Dim idFamilia As Integer = 0

            ' Comprobamos la existencia de la familia ODONGES y si no existe la creamos
            comandoSql = "SELECT Id FROM FAMILIAS WHERE Descripcion=@pDescripcion"

            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pDescripcion", "ODONGES")

            respEscalar = EjecutarEscalar("")

            ' Only a numeric Id above zero is accepted; anything else leaves idFamilia at 0, and
            ' the family is created below.
            If Not respEscalar Is Nothing AndAlso IsNumeric(respEscalar) Then
                If CInt(respEscalar) > 0 Then
                    idFamilia = CInt(respEscalar)
                End If
            End If

            If idFamilia = 0 Then

                comandoSql = "INSERT INTO FAMILIAS (Descripcion) VALUES (@pDescripcion)"

                listaParametros = New Dictionary(Of String, Object)
                listaParametros.Add("@pDescripcion", "ODONGES")

                ' With True, respComando is taken as the new family's Id, as in InsertarRegistro;
                ' a non-positive result ends the method with False.
                respComando = EjecutarComando(True, "")

                If respComando > 0 Then
                    idFamilia = respComando
                Else
                    Return resp
                End If

            End If

            comandoSql = "SELECT * FROM ALMACEN WHERE IdFamilia=@pIdFamilia"

            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdFamilia", idFamilia)

            tResp = New DataTable
            Using tResp
                ' The rows are loaded into dsBD under the table name ODONGES, and the code below
                ' reads that table directly rather than through tResp.
                tResp = EjecutarConsulta("LOCAL", "ODONGES", False, "")
            End Using

            Dim dataColumns(1) As DataColumn
            ' Making Codigo the primary key is what lets Rows.Find look articles up by code, since
            ' Find throws on a table without a key; if two loaded rows share a Codigo, setting the
            ' key throws and the Catch below handles it.
            dataColumns(0) = dsBD.Tables("ODONGES").Columns("Codigo")
            dsBD.Tables("ODONGES").PrimaryKey = dataColumns

            Dim drArticulo As DataRow = Nothing
            Dim codigoArticulo As String = ""
            Dim drNew As DataRow = Nothing

            For Each dr As DataRow In tTratamientos.Rows

                ' C_SubGrupo of each treatment row is the article code that ties it to
                ' ALMACEN.Codigo.
                codigoArticulo = dr("C_SubGrupo").ToString

                drArticulo = dsBD.Tables("ODONGES").Rows.Find(codigoArticulo)

                If drArticulo Is Nothing Then

                    ' A code not yet present becomes a full article row: Importe fills all four
                    ' prices, PC is copied, and the remaining fields take fixed defaults such as
                    ' zero stock, empty texts and the current date.
                    drNew = dsBD.Tables("ODONGES").NewRow
                    drNew.Item("Codigo") = codigoArticulo
                    drNew.Item("IdAlmacen") = 1
                    drNew.Item("Descripcion") = dr("SubGrupo")
                    drNew.Item("Stock") = 0
                    drNew.Item("IdFamilia") = idFamilia
                    drNew.Item("IdSubFamilia") = 1
                    drNew.Item("PVP1") = dr("Importe")
                    drNew.Item("PVP2") = dr("Importe")
                    drNew.Item("PVP3") = dr("Importe")
                    drNew.Item("PVP4") = dr("Importe")
                    drNew.Item("PC") = dr("PC")
                    drNew.Item("IgicVenta") = 0
                    drNew.Item("IgicCompra") = 0
                    drNew.Item("Detalles") = String.Empty
                    drNew.Item("Ubicacion") = String.Empty
                    ' ToShortDateString keeps only the date part of Now, so the time of day is
                    ' dropped.
                    drNew.Item("FechaModificacion") = Now.ToShortDateString
                    drNew.Item("Imagen") = String.Empty
                    drNew.Item("Web") = String.Empty
                    drNew.Item("Obsoleto") = 0
                    drNew.Item("Similares") = String.Empty
                    drNew.Item("UltimoProveedor") = String.Empty
                    drNew.Item("ControlStock") = False
                    drNew.Item("StockMinimo") = 0
                    drNew.Item("ComisionVenta") = 0
                    drNew.Item("Tipo") = 0
                    drNew.Item("FechaUltimaCompra") = Now.ToShortDateString
                    drNew.Item("NumDocUltimaCompra") = "0"
                    drNew.Item("IdUltimaCompra") = 0

                    ' The row joins the cached table, so a later treatment row with the same code
                    ' finds it through Rows.Find and takes the update branch instead of adding it
                    ' twice.
                    dsBD.Tables("ODONGES").Rows.Add(drNew)

                Else

                    ' An existing article only gets its description, PC and PVP1 refreshed; PVP2
                    ' to PVP4 and every other field keep their stored values.
                    drArticulo.Item("Descripcion") = dr("SubGrupo")
                    drArticulo.Item("PC") = dr("PC")
                    drArticulo.Item("PVP1") = dr("Importe")

                End If

            Next

            '' grabar

            comandoSql = "SELECT * FROM ALMACEN"
            listaParametros = Nothing

            ' The ODONGES table in dsBD, holding both added and modified rows, is passed to
            ' GrabaConjuntoRegistros with a query over all of ALMACEN and no parameters, and its
            ' Boolean result becomes the return value.
            resp = GrabaConjuntoRegistros("ODONGES", comandoSql, listaParametros, "ACTUALIZAR", True, True, True, True, Nothing, dsBD)

            '' fin grabar

        Catch ex As Exception
            ' All errors in the merge end here: the user sees a message and the exception text
            ' goes to SalvarError, while resp keeps False because the save call is the last step
            ' of the Try.
            MsgBox("Se ha producido un error al actualizar los tratamientos al programa de facturación", MsgBoxStyle.Critical)
            SalvarError(ex.Message)
        End Try

        Return resp

    End Function

End Class
