Public Class FormConfiVertical

    ''' <summary>
    ''' This must be set before the form loads, because CargaDatos reads it only during Load.
    ''' </summary>
    Public mostrarOcultos As Boolean = False
    Dim gridFormateada As Boolean = False

    Dim claseBD As ClassBD = Nothing
    Dim comandoSQL As String = ""
    Dim listaParametros As Dictionary(Of String, Object) = Nothing
    Dim tRegistros As DataTable = Nothing
    Dim campos As String = "*"  'por defecto, todos los campos
    Dim evitarEvento As Boolean = False

    ''' <summary>
    ''' HACE VISIBLE EL MENSAJE CON EL TEXTO PASADO Y CONTROLA EL TIMER
    ''' </summary>
    ''' <param name="Mensaje">MENSAJE A VISUALIZAR</param>
    ''' <param name="Color">TRUE = EN COLOR ROJO | FALSE = EN COLOR VERDE</param>
    ''' <remarks></remarks>
    Public Sub Mensajin(ByVal Mensaje As String, Optional ByVal Color As Boolean = True)

        'PARA QUE NO SE BORRE EL MENSAJE ANTERIOR
        TimerMensajin.Enabled = False

        'MENSAJE DE ERROR
        LabelMensajin.Text = Mensaje
        If Color Then
            LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If

        LabelMensajin.Visible = True

        'TIMER PARA QUE SE BORRE PASADO UN TIEMPO
        TimerMensajin.Enabled = True

    End Sub

    ''' <summary>
    ''' This runs when the 10-second timer ticks or the message is clicked.
    ''' </summary>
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


    Private Sub FormConfiVertical_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'COLOR DE FONDO DE ESTE FORMULARIO
        Me.BackColor = My.Settings.ColorFormPrincipal

        'PONEMOS EL COLOR DE TODOS LAS ETIQUTAS EN BLANCO (BACKCOLOR DEL FORMULARIO EN VS)
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            If TypeOf ctrl Is Label Then 'CAMBIAR EL FORECOLOR (EL QUE NO ES TRANSPARENTE)
                ctrl.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next

        Dim ctrlUp As Control
        ' Me.Controls holds only top-level controls, so labels inside PanelUp need their own loop.
        ' LabelMensajin sits in PanelDown and keeps the colours Mensajin gives it.
        For Each ctrlUp In Me.PanelUp.Controls
            If TypeOf ctrlUp Is Label Then 'CAMBIAR EL FORECOLOR (EL QUE NO ES TRANSPARENTE)
                ctrlUp.ForeColor = My.Settings.ColorLabelPrincipal
            End If
        Next


        Me.Left = 0
        Me.Top = 0
        ' The width is set only when the main window is narrower than 1200. Otherwise the designer
        ' width of 1184 stays.
        If FormMain.ClientRectangle.Width < 1200 Then
            Me.Width = FormMain.ClientRectangle.Width
        End If

        ' The form fills the main client area minus the menu, toolbar, status strip and a 4-pixel
        ' margin.
        Me.Height = FormMain.ClientRectangle.Height - FormMain.MenuStrip1.Height - FormMain.ToolStrip1.Height - FormMain.StatusStrip1.Height - 4

        LabelParametroActual.Text = ""

        claseBD = New ClassBD()

        ' Validation is switched off while the grid is bound, so CellValidating does nothing until
        ' loading ends.
        evitarEvento = True

        'LLAMADA PARA CARGAR LOS REGISTROS EN UN DATAGRIDVIEW
        CargaDatos()

        evitarEvento = False
    End Sub

    ''' <summary>
    ''' CARGA LOS PARÁMETROS DE CONFI_VERTICAL EN EL DATAGRIDVIEW
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CargaDatos() As Boolean

        'tabla en memoria
        Dim dv As DataView = Nothing
        If Me.mostrarOcultos Then
            dv = New DataView(DScomun.Tables("CONFI_VERTICAL"))
            dv.Sort = "GRUPO"
        Else
            'FILTRA TODO MENOS LOS PARÁMETROS OCULTOS EN [CONFI_VERTICAL]
            dv = New DataView(DScomun.Tables("CONFI_VERTICAL"))
            ' Hidden rows are only filtered out of the view. They stay in the table, so any edits
            ' to them are still found by GetChanges on close.
            dv.RowFilter = "GRUPO<>'_OCULTO'"
            dv.Sort = "GRUPO"
        End If
        Dgv.DataSource = dv

        ' Formatting runs once and needs the columns ID, TIPO, POR_DEFECTO, GRUPO, CLAVE, VALOR1
        ' and COMENTARIO to exist.
        If Not gridFormateada Then
            FormateaGrid()
        End If

        Return True

    End Function

    Private Sub FormateaGrid()

        Me.Dgv.Columns("ID").Visible = False
        Me.Dgv.Columns("TIPO").Visible = False
        Me.Dgv.Columns("POR_DEFECTO").Visible = False

        Me.Dgv.Columns("GRUPO").Width = 150
        Me.Dgv.Columns("CLAVE").Width = 250
        Me.Dgv.Columns("VALOR1").Width = 250
        Me.Dgv.Columns("COMENTARIO").Width = 300

        Me.Dgv.Columns("GRUPO").ReadOnly = True
        Me.Dgv.Columns("CLAVE").ReadOnly = True

        Me.Dgv.Columns("GRUPO").DefaultCellStyle.BackColor = Color.LightSteelBlue
        Me.Dgv.Columns("CLAVE").DefaultCellStyle.BackColor = Color.LightSteelBlue

        gridFormateada = True

    End Sub

    Private Sub Dgv_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Dgv.CellValidating

        If evitarEvento Then Exit Sub

        Dim nombreColumna As String = ""
        Dim tipoParametro As String = ""
        Dim nuevoValor As String = ""

        nombreColumna = Dgv.Columns(e.ColumnIndex).Name
        tipoParametro = CStr(Dgv.CurrentRow.Cells("TIPO").Value)
        nuevoValor = CStr(e.FormattedValue)

        ' The CIF warning comes before the type and length checks. Answering No cancels the edit,
        ' so the other checks never run for that cell.
        If CStr(Dgv.CurrentRow.Cells("CLAVE").Value) = "CIF" And nombreColumna = "VALOR1" Then
            If CStr(Dgv.CurrentRow.Cells(nombreColumna).Value) <> nuevoValor Then
                Dim msgResultado As DialogResult = MessageBox.Show("Se informa de que un cambio en el valor del parámetro 'CIF' implica la anulación del código de activación de la aplicación." + ControlChars.NewLine + "¿Desea continuar?", "Modificación de parámetro reservado", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If msgResultado = Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                    ' Escape discards the pending edit and puts the stored value back. Cancelling
                    ' alone would leave the cell in edit mode with the rejected text.
                    SendKeys.Send("{ESC}")
                    Exit Sub
                End If
            End If
        End If

        Select Case nombreColumna
            Case "VALOR1"
                If tipoParametro = "BOOLEAN" Then
                    ' Only the exact text "0" or "1" is accepted, so an empty value is rejected
                    ' here.
                    If nuevoValor <> "0" And nuevoValor <> "1" Then
                        Mensajin("SE ESPERA UN VALOR 0 (Desactivado) ó 1 (Activado). PULSE ESC PARA RESTABLECER")
                        e.Cancel = True
                        Exit Sub
                    End If
                ElseIf tipoParametro = "NUMERO" Then
                    ' An empty value is allowed for NUMERO; only non-empty text must be numeric.
                    If Not String.IsNullOrEmpty(nuevoValor) Then
                        If Not IsNumeric(nuevoValor) Then
                            Mensajin("SE ESPERA UN VALOR NUMÉRICO. PULSE ESC PARA RESTABLECER")
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If
                ' The 250-character limit applies to every type and is checked after the type
                ' rules.
                If nuevoValor.Length > 250 Then
                    Mensajin("SUPERADA MÁXIMA CAPACIDAD VALOR1 (250 CARACTERES)")
                    e.Cancel = True
                    Exit Sub
                End If

            Case "VALOR2"
                If nuevoValor.Length > 50 Then
                    Mensajin("SUPERADA MÁXIMA CAPACIDAD VALOR2 (50 CARACTERES)")
                    e.Cancel = True
                    Exit Sub
                End If
        End Select

    End Sub

    Private Sub FormConfiVertical_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim tRegistrosEditados As DataTable
        ' Mono leaves the row being edited in the grid outside the table until it is ended
        Dgv.EndEdit() : Me.BindingContext(Dgv.DataSource).EndCurrentEdit()
        ' GetChanges returns Nothing when nothing was edited, and the next check covers that.
        tRegistrosEditados = DScomun.Tables("CONFI_VERTICAL").GetChanges()

        If Not tRegistrosEditados Is Nothing AndAlso tRegistrosEditados.Rows.Count > 0 Then

            Me.Cursor = Cursors.WaitCursor
            Mensajin("ACTUALIZANDO DATOS...", False)

            comandoSQL = "SELECT * FROM CONFI_VERTICAL"

            If claseBD.GrabaConjuntoRegistros("CONFI_VERTICAL", comandoSQL, Nothing, "ACTUALIZAR", True, True, False, False, False, Nothing) Then
                ' If the configuration cannot be reloaded after saving, the application ends at
                ' once.
                If Not pConfiguracion.CargarVertical() Then
                    End
                End If
                ' Global variables are refreshed only after a successful save. Billing keeps the state start-up gave it
                ' (a change of CREAGESTION takes effect on the next start), as only start-up initialises it.
                Dim facturacionIniciada As Boolean = facturacionPresente
                InicializarVariablesGlobales()
                facturacionPresente = facturacionIniciada
            End If

            PararMensajin()
            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub Dgv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgv.Click
        LabelParametroActual.Text = Dgv.CurrentRow.Cells("CLAVE").Value.ToString
    End Sub

End Class
