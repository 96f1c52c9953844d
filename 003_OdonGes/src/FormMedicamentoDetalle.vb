' Adds or edits one record of the Medicamentos table through a detail form. The caller sets
' EntidadMedicamento before showing the form, and Load copies its values into the controls when Id
' is not zero. ButtonGrabar runs Grabar, which checks the licence condition, validates the name
' and its uniqueness, copies the uppercased control values back into the entity, and then inserts
' or updates. A successful save sets seGrabo, so closing the form refreshes an open
' FormMedicamentos child window. Mensajin shows status text that the timer or a click on the label
' clears.
Imports System.Windows.Forms

Public Class FormMedicamentoDetalle

    Public desplazarForm As Boolean = False 'Para que el formulario se pueda desplazar a cualquier lugar
    ''' <summary>
    ''' Id 0 means a new record. After an insert, Grabar writes the returned id back here, so
    ''' pressing save again on the same form runs the UPDATE branch instead of inserting a second
    ''' row.
    ''' </summary>
    Public Property EntidadMedicamento() As New ClassEntidadMedicamento 'Se transfiere otra entidad medicamento
    ''' <summary>
    ''' Set only after a successful insert or update. The Closing handler reads it to decide whether
    ''' the medications list needs refreshing.
    ''' </summary>
    Public seGrabo As Boolean = False

    Private claseBD As New ClassBD
    Private campos As String = "[Nombre Comercial],RMO,[Modo de Empleo],[Datos TEcnicos],[Otras Caracteristicas],Multibusqueda"


    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        ' Stopping the timer before restarting it gives each new message a full display interval,
        ' rather than letting a tick from an earlier message hide it early.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        ' Color defaults to True, which is red for errors; callers pass False for green success
        ' messages.
        If Color Then
            LabelMensajin.ForeColor = Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = Drawing.Color.GreenYellow
        End If

        LabelMensajin.Visible = True
        TimerMensajin.Enabled = True
    End Sub

    Private Sub PararMensajin()
        TimerMensajin.Enabled = False
        LabelMensajin.Text = ""
        LabelMensajin.Visible = False
    End Sub

    Private Sub TimerMensajin_Tick(sender As System.Object, e As System.EventArgs) Handles TimerMensajin.Tick
        PararMensajin()
    End Sub

    Private Sub LabelMensajin_Click(sender As System.Object, e As System.EventArgs) Handles LabelMensajin.Click
        PararMensajin()
    End Sub

    Private Sub FormMedicamentoDetalle_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Modal instances are pinned to the top-left corner. Others are centred with integer
        ' division, e.g. a 1920-wide screen and an 800-wide form give X = 560.
        If Me.Modal Then
            Me.Left = 0
            Me.Top = 0
        Else
            Dim resolucionVentana As Rectangle = My.Computer.Screen.Bounds
            Dim posX As Integer = (resolucionVentana.Width - Me.Width) \ 2
            Dim posY As Integer = (resolucionVentana.Height - Me.Height) \ 2
            Me.Location = New Drawing.Point(posX, posY)
        End If

        Me.BackColor = My.Settings.ColorFormPrincipal

        ' Only labels that sit directly on the form are recoloured; labels inside containers are
        ' not part of Me.Controls.
        For Each calaje As Control In Me.Controls
            If TypeOf (calaje) Is Label Then
                calaje.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        If Me.EntidadMedicamento.Id = 0 Then 'Nuevo
            ' Index 0 is the entry that Asignaciones maps to Rmo = False, and index 1 maps to
            ' True.
            Me.ComboBoxRMO.SelectedIndex = 0
        Else 'Modificar
            Me.TextBoxNombre.Text = Me.EntidadMedicamento.Nombre
            If Me.EntidadMedicamento.Rmo Then
                Me.ComboBoxRMO.SelectedIndex = 1
            Else
                Me.ComboBoxRMO.SelectedIndex = 0
            End If
            Me.TextBoxEmpleo.Text = Me.EntidadMedicamento.Modo
            Me.TextBoxDatos.Text = Me.EntidadMedicamento.Datos
            Me.TextBoxCaracteristicas.Text = Me.EntidadMedicamento.Caracteristicas
            Me.TextBoxMulti.Text = Me.EntidadMedicamento.Multi
        End If
    End Sub

    Private Sub ButtonCancelar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancelar.Click
        Me.Close()
    End Sub

    Private Sub FormMedicamentoDetalle_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Me.TextBoxNombre.Focus()
    End Sub

    Private Function Comprobaciones() As Boolean
        ' Trimming rejects a name made only of spaces, e.g. "   " has trimmed length 0.
        If Me.TextBoxNombre.Text.Trim.Length = 0 Then
            Mensajin("NOMBRE COMERCIAL OBLIGATORIO")
            Me.TextBoxNombre.Focus()
            Return False
        End If

        'Compruebo duplicidades
        claseBD.listaParametros = New Dictionary(Of String, Object)
        If Me.EntidadMedicamento.Id = 0 Then 'Nuevo
            claseBD.comandoSql = "SELECT COUNT(Id_medicamento) FROM Medicamentos WHERE [Nombre Comercial]=@p1"
            claseBD.listaParametros.Add("@p1", Me.TextBoxNombre.Text)
        Else 'Modificando
            ' When editing, the record's own id is excluded, so saving a record under its
            ' unchanged name does not count as a duplicate of itself.
            claseBD.comandoSql = "SELECT COUNT(Id_medicamento) FROM Medicamentos WHERE ([Nombre Comercial]=@p1) AND (Id_medicamento<>@p2)"
            claseBD.listaParametros.Add("@p1", Me.TextBoxNombre.Text)
            claseBD.listaParametros.Add("@p2", Me.EntidadMedicamento.Id)
        End If
        claseBD.respEscalar = claseBD.EjecutarEscalar(ccMain, claseBD.comandoSql, claseBD.listaParametros)
        ' A Nothing or non-numeric scalar is treated as "no duplicate", so the check passes
        ' instead of blocking the save.
        If claseBD.respEscalar IsNot Nothing AndAlso IsNumeric(claseBD.respEscalar) AndAlso CInt(claseBD.respEscalar) > 0 Then
            Mensajin("MEDICAMENTO DUPLICADO")
            Me.TextBoxNombre.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub Asignaciones()
        ' All text fields are stored uppercased. Because the duplicate check uses the raw text,
        ' its comparison follows the database's own case rules.
        Me.EntidadMedicamento.Nombre = UCase(Me.TextBoxNombre.Text)
        If Me.ComboBoxRMO.SelectedIndex = 0 Then
            Me.EntidadMedicamento.Rmo = False
        Else
            Me.EntidadMedicamento.Rmo = True
        End If
        Me.EntidadMedicamento.Modo = UCase(Me.TextBoxEmpleo.Text)
        Me.EntidadMedicamento.Datos = UCase(Me.TextBoxDatos.Text)
        Me.EntidadMedicamento.Caracteristicas = UCase(Me.TextBoxCaracteristicas.Text)
        Me.EntidadMedicamento.Multi = UCase(Me.TextBoxMulti.Text)
    End Sub

    Private Sub Grabar()
        ' OrElse short-circuits, so ComprobarLicenciaUso is only called when RegistradoOK is
        ' False.
        If RegistradoOK OrElse ComprobarLicenciaUso() Then
            If Comprobaciones() Then
                Asignaciones()
                If Me.EntidadMedicamento.Id = 0 Then 'Nuevo
                    claseBD.comandoSql = String.Format("INSERT INTO Medicamentos ({0}) VALUES (@p1,@p2,@p3,@p4,@p5,@p6)", Me.campos)
                    claseBD.listaParametros = New Dictionary(Of String, Object)
                    claseBD.listaParametros.Add("@p1", Me.EntidadMedicamento.Nombre)
                    claseBD.listaParametros.Add("@p2", Me.EntidadMedicamento.Rmo)
                    claseBD.listaParametros.Add("@p3", Me.EntidadMedicamento.Modo)
                    claseBD.listaParametros.Add("@p4", Me.EntidadMedicamento.Datos)
                    claseBD.listaParametros.Add("@p5", Me.EntidadMedicamento.Caracteristicas)
                    claseBD.listaParametros.Add("@p6", Me.EntidadMedicamento.Multi)
                    ' True is passed only on insert. A positive result is stored as the new Id;
                    ' zero or less is reported as a failure, and Id stays 0.
                    claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, True)
                    If claseBD.respComando > 0 Then
                        Me.EntidadMedicamento.Id = claseBD.respComando
                        Me.seGrabo = True
                        Mensajin("GRABACIÓN SATISFACTORIA", False)
                    Else
                        Mensajin("EL REGISTRO NO SE GRABÓ")
                    End If
                Else 'Modificando
                    claseBD.comandoSql = "UPDATE Medicamentos SET [Nombre Comercial]=@p1,RMO=@p2,[Modo de Empleo]=@p3,[Datos Tecnicos]=@p4,[Otras Caracteristicas]=@p5,Multibusqueda=@p6 WHERE Id_medicamento=@p7"
                    claseBD.listaParametros = New Dictionary(Of String, Object)
                    claseBD.listaParametros.Add("@p1", Me.EntidadMedicamento.Nombre)
                    claseBD.listaParametros.Add("@p2", Me.EntidadMedicamento.Rmo)
                    claseBD.listaParametros.Add("@p3", Me.EntidadMedicamento.Modo)
                    claseBD.listaParametros.Add("@p4", Me.EntidadMedicamento.Datos)
                    claseBD.listaParametros.Add("@p5", Me.EntidadMedicamento.Caracteristicas)
                    claseBD.listaParametros.Add("@p6", Me.EntidadMedicamento.Multi)
                    claseBD.listaParametros.Add("@p7", Me.EntidadMedicamento.Id)
                    ' A positive result is taken as success; anything else leaves seGrabo
                    ' unchanged.
                    claseBD.respComando = claseBD.EjecutarComando(ccMain, claseBD.comandoSql, claseBD.listaParametros, False)
                    If claseBD.respComando > 0 Then
                        Me.seGrabo = True
                        Mensajin("ACTUALIZACIÓN SATISFACTORIA", False)
                    Else
                        Mensajin("EL REGISTRO NO SE ACTUALIZÓ")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ButtonGrabar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' The list is refreshed only when a FormMedicamentos instance is open as an MDI child of
    ''' FormMain; the exact types are compared, and if no such window is found nothing happens.
    ''' </summary>
    Private Sub ActualizarGridMedicamentos()
        Try
            'Si el Formulario FormMedicamentos se está mostrando
            Dim formBuscado As New FormMedicamentos
            Dim formResultado As Form = FormMain.MdiChildren.FirstOrDefault(Function(x) x.GetType = formBuscado.GetType)
            If formResultado IsNot Nothing Then
                CType(formResultado, FormMedicamentos).ActualizarDatos()
            End If
        Catch ex As Exception
            'Informar de Errores
            MsgBox("Error al intentar actualizar los datos de la ventana de consulta de medicamentos", MsgBoxStyle.Critical)
            SalvarError("FormMedicamentoDetalle :: ActualizarGridMedicamentos" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub FormMedicamentoDetalle_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The refresh runs once at close, however many saves happened; a form closed without any
        ' successful save leaves the list untouched.
        If seGrabo Then
            ActualizarGridMedicamentos()
        End If
    End Sub
End Class
