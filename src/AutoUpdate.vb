Imports System.Net
Imports System.IO
''' <summary>
''' Shared update routines. af checks the download server and falls back to UpdateFromUsb,
''' MiseAjourUpload refreshes one local file from the server, and SauveUsb mirrors those local files
''' into a USB backup folder whose VersionMaj.dat is read back by UpdateFromUsb and RazSaisonPrec.
''' </summary>
Public Module AutoUpdate
    ' Web client used to connect with your website.
    Dim myWebClient As WebClient

    ''' <summary>
    ''' Sends a HEAD request to read the server's Last-Modified and Content-Length headers. It
    ''' downloads UrlFile into FileDesti only when the local file is missing, older, or a different
    ''' size, then stamps the local file with the server time. Any failure is passed to traiterreur,
    ''' and callers continue.
    ''' </summary>
    Public Sub MiseAjourUpload(UrlFile As String, FileDesti As String)
        Dim LeCryptage As New Cryptage.Clef
        Dim LeUser As String
        Dim LePass As String
        Try
            ' Taken before any download. When the file does not exist yet the FileInfo is still
            ' valid, and it is only read in the Else branch where the file exists.
            Dim FichInfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FileDesti)
            ' The same decrypted pair authenticates both the HEAD request and the DownloadFile
            ' calls below.
            LeUser = LeCryptage.DecryptePW("<ENCRYPTED_USER>", "<CRYPT_KEY>")
            LePass = LeCryptage.DecryptePW("<ENCRYPTED_PASSWORD>", "<CRYPT_KEY>")
            Dim req As WebRequest = WebRequest.Create(UrlFile)
            req.Credentials = New NetworkCredential(LeUser, LePass)
            ' HEAD returns only headers, so the size and date check costs no transfer of the file
            ' body.
            req.Method = "HEAD"
            ' GetResponse throws a WebException on error statuses such as 401 or 404. That lands
            ' in Catch, so nothing is downloaded and the existing local file is left as is.
            Dim resp As HttpWebResponse = req.GetResponse()
            Dim ModifieTime As System.DateTime
            Dim ContentLength As Long

            ModifieTime = resp.LastModified
            ' ContentLength is -1 when the server sends no length header. Any real local length
            ' then differs at the comparison below, so the file is fetched again on every call.
            ContentLength = resp.ContentLength
            resp.Close()
            req.Abort()
            ' compare si les deux fichiers sont les mêmes pour eviter de les télecharger pour rien

            If Not File.Exists(FileDesti) Then
                ' Arguments are showUI False, a 1000 ms connection timeout, and overwrite True.
                My.Computer.Network.DownloadFile(UrlFile, FileDesti, LeUser, LePass, False, 1000, True)
                ' Copying the server's Last-Modified onto the local file makes the next call's
                ' comparison see equal times, so an unchanged file is not downloaded again.
                System.IO.File.SetCreationTime(FileDesti, ModifieTime)
                System.IO.File.SetLastWriteTime(FileDesti, ModifieTime)
            Else
                ' Example: server time equals local time and both sizes are 2048, so nothing
                ' happens. If the server file is an hour newer, or its size is 2050, the local
                ' file is replaced.
                If ModifieTime > FichInfo.LastWriteTime Or ContentLength <> FichInfo.Length Then
                    File.Delete(FileDesti)
                    My.Computer.Network.DownloadFile(UrlFile, FileDesti, LeUser, LePass, False, 1000, True)
                    req.Abort()
                    System.IO.File.SetCreationTime(FileDesti, ModifieTime)
                    System.IO.File.SetLastWriteTime(FileDesti, ModifieTime)
                    ' mise a jour du fichier 
                End If
            End If
            req.Abort()
            req = Nothing
        Catch ex As Exception
            traiterreur(False, "Erreur Mise à jour upload " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether CONST_REPDATA holds data from an accepted version. The test reads the third
    ''' dot-separated field of VersionMaj.dat, which must be at least 3. If the file is missing or
    ''' the field is lower, the data folder and the matching USB backup folders are wiped, and the
    ''' folder is recreated stamped with the running version. Returns False when a deletion fails or
    ''' any exception occurs, otherwise True.
    ''' </summary>
    Public Function RazSaisonPrec() As Boolean
        Dim SaisonPrec As Boolean = True
        Try
            Dim szVersion As String
            Dim szVArrayVersion() As String

            If File.Exists(CONST_REPDATA & "VersionMaj.dat") Then
                szVersion = File.ReadAllText(CONST_REPDATA & "VersionMaj.dat")
                szVArrayVersion = szVersion.Split("."c)
                If CDbl(szVArrayVersion(2)) < 3 Then SaisonPrec = False
            Else
                SaisonPrec = False
            End If
            If SaisonPrec = False Then
                ' Recursive delete. The existence check that follows catches a folder that is
                ' still present afterwards and stops with a message asking for administrator
                ' rights.
                Directory.Delete(CONST_REPDATA, True)
                If System.IO.Directory.Exists(CONST_REPDATA) Then
                    traiterreur(True, "Impossible d'effacer le répertoire " & CONST_REPDATA & vbCrLf & "Réexécuter le programme en mode Administrateur ou effacer le fichier Manuellement", True)
                    Return False
                End If


                Dim oShell As Object
                Dim oDrives As Object
                Dim oAllDrives() As Object = New Object() {}
                ' Drives are enumerated through the late-bound Scripting.FileSystemObject COM
                ' object, and EstClefUsb filters them down to USB keys.
                oShell = CreateObject("Scripting.FileSystemObject")
                oDrives = oShell.Drives
                Dim szNomRep As String
                For Each oDriveCourrant In oDrives
                    If EstClefUsb(oDriveCourrant) Then
                        ReDim Preserve oAllDrives(oAllDrives.Count)
                        ' Backup folder on the key, using the same layout SauveUsb writes: drive
                        ' path, "/", CONST_NOMREPSAUVE, "/".
                        szNomRep = oDriveCourrant.path & "/" & CONST_NOMREPSAUVE & "/"
                        If File.Exists(szNomRep & "VersionMaj.dat") Then
                            szVersion = File.ReadAllText(szNomRep & "VersionMaj.dat")
                            szVArrayVersion = szVersion.Split("."c)

                            ' Same third-field test as for the local data. A backup whose field is
                            ' 3 or more is left untouched.
                            If CDbl(szVArrayVersion(2)) < 3 Then
                                Directory.Delete(szNomRep, True)
                                If System.IO.Directory.Exists(szNomRep) Then
                                    traiterreur(True, "Impossible d'effacer le répertoire " & szNomRep & vbCrLf & "Réexécuter le programme en mode Administrateur ou effacer le fichier Manuellement", True)
                                    Return False
                                End If
                            End If
                        Else
                            ' A backup folder with no VersionMaj.dat cannot be checked, so it is
                            ' removed outright.
                            If System.IO.Directory.Exists(szNomRep) Then
                                Directory.Delete(szNomRep, True)
                            End If
                            If System.IO.Directory.Exists(szNomRep) Then
                                traiterreur(True, "Impossible d'effacer le répertoire " & szNomRep & vbCrLf & "Réexécuter le programme en mode Administrateur ou effacer le fichier Manuellement", True)
                                Return False
                            End If
                        End If
                    End If
                Next
                ' Recreated empty and stamped with the running version. If that version's third
                ' field is below 3, the next call resets the data again.
                Directory.CreateDirectory(CONST_REPDATA)
                Dim Sw As New StreamWriter(CONST_REPDATA & "VersionMaj.dat", False, System.Text.Encoding.UTF8)
                Sw.WriteLine(My.Application.Info.Version.ToString)
                Sw.Close()

            End If
        Catch ex As Exception
            traiterreur(False, "Erreur RAZ Saison Précédente" & vbCrLf _
                        & ex.Message _
                        & vbCrLf & "Réexécuter le programme en mode Administrateur ou effacer les fichiers Manuellement", True)
            Return False
        End Try
        Return True
    End Function

    ' Get the latest version. 
    Public Function af() As Boolean
        ' Reads the server's VersionMaj.dat with credentials. If the server version is newer than
        ' the running assembly, it downloads and launches the installer and closes SaisieFeuilles.
        ' An unreachable server or any exception sends control to UpdateFromUsb instead.
        Dim LeCryptage As New Cryptage.Clef
        Dim LeUser As String
        Dim LePass As String
        Dim MAJToken As Boolean = False
        ' Application name
        Dim appName As String = Application.ProductName
        Dim web As WebClient = New WebClient()
        Dim lastUpdate As DateTime = DateTime.MinValue
        Dim FichierVersionServ As String
        Dim UrlTelech As String = ""
        Dim serverVersion As Version = New Version()
        Try
            LeUser = LeCryptage.DecryptePW("<ENCRYPTED_USER>", "<CRYPT_KEY>")
            LePass = LeCryptage.DecryptePW("<ENCRYPTED_PASSWORD>", "<CRYPT_KEY>")

            myWebClient = New WebClient()
            myWebClient.Credentials = New NetworkCredential(LeUser, LePass)

            If TestServeur("http://downloads.example/Outils/VersionMaj.dat", 0) Then
                ' BaseAddress lets the relative names "VersionMaj.dat" and "UrlTelech.dat" resolve
                ' against that folder.
                myWebClient.BaseAddress = "http://downloads.example/Outils/"

                FichierVersionServ = myWebClient.DownloadString("VersionMaj.dat")
                ' récupere l'URL de telechargement 
                Try
                    UrlTelech = myWebClient.DownloadString("UrlTelech.dat")
                Catch ex As Exception
                    UrlTelech = ""
                End Try
                If UrlTelech <> "" Then
                    CONST_URLTELECH = UrlTelech
                End If
                If Version.Parse(FichierVersionServ).CompareTo(My.Application.Info.Version) > 0 Then
                    Dim Rep As MsgBoxResult = MsgBox("Une nouvelle version du Logiciel est disponible , la mise a jour va être installée " _
                                                     , MsgBoxStyle.Information _
                                                     , "Mise à jour SaisieFeuilleHand")

                    ' The installer is saved into CONST_REPDATA and started from there. The main
                    ' form is closed right after the launch.
                    myWebClient.DownloadFile("https://downloads.example/Outils/install_feuille_de_match.exe", CONST_REPDATA & "install_feuille_de_match.exe")
                    Process.Start(CONST_REPDATA & "install_feuille_de_match.exe")
                    SaisieFeuilles.Close()
                Else
                    CONST_INFOMAJ = "La version du Logiciel est à jour"
                End If


                myWebClient.Dispose()
            Else
                UpdateFromUsb()
            End If
        Catch ex As Exception
            ' Any failure, including one partway through the installer download, falls back to
            ' looking for an update on USB keys.
            UpdateFromUsb()
        End Try
        Return MAJToken
    End Function

    ''' <summary>
    ''' If the alert file is reachable, downloads it to the temp folder, shows it modally in
    ''' Form_Info, and deletes it. The Catch is empty, so a missing file or network error ends the
    ''' call without any message.
    ''' </summary>
    Public Sub TesteMessage()
        Dim LeCryptage As New Cryptage.Clef
        Dim RepFich As String = CONST_TEMPDIR & "alerte.rtf"
        Dim Data() As Byte = {}
        Try
            If TestServeur("http://downloads.example/Outils/Alerte.rtf", 500) Then
                Dim LeUser As String = LeCryptage.DecryptePW("<ENCRYPTED_USER>", "<CRYPT_KEY>")
                Dim LePass As String = LeCryptage.DecryptePW("<ENCRYPTED_PASSWORD>", "<CRYPT_KEY>")
                myWebClient = New WebClient()
                myWebClient.Credentials = New NetworkCredential(LeUser, LePass)
                myWebClient.DownloadFile("http://downloads.example/Outils/Alerte.rtf", RepFich)
                myWebClient.Dispose()

                Dim FormInf As New Form_Info
                FormInf.RichTextBoxInfo.ResetText()
                ' LoadFile reads the file as RTF, so the downloaded file must be in that format.
                FormInf.RichTextBoxInfo.LoadFile(RepFich)
                FormInf.Visible = False
                FormInf.Enabled = True
                FormInf.ButtonFerme.Visible = True
                FormInf.ShowDialog()
                FormInf.Dispose()
                ' The file is removed only after ShowDialog returns, because the RichTextBox
                ' loaded it from this path.
                File.Delete(RepFich)

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Collects USB keys through EstClefUsb and reads VersionMaj.dat in each key's backup folder.
    ''' It keeps the key with the highest version above the running one, copies the installer, help
    ''' PDFs and auxiliary installers into CONST_REPDATA, then launches the installer and closes
    ''' SaisieFeuilles.
    ''' </summary>
    Public Sub UpdateFromUsb()
        ' détecte la présence des clefs usb pour lancer une mise à jour :
        Dim oShell As Object
        Dim oDrives As Object
        Dim oAllDrives() As Object
        Dim oDriveCourrant As Object 'Drive
        Dim VersionUsb As System.Version = Nothing
        Dim oUsbAvecSetup As Object = Nothing
        Dim _versionDisk As Version
        Dim szNomRep As String
        Try
            Cursor.Current = Cursors.WaitCursor
            oShell = CreateObject("Scripting.FileSystemObject")
            oDrives = oShell.Drives
            ' ReDim to -1 gives an empty array of Length 0, and each USB key grows it by one slot.
            ReDim oAllDrives(-1)
            For Each oDriveCourrant In oDrives
                If EstClefUsb(oDriveCourrant) Then
                    ReDim Preserve oAllDrives(oAllDrives.Length)
                    oAllDrives(oAllDrives.Length - 1) = oDriveCourrant
                End If
            Next
            ' With no USB key there is nothing to fall back on, so only the status text is set.
            If oAllDrives.Length < 1 Then
                CONST_INFOMAJ = "La mise à jour du lociciel n'a pu être vérifiée sur le serveur distant"
                Exit Sub
            End If
            If oAllDrives.Length >= 1 Then
                For Each oDrive In oAllDrives
                    oDriveCourrant = oDrive
                    ' d'abord on recherche s'il n'y a pas un répertoire de mise à jour plus récent
                    szNomRep = oDriveCourrant.path & "/" & CONST_NOMREPSAUVE & "/"
                    If File.Exists(szNomRep & "VersionMaj.dat") Then
                        _versionDisk = Version.Parse(File.ReadAllText(szNomRep & "VersionMaj.dat"))
                        If _versionDisk.CompareTo(My.Application.Info.Version) > 0 Then
                            If IsNothing(VersionUsb) Then
                                VersionUsb = _versionDisk
                                oUsbAvecSetup = oDriveCourrant

                            Else
                                If _versionDisk.CompareTo(VersionUsb) > 0 Then
                                    VersionUsb = _versionDisk
                                    oUsbAvecSetup = oDriveCourrant
                                End If

                            End If
                        Else
                            CONST_INFOMAJ = "La version du Logiciel est à jour"
                        End If
                    End If

                Next

            End If
            If Not IsNothing(oUsbAvecSetup) Then
                MsgBox("Une nouvelle version du Logiciel est disponible , la mise a jour va être installée ", MsgBoxStyle.Information, "Mise à jour SaisieFeuilleHand")
                Try
                    ' The old copy is deleted first because File.Copy without the overwrite flag
                    ' throws when the destination exists. The empty Catch ignores a failure to
                    ' delete.
                    File.Delete(CONST_REPDATA & "install_feuille_de_match.exe")
                Catch ex As Exception

                End Try
                If File.Exists(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "install_feuille_de_match.exe") Then
                    File.Copy(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "install_feuille_de_match.exe", CONST_REPDATA & "install_feuille_de_match.exe")
                End If
                ' recopie de l'application de base ou de mise à jour
                Try
                    File.Delete(CONST_REPDATA & "FDME_Aide.pdf")

                Catch ex As Exception

                End Try
                Try
                    File.Delete(CONST_REPDATA & "GDME_Aide.pdf")

                Catch ex As Exception

                End Try

                If File.Exists(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "FDME_Aide.pdf") Then
                    File.Copy(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "FDME_Aide.pdf", CONST_REPDATA & "FDME_Aide.pdf")

                End If
                If File.Exists(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "GDME_Aide.pdf") Then
                    File.Copy(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "GDME_Aide.pdf", CONST_REPDATA & "GDME_Aide.pdf")

                End If
                Try
                    File.Delete(CONST_REPDATA & "dotNetFx40_Full_x86_x64.exe")

                Catch ex As Exception

                End Try
                ' The .NET Framework 4.0 installer sits in the AuxSetup subfolder, matching where
                ' SauveUsb puts it.
                If File.Exists(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "AuxSetup/dotNetFx40_Full_x86_x64.exe") Then

                    File.Copy(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "AuxSetup/dotNetFx40_Full_x86_x64.exe", CONST_REPDATA & "dotNetFx40_Full_x86_x64.exe")
                End If
                If File.Exists(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "Handball_Assistance_V2.exe") Then
                    File.Copy(oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/" & "Handball_Assistance_V2.exe", CONST_REPDATA & "Handball_Assistance_V2.exe")

                End If

                Process.Start(CONST_REPDATA & "install_feuille_de_match.exe")
                SaisieFeuilles.Close()
                szNomRep = oUsbAvecSetup.path & "/" & CONST_NOMREPSAUVE & "/"
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            traiterreur(True, "Erreur Mise à jour USB  " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the named help file from the server, then opens the local copy with OuvreFichier.
    ''' MiseAjourUpload handles its own errors, so an older local copy is still opened when the
    ''' server cannot be reached.
    ''' </summary>
    Public Sub TelechargeAide(NomFichAide)
        Dim RepFich As String = ""
        Try
            MiseAjourUpload("http://downloads.example/Outils/" & NomFichAide, CONST_REPDATA & NomFichAide)
            RepFich = CONST_REPDATA & NomFichAide
            If File.Exists(RepFich) Then
                OuvreFichier(RepFich)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur affichage aide " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies fileori over filedesti unless both exist with the same last-write time and length.
    ''' Returns True only when a copy is made. It returns False when the files match or the source
    ''' is missing, and also after an exception, since the return value keeps its default.
    ''' </summary>
    Public Function MajUsbFile(fileori As String, filedesti As String) As Boolean
        Try
            Dim orifich As FileInfo = My.Computer.FileSystem.GetFileInfo(fileori)
            Dim destfich As FileInfo = My.Computer.FileSystem.GetFileInfo(filedesti)

            If orifich.Exists And destfich.Exists Then
                ' Example: both files are 5000 bytes with identical write times, so no copy is
                ' made. A one-second or one-byte difference causes a copy.
                If orifich.LastWriteTime = destfich.LastWriteTime And orifich.Length = destfich.Length Then
                    Return False
                End If
            End If
            If orifich.Exists Then
                ' File.Copy on Windows keeps the source's last-write time, so a second call with
                ' unchanged files finds them equal and skips the copy.
                System.IO.File.Copy(fileori, filedesti, True)
                MajUsbFile = True
            Else
                Return False
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur copie sur USB " & fileori & "-> " & filedesti & vbCrLf & ex.Message, True)
        End Try

    End Function

    ''' <summary>
    ''' For each distributed file, first refreshes the local copy in CONST_REPDATA from the server,
    ''' then mirrors it into RepSauve with MajUsbFile, logging each step in Form_VisuTelech.
    ''' RepSauve is joined directly to the file names, so it needs a trailing separator.
    ''' </summary>
    Public Sub SauveUsb(RepSauve As String)
        Try
            Form_VisuTelech.AddAction("Sauvegarde Fichier Installation install_feuille_de_match.exe")
            MiseAjourUpload("https://downloads.example/Outils/install_feuille_de_match.exe", CONST_REPDATA & "install_feuille_de_match.exe")
            Cursor.Current = Cursors.WaitCursor
            ' Or evaluates both operands, so MajUsbFile always runs. VersionMaj.dat is rewritten
            ' when the installer was copied or when the marker is missing. It stores the running
            ' version, which UpdateFromUsb and RazSaisonPrec later read from the key.
            If MajUsbFile(CONST_REPDATA & "install_feuille_de_match.exe", RepSauve & "install_feuille_de_match.exe") Or Not File.Exists(RepSauve & "VersionMaj.dat") Then
                ' mise a jour du dat pour indiquer dans l'USB la derniere version charger sur le stick
                Try
                    File.Delete(RepSauve & "VersionMaj.dat")
                Catch ex As Exception

                End Try
                Dim Sw As New StreamWriter(RepSauve & "VersionMaj.dat", False, System.Text.Encoding.UTF8)



                Sw.WriteLine(My.Application.Info.Version.ToString)
                Sw.Close()
            End If

            Form_VisuTelech.AddAction("Sauvegarde Fichier Aide FDME_Aide.pdf")
            MiseAjourUpload("http://downloads.example/Outils/FDME_Aide.pdf", CONST_REPDATA & "FDME_Aide.pdf")
            Cursor.Current = Cursors.WaitCursor
            MajUsbFile(CONST_REPDATA & "FDME_Aide.pdf", RepSauve & "FDME_Aide.pdf")

            Form_VisuTelech.AddAction("Sauvegarde Fichier Aide GDME_Aide.pdf")
            MiseAjourUpload("http://downloads.example/Outils/GDME_Aide.pdf", CONST_REPDATA & "GDME_Aide.pdf")
            Cursor.Current = Cursors.WaitCursor
            MajUsbFile(CONST_REPDATA & "GDME_Aide.pdf", RepSauve & "GDME_Aide.pdf")
            ' The AuxSetup folder must exist before the two auxiliary installers are copied into
            ' it, because File.Copy does not create directories.
            If Not (Directory.Exists(RepSauve & "AuxSetup")) Then
                Directory.CreateDirectory(RepSauve & "AuxSetup")
            End If
            Form_VisuTelech.AddAction("Sauvegarde Fichier Framework 4.0 dotNetFx40_Full_x86_x64.exe")
            MiseAjourUpload("http://downloads.example/Outils/dotNetFx40_Full_x86_x64.exe", CONST_REPDATA & "dotNetFx40_Full_x86_x64.exe")
            Cursor.Current = Cursors.WaitCursor
            MajUsbFile(CONST_REPDATA & "dotNetFx40_Full_x86_x64.exe", RepSauve & "AuxSetup/dotNetFx40_Full_x86_x64.exe")

            Form_VisuTelech.AddAction("Sauvegarde Fichier Jet 4.0 jet4sp8.exe")
            MiseAjourUpload("http://downloads.example/Outils/jet4sp8.exe", CONST_REPDATA & "jet4sp8.exe")
            Cursor.Current = Cursors.WaitCursor
            MajUsbFile(CONST_REPDATA & "jet4sp8.exe", RepSauve & "AuxSetup/jet4sp8.exe")

            Form_VisuTelech.AddAction("Sauvegarde Fichier Assistance Handball_Assistance_V2.exe")
            MiseAjourUpload("http://downloads.example/Outils/Handball_Assistance_V2.exe", CONST_REPDATA & "Handball_Assistance_V2.exe")
            Cursor.Current = Cursors.WaitCursor
            MajUsbFile(CONST_REPDATA & "Handball_Assistance_V2.exe", RepSauve & "Handball_Assistance_V2.exe")

        Catch ex As Exception
            ' Any exception stops the remaining files from being mirrored. Files already copied
            ' stay on the key.
            traiterreur(False, "Erreur Sauvegarde Fichier Setup " & ex.Message, True)
        End Try

    End Sub

End Module
