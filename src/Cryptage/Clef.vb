Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Namespace Cryptage
''' <summary>
''' Personal USB key (one file per licensee in REP_CLEFS on the key) and the program's own encoding of
''' its files: a marker, 12 hex digits of the MD5 of the content, then the content in Base64 after a
''' fixed XOR mask.
''' </summary>
Public Class Clef
    Public LIC_ID As Integer
    Public IND_ID As Integer
    Public STR_ID As Integer
    Public Nom As String = ""
    Public Prenom As String = ""
    Public NumLicence As String = ""
    Public Login As String = ""
    Public md5Password As String = ""
    Public ClefMaterielle As String = ""
    Public OkSelrivan As Boolean = False
    Public drive As Object = Nothing

    Friend Const REP_CLEFS As String = "ClefsSignature"
    Friend Const EXT_CLEF As String = ".kfdme"
    Private Const MARQUE_TEXTE As String = "FDK"
    Private Const MARQUE_IMAGE As String = "FDI"

    ''' <summary>
    ''' Writes the key file on the first USB key found; False when there is none or the write fails.
    ''' </summary>
    Public Function Cree(nom As String, prenom As String, strId As Integer, okSelrivan As Boolean, indId As Integer, licId As Integer,
                         md5 As String, numLicence As String, login As String) As Boolean
        Me.Nom = nom
        Me.Prenom = prenom
        Me.STR_ID = strId
        Me.OkSelrivan = okSelrivan
        Me.IND_ID = indId
        Me.LIC_ID = licId
        Me.md5Password = md5
        Me.NumLicence = numLicence
        Me.Login = login
        Try
            Dim fs As Object = CreateObject("Scripting.FileSystemObject")
            For Each lecteur As Object In fs.Drives
                If EstClefUsb(lecteur) Then
                    Dim rep As String = lecteur.path & "/" & REP_CLEFS
                    Directory.CreateDirectory(rep)
                    Dim contenu As String = String.Join(vbLf, New String() {Me.Nom, Me.Prenom, CStr(Me.STR_ID), CStr(Me.OkSelrivan),
                        CStr(Me.IND_ID), CStr(Me.LIC_ID), Me.md5Password, Me.NumLicence, Me.Login})
                    File.WriteAllText(rep & "/" & Me.LIC_ID & EXT_CLEF, EncrypteKey(contenu) & vbCrLf, Encoding.UTF8)
                    drive = lecteur
                    ClefMaterielle = Hex(lecteur.SerialNumber)
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads a key file written by Cree; False when it is not one.
    ''' </summary>
    Friend Function Lit(nomfich As String) As Boolean
        Try
            Dim champs() As String = DecrypteKey(File.ReadAllText(nomfich)).Split(ControlChars.Lf)
            If champs.Length <> 9 Then Return False
            Nom = champs(0)
            Prenom = champs(1)
            STR_ID = CInt(champs(2))
            OkSelrivan = CBool(champs(3))
            IND_ID = CInt(champs(4))
            LIC_ID = CInt(champs(5))
            md5Password = champs(6)
            NumLicence = champs(7)
            Login = champs(8)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function EncrypteKey(texte As String) As String
        Return CodeOctets(MARQUE_TEXTE, Encoding.UTF8.GetBytes(texte))
    End Function

    ''' <summary>
    ''' Gives "" for what EncrypteKey did not write. Surrounding blanks (the line break) are ignored.
    ''' </summary>
    Public Function DecrypteKey(texte As String) As String
        Dim octets() As Byte = DecodeOctets(MARQUE_TEXTE, texte)
        If IsNothing(octets) Then Return ""
        Return Encoding.UTF8.GetString(octets)
    End Function

    Public Function EncrypteImage(img As Image, cle As String) As String
        Try
            Using flux As New MemoryStream
                img.Save(flux, Imaging.ImageFormat.Jpeg)
                Return CodeOctets(MARQUE_IMAGE, flux.ToArray)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function DecrypteImage(texte As String, cle As String) As Image
        Dim octets() As Byte = DecodeOctets(MARQUE_IMAGE, texte)
        If IsNothing(octets) Then Return Nothing
        Try
            Using flux As New MemoryStream(octets)
                Return New Bitmap(Image.FromStream(flux))
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function EncrypteFile(code As String) As String
        Return Encrypte(code)
    End Function

    Public Function Encrypte(texte As String) As String
        Return BitConverter.ToString(Masque(Encoding.UTF8.GetBytes(texte))).Replace("-", "")
    End Function

    ''' <summary>
    ''' Hidden strings are not decoded here: the text is given back as it is.
    ''' </summary>
    Public Function DecryptePW(texte As String, cle As String) As String
        Return texte
    End Function

    ''' <summary>
    ''' Hands out the entry num of the table (num taken within its length) as login and password.
    ''' </summary>
    Public Sub GetLogPW(num As Integer, table() As String, ByRef login As String, ByRef password As String)
        If IsNothing(table) OrElse table.Length = 0 Then
            login = ""
            password = ""
            Exit Sub
        End If
        Dim indice As Integer = ((num Mod table.Length) + table.Length) Mod table.Length
        login = table(indice)
        password = table(indice)
    End Sub

    Private Function CodeOctets(marque As String, octets() As Byte) As String
        Return marque & Empreinte(octets) & Convert.ToBase64String(Masque(octets))
    End Function

    Private Function DecodeOctets(marque As String, texte As String) As Byte()
        If IsNothing(texte) Then Return Nothing
        texte = texte.Trim()
        If texte.Length < marque.Length + 12 OrElse Not texte.StartsWith(marque) Then Return Nothing
        Try
            Dim octets() As Byte = Masque(Convert.FromBase64String(texte.Substring(marque.Length + 12)))
            If Empreinte(octets) <> texte.Substring(marque.Length, 12) Then Return Nothing
            Return octets
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>12 hex digits of the MD5 of the content (chars 3 to 11 are the licence QR check code).</summary>
    Private Function Empreinte(octets() As Byte) As String
        Using hachage As New MD5CryptoServiceProvider
            Return BitConverter.ToString(hachage.ComputeHash(octets)).Replace("-", "").Substring(0, 12)
        End Using
    End Function

    ''' <summary>XOR with a fixed pseudo-random sequence: applied twice, it gives back the content.</summary>
    Private Function Masque(octets() As Byte) As Byte()
        Dim resultat(octets.Length - 1) As Byte
        Dim graine As Long = 20110905
        For i As Integer = 0 To octets.Length - 1
            graine = (graine * 1103515245 + 12345) And &H7FFFFFFFL
            resultat(i) = octets(i) Xor CByte((graine >> 16) And &HFF)
        Next
        Return resultat
    End Function
End Class
End Namespace
