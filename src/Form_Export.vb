' Builds the export screen for match sheets. On load it imports sheets from USB, lists the sheet
' files already on the SFTP server, reads the local .fdme sheets and queries the database for
' recent matches, then binds one grid row per match with its state. Server and local files are
' kept in parallel arrays: a DetFich array plus an array of codes at the same index. The load must
' fill the server lists before Lit_Feuille_Fdme and the row loop compare against them. Sheets
' found ready are queued for the send button, which exports them through ExportFile, and the
' Export column forces a single sheet through ExportFile with some checks relaxed.
Imports System.Text
Imports System.IO
Imports ICSharpCode.SharpZipLib.GZip
Imports OleDb


Public Class Form_Export
    Dim DataSetListeFeuille As DataSet
    ''' <summary>
    ''' Server sheet files and, at the same index, their 7-character codes; both are filled by
    ''' CV_Liste and searched with Array.IndexOf.
    ''' </summary>
    Dim ListeFichFTP() As selrivan.DetFich = {}
    Dim NomFichFTP() As String = {}
    ''' <summary>
    ''' Local .fdme sheets and, at the same index in NomFichFdme, their codes; both are built by
    ''' Lit_Feuille_Fdme.
    ''' </summary>
    Dim ListeFichFdme() As selrivan.DetFich = {}
    ''' <summary>
    ''' Local sheets in state 5, queued by the load for ButtonEnvoi_Click.
    ''' </summary>
    Dim ListeFichExport() As selrivan.DetFich = {}
    Dim NomFichFdme() As String
    ''' <summary>
    ''' Local sheet path for each DataTable row. MajBoutons sets it and the Export column's click
    ''' handler reads it; "" means the row has no sheet.
    ''' </summary>
    Dim ListeUrlExport() As String = {}
    ''' <summary>
    ''' Reset to False at each load.
    ''' </summary>
    Dim ServeurNs368_HS As Boolean = False
    Dim ServeurNasPdf_HS As Boolean = False
    ''' <summary>
    ''' Inclusive write-time window that DirFichSSH2 applies when FiltreDate is set; the defaults
    ''' let every date through.
    ''' </summary>
    Dim Date_DebFilt As Date = Date.MinValue
    Dim Date_FinFilt As Date = Date.MaxValue
    ''' <summary>
    ''' Labels indexed by the result of Teste_Etat_Feuille; index 5 marks a sheet ready to send.
    ''' </summary>
    Dim STR_ETAT_FEUILLE() As String = {"Feuille Inexistante", "Score Nul", "Format Incorrect", "Non Signée", "Accès Interdit", "Feuille Prête"}


    ''' <summary>
    ''' Appends each SFTP entry to the two parallel lists, starting at the current length of Nomlus,
    ''' so earlier entries are kept; Fichlus must be the same length as Nomlus on entry. The code
    ''' stored is the first 7 characters of the file name, so "ABC1234_USER1_x.XML.gz" gives
    ''' "ABC1234"; a name shorter than 7 characters throws. Empty input leaves both arrays
    ''' unchanged.
    ''' </summary>
    Private Sub CV_Liste(ByRef ListeSSH() As Renci.SshNet.Sftp.SftpFile, ByRef Fichlus() As selrivan.DetFich, ByRef Nomlus() As String)
        If ListeSSH.Count > 0 Then
            Dim i As Integer = Nomlus.Count
            ReDim Preserve Fichlus(i + ListeSSH.Count - 1)
            ReDim Preserve Nomlus(i + ListeSSH.Count - 1)
            For Each ficho As Renci.SshNet.Sftp.SftpFile In ListeSSH
                Nomlus(i) = ficho.Name.Substring(0, 7)
                Fichlus(i) = New selrivan.DetFich(Nothing)
                With Fichlus(i)
                    .DateFich = ficho.LastWriteTime
                    .Nomfich = ficho.Name
                    .Taille = ficho.Length
                    .UrlFtp = ficho.FullName
                End With
                i += 1
            Next
        End If
    End Sub


    ''' <summary>
    ''' Collects XML sheet files from two fixed server folders, then from the folder Repfeuille
    ''' under a third base, all in one array in that order. A file is kept when its extension is
    ''' .xml in any case, or .gz with an inner ".XML" in upper case: "A.XML.gz" is kept and
    ''' "A.xml.gz" is not. On a connection or listing error, the error is reported and the files
    ''' gathered so far are returned. The result is an empty array rather than Nothing when nothing
    ''' matched.
    ''' </summary>
    Public Function DirFichSSH(Repfeuille As String, Optional NbTrouveMax As Integer = 9999) As Renci.SshNet.Sftp.SftpFile()
        Dim LoginSvg As String = ""
        Dim PassSvg As String = ""
        Dim directorySsh As String = ""
        Dim IsfichierDeBase As Boolean = False
        Dim taillemax As Integer = 9999000
        Dim filtreZip As String
        Dim NomFich As String

        Dim tableDirComplete() As Renci.SshNet.Sftp.SftpFile = {}
        Dim Indice As Integer
        Dim NomFichierXml As String
        Dim Extension As String

        Indice = -1
        Dim Cla1 As New Cryptage.Clef
        Try
            Cla1.GetLogPW(0, tab_pw, LoginSvg, PassSvg)
            Dim sftp As New Renci.SshNet.SftpClient("fdme-server.example", LoginSvg, PassSvg)
            sftp.KeepAliveInterval = TimeSpan.FromSeconds(60)
            sftp.Connect()

            'Lecture répertoire principal
            directorySsh = "/home/exportuser/ImportFDME/fdme/"

            For Each ficho As Renci.SshNet.Sftp.SftpFile In sftp.ListDirectory(directorySsh)
                If ficho.IsRegularFile Then
                    Try
                        ' Path.GetExtension throws on invalid path characters; the catch turns
                        ' that into empty strings, so such a file is simply skipped.
                        filtreZip = Path.GetExtension(ficho.Name).ToUpper
                        NomFichierXml = Path.GetExtension(Path.GetFileNameWithoutExtension(ficho.Name))
                    Catch ex As Exception
                        filtreZip = ""
                        NomFichierXml = ""
                    End Try
                    'Fichier compressé XML
                    If (filtreZip = ".GZ" And NomFichierXml = ".XML") Or (filtreZip = ".XML") Then
                        Indice += 1
                        ReDim Preserve tableDirComplete(Indice)
                        tableDirComplete(Indice) = ficho
                    End If
                End If
            Next

            'Lecture repertoire semaine
            directorySsh = "/home/exportuser/ImportFDME/FdmeSemaine/"

            For Each ficho As Renci.SshNet.Sftp.SftpFile In sftp.ListDirectory(directorySsh)
                If ficho.IsRegularFile Then
                    Try
                        filtreZip = Path.GetExtension(ficho.Name).ToUpper
                        NomFichierXml = Path.GetExtension(Path.GetFileNameWithoutExtension(ficho.Name))
                    Catch ex As Exception
                        filtreZip = ""
                        NomFichierXml = ""
                    End Try
                    'Fichier compressé XML
                    If (filtreZip = ".GZ" And NomFichierXml = ".XML") Or (filtreZip = ".XML") Then
                        Indice += 1
                        ReDim Preserve tableDirComplete(Indice)
                        tableDirComplete(Indice) = ficho
                    End If
                End If
            Next

            directorySsh = "/home/exportuser/fdme/"

            ' Repfeuille is concatenated onto a base that already ends in "/", so it is given as a
            ' relative folder, as the load does with Genere_Repertoire.
            For Each ficho As Renci.SshNet.Sftp.SftpFile In sftp.ListDirectory(directorySsh & Repfeuille)
                If ficho.IsRegularFile Then
                    Try
                        filtreZip = Path.GetExtension(ficho.Name).ToUpper
                        NomFichierXml = Path.GetExtension(Path.GetFileNameWithoutExtension(ficho.Name))
                    Catch ex As Exception
                        filtreZip = ""
                        NomFichierXml = ""
                    End Try
                    'Fichier compressé XML
                    If (filtreZip = ".GZ" And NomFichierXml = ".XML") Or (filtreZip = ".XML") Then
                        Indice += 1
                        ReDim Preserve tableDirComplete(Indice)
                        tableDirComplete(Indice) = ficho
                    End If
                End If
            Next
            sftp.Disconnect()
        Catch ex As Exception
            traiterreur(False, "Erreur DirFichSSH :" & ex.Message & CHR(13) & CHR(10) & ex.StackTrace, True)
        End Try
        Return tableDirComplete

    End Function

    ''' <summary>
    ''' Lists one server folder into listFich and, at the same index, IndexFich (full file names),
    ''' keeping the same XML and XML.gz files as DirFichSSH. With FiltreDate, only files whose write
    ''' time lies between Date_DebFilt and Date_FinFilt, both ends included, are kept; without it
    ''' every date passes. DateMax is raised to the latest write time kept and never lowered, so a
    ''' caller can carry it across calls. Credentials come from entry 1 of tablepwd, whereas
    ''' DirFichSSH uses entry 0.
    ''' </summary>
    Private Sub DirFichSSH2(serveur As String, Repertoire As String, numcomite As Integer, tablepwd() As String, ByRef listFich() As Renci.SshNet.Sftp.SftpFile, ByRef IndexFich() As String, ByRef DateMax As Date, Optional FiltreCode As String = "*", Optional Ajout As Boolean = False, Optional FiltreDate As Boolean = False)
        Dim LoginSvg As String = ""
        Dim PassSvg As String = ""
        Dim filtreZip, NomFichierXml As String
        Dim Indice As Integer = -1
        Dim Cla1 As New Cryptage.Clef

        Cla1.GetLogPW(1, tablepwd, LoginSvg, PassSvg)
        If Not (Ajout) Then
            ReDim listFich(-1)
        End If
        Try
            Dim sftp As New Renci.SshNet.SftpClient(serveur, LoginSvg, PassSvg)
            sftp.KeepAliveInterval = TimeSpan.FromSeconds(60)
            sftp.Connect()

            For Each ficho As Renci.SshNet.Sftp.SftpFile In sftp.ListDirectory(Repertoire)
                If ficho.IsRegularFile Then
                    ' An error on one file is reported and the loop goes on with the next file.
                    Try
                        filtreZip = Path.GetExtension(ficho.Name).ToUpper
                        NomFichierXml = Path.GetExtension(Path.GetFileNameWithoutExtension(ficho.Name))
                        'Fichier compressé XML
                        If ((filtreZip = ".GZ" And NomFichierXml = ".XML") Or (filtreZip = ".XML")) AndAlso (((ficho.LastWriteTime >= Date_DebFilt) And (ficho.LastWriteTime <= Date_FinFilt)) Or (Not FiltreDate)) Then
                            Indice += 1
                            ReDim Preserve listFich(Indice)
                            ReDim Preserve IndexFich(Indice)
                            If ficho.LastWriteTime > DateMax Then DateMax = ficho.LastWriteTime
                            listFich(Indice) = ficho
                            IndexFich(Indice) = ficho.Name
                        End If
                    Catch ex As Exception
                        traiterreur(False, "Erreur DirFichSSH :" & ex.Message & CHR(13) & CHR(10) & ex.StackTrace, True)
                    End Try

                End If
            Next
            sftp.Disconnect()
            sftp.Dispose()
        Catch ex As Exception
            traiterreur(False, "Erreur DirFichSSH2 :" & ex.Message & CHR(13) & CHR(10) & ex.StackTrace, True)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the body of an SQL IN list. For each sheet name it takes the part before the first
    ''' "_" of the name without extension, wraps it in quotes and doubles any single quote inside.
    ''' For {"ABC1234_x.fdme", "DEF5678"} it returns "'ABC1234','DEF5678'". Nothing or an empty
    ''' array gives "''", so IN('') stays valid SQL and matches no code.
    ''' </summary>
    Private Function GenereStrFiltre(Optional Fichdir() As String = Nothing) As String
        Dim FiltreCode As String = ""
        Dim fichsplit() As String
        If IsNothing(Fichdir) Then
            ReDim Fichdir(-1)
        End If

        For Each ficho As String In Fichdir
            fichsplit = Path.GetFileNameWithoutExtension(ficho).Trim.Split("_")
            FiltreCode = FiltreCode & "'" & fichsplit(0).Replace("'", "''") & "',"
        Next
        ' Drops the trailing comma left by the loop.
        If FiltreCode.Length > 0 Then FiltreCode = FiltreCode.Substring(0, FiltreCode.Length - 1)
        If FiltreCode = "" Then FiltreCode = "''"
        Return FiltreCode
    End Function

    ''' <summary>
    ''' Turns the latest local save of a match back into a live sheet. Among files CodeRenc*.sve* in
    ''' the sheet folder, it picks the one whose extension sorts highest as text, renames it to the
    ''' same base name with .fdme, and returns a DetFich for the renamed file. For "ABC1234_x.sve1"
    ''' and "ABC1234_x.sve2", the second becomes "ABC1234_x.fdme". It returns Nothing when no save
    ''' exists, and Rename raises an error if the target .fdme already exists.
    ''' </summary>
    Private Function Reinit_derniere_sauvegarde(CodeRenc As String) As selrivan.DetFich
        Dim derniere_sauvegarde() As String = {}
        Dim Fichz As FileInfo
        Dim PlusGrandeExt As String = ""
        Dim SauvPlus_Grande As String = ""
        derniere_sauvegarde = Directory.GetFiles(CONST_REPFEUILLES, CodeRenc & "*.sve*")
        For i = 0 To derniere_sauvegarde.Count - 1
            Dim Ext As String = Path.GetExtension(derniere_sauvegarde(i))
            If Ext > PlusGrandeExt Then
                PlusGrandeExt = Ext
                SauvPlus_Grande = derniere_sauvegarde(i)
            End If
        Next
        If SauvPlus_Grande <> "" Then
            Dim NewName As String = Path.GetDirectoryName(SauvPlus_Grande) & "/" & Path.GetFileNameWithoutExtension(SauvPlus_Grande) & ".fdme"
            Rename(SauvPlus_Grande, NewName)
            Fichz = New FileInfo(NewName)
            Reinit_derniere_sauvegarde = New selrivan.DetFich(Fichz)
        Else
            Reinit_derniere_sauvegarde = Nothing
        End If

    End Function


    ''' <summary>
    ''' Fills ListeFichFdme and NomFichFdme from the local .fdme files and labels each, comparing
    ''' against ListeFichFTP and NomFichFTP, which must be filled first. A sheet that is also on the
    ''' server is kept only if its local date is later; otherwise it is archived and dropped. A
    ''' sheet absent from the server is kept with its tested state. The arrays are sized for every
    ''' file, filled from slot J, then trimmed to the J entries kept.
    ''' </summary>
    Private Sub Lit_Feuille_Fdme()
        Dim fichiers_feuilles() As String = {}
        Dim J As Integer
        Dim Fichz As FileInfo
        Dim Champs() As String
        Dim k As Integer = 0

        fichiers_feuilles = Directory.GetFiles(CONST_REPFEUILLES, "*.fdme")
        ReDim ListeFichFdme(fichiers_feuilles.Count - 1)
        ReDim NomFichFdme(fichiers_feuilles.Count - 1)
        J = 0
        ' The send button is hidden here; the load shows it again only when a row finds a local
        ' sheet with Etat 5.
        ButtonEnvoi.Visible = False
        For i = 0 To fichiers_feuilles.Count - 1
            Try
                ' A slot left by an archived or failed file is reused by the next file, so it may
                ' already hold a DetFich whose fields get overwritten.
                If IsNothing(ListeFichFdme(J)) Then
                    ListeFichFdme(J) = New selrivan.DetFich(Nothing)
                End If
                ListeFichFdme(J).Nomfich = fichiers_feuilles(i)
                Fichz = New FileInfo(fichiers_feuilles(i))
                ' The code is the text before the first "_": "ABC1234_user1.fdme" gives "ABC1234",
                ' matching the 7-character codes stored by CV_Liste.
                Champs = Fichz.Name.Trim.Split("_")
                NomFichFdme(J) = Champs(0)
                ' The local date used in the comparison is the last access time, not the write
                ' time.
                ListeFichFdme(J).DateFich = Fichz.LastAccessTime
                ListeFichFdme(J).Taille = Fichz.Length
                Dim ValEtat As Integer
                Dim k1 As Integer = Array.IndexOf(NomFichFTP, NomFichFdme(J))
                If k1 >= 0 Then
                    ' For example, a local sheet at 10:05 against a server copy at 10:00 is kept
                    ' and tested, while a local sheet at 09:55 is archived.
                    If ListeFichFdme(J).DateFich > ListeFichFTP(k1).DateFich Then
                        ValEtat = Teste_Etat_Feuille(ListeFichFdme(J))
                        ' The state must lie in 0 to 5 because it indexes STR_ETAT_FEUILLE. A
                        ' ready sheet that already exists on the server is relabelled as modified
                        ' with Etat 6.
                        If ValEtat <> 5 Then
                            ListeFichFdme(J).Observation = STR_ETAT_FEUILLE(ValEtat)
                        Else
                            ListeFichFdme(J).Etat = 6
                            ListeFichFdme(J).Observation = "Feuille Modifiée"
                        End If
                        J += 1
                    Else
                        ' J is not advanced, so this file's slot is reused, and any leftover slot
                        ' is trimmed away at the end.
                        ArchiveFile(ListeFichFdme(J).Nomfich, ".fdme")
                    End If
                Else
                    ValEtat = Teste_Etat_Feuille(ListeFichFdme(J))
                    ListeFichFdme(J).Observation = STR_ETAT_FEUILLE(ValEtat)
                    J += 1
                End If
            Catch ex As Exception
                ' J is not advanced after an error either, so the failed file is dropped from the
                ' lists.
                traiterreur(False, "Erreur Lit_feuille_fdme :" & ListeFichFdme(J).Nomfich & "  " & ex.Message & CHR(13) & CHR(10) & ex.Source, True)
            End Try
        Next
        ' When J is 0 this gives empty arrays with upper bound -1.
        ReDim Preserve ListeFichFdme(J - 1)
        ReDim Preserve NomFichFdme(J - 1)
    End Sub

    ''' <summary>
    ''' Runs the whole screen set-up in order: progress window, USB import, server listing for the
    ''' local sheets, Lit_Feuille_Fdme, database query, per-row state, grid binding, then
    ''' MajBoutons. An error at any step stops the remaining steps and is reported. FD is disposed
    ''' whether the load succeeded or not.
    ''' </summary>
    Private Sub FormExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim adapt As New OleDbDataAdapter
        Dim dataset As New DataSet
        Dim resultats() As String = {}
        Dim fichiers() As String = {}
        Dim Str As String
        Dim row As DataRow
        Dim Ext As String
        Dim fichzip() As String = {}
        Dim k As Integer
        Dim KeyFeuille As String
        Dim FD As New Form_Evolution
        Dim listDir() As String = {}
        Dim Key As String = ""


        Try
            Form_Evolution.ProgressBar.Step = 5
            ServeurNs368_HS = False
            ServeurNasPdf_HS = False
            ' The server lists are emptied at each load, so every lookup reflects this load only.
            ReDim ListeFichFTP(-1)
            ReDim NomFichFTP(-1)
            FD.Show()
            FD.Text = "Exportation données vers selrivan"
            FD.ProgressBar.PerformStep()
            FD.Refresh()

            If Not IsNothing(SaisieFeuilles.util_en_cours) Then
                ' The edit button is shown only when the user's structure type STR_TYP is below 4.
                ButtonEdit.Visible = (SaisieFeuilles.util_en_cours.struct.STR_TYP < 4)
                ButtonEdit.Refresh()
            End If
            Button_Quit.Visible = False

            Dim cur As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            FD.Text = "Exportation données vers selrivan - Lecture repertoire"
            FD.ProgressBar.PerformStep()
            FD.Refresh()

            FD.Text = "Exportation données vers selrivan - Import USB"
            FD.ProgressBar.PerformStep()
            FD.Refresh()
            Importe_Feuille_Usb()

            FD.Text = "Exportation données vers selrivan - Lecture feuilles disque"
            FD.ProgressBar.PerformStep()
            FD.Refresh()
            ' Lit_Feuille_Fdme compares each local sheet with the server's copy, so the server
            ' folders of the local sheets are listed first.
            For Each fichfdme As String In Directory.GetFiles(CONST_REPFEUILLES, "*.fdme")
                KeyFeuille = Path.GetFileName(fichfdme).Split("_")(0)
                ' listDir caches the first 4 characters of each code already listed, so each
                ' server folder is fetched once per load, both here and in the row loop below.
                If Array.IndexOf(listDir, KeyFeuille.Substring(0, 4)) < 0 Then
                    ' Each call also lists the two fixed folders again, so NomFichFTP can hold the
                    ' same code more than once; every lookup uses Array.IndexOf, which returns the
                    ' first match.
                    CV_Liste(DirFichSSH(Genere_Repertoire(KeyFeuille), 1), ListeFichFTP, NomFichFTP)
                    ReDim Preserve listDir(listDir.Length)
                    listDir(listDir.Count - 1) = KeyFeuille.Substring(0, 4)
                End If
            Next
            Lit_Feuille_Fdme()
            ReDim ListeFichExport(-1)
            ' The codes of the sheets kept by Lit_Feuille_Fdme feed the second half of the query.
            Dim filtrefdmeinterm As String = GenereStrFiltre(NomFichFdme)

            Button_Quit.Visible = True
            DataGridView_Feuilles.Visible = True

            ' Without a simulated structure, the user's own structure drives the query.
            If IsNothing(SaisieFeuilles.util_en_cours.struct_simule) Then
                SaisieFeuilles.util_en_cours.struct_simule = SaisieFeuilles.util_en_cours.struct
            End If

            'Lecture des feuilles de la base   
            Str = "SELECT con.CON_ID, fem.FEM_ID, con.CON_CODE_RENC, championnats.GRP_NOM, rec.GEQ_NOM as Equ_rec, vis.GEQ_NOM as Equ_vis, " &
                  "con.CON_DATE_RENC,con.CON_HEURE_RENC, con.JSP_NUM_JOUR,con.ALLER,con.GRE_INDIC_INV_A,con.GRE_INDIC_INV_R," &
                  "datediff(""d"",con.CON_DATE_RENC,NOW()) as NbJours FROM ((((conclusions AS con LEFT JOIN feuilles AS fem  ON " &
                  "fem.CON_ID = con.CON_ID) INNER JOIN equipes_champ AS rec ON con.GEQ_ID_1 = rec.GEQ_ID) INNER JOIN equipes_champ AS vis ON " &
                  "con.GEQ_ID_2 = vis.GEQ_ID) LEFT JOIN equipes_champ AS heb ON con.GEQ_ID_H " &
                  "= heb.GEQ_ID) INNER JOIN championnats ON con.GRP_ID = championnats.GRP_ID  WHERE " &
                  "((rec.STR_ID=" & SaisieFeuilles.util_en_cours.struct_simule.STR_ID & ") or (heb.STR_ID=" & SaisieFeuilles.util_en_cours.struct_simule.STR_ID & ") or " &
                  "(vis.STR_ID=" & SaisieFeuilles.util_en_cours.struct_simule.STR_ID & ")) and ( " &
                  "(datediff(""d"",con.CON_DATE_RENC,NOW())<=40)) and (con.CON_DATE_RENC <= NOW()) "


            ' The first SELECT keeps matches already played within the last 40 days where the
            ' structure's STR_ID is the home, hosting or visiting team. This UNION adds matches
            ' whose code has a local sheet and whose sheet status is not 'JOUE', whatever their
            ' date; a match with no feuilles row has a null status and fails that test. UNION
            ' drops rows that appear in both halves, and the result is sorted newest first.
            Str = Str & " UNION SELECT con.CON_ID, fem.FEM_ID, con.CON_CODE_RENC, championnats.GRP_NOM, rec.GEQ_NOM as Equ_rec, vis.GEQ_NOM as Equ_vis, " &
                       "con.CON_DATE_RENC,con.CON_HEURE_RENC, con.JSP_NUM_JOUR,con.ALLER,con.GRE_INDIC_INV_A,con.GRE_INDIC_INV_R," &
                       "datediff(""d"",con.CON_DATE_RENC,NOW()) as NbJours FROM ((((conclusions AS con LEFT JOIN feuilles AS fem  ON " &
                       "fem.CON_ID = con.CON_ID) INNER JOIN equipes_champ AS rec ON con.GEQ_ID_1 = rec.GEQ_ID) INNER JOIN equipes_champ AS vis ON " &
                       "con.GEQ_ID_2 = vis.GEQ_ID) LEFT JOIN equipes_champ AS heb ON con.GEQ_ID_H " &
                       "= heb.GEQ_ID) INNER JOIN championnats ON con.GRP_ID = championnats.GRP_ID  WHERE " &
                       "con.CON_CODE_RENC IN(" & filtrefdmeinterm & ") and (fem.FEM_STATUT<>'JOUE') " &
                       " order by con.CON_DATE_RENC desc "

            ' connex is the connection ConnecteBase sets up; DeconnecteBase closes it after the
            ' grid is bound.
            ConnecteBase("")
            adapt.SelectCommand = New OleDbCommand(Str, connex)
            adapt.Fill(dataset)

            ' Computed columns filled per row below. FichFDME carries the local sheet path that
            ' MajBoutons later moves into ListeUrlExport.
            Dim dca As DataColumn = New DataColumn()
            dca.ColumnName = "DateHeure"
            dca.DataType = System.Type.GetType("System.DateTime")
            dataset.Tables(0).Columns.Add(dca)

            dca = New DataColumn()
            dca.ColumnName = "DesRenc"
            dca.DataType = System.Type.GetType("System.String")
            dataset.Tables(0).Columns.Add(dca)

            dca = New DataColumn()
            dca.ColumnName = "Observation"
            dca.DataType = System.Type.GetType("System.String")
            dataset.Tables(0).Columns.Add(dca)

            dca = New DataColumn()
            dca.ColumnName = "FichFDME"
            dca.DataType = System.Type.GetType("System.String")
            dataset.Tables(0).Columns.Add(dca)

            dca = New DataColumn()
            dca.ColumnName = "NomFDME"
            dca.DataType = System.Type.GetType("System.String")
            dataset.Tables(0).Columns.Add(dca)

            dca = New DataColumn()
            dca.ColumnName = "DateEnvoi"
            dca.DataType = System.Type.GetType("System.DateTime")
            dataset.Tables(0).Columns.Add(dca)

            FD.Text = "Exportation données vers selrivan - Lecture base de donnée"
            FD.ProgressBar.PerformStep()
            FD.Refresh()
            'Liste feuilles sve ou fdme
            Key = CodeDateServeur("http://fdme-server.example/testFdme/")




            For Each row In dataset.Tables(0).Rows
                row("Observation") = ""
                ' Nulls are replaced first so that the date and time conversions below succeed.
                If IsDBNull(row("CON_HEURE_RENC")) Then
                    row("CON_HEURE_RENC") = #00:00:00#
                End If
                If IsDBNull(row("CON_DATE_RENC")) Then
                    row("CON_DATE_RENC") = "01/01/1970"
                End If

                ' The date part of CON_DATE_RENC and the time part of CON_HEURE_RENC are joined as
                ' text and converted back into one DateTime, using the current culture.
                row("DateHeure") = CDate(row("CON_DATE_RENC")) & " " & CDate(row("CON_HEURE_RENC"))
                row("DesRenc") = row("Equ_rec") & " - " & row("Equ_vis")
                If IsDBNull(row("GRE_INDIC_INV_A")) Then
                    row("GRE_INDIC_INV_A") = 0
                End If

                ' When GRE_INDIC_INV_A is 1, the visiting team is shown first; a null value counts
                ' as 0.
                If row("GRE_INDIC_INV_A") = 1 Then
                    row("DesRenc") = row("Equ_vis") & " - " & row("Equ_rec")
                Else
                    row("DesRenc") = row("Equ_rec") & " - " & row("Equ_vis")
                End If

                KeyFeuille = row("CON_CODE_RENC")
                ' Matches under 30 days old may trigger a new server listing for their code
                ' prefix. Older ones only use folders already listed, so their "Export Ok" shows
                ' only if a newer match or a local sheet shares the prefix.
                If (row("NbJours") < 30) Then


                    If Array.IndexOf(listDir, KeyFeuille.Substring(0, 4)) < 0 Then
                        Dim lst() As Renci.SshNet.Sftp.SftpFile = DirFichSSH(Genere_Repertoire(KeyFeuille), 1)
                        CV_Liste(lst, ListeFichFTP, NomFichFTP)
                        ReDim Preserve listDir(listDir.Length)
                        listDir(listDir.Count - 1) = KeyFeuille.Substring(0, 4)
                    End If
                    If Array.IndexOf(NomFichFTP, KeyFeuille) >= 0 Then
                        ' DateEnvoi is the write time of the first server file with this code.
                        row("DateEnvoi") = ListeFichFTP(Array.IndexOf(NomFichFTP, KeyFeuille)).DateFich
                        fichzip = Directory.GetFiles(CONST_REPFEUILLES, KeyFeuille & "*.sve*")
                        ' When no local save exists for the code, only the progress bar advances.
                        If fichzip.Count = 0 Then
                            FD.Refresh()
                            FD.ProgressBar.PerformStep()
                        End If
                        row("Observation") = "Export Ok"
                    End If
                Else
                    If Array.IndexOf(NomFichFTP, KeyFeuille) >= 0 Then
                        row("DateEnvoi") = ListeFichFTP(Array.IndexOf(NomFichFTP, KeyFeuille)).DateFich
                        row("Observation") = "Export Ok"
                    End If
                End If
                ' A local sheet's label from Lit_Feuille_Fdme overrides "Export Ok", and only a
                ' sheet with Etat 5 is queued for the send button.
                If Array.IndexOf(NomFichFdme, KeyFeuille) >= 0 Then
                    'Feuille prêt à l'export 
                    row("Observation") = ListeFichFdme(Array.IndexOf(NomFichFdme, KeyFeuille)).Observation
                    If (ListeFichFdme(Array.IndexOf(NomFichFdme, KeyFeuille)).Etat = 5) Then
                        'Feuille à exporter 
                        ReDim Preserve ListeFichExport(ListeFichExport.Count)
                        ListeFichExport(ListeFichExport.Count - 1) = ListeFichFdme(Array.IndexOf(NomFichFdme, KeyFeuille))
                        ButtonEnvoi.Visible = True
                    End If
                Else
                    'Plusieurs sessions pour une meme feuille , utilisateur différent selon la session ?
                    If (Key <> "") Then
                        If row("Observation") = "" Then
                            Dim Cf = Reinit_derniere_sauvegarde(KeyFeuille)
                            If Not IsNothing(Cf) Then
                                Cf.Etat = Teste_Etat_Feuille(Cf)
                                If Cf.Etat <> 5 Then
                                    Cf.Observation = STR_ETAT_FEUILLE(k)
                                Else
                                    Cf.Etat = 6
                                    Cf.Observation = "Feuille Prête"
                                End If
                            End If
                        End If
                    End If
                End If

                ' FichFDME holds the first local .fdme path for the code, or "" when there is
                ' none; MajBoutons turns it into the force-export cell.
                row("FichFDME") = ""
                fichzip = Directory.GetFiles(CONST_REPFEUILLES, KeyFeuille & "*.fdme")
                If fichzip.Count > 0 Then row("FichFDME") = fichzip(0)
            Next
            DataGridView_Feuilles.DataSource = dataset.Tables(0)
            MajBoutons()
            DeconnecteBase()
            Cursor.Current = cur

        Catch ex As Exception
            traiterreur(False, "Erreur Export Selrivan :" & ex.Message & CHR(13) & CHR(10) & ex.StackTrace, True)
        End Try

        If Not IsNothing(FD) Then
            FD.Dispose()

        End If


    End Sub


    ''' <summary>
    ''' Exports one local sheet and reports the outcome in EtatExport. etat 0 means refused or
    ''' failed, with the reason in anomalie; 1 means the sheet is already on the server and was
    ''' skipped; 2 means the upload succeeded. The checks run in order: already sent, zero score
    ''' prompt, code check, signatures, user rights, decryption. Forcage skips the already-sent,
    ''' code and signature checks, but not the score prompt or the rights check. When the file does
    ''' not exist, only CodeRenc and an empty anomalie are set.
    ''' </summary>
    Private Function ExportFile(fichierFdme As String, Optional Forcage As Boolean = False) As EtatExport
        Dim ReMontee As String
        Dim Cla1 As New Cryptage.Clef
        Dim Fichiers() As String = {}
        Dim nomfichier As String
        Dim Pos As Integer
        Dim ScoreR As Integer
        Dim ScoreHV As Integer
        Dim Xmlobj As New XMLFeuille
        Dim fichiersauv As FileInfo
        Dim CodeRenc As String = ""
        Dim ErrUpSvr As Boolean = False
        Dim ErrUpLoadNs368 As Boolean = False
        Dim ErrUpLoadPDF = False
        ' For a non-negative STR_ID, n lies in 1 to 95: STR_ID 200 gives 200 Mod 95 = 10, so n =
        ' 11. It is passed to UploadFileSSH.
        Dim n As Integer = SaisieFeuilles.util_en_cours.struct.STR_ID Mod 95 + 1
        Dim DateExport As Date
        Dim TimeOut As Boolean
        Dim Etat As New EtatExport
        Dim t_file() As String

        Etat.anomalie = ""

        ' The path must contain ".fdme" in any case, or Substring fails. For example,
        ' "C:/F/ABC1234_dupont.fdme" gives nomfichier "ABC1234_dupont" and CodeRenc "ABC1234".
        t_file = fichierFdme.Split("/")
        nomfichier = t_file(t_file.Count - 1)
        Pos = nomfichier.ToLower.IndexOf(".fdme")
        nomfichier = nomfichier.Substring(0, Pos)
        CodeRenc = nomfichier.Split("_")(0)
        Etat.CodeRenc = CodeRenc

        If File.Exists(fichierFdme) Then
            If (Array.IndexOf(NomFichFTP, CodeRenc) >= 0) And Not (Forcage) Then
                ' The local file takes the server copy's date, and nothing is uploaded.
                File.SetLastWriteTime(fichierFdme, ListeFichFTP(Array.IndexOf(NomFichFTP, CodeRenc)).DateFich)
                Etat.etat = 1
                Return Etat

            End If
            Xmlobj.LitScoreFeuille(fichierFdme, CodeRenc, ScoreR, ScoreHV)
            ' A result of zero or less on both sides needs confirmation, even under Forcage; only
            ' OK lets the export go on.
            If (ScoreR <= 0) And (ScoreHV <= 0) Then
                If MsgBox("Attention Résultat Nul , risque d'écraser une feuille enregistrée , confirmez-vous l'export ? ", vbOKCancel, "Export Forcé Feuille") <> MsgBoxResult.Ok Then
                    Etat.anomalie = "Score incorrect pour  codeRenc=" & CodeRenc & " Score Enregistré : " & ScoreR & " / " & ScoreHV & CHR(13) & CHR(10) & "La feuille de match n'a pas été exportée"
                    Etat.etat = 0
                    Return Etat
                End If
            End If


            If nomfichier.Split("_")(0) <> CodeRenc And Not (Forcage) Then
                Etat.anomalie = "Le code rencontre ne correspond pas au fichier feuille  " & nomfichier.Split("_")(0) & " <> " & CodeRenc & CHR(13) & CHR(10) & "La feuille de match n'a pas été exportée"
                Etat.etat = 0
                Return Etat
            End If
            If Not (Xmlobj.SignaturesOk(fichierFdme)) And Not (Forcage) Then
                Etat.anomalie = "Pas de signatures pour  codeRenc=" & CodeRenc & CHR(13) & CHR(10) & "La feuille de match n'a pas été exportée"
                Etat.etat = 0
                Return Etat
            End If
            Dim Feuille As New selrivan.feuille(Xmlobj.LitCON_ID)
            Feuille.lit_fdme(fichierFdme, True)
            Feuille.joueurs_rec.tri("Nom", True)
            Feuille.joueurs_vis.tri("Nom", True)
            ' A user for whom Ok_Utilisateur fails gets etat 0 before anything is decrypted or
            ' sent.
            If Not (Feuille.Ok_Utilisateur(SaisieFeuilles.util_en_cours)) Then
                Etat.anomalie = "Pas de droit d'export sur feuille"
                Etat.etat = 0
                Return Etat
            End If

            ' DateExport is overwritten by the upload result further down.
            DateExport = File.GetLastWriteTime(fichierFdme)

            'Lecture du fichier XML feuille
            Dim sr As StreamReader = New StreamReader(fichierFdme, Encoding.UTF8)
            Dim z As String = sr.ReadToEnd()
            sr.Close()

            ' An empty decryption result is treated as a bad format: the sheet is archived and
            ' nothing is sent.
            Dim s As String = Cla1.DecrypteKey(z)
            If s = "" Then
                ' The path is passed without its extension, with ".fdme" given separately, as in
                ' the other ArchiveFile calls.
                ArchiveFile(Path.GetDirectoryName(fichierFdme) & "/" & Path.GetFileNameWithoutExtension(fichierFdme), ".fdme")
                Etat.anomalie = "Format de Feuille incorrect pour CodeRenc=" & CodeRenc & CHR(13) & CHR(10) & "La feuille de match n'a pas été exportée"
                Etat.etat = 0
                Return Etat
            End If

            ''Ecriture du Fichier dans le XML
            EcritFich(s, CONST_REPFEUILLES & nomfichier & ".XML")
            ' The decrypted XML is written to the sheet folder and then gzipped next to it; a
            ' compression failure returns etat 0.
            If CompressFichGz(CONST_REPFEUILLES & nomfichier & ".XML", CONST_REPFEUILLES & nomfichier & ".gz") = False Then
                Etat.anomalie = "Problème compression feuille " & CodeRenc & CHR(13) & CHR(10) & "Veuillez recommencer l'opération"
                Etat.etat = 0
                Return Etat
            End If

            ErrUpLoadNs368 = False
            Try
                ErrUpSvr = False
                ' The upload name has the form code_LOGIN_servercode.XML.gz. For code ABC1234 and
                ' login "user1", it is "ABC1234_", then "USER1" passed through
                ' Formate_nom_Fichier, then "_", the CodeDateServeur result and ".XML.gz".
                Dim CodeSvr As String = CodeRenc & "_" & Formate_nom_Fichier(SaisieFeuilles.util_en_cours.login.Trim.ToUpper)
                Dim CodeServeur As String = CodeDateServeur("http://fdme-server.example/testFdme/")
                Dim Fichup as string = CodeSvr & "_" & CodeServeur & ".XML.gz"
                Dim FichFts As String = CONST_REPFEUILLES & nomfichier & ".gz"
                DateExport = UploadFileSSH(Fichup, FichFts, CONST_REP_EXPORTFDME, "fdme-server.example", 22, n, tab_pw, "Envoi  " & nomfichier & " vers serveur XML")
                ' #12:00:00 AM# is the default Date value; a result equal to it counts as a failed
                ' upload. On success, the local sheet's write time becomes the returned date.
                If DateExport <> #12:00:00 AM# Then
                    File.SetLastWriteTime(fichierFdme, DateExport)
                Else
                    ErrUpSvr = True
                    Etat.anomalie &= "Défaillance Serveur archive " & nomfichier
                End If
            Catch ex As Exception
                'Impossible de mettre en place le transfert FTP 
                ErrUpSvr = True
                Etat.anomalie &= "Défaillance Serveur Archive " & nomfichier
            End Try

            ' The temporary .XML and .gz files are removed whether or not the upload succeeded.
            If File.Exists(CONST_REPFEUILLES & nomfichier & ".XML") Then File.Delete(CONST_REPFEUILLES & nomfichier & ".XML")
            If File.Exists(CONST_REPFEUILLES & nomfichier & ".gz") Then File.Delete(CONST_REPFEUILLES & nomfichier & ".gz")
            If (ErrUpSvr Or ErrUpLoadNs368 Or ErrUpLoadPDF) Then
                Etat.etat = 0
            Else
                Etat.etat = 2
            End If
            ' RemonteScore runs and its text is appended whatever the upload outcome.
            Etat.anomalie &= RemonteScore(CodeRenc, ScoreR, ScoreHV)
        End If

        Return Etat

    End Function

    Private Sub Button_Quit_Click(sender As Object, e As EventArgs) Handles Button_Quit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Takes each sheet path out of the bound FichFDME cell, stores it in ListeUrlExport and writes
    ''' "Force Export" in its place. This also overwrites FichFDME in the DataTable, so from here on
    ''' the path lives only in ListeUrlExport. ListeUrlExport(i) belongs to row i of the bound
    ''' table, which is the grid's order at this call, before any sort.
    ''' </summary>
    Private Sub MajBoutons()
        Dim lig As Integer
        Dim Col As Integer
        Dim Cell As String

        ' The row count includes the new-row placeholder when the grid allows adding rows. That
        ' slot is skipped below and stays Nothing, which VB string comparison treats as "".
        ReDim ListeUrlExport(DataGridView_Feuilles.Rows.Count - 1)

        For Col = 0 To DataGridView_Feuilles.Columns.Count - 1
            ' The column is found by its header text, so the bound path column must carry the
            ' header "Export".
            If DataGridView_Feuilles.Columns(Col).HeaderText = "Export" Then
                For lig = 0 To DataGridView_Feuilles.Rows.Count - 1
                    If DataGridView_Feuilles.Rows(lig).IsNewRow Then Continue For
                    Cell = DataGridView_Feuilles.Rows(lig).Cells(Col).Value
                    If Cell <> "" Then
                        ListeUrlExport(lig) = Cell
                        DataGridView_Feuilles.Rows(lig).Cells(Col).Value = "Force Export"
                    Else
                        ListeUrlExport(lig) = ""
                        DataGridView_Feuilles.Rows(lig).Cells(Col).Value = ""
                    End If
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' Maps the clicked grid row back to its DataTable row, so ListeUrlExport stays aligned after a
    ''' sort. After confirmation, it forces the sheet through ExportFile; on success it archives the
    ''' sheet and clears both the list slot and the cell, so the same sheet cannot be forced twice
    ''' from this screen.
    ''' </summary>
    Private Sub DataGridView_Feuilles_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_Feuilles.CellContentClick

        ' Ignore clicks that are not in our intended column.
        Dim columnIndex As Integer = e.ColumnIndex
        Dim RowIndex As Integer = e.RowIndex
        Dim Adresse_Export As String = ""

        If (RowIndex >= 0 And columnIndex >= 0) Then
            ' For example, after a sort grid row 0 may show table row 7, and ListeUrlExport must
            ' be read at index 7.
            If Not IsNothing(DataGridView_Feuilles.Rows(RowIndex).DataBoundItem) Then RowIndex = CType(DataGridView_Feuilles.DataSource, DataTable).Rows.IndexOf(CType(DataGridView_Feuilles.Rows(RowIndex).DataBoundItem, DataRowView).Row)
            If (DataGridView_Feuilles.Columns(columnIndex).HeaderText = "Export") Then
                If (ListeUrlExport(RowIndex) <> "") Then
                    Adresse_Export = ListeUrlExport(RowIndex)
                    If MsgBox("Le bouton de Forçage Export ne doit être utilisé que pour renvoyer vers le serveur une feuille éditée" & CHR(13) & CHR(10) & " , ou une feuille présentant des particularités ne pouvant être exportée via le bouton général export " & CHR(13) & CHR(10) &
                                "son utilisation erronée peut effacer des données déjà enregistrées , confirmez-vous l'export ? ", vbOKCancel, "Export Forcé Feuille") = MsgBoxResult.Ok Then
                        Cursor.Current = Cursors.WaitCursor
                        Cursor.Show()

                        FormVisuUpload = New Form_Anomalie
                        FormVisuUpload.Text = "Envoi Fichiers vers serveurs"
                        FormVisuUpload.Show()
                        Dim EtatRetour As EtatExport = ExportFile(Adresse_Export, True)
                        If EtatRetour.etat = 2 Then
                            Try
                                ' The path is cut at its first ".", so "C:/F/ABC1234_x.fdme"
                                ' becomes "C:/F/ABC1234_x", and the extension is passed
                                ' separately.
                                ArchiveFile(Adresse_Export.Split(".")(0), ".fdme")
                                ListeUrlExport(RowIndex) = ""
                                ' The cell is addressed by e.RowIndex, the grid position, while
                                ' the list uses the table position.
                                DataGridView_Feuilles.Rows(e.RowIndex).Cells(columnIndex).Value = ""
                            Catch ex As Exception
                                ' The export itself has already succeeded at this point; only the
                                ' archiving failed, and the message shows the export's anomalie
                                ' text.
                                MsgBox(EtatRetour.anomalie)

                            End Try
                        Else
                            ' Any outcome other than 2 ends here, including the unset state
                            ' returned for a missing file.
                            traiterreur(False, "problème export " & Adresse_Export & " Veuillez réessayer ultérieurement", True)
                        End If
                        FormVisuUpload.Close()
                    End If

                End If

            End If

        End If

    End Sub



    ''' <summary>
    ''' Shows the file dialog opened on the sheet folder.
    ''' </summary>
    Private Sub ButtonEdit_Click(sender As Object, e As EventArgs) Handles ButtonEdit.Click
        OpenFileDialog_RepFeuille.InitialDirectory = CONST_REPFEUILLES
        OpenFileDialog_RepFeuille.ShowDialog()

    End Sub

    ''' <summary>
    ''' Sends every sheet queued in ListeFichExport, logging each one in FormVisuUpload, then closes
    ''' the form. A sheet is exported only if its 7-character code is absent from NomFichFTP and its
    ''' Etat is 5. On etat 2 the local file is archived, and any other result is reported together
    ''' with the log text.
    ''' </summary>
    Private Sub ButtonEnvoi_Click(sender As Object, e As EventArgs) Handles ButtonEnvoi.Click
        Dim CodeRenc As String = ""
        Dim TestFich As String = ""
        Dim FichFis() As String = {}
        Dim CodeRec As String
        Dim etat As EtatExport


        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()
        FormVisuUpload = New Form_Anomalie
        FormVisuUpload.Text = "Envoi Fichiers vers serveurs"
        FormVisuUpload.TopMost = False
        FormVisuUpload.Show()

        For Each ficho In ListeFichExport
            ' CodeRenc is the full base name, such as "ABC1234_user1", and CodeRec is its first 7
            ' characters, the form stored in NomFichFTP; a base name shorter than 7 characters
            ' throws.
            CodeRenc = Path.GetFileNameWithoutExtension(ficho.Nomfich).Trim
            CodeRec = CodeRenc.Substring(0, 7)

            Dim j As Integer = Array.IndexOf(NomFichFTP, CodeRec)
            'Export sur Selrivan
            If FormVisuUpload.Visible Then FormVisuUpload.AddAction("=======   Export   " & CodeRenc & "  ======================")

            If j < 0 Then
                If ficho.Etat = 5 Then
                    etat = ExportFile(ficho.Nomfich)
                    If etat.etat = 2 Then
                        Try
                            ' The folder plus base name is passed, with the extension given
                            ' separately.
                            ArchiveFile(CONST_REPFEUILLES & CodeRenc, ".fdme")

                        Catch ex As Exception
                            etat.anomalie = "Problème Raz " & CodeRenc & CHR(13) & CHR(10)
                        End Try
                    Else
                        traiterreur(False, "problème export " & ficho.Nomfich & CHR(13) & CHR(10) & "Veuillez réessayer ultérieurement " & CHR(13) & CHR(10) & FormVisuUpload.TextEvol.Text, True)
                    End If
                End If
            End If
        Next

        Cursor.Current = Cursors.Default
        FormVisuUpload.Close()
        ' The form closes after the batch, so opening it again runs the load and rebuilds every
        ' list.
        Close()

    End Sub

End Class
