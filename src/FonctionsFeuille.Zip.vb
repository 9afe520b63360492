' Packages recent match-sheet files (.fdme) into a zip for sending by mail, and unpacks such a zip
' back into the local sheet folder. It also parses FTP directory-listing lines and manages the
' separate photo database and the log files. Sending goes EnvoieDataMail → ZipDir →
' CompressFolder, which zip a temporary "mail" folder under CONST_REPFEUILLES. Receiving goes
' ImporteZip → ExtraitZip, which extract into a temporary "MailImp" folder, save each sheet to the
' database and place its PDF. The photo data lives in PhotosLic.mdb, opened through connexPhoto
' and linked into the main database as the PhotoLic table.
Imports System
Imports ICSharpCode
Imports System.Net.Mail
Imports ICSharpCode.SharpZipLib
Imports System.Security.Cryptography
Imports OleDb

Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Shapes
Imports MigraDoc.DocumentObjectModel.Tables


Imports SaisieFeuilleHand.FonctionsFeuille
Imports System.Text

Partial Module FonctionsFeuille

    ''' <summary>
    ''' Gathers the sheets whose match date is within five days of now, copies them into a fresh
    ''' "mail" folder, zips that folder to feuilles.zfdme and opens the mail form on it. Sheets of
    ''' older matches are archived instead. Importe_Feuille_Usb runs first so that sheets brought on
    ''' a USB key are in the folder before the scan.
    ''' </summary>
    Public Sub EnvoieDataMail()
        Dim DirMail() As String
        Dim feuille As selrivan.feuille
        Dim NomFich As String = ""
        Dim Nom_Feuille As String = ""
        Dim Message As String
        Dim AddFichRep As Boolean = False

        ' One feuille object is reused for every file; lit_fdme reloads it on each pass.
        feuille = New selrivan.feuille(0)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Cursor.Show()

        ' Lecture du contenu clé usb
        Importe_Feuille_Usb()

        ' The list shown in the mail form is rebuilt from scratch on each call.
        Form_EnvoiMail.ListBoxFeuille.Items.Clear()

        ' Deleting and recreating the folder makes the zip hold only the sheets selected by this
        ' call, not leftovers from an earlier send.
        If System.IO.Directory.Exists(CONST_REPFEUILLES & "mail") Then
            System.IO.Directory.Delete(CONST_REPFEUILLES & "mail", True)
        End If
        System.IO.Directory.CreateDirectory(CONST_REPFEUILLES & "mail")
        DirMail = System.IO.Directory.GetFiles(CONST_REPFEUILLES, "*.fdme")
        For Each fi In DirMail
            NomFich = System.IO.Path.GetFileName(fi)
            Nom_Feuille = System.IO.Path.GetFileNameWithoutExtension(fi).Trim
            ' Only names whose extension is exactly ".fdme" (case-sensitive) are processed.
            If System.IO.Path.GetExtension(fi) = ".fdme" Then ' Fichier initial selrivan avec la liste complete des joueurs
                feuille.lit_fdme(fi, True)
                ' DateDiff counts day boundaries, and Abs makes the window two-sided. A match 3
                ' days ago or 3 days ahead gives 3 and is sent; one 7 days ago gives 7 and falls
                ' to the else branch.
                If Math.Abs(DateDiff(DateInterval.Day, feuille.dateRenc, Now)) < 5 Then
                    Message = feuille.conclusion.coderenc & ":  " & feuille.dateRenc.ToString("dd/MM/yyyy HH:mm") & " " & feuille.conclusion.Des_rencontre(True)
                    Form_EnvoiMail.ListBoxFeuille.Items.Add(Message)
                    System.IO.File.Copy(fi, CONST_REPFEUILLES & "/mail/" & NomFich)
                    AddFichRep = True
                Else
                    ' Past matches outside the window are archived, while matches more than five
                    ' days ahead are left untouched for a later send.
                    If feuille.dateRenc < Now Then
                        ArchiveFile(fi, ".fdme")
                    End If
                End If
            End If
        Next

        ' When no sheet was selected, no zip is built and the form is not shown.
        If AddFichRep Then
            'copy du fichier en zip file
            ZipDir(CONST_REPFEUILLES, "mail", "feuilles.zfdme")
            Form_EnvoiMail.nomfichmail = CONST_REPFEUILLES & "feuilles.zfdme"
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Form_EnvoiMail.ShowDialog()
        Else
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Pas de Feuilles de Matchs à Envoyer")
        End If

    End Sub

    ''' <summary>
    ''' Writes every file of path into the zip, then recurses into each subfolder with the same
    ''' offset, so subfolder names survive inside the entry names. folderOffset is the number of
    ''' leading characters stripped from each path; ZipDir computes it from the relative source
    ''' folder.
    ''' </summary>
    Private Sub CompressFolder(ByVal path As String, ByVal zipStream As ICSharpCode.SharpZipLib.Zip.ZipOutputStream, ByVal folderOffset As Integer)

        Dim files As String() = IO.Directory.GetFiles(path)

        For Each filename As String In files

            Dim fi As New IO.FileInfo(filename)

            ' With the current directory set by ZipDir, GetFiles returns relative paths such as
            ' "mail\pdf\x.pdf". Removing 5 characters leaves "pdf\x.pdf", which CleanName turns
            ' into "pdf/x.pdf".
            Dim entryName As String = filename.Substring(folderOffset) ' Makes the name in zip based on the folder
            entryName = Zip.ZipEntry.CleanName(entryName) ' Removes drive from name and fixes slash direction
            Dim newEntry As New Zip.ZipEntry(entryName)
            newEntry.DateTime = fi.LastWriteTime ' Note the zip format stores 2 second granularity
            ' Size is set before PutNextEntry so that the entry header carries the length.
            newEntry.Size = fi.Length

            zipStream.PutNextEntry(newEntry)

            ' Zip the file in buffered chunks
            ' the "using" will close the stream even if an exception occurs
            Dim buffer As Byte() = New Byte(4095) {}
            Using streamReader As IO.FileStream = IO.File.OpenRead(filename)
                Core.StreamUtils.Copy(streamReader, zipStream, buffer)
            End Using
            ' Each entry is closed before the next PutNextEntry opens another.
            zipStream.CloseEntry()
        Next
        Dim folders As String() = IO.Directory.GetDirectories(path)
        For Each folder As String In folders
            ' Progress is reported only while the download viewer form is visible.
            If Form_VisuTelech.Visible Then Form_VisuTelech.AddAction("Zip répertoire  " & folder)
            CompressFolder(folder, zipStream, folderOffset)
        Next
    End Sub
    ''' <summary>
    ''' Zips the folder sourceDir, given relative to baseDir, into the file targetName, which is
    ''' also created in baseDir. The process current directory is switched to baseDir so that these
    ''' relative names, and the paths CompressFolder builds from them, resolve there. An empty
    ''' sourceDir does nothing; a missing one is reported through traiterreur.
    ''' </summary>
    Private Sub ZipDir(ByVal baseDir As String, ByVal sourceDir As String, ByVal targetName As String)
        Dim currentDir As String = IO.Directory.GetCurrentDirectory

        IO.Directory.SetCurrentDirectory(baseDir)

        If sourceDir.Length = 0 Then
            Return
        End If
        If Not IO.Directory.Exists(sourceDir) Then
            traiterreur(False, "Erreur execution zip dir ,Repertoire :" & sourceDir & " non trouvé ", True)
        Else
            Dim fsOutStream As IO.Stream = IO.File.Create(targetName)

            Dim zipOutStream As New Zip.ZipOutputStream(fsOutStream)

            zipOutStream.SetLevel(9) ' Set compression level [0-9] - 9 is very good compression

            ' Skips the source folder name and its separator so entries are stored relative to it.
            ' For example, sourceDir "mail" gives offset 5, so "mail/a.fdme" is stored as
            ' "a.fdme". A trailing "/" is already counted in the length.
            Dim folderOffset As Integer = sourceDir.Length + (If(sourceDir.EndsWith("/"), 0, 1))

            CompressFolder(sourceDir, zipOutStream, folderOffset)

            ' Setting IsStreamOwner makes Close also close the underlying file stream, releasing
            ' the zip file.
            zipOutStream.IsStreamOwner = True
            ' Finish writes the zip central directory, without which the archive cannot be read
            ' back.
            zipOutStream.Finish()
            zipOutStream.Close()
            ' 5) Clean up.
            IO.Directory.SetCurrentDirectory(currentDir)
        End If
    End Sub

    ''' <summary>
    ''' Opens the zip targetName under baseDir and extracts every entry with a .fdme extension (any
    ''' case) into a freshly emptied "MailImp" folder. For each one it saves the sheet to the
    ''' database, places the file in CONST_REPFEUILLES, and copies or generates its PDF. Other
    ''' entries are skipped, and an error on one sheet is reported while the next entry is still
    ''' processed.
    ''' </summary>
    Private Sub ExtraitZip(ByVal baseDir As String, ByVal targetName As String)

        Dim nomloc As String = ""
        Dim currentDir As String

        currentDir = IO.Directory.GetCurrentDirectory
        targetName = IO.Path.Combine(baseDir, targetName)
        If Not IO.File.Exists(targetName) Then
            traiterreur(False, "Erreur extraction zip dir ,fichier :" & targetName & " non trouvé ", True)
            Return
        End If
        Dim fileStreamIn As IO.FileStream = IO.File.OpenRead(targetName)
        Dim zipInStream As New Zip.ZipInputStream(fileStreamIn)
        ' The Finally closes the archive even if extraction stops on an exception.
        Try
        Dim outBuilder As New System.Text.StringBuilder()
        Dim entry As Zip.ZipEntry
        Dim NomImp As String = ""
        Dim NomFichData As String = ""
        Dim DataFich As selrivan.DetFich
        Dim Data As selrivan.feuille
        Dim NomReduit As String = ""

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Cursor.Show()
        If System.IO.Directory.Exists(CONST_REPFEUILLES & "MailImp") Then
            System.IO.Directory.Delete(CONST_REPFEUILLES & "MailImp", True)
        End If
        System.IO.Directory.CreateDirectory(CONST_REPFEUILLES & "MailImp")


        entry = zipInStream.GetNextEntry
        Dim sw As IO.FileStream
        While Not IsNothing(entry)
            Dim entryFileName As String = entry.Name.ToString

            nomloc = System.IO.Path.GetFileNameWithoutExtension(entryFileName)
            If System.IO.Path.GetExtension(entryFileName).ToLower = ".fdme" Then
                ' Only the file name is kept, so an entry stored in a subfolder is written flat
                ' into MailImp.
                NomImp = CONST_REPFEUILLES & "MailImp/" & nomloc & ".fdme"
                sw = System.IO.File.Create(NomImp)
                Dim buf As IO.Stream = New System.IO.StreamWriter(sw).BaseStream
                Dim buffer As Byte() = New Byte(4096) {}
                Try
                    ' A directory entry copies nothing, leaving an empty file.
                    If entry.IsFile Then
                        Core.StreamUtils.Copy(zipInStream, buf, buffer)
                    End If
                Finally
                    buf.Close()
                End Try
                nomloc = System.IO.Path.GetFileNameWithoutExtension(NomImp).Trim
                ' TestFeuilleDisque gives the path of an existing local copy of this sheet, or an
                ' empty string when there is none; this chooses between the replace branch and the
                ' plain-copy branch.
                NomFichData = TestFeuilleDisque(nomloc)

                If Not NomFichData = "" Then 'fichier de résultat present, on teste la comatibilité avant effacement
                    ' The existing copy is replaced only when it was created before the extracted
                    ' file, and then only when Teste_Etat_Feuille reports state 5, marked as
                    ' finished.
                    If System.IO.File.GetCreationTime(NomFichData) < System.IO.File.GetCreationTime(NomImp) Then 'Conserve le plus ancien 
                        Try
                            DataFich = New selrivan.DetFich
                            DataFich.Nomfich = NomImp
                            'si feuille avec pdf, verification si pdf disponible et copie sinon génération
                            If Teste_Etat_Feuille(DataFich) = 5 Then ' terminée
                                Dim fdme As New XMLFeuille
                                fdme.LitFeuille(NomImp, True)
                                Data = fdme.feuille
                                ' The sheet is saved to the database before any file is moved.
                                SauveFeuilleMdb(Data)
                                ' The local copy is handed to ArchiveFile first because File.Copy
                                ' is called without the overwrite flag and fails when the target
                                ' already exists.
                                If System.IO.File.Exists(CONST_REPFEUILLES & nomloc & ".fdme") Then
                                    ArchiveFile(CONST_REPFEUILLES & nomloc, ".fdme")
                                End If

                                System.IO.File.Copy(NomImp, CONST_REPFEUILLES & nomloc & ".fdme")
                                ' The extracted copy in MailImp is archived as well, once it has
                                ' been copied.
                                ArchiveFile(IO.Path.GetDirectoryName(NomImp) & "/" & IO.Path.GetFileNameWithoutExtension(NomImp), ".fdme")

                                ' GenereNomFich gives the base name used for the sheet's PDF, both
                                ' in MailImp/pdf and in the local Pdf folder.
                                NomReduit = Data.GenereNomFich
                                Dim Repimp = IO.Path.GetDirectoryName(NomImp)
                                ' A PDF shipped alongside the sheet is copied in; otherwise one is
                                ' generated from the loaded data. In both cases any older local
                                ' PDF is archived first.
                                If System.IO.File.Exists(Repimp & "/pdf/" & NomReduit & ".pdf") Then ' Le pdf est present ,copie dans repertoire local
                                    If System.IO.File.Exists(CONST_REPFEUILLES & "/Pdf/" & NomReduit & ".pdf") Then
                                        ArchiveFilePdf(CONST_REPFEUILLES & "/Pdf/" & NomReduit)
                                    End If
                                    System.IO.File.Copy(Repimp & "/pdf/" & NomReduit & ".pdf", CONST_REPFEUILLES & "/Pdf/" & NomReduit & ".pdf")
                                Else
                                    If System.IO.File.Exists(CONST_REPFEUILLES & "/Pdf/" & NomReduit & ".pdf") Then
                                        ArchiveFilePdf(CONST_REPFEUILLES & "/Pdf/" & NomReduit)
                                    End If
                                    Data.GenerePdf(CONST_REPFEUILLES & "Pdf/" & NomReduit & ".pdf", False)
                                End If

                            End If

                        Catch ex As Exception
                            traiterreur(False, "Erreur lecture fichier :" & NomImp & " format incorrect ", True)
                        End Try
                    End If

                Else
                    ' With no local copy, the sheet is copied straight in and then read back from
                    ' its new location before being saved. The PDF handling is the same as in the
                    ' replace branch.
                    Try
                        System.IO.File.Copy(NomImp, CONST_REPFEUILLES & nomloc & ".fdme")
                        ArchiveFile(IO.Path.GetDirectoryName(NomImp) & "/" & IO.Path.GetFileNameWithoutExtension(NomImp), ".fdme")
                        Dim fdme As New XMLFeuille
                        fdme.LitFeuille(CONST_REPFEUILLES & nomloc & ".fdme", True)
                        Data = fdme.feuille
                        SauveFeuilleMdb(Data)

                        NomReduit = Data.GenereNomFich
                        Dim Repimp = IO.Path.GetDirectoryName(NomImp)
                        If System.IO.File.Exists(Repimp & "/pdf/" & NomReduit & ".pdf") Then ' Le pdf est present ,copie dans repertoire local
                            If System.IO.File.Exists(CONST_REPFEUILLES & "/Pdf/" & NomReduit & ".pdf") Then
                                ArchiveFilePdf(CONST_REPFEUILLES & "/Pdf/" & NomReduit)
                            End If
                            System.IO.File.Copy(Repimp & "/pdf/" & NomReduit & ".pdf", CONST_REPFEUILLES & "/Pdf/" & NomReduit & ".pdf")
                        Else
                            If System.IO.File.Exists(CONST_REPFEUILLES & "/Pdf/" & NomReduit & ".pdf") Then
                                ArchiveFilePdf(CONST_REPFEUILLES & "/Pdf/" & NomReduit)
                            End If
                            Data.GenerePdf(CONST_REPFEUILLES & "Pdf/" & NomReduit & ".pdf", False)
                        End If
                    Catch ex As Exception
                        traiterreur(False, "Erreur traitement  fichier usb :" & NomImp & " format incorrect " & ex.Message & vbCrLf & ex.StackTrace, True)
                    End Try
                End If

            End If
            ' Advancing at the end of the loop reads the next entry whether or not the current one
            ' was a sheet.
            entry = zipInStream.GetNextEntry

        End While
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Call MsgBox("Les Feuilles de matchs ont été importées et sont prêtes pour export selrivan")
        Finally
        zipInStream.Close()
        ' 5) Clean up.
        IO.Directory.SetCurrentDirectory(currentDir)
        End Try


    End Sub
    ''' <summary>
    ''' Public entry point; the zip name is resolved relative to CONST_REPFEUILLES.
    ''' </summary>
    Public Sub ImporteZip(ByVal NomZip As String)

        ExtraitZip(CONST_REPFEUILLES, NomZip)

    End Sub
    ''' <summary>
    ''' Converts a size text to a number. Plain digits are returned as they are, a trailing K or M
    ''' (any case) multiplies by 1000 or 1000000, and anything else gives 0. For example, "12K"
    ''' gives 12000 and "2M" gives 2000000. The dot is replaced by a comma so that "1.5K" parses
    ''' where the comma is the decimal separator, giving 1500.
    ''' </summary>
    Public Function Lit_Taille(ByVal StrTaille As String) As Integer

        StrTaille = StrTaille.Trim
        If IsNumeric(StrTaille) Then
            Return CInt(StrTaille)
        Else
            Dim strK As String
            If StrTaille.Substring(StrTaille.Length - 1).ToUpper = "K" Then
                strK = StrTaille.Substring(0, StrTaille.Length - 1).Replace(".", ",")
                If IsNumeric(strK) Then
                    Return strK * 1000
                End If
            End If
            If StrTaille.Substring(StrTaille.Length - 1).ToUpper = "M" Then
                strK = StrTaille.Substring(0, StrTaille.Length - 1).Replace(".", ",")
                If IsNumeric(strK) Then
                    Return strK * 1000000
                End If
            End If
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Builds a one-line display of a listing entry: date, size with its digits grouped by spaces,
    ''' then name. An entry with no name, as produced for a blank line, shows as an empty string.
    ''' </summary>
    Public Function AffDataFich(ByVal DataFich As selrivan.DetFich) As String
        If Not IsNothing(DataFich.Nomfich) Then
            Return DataFich.DateFich.ToString("dd/MM/yyyy HH:mm") & " - " & Format(DataFich.Taille, "### ### ### ###") & " - " & DataFich.Nomfich
        End If
        Return ""

    End Function

    ''' <summary>
    ''' Parses one line of a Unix-style FTP directory listing: permissions, link count (skipped),
    ''' owner, group, size, three date tokens, then the file name. A blank line yields an entry
    ''' whose Nomfich is Nothing, while a malformed line or one with no name yields Nothing itself,
    ''' so callers must check both. The parsed date is shifted by OffsetTime hours.
    ''' </summary>
    Public Function DecomposeDataFichFTP(ByVal ligneFich As String, Optional ByVal OffsetTime As Integer = 0) As selrivan.DetFich
        Dim DataFich As selrivan.DetFich
        Dim i As Integer
        Dim ligneaff As String

        DataFich = New selrivan.DetFich

        If ligneFich.Trim = "" Then
            DataFich.Nomfich = Nothing
            Return DataFich
        End If


        Try

            ' Each field is cut at the next space. If no space is left, IndexOf returns -1,
            ' Substring throws, and the Catch returns Nothing.
            i = ligneFich.IndexOf(" ")
            DataFich.Droit = ligneFich.Substring(0, i).Trim  '  Droit Acces

            ligneFich = ligneFich.Substring(i).Trim
            i = ligneFich.IndexOf(" ")
            ' Drops the second field, the link count, without storing it.
            ligneFich = ligneFich.Substring(i).Trim

            i = ligneFich.IndexOf(" ")

            DataFich.Util = ligneFich.Substring(0, i).Trim  '  Utilisateur
            ligneFich = ligneFich.Substring(i).Trim
            i = ligneFich.IndexOf(" ")

            DataFich.Groupe = ligneFich.Substring(0, i).Trim  ' groupe 
            ligneFich = ligneFich.Substring(i).Trim
            i = ligneFich.IndexOf(" ")

            ' Sizes such as "1.2K" go through Lit_Taille, and an unrecognised size becomes 0.
            DataFich.Taille = Lit_Taille(ligneFich.Substring(0, i).Trim)
            ligneFich = ligneFich.Substring(i).Trim
            i = ligneFich.IndexOf(" ")


            ' The three date tokens, such as "Mar 15 10:30", are joined into ligneaff.
            ligneaff = ligneFich.Substring(0, i).Trim
            ligneFich = ligneFich.Substring(i).Trim
            i = ligneFich.IndexOf(" ")

            ligneaff = ligneaff & " " & ligneFich.Substring(0, i).Trim
            ligneFich = ligneFich.Substring(i).Trim
            i = ligneFich.IndexOf(" ")
            ligneaff = ligneaff & " " & ligneFich.Substring(0, i).Trim
            ' Listings show a time instead of a year for recent files, so when the current year is
            ' absent it is prepended. A month later than the current month is taken as last
            ' year's.
            If InStr(ligneaff, Now.Year) <= 0 Then
                If IsDate(Now.Year & ligneaff) Then
                    If CDate(Now.Year & ligneaff).Month > Now.Month Then
                        ligneaff = Now.Year - 1 & ligneaff
                    Else
                        ligneaff = Now.Year & ligneaff
                    End If
                End If
            End If

            ' Everything after the third date token is the name, so names containing spaces are
            ' kept whole.
            ligneFich = ligneFich.Substring(i).Trim

            DataFich.DateFich = CDate(ligneaff.Trim).AddHours(OffsetTime)

            DataFich.Nomfich = ligneFich.Trim
            If DataFich.Nomfich.Trim = "" Then
                Return Nothing
            End If

            Return DataFich

        Catch

            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Replaces any PhotoLic table in the main data file with a link to the PhotoLic table of
    ''' PhotosLic.mdb in CONST_REPDATA. The drop goes through the OleDb connection, and its failure
    ''' (for instance when no such table exists) is ignored. The link is then created through DAO,
    ''' which opens the file exclusively, so both OleDb connections are closed beforehand.
    ''' </summary>
    Public Sub lieBasePhoto(Optional ByVal NomBase As String = "")
        Dim ligne As String
        Dim databaseHand As DAO.Database = Nothing
        Dim DBEngine As New DAO.DBEngine
        Dim TableDef As DAO.TableDef


        Try
            DeconnecteBasePhoto()

            ConnecteBase("")

            Dim cmd As OleDbCommand = New OleDbCommand
            Try
                cmd.Connection = connex
                cmd.CommandText = "DROP Table PhotoLic"
                cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try

            DeconnecteBase()
            Dim NomFichsousConfig = "PhotosLic.mdb"
            ' An empty NomBase means the main data file CONST_NOMFICHDATA.
            If NomBase = "" Then
                NomBase = CONST_NOMFICHDATA
            End If
            ' ouverture en version DAO
            databaseHand = DBEngine.OpenDatabase(CONST_REPDATA & NomBase, True, False, "MS Access;pwd=" & PassUserDb)
            ligne = "MS Access;pwd=" & PassUserDb & ";DATABASE=" & CONST_REPDATA & NomFichsousConfig

            ' The TableDef's Connect string points at the photo file and SourceTableName at the
            ' table inside it; appending the TableDef to TableDefs creates the link.
            TableDef = databaseHand.CreateTableDef("PhotoLic")
            TableDef.Connect = ligne
            TableDef.SourceTableName = "PhotoLic"

            databaseHand.TableDefs.Append(TableDef)
            databaseHand.TableDefs.Refresh()


            If Not IsNothing(databaseHand) Then databaseHand.Close()


        Catch ex As Exception
            traiterreur(True, "erreur liaison table photo  " & ex.Message & vbCrLf & ex.StackTrace, True)
            If Not IsNothing(databaseHand) Then databaseHand.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Opens connexPhoto on PhotosLic.mdb if it is not already open, returning True on success. The
    ''' NomBase argument is overwritten and so has no effect, and failures are reported through
    ''' traiterreur.
    ''' </summary>
    Public Function ConnecteBasePhoto(Optional ByVal NomBase As String = "") As Boolean
        Dim DirAccess As String


        Try

            NomBase = "PhotosLic.mdb"
            DirAccess = System.IO.Path.GetDirectoryName(CONST_NOMFICHDATA)

            ' The file is looked up in CONST_REPDATA only when CONST_NOMFICHDATA has no directory
            ' part; otherwise no folder is prefixed.
            If DirAccess = "" Then
                DirAccess = CONST_REPDATA
            Else
                DirAccess = ""
            End If

            If IsNothing(connex) Then
                connexPhoto = New OleDbConnection
            End If


            If connexPhoto.State <> ConnectionState.Open Then
                connexPhoto.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & DirAccess & NomBase & ";Persist Security Info=True;Jet OLEDB:Database Password=" & PassUserDb

                connexPhoto.Open()
            End If
            Return True

        Catch ex As Exception
            traiterreur(True, "Connexion à la base de données " & NomBase & " impossible , veuillez contacter le support " & ex.ToString, True)

        End Try
    End Function

    ''' <summary>
    ''' Closes connexPhoto, reporting any failure through traiterreur without raising it.
    ''' </summary>
    Public Function DeconnecteBasePhoto() As Boolean

        Try
            connexPhoto.Close()
        Catch ex As Exception
            traiterreur(False, "DéConnexion à la base de données photos impossibles , veuillez contacter le support " & ex.ToString, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks that the photo database exists and that its PhotoLic table holds rows, rebuilding it
    ''' otherwise. If opening fails, the file is deleted and recreated empty. If the table is
    ''' missing or empty, the file is replaced by the .mdbsve backup when one exists, or else by a
    ''' new empty file, and the table is created if it is still absent or empty. Returns False when
    ''' the database cannot be reopened or rebuilt.
    ''' </summary>
    Public Function CreeBasePhoto(Optional ByVal NomBase As String = "")
        Dim cmd As OleDbCommand = New OleDbCommand
        Dim ErrConnex As Boolean = False
        Dim DBEngine As New DAO.DBEngine

        Dim database As DAO.Database = Nothing
        If NomBase = "" Then NomBase = "PhotosLic.mdb"
        connexPhoto.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & CONST_REPDATA & NomBase & ";Persist Security Info=True;Jet OLEDB:Database Password=" & PassUserDb

        Try
            connexPhoto.Open()
        Catch ex As Exception
            ' destruction de la base
            If My.Computer.FileSystem.FileExists(CONST_REPDATA & NomBase) Then
                Try
                    ' The attributes are reset so that a read-only file can still be deleted.
                    IO.File.SetAttributes(CONST_REPDATA & NomBase, IO.FileAttributes.Normal)
                    My.Computer.FileSystem.DeleteFile(CONST_REPDATA & NomBase)
                Catch err As Exception
                    traiterreur(False, "Supression du fichier " & NomBase & " échouée: " & vbCr & err.ToString, True)
                End Try
            End If
            ' The new file gets the same password as the connection string, so the next Open can
            ' succeed.
            database = DBEngine.CreateDatabase(CONST_REPDATA & NomBase, ";LANGID=0x0409;CP=1252;COUNTRY=0;pwd=" & PassUserDb)
            If Not database Is Nothing Then
                database.Close()
            End If

            Try
                connexPhoto.Open()
            Catch ex2 As Exception
                traiterreur(False, "Erreur : " & ex2.ToString, True)
                traiterreur(True, "Impossible de recréer la base de donnée." & vbCr & "L'application va se terminer !", True)
                Return False
            End Try
        End Try


        Try
            cmd.Connection = connexPhoto
            cmd.CommandText = "SELECT count(LIC_ID) from PhotoLic"
            ' A missing table throws and an empty one counts 0; both set ErrConnex and lead to a
            ' rebuild.
            ErrConnex = CInt(cmd.ExecuteScalar()) < 1

        Catch
            ErrConnex = True
        End Try

        Try

            If ErrConnex Then


                If System.IO.File.Exists(CONST_REPDATA & NomBase) Then
                    If Not database Is Nothing Then
                        Try
                            database.Close()
                        Catch
                        End Try
                    End If
                    ' The connection is closed so that the file can be deleted.
                    If connexPhoto.State <> ConnectionState.Closed Then connexPhoto.Close()

                    IO.File.Delete(CONST_REPDATA & NomBase)
                    ' For example, "PhotosLic.mdb" is restored from "PhotosLic.mdbsve".
                    If System.IO.File.Exists(CONST_REPDATA & NomBase.Replace(".mdb", ".mdbsve")) Then
                        IO.File.Copy(CONST_REPDATA & NomBase.Replace(".mdb", ".mdbsve"), CONST_REPDATA & NomBase)
                    Else
                        database = DBEngine.CreateDatabase(CONST_REPDATA & NomBase, ";LANGID=0x0409;CP=1252;COUNTRY=0;pwd=" & PassUserDb)
                    End If
                    If Not database Is Nothing Then
                        database.Close()
                    End If
                    Try
                        connexPhoto.Open()
                    Catch ex2 As Exception
                        traiterreur(False, "Erreur : " & ex2.ToString, True)
                        traiterreur(True, "Impossible de recréer la base de donnée." & vbCr & "L'application va se terminer !", True)
                        Return False
                    End Try
                End If

                Try
                    cmd.Connection = connexPhoto
                    cmd.CommandText = "SELECT count(LIC_ID) from PhotoLic"
                    ' The count is taken again because the restored backup may already contain the
                    ' table and its rows.
                    ErrConnex = CInt(cmd.ExecuteScalar()) < 1

                Catch
                    ErrConnex = True
                End Try
                If ErrConnex Then
                    ' Creates LIC_ID as an integer primary key, PHOTOCODE as text and DATE_MAJ as
                    ' a date-time, the last two nullable.
                    CreateTable("PhotoLic", "LIC_ID  INTEGER NOT NULL PRIMARY KEY,PHOTOCODE TEXT NULL,DATE_MAJ DATETIME NULL", NomBase)
                End If
            End If
        Catch ex As Exception
            traiterreur(True, "Impossible de recréer la base de donnée photolic ." & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
            Return False
        End Try
        If connex.State = ConnectionState.Open Then
            connex.Close()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Appends a line stamped like "dd/MM/yyyy HH:mm:ss -&gt; message" to LogFeuille.log in
    ''' CONST_REPDATA, creating the file if needed. Any failure is swallowed, so logging never
    ''' interrupts the caller.
    ''' </summary>
    Public Sub Log_Action(ByVal message As String)
        Try
            ' write a line of text to the file
            Dim F As System.IO.StreamWriter
            F = System.IO.File.AppendText(CONST_REPDATA & "LogFeuille.log")
            F.WriteLine(Now.ToString("dd/MM/yyyy HH:mm:ss -> ") & message)
            F.Close()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Works like Log_Action but writes to Feuilles_Erreur.log.
    ''' </summary>
    Public Sub Log_Erreur(ByVal message As String)
        Try
            ' write a line of text to the file
            Dim F As System.IO.StreamWriter

            F = System.IO.File.AppendText(CONST_REPDATA & "Feuilles_Erreur.log")
            F.WriteLine(Now.ToString("dd/MM/yyyy HH:mm:ss -> ") & message)
            F.Close()
        Catch ex As Exception

        End Try

    End Sub

End Module
