Public Class ClassTarjetaRegalo
    Inherits ClassBD

    Private _Tarjeta As ClassEntidadTarjetaRegalo
    Public Property Tarjeta() As ClassEntidadTarjetaRegalo
        Get
            Return _Tarjeta
        End Get
        Set(ByVal value As ClassEntidadTarjetaRegalo)
            _Tarjeta = value
        End Set
    End Property

    Public Function GrabarTarjeta() As Boolean
        Dim strCampos As String = "NumTarjeta,IdCliente,IdFactura,Alta,Vencimiento,Importe,Saldo,Beneficiario"
        Dim strValores As String = "@pNumTarjeta,@pIdCliente,@pIdFactura,@pAlta,@pVencimiento,@pImporte,@pSaldo,@pBeneficiario"

        ' Creamos la conexión con la base de datos
        If Not CrearConexion(True, True, Nothing) Then
            Return False
        End If

        ' Obtenemos el número de tarjeta de la tabla de enumeradores.
        Dim numDoc As Integer = ObtenerNumeroDocumento(True, "TARJETA_REGALO")
        ' A number of zero or less means no card number was obtained, so the connection opened
        ' above is closed and nothing is inserted.
        If numDoc > 0 Then
            ' Formateamos el número de documento para la salida.
            Tarjeta.NumTarjeta = FormatearNumeroDocumento("TARJETA_REGALO", numDoc)
        Else
            CerrarConexion(True, False)
            Return False
        End If

        comandoSql = String.Format("INSERT INTO TARJETAS_REGALO ({0}) VALUES ({1})", strCampos, strValores)

        ' Each key must match a placeholder in strValores.
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNumTarjeta", Tarjeta.NumTarjeta)
        listaParametros.Add("@pIdCliente", Tarjeta.IdCliente)
        listaParametros.Add("@pIdFactura", Tarjeta.IdFactura)
        listaParametros.Add("@pAlta", Tarjeta.Alta)
        listaParametros.Add("@pVencimiento", Tarjeta.Vencimiento)
        listaParametros.Add("@pImporte", Tarjeta.Importe)
        listaParametros.Add("@pSaldo", Tarjeta.Saldo)
        listaParametros.Add("@pBeneficiario", Tarjeta.Beneficiario)

        respComando = EjecutarComandoConTrasaccion(False, True, True, True, True, "")

        ' A positive result is taken as the new row's Id and written to Tarjeta. Zero or a
        ' negative result returns False.
        If respComando > 0 Then
            Tarjeta.Id = respComando
            Return True
        End If

        Return False
    End Function

    Public Function BorrarTarjeta() As Integer
        ' Matches on Tarjeta.Id, so the Id must already come from GrabarTarjeta or ObtenerTarjeta.
        ' The caller gets EjecutarComando's result unchanged.
        comandoSql = "DELETE * FROM TARJETAS_REGALO WHERE Id=@pId"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", Tarjeta.Id)

        Return EjecutarComando(False, "")
    End Function

    Public Function ActualizarTarjetaIdFactura() As Integer
        comandoSql = "UPDATE TARJETAS_REGALO SET IdFactura=@pIdFactura WHERE Id=@pId"

        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pIdFactura", Tarjeta.IdFactura)
        listaParametros.Add("@pId", Tarjeta.Id)

        Return EjecutarComando(False, "")
    End Function

    Public Function TarjetaEnUso() As Boolean
        comandoSql = "SELECT Importe,Saldo FROM TARJETAS_REGALO WHERE Id=@pId"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pId", Tarjeta.Id)

        respObtenerRegistro = ObtenerRegistro()

        If respObtenerRegistro.Key = False Then
            drRegistro = respObtenerRegistro.Value
            ' The card counts as unused only when the row exists and Importe equals Saldo as
            ' Single. For example, Importe 50 with Saldo 50 returns False, and Saldo 30 returns
            ' True.
            If drRegistro IsNot Nothing AndAlso CSng(drRegistro("Importe")) = CSng(drRegistro("Saldo")) Then
                Return False
            End If
        End If

        ' A missing row or a Key of True also ends here, so both are reported as in use.
        Return True
    End Function

    Public Function ObtenerTarjeta() As Boolean
        comandoSql = "SELECT * FROM TARJETAS_REGALO WHERE NumTarjeta=@pNumTarjeta"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pNumTarjeta", Tarjeta.NumTarjeta)

        respObtenerRegistro = ObtenerRegistro()

        ' Only a Key of False lets the row be read. Any other result leaves Tarjeta unchanged.
        If respObtenerRegistro.Key = False Then
            drRegistro = respObtenerRegistro.Value
            If drRegistro IsNot Nothing Then
                ' Id and every field of the card already in Tarjeta are overwritten with the
                ' stored values.
                With Tarjeta
                    .Id = CInt(drRegistro("Id"))
                    .NumTarjeta = CStr(drRegistro("NumTarjeta"))
                    .IdCliente = CInt(drRegistro("IdCliente"))
                    .IdFactura = CInt(drRegistro("IdFactura"))
                    .Alta = CDate(drRegistro("Alta"))
                    .Vencimiento = CDate(drRegistro("Vencimiento"))
                    .Importe = CSng(drRegistro("Importe"))
                    .Saldo = CSng(drRegistro("Saldo"))
                    .Beneficiario = CStr(drRegistro("Beneficiario"))
                End With
                Return True
            End If
        End If

        Return False
    End Function

    Public Function ObtenerTarjetasActivas() As DataTable
        ' A card is active when its balance is above zero. The rows come from the view
        ' V_TARJETAS_REGALO, not the table.
        comandoSql = "SELECT * FROM V_TARJETAS_REGALO WHERE Saldo>@pSaldo"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pSaldo", 0)

        Return EjecutarConsulta("", "", False, "")
    End Function
End Class
