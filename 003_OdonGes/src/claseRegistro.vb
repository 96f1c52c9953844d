Imports System.Data.OleDb

Public Class claseRegistro
    Public DiasCaducidad As Integer = 31
    Public DiasAviso As Integer = 10
    ''' <summary>
    ''' Maps each letter A–Z and digit 0–9 to a six-character code, and Encriptar reads it.
    ''' </summary>
    Dim ht As New Hashtable
    ''' <summary>
    ''' Reverse of ht, from code to character. It is filled at the end of the constructor for
    ''' Desencriptar.
    ''' </summary>
    Dim ht2 As Hashtable
    Sub New()
        ht.Add("A", "N7P8Q9")
        ht.Add("B", "R1S2T3")
        ht.Add("C", "U4V5W6")
        ht.Add("D", "X7Y8Z9")
        ht.Add("E", "A1B2C3")
        ht.Add("F", "GGKKJJ")
        ht.Add("G", "NNMMPP")
        ht.Add("H", "SSRRTT")
        ht.Add("I", "D4E5F6")
        ht.Add("J", "G7H8J9")
        ht.Add("K", "K1L2M3")
        ht.Add("L", "N4P5Q6")
        ht.Add("M", "R7S8T9")
        ht.Add("N", "U1V2W3")
        ht.Add("O", "X4Y5Z6")

        ht.Add("P", "E6A2B3")
        ht.Add("Q", "ABCDDE")
        ht.Add("R", "EFGHJK")
        ht.Add("S", "LMNPQR")
        ht.Add("T", "STWVXZ")
        ht.Add("U", "BBAACC")
        ht.Add("V", "C4D5T2")
        ht.Add("W", "EEDDFF")
        ht.Add("X", "U3V4W5")
        ht.Add("Y", "X6Y7Z8")
        ht.Add("Z", "F7G8H9")

        ht.Add("0", "J2K3L4")
        ht.Add("1", "M5N6P7")
        ht.Add("2", "Q8R9S1")
        ht.Add("3", "221133")
        ht.Add("4", "442255")
        ht.Add("5", "887700")
        ht.Add("6", "A3B4C5")
        ht.Add("7", "D6E7F8")
        ht.Add("8", "G9H1J3")
        ht.Add("9", "A4B5C6")

        ' ht2.Add throws on a duplicate key, so every code in ht must be distinct.
        ht2 = New Hashtable
        For Each entry As DictionaryEntry In ht
            ht2.Add(entry.Value, entry.Key)
        Next


    End Sub

    Function Encriptar(ByVal valorAencriptar As String) As String
        If valorAencriptar = "" Then Return Nothing
        Dim ran As New Random
        Dim rand As Integer
        Randomize()
        ' Next excludes its upper bound, so the prefix comes from a letter A to Y. This gives a
        ' random six-character block that Desencriptar skips.
        rand = ran.Next(65, 90)
        Dim caracterRand As String = Chr(rand)
        Dim s As String = ht(caracterRand).ToString + " "
        valorAencriptar = valorAencriptar.ToUpper
        For i As Int16 = 1 To valorAencriptar.Length
            ' Each character adds one six-character code, so n characters give 6*(n+1) characters.
            ' A character outside A–Z and 0–9 yields Nothing, and ToString then throws.
            s &= " " + ht(Mid(valorAencriptar, i, 1)).ToString
        Next
        ' Removes the spaces that the concatenation added.
        s = s.Replace(" ", "")
        Return s
    End Function

    Function Desencriptar(ByVal valorEncriptado As String) As String
        If valorEncriptado = "" Then Return Nothing
        Dim codigoDesencriptado As String = ""
        Try
            ' Starting at 7 skips the random prefix; for example, an 18-character input reads
            ' blocks at 7 and 13.
            For i As Int16 = 7 To valorEncriptado.Length Step 6
                Dim caracter As String = Mid(valorEncriptado, i, 6)
                ' An unknown block, including a short trailing one, makes the whole result empty.
                If String.IsNullOrEmpty(ht2(caracter)) Then
                    codigoDesencriptado = ""
                    Exit For
                Else
                    codigoDesencriptado &= ht2(caracter)
                End If
            Next
        Catch ex As Exception
            MsgBox("Un error ha ocurrido en la desencriptación.")
        End Try
        Return codigoDesencriptado
    End Function


    Function DiasTrascurridosDesdeFecha(ByVal fechaddMMaaaa As String) As Integer
        If IsNothing(fechaddMMaaaa) Then Return 0
        If fechaddMMaaaa.Length < 8 Then Return 0

        Try
            ' The built "dd/MM/yyyy" string is converted to Date under the current culture. An
            ' invalid date throws, and the Catch returns 0.
            Dim fecha As Date = Mid(fechaddMMaaaa, 1, 2) + "/" + Mid(fechaddMMaaaa, 3, 2) + "/" + Mid(fechaddMMaaaa, 5, 4)
            ' Whole days from that date to now, negative for a future date.
            Return DateDiff(DateInterval.Day, fecha, Now)
        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
