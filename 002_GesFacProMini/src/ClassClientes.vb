''' <summary>
''' Reads, inserts, updates and checks rows of the CLIENTES table for one customer at a time, using
''' the SQL helpers inherited from ClassBD. Each method first fills the shared comandoSql and
''' listaParametros fields and then calls ObtenerRegistro, EjecutarComando, EjecutarEscalar or
''' ObtenerTabla, so calls on one instance must not overlap. Most methods read from or write to the
''' shared entidad object, so a typical edit loads it with ObtenerCliente, checks the NIF with
''' ComprobarExistenciaCliente and saves with ActualizarCliente. localUsuarioId supplies IdUsuario
''' on every insert and update, whatever entidad.IdUsuario holds. VaciarTabla empties a table and
''' can also back up the database file and start an external compactor.
''' </summary>
Public Class ClassClientes
	Inherits ClassBD

	''' <summary>
	''' Current customer record; ObtenerCliente fills it, insert methods write back its Id, and most
	''' other methods read their values from it.
	''' </summary>
	Public entidad As New ClassEntidadCliente
	''' <summary>
	''' NIF as it was when ObtenerCliente last loaded the record; ComprobarExistenciaCliente
	''' compares it with the current entidad.Nif to decide whether to exclude the customer's own
	''' row.
	''' </summary>
	Public nifOld As String = ""

	''' <summary>
	''' User Id written to IdUsuario by InsertarCliente, ActualizarCliente, ActualizaUsuario and
	''' CrearCuentaEnCreaGestion; it stays 0 unless the caller sets it.
	''' </summary>
	Public localUsuarioId As Integer = 0

	''' <summary>
	''' Loads the row whose Id equals entidad.Id into entidad and returns True only when a row came
	''' back.
	''' </summary>
	Public Function ObtenerCliente() As Boolean
		comandoSql = "SELECT * FROM CLIENTES WHERE Id=@pId"
		listaParametros = New Dictionary(Of String, Object)
		listaParametros.Add("@pId", entidad.Id)

		respObtenerRegistro = ObtenerRegistro()
		' A True Key from ObtenerRegistro makes the method return False at once, leaving entidad
		' untouched.
		If respObtenerRegistro.Key Then Return False

		Dim dRow As DataRow = respObtenerRegistro.Value

		' Each column is assigned straight to the entity, so a DBNull in any of them makes the
		' conversion fail rather than leave a default.
		If dRow IsNot Nothing Then
			entidad.Nif = dRow("Nif")
			' Remembering the loaded NIF here lets ComprobarExistenciaCliente tell an unchanged
			' NIF from an edited one.
			nifOld = entidad.Nif
			entidad.NombreRazon = dRow("NombreRazon")
			entidad.NombreComercial = dRow("NombreComercial")
			entidad.Telefono = dRow("Telefono")
			entidad.Movil = dRow("Movil")
			entidad.Direccion = dRow("Direccion")
			entidad.Localidad = dRow("Localidad")
			entidad.Postal = dRow("Postal")
			entidad.Provincia = dRow("Provincia")
			entidad.Correo = dRow("Correo")
			entidad.Usuario = dRow("Usuario")
			entidad.Clave = dRow("Clave")
			entidad.FormaPago = dRow("FormaPago")
			entidad.Observaciones = dRow("Observaciones")
			entidad.FechaAlta = dRow("FechaAlta")
			entidad.FechaModificacion = dRow("FechaModificacion")
			entidad.Activo = dRow("Activo")
			entidad.TitularExtra = dRow("TitularExtra")
			entidad.TipoPVP = dRow("TipoPVP")
			entidad.Descuento = dRow("Descuento")
			entidad.AnticipoDebe = dRow("AnticipoDebe")
			entidad.AnticipoHaber = dRow("AnticipoHaber")
			entidad.Alerta = dRow("Alerta")
			entidad.IdAppVinculada = dRow("IdAppVinculada")
			entidad.IdUsuario = dRow("IdUsuario")
			entidad.ImporteCobrado = dRow("ImporteCobrado")
			entidad.ImporteFacturado = dRow("ImporteFacturado")
			entidad.ImportePendiente = dRow("ImportePendiente")
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Column list shared by InsertarCliente; its order must match the placeholders in valores one
	''' for one.
	''' </summary>
	Private ReadOnly campos As String = "Nif, NombreRazon, NombreComercial, Telefono, Movil, Direccion, Localidad, Postal, Provincia" & _
						   ", Correo, Usuario, Clave, FormaPago, Observaciones, FechaAlta, FechaModificacion, Activo" & _
						   ", TitularExtra, TipoPVP, Descuento, AnticipoDebe, AnticipoHaber, Alerta, IdAppVinculada, IdUsuario" & _
						   ", ImporteFacturado, ImporteCobrado, ImportePendiente"

	''' <summary>
	''' Placeholders in the same order as campos; the parameters are also added in this order.
	''' </summary>
	Private ReadOnly valores As String = "@pNif, @pNombreRazon, @pNombreComercial, @pTelefono, @pMovil, @pDireccion, @pLocalidad, @pPostal, @pProvincia" & _
						   ", @pCorreo, @pUsuario, @pClave, @pFormaPago, @pObservaciones, @pFechaAlta, @pFechaModificacion, @pActivo" & _
						   ", @pTitularExtra, @pTipoPVP, @pDescuento, @pAnticipoDebe, @pAnticipoHaber, @pAlerta, @pIdAppVinculada, @pIdUsuario" & _
						   ", @pImporteFacturado, @pImporteCobrado, @pImportePendiente"

	Public Function InsertarCliente() As Boolean
		' Only the fixed field lists are interpolated, while every value goes in through a
		' parameter.
		comandoSql = $"INSERT INTO CLIENTES ({campos}) VALUES ({valores})"
		listaParametros = New Dictionary(Of String, Object)

		listaParametros.Add("@pNif", entidad.Nif)
		listaParametros.Add("@pNombreRazon", entidad.NombreRazon)
		listaParametros.Add("@pNombreComercial", entidad.NombreComercial)
		listaParametros.Add("@pTelefono", entidad.Telefono)
		listaParametros.Add("@pMovil", entidad.Movil)
		listaParametros.Add("@pDireccion", entidad.Direccion)
		listaParametros.Add("@pLocalidad", entidad.Localidad)
		listaParametros.Add("@pPostal", entidad.Postal)
		listaParametros.Add("@pProvincia", entidad.Provincia)
		listaParametros.Add("@pCorreo", entidad.Correo)
		listaParametros.Add("@pUsuario", entidad.Usuario)
		listaParametros.Add("@pClave", entidad.Clave)
		listaParametros.Add("@pFormaPago", entidad.FormaPago)
		listaParametros.Add("@pObservaciones", entidad.Observaciones)
		listaParametros.Add("@pFechaAlta", entidad.FechaAlta)
		listaParametros.Add("@pFechaModificacion", entidad.FechaModificacion)
		listaParametros.Add("@pActivo", entidad.Activo)
		listaParametros.Add("@pTitularExtra", entidad.TitularExtra)
		listaParametros.Add("@pTipoPVP", entidad.TipoPVP)
		listaParametros.Add("@pDescuento", entidad.Descuento)
		listaParametros.Add("@pAnticipoDebe", entidad.AnticipoDebe)
		listaParametros.Add("@pAnticipoHaber", entidad.AnticipoHaber)
		listaParametros.Add("@pAlerta", entidad.Alerta)
		listaParametros.Add("@pIdAppVinculada", entidad.IdAppVinculada)
		' IdUsuario comes from localUsuarioId, not from entidad.IdUsuario.
		listaParametros.Add("@pIdUsuario", localUsuarioId)
		listaParametros.Add("@pImporteFacturado", entidad.ImporteFacturado)
		listaParametros.Add("@pImporteCobrado", entidad.ImporteCobrado)
		listaParametros.Add("@pImportePendiente", entidad.ImportePendiente)

		' The True flag makes a positive result be taken as the new row's Id, which is copied into
		' entidad.Id; zero or less is reported as failure.
		respComando = EjecutarComando(True, "")

		If respComando > 0 Then
			entidad.Id = respComando
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Returns True when another customer already uses entidad.Nif.
	''' </summary>
	Public Function ComprobarExistenciaCliente() As Boolean
		comandoSql = "SELECT COUNT(Id) FROM CLIENTES WHERE Nif=@p1"
		listaParametros = New Dictionary(Of String, Object)
		listaParametros.Add("@p1", entidad.Nif)
		' For a saved customer (Id > 0) whose NIF equals the loaded one, the customer's own row is
		' excluded from the count; a new customer (Id 0) or an edited NIF counts every row with
		' that NIF.
		If entidad.Id > 0 And (nifOld = entidad.Nif) Then
			comandoSql += " AND Id<>@p2"
			listaParametros.Add("@p2", entidad.Id)
		End If

		respEscalar = EjecutarEscalar("")
		' A null, non-numeric or zero count all give False, so only a count of 1 or more means the
		' NIF exists.
		If respEscalar IsNot Nothing AndAlso IsNumeric(respEscalar) AndAlso CInt(respEscalar) > 0 Then
			Return True
		Else
			Return False
		End If
	End Function
	''' <summary>
	''' SET list for ActualizarCliente; it leaves Usuario, Clave, FechaAlta, the Anticipo and
	''' Importe totals and IdAppVinculada as stored.
	''' </summary>
	Private ReadOnly camposValores As String = "Nif=@pNif, NombreRazon=@pNombreRazon, NombreComercial=@pNombreComercial, Telefono=@pTelefono" & _
									", Movil=@pMovil, Direccion=@pDireccion, Localidad=@pLocalidad, Postal=@pPostal, Provincia=@pProvincia" & _
									", Correo=@pCorreo" & _
									", FormaPago=@pFormaPago, Observaciones=@pObservaciones, FechaModificacion=@pFechaModificacion, Activo=@pActivo" & _
									", TitularExtra=@pTitularExtra, TipoPVP=@pTipoPVP, Descuento=@pDescuento, Alerta=@pAlerta, IdUsuario=@pIdUsuario"

	''' <summary>
	''' Writes entidad's editable fields to the row with entidad.Id and returns True only on a
	''' positive result from EjecutarComando, so an Id matching no row gives False.
	''' </summary>
	Public Function ActualizarCliente() As Boolean
		comandoSql = $"UPDATE CLIENTES SET {camposValores} WHERE Id=@pId"
		listaParametros = New Dictionary(Of String, Object)

		listaParametros.Add("@pNif", entidad.Nif)
		listaParametros.Add("@pNombreRazon", entidad.NombreRazon)
		listaParametros.Add("@pNombreComercial", entidad.NombreComercial)
		listaParametros.Add("@pTelefono", entidad.Telefono)
		listaParametros.Add("@pMovil", entidad.Movil)

		listaParametros.Add("@pDireccion", entidad.Direccion)
		listaParametros.Add("@pLocalidad", entidad.Localidad)
		listaParametros.Add("@pPostal", entidad.Postal)
		listaParametros.Add("@pProvincia", entidad.Provincia)
		listaParametros.Add("@pCorreo", entidad.Correo)

		listaParametros.Add("@pFormaPago", entidad.FormaPago)
		listaParametros.Add("@pObservaciones", entidad.Observaciones)
		listaParametros.Add("@pFechaModificacion", entidad.FechaModificacion)
		listaParametros.Add("@pActivo", entidad.Activo)

		listaParametros.Add("@pTitularExtra", entidad.TitularExtra)
		listaParametros.Add("@pTipoPVP", entidad.TipoPVP)
		listaParametros.Add("@pDescuento", entidad.Descuento)
		listaParametros.Add("@pAlerta", entidad.Alerta)
		' The user stamp again comes from localUsuarioId.
		listaParametros.Add("@pIdUsuario", localUsuarioId)

		listaParametros.Add("@pId", entidad.Id)

		respComando = EjecutarComando(False, "")

		If respComando > 0 Then
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Changes only the IdUsuario column of entidad.Id's row to localUsuarioId.
	''' </summary>
	Public Function ActualizaUsuario() As Boolean
		comandoSql = "UPDATE CLIENTES SET IdUsuario=@p1 WHERE Id=@p2"
		listaParametros = New Dictionary(Of String, Object)
		listaParametros.Add("@p1", localUsuarioId)
		listaParametros.Add("@p2", entidad.Id)

		respComando = EjecutarComando(False, "")

		If respComando > 0 Then
			Return True
		Else
			Return False
		End If
	End Function
	''' <summary>
	''' Returns the whole V_CLIENTES_BAJA view as produced by ObtenerTabla.
	''' </summary>
	Public Function ObtenerBajas() As DataTable
		tResp = New DataTable

		tResp = ObtenerTabla("V_CLIENTES_BAJA", False, False, "", "")

		Return tResp
	End Function

	''' <summary>
	''' Finds the customer whose IdAppVinculada equals idVinculada and returns its Id, or 0 when
	''' there is no such row or the result is null, non-numeric or not positive.
	''' </summary>
	Public Function ObtenerIdClientePorIdVinculada(ByVal idVinculada As Integer) As Integer
		Dim idCliente As Integer = 0

		comandoSql = "SELECT Id FROM CLIENTES WHERE IdAppVinculada=@pIdAppVinculada"

		listaParametros = New Dictionary(Of String, Object)
		listaParametros.Add("@pIdAppVinculada", idVinculada)

		respEscalar = EjecutarEscalar("")

		' Keeping the zero default for every rejected result lets callers test for 0 alone.
		If respEscalar IsNot Nothing AndAlso IsNumeric(respEscalar) AndAlso CInt(respEscalar) > 0 Then
			idCliente = respEscalar
		End If

		Return idCliente
	End Function

	''' <summary>
	''' Counts rows with entidad.Nif and never excludes the current Id, so a saved customer always
	''' matches itself.
	''' </summary>
	Public Function ComprobarExistenciaCuentaContable() As Boolean
		comandoSql = "SELECT COUNT(Id) FROM CLIENTES WHERE Nif=@pNif"
		listaParametros = New Dictionary(Of String, Object)
		listaParametros.Add("@pNif", entidad.Nif)

		respEscalar = EjecutarEscalar("")

		If respEscalar IsNot Nothing AndAlso IsNumeric(respEscalar) AndAlso CInt(respEscalar) > 0 Then
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Duplicate test for customers without a NIF: a row matches only when both NombreRazon and
	''' Direccion are equal to entidad's.
	''' </summary>
	Public Function ComprobarExistenciaClienteSinNif() As Boolean
		comandoSql = "SELECT COUNT(Id) FROM CLIENTES WHERE (NombreRazon=@pNombreRazon) AND (Direccion=@pDireccion)"
		listaParametros = New Dictionary(Of String, Object)
		listaParametros.Add("@pNombreRazon", entidad.NombreRazon)
		listaParametros.Add("@pDireccion", entidad.Direccion)

		respEscalar = EjecutarEscalar("")

		If respEscalar IsNot Nothing AndAlso IsNumeric(respEscalar) AndAlso CInt(respEscalar) > 0 Then
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Inserts entidad like InsertarCliente, except that a positive conId is written into the Id
	''' column instead of leaving the Id to the database.
	''' </summary>
	Public Function CrearCuentaEnCreaGestion(Optional ByVal conId As Integer = 0) As Boolean
		Dim campos As String = "Nif, NombreRazon, NombreComercial, Telefono, Movil, Direccion, Localidad, Postal, Provincia" & _
						  ", Correo, Usuario, Clave, FormaPago, Observaciones, FechaAlta, FechaModificacion, Activo" & _
						  ", TitularExtra, TipoPVP, Descuento, AnticipoDebe, AnticipoHaber, Alerta, IdAppVinculada, IdUsuario" & _
						  ", ImporteFacturado, ImporteCobrado, ImportePendiente"

		Dim valores As String = "@pNif, @pNombreRazon, @pNombreComercial, @pTelefono, @pMovil, @pDireccion, @pLocalidad, @pPostal, @pProvincia" & _
						   ", @pCorreo, @pUsuario, @pClave, @pFormaPago, @pObservaciones, @pFechaAlta, @pFechaModificacion, @pActivo" & _
						   ", @pTitularExtra, @pTipoPVP, @pDescuento, @pAnticipoDebe, @pAnticipoHaber, @pAlerta, @pIdAppVinculada, @pIdUsuario" & _
						   ", @pImporteFacturado, @pImporteCobrado, @pImportePendiente"

		' With conId, for example 25, both lists gain Id first, so @pId must be the first
		' parameter added too.
		If conId > 0 Then
			campos = "Id, Nif, NombreRazon, NombreComercial, Telefono, Movil, Direccion, Localidad, Postal, Provincia" & _
						  ", Correo, Usuario, Clave, FormaPago, Observaciones, FechaAlta, FechaModificacion, Activo" & _
						  ", TitularExtra, TipoPVP, Descuento, AnticipoDebe, AnticipoHaber, Alerta, IdAppVinculada, IdUsuario" & _
						  ", ImporteFacturado, ImporteCobrado, ImportePendiente"

			valores = "@pId, @pNif, @pNombreRazon, @pNombreComercial, @pTelefono, @pMovil, @pDireccion, @pLocalidad, @pPostal, @pProvincia" & _
						   ", @pCorreo, @pUsuario, @pClave, @pFormaPago, @pObservaciones, @pFechaAlta, @pFechaModificacion, @pActivo" & _
						   ", @pTitularExtra, @pTipoPVP, @pDescuento, @pAnticipoDebe, @pAnticipoHaber, @pAlerta, @pIdAppVinculada, @pIdUsuario" & _
						   ", @pImporteFacturado, @pImporteCobrado, @pImportePendiente"
		End If

		comandoSql = $"INSERT INTO CLIENTES ({campos}) VALUES ({valores})"
		listaParametros = New Dictionary(Of String, Object)

		' Adding @pId before the others keeps the parameter order the same as the placeholders in
		' valores.
		If conId > 0 Then listaParametros.Add("@pId", conId)

		listaParametros.Add("@pNif", entidad.Nif)
		listaParametros.Add("@pNombreRazon", entidad.NombreRazon)
		listaParametros.Add("@pNombreComercial", entidad.NombreComercial)
		listaParametros.Add("@pTelefono", entidad.Telefono)
		listaParametros.Add("@pMovil", entidad.Movil)
		listaParametros.Add("@pDireccion", entidad.Direccion)
		listaParametros.Add("@pLocalidad", entidad.Localidad)
		listaParametros.Add("@pPostal", entidad.Postal)
		listaParametros.Add("@pProvincia", entidad.Provincia)
		listaParametros.Add("@pCorreo", entidad.Correo)
		listaParametros.Add("@pUsuario", entidad.Usuario)
		listaParametros.Add("@pClave", entidad.Clave)
		listaParametros.Add("@pFormaPago", entidad.FormaPago)
		listaParametros.Add("@pObservaciones", entidad.Observaciones)
		listaParametros.Add("@pFechaAlta", entidad.FechaAlta)
		listaParametros.Add("@pFechaModificacion", entidad.FechaModificacion)
		listaParametros.Add("@pActivo", entidad.Activo)
		listaParametros.Add("@pTitularExtra", entidad.TitularExtra)
		listaParametros.Add("@pTipoPVP", entidad.TipoPVP)
		listaParametros.Add("@pDescuento", entidad.Descuento)
		listaParametros.Add("@pAnticipoDebe", entidad.AnticipoDebe)
		listaParametros.Add("@pAnticipoHaber", entidad.AnticipoHaber)
		listaParametros.Add("@pAlerta", entidad.Alerta)
		listaParametros.Add("@pIdAppVinculada", entidad.IdAppVinculada)
		listaParametros.Add("@pIdUsuario", localUsuarioId)
		listaParametros.Add("@pImporteFacturado", entidad.ImporteFacturado)
		listaParametros.Add("@pImporteCobrado", entidad.ImporteCobrado)
		listaParametros.Add("@pImportePendiente", entidad.ImportePendiente)

		respComando = EjecutarComando(True, "")

		If respComando > 0 Then
			' entidad.Id is overwritten with the command's result even when conId was given.
			entidad.Id = respComando
			Return True
		Else
			Return False
		End If
	End Function
	''' <summary>
	''' SET list for ActualizarFiliacion, limited to the NIF, name and contact and address fields.
	''' </summary>
	Private ReadOnly camposValoresFiliacion As String = "Nif=@pNif, NombreRazon=@pNombreRazon, Telefono=@pTelefono" & _
										   ", Movil=@pMovil, Direccion=@pDireccion, Localidad=@pLocalidad, Postal=@pPostal" & _
										   ", Provincia=@pProvincia, Correo=@pCorreo"
	''' <summary>
	''' Updates the identification and contact fields of the row with eCliente.Id from the entity
	''' passed in, without touching entidad or nifOld.
	''' </summary>
	Public Function ActualizarFiliacion(eCliente As ClassEntidadCliente) As Boolean
		comandoSql = $"UPDATE CLIENTES SET {camposValoresFiliacion} WHERE Id=@pId"
		listaParametros = New Dictionary(Of String, Object)

		listaParametros.Add("@pNif", eCliente.Nif)
		listaParametros.Add("@pNombreRazon", eCliente.NombreRazon)
		listaParametros.Add("@pTelefono", eCliente.Telefono)
		listaParametros.Add("@pMovil", eCliente.Movil)

		listaParametros.Add("@pDireccion", eCliente.Direccion)
		listaParametros.Add("@pLocalidad", eCliente.Localidad)
		listaParametros.Add("@pPostal", eCliente.Postal)
		listaParametros.Add("@pProvincia", eCliente.Provincia)
		listaParametros.Add("@pCorreo", eCliente.Correo)

		listaParametros.Add("@pId", eCliente.Id)

		respComando = EjecutarComando(False, "")

		If respComando > 0 Then
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Deletes every row of nombreTabla and, when compactar is True, copies the database file and
	''' starts the compactor utility on it.
	''' </summary>
	Public Function VaciarTabla(ByVal nombreTabla As String, ByVal compactar As Boolean) As Boolean

		' Doubling any closing bracket keeps the name inside the quoted identifier, so "A]B"
		' becomes [A]]B].
		comandoSql = $"DELETE * FROM [{Replace(nombreTabla, "]", "]]")}]"

		respComando = EjecutarComando(False, "")
		' Zero rows deleted still counts as success, so an empty table returns True.
		If respComando >= 0 Then

			If compactar Then
				'Hacemos copia de seguridad
				Dim nombreBase As String = WeekdayName(Weekday(Now, FirstDayOfWeek.Monday), False, FirstDayOfWeek.Monday) & "_" & nombreBBDD

				' The backup is made before the compactor starts, so the copy holds the file with
				' the rows already deleted.
				My.Computer.FileSystem.CopyFile(carpetaDatos & nombreBBDD, carpetaBase & nombreBase, True)

				Dim rutaFichero As String = carpetaLanletec & "Utilidades\Compactador2012.exe"
				Dim argumentos As String = ""
				argumentos = "/ruta=" & carpetaDatos
				argumentos += " /basedatos=" & nombreBBDD
				argumentos += " /clave=DEFECTO"
				' Process.Start returns as soon as the utility launches, so True is returned
				' without waiting for compaction to finish.
				Process.Start(rutaFichero, argumentos)
			End If

			Return True

		Else
			Return False
		End If
	End Function

End Class
