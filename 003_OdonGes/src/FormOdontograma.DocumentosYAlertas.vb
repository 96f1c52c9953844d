' Turns the treatments marked in the odontogram grid into budget or invoice documents for the
' billing program, and keeps the patient's alert indicator current. Both document buttons first
' call ComprobacionesAntesLevantarDocumento. It requires the billing link and a holder with an
' account: the patient if adult, or the tutor if the patient is a minor. ObtenerDatosPaciente
' loads a PACIENTES row into Epaciente or Etutor and fills the matching alert table, and for the
' patient it also sets pacienteMenor, so the patient must be loaded before the checks or the alert
' display read those fields. After an invoice is saved, treatments whose code is on it are linked
' to it in storage and in the cached history, and the grid is rebuilt.
Imports GesFacProMini

Partial Public Class FormOdontograma
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows "HAY ALERTAS" or "SIN ALERTAS". Clicking it opens the alert editor, and TimerAlertas
    ''' blinks it by swapping its text colour.
    ''' </summary>
    Friend WithEvents LabelAlertas As System.Windows.Forms.Label
    Friend WithEvents TimerAlertas As System.Windows.Forms.Timer

    ''' <summary>
    ''' The loaded patient's four alert texts under keys 1 to 4, rebuilt by each patient load.
    ''' PresentarAlertas loops over it, so it must be loaded before that method runs.
    ''' </summary>
    Private pacienteAlertas As Hashtable
    ''' <summary>
    ''' True when the patient's age from the birth date is under 18. It decides whether the patient
    ''' or the tutor holds the document; only a patient load sets it.
    ''' </summary>
    Private pacienteMenor As Boolean
    ''' <summary>
    ''' The tutor's four alert texts under keys 1 to 4. Only key 1 is shown to the user before a
    ''' document.
    ''' </summary>
    Private tutorAlertas As Hashtable

    ''' <summary>
    ''' Counts blink ticks; it is reset to 0 when the blinking stops.
    ''' </summary>
    Private contadorParaAlertas As Integer

    ''' <summary>
    ''' Copies the rows with "pre" checked into a table shaped like tlineasTraspaso and opens the
    ''' budget dialog with the holder's data. If the dialog saves, the "pre" marks are cleared.
    ''' Unlike invoicing there is no id_documento filter, so treatments already tied to a document
    ''' can still be budgeted.
    ''' </summary>
    Private Sub BtnPresupuestar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPresupuestar.Click
        ' The checks may open a patient card and reload data; any failure stops here before the
        ' cursor changes.
        If Not ComprobacionesAntesLevantarDocumento() Then
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Dim tlineas As DataTable = New DataTable
        Using tlineas
            ' Clone copies only the columns, not the rows, so the table starts empty with the
            ' structure the billing dialog receives.
            tlineas = tlineasTraspaso.Clone
            Dim nLinea As DataRow = Nothing
            For Each FilaDGV As DataGridViewRow In DGV.Rows
                If CBool(FilaDGV.Cells("pre").Value) Then
                    nLinea = tlineas.NewRow
                    nLinea("id_tratamiento") = FilaDGV.Cells("id_tratamiento").Value
                    nLinea("codigo") = FilaDGV.Cells("codigo").Value
                    nLinea("subgrupo") = FilaDGV.Cells("subgrupo").Value
                    nLinea("c_medico") = FilaDGV.Cells("c_medico").Value
                    nLinea("pieza") = FilaDGV.Cells("pieza").Value
                    nLinea("fase") = FilaDGV.Cells("fase").Value
                    tlineas.Rows.Add(nLinea)
                End If
            Next
            ' With nothing marked, no dialog opens and the user gets a message instead.
            If tlineas.Rows.Count > 0 Then
                Dim fdp As FormDPresupuesto = New GesFacProMini.FormDPresupuesto
                ' An adult patient is the holder. For a minor the tutor is the holder, and the
                ' checks just loaded the tutor into Etutor.
                If Not pacienteMenor Then
                    With fdp.eTitularDesdeVinculada
                        .Id = Epaciente.PacienteCuentaId
                        .Nif = Epaciente.PacienteNif
                        ' The holder name is surname, a space, then first name.
                        .NombreRazon = Epaciente.PacienteApellidos & " " & Epaciente.PacienteNombre
                        .Telefono = Epaciente.PacienteTelefono
                        .Movil = Epaciente.PacienteMovil
                        .Direccion = Epaciente.PacienteDireccion
                        .Localidad = Epaciente.PacienteLocalidad
                        .Postal = Epaciente.PacienteCpostal
                        .Provincia = Epaciente.PacienteProvincia
                        .Correo = Epaciente.PacienteCorreoE
                    End With
                Else
                    With fdp.eTitularDesdeVinculada
                        .Id = Etutor.PacienteCuentaId
                        .Nif = Etutor.PacienteNif
                        .NombreRazon = Etutor.PacienteApellidos & " " & Etutor.PacienteNombre
                        .Telefono = Etutor.PacienteTelefono
                        .Movil = Etutor.PacienteMovil
                        .Direccion = Etutor.PacienteDireccion
                        .Localidad = Etutor.PacienteLocalidad
                        .Postal = Etutor.PacienteCpostal
                        .Provincia = Etutor.PacienteProvincia
                        .Correo = Etutor.PacienteCorreoE
                    End With
                    ' For minors, the public notes name the patient, so a document addressed to
                    ' the tutor still shows who was treated.
                    fdp.cPresupuesto.entidad.NotasPublicas = String.Format("CONSULTA A PACIENTE MENOR: {0}", Paciente)
                End If
                fdp.cPresupuesto.entidad.IdUsuario = UsuarioApp.Id
                fdp.cPresupuesto.entidad.LineasTratamientos = New DataTable
                fdp.cPresupuesto.entidad.LineasTratamientos = tlineas
                fdp.ShowDialog()
                ' An Id above 0 is taken as a saved budget. On cancel the "pre" marks stay, so the
                ' same selection can be retried.
                If fdp.cPresupuesto.entidad.Id > 0 Then
                    For Each FilaDGV As DataGridViewRow In DGV.Rows
                        If CBool(FilaDGV.Cells("pre").Value) Then
                            FilaDGV.Cells("pre").Value = False
                        End If
                    Next
                End If
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here.
                fdp.Dispose()
            Else
                Mensajin("NO HAY TRATAMIENTOS MARCADOS PARA PRESUPUESTAR", True)
            End If
        End Using
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True only when a document may be raised. It checks the billing link first; for a
    ''' minor it then checks the tutor is assigned, loads and has an account; for an adult it checks
    ''' the patient account. Every path that offers to open a card returns False even after the card
    ''' is saved, so the user must press the button again. By then the reloaded data lets the next
    ''' attempt pass.
    ''' </summary>
    Private Function ComprobacionesAntesLevantarDocumento() As Boolean
        If Not facturacionPresente Then
            Beep()
            Mensajin("NO EXISTE VINCULACIÓN CON EL PROGRAMA DE FACTURACIÓN", True)
            Return False
        End If
        If pacienteMenor Then
            ' A TutorId of 0 means no tutor is assigned.
            If Epaciente.PacienteTutorId = 0 Then
                If MessageBox.Show("El paciente es menor y no tiene asignado un tutor." & vbNewLine & "¿Desea asociarle uno ahora?", "Paciente menor sin tutor", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim formPaciente As FormPaciente
                    Cursor = Cursors.WaitCursor
                    ' Opens the patient's own card in capture mode, located through PacienteCp, so
                    ' a tutor can be assigned there.
                    formPaciente = New FormPaciente With {.Name = String.Format("Paciente{0}", PacienteId.ToString)}
                    formPaciente.ClasePaciente.EntidadPaciente.PacienteCp = PacienteId
                    formPaciente.desplazarForm = True
                    formPaciente.ModoCaptura = True
                    formPaciente.ShowDialog()
                    ' Reloads only when the card saved, so TutorId and pacienteMenor are current
                    ' on the next attempt.
                    If formPaciente.SeGrabo Then
                        ObtenerDatosPaciente(PacienteId, "PACIENTE")
                    End If
                    Cursor = Cursors.Default
                Else
                    Mensajin("EL PACIENTE ES MENOR Y NO TIENE ASIGNADO TUTOR", True)
                End If
                Return False
            Else
                Cursor = Cursors.WaitCursor
                ' Loads the tutor fresh on every check. It returns False when no PACIENTES row has
                ' the tutor's id, and that blocks the document.
                If ObtenerDatosPaciente(Epaciente.PacienteTutorId, "TUTOR") Then
                    ' Only the tutor's first alert is shown, as an administrative warning; it
                    ' informs and does not block.
                    If Not String.IsNullOrEmpty(tutorAlertas(1)) Then
                        MessageBox.Show(String.Format("El tutor del paciente menor {0}, tiene la siguiente alerta administrativa." & vbNewLine & "{1}", Paciente, tutorAlertas(1)), "ALERTA TITULAR FACTURA", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    Cursor = Cursors.Default
                    Return False
                End If
            End If
            Cursor = Cursors.Default
            ' Runs only after the tutor loaded; an account id of 0 means the tutor has no account
            ' and cannot hold the document.
            If Etutor.PacienteCuentaId = 0 Then
                If MessageBox.Show("El tutor del paciente menor no tiene asociada en su ficha una cuenta contable." & vbNewLine & "¿Desea asociarle una ahora?", "Tutor sin cuenta contable", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim formPaciente As FormPaciente
                    Cursor = Cursors.WaitCursor
                    formPaciente = New FormPaciente With {.Name = String.Format("Paciente{0}", Epaciente.PacienteTutorId.ToString)}
                    formPaciente.ClasePaciente.EntidadPaciente.PacienteCp = Epaciente.PacienteTutorId
                    formPaciente.desplazarForm = True
                    formPaciente.ModoCaptura = True
                    formPaciente.ShowDialog()
                    If formPaciente.SeGrabo Then
                        ' Reloads the tutor so Etutor.PacienteCuentaId holds the new account on
                        ' the next attempt.
                        ObtenerDatosPaciente(Epaciente.PacienteTutorId, "TUTOR")
                    End If
                    Cursor = Cursors.Default
                Else
                    Mensajin("EL TUTOR DEL PACIENTE MENOR NO TIENE CUENTA CONTABLE ASOCIADA EN SU FICHA", True)
                End If
                Return False
            End If
        Else
            ' For an adult only the patient's own account is needed.
            If Epaciente.PacienteCuentaId = 0 Then
                If MessageBox.Show("El paciente no tiene asociada en su ficha una cuenta contable." & vbNewLine & "¿Desea asociarle una ahora?", "Paciente sin cuenta contable", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Dim formPaciente As FormPaciente
                    Cursor = Cursors.WaitCursor
                    formPaciente = New FormPaciente With {.Name = String.Format("Paciente{0}", PacienteId.ToString)}
                    formPaciente.ClasePaciente.EntidadPaciente.PacienteCp = PacienteId
                    formPaciente.desplazarForm = True
                    formPaciente.ModoCaptura = True
                    formPaciente.ShowDialog()
                    If formPaciente.SeGrabo Then
                        ObtenerDatosPaciente(PacienteId, "PACIENTE")
                    End If
                    Cursor = Cursors.Default
                Else
                    Mensajin("EL PACIENTE NO TIENE CUENTA CONTABLE ASOCIADA EN SU FICHA", True)
                End If
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Works like the budget button, but takes only rows with "fac" checked and id_documento 0.
    ''' After a save it marks treatments whose code is on the invoice lines, links them to the
    ''' invoice and rebuilds the grid. Any exception is shown and logged, and the cursor is reset
    ''' after the Try in every case.
    ''' </summary>
    Private Sub BtnFacturar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFacturar.Click
        Try
            If Not ComprobacionesAntesLevantarDocumento() Then
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            Dim tlineas As DataTable = New DataTable
            Using tlineas
                tlineas = tlineasTraspaso.Clone
                Dim nLinea As DataRow = Nothing
                For Each FilaDGV As DataGridViewRow In DGV.Rows
                    ' A non-zero id_documento means the treatment is already tied to a document,
                    ' so it is skipped and each treatment reaches one invoice at most.
                    If CBool(FilaDGV.Cells("fac").Value) And CInt(FilaDGV.Cells("id_documento").Value) = 0 Then
                        nLinea = tlineas.NewRow
                        nLinea("id_tratamiento") = FilaDGV.Cells("id_tratamiento").Value
                        nLinea("codigo") = FilaDGV.Cells("codigo").Value
                        nLinea("subgrupo") = FilaDGV.Cells("subgrupo").Value
                        nLinea("c_medico") = FilaDGV.Cells("c_medico").Value
                        nLinea("pieza") = FilaDGV.Cells("pieza").Value
                        nLinea("fase") = FilaDGV.Cells("fase").Value
                        ' Every line starts unmarked and becomes True only through the code match
                        ' below; the column comes from the tlineasTraspaso schema.
                        nLinea("facturado") = False
                        tlineas.Rows.Add(nLinea)
                    End If
                Next
                If tlineas.Rows.Count > 0 Then
                    Dim ffa As FormDFactura = New GesFacProMini.FormDFactura
                    ffa.quienLlama = "GESFACPROMINI"
                    If Not pacienteMenor Then
                        With ffa.eTitularDesdeVinculada
                            .Id = Epaciente.PacienteCuentaId
                            .Nif = Epaciente.PacienteNif
                            .NombreRazon = Epaciente.PacienteApellidos & " " & Epaciente.PacienteNombre
                            .Telefono = Epaciente.PacienteTelefono
                            .Movil = Epaciente.PacienteMovil
                            .Direccion = Epaciente.PacienteDireccion
                            .Localidad = Epaciente.PacienteLocalidad
                            .Postal = Epaciente.PacienteCpostal
                            .Provincia = Epaciente.PacienteProvincia
                            .Correo = Epaciente.PacienteCorreoE
                        End With
                    Else
                        With ffa.eTitularDesdeVinculada
                            .Id = Etutor.PacienteCuentaId
                            .Nif = Etutor.PacienteNif
                            .NombreRazon = Etutor.PacienteApellidos & " " & Etutor.PacienteNombre
                            .Telefono = Etutor.PacienteTelefono
                            .Movil = Etutor.PacienteMovil
                            .Direccion = Etutor.PacienteDireccion
                            .Localidad = Etutor.PacienteLocalidad
                            .Postal = Etutor.PacienteCpostal
                            .Provincia = Etutor.PacienteProvincia
                            .Correo = Etutor.PacienteCorreoE
                        End With
                        ffa.cFactura.entidad.NotasPublicas = String.Format("CONSULTA A PACIENTE MENOR: {0}", Paciente)
                    End If
                    ffa.cFactura.entidad.IdUsuario = UsuarioApp.Id
                    ' Only the invoice sets IdOperario, from TitularId; the budget leaves it
                    ' unset.
                    ffa.cFactura.entidad.IdOperario = TitularId
                    ffa.cFactura.entidad.LineasTratamientos = New DataTable
                    ffa.cFactura.entidad.LineasTratamientos = tlineas
                    ffa.ShowDialog()
                    If ffa.cFactura.entidad.Id > 0 Then
                        'para saber si los tratamientos se facturaron
                        Dim drLinea As DataRow = Nothing
                        ' Invoice lines are matched to treatments by code. The invoice may hold the
                        ' same code twice, when repeated items are not grouped. Two marked treatments
                        ' with the same code both match one invoice line with that code.
                        ' A treatment counts as invoiced only if its code is still among the
                        ' invoice lines after the dialog closes. Lines the user removed there stay
                        ' unmarked and can be invoiced later.
                        For Each drTratamiento As DataRow In tlineas.Rows
                            drLinea = Nothing
                            For Each drDoc As DataRow In ffa.cFactura.entidad.LineasDocumento.Rows
                                ' Deleted rows are skipped because reading fields of a deleted
                                ' DataRow throws. Codes are compared as strings: treatments "A"
                                ' and "A" against one invoice line "A" are both marked.
                                If drDoc.RowState <> DataRowState.Deleted AndAlso drDoc("Codigo").ToString = drTratamiento("codigo").ToString Then
                                    drLinea = drDoc
                                    Exit For
                                End If
                            Next
                            If drLinea IsNot Nothing Then
                                drTratamiento("facturado") = True
                            End If
                        Next
                        ' Collects the ids of matched treatments only. If none matched, nothing is
                        ' written and the grid is left as it was.
                        Dim Ods As ClassOdontograma = New ClassOdontograma
                        Dim tratamientos As List(Of Integer) = New List(Of Integer)
                        For Each drTratamiento As DataRow In tlineas.Rows
                            If drTratamiento("facturado") Then
                                tratamientos.Add(drTratamiento("id_tratamiento"))
                            End If
                        Next
                        If Not tratamientos.Count = 0 Then
                            ' The cache and grid change only when this returns True. If it returns
                            ' False, the invoice exists, but the treatments are not updated here.
                            If Ods.ActualizaTratamientosFacturados(tratamientos, ffa.cFactura.entidad.Id) Then
                                For Each drTratamiento As DataRow In tlineas.Rows
                                    If drTratamiento("facturado") Then
                                        'Actualizamos el histórico del paciente con el documento
                                        drLinea = claseBD.dsBD.Tables("HISTORICO_PACIENTE").Rows.Find(drTratamiento("id_tratamiento"))
                                        If drLinea IsNot Nothing Then
                                            drLinea("Id_documento") = ffa.cFactura.entidad.Id
                                        End If
                                    End If
                                Next
                                ' Rebuilds the grid after the cache change so the linked
                                ' treatments show their new state.
                                GenerarContenidoDGV(0)
                                LLenarDGV()
                            End If
                        End If
                    End If
                    ffa.Dispose()
                Else
                    Mensajin("NO HAY TRATAMIENTOS MARCADOS PARA FACTURAR", True)
                End If
            End Using
        Catch ex As Exception
            ' Failures in the checks, the dialog or the updates all land here; the message is
            ' shown and logged with the method's name.
            MsgBox("Se ha producido un error." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            SalvarError("FormOdontograma->BtnFacturar_Click" & vbNewLine & ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads one PACIENTES row by cp through a parameter and copies its 17 columns into Epaciente
    ''' when quien is "PACIENTE", or into Etutor for any other value. It returns False when no row
    ''' is found, and then leaves both entities and alert tables untouched.
    ''' </summary>
    Private Function ObtenerDatosPaciente(ByVal id As Integer, ByVal quien As String) As Boolean
        Dim Campos As String = ""
        ' The same column list serves both branches, so the patient and the tutor are filled
        ' alike.
        Campos = "NIF,Apellidos,Nombre,Telefono,Movil,Direccion,Localidad,CPostal,Provincia,CorreoE,FechaN,Alerta1,Alerta2,Alerta3,Alerta4,TutorId,CuentaId"
        claseBD.comandoSql = String.Format("SELECT {0} FROM PACIENTES WHERE cp=@P_cp", Campos)
        claseBD.listaParametros = New Dictionary(Of String, Object)
        claseBD.listaParametros.Add("@P_cp", id)
        claseBD.drRegistro = claseBD.ObtenerRegistro(ccMain, claseBD.comandoSql, claseBD.listaParametros)
        If claseBD.drRegistro IsNot Nothing Then
            If quien = "PACIENTE" Then
                Epaciente = New ClassEntidadPaciente
                With Epaciente
                    .PacienteNif = claseBD.drRegistro("NIF")
                    .PacienteApellidos = claseBD.drRegistro("Apellidos")
                    .PacienteNombre = claseBD.drRegistro("Nombre")
                    .PacienteTelefono = claseBD.drRegistro("Telefono")
                    .PacienteMovil = claseBD.drRegistro("Movil")
                    .PacienteDireccion = claseBD.drRegistro("Direccion")
                    .PacienteLocalidad = claseBD.drRegistro("Localidad")
                    .PacienteCpostal = claseBD.drRegistro("CPostal")
                    .PacienteProvincia = claseBD.drRegistro("Provincia")
                    .PacienteCorreoE = claseBD.drRegistro("CorreoE")
                    .PacienteFechaN = claseBD.drRegistro("FechaN")
                    .PacienteAlerta1 = claseBD.drRegistro("Alerta1")
                    .PacienteAlerta2 = claseBD.drRegistro("Alerta2")
                    .PacienteAlerta3 = claseBD.drRegistro("Alerta3")
                    .PacienteAlerta4 = claseBD.drRegistro("Alerta4")
                    .PacienteTutorId = claseBD.drRegistro("TutorId")
                    .PacienteCuentaId = claseBD.drRegistro("CuentaId")
                End With
                ' A new table per load, so alerts from a previous patient do not stay behind.
                pacienteAlertas = New Hashtable
                With pacienteAlertas
                    .Add(1, Epaciente.PacienteAlerta1)
                    .Add(2, Epaciente.PacienteAlerta2)
                    .Add(3, Epaciente.PacienteAlerta3)
                    .Add(4, Epaciente.PacienteAlerta4)
                End With
                ' The age is worked out from the birth date's short date text. For example, an age
                ' of 17 marks a minor and 18 does not.
                If calculaEdad(Epaciente.PacienteFechaN.ToShortDateString) < 18 Then
                    pacienteMenor = True
                Else
                    pacienteMenor = False
                End If
            Else
                ' A tutor load never changes pacienteMenor, so a patient's minor status comes from
                ' the patient's own birth date.
                Etutor = New ClassEntidadPaciente
                With Etutor
                    .PacienteNif = claseBD.drRegistro("NIF")
                    .PacienteApellidos = claseBD.drRegistro("Apellidos")
                    .PacienteNombre = claseBD.drRegistro("Nombre")
                    .PacienteTelefono = claseBD.drRegistro("Telefono")
                    .PacienteMovil = claseBD.drRegistro("Movil")
                    .PacienteDireccion = claseBD.drRegistro("Direccion")
                    .PacienteLocalidad = claseBD.drRegistro("Localidad")
                    .PacienteCpostal = claseBD.drRegistro("CPostal")
                    .PacienteProvincia = claseBD.drRegistro("Provincia")
                    .PacienteCorreoE = claseBD.drRegistro("CorreoE")
                    .PacienteFechaN = claseBD.drRegistro("FechaN")
                    .PacienteAlerta1 = claseBD.drRegistro("Alerta1")
                    .PacienteAlerta2 = claseBD.drRegistro("Alerta2")
                    .PacienteAlerta3 = claseBD.drRegistro("Alerta3")
                    .PacienteAlerta4 = claseBD.drRegistro("Alerta4")
                    .PacienteTutorId = claseBD.drRegistro("TutorId")
                    .PacienteCuentaId = claseBD.drRegistro("CuentaId")
                End With
                tutorAlertas = New Hashtable
                With tutorAlertas
                    .Add(1, Etutor.PacienteAlerta1)
                    .Add(2, Etutor.PacienteAlerta2)
                    .Add(3, Etutor.PacienteAlerta3)
                    .Add(4, Etutor.PacienteAlerta4)
                End With
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Prints only when the grid has rows, with a 40 margin on every side, a row height factor of 1
    ''' and a title naming the patient.
    ''' </summary>
    Private Sub BtnImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnImprimir.Click
        If DGV.Rows.Count > 0 Then
            ClasePrintDGV.MargenIzquierdo = 40
            ClasePrintDGV.MargenSuperior = 40
            ClasePrintDGV.MargenDerecho = 40
            ClasePrintDGV.MargenInferior = 40
            ClasePrintDGV.FactorHeightFilas = 1
            ClasePrintDGV.ImprimirDataGridView(Me.DGV, "Tratamientos de: " & Paciente, False, "FECHA@TRATAMIENTO@P@OBSERVACIONES")
        End If
    End Sub

    Private Sub BtnRecetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRecetas.Click
        ' The prescription form gets the id, the name, the NIF and the birth year as text, so
        ' Epaciente must already be loaded.
        Dim formReceta = New FormReceta With {.pacienteId = PacienteId, .pacienteNombre = Paciente, .pacienteDni = Epaciente.PacienteNif, .pacienteAnyoNacimiento = Year(Epaciente.PacienteFechaN).ToString}
        formReceta.ShowDialog()
        formReceta.Dispose()
    End Sub

    ''' <summary>
    ''' Each tick swaps the label between white and black and counts one. Traced from 0, eleven
    ''' ticks toggle it and the twelfth, with the counter at 11, stops the timer, resets the counter
    ''' and redraws the label without the timer.
    ''' </summary>
    Private Sub TimerAlertas_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerAlertas.Tick
        If contadorParaAlertas > 10 Then
            TimerAlertas.Enabled = False
            contadorParaAlertas = 0
            PresentarAlertas(False)
        Else
            ' PresentarAlertas starts the label white, so the first toggle turns it black.
            If LabelAlertas.ForeColor = Color.White Then
                LabelAlertas.ForeColor = Color.Black
            Else
                LabelAlertas.ForeColor = Color.White
            End If
            contadorParaAlertas += 1
        End If
    End Sub

    ''' <summary>
    ''' Shows "HAY ALERTAS" when any of the patient's four alerts is non-empty. With temporizador
    ''' True it also starts or stops the blinking. The timer passes False so that its final redraw
    ''' does not start the blinking again.
    ''' </summary>
    Private Sub PresentarAlertas(Optional ByRef temporizador As Boolean = True)
        Dim hayAlertas As Boolean = False
        For Each al As DictionaryEntry In pacienteAlertas
            ' An alert that is null or empty counts as no alert; the first non-empty one ends the
            ' loop.
            If Not String.IsNullOrEmpty(al.Value) Then
                hayAlertas = True
                Exit For
            End If
        Next
        If hayAlertas Then
            LabelAlertas.ForeColor = Color.White
            LabelAlertas.Text = "HAY ALERTAS"
            If temporizador Then
                TimerAlertas.Enabled = True
            End If
        Else
            LabelAlertas.ForeColor = Color.Black
            LabelAlertas.Text = "SIN ALERTAS"
            If temporizador Then
                TimerAlertas.Enabled = False
            End If
        End If
    End Sub

    Private Sub LabelAlertas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelAlertas.Click
        Cursor = Cursors.WaitCursor
        ' Opens the alert editor with the patient's alert table and identity. modo is set to
        ' False.
        Dim formPacAlertas As New FormPacienteAlertas With {.pacienteCp = PacienteId, .pacienteNombre = Paciente, .htAlertas = pacienteAlertas, .modo = False}
        formPacAlertas.ShowDialog()
        ' Redraws the label and restarts the blinking only when the editor saved.
        If formPacAlertas.seGrabo Then
            PresentarAlertas()
        End If
        formPacAlertas.Dispose()
        Cursor = Cursors.Default
    End Sub

    Private Sub FormOdontograma_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Runs on Shown, once the form is displayed, so the patient label's width at that moment
        ' places the alert label 20 pixels to its right.
        Me.LabelAlertas.Left = Me.LabelPaciente.Left + Me.LabelPaciente.Width + 20
    End Sub

End Class
