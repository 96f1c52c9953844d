Imports System.Data

''' <summary>
''' Al solicitar esta clase se obtienen los nombres de puestos y los colores que serán asignados a cada uno en cada puesto 
''' es un UDP  que facilita la comunicación y visibilidad entre puestos por lo tanto debe existir en las ajustes de odontologia
''' </summary>
Public Class ClaseMensajeriaUDP
    Inherits ClassBD

    Private ReadOnly mensajeriaPuestos As New Dictionary(Of String, PuestoMensajeria)
    Private ReadOnly mColores As New List(Of String) From {"Red", "Blue", "DarkOrange", "YellowGreen", "Coral", "Magenta", "Green", "DarkKhaki", "Crimson", "SteelBlue", "DarkViolet", "DarkSeaGreen", "Chocolate", "LightSeaGreen", "Tomato", "Olive"}

    Public Function RetornarMensajeriaPuestos() As Dictionary(Of String, PuestoMensajeria)
        mensajeriaPuestos.Clear()
        ObtenerPuestos()

        Return mensajeriaPuestos
    End Function

    Private Sub ObtenerPuestos()
        Dim nombrePc As String
        Dim color As String
        ' Ordering by Estacion keeps the colour assignment stable between reads of the same table.
        comandoSql = "SELECT NombrePC FROM CONFI_HORIZONTAL WHERE (UsarMensajeria=True) AND (NombrePC<>'LIBRE') ORDER BY Estacion"
        tResp = EjecutarConsulta(Nothing,
                           comandoSql, Nothing, Nothing, False, False)
        ' With no result the dictionary is returned empty.
        If tResp IsNot Nothing Then
            Dim indexColor As Integer = 0
            For Each rw As DataRow In tResp.Rows
                nombrePc = ""
                color = ""

                If Not IsDBNull(rw.Item("NombrePC")) Then
                    nombrePc = CStr(rw.Item("NombrePC"))
                End If

                ' Only the first 16 rows get a palette colour; the 17th row onwards falls through
                ' to Black.
                If indexColor < mColores.Count Then
                    color = mColores.Item(indexColor)
                End If

                If String.IsNullOrEmpty(color) Then
                    color = "Black"
                End If

                If nombrePc.Length > 0 Then
                    Dim puesto As New PuestoMensajeria
                    puesto.NombrePC = nombrePc
                    puesto.Color = color
                    ' Add throws if two rows carry the same NombrePC.
                    mensajeriaPuestos.Add(puesto.NombrePC, puesto)
                End If
                ' Advanced for every row, even ones skipped for an empty name, so a station's
                ' colour depends on its row position in Estacion order.
                indexColor += 1
            Next
        End If
    End Sub

    Public Class PuestoMensajeria
        Public Property NombrePC As String
        Public Property Color As String
    End Class
End Class
