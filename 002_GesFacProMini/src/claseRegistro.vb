''' <summary>
''' Turns text into a string of six-character codes and back, and counts the days since a date given
''' as ddMMaaaa text. Encriptar puts one random code in front, then looks up each character in the
''' forward table ht. Desencriptar skips that prefix and maps each following six-character block
''' back through ht2, the reverse table that the constructor builds from ht. The two tables must
''' therefore stay one-to-one.
''' </summary>
Public Class claseRegistro

    Private ht As Hashtable
    Private ht2 As Hashtable

    Public Sub New()

        ht = New Hashtable()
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


        ' This is the reverse map from code to character. Hashtable.Add throws if two characters
        ' in ht share the same code.
        ht2 = New Hashtable()
        For Each de As DictionaryEntry In ht
            ht2.Add(de.Value, de.Key)
        Next de

    End Sub

    Public DiasCaducidad As Short = 120
    Public DiasAviso As Short = 100

    Public Function Encriptar(valorAencriptar As String) As String

        If valorAencriptar = "" Then
            Return Nothing
        End If

        'genera un preludio aleatorio, pues la clave del ht no se genera con cualquier combinación,
        'sino la que se genera con esta rutina, pues las letras mayúsculas van seguidas
        Dim r As New Random()
        Randomize()
        ' r.Next(65, 90) never returns 90, so the prefix is the code of one of the letters A to Y.
        Dim preludioString As String = Chr(r.Next(65, 90))
        Dim resultado As String = ht(preludioString).ToString() + " "

        ' After upper-casing, every character must be a letter A to Z or a digit, because those
        ' are the only keys in ht. The result has six characters for the prefix plus six for each
        ' input character, so "AB" gives 18 characters.
        valorAencriptar = valorAencriptar.ToUpper()
        For i As Short = 1 To valorAencriptar.Length
            resultado = resultado + " " + ht(Mid(valorAencriptar, i, 1)).ToString()
        Next i
        resultado = resultado.Replace(" ", "")
        Return resultado
    End Function

    Public Function Desencriptar(valorEncriptado As String) As String
        If valorEncriptado = "" Then
            Return Nothing
        End If

        Dim resultado As String = ""
        Dim r As String
        Try
            ' Starting at 7 skips the random prefix. An 18-character input yields blocks at
            ' positions 7 and 13, which decode to two characters. A block not found in ht2,
            ' including a trailing one shorter than six, empties the result and ends the loop.
            For j As Short = 7 To valorEncriptado.Length Step 6
                r = Mid(valorEncriptado, j, 6)
                If String.IsNullOrEmpty(CStr(ht2(r))) Then
                    resultado = ""
                    Exit For
                End If
                resultado = resultado + CStr(ht2(r))
            Next j
        Catch ex As Exception
            ' After an exception, whatever was decoded before it is still returned.
            MsgBox("Un error ha ocurrido en la desencriptación.")
        End Try

        Return resultado
    End Function

    Public Function DiasTrascurridosDesdeFecha(fechaddMMaaaa As String) As Long

        ' Nothing or a string shorter than eight characters returns 0 without any parsing.
        If IsNothing(fechaddMMaaaa) Then
            Return 0
        End If

        If fechaddMMaaaa.Length < 8 Then
            Return 0
        End If

        Try
            ' Characters 1-2, 3-4 and 5-8 are read as day, month and year and joined with slashes.
            ' CDate then parses that text using the current culture's date order. A parse failure
            ' returns 0, and a date later than now gives a negative count.
            Dim fecha1 As Date = CDate(Mid(fechaddMMaaaa, 1, 2) + "/" + Mid(fechaddMMaaaa, 3, 2) + "/" + Mid(fechaddMMaaaa, 5, 4))
            DiasTrascurridosDesdeFecha = DateDiff(DateInterval.Day, fecha1, Now)
        Catch ex As Exception
            Return 0
        End Try


    End Function


End Class
