' Manages the officials part of a match-sheet entry form: putting licensees on numbered official
' posts, clearing them again, and classing the referee pair. Each post's controls are named
' prefix_number_suffix, and that number (1 police … 10 speaker) drives both the control lookups
' and which FeuilleEdite role is written. Off_selected rejects duplicates found by
' trouve_lic_feuille, completes typed entries, sets field locks and stores the licensee with its
' signature link, while delete_licoff undoes a post. On both referee posts they call
' Init_Type_arbitre, which sets the four Arbdes_sel options and the sheet's arb_club/arb_neutre
' flags, and ticking or unticking option 1 replays Off_selected for both referees. A tab change
' rebuilds the chosen tab from FeuilleEdite only when the sheet is unlocked or the lock is forced.
Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its layout is resumed at each tab change, before the selected tab is rebuilt.
    ''' </summary>
    Friend WithEvents TableLayoutPanelPrinc As System.Windows.Forms.TableLayoutPanel

#Region "nom responsables et local sauvgardés "
#End Region

#Region "Feuille"
    ''' <summary>
    ''' Sheet being edited; the handlers here read and write its roles, signatures and expenses
    ''' directly, and only the option-1 handler checks it for Nothing before use.
    ''' </summary>
    Public FeuilleEdite As selrivan.feuille
    ''' <summary>
    ''' Licence ID of the player not drawn, stored only when the sheet uses a draw; while nonzero,
    ''' Off_selected lets the second-referee post take a licensee already present on the sheet.
    ''' </summary>
    Private Arb_NTS As Integer
#End Region

    ''' <summary>
    ''' The per-tab initialisation and the KeyPreview set inside the Select run only when the sheet
    ''' is unlocked or the lock is forced; on a locked sheet only the score tab (3) still gets
    ''' KeyPreview, through the test after the Select.
    ''' </summary>
    Private Sub TabControlOnglet_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles TabControlOnglet.SelectedIndexChanged
        PictureBoxLic.Visible = False
        memoLicAff = 0

        TableLayoutPanelPrinc.ResumeLayout()
        Init_Text_Blessures()
        Me.Cursor = Cursors.Default
        If Verrou_Feuille = False Or Force_deverrouillage = True Then
            MenuStripFeuille.Focus()
            InitMemoCoul()
            Select Case TabControlOnglet.SelectedIndex
                Case 0
                    Me.KeyPreview = True ''''KeyPreview
                    Init_Off(FeuilleEdite)

                Case 1
                    Me.KeyPreview = True ''''KeyPreview
                    Init_Rec(FeuilleEdite)

                Case 2
                    Me.KeyPreview = True ''''KeyPreview
                    Init_Vis(FeuilleEdite)

                Case 3
                    ' The sheet's SetOffResponsable runs before Init_Score, so the score tab is
                    ' built after that update.
                    FeuilleEdite.SetOffResponsable()

                    Init_Score()
                    Me.KeyPreview = True ''''KeyPreview

            End Select
        End If
        If TabControlOnglet.SelectedIndex = 3 Then
            Me.KeyPreview = True
        End If
        ' Automatic score update follows the same unlock condition, so on a locked, non-forced
        ' sheet it is switched off.
        Maj_Score_Auto = (Verrou_Feuille = False Or Force_deverrouillage = True)
        VisuJouTS()
        TabControlOnglet.SelectedTab.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Sets the four designation options and the sheet's arb_club/arb_neutre flags from the current
    ''' referees. With a draw, only the draw IDs are stored and option 4 ticked; otherwise the
    ''' entered referees' IND_IDs are compared with those designated in conclusion, any missing
    ''' person counting as 0. Called after each referee post is filled or cleared.
    ''' </summary>
    Private Sub Init_Type_arbitre()

        Dim Arb1_Id, Arb2_Id, ArbDes1_Id, ArbDes2_Id As Integer
        Dim Arb_soft_tempo As Boolean
        With FeuilleEdite
            ' In the draw branch no Enabled state and neither arb_club nor arb_neutre is touched.
            If .tirage_sort = True Then
                If Not IsNothing(.arbitre1) Then
                    Arb_TS = .arbitre1.LIC_ID
                End If

                If Not IsNothing(.joueur_non_tire_sort) Then
                    Arb_NTS = .joueur_non_tire_sort.LIC_ID
                End If
                Arbdes_sel4.Checked = True '    Si le tirage au sort doit faire la désignation
            Else
                Arbdes_sel4.Checked = False

                If IsNothing(.arbitre1) Then Arb1_Id = 0 Else Arb1_Id = .arbitre1.IND_ID
                If IsNothing(.arbitre2) Then Arb2_Id = 0 Else Arb2_Id = .arbitre2.IND_ID

                ' A missing designation, or one without a licensee, gives 0, so an empty post and
                ' an empty designation compare equal.
                If IsNothing(.conclusion.ArbDes1) Then ArbDes1_Id = 0 Else If IsNothing(.conclusion.ArbDes1.lic) Then ArbDes1_Id = 0 Else ArbDes1_Id = .conclusion.ArbDes1.lic.IND_ID
                If IsNothing(.conclusion.ArbDes2) Then ArbDes2_Id = 0 Else If IsNothing(.conclusion.ArbDes2.lic) Then ArbDes2_Id = 0 Else ArbDes2_Id = .conclusion.ArbDes2.lic.IND_ID

                ' vérification si arbitre1 et anrbitre2 corresond à la désignation par défaut clubs
                ' pour déterminer si c'est soit neutre , soit soit un membre du club
                Arb_soft_tempo = (Arb1_Id = ArbDes1_Id And Arb2_Id = ArbDes2_Id)

                '--------------- initialisation des radio buton ------------------------------------------------------------------------------------------------------
                ' 1 - Arb TS = Arb Club (idem si couleur differe seulement)
                ' 2 - Arb TS = Arb Neutre
                ' 3 - tous les autes cas ou 1 seul Arb TS 

                ' Type1 - 2
                .arb_neutre = True : .arb_club = False

                ' Example: referees 12 and 0 designated as 12 and 0 match with one nonzero ID, so
                ' option 1; two empty posts with no designation also match but leave option 1
                ' unset here.
                If Arb_soft_tempo And (Arb1_Id <> 0 Or Arb2_Id <> 0) Then Arbdes_sel1.Checked = True
                ' A referee who differs from a nonzero designation and is a referee gives option
                ' 2, unless the entered pair is the designated one. A tick left on option 1 by an
                ' earlier call does not count.
                If (Arb1_Id <> ArbDes1_Id) And Arb1_Id <> 0 And ArbDes1_Id <> 0 Then
                    ' EstArbitre is read only after Arb1_Id <> 0 has shown arbitre1 exists.
                    ' Example: referee 12 against designation 34, with EstArbitre true, ticks
                    ' option 2.
                    If .arbitre1.EstArbitre Then If Arb_soft_tempo = False Then Arbdes_sel2.Checked = True
                End If
                If (Arb2_Id <> ArbDes2_Id) And Arb2_Id <> 0 And ArbDes2_Id <> 0 Then
                    If .arbitre2.EstArbitre Then If Arb_soft_tempo = False Then Arbdes_sel2.Checked = True
                End If


                ' Type3
                If Not IsNothing(.arbitre1) Then
                    ' A referee from a club of the match, outside the designated pair, makes the
                    ' pair club referees and ticks option 3; otherwise the pair counts as neutral.
                    If .EstClubRencontre(.arbitre1.structlic) And Arb_soft_tempo = False Then
                        .arb_club = True : .arb_neutre = False : Arbdes_sel3.Checked = True
                    Else
                        .arb_club = False : .arb_neutre = True : Arbdes_sel3.Checked = False
                    End If

                End If
                If Not IsNothing(.arbitre2) Then
                    ' The second referee is tested only when the first did not already mark the
                    ' pair as club, so one club referee is enough and a neutral second one cannot
                    ' undo it.
                    If .arb_club = False Then
                        If .EstClubRencontre(.arbitre2.structlic) And Arb_soft_tempo = False Then
                            .arb_club = True : .arb_neutre = False : Arbdes_sel3.Checked = True
                        Else
                            .arb_club = False : .arb_neutre = True : Arbdes_sel3.Checked = False
                        End If
                    End If

                End If

                ' Options stay free while both posts are empty; once a referee is entered, options
                ' 3 and 4 lock, and 1 and 2 lock as well when the pair is club (tirage_sort is
                ' always false in this branch).
                If Arb1_Id = 0 And Arb2_Id = 0 Then
                    Arbdes_sel1.Enabled = True
                    Arbdes_sel2.Enabled = True
                    Arbdes_sel3.Enabled = True
                    Arbdes_sel4.Enabled = True
                Else
                    If .arb_club Or .tirage_sort Then
                        Arbdes_sel1.Enabled = False
                        Arbdes_sel2.Enabled = False
                    Else
                        Arbdes_sel1.Enabled = True
                        Arbdes_sel2.Enabled = True
                    End If
                    Arbdes_sel3.Enabled = False
                    Arbdes_sel4.Enabled = False
                End If

                ' A tick on option 2 sets arb_neutre without changing arb_club.
                If Arbdes_sel2.Checked Then .arb_neutre = True

                'si aucun radio button : mettre arbsel1 choisi
                If Arbdes_sel2.Checked = False And Arbdes_sel3.Checked = False And Arbdes_sel4.Checked = False Then Arbdes_sel1.Checked = True
            End If


        End With

    End Sub

    ''' <summary>
    ''' Whenever option 1 is ticked or unticked, both referee posts are replayed through
    ''' Off_selected with the sheet's current referees, which reruns the duplicate check, the field
    ''' locks and Init_Type_arbitre. Any exception is swallowed, so a failed replay leaves the form
    ''' as it stands.
    ''' </summary>
    Private Sub Arbdes_sel1_CheckedChanged(sender As Object, e As EventArgs) Handles Arbdes_sel1.CheckedChanged
        Dim ref_control As Control = Nothing
        Try
            If IsNothing(FeuilleEdite) Then Exit Sub
            ' Off_selected takes the post number from this name, so the control must keep the form
            ' off_5_nom.
            Dim Name_control As String = "off_5_nom"
            If Me.Controls.Find(Name_control, True).Count > 0 Then
                ref_control = Me.Controls.Find(Name_control, True)(0)
            End If
            If Not IsNothing(ref_control) And Not IsNothing(FeuilleEdite.arbitre1) Then
                Off_selected(ref_control, New SelectLicArgs(FeuilleEdite.arbitre1))
            End If

            Name_control = "off_6_nom"
            If Me.Controls.Find(Name_control, True).Count > 0 Then
                ref_control = Me.Controls.Find(Name_control, True)(0)
            Else
                ' Reset is needed, otherwise the off_5_nom control found above would be passed for
                ' the second referee.
                ref_control = Nothing
            End If
            If Not IsNothing(ref_control) And Not IsNothing(FeuilleEdite.arbitre2) Then
                Off_selected(ref_control, New SelectLicArgs(FeuilleEdite.arbitre2))
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Assigns the licensee in e to the post encoded in sender's name: off_5_nom splits into off, 5
    ''' and nom, and 5 selects arbitre1. Order: reject duplicates, complete a typed entry, set field
    ''' locks, store the licensee on the sheet and link its signature, then run the honorability
    ''' check.
    ''' </summary>
    Private Sub Off_selected(ByVal sender As Object, ByVal e As SelectLicArgs)

        Dim Sender_name As String, Sender_typ_off As String = ""
        Dim trouve_lic() As String = {}
        ' Indexed by the post number found in control names; index 0 has no post.
        Dim tab_poste As String() = {"", "police", "secretaire", "chronométreur", "tuteur", "arbitre1", "arbitre2", "observateur-accompagnateur", "delegue", "delegue_off", "speaker"}
        ' Table posts an observer-accompanier may also hold, compared in upper case.
        Dim tab_acc As String() = {"SECRETAIRE", "CHRONOMÉTREUR", "POLICE", "TUTEUR"}
        Dim tab_poste_id As String()
        Dim typ_off_trv As String = ""

        tab_poste_id = sender.Name.Split("_")
        ' The second part of the name must be a number from 0 to 10, or CInt or the indexing
        ' throws.
        If Not IsNothing(tab_poste(CInt(tab_poste_id(1)))) Then Sender_typ_off = tab_poste(CInt(tab_poste_id(1)))

        ' The first returned string is taken as the post the licensee already holds; an empty
        ' array means the licensee is not on the sheet yet.
        trouve_lic = trouve_lic_feuille(e.licencie, Sender_typ_off, Nothing)

        If trouve_lic.Count >= 1 Then
            typ_off_trv = trouve_lic(0).ToUpper
            ' Example: a secretary also entered as observer passes, since SECRETAIRE is in
            ' tab_acc; a person already on the sheet as arbitre1 entered as observer is refused
            ' and the post is cleared through delete_licRV.
            If (Sender_typ_off.ToUpper = "OBSERVATEUR-ACCOMPAGNATEUR" Or typ_off_trv = "OBSERVATEUR-ACCOMPAGNATEUR") Then
                If Sender_typ_off.ToUpper = "OBSERVATEUR-ACCOMPAGNATEUR" And Not tab_acc.Contains(typ_off_trv) Then
                    MsgBox("Le licencié est déjà présent sur la feuille en tant que " & trouve_lic(0))
                    delete_licRV(sender, e)
                    Exit Sub
                ElseIf typ_off_trv = "OBSERVATEUR-ACCOMPAGNATEUR" And Not tab_acc.Contains(Sender_typ_off.ToUpper) Then
                    MsgBox("Le licencié est déjà présent sur la feuille en tant que JUGE ACCOMPAGNATEUR")
                    delete_licRV(sender, e)
                    Exit Sub
                End If
            ElseIf trouve_lic.Count >= 1 And (Sender_typ_off.ToUpper <> "ARBITRE1" Or Arb_TS = 0) And (Sender_typ_off.ToUpper <> "ARBITRE2" Or Arb_NTS = 0) Then
                MsgBox("Le licencié est déjà présent sur la feuille en tant que " & trouve_lic(0))
                delete_licRV(sender, e)
                Exit Sub
            End If

        Else
            typ_off_trv = ""
        End If

        ' A licensee without a positive ID was typed by hand, so the post's own text fields become
        ' its name, first name and licence number.
        If e.licencie.LIC_ID <= 0 Then
            Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_nom"
            e.licencie.nom = Me.Controls.Find(Sender_name, True)(0).Text.ToUpper
            Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_prenom"
            e.licencie.prenom = Me.Controls.Find(Sender_name, True)(0).Text.ToLower
            Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_lic"
            e.licencie.NumLicence = Me.Controls.Find(Sender_name, True)(0).Text
            ' Example: a 17-digit entry keeps its first 13 digits, which are written back into the
            ' field; a non-numeric entry such as 12A is then stored as an empty number.
            If e.licencie.NumLicence.Length > 13 Then
                e.licencie.NumLicence = Me.Controls.Find(Sender_name, True)(0).Text.Substring(0, 13)
                Me.Controls.Find(Sender_name, True)(0).Text = e.licencie.NumLicence
            End If
            If Not IsNumeric(e.licencie.NumLicence) Then e.licencie.NumLicence = ""
            ' One of the two names is enough to normalise the name fields and free the delete
            ' button.
            If e.licencie.nom <> "" Or e.licencie.prenom <> "" Then
                Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_nom"
                Me.Controls.Find(Sender_name, True)(0).Text = e.licencie.nom.ToUpper
                Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_prenom"
                Me.Controls.Find(Sender_name, True)(0).Text = e.licencie.prenom.ToLower
                Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_buttondel"
                Libere_Champ(Sender_name)
                Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_typlic"
                e.licencie.TypeMut = ""
            End If
            ' Only a full name gets a generated ID and a server lookup; with a name missing the
            ' method returns here, before anything is stored on the sheet, so the role keeps its
            ' previous value.
            If e.licencie.nom <> "" And e.licencie.prenom <> "" Then
                e.licencie.LIC_ID = FonctionsFeuille.Data.listelicencie.GenereID
                e.licencie.TrouveLicServeur()
            Else
                Exit Sub
            End If
        End If
        ' Identity fields lock only for a licensee with a positive ID; licence type, designation
        ' and total stay locked, while the per-person entries, injury button and lnp box are
        ' freed.
        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_buttondel"
        Libere_Champ(Sender_name)
        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_nom"
        Me.Controls.Find(Sender_name, True)(0).Text = e.licencie.nom.ToUpper
        If e.licencie.LIC_ID > 0 Then
            Bloque_Champ(Sender_name)
        Else
            Libere_Champ(Sender_name)
        End If
        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_prenom"
        Me.Controls.Find(Sender_name, True)(0).Text = e.licencie.prenom.ToLower
        If e.licencie.LIC_ID > 0 Then
            Bloque_Champ(Sender_name)
        Else
            Libere_Champ(Sender_name)
        End If
        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_lic"
        Me.Controls.Find(Sender_name, True)(0).Text = e.licencie.NumLicence
        If e.licencie.LIC_ID > 0 Then
            Bloque_Champ(Sender_name)
        Else
            Libere_Champ(Sender_name)
        End If
        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_typlic"
        Me.Controls.Find(Sender_name, True)(0).Text = e.licencie.AffTypeLic()
        Bloque_Champ(Sender_name)

        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_des"
        Bloque_Champ(Sender_name)


        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_indkil"
        Libere_Champ(Sender_name)
        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_indfct"
        Libere_Champ(Sender_name)

        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_indtot"
        Bloque_Champ(Sender_name)

        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_ButtonBlessure"
        Libere_Champ(Sender_name)

        Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_lnp"
        Libere_Champ(Sender_name)

        ' The string post number is matched to the integer cases by late-bound conversion. Each
        ' post stores the licensee on its role and points the role's signature at it before the
        ' signature button is redrawn.
        Select Case tab_poste_id(1)
            Case 1
                FeuilleEdite.police = New selrivan.lic
                FeuilleEdite.police = e.licencie
                FeuilleEdite.sign_respsalle.lic = FeuilleEdite.police
                Init_Button_Sig("Sig_RespSalle", FeuilleEdite.sign_respsalle, Nom_RespSalle)
            Case 2 'Secretaire
                FeuilleEdite.secretaire = New selrivan.lic
                FeuilleEdite.secretaire = e.licencie
                FeuilleEdite.sign_secretaire.lic = FeuilleEdite.secretaire
                Init_Button_Sig("Sig_Sec", FeuilleEdite.sign_secretaire, "Secretaire")
            Case 3 'Chronometreur
                FeuilleEdite.chronometreur = New selrivan.lic
                FeuilleEdite.chronometreur = e.licencie
                FeuilleEdite.sign_chronometreur.lic = FeuilleEdite.chronometreur
                Init_Button_Sig("Sig_Chr", FeuilleEdite.sign_chronometreur, "Chronometreur")
            Case 4 'Tuteur
                FeuilleEdite.tuteur = New selrivan.lic
                FeuilleEdite.tuteur = e.licencie
                FeuilleEdite.sign_tut.lic = FeuilleEdite.tuteur
                Init_Button_Sig("Sig_Tut", FeuilleEdite.sign_tut, "Tuteur Table")
            Case 5 ' Arbitre1
                FeuilleEdite.arbitre1 = New selrivan.lic
                FeuilleEdite.arbitre1 = e.licencie
                FeuilleEdite.sign_arb1.lic = FeuilleEdite.arbitre1
                Init_Button_Sig("Sig_Arb1", FeuilleEdite.sign_arb1, Nom_Arb1)
                ' A referee change reclassifies the pair; if option 1 is not the outcome, this
                ' referee's indkil field is emptied and locked, and chgt_indkil runs on it as if
                ' the user had edited it.
                Init_Type_arbitre()
                If Arbdes_sel1.Checked = False Then
                    Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_indkil"
                    Bloque_Champ(Sender_name)
                    Me.Controls.Find(Sender_name, True)(0).Text = ""
                    chgt_indkil(Me.Controls.Find(Sender_name, True)(0), New EventArgs)
                End If
            Case 6 'Arbitre2
                FeuilleEdite.arbitre2 = New selrivan.lic
                FeuilleEdite.arbitre2 = e.licencie
                FeuilleEdite.sign_arb2.lic = FeuilleEdite.arbitre2
                Init_Button_Sig("Sig_Arb2", FeuilleEdite.sign_arb2, Nom_Arb2)
                Init_Type_arbitre()
                If Arbdes_sel1.Checked = False Then
                    Sender_name = tab_poste_id(0) & "_" & tab_poste_id(1) & "_indkil"
                    Bloque_Champ(Sender_name)
                    Me.Controls.Find(Sender_name, True)(0).Text = ""
                    chgt_indkil(Me.Controls.Find(Sender_name, True)(0), New EventArgs)
                End If
            Case 7 'Observateur
                FeuilleEdite.suiveur = New selrivan.lic
                FeuilleEdite.suiveur = e.licencie
                FeuilleEdite.sign_suiv.lic = FeuilleEdite.suiveur
                Init_Button_Sig("Sig_Suiv", FeuilleEdite.sign_suiv, Nom_Obs)
            Case 8 'Delegue
                FeuilleEdite.delegue = New selrivan.lic
                FeuilleEdite.delegue = e.licencie
                FeuilleEdite.sign_delegue.lic = FeuilleEdite.delegue
                Init_Button_Sig("Sig_Del", FeuilleEdite.sign_delegue, Nom_Delegue)
            Case 9 'Delegue_off
                FeuilleEdite.delegue_off = New selrivan.lic
                FeuilleEdite.delegue_off = e.licencie
                FeuilleEdite.sign_delegue_off.lic = FeuilleEdite.delegue_off
                Init_Button_Sig("Sig_DelOff", FeuilleEdite.sign_delegue_off, Nom_DelOff)
            Case 10 ' speaker 
                'pas de cert honorab
                FeuilleEdite.speaker = New selrivan.lic
                ' Speaker gets no signature link, unlike posts 1 to 9.
                FeuilleEdite.speaker = e.licencie
        End Select

        ' Late-bound comparison turns the post number into a number, so posts 1 to 9 get the
        ' honorability check and the speaker, post 10, does not.
        If tab_poste_id(1) < 10 Then
            Dim cp As New ControleFeuille(FeuilleEdite)
            cp.controle_honorabilite(e.licencie)
        End If

    End Sub

    ''' <summary>
    ''' Clears the row of the post named in sender, using the same prefix_number_suffix pattern as
    ''' Off_selected: text fields emptied, derived fields and the delete and injury buttons locked,
    ''' transfer button freed. Then the sheet role is set to Nothing and its signature and expenses
    ''' reset; for the speaker only the role is cleared.
    ''' </summary>
    Private Sub delete_licoff(ByVal sender As Object, ByVal e As System.EventArgs)

        'RAZ du nom
        Dim Sender_name_s As String() = sender.Name.Split("_")
        Dim Sender_name As String

        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_nom"
        Raz_ChampTexte(Sender_name)

        ' RAZ du prenom
        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_prenom"
        Raz_ChampTexte(Sender_name)

        'RAZ du Num Licence
        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_lic"
        Raz_ChampTexte(Sender_name)
        'RAZ du Type Licence
        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_typlic"
        Raz_ChampTexte(Sender_name)
        Bloque_Champ(Sender_name)
        'RAZ dE INDKIL
        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_indkil"
        Raz_ChampTexte(Sender_name)
        Bloque_Champ(Sender_name)
        'RAZ indfct
        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_indfct"
        Raz_ChampTexte(Sender_name)
        Bloque_Champ(Sender_name)
        'RAZ ind total
        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_indtot"
        Raz_ChampTexte(Sender_name)
        Bloque_Champ(Sender_name)


        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_buttonTrf"
        Libere_Champ(Sender_name)

        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_ButtonBlessure"
        ' Injury button gets its default image back before it is locked.
        Image_champ(Sender_name, My.Resources.blessure)
        Bloque_Champ(Sender_name)

        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_ButtonDel"
        Bloque_Champ(Sender_name)

        'RAZ LNP
        Sender_name = Sender_name_s(0) & "_" & Sender_name_s(1) & "_lnp"
        Raz_ChampCheckBox(Sender_name)

        ' Cases are out of number order; each number must match the one Off_selected uses for the
        ' same role.
        Select Case Sender_name_s(1)
            Case 2 'Secretaire
                FeuilleEdite.secretaire = Nothing
                FeuilleEdite.sign_secretaire.Raz()
                FeuilleEdite.frais_secretaire.Raz()

                Init_Button_Sig("Sig_Sec", FeuilleEdite.sign_secretaire, "Secretaire")
            Case 3 'Chronometreur
                FeuilleEdite.chronometreur = Nothing
                FeuilleEdite.sign_chronometreur.Raz()
                FeuilleEdite.frais_chronometreur.Raz()
                Init_Button_Sig("Sig_Chr", FeuilleEdite.sign_chronometreur, "Chronometreur")
            Case 1
                FeuilleEdite.police = Nothing
                FeuilleEdite.sign_respsalle.Raz()
                FeuilleEdite.frais_respsalle.Raz()
                Init_Button_Sig("Sig_RespSalle", FeuilleEdite.sign_respsalle, Nom_RespSalle)
            Case 10 ' speaker 

                FeuilleEdite.speaker = Nothing

            Case 4 'Tuteur
                FeuilleEdite.tuteur = Nothing
                FeuilleEdite.sign_tut.Raz()
                FeuilleEdite.frais_tuteur.Raz()
                Init_Button_Sig("Sig_Tut", FeuilleEdite.sign_tut, "Tuteur Table")
            Case 8 'Delegue
                FeuilleEdite.delegue = Nothing
                FeuilleEdite.sign_delegue.Raz()
                FeuilleEdite.frais_delegue.Raz()
                Init_Button_Sig("Sig_Del", FeuilleEdite.sign_delegue, Nom_Delegue)
            Case 7
                FeuilleEdite.suiveur = Nothing
                FeuilleEdite.sign_suiv.Raz()
                FeuilleEdite.frais_suiv.Raz()
                Init_Button_Sig("Sig_Suiv", FeuilleEdite.sign_suiv, Nom_Obs)
            Case 5 'Arbitre1
                FeuilleEdite.arbitre1 = Nothing
                FeuilleEdite.sign_arb1.Raz()
                FeuilleEdite.frais_arb1.Raz()
                Init_Button_Sig("Sig_Arb1", FeuilleEdite.sign_arb1, Nom_Arb1)
                ' After clearing a referee, the designation options are recomputed with that post
                ' counted as 0.
                Init_Type_arbitre()
            Case 6 'Arbitre2
                FeuilleEdite.arbitre2 = Nothing
                FeuilleEdite.sign_arb2.Raz()
                FeuilleEdite.frais_arb2.Raz()
                Init_Button_Sig("Sig_Arb2", FeuilleEdite.sign_arb2, Nom_Arb2)
                Init_Type_arbitre()
            Case 9 'Delegue_off
                FeuilleEdite.delegue_off = Nothing
                FeuilleEdite.sign_delegue_off.Raz()
                FeuilleEdite.frais_delegue_off.Raz()
                Init_Button_Sig("Sig_DelOff", FeuilleEdite.sign_delegue_off, Nom_DelOff)
        End Select

    End Sub

End Class
