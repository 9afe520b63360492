''' <summary>
''' Converts between ordinary text and a string holding one character per UTF-8 byte. Encode writes
''' each UTF-8 byte as one character. Decode uses StringToByteArray to turn each character's code
''' back into a byte, then reads those bytes as Latin-1.
''' </summary>
Public Module Utf8cls

    Public Function Decode(strUTFString As String) As String

        Dim btAr() As Byte
        Dim cAr() As Char
        Dim i
        Dim strResult As String = ""

        btAr = StringToByteArray(strUTFString)
        ' Latin-1 gives each byte the character with the same code, so two UTF-8 bytes come out as
        ' two characters.
        cAr = System.Text.Encoding.GetEncoding("latin1").GetChars(btAr)
        For i = 0 To UBound(cAr)
            strResult = strResult & cAr(i)
        Next
        Decode = strResult
    End Function

    'Return String to Utf8
    Public Function Encode(strString) As String

        Dim btAr() As Byte
        Dim i
        Dim strResult As String = ""

        btAr = System.Text.Encoding.GetEncoding("Utf-8").GetBytes(strString)
        For i = 0 To UBound(btAr)
            ' Each byte becomes its own character, so "é" (bytes 195 and 169) becomes two
            ' characters.
            strResult = strResult & Chr(btAr(i))
        Next
        Encode = strResult
    End Function

    Private Function StringToByteArray(strString As String) As Byte()

        ' An empty string gives an upper bound of -1, so the loop below doesn't run.
        Dim btAr(Len(strString) - 1) As Byte
        Dim i
        For i = 0 To UBound(btAr)
            btAr(i) = Asc(Mid(strString, i + 1, 1))
        Next
        StringToByteArray = btAr
    End Function
End Module
