Imports System.data
Imports System.data.odbc
Imports Newtonsoft.Json
Imports System.IO
Imports System.Data.SqlClient
Imports System.Threading
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.math
Imports System.Net
Imports System.IO.Compression
Imports SaisieFeuilleHand.selrivan
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Management

Partial Module FonctionsFeuille


    ''' <summary>
    ''' Importe_Structures passes this function number to Importe_Data. Together with a parameter
    ''' string that holds only the season, it makes Importe_Data append _STR_ID=1 and
    ''' _STR_COMITE_ID=1.
    ''' </summary>
    Public Const CODE_STOP = 11
    ''' <summary>
    ''' Importe_Data sends this value as the MAC_Addr query parameter.
    ''' </summary>
    Private MACAdress As String
    ''' <summary>
    ''' Downloads CONST_URLCACHE &amp; NomFichCache &amp; ext and saves it as CONST_REPDATA &amp;
    ''' NomFich &amp; ".csv", with at most two tries. It returns True when a try ends with status
    ''' 200 or 226. Otherwise it returns whatever TelechargeCacheOld returns for the same file names
    ''' and the current ext.
    ''' </summary>
    Public Function TelechargeCache(ByVal NomFich As String, ByVal NomFichCache As String, Optional ByVal ext As String = ".csv.gz") As Boolean
        Dim NomUtilisateurTelech As String = ""
        Dim MotdepasseTelech As String = ""
        Dim Cle As New Cryptage.Clef
        Dim NbreTentatives As Integer = 1
        Dim strRet As String = "" ' Declare string to hold data returned from server.
        Dim webRequest As HttpWebRequest = Nothing
        Dim webResponse As HttpWebResponse = Nothing
        Dim Reussi As Boolean = False
        ' The previous CSV is deleted first, so a run where both tries fail before writing leaves
        ' no old file behind.
        If System.IO.File.Exists(CONST_REPDATA & NomFich & ".csv") Then System.IO.File.Delete(CONST_REPDATA & NomFich & ".csv")
        ' NbreTentatives starts at 1, so tries 1 and 2 run. A success sets it to 10, which ends
        ' the loop.
        While NbreTentatives <= 2
            Try
                ' The second try asks for the plain ".csv" instead of ".csv.gz". Because ext is
                ' changed in place, a ".csv.gz" call that fails twice passes ".csv" to
                ' TelechargeCacheOld.
                If NbreTentatives > 1 And ext = ".csv.gz" Then ext = ".csv"

                webRequest = CType(HttpWebRequest.Create(CONST_URLCACHE & NomFichCache & ext), HttpWebRequest)
                webRequest.Credentials = New NetworkCredential(NomUtilisateurTelech, MotdepasseTelech)
                ' Each try waits at most 8000 ms, so the whole cache attempt stays short before
                ' the fallback.
                webRequest.Timeout = 8000
                webRequest.Accept = "text/csv,text/html,application/xhtml+xml,application/xml;q=0.8"
                webRequest.Headers.Add("Accept-Encoding:gzip, deflate")
                webRequest.Method = "GET"
                webRequest.Proxy = System.Net.WebRequest.DefaultWebProxy
                webResponse = CType(webRequest.GetResponse(), HttpWebResponse)
                ' The body is decompressed when the server reports gzip or when the .gz file
                ' itself was asked for. The text is decoded as UTF-8, then written with the system
                ' default code page, so the CSV on disk uses the local ANSI encoding.
                If webResponse.ContentEncoding = "gzip" Or ext = ".csv.gz" Then
                    Dim gzStreamTemp As GZipStream = New GZipStream(webResponse.GetResponseStream(), CompressionMode.Decompress)
                    Dim DecompressStreaTemp As MemoryStream = New MemoryStream()
                    gzStreamTemp.CopyTo(DecompressStreaTemp)
                    Dim RechTemp As String = System.Text.Encoding.UTF8.GetString(DecompressStreaTemp.ToArray)
                    System.IO.File.WriteAllBytes(CONST_REPDATA & NomFich & ".csv", System.Text.Encoding.Default.GetBytes(RechTemp))
                    gzStreamTemp.Close()
                ElseIf ext = ".zip" Then
                    ' Every zip entry is written to the same CSV path, and File.Create truncates
                    ' it each time. With several entries, only the last one's content remains.
                    Dim s As ZipInputStream = New ZipInputStream(webResponse.GetResponseStream)

                    Dim theEntry As ZipEntry = s.GetNextEntry
                    While Not IsNothing(theEntry)
                        Dim fileName As String = theEntry.Name.ToString
                        Dim nomfichzip As String = Path.GetFileNameWithoutExtension(fileName)
                        Dim extfichzip As String = Path.GetExtension(fileName)

                        Dim sourceStream As Stream = New StreamWriter(File.Create(CONST_REPDATA & NomFich & ".csv")).BaseStream
                        ' A VB array bound is the upper index, so this buffer holds 4097 bytes.
                        Dim data(4096) As Byte
                        If (theEntry.IsFile) Then StreamUtils.Copy(s, sourceStream, data)
                        sourceStream.Close()
                        theEntry = s.GetNextEntry
                    End While
                    s.Close()
                Else
                    ' An uncompressed body gets the same treatment as the gzip branch: it is read
                    ' as UTF-8 and written in the default encoding.
                    Dim reader As New StreamReader(webResponse.GetResponseStream, System.Text.Encoding.UTF8) ' Setup a reader to read the data returned from server.
                    strRet = reader.ReadToEnd() ' Use the ReadToEnd() method of reader to put the data from the server into strRet variable.
                    reader.Close()
                    System.IO.File.WriteAllText(CONST_REPDATA & NomFich & ".csv", strRet, System.Text.Encoding.Default)
                End If
                webResponse.Close()
                ' Status 226 is accepted as success alongside 200. Any other status that does not
                ' throw costs one try.
                If webResponse.StatusCode = HttpStatusCode.OK Or webResponse.StatusCode = 226 Then
                    NbreTentatives = 10
                    Reussi = True
                Else
                    NbreTentatives = NbreTentatives + 1
                End If
                webRequest.Abort()
            Catch ex As Exception
                NbreTentatives = NbreTentatives + 1
                Reussi = False
                If Not IsNothing(FormVisuUpload) Then
                    If FormVisuUpload.Visible Then FormVisuUpload.TextEvol.AppendText(" --Erreur  " & ex.Message & vbCrLf)
                End If
                webRequest.Abort()
            End Try
        End While
        ' TelechargeCacheOld runs only after both tries have failed.
        If Reussi Then Return True
        Return TelechargeCacheOld(NomFich, NomFichCache, ext)

    End Function
    ''' <summary>
    ''' Uses the same two-try download, but takes a full URL and a full local path. It has no zip
    ''' branch and no fallback, and returns False after two failures.
    ''' </summary>
    Public Function TelechargeFileUrl(ByVal NomFichLoc As String, ByVal NomFichDist As String) As Boolean
        Dim NomUtilisateurTelech As String = ""
        Dim MotdepasseTelech As String = ""
        Dim Cle As New Cryptage.Clef
        Dim NbreTentatives As Integer = 1
        Dim strRet As String = "" ' Declare string to hold data returned from server.
        Dim webRequest As HttpWebRequest = Nothing
        Dim webResponse As HttpWebResponse = Nothing
        Dim Reussi As Boolean = False
        If System.IO.File.Exists(NomFichLoc) Then System.IO.File.Delete(NomFichLoc)
        While NbreTentatives <= 2
            Try

                webRequest = CType(HttpWebRequest.Create(NomFichDist), HttpWebRequest)
                webRequest.Credentials = New NetworkCredential(NomUtilisateurTelech, MotdepasseTelech)
                webRequest.Timeout = 8000
                webRequest.Accept = "text/csv,text/html,application/xhtml+xml,application/xml;q=0.8"
                webRequest.Headers.Add("Accept-Encoding:gzip, deflate")
                webRequest.Method = "GET"
                webRequest.Proxy = System.Net.WebRequest.DefaultWebProxy
                webResponse = CType(webRequest.GetResponse(), HttpWebResponse)
                ' Only a gzip Content-Encoding triggers decompression here. The decompressed bytes
                ' are streamed to the file with no text re-encoding.
                If webResponse.ContentEncoding = "gzip" Then
                    Dim s As GZipStream = New GZipStream(webResponse.GetResponseStream(), CompressionMode.Decompress)

                    Dim sourceStream As Stream = New StreamWriter(File.Create(NomFichLoc)).BaseStream
                    Dim data(4096) As Byte
                    StreamUtils.Copy(s, sourceStream, data)
                    sourceStream.Close()
                    s.Close()
                Else
                    ' The body is decoded with the system default encoding and written back in
                    ' that same encoding, whereas TelechargeCache decodes as UTF-8.
                    Dim reader As New StreamReader(webResponse.GetResponseStream, System.Text.Encoding.Default) ' Setup a reader to read the data returned from server.
                    strRet = reader.ReadToEnd() ' Use the ReadToEnd() method of reader to put the data from the server into strRet variable.
                    reader.Close()
                    System.IO.File.WriteAllText(NomFichLoc, strRet, System.Text.Encoding.Default)
                End If
                webResponse.Close()
                If webResponse.StatusCode = HttpStatusCode.OK Or webResponse.StatusCode = 226 Then
                    NbreTentatives = 10
                    Reussi = True
                Else
                    NbreTentatives = NbreTentatives + 1
                End If
                webRequest.Abort()
            Catch ex As Exception
                NbreTentatives = NbreTentatives + 1
                Reussi = False
                If Not IsNothing(FormVisuUpload) Then
                    If FormVisuUpload.Visible Then FormVisuUpload.TextEvol.AppendText(" --Erreur  " & ex.Message & vbCrLf)
                End If
                webRequest.Abort()
            End Try
        End While
        If Reussi Then Return True
        Return False
    End Function
    ' Mise à jour des données
    Private Function Importe_Structures() As Boolean
        ' This parameter string holds only the season. With CODE_STOP, Importe_Data adds the fixed
        ' structure ids 1 and 1.
        Dim strsaison As String = "&_DS_ID=" & CONST_SAISON
        Dim i As Integer = 0
        ' Compression is enabled for the first attempt. Each failed attempt clears the shared
        ' flag, so later attempts ask Importe_Data for uncompressed responses.
        CONST_COMPRESSIONOK = True
        ' There are at most three attempts, with i at 0, 1 and 2. Success sets i to 10. After
        ' three failures i is 3, and the function returns False.
        While i <= 2
            Try
                If connex.State <> ConnectionState.Open Then connex.Open()
                ' An attempt fails only when one of these three calls throws. The steps run in
                ' order: download the CSV, replace the structures table, then index it on STR_ID.
                Importe_Data("structures", CODE_STOP, strsaison)
                replace_table("structures", "structures", "")
                index_table("STR_ID", "structures", "STR_ID", True, "")
                i = 10
            Catch ex As Exception
                i = i + 1
                CONST_COMPRESSIONOK = False
            End Try
        End While
        If i = 3 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Builds a cache file name from the function number, the structure ids and the season. For
    ''' numbers listed in Fonctions_COMITE or Fonctions_TALREVIO it tries the cache first. For
    ''' numbers below 100 that are not yet served, it queries the download URL directly, up to three
    ''' times. The data always lands in CONST_REPDATA &amp; nomfich &amp; ".csv".
    ''' </summary>
    Private Function Importe_Data(ByVal nomfich As String, ByVal numfonction As Integer, ByVal strclubsimule As String, Optional ByVal BcleInit As Integer = 0) As Boolean
        Dim strrequete As String = ""
        Dim Login As String = ""
        Dim NomFichierCache As String
        Dim Clubinf As Integer = 0
        Dim clubsup As Integer = 0
        Dim tabparams() As String
        Dim reussi As Boolean = False
        Dim resultat As String
        Dim urltelech As String = FonctionsFeuille.urltelech
        ' A positive BcleInit makes the first direct try use the backup URL instead of the main
        ' one.
        If BcleInit > 0 Then urltelech = CONST_URLTELECHSECOURS
        Dim paramsclub() As String
        ' Once ForceFinTelech is set, nothing is downloaded and the function returns False.
        If ForceFinTelech Then Return False

        ' The cache name starts with "Y" and the function number, for example "Y11".
        NomFichierCache = "Y" & numfonction
        Login = SaisieFeuilles.util_en_cours.login
        MD5Password = SaisieFeuilles.util_en_cours.password

        ' The structure-less season request for CODE_STOP gets both ids set to 1, so the suffix
        ' loop below finds values to use.
        If strclubsimule = "&_DS_ID=" & CONST_SAISON And numfonction = FonctionsFeuille.CODE_STOP Then
            strclubsimule = strclubsimule & "&_STR_ID=1&_STR_COMITE_ID=1"
        End If
        ' Splitting on "&" gives an empty first element, which matches no Case and is skipped.
        ' Each id goes through CInt outside any Try, so a non-numeric id throws out to the caller.
        paramsclub = Split(strclubsimule, "&", , CompareMethod.Binary)
        For Each m In paramsclub
            tabparams = Split(m, "=", , CompareMethod.Binary)
            Dim Libelleparam As String = tabparams(0)
            Select Case Libelleparam
                Case "_STR_ID"
                    clubsup = CInt(tabparams(1))
                Case "_STR_COMITE_ID"
                    Clubinf = CInt(tabparams(1))
            End Select
        Next
        ' Functions in Fonctions_TALREVIO get no id suffix, and those in Fonctions_COMITE get only
        ' the comite id. Any other function gets both ids. For example, function 11 in neither
        ' list, with both ids 1 and season S, gives "Y11_1_1_S".
        If Array.IndexOf(Fonctions_TALREVIO, numfonction) < 0 Then
            NomFichierCache = NomFichierCache & "_" & Clubinf
            If Array.IndexOf(Fonctions_COMITE, numfonction) < 0 Then
                NomFichierCache = NomFichierCache & "_" & clubsup
            End If
        End If
        ' Gestion saison
        NomFichierCache = NomFichierCache & "_" & CONST_SAISON
        Form_VisuTelech.AddAction("Début téléchargement " & nomfich)
        ' The cache is tried only for functions in one of the two lists. Numbers below 100 ask for
        ' ".csv.gz", and higher numbers ask for ".fdo".
        If Array.IndexOf(Fonctions_COMITE, numfonction) >= 0 Or Array.IndexOf(Fonctions_TALREVIO, numfonction) >= 0 Then
            If numfonction < 100 Then
                reussi = TelechargeCache(nomfich, NomFichierCache, ".csv.gz")
            Else
                reussi = TelechargeCache(nomfich, NomFichierCache, ".fdo")
            End If
        End If
        ' The direct query runs only for numbers below 100. For 100 and above, the cache result is
        ' returned unchanged.
        If Not reussi And numfonction < 100 Then
            Dim webRequest As HttpWebRequest = Nothing
            Dim webResponse As HttpWebResponse = Nothing
            Dim NBTentative As Integer = 0
            ' NBTentative runs from 0 to 2, which gives three tries.
            While NBTentative <= 2
                Try

                    ' Functions 41 to 49 always query the backup URL, whichever URL the other
                    ' functions use.
                    If numfonction >= 41 And numfonction <= 49 Then
                        strrequete = CONST_URLTELECHSECOURS & "?Login=" & Login & "&Password=" & MD5Password & "&NumFct=" & numfonction & strclubsimule & "&VERSION=" & Application.ProductVersion & "&NomPoste=" & Environment.MachineName & "&MAC_Addr=" & MACAdress & "&_DATE_MAJ=" & "2017-05-30" & "&FCACHE=" & NomFichierCache
                    Else

                        strrequete = urltelech & "?Login=" & Login & "&Password=" & MD5Password & "&NumFct=" & numfonction & strclubsimule & "&VERSION=" & Application.ProductVersion & "&NomPoste=" & Environment.MachineName & "&MAC_Addr=" & MACAdress & "&_DATE_MAJ=" & "2017-05-30" & "&FCACHE=" & NomFichierCache
                    End If

                    My.Application.DoEvents()
                    webRequest = CType(HttpWebRequest.Create(strrequete), HttpWebRequest)
                    ' The direct query waits up to 180000 ms, that is three minutes, against 8000
                    ' ms for the cache.
                    webRequest.Timeout = 180000
                    webRequest.UserAgent = ".NET 4.0"

                    webRequest.Method = "GET"
                    ' gestion erreur de gzip
                    If CONST_COMPRESSIONOK Then
                        webRequest.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate
                    Else
                        webRequest.AutomaticDecompression = DecompressionMethods.None
                    End If
                    webRequest.Proxy = System.Net.WebRequest.DefaultWebProxy
                    webResponse = CType(webRequest.GetResponse(), HttpWebResponse)
                    Dim reader As New StreamReader(webResponse.GetResponseStream, System.Text.Encoding.UTF8) ' Setup a reader to read the data returned from server.
                    resultat = reader.ReadToEnd() ' Use the ReadToEnd() method of reader to put the data from the server into resultat variable.
                    reader.Close()
                    System.IO.File.WriteAllText(CONST_REPDATA & nomfich & ".csv", resultat, System.Text.Encoding.Default)

                    webResponse.Close()
                    webRequest.Abort()
                    webRequest = Nothing
                    Form_VisuTelech.AddAction("Fin téléchargement " & nomfich)

                    ' A body that begins with "ERREUR" (compared case-insensitively by
                    ' Teste_Debut_Fich) costs a try while keeping the same URL. After the third
                    ' such body the loop ends and the function returns False.
                    If Teste_Debut_Fich(CONST_REPDATA & nomfich & ".csv", "ERREUR") Then
                        ' pb resultat
                        NBTentative = NBTentative + 1
                    Else
                        Return True
                    End If

                Catch ex As Exception
                    ' reprise sur erreur

                    Form_VisuTelech.AddAction("Problème téléchargement données :" & nomfich & " -> " & ex.Message)
                    ' The flag is shared, so one GZip error turns compression off for every later
                    ' download until Importe_Structures sets it again.
                    If InStr(ex.Message, "GZip") Then CONST_COMPRESSIONOK = False
                    ' The first failure is only shown in Form_VisuTelech. From the second failure
                    ' on, it is also reported through traiterreur.
                    If NBTentative > 0 Then traiterreur(False, "Problème téléchargement données :" & nomfich & " -> " & ex.StackTrace & vbCrLf & " # " & ex.Message & vbCrLf & ex.Data.ToString & vbCrLf & ex.Source & vbCrLf & ex.Data.Values.ToString, True)
                    ' After any exception, the remaining tries use the backup URL.
                    urltelech = CONST_URLTELECHSECOURS
                    Application.DoEvents()
                    NBTentative = NBTentative + 1
                    If NBTentative > 2 Then
                        Return False
                    End If
                    webRequest.Abort()
                End Try
            End While

            ' This is reached only after three "ERREUR" responses.
            Return False
        End If
        Return reussi

    End Function
    ''' <summary>
    ''' Reads the first Strtest.Length characters and compares them to Strtest, both trimmed and
    ''' upper-cased. A file starting with "erreur;12" matches "ERREUR". A shorter file leaves NUL
    ''' characters that Trim does not remove, so it does not match. On an exception the error is
    ''' reported and False is returned.
    ''' </summary>
    Public Function Teste_Debut_Fich(ByVal nomfich As String, ByVal Strtest As String) As Boolean
        Try
            Dim ch(-1) As Char
            Dim dbline As String = ""
            Dim sr As StreamReader = File.OpenText(nomfich)
            ReDim ch(Strtest.Length - 1)
            sr.ReadBlock(ch, 0, Strtest.Length)
            sr.Close()
            For Each c In ch
                dbline = dbline & CStr(c)
            Next
            If String.Compare(dbline.ToUpper.Trim, Strtest.ToUpper.Trim) = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            traiterreur(False, "Problème Teste_Debut_Fich :" & nomfich & " -> " & ex.StackTrace & vbCrLf & " # " & ex.Message, True)
        End Try

    End Function
    ''' <summary>
    ''' Runs the statement on the shared connex, which must already be open. It returns False on any
    ''' exception and reports nothing.
    ''' </summary>
    Private Function execute_requete(ByVal requete As String) As Boolean
        Try
            Dim commande As OleDb.OleDbCommand
            commande = New OleDb.OleDbCommand(requete, connex)
            commande.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Upserts the structure's row in miseajour. DATE_MYSQL is updated only after that write
    ''' succeeds. The step then rewrites the VERSION parameter with the running application version,
    ''' which VersionBaseOk and lit_Util_Base read later.
    ''' </summary>
    Private Sub maj_datetelech(ByVal STR_ID As Integer, ByVal DateMYSQLtel As DateTime, Optional ByVal NomBase As String = "")
        ' Enregistre la date de mise à jour de la structure dans la table miseajour
        Dim requete As String = ""

        If NomBase = "" Then NomBase = CONST_NOMFICHDATA
        FonctionsFeuille.ConnecteBase(NomBase)

        Try

            requete = "select Count(DATE_MAJ) from miseajour where STR_ID=" & STR_ID
            Dim cmdtemp As New OleDb.OleDbCommand(requete, connex)
            If CInt(cmdtemp.ExecuteScalar) > 0 Then
                ' The date is written as an Access #yyyy-MM-dd HH:mm:ss# literal, so the stored
                ' value does not depend on regional date settings.
                requete = "UPDATE miseajour set DATE_MAJ = #" & DateMYSQLtel.ToString("yyyy-MM-dd HH:mm:ss") & "# where STR_ID=" & STR_ID
                Dim command As New OleDb.OleDbCommand(requete, connex)
                command.ExecuteNonQuery()
            Else
                requete = "INSERT INTO miseajour (STR_ID,DATE_MAJ) values (" & STR_ID & " ,#" & DateMYSQLtel.ToString("yyyy-MM-dd HH:mm:ss") & "#)"
                Dim command As New OleDb.OleDbCommand(requete, connex)
                command.ExecuteNonQuery()
            End If
            DATE_MYSQL = DateMYSQLtel
            ' Maj version
            requete = "delete from parametres where PARAM='VERSION'"
            Dim cmdcmd As New OleDb.OleDbCommand(requete, connex)
            cmdcmd.ExecuteNonQuery()
            ' The INSERT has no column list, so it relies on PARAM and VALEUR being the first two
            ' columns of parametres, in that order.
            requete = "INSERT INTO parametres values ('VERSION','" & Application.ProductVersion & "')"
            cmdcmd = New OleDb.OleDbCommand(requete, connex)
            cmdcmd.ExecuteNonQuery()

            ' The base is disconnected on both the success path and the error path.
            DeconnecteBase()

        Catch ex As Exception
            traiterreur(False, "Erreur execution maj_datetelech :" & requete & " -> " & ex.Message, True)
            DeconnecteBase()
        End Try
    End Sub
    ''' <summary>
    ''' Connects only when connex is closed, and disconnects at the end only in that case, so a
    ''' connection opened by the caller stays open. Null arguments are sent as empty strings.
    ''' </summary>
    Public Sub maj_param(ByVal nomparam As String, ByVal val As String, Optional ByVal NomBase As String = "")

        Dim requete As String
        Dim reopen As Boolean = False
        If NomBase = "" Then NomBase = CONST_NOMFICHDATA
        If connex.State <> ConnectionState.Open Then
            reopen = True
            FonctionsFeuille.ConnecteBase(NomBase)
        End If
        Try
            ' OleDb binds ? placeholders by position and ignores the parameter names, so each
            ' AddWithValue call must follow the placeholder order.
            requete = "select count(PARAM) from parametres where PARAM=?"
            Dim cmdtemp As New OleDb.OleDbCommand(requete, connex)
            cmdtemp.Parameters.AddWithValue("@PARAM", If(nomparam, ""))
            If CInt(cmdtemp.ExecuteScalar) > 0 Then
                ' In this UPDATE, VALEUR is added before PARAM to match the order of its two
                ' placeholders.
                requete = "UPDATE parametres set VALEUR = ? where PARAM=?"
                Dim command As New OleDb.OleDbCommand(requete, connex)
                command.Parameters.AddWithValue("@VALEUR", If(val, ""))
                command.Parameters.AddWithValue("@PARAM", If(nomparam, ""))
                command.ExecuteNonQuery()
            Else
                requete = "INSERT INTO parametres (PARAM,VALEUR) values (?,?)"
                Dim command As New OleDb.OleDbCommand(requete, connex)
                command.Parameters.AddWithValue("@PARAM", nomparam & " ")
                command.Parameters.AddWithValue("@VALEUR", If(val, ""))
                command.ExecuteNonQuery()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur execution maj_param :" & nomparam & " -> " & ex.Message, True)
        End Try
        If reopen Then FonctionsFeuille.DeconnecteBase()
    End Sub

    Public Fonctions_FFHB As Integer()
End Module
