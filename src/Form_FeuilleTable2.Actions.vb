' Records match events for a handball-style score sheet form and keeps the score in step with
' them. Add_Action appends a row to the first table of DataSetAction, fills it from the match
' clock, the score boxes and the selected player button, then updates that player's counters. It
' then rebinds and sorts DataGridViewActions, calls Recalcule_Scores to recount goals over the
' grid, and writes the sheet through XML to the local and USB folders. ButtonAnnul_Click passes
' the last table row to AnnulAction. Recalcule_Scores relies on the grid already being bound and
' sorted, because it walks grid rows and looks each one up in the table by ID.
Partial Public Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

#Region "Autre"

    ''' <summary>
    ''' Builds one action row from CodeAction and the optional player button MemoJprec. Codes 7, 8,
    ''' 10, 11 and 12 never read MemoJprec. Every other listed code reads its Name, DesJou or
    ''' Joueur, so it needs a selected button.
    ''' </summary>
    Public Sub Add_Action(ByRef MemoJprec As ButtonFeuille, ByVal CodeAction As Integer)

        Try

            Dim newrow As DataRow

            ' The row goes into the table before its fields are set, and Tri reads .Item("ID")
            ' below, so the ID has to be present once the row is added.
            newrow = DataSetAction.Tables(0).NewRow()
            DataSetAction.Tables(0).Rows.Add(newrow)
            With newrow
                .Item("TempsReel") = Now()
                .Item("TempsMatch") = FeuilleTable.DataReel.TempsMatch
                .Item("Periode") = FeuilleTable.DataReel.periode
                ' Tri joins two zero-padded six-digit fields, match time then ID. For example,
                ' TempsMatch 125 and ID 7 give "000125000007", so a string sort orders rows by
                ' time and then by ID.
                .Item("Tri") = Format(FeuilleTable.DataReel.TempsMatch, "000000") &
                               Format(.Item("ID"), "000000")
                .Item("Str_TpsMatch") = Afftemps(FeuilleTable.DataReel.TempsMatch, True)

                ' The side and grid position (co, li) are stored only when a player button is
                ' given; team-level actions leave them unset.
                If Not IsNothing(MemoJprec) Then
                    .Item("TypeJoueur") = MemoJprec.Name
                    .Item("co") = MemoJprec.co
                    .Item("li") = MemoJprec.li
                End If

                .Item("CodeAction") = CodeAction
                ' These score columns start as a copy of the text boxes. Recalcule_Scores later
                ' overwrites them with the recounted values whenever they differ.
                .Item("ScoreR") = TextScoreRec.Text
                .Item("ScoreV") = TextScoreVis.Text

                ' Both description columns start as empty strings, so a code outside the Select,
                ' or a side letter other than R or V, leaves both blank instead of null.
                .Item("Des_Act_R") = ""
                .Item("Des_Act_V") = ""

                ' For player actions the side comes from the second character of the button Name,
                ' upper-cased. R fills Des_Act_R and V fills Des_Act_V, so only one team's column
                ' gets text.
                Select Case CodeAction
                    Case 12 'Temps Regulation Comportemental
                        .Item("Des_Act_R") = "Temps Régulation Comportemental "
                        .Item("Des_Act_V") = "Temps Régulation Comportemental "


                    Case 7 'Temps Mort d'équipe Recevant
                        .Item("Des_Act_R") = "Temps Mort d'équipe Recevant "

                    Case 8 'Temps Mort d'équipe Visiteur
                        .Item("Des_Act_V") = "Temps Mort d'équipe Visiteur "

                    Case 2  '2 Minutes 
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "2MN " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "2MN " & MemoJprec.DesJou
                        End If


                    Case 1  'Avertissement (carton jaune)
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Avertissement " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Avertissement " & MemoJprec.DesJou
                        End If
                        ' Besides the text, some codes change the player's state: 1 sets avert, 3
                        ' and 13 set disqal, 6 and 9 increment tirs and arrets, and 17 to 19 add a
                        ' medical entry.
                        MemoJprec.Joueur.avert = True

                    Case 3  'Disqualification immédiate, Rouge
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Disqualification Immédiate " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Disqualification Immédiate " & MemoJprec.DesJou
                        End If
                        ' Codes 3 and 13 differ only in the rapport flag: False here, True for
                        ' code 13.
                        MemoJprec.Joueur.disqal = True
                        MemoJprec.Joueur.rapport = False


                    Case 13  'Disqualification  avec Rapport
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Disqualification avec Rapport " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Disqualification avec Rapport " & MemoJprec.DesJou
                        End If
                        MemoJprec.Joueur.disqal = True
                        MemoJprec.Joueur.rapport = True


                    Case 4  'But
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "But " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "But " & MemoJprec.DesJou
                        End If

                    Case 5  'But 7m
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "But 7m " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "But 7m " & MemoJprec.DesJou
                        End If


                    Case 6  'Tir
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Tir " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Tir " & MemoJprec.DesJou
                        End If
                        MemoJprec.Joueur.tirs += 1

                    Case 9  'Arret
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Arrêt " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Arrêt " & MemoJprec.DesJou
                        End If
                        MemoJprec.Joueur.arrets += 1

                    ' The clock start and stop events are always written to the receiving-team
                    ' column.
                    Case 10 'Marche Chrono
                        .Item("Des_Act_R") = " Marche Chrono "

                    Case 11 'Arret Chrono
                        .Item("Des_Act_R") = " Arrêt Chrono "

                    Case 14  'Entrée Gardien
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Entrée Gardien " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Entrée Gardien " & MemoJprec.DesJou
                        End If

                    Case 20  'Sortie Gardien
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Sortie Gardien " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Sortie Gardien " & MemoJprec.DesJou
                        End If

                    Case 15  'Entrée Joueur
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Entrée Joueur " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Entrée Joueur " & MemoJprec.DesJou
                        End If

                    Case 16  'Sortie Joueur
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Sortie Joueur " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Sortie Joueur " & MemoJprec.DesJou
                        End If


                    Case 17  'Protocole Commotion avec reprise
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Protocole Commotion avec reprise Joueur " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Protocole Commotion avec reprise Joueur " & MemoJprec.DesJou
                        End If
                        ' Codes 17, 18 and 19 pass the flag pairs (True, False), (False, False)
                        ' and (False, True) to AddMedical, along with the current match time.
                        MemoJprec.Joueur.AddMedical(FeuilleTable.DataReel.TempsMatch, True, False)

                    Case 18  'Protocole Commotion sans reprise
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Protocole Commotion sans reprise Joueur " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Protocole Commotion sans reprise Joueur " & MemoJprec.DesJou
                        End If
                        MemoJprec.Joueur.AddMedical(FeuilleTable.DataReel.TempsMatch, False, False)

                    Case 19  'Protocole Commotion
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Protocole Commotion Joueur " & MemoJprec.DesJou
                        End If
                        If MemoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Protocole Commotion Joueur " & MemoJprec.DesJou
                        End If
                        MemoJprec.Joueur.AddMedical(FeuilleTable.DataReel.TempsMatch, False, True)

                End Select

            End With

            ' Rebinding and sorting descending leaves the newest entries at the top, and the first
            ' cell is selected so the list shows from that row.
            DataGridViewActions.DataSource = DataSetAction

            DataGridViewActions.Sort(DataGridViewActions.Columns(11), System.ComponentModel.ListSortDirection.Descending)
            DataGridViewActions.Rows(0).Cells(0).Selected = True
            DataGridViewActions.Refresh()

            ' The recount starts at the bottom grid row with 0–0 and moves up to row 0, so a goal
            ' added above is already in the table when it is counted.
            Recalcule_Scores(DataGridViewActions.Rows.Count - 1, 0, 0)

            ' Team data and the new action are passed to XML before the file is written, so both
            ' saves below include this row.
            XML.MajEquipes(FeuilleTable)
            XML.AddAction(newrow, MemoJprec)

            ' The same file, named from the match code with the .tfdme extension, goes to the
            ' local Tables folder and to the USB Tables folder.
            XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
            XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)

            If VueEnDirect Then
                ViewLive.AddAction(newrow)
            End If

        Catch ex As Exception
            ' Any exception in the steps above, including a missing player button, is reported
            ' through traiterreur, and the rest of the method is skipped.
            traiterreur(False, "erreur Add_Action" & ex.StackTrace & " " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the match settings modally. Only when the clock is still at zero is the time box reset
    ''' to a full period, e.g. Duree_periode 30 shows 1800 seconds.
    ''' </summary>
    Private Sub ParametrageRencontreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParametrageRencontreToolStripMenuItem.Click
        Dim FormParam As New Form_ParamFeuille(FeuilleTable)
        FormParam.ShowDialog()
        If FeuilleTable.DataReel.TempsMatch = 0 Then
            TextTemps.Text = Afftemps(FeuilleTable.conclusion.champ.Param.Duree_periode * 60, False)
        End If
    End Sub

    Private Sub ButtonAnnul_Click(sender As Object, e As EventArgs) Handles ButtonAnnul.Click
        Try

            ' Any pending player selection is cleared first, so a later action cannot reuse it.
            If Not IsNothing(memoJprec) Then
                memoJprec.RazSel()
                memoJprec = Nothing
            End If
            ' "Last" means the last row in table insertion order, not the top grid row. On an
            ' empty table the index is -1 and the exception is reported through traiterreur.
            Dim dernierror As DataRow = DataSetAction.Tables(0).Rows(DataSetAction.Tables(0).Rows.Count - 1)
            AnnulAction(dernierror, Now, 0)

        Catch ex As Exception
            traiterreur(False, "erreur ButtonAnnul " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Recounts goals from grid row IDinit up to row 0, starting from the given scores, and writes
    ''' the running score into every action row whose stored score differs. The final totals go to
    ''' the score boxes, FeuilleTable and, if they changed, XML.MajScore.
    ''' </summary>
    Private Sub Recalcule_Scores(IDinit As Integer, ScoreRinit As Integer, ScoreVinit As Integer)

        Try

            Dim myrowaction As DataRow
            Dim myrow As DataGridViewRow
            Dim Scorer As Integer = ScoreRinit
            Dim ScoreV As Integer = ScoreVinit

            ' An IDinit past the last grid row is clamped to it, so callers can pass a row count
            ' without an index error.
            If IDinit > DataGridViewActions.RowCount - 1 Then
                IDinit = DataGridViewActions.RowCount - 1
            End If

            For j As Integer = IDinit To 0 Step -1
                Dim IDEnCours As Integer, Periode As Integer
                myrow = DataGridViewActions.Rows(j)
                If Not IsNothing(myrow) Then
                    IDEnCours = myrow.Cells("Col_ID").Value
                    ' Grid rows carry only Col_ID, so the table row is found through its primary
                    ' key. A row with no match is skipped and adds nothing to the count.
                    myrowaction = DataSetAction.Tables(0).Rows.Find(IDEnCours) ' ligne concernent l'action a cette ligne
                    If Not IsNothing(myrowaction) Then
                        With myrowaction
                            ' Only codes 4 and 5 count as goals, and only when Supp is False, so
                            ' removed goals drop out of the recount.
                            If (.Item("CodeAction") = 4 Or .Item("CodeAction") = 5) And .Item("Supp") = False Then
                                ' A TypeJoueur whose second character is not R counts for the
                                ' visiting side.
                                If .Item("TypeJoueur").substring(1, 1).ToUpper = "R" Then
                                    Scorer += 1
                                Else
                                    ScoreV += 1
                                End If
                            End If
                            ' Rows are rewritten only when their stored score differs, so an
                            ' unchanged history is not touched.
                            If .Item("ScoreR") <> Scorer Or .Item("ScoreV") <> ScoreV Then
                                .Item("ScoreR") = Scorer
                                .Item("ScoreV") = ScoreV
                                ' The period index is taken from match seconds. With 30-minute
                                ' periods (1800 s), time 1800 gives 1799 \ 1800 = 0, and time 1801
                                ' gives 1, so a goal on the last second stays in its period.
                                Periode = (.Item("TempsMatch") - 1) \ (FeuilleTable.conclusion.champ.Param.Duree_periode * 60)
                                If Periode < 0 Then Periode = 0
                                FeuilleTable.sc_Fi_rec = Scorer
                                FeuilleTable.sc_Fi_vis = ScoreV
                                ' The per-period lists are written only when they already hold an
                                ' entry for that index. They are never grown here.
                                If FeuilleTable.sc_per_rec.Count >= Periode + 1 Then
                                    FeuilleTable.sc_per_rec(Periode) = Scorer
                                    FeuilleTable.sc_per_vis(Periode) = ScoreV
                                End If
                            End If
                        End With
                    End If
                End If
            Next

            TextScoreRec.Text = Scorer
            TextScoreVis.Text = ScoreV

            ' DataReel.periode is one-based, so index periode - 1 is the current period's entry,
            ' written only when the list is long enough.
            If Not (ScoreRinit = Scorer) Or Not (ScoreVinit = ScoreV) Then
                With FeuilleTable
                    .sc_Fi_rec = Scorer
                    .sc_Fi_vis = ScoreV
                    If .sc_per_rec.Count >= .DataReel.periode Then
                        .sc_per_rec(.DataReel.periode - 1) = Scorer
                        .sc_per_vis(.DataReel.periode - 1) = ScoreV
                    End If
                End With
                XML.MajScore()
            End If

        Catch ex As Exception
            traiterreur(False, "Recalcule_Scores " & vbCrLf & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

#End Region


End Class
