Imports System
Imports System.Data
Imports System.IO
Imports OleDb
Imports System.Text
Imports System.Management
Imports System.Net
Imports Renci.SshNet
Imports Renci.SshNet.Sftp

Partial Module FonctionsFeuille

    'Constante d'encryption
    Public Const fdmek As String = "<ENCRYPTION_KEY>"

    Public Const CODE_BUTS_SPEC As Integer = 22
    Public Const CODE_GARDT_ON As Integer = 14
    Public Const CODE_ENTJOU As Integer = 15
    Public Const CODE_SORJOU As Integer = 16
    Public Const CODE_COMMOTION_OK As Integer = 17
    Public Const CODE_COMMOTION_NOK As Integer = 18
    Public Const CODE_COMMOTION_INC As Integer = 19
    Public Const CODE_BUTS_2 As Integer = 21

    ''' <summary>
    ''' Opens a file the program has made with the application the system gives it. Where none
    ''' can be started (Mono 6.8 cannot), the file stays and its path is shown.
    ''' </summary>
    Public Sub OuvreFichier(ByVal NomFich As String)
        ' Process.Start with a bare file path asks the operating system shell to open it with the
        ' program tied to its type. Any failure goes to traiterreur as non-critical with a message
        ' box, so the caller never sees an exception.
        Try
            Process.Start(NomFich)
        Catch ex As Exception
            traiterreur(False, "Fichier " & NomFich & " créé, ouverture impossible : " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Every call ends in Log_Erreur. critique picks the critical box, which is always shown;
    ''' AffBox only decides whether a non-critical message is also shown to the user.
    ''' </summary>
    Public Sub traiterreur(ByVal critique As Boolean, ByVal msg As String, Optional AffBox As Boolean = True)
        If critique Then
            MsgBox(msg, MsgBoxStyle.Critical, "Erreur critique !")
            Log_Erreur(msg)
        Else
            If (AffBox) Then
                MsgBox(msg, MsgBoxStyle.Exclamation, "Erreur")
            End If
            Log_Erreur(msg)
        End If
    End Sub

    '''Upload le Fich Erreur vers le serveur
    Public Sub UploadFichErreur()
        Dim Newfich, LoginCode, PasswordCode As String
        LoginCode = ""
        PasswordCode = ""

        Dim objCryptage As Cryptage.Clef
        objCryptage = New Cryptage.Clef

        ' The remote name is the current user's login, an underscore and the time to the second as
        ' 14 digits, so two reports from the same login within one second would get the same name.
        Newfich = SaisieFeuilles.util_en_cours.login + "_" + Format(Now, "yyyyMMddHHmmss") + ".log"
        MsgBox("Bonjour , Une erreur critique est survenue " + _
               "Le fichier d'erreur va être envoyé vers le serveur pour analyse " + vbCrLf + _
               " vous pouvez contacter le support par mail à support@assistance.example  " + vbCrLf + vbCrLf + _
               "Référence Fichier Erreur: " + Newfich)
        objCryptage.GetLogPW(1, tab_pw, LoginCode, PasswordCode)
        ' The local log (data folder plus log file name) is sent over SSH on port 22, under the
        ' new name, into the remote error-log folder. The message box above is modal, so the
        ' upload starts only after the user closes it.
        UploadFileSSH(Newfich, CONST_REPDATA + CONST_NOMFICHLOG, CONST_REP_LOGERREUR, "serveur-archive.example", 22, 1, tab_pw69, "Envoi log vers serveur archive")
    End Sub


    ''' <summary>
    ''' Lists the XML files in the FTP folder urlFTP whose names start with Filtre, then renames
    ''' each one on the server into the subfolder Dossier. Dossier is shown in a form text box as
    ''' progress. urlFTP must end with a slash because the filter and file names are appended
    ''' directly.
    ''' </summary>
    Public Sub TransfereFile_210027(ByVal urlFTP As String, ByVal Dossier As String, ByVal Filtre As String, ByVal login As String, ByVal password As String, Optional ByVal urlDesti As String = "")


        Dim myRequest As FtpWebRequest
        Dim myResponse As FtpWebResponse = Nothing
        Dim Extension, StrAux As String
        Dim structDef As selrivan.DetFich

        Try

            Form_ChercheFeuille.TextPdfRectoVerso.Text = Dossier
            Form_ChercheFeuille.TextPdfRectoVerso.Refresh()
            ' The listing URL is urlFTP plus Filtre plus "*.XML", so for Filtre "GBCD" only names
            ' starting with GBCD and ending in .XML are asked for; the server decides how the
            ' wildcard is matched.
            myRequest = FtpWebRequest.Create(urlFTP & Filtre & "*.XML")

            Extension = "_" & Filtre
            myRequest.Credentials = New NetworkCredential(login, password)
            myRequest.Timeout = 3000
            myRequest.Method = WebRequestMethods.Ftp.ListDirectoryDetails


            myRequest.Proxy = WebRequest.DefaultWebProxy

            myResponse = myRequest.GetResponse()
            Dim myStreamReader As New StreamReader(myResponse.GetResponseStream())
            ' The whole listing is read into memory here, so closing its response inside the loop
            ' below loses no entries.
            Dim FichXML() As String = myStreamReader.ReadToEnd.Split(ControlChars.Lf)


            For Each StrAux In FichXML
                If StrAux.Trim <> "" Then

                    ' Each listing line is parsed with DecomposeDataFichFTP to recover the file
                    ' name. Blank lines, such as the one after the final line feed, are skipped.
                    structDef = DecomposeDataFichFTP(StrAux, 0)
                    myResponse.Close()
                    ' An FtpWebRequest carries one command only, so each rename needs a fresh
                    ' request. The previous response is closed and the previous request aborted
                    ' first.
                    myRequest.Abort()

                    myRequest = FtpWebRequest.Create(urlFTP & structDef.Nomfich)
                    myRequest.Credentials = New NetworkCredential(login, password)
                    myRequest.Timeout = 5000
                    ' The new name is the folder path plus the file name. With Dossier "G/B/C/D",
                    ' the file GBCD01.XML is renamed to G/B/C/D/GBCD01.XML, resolved by the server
                    ' against the folder in urlFTP.
                    myRequest.RenameTo = Dossier + "/" + structDef.Nomfich
                    myRequest.Method = WebRequestMethods.Ftp.Rename

                    myResponse = myRequest.GetResponse()
                End If
            Next


            ' Closes whichever response came last: the listing's when no line was renamed,
            ' otherwise the last rename's.
            myResponse.Close()
            myRequest.Abort()

        Catch ex As Exception
            ' Any error in listing or renaming ends the method with a message box, and the
            ' remaining files of this filter stay where they are. Maj_Repertoires_210027 then goes
            ' on with the next filter.
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Calls TransfereFile_210027 for every four-letter combination of G, A–D, A–Z, A–Z: 1 × 4 × 26
    ''' × 26 = 2704 calls. For G,B,C,D the filter is "GBCD" and the target folder "G/B/C/D".
    ''' urlDesti is passed through unchanged.
    ''' </summary>
    Public Sub Maj_Repertoires_210027(ByVal urlFTP As String, ByVal login As String, ByVal password As String, Optional ByVal urlDesti As String = "")

        For X As Integer = Asc("G") To Asc("G")

            For Y As Integer = Asc("A") To Asc("D")

                For Z As Integer = Asc("A") To Asc("Z")

                    For A As Integer = Asc("A") To Asc("Z")
                        TransfereFile_210027(urlFTP, Chr(X) & "/" & Chr(Y) & "/" & Chr(Z) & "/" & Chr(A), Chr(X) & Chr(Y) & Chr(Z) & Chr(A), login, password, urlDesti)

                    Next


                Next

            Next
        Next

    End Sub

    '''Cree les sous-répertoires
    Public Sub Cree_Sous_Repertoires(ByVal DirOri As String)

        ' Builds the four-level tree L–M, A–D, A–Z, A–Z under DirOri: 2 × 4 × 26 × 26 = 5408 leaf
        ' folders. CreateDirectory also makes missing parents and does nothing for folders that
        ' already exist, so repeating the call is harmless. DirOri must end with a separator
        ' because the letters are appended directly.
        For iCmpt2 As Integer = Asc("L") To Asc("M")
            For jCmpt As Integer = Asc("A") To Asc("D")
                For kCmpt As Integer = Asc("A") To Asc("Z")
                    For lCmpt As Integer = Asc("A") To Asc("Z")

                        IO.Directory.CreateDirectory(DirOri + Chr(iCmpt2) + "/" + Chr(jCmpt) + "/" + Chr(kCmpt) + "/" + Chr(lCmpt))

                    Next
                Next
            Next
        Next


    End Sub

    'Met le fichier dans son répertoire
    Public Function Genere_Repertoire(ByVal CodeSelrivan As String) As String
        ' Turns the first four characters into a relative folder path, each upper-cased and
        ' followed by a slash: "gbcd0012.xml" gives "G/B/C/D/". A name shorter than four
        ' characters makes Substring throw ArgumentOutOfRangeException.
        Return CodeSelrivan.Substring(0, 1).ToUpper + "/" + _
               CodeSelrivan.Substring(1, 1).ToUpper + "/" + _
               CodeSelrivan.Substring(2, 1).ToUpper + "/" + _
               CodeSelrivan.Substring(3, 1).ToUpper + "/"

    End Function

    '''Range les répertoires
    Public Sub Range_Repertoire(ByVal DirOri As String)
        Dim RepDest As String

        ' Changes the working directory of the whole process, and it stays changed after the
        ' method returns.
        System.IO.Directory.SetCurrentDirectory(DirOri)

        ' GetFiles returns only the files sitting directly in DirOri, not those inside its
        ' subfolders.
        Dim targetfiles = System.IO.Directory.GetFiles(DirOri)

        For Each targetfile In targetfiles

            ' The destination is DirOri, then the four-letter path from the file's own name, then
            ' the file name. For GBCD0012.xml that is DirOri & "G/B/C/D/GBCD0012.xml".
            RepDest = Genere_Repertoire(Path.GetFileName(targetfile))

            My.Computer.FileSystem.RenameFile(targetfile, DirOri + RepDest + Path.GetFileName(targetfile))

        Next

    End Sub

    ''' <summary>
    ''' Maps the structure type to a label: 4 gives "CLUB", 2 or 3 give "CTA" plus the first two
    ''' characters of STR_NUM ("751234" gives "CTA75"), and any other type gives "CNA". For types 2
    ''' and 3, an STR_NUM shorter than two characters makes Substring throw.
    ''' </summary>
    Public Function CommArbitrage(ByVal StrOrg As selrivan.struct) As String

        Dim StrTyp As String

        Select Case StrOrg.STR_TYP

            Case 4
                StrTyp = "CLUB"
            Case 3
                StrTyp = "CTA" & StrOrg.STR_NUM.Substring(0, 2)
            Case 2
                StrTyp = "CTA" & StrOrg.STR_NUM.Substring(0, 2)
            Case Else
                StrTyp = "CNA"
        End Select

        Return StrTyp

    End Function

    '''<summary>Extract Code selrivan from group nom MDB</summary>
    Public Function CodeSelrivan(ByVal GRPNOM As String) As String


        ' A name of nine characters or more is cut to its first nine; a shorter one is returned
        ' whole. For "ABCD1234E Seniors" the code is "ABCD1234E".
        If GRPNOM.Length > 8 Then
            Return GRPNOM.Substring(0, 9)
        Else
            Return GRPNOM
        End If

    End Function

    '''<summary>Extract Code selrivan from group nom MDB</summary>
    Public Function TypeChptCodeSelrivan(ByVal GRPNOM As String) As String

        If GRPNOM.Length > 8 Then
            ' The letter is the last character of the whole string, upper-cased, not the ninth.
            ' "ABCD1234E Seniors" gives "S", while "ABCD1234E" alone gives "E". Names of eight
            ' characters or fewer give "".
            Return GRPNOM.ToUpper.Substring(GRPNOM.Length - 1, 1)
        Else
            Return ""
        End If

    End Function


    '''<summary>Extract Nom du groupe de la critiure sur MDB</summary>
    Public Function NomGroupe(ByVal GRPNOM As String) As String


        If GRPNOM.Length > 8 Then
            ' Returns everything after the nine-character code, trimmed: "ABCD1234E Seniors" gives
            ' "Seniors". A name of exactly nine characters gives "".
            Return GRPNOM.Substring(9).Trim
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' DriveLu is late-bound and must expose IsReady, DriveType and VolumeName, as a DriveInfo
    ''' does. The result is True for a ready drive that either has no root directory or is removable
    ''' with a volume label containing "usbfdme" in any letter case.
    ''' </summary>
    Public Function EstClefUsb(ByVal DriveLu As Object) As Boolean
        Dim NouvClefUsb As Boolean = False


        ' AndAlso keeps the other properties from being read on a drive that is not ready. Inside
        ' the brackets, Or and And evaluate both of their sides.
        Try
            'recup le champs volumeName
            'search fdme ou FDME
            ' if in volumeName

            If (DriveLu.IsReady _
                    AndAlso (DriveLu.DriveType = DriveType.NoRootDirectory _
                        Or (DriveLu.DriveType = DriveType.Removable _
                            And InStr(DriveLu.VolumeName, "usbfdme", CompareMethod.Text) > 0))) Then
                NouvClefUsb = True

            End If

            Return NouvClefUsb

        Catch ex As Exception
            ' Any exception while reading the drive is logged and shown in a message box, and the
            ' drive counts as not a key.
            traiterreur(False, " Erreur Detection Type Disque " & ex.Message)
            Return False

        End Try

    End Function

    ''' <summary>Donne le niveaua d'organisation en fonction du RangId</summary>
    Public Function NiveauRang(ByVal RangId As Integer) As Integer
        ' The ranges are 1–139 for level 1, 140–1999 for level 3, 2000–3999 for level 4 and
        ' 4000–5999 for level 5. Zero, negatives and 6000 upward keep the default 0, and no range
        ' yields level 2. Example: 150 gives 3.
        Dim TempNivéau As Integer = 0

        If RangId > 0 And RangId < 140 Then
            TempNivéau = 1
        Else
            If RangId >= 140 And RangId < 2000 Then
                TempNivéau = 3
            Else
                If RangId >= 2000 And RangId < 4000 Then
                    TempNivéau = 4
                Else
                    If RangId >= 4000 And RangId < 6000 Then
                        TempNivéau = 5
                    End If
                End If
            End If
        End If
        Return TempNivéau
    End Function

    Public Structure EtatExport
        Dim CodeRenc As String
        Dim etat As Integer
        Dim anomalie As String
    End Structure


    ''' <summary>
    ''' Efface un fichier via FTP
    ''' </summary>
    Public Sub EffaceFile(ByVal urlFTP As String, ByVal loginCode As String, ByVal passwordCode As String, Optional ByVal TextExport As String = "")
        ' Deletes one file by FTP with the login and password decrypted from loginCode and
        ' passwordCode using fdmek, then retries in the loop below.
        Dim myRequest As WebRequest
        Dim myResponse As FtpWebResponse
        Dim login, password As String
        Dim objCryptage As Cryptage.Clef
        Dim i As Integer

        objCryptage = New Cryptage.Clef


        i = 1

        login = objCryptage.DecryptePW(loginCode, fdmek)
        password = objCryptage.DecryptePW(passwordCode, fdmek)


        ' The counter advances only when the server answers with a status other than FileActionOK
        ' or when the request throws. The loop ends once the counter passes 3.
        Do While (i <= 3)
            Try

                myRequest = WebRequest.Create(urlFTP)
                myRequest.Credentials = New NetworkCredential(login, password)
                myRequest.Timeout = 30000
                myRequest.Method = WebRequestMethods.Ftp.DeleteFile


                myRequest.Proxy = WebRequest.DefaultWebProxy

                myResponse = myRequest.GetResponse()
                If (myResponse.StatusCode <> FtpStatusCode.FileActionOK) Then
                    i = i + 1
                End If

            Catch ex As Exception
                i = i + 1
                ' When the second failure brings the counter to 3, the login is decrypted again
                ' before the last attempt.
                If (i = 3) Then
                    login = objCryptage.DecryptePW(loginCode, fdmek)
                End If
            End Try

        Loop


    End Sub

    ''' <summary>
    ''' Asks the server for the file size, using credentials decrypted with fdmek. Returns True only
    ''' when the size is greater than zero, so an empty file reports False. Any exception, including
    ''' one from decryption or an FTP error reply, also gives False.
    ''' </summary>
    Public Function FichFTP_Exist(ByVal UrlFtp As Object, ByVal LoginCode As Object, ByVal PasswordCode As Object) As Boolean

        Dim UpFTP As WebRequest = Nothing
        Dim UpFtpResp As FtpWebResponse = Nothing
        Dim objCryptage As Cryptage.Clef
        Dim login, password As String
        objCryptage = New Cryptage.Clef


        Try

            login = objCryptage.DecryptePW(LoginCode, fdmek)
            password = objCryptage.DecryptePW(PasswordCode, fdmek)

            UpFTP = WebRequest.Create(UrlFtp)
            UpFTP.Credentials = New NetworkCredential(login, password)
            UpFTP.Method = WebRequestMethods.Ftp.GetFileSize
            UpFTP.Timeout = 30000

            UpFtpResp = UpFTP.GetResponse()

            If UpFtpResp.ContentLength > 0 Then

                ' Both branches close the response and abort the request before returning, so the
                ' caller has nothing to release.
                If Not IsNothing(UpFtpResp) Then
                    UpFtpResp.Close()
                End If

                If Not IsNothing(UpFTP) Then
                    UpFTP.Abort()
                End If

                Return True

            Else

                If Not IsNothing(UpFtpResp) Then
                    UpFtpResp.Close()
                End If

                If Not IsNothing(UpFTP) Then
                    UpFTP.Abort()
                End If

                Return False

            End If



        Catch ex As Exception

            If Not IsNothing(UpFTP) Then
                UpFTP.Abort()
            End If

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Renames with plain-text credentials and a 30-second timeout. Success means only that
    ''' GetResponse did not throw; any exception gives False.
    ''' </summary>
    Public Function FichFTP_Renameold(ByVal OldFtpUrl As String, ByVal NewFtpUrl As String, ByVal loginFTP As String, ByVal passwordFTP As String) As Boolean

        Dim UpFTP As FtpWebRequest = Nothing
        Dim UpFtpResp As FtpWebResponse = Nothing

        Try

            UpFTP = FtpWebRequest.Create(OldFtpUrl)
            UpFTP.Credentials = New NetworkCredential(loginFTP, passwordFTP)
            UpFTP.Method = WebRequestMethods.Ftp.Rename
            UpFTP.RenameTo = NewFtpUrl
            UpFTP.Timeout = 30000

            UpFtpResp = UpFTP.GetResponse()

            If Not IsNothing(UpFtpResp) Then
                UpFtpResp.Close()
            End If

            If Not IsNothing(UpFTP) Then
                UpFTP.Abort()
            End If

            Return True

        Catch ex As Exception

            If Not IsNothing(UpFTP) Then
                UpFTP.Abort()
            End If

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Works like FichFTP_Renameold, except that the login and password come from GetLogPW for
    ''' entry numcomite of table_pw. That lookup runs inside the Try, so a failure there also
    ''' returns False.
    ''' </summary>
    Public Function FichFTP_Rename(ByVal OldFtpUrl As String, ByVal NewFtpUrl As String, ByVal numcomite As Integer, ByVal table_pw() As String) As Boolean

        Dim UpFTP As FtpWebRequest = Nothing
        Dim UpFtpResp As FtpWebResponse = Nothing
        Dim loginFTP As String = ""
        Dim passwordFTP As String = ""
        Dim objCryptage As Cryptage.Clef

        objCryptage = New Cryptage.Clef

        Try

            objCryptage.GetLogPW(numcomite, table_pw, loginFTP, passwordFTP)

            UpFTP = FtpWebRequest.Create(OldFtpUrl)
            UpFTP.Credentials = New NetworkCredential(loginFTP, passwordFTP)
            UpFTP.Method = WebRequestMethods.Ftp.Rename
            UpFTP.RenameTo = NewFtpUrl
            UpFTP.Timeout = 30000

            UpFtpResp = UpFTP.GetResponse()

            If Not IsNothing(UpFtpResp) Then
                UpFtpResp.Close()
            End If

            If Not IsNothing(UpFTP) Then
                UpFTP.Abort()
            End If
            Return True

        Catch ex As Exception

            If Not IsNothing(UpFTP) Then
                UpFTP.Abort()
            End If
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Deletes with plain credentials in a single attempt. Returns True when GetResponse succeeds
    ''' and False on any exception; unlike EffaceFile, it does no decryption and no retry.
    ''' </summary>
    Public Function FichFTP_Delete(ByVal FtpUrl As String, ByVal loginFTP As String, ByVal passwordFTP As String) As Boolean

        Dim UpFTP As FtpWebRequest = Nothing
        Dim UpFtpResp As FtpWebResponse = Nothing

        Try
            UpFTP = FtpWebRequest.Create(FtpUrl)
            UpFTP.Credentials = New NetworkCredential(loginFTP, passwordFTP)
            UpFTP.Method = WebRequestMethods.Ftp.DeleteFile
            UpFTP.Timeout = 30000
            UpFtpResp = UpFTP.GetResponse()

            If Not IsNothing(UpFtpResp) Then
                UpFtpResp.Close()
            End If

            If Not IsNothing(UpFTP) Then
                UpFTP.Abort()
            End If

            Return True

        Catch ex As Exception

            If Not IsNothing(UpFTP) Then
                UpFTP.Abort()
            End If

            Return False

        End Try

    End Function

    Public Class UTF8
        ''' <summary>
        ''' Encodes the text as UTF-8 bytes and reads them back with Encoding.Default. On .NET
        ''' Framework that is the system ANSI code page, so under Windows-1252 "é" (bytes C3 A9)
        ''' comes back as "Ã©", while ASCII text is unchanged. No type is declared, so the function
        ''' returns Object.
        ''' </summary>
        Public Shared Function encode(ByVal str As String)
            Dim encodeur As Encoding = New UTF8Encoding()
            Dim bytes() As Byte = encodeur.GetBytes(str)
            Return System.Text.Encoding.Default.GetString(bytes)
        End Function


    End Class

End Module

''' <summary>
''' A ComboBox that, on each accepted key release, rebuilds its items from ListeItem, keeps the
''' entries containing the typed text and pre-selects a match.
''' </summary>
Public Class Hst_ComboSense : Inherits ComboBox

    ''' <summary>
    ''' On by default; while it is False, key releases leave the items alone.
    ''' </summary>
    Private mHstIntelliSense As Boolean = True
    ''' <summary>
    ''' Starts as an empty array, so filtering finds no matches instead of failing before ListeItem
    ''' is set.
    ''' </summary>
    Private mListeItem As String() = New String() {}

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

        If mHstIntelliSense Then

            If e.Shift Then

                ' The Shift state is passed on because main-row digit keys count only when Shift
                ' is held.
                HstSaisieAuto(e.KeyCode, True)
            Else
                HstSaisieAuto(e.KeyCode, False)
            End If


        End If

    End Sub

    Public Property ListeItem() As String()
        Get
            ' This is the full source list; setting it does not change Items until the next
            ' accepted key.
            Return mListeItem
        End Get
        Set(ByVal Value As String())
            mListeItem = Value
        End Set

    End Property

    ''' <summary>
    ''' The attributes place the property under Behavior in the designer's property grid, with the
    ''' given description.
    ''' </summary>
    <System.ComponentModel.Category("Behavior"), _
   System.ComponentModel.Description( _
       "Technologie Hostonet IntelliSense (Saisie semi-automatique)")> _
    Public Property HstIntelliSense() As Boolean

        Get
            Return mHstIntelliSense
        End Get
        Set(ByVal Value As Boolean)

            ' Only a real change is stored; at run time, turning the feature on repaints the
            ' control.
            If Not Value.Equals(mHstIntelliSense) Then
                mHstIntelliSense = Value
                If Not Me.DesignMode AndAlso mHstIntelliSense Then
                    Me.Invalidate()
                End If
            End If

        End Set

    End Property

    Private Sub HstSaisieAuto(ByVal KeyPress As Keys, ByVal ShiftPressed As Boolean)


        ' Accepted keys are A–Z, numeric keypad digits and, with Shift, main-row codes from D0 up
        ' to 58. Other keys, such as arrows, Backspace or Delete, do not refilter.
        If (KeyPress >= Keys.A And KeyPress <= Keys.Z) Or (KeyPress >= Keys.NumPad0 And KeyPress <= Keys.NumPad9) _
        Or ((ShiftPressed) And (KeyPress >= Keys.D0 And KeyPress <= 58)) Then

            Dim ichar As Integer = Len(Text)

            If ichar > 0 Then

                ' The list is rebuilt from scratch with "Choisir..." as item 0. Then every
                ' ListeItem entry containing the typed text is added, with both sides compared
                ' upper-cased.
                Items.Clear()
                Items.Add("Choisir...")
                Dim Val As String = UCase(Text)

                For Each Item As String In mListeItem

                    If UCase(Item).IndexOf(Val) >= 0 Then
                        Items.Add(Item)
                    End If
                Next


                ' A count of 1 means no match, so the placeholder is selected. A count of 2 means
                ' one match, which is selected and fully highlighted. A higher count selects the
                ' first match and highlights what follows the typed text.
                Select Case Items.Count

                    Case 1
                        SelectedIndex = 0
                        SelectionLength = 0
                        Exit Sub

                    Case 2
                        SelectedIndex = 1
                        SelectionLength = Len(Text)


                    Case Else ' Case 3,4,...

                        SelectedIndex = 1
                        ' Setting SelectedIndex replaced Text with the chosen item, so Text here
                        ' is that item. Typing "par" with "PARIS" and "SPARTE" in the list selects
                        ' "PARIS"; the start is 0 + 3 = 3 and the length is 5 − 3 = 2, which
                        ' highlights "IS".
                        SelectionStart = UCase(Text).IndexOf(UCase(Val)) + Val.Length
                        SelectionLength = Len(Text) - SelectionStart

                End Select

            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills the list with "STR_NUM-STR_NOM" for each structure and pre-selects the one whose
    ''' STR_ID equals the argument. An empty array leaves the current items in place and selects
    ''' nothing.
    ''' </summary>
    Public Sub Init(ByRef lstStruct() As selrivan.struct, Optional ByVal STR_ID As Integer = 0)

        Dim selindex As Integer = 0

        If lstStruct.Count = 1 Then

            Items.Clear()
            Items.Add(lstStruct(0).STR_NUM + "-" + lstStruct(0).STR_NOM)


        End If
        If lstStruct.Count > 1 Then
            Items.Clear()
            Dim tabTemp(-1) As String
            Dim i As Integer = 0

            ReDim tabTemp(lstStruct.Count - 1)

            ' Charge le tableau temporaire
            For i = 0 To (lstStruct.Count - 1)

                tabTemp(i) = lstStruct(i).STR_NUM + "-" + lstStruct(i).STR_NOM

                ' recupere le numero d'index pour la pre selection du combobox
                If lstStruct(i).STR_ID = STR_ID Then
                    ' When several entries share the STR_ID, the last one wins; with no match,
                    ' index 0 stays chosen. Example: STR_ID 42 found at position 2 selects index
                    ' 2.
                    selindex = i
                End If

            Next

            For Each element As String In tabTemp
                Items.Add(element)
            Next
        End If

        ' With a single structure, selindex stays 0, so the one item is selected. The length check
        ' leaves SelectedIndex untouched for an empty array.
        If selindex <= lstStruct.Length - 1 And lstStruct.Length > 0 Then
            SelectedIndex = selindex
        End If

    End Sub


End Class
