' Creates, checks and archives the local Access data file, and holds small helpers used around it.
' CreeBase opens the shared connection connex on the data file and rebuilds the file through DAO
' when opening fails. It then probes each table with a count query and creates only those whose
' probe fails or returns too few rows; a short structures table starts a full download.
' replace_table and index_table are the import steps: they load a CSV from CONST_REPDATA into a
' table and add indexes, and both stop early when ForceFinTelech is set. InitRepertoire must run
' first, since every path here is built from CONST_REPDATA, which it sets.
Imports System.IO
Imports OleDb
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Text
Imports SaisieFeuilleHand.selrivan

Partial Module FonctionsFeuille

    ''' <summary>
    ''' Returns True when the base ends ready and False when reconnecting after a rebuild fails.
    ''' Callers must not expect only those two values, because the paths that end the application
    ''' return early with the Nothing set below.
    ''' </summary>
    Function CreeBase(Optional NomBase As String = "")
        Dim CreeTable As Boolean = False
        Dim com As OleDbCommand
        Dim query As String

        CreeBase = Nothing

        com = New OleDbCommand
        ' An empty name selects the default data file. The name is appended directly to
        ' CONST_REPDATA, so it must be a bare file name, not a path.
        If NomBase = "" Then NomBase = CONST_NOMFICHDATA
        'Chemine les informations sur la structure
        connex.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" &
                                 "Data Source= " & CONST_REPDATA & NomBase &
                                 ";Persist Security Info=True;" &
                                 "Jet OLEDB:Database Password=" & PassUserDb
        ' Any failure to open is treated as a file to rebuild, not only a missing file. An
        ' existing file is unlocked, deleted and replaced by an empty one, so its data is lost.
        Try
            connex.Open()
        Catch ex As Exception
            'La base n'existe pas, il faut la créer
            If My.Computer.FileSystem.FileExists(CONST_REPDATA & NomBase) Then
                Try
                    ' The attributes are reset first so that a read-only file can be deleted. If
                    ' deletion still fails, the error is reported and creation is attempted
                    ' anyway.
                    File.SetAttributes(CONST_REPDATA & NomBase, FileAttributes.Normal)
                    My.Computer.FileSystem.DeleteFile(CONST_REPDATA & NomBase)
                Catch exp As Exception
                    traiterreur(False, "Supression du fichier " & NomBase & " échouée: " & vbCr & exp.ToString, True)
                End Try
            End If
            Dim Db As DAO.Database
            Dim engine As New DAO.DBEngine
            ' DAO creates the empty Jet file with the same password as the connection string,
            ' which lets the Open that follows succeed on the new file.
            Db = engine.CreateDatabase(CONST_REPDATA & NomBase,
            ";LANGID=0x0409;CP=1252;COUNTRY=0;pwd=" & PassUserDb)
            If Db Is Nothing = False Then Db.Close()

            'Reconnecte la base
            Try
                connex.Open()
            Catch ex2 As Exception
                traiterreur(False, "Erreur : " & ex2.ToString, True)
                traiterreur(True, "Impossible de recréer la base de donnée." & vbCr & "L'application va se terminer !", True)
                Return False
            End Try
        End Try

        'copie le schema de la table
        Try
            ' The text driver used by replace_table reads its CSV layouts from schema.ini in the
            ' data folder. The file is rewritten on every call from the embedded resource.
            Dim schema As IO.StreamWriter = File.CreateText(CONST_REPDATA & "/schema.ini")
            schema.Write(My.Resources.schema)
            schema.Close()
        Catch exp As Exception
            traiterreur(False, "Erreur copie schéma table : " & exp.ToString, True)
        End Try


        'Crée les tables
        Dim nbl As Integer = 0
        ' on touche pas aux parametres car on les a mis de coté
        Try
            com.Connection = connex
            ' The probe doubles as an existence test. A missing table makes the query throw, and
            ' the Catch turns that into CreeTable = True. A present table with 0 rows also sets
            ' it, because the test is nbl < 1.
            com.CommandText = "SELECT count(PARAM) from parametres"
            nbl = com.ExecuteScalar
            CreeTable = nbl < 1 'on teste une licence au moins
        Catch

            CreeTable = True
        End Try

        If CreeTable Then
            CreateTable("parametres", "PARAM  CHAR(16) NOT NULL PRIMARY KEY," &
                "VALEUR CHAR(40) NULL", NomBase)
        End If

        'on touche pas à la table miseajour qui gère les date de mise à jour de chaque table, pur éviter les re-téléchargements
        ' cette table est vidée en début d'import mis
        Try
            com.Connection = connex
            ' Here only whether the query runs matters. The count is discarded and CreeTable is
            ' reset to False, so an existing but empty miseajour table is kept.
            com.CommandText = "SELECT count(STR_ID) from miseajour"
            nbl = com.ExecuteScalar
            CreeTable = False 'pour l'instant
        Catch

            CreeTable = True
        End Try

        If CreeTable Then
            CreateTable("miseajour", "STR_ID INTEGER NOT NULL PRIMARY KEY," &
                "DATE_MAJ DATETIME NULL", NomBase)
        End If

        'on regarde si Structure est ok
        Try
            com.Connection = connex
            com.CommandText = "SELECT count(STR_ID) from structures"
            nbl = com.ExecuteScalar
            ' Fewer than 100 structures, or a failed query, starts a full download, which needs a
            ' working selrivan login.
            CreeTable = nbl < 100 'on teste par rapporta la structure du CD à 100 lignes
        Catch

            CreeTable = True
        End Try

        ' Example: a count of 37 gives CreeTable True and starts the download branch. The
        ' connection is closed before the download begins.
        If CreeTable Then
            If connex.State = ConnectionState.Open Then connex.Close()
            ' If Ok_Telech returns False, the application is told to exit and the function leaves
            ' without creating any further tables.
            If Not Ok_Telech(SaisieFeuilles.util_en_cours, True) Then
                MsgBox("Pas de base enregistrée, une connexion selrivan est nécessaire pour télécharger les données")
                Application.Exit()
                Exit Function
            End If
            ' The login is checked next. The OkSelrivan flag on the current user is read right
            ' after this call to decide whether the download can go on.
            TestConnexion(SaisieFeuilles.util_en_cours.login, SaisieFeuilles.util_en_cours.password)
            If Not SaisieFeuilles.util_en_cours.OkSelrivan Then
                MsgBox("Pas de base enregistrée, une connexion selrivan est nécessaire pour télécharger les données")
                Application.Exit()
                Exit Function
            End If

            Importe_Structures()
            'Teste à nouveau pour voir si telechargement structure OK
            Try
                ' The import is followed by the same count and the same threshold of 100 rows, to
                ' confirm that the structures actually arrived.
                com.Connection = connex
                com.CommandText = "SELECT count(STR_ID) from structures"
                nbl = com.ExecuteScalar
                CreeTable = nbl < 100 'on teste par rapporta la structure du CD à 100 lignes
            Catch

                CreeTable = True
            End Try

            ' If the table is still short, the main form is closed. The function does not return
            ' here and carries on with the remaining table checks.
            If CreeTable Then
                MsgBox("Problème téléchargement structures Selrivan , poursuite impossible")
                SaisieFeuilles.Close()
            End If

            ' The structures list is reinitialised in both outcomes of the recheck, so it reflects
            ' whatever the import left in the table.
            Data.listestructures.init()
        End If

        'crée blessures si besoin
        Try
            com.Connection = connex
            ' The count filters on DATE_MAJ so that the query touches that column. A table without
            ' the column, or no table at all, makes the query fail and triggers creation; the
            ' count itself is discarded.
            com.CommandText = "SELECT count(FEM_ID) " &
                "from BLESSURES_BLE where not isnull(DATE_MAJ)"
            nbl = com.ExecuteScalar
            CreeTable = False
        Catch

            CreeTable = True
        End Try

        If CreeTable Then
            CreateTable("BLESSURES_BLE", "LIC_ID INTEGER NOT NULL," &
            "FEM_ID INTEGER NOT NULL," &
            "CON_ID INTEGER NOT NULL," &
              " BLE_COMMENT MEMO NULL," &
            " BLE_LOCALISATION CHAR(40) NULL," &
            "BLE_INTERVENTION SHORT NULL," &
            "BLE_EVACUATION SHORT NULL," &
            "BLE_MALAISE SHORT NULL," &
            "BLE_REPRISEJEU SHORT NULL," &
            "DATE_MAJ DATETIME NULL", NomBase)
            ' The connection is cycled before indexing, and closed again once the indexes exist.
            ' index_table calls ConnecteBase itself with the same NomBase on each call.
            DeconnecteBase()
            ConnecteBase(NomBase)
            ' LICFEM_ID on (LIC_ID, FEM_ID) is created as the primary key, so a pair can appear
            ' only once. FEM_ID gets a plain, non-unique index for lookups by sheet.
            index_table("LICFEM_ID",
                "BLESSURES_BLE",
                "LIC_ID,FEM_ID",
                True, NomBase)
            index_table("FEM_ID",
                "BLESSURES_BLE",
                "FEM_ID",
                False, NomBase)
            DeconnecteBase()
        End If

        'Crée homologations si besoin
        Try
            com.Connection = connex
            com.CommandText = "SELECT count(FEM_ID) " &
                "from FEUILLES_LNP where not isnull(DATE_MAJ)"
            nbl = com.ExecuteScalar
            CreeTable = False
        Catch

            CreeTable = True
        End Try

        If CreeTable Then
            ' FEUILLES_LNP gets only the composite primary index on (LIC_ID, FEM_ID), built
            ' through the same disconnect, reconnect and index sequence.
            CreateTable("FEUILLES_LNP", "LIC_ID INTEGER NOT NULL," &
            "FEM_ID INTEGER NOT NULL," &
            "LNP SHORT NULL," &
            "DATE_MAJ DATETIME NULL", NomBase)
            DeconnecteBase()
            ConnecteBase(NomBase)
            index_table("LICFEM_ID",
                "FEUILLES_LNP",
                "LIC_ID,FEM_ID",
                True, NomBase)
            DeconnecteBase()
        End If


        ' The shared connection is closed on the normal exit, so callers find connex closed after
        ' a successful call.
        If connex.State = ConnectionState.Open Then connex.Close()
        Return True

    End Function

    ''' <summary>
    ''' Copies the data file in CONST_REPDATA to CONST_NOMFICHSVE, then keeps up to nine rotating
    ''' backups. The backups are built from NomBase as given, not prefixed by CONST_REPDATA, so they
    ''' resolve relative to the current directory unless NomBase is a full path.
    ''' </summary>
    Sub ArchiveBase(Optional NomBase As String = "")
        Dim NomBakFich As String
        Dim FichSource As String
        Dim FichDest As String

        If NomBase = "" Then NomBase = CONST_NOMFICHDATA

        If File.Exists(CONST_REPDATA & NomBase) Then
            File.Copy(CONST_REPDATA & NomBase, CONST_REPDATA & CONST_NOMFICHSVE, True)
        End If

        ' Example: NomBase "d/x.mdb" gives NomBakFich "d/x", and the backups are named
        ' d/x.mdb.bak01 to d/x.mdb.bak09. The .mdb part is always written, whatever NomBase's own
        ' extension.
        NomBakFich = Path.GetDirectoryName(NomBase) & "/" &
            Path.GetFileNameWithoutExtension(NomBase)

        'Supprime la copie 9
        'Décale les copies
        For i As Integer = 9 To 2 Step -1
            ' Walking from 9 down to 2 shifts each copy up one slot before that slot is
            ' overwritten: bak08 goes to bak09, then bak07 to bak08, and so on. The old bak09 is
            ' lost and bak01 is left for the fresh copy. Walking upward would instead spread bak01
            ' into every slot.
            FichSource = NomBakFich & ".mdb.bak" & Format(i - 1, "00")
            If File.Exists(FichSource) Then
                FichDest = NomBakFich & ".mdb.bak" & Format(i, "00")
                File.Copy(FichSource,
                       FichDest, True)
            End If
        Next

        'Copie le fichier d'origine en 01
        If File.Exists(NomBase) Then
            File.Copy(NomBase, NomBakFich & ".mdb.bak01", True)
        End If

    End Sub

    ''' <summary>
    ''' Selects the data file for structure STR_NUM, named STR_NUM &amp; "_dat.mdb" in
    ''' CONST_REPDATA. BaseInit matters only when neither file exists. Connected and not BaseInit
    ''' rebuilds the base; not connected and BaseInit only sets the name; the other two combinations
    ''' change nothing.
    ''' </summary>
    Sub Change_Base(STR_NUM As String, BaseInit As Boolean, Optional DiskPath As String = "")

        ' Checked in order: a base already on disk, then an imported copy under DiskPath, then a
        ' rebuild when connected to selrivan.
        If File.Exists(CONST_REPDATA & STR_NUM & "_dat.mdb") Then
            'le téléchargement vient d'avoir lieu sur le disque dur, inutile de réimporter
            SetNomBase(STR_NUM)
        Else
            ' The imported copy ends in _datImp.mdb under DiskPath/CONST_NOMREPSAUVE. It is
            ' copied, overwriting, into the data folder under the regular _dat.mdb name before
            ' being selected.
            If File.Exists(DiskPath & "/" & CONST_NOMREPSAUVE & "/" & STR_NUM & "_datImp.mdb") Then
                'le téléchargement s'est fait en ccache et la base est dans le CD
                File.Copy(DiskPath & "/" & CONST_NOMREPSAUVE & "/" & STR_NUM & "_datImp.mdb",
                                 CONST_REPDATA & STR_NUM & "_dat.mdb", True)
                SetNomBase(STR_NUM)
            Else
                If SaisieFeuilles.util_en_cours.connecte Then
                    'pas de base dans CD par contre on est connecté à Selrivan
                    'Les struvtures ont été importées
                    If Not BaseInit Then
                        'on recréé la base et on téléchargera les données
                        SetNomBase(STR_NUM)
                        ' SetNomBase runs first, so InitBase("") is called once the new name is
                        ' already in place.
                        InitBase("")
                    End If
                Else
                    'pas de base de données et on est pas connecté
                    If BaseInit Then
                        'Impossible car on a pas de connexion
                        SetNomBase(STR_NUM)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds CREATE INDEX nomindex ON [nomtable] (champindex) and adds With PRIMARY when primary
    ''' is True. champindex is a comma-separated column list inserted as is. Returns True on success
    ''' and False on any SQL error, which is logged and shown in the download window. When
    ''' ForceFinTelech is set, it returns the default False without doing anything.
    ''' </summary>
    Function index_table(nomindex As String,
                         nomtable As String,
                         champindex As String,
                         primary As Boolean,
                         Optional NomBase As String = "") As Boolean
        Dim requete As String

        requete = ""


        If NomBase = "" Then NomBase = CONST_NOMFICHDATA
        If ForceFinTelech Then Exit Function
        ' Lets pending UI messages run between import steps, so the download window keeps
        ' repainting.
        My.Application.DoEvents()

        ConnecteBase(NomBase)

        Try
            requete = "CREATE INDEX " & nomindex & " ON [" & nomtable & "] ("
            requete &= champindex & ") "
            ' The statement is logged before With PRIMARY is appended. Example: ("LICFEM_ID",
            ' "BLESSURES_BLE", "LIC_ID,FEM_ID", True) runs CREATE INDEX LICFEM_ID ON
            ' [BLESSURES_BLE] (LIC_ID,FEM_ID) With PRIMARY.
            Form_VisuTelech.AddAction(requete)

            If primary Then requete &= "With PRIMARY"

            Dim cmd As New OleDbCommand(requete, connex)
            ' The connection is left open after the index is built; CreeBase closes it afterwards
            ' with DeconnecteBase.
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            Form_VisuTelech.AddAction("Problème index:" & nomtable & " -> " & ex.Message)
            Log_Erreur("Pb index_table " & requete & vbCrLf & ex.Message)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Replaces table nomtable with the contents of nomfichcsv.csv in CONST_REPDATA. It checks the
    ''' first line, drops the old table, rebuilds it with SELECT INTO through the Jet text driver,
    ''' then deletes the CSV. Returns False on an error header, with the connection closed, and on
    ''' any import failure, which also sets erreur_telech. It returns False untouched when
    ''' ForceFinTelech is set.
    ''' </summary>
    Function replace_table(nomtable As String, nomfichcsv As String, Optional NomBase As String = "") As Boolean

        Dim strToControl As String
        Dim cmd As OleDbCommand

        If ForceFinTelech Then Exit Function
        My.Application.DoEvents()
        If NomBase = "" Then NomBase = CONST_NOMFICHDATA
        ConnecteBase(NomBase)

        Try
            Form_VisuTelech.AddAction("Début Import Données " & nomtable)
            'cree la table 

            Dim FileToDbIn As New StreamReader(CONST_REPDATA & nomfichcsv & ".csv")
            ' A first line starting with "ERREUR" means an error text came back instead of data.
            ' The old table is dropped only after this check, so it is kept in that case and when
            ' the file is missing.
            If UCase(Left(FileToDbIn.ReadLine, 6)) = "ERREUR" Then
                FileToDbIn.Close()
                DeconnecteBase()
                Return False
            End If

            FileToDbIn.Close()
            ' A failed drop is ignored, for example when the table does not exist yet, so the very
            ' first import still goes through.
            Try
                strToControl = "DROP TABLE  [" & nomtable & "] "
                cmd = New OleDbCommand(strToControl, connex)
                cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            ' The text driver treats the folder as a database and the file as table "name#csv",
            ' where # stands for the dot. HDR=Yes takes column names from the first line, and
            ' schema.ini supplies types for the files it lists. Example: nomfichcsv "structures"
            ' reads structures.csv.
            strToControl = "SELECT * INTO [" & nomtable & "] " &
            "FROM [text;HDR=Yes;DATABASE=" & CONST_REPDATA & "].[" & nomfichcsv & "#csv] "

            cmd = New OleDbCommand(strToControl, connex)
            cmd.ExecuteNonQuery()
            Form_VisuTelech.AddAction("Fin Import Données " & nomtable)

            Try
                ' The CSV is deleted only after a successful import, so a failed import leaves the
                ' file in place. A failed delete is ignored.
                File.Delete(CONST_REPDATA & nomfichcsv & ".csv")
            Catch ex1 As Exception
            End Try

        Catch ex As Exception
            ' The connection is left open on this path, as it is on success; only the error-header
            ' path disconnects.
            erreur_telech = True
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Drops nomtable inside its own connect and disconnect pair. Returns True on success and False
    ''' on any error, including a missing table. Unlike replace_table, it does not check
    ''' ForceFinTelech.
    ''' </summary>
    Private Function efface_table(nomtable As String, Optional NomBase As String = "") As Boolean
        Dim strToControl As String
        Dim cmd As OleDbCommand

        My.Application.DoEvents()
        If NomBase = "" Then NomBase = CONST_NOMFICHDATA
        Try
            ConnecteBase(NomBase)
            strToControl = "DROP TABLE  [" & nomtable & "] "
            cmd = New OleDbCommand(strToControl, connex)
            cmd.ExecuteNonQuery()
            DeconnecteBase()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites nomfich.csv from UTF-8 into the system default ANSI code page. The file is renamed
    ''' to nomfich without an extension, read whole as UTF-8, and written back under the .csv name.
    ''' A leftover file named nomfich is deleted first so the rename does not collide.
    ''' </summary>
    Private Sub UTF8_to_ANSI(nomfich As String)

        Try
            'transcodage fichier en ANSI

            File.Delete(CONST_REPDATA & nomfich)
            My.Computer.FileSystem.RenameFile(CONST_REPDATA &
                 nomfich & ".csv", nomfich)

            ' The writer opens in append mode, but the .csv name has just been freed by the
            ' rename, so it starts from an empty file.
            Dim FileToWrite As New StreamWriter(CONST_REPDATA & nomfich & ".csv", True, System.Text.Encoding.Default)
            Dim FileToRead As New StreamReader(CONST_REPDATA & nomfich, System.Text.Encoding.UTF8)
            Dim ctnu As String
            ctnu = FileToRead.ReadToEnd
            FileToRead.Close()
            File.Delete(CONST_REPDATA & nomfich)
            FileToWrite.Write(ctnu)
            FileToWrite.Close()

        Catch ex As Exception
            traiterreur(False, "Problème encodage fichier :" & nomfich & " -> " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the MD5 hash of the string's ISO-8859-1 bytes as 32 lowercase hex digits, two per
    ''' byte through "x2". For example, byte 10 gives "0a".
    ''' </summary>
    Function MD5(number As String) As String

        Dim hash As String = ""
        Dim tabascii As Encoding = Encoding.GetEncoding("ISO-8859-1")
        Dim value() As Byte = tabascii.GetBytes(number)
        Dim hashchaine As New MD5CryptoServiceProvider
        Dim hash1() As Byte = hashchaine.ComputeHash(value)
        For Each c As Byte In hash1
            hash += c.ToString("x2")
        Next
        Return hash

    End Function

    ''' <summary>
    ''' Turns a name into a file-safe one. FormD splits accented letters into a base letter plus
    ''' non-spacing marks, the marks are dropped, and FormC recomposes the rest. Each character in
    ''' listind, space included, then becomes "-". Example: "Équipe A/B" gives "Equipe-A-B".
    ''' </summary>
    Function Formate_nom_Fichier(NomFich As String) As String
        'supprime tous les accens
        Dim listind() As String = {"\", "/", ":", "*", "?", "<", ">", "|", "&", "@", "%", " "}
        Dim st As String = NomFich.Normalize(System.Text.NormalizationForm.FormD)
        Dim builder As New StringBuilder
        Dim st2 As String = ""
        For Each item As Char In st
            If System.Globalization.CharUnicodeInfo.GetUnicodeCategory(item) <> System.Globalization.UnicodeCategory.NonSpacingMark Then
                builder.Append(item)
            End If
        Next

        st2 = builder.ToString.Normalize(Text.NormalizationForm.FormC)

        For Each chr As String In listind
            st2 = st2.Replace(chr, "-")
        Next

        Return st2

    End Function

    ''' <summary>
    ''' Values run 0 to 10 in release order. UnknownOS is the result whenever GetOSName finds no
    ''' match.
    ''' </summary>
    Enum OsNames
        Windows95 = 0
        Windows98 = 1
        WindowsME = 2
        WindowsNT3 = 3
        WindowsNT4 = 4
        Windows2000 = 5
        WindowsXP = 6
        Windows2003 = 7
        WindowsVista = 8
        Windows7 = 9
        UnknownOS = 10
    End Enum


    ''' <summary>
    ''' Maps Environment.OSVersion to OsNames, using minor versions 0, 10 and 90 for Win32Windows
    ''' and major and minor pairs for Win32NT. rVal holds the enum's number as text and is converted
    ''' back on return. Example: NT 6.1 gives Windows7 (9). NT 6.2 stays WindowsVista, set before
    ''' the minor test. Any other major, such as 10, gives UnknownOS.
    ''' </summary>
    Function GetOSName() As OsNames
        Dim osinfo As System.OperatingSystem
        Dim rVal As String = CStr(OsNames.UnknownOS)

        osinfo = System.Environment.OSVersion()

        Select Case osinfo.Platform
            'Windows 95 doesn't get returned with PlatformID currently

            Case PlatformID.Win32Windows

                Select Case osinfo.Version.Minor
                    Case 0
                        rVal = CStr(OsNames.Windows95)
                    Case 10
                        rVal = CStr(OsNames.Windows98)
                    Case 90
                        rVal = OsNames.WindowsME
                End Select

            Case PlatformID.Win32NT

                Select Case osinfo.Version.Major
                    Case 3
                        rVal = CStr(OsNames.WindowsNT3)
                    Case 4
                        rVal = CStr(OsNames.WindowsNT4)
                    Case 5

                        If osinfo.Version.Minor = 0 Then
                            rVal = CStr(OsNames.Windows2000)
                        ElseIf osinfo.Version.Minor = 1 Then
                            rVal = CStr(OsNames.WindowsXP)
                        ElseIf osinfo.Version.Minor = 2 Then
                            rVal = CStr(OsNames.Windows2003)
                        End If
                    Case 6

                        rVal = OsNames.WindowsVista

                        If osinfo.Version.Minor = 0 Then
                            rVal = CStr(OsNames.WindowsVista)
                        ElseIf osinfo.Version.Minor = 1 Then
                            rVal = CStr(OsNames.Windows7)
                        End If

                End Select
        End Select
        Return rVal

    End Function

    ''' <summary>Appends the RTF file's content to the end of the box, after what it already shows.</summary>
    Sub AjouteRtf(Boite As RichTextBox, Fichier As String)
        ' The file is loaded into a temporary hidden box so its formatting is kept. A zero-length
        ' selection at TextLength puts the insertion point at the end, and assigning SelectedRtf
        ' inserts there.
        Using T_Rtb As New RichTextBox
            T_Rtb.LoadFile(Fichier)
            Boite.Select(Boite.TextLength, 0)
            Boite.SelectedRtf = T_Rtb.Rtf
        End Using
    End Sub

    ''' <summary>
    ''' Stretches the image into a new NewWidth by newHeight bitmap, so the aspect ratio changes
    ''' when the proportions differ. resol sets only the DPI metadata, not the pixel count. Nothing
    ''' in gives Nothing out, and the caller owns the returned bitmap.
    ''' </summary>
    Function ResizeImage(image As Image, NewWidth As Integer, newHeight As Integer, Optional resol As Single = 150) As Image
        If IsNothing(image) = False Then
            Dim thumbImage As New Bitmap(NewWidth, newHeight)
            thumbImage.SetResolution(resol, resol)
            Using thumbGraph As Graphics = Graphics.FromImage(thumbImage)
                thumbGraph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                thumbGraph.DrawImage(image, 0, 0,
                                NewWidth, newHeight)
            End Using
            Return thumbImage
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Season index 0 is 2004-2005, and each step adds one to both years. Example: saison 3 gives
    ''' "Saison 2007-2008".
    ''' </summary>
    Function AffSaison(saison As Integer) As String
        Return "Saison " & (2004 + saison).ToString("0000") & "-" & (2005 + saison).ToString("0000")
    End Function

    ''' <summary>
    ''' Queries WMI's Win32_NetworkAdapter and returns the MACAddress of the first adapter, in WMI's
    ''' order, that has one. Returns an empty string when no adapter has one or the query fails.
    ''' </summary>
    Private Function GetMACAddress() As String

        Try
            Dim mc As System.Management.ManagementObjectSearcher, mo As System.Management.ManagementObject = Nothing
            Dim moc As System.Management.ManagementObjectCollection

            mc = New System.Management.ManagementObjectSearcher("Select * From Win32_NetworkAdapter")
            moc = mc.Get()
            For Each mo In moc
                If Not IsNothing(mo("MACAddress")) Then
                    Return CStr(mo("MACAddress"))
                End If
            Next

            mc.Dispose()
            mc = Nothing
            mo.Dispose()
            mo = Nothing
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Takes the third and fourth characters of the structure's STR_NUM, so "AB12345" gives "12".
    ''' Falls back to "1" when they are not numeric. A STR_NUM shorter than four characters makes
    ''' Substring throw.
    ''' </summary>
    Function ExtFtpComite(utilisateur As utilisfeuille) As String
        'renvoie l'extention du ftp du comité auquel appartient le structure de l'utilisateur à partir de son STR_NUM
        'char5
        Dim extfich As String = utilisateur.struct.STR_NUM.Substring(2, 2)
        If IsNumeric(extfich) Then
            Return extfich
        Else
            Return "1"
        End If

    End Function

    ''' <summary>
    ''' Swaps only the two Location values; size, parent and tab order are unchanged. Point is a
    ''' value type, so pt keeps CTRL1's old position while that position is overwritten.
    ''' </summary>
    Sub PermutteControles(ByRef CTRL1 As Control, ByRef CTRL2 As Control)
        'Permutte le positionnement d eux controles
        Dim pt As Point

        pt = CTRL1.Location
        CTRL1.Location = CTRL2.Location
        CTRL2.Location = pt

    End Sub

    ''' <summary>
    ''' Splits the text at the space, reorders the YYYY-MM-DD part into DD/MM/YYYY, reattaches the
    ''' time and parses the result with CDate under the current culture. Any malformed input,
    ''' including one without a time part, returns Date.MinValue.
    ''' </summary>
    Function CdateMysql(strdateSql As String) As DateTime
        'retourne la date à partir d'un STR DATE de selrivan format YYYY-mm-dd 23:59/jjjjjjj
        'si date ko retourne 0 date
        Dim chdate As String()
        Dim [cdate] As String()
        Dim Retourdate As String
        Try

            chdate = strdateSql.Trim.Split(" ")
            [cdate] = chdate(0).Split("-")

            Retourdate = [cdate](2) & "/" & [cdate](1) & "/" & [cdate](0) & " " & chdate(1)
            Return CDate(Retourdate)
        Catch ex As Exception
            Return Date.MinValue
        End Try



    End Function

    Function InitRepertoire() As Boolean
        'crée si besoin les répertoires pour la gesstion des données
        Dim rep_commondoc As String

        Try
            rep_commondoc = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
            ' Mono has no common documents folder: the working folder at start, as a full path, so
            ' that a later change of current directory leaves the data folders where they are.
            If rep_commondoc = "" Then rep_commondoc = Directory.GetCurrentDirectory
            ' CONST_NOMREPFEUILLES must be set before this call. All folder paths end with "/" so
            ' file names can be appended directly.
            CONST_REPDATA = My.Computer.FileSystem.CombinePath(rep_commondoc,
                            "SaisieFeuilleSelrivan") & "/"

            ' Each folder is created only when missing. Photos/ is created before Photos/Temp/,
            ' although CreateDirectory would also make missing parents.
            If Not Directory.Exists(CONST_REPDATA) Then Directory.CreateDirectory(CONST_REPDATA)

            CONST_REPFEUILLES = My.Computer.FileSystem.CombinePath(rep_commondoc,
                            CONST_NOMREPFEUILLES) & "/"
            If Not Directory.Exists(CONST_REPFEUILLES) Then Directory.CreateDirectory(CONST_REPFEUILLES)

            If Not Directory.Exists(CONST_REPDATA & "Pubs/") Then Directory.CreateDirectory(CONST_REPDATA & "Pubs/")
            If Not Directory.Exists(CONST_REPDATA & "LogosComp/") Then Directory.CreateDirectory(CONST_REPDATA & "LogosComp/")
            If Not Directory.Exists(CONST_REPFEUILLES & "Pdf/") Then Directory.CreateDirectory(CONST_REPFEUILLES & "Pdf/")
            If Not Directory.Exists(CONST_REPFEUILLES & "Tables/") Then Directory.CreateDirectory(CONST_REPFEUILLES & "Tables/")
            If Not Directory.Exists(CONST_REPDATA & "Photos/") Then Directory.CreateDirectory(CONST_REPDATA & "Photos/")
            If Not Directory.Exists(CONST_REPDATA & "Photos/Temp/") Then Directory.CreateDirectory(CONST_REPDATA & "Photos/Temp/")
            ' CONST_TEMPDIR is set only here, so it is valid only after this call has succeeded.
            CONST_TEMPDIR = CONST_REPDATA & "temp/"
            If Not Directory.Exists(CONST_TEMPDIR) Then Directory.CreateDirectory(CONST_TEMPDIR)
            Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            traiterreur(False, "Erreur initialisation repertoires " & vbNewLine &
                        ex.Message & vbNewLine & ex.StackTrace, True)
            ' The cursor is reset on both the success and failure paths before returning.
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes CONST_BASECOURANTE, the prefix of the current _dat.mdb file, as the sole content of
    ''' BaseCourante.dat. LitBaseCourante reads it back. Write errors are ignored.
    ''' </summary>
    Sub SauveBaseCourante()
        Dim aStreamFile As StreamWriter

        Try
            aStreamFile = File.CreateText(CONST_REPDATA & "BaseCourante.dat")
            aStreamFile.Write(CONST_BASECOURANTE)
            aStreamFile.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Restores CONST_BASECOURANTE. It is cleared to "" when the file is missing or unreadable, or
    ''' when the named base no longer exists, so callers see either an existing base or an empty
    ''' value.
    ''' </summary>
    Sub LitBaseCourante()

        Try
            CONST_BASECOURANTE = File.ReadAllText(CONST_REPDATA & "BaseCourante.dat")
            'teste l'existence d'une base
            If Not File.Exists(CONST_REPDATA & CONST_BASECOURANTE & "_dat.mdb") Then
                CONST_BASECOURANTE = ""
            End If
        Catch ex As Exception
            CONST_BASECOURANTE = ""
        End Try


    End Sub

    ''' <summary>
    ''' Loads miseajour.DATE_MAJ for STR_ID into DATE_MYSQL, falling back to Date.MinValue on NULL
    ''' or error. It opens the connection only if it was closed, and closes only what it opened, so
    ''' a caller's open connection stays open.
    ''' </summary>
    Sub lit_date_Telech(STR_ID As Integer)
        Dim Commande, chaine As String
        Dim m_Deconnexion As Boolean

        m_Deconnexion = False
        If connex.State <> ConnectionState.Open Then
            m_Deconnexion = True
            ConnecteBase("")
        End If

        Try

            Commande = "select DATE_MAJ from miseajour where STR_ID=" & STR_ID
            Dim cmd As New OleDbCommand(Commande, connex)

            ' The query runs a first time for the NULL test and a second time to read the value.
            If Not IsDBNull(cmd.ExecuteScalar) Then
                DATE_MYSQL = cmd.ExecuteScalar
            Else
                DATE_MYSQL = Date.MinValue
            End If

        Catch ex As Exception
            DATE_MYSQL = Date.MinValue
        End Try

        If m_Deconnexion Then DeconnecteBase()

    End Sub

End Module
