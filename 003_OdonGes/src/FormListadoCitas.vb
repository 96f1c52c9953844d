Public Class FormListadoCitas
    ' MENSAJIN
    ' ********
    Public Sub Mensajin(Mensaje As String, Optional Color As Boolean = True)
        ' Stopping the timer before starting it again restarts its interval, so a new message gets
        ' the full display time rather than what was left of the previous message's time.
        TimerMensajin.Enabled = False
        Me.LabelMensajin.Text = Mensaje
        ' Color defaults to True, which shows the message in red as an error; passing False shows
        ' it in green-yellow as information, as for an empty result.
        If Color Then
            Me.LabelMensajin.ForeColor = System.Drawing.Color.Red
        Else
            Me.LabelMensajin.ForeColor = System.Drawing.Color.GreenYellow
        End If
        Me.LabelMensajin.Visible = True
        Me.LabelMensajin.BringToFront()
        TimerMensajin.Enabled = True
    End Sub
    ''' <summary>
    ''' The timer is stopped so it does not tick again on a label that is already hidden; the timer
    ''' tick and a click on the label both end here.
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
    Private Sub FormListadoCitas_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.Location = New Point(0, 0)

        ' Key 0 stands for all titulares; both button handlers treat any key not greater than 0
        ' that way. Dictionary.Add throws on a duplicate key, so dicTitularesAgenda must not
        ' contain key 0.
        Dim _dic As New Dictionary(Of Integer, String)
        _dic.Add(0, "Todos")
        For Each item As KeyValuePair(Of Integer, String) In dicTitularesAgenda
            If ComprobarExistenciaPlantillaAgenda(item.Key) Then _dic.Add(item.Key, item.Value)
        Next
        ' A BindingSource over a dictionary exposes KeyValuePair items, which is why the handlers
        ' cast SelectedItem to KeyValuePair(Of Integer, String).
        ComboBoxTitular.DataSource = New BindingSource(_dic, Nothing)
        ComboBoxTitular.DisplayMember = "Value"
        ComboBoxTitular.ValueMember = "Key"

        ComboBoxTitular.SelectedIndex = 0
    End Sub
    Private Sub ButtonGenerar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonGenerar.Click
        ' Converting through ToShortDateString drops the time of day, so the range check and the
        ' query compare whole calendar days.
        Dim _dDesde As Date = DtpDesde.Value.ToShortDateString
        Dim _dHasta As Date = DtpHasta.Value.ToShortDateString

        If _dDesde > _dHasta Then
            Mensajin("RANGO DE FECHAS INCORRECTO")
            Exit Sub
        End If

        ' Moves the end date to the next day to make it an exclusive bound: choosing the 10th as
        ' Hasta gives Fecha < the 11th, which keeps every appointment on the 10th even when Fecha
        ' carries a time.
        _dHasta = DateAdd(DateInterval.Day, 1, _dHasta)

        Dim _c As New ClassAgenda
        Dim _imprimirCp As Boolean = False

        Dim _titular As KeyValuePair(Of Integer, String) = ComboBoxTitular.SelectedItem

        Dim _seleccion As String

        If pConfiguracion.VerticalClave("IMPRIMIR-AGENDA-CONTROL-TELEFONOS", "0", False) = "1" Then
            _imprimirCp = True
        End If

        ' The code flag adds the cp and HC columns that the name prefixing below reads.
        ' NombreCorto is selected only when all titulares are listed, which gives eight possible
        ' column lists.
        If pConfiguracion.VerticalClave("IMPRIMIR-AGENDA-CODIGO", "0", False) = "1" Then
            If _imprimirCp Then
                If _titular.Key > 0 Then
                    _seleccion = "HoraI,HoraF,Paciente,Motivo,Movil,Telefono,Notas,cp,HC"
                Else
                    _seleccion = "NombreCorto,HoraI,HoraF,Paciente,Motivo,Movil,Telefono,Notas,cp,HC"
                End If
            Else
                If _titular.Key > 0 Then
                    _seleccion = "HoraI,HoraF,Paciente,Motivo,Notas,cp,HC"
                Else
                    _seleccion = "NombreCorto,HoraI,HoraF,Paciente,Motivo,Notas,cp,HC"
                End If
            End If
        Else
            If _imprimirCp Then
                If _titular.Key > 0 Then
                    _seleccion = "HoraI,HoraF,Paciente,Motivo,Movil,Telefono,Notas"
                Else
                    _seleccion = "NombreCorto,HoraI,HoraF,Paciente,Motivo,Movil,Telefono,Notas"
                End If
            Else
                If _titular.Key > 0 Then
                    _seleccion = "HoraI,HoraF,Paciente,Motivo,Notas"
                Else
                    _seleccion = "NombreCorto,HoraI,HoraF,Paciente,Motivo,Notas"
                End If
            End If
        End If

        _c.listaParametros = New Dictionary(Of String, Object)
        ' The column list comes only from the fixed strings above, while dates and the titular id
        ' are passed as parameters.
        _c.comandoSql = String.Format("SELECT {0} FROM V_AGENDA_IMPRIMIR", _seleccion)
        _c.comandoSql += " WHERE (Fecha>=@pFechaDesde AND Fecha<@pFechaHasta)"
        _c.listaParametros.Add("@pFechaDesde", _dDesde)
        _c.listaParametros.Add("@pFechaHasta", _dHasta)
        If _titular.Key > 0 Then
            _c.comandoSql += " AND (TitularId=@pTitularId)"
            _c.listaParametros.Add("@pTitularId", _titular.Key)
        End If
        ' Sorting by TitularId first keeps each practitioner's appointments together when listing
        ' all; Fecha before HoraI keeps the days of a range in order.
        _c.comandoSql += " ORDER BY TitularId,Fecha,HoraI"

        _c.tResp = New DataTable
        ' Binding an empty table first clears the grid of earlier results, so it stays empty when
        ' the query returns nothing.
        Dgv.DataSource = _c.tResp
        _c.tResp = _c.EjecutarConsulta(Nothing, _c.comandoSql, Nothing, _c.listaParametros, False, False)

        If _c.tResp IsNot Nothing Then
            If _c.tResp.Rows.Count > 0 Then

                ' The same flag that added cp and HC to the query is checked here, so both columns
                ' are present whenever this loop runs.
                If pConfiguracion.VerticalClave("IMPRIMIR-AGENDA-CODIGO", "0", False) = "1" Then
                    Dim _nombre As String
                    For Each _fila As DataRow In _c.tResp.Rows
                        _nombre = _fila("Paciente").ToString
                        ' Examples for patient Ana: cp 12 with HC null or 0 gives "12.Ana"; cp 12
                        ' with HC 34 gives "34.Ana"; a null cp gives "0.Ana" without looking at
                        ' HC.
                        If Not IsDBNull(_fila("cp")) Then
                            _fila("Paciente") = String.Format("{0}.{1}", _fila("cp").ToString, _nombre)
                            If Not IsDBNull(_fila("HC")) Then
                                If CInt(_fila("HC")) > 0 Then
                                    If CInt(_fila("HC")) <> CInt(_fila("Cp")) Then
                                        _fila("Paciente") = String.Format("{0}.{1}", _fila("HC").ToString, _nombre)
                                    End If
                                End If
                            End If
                        Else
                            _fila("Paciente") = String.Format("0.{0}", _nombre)
                        End If
                    Next
                End If

                Dgv.DataSource = _c.tResp
                FormatearGrid()
            Else
                Mensajin("NO SE HAN ENCONTRADO CITAS", False)
            End If
        Else
            Mensajin("NO SE HAN ENCONTRADO CITAS", False)
        End If
    End Sub
    ''' <summary>
    ''' HoraI, HoraF and Paciente are in every column list, so they are sized without a check;
    ''' NombreCorto appears only in all-titular listings and is checked first.
    ''' </summary>
    Private Sub FormatearGrid()
        Dim _dgv As DataGridView = Dgv
        If _dgv.Columns("NombreCorto") IsNot Nothing Then
            _dgv.Columns("NombreCorto").HeaderText = "Titular"
            _dgv.Columns("NombreCorto").Width = 75
        End If
        _dgv.Columns("HoraI").Width = 50
        _dgv.Columns("HoraF").Width = 50
        _dgv.Columns("Paciente").Width = 200
    End Sub

    Private Sub ButtonImprimir_Click(sender As Object, e As EventArgs) Handles ButtonImprimir.Click
        If Dgv.Rows.Count > 0 Then
            Dim _titular As KeyValuePair(Of Integer, String) = ComboBoxTitular.SelectedItem
            Dim _desde As String = DtpDesde.Value.ToShortDateString
            Dim _hasta As String = DtpHasta.Value.ToShortDateString
            Dim _titulo As String = "Listado de citas"
            ' For example, titular "Ana" gives "Listado de citas de Ana desde X hasta Y", with the
            ' pickers' short dates in place of X and Y.
            If _titular.Key = 0 Then
                _titulo += " de todos los titulares"
            Else
                _titulo += String.Format(" de {0}", _titular.Value)
            End If
            _titulo += String.Format(" desde {0} hasta {1}", _desde, _hasta)

            ClasePrintDGV.MargenIzquierdo = 40
            ClasePrintDGV.MargenSuperior = 40
            ClasePrintDGV.MargenDerecho = 40
            ClasePrintDGV.MargenInferior = 40
            ClasePrintDGV.ImprimirDataGridView(Dgv, _titulo, True, "")
        Else
            Mensajin("NO HAY CITAS PARA IMPRIMIR")
        End If
    End Sub
End Class
