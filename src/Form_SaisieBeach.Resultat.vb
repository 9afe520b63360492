' Handles the result and signature part of the match-sheet form, with every change written into
' FeuilleEdite. Each signature button first runs Alerte_Presence_INV and VerifAuto, then opens
' Form_Signature, then refreshes the button and the lock state. Score boxes store period and final
' scores, and final-score or absence changes go through Maj_Result, which rebuilds the worded
' result and the match status. InitMemoCoul fills Memo_coulcolfocus, which Table_MouseLeave reads
' to undo the cyan row painted by Table_MouseHover. Saving writes the mdb, the XML, two PDFs and
' the USB copy in that order, then sets OkSauvegarde.
Imports System.Text.RegularExpressions
Imports System.IO
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Data
Imports OleDb
Imports System.Drawing.Printing

Partial Public Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Signature for accompagnateur_ea. Form_Signature gets the sheet's signature object and a
    ''' licence number to filter on. After the dialog, Init_Button_Sig reads the same sheet field to
    ''' redraw the button.
    ''' </summary>
    Private Sub Button_Sig_Accompea_Click(sender As System.Object, e As System.EventArgs) Handles Button_Sig_AccompEA.Click
        Try
            ' Alerte_Presence_INV is evaluated first, so its dialogs appear even on a locked
            ' sheet. The click is abandoned only when it returns True (the user chose to correct)
            ' and the sheet is not locked.
            If Alerte_Presence_INV() AndAlso Not (Verrou_Feuille) Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_accompagnateur_ea
            Form_Signature.filtreLicNum = FeuilleEdite.accompagnateur_ea.NumLicence
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_AccompEA", FeuilleEdite.sign_accompagnateur_ea, Nom_Accomp_EA)
            Maj_Verrou_feuille()
        Catch ex As Exception
            ' Any exception from the checks or the dialog ends up here; the person's name and the
            ' exception text are joined with no separator.
            traiterreur(False, "Erreur signature " & Nom_Accomp_EA & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as Button_Sig_Accompea_Click, for sign_respsalle, filtering on the licence of
    ''' FeuilleEdite.police.
    ''' </summary>
    Private Sub Button_Sig_RespSalle_Click(sender As System.Object, e As System.EventArgs) Handles Button_Sig_RespSalle.Click
        Try
            If Alerte_Presence_INV() AndAlso Not (Verrou_Feuille) Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_respsalle
            Form_Signature.filtreLicNum = FeuilleEdite.police.NumLicence
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_RespSalle", FeuilleEdite.sign_respsalle, Nom_RespSalle)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature " & Nom_RespSalle & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence again, for sign_delegue_off, filtering on the licence of delegue_off.
    ''' </summary>
    Private Sub Button_Sig_DelOff_Click(sender As System.Object, e As System.EventArgs) Handles Button_Sig_DelOff.Click
        Try
            If Alerte_Presence_INV() AndAlso Not (Verrou_Feuille) Then Exit Sub
            VerifAuto()
            Form_Signature.signature = FeuilleEdite.sign_delegue_off
            Form_Signature.filtreLicNum = FeuilleEdite.delegue_off.NumLicence
            Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_DelOff", FeuilleEdite.sign_delegue_off, Nom_DelOff)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature " & Nom_DelOff & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Unchecking discards the home-club claim text, both in the sheet and in the box. Checking
    ''' only enables the box and changes its colour.
    ''' </summary>
    Private Sub Check_Obs_Rec_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Check_Obs_Rec.CheckedChanged
        Text_Obs_Rec.Enabled = Check_Obs_Rec.Checked
        If Check_Obs_Rec.Checked Then
            Text_Obs_Rec.BackColor = Color_saisie
        Else
            Text_Obs_Rec.BackColor = Color_verrou
            ' Clearing Text_Obs_Rec also raises Text_Obs_Rec_TextChanged, which writes "" again.
            ' The sheet field ends up empty by either path.
            FeuilleEdite.reclam_rec = ""
            Text_Obs_Rec.Text = ""
        End If

        ' The reclamation flag is the OR of both claim checkboxes, so it is recomputed in both
        ' handlers. Unchecking one keeps it True while the other is still checked.
        FeuilleEdite.reclamation = (Check_Obs_Rec.Checked Or Check_Obs_Vis.Checked)
    End Sub
    Private Sub Text_Obs_Rec_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_Obs_Rec.TextChanged
        FeuilleEdite.reclam_rec = Text_Obs_Rec.Text
    End Sub
    Private Sub Check_Obs_vis_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Check_Obs_Vis.CheckedChanged
        Text_Obs_Vis.Enabled = Check_Obs_Vis.Checked
        If Check_Obs_Vis.Checked Then
            Text_Obs_Vis.BackColor = Color_saisie
        Else
            Text_Obs_Vis.BackColor = Color_verrou
            FeuilleEdite.reclam_vis = ""
            Text_Obs_Vis.Text = ""
        End If
        FeuilleEdite.reclamation = (Check_Obs_Rec.Checked Or Check_Obs_Vis.Checked)
    End Sub
    Private Sub Text_Obs_vis_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_Obs_Vis.TextChanged
        FeuilleEdite.reclam_vis = Text_Obs_Vis.Text
    End Sub
    ''' <summary>
    ''' Same pattern as the claim boxes, but rapport_arb follows only this one checkbox.
    ''' </summary>
    Private Sub Check_Rapport_Arb_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Check_Rapport_Arb.CheckedChanged
        Text_Rapport_Arb.Enabled = Check_Rapport_Arb.Checked
        If Check_Rapport_Arb.Checked Then
            Text_Rapport_Arb.BackColor = Color_saisie
        Else
            Text_Rapport_Arb.BackColor = Color_verrou
            FeuilleEdite.comm_rapport = ""
            Text_Rapport_Arb.Text = ""
        End If
        FeuilleEdite.rapport_arb = Check_Rapport_Arb.Checked
    End Sub
    Private Sub Text_Rapport_Arb_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_Rapport_Arb.TextChanged
        FeuilleEdite.comm_rapport = Text_Rapport_Arb.Text
    End Sub
    ''' <summary>
    ''' Runs the full anomaly check. If there is an anomaly, it shows the anomaly window and stays
    ''' in this handler until that window is hidden; otherwise it shows a reminder message.
    ''' </summary>
    Private Sub Button_Verif_Click(sender As System.Object, e As System.EventArgs) Handles Button_Verif.Click
        Dim Test As New ControleFeuille(FeuilleEdite)
        ' Disabled for the whole check because the DoEvents loop below would otherwise let a
        ' second click start another check inside this one.
        Button_Verif.Enabled = False
        Test.DetecteAnomalieGenerale()
        If Test.Anomalie_detectee() Then
            Test.VisuAnomalie(False)
            If Not IsNothing(Test.FormAnomalie) Then
                If Not IsNothing(Test.FormAnomalie) Then
                    ' Keeps the handler from returning while the anomaly window is visible.
                    ' DoEvents lets that window and this form handle input, and BringToFront keeps
                    ' the window above the form.
                    While Test.FormAnomalie.Visible
                        Application.DoEvents()
                        Test.FormAnomalie.BringToFront()
                        Threading.Thread.Sleep(10) ' a pause in each pass lets the window manager keep up with the raises
                    End While
                End If
            End If
        Else
            MsgBox("Pas d'anomalie détectée , toutefois le respect du règlement reste de votre responsabilité")
        End If
        Button_Verif.Enabled = True

    End Sub
    ''' <summary>
    ''' Returns True when the user asked to correct at least one reported problem, either an INV
    ''' problem or a score anomaly; it returns False when nothing was reported. Each message is
    ''' built from a resource string, written as UTF-8 to alert.rtf in CONST_TEMPDIR, and loaded
    ''' into the Form_Alerte rich-text box.
    ''' </summary>
    Private Function Alerte_Presence_INV()
        Cursor.Current = Cursors.WaitCursor
        My.Application.DoEvents()
        Dim Test As New ControleFeuille(FeuilleEdite)
        Dim Code_INVALIDAnomalie As Integer
        Dim Motif_Score As String
        Dim Forme_alert As Form_Alerte
        Dim Contenu_Fich As String
        Dim contenu As Byte()
        Dim MessageMemo As String
        Dim encode As System.Text.UTF8Encoding
        Dim Result_INV, Result_Score_corr As Boolean
        Button_Verif.Enabled = False
        Result_INV = True
        Result_Score_corr = True

        ' DetecteINV returns bit flags: 1 selects the Alert_Off_INV text, 2 the licence text for
        ' the home club, and 4 the same text for the visiting club. For example, 6 shows both club
        ' messages in one dialog.
        Code_INVALIDAnomalie = Test.DetecteINV()
        ' The score reason is computed here, before the INV dialog, so it reflects the sheet as it
        ' was before that dialog.
        Motif_Score = Test.DetecteAnomalieScore
        If Code_INVALIDAnomalie > 0 Then

            Forme_alert = New Form_Alerte
            MessageMemo = ""
            Contenu_Fich = CONST_TEMPDIR & "alert.rtf"
            encode = New System.Text.UTF8Encoding
            Forme_alert.Message_alert.ResetText()
            ' Bit 1 uses LoadFile, which replaces the box content, so it is handled first. Bits 2
            ' and 4 go through AjouteRtf instead.
            If ((Code_INVALIDAnomalie And 1) = 1) Then
                ' File.Create overwrites alert.rtf, so each block writes only its own message. The
                ' file is closed before it is read back.
                Dim Fich As FileStream = File.Create(Contenu_Fich)
                MessageMemo = My.Resources.Alert_Off_INV


                contenu = encode.GetBytes(MessageMemo)
                Fich.Write(contenu, 0, contenu.Length)
                Fich.Close()
                Forme_alert.Message_alert.LoadFile(Contenu_Fich)

            End If
            If ((Code_INVALIDAnomalie And 2) = 2) Then
                Dim Fich As FileStream = File.Create(Contenu_Fich)
                MessageMemo = My.Resources.Alert_lic_INV


                ' Fills the placeholders _labelclub and _CLUBNOM of the licence message with the
                ' club label and the club name from the conclusion.
                MessageMemo = MessageMemo.Replace("_labelclub", "Club Recevant")
                MessageMemo = MessageMemo.Replace("_CLUBNOM", FeuilleEdite.conclusion.EqRec.nom)
                contenu = encode.GetBytes(MessageMemo)
                Fich.Write(contenu, 0, contenu.Length)
                Fich.Close()
                AjouteRtf(Forme_alert.Message_alert, Contenu_Fich)

            End If
            If ((Code_INVALIDAnomalie And 4) = 4) Then
                Dim Fich As FileStream = File.Create(Contenu_Fich)
                MessageMemo = My.Resources.Alert_lic_INV


                MessageMemo = MessageMemo.Replace("_labelclub", "Club Visiteur")
                MessageMemo = MessageMemo.Replace("_CLUBNOM", FeuilleEdite.conclusion.EqVis.nom)
                contenu = encode.GetBytes(MessageMemo)
                Fich.Write(contenu, 0, contenu.Length)
                Fich.Close()
                AjouteRtf(Forme_alert.Message_alert, Contenu_Fich)
            End If
            ' Disabled so that the message cannot be edited; only the dialog's answer matters.
            Forme_alert.Message_alert.Enabled = False
            Forme_alert.ShowDialog()
            ' Corrige is read before Dispose, while the form is still available.
            Result_INV = Forme_alert.Corrige
            Forme_alert.Dispose()
        Else
            Result_INV = False
        End If

        ' et verification de score
        If Motif_Score <> "" Then
            ' Runs whatever the INV result was, so the user may see two alert dialogs one after
            ' the other.
            Forme_alert = New Form_Alerte
            MessageMemo = ""
            Contenu_Fich = CONST_TEMPDIR & "alert.rtf"
            encode = New System.Text.UTF8Encoding
            Forme_alert.Message_alert.ResetText()

            Dim Fich As FileStream = File.Create(Contenu_Fich)
            MessageMemo = My.Resources.Alert_SCORE
            ' _TXT_ANOMALIE receives the reason text returned by DetecteAnomalieScore.
            MessageMemo = MessageMemo.Replace("_TXT_ANOMALIE", Motif_Score)


            contenu = encode.GetBytes(MessageMemo)
            Fich.Write(contenu, 0, contenu.Length)
            Fich.Close()
            Forme_alert.Message_alert.LoadFile(Contenu_Fich)
            Forme_alert.Message_alert.Enabled = False
            Forme_alert.ShowDialog()
            Result_Score_corr = Forme_alert.Corrige
            Forme_alert.Dispose()

        Else
            Result_Score_corr = False
        End If

        Button_Verif.Enabled = True
        ' True if either dialog ended with Corrige set; a section that showed no dialog counts as
        ' False.
        Return Result_INV Or Result_Score_corr
    End Function
    ''' <summary>
    ''' Runs the general anomaly check and shows any anomaly through VisuAnomalie(True). Unlike
    ''' Button_Verif_Click, it does not wait for the anomaly window to close.
    ''' </summary>
    Private Sub VerifAuto()
        Cursor.Current = Cursors.WaitCursor
        My.Application.DoEvents()
        Dim Test As New ControleFeuille(FeuilleEdite)
        Button_Verif.Enabled = False

        Test.DetecteAnomalieGenerale()
        If Test.Anomalie_detectee() Then
            Test.VisuAnomalie(True)
        End If
        Button_Verif.Enabled = True
        ' Restores the cursor and pumps messages so the cursor change takes effect right away.
        Cursor.Current = Cursors.Default
        My.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' RP1A to RP3B hold period scores: A is the home club (sc_per_rec) and B the visitor
    ''' (sc_per_vis), and indexes 0 to 2 are periods 1 to 3. Non-numeric text is erased and stored
    ''' as 0. CInt rounds decimals to even, so "2.5" gives 2 and "3.5" gives 4, and a value outside
    ''' the Integer range makes it throw.
    ''' </summary>
    Private Sub Text_RP1A_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RP1A.TextChanged
        If Not (IsNumeric(Text_RP1A.Text)) Then
            ' Setting Text to "" raises this handler again, where "" is not numeric, so 0 is
            ' stored once more. The second pass sets the same text, so it does not recurse
            ' further.
            Text_RP1A.Text = ""
            FeuilleEdite.sc_per_rec(0) = 0
        Else

            FeuilleEdite.sc_per_rec(0) = CInt(Text_RP1A.Text)
        End If
    End Sub
    Private Sub Text_RP1B_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RP1B.TextChanged
        If Not (IsNumeric(Text_RP1B.Text)) Then
            Text_RP1B.Text = ""
            FeuilleEdite.sc_per_vis(0) = 0
        Else

            FeuilleEdite.sc_per_vis(0) = CInt(Text_RP1B.Text)
        End If
    End Sub

    ''' <summary>
    ''' Second period, home club.
    ''' </summary>
    Private Sub Text_RP2A_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RP2A.TextChanged
        If Not (IsNumeric(Text_RP2A.Text)) Then
            Text_RP2A.Text = ""
            FeuilleEdite.sc_per_rec(1) = 0
        Else

            FeuilleEdite.sc_per_rec(1) = CInt(Text_RP2A.Text)
        End If
    End Sub
    Private Sub Text_RP2B_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RP2B.TextChanged
        If Not (IsNumeric(Text_RP2B.Text)) Then
            Text_RP2B.Text = ""
            FeuilleEdite.sc_per_vis(1) = 0
        Else

            FeuilleEdite.sc_per_vis(1) = CInt(Text_RP2B.Text)
        End If
    End Sub
    ''' <summary>
    ''' Third period, home club; the B boxes mirror these for the visitor.
    ''' </summary>
    Private Sub Text_RP3A_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RP3A.TextChanged
        If Not (IsNumeric(Text_RP3A.Text)) Then
            Text_RP3A.Text = ""
            FeuilleEdite.sc_per_rec(2) = 0
        Else

            FeuilleEdite.sc_per_rec(2) = CInt(Text_RP3A.Text)
        End If
    End Sub
    Private Sub Text_RP3B_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RP3B.TextChanged
        If Not (IsNumeric(Text_RP3B.Text)) Then
            Text_RP3B.Text = ""
            FeuilleEdite.sc_per_vis(2) = 0
        Else

            FeuilleEdite.sc_per_vis(2) = CInt(Text_RP3B.Text)
        End If
    End Sub
    ''' <summary>
    ''' Final home score. Unlike the period boxes, it also calls Maj_Result so that the worded
    ''' result and the status follow it.
    ''' </summary>
    Private Sub Text_RA_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RA.TextChanged
        If Not (IsNumeric(Text_RA.Text)) Then
            Text_RA.Text = ""
            FeuilleEdite.sc_Fi_rec = 0
        Else

            FeuilleEdite.sc_Fi_rec = CInt(Text_RA.Text)
        End If
        Maj_Result()
    End Sub
    ''' <summary>
    ''' Final visitor score, with the same handling as Text_RA.
    ''' </summary>
    Private Sub Text_RB_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RB.TextChanged
        If Not (IsNumeric(Text_RB.Text)) Then
            Text_RB.Text = ""
            FeuilleEdite.sc_Fi_vis = 0
        Else

            FeuilleEdite.sc_Fi_vis = CInt(Text_RB.Text)
        End If
        Maj_Result()
    End Sub

    ''' <summary>
    ''' Checking is refused when ScoreNonNul returns True for the P1 labels or when home players
    ''' exist. Resetting sender.checked raises this handler again with False, which stores forfait_R
    ''' False. Unchecking leaves any entered scores unchanged.
    ''' </summary>
    Private Sub Check_FO_Rec_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Check_FO_Rec.CheckedChanged
        If sender.checked Then
            If ScoreNonNul(Label_P1_Rec.Text, Label_P1_Vis.Text) Then
                MsgBox("impossible de cocher absence club avec buts saisis")
                sender.checked = False
                Exit Sub
            End If
            If (FeuilleEdite.joueurs_rec.NbJoueurs > 0) Then
                MsgBox("impossible de cocher absence club recevant avec joueurs saisis")
                sender.checked = False
                Exit Sub
            End If
            ' With automatic scoring, the absent home club gets PHA_FORF_P and the visitor gets
            ' PHA_FORF_V, unless the visitor is also absent. Setting the text fires
            ' Text_RA/Text_RB_TextChanged, which store the scores and call Maj_Result.
            If Maj_Score_Auto Then
                Text_RA.Text = FeuilleEdite.conclusion.champ.PHA_FORF_P
                If Not (Check_FO_Vis.Checked) Then
                    Text_RB.Text = FeuilleEdite.conclusion.champ.PHA_FORF_V
                End If
            End If
        End If
        FeuilleEdite.forfait_R = sender.checked
        ' Maj_Result runs once more here, after forfait_R has its new value.
        Maj_Result()
    End Sub

    ''' <summary>
    ''' Mirror of Check_FO_Rec_CheckedChanged. Here the absent visitor gets PHA_FORF_P in RB, and RA
    ''' gets PHA_FORF_V only while the home club is present.
    ''' </summary>
    Private Sub Check_FO_Vis_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Check_FO_Vis.CheckedChanged
        If sender.checked Then
            If ScoreNonNul(Label_P1_Rec.Text, Label_P1_Vis.Text) Then
                MsgBox("impossible de cocher absence club avec buts saisis")
                sender.checked = False
                Exit Sub
            End If
            If (FeuilleEdite.joueurs_vis.NbJoueurs > 0) Then
                MsgBox("impossible de cocher absence club visiteur avec joueurs saisis")
                sender.checked = False
                Exit Sub
            End If
            If Maj_Score_Auto Then
                Text_RB.Text = FeuilleEdite.conclusion.champ.PHA_FORF_P
                If Not (Check_FO_Rec.Checked) Then
                    Text_RA.Text = FeuilleEdite.conclusion.champ.PHA_FORF_V
                End If
            End If
        End If
        FeuilleEdite.forfait_V = sender.checked
        Maj_Result()
    End Sub
    Private Sub Maj_Result()
        Dim TXT_RES As String
        Dim st_score_r, st_score_v As String
        Dim Rec, Vis As Integer

        TXT_RES = ""
        ' Rec and Vis start at 0 and are then used as LitScoreFeuille leaves them.
        FeuilleEdite.LitScoreFeuille(Rec, Vis)
        ' A 0-0 score produces no text. Otherwise the winner's score is written first: Rec 1, Vis
        ' 3 gives "Nom_Vis bat Nom_Rec" followed by st_score_v à st_score_r. st_score_r always holds Rec and
        ' st_score_v always holds Vis, whatever their size.
        If Rec <> 0 Or Vis <> 0 Then
            st_score_r = Somme_en_lettres(Rec)
            st_score_v = Somme_en_lettres(Vis)
            If Rec > Vis Then
                TXT_RES = Nom_Rec & " bat " & Nom_Vis & vbCrLf & st_score_r & " à " & st_score_v
            End If
            If Vis > Rec Then
                TXT_RES = Nom_Vis & " bat " & Nom_Rec & vbCrLf & st_score_v & " à " & st_score_r
            End If
            ' A draw uses "et" instead of "bat"; for example, 2–2 gives Nom_Rec et Nom_Vis, then
            ' the two words scores.
            If Vis = Rec Then
                TXT_RES = Nom_Rec & " et " & Nom_Vis & vbCrLf & st_score_r & " à " & st_score_v
            End If


        Else
            TXT_RES = ""
        End If
        ' With automatic scoring, an absence overrides the score text: one checkbox gives one
        ' "Absence" line, both give two lines. Without it, the score text stays.
        If Maj_Score_Auto Then
            If Check_FO_Rec.Checked Then
                TXT_RES = "Absence " & Nom_Rec
                If Check_FO_Vis.Checked Then
                    TXT_RES = TXT_RES & vbCrLf & "Absence " & Nom_Vis
                End If
            ElseIf Check_FO_Vis.Checked Then
                TXT_RES = "Absence " & Nom_Vis
            End If
        End If
        Text_result_en_lettres.Text = TXT_RES

        ' verifier la forfait pour selectionner rencontre ou forfait


        If Not (Check_FO_Rec.Checked) And Not (Check_FO_Vis.Checked) Then
            ' With neither absence checked, status index 0 is chosen only when a score is
            ' positive; at 0–0 the current selection is left unchanged.
            If Rec > 0 Or Vis > 0 Then
                Select_statut_match.SelectedIndex = 0
            End If

        Else
            ' Any absence selects status index 1, whether automatic scoring is on or not.
            Select_statut_match.SelectedIndex = 1
        End If
    End Sub
    ''' <summary>
    ''' Saves the back colour of every control in the table of the current tab (0 TableOff, 1
    ''' TableRec, 2 TableVis) so that MouseLeave can restore it. Other tab indexes leave
    ''' Memo_coulcolfocus as it was.
    ''' </summary>
    Private Sub InitMemoCoul()
        Dim T_Table As TableLayoutPanel
        Dim T_ctrl As Control

        T_Table = Nothing
        Select Case TabControlOnglet.SelectedIndex
            Case 0
                T_Table = TableOff
            Case 1
                T_Table = TableRec
            Case 2
                T_Table = TableVis

        End Select
        If Not IsNothing(T_Table) Then
            ' The array bounds are ColumnCount and RowCount as upper bounds, one past the last
            ' cell, which matches the inclusive loops below. Empty cells keep the default Color.
            Memo_coulcolfocus = New System.Drawing.Color(T_Table.ColumnCount, T_Table.RowCount) {}
            For Ind_Col As Integer = 0 To T_Table.ColumnCount Step 1
                For Ind_Row As Integer = 0 To T_Table.RowCount Step 1
                    T_ctrl = T_Table.GetControlFromPosition(Ind_Col, Ind_Row)
                    If Not IsNothing(T_ctrl) Then
                        Memo_coulcolfocus(Ind_Col, Ind_Row) = T_ctrl.BackColor
                    End If
                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' Paints cyan every control in the sender's row from column 1 onward, so column 0 keeps its
    ''' colour. For example, "R_3" gives row 5. Name and parent are late-bound, and the parent must
    ''' be a TableLayoutPanel.
    ''' </summary>
    Private Sub Table_MouseHover(sender As System.Object, e As System.EventArgs)
        Dim T_ctrl As Control
        Dim T_Ind_Col, T_Ind_Row As Integer
        Dim tableaunom As String()
        Dim T_Table As TableLayoutPanel
        ' Control names must be "prefix_number" with a numeric second part, or CDbl/CInt throws.
        ' For the R and V prefixes the row is number+2; for other prefixes it is the number
        ' itself.
        tableaunom = sender.Name.Split("_")
        T_Table = sender.parent
        If tableaunom(0) = "R" Or tableaunom(0) = "V" Then
            T_Ind_Row = CDbl(tableaunom(1)) + 2
        Else
            T_Ind_Row = CInt(tableaunom(1))
        End If

        For T_Ind_Col = 1 To T_Table.ColumnCount Step 1
            T_ctrl = T_Table.GetControlFromPosition(T_Ind_Col, T_Ind_Row)
            If Not IsNothing(T_ctrl) Then
                T_ctrl.BackColor = System.Drawing.Color.Cyan
            End If

        Next
    End Sub
    ''' <summary>
    ''' Reverses Table_MouseHover using the colours saved by InitMemoCoul. The array must come from
    ''' the same table, or indexing it can go out of range.
    ''' </summary>
    Private Sub Table_MouseLeave(sender As System.Object, e As System.EventArgs)
        Dim T_ctrl As Control
        Dim T_Ind_Col, T_Ind_Row As Integer
        Dim tableaunom As String()
        Dim T_Table As TableLayoutPanel

        tableaunom = sender.Name.Split("_")
        T_Table = sender.parent
        If tableaunom(0) = "R" Or tableaunom(0) = "V" Then
            T_Ind_Row = CDbl(tableaunom(1)) + 2
        Else
            T_Ind_Row = CInt(tableaunom(1))
        End If

        For T_Ind_Col = 1 To T_Table.ColumnCount Step 1
            If Not IsNothing(Memo_coulcolfocus(T_Ind_Col, T_Ind_Row)) Then
                T_ctrl = T_Table.GetControlFromPosition(T_Ind_Col, T_Ind_Row)
                If Not IsNothing(T_ctrl) Then
                    T_ctrl.BackColor = Memo_coulcolfocus(T_Ind_Col, T_Ind_Row)
                End If
            End If

        Next
    End Sub
    Private Sub MenuFeuilleQuitte_Click(sender As System.Object, e As System.EventArgs) Handles MenuFeuilleQuitte.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves in a fixed order: SauveMdb, XML into CONST_REPFEUILLES, two PDFs, then the USB step.
    ''' The progress bar advances 5 at each of the four stages. With DialogUsb False, only
    ''' TesteSauvegarde(False) runs and no USB dialog opens.
    ''' </summary>
    Private Sub SauvegardeFDME(Optional DialogUsb As Boolean = True)
        FormEvol = New Form_Evolution
        FormEvol.Show()
        FormEvol.Text = "Sauvegarde Feuille en Cours -mdb"
        FormEvol.ProgressBar.Step = 5
        FormEvol.ProgressBar.PerformStep()
        FormEvol.Refresh()
        FeuilleEdite.SauveMdb()
        FormEvol.Text = "Sauvegarde Feuille en Cours -xml"
        FormEvol.ProgressBar.PerformStep()
        FormEvol.Refresh()
        SauveXML(CONST_REPFEUILLES)
        FormEvol.Text = "Sauvegarde Feuille en Cours -pdf"
        FormEvol.ProgressBar.PerformStep()
        FormEvol.Refresh()
        ' For a GenereNomFich value X, this gives Pdf/X.pdf (GenerePdf with False) and then
        ' Pdf/X_RV.pdf (with True).
        Dim T_nom_pdf As String = CONST_REPFEUILLES & "Pdf/" & FeuilleEdite.GenereNomFich & ".pdf"
        FeuilleEdite.GenerePdf(T_nom_pdf, False)
        T_nom_pdf = CONST_REPFEUILLES & "Pdf/" & FeuilleEdite.GenereNomFich & "_RV" & ".pdf"
        FeuilleEdite.GenerePdf(T_nom_pdf, True)
        FormEvol.Text = "Sauvegarde Feuille en Cours -usb"
        FormEvol.ProgressBar.PerformStep()
        FormEvol.Refresh()
        Form_SauveUsb.feuille = FeuilleEdite
        Form_SauveUsb.DialogUsb = DialogUsb
        Form_SauveUsb.ActionUsb = 1
        Form_SauveUsb.TesteSauvegarde(DialogUsb)

        ' The progress window is closed before the USB dialog so it cannot sit over that dialog.
        FormEvol.Close()
        FormEvol.Dispose()

        If DialogUsb Then
            Form_SauveUsb.ShowDialog()
        End If

        ' Computed before Maj_Verrou_feuille, so it uses the lock state as it was before this save
        ' refreshes it.
        FeuilleEdite.OkSauvegarde = Not (Verrou_Feuille) Or Force_deverrouillage

        Maj_Verrou_feuille()
        Log_Action("Sauvegarde feuille match coderenc=" & FeuilleEdite.conclusion.coderenc)
    End Sub
    Private Sub MenuFeuilleSauve_Click(sender As System.Object, e As System.EventArgs) Handles MenuFeuilleSauve.Click

        SauvegardeFDME()

    End Sub
    ''' <summary>
    ''' Regenerates only the two PDFs and always opens the USB dialog. There is no mdb or XML save,
    ''' no TesteSauvegarde call and no change to OkSauvegarde.
    ''' </summary>
    Private Sub MenuFeuilleCopieUSB_Click(sender As System.Object, e As System.EventArgs) Handles MenuFeuilleCopieUSB.Click

        Cursor.Current = Cursors.WaitCursor
        Dim T_nom_pdf As String = CONST_REPFEUILLES & "Pdf/" & FeuilleEdite.GenereNomFich & ".pdf"
        FeuilleEdite.GenerePdf(T_nom_pdf, False)
        T_nom_pdf = CONST_REPFEUILLES & "Pdf/" & FeuilleEdite.GenereNomFich & "_RV" & ".pdf"
        FeuilleEdite.GenerePdf(T_nom_pdf, True)
        Form_SauveUsb.feuille = FeuilleEdite
        Form_SauveUsb.DialogUsb = True
        Form_SauveUsb.ActionUsb = 1
        Form_SauveUsb.ShowDialog()
    End Sub

    ''' <summary>
    ''' Takes its file name from XMLFeuille.CreeNomFich, whereas SauveXML uses
    ''' FeuilleEdite.CreeNomFich. It saves only when SelectedPath is not empty.
    ''' </summary>
    Private Sub MenuFeuilleSauveXML_Click(sender As Object, e As EventArgs)
        Dim T_Nom_XML As String
        Dim XMLF As XMLFeuille = New XMLFeuille
        XMLF.feuille = FeuilleEdite
        T_Nom_XML = XMLF.CreeNomFich(".fdme")

        SelectionRepertoire.Description = "Sélection du répertoire de sauvegarde"
        SelectionRepertoire.ShowDialog()
        If SelectionRepertoire.SelectedPath <> "" Then
            Dim T_Select_Path As String = SelectionRepertoire.SelectedPath
            XMLF.SauveFeuille(T_Nom_XML, T_Select_Path)
        End If
    End Sub

    ''' <summary>
    ''' With no name given, builds one from FeuilleEdite.CreeNomFich(".fdme") and saves into
    ''' RepSauve.
    ''' </summary>
    Private Sub SauveXML(RepSauve As String, Optional NomFich As String = "")
        Dim XMLF As XMLFeuille = New XMLFeuille
        XMLF.feuille = FeuilleEdite
        If NomFich = "" Then
            NomFich = FeuilleEdite.CreeNomFich(".fdme")
        End If
        XMLF.SauveFeuille(NomFich, RepSauve)
    End Sub
    ''' <summary>
    ''' fichPdf starts empty, and the file is opened only if a file exists at that path after
    ''' GenerePdf has run.
    ''' </summary>
    Private Sub MenuFeuilleImprime_Click(sender As System.Object, e As System.EventArgs) Handles MenuFeuilleImprime.Click
        Dim fichPdf As String = ""
        FeuilleEdite.GenerePdf(fichPdf, True)
        Me.WindowState = FormWindowState.Minimized
        ' Process.Start opens the PDF with its associated application. The form is minimized first
        ' so the viewer is not hidden behind it. Where no application can be started, the file stays
        ' and its path is shown.
        If System.IO.File.Exists(fichPdf) Then
            OuvreFichier(fichPdf)
        End If
    End Sub
    ''' <summary>
    ''' Same steps as MenuFeuilleImprime_Click, including the True argument to GenerePdf.
    ''' </summary>
    Private Sub MenuFeuilleImprimeOrg_Click(sender As Object, e As EventArgs)
        Dim fichPdf As String = ""
        FeuilleEdite.GenerePdf(fichPdf, True)
        Me.WindowState = FormWindowState.Minimized
        If System.IO.File.Exists(fichPdf) Then
            OuvreFichier(fichPdf)
        End If
    End Sub
    ''' <summary>
    ''' The label's Tag holds the sort direction passed to tri and is inverted after each click, so
    ''' successive clicks alternate. A DBNull Tag is replaced by False first.
    ''' </summary>
    Private Sub LabelNumRec_Click(sender As Object, e As EventArgs) Handles LabelNumRec.Click
        If IsDBNull(sender.tag) Then
            sender.tag = False
        End If

        ' The sort and the redraw by Init_Rec run under listeJou.SyncRoot, so other code that
        ' locks the same root cannot interleave with them.
        SyncLock (FeuilleEdite.joueurs_rec.listeJou.SyncRoot)
            FeuilleEdite.joueurs_rec.tri("Num", sender.tag)
            Init_Rec(FeuilleEdite)
        End SyncLock
        sender.tag = Not sender.tag
    End Sub


End Class
