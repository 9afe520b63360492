' Checks one match sheet, the selrivan.Feuille given to the constructor, against competition rules
' and records each problem as an Anomalie holding a text and a numeric code.
' DetecteAnomalieGenerale is the main entry point. It walks the table officials, referees, both
' teams' players and officials, licence quotas and scores, and hands each person to
' controle_licdate, controle_joueur, controle_arbitre, controle_officiel or controle_OffTable, all
' of which append through Add_Anomalie. VersChaine, CodeAnomalie, MsgBoxAnomalies and VisuAnomalie
' only read the collected list, so call them after the checks. The teams' convention field is
' shared state: the per-person checks set it to -1, and the general pass resets negative values to
' 0 before it starts.
Imports OleDb
Imports System.Runtime.CompilerServices
Imports DAO

''' <summary>
''' Owns an anomaly window that it creates lazily, so callers should dispose an instance once they
''' have finished showing its results.
''' </summary>
Public Class ControleFeuille
    Implements IDisposable

    ''' <summary>
    ''' Match sheet under test. Every check reads dates, competition settings and team lists from
    ''' it, and it is set once in the constructor.
    ''' </summary>
    Private FDME As selrivan.Feuille

    ''' <summary>
    ''' Messages for a player's convention check, indexed by the value EstDansConvention returns;
    ''' index 0 is empty and 32 is the last entry. The wording follows the index bits: 1 convention
    ''' date, 2 level, 4 sex, 8 validation date, 16 entered from the officials list. For example,
    ''' index 5 (1+4) reads "Date et sexe", and any index with bit 2 set reads "Pas de Convention…"
    ''' except 15 and 31. Index 32 is the "no convention at all" text.
    ''' </summary>
    Private TEXT_ANOMALIE_CONVENTION As String() = {"", "Joueur(se) dans Convention mais Date Convention Incorrecte ", "Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné ", "Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur(se) dans Convention mais sexe Convention Incorrect ", "Joueur(se) dans Convention mais Date et sexe Convention Incorrects ", "Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur(se) dans convention mais date Validation incorrecte", "Joueur(se) dans Convention mais Date Convention et Validation Incorrecte ", "Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur(se) dans Convention mais sexe Convention et date Validation Incorrect ", "Joueur(se) dans Convention mais Date, sexe Convention et date Validation Incorrects ", "Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur(se) dans Convention mais Date , niveau , sexe ,date Validation Convention Incorrects ", "Joueur saisi dans liste officiel ", "Joueur saisi dans liste officiel et Date Convention Incorrecte ", "Joueur saisi dans liste officiel et Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné ", "Joueur saisi dans liste officiel et Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur saisi dans liste officiel et  sexe Convention Incorrect ", "Joueur saisi dans liste officiel et  Date et sexe Convention Incorrects ", "Joueur saisi dans liste officiel et Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur saisi dans liste officiel et Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur saisi dans liste officiel et  date Validation incorrecte", "Joueur saisi dans liste officiel et  Date Convention et Validation Incorrecte ", "Joueur saisi dans liste officiel et Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur saisi dans liste officiel et Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur saisi dans liste officiel et  sexe Convention et date Validation Incorrect ", "Joueur saisi dans liste officiel et  Date, sexe Convention et date Validation Incorrects ", "Joueur saisi dans liste officiel et Pas de Convention pour le Joueur(se) au  niveau de jeu Concerné  ", "Joueur saisi dans liste officiel et  Date , niveau , sexe ,date Validation Convention Incorrects ", " Pas de Convention pour le(la) Joueur(se) concerné(e) "}

    ''' <summary>
    ''' Messages for an official's convention check, two entries longer than the player table.
    ''' Entries 16 and 17 come between the first fifteen and the "saisi dans liste officiel" group,
    ''' so controle_officiel shifts any result of 15 or more by two before looking it up.
    ''' </summary>
    Private TEXT_ANOMALIE_OFF_CONVENTION As String() = {"", "Officiel(le) dans Convention mais Date Convention Incorrecte ", "Pas de Convention pour l'Officiel(le) au  niveau de jeu Concerné ", "Pas de Convention pour l'Officiel(le) au  niveau de jeu Concerné ", "Officiel(le) dans Convention mais sexe Convention Incorrect ", "Officiel(le) dans Convention mais Date et sexe Convention Incorrects ", "Pas de Convention pour l'Officiel(le) au  niveau de jeu Concerné ", "Pas de Convention pour l'Officiel(le) au  niveau de jeu Concerné ", "Officiel(le) dans convention mais date Validation incorrecte", "Officiel(le) dans Convention mais Date Convention et Validation Incorrecte ", "Pas de Convention pour l'Officiel(le) au  niveau de jeu Concerné ", "Pas de Convention pour l'Officiel(le) au  niveau de jeu Concerné ", "Officiel(le) dans Convention mais sexe Convention et date Validation Incorrect ", "Officiel(le) dans Convention mais Date, sexe Convention et date Validation Incorrects ", "Pas de Convention pour l'Officiel(le) au  niveau de jeu Concerné ", "Pas de Convention pour l'Officiel(le) au  niveau de jeu Concerné ", " Pas de Convention pour l'Officiel(le) concerné(e) ", "Officiel dans Convention mais Date , niveau , sexe ,date Validation Convention Incorrects ", "Officiel saisi dans liste officiel ", "Date Convention Incorrecte pour l'officiel  ", "Pas de Convention pour l'officiel au  niveau de jeu Concerné ", "Pas de Convention pour l'officiel  au  niveau de jeu Concerné  ", "sexe Convention Incorrect pour l'officiel ", "Date et sexe Convention Incorrects pour l'officiel ", "Pas de Convention pour l'officiel au  niveau de jeu Concerné  ", "Pas de Convention pour l'officiel au  niveau de jeu Concerné  ", "date Validation  Convention  incorrecte pour l'officiel ", "Date Convention et Validation Incorrecte pour l'officiel ", "Pas de Convention pour l'officiel  au  niveau de jeu Concerné  ", "Pas de Convention pour l'officiel  au  niveau de jeu Concerné  ", " sexe Convention et date Validation Incorrect pour l'officiel ", "Date, sexe Convention et date Validation Incorrects pour l'officiel ", "Pas de Convention pour l'officiel  au  niveau de jeu Concerné  ", "Date , niveau , sexe ,date Validation Convention Incorrects pour l'officiel ", " Pas de Convention pour le(la) Officiel(le) concerné(e) "}


    ''' <summary>
    ''' Window that lists anomalies. VisuAnomalie creates it on first use and Dispose releases it.
    ''' </summary>
    Public FormAnomalie As Form_Anomalie = Nothing

    Private PbAnomalie As Boolean = False

    ''' <summary>
    ''' Set while scanning one team's players when any entered player has a non-numeric or
    ''' non-positive shirt number. DetecteAnomalieGenerale resets it before each team.
    ''' </summary>
    Private AbsNum As Boolean = False

    ''' <summary>
    ''' Collected anomalies. Add_Anomalie grows the array one slot per call, and nothing in this
    ''' class clears it, so a second run appends to the first.
    ''' </summary>
    Public Anomalies As Anomalie() = {}

    ''' <summary>
    ''' Stores the sheet only; no check runs until a controle or Detecte method is called.
    ''' </summary>
    Public Sub New(FDME_tst As selrivan.Feuille)

        FDME = FDME_tst

    End Sub

    ''' <summary>
    ''' Disposes the anomaly window only when called through Dispose(); a finalizer-driven call with
    ''' disposing False does nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            If Not IsNothing(FormAnomalie) Then
                FormAnomalie.Dispose()
                FormAnomalie = Nothing
            End If

            GC.SuppressFinalize(Me)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose

        Dispose(True)

    End Sub

    ''' <summary>
    ''' Compares a later phase (Res2/Resv2, home/away) with an earlier one (Res1/Resv1). If both
    ''' later scores are 0 the phase counts as unplayed and no anomaly is raised. For example,
    ''' tie-break 0-0 after extra time 28-27 gives False, while tie-break 31-30 after extra time
    ''' 32-30 gives True because 31 &lt; 32.
    ''' </summary>
    Private Function Anomalie_Score(Res2 As Integer, Res1 As Integer, Resv2 As Integer, Resv1 As Integer) As Boolean

        ' Integer arguments are never Nothing, so the decisive test here is the non-zero sum of
        ' the later phase.
        If Not IsNothing(Res2) And Not IsNothing(Res1) And Not IsNothing(Resv2) And Not IsNothing(Resv1) And (Res2 + Resv2) <> 0 Then
            Return Res2 < Res1 Or Resv2 < Resv1
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Picks the score that should match the goals entered, walking from the latest phase back. It
    ''' returns the first value that exceeds the next earlier one, and otherwise the regulation
    ''' score. For example, Tb=0, pr2=30, pr1=28, fin=26 returns 30; all-zero later phases with
    ''' fin=25 return 25 because each comparison fails until fin.
    ''' </summary>
    Public Function ScoreFin(Tb As Integer, pr2 As Integer, pr1 As Integer, fin As Integer) As Integer

        If Tb > pr2 Then
            ScoreFin = Tb
        Else
            If pr2 > pr1 Then
                ScoreFin = pr2
            Else
                If pr1 > fin Then
                    ScoreFin = pr1
                Else
                    ScoreFin = fin
                End If
            End If
        End If


    End Function

    ''' <summary>
    ''' Shared licence check for any person on the sheet. A person who is not entered at all is
    ''' reported with CodeLicNul unless LicNull marks the role optional. An entered person without a
    ''' licence id is reported as unknown (16). A licensed person gets qualification-date and
    ''' suspension checks, all coded 16.
    ''' </summary>
    Private Sub controle_licdate(off As selrivan.lic, desoff As String, Optional LicNull As Boolean = False, Optional CodeLicNul As Long = 8)

        With FDME

            ' Entered means a licence id, or both a surname and a first name typed by hand, so a
            ' hand-typed name reaches the "unknown in database" branch below.
            If EstSaisi(off) Then
                If off.LNP Then

                End If

                If EstLicencie(off) Then

                    ' DateQualifOk returns 0 (valid), 1 (qualified after the match date), 3
                    ' (validity ended before the match date) or 4 (no qualification date); 0 adds
                    ' nothing.
                    Select Case DateQualifOk(off)

                        Case 1
                            Add_Anomalie(desoff & " " & off.AffNom_Club() & "  non licencié à la date de la rencontre", 16)
                        Case 2
                            Add_Anomalie(desoff & " " & off.AffNom_Club() & "  non licencié à la date initiale (" & .conclusion.Journee.Date_Fin.ToString("dd/MM/yyyy") & ")", 16)
                        Case 3
                            Add_Anomalie(desoff & " " & off.AffNom_Club() & "  n'est plus licencié à la date de la rencontre (fin de validité au " & off.Date_FinVal.ToString("dd/MM/yyyy") & ")", 16)
                        Case 4
                            Add_Anomalie(desoff & " " & off.AffNom_Club() & "  licence non qualifiée  , date qualification inconnue- etat: " & off.Etat, 16)
                    End Select

                    ' The match date is checked first; the sheet's initial day end date is checked
                    ' only when the person is not suspended on the match date, so at most one
                    ' suspension message is added.
                    If off.EstSuspendu(FDME.dateRenc) Then
                        Add_Anomalie(off.AffNom_Club() & " : est suspendu à la date de la rencontre " & FDME.dateRenc.ToString("dd/MM/yyyy"), 16)
                    Else
                        If off.EstSuspendu(FDME.conclusion.Journee.Date_Fin) Then
                            Add_Anomalie(off.AffNom_Club() & " : est suspendu à la date Initiale " & FDME.conclusion.Journee.Date_Fin.ToString("dd/MM/yyyy"), 16)
                        End If
                    End If

                Else
                    Add_Anomalie(desoff & off.AffNom_Club() & "  : Licencié(e) inconnu(e) dans la base", 16)

                End If
            Else

                ' Optional roles pass LicNull True so that an empty slot is not an anomaly.
                ' Mandatory roles default to code 8 unless the caller supplies a role-specific
                ' code.
                If Not LicNull Then
                    Add_Anomalie("Pas de " & desoff & " sur Feuille de Match", CodeLicNul)
                End If

            End If

        End With

    End Sub

    ''' <summary>
    ''' Appends one anomaly. ReDim Preserve to the old count as upper bound makes the array one
    ''' longer, so a list of 3 becomes 4 and the new item lands at index 3. Each call reallocates
    ''' the array.
    ''' </summary>
    Private Sub Add_Anomalie(descript As String, CodeAnomalie As Long)

        ReDim Preserve Anomalies(Anomalies.Count)
        Anomalies(Anomalies.Count - 1) = New Anomalie
        With Anomalies(Anomalies.Count - 1)
            .DesAnomalie = descript
            .CodeAnomalie = CodeAnomalie
        End With

    End Sub

    ''' <summary>
    ''' Shows the anomaly list only when the window is not already visible. With attente True it
    ''' fills the window and blocks in ShowDialog; otherwise it shows the window modelessly first
    ''' and then fills it.
    ''' </summary>
    Public Sub VisuAnomalie(Optional attente As Boolean = False)

        If IsNothing(FormAnomalie) Then
            FormAnomalie = New Form_Anomalie
        End If

        If FormAnomalie.Visible = False Then

            If attente Then

                FormAnomalie.TextEvol.Clear()
                FormAnomalie.BringToFront()
                FormAnomalie.ControlBox = True

                For Each Anomalie In Anomalies
                    FormAnomalie.AddAction(Anomalie.DesAnomalie)
                Next
                FormAnomalie.ShowDialog()

            Else
                FormAnomalie.Show()
                FormAnomalie.TextEvol.Clear()
                FormAnomalie.BringToFront()
                FormAnomalie.ControlBox = True

                For Each Anomalie In Anomalies
                    FormAnomalie.AddAction(Anomalie.DesAnomalie)
                Next
            End If


        End If

    End Sub

    ''' <summary>
    ''' Joins anomaly texts with line breaks, skipping code 1 (the "no check performed" notices).
    ''' TrimEnd with the newline characters also strips breaks that a description itself ends with,
    ''' as the burn-rule messages do. A list holding only code-1 items yields an empty string.
    ''' </summary>
    Public Function VersChaine() As String

        Dim retour As String = ""
        For Each Anomalie In Anomalies
            If Anomalie.CodeAnomalie <> 1 Then
                retour = retour & Anomalie.DesAnomalie & vbNewLine
            End If
        Next
        Return retour.TrimEnd(vbNewLine.ToCharArray())

    End Function

    ''' <summary>
    ''' Because VersChaine drops code-1 items, a sheet skipped as friendly, leisure or inter-league
    ''' shows no message box even though Anomalie_detectee is True.
    ''' </summary>
    Public Sub MsgBoxAnomalies()

        Dim message As String = ""

        If Anomalie_detectee() Then
            message = VersChaine()
            If message <> "" Then
                MsgBox(message)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Combines all codes with bitwise Or, so each anomaly category sets its own bit and repeats
    ''' collapse. For example, codes 16, 512 and 16 give 528. Code 0 (the database-age notice) adds
    ''' nothing, and code 1 sets the low bit.
    ''' </summary>
    Public Function CodeAnomalie() As Long

        Dim retour As Long = 0

        For Each Anomalie In Anomalies

            retour = retour Or Anomalie.CodeAnomalie

        Next

        Return retour

    End Function


    ''' <summary>
    ''' True as soon as any anomaly exists, including code-1 and code-0 notices; the result is a
    ''' boxed Boolean.
    ''' </summary>
    Public Function Anomalie_detectee() As Object
        Return Anomalies.Count > 0
    End Function

    ''' <summary>
    ''' A person counts as entered with a positive licence id, or with both names non-empty when the
    ''' id is 0 or negative. Nothing counts as not entered.
    ''' </summary>
    Private Function EstSaisi(ByRef licencie As selrivan.lic) As Boolean

        If IsNothing(licencie) Then
            EstSaisi = False
        Else
            With licencie
                If .LIC_ID > 0 Then
                    EstSaisi = True
                Else
                    If .nom <> "" And .prenom <> "" Then
                        EstSaisi = True
                    Else
                        EstSaisi = False
                    End If
                End If
            End With
        End If


    End Function

    ''' <summary>
    ''' Stricter than EstSaisi: only a positive licence id counts, so hand-typed names are not
    ''' licensed.
    ''' </summary>
    Private Function EstLicencie(ByRef licencie As selrivan.lic) As Boolean
        If IsNothing(licencie) Then
            EstLicencie = False
        Else
            If licencie.LIC_ID > 0 Then
                EstLicencie = True
            Else
                EstLicencie = False
            End If
        End If

    End Function

    ''' <summary>
    ''' The checks run in order: a missing qualification date (the default Date) gives 4 before any
    ''' comparison, a late qualification gives 1 before the end of validity is looked at, and an
    ''' expired licence gives 3.
    ''' </summary>
    Private Function DateQualifOk(ByRef licencie As selrivan.lic) As Byte

        If licencie.Date_Qualif = Nothing Then
            DateQualifOk = 4
        Else
            If licencie.Date_Qualif > FDME.dateRenc Then
                DateQualifOk = 1
            Else
                If licencie.Date_FinVal < FDME.dateRenc Then
                    DateQualifOk = 3
                Else
                    DateQualifOk = 0
                End If
            End If
            End If


    End Function

    ''' <summary>
    ''' Applies the competition's age bounds to licensed people only. A player under age_min passes
    ''' if listed on the DTN list or up-graded for this competition; in that case only levels of
    ''' 99999 and above record an informational code-2 note. Otherwise "too young" is coded 8192.
    ''' The age_max check runs only when the player is not under age_min.
    ''' </summary>
    Private Sub AnomalieAge(ByRef licencie As selrivan.lic)
        If EstLicencie(licencie) Then
            If licencie.age < FDME.conclusion.champ.age_min Then
                If licencie.ListeDTNOk(FDME.conclusion.champ) Or licencie.SurClasstRegDep(FDME.conclusion.champ) Then

                    If FDME.conclusion.champ.niveau >= 99999 Then
                        Add_Anomalie(licencie.AffNom_Club() & "est autorisé(e) à évoluer hors de sa catégorie à ce niveau de compétition ", 0002)
                    End If

                Else
                    Add_Anomalie(licencie.AffNom_Club() & " est trop jeune (" & licencie.age & ") pour le championnat (Age Mini:" & FDME.conclusion.champ.age_min & " ans)", 8192)
                End If
            Else
                If licencie.age > FDME.conclusion.champ.age_max Then

                    Add_Anomalie(licencie.AffNom_Club() & " est trop agé (" & licencie.age & ") pour le championnat (Age Maxi:" & FDME.conclusion.champ.age_max & " ans)", 8192)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the anomaly text instead of adding it, and returns an empty string when the licence
    ''' is unknown, when the competition sex is 0 (no restriction) or when the sexes match.
    ''' controle_joueur adds it with code 33554432.
    ''' </summary>
    Private Function AnomalieSexe(ByRef licencie As selrivan.lic) As String

        If EstLicencie(licencie) Then
            If FDME.conclusion.champ.sexe <> 0 Then
                If licencie.sexe <> FDME.conclusion.champ.sexe Then
                    Return licencie.AffNom_Club() & " Licence de sexe incorrect (" & FonctionsFeuille.STR_SEXE(licencie.sexe) & ") pour le championnat (" & FonctionsFeuille.STR_SEXE(FDME.conclusion.champ.sexe) & ")"
                End If
            End If
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Checks one player of team equ. It looks for the same licence on the other side, then runs
    ''' licence, age, sex, licence-type, convention, burn and double-match checks. When joueurs is
    ''' given, it also checks that team's licence-category quotas. Nothing is done when the player
    ''' has no licence object.
    ''' </summary>
    Public Sub controle_joueur(joueur As selrivan.jou, equ As selrivan.equipe, joueurs As selrivan.listejoueurs)

        Dim des As String = ""

        Dim str As String = ""

        With FDME

            If Not IsNothing(joueur.lic) Then
                ' Only types of more than two characters starting "JR" are looked up among the
                ' visiting players, so a visiting player is not compared against itself here.
                If joueur.typeJou.Length > 2 AndAlso joueur.typeJou.Substring(0, 2) = "JR" Then
                    Dim jou = .joueurs_vis.TrouveLic(joueur.lic)
                    If Not IsNothing(jou) Then
                        Add_Anomalie(jou.lic.AffNom_Club() & " ne peut être présent en tant que joueur recevant et  visiteur", 0008)
                    End If
                End If

                If joueur.lic.LNP Then

                End If

                If EstLicencie(joueur.lic) Then

                    controle_licdate(joueur.lic, equ.nom & "->")

                    AnomalieAge(joueur.lic)
                    des = AnomalieSexe(joueur.lic)
                    If des <> "" Then
                        Add_Anomalie(des, 33554432)
                    End If

                    ' Licence type and convention rules are skipped for LOISIR and AMICAL
                    ' competitions.
                    If .conclusion.champ.TypeComp <> "LOISIR" And .conclusion.champ.TypeComp <> "AMICAL" Then
                        If Not joueur.lic.EstJoueur(False) Then
                            Add_Anomalie(joueur.lic.AffNom_Club() & " ne dispose pas de licence joueur Licence :" & joueur.lic.libelleQualite(), 16)
                        End If


                        ' The convention check runs when the player's club differs from the team's
                        ' club (and is not 0), or when the team is already marked as using a
                        ' convention. Marking the team -1 then makes every later player and
                        ' official of that team go through EstDansConvention too, until
                        ' DetecteAnomalieGenerale resets it.
                        If (Not IsNothing(joueur.lic.structlic) AndAlso (Not joueur.lic.structlic.STR_ID = equ.Struct.STR_ID And joueur.lic.structlic.STR_ID <> 0)) Or equ.convention <> 0 Then

                            If equ.convention = 0 Then
                                equ.convention = -1
                            End If

                            Dim Ret = joueur.lic.EstDansConvention(equ, "J", .conclusion.champ.niveau, .conclusion.champ.sexe, .dateRenc)


                            ' EstDansConvention's result indexes TEXT_ANOMALIE_CONVENTION
                            ' directly, so it must stay within 0..32. Any positive result is coded
                            ' 256.
                            If equ.convention <> 0 And Ret > 0 Then
                                Add_Anomalie(joueur.lic.AffNom_Club() & TEXT_ANOMALIE_CONVENTION(Ret), 256)

                            End If

                        End If
                    End If

                    ' In a Coupe de France only automatic burns are reported, with the number of
                    ' higher-level matches played.
                    If .conclusion.champ.CoupedeFrance Then

                        Dim frais = joueur.lic.EstBruleCpe(.dateRenc, .conclusion.champ)

                        If frais.BrulageAuto Then
                            des = joueur.lic.AffNom_Club() & " : a disputé " & frais.NbMatchs & " rencontre(s) au niveau supérieur , brulé(e) en coupe de france " & vbNewLine
                            Add_Anomalie(des, 134217728)

                        End If


                    End If


                    If .conclusion.champ.TypeComp = "COMP" Then
                        Dim frais = joueur.lic.EstBrule(.dateRenc, .conclusion.champ)

                        ' In COMP competitions a manual burn is always reported. An automatic burn
                        ' is reported only if the competition enables burn checks and the player
                        ' has no DTN exemption.
                        If frais.BrulageManu Or (frais.BrulageAuto And .conclusion.champ.indic_brulage And Not joueur.lic.AutorisationBrulageDTN) Then

                            des = joueur.lic.AffNom_Club() & " : est brulé à la date de la rencontre " & .dateRenc.ToString("dd/MM/yyyy") & "pour ce niveau de championnat" & vbNewLine
                            If Not frais.BrulageAuto Then
                                des = des & " Brulage Manuel le " & frais.DateManu.ToString("dd/MM/yyyy") & "  " & frais.NbMatchs & " Matchs joués au niveau supérieur (" & frais.Niveau & ")"
                            Else
                                des = des & " Brulage Automatique "
                                ' An automatic burn with no recorded date omits the date part of
                                ' the message.
                                If Not frais.DateAuto = Nothing Then
                                    des = des & "le " & frais.DateAuto.ToString("dd/MM/yyyy") & "  "
                                End If
                                des = des & frais.NbMatchs & " Matchs joués au niveau supérieur (" & frais.Niveau & ")"
                            End If

                            Add_Anomalie(des, 134217728)

                        End If

                    End If

                    ' PresenceFeuille lists the player's other appearances in the week. The list
                    ' is built again for the loop, and the leading comma is removed later with
                    ' Substring(1); for example, "A" and "B" give ",A,B" and then "A,B".
                    If joueur.lic.PresenceFeuille(.dateRenc, .HeureRenc, .conclusion.Journee.Date_Fin, .conclusion.champ).Count > 0 Then
                        str = ""
                        For Each stri In joueur.lic.PresenceFeuille(.dateRenc, .HeureRenc, .conclusion.Journee.Date_Fin, .conclusion.champ)
                            str = str & "," & stri
                        Next

                        ' With a DTN double-match authorisation the appearance is logged as
                        ' informational code 4. Exit Sub then skips the quota check below for this
                        ' call.
                        If joueur.lic.AutorisationDoublageDTN Then
                            Add_Anomalie(joueur.lic.AffNom_Club() & " : A disputé une autre rencontre sur la semaine  " & str.Substring(1), 4)
                            Add_Anomalie(joueur.lic.AffNom_Club() & " est autorisé(e) à doubler DTN", 4)
                            Exit Sub
                        Else
                            Add_Anomalie(joueur.lic.AffNom_Club() & " : A disputé une autre rencontre sur la semaine  " & str.Substring(1), 67108864)
                        End If

                    End If

                Else
                    Add_Anomalie(joueur.lic.AffNom_Club() & " : Inconnu dans base licencié , pas de controle effectué", 16)
                End If




                ' DetecteAnomalieGenerale passes Nothing here and checks quotas itself. When a
                ' team list is given, an excess over the combined B/C/D/E limit is the only quota
                ' reported; the separate E, B/D, C and D limits are checked only when the combined
                ' limit holds.
                If Not IsNothing(joueurs) Then

                    Dim nb_licBCDE = equ.champ.NblicBcdeAutorisee
                    Dim nb_licE = equ.champ.NblicEAutorisee(equ.struct.STR_ID)
                    Dim nb_licBD = equ.champ.NblicBdAutorisee
                    Dim nb_licC = equ.champ.NblicCAutorisee
                    Dim nb_licD = equ.champ.NblicDAutorisee

                    If joueurs.NbLicBCDE > nb_licBCDE Then
                        Add_Anomalie(" Le nombre de licences B,C,D ou E du club " & equ.nom & " est superieur au nombre autorisé " & nb_licBCDE, 32)
                    Else
                        If joueurs.NbLicE > nb_licE Then
                            Add_Anomalie(" Le nombre de licences Etrangères (E) du club  " & equ.nom & " est superieur au nombre autorisé " & nb_licE, 32)
                        End If
                        If joueurs.NbLicBD > nb_licBD Then
                            Add_Anomalie(" Le nombre de licences (B) ou (D) du club  " & equ.nom & " est superieur au nombre autorisé " & nb_licBD, 32)
                        End If
                        If joueurs.NbLicC > nb_licC Then
                            Add_Anomalie(" Le nombre de licences (C) du club  " & equ.nom & " est superieur au nombre autorisé " & nb_licC, 32)
                        End If
                        If joueurs.NbLicD > nb_licD Then
                            Add_Anomalie(" Le nombre de licences (D) du club " & equ.nom & " est superieur au nombre autorisé " & nb_licD, 32)

                        End If
                    End If
                End If

            End If

        End With
    End Sub

    ''' <summary>
    ''' Checks one referee slot. A missing referee is reported with code 1024 unless LicNull marks
    ''' the slot optional; most referee-specific problems use code 2048. An exception is logged
    ''' through traiterreur and not rethrown, so the remaining checks of DetecteAnomalieGenerale
    ''' still run.
    ''' </summary>
    Private Sub controle_arbitre(arbitre As selrivan.lic, desoff As String, Optional LicNull As Boolean = False, Optional frais_arb As selrivan.Frais = Nothing)

        Try


            If Not IsNothing(arbitre) Then


                controle_licdate(arbitre, desoff, LicNull, 1024)
                If EstLicencie(arbitre) Then
                    ' Passes True to EstJoueur, whereas controle_joueur passes False, so referees
                    ' are judged by a different licence-type rule.
                    If Not arbitre.EstJoueur(True) Then
                        Add_Anomalie("L'arbitre " & arbitre.AffNom_Club() & " ne dispose pas de licence joueur Licence :" & arbitre.libelleQualite(), 2048)
                    End If
                    If arbitre.age < FDME.conclusion.champ.age_min Then
                        Add_Anomalie("L'arbitre " & arbitre.AffNom_Club() & " est trop jeune (" & arbitre.age & " ans) pour le championnat (Age Mini:" & FDME.conclusion.champ.age_min & " ans)", 2048)
                    End If

                    If Not arbitre.EstArbitre Then
                        Add_Anomalie("L'arbitre " & arbitre.AffNom_Club() & " n'est pas présent dans la base arbitre ", 2048)
                    Else

                        If FDME.conclusion.champ.SaisieFraisOk Then

                            ' Expenses are checked only when the competition takes expense
                            ' entries, an expense record was passed and the referee's club is not
                            ' one of the match clubs. The record is reported (131072) when both
                            ' amounts are zero and it is not flagged as entered.
                            If Not IsNothing(frais_arb) And Not FDME.EstClubRencontre(arbitre.structlic) Then

                                If frais_arb.Indfrais = 0F And frais_arb.Indkil = 0F And frais_arb.saisi = False Then
                                    Add_Anomalie("Pas de Frais saisis pour l'arbitre " & arbitre.AffNom_Club(), 131072)
                                End If

                            End If

                        End If

                        ' Any status whose label is not exactly "Actif" is reported with that
                        ' label.
                        If FonctionsFeuille.Libelle_Arb_Statut(arbitre.StatutArb) <> "Actif" Then

                            Add_Anomalie("L'arbitre " & arbitre.AffNom_Club() & " n'est pas actif , Statut:" & FonctionsFeuille.Libelle_Arb_Statut(arbitre.StatutArb), 2048)

                        End If

                    End If

                    If arbitre.EstSuspendu(FDME.dateRenc) Then
                        Add_Anomalie(arbitre.AffNom_Club() & " : est suspendu à la date de la rencontre " & FDME.dateRenc.ToString("dd/MM/yyyy"), 16)
                    Else
                        If arbitre.EstSuspendu(FDME.conclusion.Journee.Date_Fin) Then
                            Add_Anomalie(arbitre.AffNom_Club() & " : est suspendu à la date Initiale " & FDME.conclusion.Journee.Date_Fin.ToString("dd/MM/yyyy"), 16)
                        End If
                    End If
                Else
                    Add_Anomalie(arbitre.AffNom_Club() & " : Inconnu dans base licencié , pas de controle effectué", 16)
                End If

            End If

        Catch ex As Exception
            traiterreur(False, "erreur controle arbitre : -> " & ex.Message & vbNewLine & ex.StackTrace, True)
        End Try

    End Sub

    ''' <summary>
    ''' Reports the good-conduct certificate result straight to a message box instead of the anomaly
    ''' list. Date.MaxValue means no certificate at all; any other date later than the match date
    ''' means it was not yet valid on that date.
    ''' </summary>
    Public Sub controle_honorabilite(licencie As selrivan.lic)

        Try

            If licencie.DateHonorabilite < Date.MaxValue Then
                If licencie.DateHonorabilite > FDME.dateRenc Then
                    MsgBox("Le licencié ne dispose pas de certificat honorabilité validé dans selrivan à la date de la rencontre")
                End If
            Else
                MsgBox("Le licencié ne dispose pas de certificat honorabilité validé dans selrivan")
            End If

        Catch ex As Exception
            traiterreur(False, "erreur controle honorabilité : -> " & ex.Message & vbNewLine & ex.StackTrace, True)
        End Try

    End Sub

    ''' <summary>
    ''' Checks one team official. A type starting "OR" is a home official; any other type of more
    ''' than two characters is treated as visiting. The official must not also appear on the
    ''' opposing side, and may also play for their own side only when they are the team's sole
    ''' official and that player entry is captain. Duplicate-role problems use code 65536.
    ''' </summary>
    Public Sub controle_officiel(joueur As selrivan.jou, equ As selrivan.equipe)

        Dim des As String = ""

        If Not IsNothing(joueur.lic) Then
            If joueur.typeJou.Length > 2 Then
                If joueur.typeJou.Substring(0, 2) = "OR" Then

                    Dim jou = FDME.joueurs_rec.TrouveLic(joueur.lic)
                    If Not IsNothing(jou) Then
                        If FDME.officiels_rec.NbJoueurs > 1 Then
                            Add_Anomalie(jou.lic.AffNom_Club() & " est présent en tant que Joueur et Officiel non unique", 65536)
                        Else
                            If jou.capitaine = False Then
                                Add_Anomalie(jou.lic.AffNom_Club() & "est présent en tant que Joueur et Officiel sans être Capitaine", 65536)
                            End If
                        End If
                    End If

                    jou = FDME.joueurs_vis.TrouveLic(joueur.lic)
                    If Not IsNothing(jou) Then
                        Add_Anomalie(jou.lic.AffNom_Club() & " ne peut être présent en tant qu'officiel recevant et joueur visiteur", 65536)
                    End If

                    jou = FDME.officiels_vis.TrouveLic(joueur.lic)
                    If Not IsNothing(jou) Then
                        Add_Anomalie(jou.lic.AffNom_Club() & " ne peut être présent en tant qu'officiel recevant et  visiteur", 65536)
                    End If

                Else

                    Dim jou = FDME.joueurs_vis.TrouveLic(joueur.lic)
                    If Not IsNothing(jou) Then
                        If FDME.officiels_vis.NbJoueurs > 1 Then
                            Add_Anomalie(jou.lic.AffNom_Club() & " est présent en tant que Joueur et Officiel non unique", 65536)
                        Else
                            If jou.capitaine = False Then
                                Add_Anomalie(jou.lic.AffNom_Club() & "est présent en tant que Joueur et Officiel sans être Capitaine", 65536)
                            End If
                        End If

                    End If

                    jou = FDME.joueurs_rec.TrouveLic(joueur.lic)
                    If Not IsNothing(jou) Then
                        Add_Anomalie(jou.lic.AffNom_Club() & " ne peut être présent en tant qu'officiel visiteur et joueur recevant", 65536)
                    End If

                End If
            End If

            If Not IsNothing(joueur.lic.structlic) Then
                des = joueur.lic.structlic.STR_NOM & " -> "
            Else
                des = ""
            End If

            ' Only types starting with "O" (any case) get the licence check, with code 65536 when
            ' the official is missing.
            If Not IsNothing(joueur.typeJou) Then

                If joueur.typeJou.Substring(0, 1).ToUpper = "O" Then
                    controle_licdate(joueur.lic, des, False, 65536)
                End If
            Else
                Add_Anomalie(joueur.lic.AffNom_Club() & " :pb typejou", 65536)
            End If

            With joueur.lic

                If .LNP Then

                End If
                ' Only the responsible official of a licensed team must be of age on the match
                ' date and, in national M18 competitions, must appear on the approved coaches
                ' list.
                If EstLicencie(joueur.lic) AndAlso joueur.responsable Then
                    If Not .EstMajeur(FDME.dateRenc) Then
                        Add_Anomalie(.AffNom_Club() & " , officiel responsable n'est pas majeur à la date de la rencontre :" & FDME.dateRenc.ToString("dd/MM/yyyy"), 16)
                    End If
                    If FDME.conclusion.champ.M18nat Then
                        If Not .EstEntM18 Then
                            Add_Anomalie(.AffNom_Club() & " , officiel responsable n'est pas dans la liste des entraineurs autorisés -18, -17 Nationaux ", 65536)
                        End If
                    End If
                End If

            End With


            If joueur.typeJou.Substring(0, 1) = "O" Then
                ' Same trigger as for players, with type "O" passed to EstDansConvention. Whenever
                ' this branch runs, the team ends up marked -1, so all of that team's later
                ' officials are convention-checked.
                If (Not IsNothing(joueur.lic.structlic) AndAlso (Not joueur.lic.structlic.STR_ID = equ.Struct.STR_ID And joueur.lic.structlic.STR_ID <> 0)) Or equ.convention <> 0 Then

                    If equ.convention = 0 Then
                        equ.convention = -1
                    End If

                    Dim Ret = joueur.lic.EstDansConvention(equ, "O", FDME.conclusion.champ.niveau, FDME.conclusion.champ.sexe, FDME.dateRenc)

                    ' With the shift in the next line, a result of 14 reads entry 14, 15 reads
                    ' entry 17 and 32 reads entry 34, the last one.
                    If equ.convention <> 0 And Ret > 0 Then
                        ' From entry 15 on, the officials' table holds two entries more than the players' one.
                        Add_Anomalie(joueur.lic.AffNom_Club() & TEXT_ANOMALIE_OFF_CONVENTION(If(Ret < 15, Ret, Ret + 2)), 256)

                    End If

                    equ.convention = -1

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks a scoring-table official against the table-official register. An unknown person, or a
    ''' validity end date earlier than the match date, is coded 262144. A missing person is ignored.
    ''' </summary>
    Public Sub controle_OffTable(lictest As selrivan.lic, strfct As String)

        Try

            If IsNothing(lictest) Then

                Exit Sub

            End If


            If Not lictest.EstOfficielTable Then
                Add_Anomalie("Le " & strfct & " " & lictest.AffNom_Club() & " Officiel de Table inconnu dans selrivan ", 262144)
            Else
                Dim dat = lictest.DateFinOffTable()
                ' A database null end date is replaced by Nothing before it is compared with the
                ' match date.
                If IsDBNull(dat) Then
                    dat = Nothing
                End If
                If dat < FDME.conclusion.dateRenc Then
                    Add_Anomalie("Le " & strfct & " " & lictest.AffNom_Club() & "Date de Fin de Validité Officiel de Table incorrecte : " & dat.ToString("dd/MM/yyyy"), 262144)
                End If

            End If

        Catch ex As Exception

            traiterreur("true", "Erreur controle officiel de Table " & ex.Message & vbNewLine & ex.StackTrace, True)

        End Try


    End Sub

    ''' <summary>
    ''' Returns the person's LNP flag and False for an empty slot; DetecteINV builds its mask from
    ''' it.
    ''' </summary>
    Public Function Controle_INV(lictest As selrivan.lic) As Boolean

        If Not IsNothing(lictest) Then
            Return lictest.LNP
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds a bit mask of which groups include an LNP person: 1 for any match official (table,
    ''' referees, delegates, escorts), 2 for home players or officials, 4 for visiting players or
    ''' officials. For example, an LNP secretary plus an LNP visiting player gives 1 Or 4 = 5.
    ''' </summary>
    Public Function DetecteINV() As Integer

        DetecteINV = 0

        With FDME

            If Controle_INV(.secretaire) Then
                DetecteINV = DetecteINV Or 1
            End If

            If Controle_INV(.chronometreur) Then
                DetecteINV = DetecteINV Or 1
            End If

            If Controle_INV(.police) Then
                DetecteINV = DetecteINV Or 1
            End If

            If Controle_INV(.speaker) Then
                DetecteINV = DetecteINV Or 1
            End If

            If Controle_INV(.tuteur) Then
                DetecteINV = DetecteINV Or 1
            End If

            If Controle_INV(.suiveur) Then
                DetecteINV = DetecteINV Or 1
            End If
            If Controle_INV(.delegue) Then
                DetecteINV = DetecteINV Or 1
            End If
            If Controle_INV(.arbitre1) Then
                DetecteINV = DetecteINV Or 1
            End If
            If Controle_INV(.arbitre2) Then
                DetecteINV = DetecteINV Or 1
            End If
            If Controle_INV(.accompagnateur) Then
                DetecteINV = DetecteINV Or 1
            End If
            If Controle_INV(.accompagnateur_ea) Then
                DetecteINV = DetecteINV Or 1
            End If
            If Controle_INV(.delegue_off) Then
                DetecteINV = DetecteINV Or 1
            End If
            For Each joueur In .joueurs_rec.listeJou

                If Controle_INV(joueur.lic) Then
                    DetecteINV = DetecteINV Or 2
                End If

            Next
            For Each joueur In .officiels_rec.listeJou

                If Controle_INV(joueur.lic) Then
                    DetecteINV = DetecteINV Or 2
                End If

            Next

            For Each joueur In .joueurs_vis.listeJou

                If Controle_INV(joueur.lic) Then
                    DetecteINV = DetecteINV Or 4
                End If
            Next
            For Each joueur In .officiels_vis.listeJou

                If Controle_INV(joueur.lic) Then
                    DetecteINV = DetecteINV Or 4
                End If

            Next

        End With

    End Function

    ''' <summary>
    ''' Runs the same five score-order checks as DetecteAnomalieGenerale but returns the text
    ''' instead of recording anomalies. Each hit is prefixed with a line break, so a non-empty
    ''' result starts with one and no problems give an empty string.
    ''' </summary>
    Public Function DetecteAnomalieScore() As String

        Dim ANOMALIE_SCORE As String = ""

        With FDME

            If Me.Anomalie_Score(.sc_Tb_rec, .sc_Pr2_rec, .sc_Tb_vis, .sc_Pr2_vis) Then
                ANOMALIE_SCORE = ANOMALIE_SCORE & vbNewLine & " Le score apr\'e8s Tirs au but ne peut \'eatre inf\'e9rieur au score  apr\'e8s prolongation "
            End If

            If Me.Anomalie_Score(.sc_Tb_rec, .sc_Fi_rec, .sc_Tb_vis, .sc_Fi_vis) Then
                ANOMALIE_SCORE = ANOMALIE_SCORE & vbNewLine & "  Le score apr\'e8s Tirs au but ne peut \'eatre inf\'e9rieur au score  final temps r\'e8glementaire "
            End If

            If Me.Anomalie_Score(.sc_Pr2_rec, .sc_Pr1_rec, .sc_Pr2_vis, .sc_Pr1_vis) Then
                ANOMALIE_SCORE = ANOMALIE_SCORE & vbNewLine & "  Le score apr\'e8s 2\'e8me prolongation ne peut \'eatre inf\'e9rieur au score  apr\'e8s 1\'e8re prolongation  "
            End If

            If Me.Anomalie_Score(.sc_Pr1_rec, .sc_Fi_rec, .sc_Pr1_vis, .sc_Fi_vis) Then
                ANOMALIE_SCORE = ANOMALIE_SCORE & vbNewLine & " Le score apr\'e8s 1\'e8re prolongation ne peut \'eatre inf\'e9rieur au score  final temps r\'e8glementaire"
            End If

            ' The half-time check compares the regulation score with the first period entry, and
            ' only when both teams have period scores.
            If .sc_per_rec.Count > 0 And .sc_per_vis.Count > 0 Then
                If Me.Anomalie_Score(.sc_Fi_rec, .sc_per_rec(0), .sc_Fi_vis, .sc_per_vis(0)) Then
                    ANOMALIE_SCORE = ANOMALIE_SCORE & vbNewLine & " Le score final temps r\'e8glementaire ne peut \'eatre inf\'e9rieur au score \'e0 la mi-temps"
                End If
            End If


        End With
        Return ANOMALIE_SCORE

    End Function

    ''' <summary>
    ''' Main check pass over the whole sheet. It adds anomalies in a fixed order: table officials
    ''' and referees, home players and officials, visiting players, table-official club and register
    ''' rules, visiting officials, special player lists, medical staff, licence quotas, then scores.
    ''' An exception stops the pass, is logged through traiterreur and is not rethrown, so anomalies
    ''' found before it remain.
    ''' </summary>
    Public Sub DetecteAnomalieGenerale()

        Try


            Dim trouve_cap As Boolean = False
            Dim nb As Byte = 0
            Dim des As String = ""

            With FDME


                ' Negative convention values are only the marks left by an earlier pass, so they
                ' are cleared here before the player and official checks set them again. Positive
                ' values are kept.
                If .conclusion.EqRec.convention < 0 Then
                    .conclusion.EqRec.convention = 0
                End If

                If .conclusion.EqVis.convention < 0 Then
                    .conclusion.EqVis.convention = 0
                End If

                ' Inter-league, leisure and friendly matches record a single code-1 notice and
                ' stop. Since VersChaine ignores code 1, callers that show the text see nothing.
                If .conclusion.champ.TypeComp = "INTER" Then
                    Add_Anomalie("pas de contrôle effectué pour interligues,intercomités ou interpoles", 1)
                    Exit Sub
                End If

                If .conclusion.champ.TypeComp = "LOISIR" Then
                    Add_Anomalie("pas de contrôle effectué pour les Loisirs", 1)
                    Exit Sub
                End If

                If .conclusion.champ.Amical Then
                    Add_Anomalie("Match Amical , pas de contrôle effectué", 1)
                    Exit Sub
                End If


                ' Secretary, timekeeper and hall manager are mandatory, each with its own
                ' missing-person code; the judges, delegates and escorts below pass LicNull True
                ' and are optional.
                controle_licdate(.secretaire, "Secretaire", False, 16384)
                controle_licdate(.chronometreur, "Chronométreur", False, 32768)
                controle_licdate(.police, "Responsable Salle", False, 64)
                If EstLicencie(.police) Then
                    ' The hall manager must belong to a club listed for the home team or the host
                    ' team and must be of age on the match date.
                    If Not .conclusion.EqRec.listeclubs.Contains(.police.structlic.STR_ID) AndAlso Not .conclusion.EqHeb.listeclubs.Contains(.police.structlic.STR_ID) Then
                        Add_Anomalie(" Le responsable de salle n'est pas licencié du club recevant ni hébergeur", 64)
                    End If
                    If Not .police.EstMajeur(FDME.dateRenc) Then
                        Add_Anomalie(" Le responsable de salle n'est pas un licencié majeur", 64)
                    End If
                End If


                controle_licdate(.suiveur, "Juge Observateur", True, 8)
                controle_licdate(.tuteur, "Tuteur de Table", True, 8)
                controle_licdate(.delegue, "Juge Delegue", True, 8)

                controle_arbitre(.arbitre1, "Juge Arbitre 1", False, FDME.frais_arb1)
                ' The first referee is mandatory; the second is optional.
                controle_arbitre(.arbitre2, "Juge Arbitre 2", True, FDME.frais_arb2)

                controle_licdate(.delegue_off, "Delegue Officiel", True, 8)
                controle_licdate(.accompagnateur, "Juge Accompagnateur", True, 8)
                controle_licdate(.accompagnateur_ea, "Accompagnateur Ecole Arbitrage Certifié", True, 8)

                ' With a referee draw, the first referee and the player not drawn must both be
                ' filled in. Otherwise at least one referee is required.
                If .tirage_sort Then
                    If IsNothing(.arbitre1) Then
                        Add_Anomalie("Tirage au sort arbitre mais joueur arbitre non sélectionné", 4194304)
                    End If
                    If IsNothing(.joueur_non_tire_sort) Then
                        Add_Anomalie("Tirage au sort arbitre mais joueur non tiré au sort non sélectionné", 4194304)
                    End If
                Else
                    If IsNothing(.arbitre1) And IsNothing(.arbitre2) Then
                        Add_Anomalie("Pas d'arbitre sur la feuille de match", 1024)
                    End If
                End If


                trouve_cap = False
                nb = 0
                AbsNum = False

                ' Every home player is checked individually, but only entered players count toward
                ' the total, the captain and the numbering rule.
                For Each joueur In .joueurs_rec.listeJou

                    controle_joueur(joueur, .conclusion.EqRec, Nothing)

                    If EstSaisi(joueur.lic) Then

                        nb = nb + 1

                        'controle licence

                        If joueur.capitaine Then
                            trouve_cap = True
                        End If

                        If Not IsNumeric(joueur.numero) Then
                            AbsNum = True
                        Else
                            If joueur.numero <= 0 Then
                                AbsNum = True
                            End If

                        End If
                    End If

                Next


                ' A home no-show flag with entered players is contradictory (512). With no-show
                ' and no players, the roster rules below are skipped.
                If .forfait_R And nb > 0 Then
                    Add_Anomalie("Absence Club Recevant cochée avec joueurs saisis dans Equipe Recevante", 512)
                End If


                If Not (.forfait_R And nb = 0) Then

                    If AbsNum Then
                        Add_Anomalie(" Numéro manquant dans liste joueurs recevants", 8)
                    End If
                    If Not trouve_cap Then
                        Add_Anomalie(" Pas de capitaine dans liste joueurs recevants", 8)
                    End If
                    ' The five-player minimum is checked before the officials loop adds its people
                    ' to nb, so officials never count toward it.
                    If nb < 5 Then
                        Add_Anomalie("Moins de cinq joueurs liste joueurs recevants", 2097152)
                    End If


                    trouve_cap = False

                    For Each joueur In .officiels_rec.listeJou

                        controle_officiel(joueur, .conclusion.EqRec)

                        If EstSaisi(joueur.lic) Then

                            nb = nb + 1
                            If joueur.responsable Then
                                trouve_cap = True
                            End If

                        End If
                    Next

                    If Not trouve_cap Then
                        Add_Anomalie(" Pas d'officiel responsable recevants", 65536)
                    End If
                End If

                ' Reserve-player rules for the home team run even when the home team is marked
                ' absent.
                des = .conclusion.EqRec.AnomalieReserve(.joueurs_rec)
                If des <> "" Then
                    Add_Anomalie(des, 524288)
                End If


                ' Counters are reset so that the visiting team is counted from zero.
                trouve_cap = False
                nb = 0
                AbsNum = False

                For Each joueur In .joueurs_vis.listeJou

                    controle_joueur(joueur, .conclusion.EqVis, Nothing)

                    If EstSaisi(joueur.lic) Then

                        nb = nb + 1

                        'controle licence

                        If joueur.capitaine Then
                            trouve_cap = True
                        End If

                        If Not IsNumeric(joueur.numero) Then
                            AbsNum = True
                        Else
                            If joueur.numero <= 0 Then
                                AbsNum = True
                            End If

                        End If
                    End If

                Next

                If .conclusion.EqRec.convention <> 0 Or .conclusion.EqRec.Est_Convention Then

                    Dim nb_dansconv = 0

                    For Each joueur In .joueurs_rec.listeJou

                        If Not IsNothing(joueur.lic) Then

                        End If

                    Next

                    For Each joueur In .officiels_rec.listeJou

                        If Not IsNothing(joueur.lic) And Left(joueur.typeJou, 1) = "O" Then

                        End If
                    Next

                End If

                If .conclusion.EqVis.convention <> 0 Or .conclusion.EqVis.Est_Convention Then

                    Dim nb_dansconv = 0

                    For Each joueur In .joueurs_vis.listeJou

                        If Not IsNothing(joueur.lic) Then

                        End If

                    Next

                    For Each joueur In .officiels_vis.listeJou

                        If Not IsNothing(joueur.lic) And Left(joueur.typeJou, 1) = "O" Then

                        End If
                    Next

                End If


                ' Club-membership rules for table staff apply below level 2000 or when SEC_VIS is
                ' set, excluding levels 110, 120 and 130: the timekeeper must be from a home-team
                ' club and the secretary from a visiting-team club.
                If (.conclusion.champ.niveau < 2000 Or .conclusion.champ.SEC_VIS) AndAlso (.conclusion.champ.niveau <> 110 And .conclusion.champ.niveau <> 120 And .conclusion.champ.niveau <> 130) Then


                    If Not IsNothing(.chronometreur) Then
                        If Not .conclusion.EqRec.listeclubs.Contains(.chronometreur.structlic.STR_ID) Then
                            Add_Anomalie("Le chronometreur n'est pas membre du club recevant", 32768)
                        End If
                    End If

                    If Not IsNothing(.secretaire) Then
                        If Not .conclusion.EqVis.listeclubs.Contains(.secretaire.structlic.STR_ID) Then
                            Add_Anomalie("Le secretaire n'est pas membre du club visiteur", 16384)
                        End If
                    End If

                End If


                ' The register check for table officials uses the same level rule but is switched
                ' by OFF_CARTE instead of SEC_VIS.
                If (.conclusion.champ.niveau < 2000 Or .conclusion.champ.OFF_CARTE) AndAlso (.conclusion.champ.niveau <> 110 And .conclusion.champ.niveau <> 120 And .conclusion.champ.niveau <> 130) Then

                    controle_OffTable(.chronometreur, "chronométreur")
                    controle_OffTable(.secretaire, "secrétaire")

                End If

                ' nb still holds the visiting player count here, because the table checks above do
                ' not change it.
                If .forfait_V And nb > 0 Then
                    Add_Anomalie("Absence Club Visiteur cochée avec joueurs saisis dans Equipe Visiteur", 512)
                End If

                If Not (.forfait_V And nb = 0) Then


                    If AbsNum Then
                        Add_Anomalie(" Numéro manquant dans liste joueurs visiteurs", 8)
                    End If
                    If Not trouve_cap Then
                        Add_Anomalie(" Pas de capitaine dans liste joueurs visiteurs", 8)
                    End If
                    If nb < 5 Then
                        Add_Anomalie("Moins de cinq joueurs liste joueurs visiteurs", 2097152)
                    End If

                    trouve_cap = False
                    For Each joueur In FDME.officiels_vis.listeJou

                        controle_officiel(joueur, .conclusion.EqVis)

                        If EstSaisi(joueur.lic) Then

                            nb = nb + 1
                            If joueur.responsable Then
                                trouve_cap = True
                            End If

                        End If
                    Next

                    If Not trouve_cap Then
                        Add_Anomalie(" Pas d'officiel responsable visiteurs", 65536)
                    End If

                    ' Unlike the home side, the visitors' reserve-player rules run only when the
                    ' team is not an absent team with no players.
                    des = .conclusion.EqVis.AnomalieReserve(.joueurs_vis)
                    If des <> "" Then
                        Add_Anomalie(des, 524288)
                    End If

                End If

                If .conclusion.champ.ControleJIPES Then
                    ' When the home or visiting club has more non-JIPES players than allowed, one
                    ' summary anomaly is added and then one line per such player, all coded
                    ' 1048576.
                    If .joueurs_rec.NbNonJIPES > .conclusion.champ.NbMax_NonJIPES(.conclusion.EqRec.struct.STR_ID) Then
                        Add_Anomalie(" Le nombre de joueurs(ses) non JIPES du club recevant " & .conclusion.EqRec.nom & " est superieur au nombre autorisé " & .conclusion.champ.NbMax_NonJIPES(.conclusion.EqRec.struct.STR_ID), 1048576)
                        For Each joueur In .joueurs_rec.ListeNonJIPES
                            Add_Anomalie("  -> Non JIPES :" & joueur.lic.AffNom_Epouse, 1048576)
                        Next
                    End If
                    If .joueurs_vis.NbNonJIPES > .conclusion.champ.NbMax_NonJIPES(.conclusion.EqVis.struct.STR_ID) Then
                        Add_Anomalie(" Le nombre de joueurs(ses) non JIPES du club visiteur " & .conclusion.EqVis.nom & " est superieur au nombre autorisé " & .conclusion.champ.NbMax_NonJIPES(.conclusion.EqVis.struct.STR_ID), 1048576)
                        For Each joueur In .joueurs_vis.ListeNonJIPES
                            Add_Anomalie("  -> Non JIPES :" & joueur.lic.AffNom_Epouse, 1048576)
                        Next
                    End If
                End If

                ' Certificate, pro-player and authorised-coach rules apply per team only when the
                ' competition enables them for that team; each offending person is coded 8388608.
                If .conclusion.champ.ControleCertif(.conclusion.EqRec) Then

                    For Each joueur In .joueurs_rec.ListeNonCertif

                        Add_Anomalie("  -> Joueur sans Certificat Médical spécifique  :" & joueur.lic.AffNom_Club, 8388608)

                    Next

                End If

                If .conclusion.champ.ControleCertif(.conclusion.EqVis) Then

                    For Each joueur In .joueurs_vis.ListeNonCertif

                        Add_Anomalie("  -> Joueur sans Certificat Médical spécifique  :" & joueur.lic.AffNom_Club, 8388608)

                    Next

                End If

                If .conclusion.champ.ControleJPro(.conclusion.EqRec) Then

                    For Each joueur In .joueurs_rec.ListeNonPro(.conclusion.champ.NiveauJou)

                        Add_Anomalie("  -> Joueur non Autorisé  :" & joueur.lic.AffNom_Club, 8388608)

                    Next

                End If


                If .conclusion.champ.ControleJPro(.conclusion.EqVis) Then

                    For Each joueur In .joueurs_vis.ListeNonPro(.conclusion.champ.NiveauJou)

                        Add_Anomalie("  -> Joueur non Autorisé  :" & joueur.lic.AffNom_Club, 8388608)

                    Next

                End If


                If .conclusion.champ.ControleOffAuto(.conclusion.EqRec) Then
                    If .officiels_rec.Off_Responsable IsNot Nothing AndAlso Not .officiels_rec.Off_Responsable.Entraineur_Autorise Then
                        Add_Anomalie("  -> Officiel Responsable non Autorisé  :" & .officiels_rec.Off_Responsable.AffNom_Club, 8388608)
                    End If
                End If

                If .conclusion.champ.ControleOffAuto(.conclusion.EqVis) Then
                    If .officiels_vis.Off_Responsable IsNot Nothing AndAlso Not .officiels_vis.Off_Responsable.Entraineur_Autorise Then
                        Add_Anomalie("  -> Officiel Responsable non Autorisé  :" & .officiels_vis.Off_Responsable.AffNom_Club, 8388608)
                    End If
                End If

                If Not .conclusion.champ.ControleMedecinOk(.conclusion.EqRec, .officiels_rec) Then
                    Add_Anomalie(" Pas de médecin sur feuille de match pour club recevant " & .conclusion.EqRec.nom, 16777216)
                End If

                ' The kine rule is checked for both teams, with the last argument telling the
                ' competition which side is being checked; the doctor rule is checked for the home
                ' team only.
                If Not .conclusion.champ.ControleKineOk(.conclusion.EqRec, .officiels_rec, False) Then
                    Add_Anomalie(" Pas de kine sur feuille de match pour club recevant " & .conclusion.EqRec.nom, 16777216)
                End If

                If Not .conclusion.champ.ControleKineOk(.conclusion.EqVis, .officiels_vis, True) Then
                    Add_Anomalie(" Pas de kine sur feuille de match pour club visiteur " & .conclusion.EqVis.nom, 16777216)
                End If

                ' Same quota logic as in controle_joueur: an excess over the combined B/C/D/E
                ' limit hides the finer E, B/D, C and D checks for that team. The foreign-licence
                ' limit is looked up per club.
                Dim nb_licBCDE = .conclusion.champ.NblicBcdeAutorisee
                Dim nb_licE_rec = .conclusion.champ.NblicEAutorisee(.conclusion.EqRec.struct.STR_ID)
                Dim nb_licE_vis = .conclusion.champ.NblicEAutorisee(.conclusion.EqVis.struct.STR_ID)
                Dim nb_licBD = .conclusion.champ.NblicBdAutorisee
                Dim nb_licC = .conclusion.champ.NblicCAutorisee
                Dim nb_licD = .conclusion.champ.NblicDAutorisee

                If .joueurs_rec.NbLicBCDE > nb_licBCDE Then
                    Add_Anomalie(" Le nombre de licences B,C,D ou E du club recevant " & .conclusion.EqRec.nom & " est superieur au nombre autorisé " & nb_licBCDE, 32)
                Else
                    If .joueurs_rec.NbLicE > nb_licE_rec Then
                        Add_Anomalie(" Le nombre de licences Etrangères (E) du club recevant " & .conclusion.EqRec.nom & " est superieur au nombre autorisé " & nb_licE_rec, 32)
                    End If
                    If .joueurs_rec.NbLicBD > nb_licBD Then
                        Add_Anomalie(" Le nombre de licences (B) ou (D) du club recevant " & .conclusion.EqRec.nom & " est superieur au nombre autorisé " & nb_licBD, 32)
                    End If
                    If .joueurs_rec.NbLicC > nb_licC Then
                        Add_Anomalie(" Le nombre de licences (C) du club recevant " & .conclusion.EqRec.nom & " est superieur au nombre autorisé " & nb_licC, 32)
                    End If
                    If .joueurs_rec.NbLicD > nb_licD Then
                        Add_Anomalie(" Le nombre de licences (D) du club recevant " & .conclusion.EqRec.nom & " est superieur au nombre autorisé " & nb_licD, 32)

                    End If
                End If

                If .joueurs_vis.NbLicBCDE > nb_licBCDE Then
                    Add_Anomalie(" Le nombre de licences B,C,D ou E du club visiteur " & .conclusion.EqVis.nom & " est superieur au nombre autorisé " & nb_licBCDE, 32)
                Else
                    If .joueurs_vis.NbLicE > nb_licE_vis Then
                        Add_Anomalie(" Le nombre de licences Etrangères (E) du club visiteur " & .conclusion.EqVis.nom & " est superieur au nombre autorisé " & nb_licE_vis, 32)
                    End If
                    If .joueurs_vis.NbLicBD > nb_licBD Then
                        Add_Anomalie(" Le nombre de licences (B) ou (D) du club visiteur " & .conclusion.EqVis.nom & " est superieur au nombre autorisé " & nb_licBD, 32)
                    End If
                    If .joueurs_vis.NbLicC > nb_licC Then
                        Add_Anomalie(" Le nombre de licences  (C) du club visiteur " & .conclusion.EqVis.nom & " est superieur au nombre autorisé " & nb_licC, 32)
                    End If
                    If .joueurs_vis.NbLicD > nb_licD Then
                        Add_Anomalie(" Le nombre de licences  (D) du club visiteur " & .conclusion.EqVis.nom & " est superieur au nombre autorisé " & nb_licD, 32)
                    End If
                End If

                ' Score order: tie-break not below extra time 2 or regulation, extra time 2 not
                ' below extra time 1, extra time 1 not below regulation, regulation not below
                ' half-time. An unplayed phase (0-0) is skipped inside Anomalie_Score.
                If Anomalie_Score(.sc_Tb_rec, .sc_Pr2_rec, .sc_Tb_vis, .sc_Pr2_vis) Then
                    Add_Anomalie(" Le score après Tirs au but ne peut être inférieur au score  après prolongation ", 512)
                End If
                If Anomalie_Score(.sc_Tb_rec, .sc_Fi_rec, .sc_Tb_vis, .sc_Fi_vis) Then
                    Add_Anomalie(" Le score après Tirs au but ne peut être inférieur au score  final temps règlementaire ", 512)
                End If

                If Anomalie_Score(.sc_Pr2_rec, .sc_Pr1_rec, .sc_Pr2_vis, .sc_Pr1_vis) Then
                    Add_Anomalie(" Le score après 2ème prolongation ne peut être inférieur au score  après 1ère prolongation ", 512)
                End If

                If Anomalie_Score(.sc_Pr1_rec, .sc_Fi_rec, .sc_Pr1_vis, .sc_Fi_vis) Then
                    Add_Anomalie(" Le score après 1ère prolongation ne peut être inférieur au score  final temps règlementaire", 512)
                End If

                If .sc_per_rec.Count > 0 And .sc_per_vis.Count > 0 Then
                    If Anomalie_Score(.sc_Fi_rec, .sc_per_rec(0), .sc_Fi_vis, .sc_per_vis(0)) Then
                        Add_Anomalie(" Le score final temps règlementaire ne peut être inférieur au score à la mi-temps", 512)
                    End If
                End If


                ' Each team's goal total must equal the latest played phase as chosen by ScoreFin.
                ' For example, a 0-0 tie-break with regulation 25 expects 25 goals entered.
                If .joueurs_rec.TotalButs <> ScoreFin(.sc_Tb_rec, .sc_Pr2_rec, .sc_Pr1_rec, .sc_Fi_rec) Then
                    Add_Anomalie(" Le score recevant est différent de la somme des buts saisis", 512)
                End If
                If .joueurs_vis.TotalButs <> ScoreFin(.sc_Tb_vis, .sc_Pr2_vis, .sc_Pr1_vis, .sc_Fi_vis) Then
                    Add_Anomalie(" Le score visiteur est différent de la somme des buts saisis", 512)
                End If


            End With


            ' The notice about a database downloaded more than six days ago is added only when
            ' other anomalies exist. Its code 0 leaves CodeAnomalie unchanged, but it still
            ' appears in VersChaine.
            If Anomalies.Count > 0 Then

                If DateDiff(DateInterval.Day, DATE_MYSQL, Now) > 6 Then
                    Add_Anomalie(" La base de données utilisée date de plus de 6 jours , base téléchargée le " & DATE_MYSQL.ToString("dd/MM/yyyy"), 0)
                End If

            End If

        Catch ex As Exception
            traiterreur(False, "Problème controle feuille : -> " & ex.Message & vbNewLine & ex.StackTrace, True)
        End Try

    End Sub


End Class
