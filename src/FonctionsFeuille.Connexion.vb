' Connects the client to its local database and to the remote data server. initUtil finds the
' current structure from local tables. TestConnexion logs the user in over HTTP and fills the
' shared session record SaisieFeuilles.util_en_cours from the returned XML, and also sets
' DATE_MYSQL_CONNECT. Ok_Telech later reads OkSelrivan and that date to pick the main or backup
' download URL, which it stores in urltelech. TestServeur and CodeDateServeur probe a server with
' two attempts each. TelechargeCacheOld wraps each cache download between Verrouille_cache, an FTP
' lock built from marker files, and DeVerrouille_cache, which sits in a Finally block.
Imports System
Imports OleDb
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Management
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Data
Imports System.Xml
Imports Renci.SshNet
Imports System.ComponentModel

Partial Module FonctionsFeuille

    ''' <summary>
    ''' Largest gap, in hours, allowed between the server time received at login and the local clock
    ''' before TestConnexion warns. For example, a server time 13 hours away from Now gives 13 &gt;
    ''' 12, so the warning appears.
    ''' </summary>
    Public Const CODE_TRC As Integer = 12


    '***************************************************************************************
    'Fonction: initUtil
    '
    'Description: Initialisation Utilisateur en cours dans la variable de session 
    '             
    'Parametres: 
    '
    '   - aucun
    '
    '
    'Retourne: rien
    '
    'Remarques:
    '
    '**************************************************************************
    Public Sub initUtil()

        ' Fills util_en_cours.struct from the local database, using the CLUB_REF parameter first
        ' and the miseajour table as a fallback.
        Dim sql As String
        Dim val1 As Integer

        ' Records whether this method opened the connection, so that it closes only a connection
        ' it opened itself and leaves a caller's open connection alone.
        Dim deconnect As Boolean = False

        If connex.State <> ConnectionState.Open Then
            deconnect = True
            ConnecteBase("")
        End If


        Try

            ' A DBNull result is turned into 0 before the conversion, and CInt of Nothing (no row)
            ' also gives 0. Either case sends control to the miseajour fallback.
            sql = "select VALEUR from parametres where PARAM='CLUB_REF'"

            Dim cm As New OleDbCommand(sql, connex)
            Dim resultat As Object = cm.ExecuteScalar
            If IsDBNull(resultat) Then resultat = 0
            val1 = CInt(resultat)
            If IsDBNull(val1) Then

                val1 = 0

            End If

            If val1 > 0 Then

                ' struct_simule is filled only when it is empty, so a simulated structure the user
                ' chose earlier is kept.
                SaisieFeuilles.util_en_cours.struct = Data.listestructures.chercheID(val1)
                If IsNothing(SaisieFeuilles.util_en_cours.struct_simule) Then SaisieFeuilles.util_en_cours.struct_simule = SaisieFeuilles.util_en_cours.struct

            Else


                ' Fallback used when CLUB_REF is missing or not positive: ExecuteScalar returns
                ' STR_ID from the first row of miseajour. A null value there makes CInt raise an
                ' exception, which the Catch handles.
                sql = "select STR_ID from miseajour"
                cm = New OleDbCommand(sql, connex)
                val1 = CInt(cm.ExecuteScalar)
                If IsDBNull(val1) Then
                    val1 = 0
                End If
                If val1 > 0 Then
                    SaisieFeuilles.util_en_cours.struct = Data.listestructures.chercheID(val1)
                    If IsNothing(SaisieFeuilles.util_en_cours.struct_simule) Then SaisieFeuilles.util_en_cours.struct_simule = SaisieFeuilles.util_en_cours.struct
                End If

            End If


        Catch ex As Exception
            ' Any failure, whether in a query or in the lookup, leaves struct empty. struct_simule
            ' is not touched.
            SaisieFeuilles.util_en_cours.struct = Nothing

        End Try

        ' The Catch does not rethrow, so this runs on every path and closes the connection only if
        ' this method opened it.
        If deconnect Then DeconnecteBase()

    End Sub


    ''' <summary>
    ''' Decides whether a download may start and sets urltelech to the main or backup URL. The
    ''' result is True only when login and password are both non-empty. For a structure whose
    ''' STR_TYP is not 4, a simulated structure must also exist, unless init_tel is set.
    ''' </summary>
    Private Function Ok_Telech(util As selrivan.utilisfeuille, Optional init_tel As Boolean = False) As Boolean

        Dim val1 As Boolean

        Try


            val1 = True


            ' And does not short-circuit, so the main server is probed even when OkSelrivan is
            ' already True. The backup branch is reached only when the user is not identified and
            ' the main server does not answer.
            If util.OkSelrivan = False And TestServeur(CONST_TESTCONNEXION) = False Then
                ' The backup server is tried only when DATE_MYSQL_CONNECT, the server date from
                ' the last login, is more than two days after DATE_MYSQL. For example, a gap of
                ' three days gives 3 > 2, so the backup is tried. A gap of two days is refused
                ' with the message.
                If (DateDiff(DateInterval.Day, DATE_MYSQL, DATE_MYSQL_CONNECT)) > 2 Then
                    If TestServeur(CONST_TESTCONNEXIONSECOURS) = False Then
                        val1 = False
                        MsgBox("Téléchargement des données impossibles car serveur de données hors service , réessayez ultérieurement")
                    Else
                        ' Login and password are checked one after the other. A missing or empty
                        ' value forces False, while the later steps still run.
                        If IsNothing(util.login) Then
                            val1 = False
                        Else
                            val1 = (util.login <> "")

                            If IsNothing(util.password) Then
                                val1 = False
                            Else
                                val1 = val1 And (util.password <> "")

                                If Not IsNothing(util.struct) Then

                                    ' For a structure that is not type 4, the user must pick a
                                    ' simulated structure. The dialog opens modally only when it
                                    ' is not already visible, so a repeated call does not stack a
                                    ' second copy.
                                    If util.struct.STR_TYP <> 4 And init_tel = False Then

                                        If Form_SelStructSimule.Visible = False Then
                                            Form_SelStructSimule.ImportDataEnCours = True
                                            Form_SelStructSimule.ShowDialog()
                                        End If

                                        ' If the user closes the dialog without choosing,
                                        ' struct_simule stays Nothing and the download is refused.
                                        val1 = val1 And Not IsNothing(util.struct_simule)

                                    End If
                                End If
                                ' The backup URL is stored even when val1 has already become False
                                ' because of credentials.
                                urltelech = CONST_URLTELECHSECOURS
                            End If
                        End If
                    End If
                Else
                    val1 = False
                    MsgBox("Téléchargement des données impossibles car serveur de données hors service , réessayez ultérieurement")

                End If
            Else
                ' Main-server path: reached when the user is already identified, or when the main
                ' server answered the probe.
                If IsNothing(util.login) Then
                    val1 = False
                Else
                    ' urltelech is set before the credentials are checked, so it points to the
                    ' main server even when the result is False.
                    urltelech = CONST_URLTELECH

                    val1 = (util.login <> "")

                    If IsNothing(util.password) Then
                        val1 = False
                    Else
                        val1 = val1 And (util.password <> "")

                        If Not IsNothing(util.struct) Then
                            If util.struct.STR_TYP <> 4 And init_tel = False Then

                                If Form_SelStructSimule.Visible = False Then
                                    Form_SelStructSimule.ImportDataEnCours = True
                                    Form_SelStructSimule.ShowDialog()
                                End If

                                val1 = val1 And Not IsNothing(util.struct_simule)

                            End If
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            ' Any exception, for example a failure inside the structure dialog, refuses the
            ' download.
            val1 = False
        End Try
        Return val1
    End Function

    '***************************************************************************************
    'Fonction: CodeDateServeur
    '
    'Description: Renvoit la date du serveur 
    '             
    'Parametres: 
    '
    '   - url_telech : adresse du serveur
    '
    '
    'Retourne: date sous forme de chaine 
    '
    'Remarques:
    '
    '**************************************************************************
    '
    Function CodeDateServeur(url_telech As String) As String

        ' i counts attempts. Setting it to 10 after a success ends the two-attempt loop at once.
        Dim i As Integer = 1
        Dim val1 As Boolean = False
        Dim datresult As Date

        Try
            Dim req As HttpWebRequest
            Dim res As HttpWebResponse

            ' Up to two HEAD requests with a 3-second timeout. Only the response headers are
            ' needed.
            While i <= 2
                Try
                    req = WebRequest.Create(url_telech)

                    req.Timeout = 3000
                    req.Method = "HEAD"
                    req.Proxy = WebRequest.DefaultWebProxy
                    res = req.GetResponse()

                    ' The HTTP Date header is converted with CDate. A missing or unparsable header
                    ' raises an exception, which counts as one failed attempt.
                    datresult = CDate(res.Headers("date"))

                    res.Close()
                    ' datresult is already set when the status is not OK, but val1 stays False
                    ' unless an OK response arrives, so that date is never returned.
                    If res.StatusCode = Net.HttpStatusCode.OK Then

                        i = 10
                        val1 = True

                    Else
                        i = i + 1
                    End If

                Catch ex As Exception
                    i = i + 1
                    val1 = False
                End Try
            End While

        Catch ex As Exception
            traiterreur(False, ("Problème connexion :" & vbCrLf & ex.Message & vbCrLf & ex.Data.ToString), True)
            val1 = False

        End Try

        If val1 Then
            ' Produces 12 digits: a two-digit year, then month, day, hour, minute and second.
            CodeDateServeur = datresult.ToString("yyMMddHHmmss")
        Else
            ' An empty string means neither attempt got an OK response.
            CodeDateServeur = ""
        End If

    End Function

    ''' <summary>
    ''' Returns True when the URL answers 200, or 401, within two attempts. The first attempt uses a
    ''' 1500 ms timeout and the default proxy. The second uses 10000 ms, the system proxy and no
    ''' keep-alive. A non-zero ToutF replaces both timeouts.
    ''' </summary>
    Function TestServeur(url_telech As String, Optional ToutF As Integer = 0) As Boolean
        Dim i As Integer = 1
        Dim val1 As Boolean = False

        Try
            Dim request As HttpWebRequest = Nothing
            Dim response As HttpWebResponse = Nothing
            While i <= 2
                Try
                    ' When no network is available, no request is sent and the attempt simply
                    ' counts as failed.
                    If My.Computer.Network.IsAvailable Then
                        request = WebRequest.Create(url_telech)

                        If i > 1 Then
                            If ToutF = 0 Then
                                request.Timeout = 10000
                            Else
                                request.Timeout = ToutF
                            End If
                            request.Proxy = WebRequest.GetSystemWebProxy()
                            request.KeepAlive = False
                        Else
                            If ToutF = 0 Then
                                request.Timeout = 1500
                            Else
                                request.Timeout = ToutF
                            End If
                            request.Proxy = WebRequest.DefaultWebProxy
                        End If


                        request.Method = "GET"

                        response = request.GetResponse()

                        request.Abort()
                        ' Any status other than OK is logged and retried. Setting i to 10 ends the
                        ' loop on success.
                        If response.StatusCode = Net.HttpStatusCode.OK Then
                            i = 10
                            val1 = True
                        Else
                            Log_Action("=Erreur testserveur statuscode boucle: " & i & "  -   " & CInt(response.StatusCode))
                            i = i + 1
                        End If

                        response.Close()
                    Else
                        Log_Action("=Erreur testserveur reseau indisponible boucle: " & i & "  -   ")
                        i = i + 1
                        val1 = False
                    End If

                Catch ex As Exception
                    Log_Action("=Erreur testserveur webbert boucle = " & i & " " & ex.Message & vbCrLf & ex.StackTrace)
                    Dim responsx As HttpWebResponse = Nothing

                    Try
                        ' GetResponse raises WebException for HTTP error codes. The nested cast
                        ' gets the response when there is one. A cast failure, from a non-web
                        ' exception, leaves responsx Nothing and counts as a failed attempt.
                        responsx = DirectCast(DirectCast(ex, WebException).Response, HttpWebResponse)
                    Catch ex1 As Exception

                    End Try

                    If IsNothing(responsx) Then
                        i = i + 1
                        val1 = False
                    Else
                        ' A 401 counts as success: the server is up and only refused the
                        ' unauthenticated probe.
                        If responsx.StatusCode = Net.HttpStatusCode.Unauthorized Then
                            i = 10

                            val1 = True
                        Else
                            i = i + 1
                            val1 = False
                        End If
                        responsx.Close()
                    End If


                End Try
            End While

        Catch ex As Exception
            traiterreur(False, ("Problème TestServeur :" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace), True)
            val1 = False

        End Try

        ' False after two failed attempts, or after an unexpected outer exception.
        TestServeur = val1
    End Function
    '***************************************************************************************
    'Fonction: TestConnexion
    '
    'Description: Teste la connexion internet pour verifier la présence d'un serveur internet 
    '             
    'Parametres: 
    '
    '   - NomUtil : login de l'utilisateur
    '   - md5Password : mot de passe de l'utilisateur
    '
    '
    'Retourne: rien
    '
    'Remarques:
    '
    '**************************************************************************
    '

    Public Sub TestConnexion(NomUtil As String, md5Password As String)

        Try


            ' reponseIdentification holds the raw HTTP answer. xmlUtil holds the same text read
            ' back from util.xml.
            Dim reponseIdentification, xmlUtil As String


            Dim newNodeSet As XPath.XPathNodeIterator


            ' i drives the two-attempt loop. It ends as 10 on success, 5 on rejected credentials
            ' and 3 on other failures, and the messages below depend on it.
            Dim i As Integer = 1
            Dim url_telech As String


            Cursor.Current = Cursors.WaitCursor

            ' Without a network, the session is marked as not connected and the login is skipped.
            If My.Computer.Network.IsAvailable = False Then
                MsgBox("Pas de Connexion Internet disponible , vérifiez la présence réseau")

                SaisieFeuilles.util_en_cours.lic = Nothing
                SaisieFeuilles.util_en_cours.OkSelrivan = False
                SaisieFeuilles.util_en_cours.connecte = False
                Exit Sub
            End If


            ' The login and the hashed password are appended as path segments of the test URL.
            url_telech = CONST_TESTCONNEXION + NomUtil + "/" + md5Password

            With SaisieFeuilles.util_en_cours


                Dim request As HttpWebRequest
                Dim response As HttpWebResponse = Nothing
                Dim reader As StreamReader
                Dim Succes As Boolean = False

                While i <= 2
                    Try
                        request = WebRequest.Create(url_telech)

                        ' The second attempt allows 150 seconds and switches to the system proxy.
                        ' The first uses 10 seconds and the default proxy.
                        If i > 1 Then
                            request.Timeout = 150000
                            request.Proxy = WebRequest.GetSystemWebProxy()
                        Else
                            request.Timeout = 10000
                            request.Proxy = WebRequest.DefaultWebProxy
                        End If
                        request.Method = "GET"
                        request.KeepAlive = True

                        ' Forces TLS 1.2 for the whole process, so later requests use it as well.
                        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                        response = request.GetResponse()

                        reader = New StreamReader(response.GetResponseStream(), System.Text.Encoding.UTF8)
                        reponseIdentification = reader.ReadToEnd()


                        ' The answer is saved to util.xml in CONST_REPDATA. The parsing below
                        ' reads the file back rather than the in-memory string.
                        File.WriteAllText(CONST_REPDATA + "util.xml", reponseIdentification, System.Text.Encoding.Default)

                        reader.Close()
                        response.Close()

                        If response.StatusCode = Net.HttpStatusCode.OK Then
                            i = 10
                            Succes = True
                        Else
                            i = i + 1
                        End If


                    Catch ex As Exception

                        Dim responsx As HttpWebResponse = Nothing

                        Try
                            responsx = DirectCast(DirectCast(ex, WebException).Response, HttpWebResponse)
                        Catch ex1 As Exception

                        End Try

                        If IsNothing(responsx) Then


                            i = i + 1
                        Else
                            ' A 401 sets i to 5. This ends the loop, because 5 > 2, and selects
                            ' the wrong-credentials message. For example, a 401 on the first
                            ' attempt gives i = 5 and "Login ou mot de passe incorrect". Two
                            ' network errors give i = 3 and the generic message.
                            If responsx.StatusCode = Net.HttpStatusCode.Unauthorized Then
                                i = 5

                            Else
                                i = i + 1
                            End If
                            responsx.Close()
                        End If
                        Succes = False
                    End Try
                End While
                If Succes = False Then
                    If i = 5 Then
                        MsgBox("Login ou mot de passe incorrect ")
                    Else
                        MsgBox("Erreur de Connexion au serveur de donnée  , veuillez réessayer de vous connecter plus tard")
                    End If

                    ' On failure the licence is cleared and both connection flags are reset, so
                    ' later checks such as Ok_Telech treat the user as not identified.
                    .lic = Nothing
                    .OkSelrivan = False
                    .connecte = False

                    Exit Sub
                End If

                Dim sreader As StreamReader
                ' The file is read with the same Default encoding used to write it.
                sreader = New StreamReader(CONST_REPDATA + "util.xml", System.Text.Encoding.Default)

                xmlUtil = sreader.ReadToEnd()
                sreader.Close()

                Dim errre As String

                errre = "Vérifiez la connexion internet"

                ' An answer starting with ERREUR means unknown credentials. Emptying xmlUtil
                ' sends it to the failure branch with that message.
                If UCase(Left(xmlUtil, 6)) = "ERREUR" Then
                    xmlUtil = ""
                    errre = "Login ou Mot de passe inconnus"
                End If

                ' The word MAINTENANCE anywhere in the answer, in any case, aborts parsing with
                ' its own message.
                If UCase(xmlUtil).IndexOf("MAINTENANCE") >= 0 Then
                    xmlUtil = ""
                    errre = "Selrivan en Maintenance,identification impossible"
                End If


                If xmlUtil = "" Then
                    .connecte = False
                    .OkSelrivan = False
                    MsgBox(errre)
                Else
                    Dim xmldoc2 As New XmlDocument
                    ' Malformed XML raises an exception here, which the outer Catch reports.
                    xmldoc2.LoadXml(xmlUtil)

                    ' Both flags are set before the fields are read. A failure on any required
                    ' field below clears connecte again, and a failure on STR_ID also clears
                    ' OkSelrivan.
                    .connecte = True
                    .OkSelrivan = True

                    Dim navig As XPath.XPathNavigator = xmldoc2.CreateNavigator

                    ' MoveToFollowing only moves forward in document order, so the server must
                    ' send NOM, PRENOM, STR_ID, STR_NUM, STR_NOM, TYS_ID, STR_LIGUE, STR_COMITE
                    ' and DATE_MYSQL in that order.
                    newNodeSet = navig.Select(navig.Compile("util"))

                    newNodeSet.MoveNext()

                    .lic = New selrivan.lic
                    .struct = New selrivan.struct

                    Try
                        newNodeSet.Current.MoveToFollowing("NOM", "")

                        SaisieFeuilles.util_en_cours.lic.nom = newNodeSet.Current.Value

                    Catch ex As Exception
                        traiterreur(False, ("Problème connexion NOM : -> " + ex.Message), True)
                        .connecte = False

                        SaisieFeuilles.util_en_cours.lic.nom = ""

                    End Try

                    Try
                        newNodeSet.Current.MoveToFollowing("PRENOM", "")

                        SaisieFeuilles.util_en_cours.lic.prenom = newNodeSet.Current.Value


                    Catch ex As Exception
                        traiterreur(False, ("Problème connexion PRENOM : -> " + ex.Message), True)

                        .connecte = False

                        SaisieFeuilles.util_en_cours.lic.prenom = ""

                    End Try


                    Try
                        newNodeSet.Current.MoveToFollowing("STR_ID", "")


                        ' The structure is taken from the local list when it is known. Otherwise a
                        ' new structure holding only STR_ID is created, and the following blocks
                        ' fill in its other fields.
                        SaisieFeuilles.util_en_cours.struct = Data.listestructures.chercheID(newNodeSet.Current.Value)
                        If IsNothing(SaisieFeuilles.util_en_cours.struct) Then
                            .struct = New selrivan.struct


                            .struct.STR_ID = CInt(newNodeSet.Current.Value)

                        End If

                    Catch ex As Exception
                        traiterreur(False, ("Problème connexion STR_ID: -> " + ex.Message), True)
                        ' Once struct is Nothing, each later struct assignment raises an exception
                        ' inside its own Try, so connecte stays False.
                        SaisieFeuilles.util_en_cours.struct = Nothing
                        .connecte = False
                        .OkSelrivan = False

                    End Try


                    Try
                        newNodeSet.Current.MoveToFollowing("STR_NUM", "")


                        SaisieFeuilles.util_en_cours.struct.STR_NUM = newNodeSet.Current.Value


                    Catch ex As Exception
                        traiterreur(False, ("Problème connexion STR_NUM: -> " + ex.Message), True)
                        .connecte = False
                        SaisieFeuilles.util_en_cours.struct = Nothing
                    End Try

                    Try
                        newNodeSet.Current.MoveToFollowing("STR_NOM", "")


                        SaisieFeuilles.util_en_cours.struct.STR_NOM = newNodeSet.Current.Value


                    Catch ex As Exception
                        traiterreur(False, ("Problème connexion STR_NOM: -> " + ex.Message), True)
                        .connecte = False
                        SaisieFeuilles.util_en_cours.struct = Nothing
                    End Try

                    Try
                        newNodeSet.Current.MoveToFollowing("TYS_ID", "")


                        SaisieFeuilles.util_en_cours.struct.STR_TYP = CInt(newNodeSet.Current.Value)

                    Catch ex As Exception
                        traiterreur(False, ("Problème connexion TYS_ID: -> " + ex.Message), True)
                        .connecte = False

                        SaisieFeuilles.util_en_cours.struct = Nothing

                    End Try

                    Try
                        newNodeSet.Current.MoveToFollowing("STR_LIGUE", "")

                        ' STR_LIGUE and STR_COMITE are optional: a failure leaves the flags
                        ' unchanged.
                        SaisieFeuilles.util_en_cours.struct.STR_LIGUE = CInt(newNodeSet.Current.Value)

                    Catch ex As Exception

                    End Try

                    Try
                        newNodeSet.Current.MoveToFollowing("STR_COMITE", "")


                        SaisieFeuilles.util_en_cours.struct.STR_COMITE = CInt(newNodeSet.Current.Value)

                    Catch ex As Exception


                    End Try

                    Try
                        newNodeSet.Current.MoveToFollowing("DATE_MYSQL", "")

                        ' The server time stored here is what Ok_Telech later compares with
                        ' DATE_MYSQL to decide whether the backup server may be used.
                        DATE_MYSQL_CONNECT = CdateMysql(newNodeSet.Current.Value)
                    Catch ex As Exception
                        .connecte = False
                        traiterreur(False, ("Problème connexion : -> " + ex.Message), True)
                    End Try

                    ' Warns when the local clock differs from the server time by more than
                    ' CODE_TRC hours, in either direction.
                    If CInt(Math.Abs(DateDiff(DateInterval.Hour, DATE_MYSQL_CONNECT, Now))) > CODE_TRC Then

                        MsgBox("Vérifiez la date et l'heure de votre poste , une date et heure erronnée peuvent entrainer un disfonctionnement du logiciel ", MsgBoxStyle.Exclamation)
                    End If
                End If
            End With
        Catch ex As Exception


            traiterreur(False, ("Problème connexion : -> " + ex.Message + vbCrLf + ex.StackTrace), True)

            Exit Sub
        End Try
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds a lock in the FTP cache folder from two marker files. verrou1.txt is created if it is
    ''' absent. Then verrou.txt is polled until it is gone, or until 30 seconds pass, after which it
    ''' is deleted.
    ''' </summary>
    Public Sub Verrouille_cache()

        Dim FTPUserid As String
        Dim FTPpassword As String
        Dim CleCrypt As New Cryptage.Clef
        Dim where As Boolean
        Dim errcon As Integer
        Dim reponseFtp As FtpWebResponse = Nothing
        Dim WebReq As System.Net.WebRequest

        Dim ftpservers() As String = {}


        Dim FileTrans As String
        Dim temps As Integer
        Dim test_fich As Boolean

        FTPpassword = ""
        FTPUserid = ""
        FileTrans = ""

        test_fich = False
        Try

            ' The directory listing is used only to test whether verrou1.txt exists. Text that is
            ' not empty means it does.
            WebReq = WebRequest.Create(CONST_URLCACHE + "verrou1.txt")
            WebReq.Credentials = New NetworkCredential(FTPUserid, FTPpassword)
            WebReq.Method = WebRequestMethods.Ftp.ListDirectory
            reponseFtp = CType(WebReq.GetResponse(), FtpWebResponse)

            Using lecteur As New StreamReader(reponseFtp.GetResponseStream)
                FileTrans = lecteur.ReadToEnd.Trim
            End Using
            reponseFtp.Close()

            If FileTrans <> "" Then test_fich = True


            ' The file is created only when it was absent. Its 10-byte content only makes it
            ' exist, since presence is the only thing tested.
            If test_fich = False Then
                WebReq = WebRequest.Create(CONST_URLCACHE + "verrou1.txt")

                WebReq.Credentials = New NetworkCredential(FTPUserid, FTPpassword)
                WebReq.Method = WebRequestMethods.Ftp.UploadFile
                Dim iBuffer() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
                Dim ipStream As Stream = WebReq.GetRequestStream
                ipStream.Write(iBuffer, 0, 10)
                ipStream.Close()
            End If

        Catch ex As Exception

        End Try


        ' Start time for the 30-second limit, in milliseconds from Environment.TickCount.
        temps = Environment.TickCount
        errcon = 0
        Try
            where = False

            While where = False

                WebReq = WebRequest.Create(CONST_URLCACHE + "verrou.txt")
                WebReq.Credentials = New NetworkCredential(FTPUserid, FTPpassword)
                WebReq.Method = WebRequestMethods.Ftp.ListDirectory
                reponseFtp = CType(WebReq.GetResponse(), FtpWebResponse)

                Using lecteur As New StreamReader(reponseFtp.GetResponseStream)
                    FileTrans = lecteur.ReadToEnd.Trim
                End Using
                reponseFtp.Close()

                ' errcon is 0 only on the first pass. If verrou.txt is present then, and this call
                ' created verrou1.txt, that marker is removed again.
                If FileTrans <> "" And errcon = 0 And test_fich = False Then
                    Try
                        WebReq = WebRequest.Create(CONST_URLCACHE + "verrou1.txt")
                        WebReq.Credentials = New NetworkCredential(FTPUserid, FTPpassword)
                        WebReq.Method = WebRequestMethods.Ftp.DeleteFile

                        reponseFtp = CType(WebReq.GetResponse(), FtpWebResponse)
                        reponseFtp.Close()
                    Catch ex As Exception

                    End Try
                End If

                ' Elapsed milliseconds since polling started. A value above 30000 ends the wait.
                errcon = Environment.TickCount - temps

                ' The loop ends when verrou.txt is no longer listed or the time limit has passed.
                ' Any exception from the FTP calls also leaves the loop, through the Catch.
                where = CBool(FileTrans = "") Or (errcon > 30000)

            End While

        Catch ex As Exception

        End Try

        ' After a timeout, verrou.txt is treated as stale and deleted. Failures are ignored.
        If errcon > 30000 Then
            Try
                WebReq = WebRequest.Create(CONST_URLCACHE + "verrou.txt")
                WebReq.Credentials = New NetworkCredential(FTPUserid, FTPpassword)
                WebReq.Method = WebRequestMethods.Ftp.DeleteFile

                reponseFtp = CType(WebReq.GetResponse(), FtpWebResponse)
                reponseFtp.Close()

            Catch ex As Exception

            End Try
        End If
    End Sub



    ''' <summary>
    ''' Removes verrou1.txt, the marker Verrouille_cache creates. Errors, such as the file being
    ''' absent, are ignored.
    ''' </summary>
    Public Sub DeVerrouille_cache()
        Dim FTPUserid As String
        Dim FTPpassword As String
        Dim CleCrypt As New Cryptage.Clef

        Dim reponseFtp As FtpWebResponse = Nothing
        Dim WebReq As System.Net.WebRequest
        FTPpassword = ""
        FTPUserid = ""
        Dim ftpservers() As String = {}

        Try
            WebReq = WebRequest.Create(CONST_URLCACHE + "verrou1.txt")

            WebReq.Credentials = New NetworkCredential(FTPUserid, FTPpassword)
            WebReq.Method = WebRequestMethods.Ftp.DeleteFile
            reponseFtp = CType(WebReq.GetResponse(), FtpWebResponse)

            reponseFtp.Close()
            WebReq.Abort()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Downloads a cache file under the FTP lock and returns True once its content does not start
    ''' with ERREUR. Error content is retried up to three downloads in total. A second exception
    ''' returns False, so at most two downloads can fail with an exception.
    ''' </summary>
    Public Function TelechargeCacheOld(NomFich As String, NomFichCache As String, Optional ext As String = ".csv") As Boolean

        Dim i As Integer
        Dim FTPUserid As String
        Dim FTPpassword As String
        Dim CleCrypt As New Cryptage.Clef

        FTPpassword = ""
        FTPUserid = ""
        Dim FTPServerIP As String = ""

        i = 0

        While i <= 2
            Try

                ' The lock is taken before each attempt, and the Finally block releases it even
                ' when the download fails.
                Verrouille_cache()
                Dim myWebClient As New WebClient
                Try
                With myWebClient
                    .BaseAddress = ""
                    .QueryString = Nothing
                    .Credentials = New NetworkCredential(FTPUserid, FTPpassword)
                    .Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")

                    ' The remote NomFichCache plus ext is saved locally as NomFich with a .csv
                    ' extension, whatever ext is.
                    .DownloadFile(CONST_URLCACHE + NomFichCache + ext, CONST_REPDATA + NomFich + ".csv")

                    .Dispose()
                End With
                Finally
                    myWebClient.Dispose()
                    DeVerrouille_cache()
                End Try

                ' A file starting with ERREUR is a server-side error answer and counts as a failed
                ' attempt. For example, three such answers move i from 0 to 3, and the function
                ' returns False.
                If Teste_Debut_Fich(CONST_REPDATA + NomFich + ".csv", "ERREUR") = True Then
                    i = i + 1
                Else
                    Return True
                End If
            Catch ex As Exception
                i = i + 1
                If i > 1 Then

                    Return False
                End If
            End Try
        End While
        ' Reached only after the third error answer.
        Return False
    End Function

End Module
