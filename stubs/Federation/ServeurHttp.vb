' Stand-in for the handball federation's web servers (HTTP and HTTPS): identification, data
' download (Telech_F4.php and the Cache_fdme cache), licence search, licence photos, score push,
' adverts and competition logos, the server date (testFdme), the update and help files (Outils)
' and the live view (impdat.php). Every answer is computed from the request and the data folder.
Imports System.Globalization
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.Json
Imports Microsoft.AspNetCore.Http

Public Module ServeurHttp
    Public DossierDonnees As String
    Public DossierEtat As String

    Private ReadOnly Utf8 As New UTF8Encoding(False)
    Private ReadOnly verrou As New Object

    Private ReadOnly Property FichierScores As String
        Get
            Return Path.Combine(DossierEtat, "scores.csv")
        End Get
    End Property

    ''' <summary>The federation as the data and the scores received so far describe it now.</summary>
    Public Function Charge() As Federation
        Return New Federation(DossierDonnees, ScoresPousses())
    End Function

    Private Function ScoresPousses() As Dictionary(Of String, (Integer, Integer))
        Dim res As New Dictionary(Of String, (Integer, Integer))(StringComparer.OrdinalIgnoreCase)
        SyncLock verrou
            If File.Exists(FichierScores) Then
                For Each l In Donnees.LireCsv(FichierScores)
                    Dim a, b As Integer
                    If Integer.TryParse(l.Txt("RESA"), a) AndAlso Integer.TryParse(l.Txt("RESB"), b) Then res(l.Txt("CODERENC")) = (a, b)
                Next
            End If
        End SyncLock
        Return res
    End Function

    Public Async Function Traite(ctx As HttpContext) As Task
        Dim req = ctx.Request
        Dim chemin = If(req.Path.Value, "/")
        Dim bas = chemin.ToLowerInvariant()
        Dim erreur As Exception = Nothing
        Try
            If bas.StartsWith("/ihand-ws/service/identification") Then
                Await Identification(ctx, chemin)
            ElseIf bas.StartsWith("/ihand-ws/images/") Then
                Await Photos(ctx, chemin)
            ElseIf bas = "/tel_fdme/telech_f4.php" Then
                Await Telechargement(ctx)
            ElseIf bas = "/tel_fdme/trouvelic.php" Then
                Await TrouveLic(ctx)
            ElseIf bas = "/tel_fdme/majscore.php" Then
                Await MajScore(ctx)
            ElseIf bas.StartsWith("/cache_fdme/") Then
                Await Cache(ctx, chemin.Substring("/cache_fdme/".Length))
            ElseIf bas.StartsWith("/pubs_fdme/") Then
                Await Pubs(ctx, chemin.Substring("/pubs_fdme/".Length))
            ElseIf bas.StartsWith("/logo_comp/") Then
                Await Image(ctx, chemin.Substring("/logo_comp/".Length), 200, 200)
            ElseIf bas.StartsWith("/testfdme") Then
                Await Texte(ctx, 200, "OK")
            ElseIf bas.StartsWith("/outils/") Then
                Await Outils(ctx, chemin.Substring("/outils/".Length))
            ElseIf bas = "/impdat.php" OrElse bas = "/impdat2.php" Then
                Await VueDirecte(ctx, bas = "/impdat2.php")
            ElseIf bas = "/" Then
                Await Texte(ctx, 200, "Serveur de démonstration de la fédération (stand-in) : " & Charge().Structures.Count & " structures" & vbLf)
            Else
                Await Texte(ctx, 404, "Introuvable : " & chemin)
            End If
        Catch ex As Exception
            Console.Error.WriteLine("Erreur " & chemin & " : " & ex.ToString())
            erreur = ex
        End Try
        If erreur IsNot Nothing AndAlso Not ctx.Response.HasStarted Then
            ctx.Response.StatusCode = 500
            Await ctx.Response.WriteAsync("ERREUR serveur : " & erreur.Message)
        End If
        Console.WriteLine(String.Format("{0:yyyy-MM-dd HH:mm:ss} {1} {2}://{3}{4}{5} -> {6}", Date.Now, req.Method, req.Scheme, req.Host.Value, chemin, req.QueryString.Value, ctx.Response.StatusCode))
    End Function

    ' ----- answers -----

    Private Async Function Octets(ctx As HttpContext, statut As Integer, donnees As Byte(), type As String, Optional modifie As Date? = Nothing) As Task
        ctx.Response.StatusCode = statut
        ctx.Response.ContentType = type
        ctx.Response.ContentLength = donnees.Length
        If modifie.HasValue Then ctx.Response.Headers("Last-Modified") = modifie.Value.ToUniversalTime().ToString("R", CultureInfo.InvariantCulture)
        If Not HttpMethods.IsHead(ctx.Request.Method) Then Await ctx.Response.Body.WriteAsync(donnees, 0, donnees.Length)
    End Function

    Private Function Texte(ctx As HttpContext, statut As Integer, s As String, Optional type As String = "text/plain; charset=utf-8") As Task
        Return Octets(ctx, statut, Utf8.GetBytes(s), type)
    End Function

    Private Function Q(ctx As HttpContext, nom As String) As String
        Return If(ctx.Request.Query(nom).ToString(), "").Trim()
    End Function

    ' ----- users -----

    Public Function Md5Hex(b As Byte()) As String
        Return Convert.ToHexString(MD5.HashData(b)).ToLowerInvariant()
    End Function

    ''' <summary>The user of that login, or Nothing.</summary>
    Public Function Utilisateur(f As Federation, login As String) As Ligne
        Return f.D.Table("utilisateurs").FirstOrDefault(Function(u) String.Equals(u.Txt("LOGIN"), login.Trim(), StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>True when md5 is the MD5 of the user's password (its Latin-1 or its UTF-8 bytes, as the program may send either).</summary>
    Public Function MotDePasseOk(u As Ligne, md5 As String) As Boolean
        Dim mdp = u.Txt("MOT_DE_PASSE")
        Dim m = md5.Trim().ToLowerInvariant()
        Return m = Md5Hex(Encoding.Latin1.GetBytes(mdp)) OrElse m = Md5Hex(Utf8.GetBytes(mdp))
    End Function

    ' ----- identification -----

    ''' <summary>GET /ihand-ws/service/identification/&lt;login&gt;/&lt;md5&gt;: the &lt;util&gt; XML of the user.</summary>
    Private Async Function Identification(ctx As HttpContext, chemin As String) As Task
        Dim parts = chemin.Split("/"c, StringSplitOptions.RemoveEmptyEntries)
        ' ihand-ws / service / identification / login / md5
        If parts.Length < 5 Then
            Await Texte(ctx, 401, "ERREUR : identifiant et mot de passe attendus")
            Return
        End If
        Dim login = Uri.UnescapeDataString(parts(3)), md5 = parts(4)
        Dim f = Charge()
        If f.Param("MAINTENANCE", "0") = "1" Then
            Await Texte(ctx, 200, "<util>MAINTENANCE</util>", "application/xml; charset=utf-8")
            Return
        End If
        Dim u = Utilisateur(f, login)
        If u Is Nothing Then
            Await Texte(ctx, 200, "ERREUR : utilisateur inconnu")
            Return
        End If
        If Not MotDePasseOk(u, md5) Then
            Await Texte(ctx, 401, "ERREUR : mot de passe incorrect")
            Return
        End If
        Dim strId = u.Ent("STR_ID")
        Dim s = If(f.Structures.ContainsKey(strId), f.Structures(strId), New Ligne)
        Dim x As New XElement("util",
            New XElement("NOM", u.Txt("NOM")),
            New XElement("PRENOM", u.Txt("PRENOM")),
            New XElement("STR_ID", strId),
            New XElement("STR_NUM", s.Txt("STR_NUM")),
            New XElement("STR_NOM", s.Txt("STR_NOM")),
            New XElement("TYS_ID", s.Ent("TYS_ID")),
            New XElement("STR_LIGUE", s.Ent("STR_LIGUE")),
            New XElement("STR_COMITE", s.Ent("STR_COMITE")),
            New XElement("DATE_MYSQL", Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)))
        Await Texte(ctx, 200, "<?xml version=""1.0"" encoding=""UTF-8""?>" & x.ToString(SaveOptions.DisableFormatting), "application/xml; charset=utf-8")
    End Function

    ' ----- data download -----

    ''' <summary>GET /Tel_fdme/Telech_F4.php?Login&amp;Password&amp;NumFct&amp;_STR_ID&amp;_STR_COMITE_ID&amp;_DS_ID: one data set as CSV.</summary>
    Private Async Function Telechargement(ctx As HttpContext) As Task
        Dim f = Charge()
        Dim u = Utilisateur(f, Q(ctx, "Login"))
        If u Is Nothing OrElse Not MotDePasseOk(u, Q(ctx, "Password")) Then
            Await Texte(ctx, 200, "ERREUR : identification refusée")
            Return
        End If
        Dim num As Integer
        Dim jeu As JeuDeDonnees = Nothing
        If Integer.TryParse(Q(ctx, "NumFct"), num) Then jeu = Jeux.Par(num)
        If jeu Is Nothing Then
            Await Texte(ctx, 200, "ERREUR : fonction " & Q(ctx, "NumFct") & " inconnue")
            Return
        End If
        Dim saison As Integer
        If Not Integer.TryParse(Q(ctx, "_DS_ID"), saison) OrElse saison <> f.Saison Then
            Await Texte(ctx, 200, "ERREUR : saison " & Q(ctx, "_DS_ID") & " non disponible (saison servie : " & f.Saison & ")")
            Return
        End If
        Dim ctxJeu As New Contexte With {.F = f, .StrId = u.Ent("STR_ID"), .ComiteId = 0}
        Dim n As Integer
        If Integer.TryParse(Q(ctx, "_STR_ID"), n) Then ctxJeu.StrId = n
        If Integer.TryParse(Q(ctx, "_STR_COMITE_ID"), n) Then ctxJeu.ComiteId = n
        If jeu.Portee <> Portee.Nationale Then
            If Not f.Structures.ContainsKey(ctxJeu.StrId) Then
                Await Texte(ctx, 200, "ERREUR : structure " & ctxJeu.StrId & " inconnue")
                Return
            End If
            If Not f.Couvre(u.Ent("STR_ID"), ctxJeu.StrId) Then
                Await Texte(ctx, 200, "ERREUR : accès refusé aux données de la structure " & ctxJeu.StrId)
                Return
            End If
        End If
        Await Texte(ctx, 200, jeu.Csv(ctxJeu), "text/csv; charset=utf-8")
    End Function

    ''' <summary>GET /Cache_fdme/Y&lt;fct&gt;[_&lt;committee&gt;]_&lt;season&gt;.csv.gz|.csv|.fdo: the national and committee sets, for anyone.</summary>
    Private Async Function Cache(ctx As HttpContext, nom As String) As Task
        If Not HttpMethods.IsGet(ctx.Request.Method) AndAlso Not HttpMethods.IsHead(ctx.Request.Method) Then
            ' The program's cache lock sends FTP verbs (NLST, STOR, DELE) here; there is no lock to take.
            Await Texte(ctx, 405, "Méthode non prise en charge")
            Return
        End If
        If nom.StartsWith("Pubs/", StringComparison.OrdinalIgnoreCase) Then
            Await Pubs(ctx, nom.Substring(5))
            Return
        End If
        Dim ext As String = Nothing
        For Each e In {".csv.gz", ".csv", ".fdo"}
            If nom.EndsWith(e, StringComparison.OrdinalIgnoreCase) Then ext = e : Exit For
        Next
        Dim parts = If(ext Is Nothing OrElse Not nom.StartsWith("Y"), Array.Empty(Of String)(), nom.Substring(1, nom.Length - 1 - ext.Length).Split("_"c))
        Dim f = Charge()
        Dim nums As New List(Of Integer)
        For Each p In parts
            Dim v As Integer
            If Not Integer.TryParse(p, v) Then nums.Clear() : Exit For
            nums.Add(v)
        Next
        Dim jeu = If(nums.Count >= 2, Jeux.Par(nums(0)), Nothing)
        If jeu Is Nothing OrElse nums.Last() <> f.Saison OrElse
           (jeu.Portee = Portee.Nationale AndAlso nums.Count <> 2) OrElse
           (jeu.Portee = Portee.Comite AndAlso (nums.Count <> 3 OrElse f.TypeStructure(nums(1)) <> 3)) OrElse
           jeu.Portee = Portee.Club Then
            Await Texte(ctx, 404, "Fichier de cache introuvable : " & nom)
            Return
        End If
        Dim c As New Contexte With {.F = f, .StrId = If(nums.Count = 3, nums(1), 1), .ComiteId = If(nums.Count = 3, nums(1), 0)}
        Dim csv = Utf8.GetBytes(jeu.Csv(c))
        If ext = ".csv.gz" Then
            Await Octets(ctx, 200, Gzip(csv), "application/x-gzip", f.DateMaj)
        Else
            Await Octets(ctx, 200, csv, "text/csv; charset=utf-8", f.DateMaj)
        End If
    End Function

    ' ----- licence search -----

    Private Function SansAccents(s As String) As String
        Const avec = "àâäáãåçéèêëíìîïñóòôöõúùûüýÿœÀÂÄÁÃÅÇÉÈÊËÍÌÎÏÑÓÒÔÖÕÚÙÛÜÝ"
        Const sans = "aaaaaaceeeeiiiinooooouuuuyyoAAAAAACEEEEIIIINOOOOOUUUUY"
        Dim sb As New StringBuilder
        For Each ch In s.Trim()
            Dim i = avec.IndexOf(ch)
            sb.Append(If(i >= 0, sans(i), ch))
        Next
        Return sb.ToString().ToUpperInvariant()
    End Function

    ''' <summary>GET /Tel_fdme/TrouveLic.php?Login&amp;_DS_ID&amp;Nom&amp;Prenom&amp;NumLic: one 18-field line per licence found.</summary>
    Private Async Function TrouveLic(ctx As HttpContext) As Task
        Dim f = Charge()
        If Utilisateur(f, Q(ctx, "Login")) Is Nothing Then
            Await Texte(ctx, 200, "ERREUR : utilisateur inconnu")
            Return
        End If
        Dim saison As Integer
        If Integer.TryParse(Q(ctx, "_DS_ID"), saison) AndAlso saison <> f.Saison Then
            Await Texte(ctx, 200, "ERREUR : saison " & saison & " non disponible")
            Return
        End If
        Dim nom = SansAccents(Q(ctx, "Nom")), prenom = SansAccents(Q(ctx, "Prenom")), num = Q(ctx, "NumLic")
        If nom = "" AndAlso num = "" Then
            Await Texte(ctx, 200, "ERREUR : nom ou numéro de licence attendu")
            Return
        End If
        Dim trouves = f.Licences.Values.Where(Function(l)
                                                  If num <> "" AndAlso f.NumLicence(l).Contains(num) Then Return True
                                                  Return nom <> "" AndAlso SansAccents(l.Txt("NOM")).StartsWith(nom) AndAlso SansAccents(l.Txt("PRENOM")).StartsWith(prenom)
                                              End Function).OrderBy(Function(l) l.Txt("NOM")).ThenBy(Function(l) l.Txt("PRENOM")).ToList()
        If trouves.Count = 0 Then
            Await Texte(ctx, 200, "ERREUR : aucun licencié trouvé")
            Return
        End If
        Dim fr = CultureInfo.InvariantCulture
        Dim sb As New StringBuilder
        For Each l In trouves
            Dim d = Jeux.LigneLicence(f, l)
            Dim dt = Function(o As Object, fmt As String) If(o Is Nothing, "", CDate(o).ToString(fmt, fr))
            Dim champs = {CStr(d("LIC_ID")), CStr(d("NUM_LICENCE")), CStr(d("IND_ID")), CStr(d("NOM")), CStr(d("PRENOM")), If(CStr(d("NOM_EPOUSE")), ""),
                          dt(d("DATE_NAISSANCE"), "dd/MM/yyyy"), f.Structures(l.Ent("STR_ID")).Txt("STR_NOM"), dt(d("DATE_QUALIFICATION"), "dd/MM/yyyy"),
                          dt(d("DATE_FIN_VALIDITE"), "dd/MM/yyyy"), CStr(d("ETAT")), CStr(d("QUALITE")), If(CStr(d("MUTATION")), ""), CStr(d("NATURE_NAT")),
                          CStr(d("IND_SEXE")), CStr(d("STR_ID")), CStr(d("DS_ID")), dt(d("DATE_MAJ"), "dd/MM/yyyy HH:mm:ss")}
            sb.Append(String.Join(";", champs.Select(Function(c) """" & c.Replace(";", ",").Replace("""", "'") & """"))).Append(vbLf)
        Next
        Await Texte(ctx, 200, sb.ToString())
    End Function

    ' ----- photos -----

    ''' <summary>
    ''' GET /ihand-ws/images/&lt;login&gt;/&lt;md5&gt;?licenceId=&lt;LIC_ID&gt; or ?structureId=&lt;STR_ID&gt;&amp;saisonId=&lt;season&gt;:
    ''' a zip of &lt;LIC_ID&gt;-photo.png entries.
    ''' </summary>
    Private Async Function Photos(ctx As HttpContext, chemin As String) As Task
        Dim parts = chemin.Split("/"c, StringSplitOptions.RemoveEmptyEntries)
        Dim f = Charge()
        Dim u = If(parts.Length >= 4, Utilisateur(f, Uri.UnescapeDataString(parts(2))), Nothing)
        If u Is Nothing OrElse Not MotDePasseOk(u, parts(3)) Then
            Await Texte(ctx, 401, "ERREUR : identification refusée")
            Return
        End If
        Dim lics As New List(Of Ligne)
        Dim n As Integer
        If Integer.TryParse(Q(ctx, "licenceId"), n) Then
            If f.Licences.ContainsKey(n) Then lics.Add(f.Licences(n))
        ElseIf Integer.TryParse(Q(ctx, "structureId"), n) Then
            Dim saison As Integer
            If Integer.TryParse(Q(ctx, "saisonId"), saison) AndAlso saison <> f.Saison Then
                Await Texte(ctx, 404, "ERREUR : saison " & saison & " non disponible")
                Return
            End If
            lics = f.LicencesDesClubs({n})
        Else
            Await Texte(ctx, 400, "ERREUR : licenceId ou structureId attendu")
            Return
        End If
        lics = lics.Where(Function(l) l.Rempli("PHOTO") AndAlso l.Txt("ETAT") <> "EN_COURS").ToList()
        If lics.Count = 0 Then
            Await Texte(ctx, 404, "ERREUR : aucune photo")
            Return
        End If
        Dim zip = Fichiers.Zip(lics.Select(Function(l) (l.Ent("LIC_ID") & "-photo.png", PhotoLicence(l.Ent("LIC_ID"), l.Ent("SEXE")))))
        Await Octets(ctx, 200, zip, "application/zip")
    End Function

    ' ----- score push -----

    ''' <summary>GET /Tel_fdme/MajScore.php?Login&amp;CODERENC&amp;RESA&amp;RESB: records the score; an empty answer means done.</summary>
    Private Async Function MajScore(ctx As HttpContext) As Task
        Dim f = Charge()
        If Utilisateur(f, Q(ctx, "Login")) Is Nothing Then
            Await Texte(ctx, 200, "ERREUR : utilisateur " & Q(ctx, "Login") & " inconnu")
            Return
        End If
        Dim code = Q(ctx, "CODERENC").ToUpperInvariant()
        Dim a, b As Integer
        If f.RencontreParCode(code) Is Nothing Then
            Await Texte(ctx, 200, "Rencontre " & code & " inconnue, score non enregistré")
            Return
        End If
        If Not Integer.TryParse(Q(ctx, "RESA"), a) OrElse Not Integer.TryParse(Q(ctx, "RESB"), b) Then
            Await Texte(ctx, 200, "Score incomplet pour " & code & ", non enregistré")
            Return
        End If
        SyncLock verrou
            Directory.CreateDirectory(DossierEtat)
            If Not File.Exists(FichierScores) Then File.WriteAllText(FichierScores, "CODERENC;RESA;RESB;LOGIN;DATE" & vbLf, Utf8)
            File.AppendAllText(FichierScores, String.Join(";", code, a, b, Q(ctx, "Login"), Date.Now.ToString("yyyy-MM-dd HH:mm:ss")) & vbLf, Utf8)
        End SyncLock
        Await Texte(ctx, 200, "")
    End Function

    ' ----- adverts and logos -----

    Private Async Function Pubs(ctx As HttpContext, nom As String) As Task
        Dim f = Charge()
        If nom.Equals("ConfigPub.csv", StringComparison.OrdinalIgnoreCase) Then
            Dim cols = Schema.ParseColonnes(Jeux.COLS_PUB)
            Dim sb As New StringBuilder(String.Join(";", cols.Select(Function(c) c.Nom)) & vbCrLf)
            For Each p In f.D.Table("pubs")
                Dim dd = f.JourN(p, "DateDebut"), df = f.JourN(p, "DateFin")
                sb.Append(String.Join(";", p.Ent("FiltreID"), p.Txt("FiltreChamp"), p.Txt("FiltreClub"), p.Txt("NomFichPub"), p.Txt("LinkPub"),
                    If(dd.HasValue, dd.Value.ToString("yyyy-MM-dd HH:mm:ss"), ""), If(df.HasValue, df.Value.ToString("yyyy-MM-dd HH:mm:ss"), ""))).Append(vbCrLf)
            Next
            Await Texte(ctx, 200, sb.ToString(), "text/csv; charset=utf-8")
            Return
        End If
        Dim pub = f.D.Table("pubs").FirstOrDefault(Function(p) p.Txt("NomFichPub").Equals(nom, StringComparison.OrdinalIgnoreCase))
        If pub Is Nothing Then
            Await Texte(ctx, 404, "Image inconnue : " & nom)
            Return
        End If
        Await Octets(ctx, 200, Banniere(pub.Txt("Texte"), 600, 90), "image/png")
    End Function

    ''' <summary>Logo_Comp/&lt;logo&gt;: the logo of a competition that names it, or the default logo.</summary>
    Private Async Function Image(ctx As HttpContext, nom As String, w As Integer, h As Integer) As Task
        Dim f = Charge()
        Dim pool = f.Pools.Values.FirstOrDefault(Function(p) p.Txt("LOGO").Equals(nom, StringComparison.OrdinalIgnoreCase))
        If pool Is Nothing AndAlso Not nom.Equals("logoTALREVIO.png", StringComparison.OrdinalIgnoreCase) Then
            Await Texte(ctx, 404, "Logo inconnu : " & nom)
            Return
        End If
        Await Octets(ctx, 200, Banniere(If(pool Is Nothing, nom, pool.Txt("COM_NOM")), w, h), "image/png")
    End Function

    ' ----- update site, help, alert -----

    Private Async Function Outils(ctx As HttpContext, nom As String) As Task
        Dim f = Charge()
        Select Case nom.ToLowerInvariant()
            Case "versionmaj.dat"
                Await Octets(ctx, 200, Utf8.GetBytes(f.Param("VERSION_LOGICIEL", "1.0.0.0")), "text/plain", File.GetLastWriteTime(Path.Combine(DossierDonnees, "parametres.csv")))
            Case "urltelech.dat"
                ' The download address the program should use: this server's own (no line end, the program uses it as it is).
                Await Octets(ctx, 200, Utf8.GetBytes("https://telfdme.federation.example/Tel_fdme/Telech_F4.php"), "text/plain")
            Case "alerte.rtf"
                Dim fa = Path.Combine(DossierDonnees, "alerte.txt")
                If File.Exists(fa) AndAlso File.ReadAllText(fa).Trim() <> "" Then
                    Await Octets(ctx, 200, Rtf(File.ReadAllLines(fa)), "application/rtf", File.GetLastWriteTime(fa))
                Else
                    Await Texte(ctx, 404, "Pas de message")
                End If
            Case "fdme_aide.pdf", "gdme_aide.pdf"
                Dim fa = Path.Combine(DossierDonnees, "aide.txt")
                If Not File.Exists(fa) Then
                    Await Texte(ctx, 404, "Pas d'aide")
                    Return
                End If
                Dim lignes = File.ReadAllLines(fa)
                Await Octets(ctx, 200, Pdf(lignes.FirstOrDefault(), lignes.Skip(1)), "application/pdf", File.GetLastWriteTime(fa))
            Case "install_feuille_de_match.exe", "dotnetfx40_full_x86_x64.exe", "jet4sp8.exe", "handball_assistance_v2.exe"
                ' Placeholders for the installers the program copies onto a key or runs to update itself.
                Await Octets(ctx, 200, Utf8.GetBytes("Stand-in placeholder for " & nom & " (version " & f.Param("VERSION_LOGICIEL", "1.0.0.0") &
                                                     "): no installer is served here." & vbCrLf), "application/octet-stream",
                             File.GetLastWriteTime(Path.Combine(DossierDonnees, "parametres.csv")))
            Case Else
                Await Texte(ctx, 404, "Fichier non disponible : " & nom)
        End Select
    End Function

    ' ----- live view -----

    ''' <summary>
    ''' POST /impdat.php (a match starts) and /impdat2.php (one action): kept under etat/viewlive, one line per action ID
    ''' (an action sent again, moved to another player or cancelled, replaces its line); answers OK.
    ''' </summary>
    Private Async Function VueDirecte(ctx As HttpContext, action As Boolean) As Task
        Dim corps As String
        Using r As New StreamReader(ctx.Request.Body, Encoding.UTF8)
            corps = Await r.ReadToEndAsync()
        End Using
        Dim code = "inconnu"
        Try
            Using doc = JsonDocument.Parse(corps)
                Dim el As JsonElement
                For Each cle In {"coderenc", "CodeMatch"}
                    If doc.RootElement.TryGetProperty(cle, el) Then code = el.ToString()
                Next
            End Using
        Catch ex As JsonException
            code = Nothing
        End Try
        If code Is Nothing Then
            Await Texte(ctx, 400, "ERREUR : JSON attendu")
            Return
        End If
        code = New String(code.Where(Function(ch) Char.IsLetterOrDigit(ch)).ToArray())
        Dim dossier = Path.Combine(DossierEtat, "viewlive")
        SyncLock verrou
            Directory.CreateDirectory(dossier)
            If action Then
                Dim fichier = Path.Combine(dossier, code & ".actions.jsonl")
                Dim lignes = If(File.Exists(fichier), File.ReadAllLines(fichier, Utf8).ToList(), New List(Of String))
                Dim id = IdAction(corps), ligne = corps.Replace(vbCr, "").Replace(vbLf, "")
                Dim i = If(id Is Nothing, -1, lignes.FindIndex(Function(l) IdAction(l) = id))
                If i >= 0 Then lignes(i) = ligne Else lignes.Add(ligne)
                File.WriteAllLines(fichier, lignes, Utf8)
            Else
                File.WriteAllText(Path.Combine(dossier, code & ".json"), corps, Utf8)
            End If
        End SyncLock
        Await Texte(ctx, 200, "OK")
    End Function

    ''' <summary>The ID of an action sent to the live view, or Nothing.</summary>
    Private Function IdAction(json As String) As String
        Using doc = JsonDocument.Parse(json)
            Dim el As JsonElement
            If doc.RootElement.TryGetProperty("ID", el) Then Return el.ToString()
        End Using
        Return Nothing
    End Function
End Module
