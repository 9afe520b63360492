' Downloads licence photos from the photo service and stores them against the matching licence
' records, showing progress per structure in DataGridViewImport. Lance_Import picks structures
' from the local database: first those with upcoming fixtures involving the current user's
' simulated structure, then any structure with photos to refresh. For each structure it chooses
' between one archive for the whole structure (Importe_Photo_part) and one archive per licence
' (Importe_Photo_Lic). Both save the response under Photos/Temp and hand it to ExtraitZipPhoto,
' which reads it as a zip, saves each image and adds 1 to column 3 of the structure's grid row.
' StopImport is the shared stop flag: it is read between structures and before each download, and
' it is set by the stop button and at the end of the run.
Imports System.IO
Imports System.Drawing.Imaging
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports SaisieFeuilleHand.selrivan
Imports OleDb

Public Class Form_Importe_Photo
    ''' <summary>
    ''' Share of a structure's photo licences that must need refreshing before the whole-structure
    ''' archive is fetched instead of one archive per licence; 6 to refresh out of 10 gives 0.6,
    ''' which is at or above 0.5, so Importe_Photo_part is used.
    ''' </summary>
    Private Const COEFFTOT As Double = 0.5

    ''' <summary>
    ''' Set by ButtonStopImport and at the end of Lance_Import. Lance_Import checks it before each
    ''' structure, both download methods check it before starting, and ExtraitZipPhoto checks it
    ''' before opening the archive, so a stop takes effect at the next such check rather than
    ''' mid-transfer.
    ''' </summary>
    Public StopImport As Boolean = False
    ''' <summary>
    ''' Counts failures in Importe_Photo_Lic on attempts after the first of a call; a failure on the
    ''' first attempt is only logged.
    ''' </summary>
    Public NbErreur As Integer = 0

    ''' <summary>
    ''' Downloads the archive for one licence's photo and imports it, with up to three attempts in
    ''' all. Returns True once ExtraitZipPhoto succeeds, and False when not connected or out of
    ''' attempts. forcetel lets the download run even when ForceFinTelech is set, and strid is used
    ''' only in the progress message. When the connection check passes but the stop condition does
    ''' not, no Return is reached and the Boolean default False comes back.
    ''' </summary>
    Public Function Importe_Photo_Lic(strid As Integer, licid As Integer, NbEnr As Integer, indligne As Integer, Optional forcetel As Boolean = False) As Boolean
        Dim strlogin As String = ""
        Dim boolerr As Boolean = False
        Dim ind As Integer
        Dim nomfich As String = "test"
        Dim fichiertemp As IO.Stream = Nothing

        If Not SaisieFeuilles.util_en_cours.connecte Then
            Return False
        ElseIf ((Not ForceFinTelech) Or forcetel) And (StopImport = False) Then
            strlogin = SaisieFeuilles.util_en_cours.login
            ' MD5Password is a shared value refreshed from the current user on each call; it is
            ' placed in the URL path right after the login.
            MD5Password = SaisieFeuilles.util_en_cours.password
            Form_VisuTelech.AddAction("Début téléchargement Photo " & strid)
            If Not boolerr Then
                Dim httpreq As Net.HttpWebRequest = Nothing
                Dim httpres As Net.HttpWebResponse = Nothing
                ind = 0
                ' ind counts attempts 0, 1 and 2. A False extraction result and a thrown exception
                ' both advance it, so there are three attempts in total whichever way each one
                ' fails.
                While (ind <= 2)
                    Try
                        Dim _url As String
                        _url = CONST_URLTELPHOTOS & strlogin & "/" & MD5Password & "?licenceId=" & licid
                        My.Application.DoEvents()
                        httpreq = Net.WebRequest.Create(_url)
                        ' A 15 second timeout for a single licence; the structure download in
                        ' Importe_Photo_part allows 180 seconds.
                        httpreq.Timeout = 15000
                        httpreq.UserAgent = ".NET 4.0"
                        httpreq.Method = "GET"
                        ' CONST_COMPRESSIONOK is shared and is switched off by the catch below
                        ' when an error message mentions GZip, so later attempts and later calls
                        ' ask for an uncompressed response.
                        If CONST_COMPRESSIONOK Then
                            httpreq.AutomaticDecompression = System.Net.DecompressionMethods.Deflate Or System.Net.DecompressionMethods.GZip
                        Else
                            httpreq.AutomaticDecompression = System.Net.DecompressionMethods.None
                        End If

                        httpreq.Proxy = System.Net.WebRequest.DefaultWebProxy
                        httpres = httpreq.GetResponse()
                        ' Only the reader's BaseStream is used below, so the UTF-8 setting plays
                        ' no part and the archive bytes are copied unchanged.
                        Dim stream As New IO.StreamReader(httpres.GetResponseStream(), System.Text.Encoding.UTF8)
                        nomfich = licid & ".zip"
                        ' The file is named after the licence, e.g. 1234.zip for licid 1234, in
                        ' the temp folder that Lance_Import empties at the start of each run;
                        ' File.Create overwrites a file left by an earlier attempt.
                        fichiertemp = New StreamWriter(File.Create(CONST_REPDATA & "Photos/Temp/" & nomfich)).BaseStream
                        Const Max As Integer = 4096
                        ' Declared with upper bound Max, so the copy buffer holds 4097 bytes.
                        Dim srcbuf(Max) As Byte
                        ICSharpCode.SharpZipLib.Core.StreamUtils.Copy(stream.BaseStream, fichiertemp, srcbuf)
                        ' The file must be closed before the extraction opens it for reading.
                        fichiertemp.Close()
                        stream.Close()
                        httpres.Close()
                        httpreq.Abort()
                        httpreq = Nothing
                        Form_VisuTelech.AddAction("Fin téléchargement " & nomfich)
                        ' A False result from the extraction (missing entry id, read error) does
                        ' not end the method; the loop downloads again.
                        If Importe_PhotosBaseLic(CONST_REPDATA & "Photos/Temp/", nomfich, licid, NbEnr, IndLigne) Then
                            ind = 10
                            Return True
                        End If
                        ind += 1
                    Catch ex As Exception
                        Log_Erreur("Problème téléchargement photos lic :" & licid & " -> " & ex.Message & vbCrLf & ex.StackTrace)
                        ' InStr returns a position, and any nonzero position counts as True.
                        If InStr(ex.Message, "GZip") Then CONST_COMPRESSIONOK = False
                        ' The first failure is only logged briefly; later ones add the detailed
                        ' log and a count in NbErreur.
                        If ind > 0 Then
                            Log_Erreur("Problème téléchargement photos lic:" & licid & " -> " & ex.StackTrace & vbCrLf & " # " & ex.Message & vbCrLf & ex.Data.ToString & vbCrLf & ex.Source & vbCrLf & ex.Data.Values.ToString)
                            NbErreur += 1
                        End If
                        Application.DoEvents()
                        ind += 1
                        ' With attempts left, the handler falls through to abort the request and
                        ' loop again; after the third attempt it gives up.
                        If ind <= 2 Then
                        Else
                            Return (False)
                        End If
                        httpreq.Abort()
                    End Try
                End While
                Return (False)
            Else
                Return (boolerr)
            End If
        End If
    End Function
    ''' <summary>
    ''' Downloads the photo archive for a whole structure and season and imports it. It uses the
    ''' same three-attempt loop as Importe_Photo_Lic, but with a wait cursor, a 180 second timeout
    ''' and errors reported through traiterreur. Lance_Import ignores the result; when
    ''' ForceFinTelech or StopImport is set, the method only restores the default cursor and returns
    ''' False.
    ''' </summary>
    Private Function Importe_Photo_part(strid As Integer, NbEnr As Integer, indligne As Integer) As Boolean
        Dim strlogin As String = ""
        Dim boolerr As Boolean = False
        Dim ind As Integer
        Dim nomfich As String = "test"
        Dim fichiertemp As IO.Stream = Nothing

        If (Not ForceFinTelech) And (StopImport = False) Then
            strlogin = SaisieFeuilles.util_en_cours.login
            MD5Password = SaisieFeuilles.util_en_cours.password
            If Not boolerr Then
                Dim httpreq As Net.HttpWebRequest = Nothing
                Dim httpres As Net.HttpWebResponse = Nothing
                ind = 0
                Cursor.Current = Cursors.WaitCursor
                Cursor.Show()
                While (ind <= 2)
                    Try
                        Dim _url As String
                        ' The query carries structureId and the global season CONST_SAISON, where
                        ' Importe_Photo_Lic sends a licenceId.
                        _url = CONST_URLTELPHOTOS & strlogin & "/" & MD5Password & "?structureId=" & strid & "&saisonId=" & CONST_SAISON
                        Refresh()
                        Application.DoEvents()
                        httpreq = Net.WebRequest.Create(_url)
                        httpreq.Timeout = 180000
                        httpreq.UserAgent = ".NET 4.0"
                        httpreq.Method = "GET"
                        If CONST_COMPRESSIONOK Then
                            httpreq.AutomaticDecompression = System.Net.DecompressionMethods.Deflate Or System.Net.DecompressionMethods.GZip
                        Else
                            httpreq.AutomaticDecompression = System.Net.DecompressionMethods.None
                        End If
                        httpreq.Proxy = System.Net.WebRequest.DefaultWebProxy
                        httpres = httpreq.GetResponse()
                        Dim stream As New IO.StreamReader(httpres.GetResponseStream(), System.Text.Encoding.UTF8)
                        nomfich = strid & ".dat"
                        ' The saved file is named by the structure id alone, with no extension;
                        ' ExtraitZipPhoto reads it as a zip whatever its name.
                        nomfich = strid
                        fichiertemp = New StreamWriter(File.Create(CONST_REPDATA & "Photos/Temp/" & nomfich)).BaseStream
                        Const Max As Integer = 4096
                        Dim srcbuf(Max) As Byte
                        ICSharpCode.SharpZipLib.Core.StreamUtils.Copy(stream.BaseStream, fichiertemp, srcbuf)
                        fichiertemp.Close()
                        stream.Close()
                        httpres.Close()
                        httpreq.Abort()
                        httpreq = Nothing
                        Form_VisuTelech.AddAction("Fin téléchargement " & nomfich)
                        ' Importe_PhotosBase returns True even when extraction fails, so a
                        ' completed download ends the method here.
                        If Importe_PhotosBase(CONST_REPDATA & "Photos/Temp/", nomfich, NbEnr, IndLigne) Then
                            Return True
                        End If
                        ind += 1
                        Refresh()
                    Catch ex As Exception
                        Form_VisuTelech.AddAction("Problème téléchargement photos :" & strid & " -> " & ex.Message & vbCrLf & ex.StackTrace)
                        If InStr(ex.Message, "GZip") Then CONST_COMPRESSIONOK = False
                        ' From the second failure on, the error also goes to traiterreur; the
                        ' first one appears only in the progress window.
                        If ind > 0 Then traiterreur(False, "Problème téléchargement photos :" & strid & " -> " & ex.StackTrace & vbCrLf & " # " & ex.Message & vbCrLf & ex.Data.ToString & vbCrLf & ex.Source & vbCrLf & ex.Data.Values.ToString, True)
                        Application.DoEvents()
                        ind += 1
                        If ind <= 2 Then

                        Else
                            Return (False)
                        End If

                        httpreq.Abort()
                    End Try
                End While
                Return (False)
            Else
                Return (boolerr)
            End If

        Else
            Cursor.Current = Cursors.Default
            Cursor.Show()
        End If
    End Function

    ''' <summary>
    ''' Always returns True: a missing file is skipped and the extraction result is dropped, so
    ''' callers cannot see extraction failures through it.
    ''' </summary>
    Public Function Importe_PhotosBase(Repertoire As String, nomfich As String, NbEnr As Integer, IndLigne As Integer) As Boolean
        If File.Exists(Repertoire & nomfich) Then
            ExtraitZipPhoto(Repertoire, nomfich, NbEnr, IndLigne)
        End If
        Return (True)
    End Function

    ''' <summary>
    ''' Like Importe_PhotosBase, but passes ExtraitZipPhoto's result back; a missing file still
    ''' gives True, which Importe_Photo_Lic treats as success.
    ''' </summary>
    Public Function Importe_PhotosBaseLic(Repertoire As String, nomfich As String, licid As Integer, NbEnr As Integer, IndLigne As Integer) As Boolean
        Dim ret As Boolean = True
        If File.Exists(Repertoire & nomfich) Then
            ret = ExtraitZipPhoto(Repertoire, nomfich, NbEnr, IndLigne)
        End If
        Return (ret)
    End Function

    ''' <summary>
    ''' The archive is read at baseDir &amp; targetName; the current directory is left as it is, since
    ''' CONST_REPDATA, which the photos are saved under, may be relative to it.
    ''' </summary>
    Private Function ExtraitZipPhoto(baseDir As String, targetName As String, NbEnr As Integer, IndLigne As Integer) As Boolean
        ' Reads each archive entry in turn, decodes image entries and saves each one to the
        ' licence whose id prefixes the entry name, adding 1 to column 3 of grid row IndLigne for
        ' every photo saved. Returns True when the archive is read to the end or StopImport was
        ' already set. Returns False when the file is missing or an error escapes the per-entry
        ' handler. NbEnr is not used.
        Dim str_Last As String = ""
        Dim str_Extension As String = ""
        Dim img As Image
        Dim olddir As String
        Dim licencie As selrivan.lic = Nothing
        Dim premierloop As Boolean = True
        Dim ind_zip As Integer = 0

        olddir = Directory.GetCurrentDirectory
        Try
            If Not StopImport Then
                targetName = baseDir & targetName
                If Not File.Exists(targetName) Then
                    Log_Erreur("Erreur extraction zip Photo ,fichier :" & targetName & " non trouvé ")
                    Return False
                End If
                Dim NomEntree As String
                Dim descMessage As New Text.StringBuilder()
                Cursor.Current = Cursors.WaitCursor
                Cursor.Show()
                Dim zipIn As New ZipInputStream(File.OpenRead(targetName))
                Dim zipEnt = zipIn.GetNextEntry()
                While Not IsNothing(zipEnt)
                    My.Application.DoEvents()
                    NomEntree = zipEnt.Name.ToString()
                    ' The licence id is the part of the name before the first '-', e.g. 1234 from
                    ' 1234-a.jpg. This runs for every entry, image or not; a name with no '-'
                    ' makes IndexOf return -1, so Substring throws and the outer handler ends the
                    ' whole extraction with False.
                    ind_zip = NomEntree.IndexOf("-")
                    str_Extension = IO.Path.GetExtension(NomEntree)
                    str_Last = NomEntree.Substring(0, ind_zip)
                    ' Only these four image extensions are decoded, compared in lower case; other
                    ' entries are skipped.
                    If (str_Extension.ToLower = ".jpg") Or (str_Extension.ToLower = ".png") Or (str_Extension.ToLower = ".gif") Or (str_Extension.ToLower = ".jpeg") Then
                        Dim donnees(4096) As Byte
                        If (zipEnt.IsFile) Then
                            Try
                                Try
                                    ' ZipInputStream exposes the current entry's bytes, so the
                                    ' image is decoded straight from the archive; an entry that
                                    ' cannot be decoded gives Nothing and is skipped without a
                                    ' log.
                                    img = Image.FromStream(zipIn)
                                Catch ex As Exception
                                    img = Nothing
                                End Try
                                ' A prefix that is not a number makes CType throw; the inner
                                ' handler logs it and moves on to the next entry.
                                licencie = Data.listelicencie.chercheID(CType(str_Last, Integer))
                                ' A photo is saved only when the licence is known locally and the
                                ' image decoded.
                                If Not IsNothing(licencie) And Not IsNothing(img) Then
                                    licencie.SauvePhoto(img)
                                    licencie.EffacePhoto(False)
                                    img.Dispose()
                                    If premierloop Then
                                        premierloop = False
                                    End If
                                    ' Column 3 of the structure's row counts the photos saved; the
                                    ' bounds check skips the count when IndLigne is past the last
                                    ' grid row.
                                    If ((Me.DataGridViewImport.Rows.Count > IndLigne) AndAlso Not IsNothing(Me.DataGridViewImport.Rows(IndLigne).Cells(3))) Then
                                        With Me.DataGridViewImport.Rows(IndLigne).Cells(3)
                                            .Value = .Value + 1
                                        End With
                                    End If
                                End If
                            Catch ex As Exception
                                Log_Erreur("Extrait photo " & str_Last & " zip photos " & ex.Message & vbCrLf & ex.StackTrace)
                            End Try
                        End If
                    End If
                    ' GetNextEntry moves past the rest of the current entry, so skipped entries
                    ' need no further handling.
                    zipEnt = zipIn.GetNextEntry()
                End While

                Cursor.Current = Cursors.Default
                ' The zip file itself stays in Photos/Temp until Lance_Import clears the folder on
                ' its next run.
                zipIn.Close()
            End If
            Return True
        Catch ex As Exception
            Log_Erreur("Extrait zip photos " & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the whole import. It resets the temp folder, fills the grid with one row per structure
    ''' and downloads that structure's photos, then disconnects, sets StopImport, refreshes the
    ''' backup copy of PhotosLic.mdb and closes the form. The grid columns hold the structure id,
    ''' 'number : name', photos to refresh, photos not to refresh (later reused as the imported
    ''' count) and their total.
    ''' </summary>
    Public Sub Lance_Import()
        Dim DataAdapter1 As New OleDbDataAdapter()
        Dim DataAdapter2 As New OleDbDataAdapter()
        Dim DTStructexp As New DataSet()
        Dim DTPhotoexp As New DataSet()
        Dim UneDtRow2 As DataRow
        Dim UneDtRow As DataRow
        Dim Ligne As Integer
        Dim basephoto As String = "PhotosLic.mdb"
        Dim Unerowgrid As New DataGridViewRow
        Dim uneStructure As selrivan.struct
        Dim lescouleurs As selrivan.listestruct
        Dim stcommand As String = ""
        Dim nbphopart As Integer = 0
        Dim nbphohors As Integer = 0
        Dim nbtot As Integer = 0

        Try
            ' Each run starts from an empty Photos/Temp; any failure here is swallowed and the
            ' import goes on.
            If IO.Directory.Exists(CONST_REPDATA & "Photos/Temp") Then
                IO.Directory.Delete(CONST_REPDATA & "Photos/Temp", True)
            End If
            IO.Directory.CreateDirectory(CONST_REPDATA & "Photos/Temp")
        Catch ex As Exception
        End Try

        Try
            lescouleurs = New selrivan.listestruct
            lescouleurs.init()
            ' The id of the current user's simulated structure is pasted into the SQL text as a
            ' literal, so it must be numeric for the query to run.
            Dim proch_rencstrid As String = SaisieFeuilles.util_en_cours.struct_simule.STR_ID

            ' Five SELECTs joined by UNION list every structure in an upcoming fixture
            ' (CON_DATE_RENC not before now) that involves the simulated structure: the GEQ_ID_H
            ' team's structure, both teams' structures, and both teams' STR_CONV partners through
            ' clubs_conventions. Each row gives the earliest date and hour, and ORDER BY puts the
            ' soonest first. UNION only merges identical rows, so a structure can appear more than
            ' once; the grid lookup handles repeats, and a null STR_CONV from the LEFT JOIN fails
            ' IsNumeric and is skipped.
            stcommand = "SELECT cc2.STR_CONV as STR_ID,MIN(CON_DATE_RENC) AS DATE_RENC,MIN(CON_HEURE_RENC) AS HEURE_RENC FROM ((conclusions as con LEFT JOIN equipes_champ as equh ON con.GEQ_ID_H = equh.GEQ_ID) INNER JOIN equipes_champ AS equ1 ON con.GEQ_ID_1 = equ1.GEQ_ID) INNER JOIN (equipes_champ AS equ2 LEFT JOIN clubs_conventions as cc2 ON equ2.STR_ID = cc2.STR_MASTER) ON con.GEQ_ID_2 = equ2.GEQ_ID WHERE ((equh.STR_ID=" & proch_rencstrid & ") or (equ1.STR_ID=" & proch_rencstrid & ") or (equ2.STR_ID=" & proch_rencstrid & ")) AND (CON_DATE_RENC>=NOW()) GROUP BY cc2.STR_CONV " & " UNION SELECT equ2.STR_ID as STR_ID,MIN(CON_DATE_RENC) AS DATE_RENC,MIN(CON_HEURE_RENC) AS HEURE_RENC FROM ((conclusions as con LEFT JOIN equipes_champ as equh ON con.GEQ_ID_H = equh.GEQ_ID) INNER JOIN equipes_champ AS equ1 ON con.GEQ_ID_1 = equ1.GEQ_ID) INNER JOIN equipes_champ AS equ2  ON con.GEQ_ID_2 = equ2.GEQ_ID WHERE ((equh.STR_ID=" & proch_rencstrid & ") or (equ1.STR_ID=" & proch_rencstrid & ") or (equ2.STR_ID=" & proch_rencstrid & ")) AND (CON_DATE_RENC>=NOW())  GROUP BY equ2.STR_ID " & " UNION SELECT cc1.STR_CONV as STR_ID,MIN(CON_DATE_RENC) AS DATE_RENC,MIN(CON_HEURE_RENC) AS HEURE_RENC FROM ((conclusions as con LEFT JOIN equipes_champ as equh ON con.GEQ_ID_H = equh.GEQ_ID) INNER JOIN equipes_champ AS equ2  ON con.GEQ_ID_2 = equ2.GEQ_ID) INNER JOIN (equipes_champ AS equ1 LEFT JOIN clubs_conventions as cc1 ON equ1.STR_ID = cc1.STR_MASTER) ON con.GEQ_ID_1 = equ1.GEQ_ID WHERE ((equh.STR_ID=" & proch_rencstrid & ") or (equ1.STR_ID=" & proch_rencstrid & ") or (equ2.STR_ID=" & proch_rencstrid & ")) AND (CON_DATE_RENC>=NOW())  GROUP BY cc1.STR_CONV " & " UNION SELECT equ1.STR_ID as STR_ID,MIN(CON_DATE_RENC) AS DATE_RENC,MIN(CON_HEURE_RENC) AS HEURE_RENC FROM ((conclusions as con LEFT JOIN equipes_champ as equh ON con.GEQ_ID_H = equh.GEQ_ID) INNER JOIN equipes_champ AS equ2  ON con.GEQ_ID_2 = equ2.GEQ_ID) INNER JOIN equipes_champ AS  equ1 ON con.GEQ_ID_1 = equ1.GEQ_ID WHERE ((equh.STR_ID=" & proch_rencstrid & ") or (equ1.STR_ID=" & proch_rencstrid & ") or (equ2.STR_ID=" & proch_rencstrid & ")) AND (CON_DATE_RENC>=NOW())  GROUP BY equ1.STR_ID " & " UNION SELECT equh.STR_ID as STR_ID,MIN(CON_DATE_RENC) AS DATE_RENC,MIN(CON_HEURE_RENC) AS HEURE_RENC FROM ((conclusions as con LEFT JOIN equipes_champ as equh ON con.GEQ_ID_H = equh.GEQ_ID) INNER JOIN equipes_champ AS equ2  ON con.GEQ_ID_2 = equ2.GEQ_ID) INNER JOIN equipes_champ AS  equ1 ON con.GEQ_ID_1 = equ1.GEQ_ID WHERE ((equh.STR_ID=" & proch_rencstrid & ") or (equ1.STR_ID=" & proch_rencstrid & ") or (equ2.STR_ID=" & proch_rencstrid & ")) AND (CON_DATE_RENC>=NOW())  GROUP BY equh.STR_ID " & " ORDER BY DATE_RENC,HEURE_RENC "
            ConnecteBase("")
            DataAdapter1.SelectCommand = New OleDbCommand(stcommand, connex)
            DataAdapter1.Fill(DTStructexp)
            If (DTStructexp.Tables(0).Rows.Count > 0) Then
                For Each UneDtRow In DTStructexp.Tables(0).Rows
                    ' A stop in this pass disconnects and closes the form at once, skipping the
                    ' final backup copy and message.
                    If StopImport Then
                        DeconnecteBase()
                        Me.Close()
                        Exit Sub
                    Else
                        Me.Visible = True
                        Me.Refresh()
                        My.Application.DoEvents()
                        If IsNumeric(UneDtRow.Item("STR_ID")) Then
                            Unerowgrid = Nothing
                            ' A linear scan of the grid by column 0; a structure that already has
                            ' a row in this run is not counted or downloaded again.
                            For Ligne = 0 To DataGridViewImport.RowCount - 1
                                If Not (IsDBNull(DataGridViewImport.Rows(Ligne).Cells(0).Value)) Then
                                    If UneDtRow.Item("STR_ID") = DataGridViewImport.Rows(Ligne).Cells(0).Value Then  ' la stucture existe dans le tableau
                                        Unerowgrid = DataGridViewImport.Rows(Ligne)
                                    End If
                                End If
                            Next
                            If IsNothing(Unerowgrid) Then
                                ' Structures missing from lescouleurs get no row and no download.
                                uneStructure = lescouleurs.chercheID(UneDtRow.Item("STR_ID"))
                                If Not IsNothing(uneStructure) Then
                                    ' Counts this season's licences of the structure that have a
                                    ' photo and are not EN_COURS, grouped by Ok. Ok is True when
                                    ' there is no PHOTOCODE or the Photos date is newer than the
                                    ' PhotoLic one, meaning the photo needs refreshing.
                                    stcommand = "Select count(lic.LIC_ID) as nblic,(isnull(PHOTOCODE) or (Ph.DATE_MAJ>Pho.DATE_MAJ)) as Ok from (Licences as lic left join Photos as Ph on lic.LIC_ID=Ph.LIC_ID )left join PhotoLic as Pho on Pho.LIC_ID=lic.LIC_ID where (lic.STR_ID=" & UneDtRow.Item("STR_ID") & ") and (lic.DS_ID =" & CONST_SAISON & ") and (not isnull(Ph.LIC_ID)) and (lic.ETAT<>'EN_COURS') GROUP BY (isnull(PHOTOCODE) or (Ph.DATE_MAJ>Pho.DATE_MAJ))"
                                    DataAdapter2.SelectCommand = New OleDbCommand(stcommand, connex)
                                    DataAdapter2.Fill(DTPhotoexp)
                                    nbphopart = 0
                                    nbphohors = 0
                                    ' Ok rows set nbphopart and the other rows set nbphohors.
                                    ' DTPhotoexp is filled repeatedly into the same table, so it
                                    ' can still hold LIC_ID rows from an earlier per-licence
                                    ' query; their nblic is DBNull, and the check skips them.
                                    For Each UneDtRow2 In DTPhotoexp.Tables(0).Rows
                                        If Not (IsDBNull(UneDtRow2.Item("nblic"))) Then
                                            If (UneDtRow2.Item("ok")) Then
                                                nbphopart = UneDtRow2.Item("nblic")
                                            Else
                                                nbphohors = UneDtRow2.Item("nblic")
                                            End If
                                        End If
                                    Next
                                    ' Only a structure with at least one photo to refresh is
                                    ' downloaded; otherwise it still gets a display row in the
                                    ' Else branch.
                                    If nbphopart > 0 Then
                                        nbtot = nbphopart + nbphohors
                                        Ligne = DataGridViewImport.RowCount
                                        Me.DataGridViewImport.RowCount += 1
                                        Unerowgrid = Me.DataGridViewImport.Rows(Ligne)
                                        Unerowgrid.Cells(0).Value = UneDtRow.Item("STR_ID")
                                        Unerowgrid.Cells(1).Value = uneStructure.STR_NUM & " : " & uneStructure.STR_NOM
                                        Unerowgrid.Cells(2).Value = nbphopart
                                        Unerowgrid.Cells(3).Value = nbphohors
                                        Unerowgrid.Cells(4).Value = nbtot
                                        Me.DataGridViewImport.CurrentCell = Unerowgrid.Cells(1)
                                        Me.DataGridViewImport.Refresh()
                                        DTPhotoexp.Clear()
                                        DataAdapter2.Dispose()
                                        ' With 6 to refresh and 4 not, 6/10 = 0.6 ≥ COEFFTOT, so
                                        ' one structure archive is fetched; with 3 and 7, 0.3
                                        ' leads to fetching the 3 licences one by one. nbtot is at
                                        ' least nbphopart, which is above zero here, so the
                                        ' division is defined.
                                        If (nbphopart / nbtot) >= COEFFTOT Then
                                            ' Column 3 is zeroed so that ExtraitZipPhoto's
                                            ' increments count the photos of this download.
                                            Unerowgrid.Cells(3).Value = 0
                                            Importe_Photo_part(UneDtRow.Item("STR_ID"), nbtot, Ligne)
                                            My.Application.DoEvents()
                                        Else
                                            ' Uses the same filter as the count query plus the
                                            ' refresh condition, so only licences whose photo
                                            ' needs refreshing are fetched.
                                            stcommand = "Select lic.LIC_ID from (Licences as lic left join Photos as Ph on lic.LIC_ID=Ph.LIC_ID )left join PhotoLic as Pho on Pho.LIC_ID=lic.LIC_ID where (lic.STR_ID=" & UneDtRow.Item("STR_ID") & ") and (lic.DS_ID =" & CONST_SAISON & ") and (not isnull(Ph.LIC_ID)) and (lic.ETAT<>'EN_COURS')   and (isnull(PHOTOCODE)  or (Ph.DATE_MAJ>Pho.DATE_MAJ))"
                                            DataAdapter2.SelectCommand = New OleDbCommand(stcommand, connex)
                                            DataAdapter2.Fill(DTPhotoexp)
                                            For Each UneDtRow2 In DTPhotoexp.Tables(0).Rows
                                                ' Each licence is fetched separately; column 3 keeps
                                                ' nbphohors here, so its increments add to that
                                                ' value.
                                                Importe_Photo_Lic(UneDtRow.Item("STR_ID"), UneDtRow2.Item("LIC_ID"), nbtot, Ligne)
                                                My.Application.DoEvents()
                                            Next
                                        End If
                                    Else
                                        nbtot = nbphopart + nbphohors
                                        Ligne = DataGridViewImport.RowCount
                                        Me.DataGridViewImport.RowCount += 1
                                        Unerowgrid = Me.DataGridViewImport.Rows(Ligne)
                                        Unerowgrid.Cells(0).Value = UneDtRow.Item("STR_ID")
                                        Unerowgrid.Cells(1).Value = uneStructure.STR_NUM & " : " & uneStructure.STR_NOM
                                        Unerowgrid.Cells(2).Value = nbphopart
                                        Unerowgrid.Cells(3).Value = nbphohors
                                        Unerowgrid.Cells(4).Value = nbtot
                                        Me.DataGridViewImport.CurrentCell = Unerowgrid.Cells(1)
                                        Me.DataGridViewImport.Refresh()
                                        DTPhotoexp.Clear()
                                    End If

                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' The second pass covers every structure with photos to refresh this season, one row
            ' per STR_ID. Fill appends to the first pass's table, so those rows are walked again
            ' and skipped by the grid lookup when they already have a row.
            stcommand = "Select count(lic.LIC_ID) as nblic,lic.STR_ID from (Licences as lic left join Photos as Ph on lic.LIC_ID=Ph.LIC_ID )left join PhotoLic as Pho on Pho.LIC_ID=lic.LIC_ID where  (lic.DS_ID =" & CONST_SAISON & ") and (not isnull(Ph.LIC_ID))  and (lic.ETAT<>'EN_COURS')  and (isnull(PHOTOCODE) or (Ph.DATE_MAJ>Pho.DATE_MAJ)) GROUP BY lic.STR_ID"
            DataAdapter1.SelectCommand = New OleDbCommand(stcommand, connex)
            DataAdapter1.Fill(DTStructexp)
            If (DTStructexp.Tables(0).Rows.Count > 0) Then
                For Each UneDtRow In DTStructexp.Tables(0).Rows
                    ' A stop here disconnects and leaves without closing the form or making the
                    ' backup copy.
                    If StopImport Then
                        DeconnecteBase()
                        Exit Sub
                    Else
                        If IsNumeric(UneDtRow.Item("STR_ID")) Then
                            Unerowgrid = Nothing
                            For Ligne = 0 To DataGridViewImport.RowCount - 1
                                If Not (IsDBNull(DataGridViewImport.Rows(Ligne).Cells(0).Value)) Then
                                    If UneDtRow.Item("STR_ID") = DataGridViewImport.Rows(Ligne).Cells(0).Value Then  ' la stucture existe dans le tableau
                                        Unerowgrid = DataGridViewImport.Rows(Ligne)
                                    End If
                                End If
                            Next
                            If IsNothing(Unerowgrid) Then
                                uneStructure = lescouleurs.chercheID(UneDtRow.Item("STR_ID"))
                                If Not IsNothing(uneStructure) Then
                                    stcommand = "Select count(lic.LIC_ID) as nblic,(isnull(PHOTOCODE) or (Ph.DATE_MAJ>Pho.DATE_MAJ)) as Ok from (Licences as lic left join Photos as Ph on lic.LIC_ID=Ph.LIC_ID )left join PhotoLic as Pho on Pho.LIC_ID=lic.LIC_ID where (lic.STR_ID=" & UneDtRow.Item("STR_ID") & ") and (lic.DS_ID =" & CONST_SAISON & ") and (not isnull(Ph.LIC_ID)) and (lic.ETAT<>'EN_COURS')   GROUP BY (isnull(PHOTOCODE) or (Ph.DATE_MAJ>Pho.DATE_MAJ))"
                                    DataAdapter2.SelectCommand = New OleDbCommand(stcommand, connex)
                                    DataAdapter2.Fill(DTPhotoexp)
                                    nbphopart = 0
                                    nbphohors = 0
                                    For Each UneDtRow2 In DTPhotoexp.Tables(0).Rows
                                        If Not (IsDBNull(UneDtRow2.Item("nblic"))) Then
                                            If (UneDtRow2.Item("ok")) Then
                                                nbphopart = UneDtRow2.Item("nblic")
                                            Else
                                                nbphohors = UneDtRow2.Item("nblic")
                                            End If
                                        End If
                                    Next
                                    If nbphopart > 0 Then
                                        nbtot = nbphopart + nbphohors
                                        Ligne = DataGridViewImport.RowCount
                                        Me.DataGridViewImport.RowCount += 1
                                        Unerowgrid = Me.DataGridViewImport.Rows(Ligne)
                                        Unerowgrid.Cells(0).Value = UneDtRow.Item("STR_ID")
                                        Unerowgrid.Cells(1).Value = uneStructure.STR_NUM & " : " & uneStructure.STR_NOM
                                        Unerowgrid.Cells(2).Value = nbphopart
                                        Unerowgrid.Cells(3).Value = nbphohors
                                        Unerowgrid.Cells(4).Value = nbtot
                                        Me.DataGridViewImport.CurrentCell = Unerowgrid.Cells(1)
                                        Me.DataGridViewImport.Refresh()
                                        DTPhotoexp.Clear()
                                        DataAdapter2.Dispose()
                                        ' Unlike in the first pass, column 3 is not zeroed before
                                        ' the structure archive is imported, so its increments add
                                        ' to nbphohors.
                                        If (nbphopart / nbtot) >= COEFFTOT Then
                                            Importe_Photo_part(UneDtRow.Item("STR_ID"), nbtot, Ligne)
                                        Else
                                            stcommand = "Select lic.LIC_ID from (Licences as lic left join Photos as Ph on lic.LIC_ID=Ph.LIC_ID )left join PhotoLic as Pho on Pho.LIC_ID=lic.LIC_ID where (lic.STR_ID=" & UneDtRow.Item("STR_ID") & ") and (lic.DS_ID =" & CONST_SAISON & ") and (not isnull(Ph.LIC_ID)) and (lic.ETAT<>'EN_COURS')  and (isnull(PHOTOCODE)  or (Ph.DATE_MAJ>Pho.DATE_MAJ))"
                                            DataAdapter2.SelectCommand = New OleDbCommand(stcommand, connex)
                                            DataAdapter2.Fill(DTPhotoexp)
                                            For Each UneDtRow2 In DTPhotoexp.Tables(0).Rows
                                                Importe_Photo_Lic(UneDtRow.Item("STR_ID"), UneDtRow2.Item("LIC_ID"), nbtot, Ligne)
                                            Next
                                        End If
                                    Else
                                        nbtot = nbphopart + nbphohors
                                        Ligne = DataGridViewImport.RowCount
                                        Me.DataGridViewImport.RowCount += 1
                                        Unerowgrid = Me.DataGridViewImport.Rows(Ligne)
                                        Unerowgrid.Cells(0).Value = UneDtRow.Item("STR_ID")
                                        Unerowgrid.Cells(1).Value = uneStructure.STR_NUM & " : " & uneStructure.STR_NOM
                                        Unerowgrid.Cells(2).Value = nbphopart
                                        Unerowgrid.Cells(3).Value = nbphohors
                                        Unerowgrid.Cells(4).Value = nbtot
                                        Me.DataGridViewImport.CurrentCell = Unerowgrid.Cells(1)
                                        Me.DataGridViewImport.Refresh()
                                        DTPhotoexp.Clear()
                                        DataAdapter2.Dispose()
                                    End If

                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any database or grid error ends both passes; the code below still runs.
            traiterreur(True, "erreur ImportePhotos.Lance_import " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
        DeconnecteBase()
        ' The Shown handler starts the import only while this flag is False.
        StopImport = True
        ' Refreshes the .mdbsve copy of PhotosLic.mdb after the import. File.Delete does nothing
        ' when the copy is missing, and File.Copy without overwrite needs the old copy gone first.
        File.Delete(CONST_REPDATA & basephoto.Replace(".mdb", ".mdbsve"))
        File.Copy(CONST_REPDATA & basephoto, CONST_REPDATA & basephoto.Replace(".mdb", ".mdbsve"))
        MsgBox("Importation des photos terminée")
        Me.Close()
    End Sub

    Private Sub ButtonStopImport_Click(sender As Object, e As EventArgs) Handles ButtonStopImport.Click
        ' sender is late bound, so BackColor and refresh are resolved at run time on the clicked
        ' button.
        sender.BackColor = Color.Red
        sender.refresh()
        ' The import keeps running until its next check of StopImport; the DoEvents calls inside
        ' it are what let this click be handled during the import.
        StopImport = True
    End Sub

    ''' <summary>
    ''' The import runs synchronously once the form is shown (Mono maps a dialog only after Load);
    ''' the form is painted first, and the DoEvents calls inside the import keep the stop button
    ''' responsive.
    ''' </summary>
    Private Sub Form_Importe_Photo_Load1(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Visible = True
        Me.Refresh()
        My.Application.DoEvents()
        If StopImport = False Then
            Lance_Import()
        End If
    End Sub
End Class
