' Lists one patient's prescribed medications, newest first, and lets the user delete the selected
' one. On load, the caller-set pacienteId drives a parameterized query through the shared BBDD
' object, and its result in tResp is bound to Dgv. Columns are formatted only on the first bind.
' Deleting uses the current row's Id.
Imports System.Collections.Generic

Public Class FormMedicamentosRecetados

    ''' <summary>
    ''' Set by the caller before the form is shown; CargarDatos filters rows by it.
    ''' </summary>
    Public pacienteId As Integer = 0
    Public paciente As String = ""
    Private BBDD As New ClassBD
    Private gridFormateada As Boolean = False

    Private Sub FormMedicamentosRecetados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0

        LabelPaciente.Text = paciente
        CargarDatos()

    End Sub

    Private Sub CargarDatos()
        Me.Cursor = Cursors.WaitCursor

        BBDD.comandoSql = "SELECT * FROM Medicamentos_recetados WHERE PacienteId=@p1 ORDER BY Fecha DESC"
        BBDD.listaParametros = New Dictionary(Of String, Object)
        BBDD.listaParametros.Add("@p1", pacienteId)
        BBDD.tResp = BBDD.EjecutarConsulta(Nothing, BBDD.comandoSql, Nothing, BBDD.listaParametros, False, False)

        ' When the query returns Nothing, the grid stays unbound and unformatted.
        If BBDD.tResp IsNot Nothing Then
            PresentarDatos()
        End If
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub PresentarDatos()
        Dgv.DataSource = BBDD.tResp

        If gridFormateada = False Then
            FormatearGrid()
        End If
    End Sub
    ''' <summary>
    ''' Relies on the query returning columns named Id, PacienteId, Fecha and Medicamento.
    ''' </summary>
    Private Sub FormatearGrid()
        Dgv.Columns("Id").Visible = False
        Dgv.Columns("PacienteId").Visible = False
        Dgv.Columns("Fecha").DefaultCellStyle.Format = "d"
        Dgv.Columns("Medicamento").Width = 300

        gridFormateada = True
    End Sub

    Private Sub ButtonEliminar_Click(sender As Object, e As EventArgs) Handles ButtonEliminar.Click
        EliminarRegistro()

    End Sub
    Private Sub EliminarRegistro()
        Me.Cursor = Cursors.WaitCursor
        If Dgv.CurrentRow IsNot Nothing Then

            Dim id As Integer = 0
            Dim posicion As Integer = 0

            ' An empty or non-numeric Id leaves id at 0, so no delete is attempted.
            Integer.TryParse(Dgv.CurrentRow.Cells("Id").Value, id)
            posicion = Dgv.CurrentRow.Index

            If id > 0 Then
                'Eliminamos el registro de la tabla Medicamentos_recetados
                BBDD.comandoSql = "DELETE FROM Medicamentos_recetados WHERE Id=@p1"
                BBDD.listaParametros = New Dictionary(Of String, Object)
                BBDD.listaParametros.Add("@p1", id)
                BBDD.respComando = BBDD.EjecutarComando(ccMain, BBDD.comandoSql, BBDD.listaParametros, False)

                ' The grid row is removed only when the database reports at least one deleted row.
                If BBDD.respComando > 0 Then
                    Dgv.Rows.Remove(Dgv.Rows(posicion))
                End If
            End If

        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class
