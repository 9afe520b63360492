Imports System.IO
Imports System.net
Imports System.Xml
Imports SaisieFeuilleHand.XMLFeuille
Imports SaisieFeuilleHand.selrivan
Imports System.Threading
Imports ICSharpCode.SharpZipLib.Core
Imports System.Reflection
Imports System.Data.SqlClient
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports System.Web
Imports System.Text
Imports SaisieFeuilleHand.Cryptage
Imports AxRichTextBoxExV

Partial Module FonctionsFeuille

    ''' <summary>
    ''' Teste la presence feuille .fdme ou .sve sur le disque
    ''' </summary>
    ''' <param name="nomfich">nom du fichier sans extension</param>
    ''' <returns>chaine vide si fichier absent, nom du fichier avec "fdme" ou sve"</returns>
    Public Function TestFeuilleDisque(nomfich As String) As String
        ' .fdme wins over .sve when both exist. The name is appended directly, so
        ' CONST_REPFEUILLES is expected to end with a separator.
        If File.Exists(CONST_REPFEUILLES & nomfich & ".fdme") Then
            Return CONST_REPFEUILLES & nomfich & ".fdme"
        ElseIf File.Exists(CONST_REPFEUILLES & nomfich & ".sve") Then
            Return CONST_REPFEUILLES & nomfich & ".sve"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Teste l'état d'un fichier 
    ''' </summary>
    ''' <param name="fichierFdme">détail du fichier à tester</param>
    ''' <returns>0= inconnu, 1=Feuille Vide, 2:Origine non controlée, 3:Scellé Ko
    ''' 4=Pas de utilisateur habilite 5:Acceptée
    ''' </returns>
    Public Function Teste_Etat_Feuille(ByRef fichierFdme As DetFich) As Integer
        Dim scoreR, scoreV As Integer
        Dim refCourse As String = ""
        Dim objetXml As New XMLFeuille

        'on complete les données recupérés dans le XML
        If File.Exists(fichierFdme.Nomfich) Then
            Try
                ' The checks run in a fixed order and the first one that fails sets Etat and
                ' returns. A sheet scored 0-3 counts as filled in, because only both scores at or
                ' below zero mean it is empty.
                objetXml.LitScoreFeuille(fichierFdme.Nomfich, refCourse, scoreR, scoreV)
                'on vérifie si la saisie (valeurs et détails) a ete faite
                If scoreR <= 0 And scoreV <= 0 Then
                    'la feuille n'a pas ete saisie
                    fichierFdme.Etat = 1
                    Return 1
                End If

                ' The part of the file name before the first underscore must equal the match
                ' reference stored inside the sheet. For example, "12345_x.fdme" must hold
                ' reference "12345".
                If Path.GetFileNameWithoutExtension(fichierFdme.Nomfich).Trim().Split("_"c)(0) <> refCourse Then
                    'le fichier n'est pas dans le bon dossier
                    fichierFdme.Etat = 2
                    Return 2
                End If


                If Not objetXml.SignaturesOk(fichierFdme.Nomfich) Then
                    ' la feuille a ete modifie depuis sa signature
                    fichierFdme.Etat = 3
                    Return 3
                End If

                'on test si l'utilisateur est valide
                If IsNothing(SaisieFeuilles.util_en_cours.struct_simule) Then
                    ' This copies the real user into struct_simule, and it stays there for every
                    ' later call.
                    SaisieFeuilles.util_en_cours.struct_simule = SaisieFeuilles.util_en_cours.struct
                End If
                ' Ownership is checked by user ID only, so another user with the same rights is
                ' still refused.
                If Not objetXml.Ok_Utilisateur(SaisieFeuilles.util_en_cours.struct_simule.STR_ID) Then
                    'on obtient un fichier sauve par un utilisateur different (meme s'il possede le meme niveau)
                    fichierFdme.Etat = 4
                    Return 4
                End If

                fichierFdme.Etat = 5
                Return 5

            Catch ex As Exception
                ' After an error, Etat keeps its previous value and the function falls through
                ' without a Return, so it yields 0, the same value as an unknown sheet.
                traiterreur(False, "ErreurTeste Etat Feuille :" & fichierFdme.Nomfich + "  " + ex.Message + vbCrLf + ex.Source, True)
            End Try
        Else
            'le fichier n'existe pas encore en local donc inconnu
            fichierFdme.Etat = 0
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Remonte le scores de la feuille a la bdd via une url 
    ''' </summary>
    ''' <param name="CodeRenc">code rencontre</param>
    ''' <param name="SR">score rouge</param>
    ''' <param name="SV">score vert</param>
    Public Function RemonteScore(CodeRenc As String, SR As Integer, SV As Integer) As String
        Try
            ' CONST_URLREMONTEESCORE must already end with "?" or "&", because "Login=" is
            ' appended directly.
            Dim urlMaj As String = CONST_URLREMONTEESCORE + "Login=" + SaisieFeuilles.util_en_cours.login + "&CODERENC=" & CodeRenc & "&RESA=" & SR & "&RESB=" & SV
            Dim Myclient As New WebClient
            Myclient.BaseAddress = CONST_URLREMONTEESCORE
            Dim TextContenu As String = Myclient.DownloadString(urlMaj)
            Return TextContenu
        Catch ex As Exception
            traiterreur(False, "erreur maj score " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
        ' An empty string means the request failed; otherwise the service's reply text is
        ' returned.
        Return ""
    End Function


    ''' <summary>
    ''' Telecharge un fichier depuis le serveur distant via une url 
    ''' </summary>
    ''' <param name="fichier">fichier local</param>
    ''' <param name="urlFTP">url interroge</param>
    ''' <param name="NumComite">numero du comite</param>
    ''' <param name="tablePW">table des mots de passe </param>
    Public Function DownloadFileOk(ByVal fichier As String, urlFTP As String, Optional NumComite As Integer = 0, Optional tablePW As String() = Nothing, Optional TextExport As String = "") As Boolean
        Dim Essai As Integer = 0
        Dim Login As String = ""
        Dim Pws As String = ""
        Dim Clef As New SaisieFeuilleHand.Cryptage.Clef
        If Not IsNothing(tablePW) Then
            ' Credentials always come from entry 1 of the table, whatever NumComite is.
            Clef.GetLogPW(1, tablePW, Login, Pws)
        End If
        While Essai <= 2
            Try
                Dim ClientWeb As New System.Net.WebClient
                ClientWeb.BaseAddress = ""
                ClientWeb.QueryString = Nothing
                If Not IsNothing(tablePW) Then
                    ClientWeb.Credentials = New Net.NetworkCredential(Login, Pws)
                End If

                ClientWeb.Headers.Add("user-agent",
                            "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")

                ClientWeb.DownloadFile(urlFTP, fichier)

                ClientWeb.Dispose()
                Return True
            Catch ex As Exception
                Essai += 1
                ' The second failure returns False, so there are at most two attempts even though
                ' the loop condition would allow three.
                If Essai > 1 Then
                    Return False
                End If
            End Try
        End While
        Return False
    End Function



    ''' <summary>
    ''' transfere les fichiers d'un FTP vers un dossier passé en parametre
    ''' </summary>
    ''' <param name="urlFTP">url ftp du compte client</param>
    ''' <param name="Dossier">dossier cible</param>
    ''' <param name="Filtre">filtre selection compte (idcomp_) </param>
    ''' <param name="login"> login dur ftp </param>
    ''' <param name="password"> password ftp </param>
    Public Sub TransfereFile(urlFTP As String, Dossier As String, Filtre As String, login As String, password As String, Optional urlDesti As String = "")
        Dim Requete As FtpWebRequest
        Dim Reponse As FtpWebResponse = Nothing
        Try
            'Récupération de la liste des fichiers
            Form_ChercheFeuille.TextPdfRectoVerso.Text = Dossier
            Form_ChercheFeuille.TextPdfRectoVerso.Refresh()

            'transferer les fichiers xml contenu dans le répertoire en début de process
            Requete = CType(FtpWebRequest.Create(urlFTP & Filtre & "*.XML"), FtpWebRequest)
            Dim login2 As String = "_" & Filtre
            Requete.Credentials = New NetworkCredential(login, password)
            ' The listing gets 3 seconds and each rename gets 5 seconds.
            Requete.Timeout = 3000
            Requete.Method = Net.WebRequestMethods.Ftp.ListDirectoryDetails
            Requete.Proxy = Net.WebRequest.DefaultWebProxy
            Reponse = CType(Requete.GetResponse(), FtpWebResponse)
            ' Lecture de la réponse
            Dim reader As StreamReader = New StreamReader(Reponse.GetResponseStream())
            Dim contenu As String = reader.ReadToEnd()

            Dim fichierFdme As DetFich
            For Each MyString As String In contenu.Split(vbLf)  'On sépare les fichiers avec le saut de ligne
                If MyString.Trim <> "" Then
                    'creation de l'objet fichier
                    fichierFdme = DecomposeDataFichFTP(MyString, 0)
                    ' The previous response (the listing on the first pass, then the previous
                    ' rename) is closed before the next request is built. The whole listing has
                    ' already been read into contenu.
                    Reponse.Close() : Requete.Abort()
                    'Creation de la requete de deplacement du fichier
                    Requete = CType(FtpWebRequest.Create(urlFTP & fichierFdme.Nomfich), FtpWebRequest)
                    Requete.Credentials = New NetworkCredential(login, password)
                    Requete.Timeout = 5000
                    ' Rename moves the file on the server into Dossier; nothing is downloaded to
                    ' the local disk.
                    Requete.RenameTo = urlDesti & Dossier & "/" & fichierFdme.Nomfich
                    Requete.Method = Net.WebRequestMethods.Ftp.Rename
                    Reponse = CType(Requete.GetResponse(), FtpWebResponse)
                End If
            Next

            Reponse.Close()
            Requete.Abort()

        Catch ex As Exception
            ' Any error stops the remaining moves, and files already renamed stay moved.
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' renomme un fichier avec SSHServer 
    ''' </summary>
    ''' <param name="serveur">adresse du serveur sftp</param>
    ''' <param name="FichierOri">nom du fichier à renommer </param>
    ''' <param name="NewFtpUrl">url du fichier cible </param>
    ''' <param name="numcomite">numero du comité</param>
    ''' <param name="table_pw">table des mots de passe</param>
    ''' <returns>True si erreur</returns>
    Public Function FichSSH_Rename(serveur As String, FichierOri As String, NewFtpUrl As String, numcomite As Integer, table_pw() As String) As Boolean
        Dim login As String = ""
        Dim pws As String = ""
        Dim Cly As New Cryptage.Clef
        Try
            Cly.GetLogPW(numcomite, table_pw, login, pws)
            Dim objetSSH As New SftpClient(serveur, login, pws)
            objetSSH.KeepAliveInterval = TimeSpan.FromSeconds(60)
            objetSSH.OperationTimeout = TimeSpan.FromSeconds(10)

            objetSSH.Connect()
            'on renomme le fichier
            objetSSH.RenameFile(FichierOri, NewFtpUrl)
            objetSSH.Disconnect()
            Return False
        Catch ex As Exception
            ' The return value is inverted: True means failure. No error detail is kept.
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Renvoie d'un fichier vers un serveur SSH
    ''' NB :les fichiers sont depose sous leur nom avec ext ".trf" pour 
    ''' que celui ci ne soit pas traite par un serveur et verifier le succes de l'upload 
    ''' </summary>
    ''' <param name="NomFich">nom du fichier desire</param>
    ''' <param name="Fichier">fichier a uploader</param>
    ''' <param name="RepDesti">repertoire final</param>
    ''' <param name="domaine">url du serveur</param>
    ''' <param name="Port">port du serveur</param>
    ''' <param name="numComite">num comite </param>
    ''' <param name="table_pwd">table des mots de passe</param>
    ''' <param name="TextExport">texte ajoute</param>
    ''' <returns>date de dernier MAJ sur le serveur ou date min si erreur ou annulation</returns>
    Public Function UploadFileSSH(NomFich As String, ByRef Fichier As String, RepDesti As String, domaine As String, Port As Integer, numComite As Integer, table_pwd As String(), Optional TextExport As String = "") As DateTime
        Dim login As String = ""
        Dim pws As String = ""
        Dim Cly As New Cryptage.Clef
        Try
            If Not IsNothing(FormVisuUpload) Then
                ' Progress text is shown only when the window is visible and TextExport is not
                ' blank.
                If FormVisuUpload.Visible And TextExport.Trim() <> "" Then
                    FormVisuUpload.AddAction("")
                    FormVisuUpload.TextEvol.AppendText(TextExport)
                    FormVisuUpload.Refresh()
                End If
            End If
            Cly.GetLogPW(numComite, table_pwd, login, pws)
            Using objetSSH As New SftpClient(domaine, Port, login, pws)
            objetSSH.Connect()
            objetSSH.ChangeDirectory(RepDesti)
            'transfere le fichier
            Using fichierTexte As New FileStream(Fichier, FileMode.Open)
            ' The file is uploaded as NomFich.trf and renamed to NomFich only once it shows up in
            ' the listing, so anything polling RepDesti never picks up a partial upload under the
            ' final name.
            objetSSH.UploadFile(fichierTexte, NomFich & ".trf")
            ' If the .trf file is not found in this listing, datemaj stays DateTime.MinValue and
            ' the file keeps its .trf name on the server.
            Dim listeFich = objetSSH.ListDirectory(RepDesti)
            Dim datemaj = DateTime.MinValue
            For Each FichSftp As SftpFile In listeFich
                If FichSftp.Name = NomFich & ".trf" Then
                    datemaj = FichSftp.LastWriteTime
                    ' The names are relative, and they resolve against RepDesti because of the
                    ' earlier ChangeDirectory.
                    objetSSH.RenameFile(FichSftp.Name, NomFich)
                    If Not IsNothing(FormVisuUpload) Then
                        If FormVisuUpload.Visible Then
                            FormVisuUpload.TextEvol.AppendText(" --Transfert Ok ")
                        End If
                    End If
                End If
            Next
            fichierTexte.Close() : fichierTexte.Dispose()
            objetSSH.Disconnect()

            Return datemaj
            End Using
            End Using

        Catch ex As Exception
            traiterreur(False, "Erreur UpLoadSSH " & ex.Message & vbCrLf & ex.StackTrace, True)
            If Not IsNothing(FormVisuUpload) Then
                If FormVisuUpload.Visible Then
                    FormVisuUpload.TextEvol.AppendText(" --Erreur  " & ex.Message & vbCrLf)
                End If
            End If
            ' Nothing converts to DateTime.MinValue, so callers cannot tell an error from a file
            ' missing from the listing; both give MinValue.
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' ecrire un string dans un fichier 
    ''' </summary>
    ''' <param name="DataXML">string a ecrire</param>
    ''' <param name="NomFich">fichier cible</param>
    Public Sub EcritFich(DataXML As String, NomFich As String)

        Try
            ' False overwrites any existing file. Encoding.UTF8 writes a byte order mark, and
            ' WriteLine adds a trailing line break.
            Dim Fichier As New StreamWriter(NomFich, False, System.Text.Encoding.UTF8)
            Fichier.WriteLine(DataXML)
            Fichier.Close()

        Catch ex As System.Exception
            ' Errors are only reported, so the caller cannot tell whether the file was written.
            traiterreur(False, "Erreur EcritFich :" & NomFich & " " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Compresse un fichier 
    ''' </summary>
    Public Function CompressFichGz(NomFichOri As String, NomFichDesti As String) As Boolean
        Try
            Using f1 As New IO.Compression.GZipStream(File.Create(NomFichDesti), IO.Compression.CompressionMode.Compress)
            Using finput As FileStream = File.OpenRead(NomFichOri)
            ' In VB the bound is the last index, so this buffer holds 4097 bytes.
            Dim bufMer(4096) As Byte
            ' Closing the gzip stream writes its trailer. The .gz file is incomplete until then.
            StreamUtils.Copy(finput, f1, bufMer) : f1.Close() : finput.Close()
            End Using
            End Using
            Return True
        Catch ex As Exception
            traiterreur(False, "Erreur compression fichier :" & NomFichOri & vbCrLf & ex.StackTrace, True)
            If File.Exists(NomFichDesti) Then File.Delete(NomFichDesti)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Archive un fichier local
    ''' </summary>
    ''' <param name="nomfich">nom du fichier à archiver</param>
    ''' <remarks>ajouter  #.Numero de version </remarks>
    Public Sub ArchiveFile(nomfich As String, Optional extFich As String = ".fdme")
        Try
            Dim rep As String = IO.Path.GetDirectoryName(nomfich)
            ' The extension is stripped, so nomfich may be given with or without one.
            nomfich = rep & "/" & IO.Path.GetFileNameWithoutExtension(nomfich)
            If IO.File.Exists(nomfich & extFich) Then
                Dim nomSSext = IO.Path.GetFileNameWithoutExtension(nomfich)
                ' Numbering starts at the count of existing copies and then skips taken numbers.
                ' For example, with .sve_000 and .sve_002 present, the count is 2, 002 is taken,
                ' and the copy becomes .sve_003. Archives always get ".sve_" whatever extFich is.
                Dim numero As Integer = Directory.GetFiles(rep, nomSSext & ".sve_*").Count
                While IO.File.Exists(nomfich + ".sve_" & Format(numero, "000"))
                    numero = numero + 1
                End While
                ' RenameFile takes a bare name, so the archive stays in the same folder as the
                ' original.
                My.Computer.FileSystem.RenameFile(nomfich & extFich, nomSSext + ".sve_" + Format(numero, "000"))
            End If
        Catch ex As Exception
            traiterreur(False, "Archivage impossible :" & nomfich + vbCrLf + ex.Message, True)
        End Try

    End Sub
    Public Sub ArchiveFileUSB(nomfich As String, extFich As String)
        Try
            Dim fso
            fso = CreateObject("Scripting.FileSystemObject")
            For Each Drive In fso.Drives
                If EstClefUsb(Drive) Then
                    ' The file name is taken relative to the drive root. Only the first USB key
                    ' that holds it is archived.
                    If IO.File.Exists(Drive.path & ("/") & nomfich & extFich) Then
                        ArchiveFile(Drive.path & ("/") & nomfich, extFich)
                        Exit Sub
                    End If
                End If
            Next

        Catch ex As Exception
            traiterreur(False, "Archivage USB impossible : " & nomfich & extFich + vbCrLf + ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Archive un fichier local
    ''' </summary>
    ''' <param name="nomfich">nom du fichier à archiver</param>
    ''' <remarks>ajouter  #.Numero de version </remarks>
    Public Sub ArchiveFilePdf(nomfich As String)
        Try
            Dim rep As String = IO.Path.GetDirectoryName(nomfich)
            If IO.File.Exists(nomfich + ".pdf") Then
                Dim nomSSext = IO.Path.GetFileNameWithoutExtension(nomfich)
                ' Unlike ArchiveFile, nomfich must already be given without ".pdf".
                Dim numero As Integer = Directory.GetFiles(rep, nomSSext + ".pdf_*").Count
                While IO.File.Exists(nomfich + ".pdf_" + Format(numero, "000"))
                    numero = numero + 1
                End While
                My.Computer.FileSystem.RenameFile(nomfich + ".pdf", nomSSext + ".pdf_" + Format(numero, "000"))
            End If
        Catch ex As Exception
            traiterreur(False, "Archivage impossible :" & nomfich & ".pdf", True)
        End Try

    End Sub

    ''' <summary>
    ''' teste presence fichier sur clef USB
    ''' </summary>
    ''' <param name="nomfich">nom du fichier</param>
    ''' <returns>contenu du fichier ou chaine vide</returns>
    Public Function Lit_FichUSB(nomfich As String) As String
        Try
            Dim fso
            fso = CreateObject("Scripting.FileSystemObject")
            For Each Drive In fso.Drives
                If EstClefUsb(Drive) Then
                    If IO.File.Exists(Drive.path & ("/") & nomfich) Then
                        ' The first USB key holding the file wins. An empty string means either
                        ' the file is absent or an error occurred.
                        Return IO.File.ReadAllText(Drive.path & ("/") & nomfich)
                    End If
                End If
            Next

        Catch ex As Exception
            traiterreur(False, "Erreur LitFichier USB:" & nomfich & ".pdf", True)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' importe les feuilles depuis clef usb
    ''' </summary>
    Public Sub Importe_Feuille_Usb()
        Dim DossiersImp As String() = {}
        Dim tableCopie As String() = {}
        Dim fichisole As String = ""
        Dim fichLoc As String = ""
        Dim NomPDF As String = ""
        Dim ObjetGlobalFeuille As New XMLFeuille
        Dim fichierFdme As DetFich
        Dim fichFeuille As feuille = Nothing
        Dim dossierPdf As String = ""
        Dim fso = CreateObject("Scripting.FileSystemObject")

        For Each Drive In fso.Drives
            If EstClefUsb(Drive) AndAlso IO.Directory.Exists(Drive.path & ("/") & CONST_NOMREPFEUILLES) Then
                DossiersImp = IO.Directory.GetFiles(Drive.path & ("/") & CONST_NOMREPFEUILLES, "*.fdme")
                ' This grows the array to hold every drive's files. For example, with 3 files
                ' already and 2 new ones, the upper bound becomes 4, and the new files go to
                ' indexes 3 and 4.
                ReDim Preserve tableCopie(tableCopie.Count() + DossiersImp.Count() - 1)
                Array.ConstrainedCopy(DossiersImp, 0, tableCopie, tableCopie.Count() - DossiersImp.Count(), DossiersImp.Count())
            End If
        Next
        'on normalise les repertoires
        If tableCopie.Count >= 1 Then
            For Each FichUsb As String In tableCopie
                fichisole = Path.GetFileNameWithoutExtension(FichUsb).Trim()
                fichLoc = TestFeuilleDisque(fichisole)
                If fichLoc <> "" Then
                    'on ecrase que si le fichier usb  a ete cree APRES le fichier disque
                    If File.GetCreationTime(fichLoc) < File.GetCreationTime(FichUsb) Then
                        Try
                            fichierFdme = New DetFich(Nothing)
                            fichierFdme.Nomfich = FichUsb
                            ' Only sheets in state 5 (filled in, right folder, seal intact, saved
                            ' by the current user) are imported. Any other sheet is skipped
                            ' without a message.
                            If Teste_Etat_Feuille(fichierFdme) = 5 Then
                                Dim ObjetFeuilleUsb As New XMLFeuille
                                ObjetFeuilleUsb.LitFeuille(FichUsb, True)
                                fichFeuille = ObjetFeuilleUsb.feuille
                                'on transfere dans la MDB le feuille a importer 
                                SauveFeuilleMdb(fichFeuille)
                                ' sauvegarde de la feuille
                                If IO.File.Exists(CONST_REPFEUILLES & fichisole & ".fdme") Then
                                    ' File.Copy below does not overwrite, so an existing local
                                    ' .fdme must be archived away first.
                                    ArchiveFile(CONST_REPFEUILLES & fichisole, ".fdme")
                                End If
                                File.Copy(FichUsb, CONST_REPFEUILLES & fichisole & ".fdme")
                                ' The USB copy is turned into a numbered .sve_ archive on the key,
                                ' so the same sheet is not imported again on the next run.
                                ArchiveFile(IO.Path.GetDirectoryName(FichUsb) & "/" & IO.Path.GetFileNameWithoutExtension(FichUsb), ".fdme")
                                NomPDF = fichFeuille.GenereNomFich
                                dossierPdf = IO.Path.GetDirectoryName(FichUsb)
                                If IO.File.Exists(dossierPdf & "/pdf/" & NomPDF & ".pdf") Then
                                    If IO.File.Exists(CONST_REPFEUILLES & "/Pdf/" & NomPDF & ".pdf") Then
                                        ArchiveFilePdf(CONST_REPFEUILLES & "/Pdf/" & NomPDF)
                                    End If
                                    File.Copy(dossierPdf & "/pdf/" & NomPDF & ".pdf", CONST_REPFEUILLES & "/Pdf/" & NomPDF & ".pdf")
                                Else
                                    'sauvegarde du fichier pdf si inexistant
                                    If IO.File.Exists(CONST_REPFEUILLES & "/Pdf/" & NomPDF & ".pdf") Then
                                        ArchiveFilePdf(CONST_REPFEUILLES & "/Pdf/" & NomPDF)
                                    End If
                                    ' When the key has no PDF for this sheet, one is generated
                                    ' from the imported sheet instead.
                                    fichFeuille.GenerePdf(CONST_REPFEUILLES & "Pdf/" & NomPDF & ".pdf", False)

                                End If
                            End If
                        Catch ex As Exception
                            ' A failure here only skips this sheet; the loop goes on with the next
                            ' file.
                            traiterreur(False, "Erreur lecture fichier :" & FichUsb & " format incorrect ", True)
                        End Try
                    End If

                Else
                    Try
                        fichierFdme = New DetFich(Nothing)
                        fichierFdme.Nomfich = FichUsb
                        If Teste_Etat_Feuille(fichierFdme) = 5 Then
                            ' TestFeuilleDisque found neither .fdme nor .sve locally, so this copy
                            ' has no existing target.
                            File.Copy(FichUsb, CONST_REPFEUILLES & fichisole & ".fdme")
                            ArchiveFile(IO.Path.GetDirectoryName(FichUsb) & "/" & IO.Path.GetFileNameWithoutExtension(FichUsb), ".fdme")

                            Dim ObjetFeuilleUsb As New XMLFeuille
                            ' The sheet is read from the local copy, because the USB file has just
                            ' been archived under another name.
                            ObjetFeuilleUsb.LitFeuille(CONST_REPFEUILLES & fichisole & ".fdme", True)
                            fichFeuille = ObjetFeuilleUsb.feuille
                            'on transfere dans la MDB le feuille a importer 
                            SauveFeuilleMdb(fichFeuille)
                            NomPDF = fichFeuille.GenereNomFich
                            dossierPdf = IO.Path.GetDirectoryName(FichUsb)
                            If IO.File.Exists(dossierPdf & "/pdf/" & NomPDF & ".pdf") Then
                                If IO.File.Exists(CONST_REPFEUILLES & "/Pdf/" & NomPDF & ".pdf") Then
                                    ArchiveFilePdf(CONST_REPFEUILLES & "/Pdf/" & NomPDF)
                                End If
                                File.Copy(dossierPdf & "/pdf/" & NomPDF & ".pdf", CONST_REPFEUILLES & "/Pdf/" & NomPDF & ".pdf")
                            Else
                                'sauvegarde du fichier pdf si inexistant
                                If IO.File.Exists(CONST_REPFEUILLES & "/Pdf/" & NomPDF & ".pdf") Then
                                    ArchiveFilePdf(CONST_REPFEUILLES & "/Pdf/" & NomPDF)
                                End If
                                fichFeuille.GenerePdf(CONST_REPFEUILLES & "Pdf/" & NomPDF & ".pdf", False)

                            End If
                        End If
                    Catch ex As Exception
                        traiterreur(False, "Erreur traitement  fichier usb :" & FichUsb & " format incorrect " + vbCrLf + ex.StackTrace, True)
                    End Try

                End If
            Next
        End If

    End Sub


End Module
