' Handles the signature and report/disqualification parts of the beach match-sheet entry form.
' Checkbox toggles on the team grids update each player's or official's rapport and disqal flags
' in FeuilleEdite and enable or disable the companion checkbox in column 27. Each signature button
' opens Form_Signature modally for one signature slot, filtered by a licence or club number.
' Afterwards Init_Button_Sig redraws that slot's button and label, and Maj_Verrou_feuille
' recomputes the sheet lock. The lock, held in Verrou_Feuille, turns on once any signature is
' ACTIVE and disables the entry tables unless Force_deverrouillage is set, and a newly active
' referee signature also triggers a save.
Imports SaisieFeuilleHand.FonctionsFeuille

Imports System.Management

Partial Public Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared handler for checkboxes named "&lt;side&gt;_&lt;row&gt;", where side "R" selects the
    ''' receiving lists and any other prefix the visitor lists. The name parts are late-bound
    ''' strings that are compared and subtracted as numbers. Rows up to NBJOUEURS are players at
    ''' list index row-1, and higher rows are officials at index row-(NBJOUEURS+1). For example, if
    ''' NBJOUEURS were 12, "V_14" reaches officiels_vis.listeJou(1) and the grid cell at column 27,
    ''' row 16.
    ''' </summary>
    Private Sub Chgt_DIR(sender As Object, e As EventArgs)

        ' Ignores events raised while the form itself is filling the controls, so loading a sheet
        ' does not rewrite the flags or call the report routines.
        If VerrouilleMaj Then Exit Sub

        Dim champ() As String = sender.Name.Split("_")
        ' Offset between the number in the control name and the TableLayoutPanel row of its
        ' companion checkbox in column 27.
        Dim dec As Short = 2
        Dim nbOff As Integer
        ' Higher row numbers belong to officials, whose list starts right after the last player.
        If champ(1) > NBJOUEURS Then
            nbOff = NBJOUEURS + 1

            ' Checking disables the column-27 box, sets rapport and lets Teste_Rapport handle the
            ' report for that person. Unchecking re-enables the box, clears rapport and calls
            ' Efface_Rapport_Arb. Each list is locked on its SyncRoot while it is read and
            ' written.
            If sender.checked Then
                If champ(0) = "R" Then
                    SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                        CType(TableRec.GetControlFromPosition(27, champ(1) + dec), CheckBox).Enabled = False
                        FeuilleEdite.officiels_rec.listeJou(champ(1) - nbOff).rapport = True
                        Teste_Rapport(FeuilleEdite.officiels_rec.listeJou(champ(1) - nbOff))
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                        CType(TableVis.GetControlFromPosition(27, champ(1) + dec), CheckBox).Enabled = False
                        FeuilleEdite.officiels_vis.listeJou(champ(1) - nbOff).rapport = True
                        Teste_Rapport(FeuilleEdite.officiels_vis.listeJou(champ(1) - nbOff))
                    End SyncLock
                End If
            Else
                If champ(0) = "R" Then
                    SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                        CType(TableRec.GetControlFromPosition(27, champ(1) + dec), CheckBox).Enabled = True
                        FeuilleEdite.officiels_rec.listeJou(champ(1) - nbOff).rapport = False
                        Efface_Rapport_Arb(FeuilleEdite.officiels_rec.listeJou(champ(1) - nbOff))
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                        CType(TableVis.GetControlFromPosition(27, champ(1) + dec), CheckBox).Enabled = True
                        FeuilleEdite.officiels_vis.listeJou(champ(1) - nbOff).rapport = False
                        Efface_Rapport_Arb(FeuilleEdite.officiels_vis.listeJou(champ(1) - nbOff))
                    End SyncLock
                End If
            End If
            ' disqal mirrors the checkbox state in both directions and is set after the rapport
            ' handling above.
            If champ(0) = "R" Then
                SyncLock FeuilleEdite.officiels_rec.listeJou.SyncRoot
                    FeuilleEdite.officiels_rec.listeJou(champ(1) - nbOff).disqal = sender.checked
                End SyncLock
            Else
                SyncLock FeuilleEdite.officiels_vis.listeJou.SyncRoot
                    FeuilleEdite.officiels_vis.listeJou(champ(1) - nbOff).disqal = sender.checked
                End SyncLock
            End If

        Else
            ' Player rows start at 1, so row n maps to list index n-1.
            nbOff = 1
            If sender.checked Then
                If champ(0) = "R" Then
                    SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                        CType(TableRec.GetControlFromPosition(27, champ(1) + dec), CheckBox).Enabled = False
                        FeuilleEdite.joueurs_rec.listeJou(champ(1) - nbOff).rapport = True
                        Teste_Rapport(FeuilleEdite.joueurs_rec.listeJou(champ(1) - nbOff))
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                        CType(TableVis.GetControlFromPosition(27, champ(1) + dec), CheckBox).Enabled = False
                        FeuilleEdite.joueurs_vis.listeJou(champ(1) - nbOff).rapport = True
                        Teste_Rapport(FeuilleEdite.joueurs_vis.listeJou(champ(1) - nbOff))
                    End SyncLock
                End If
            Else
                If champ(0) = "R" Then
                    SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                        CType(TableRec.GetControlFromPosition(27, champ(1) + dec), CheckBox).Enabled = True
                        FeuilleEdite.joueurs_rec.listeJou(champ(1) - nbOff).rapport = False
                        Efface_Rapport_Arb(FeuilleEdite.joueurs_rec.listeJou(champ(1) - nbOff))
                    End SyncLock
                Else
                    SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                        CType(TableVis.GetControlFromPosition(27, champ(1) + dec), CheckBox).Enabled = True
                        FeuilleEdite.joueurs_vis.listeJou(champ(1) - nbOff).rapport = False
                        Efface_Rapport_Arb(FeuilleEdite.joueurs_vis.listeJou(champ(1) - nbOff))
                    End SyncLock
                End If
            End If
            If champ(0) = "R" Then
                SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                    FeuilleEdite.joueurs_rec.listeJou(champ(1) - nbOff).disqal = sender.checked
                End SyncLock
            Else
                SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                    FeuilleEdite.joueurs_vis.listeJou(champ(1) - nbOff).disqal = sender.checked
                End SyncLock
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recomputes which signature buttons are usable and whether the sheet is locked, then applies
    ''' the lock to the entry tables only when its effective state changes.
    ''' </summary>
    Private Sub Maj_Verrou_feuille()
        Dim oldverrou As Boolean
        ' deverrou is True only while neither referee has signed; once either referee signature is
        ' ACTIVE, every button below is disabled. The referee buttons themselves are not touched
        ' here.
        Dim deverrou As Boolean = Not (FeuilleEdite.sign_arb1.ACTIVE Or FeuilleEdite.sign_arb2.ACTIVE)

        ' Each button also needs a licensee assigned to its signature slot, so a slot with nobody
        ' recorded cannot be signed.
        Button_Sig_Chr.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_chronometreur.lic)
        Button_Sig_Del.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_delegue.lic)
        Button_Sig_Rec.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_rec.lic)
        Button_Sig_Vis.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_vis.lic)
        Button_Sig_Sec.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_secretaire.lic)
        Button_Sig_Suiv.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_suiv.lic)
        Button_Sig_Tut.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_tut.lic)
        Button_Sig_Accomp.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_accompagnateur.lic)
        Button_Sig_AccompEA.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_accompagnateur_ea.lic)
        Button_Sig_DelOff.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_delegue_off.lic)
        Button_Sig_RespSalle.Enabled = deverrou And Not IsNothing(FeuilleEdite.sign_respsalle.lic)

        ' The previous lock is kept to detect a change below.
        oldverrou = Verrou_Feuille

        ' Any single ACTIVE signature among the thirteen slots listed locks the sheet.
        Verrou_Feuille = FeuilleEdite.sign_rec.ACTIVE Or FeuilleEdite.sign_vis.ACTIVE Or FeuilleEdite.sign_arb1.ACTIVE Or FeuilleEdite.sign_arb2.ACTIVE Or
            FeuilleEdite.sign_delegue.ACTIVE Or FeuilleEdite.sign_suiv.ACTIVE Or FeuilleEdite.sign_secretaire.ACTIVE Or FeuilleEdite.sign_tut.ACTIVE Or
                        FeuilleEdite.sign_chronometreur.ACTIVE Or FeuilleEdite.sign_accompagnateur.ACTIVE Or
            FeuilleEdite.sign_accompagnateur_ea.ACTIVE Or FeuilleEdite.sign_delegue_off.ACTIVE Or FeuilleEdite.sign_respsalle.ACTIVE


        ' The effective lock (locked and not forced open) is compared with the previous raw
        ' Verrou_Feuille, and the controls are switched only when they differ. For example, with a
        ' signature present and Force_deverrouillage set, True And Not True gives False, which
        ' differs from the previous True, so flag becomes True and the tables are re-enabled.
        If (Verrou_Feuille And Not (Force_deverrouillage)) <> oldverrou Then
            Dim flag As Boolean = Not Verrou_Feuille Or Force_deverrouillage

            Table_Observ.Enabled = flag
            TableOff.Enabled = flag
            TableVis.Enabled = flag
            TableRec.Enabled = flag
            TableResult.Enabled = flag
            TableGroupPer1.Enabled = flag
            TableGroupPer2.Enabled = flag
            TableGroupPer3.Enabled = flag

            TableGroupScore.Enabled = flag
            TableScoreLettre.Enabled = flag

            Check_Rapport_Arb.Enabled = flag
            ' The report text box stays disabled while the report checkbox is unchecked, even when
            ' the sheet is unlocked.
            Text_Rapport_Arb.Enabled = flag And Check_Rapport_Arb.Checked

            GroupBox_TypeArbitre.Enabled = flag

        End If

        ' The save menu item follows FeuilleEdite.OkSauvegarde, which Init_Button_Sig sets
        ' whenever a slot's ACTIVE state changes.
        MenuFeuilleSauve.Visible = FeuilleEdite.OkSauvegarde

        ' Runs on every call, whether or not the lock changed.
        InitMenuCopyUSB()

    End Sub

    ''' <summary>
    ''' Refreshes one signature slot's button and label, found by the names "Button_"+nom and
    ''' "Label_"+nom among the direct children of TabPageRes. It also detects whether the slot's
    ''' ACTIVE state changed since the last call. label is the button caption used when no licensee
    ''' is assigned. Any exception, including Find returning no control so that (0) throws, leaves
    ''' the method without a report.
    ''' </summary>
    Private Sub Init_Button_Sig(ByVal nom As String, ByVal sign As selrivan.signature, Optional ByVal label As String = "")
        Try
            With sign
                ' A slot without a licensee cannot stay signed, so ACTIVE is forced off and its
                ' button disabled.
                If IsNothing(.lic) Then .ACTIVE = False : TabPageRes.Controls.Find("Button_" & nom, False)(0).Enabled = False Else TabPageRes.Controls.Find("Button_" & nom, False)(0).Enabled = True
                ' On the first call, memoActive takes the current state, so an already-signed
                ' sheet does not count as a change.
                If Not .sign_init Then .memoActive = .ACTIVE : .sign_init = True
                ' Signed slots show the licensee as an uppercase surname and lowercase first name
                ' on a label coloured Color_verrou. Unsigned slots get an empty label in
                ' Color_saisie.
                If .ACTIVE Then
                    TabPageRes.Controls.Find("Label_" & nom, False)(0).BackColor = Color_verrou
                    TabPageRes.Controls.Find("Label_" & nom, False)(0).Text = .lic.nom.ToUpper & " " & .lic.prenom.ToLower
                    If IsNothing(.lic) Then TabPageRes.Controls.Find("Button_" & nom, False)(0).Text = label Else TabPageRes.Controls.Find("Button_" & nom, False)(0).Text = .lic.nom.ToUpper & " " & .lic.prenom.ToLower
                Else
                    TabPageRes.Controls.Find("Label_" & nom, False)(0).BackColor = Color_saisie
                    TabPageRes.Controls.Find("Label_" & nom, False)(0).Text = ""
                    If IsNothing(.lic) Then TabPageRes.Controls.Find("Button_" & nom, False)(0).Text = label Else TabPageRes.Controls.Find("Button_" & nom, False)(0).Text = .lic.nom.ToUpper & " " & .lic.prenom.ToLower
                End If
                ' A change of ACTIVE since the last refresh marks the sheet for saving.
                If .memoActive <> .ACTIVE Then
                    .memoActive = .ACTIVE : FeuilleEdite.OkSauvegarde = True
                    ' Only referee slots, whose names begin with "Sig_Arb" (compared
                    ' case-insensitively on the first seven characters), trigger an immediate lock
                    ' update and save when they become signed. A failed save is reported through
                    ' traiterreur without leaving the method.
                    If nom.ToUpper.Substring(0, 7) = "SIG_ARB" And .ACTIVE Then
                        Try
                            Maj_Verrou_feuille()
                            SauvegardeFDME(False)
                        Catch exSauve As Exception
                            traiterreur(False, "Erreur sauvegarde " + exSauve.Message, True)
                        End Try
                    End If
                End If
            End With
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Each handler below follows the same order: a presence alert check, VerifAuto, loading
    ''' Form_Signature with the slot and the number it filters on, a modal ShowDialog, then
    ''' Init_Button_Sig and Maj_Verrou_feuille. This order lets the slot's new state reach both the
    ''' button and the lock.
    ''' </summary>
    Private Sub Button_Sig_Rec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Rec.Click
        Try
            ' Alerte_Presence_INV is always called. When it returns True and the sheet is still
            ' unlocked, signing stops here; once any signature has locked the sheet, the alert
            ' result no longer blocks it.
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_rec
            ' Team signatures filter on the receiving team's club structure number rather than on
            ' a single licence.
            Form_Signature.filtreLicNum = FeuilleEdite.conclusion.EqRec.struct.STR_NUM
            Form_Signature.ShowDialog()
            ' Runs after ShowDialog returns, so it reads the slot as the signature form left it;
            ' Nom_Rec is the caption shown when the slot has no licensee.
            Init_Button_Sig("Sig_Rec", FeuilleEdite.sign_rec, Nom_Rec)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature " & ex.Message, True)
        End Try
    End Sub

    Private Sub Button_Sig_Vis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Vis.Click

        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_vis
            ' The visitor signature is filtered on the visiting team's structure number.
            Form_Signature.filtreLicNum = FeuilleEdite.conclusion.EqVis.struct.STR_NUM
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Vis", FeuilleEdite.sign_vis, Nom_Vis)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature visiteur " & ex.Message, True)
        End Try
    End Sub

    Private Sub Button_Sig_Arb1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Arb1.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_arb1
            ' Referee slots filter on that referee's licence number. Signing as first referee also
            ' makes Init_Button_Sig save the sheet and, through Maj_Verrou_feuille, disable the
            ' other signature buttons.
            Form_Signature.filtreLicNum = FeuilleEdite.arbitre1.NumLicence
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Arb1", FeuilleEdite.sign_arb1, Nom_Arb1)
            ' Runs whether or not Init_Button_Sig already updated the lock, so the lock also
            ' reflects a referee signature that was removed.
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature arbitre 1 " & ex.Message, True)
        End Try
    End Sub


    Private Sub Button_Sig_Arb2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Arb2.Click

        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_arb2
            ' The second referee follows the first referee's path, including the save on signing.
            Form_Signature.filtreLicNum = FeuilleEdite.arbitre2.NumLicence
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Arb2", FeuilleEdite.sign_arb2, Nom_Arb2)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature arbitre 2 " & ex.Message, True)
        End Try
    End Sub

    Private Sub Button_Sig_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Del.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_delegue
            ' The delegate, timekeeper, secretary, table tutor, follower and companion slots
            ' filter on the licence number of the person recorded in that role.
            Form_Signature.filtreLicNum = FeuilleEdite.delegue.NumLicence
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Del", FeuilleEdite.sign_delegue, Nom_Delegue)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature délégué " & ex.Message, True)
        End Try
    End Sub


    Private Sub Button_Sig_Chr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Chr.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_chronometreur
            Form_Signature.filtreLicNum = FeuilleEdite.chronometreur.NumLicence
            Form_Signature.ShowDialog()
            ' The timekeeper, secretary and tutor buttons fall back to fixed captions instead of a
            ' Nom_ value when no licensee is set.
            Init_Button_Sig("Sig_Chr", FeuilleEdite.sign_chronometreur, "Chronométreur")
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature chronométreur " & ex.Message, True)
        End Try
    End Sub
    Private Sub Button_Sig_Sec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Sec.Click

        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_secretaire
            Form_Signature.filtreLicNum = FeuilleEdite.secretaire.NumLicence
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Sec", FeuilleEdite.sign_secretaire, "Secrétaire")
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature secrétaire " & ex.Message, True)
        End Try
    End Sub
    Private Sub Button_Sig_Tut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Tut.Click

        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_tut
            Form_Signature.filtreLicNum = FeuilleEdite.tuteur.NumLicence
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Tut", FeuilleEdite.sign_tut, "Tuteur Table")
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature Tuteur de Table " & ex.Message, True)
        End Try

    End Sub

    Private Sub Button_Sig_Suiv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Suiv.Click

        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_suiv
            Form_Signature.filtreLicNum = FeuilleEdite.suiveur.NumLicence
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Suiv", FeuilleEdite.sign_suiv, Nom_Obs)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature Observateur Arbitre " & ex.Message, True)
        End Try
    End Sub

    Private Sub Button_Sig_Accomp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Accomp.Click

        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_accompagnateur
            Form_Signature.filtreLicNum = FeuilleEdite.accompagnateur.NumLicence
            Form_Signature.ShowDialog()
            ' Nom_Accomp serves both as the fallback caption here and as the prefix of the error
            ' message below, directly followed by the exception text.
            Init_Button_Sig("Sig_Accomp", FeuilleEdite.sign_accompagnateur, Nom_Accomp)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature " & Nom_Accomp & ex.Message, True)
        End Try
    End Sub

End Class
