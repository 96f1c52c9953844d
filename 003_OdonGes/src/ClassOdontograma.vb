' Stores a document id on a list of O_TRATAMIENTOS rows by running one parameterised UPDATE per
' treatment id. It uses the comandoSql, listaParametros and respComando members and the execute
' methods inherited from ClassBD. A one-item list goes through EjecutarComando on ccMain, while
' longer lists go through EjecutarComandoConTrasaccion with flags chosen by the row's position.
Imports GesFacProMini


Public Class ClassOdontograma
    Inherits ClassBD

#Region "METODOS PUBLICOS"

    Public Function ActualizaTratamientosFacturados(ByVal lTratamientos As List(Of Integer), ByVal documentoId As Integer) As Boolean
        Dim tratamiento As Integer
        Dim retornado As Boolean = False
        comandoSql = "UPDATE O_TRATAMIENTOS SET " & _
        "Id_documento=@P_Id_documento WHERE Id_tratamiento=@P_Id_tratamiento"
        ' conLista and contador choose the call per row. For three ids, row 1 takes the first
        ' branch (fourth flag True), row 2 the middle one, and row 3 the last (fifth and seventh
        ' flags True).
        Dim conLista As Integer = lTratamientos.Count
        Dim contador As Integer = 1
        ' A new parameter dictionary is built for each id, so no values carry over between rows.
        For Each tratamiento In lTratamientos
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@P_Id_documento", documentoId)
            listaParametros.Add("@P_Id_tratamiento", tratamiento)
            If contador = 1 Then
                'Primer registro
                If conLista = 1 Then
                    respComando = EjecutarComando(ccMain, comandoSql, listaParametros, False)
                Else
                    respComando = EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, True, False, True, False, False)
                End If
                If respComando > 0 Then
                    retornado = True
                Else
                    ' Any update that touches no row ends the method at once with False, and the
                    ' remaining ids are not sent.
                    Return False
                End If
            ElseIf contador = conLista Then
                'Ultimo registro
                respComando = EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, True, True, True, False)
                If respComando > 0 Then
                    retornado = True
                Else
                    Return False
                End If
            Else
                'Registros intermedios
                respComando = EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False)
                If respComando > 0 Then
                    retornado = True
                Else
                    Return False
                End If
            End If
            contador += 1
        Next
        ' An empty list never enters the loop, so this returns the initial False.
        Return retornado
    End Function

#End Region

End Class
