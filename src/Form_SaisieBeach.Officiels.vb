' Handles the officials tab of the match sheet held in FeuilleEdite. Changing tabs rebuilds the
' selected tab's content only when the sheet is editable. Picking or typing an official goes
' through Off_selected, and clearing one goes through delete_licoff. Both find the row's controls
' by the name pattern prefix_index_suffix and use the index to pick the matching FeuilleEdite slot
' and signature. The referee rows (8 and 9) also rerun Init_Type_arbitre, which recomputes the
' four Arbdes_sel choices and the arb_club/arb_neutre flags, so the referee must be stored in the
' sheet before that call.
Imports System.Net.Mail ' PJ fichiers mail
Imports System.Security.Permissions
Imports Renci.SshNet.Sftp
Imports Renci.SshNet

Partial Public Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    ' etat Courant de la feuille

    Private Sub TabControlOnglet_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControlOnglet.SelectedIndexChanged
        ' These resets run on every tab change, whether or not the sheet is locked.
        PictureBoxLic.Visible = False
        memoLicAff = 0
        TableLayoutPanelPrinc.ResumeLayout() ' dessin activé quand il avait été desactivé pour accelerer 
        Init_Text_Blessures()

        Me.Cursor = Cursors.Default

        ' The tab's content is rebuilt only when the sheet is not locked or unlocking is forced; a
        ' locked sheet keeps what was drawn before. Tab 4 and any other index rebuild nothing.
        If Verrou_Feuille = False Or Force_deverrouillage = True Then
            MenuStripFeuille.Focus()

            InitMemoCoul()
            Select Case TabControlOnglet.SelectedIndex
                Case 0
                    KeyPreview = True
                    Init_Off(FeuilleEdite)
                Case 1
                    KeyPreview = True
                    Init_Rec(FeuilleEdite)
                Case 2
                    KeyPreview = True
                    Init_Vis(FeuilleEdite)
                Case 3
                    ' SetOffResponsable runs before Init_Score, so the score tab is built after it
                    ' has been applied.
                    FeuilleEdite.SetOffResponsable()
                    Init_Score()
                    KeyPreview = True
                Case 4
                Case Else
            End Select
        End If

        ' Tab 3 gets KeyPreview even on a locked sheet; on a locked sheet the other tabs keep
        ' whatever KeyPreview value was already set.
        If TabControlOnglet.SelectedIndex = 3 Then
            KeyPreview = True
        End If

        ' VB reads the = after the target as a comparison, so this is Maj_Score_Auto =
        ' ((Verrou_Feuille = False) Or (Force_deverrouillage = True)): automatic score update is
        ' on exactly when the rebuild above was allowed.
        Maj_Score_Auto = Verrou_Feuille = False Or Force_deverrouillage = True
        VisuJouTS()
        TabControlOnglet.SelectedTab.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Compares the entered referees (arbitre1/arbitre2) with the designated ones
    ''' (conclusion.ArbDes1/ArbDes2) by IND_ID, with 0 meaning absent. From that it decides which
    ''' Arbdes_sel options are ticked and enabled, and it sets arb_neutre and arb_club.
    ''' </summary>
    Private Sub Init_Type_arbitre()
        Dim s1 As Boolean
        Dim arbit1 As Integer
        Dim arbit2 As Integer
        Dim arbitc1 As Integer
        Dim arbitc2 As Integer
        With FeuilleEdite
            ' In the draw case it records arbitre1's LIC_ID in Arb_TS and joueur_non_tire_sort's
            ' LIC_ID in Arb_NTS, ticks Arbdes_sel4 and skips everything else. Enablement and the
            ' club/neutral flags are left as they were.
            If .tirage_sort = True Then
                If IsNothing(FeuilleEdite.arbitre1) = False Then
                    Arb_TS = FeuilleEdite.arbitre1.LIC_ID
                End If
                If IsNothing(FeuilleEdite.joueur_non_tire_sort) = False Then
                    Arb_NTS = FeuilleEdite.joueur_non_tire_sort.LIC_ID
                End If
                Arbdes_sel4.Checked = True
            Else
                Arbdes_sel4.Checked = False
                ' A missing referee, or a missing designated referee or licence, counts as IND_ID
                ' 0.
                If IsNothing(FeuilleEdite.arbitre1) = True Then arbit1 = 0 Else arbit1 = FeuilleEdite.arbitre1.IND_ID
                If IsNothing(FeuilleEdite.arbitre2) = True Then arbit2 = 0 Else arbit2 = FeuilleEdite.arbitre2.IND_ID
                If IsNothing(FeuilleEdite.conclusion.ArbDes1) = True Then
                    arbitc1 = 0
                ElseIf IsNothing(FeuilleEdite.conclusion.ArbDes1.lic) = True Then
                    arbitc1 = 0
                Else
                    arbitc1 = FeuilleEdite.conclusion.ArbDes1.lic.IND_ID
                End If

                If IsNothing(FeuilleEdite.conclusion.ArbDes2) = True Then
                    arbitc2 = 0
                ElseIf IsNothing(FeuilleEdite.conclusion.ArbDes2.lic) = True Then
                    arbitc2 = 0
                Else
                    arbitc2 = FeuilleEdite.conclusion.ArbDes2.lic.IND_ID
                End If
                ' s1 needs equality position by position. For example, entered (12, 0) against
                ' designated (12, 0) gives s1 True, and because arbit1 is non-zero, Arbdes_sel1 is
                ' ticked. Swapped pairs such as (12, 34) against (34, 12) give s1 False.
                s1 = (arbit1 = arbitc1 And arbit2 = arbitc2)
                ' Neutral is the default; the club checks below can override it.
                FeuilleEdite.arb_neutre = True
                FeuilleEdite.arb_club = False
                If s1 = True And (arbit1 <> 0 Or arbit2 <> 0) Then Arbdes_sel1.Checked = True
                ' A referee who differs from a designated one, and is himself a referee, marks the
                ' pair as "other referee", unless the entered pair is the designated one. A tick
                ' left on designated by an earlier call does not count.
                If arbit1 <> arbitc1 And arbit1 <> 0 And arbitc1 <> 0 Then
                    ' arbit1 is non-zero only when arbitre1 exists, so this dereference has an
                    ' object.
                    If FeuilleEdite.arbitre1.EstArbitre = True Then If s1 = False Then Arbdes_sel2.Checked = True
                End If
                If arbit2 <> arbitc2 And arbit2 <> 0 And arbitc2 <> 0 Then
                    If FeuilleEdite.arbitre2.EstArbitre = True Then If s1 = False Then Arbdes_sel2.Checked = True
                End If



                ' If arbitre1's structlic is one of the match's clubs and the pair differs from
                ' the designated one, the pair becomes club and Arbdes_sel3 is ticked. Otherwise
                ' it is set back to neutral and Arbdes_sel3 is unticked.
                If IsNothing(FeuilleEdite.arbitre1) = False Then
                    If FeuilleEdite.EstClubRencontre(FeuilleEdite.arbitre1.structlic) = True And s1 = False Then
                        FeuilleEdite.arb_club = True
                        FeuilleEdite.arb_neutre = False
                        Arbdes_sel3.Checked = True
                    Else
                        FeuilleEdite.arb_club = False
                        FeuilleEdite.arb_neutre = True
                        Arbdes_sel3.Checked = False
                    End If
                End If
                ' 28/07/2020 si arbi licencié c'est club
                If IsNothing(FeuilleEdite.arbitre2) = False And FeuilleEdite.arb_club = False Then
                    If FeuilleEdite.EstClubRencontre(FeuilleEdite.arbitre2.structlic) = True And s1 = False Then
                        FeuilleEdite.arb_club = True
                        FeuilleEdite.arb_neutre = False
                        Arbdes_sel3.Checked = True
                    Else
                        FeuilleEdite.arb_club = False
                        FeuilleEdite.arb_neutre = True
                        Arbdes_sel3.Checked = False
                    End If
                End If


                ' With no referee entered, all four options stay open. Once one is entered,
                ' options 3 and 4 are locked, and 1 and 2 are also locked for a club pair.
                ' tirage_sort is always False in this branch.
                If arbit1 = 0 And arbit2 = 0 Then
                    Arbdes_sel1.Enabled = True
                    Arbdes_sel2.Enabled = True
                    Arbdes_sel3.Enabled = True
                    Arbdes_sel4.Enabled = True
                Else
                    If FeuilleEdite.arb_club = True Or FeuilleEdite.tirage_sort = True Then
                        Arbdes_sel1.Enabled = False
                        Arbdes_sel2.Enabled = False
                    Else
                        Arbdes_sel1.Enabled = True
                        Arbdes_sel2.Enabled = True
                    End If
                    Arbdes_sel3.Enabled = False
                    Arbdes_sel4.Enabled = False
                End If
                ' Arbdes_sel2 sets arb_neutre without touching arb_club.
                If Arbdes_sel2.Checked = True Then FeuilleEdite.arb_neutre = True
                ' Falls back to option 1 when none of options 2, 3 or 4 is ticked, so at least one
                ' option ends up ticked in this branch.
                If Arbdes_sel2.Checked = False And Arbdes_sel3.Checked = False And Arbdes_sel4.Checked = False Then Arbdes_sel1.Checked = True
            End If
        End With
    End Sub


    ''' <summary>
    ''' Reapplies the stored referees to rows off_8 and off_9 through Off_selected, which reruns the
    ''' duplicate check, the field locking and Init_Type_arbitre. Any exception is swallowed.
    ''' </summary>
    Private Sub Arbdes_sel1_CheckedChanged(sender As Object, e As EventArgs) Handles Arbdes_sel1.CheckedChanged
        Dim arbitre1 As Control = Nothing
        Try

            If IsNothing(FeuilleEdite) = True Then Exit Sub

            Dim Res As String

            Res = "off_8_nom"

            ' Controls.Find searches child controls too; the first match is used.
            If Me.Controls.Find(Res, True).Count > 0 Then arbitre1 = Me.Controls.Find(Res, True)(0)
            If IsNothing(arbitre1) = False And IsNothing(FeuilleEdite.arbitre1) = False Then
                Off_selected(arbitre1, New SelectLicArgs(FeuilleEdite.arbitre1))
            End If
            Res = "off_9_nom"

            ' The Else branch resets the variable, so a missing off_9_nom does not reuse the
            ' off_8_nom control.
            If Me.Controls.Find(Res, True).Count > 0 Then arbitre1 = Me.Controls.Find(Res, True)(0) Else arbitre1 = Nothing
            If IsNothing(arbitre1) = False And IsNothing(FeuilleEdite.arbitre2) = False Then
                Off_selected(arbitre1, New SelectLicArgs(FeuilleEdite.arbitre2))
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Works in four steps: duplicate check, reading a typed-in official, refilling and locking the
    ''' row, then storing the licensee in the sheet slot given by the sender's index (1 to 12).
    ''' titre maps each index to the post name passed to trouve_lic_feuille.
    ''' </summary>
    Private Sub Off_selected(sender As Object, e As SelectLicArgs)
        Dim code(1) As String
        Dim poste_sel As String
        poste_sel = ""
        Dim Arr_SQL(-1) As String
        Dim titre(12) As String
        titre(0) = ""
        titre(1) = "secretaire"
        titre(2) = "chronométreur"
        titre(3) = "police"
        titre(4) = "speaker"
        titre(5) = "tuteur"
        titre(6) = "delegue"
        titre(7) = "observateur-accompagnateur"
        titre(8) = "arbitre1"
        titre(9) = "arbitre2"
        titre(10) = "Juge Accompagnateur"
        titre(11) = "Accompagnateur Ecole Arbitrage certifié"
        titre(12) = "delegue_off"
        ' Splitting "off_8_nom" on "_" gives {"off", "8", "nom"}; only the first two parts are
        ' used to build the sibling control names.
        code = sender.Name.Split("_")

        ' test collision do tables
        If IsNothing(titre(code(1))) = False Then poste_sel = titre(code(1))
        Arr_SQL = trouve_lic_feuille(e.licencie, poste_sel, Nothing)
        ' trouve_lic_feuille returns the posts this licensee already holds on the sheet. Any match
        ' refuses the entry and clears the row through delete_licRV, except for the arbitre1 post
        ' when Arb_TS is non-zero.
        If Arr_SQL.Count >= 1 And (poste_sel.ToUpper <> "ARBITRE1" Or Arb_TS = 0) Then
            MsgBox("Le licencié est déjà présent sur la feuille en tant que " & Arr_SQL(0))
            delete_licRV(sender, e)
            Exit Sub
        End If

        ' A LIC_ID of 0 or less means the official was typed in rather than picked. The name is
        ' upper-cased and the first name lower-cased. The licence number is cut to 13 characters
        ' and written back, so "12345678901234" becomes "1234567890123". It is blanked if it is
        ' not numeric.
        If e.licencie.LIC_ID <= 0 Then

            poste_sel = code(0) & "_" & code(1) & "_nom"
            e.licencie.nom = Me.Controls.Find(poste_sel, True)(0).Text.ToUpper
            poste_sel = code(0) & "_" & code(1) & "_prenom"
            e.licencie.prenom = Me.Controls.Find(poste_sel, True)(0).Text.ToLower
            poste_sel = code(0) & "_" & code(1) & "_lic"
            e.licencie.NumLicence = Me.Controls.Find(poste_sel, True)(0).Text

            If e.licencie.NumLicence.Length > 13 Then
                e.licencie.NumLicence = Me.Controls.Find(poste_sel, True)(0).Text.Substring(0, 13)
                Me.Controls.Find(poste_sel, True)(0).Text = e.licencie.NumLicence
            End If
            If IsNumeric(e.licencie.NumLicence) = False Then
                e.licencie.NumLicence = ""
            End If


            ' A name or a first name alone is enough to normalise the display, free the delete
            ' button and clear TypeMut.
            If e.licencie.nom <> "" Or e.licencie.prenom <> "" Then
                poste_sel = code(0) & "_" & code(1) & "_nom"
                Me.Controls.Find(poste_sel, True)(0).Text = e.licencie.nom.ToUpper
                poste_sel = code(0) & "_" & code(1) & "_prenom"
                Me.Controls.Find(poste_sel, True)(0).Text = e.licencie.prenom.ToLower
                poste_sel = code(0) & "_" & code(1) & "_buttondel"
                Libere_Champ(poste_sel)
                poste_sel = code(0) & "_" & code(1) & "_typlic"
                e.licencie.TypeMut = ""
            End If

            ' Both names are needed before an ID is generated and TrouveLicServeur is called.
            ' Otherwise the method stops there: the row stays editable and the sheet slot is not
            ' changed.
            If e.licencie.nom <> "" And e.licencie.prenom <> "" Then
                e.licencie.LIC_ID = Data.listelicencie.GenereID()
                e.licencie.TrouveLicServeur()
            Else
                Exit Sub
            End If
        End If
        poste_sel = code(0) & "_" & code(1) & "_buttondel"
        Libere_Champ(poste_sel)

        poste_sel = code(0) & "_" & code(1) & "_nom"
        Me.Controls.Find(poste_sel, True)(0).Text = e.licencie.nom.ToUpper
        ' A licensee with a positive LIC_ID has name, first name and licence locked; otherwise
        ' they stay editable.
        If e.licencie.LIC_ID > 0 Then Bloque_Champ(poste_sel) Else Libere_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_prenom"
        Me.Controls.Find(poste_sel, True)(0).Text = e.licencie.prenom.ToLower
        If e.licencie.LIC_ID > 0 Then Bloque_Champ(poste_sel) Else Libere_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_lic"
        Me.Controls.Find(poste_sel, True)(0).Text = e.licencie.NumLicence
        If e.licencie.LIC_ID > 0 Then Bloque_Champ(poste_sel) Else Libere_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_typlic"
        Me.Controls.Find(poste_sel, True)(0).Text = e.licencie.AffTypeLic
        Bloque_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_des"
        Bloque_Champ(poste_sel)
        ' soit arbitre soit tete de série
        poste_sel = code(0) & "_" & code(1) & "_indkil"
        ' indkil and indfct become editable while indtot stays locked.
        Libere_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_indfct"
        Libere_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_indtot"
        Bloque_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_ButtonBlessure"
        Libere_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_lnp"
        Libere_Champ(poste_sel)


        ' code(1) is compared as a number. In each case the New object is replaced at once, so the
        ' slot and the signature's lic both point at e.licencie itself, and Init_Button_Sig
        ' refreshes the signature button. Speaker (4) has no signature.
        Select Case code(1)
            Case 1
                FeuilleEdite.secretaire = New selrivan.lic
                FeuilleEdite.secretaire = e.licencie
                FeuilleEdite.sign_secretaire.lic = FeuilleEdite.secretaire
                Init_Button_Sig("Sig_Sec", FeuilleEdite.sign_secretaire, "Secretaire")
            Case 2

                FeuilleEdite.chronometreur = New selrivan.lic
                FeuilleEdite.chronometreur = e.licencie
                FeuilleEdite.sign_chronometreur.lic = FeuilleEdite.chronometreur
                Init_Button_Sig("Sig_Chr", FeuilleEdite.sign_chronometreur, "Chronometreur")
            Case 3
                FeuilleEdite.police = New selrivan.lic
                FeuilleEdite.police = e.licencie
                FeuilleEdite.sign_respsalle.lic = FeuilleEdite.police
                Init_Button_Sig("Sig_RespSalle", FeuilleEdite.sign_respsalle, Nom_RespSalle)
            Case 4
                FeuilleEdite.speaker = New selrivan.lic
                FeuilleEdite.speaker = e.licencie

            Case 5
                FeuilleEdite.tuteur = New selrivan.lic
                FeuilleEdite.tuteur = e.licencie
                FeuilleEdite.sign_tut.lic = FeuilleEdite.tuteur
                Init_Button_Sig("Sig_Tut", FeuilleEdite.sign_tut, "Tuteur Table")
            Case 6
                FeuilleEdite.delegue = New selrivan.lic
                FeuilleEdite.delegue = e.licencie
                FeuilleEdite.sign_delegue.lic = FeuilleEdite.delegue
                Init_Button_Sig("Sig_Del", FeuilleEdite.sign_delegue, Nom_Delegue)
            Case 7
                FeuilleEdite.suiveur = New selrivan.lic
                FeuilleEdite.suiveur = e.licencie
                FeuilleEdite.sign_suiv.lic = FeuilleEdite.suiveur
                Init_Button_Sig("Sig_Suiv", FeuilleEdite.sign_suiv, Nom_Obs)
            Case 8
                FeuilleEdite.arbitre1 = New selrivan.lic
                FeuilleEdite.arbitre1 = e.licencie
                FeuilleEdite.sign_arb1.lic = FeuilleEdite.arbitre1
                Init_Button_Sig("Sig_Arb1", FeuilleEdite.sign_arb1, Nom_Arb1)
                ' Init_Type_arbitre reads arbitre1, so it must follow the assignment. When the
                ' outcome is not option 1, indkil is locked and blanked. chgt_indkil is then
                ' called directly so the empty value is taken into account without waiting for a
                ' user event.
                Init_Type_arbitre()
                If Arbdes_sel1.Checked = False Then
                    poste_sel = code(0) & "_" & code(1) & "_indkil"
                    Bloque_Champ(poste_sel)
                    Me.Controls.Find(poste_sel, True)(0).Text = ""
                    chgt_indkil(Me.Controls.Find(poste_sel, True)(0), New System.EventArgs)
                End If
            Case 9
                FeuilleEdite.arbitre2 = New selrivan.lic
                FeuilleEdite.arbitre2 = e.licencie
                FeuilleEdite.sign_arb2.lic = FeuilleEdite.arbitre2
                Init_Button_Sig("Sig_Arb2", FeuilleEdite.sign_arb2, Nom_Arb2)
                ' Same sequence for the second referee.
                Init_Type_arbitre()
                If Arbdes_sel1.Checked = False Then
                    poste_sel = code(0) & "_" & code(1) & "_indkil"
                    Bloque_Champ(poste_sel)
                    Me.Controls.Find(poste_sel, True)(0).Text = ""
                    chgt_indkil(Me.Controls.Find(poste_sel, True)(0), New System.EventArgs)
                End If
            Case 10
                FeuilleEdite.accompagnateur = New selrivan.lic
                FeuilleEdite.accompagnateur = e.licencie
                FeuilleEdite.sign_accompagnateur.lic = FeuilleEdite.accompagnateur
                Init_Button_Sig("Sig_Accomp", FeuilleEdite.sign_accompagnateur, Nom_Accomp)
            Case 11
                FeuilleEdite.accompagnateur_ea = New selrivan.lic
                FeuilleEdite.accompagnateur_ea = e.licencie
                FeuilleEdite.sign_accompagnateur_ea.lic = FeuilleEdite.accompagnateur_ea
                Init_Button_Sig("Sig_AccompEA", FeuilleEdite.sign_accompagnateur_ea, Nom_Accomp_EA)
            Case 12
                FeuilleEdite.delegue_off = New selrivan.lic
                FeuilleEdite.delegue_off = e.licencie
                FeuilleEdite.sign_delegue_off.lic = FeuilleEdite.delegue_off
                Init_Button_Sig("Sig_DelOff", FeuilleEdite.sign_delegue_off, Nom_DelOff)

        End Select

    End Sub
    ''' <summary>
    ''' Undoes Off_selected for the sender's row. Row fields are cleared and locked where shown, the
    ''' transfer button is enabled, the injury button image is reset and the button locked, the
    ''' delete button is locked and lnp is unchecked. The sheet slot is then emptied with its
    ''' signature and frais reset, except for the speaker, which has neither.
    ''' </summary>
    Private Sub delete_licoff(sender As Object, e As EventArgs)
        Dim code(1) As String
        Dim poste_sel As String
        code = sender.Name.Split("_")
        poste_sel = code(0) & "_" & code(1) & "_nom"
        Raz_ChampTexte(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_prenom"
        Raz_ChampTexte(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_lic"
        Raz_ChampTexte(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_typlic"
        Raz_ChampTexte(poste_sel)
        ' Only typlic is locked among the first four fields; nom, prenom and lic are cleared but
        ' keep their lock state.
        Bloque_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_indkil"
        Raz_ChampTexte(poste_sel)
        Bloque_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_indfct"
        Raz_ChampTexte(poste_sel)
        Bloque_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_indtot"
        Raz_ChampTexte(poste_sel)
        Bloque_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_buttonTrf"
        Libere_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_ButtonBlessure"
        Image_champ(poste_sel, My.Resources.blessure)
        Bloque_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_ButtonDel"
        Bloque_Champ(poste_sel)
        poste_sel = code(0) & "_" & code(1) & "_lnp"
        Raz_ChampCheckBox(poste_sel)


        Select Case code(1)
            Case 1
                FeuilleEdite.secretaire = Nothing
                FeuilleEdite.sign_secretaire.Raz()
                FeuilleEdite.frais_secretaire.Raz()
                Init_Button_Sig("Sig_Sec", FeuilleEdite.sign_secretaire, "Secretaire")
            Case 2

                FeuilleEdite.chronometreur = Nothing
                FeuilleEdite.sign_chronometreur.Raz()
                FeuilleEdite.frais_chronometreur.Raz()
                Init_Button_Sig("Sig_Chr", FeuilleEdite.sign_chronometreur, "Chronometreur")
            Case 3
                FeuilleEdite.police = Nothing
                FeuilleEdite.sign_respsalle.Raz()
                FeuilleEdite.frais_respsalle.Raz()
                Init_Button_Sig("Sig_RespSalle", FeuilleEdite.sign_respsalle, Nom_RespSalle)
            Case 4
                FeuilleEdite.speaker = Nothing

            Case 5
                FeuilleEdite.tuteur = Nothing
                FeuilleEdite.sign_tut.Raz()
                FeuilleEdite.frais_tuteur.Raz()
                Init_Button_Sig("Sig_Tut", FeuilleEdite.sign_tut, "Tuteur Table")
            Case 6
                FeuilleEdite.delegue = Nothing
                FeuilleEdite.sign_delegue.Raz()
                FeuilleEdite.frais_delegue.Raz()
                Init_Button_Sig("Sig_Del", FeuilleEdite.sign_delegue, Nom_Delegue)
            Case 7
                FeuilleEdite.suiveur = Nothing
                FeuilleEdite.sign_suiv.Raz()
                FeuilleEdite.frais_suiv.Raz()
                Init_Button_Sig("Sig_Suiv", FeuilleEdite.sign_suiv, Nom_Obs)
            ' For either referee, Init_Type_arbitre runs after the slot is set to Nothing, so the
            ' referee options are recomputed with that referee counted as absent (IND_ID 0).
            Case 8
                FeuilleEdite.arbitre1 = Nothing
                FeuilleEdite.sign_arb1.Raz()
                FeuilleEdite.frais_arb1.Raz()
                Init_Button_Sig("Sig_Arb1", FeuilleEdite.sign_arb1, Nom_Arb1)
                Init_Type_arbitre()
            Case 9
                FeuilleEdite.arbitre2 = Nothing
                FeuilleEdite.sign_arb2.Raz()
                FeuilleEdite.frais_arb2.Raz()
                Init_Button_Sig("Sig_Arb2", FeuilleEdite.sign_arb2, Nom_Arb2)
                Init_Type_arbitre()
            Case 10
                FeuilleEdite.accompagnateur = Nothing
                FeuilleEdite.sign_accompagnateur.Raz()
                FeuilleEdite.frais_accompagnateur.Raz()
                Init_Button_Sig("Sig_Accomp", FeuilleEdite.sign_accompagnateur, Nom_Accomp)
            Case 11
                FeuilleEdite.accompagnateur_ea = Nothing
                FeuilleEdite.sign_accompagnateur_ea.Raz()
                FeuilleEdite.frais_accompagnateur_ea.Raz()
                Init_Button_Sig("Sig_AccompEA", FeuilleEdite.sign_accompagnateur_ea, Nom_Accomp_EA)
            Case 12
                FeuilleEdite.delegue_off = Nothing
                FeuilleEdite.sign_delegue_off.Raz()
                FeuilleEdite.frais_delegue_off.Raz()
                Init_Button_Sig("Sig_DelOff", FeuilleEdite.sign_delegue_off, Nom_DelOff)
        End Select

    End Sub


End Class
