
' Loads match records from the conclusions table of an OleDb database and turns them into conc
' objects kept in a cache, or into display lines for one structure. The cache is two parallel
' arrays: bl holds the objects and listeid holds their CON_ID values at the same indexes. init
' fills or extends the cache for a structure. chercheID looks up the cache and, on a miss, calls
' litBaseId, which reads one record and appends it. Both loaders resolve related teams, officials,
' rooms, days and championships through the DataG set by dataRef, so dataRef must be called before
' them. ListeDesRenc only builds strings and never touches the cache.
Imports System.Linq
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports OleDb
Imports System.Exception
Imports Newtonsoft

Imports System.Management

Namespace selrivan
''' <summary>
''' One instance holds a single cache: init with Add False discards what was loaded before, while
''' init with Add True and litBaseId only append to it.
''' </summary>
Public Class listeConc
    ''' <summary>
    ''' Source of every lookup table used while building a conc; it stays Nothing until dataRef is
    ''' called.
    ''' </summary>
    Dim data As DataG
    ''' <summary>
    ''' Cached matches; each index must stay aligned with the same index in listeid, because
    ''' chercheID turns a position found in listeid into a position in bl.
    ''' </summary>
    Public bl(-1) As conc
    ''' <summary>
    ''' CON_ID of each cached match, kept at the same index as its object in bl so Array.IndexOf can
    ''' stand in for a keyed lookup.
    ''' </summary>
    Public listeid() As Integer
    Public Sub New()
        ' Both arrays start as empty arrays rather than Nothing, so Count, IndexOf and ReDim
        ' Preserve work on them before anything is loaded.
        ReDim bl(-1)
        ReDim listeid(-1)
    End Sub

    ''' <summary>
    ''' Stores the reference only; the lookups in init and litBaseId read data.listearbitre,
    ''' listelicencie, listechamp, listejournee, listesalle and listeequipe from it when they run.
    ''' </summary>
    Public Sub dataRef(ByRef dataClass As DataG)
        data = dataClass
    End Sub
    ''' <summary>
    ''' Returns the cached conc for CON_ID, loading it from the database on the first request;
    ''' repeated calls for the same ID then find it in listeid and skip the query.
    ''' </summary>
    Public Function chercheID(ByVal CON_ID As Integer) As conc
        ' Guards against listeid having been set to Nothing; in that case no lookup or load
        ' happens and Nothing is returned.
        If IsArray(listeid) Then
            ' Yields the first matching position, or -1 when the ID is not cached; that position
            ' is reused directly as the index into bl.
            Dim index = Array.IndexOf(listeid, CON_ID)
            If index >= 0 Then
                chercheID = bl(index)
            Else
                ' litBaseId appends the record to bl and listeid and returns it, or returns
                ' Nothing if the ID is not in the table or the query fails.
                chercheID = litBaseId(CON_ID)
            End If
        Else
            chercheID = Nothing
        End If

    End Function


    ''liste des rencontre d'une equipe 
    ''structID: ID de l'equipe 
    ''dateR : date pour laquelle on cherche les rencontres
    ''pas de date, toutes les rencontres

    Function ListeDesRenc(ByVal STR_ID As Integer, Optional ByVal dateR As Date = Nothing) As String()
        ' Builds one display line per match involving structure STR_ID, optionally on one date.
        ' Matches whose host structure is STR_ID come first, then all the others, each group
        ' sorted on its own. If the query fails the error is reported and whatever was built so
        ' far, often an empty array, is returned.
        Dim a As New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim rw As DataRow

        Dim ligne As String = ""
        Dim ListeConc(-1) As String
        Dim ListeConcrec(-1) As String
        Dim ListeConcvis(-1) As String


        'filtre 
        Dim sqlcom As String
        ' Stays empty unless a date is given; a Date left at Nothing equals its minimum value, so
        ' the default means every date. The date is written as an Access-style #yyyy-MM-dd#
        ' literal and appended to each of the three WHERE clauses.
        Dim filtre As String = ""

        Dim struc_idrec As Integer
        Dim struc_idvis As Integer
        Dim strec As String
        Dim svis As String
        'Date de la rencontre 
        If dateR <> Nothing Then filtre &= " AND con.CON_DATE_RENC=#" & dateR.ToString("yyyy-MM-dd") & "#"

        ' Called before the Try, so a failure to open the connection is not caught by this
        ' method's error handler.
        ConnecteBase("")

        ' on remonte seulement si les indentifiants sont présents 
        Try

            ' Three SELECTs joined by UNION, each finding the matches where STR_ID owns the team
            ' in one role: GEQ_ID_1 (rec), GEQ_ID_2 (vis) or GEQ_ID_H (heb). UNION drops identical
            ' rows, so a match reached through two roles, for example rec and heb, is listed once.
            ' In the third branch the heb team is joined with INNER JOIN, so it only yields
            ' matches that have a host team set.
            sqlcom = "SELECT  con.CON_ID,con.CON_DATE_RENC, con.CON_HEURE_RENC,geqrec.GEQ_NOM as nom_rec,strrec.STR_ID as StrId_rec,strvis.STR_ID as StrId_vis,strheb.STR_ID as StrId_heb, geqvis.GEQ_NOM as nom_vis,chpt.GRP_NOM ,con.FEM_ID, con.CON_CODE_RENC, con.ALLER,con.GRE_INDIC_INV_A,con.GRE_INDIC_INV_R  " &
                    "FROM  ((((((((equipes_champ AS geqrec INNER JOIN championnats AS chp ON geqrec.GRP_ID = chp.GRP_ID) " &
                    " INNER JOIN structures AS strrec ON geqrec.STR_ID = strrec.STR_ID) " &
                    " INNER JOIN conclusions AS con ON geqrec.GEQ_ID = con.GEQ_ID_1) " &
                    " INNER JOIN championnats AS chpt ON con.GRP_ID = chpt.GRP_ID) " &
                    " INNER JOIN equipes_champ AS geqvis ON con.GEQ_ID_2 = geqvis.GEQ_ID)" &
                    " INNER JOIN structures AS strvis ON geqvis.STR_ID = strvis.STR_ID)" &
                    " LEFT JOIN equipes_champ AS geqheb ON con.GEQ_ID_H = geqheb.GEQ_ID) " &
                    " LEFT JOIN structures AS strheb ON geqheb.STR_ID = strheb.STR_ID) " &
                    " WHERE geqrec.STR_ID=" & STR_ID & filtre & " " &
                    " UNION SELECT  con.CON_ID,con.CON_DATE_RENC, con.CON_HEURE_RENC,geqrec.GEQ_NOM as nom_rec,strrec.STR_ID as StrId_rec,strvis.STR_ID as StrId_vis,strheb.STR_ID as StrId_heb, geqvis.GEQ_NOM as nom_vis,chpt.GRP_NOM ,con.FEM_ID, con.CON_CODE_RENC, con.ALLER,con.GRE_INDIC_INV_A,con.GRE_INDIC_INV_R  " &
                    "  FROM  ((((((((equipes_champ AS geqvis INNER JOIN championnats AS chp ON geqvis.GRP_ID = chp.GRP_ID) " &
                    " INNER JOIN structures AS strvis ON geqvis.STR_ID = strvis.STR_ID) " &
                    " INNER JOIN conclusions AS con ON geqvis.GEQ_ID = con.GEQ_ID_2) " &
                    " INNER JOIN championnats AS chpt ON con.GRP_ID = chpt.GRP_ID) " &
                    " INNER JOIN equipes_champ AS geqrec ON con.GEQ_ID_1 = geqrec.GEQ_ID)" &
                    " INNER JOIN structures AS strrec ON geqrec.STR_ID = strrec.STR_ID)" &
                    " LEFT JOIN equipes_champ AS geqheb ON con.GEQ_ID_H = geqheb.GEQ_ID) " &
                    " LEFT JOIN structures AS strheb ON geqheb.STR_ID = strheb.STR_ID) " &
                    " WHERE geqvis.STR_ID=" & STR_ID & filtre & " " &
                    " UNION SELECT  con.CON_ID,con.CON_DATE_RENC, con.CON_HEURE_RENC,geqrec.GEQ_NOM as nom_rec,strrec.STR_ID as StrId_rec,strvis.STR_ID as StrId_vis,strheb.STR_ID as StrId_heb, geqvis.GEQ_NOM as nom_vis,chpt.GRP_NOM ,con.FEM_ID, con.CON_CODE_RENC, con.ALLER,con.GRE_INDIC_INV_A,con.GRE_INDIC_INV_R  " &
                    "  FROM  ((((((((equipes_champ AS geqheb INNER JOIN championnats AS chp ON geqheb.GRP_ID = chp.GRP_ID) " &
                    " INNER JOIN structures AS strheb ON geqheb.STR_ID = strheb.STR_ID) " &
                    " INNER JOIN conclusions AS con ON geqheb.GEQ_ID = con.GEQ_ID_H) " &
                    " INNER JOIN championnats AS chpt ON con.GRP_ID = chpt.GRP_ID) " &
                    " INNER JOIN equipes_champ AS geqrec ON con.GEQ_ID_1 = geqrec.GEQ_ID) " &
                    " INNER JOIN equipes_champ AS geqvis ON con.GEQ_ID_2 = geqvis.GEQ_ID)" &
                    " INNER JOIN structures AS strrec ON geqrec.STR_ID = strrec.STR_ID)" &
                    "INNER JOIN structures AS strvis ON geqvis.STR_ID = strvis.STR_ID) WHERE geqheb.STR_ID=" & STR_ID & filtre & ""

            a.SelectCommand = New OleDbCommand(sqlcom, connex)
            a.Fill(ds)

            For Each rw In ds.Tables(0).Rows


                Dim rowinfo As Object = rw
                Dim CodeRenc As String = ""

                ' A missing code becomes an empty string so the concatenation at the end of the
                ' line does not fail on DBNull.
                If Not IsDBNull(rowinfo("CON_CODE_RENC")) Then
                    CodeRenc = rowinfo("CON_CODE_RENC")
                Else
                    CodeRenc = ""
                End If
                Dim aller As Boolean = False
                If Not IsDBNull(rw("ALLER")) Then
                    aller = rowinfo("ALLER") = 1
                End If

                Dim inverse As Boolean = False
                If Not IsDBNull(rw("GRE_INDIC_INV_A")) Then
                    inverse = rw("GRE_INDIC_INV_A") = 1
                End If


                Dim struc_id As Integer = 0
                ' These columns are read without a DBNull check; every branch joins both teams and
                ' their structures with INNER JOIN, so a returned row always has them.
                struc_idrec = rowinfo("StrId_rec")
                strec = rowinfo("nom_rec")
                struc_idvis = rowinfo("StrId_vis")
                svis = rowinfo("nom_vis")

                ' Picks the structure that decides the group: the heb structure when the match has
                ' a host team, otherwise the rec structure. For example, with STR_ID 12, rec
                ' structure 12 and heb structure 30, the match goes to the second group even
                ' though 12 is rec.
                If Not IsDBNull(rw("StrId_heb")) Then
                    struc_id = rowinfo("StrId_heb")

                Else
                    struc_id = struc_idrec
                End If


                ' Line layout is time|CON_ID| :  rec - vis (group) |code. For example, 14:30, ID
                ' 57, teams A and B, group G and code X give "14h30|57| :  A - B (G) |X". The
                ' leading time is what the later sort mostly orders by.
                ligne = ""
                If Not IsDBNull(rowinfo("CON_HEURE_RENC")) Then
                    If IsDate(rowinfo("CON_HEURE_RENC")) = True Then
                        ' The backslash makes the h a literal, so 09:05 becomes "09h05"; a value
                        ' that is not a valid date leaves the time part empty.
                        ligne &= CDate(rowinfo("CON_HEURE_RENC")).ToString("HH\hmm")

                    End If
                End If

                ligne &= "|"

                If Not IsDBNull(rowinfo("CON_ID")) Then
                    ligne &= rowinfo("CON_ID")
                End If
                ligne &= "|"
                ligne &= " :  "
                ligne &= strec & " - " & svis & " (" & rowinfo("GRP_NOM") & ")" & " |" & CodeRenc
                If Not IsNothing(struc_id) Then
                    ' The first group holds matches hosted by STR_ID itself; every other match,
                    ' whatever role STR_ID plays in it, goes to the second group.
                    If struc_id = STR_ID Then
                        ' Uses the current Count as the new upper bound, which adds one slot at
                        ' the end; the next line fills that slot.
                        ReDim Preserve ListeConcrec(ListeConcrec.Count)
                        ListeConcrec(ListeConcrec.Count - 1) = ligne
                    Else
                        ReDim Preserve ListeConcvis(ListeConcvis.Count)
                        ListeConcvis(ListeConcvis.Count - 1) = ligne
                    End If
                End If
            Next

            ' Each group is sorted on the whole line string, then the first group is copied into
            ' the result ahead of the second, so a hosted match always comes before a non-hosted
            ' one regardless of time.
            Array.Sort(ListeConcrec)
            For Each s In ListeConcrec
                ReDim Preserve ListeConc(ListeConc.Count)
                ListeConc(ListeConc.Count - 1) = s
            Next

            Array.Sort(ListeConcvis)
            For Each s In ListeConcvis
                ReDim Preserve ListeConc(ListeConc.Count)
                ListeConc(ListeConc.Count - 1) = s
            Next
        Catch ex As Exception
            ' The message carries the structure ID and the filter text, which shows which date was
            ' being queried.
            traiterreur(False, "erreur listeconc.ListeDesRenc " & STR_ID & vbCrLf & filtre & vbCrLf & ex.Message, True)
        End Try
        ' The connection opened by ConnecteBase is not closed here; only the DataSet is released.
        ds.Dispose()
        Return ListeConc

    End Function


    '
    ' charge les renc d'une structure indTot true charge toutes les renc de la structures
    'false charge celles qui sont demandées 
    '
    Sub init(ByVal STR_ID As Integer, Optional ByVal dateR As Date = Nothing, Optional ByVal champ As Champ = Nothing, Optional ByVal Add As Boolean = False)
        ' Loads the matches of structure STR_ID into bl and listeid as conc objects, optionally
        ' limited to one date and one championship. With Add False the cache is replaced; with Add
        ' True the new rows are appended after the existing ones. The cache is not checked for IDs
        ' that are already loaded, so appending can store a match twice. dataRef must have been
        ' called first, because every row is resolved through data.
        Dim a As New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim rw As DataRow
        Dim nb As Long
        Dim j As Integer
        ' Both conditions are ANDed onto each of the three WHERE clauses; the championship filter
        ' is applied to chp, which is the championship of the team used as the anchor in each
        ' branch.
        Dim filtre As String = ""

        'champ Demandé, on le traite à part : affecte les rencontre du champ
        If IsNothing(champ) = False Then filtre = " AND chp.GRP_ID=" & champ.GRP_ID

        ' filtre sur la date demandee 

        If dateR <> Nothing Then filtre &= " AND con.CON_DATE_RENC=#" & dateR.ToString("yyyy-MM-dd") & "#"


        ' on remonte seulement si les indentifiants sont présents 
        ConnecteBase("")
        Try
            ' Same three-role UNION as ListeDesRenc, but it returns IDs for the teams, officials,
            ' room and day instead of names, so each conc can be linked to objects already loaded
            ' in data.
            Dim sqlcom As String = "SELECT con.GRP_ID,con.CON_ID, con.REN_ID, con.JSP_ID, con.CON_DATE_RENC, con.CON_HEURE_RENC,geqrec.GEQ_ID as GEQ_ID_rec, geqvis.GEQ_ID as GEQ_ID_vis,geqheb.GEQ_ID as GEQ_ID_heb, con.CON_ARB1_ID, con.CON_ARB2_ID, con.CON_DELEGUE_ID, con.CON_SECRETAIRE_ID, con.CON_CHRONO_ID, con.CON_SUIVEUR_ID, con.FEM_ID, con.CON_CODE_RENC,NULL AS CON_ACCOMPAGNATEUR_ID,NULL AS CON_ACCOMPAGNATEUR_EA_ID,NULL AS CON_DELEGUE_OFF_ID, con.CON_STATUT,con.SAL_ID, con.CON_TUTEUR_ID,con.ALLER,con.GRE_INDIC_INV_A,con.GRE_INDIC_INV_R  " &
                " FROM  (((((equipes_champ AS geqrec INNER JOIN championnats AS chp ON geqrec.GRP_ID = chp.GRP_ID) " &
                "  INNER JOIN structures AS strrec ON geqrec.STR_ID = strrec.STR_ID) " &
                "  INNER JOIN conclusions AS con ON geqrec.GEQ_ID = con.GEQ_ID_1) " &
                " INNER JOIN equipes_champ AS geqvis ON con.GEQ_ID_2 = geqvis.GEQ_ID)" &
                " INNER JOIN structures AS strvis ON geqvis.STR_ID = strvis.STR_ID)" &
                " LEFT JOIN equipes_champ AS geqheb ON con.GEQ_ID_H = geqheb.GEQ_ID " &
                " WHERE geqrec.STR_ID=" & STR_ID & filtre &
                " UNION SELECT con.GRP_ID,con.CON_ID, con.REN_ID, con.JSP_ID, con.CON_DATE_RENC, con.CON_HEURE_RENC,geqrec.GEQ_ID as GEQ_ID_rec, " &
                " geqvis.GEQ_ID as GEQ_ID_vis,geqheb.GEQ_ID as GEQ_ID_heb, " & _
                " con.CON_ARB1_ID, con.CON_ARB2_ID, con.CON_DELEGUE_ID,con.CON_SECRETAIRE_ID, " & _
                " con.CON_CHRONO_ID, con.CON_SUIVEUR_ID, con.FEM_ID, con.CON_CODE_RENC,NULL AS CON_ACCOMPAGNATEUR_ID,NULL AS CON_ACCOMPAGNATEUR_EA_ID, " & _
                "NULL AS CON_DELEGUE_OFF_ID, con.CON_STATUT,con.SAL_ID, con.CON_TUTEUR_ID,con.ALLER,con.GRE_INDIC_INV_A,con.GRE_INDIC_INV_R  " &
                " FROM  (((((equipes_champ AS geqvis INNER JOIN championnats AS chp ON geqvis.GRP_ID = chp.GRP_ID) " &
                "  INNER JOIN structures AS strvis ON geqvis.STR_ID = strvis.STR_ID) " &
                "  INNER JOIN conclusions AS con ON geqvis.GEQ_ID = con.GEQ_ID_2) " &
                " INNER JOIN equipes_champ AS geqrec ON con.GEQ_ID_1 = geqrec.GEQ_ID)" &
                " INNER JOIN structures AS strrec ON geqrec.STR_ID = strrec.STR_ID) " &
                " LEFT JOIN equipes_champ AS geqheb ON con.GEQ_ID_H = geqheb.GEQ_ID" &
                " WHERE geqvis.STR_ID=" & STR_ID & filtre &
                " UNION SELECT con.GRP_ID,con.CON_ID, con.REN_ID, con.JSP_ID, con.CON_DATE_RENC, con.CON_HEURE_RENC, geqrec.GEQ_ID as GEQ_ID_rec, " &
                " geqvis.GEQ_ID as GEQ_ID_vis,geqheb.GEQ_ID as GEQ_ID_heb, " &
                " con.CON_ARB1_ID, con.CON_ARB2_ID, con.CON_DELEGUE_ID, con.CON_SECRETAIRE_ID," &
                " con.CON_CHRONO_ID, con.CON_SUIVEUR_ID, con.FEM_ID, con.CON_CODE_RENC,NULL AS CON_ACCOMPAGNATEUR_ID,NULL AS CON_ACCOMPAGNATEUR_EA_ID," &
                " NULL AS CON_DELEGUE_OFF_ID, con.CON_STATUT,con.SAL_ID, con.CON_TUTEUR_ID,con.ALLER,con.GRE_INDIC_INV_A,con.GRE_INDIC_INV_R  " &
                " FROM  (((((equipes_champ AS geqheb INNER JOIN championnats AS chp ON geqheb.GRP_ID = chp.GRP_ID) " &
                "  INNER JOIN structures AS strheb ON geqheb.STR_ID = strheb.STR_ID) " &
                "  INNER JOIN conclusions AS con ON geqheb.GEQ_ID = con.GEQ_ID_H) " &
                " INNER JOIN equipes_champ AS geqrec ON con.GEQ_ID_1 = geqrec.GEQ_ID) " &
                " INNER JOIN equipes_champ AS geqvis ON con.GEQ_ID_2 = geqvis.GEQ_ID)" &
                " INNER JOIN structures AS strrec ON geqrec.STR_ID = strrec.STR_ID" &
                " WHERE geqheb.STR_ID=" & STR_ID & filtre

            a.SelectCommand = New OleDbCommand(sqlcom, connex)
            a.Fill(ds)

            ' Lets the size arithmetic below use Count even if bl was set to Nothing from outside.
            If IsNothing(bl) Then ReDim bl(-1)

            ' Appending: with 3 cached matches and 2 new rows, nb = 3 + 2 - 1 = 4, both arrays
            ' grow to 5 slots and writing starts at j = 3. Both arrays are resized together to
            ' keep their indexes aligned.
            If Add = True Then
                nb = bl.Count + ds.Tables(0).Rows.Count - 1
                j = bl.Count
                ReDim Preserve bl(nb)
                ReDim Preserve listeid(nb)
            Else
                ' Replacing: the arrays are recreated with exactly one slot per row, and zero rows
                ' gives empty arrays, so the old cache is dropped.
                nb = ds.Tables(0).Rows.Count - 1
                j = 0
                ReDim bl(nb)
                ReDim listeid(nb)
            End If


            ' j advances once per row, so row k lands in slot start + k of both arrays.
            For Each rw In ds.Tables(0).Rows


                ' Written before the object is built, so the ID and its object share index j.
                listeid(j) = rw("CON_ID")


                bl(j) = New conc
                With bl(j)
                    .CON_ID = rw("CON_ID")

                    If Not IsDBNull(rw("FEM_ID")) Then
                        ' The sheet gets the match ID and a reference back to this conc, giving a
                        ' two-way link between the match and its sheet.
                        .feuille = New feuille(.CON_ID)
                        .feuille.FEM_ID = rw("FEM_ID")
                        .feuille.conclusion = bl(j)
                    End If
                    If Not IsDBNull(rw("REN_ID")) Then
                        .REN_ID = rw("REN_ID")
                    End If
                    .coderenc = rw("CON_CODE_RENC")


                    '' 2024 arbitres

                    If Not IsDBNull(rw("CON_ARB1_ID")) Then
                        .ArbDes1 = New arb
                        .ArbDes1 = data.listearbitre.chercheID(rw("CON_ARB1_ID"))
                    End If

                    If Not IsDBNull(rw("CON_ARB2_ID")) Then
                        .ArbDes2 = New arb
                        .ArbDes2 = data.listearbitre.chercheID(rw("CON_ARB2_ID"))
                    End If


                    If Not IsDBNull(rw("CON_CHRONO_ID")) Then
                        .ChroDes = New lic
                        .ChroDes = data.listelicencie.chercheID(rw("CON_CHRONO_ID"))
                    End If
                    If Not IsDBNull(rw("CON_DATE_RENC")) Then
                        .dateRenc = rw("CON_DATE_RENC")
                    End If
                    If Not IsDBNull(rw("CON_HEURE_RENC")) Then
                        .HeureRenc = rw("CON_HEURE_RENC")
                    End If
                    If Not IsDBNull(rw("CON_DELEGUE_ID")) Then
                        .DelDes = New lic
                        .DelDes = data.listelicencie.chercheID(rw("CON_DELEGUE_ID"))
                    End If

                    ' Resolved on every row without a DBNull check, since GRP_ID is the column
                    ' that joins the match to its championship.
                    .champ = data.listechamp.chercheID(rw("GRP_ID"))
                    If Not IsDBNull(rw("JSP_ID")) Then
                        .Journee = New jsp
                        .Journee = data.listejournee.chercheID(rw("JSP_ID"))
                    End If
                    ' After this block salle is never Nothing: a room ID that cannot be found in
                    ' listesalle still gets a new salle that carries only its SAL_ID.
                    .salle = New salle
                    If Not IsDBNull(rw("SAL_ID")) Then
                        .salle = data.listesalle.chercheID(rw("SAL_ID"))
                        If IsNothing(.salle) Then
                            .salle = New salle
                            .salle.SAL_ID = rw("SAL_ID")
                        End If
                    End If

                    If Not IsDBNull(rw("CON_SECRETAIRE_ID")) Then
                        .SecDes = New lic
                        .SecDes = data.listelicencie.chercheID(rw("CON_SECRETAIRE_ID"))
                    End If
                    If Not IsDBNull(rw("CON_STATUT")) Then
                        .statut = rw("CON_STATUT")
                    End If

                    '''' mod 2024  suiveur deviens arbitre '
                    If Not IsDBNull(rw("CON_SUIVEUR_ID")) Then
                        .SuiveurDes = New lic
                        ' The follower is first looked up as a licence holder by individual ID; if
                        ' none is found, the same ID is tried as a referee and that referee's
                        ' licence is used. If both lookups fail, SuiveurDes is left as the result
                        ' of the failed lookup.
                        .SuiveurDes = data.listelicencie.chercheIND_ID(rw("CON_SUIVEUR_ID"))
                        ' contournement si con_suiveur n'est pas un licencié
                        If IsNothing(.SuiveurDes) Then
                            Dim ar As arb
                            ar = data.listearbitre.chercheID(rw("CON_SUIVEUR_ID"))
                            If Not IsNothing(ar) Then .SuiveurDes = ar.lic

                        End If

                    End If

                    If Not IsDBNull(rw("CON_ACCOMPAGNATEUR_ID")) Then
                        .AccompagnateurDes = New lic
                        .AccompagnateurDes = data.listelicencie.chercheIND_ID(rw("CON_ACCOMPAGNATEUR_ID"))

                    End If
                    If Not IsDBNull(rw("CON_ACCOMPAGNATEUR_EA_ID")) Then
                        .AccompagnateurEADes = New lic
                        .AccompagnateurEADes = data.listelicencie.chercheIND_ID(rw("CON_ACCOMPAGNATEUR_EA_ID"))

                    End If

                    If Not IsDBNull(rw("CON_DELEGUE_OFF_ID")) Then
                        .DelOffDes = New lic
                        .DelOffDes = data.listelicencie.chercheIND_ID(rw("CON_DELEGUE_OFF_ID"))
                    End If

                    If Not IsDBNull(rw("CON_TUTEUR_ID")) Then
                        .tuteurDes = New lic
                        .tuteurDes = data.listelicencie.chercheIND_ID(rw("CON_TUTEUR_ID"))
                    End If

                    If Not IsDBNull(rw("ALLER")) Then
                        ' Only the value 1 gives True; any other non-null value gives False, and
                        ' DBNull leaves the field as it was.
                        .aller = rw("ALLER") = 1
                    End If
                    .inverse = False
                    ' Reset to False first so that a DBNull flag cannot leave a value set earlier
                    ' on this object.
                    If Not IsDBNull(rw("GRE_INDIC_INV_A")) Then
                        .inverse = rw("GRE_INDIC_INV_A") = 1
                    End If

                    .EqRec = New equipe
                    .EqVis = New equipe
                    .EqRec = data.listeequipe.chercheID(rw("GEQ_ID_rec"))
                    .EqVis = data.listeequipe.chercheID(rw("GEQ_ID_vis"))
                    ' Without a host team the rec team is used as the host, which matches the
                    ' grouping rule used in ListeDesRenc.
                    If Not IsDBNull(rw("GEQ_ID_heb")) Then
                        .EqHeb = data.listeequipe.chercheID(rw("GEQ_ID_heb"))

                    Else
                        .EqHeb = .EqRec
                    End If
                End With
                '
                'completer  les infos des equipes
                'structure
                bl(j).InitClubRencontre()

                'au suivant
                j = j + 1
            Next
        Catch ex As Exception
            ' The error is reported and the method returns. Arrays that were already resized keep
            ' their new size, and slots not reached stay Nothing.
            traiterreur(False, "erreur listeconc.init " & STR_ID & vbCrLf & filtre & vbCrLf & ex.Message, True)
        End Try

        ' The DataSet is released on both the success and the error path; the connection is left
        ' open.
        ds.Dispose()
    End Sub

    '
    ' chargement des renc sur la base en fonction CON_ID
    ' 
    Public Function litBaseId(ByVal CON_ID As Integer) As conc
        ' Reads a single match by CON_ID, builds its conc the same way init does and appends it to
        ' the end of bl and listeid. It returns the new object, or Nothing when no row matches or
        ' any error occurs. chercheID calls it for IDs that are not cached, which keeps the cache
        ' growing one match at a time.
        Dim a As New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim rw As DataRow
        Dim nb As Long
        Dim j As Integer
        Dim sql As String

        Try
            ' Inside the Try here, unlike in init and ListeDesRenc, so a connection failure is
            ' reported and Nothing is returned.
            ConnecteBase("")

            ' Starts from conclusions and uses INNER JOIN for the championship and both teams, so
            ' a match missing any of them returns no row; only the host team is optional.
            sql = "SELECT con.GRP_ID,con.CON_ID, con.REN_ID, con.JSP_ID, con.CON_DATE_RENC, con.CON_HEURE_RENC, geqrec.GEQ_ID as GEQ_ID_rec, " &
                    " geqvis.GEQ_ID as GEQ_ID_vis,geqheb.GEQ_ID as GEQ_ID_heb, " &
                    " con.CON_ARB1_ID, con.CON_ARB2_ID, con.CON_DELEGUE_ID, con.CON_SECRETAIRE_ID, " &
                    " con.CON_CHRONO_ID, con.CON_SUIVEUR_ID, con.FEM_ID, con.CON_CODE_RENC,NULL AS CON_ACCOMPAGNATEUR_ID,NULL AS CON_ACCOMPAGNATEUR_EA_ID," &
                    "NULL AS CON_DELEGUE_OFF_ID, con.CON_STATUT,con.SAL_ID, con.CON_TUTEUR_ID,con.ALLER,con.GRE_INDIC_INV_A,con.GRE_INDIC_INV_R  " &
                    " FROM  (((( conclusions AS con " &
                    " INNER JOIN championnats AS chp ON con.GRP_ID = chp.GRP_ID) " &
                    " LEFT JOIN equipes_champ AS geqheb ON con.GEQ_ID_H = geqheb.GEQ_ID)" &
                    " INNER JOIN equipes_champ AS geqrec ON con.GEQ_ID_1 = geqrec.GEQ_ID)" &
                    " INNER JOIN equipes_champ AS geqvis ON con.GEQ_ID_2 = geqvis.GEQ_ID) " &
                    " WHERE con.CON_ID=" & CON_ID
            a.SelectCommand = New OleDbCommand(sql, connex)
            a.Fill(ds)


            If IsNothing(bl) Then ReDim bl(-1)
            ' The arrays grow by the row count: with 5 cached and 1 row, nb = 5 and writing
            ' happens at j = 5. With 0 rows nb = 4, so the size is unchanged before the early
            ' return below.
            nb = bl.Count + ds.Tables(0).Rows.Count - 1
            j = bl.Count
            ReDim Preserve bl(nb)
            ReDim Preserve listeid(nb)

            ' Returns before any slot is written, so the cache is left as it was.
            If ds.Tables(0).Rows.Count = 0 Then
                ds.Dispose()
                Return Nothing

            End If
            ' Only the first row is used.
            rw = ds.Tables(0).Rows(0)

            listeid(j) = rw("CON_ID")

            bl(j) = New conc
            With bl(j)
                .CON_ID = rw("CON_ID")

                If Not IsDBNull(rw("FEM_ID")) Then
                    .feuille = New feuille(.CON_ID)
                    .feuille.FEM_ID = rw("FEM_ID")
                    .feuille.conclusion = bl(j)
                End If
                If Not IsDBNull(rw("REN_ID")) Then
                    .REN_ID = rw("REN_ID")
                End If
                .coderenc = rw("CON_CODE_RENC")

                If Not IsDBNull(rw("CON_ARB1_ID")) Then
                    .ArbDes1 = New arb
                    .ArbDes1 = data.listearbitre.chercheID(rw("CON_ARB1_ID"))
                End If
                If Not IsDBNull(rw("CON_ARB2_ID")) Then
                    .ArbDes2 = New arb
                    .ArbDes2 = data.listearbitre.chercheID(rw("CON_ARB2_ID"))
                End If

                If Not IsDBNull(rw("CON_CHRONO_ID")) Then
                    .ChroDes = New lic
                    ' In this method the chrono, delegate and secretary are looked up with
                    ' chercheIND_ID, while init uses chercheID for the chrono and the delegate.
                    .ChroDes = data.listelicencie.chercheIND_ID(rw("CON_CHRONO_ID"))
                End If

                If Not IsDBNull(rw("CON_DATE_RENC")) Then
                    .dateRenc = rw("CON_DATE_RENC")
                End If
                If Not IsDBNull(rw("CON_HEURE_RENC")) Then
                    .HeureRenc = rw("CON_HEURE_RENC")
                End If
                If Not IsDBNull(rw("CON_DELEGUE_ID")) Then
                    .DelDes = New lic
                    .DelDes = data.listelicencie.chercheIND_ID(rw("CON_DELEGUE_ID"))
                End If
                .champ = data.listechamp.chercheID(rw("GRP_ID"))
                ' Unlike init, Journee is never left Nothing: it defaults to an empty jsp, and a
                ' JSP_ID missing from listejournee gets a new jsp carrying only that ID.
                If IsNothing(.Journee) Then .Journee = New jsp
                If Not IsDBNull(rw("JSP_ID")) Then
                    .Journee = data.listejournee.chercheID(rw("JSP_ID"))
                    If IsNothing(.Journee) Then
                        .Journee = New jsp
                        .Journee.JSP_ID = rw("JSP_ID")
                    End If

                End If
                ' Same rule as in init: a room that cannot be found still gets a salle holding its
                ' SAL_ID.
                .salle = New salle
                If Not IsDBNull(rw("SAL_ID")) Then
                    .salle = data.listesalle.chercheID(rw("SAL_ID"))

                    If IsNothing(.salle) Then
                        .salle = New salle
                        .salle.SAL_ID = rw("SAL_ID")

                    End If


                End If

                If Not IsDBNull(rw("CON_SECRETAIRE_ID")) Then
                    .SecDes = New lic
                    .SecDes = data.listelicencie.chercheIND_ID(rw("CON_SECRETAIRE_ID"))
                End If
                If Not IsDBNull(rw("CON_STATUT")) Then
                    .statut = rw("CON_STATUT")
                End If
                If Not IsDBNull(rw("CON_SUIVEUR_ID")) Then
                    .SuiveurDes = New lic
                    ' Same fallback as in init: if the ID is not a licence holder, a referee with
                    ' that ID supplies its licence.
                    .SuiveurDes = data.listelicencie.chercheIND_ID(rw("CON_SUIVEUR_ID"))
                    '
                    ' contournement si SuiveurId n'est pas un licencié
                    '

                    If IsNothing(.SuiveurDes) Then
                        Dim ar As arb
                        ar = data.listearbitre.chercheID(rw("CON_SUIVEUR_ID"))
                        If Not IsNothing(ar) Then .SuiveurDes = ar.lic
                    End If

                End If

                If Not IsDBNull(rw("CON_ACCOMPAGNATEUR_ID")) Then
                    .AccompagnateurDes = New lic
                    .AccompagnateurDes = data.listelicencie.chercheIND_ID(rw("CON_ACCOMPAGNATEUR_ID"))
                End If

                If Not IsDBNull(rw("CON_ACCOMPAGNATEUR_EA_ID")) Then
                    .AccompagnateurEADes = New lic
                    .AccompagnateurEADes = data.listelicencie.chercheIND_ID(rw("CON_ACCOMPAGNATEUR_EA_ID"))
                End If

                If Not IsDBNull(rw("CON_DELEGUE_OFF_ID")) Then
                    .DelOffDes = New lic
                    .DelOffDes = data.listelicencie.chercheIND_ID(rw("CON_DELEGUE_OFF_ID"))
                End If
                If Not IsDBNull(rw("CON_TUTEUR_ID")) Then
                    .tuteurDes = New lic
                    .tuteurDes = data.listelicencie.chercheIND_ID(rw("CON_TUTEUR_ID"))
                End If

                If Not IsDBNull(rw("ALLER")) Then
                    .aller = rw("ALLER") = 1
                End If
                .inverse = False
                If Not IsDBNull(rw("GRE_INDIC_INV_A")) Then
                    .inverse = rw("GRE_INDIC_INV_A") = 1
                End If


                ' The rec and vis teams come from listeequipe by GEQ_ID; the host team falls back
                ' to the rec team when GEQ_ID_H is empty.
                .EqRec = New equipe
                .EqVis = New equipe
                .EqRec = data.listeequipe.chercheID(rw("GEQ_ID_rec"))
                .EqVis = data.listeequipe.chercheID(rw("GEQ_ID_vis"))
                If Not IsDBNull(rw("GEQ_ID_heb")) Then
                    .EqHeb = data.listeequipe.chercheID(rw("GEQ_ID_heb"))

                Else
                    .EqHeb = .EqRec
                End If
            End With
            '
            'completer  les infos des equipes
            'structure
            bl(j).InitClubRencontre()

            '
            'Erreur sql
            '
        Catch ex As Exception

            ' The stack trace is included in the report, and Nothing tells chercheID's caller that
            ' no match could be loaded.
            traiterreur(False, "erreur listeconc.litBaseId " & CON_ID & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
            Return Nothing

        End Try
        ' Returns the object just stored at slot j, which is the same instance a later chercheID
        ' call for this ID will find.
        Return bl(j)

    End Function


End Class
End Namespace
