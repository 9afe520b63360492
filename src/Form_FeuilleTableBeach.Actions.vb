' Records match events as rows of the first table of DataSetAction, shows them in
' DataGridViewActions, and keeps the score boxes and the score fields of FeuilleTable consistent
' with those rows. Add_Action stamps each new row with the match clock, period and a sort key,
' writes a text for the receiving (R) or visiting (V) side, and updates the player's counters or
' flags. It then re-sorts the grid, calls Recalcule_Scores and saves the sheet through XML.
' Recalcule_Scores counts goals again from the grid's bottom row up to the top, so it relies on
' the grid's descending sort. ButtonAnnul_Click passes the table's last row to AnnulAction.
Imports System.ComponentModel
Imports RichtextBoxExV
Imports System.Windows.Forms
Imports System.Xml
Imports ZXing
Imports System.Xml.Serialization
Partial Public Class Form_FeuilleTableBeach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tested as a condition at the end of Add_Action; when it converts to True, each new action is
    ''' also sent to ViewLive.
    ''' </summary>
    Private VueEnDirect As Object

    ''' <summary>
    ''' Codes 7, 8, 10, 11 and 12 never touch BoutonJoueur, so it may be Nothing for them. Every
    ''' other code reads its Name, and some also read DesJou or Joueur.
    ''' </summary>
    Public Sub Add_Action(ByRef BoutonJoueur As ButtonFeuille, ByVal CodeAction As Integer)
        Try
            Dim dr As DataRow
            dr = DataSetAction.Tables(0).NewRow
            ' The row goes into the table before its fields are set, and the Tri key reads its ID,
            ' so ID must already hold a value at this point.
            DataSetAction.Tables(0).Rows.Add(dr)
            With dr
                .Item("TempsReel") = Now
                .Item("TempsMatch") = FeuilleTable.DataReel.TempsMatch
                .Item("Periode") = FeuilleTable.DataReel.periode
                ' The match time and the ID are each padded to six digits, so comparing the
                ' strings orders rows by time and then by ID. For example, TempsMatch 125 and ID 7
                ' give "000125000007".
                .Item("Tri") = Format(FeuilleTable.DataReel.TempsMatch, "000000") & Format(.Item("ID"), "000000")
                .Item("Str_TpsMatch") = Afftemps(FeuilleTable.DataReel.TempsMatch, True)
                ' Team-level actions leave TypeJoueur, co and li empty.
                If Not IsNothing(BoutonJoueur) Then
                    .Item("TypeJoueur") = BoutonJoueur.Name
                    .Item("co") = BoutonJoueur.co
                    .Item("li") = BoutonJoueur.li
                End If
                .Item("CodeAction") = CodeAction
                .Item("ScoreR") = TextScoreRec.Text
                .Item("ScoreV") = TextScoreVis.Text
                .Item("Des_Act_R") = ""
                .Item("Des_Act_V") = ""

                ' For player actions, the side comes from the second character of the button name.
                ' An "R" fills Des_Act_R, a "V" fills Des_Act_V, and any other character leaves
                ' both texts empty.
                Select Case CodeAction
                    Case 12
                        .Item("Des_Act_R") = "Temps Régulation Comportemental "
                        .Item("Des_Act_V") = "Temps Régulation Comportemental "
                    Case 7  'temps morts équipes rec
                        .Item("Des_Act_R") = "Temps Mort d'équipe Recevant "
                    Case 8  'temps morts équipes vis
                        .Item("Des_Act_V") = "Temps Mort d'équipe Visiteur "
                    Case 2  'temps morts individuels
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "2MN " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "2MN " & BoutonJoueur.DesJou()
                    Case 1  'avert
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Avertissement " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Avertissement " & BoutonJoueur.DesJou()
                        ' Codes 3 and 13 both set disqal and differ only in rapport, which is
                        ' False for code 3 and True for code 13.
                        BoutonJoueur.Joueur.avert = True
                    Case 3  'dis imme
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Disqualification Immédiate " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Disqualification Immédiate " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.disqal = True
                        BoutonJoueur.Joueur.rapport = False
                    Case 13  'dis juge
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Disqualification avec Rapport " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Disqualification avec Rapport " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.disqal = True
                        BoutonJoueur.Joueur.rapport = True
                    Case 4  ' but
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "But " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "But " & BoutonJoueur.DesJou()
                    Case 5  ' but sur 7 m
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "But 7m " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "But 7m " & BoutonJoueur.DesJou()
                    Case 21  ' but double
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "But Double " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "But Double " & BoutonJoueur.DesJou()
                    Case 22  ' but spécialiste
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "But Spécialiste " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "But Spécialiste " & BoutonJoueur.DesJou()
                    Case 6  ' Tir
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Tir " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Tir " & BoutonJoueur.DesJou()
                        ' Shots and saves (code 9) are the only actions that increase a per-player
                        ' counter here.
                        BoutonJoueur.Joueur.tirs += 1
                    Case 9  ' arrêt
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Arrêt " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Arrêt " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.arrets += 1
                    Case 10  ' Marche Chrono
                        .Item("Des_Act_R") = " Marche Chrono "
                    Case 11  ' Arret Chrono
                        .Item("Des_Act_R") = " Arrêt Chrono "
                    Case 14  ' Precision spe
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Entrée Spécialiste " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Entrée Spécialiste " & BoutonJoueur.DesJou()
                    Case 20  ' Precision sorspe
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Sortie Spécialiste " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Sortie Spécialiste " & BoutonJoueur.DesJou()
                    Case 15  ' Precision ENTJO
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Entrée Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Entrée Joueur " & BoutonJoueur.DesJou()
                    Case 16  ' Precision SORJO
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Sortie Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Sortie Joueur " & BoutonJoueur.DesJou()
                    Case 17  ' commoRP
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Protocole Commotion avec reprise Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Protocole Commotion avec reprise Joueur " & BoutonJoueur.DesJou()
                        ' Codes 17, 18 and 19 differ only in the two flags passed to AddMedical:
                        ' (True, False), (False, False) and (False, True).
                        BoutonJoueur.Joueur.AddMedical(FeuilleTable.DataReel.TempsMatch, True, False)
                    Case 18  ' commoNRP
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Protocole Commotion sans reprise Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Protocole Commotion sans reprise Joueur " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.AddMedical(FeuilleTable.DataReel.TempsMatch, False, False)
                    Case 19  ' commo
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "R" Then .Item("Des_Act_R") = "Protocole Commotion Joueur " & BoutonJoueur.DesJou()
                        If BoutonJoueur.Name.Substring(1, 1).ToUpper = "V" Then .Item("Des_Act_V") = "Protocole Commotion Joueur " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.AddMedical(FeuilleTable.DataReel.TempsMatch, False, True)
                End Select
            End With
            ' Rebinding and sorting descending on column index 12 puts the largest values at the
            ' top. The bottom-up loop in Recalcule_Scores therefore visits rows in ascending order
            ' of that column.
            DataGridViewActions.DataSource = DataSetAction
            DataGridViewActions.Sort(DataGridViewActions.Columns(12), System.ComponentModel.ListSortDirection.Descending)
            DataGridViewActions(0, 0).Selected = True
            DataGridViewActions.Refresh()
            ' The walk starts from the bottom grid row with both scores at zero, so every goal on
            ' the sheet is counted again, not only the new one.
            Recalcule_Scores(DataGridViewActions.Rows.Count - 1, 0, 0)
            XML.MajEquipes(FeuilleTable)
            XML.AddAction(dr, BoutonJoueur)
            ' The whole sheet is rewritten, named after coderenc with the .tfdme extension, once
            ' under CONST_REPFEUILLES and once through EcritFichUSB.
            XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
            XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
            If VueEnDirect Then ViewLive.AddAction(dr)
        Catch ex As Exception
            ' Any exception is only reported, and the row already added to the table stays there.
            traiterreur(False, "erreur Add_Action" & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Any player selection held in memoJprec is cleared before the cancel.
    ''' </summary>
    Private Sub ButtonAnnul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAnnul.Click
        Try
            If Not IsNothing(memoJprec) Then
                memoJprec.RazSel()
                memoJprec = Nothing
            End If
            ' The cancelled row is the last one by position in the table, not the row at the top
            ' of the sorted grid. With an empty table the index is -1, which throws and goes to
            ' traiterreur.
            Dim row As DataRow = DataSetAction.Tables(0).Rows(DataSetAction.Tables(0).Rows.Count - 1)
            AnnulAction(row, Now, 0)
        Catch ex As Exception
            traiterreur(False, "erreur ButtonAnnul " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' ScoreRinit and ScoreVinit are the scores before grid row IDinit. Grid rows from IDinit down
    ''' to 0 are mapped to table rows through Col_ID with Rows.Find, so the table needs a primary
    ''' key on that value.
    ''' </summary>
    Private Sub Recalcule_Scores(ByVal IDinit As Integer, ByVal ScoreRinit As Integer, ByVal ScoreVinit As Integer)
        Try
            Dim Sr As Integer
            Dim Sv As Integer
            Dim Sc_Per As Integer
            Dim RowAct As DataRow
            Sr = ScoreRinit : Sv = ScoreVinit
            ' An IDinit past the last grid row is lowered to the last row.
            If IDinit > DataGridViewActions.RowCount - 1 Then IDinit = DataGridViewActions.RowCount - 1
            For l As Integer = IDinit To 0 Step -1
                Dim row As DataGridViewRow
                row = DataGridViewActions.Rows(l)
                If IsNothing(row) Then Continue For
                Dim index As Integer = row.Cells("Col_ID").Value
                RowAct = DataSetAction.Tables(0).Rows.Find(index)
                If IsNothing(RowAct) Then Continue For
                With RowAct
                    ' Codes 4 and 5 add one goal, codes 21 and 22 add two, and rows whose Supp is
                    ' True add nothing. A TypeJoueur whose second character is not "R" counts for
                    ' the visitors.
                    If (.Item("CodeAction") = 4 Or .Item("CodeAction") = 5) And .Item("Supp") = False Then
                        If .Item("TypeJoueur").substring(1, 1).ToUpper = "R" Then
                            Sr += 1
                        Else : Sv += 1
                        End If
                    End If
                    If (.Item("CodeAction") = 21 Or .Item("CodeAction") = 22) And .Item("Supp") = False Then
                        If .Item("TypeJoueur").substring(1, 1).ToUpper = "R" Then
                            Sr += 2
                        Else : Sv += 2
                        End If
                    End If
                    ' Only rows whose stored score differs from the running total are rewritten,
                    ' and only those rows update the final and per-period scores.
                    If .Item("ScoreR") <> Sr Or .Item("ScoreV") <> Sv Then
                        .Item("ScoreR") = Sr : .Item("ScoreV") = Sv
                        ' The period index comes from integer division of match seconds by the
                        ' period length in seconds. For example, with Duree_periode 10, a
                        ' TempsMatch of 600 gives 599 \ 600 = 0 and 601 gives 1, so a goal at
                        ' exactly the end of a period still counts in that period.
                        Sc_Per = ((.Item("TempsMatch") - 1) \ (FeuilleTable.conclusion.champ.Param.Duree_periode * 60))
                        If Sc_Per < 0 Then Sc_Per = 0
                        FeuilleTable.sc_Fi_rec = Sr
                        FeuilleTable.sc_Fi_vis = Sv
                        ' Both period writes check the count of sc_per_rec.
                        If FeuilleTable.sc_per_rec.Count >= (Sc_Per + 1) Then FeuilleTable.sc_per_rec(Sc_Per) = Sr
                        If FeuilleTable.sc_per_rec.Count >= (Sc_Per + 1) Then FeuilleTable.sc_per_vis(Sc_Per) = Sv
                    End If
                End With
            Next
            ' The text boxes always get the totals of the walk, even when nothing changed.
            TextScoreRec.Text = Sr
            TextScoreVis.Text = Sv
            ' DataReel.periode starts at 1, hence the -1. Scores are saved through XML.MajScore
            ' only when the walk ends with a total different from the starting values. From
            ' Add_Action, which starts at zero, that means whenever the sheet holds at least one
            ' counted goal.
            If ScoreRinit <> Sr Or ScoreVinit <> Sv Then
                With FeuilleTable
                    .sc_Fi_rec = Sr
                    .sc_Fi_vis = Sv
                    If .sc_per_rec.Count >= .DataReel.periode Then .sc_per_rec(.DataReel.periode - 1) = Sr
                    If .sc_per_rec.Count >= .DataReel.periode Then .sc_per_vis(.DataReel.periode - 1) = Sv
                End With
                XML.MajScore()
            End If
        Catch ex As Exception
            traiterreur(False, "Recalcule_Scores " & vbCrLf & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

End Class
