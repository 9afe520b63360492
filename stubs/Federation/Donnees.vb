' Stand-in for the handball federation's servers: reads the small fictional federation kept as
' plain ';' files in the data folder (read again for every request) and works out what the real
' servers would know from it: the structures tree, licences, pools, teams, matches and the sheets
' of the matches already played.
Imports System.IO
Imports System.Globalization
Imports System.Text

''' <summary>One line of a data file, by column name (case-insensitive).</summary>
Public Class Ligne
    Inherits Dictionary(Of String, String)

    Public Sub New()
        MyBase.New(StringComparer.OrdinalIgnoreCase)
    End Sub

    Public Function Txt(col As String) As String
        Dim v As String = Nothing
        If TryGetValue(col, v) AndAlso v IsNot Nothing Then Return v.Trim()
        Return ""
    End Function

    Public Function Ent(col As String, Optional defaut As Integer = 0) As Integer
        Dim n As Integer
        If Integer.TryParse(Txt(col), NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then Return n
        Return defaut
    End Function

    Public Function EntN(col As String) As Integer?
        Dim n As Integer
        If Integer.TryParse(Txt(col), NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then Return n
        Return Nothing
    End Function

    Public Function Rempli(col As String) As Boolean
        Return Txt(col) <> ""
    End Function
End Class

''' <summary>The files of the data folder, each as a list of lines.</summary>
Public Class Donnees
    Private ReadOnly tables As New Dictionary(Of String, List(Of Ligne))(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Dossier As String

    Public Sub New(dossier As String)
        Me.Dossier = dossier
        For Each f In Directory.GetFiles(dossier, "*.csv")
            tables(Path.GetFileNameWithoutExtension(f)) = LireCsv(f)
        Next
    End Sub

    Public Function Table(nom As String) As List(Of Ligne)
        Dim t As List(Of Ligne) = Nothing
        If tables.TryGetValue(nom, t) Then Return t
        Return New List(Of Ligne)
    End Function

    ''' <summary>Reads a ';' file with a header line; '#' lines and blank lines are skipped.</summary>
    Public Shared Function LireCsv(fichier As String) As List(Of Ligne)
        Dim res As New List(Of Ligne)
        Dim entete As List(Of String) = Nothing
        For Each brut In File.ReadAllLines(fichier, Encoding.UTF8)
            If brut.Trim() = "" OrElse brut.TrimStart().StartsWith("#") Then Continue For
            Dim champs = Decoupe(brut)
            If entete Is Nothing Then
                entete = champs
                Continue For
            End If
            Dim l As New Ligne
            For i = 0 To entete.Count - 1
                l(entete(i).Trim()) = If(i < champs.Count, champs(i), "")
            Next
            res.Add(l)
        Next
        Return res
    End Function

    ''' <summary>Splits one line on ';', with optional double quotes around a field.</summary>
    Public Shared Function Decoupe(ligne As String) As List(Of String)
        Dim res As New List(Of String)
        Dim sb As New StringBuilder
        Dim guillemets = False
        Dim i = 0
        While i < ligne.Length
            Dim c = ligne(i)
            If guillemets Then
                If c = """"c Then
                    If i + 1 < ligne.Length AndAlso ligne(i + 1) = """"c Then
                        sb.Append(""""c) : i += 1
                    Else
                        guillemets = False
                    End If
                Else
                    sb.Append(c)
                End If
            ElseIf c = """"c Then
                guillemets = True
            ElseIf c = ";"c Then
                res.Add(sb.ToString()) : sb.Clear()
            Else
                sb.Append(c)
            End If
            i += 1
        End While
        res.Add(sb.ToString())
        Return res
    End Function
End Class

''' <summary>A match, with what is worked out from the data: date, hall, sheet and score.</summary>
Public Class Rencontre
    Public L As Ligne
    Public ConId As Integer
    Public GrpId As Integer
    Public Code As String
    Public Journee As Integer
    Public DateRenc As Date
    Public Heure As TimeSpan
    Public Geq1, Geq2 As Integer
    Public GeqH As Integer?
    Public SalId As Integer?
    ''' <summary>Set when the match has been played (score in the data, or pushed by MajScore).</summary>
    Public Score1, Score2 As Integer?
    Public Mt1, Mt2 As Integer?

    Public ReadOnly Property Jouee As Boolean
        Get
            Return Score1.HasValue AndAlso Score2.HasValue
        End Get
    End Property

    Public ReadOnly Property FemId As Integer
        Get
            Return 1000000 + ConId
        End Get
    End Property
End Class

''' <summary>The federation as the data folder describes it on the reference day.</summary>
Public Class Federation
    Public ReadOnly D As Donnees
    Public ReadOnly Saison As Integer
    Public ReadOnly DateRef As Date
    Public ReadOnly FinSaison As Date
    Public ReadOnly DebutSaison As Date
    Public ReadOnly DateMaj As DateTime
    Public ReadOnly CodesJoueur As HashSet(Of Integer)
    Public ReadOnly CodesOfficiel As HashSet(Of Integer)

    Public ReadOnly Structures As New Dictionary(Of Integer, Ligne)
    Public ReadOnly Licences As New Dictionary(Of Integer, Ligne)
    Public ReadOnly Pools As New Dictionary(Of Integer, Ligne)
    Public ReadOnly Equipes As New Dictionary(Of Integer, Ligne)
    Public ReadOnly Rencontres As New List(Of Rencontre)
    Public ReadOnly Salles As List(Of Ligne)

    ''' <summary>Loads the data folder; scoresPousses are the scores received by MajScore (code -> (home, away)).</summary>
    Public Sub New(dossierDonnees As String, Optional scoresPousses As Dictionary(Of String, (Integer, Integer)) = Nothing)
        D = New Donnees(dossierDonnees)
        Saison = CInt(Val(Param("SAISON", "19")))
        Dim dref As Date
        If Date.TryParseExact(Param("DATE_REFERENCE", ""), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, dref) Then
            DateRef = dref
        Else
            DateRef = Date.Today
        End If
        Dim fin = Param("FIN_SAISON", "06-30").Split("-"c)
        FinSaison = New Date(DateRef.Year, CInt(fin(0)), CInt(fin(1)))
        If FinSaison < DateRef Then FinSaison = FinSaison.AddYears(1)
        DebutSaison = FinSaison.AddYears(-1).AddDays(1)
        DateMaj = DateRef.AddDays(-CInt(Val(Param("JOURS_MAJ", "2")))).AddHours(10)
        CodesJoueur = Codes(Param("CODES_JOUEUR", "4"))
        CodesOfficiel = Codes(Param("CODES_OFFICIEL", "2"))

        For Each l In D.Table("structures") : Structures(l.Ent("STR_ID")) = l : Next
        For Each l In D.Table("licencies") : Licences(l.Ent("LIC_ID")) = l : Next
        For Each l In D.Table("competitions") : Pools(l.Ent("GRP_ID")) = l : Next
        For Each l In D.Table("equipes") : Equipes(l.Ent("GEQ_ID")) = l : Next
        Salles = D.Table("salles")

        For Each l In D.Table("rencontres")
            Dim r As New Rencontre With {.L = l, .ConId = l.Ent("CON_ID"), .GrpId = l.Ent("GRP_ID"), .Code = l.Txt("CODE").ToUpperInvariant(),
                .Journee = l.Ent("JOURNEE"), .DateRenc = DateDe(l.Txt("JOUR")), .Geq1 = l.Ent("GEQ_1"), .Geq2 = l.Ent("GEQ_2"),
                .GeqH = l.EntN("GEQ_H"), .SalId = l.EntN("SAL_ID"), .Score1 = l.EntN("SCORE_1"), .Score2 = l.EntN("SCORE_2"),
                .Mt1 = l.EntN("MT_1"), .Mt2 = l.EntN("MT_2")}
            Dim h As TimeSpan
            If Not TimeSpan.TryParse(l.Txt("HEURE"), CultureInfo.InvariantCulture, h) Then h = New TimeSpan(20, 0, 0)
            r.Heure = h
            If Not r.SalId.HasValue Then
                Dim eqh = If(r.GeqH, r.Geq1)
                If Equipes.ContainsKey(eqh) Then r.SalId = SalleDuClub(Equipes(eqh).Ent("STR_ID"))
            End If
            Dim sp As (Integer, Integer) = Nothing
            If scoresPousses IsNot Nothing AndAlso scoresPousses.TryGetValue(r.Code, sp) Then
                r.Score1 = sp.Item1 : r.Score2 = sp.Item2
            End If
            Rencontres.Add(r)
        Next
    End Sub

    Public Function Param(cle As String, defaut As String) As String
        For Each l In D.Table("parametres")
            If String.Equals(l.Txt("CLE"), cle, StringComparison.OrdinalIgnoreCase) Then
                Return If(l.Txt("VALEUR") = "", defaut, l.Txt("VALEUR"))
            End If
        Next
        Return defaut
    End Function

    Private Shared Function Codes(s As String) As HashSet(Of Integer)
        Dim h As New HashSet(Of Integer)
        For Each p In s.Split(","c)
            Dim n As Integer
            If Integer.TryParse(p.Trim(), n) Then h.Add(n)
        Next
        Return h
    End Function

    ''' <summary>The reference day moved by an offset in days.</summary>
    Public Function Jour(decalage As Integer) As Date
        Return DateRef.AddDays(decalage)
    End Function

    ''' <summary>
    ''' A day given as an offset from the reference day ("0", "-3"), or as "S&lt;weeks&gt;:&lt;day&gt;": that weekday
    ''' (LU MA ME JE VE SA DI) of the week so many weeks from the reference day's week.
    ''' </summary>
    Public Function DateDe(spec As String) As Date
        spec = spec.Trim().ToUpperInvariant()
        If spec.StartsWith("S") AndAlso spec.Contains(":"c) Then
            Dim p = spec.Substring(1).Split(":"c)
            Return LundiDe(DateRef).AddDays(7 * CInt(p(0)) + Array.IndexOf({"LU", "MA", "ME", "JE", "VE", "SA", "DI"}, p(1)))
        End If
        Return Jour(CInt(Val(spec)))
    End Function

    Public Shared Function LundiDe(d As Date) As Date
        Return d.Date.AddDays(-((CInt(d.DayOfWeek) + 6) Mod 7))
    End Function

    ''' <summary>An offset column as a date, or Nothing when empty.</summary>
    Public Function JourN(l As Ligne, col As String) As Date?
        Dim n = l.EntN(col)
        If n.HasValue Then Return Jour(n.Value)
        Return Nothing
    End Function

    Public Function SalleDuClub(strId As Integer) As Integer?
        For Each s In Salles
            If s.Ent("STR_ID") = strId Then Return s.Ent("SAL_ID")
        Next
        Return Nothing
    End Function

    ' ----- structures -----

    Public Function TypeStructure(strId As Integer) As Integer
        If Structures.ContainsKey(strId) Then Return Structures(strId).Ent("TYS_ID")
        Return 0
    End Function

    Public Function StrNum(strId As Integer) As String
        If Structures.ContainsKey(strId) Then Return Structures(strId).Txt("STR_NUM")
        Return "0000000"
    End Function

    ''' <summary>The clubs a structure stands for: itself, the clubs of a committee or league, or every club.</summary>
    Public Function ClubsSous(strId As Integer) As HashSet(Of Integer)
        Dim res As New HashSet(Of Integer)
        Dim typ = TypeStructure(strId)
        For Each kv In Structures
            If kv.Value.Ent("TYS_ID") <> 4 Then Continue For
            Select Case typ
                Case 1 : res.Add(kv.Key)
                Case 2 : If kv.Value.Ent("STR_LIGUE") = strId Then res.Add(kv.Key)
                Case 3 : If kv.Value.Ent("STR_COMITE") = strId Then res.Add(kv.Key)
                Case 4 : If kv.Key = strId Then res.Add(kv.Key)
            End Select
        Next
        Return res
    End Function

    ''' <summary>True when structure 'haut' is 'bas' or one of its parents (the federation is everyone's parent).</summary>
    Public Function Couvre(haut As Integer, bas As Integer) As Boolean
        If haut = bas Then Return True
        If Not Structures.ContainsKey(haut) OrElse Not Structures.ContainsKey(bas) Then Return False
        Dim b = Structures(bas)
        Select Case TypeStructure(haut)
            Case 1 : Return True
            Case 2 : Return b.Ent("STR_LIGUE") = haut
            Case 3 : Return b.Ent("STR_COMITE") = haut
        End Select
        Return False
    End Function

    ' ----- licences -----

    Public Function IndId(licId As Integer) As Integer?
        If Licences.ContainsKey(licId) Then Return Licences(licId).Ent("IND_ID")
        Return Nothing
    End Function

    Public Function NumLicence(l As Ligne) As String
        Return StrNum(l.Ent("STR_ID")) & (l.Ent("IND_ID") Mod 1000000).ToString("000000")
    End Function

    Public Function QualitesDe(l As Ligne) As HashSet(Of Integer)
        Return Codes(l.Txt("QUALITE"))
    End Function

    Public Function EstJoueur(l As Ligne) As Boolean
        Return QualitesDe(l).Overlaps(CodesJoueur)
    End Function

    Public Function EstOfficiel(l As Ligne) As Boolean
        Return QualitesDe(l).Overlaps(CodesOfficiel)
    End Function

    Public Function Age(l As Ligne) As Integer
        ' The program counts ages as the season's year (2004 + DS_ID) minus the year of birth.
        Return 2004 + Saison - Naissance(l).Year
    End Function

    Public Function Naissance(l As Ligne) As Date
        Dim d As Date
        Date.TryParseExact(l.Txt("NAISSANCE"), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, d)
        Return d
    End Function

    Public Function LicencesDesClubs(clubs As IEnumerable(Of Integer)) As List(Of Ligne)
        Dim h = New HashSet(Of Integer)(clubs)
        Return Licences.Values.Where(Function(l) h.Contains(l.Ent("STR_ID"))).OrderBy(Function(l) l.Ent("LIC_ID")).ToList()
    End Function

    ''' <summary>True when the licensee is under suspension on that day.</summary>
    Public Function Suspendu(licId As Integer, jourMatch As Date) As Boolean
        For Each s In D.Table("sanctions")
            If s.Ent("LIC_ID") <> licId Then Continue For
            Dim deb = JourN(s, "DEBUT")
            Dim fin = JourN(s, "FIN")
            If deb.HasValue AndAlso deb.Value <= jourMatch AndAlso (Not fin.HasValue OrElse fin.Value >= jourMatch) Then Return True
        Next
        Return False
    End Function

    ' ----- competitions -----

    Public Function EstBeach(grpId As Integer) As Boolean
        Return Pools.ContainsKey(grpId) AndAlso Pools(grpId).Txt("DISCIPLINE").ToUpperInvariant() = "BEACH"
    End Function

    ''' <summary>Clubs tied by a convention to one of these clubs (both ways).</summary>
    Public Function Partenaires(clubs As HashSet(Of Integer)) As HashSet(Of Integer)
        Dim res As New HashSet(Of Integer)
        For Each c In D.Table("conventions")
            If clubs.Contains(c.Ent("STR_MASTER")) Then res.Add(c.Ent("STR_CONV"))
            If clubs.Contains(c.Ent("STR_CONV")) Then res.Add(c.Ent("STR_MASTER"))
        Next
        res.ExceptWith(clubs)
        Return res
    End Function

    ''' <summary>The pools a structure takes part in: those with a team of its clubs, or that it organises.</summary>
    Public Function PoolsDe(strId As Integer) As List(Of Integer)
        Dim clubs = ClubsSous(strId)
        Dim res As New SortedSet(Of Integer)
        For Each e In Equipes.Values
            If clubs.Contains(e.Ent("STR_ID")) Then res.Add(e.Ent("GRP_ID"))
        Next
        For Each p In Pools.Values
            If p.Ent("STR_ORG") = strId Then res.Add(p.Ent("GRP_ID"))
        Next
        Return res.ToList()
    End Function

    Public Function EquipesDe(pools As IEnumerable(Of Integer)) As List(Of Ligne)
        Dim h = New HashSet(Of Integer)(pools)
        Return Equipes.Values.Where(Function(e) h.Contains(e.Ent("GRP_ID"))).OrderBy(Function(e) e.Ent("GEQ_ID")).ToList()
    End Function

    Public Function RencontresDe(pools As IEnumerable(Of Integer)) As List(Of Rencontre)
        Dim h = New HashSet(Of Integer)(pools)
        Return Rencontres.Where(Function(r) h.Contains(r.GrpId)).OrderBy(Function(r) r.ConId).ToList()
    End Function

    Public Function RencontreParCode(code As String) As Rencontre
        Return Rencontres.FirstOrDefault(Function(r) r.Code = code.Trim().ToUpperInvariant())
    End Function

    ''' <summary>
    ''' The players of a team for a match: licensees of the team's club (and of its convention's clubs
    ''' for the players the convention names) who are qualified players of the pool's sex and ages and
    ''' not suspended that day, at most the pool's number of players.
    ''' </summary>
    Public Function Joueurs(geqId As Integer, jourMatch As Date) As List(Of Ligne)
        Dim eq = Equipes(geqId)
        Dim pool = Pools(eq.Ent("GRP_ID"))
        Dim sexe = pool.Ent("COM_SEXE")
        Dim cand = LicencesDesClubs({eq.Ent("STR_ID")})
        Dim cp = eq.EntN("CP_ID")
        If cp.HasValue Then
            For Each jc In D.Table("joueurs_conventions")
                If jc.Ent("CP_ID") = cp.Value AndAlso jc.Txt("JOU_OFF") = "J" AndAlso Licences.ContainsKey(jc.Ent("LIC_ID")) Then cand.Add(Licences(jc.Ent("LIC_ID")))
            Next
        End If
        Return cand.Where(Function(l) EstJoueur(l) AndAlso l.Txt("ETAT") = "QUALIFIE" AndAlso (sexe = 0 OrElse l.Ent("SEXE") = sexe) _
                               AndAlso Age(l) >= pool.Ent("AGE_MIN") AndAlso Age(l) <= pool.Ent("AGE_MAX", 99) _
                               AndAlso Not Suspendu(l.Ent("LIC_ID"), jourMatch)) _
                   .Take(Math.Max(1, pool.Ent("NB_JOUEURS", 14))).ToList()
    End Function

    ''' <summary>The team officials of a team: qualified officials of its club who are not players, at most the pool's number.</summary>
    Public Function Officiels(geqId As Integer) As List(Of Ligne)
        Dim eq = Equipes(geqId)
        Dim pool = Pools(eq.Ent("GRP_ID"))
        Return LicencesDesClubs({eq.Ent("STR_ID")}).Where(Function(l) EstOfficiel(l) AndAlso Not EstJoueur(l) AndAlso l.Txt("ETAT") = "QUALIFIE") _
            .Take(Math.Max(1, pool.Ent("NB_OFFICIELS", 4))).ToList()
    End Function

    ''' <summary>The club's table official (officiels_table), if it has one.</summary>
    Public Function OfficielTableDuClub(strId As Integer) As Ligne
        For Each o In D.Table("officiels_table")
            Dim licId = o.Ent("LIC_ID")
            If Licences.ContainsKey(licId) AndAlso Licences(licId).Ent("STR_ID") = strId Then Return Licences(licId)
        Next
        Return Nothing
    End Function
End Class
