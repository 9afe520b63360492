' Handles per-row edits on a beach match sheet: it removes a player or official from a team row,
' and it records goals, doubles and 6m shots per period before recomputing the period scores and
' sets. Every handler splits its sender's control name into side_row_field, where the side is R or
' V, the row is 1-based, and the field tag picks the value to change. Values are written into the
' FeuilleEdite player lists. Each score handler then calls Init_Score, which rebuilds the period
' totals, the labels and the set counts from those lists, and then calls MajScoreAuto when
' Maj_Score_Auto is on.
Partial Public Class Form_SaisieBeach : Inherits System.Windows.Forms.Form


    Private Sub delete_licRV(sender As Object, e As System.EventArgs)
        ' For a name such as "R_3_buttondel", the side is "R" and the row is "3". The row's other
        ' controls are found by rebuilding their names from these two parts.
        Dim nommenu() As String = sender.Name.Split("_")

        Dim chaine1 As String = nommenu(0) & "_" & nommenu(1) & "_BUTS"
        ' Confirmation is asked only when the row's goal field holds a number. A row whose goal
        ' field is empty or not numeric is cleared without asking.
        If IsNumeric(Lit_ChampTexte(chaine1)) Then
            chaine1 = nommenu(0) & "_" & nommenu(1) & "_nom"
            Dim messsup As String = Lit_ChampTexte(chaine1) & " "
            chaine1 = nommenu(0) & "_" & nommenu(1) & "_prenom"
            messsup &= Lit_ChampTexte(chaine1)

            ' Any answer other than Yes leaves both the row controls and the sheet data unchanged.
            If MsgBox("Confirmez vous la suppression de " & messsup & " de la feuille ", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        End If

        ' Name and first name are only cleared. The licence type, number, injury button and stat
        ' fields below are also locked with Bloque_Champ.
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_nom"
        Raz_ChampTexte(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_prenom"
        Raz_ChampTexte(chaine1)

        chaine1 = nommenu(0) & "_" & nommenu(1) & "_lic"
        Raz_ChampTexte(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_typlic"
        Raz_ChampTexte(chaine1)
        Bloque_Champ(chaine1)

        chaine1 = nommenu(0) & "_" & nommenu(1) & "_NUM"
        Raz_ChampTexte(chaine1)
        Bloque_Champ(chaine1)

        chaine1 = nommenu(0) & "_" & nommenu(1) & "_ButtonBlessure"
        Image_champ(chaine1, My.Resources.blessure)
        Bloque_Champ(chaine1)


        chaine1 = nommenu(0) & "_" & nommenu(1) & "_BUTS"
        Raz_ChampTexte(chaine1)
        Bloque_Champ(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_6m"
        Raz_ChampTexte(chaine1)
        Bloque_Champ(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_tirs"
        Raz_ChampTexte(chaine1)
        Bloque_Champ(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_arret"
        Raz_ChampTexte(chaine1)
        Bloque_Champ(chaine1)

        ' The sanction checkboxes are reset but not locked.
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_avt"
        Raz_ChampCheckBox(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_2mn1"
        Raz_ChampCheckBox(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_2mn2"
        Raz_ChampCheckBox(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_2mn3"
        Raz_ChampCheckBox(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_dis"
        Raz_ChampCheckBox(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_lnp"
        Raz_ChampCheckBox(chaine1)
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_exp"
        Raz_ChampCheckBox(chaine1)

        ' The delete button of the emptied row is locked as well.
        chaine1 = nommenu(0) & "_" & nommenu(1) & "_buttondel"
        Bloque_Champ(chaine1)


        ' Rows 1 to NBJOUEURS map to players at index row-1. Higher rows map to officials at index
        ' row-NBJOUEURS-1, so if NBJOUEURS were 10, row 12 would map to officials_rec.listeJou(1).
        If nommenu(0) = "R" Then
            SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                If CDbl(nommenu(1)) <= NBJOUEURS Then
                    ' The captain flag is dropped so that the removed player is no longer marked
                    ' as captain.
                    If FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1).capitaine = True Then
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1).capitaine = False
                    End If
                    ' With lic set to Nothing, Init_Score skips this entry the next time it runs,
                    ' but this method does not call Init_Score itself.
                    FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1).lic = Nothing
                Else
                    ' When the removed official is the team's responsible, the signature's licence
                    ' is cleared and the signature button is rebuilt from the now-empty sign_rec.
                    If FeuilleEdite.officiels_rec.listeJou(CDbl(nommenu(1)) - NBJOUEURS - 1).responsable Then
                        FeuilleEdite.sign_rec.lic = Nothing
                        FeuilleEdite.officiels_rec.listeJou(CDbl(nommenu(1)) - NBJOUEURS - 1).responsable = False
                        Init_Button_Sig("Sig_Rec", FeuilleEdite.sign_rec, Nom_Rec)
                    End If
                    FeuilleEdite.officiels_rec.listeJou(CDbl(nommenu(1)) - NBJOUEURS - 1).lic = Nothing
                End If
            End SyncLock

        End If

        ' The visiting side uses the same row mapping. Any exception raised inside this block is
        ' caught and ignored, so the remaining steps in it are skipped.
        If nommenu(0) = "V" Then
            SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                Try
                    If CDbl(nommenu(1)) <= NBJOUEURS Then
                        If FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1).capitaine = True Then
                            FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1).capitaine = False
                        End If
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1).lic = Nothing
                    Else
                        If FeuilleEdite.officiels_vis.listeJou(CDbl(nommenu(1)) - NBJOUEURS - 1).responsable Then
                            FeuilleEdite.sign_vis.lic = Nothing
                            FeuilleEdite.officiels_vis.listeJou(CDbl(nommenu(1)) - NBJOUEURS - 1).responsable = False
                            Init_Button_Sig("Sig_Vis", FeuilleEdite.sign_vis, Nom_Vis)
                        End If
                        FeuilleEdite.officiels_vis.listeJou(CDbl(nommenu(1)) - NBJOUEURS - 1).lic = Nothing
                    End If

                Catch ex As Exception

                End Try

            End SyncLock
        End If

    End Sub


    ''' <summary>
    ''' Recomputes each team's score for the three periods from the player lists. It then shows the
    ''' scores in the labels, stores them in FeuilleEdite.sc_per_rec and sc_per_vis, and derives the
    ''' number of sets won.
    ''' </summary>
    Private Sub Init_Score()
        Dim Score_per1_vis, Score_per1_rec As Integer
        Dim Score_per2_vis, Score_per2_rec As Integer
        Dim Score_per3_vis, Score_per3_rec As Integer

        Dim nbset_vis, nbset_rec As Integer

        Score_per1_vis = 0 : Score_per1_rec = 0
        Score_per2_vis = 0 : Score_per2_rec = 0
        Score_per3_vis = 0 : Score_per3_rec = 0

        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
            ' Entries that are Nothing, or whose lic is Nothing, add no points. This is how rows
            ' removed by delete_licRV stop counting.
            For Each elem In FeuilleEdite.joueurs_rec.listeJou
                If Not IsNothing(elem) AndAlso Not IsNothing(elem.lic) Then
                    ' A plain goal is worth 1 point, while a double or a 6m goal is worth 2. For
                    ' example, buts 3, dbl 1 and _7m 2 give 3+2+4 = 9 points.
                    Score_per1_rec += elem.buts
                    Score_per1_rec += elem.dbl * 2
                    Score_per1_rec += elem._7m * 2

                    Score_per2_rec += elem.buts2
                    Score_per2_rec += elem.dbl2 * 2
                    Score_per2_rec += elem._7m2 * 2

                    Score_per3_rec += elem.buts3
                    Score_per3_rec += elem.dbl3 * 2
                    Score_per3_rec += elem._7m3 * 2
                End If

            Next
        End SyncLock

        ' The labels and FeuilleEdite totals below are written while still holding the visiting
        ' list's lock.
        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
            For Each elem In FeuilleEdite.joueurs_vis.listeJou
                If Not IsNothing(elem) AndAlso Not IsNothing(elem.lic) Then
                    Score_per1_vis += elem.buts
                    Score_per1_vis += elem.dbl * 2
                    Score_per1_vis += elem._7m * 2

                    Score_per2_vis += elem.buts2
                    Score_per2_vis += elem.dbl2 * 2
                    Score_per2_vis += elem._7m2 * 2

                    Score_per3_vis += elem.buts3
                    Score_per3_vis += elem.dbl3 * 2
                    Score_per3_vis += elem._7m3 * 2

                End If
            Next

            Label_P1_Rec.Text = Score_per1_rec
            Label_P1_Vis.Text = Score_per1_vis

            Label_P2_Rec.Text = Score_per2_rec
            Label_P2_Vis.Text = Score_per2_vis

            Label_P3_Rec.Text = Score_per3_rec
            Label_P3_Vis.Text = Score_per3_vis

            ' Index 0, 1 and 2 hold periods 1, 2 and 3.
            FeuilleEdite.sc_per_rec(0) = Score_per1_rec
            FeuilleEdite.sc_per_vis(0) = Score_per1_vis

            FeuilleEdite.sc_per_rec(1) = Score_per2_rec
            FeuilleEdite.sc_per_vis(1) = Score_per2_vis

            FeuilleEdite.sc_per_rec(2) = Score_per3_rec
            FeuilleEdite.sc_per_vis(2) = Score_per3_vis

            'compte nb sets
            If Score_per1_rec > Score_per1_vis Then nbset_rec += 1
            ' A tied period gives no set to either side.
            If Score_per1_rec < Score_per1_vis Then nbset_vis += 1
            If Score_per2_rec > Score_per2_vis Then nbset_rec += 1
            If Score_per2_rec < Score_per2_vis Then nbset_vis += 1

            ' The third period counts only when the first two are split 1-1. For example, 10-8
            ' then 6-9 gives 1-1, and a third period of 5-4 makes it 2-1. Wins of 12-5 and 9-7 by
            ' the same side give 2-0 whatever the third period. A first period tied 8-8 followed
            ' by a second of 9-7 gives 1-0, and the third is ignored.
            If nbset_rec = 1 And nbset_vis = 1 Then

                If Score_per3_rec > Score_per3_vis Then nbset_rec += 1
                If Score_per3_rec < Score_per3_vis Then nbset_vis += 1
            End If

            ' sc_Fi_rec and sc_Fi_vis hold sets won, not points.
            FeuilleEdite.sc_Fi_rec = nbset_rec
            FeuilleEdite.sc_Fi_vis = nbset_vis


        End SyncLock
    End Sub


    ''' <summary>
    ''' Stores a goal count for a player row and period, then refreshes the scores.
    ''' </summary>
    Private Sub Chgt_Buts(sender As Object, e As System.EventArgs)
        ' While VerrouilleMaj is set, nothing is written or recomputed.
        If VerrouilleMaj Then Exit Sub
        Dim value As Integer
        Dim nommenu() As String = sender.Name.Split("_")

        ' Numeric text is converted to Integer, so a decimal entry is rounded. Non-numeric text is
        ' stored as 0 and the field is emptied.
        If IsNumeric(sender.text) Then
            value = sender.text
        Else
            value = 0
            sender.text = ""
        End If

        ' If either team's absence box is checked, the value is forced to 0 for both sides and the
        ' field is emptied after the message.
        If Check_FO_Rec.Checked Or Check_FO_Vis.Checked Then
            MsgBox("Impossible de saisir des buts avec case Absence d'un des clubs cochée")
            value = 0
            sender.text = ""
        End If


        If nommenu(0) = "V" Then
            ' Rows beyond the list's count are not written, but the scores are still recomputed
            ' below.
            If FeuilleEdite.joueurs_vis.listeJou.Count > CDbl(nommenu(1)) - 1 Then
                ' The third name part is matched case-insensitively. BUTS, BUTS2 and BUTS3 select
                ' periods 1, 2 and 3, and any other tag writes nothing.
                Select Case UCase(nommenu(2))
                    Case "BUTS"
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1).buts = value
                    Case "BUTS2"
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1).buts2 = value
                    Case "BUTS3"
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1).buts3 = value
                End Select
            End If
        End If

        If nommenu(0) = "R" Then
            If FeuilleEdite.joueurs_rec.listeJou.Count > CDbl(nommenu(1)) - 1 Then
                Select Case UCase(nommenu(2))
                    Case "BUTS"
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1).buts = value
                    Case "BUTS2"
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1).buts2 = value
                    Case "BUTS3"
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1).buts3 = value
                End Select
            End If
        End If
        ' Totals are rebuilt from every row, not just this one. MajScoreAuto runs afterwards, so
        ' it sees the updated sc_per and sc_Fi values.
        Init_Score()

        If Maj_Score_Auto = True Then
            MajScoreAuto()
        End If


    End Sub


    ''' <summary>
    ''' Follows the same steps as Chgt_Buts for doubles, each of which counts 2 points in
    ''' Init_Score.
    ''' </summary>
    Private Sub Chgt_Dbl(sender As Object, e As System.EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim value As Integer
        Dim nommenu() As String = sender.Name.Split("_")

        If IsNumeric(sender.text) Then
            value = sender.text
        Else
            value = 0
            sender.text = ""
        End If


        If Check_FO_Rec.Checked Or Check_FO_Vis.Checked Then
            MsgBox("Impossible de saisir des buts avec case Absence d'un des clubs cochée")
            value = 0
            sender.text = ""
        End If


        If nommenu(0) = "V" Then

            ' Rows beyond the visiting list's count write nothing, as in Chgt_Buts.
            If FeuilleEdite.joueurs_vis.listeJou.Count > CDbl(nommenu(1)) - 1 Then

                Select Case UCase(nommenu(2))
                    Case "DBL"
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1).dbl = value

                    Case "DBL2"
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1).dbl2 = value

                    Case "DBL3"
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1).dbl3 = value

                End Select
            End If
        End If
        If nommenu(0) = "R" Then
            If FeuilleEdite.joueurs_rec.listeJou.Count > CDbl(nommenu(1)) - 1 Then
                Select Case UCase(nommenu(2))
                    Case "DBL"
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1).dbl = value

                    Case "DBL2"
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1).dbl2 = value

                    Case "DBL3"
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1).dbl3 = value

                End Select
            End If
        End If
        ' Recomputes all totals and, when automatic update is on, pushes them through
        ' MajScoreAuto.
        Init_Score()
        If Maj_Score_Auto = True Then
            MajScoreAuto()
        End If

    End Sub


    ''' <summary>
    ''' Follows the same steps for 6m shots. The controls are tagged 6M, 6M2 and 6M3, but the values
    ''' go into the _7m, _7m2 and _7m3 fields, each worth 2 points in Init_Score.
    ''' </summary>
    Private Sub Chgt_6m(sender As Object, e As System.EventArgs)
        If VerrouilleMaj Then Exit Sub

        Dim value As Integer
        Dim nommenu() As String = sender.Name.Split("_")

        If IsNumeric(sender.text) Then
            value = sender.text
        Else
            value = 0
            sender.text = ""
        End If

        If Check_FO_Rec.Checked Or Check_FO_Vis.Checked Then
            MsgBox("Impossible de saisir des buts avec case Absence d'un des clubs cochée")
            value = 0
            sender.text = ""
        End If


        If nommenu(0) = "V" Then
            If FeuilleEdite.joueurs_vis.listeJou.Count > CDbl(nommenu(1)) - 1 Then

                Select Case UCase(nommenu(2))
                    ' The control tag "6M" maps to the _7m field for period 1. "6M2" and "6M3" map
                    ' to periods 2 and 3.
                    Case "6M"
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1)._7m = value

                    Case "6M2"
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1)._7m2 = value

                    Case "6M3"
                        FeuilleEdite.joueurs_vis.listeJou(CDbl(nommenu(1)) - 1)._7m3 = value

                End Select
            End If
        End If
        If nommenu(0) = "R" Then
            If FeuilleEdite.joueurs_rec.listeJou.Count > CDbl(nommenu(1)) - 1 Then
                Select Case UCase(nommenu(2))
                    Case "6M"
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1)._7m = value

                    Case "6M2"
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1)._7m2 = value

                    Case "6M3"
                        FeuilleEdite.joueurs_rec.listeJou(CDbl(nommenu(1)) - 1)._7m3 = value

                End Select
            End If
        End If

        ' Recomputes the totals last, so that the value just stored is included.
        Init_Score()
        If Maj_Score_Auto = True Then
            MajScoreAuto()
        End If


    End Sub


End Class
