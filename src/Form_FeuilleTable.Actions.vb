' Records match-sheet actions entered on the table form and keeps the action list, the scores and
' the saved files in step. Add_Action fills a new row of DataSetAction's first table from the
' match clock, the score boxes and the pressed player button, writes the acting team's description
' and updates that player's counters, then rebinds and sorts the grid. Recalcule_Scores then
' recounts goals through the sorted grid and pushes the totals into FeuilleTable and the score
' boxes, after which the XML helper saves the sheet locally and to USB. The cancel button hands
' the last table row to AnnulAction, and the settings menu reopens the match parameters.
Imports SaisieFeuilleHand.selrivan

Partial Public Class Form_FeuilleTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' BoutonJoueur may be Nothing for the team and clock actions (codes 7, 8, 10, 11, 12), which
    ''' fill only the common columns; every other listed code reads the button's name and player, so
    ''' it needs a button, and without one the exception ends in the Catch below.
    ''' </summary>
    Public Sub Add_Action(ByRef BoutonJoueur As ButtonFeuille, ByVal CodeAction As Integer)

        Try

            Dim NewRow As System.Data.DataRow = DataSetAction.Tables(0).NewRow()
            DataSetAction.Tables(0).Rows.Add(NewRow)
            With NewRow
                .Item("TempsReel") = Now
                .Item("TempsMatch") = FeuilleTable.DataReel.TempsMatch
                ' Tri joins the match time and the row ID, each padded to six digits: time 754 s
                ' and ID 12 give "000754000012", so the text orders by time first and then by ID
                ' within the same second.
                .Item("Tri") = Format(FeuilleTable.DataReel.TempsMatch, "000000") & Format(.Item("ID"), "000000")
                .Item("Str_TpsMatch") = Afftemps(FeuilleTable.DataReel.TempsMatch, True)
                .Item("Periode") = FeuilleTable.DataReel.periode
                ' The player columns stay empty when no button is given.
                If Not IsNothing(BoutonJoueur) Then
                    .Item("TypeJoueur") = BoutonJoueur.Name
                    .Item("co") = BoutonJoueur.co
                    .Item("li") = BoutonJoueur.li
                End If
                .Item("CodeAction") = CodeAction
                ' These scores are copies of the boxes at entry time; Recalcule_Scores rewrites
                ' them after the grid is re-sorted.
                .Item("ScoreR") = TextScoreRec.Text
                .Item("ScoreV") = TextScoreVis.Text
                .Item("Des_Act_R") = ""
                .Item("Des_Act_V") = ""

                ' The second character of the button name picks the side: "R" fills the receiving
                ' team's column Des_Act_R, "V" fills Des_Act_V, and any other letter leaves both
                ' empty. Code 12 fills both columns.
                Select Case CodeAction
                    Case 12
                        .Item("Des_Act_R") = "Temps de Régulation Comportemental"
                        .Item("Des_Act_V") = "Temps de Régulation Comportemental"
                    Case 7
                        .Item("Des_Act_R") = "Temps Mort d'équipe Recevant "
                    Case 8
                        .Item("Des_Act_V") = "Temps Mort d'équipe Visiteur "
                    Case 2
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "2MN " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "2MN " & BoutonJoueur.DesJou()
                    Case 1
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Avertissement " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Avertissement " & BoutonJoueur.DesJou()
                        ' Warnings and disqualifications also flag the player record; code 3
                        ' clears rapport and code 13 sets it, so the later of the two recorded for
                        ' a player decides its value.
                        BoutonJoueur.Joueur.avert = True

                    Case 3
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Disqualification Immédiate " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Disqualification Immédiate " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.disqal = True
                        BoutonJoueur.Joueur.rapport = False
                    Case 13
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Disqualification avec Rapport " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Disqualification avec Rapport " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.disqal = True
                        BoutonJoueur.Joueur.rapport = True

                    Case 4
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "But " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "But " & BoutonJoueur.DesJou()
                    Case 5
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "But 7m " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "But 7m " & BoutonJoueur.DesJou()
                    Case 6
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Tir " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Tir " & BoutonJoueur.DesJou()
                        ' Shots and saves also bump the player's running counters, one per
                        ' recorded action.
                        BoutonJoueur.Joueur.tirs += 1
                    Case 9
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Arrêt " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Arrêt " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.arrets += 1
                    Case 10
                        .Item("Des_Act_R") = " Marche Chrono "
                    Case 11
                        .Item("Des_Act_R") = " Arrêt Chrono "
                    Case 14
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Entrée Gardien " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Entrée Gardien " & BoutonJoueur.DesJou()


                    Case 20
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Sortie Gardien " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Sortie Gardien " & BoutonJoueur.DesJou()

                    Case 15
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Entrée Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Entrée Joueur " & BoutonJoueur.DesJou()


                    Case 16
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Sortie Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Sortie Joueur " & BoutonJoueur.DesJou()

                    Case 17
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Protocole Commotion avec reprise Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Protocole Commotion avec reprise Joueur " & BoutonJoueur.DesJou()
                        ' Codes 17, 18 and 19 add a medical entry at the current match time and
                        ' differ only in the two flags passed to AddMedical: True/False,
                        ' False/False and False/True.
                        BoutonJoueur.Joueur.AddMedical(FeuilleTable.DataReel.TempsMatch, True, False)

                    Case 18
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Protocole Commotion sans reprise Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Protocole Commotion sans reprise Joueur " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.AddMedical(FeuilleTable.DataReel.TempsMatch, False, False)

                    Case 19
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Protocole Commotion Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Protocole Commotion Joueur " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.AddMedical(FeuilleTable.DataReel.TempsMatch, False, True)


                End Select


            End With
            ' The DataSet is rebound after each new row so the grid shows it.
            DataGridViewActions.DataSource = DataSetAction


            ' Sorting column 11 descending sets the order Recalcule_Scores depends on, since it
            ' walks from the last grid row up to row 0 accumulating goals.
            DataGridViewActions.Sort(DataGridViewActions.Columns(11), System.ComponentModel.ListSortDirection.Descending)
            DataGridViewActions.Rows.Item(0).Cells(0).Selected = True
            DataGridViewActions.Refresh()
            ' Starting at the bottom row with zero goals makes this a full recount over every
            ' action, not an increment from the new row.
            Recalcule_Scores(DataGridViewActions.Rows.Count - 1, 0, 0)


            ' Saving comes after the recount so the file holds the corrected scores; the same file
            ' name, built from the match code, goes to the local tables folder and to the USB
            ' copy.
            XML.MajEquipes(FeuilleTable)
            XML.AddAction(NewRow, BoutonJoueur)
            XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
            XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
            ' The live view receives the row only while VueEnDirect is set.
            If VueEnDirect Then ViewLive.AddAction(NewRow)

        Catch ex As Exception
            ' Errors are reported and not rethrown, so a failure while saving leaves the new row
            ' in the table and the grid.
            traiterreur(False, "erreur Add_Action" & ex.StackTrace & " " & ex.Message, True)


        End Try
    End Sub

    Private Sub ParametrageRencontreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParametrageRencontreToolStripMenuItem.Click
        Dim Param As New Form_ParamFeuille(FeuilleTable)

        Param.ShowDialog()

        ' If the match has not started, the clock box is reset to one full period from the
        ' possibly changed settings: a 30-minute period gives 1800 seconds, formatted by Afftemps.
        If FeuilleTable.DataReel.TempsMatch = 0 Then TextTemps.Text = Afftemps(FeuilleTable.conclusion.champ.Param.Duree_periode * 60, False)

    End Sub

    Private Sub ButtonAnnul_Click(sender As Object, e As EventArgs) Handles ButtonAnnul.Click
        Try

            ' Any player button still held in memoJprec is deselected and forgotten before
            ' cancelling.
            If Not IsNothing(memoJprec) Then
                memoJprec.RazSel()
                memoJprec = Nothing

            End If
            ' The last row by position in the table is taken, whatever the grid's sort order; on
            ' an empty table the index is -1 and the exception goes to the Catch.
            Dim row As DataRow = DataSetAction.Tables(0).Rows(DataSetAction.Tables(0).Rows.Count - 1)
            AnnulAction(row, Now, 0)

        Catch ex As Exception
            traiterreur(False, "erreur ButtonAnnul " & ex.StackTrace & " " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Recounts goals from grid row IDinit up to row 0, starting from the given scores, writes each
    ''' row's running score into its data row, and refreshes FeuilleTable, the score boxes and the
    ''' XML score when the totals change.
    ''' </summary>
    Private Sub Recalcule_Scores(ByVal IDinit As Integer, ByVal ScoreRinit As Integer, ByVal ScoreVinit As Integer)

        Try
            Dim rowinit As DataRow
            Dim ScoreR As Integer = ScoreRinit
            Dim ScoreV As Integer = ScoreVinit
            Dim idLigne As Integer
            Dim RowGrid As DataGridViewRow

            ' An IDinit beyond the grid is clamped to its last row.
            If IDinit > DataGridViewActions.RowCount - 1 Then IDinit = DataGridViewActions.RowCount - 1
            For r As Integer = IDinit To 0 Step -1

                RowGrid = DataGridViewActions.Rows(r)
                If Not IsNothing(RowGrid) Then
                    idLigne = RowGrid.Cells("Col_ID").Value
                    ' Grid rows are matched to data rows through Col_ID and the table's primary
                    ' key, so the walk follows grid order, not table order.
                    rowinit = DataSetAction.Tables(0).Rows.Find(idLigne)
                    If Not IsNothing(rowinit) Then
                        With rowinit
                            ' Only codes 4 and 5 (goal and 7 m goal) add to a score; rows with
                            ' Supp set are not counted but still receive the running score below.
                            If (.Item("CodeAction") = 4 Or .Item("CodeAction") = 5) And .Item("Supp") = False Then
                                ' Any TypeJoueur whose second character is not R counts for the
                                ' visitors.
                                If .Item("TypeJoueur").substring(1, 1).ToUpper = "R" Then
                                    ScoreR += 1

                                Else
                                    ScoreV += 1

                                End If

                            End If
                            ' Rows already holding the right scores are left untouched, so only
                            ' rows after a changed goal get rewritten.
                            If .item("ScoreR") <> ScoreR Or .item("ScoreV") <> ScoreV Then


                                .item("ScoreR") = ScoreR
                                .item("ScoreV") = ScoreV
                                ' Period index from match seconds: with 30-minute periods (1800
                                ' s), time 1800 gives 1799 \ 1800 = 0 and time 1801 gives 1, so
                                ' the last second of a period still belongs to it.
                                Dim periode As Integer = (.Item("TempsMatch") - 1) \ (FeuilleTable.conclusion.champ.Param.Duree_periode * 60)
                                If periode < 0 Then periode = 0
                                With FeuilleTable
                                    .sc_Fi_rec = ScoreR
                                    .sc_Fi_vis = ScoreV
                                    ' The per-period slot is written only when the lists already
                                    ' have an entry for that period.
                                    If .sc_per_rec.Count >= periode + 1 Then
                                        .sc_per_rec(periode) = ScoreR
                                        .sc_per_vis(periode) = ScoreV
                                    End If
                                End With
                            End If


                        End With
                    End If
                End If
            Next

            ' The boxes always show the final totals, even when nothing changed.
            TextScoreRec.Text = ScoreR
            TextScoreVis.Text = ScoreV
            ' FeuilleTable and the XML score are refreshed only when the recount moved the totals
            ' away from the starting values; a recount from 0-0 with no goals writes nothing.
            If ScoreRinit <> ScoreR Or ScoreVinit <> ScoreV Then
                With FeuilleTable
                    .sc_Fi_rec = ScoreR
                    .sc_Fi_vis = ScoreV
                    If .sc_per_rec.Count >= .DataReel.periode Then
                        ' DataReel.periode is used as 1-based here, so period 2 writes index 1.
                        .sc_per_rec(.DataReel.periode - 1) = ScoreR
                        .sc_per_vis(.DataReel.periode - 1) = ScoreV
                    End If

                End With
                XML.MajScore()
            End If

        Catch ex As Exception
            ' Errors are reported with the stack trace and the method returns without rethrowing.
            traiterreur(False, "Recalcule_Scores " & vbCrLf & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub


End Class
