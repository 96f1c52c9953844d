Imports System.IO
Public Class FormGesDocDetalle
    ''' <summary>
    ''' Id 0 means a new entry and Grabar inserts; a value above 0 means an existing row is edited
    ''' and Grabar updates.
    ''' </summary>
    Property Id As Integer = 0
    ''' <summary>
    ''' The string round trip keeps only the date part, so the time of day is midnight.
    ''' </summary>
    Property Fecha As Date = Now.ToShortDateString
    Property PacienteId As Integer = 0
    Property PacienteNombre As String = ""
    Property TipoId As Integer = 0
    Property Nota As String = ""
    Property Extension As String = ""
    Property Archivo As String = ""

    Private actualizarDocumentos As Boolean = False 'Indica la necesidad de actualizar los documentos en el form maestro
    Private hayCambios As Boolean = False

#Region "Mensajín"
    Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)
        ' Disabling before re-enabling restarts the full 10 second interval, so a new message is
        ' not cut short by the previous one's timer.
        TimerMensajin.Enabled = False
        LabelMensajin.Text = Mensaje
        ' True shows red for errors; False shows green for success.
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
#End Region

#Region "Form"
    Private Sub FormGesDocDetalle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Posición y tamaño-----------------------------------------------------

        Me.Left = 0
        ' The form always opens at the top-left corner of the screen.
        Me.Top = 0
        '-----------------------------------------------------------------------------------------------------------

        'Colores---------------------------------------------------------------
        Me.BackColor = My.Settings.ColorFormPrincipal
        'Label
        For Each ctl As Control In Me.Controls
            'Si el control es un label
            If TypeOf ctl Is Label Then ctl.ForeColor = My.Settings.ColorLabelPrincipal
        Next
        '-----------------------------------------------------------------------------------------------------------

        'Combos-----------------------------------------------------------------------------------------------------
        'Forma de llenado con Binding Source
        ComboBoxTipo.DataSource = New BindingSource(dicTiposDocumentos, Nothing)
        ' The items are the dictionary's KeyValuePair(Of Integer, String) entries, which is why
        ' SelectedItem is read as one in ButtonGrabar_Click.
        ComboBoxTipo.DisplayMember = "Value"
        ComboBoxTipo.ValueMember = "Key"
        '-----------------------------------------------------------------------------------------------------------

        'Fecha------------------------------------------------------------------------------------------------------
        LabelFecha.Text = Fecha.ToShortDateString
        '-----------------------------------------------------------------------------------------------------------

        'Paciente---------------------------------------------------------------------------------------------------
        'Como estamos dentro del paciente y aquí no se puede cambiar de paciente mostramos el nombre de este
        LabelPaciente.Text = PacienteNombre
        '-----------------------------------------------------------------------------------------------------------

        'Detalle----------------------------------------------------------------------------------------------------
        If Id > 0 Then 'Estamos editando
            ComboBoxTipo.SelectedValue = TipoId
            ' Setting the note here fires TextChanged and sets hayCambios, which is why Load
            ' resets it at the end.
            TextBoxNota.Text = Nota
            LabelArchivo.Text = Archivo
        Else
            ComboBoxTipo.SelectedValue = 0

            'Label del archivo
            LabelArchivo.Text = ""
        End If
        '-----------------------------------------------------------------------------------------------------------

        LabelDocSeleccionado.Text = ""

        'Ponemos a falso la variable hayCambios
        hayCambios = False
    End Sub
    Private Sub ButtonCancelar_Click(sender As Object, e As EventArgs) Handles ButtonCancelar.Click
        ' Closing never saves or asks. Anything not saved with Grabar is discarded.
        Me.Close() 'El evento form closing se encarga de determinar que hacer al cerrar
    End Sub
    Private Sub ButtonSeleccionarDoc_Click(sender As Object, e As EventArgs) Handles ButtonSeleccionarDoc.Click
        ' The chosen path is kept only in LabelDocSeleccionado, and Grabar reads it back from
        ' there.
        If Ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            LabelDocSeleccionado.Text = Ofd.FileName

            'Hubo cambios
            hayCambios = True
        End If
    End Sub
    Private Sub ButtonGrabar_Click(sender As Object, e As EventArgs) Handles ButtonGrabar.Click
        'Ponemos el cursor de espera
        Me.Cursor = Cursors.WaitCursor

        'Deshabilitamos el botón de grabar para asegurarnos de que no daremos doble click
        ButtonGrabar.Enabled = False

        'Cogemos la ruta del documento
        Dim rutaFichero As String = LabelDocSeleccionado.Text

        'Obtenemos la extesión del archivo
        Dim ext As String = Path.GetExtension(rutaFichero)

        'Comprobamos si tenemos documento seleccionado; tabién nos aseguramos de obtener todo el nombre
        If Id = 0 AndAlso String.IsNullOrEmpty(rutaFichero) Then
            ' Only a new entry needs a file. When editing, an empty path keeps the stored file and
            ' saves just type and note.
            Mensajin("FALTA DOCUMENTO", True)

            'Devolvemos el cursor a su estado normal
            Me.Cursor = Cursors.Default

            'Habilitamos el botón
            ButtonGrabar.Enabled = True

            'Finalizamos la ejecución
            Exit Sub
        End If

        Dim cBD As New ClassBD

        'Necesitamos el tipo actual para obtener los valores de la otra manera tenemos Keyvaluepair(Of Integer, System.Windows.Forms.Control
        Dim kvp As KeyValuePair(Of Integer, String) = ComboBoxTipo.SelectedItem

        If Id = 0 Then 'Insertamos

            'Insertamos el documento
            cBD.comandoSql = "INSERT INTO GESTION_DOCUMENTAL (Fecha,PacienteId,TipoId,Nota,Extension) VALUES (@p1,@p2,@p3,@p4,@p5)"

            cBD.listaParametros = New Dictionary(Of String, Object)()
            cBD.listaParametros.Add("@p1", Me.Fecha)
            cBD.listaParametros.Add("@p2", Me.PacienteId)
            cBD.listaParametros.Add("@p3", kvp.Key)
            cBD.listaParametros.Add("@p4", Me.TextBoxNota.Text)
            cBD.listaParametros.Add("@p5", ext)

            ' With the last argument True the result is taken as the new row's Id. It is used as
            ' the record Id, in the file name and in the delete below, and a value of 0 or less
            ' counts as failure.
            cBD.respComando = cBD.EjecutarComando(ccMain, cBD.comandoSql, cBD.listaParametros, True)

            ' When the insert does not return a positive value, nothing else happens: no message
            ' is shown and the button is re-enabled below.
            If cBD.respComando > 0 Then 'No hay error

                'Intentaremos importar el documento
                Dim error_ As Boolean = False 'A falso esperando error; ya lo controlaremos si hubiese error

                'Nombre del documento a importar
                Dim nombreDoc As String = String.Format("doc_{0}_{1}_{2}", PacienteNombre.Replace(" ", ""), Me.PacienteId, cBD.respComando)

                'Si tenemos extensión podemos importar el documento; si no tenemos extensión lo que habremos añadido es una nota
                If Not String.IsNullOrEmpty(ext) Then
                    Try
                        FileCopy(rutaFichero, String.Format("{0}\{1}{2}", carpetaDatos & "Documentos", nombreDoc, ext))
                    Catch ex As Exception
                        'Indicamos que hubo error
                        error_ = True

                        'Salvamos un error
                        SalvarError(ex.Message)

                        Mensajin("ERROR AL IMPORTAR DOCUMENTO", True)
                    End Try
                Else
                    ' A path with no extension takes the same route as a failed copy, so the row
                    ' just inserted is removed.
                    error_ = True 'Lo utilizaremos para que se cumpla solo una condicion
                End If

                ' On failure the new row is deleted so no entry is left without its file. Id stays
                ' 0, so the next click inserts again.
                If error_ Then

                    'Eliminamos el registro
                    cBD.comandoSql = "DELETE * FROM GESTION_DOCUMENTAL WHERE Id=@p1"

                    cBD.listaParametros = New Dictionary(Of String, Object)()
                    cBD.listaParametros.Add("@p1", cBD.respComando)

                    cBD.respComando = cBD.EjecutarComando(ccMain, cBD.comandoSql, cBD.listaParametros, False)

                    'No hacemos nada más
                Else
                    'Cogemos el id
                    Id = cBD.respComando
                    Me.Extension = ext

                    'Obligamos actualizar el listado cuando se cierre el formulario
                    Me.actualizarDocumentos = True

                    'Marcamos hayCambios a falso
                    Me.hayCambios = False

                    'Indicamos el nombre del archivo
                    LabelArchivo.Text = nombreDoc

                    Mensajin("GRABACIÓN SATISFACTORIA", False)
                End If
            End If

        Else 'Editamos

            'Evaluamos hayCambios para proceder a grabación
            If hayCambios Then 'Hay algún cambio en el registro

                'Actualizaremos lo que permitidos, sin tener en cuenta posibles correcciones del fichero (tipo o id)
                cBD.comandoSql = "UPDATE GESTION_DOCUMENTAL SET TipoId=@p1,Nota=@p2,Extension=@p3 WHERE Id=@p4"

                cBD.listaParametros = New Dictionary(Of String, Object)()
                cBD.listaParametros.Add("@p1", kvp.Key)
                cBD.listaParametros.Add("@p2", Me.TextBoxNota.Text)
                cBD.listaParametros.Add("@p3", If(String.IsNullOrEmpty(rutaFichero), Me.Extension, ext))
                cBD.listaParametros.Add("@p4", Id)

                cBD.respComando = cBD.EjecutarComando(ccMain, cBD.comandoSql, cBD.listaParametros, False)

                If Not String.IsNullOrEmpty(rutaFichero) Then
                    If cBD.respComando > 0 Then 'No hay error

                        'Intentaremos importar el documento
                        Dim error_ As Boolean = False 'A falso esperando error; ya lo controlaremos si hubiese error

                        'Nombre del documento a importar
                        Dim nombreDoc As String = String.Format("doc_{0}_{1}_{2}", PacienteNombre.Replace(" ", ""), Me.PacienteId, Id)

                        'Si tenemos extensión podemos importar el documento; si no tenemos extensión lo que habremos añadido es una nota
                        If Not String.IsNullOrEmpty(ext) Then
                            Try
                                FileCopy(rutaFichero, String.Format("{0}\{1}{2}", carpetaDatos & "Documentos", nombreDoc, ext))
                            Catch ex As Exception
                                'Indicamos que hubo error
                                error_ = True

                                'Salvamos un error
                                SalvarError(ex.Message)

                                Mensajin("ERROR AL IMPORTAR DOCUMENTO", True)
                            End Try
                        Else
                            error_ = True 'Lo utilizaremos para forzar el primer if
                        End If

                        If error_ Then

                            'Restauramos la extensión anterior del registro
                            cBD.comandoSql = "UPDATE GESTION_DOCUMENTAL SET Extension=@p1 WHERE Id=@p2"

                            cBD.listaParametros = New Dictionary(Of String, Object)()
                            cBD.listaParametros.Add("@p1", Me.Extension)
                            cBD.listaParametros.Add("@p2", Id)

                            cBD.respComando = cBD.EjecutarComando(ccMain, cBD.comandoSql, cBD.listaParametros, False)

                            'No hacemos nada más
                        Else
                            'Guardamos la extensión
                            Me.Extension = ext

                            'Obligamos actualizar el listado cuando se cierre el formulario
                            Me.actualizarDocumentos = True

                            'Marcamos hayCambios a falso
                            Me.hayCambios = False

                            'Indicamos el nombre del archivo
                            LabelArchivo.Text = nombreDoc

                            Mensajin("GRABACIÓN SATISFACTORIA", False)
                        End If
                    End If
                Else 'Solo tenemos una nota, no un doc; si hay respuesta positiva de la base de datos es suficiente
                    If cBD.respComando > 0 Then
                        'Obligamos actualizar el listado cuando se cierre el formulario
                        Me.actualizarDocumentos = True

                        'Marcamos hayCambios a falso
                        Me.hayCambios = False

                        Mensajin("GRABACIÓN SATISFACTORIA", False)
                    End If
                End If
            End If
        End If

        'Habilitamos el botón
        ButtonGrabar.Enabled = True

        'Devolvemos el cursor a su estado normal
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' SelectionChangeCommitted fires only for user picks, not for SelectedValue set in Load, so
    ''' loading does not count as a change.
    ''' </summary>
    Private Sub ComboBoxTipo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBoxTipo.SelectionChangeCommitted
        hayCambios = True
    End Sub
    Private Sub TextBoxNota_TextChanged(sender As Object, e As EventArgs) Handles TextBoxNota.TextChanged
        hayCambios = True
    End Sub
    Private Sub TextBoxNota_GotFocus(sender As Object, e As EventArgs) Handles TextBoxNota.GotFocus
        Me.TextBoxNota.BackColor = Color.Yellow
    End Sub
    Private Sub TextBoxNota_LostFocus(sender As Object, e As EventArgs) Handles TextBoxNota.LostFocus
        Me.TextBoxNota.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' The master list is reloaded only if at least one save succeeded while this form was open.
    ''' </summary>
    Private Sub FormGesDocDetalle_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        'El contenido solo se grabará por el botón grabar, no serán necesarias confirmaciones aquí

        If Me.actualizarDocumentos Then  'Actualizamos los documentos para el control maestro
            Try
                'Form del tipo que buscamos entre los hijos del maestro
                Dim formTipo As New FormGestionDocumental

                'Form que se muestra en el maestro
                Dim form As Form = My.Forms.FormMain.MdiChildren.FirstOrDefault(Function(x) x.GetType() Is formTipo.GetType() AndAlso x.Name = "FormGD" & Me.PacienteId.ToString)

                ' The name check keeps another patient's list from being reloaded.
                If form IsNot Nothing Then
                    Dim formGestDoc As FormGestionDocumental = form
                    formGestDoc.RecargarDatos()
                End If
            Catch ex As Exception
                ' Errors here are only logged, so the form still closes.
                SalvarError("FormGesDocDetalle :: Actualizar documentos en form maestro" & vbNewLine & ex.Message)
            End Try
        End If
    End Sub
#End Region

End Class
