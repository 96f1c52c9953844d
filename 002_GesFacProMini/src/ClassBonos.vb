' Keeps prepaid session packs, called bonos, in the BONOS and BONOS_DETALLE tables, working on the
' single ClassEntidadBono held in Bono. A screen first calls PasarLineasTabla to copy its grid
' into Bono.Detalle, then GrabarBono writes the header and every detail line in one transaction.
' Each method sets the inherited comandoSql and listaParametros before it calls an execution
' helper from ClassBD, so the SQL text and its parameters must always be set together in that
' order. The read methods query the V_BONOS view, and ObtenerBonosActivos reshapes its rows into a
' grouped display table.
Imports System.Data.OleDb

Public Class ClassBonos
    Inherits ClassBD

    ''' <summary>
    ''' Shared entity that every method reads or fills; it must be set before any method that uses
    ''' Bono runs.
    ''' </summary>
    Public Property Bono As ClassEntidadBono

    'Pasar datos DataGrid a DataTable Detalle
    Public Function PasarLineasTabla(ByVal grid As DataGridView) As Boolean
        ' Stays False unless every grid row is copied without an exception.
        Dim result As Boolean
        Try
            Dim tabla As DataTable
            ' Clone copies only the columns of the cached BONOS_DETALLE table, not its rows, so
            ' Detalle is rebuilt from scratch on every call and earlier lines are discarded.
            tabla = DScomun.Tables("BONOS_DETALLE").Clone

            Me.Bono.Detalle = tabla

            For Each fila As DataGridViewRow In grid.Rows
                Dim newRow As DataRow = Me.Bono.Detalle.NewRow
                newRow("Id") = fila.Cells("Id").Value
                ' Every line takes the current Bono.Id; GrabarBono does not read this column but
                ' sends its own Bono.Id for each line.
                newRow("IdBono") = Me.Bono.Id
                newRow("IdItem") = fila.Cells("IdItem").Value
                newRow("Item") = fila.Cells("Item").Value
                newRow("NumSesiones") = fila.Cells("NumSesiones").Value
                newRow("PrecioSesion") = fila.Cells("PrecioSesion").Value
                newRow("Importe") = fila.Cells("Importe").Value
                newRow("TipoImpuesto") = fila.Cells("TipoImpuesto").Value
                newRow("NumSesionesRestantes") = fila.Cells("NumSesionesRestantes").Value
                Me.Bono.Detalle.Rows.Add(newRow)
            Next

            ' Reached only after the loop completes, so any failing cell read leaves result False
            ' and Detalle may hold only some of the lines.
            result = True
        Catch ex As Exception
            ' The error is logged rather than rethrown, and the caller sees only the False return.
            SalvarError("ClassBonos->PasarLineasTabla" & vbCrLf & ex.ToString)

            GoTo salir
        End Try

salir:
        Return result
    End Function
    ''' <summary>
    ''' Returns the new bono Id, or 0 when the connection, the numbering, any insert or the final
    ''' commit fails.
    ''' </summary>
    Public Function GrabarBono() As Integer
        Dim result As Integer = 0

        If CrearConexion(True) = False Then
            Return 0
        End If

        'Obtener NumBono
        Dim numBono As Integer = ObtenerNumeroDocumento(True, "BONO")
        ' A number of 0 or less means no document number could be reserved, so the open
        ' transaction is closed without committing and nothing is written.
        If numBono > 0 Then
            Bono.NumBono = FormatearNumeroDocumento("BONO", numBono)
        Else
            CerrarConexion(True, False)
            Return 0
        End If

        'Primero Bono
        comandoSql = "INSERT INTO BONOS (NumBono,IdCliente,Concepto,Importe,Fecha,IdFactura)"
        ' The statement and its parameters are built fresh for each insert because the helpers
        ' read the shared comandoSql and listaParametros.
        comandoSql &= " VALUES "
        comandoSql &= "(@pNumBono,@pIdCliente,@pConcepto,@pImporte,@pFecha,@pIdFactura)"

        listaParametros = New Dictionary(Of String, Object)

        listaParametros.Add("@pNumBono", Bono.NumBono)
        listaParametros.Add("@pIdCliente", Bono.IdCliente)
        listaParametros.Add("@pConcepto", Bono.Concepto)
        listaParametros.Add("@pImporte", Bono.Importe)
        listaParametros.Add("@pFecha", Bono.Fecha)
        listaParametros.Add("@pIdFactura", Bono.IdFactura)

        ' The positive return of this call is taken as the new row's Id, and every detail line is
        ' linked to it.
        respComando = EjecutarComandoConTrasaccion(False, False, True, False, True)

        If respComando > 0 Then
            Bono.Id = respComando
        Else
            ' NumBono is cleared so the caller's entity does not keep a number for a bono that was
            ' never stored.
            Bono.NumBono = ""
            CerrarConexion(True, False)
            Return 0
        End If

        'Lineas Detalle Bono
        For Each row As DataRow In Bono.Detalle.Rows
            ' One INSERT runs per detail row inside the same transaction, so one failed line rolls
            ' back the header as well.
            comandoSql = "INSERT INTO BONOS_DETALLE"
            comandoSql &= " (IdBono,IdItem,Item,NumSesiones,PrecioSesion,Importe,TipoImpuesto,NumSesionesRestantes)"
            comandoSql &= " VALUES"
            comandoSql &= " (@pIdBono,@pIdItem,@pItem,NumSesiones,PrecioSesion,Importe,TipoImpuesto,NumSesionesRestantes)"

            listaParametros = New Dictionary(Of String, Object)
            With listaParametros
                .Add("@pIdBono", Bono.Id)
                .Add("@pIdItem", row("IdItem"))
                .Add("@pItem", row("Item"))
                .Add("@NumSesiones", row("NumSesiones"))
                .Add("@PrecioSesion", row("PrecioSesion"))
                .Add("@Importe", row("Importe"))
                .Add("@TipoImpuesto", row("TipoImpuesto"))
                .Add("@NumSesionesRestantes", row("NumSesiones"))
            End With

            respComando = EjecutarComandoConTrasaccion(False)

            If respComando <= 0 Then
                ' Id and NumBono are both reset because the header insert already filled them
                ' before this rollback.
                Bono.Id = 0
                Bono.NumBono = ""
                CerrarConexion(True, False)
                Return 0
            End If
        Next

        ' Bono.Id is returned only when closing with commit succeeds.
        If CerrarConexion(True, True) Then
            result = Bono.Id
        End If

        Return result
    End Function
    ''' <summary>
    ''' Returns True only when both the header delete and the detail delete report a positive
    ''' result.
    ''' </summary>
    Public Function BorrarBono() As Boolean
        Dim result As Boolean = False

        ' The header row is deleted first, and the detail delete runs only if this step reports
        ' success.
        comandoSql = "DELETE * FROM BONOS WHERE Id=@pId"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", Bono.Id)

        respComando = EjecutarComandoConTrasaccion(True)

        If respComando > 0 Then   'Si Ok, Borrar Detalle
            comandoSql = "DELETE * FROM BONOS_DETALLE WHERE IdBono=@pIdBono"

            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@pIdBono", Bono.Id)

            ' A bono with no detail lines returns 0 here, so BorrarBono reports False even though
            ' the header was already deleted.
            respComando = EjecutarComandoConTrasaccion(False, True, True, True)

            If respComando > 0 Then
                result = True
            End If
        End If

        Return result
    End Function
    ''' <summary>
    ''' Links the bono to an invoice with a single statement outside any transaction and passes
    ''' through whatever EjecutarComando returns.
    ''' </summary>
    Public Function ActualizarBonoIdFactura() As Integer

        comandoSql = "UPDATE BONOS SET IdFactura=@pIdFactura WHERE Id=@pId"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdFactura", Bono.IdFactura)
        listaParametros.Add("@pId", Bono.Id)

        Return EjecutarComando(False)

    End Function
    'Obtener Bonos Activos x Cliente
    Public Function ObtenerBonosActivos(ByVal idCliente As Integer) As DataTable
        ' When the query returns no rows, the table comes back with no columns at all.
        Dim result As New DataTable

        Using result
            listaParametros = New Dictionary(Of String, Object)
            ' Only bonos with at least one session left are listed, because the filter is
            ' Restantes > 0.
            listaParametros.Add("@pRestantes", 0)

            ' An idCliente of 0 lists active bonos for all clients; any other value limits the
            ' list to that client.
            If idCliente = 0 Then
                comandoSql = "SELECT * FROM V_BONOS WHERE Restantes>@pRestantes"
            Else
                comandoSql = "SELECT * FROM V_BONOS WHERE (Restantes>@pRestantes) AND (IdCliente=@pIdCliente)"
                listaParametros.Add("@pIdCliente", idCliente)
            End If

            Dim tablaMadre As New DataTable

            Using tablaMadre
                tablaMadre = EjecutarConsulta

                ' Columns are created only when there is data, so an empty result has no schema.
                If Not tablaMadre Is Nothing AndAlso _
                    tablaMadre.Rows.Count > 0 Then

                    'Crea las columnas
                    Dim col As DataColumn = New DataColumn("Id", Type.GetType("System.String"))
                    ' Every column is a String so that repeated rows can show empty text; the
                    ' integer values added below are converted to text.
                    result.Columns.Add(col)
                    col = New DataColumn("IdCliente", Type.GetType("System.String"))
                    result.Columns.Add(col)
                    col = New DataColumn("NumBono", Type.GetType("System.String"))
                    result.Columns.Add(col)
                    col = New DataColumn("Fecha", Type.GetType("System.String"))
                    result.Columns.Add(col)
                    col = New DataColumn("Bono", Type.GetType("System.String"))
                    result.Columns.Add(col)
                    col = New DataColumn("Cliente", Type.GetType("System.String"))
                    result.Columns.Add(col)
                    col = New DataColumn("Item", Type.GetType("System.String"))
                    result.Columns.Add(col)
                    col = New DataColumn("Sesiones", Type.GetType("System.String"))
                    result.Columns.Add(col)
                    col = New DataColumn("Restantes", Type.GetType("System.String"))
                    result.Columns.Add(col)

                    ' ventaIdAntes starts at 0, so the first row always prints its full header,
                    ' assuming no view row has Id 0.
                    Dim ventaId As Integer = 0
                    Dim bono As String = ""
                    Dim ventaIdAntes As Integer = 0

                    For Each row As DataRow In tablaMadre.Rows
                        ventaId = CInt(row("Id"))
                        bono = CStr(row("Bono"))

                        ' Only consecutive rows that share an Id are grouped. For example, view
                        ' rows with Id 5, 5, 7 give a full row for 5, a row for the second 5 that
                        ' shows only Item, Sesiones and Restantes, and then a full row for 7.
                        If ventaId <> ventaIdAntes Then
                            result.Rows.Add(ventaId,
                                        CInt(row("IdCliente")),
                                        CStr(row("NumBono")),
                                        CStr(row("Fecha")),
                                        bono,
                                        CStr(row("Cliente")),
                                        CStr(row("Item")),
                                        CInt(row("Sesiones")),
                                        CInt(row("Restantes")))
                        Else
                            ' Header fields are left blank on repeated rows so that a grid shows
                            ' each bono once, with its items listed under it.
                            result.Rows.Add(String.Empty,
                                        String.Empty,
                                        String.Empty,
                                        String.Empty,
                                        String.Empty,
                                        String.Empty,
                                        CStr(row("Item")),
                                        CInt(row("Sesiones")),
                                        CInt(row("Restantes")))
                        End If


                        ' The comparison uses only the previous row, so the order of rows from the
                        ' view decides how they are grouped.
                        ventaIdAntes = ventaId
                    Next
                End If
            End Using

        End Using

        ' The table is returned after the Using block has called Dispose on it.
        Return result
    End Function

    'Obtener
    Public Function ObtenerBono(ByVal idBono As Integer) As DataTable

        ' Returns every view row for that bono, with one row per item, as it comes from
        ' EjecutarConsulta.
        comandoSql = "SELECT * FROM V_BONOS WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@pId", idBono}
        }

        Return EjecutarConsulta
    End Function

End Class
