' Holds the whole state of one match sheet: the linked conc record, the licence holder, signature
' and expense record for each official role, both teams' player and official lists, and the period
' and phase scores. The constructor gets or creates a sheet row through GenereID and looks up the
' conc record by CON_ID. InitConc then sizes the lists and period arrays from the championship,
' and Raz_Table resets them from the same record. InitClubRencontre builds the club lists that
' EstClubRencontre, Liste_Ligues_Comité and Liste_Org read. Injuries travel as text:
' TexteBlessures writes lines in the shape that AjouteBlessure parses back onto the matching
' person.
Imports System.IO
Namespace selrivan
Public Class feuille
    Public DataReel As New DonneeFeuilleTR()
    Public OkSauvegarde As Boolean = True
    ''' <summary>
    ''' Set by the constructor from GenereID, so it is 0 when GenereID failed.
    ''' </summary>
    Public FEM_ID As Integer = 0
    ''' <summary>
    ''' Most methods below use this without a null check, so the constructor lookup or InitConc must
    ''' have supplied it.
    ''' </summary>
    Public conclusion As conc = Nothing
    Public statut As String = ""
    ''' <summary>
    ''' GenerePdf sets this to 2 for beach competitions and leaves it unchanged otherwise.
    ''' </summary>
    Public Type_Pdf As Integer = 0

    Public sign_rec As signature = New signature()
    Public sign_vis As signature = New signature
    Public sign_arb1 As signature = New signature
    Public sign_arb2 As signature = New signature
    Public sign_suiv As signature = New signature
    Public sign_delegue As signature = New signature
    Public sign_secretaire As signature = New signature
    Public sign_chronometreur As signature = New signature
    Public sign_accompagnateur As signature = New signature
    Public sign_accompagnateur_ea As signature = New signature
    Public sign_delegue_off As signature = New signature
    Public sign_tut As signature = New signature
    Public sign_respsalle As signature = New signature
    ''' <summary>
    ''' The constructor gives each Frais an index_frais code from 1 to 10; frais_respsalle receives
    ''' none there.
    ''' </summary>
    Public frais_arb1 As New Frais
    Public frais_arb2 As New Frais
    Public frais_suiv As New Frais
    Public frais_delegue As New Frais
    Public frais_tuteur As New Frais
    Public frais_secretaire As New Frais
    Public frais_chronometreur As New Frais
    Public frais_accompagnateur As New Frais
    Public frais_accompagnateur_ea As New Frais
    Public frais_delegue_off As New Frais
    Public frais_respsalle As New Frais
    Public arbitre1 As lic = Nothing
    Public arbitre2 As lic = Nothing
    Public joueur_non_tire_sort As lic = Nothing

    Public delegue As lic = Nothing
    Public delegue_off As lic = Nothing

    Public police As lic = Nothing

    Public arb_neutre As Boolean = True
    Public arb_club As Boolean = False
    Public tirage_sort As Boolean = False
    Public rapport_arb As Boolean = False
    Public forfait_V As Boolean = False
    Public forfait_R As Boolean = False
    Public penalite_V As Boolean = False
    Public penalite_R As Boolean = False
    Public comm_rapport As String = ""

    Public reclamation As Boolean = False
    Public reclam_rec As String = ""
    Public reclam_vis As String = ""
    Public Comm_Result As String = ""
    ''' <summary>
    ''' Holds one score slot per period. InitConc and Raz_Table size it to NB_periodes, or to a
    ''' single slot when there is one period or fewer.
    ''' </summary>
    Public sc_per_rec(0) As Integer
    Public sc_per_vis(0) As Integer

    ''' <summary>
    ''' Phase scores are read in the order Tb, Pr2, Pr1, Fi by LitScoreFeuille, ScoreFinRec and
    ''' ScoreFinVis, and all are reset to 0 by Raz_Table.
    ''' </summary>
    Public sc_Hom_rec As Integer = 0
    Public sc_Hom_vis As Integer = 0
    Public sc_Fi_rec As Integer = 0
    Public sc_Fi_vis As Integer = 0
    Public sc_Pr1_rec As Integer = 0
    Public sc_Pr1_vis As Integer = 0
    Public sc_Pr2_rec As Integer = 0
    Public sc_Pr2_vis As Integer = 0
    Public sc_Tb_rec As Integer = 0
    Public sc_Tb_vis As Integer = 0
    Public date_envoi As Date = Date.MinValue
    Public date_homol As Date = Date.MinValue

    Public secretaire As lic = Nothing

    Public chronometreur As lic = Nothing

    Public suiveur As lic = Nothing
    Public tuteur As lic = Nothing
    Public accompagnateur As lic = Nothing
    Public accompagnateur_ea As lic = Nothing
    Public speaker As lic = Nothing
    ''' <summary>
    ''' The capacity of 16 only applies until InitConc re-initialises the list with the
    ''' championship's NB_jou.
    ''' </summary>
    Public joueurs_vis As New listejoueurs(16)
    Public joueurs_rec As New listejoueurs(16)
    ''' <summary>
    ''' InitConc re-initialises both official lists with NB_off + 2 entries.
    ''' </summary>
    Public officiels_vis As New listejoueurs(6)
    Public officiels_rec As New listejoueurs(6)
    Public dateRenc As Date = Date.MinValue
    Public HeureRenc As Date = Date.MinValue
    Public Salle As salle = Nothing
    Public Text_Anomalie As String = Nothing
    ''' <summary>
    ''' Assigning Nothing to a Long yields 0.
    ''' </summary>
    Public Code_Anomalie As Long = Nothing
    Public XML_PARAM_FEUILLE As String = ""
    Public XML_DETAIL_FEUILLE As String = ""
    ''' <summary>
    ''' Binds the sheet to concF and sizes everything from its championship. For example,
    ''' NB_periodes = 4 gives period arrays with indexes 0 to 3, all zero; NB_periodes of 1 or 0
    ''' gives a single zero slot.
    ''' </summary>
    Public Sub InitConc(ByRef concF As conc)
        conclusion = concF
        joueurs_rec.Init(concF.champ.NB_jou)
        joueurs_vis.Init(concF.champ.NB_jou)
        officiels_rec.Init(concF.champ.NB_off + 2)
        officiels_vis.Init(concF.champ.NB_off + 2)
        ' ReDim Preserve keeps old values, so the loop zeroes every slot to make the result
        ' independent of earlier content.
        If concF.champ.Param.NB_periodes > 1 Then
            ReDim Preserve sc_per_rec(concF.champ.Param.NB_periodes - 1)
            ReDim Preserve sc_per_vis(concF.champ.Param.NB_periodes - 1)
            For i As Integer = 0 To concF.champ.Param.NB_periodes - 1
                Me.sc_per_rec(i) = 0
                Me.sc_per_vis(i) = 0
            Next
        Else
            ' ReDim without Preserve yields a fresh one-slot array holding 0.
            ReDim Me.sc_per_rec(0)
            ReDim Me.sc_per_vis(0)
        End If
    End Sub

    ''' <summary>
    ''' Clears the four lists, DataReel and every score, and resizes the period arrays from the
    ''' currently held conclusion, so that must be set first. Signatures, expenses, role holders and
    ''' flags are not touched.
    ''' </summary>
    Public Sub Raz_Table()
        joueurs_rec.Raz_Table()
        joueurs_vis.Raz_Table()
        officiels_rec.Raz_Table()
        officiels_vis.Raz_Table()
        Me.DataReel.Raz_Table()
        Me.sc_Fi_rec = 0
        Me.sc_Fi_vis = 0
        Me.sc_Hom_rec = 0
        Me.sc_Hom_vis = 0
        Me.sc_Tb_vis = 0
        Me.sc_Tb_rec = 0
        Me.sc_Pr1_rec = 0
        Me.sc_Pr1_vis = 0
        Me.sc_Pr2_rec = 0
        Me.sc_Pr2_vis = 0
        If conclusion.champ.Param.NB_periodes > 1 Then
            ReDim Preserve Me.sc_per_rec(conclusion.champ.Param.NB_periodes - 1)
            ReDim Preserve Me.sc_per_vis(conclusion.champ.Param.NB_periodes - 1)
            For i As Integer = 0 To conclusion.champ.Param.NB_periodes - 1
                Me.sc_per_rec(i) = 0
                Me.sc_per_vis(i) = 0
            Next

        Else
            ReDim Me.sc_per_rec(0)
            ReDim Me.sc_per_vis(0)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the structure's STR_ID is among conclusion.ClubRencontre, which
    ''' InitClubRencontre fills, and False for Nothing.
    ''' </summary>
    Public Function EstClubRencontre(ByVal structlic As struct) As Boolean
        If IsNothing(structlic) Then
            Return False
        ElseIf Array.IndexOf(Me.conclusion.ClubRencontre, structlic.STR_ID) < 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds the clubs concerned by the match: both teams' clubs plus every STR_CONV linked to
    ''' either of them as STR_MASTER in clubs_conventions. Example: EqRec 12, EqVis 30, one row
    ''' (STR_CONV 45, STR_MASTER 12) gives liste_clubs "12,30,45", EqRec.listeclubs {12,45},
    ''' EqVis.listeclubs {30} and ClubRencontre {12,30,45}.
    ''' </summary>
    Public Sub InitClubRencontre()
        Dim davconv As New OleDb.OleDbDataAdapter
        Dim dset As New DataSet
        ReDim Preserve Me.conclusion.ClubRencontre(0)
        Me.conclusion.EqRec.listeclubs = {Me.conclusion.EqRec.struct.STR_ID}
        Me.conclusion.EqVis.listeclubs = {Me.conclusion.EqVis.struct.STR_ID}
        Dim liste_clubs As String = CStr(Me.conclusion.EqRec.struct.STR_ID)
        ' When both teams belong to the same club, it is listed once in the query.
        If Me.conclusion.EqRec.struct.STR_ID <> Me.conclusion.EqVis.struct.STR_ID Then
            liste_clubs &= "," & CStr(Me.conclusion.EqVis.struct.STR_ID)
        End If
        ' The GROUP BY collapses duplicate (STR_CONV, STR_MASTER) pairs into one row.
        Dim sql As String = "SELECT STR_CONV,STR_MASTER from clubs_conventions where STR_MASTER IN(" & liste_clubs & ") group by STR_CONV,STR_MASTER"
        ' Called before the shared connex connection is used by the adapter.
        ConnecteBase("")
        davconv.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        davconv.Fill(dset)
        Dim drow As DataRow
        For Each drow In dset.Tables(0).Rows
            ' Rows with a null STR_CONV are skipped entirely.
            If Not IsDBNull(drow("STR_CONV")) Then
                liste_clubs &= "," & drow("STR_CONV")
                ' Both tests can match one row when the two teams share a club, and then both
                ' lists receive the convention club.
                If drow("STR_MASTER") = Me.conclusion.EqRec.struct.STR_ID Then
                    ' Grows the array by one element and fills the new last slot.
                    ReDim Preserve Me.conclusion.EqRec.listeclubs(Me.conclusion.EqRec.listeclubs.Count)
                    Me.conclusion.EqRec.listeclubs(Me.conclusion.EqRec.listeclubs.Count - 1) = drow("STR_CONV")
                End If
                If drow("STR_MASTER") = Me.conclusion.EqVis.struct.STR_ID Then
                    ReDim Preserve Me.conclusion.EqVis.listeclubs(Me.conclusion.EqVis.listeclubs.Count)
                    Me.conclusion.EqVis.listeclubs(Me.conclusion.EqVis.listeclubs.Count - 1) = drow("STR_CONV")

                End If
            End If
        Next
        ' The split keeps the team clubs first, then the convention clubs in query order. A club
        ' reached through both teams appears twice.
        Dim listestrid = liste_clubs.Split(",")
        ReDim Me.conclusion.ClubRencontre(listestrid.Count - 1)
        For i As Integer = 0 To listestrid.Count - 1
            Me.conclusion.ClubRencontre(i) = listestrid(i)
        Next
        dset.Dispose()
    End Sub

    ''' <summary>
    ''' The same array is passed to every AjouteBlesses call, so the result is in call order: single
    ''' roles first, then the home players, visiting players, visiting officials and home officials.
    ''' Roles that hold Nothing are skipped.
    ''' </summary>
    Public Function ListeBlesses() As lic()
        Dim ListeB() As lic = {}
        If Not IsNothing(arbitre1) Then arbitre1.AjouteBlesses(ListeB)
        If Not IsNothing(arbitre2) Then arbitre2.AjouteBlesses(ListeB)
        If Not IsNothing(secretaire) Then secretaire.AjouteBlesses(ListeB)
        If Not IsNothing(chronometreur) Then chronometreur.AjouteBlesses(ListeB)
        If Not IsNothing(police) Then police.AjouteBlesses(ListeB)
        If Not IsNothing(tuteur) Then tuteur.AjouteBlesses(ListeB)
        If Not IsNothing(suiveur) Then suiveur.AjouteBlesses(ListeB)
        If Not IsNothing(speaker) Then speaker.AjouteBlesses(ListeB)
        If Not IsNothing(delegue) Then delegue.AjouteBlesses(ListeB)
        If Not IsNothing(accompagnateur) Then accompagnateur.AjouteBlesses(ListeB)
        If Not IsNothing(accompagnateur_ea) Then accompagnateur_ea.AjouteBlesses(ListeB)
        If Not IsNothing(delegue_off) Then delegue_off.AjouteBlesses(ListeB)
        joueurs_rec.AjouteBlesses(ListeB)
        joueurs_vis.AjouteBlesses(ListeB)
        officiels_vis.AjouteBlesses(ListeB)
        officiels_rec.AjouteBlesses(ListeB)
        Return ListeB
    End Function

    ''' <summary>
    ''' Reports the latest phase that has a score, checking Tb, Pr2, Pr1 and then Fi, where a phase
    ''' counts when either side is nonzero. Example: Fi 24-24, Pr1 27-27, Pr2 0-0, Tb 0-0 gives
    ''' 27-27. On error, traiterreur reports it and SR and SV keep their prior values.
    ''' </summary>
    Public Sub LitScoreFeuille(ByRef SR As Integer, ByRef SV As Integer)
        Dim InterR As Integer = 0
        Dim InterV As Integer = 0
        Try
            InterR = sc_Tb_rec
            InterV = sc_Tb_vis
            If InterR = 0 And InterV = 0 Then
                InterR = sc_Pr2_rec
                InterV = sc_Pr2_vis
            End If
            If InterR = 0 And InterV = 0 Then
                InterR = sc_Pr1_rec
                InterV = sc_Pr1_vis
            End If
            If InterR = 0 And InterV = 0 Then
                InterR = sc_Fi_rec
                InterV = sc_Fi_vis
            End If
            SR = InterR
            SV = InterV
        Catch ex As Exception
            traiterreur(False, "Problème Selrivan.LitScoreFeuille : -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Gives coderenc_CodeSelrivan plus the extension, or "" when conclusion or its championship is
    ''' missing.
    ''' </summary>
    Public Function CreeNomFich(Optional ByVal ext As String = ".fdme") As String
        Try
            Return conclusion.coderenc & "_" & conclusion.champ.CodeSelrivan & ext
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Assigns Bless to the person only when AffNom_Epouse() equals nomtest under =. Every matching
    ''' person receives the same blessure object.
    ''' </summary>
    Private Sub testBlessure(ByRef licencie As lic, ByRef Bless As blessure, ByVal nomtest As String)
        If Not IsNothing(licencie) Then
            If licencie.AffNom_Epouse() = nomtest Then
                licencie.blessure = Bless
            End If
        End If
    End Sub
    ''' <summary>
    ''' Parses one injury line of the shape TexteBlessures writes and attaches it to whoever bears
    ''' that name. The name is the trimmed text between the first space and the first "(". For
    ''' "Blessure NOM Prenom(1)" the space is at 8 and "(" at 19, so Substring(8, 11) trims to "NOM
    ''' Prenom". A line without "(" after its first space throws, which traiterreur reports.
    ''' </summary>
    Public Sub AjouteBlessure(ByVal DetBlessure As String)
        Dim pos() As Integer = {}
        Try
            If DetBlessure.Trim = "" Then Exit Sub
            Dim tmpBlesse As New blessure
            Dim pos_dB As Integer = 0
            ' The flag markers are searched case-insensitively through ToUpper.
            pos_dB = InStr(DetBlessure.ToUpper, "-INTERVENTION")
            If pos_dB > 0 Then
                tmpBlesse.intervention_med = True
            End If
            pos_dB = InStr(DetBlessure.ToUpper, "-EVACUATION")
            If pos_dB > 0 Then
                tmpBlesse.evacuation = True
            End If
            ' Localisation stores, as strings, the index of each DES_BLESSURE entry found in the
            ' text. This search is case-sensitive, and a nonzero InStr position counts as True.
            For i As Integer = 0 To DES_BLESSURE.Count - 1
                If InStr(DetBlessure, DES_BLESSURE(i)) Then
                    ReDim Preserve tmpBlesse.localisation(tmpBlesse.localisation.Count)
                    tmpBlesse.localisation(tmpBlesse.localisation.Count - 1) = CStr(i)
                End If
            Next
            pos_dB = DetBlessure.IndexOf("(")
            Dim pos_esp = DetBlessure.IndexOf(" ")
            Dim debnom As String = (DetBlessure.Substring(pos_esp, pos_dB - pos_esp).Trim)
            ' Checks every role and every list entry, so all people whose names match get the
            ' injury.
            testBlessure(arbitre1, tmpBlesse, debnom)
            testBlessure(arbitre2, tmpBlesse, debnom)
            testBlessure(secretaire, tmpBlesse, debnom)
            testBlessure(chronometreur, tmpBlesse, debnom)
            testBlessure(police, tmpBlesse, debnom)
            testBlessure(speaker, tmpBlesse, debnom)
            testBlessure(tuteur, tmpBlesse, debnom)
            testBlessure(delegue, tmpBlesse, debnom)
            testBlessure(suiveur, tmpBlesse, debnom)
            testBlessure(accompagnateur, tmpBlesse, debnom)
            testBlessure(accompagnateur_ea, tmpBlesse, debnom)
            testBlessure(delegue_off, tmpBlesse, debnom)
            For Each joueur As jou In joueurs_rec.listeJou
                testBlessure(joueur.lic, tmpBlesse, debnom)
            Next
            For Each joueur As jou In joueurs_vis.listeJou
                testBlessure(joueur.lic, tmpBlesse, debnom)
            Next
            For Each joueur As jou In officiels_rec.listeJou
                testBlessure(joueur.lic, tmpBlesse, debnom)
            Next
            For Each joueur As jou In officiels_vis.listeJou
                testBlessure(joueur.lic, tmpBlesse, debnom)
            Next

        Catch ex As Exception
            traiterreur(False, "erreur Ajoute blessures  " & ex.Message & ex.StackTrace, True)
        End Try
    End Sub
    ''' <summary>
    ''' Format: CodeSelrivan_J&lt;day number&gt;_&lt;receiving STR_NUM&gt;_&lt;visiting
    ''' STR_NUM&gt;_coderenc.
    ''' </summary>
    Public Function GenereNomFich() As String
        Try
            ' Any missing part, such as the journee, a team or an STR_NUM, raises an error that
            ' the Catch turns into "".
            Return Me.conclusion.champ.CodeSelrivan & "_J" & conclusion.Journee.NUM_JOUR & "_" & Me.conclusion.EqRec.struct.STR_NUM.Trim & "_" & Me.conclusion.EqVis.struct.STR_NUM.Trim & "_" & Me.conclusion.coderenc
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Returns the full path of an existing save for this match. An exact .fdme file in
    ''' CONST_REPFEUILLES wins. Otherwise the newest file by creation time is chosen from those
    ''' whose names start with coderenc_CodeSelrivan and contain ".sve". It returns "" when none
    ''' exists or on any error.
    ''' </summary>
    Public Function NomFichSveExistant() As String
        Try
            Dim nomfinal As String = ""
            ' Nothing for a Date is Date.MinValue, so any real creation time beats it and the test
            ' at the end detects that no file was found.
            Dim DateFichResult As Date = Nothing
            Dim nomtest = Me.conclusion.coderenc & "_" & conclusion.champ.CodeSelrivan
            If nomtest = "" Then Return ""
            If File.Exists(CONST_REPFEUILLES & nomtest & ".fdme") Then Return CONST_REPFEUILLES & nomtest & ".fdme"
            ' The wildcard right after the base name also matches longer names that share this
            ' prefix.
            Dim ListeFich() As String = System.IO.Directory.GetFiles(CONST_REPFEUILLES, nomtest & "*.sve*")
            For Each fich As String In ListeFich
                If File.GetCreationTime(fich) > DateFichResult Then
                    DateFichResult = File.GetCreationTime(fich)
                    nomfinal = fich
                End If
            Next
            If DateFichResult <> Nothing Then Return nomfinal
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Beach competitions set Type_Pdf to 2 and use the beach generator. Others use the standard
    ''' generator with Type_Pdf left as it is. Both receive this instance and the optional file
    ''' name.
    ''' </summary>
    Public Sub GenerePdf(Optional ByRef nomfichpdf As String = "", Optional pdfComplet As Boolean = False)
        If EstBeach() Then
            Type_Pdf = 2
            Genere_Pdf_Beach(Me, nomfichpdf, pdfComplet)
        Else
            Genere_Pdf(Me, nomfichpdf, pdfComplet)
        End If
    End Sub
    ''' <summary>
    ''' The reader is bound to this instance, so LitFeuille works on this sheet's fields.
    ''' </summary>
    Public Sub lit_fdme(Optional ByRef nomfichfdme As String = "", Optional Fich_Crypte As Boolean = True)
        Dim Interface_XML As New XMLFeuille
        Interface_XML.feuille = Me
        Interface_XML.LitFeuille(nomfichfdme, Fich_Crypte)
    End Sub

    ''' <summary>
    ''' Makes two passes over ListeBlesses. The first appends every concussion text; the second adds
    ''' one line per blessure, with suffixes for medical intervention and evacuation. Each line
    ''' starts "Blessure name(licence) ", which AjouteBlessure relies on when parsing.
    ''' </summary>
    Public Function TexteBlessures() As String
        Dim StrRentourne As String = ""
        For Each licencie As lic In ListeBlesses()
            If licencie.Commotions.Count > 0 Then StrRentourne &= licencie.AffCommotions
        Next
        For Each licencie As lic In ListeBlesses()
            If Not IsNothing(licencie.blessure) Then
                StrRentourne &= "Blessure " & licencie.AffNom_Epouse & "(" & licencie.NumLicence & ") " & licencie.blessure.texteblessure()
                If licencie.blessure.intervention_med Then StrRentourne &= " -intervention médicale- "
                If licencie.blessure.evacuation Then StrRentourne &= " -évacuation sanitaire- "
                StrRentourne &= vbCrLf
            End If
        Next
        Return StrRentourne
    End Function

    Public Sub SauveMdb()
        SauveFeuilleMdb(Me)
    End Sub
    ''' <summary>
    ''' Walks back from Tb and returns a phase score only if it exceeds the previous phase's score.
    ''' Example: Fi 25, Pr1 28, Pr2 0, Tb 0: Tb 0 &gt; 0 fails, Pr2 0 &gt; 28 fails, Pr1 28 &gt; 25
    ''' succeeds, so the result is 28. Unlike LitScoreFeuille, it looks at one side only.
    ''' </summary>
    Public Function ScoreFinRec() As Integer
        If sc_Tb_rec > sc_Pr2_rec Then Return sc_Tb_rec
        If sc_Pr2_rec > sc_Pr1_rec Then Return sc_Pr2_rec
        If sc_Pr1_rec > sc_Fi_rec Then Return sc_Pr1_rec
        Return sc_Fi_rec
    End Function

    ''' <summary>
    ''' Applies the same rule as ScoreFinRec to the visiting side.
    ''' </summary>
    Public Function ScoreFinVis() As Integer
        If sc_Tb_vis > sc_Pr2_vis Then Return sc_Tb_vis
        If sc_Pr2_vis > sc_Pr1_vis Then Return sc_Pr2_vis
        If sc_Pr1_vis > sc_Fi_vis Then Return sc_Pr1_vis
        Return sc_Fi_vis
    End Function
    ''' <summary>
    ''' If CON_ID &gt; 0 and feuilles already has rows for it, returns their smallest FEM_ID without
    ''' inserting. Otherwise it creates a row with a new id one below the table's minimum when that
    ''' minimum is negative, or -1 when it is not. Example: a minimum of -5 gives -6; a minimum of
    ''' 12 or an empty table gives -1. Any exception returns 0.
    ''' </summary>
    Public Function GenereID(Optional CON_ID As Integer = 0) As Integer
        Try
            Dim commandBase As New OleDb.OleDbCommand
            Dim sql As String
            Dim id_gen As Object = DBNull.Value
            ConnecteBase("")
            If Not IsNothing(CON_ID) AndAlso CON_ID > 0 Then
                sql = "SELECT MIN(FEM_ID) FROM  feuilles where CON_ID=" & CON_ID
                commandBase.Connection = connex
                commandBase.CommandText = sql
                id_gen = commandBase.ExecuteScalar
            End If
            ' Also reached when CON_ID has no rows, because MIN over no rows is null.
            If IsDBNull(id_gen) Then
                sql = "SELECT MIN(FEM_ID) FROM  feuilles"
                commandBase.Connection = connex
                commandBase.CommandText = sql
                id_gen = commandBase.ExecuteScalar

                ' Both branches are on this single line: the Else branch sets -1 whenever the
                ' minimum is null or not negative.
                If Not IsDBNull(id_gen) AndAlso id_gen < 0 Then id_gen = id_gen - 1 Else id_gen = -1

                sql = "INSERT INTO feuilles (FEM_ID,CON_ID) values (" & id_gen & "," & CON_ID & ")"
                commandBase.Connection = connex
                commandBase.CommandText = sql
                commandBase.ExecuteNonQuery()

            End If
            Return id_gen
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Each construction goes through GenereID, so it reaches the database and may insert a
    ''' feuilles row before the conc record is looked up.
    ''' </summary>
    Public Sub New(Optional CON_ID As Integer = 0)
        frais_chronometreur.index_frais = 5
        frais_secretaire.index_frais = 4
        frais_tuteur.index_frais = 7
        frais_suiv.index_frais = 6
        frais_delegue.index_frais = 3
        frais_arb1.index_frais = 1
        frais_arb2.index_frais = 2
        frais_accompagnateur.index_frais = 8
        frais_accompagnateur_ea.index_frais = 9
        frais_delegue_off.index_frais = 10
        FEM_ID = GenereID(CON_ID)
        conclusion = FonctionsFeuille.Data.listeRencontre.chercheID(CON_ID)

    End Sub

    ''' <summary>
    ''' Grants access when the simulated structure is the host, receiving or visiting club, or when
    ''' the real structure is the championship organiser. A missing struct_simule is replaced by
    ''' struct on the caller's object.
    ''' </summary>
    Public Function Ok_Utilisateur(ByRef Util As utilisfeuille) As Boolean
        If IsNothing(Util.struct_simule) Then Util.struct_simule = Util.struct

        If conclusion.EqHeb.struct.STR_ID = Util.struct_simule.STR_ID Then Return True
        If conclusion.EqRec.struct.STR_ID = Util.struct_simule.STR_ID Then Return True
        If conclusion.EqVis.struct.STR_ID = Util.struct_simule.STR_ID Then Return True
        If conclusion.champ.STR_ORG.STR_ID = Util.struct.STR_ID Then Return True
        Return False

    End Function

    ''' <summary>
    ''' Returns True when the organiser, host, receiving or visiting structure belongs to league
    ''' str_id. An exception on a missing part skips the remaining checks and yields False.
    ''' </summary>
    Public Function ConcerneLigue(ByVal str_id As Integer) As Boolean
        Try
            If conclusion.champ.STR_ORG.STR_LIGUE = str_id Then Return True
            If conclusion.EqHeb.struct.STR_LIGUE = str_id Then Return True
            If conclusion.EqRec.struct.STR_LIGUE = str_id Then Return True
            If conclusion.EqVis.struct.STR_LIGUE = str_id Then Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Needs ClubRencontre from InitClubRencontre. With organiser type 1 it collects each club's
    ''' STR_LIGUE and STR_COMITE; with type 2 only STR_COMITE; with type 3 or above it returns
    ''' empty. Duplicates are skipped. Example for type 1, clubs (league 5, comité 50) and (league
    ''' 5, comité 51): {5, 50, 51}.
    ''' </summary>
    Public Function Liste_Ligues_Comité() As Integer()
        Dim res() As Integer = {}
        Dim str As struct = Nothing
        Select Case conclusion.champ.STR_ORG.STR_TYP
            ' The empty Case lets types below 3 continue to the loop; type values other than 1 or
            ' 2 add nothing there.
            Case Is < 3
            Case Else
                Return res
        End Select
        For Each STR_ID As Integer In conclusion.ClubRencontre
            str = FonctionsFeuille.Data.listestructures.chercheID(STR_ID)
            Select Case conclusion.champ.STR_ORG.STR_TYP
                Case 1
                    If Array.IndexOf(res, str.STR_LIGUE) < 0 Then
                        ReDim Preserve res(res.Count)
                        res(res.Count - 1) = str.STR_LIGUE
                    End If
                    If Array.IndexOf(res, str.STR_COMITE) < 0 Then
                        ReDim Preserve res(res.Count)
                        res(res.Count - 1) = str.STR_COMITE
                    End If
                Case 2
                    If Array.IndexOf(res, str.STR_COMITE) < 0 Then
                        ReDim Preserve res(res.Count)
                        res(res.Count - 1) = str.STR_COMITE
                    End If
            End Select
        Next
        Return res
    End Function

    ''' <summary>
    ''' Always starts with the organiser's id. Type 2 adds each club's league and type 3 each club's
    ''' comité, without duplicates; other types return only the organiser.
    ''' </summary>
    Public Function Liste_Org() As Integer()
        Dim res() As Integer = {Me.conclusion.champ.STR_ORG.STR_ID}
        Dim str As struct = Nothing
        For Each STR_ID As Integer In conclusion.ClubRencontre
            str = FonctionsFeuille.Data.listestructures.chercheID(STR_ID)
            Select Case conclusion.champ.STR_ORG.STR_TYP
                Case 2
                    If Array.IndexOf(res, str.STR_LIGUE) < 0 Then
                        ReDim Preserve res(res.Count)
                        res(res.Count - 1) = str.STR_LIGUE
                    End If
                Case 3
                    If Array.IndexOf(res, str.STR_COMITE) < 0 Then
                        ReDim Preserve res(res.Count)
                        res(res.Count - 1) = str.STR_COMITE
                    End If
            End Select

        Next
        Return res

    End Function


    ''' <summary>
    ''' For each team, if no official who holds a licence is already marked responsable, marks the
    ''' first official with a licence. Flags on entries without a licence are ignored. A team with
    ''' no licensed official keeps none marked.
    ''' </summary>
    Public Sub SetOffResponsable()
        Dim trouve As Boolean = False
        Dim i As Integer = 0
        For Each offi As jou In officiels_rec.listeJou
            If Not IsNothing(offi.lic) AndAlso offi.responsable Then
                trouve = True
            End If
        Next
        If Not trouve Then
            i = 0
            Do Until (trouve Or i >= officiels_rec.listeJou.Count)
                If Not IsNothing(officiels_rec.listeJou(i).lic) Then
                    officiels_rec.listeJou(i).responsable = True
                    trouve = True
                End If
                i += 1
            Loop
        End If
        trouve = False
        For Each offi As jou In officiels_vis.listeJou
            If Not IsNothing(offi.lic) AndAlso offi.responsable Then
                trouve = True
            End If
        Next
        If Not trouve Then
            i = 0
            Do Until (trouve Or i >= officiels_vis.listeJou.Count)
                If Not IsNothing(officiels_vis.listeJou(i).lic) Then
                    officiels_vis.listeJou(i).responsable = True
                    trouve = True
                End If
                i += 1
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when every present role holder reports IsNull and both player lists count
    ''' zero players; roles holding Nothing count as empty. Suiveur, the accompagnateurs,
    ''' delegue_off and the official lists are not checked.
    ''' </summary>
    Public Function EstVide()
        Dim est_vide As Boolean = True
        If Not IsNothing(Me.secretaire) Then est_vide = est_vide And secretaire.IsNull()
        If Not IsNothing(Me.chronometreur) Then est_vide = est_vide And chronometreur.IsNull
        If Not IsNothing(Me.police) Then est_vide = est_vide And police.IsNull
        If Not IsNothing(Me.delegue) Then est_vide = est_vide And delegue.IsNull
        If Not IsNothing(Me.speaker) Then est_vide = est_vide And speaker.IsNull
        If Not IsNothing(Me.tuteur) Then est_vide = est_vide And tuteur.IsNull
        If Not IsNothing(Me.arbitre1) Then est_vide = est_vide And arbitre1.IsNull
        If Not IsNothing(Me.arbitre2) Then est_vide = est_vide And arbitre2.IsNull

        est_vide = est_vide And (Me.joueurs_rec.NbJoueurs() = 0) And (Me.joueurs_vis.NbJoueurs = 0)
        Return est_vide
    End Function
    ''' <summary>
    ''' A competition type other than CONST_TYPE_BEACH reaches the end of the function, which yields
    ''' the default False. A missing conclusion also returns False.
    ''' </summary>
    Public Function EstBeach() As Boolean
        Try
            If conclusion.champ.COMP_TYPE_ID = CONST_TYPE_BEACH Then Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' TypeJou is a two-letter prefix (JR, JV, OR or OV, in any case) followed by a position. For
    ''' example, "jr7" looks up position 7 in joueurs_rec and gives "JR N°&lt;numero&gt;
    ''' &lt;name&gt;". Officials are shown without a number. An unknown prefix or an unfound
    ''' position gives "". Input that is too short or not numeric is reported through traiterreur
    ''' and also gives "".
    ''' </summary>
    Public Function Aff_Joueur(ByVal TypeJou As String) As String
        Try
            If TypeJou.Substring(0, 2).ToUpper = "JR" Then
                ' The rest of the string is converted implicitly to Integer.
                Dim pos As Integer = TypeJou.Substring(2)
                Dim joueur As jou = joueurs_rec.TrouvePos(pos)
                If Not IsNothing(joueur) Then
                    Return TypeJou.Substring(0, 2).ToUpper() & " N°" & joueur.numero & " " & joueur.lic.AffNom_Epouse()
                End If
                Return ""
            End If
            If TypeJou.Substring(0, 2).ToUpper = "JV" Then
                Dim pos As Integer = TypeJou.Substring(2)
                Dim joueur As jou = joueurs_vis.TrouvePos(pos)
                If Not IsNothing(joueur) Then
                    ' In the JV branch, an entry without a licence yields "".
                    If Not IsNothing(joueur.lic) Then
                        Return TypeJou.Substring(0, 2).ToUpper() & " N°" & joueur.numero & " " & joueur.lic.AffNom_Epouse()
                    Else
                        Return ""
                    End If
                End If
                Return ""
            End If
            If TypeJou.Substring(0, 2).ToUpper = "OR" Then
                Dim pos As Integer = TypeJou.Substring(2)
                Dim joueur As jou = officiels_rec.TrouvePos(pos)
                If Not IsNothing(joueur) Then
                    Return TypeJou.Substring(0, 2).ToUpper() & " " & joueur.lic.AffNom_Epouse()
                End If
                Return ""
            End If
            If TypeJou.Substring(0, 2).ToUpper = "OV" Then
                Dim pos As Integer = TypeJou.Substring(2)
                Dim joueur As jou = officiels_vis.TrouvePos(pos)
                If Not IsNothing(joueur) Then
                    Return TypeJou.Substring(0, 2).ToUpper() & " " & joueur.lic.AffNom_Epouse()
                End If
            End If
            Return ""
        Catch ex As Exception
            traiterreur(False, "Erreur AffJoueur " & ex.Message & vbCrLf & ex.StackTrace, True)
            Return ""
        End Try
    End Function


End Class
End Namespace
