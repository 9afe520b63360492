' Cancels, reassigns and reloads the recorded actions of a match sheet, keeping the DataSetAction
' table, the two team grids (TableRec, TableVis), the score boxes and the XML document in step.
' AnnulAction never deletes a row: it flags the original as Supp and appends a cancellation row
' with the code negated, undoing the action's effect on the player button. ReplaceAction moves an
' action to another player, then calls LitActionsXML so every counter is rebuilt from the XML log.
' After each change the XML is written both to the sheets folder and to the USB copy, and the live
' view is updated when VueEnDirect is set.
Imports OleDb

Imports System.Windows.Forms
Imports System.Data
Imports System.Xml

Partial Public Class Form_FeuilleTable
    Inherits System.Windows.Forms.Form

#Region "Fonctions Base de données"
    ''' <summary>
    ''' Action is changed in place: its Supp flag is set and, for goals, its score columns are
    ''' lowered. NumRow is only passed on to Recalcule_Scores.
    ''' </summary>
    Private Sub AnnulAction(ByRef Action As DataRow, Optional ByVal TempsReel As Date = Nothing, Optional ByVal NumRow As Integer = 0)

        Try
            Dim nvlleligne As DataRow
            Dim BoutJoueur As ButtonFeuille = Nothing
            Dim LigneChange As ButtonFeuille = Nothing
            ' Rows already flagged Supp are ignored, so cancelling the same action twice does
            ' nothing; codes 10 and 11 are never cancelled here.
            If Action("Supp") Or Action("CodeAction") = 10 Or Action("CodeAction") = 11 Then Return
            With Action
                ' A Date compared with Nothing tests for the default date, so when the caller
                ' gives no time the cancellation reuses the original row's real time.
                If TempsReel = Nothing Then TempsReel = .Item("TempsReel")
                nvlleligne = DataSetAction.Tables(0).NewRow
                ' Sort key is match time then row ID, each padded to six digits, e.g. TempsMatch
                ' 125 and ID 42 give "000125000042".
                nvlleligne.Item("Tri") = Strings.Format(.Item("TempsMatch"), "000000") & Strings.Format(nvlleligne.Item("ID"), "000000")
                DataSetAction.Tables(0).Rows.Add(nvlleligne)
                ' Both rows get Supp so that neither the original nor its cancellation can be
                ' cancelled again through the guard above.
                nvlleligne.Item("Supp") = True
                .Item("Supp") = True
                nvlleligne.Item("TempsReel") = TempsReel
                nvlleligne.Item("TempsMatch") = .Item("TempsMatch")
                nvlleligne.Item("Periode") = .Item("Periode")
                nvlleligne.Item("Str_TpsMatch") = .Item("Str_TpsMatch")
                nvlleligne.Item("TypeJoueur") = .Item("TypeJoueur")
                ' The negated code marks the row as a cancellation, e.g. a goal (4) is recorded as
                ' -4.
                nvlleligne.Item("CodeAction") = -.Item("CodeAction")
                nvlleligne.Item("co") = .Item("co")
                nvlleligne.Item("li") = .Item("li")

                Dim Action_R As Boolean
                Dim Action_V As Boolean
                ' Team actions such as timeouts have no player, so BoutJoueur stays Nothing; only
                ' cases 7, 8 and 12 below run without using it.
                If Not IsDBNull(.Item("Typejoueur")) Then
                    ' The second character of TypeJoueur (index 1) gives the side, R or V, and so
                    ' which grid holds the player button at co/li.
                    Action_R = (.Item("TypeJoueur").substring(1, 1).ToUpper = "R")
                    Action_V = (.Item("TypeJoueur").substring(1, 1).ToUpper = "V")
                    If Action_R Then BoutJoueur = TableRec.GetControlFromPosition(.Item("co"), .Item("li"))
                    If Action_V Then BoutJoueur = TableVis.GetControlFromPosition(.Item("co"), .Item("li"))
                Else
                    Action_R = (.Item("CodeAction") = 7 And .Item("CodeAction") = 12)
                    Action_V = (.Item("CodeAction") = 8)
                End If

                'Suppression Action XML
                XML.MajActionSupp(Action, BoutJoueur)
                ' Mark the original as cancelled in the XML and, when live view is on, in the live
                ' view too, before the new row is added.
                If CBool(VueEnDirect) Then ViewLive.MajActionSupp(Action)

                ' Both descriptions start empty so the side not concerned stays blank.
                nvlleligne.Item("Des_Act_R") = ""
                nvlleligne.Item("Des_Act_V") = ""

                ' Each case reverses one kind of action on the player's counters and display and
                ' writes its description on the side that owns the action.
                Select Case .Item("CodeAction")
                    Case 7 'TMA Recevant
                        nvlleligne.Item("Des_Act_R") = "Annulation Temps Mort d'Equipe Recevant "
                        RazTTO()
                    Case 12 'Temps Regulation Comportemental
                        nvlleligne.Item("Des_Act_R") = "Annulation Temps Regulation Comportemental "
                        RazTTO()
                        ' Cancelling code 12 also makes the team timeout button usable again and
                        ' colours it orange.
                        Button_TMA.BackColor = Color.Orange
                        Button_TMA.Enabled = True

                    Case 8 'TMA Visiteur
                        nvlleligne.Item("Des_Act_V") = "Annulation Temps Mort d'Equipe  Visiteur "
                        RazTTO()

                    Case 2 '2MN
                        ' The two-minute count is lowered, the running suspension timer removed,
                        ' then the display redrawn with the new count.
                        If BoutJoueur.Joueur.nb_2mn >= 0 Then BoutJoueur.Joueur.nb_2mn -= 1
                        SuppTempo2Mn(BoutJoueur)

                        BoutJoueur.Aff2Mn(BoutJoueur.Joueur.nb_2mn)
                        If Action_R Then nvlleligne.Item("Des_Act_R") = "Annulation 2MN " & BoutJoueur.DesJou
                        If Action_V Then nvlleligne.Item("Des_Act_V") = "Annulation 2MN " & BoutJoueur.DesJou

                    Case 1 'Avertissement
                        If Action_R Then nvlleligne.Item("Des_Act_R") = "Annulation Avertissement " & BoutJoueur.DesJou
                        If Action_V Then nvlleligne.Item("Des_Act_V") = "Annulation Avertissement " & BoutJoueur.DesJou

                        BoutJoueur.Joueur.avert = False
                        BoutJoueur.Avt.Visible = False

                    Case 3 'Dsq Immediat
                        ' Cancelling a disqualification removes its timer, clears the flag, hides
                        ' mn3 and re-enables the button so the player can be chosen again.
                        SuppTempo2Mn(BoutJoueur)
                        BoutJoueur.Joueur.disqal = False
                        BoutJoueur.mn3.Visible = False
                        BoutJoueur.Enabled = True
                        If Action_R Then nvlleligne.Item("Des_Act_R") = "Annulation Disqualification Immédiate " & BoutJoueur.DesJou
                        If Action_V Then nvlleligne.Item("Des_Act_V") = "Annulation Disqualification Immédiate " & BoutJoueur.DesJou

                    Case 13 'Dsq Regulation Comportemental
                        SuppTempo2Mn(BoutJoueur)
                        BoutJoueur.Joueur.disqal = False
                        ' Unlike code 3, code 13 also clears the rapport flag; both write the same
                        ' description.
                        BoutJoueur.Joueur.rapport = False
                        BoutJoueur.mn3.Visible = False
                        BoutJoueur.Enabled = True

                        If Action_R Then nvlleligne.Item("Des_Act_R") = "Annulation Disqualification Immédiate " & BoutJoueur.DesJou
                        If Action_V Then nvlleligne.Item("Des_Act_V") = "Annulation Disqualification Immédiate " & BoutJoueur.DesJou

                    Case 4 'But
                        BoutJoueur.SuppBut()
                        ' The colon-separated statements all sit under the If, so the row score,
                        ' the score box and the description change together and only for the
                        ' scoring side.
                        If Action_R Then .Item("ScoreR") -= 1 : TextScoreRec.Text -= 1 : nvlleligne.Item("Des_Act_R") = "Annulation But " & BoutJoueur.DesJou
                        If Action_V Then .Item("ScoreV") -= 1 : TextScoreVis.Text -= 1 : nvlleligne.Item("Des_Act_V") = "Annulation But " & BoutJoueur.DesJou

                        ' The lowered totals and NumRow go to Recalcule_Scores, the same routine
                        ' LitActionsXML calls over the whole table.
                        Recalcule_Scores(NumRow, .Item("ScoreR"), .Item("ScoreV"))
                    Case 5 'But 7m
                        BoutJoueur.SuppBut7m()
                        If Action_R Then .Item("ScoreR") -= 1 : TextScoreRec.Text -= 1 : nvlleligne.Item("Des_Act_R") = "Annulation But 7m " & BoutJoueur.DesJou
                        If Action_V Then .Item("ScoreV") -= 1 : TextScoreVis.Text -= 1 : nvlleligne.Item("Des_Act_V") = "Annulation But 7m " & BoutJoueur.DesJou
                        ' A penalty goal also lowers the player's _7m count, on top of what
                        ' SuppBut7m does.
                        BoutJoueur.Joueur._7m -= 1
                        Recalcule_Scores(NumRow, .Item("ScoreR"), .Item("ScoreV"))
                    Case 6 'Tir
                        BoutJoueur.Joueur.tirs -= 1
                        If Action_R Then nvlleligne.Item("Des_Act_R") = "Annulation Tir " & BoutJoueur.DesJou
                        If Action_V Then nvlleligne.Item("Des_Act_V") = "Annulation Tir " & BoutJoueur.DesJou
                    Case 9 'ARret
                        BoutJoueur.Joueur.arrets -= 1
                        If Action_R Then nvlleligne.Item("Des_Act_R") = "Annulation Arrêt " & BoutJoueur.DesJou
                        If Action_V Then nvlleligne.Item("Des_Act_V") = "Annulation Arrêt " & BoutJoueur.DesJou
                    Case 17 'Protocole Commotion Reprise
                        ' Codes 17 to 19 remove the medical entry matching the action's match
                        ' time, which was copied into the new row earlier.
                        BoutJoueur.Joueur.DelMedical(nvlleligne.Item("TempsMatch"))
                        If Action_R Then nvlleligne.Item("Des_Act_R") = "Annulation Protocole Commotion avec reprise " & BoutJoueur.DesJou
                        If Action_V Then nvlleligne.Item("Des_Act_V") = "Annulation Protocole Commotion avec reprise " & BoutJoueur.DesJou
                    Case 18 'Protocole Commotion sans Repsise
                        BoutJoueur.Joueur.DelMedical(nvlleligne.Item("TempsMatch"))
                        If Action_R Then nvlleligne.Item("Des_Act_R") = "Annulation Protocole Commotion sans reprise " & BoutJoueur.DesJou
                        If Action_V Then nvlleligne.Item("Des_Act_V") = "Annulation Protocole Commotion sans reprise " & BoutJoueur.DesJou
                    Case 19
                        BoutJoueur.Joueur.DelMedical(nvlleligne.Item("TempsMatch"))
                        If Action_R Then nvlleligne.Item("Des_Act_R") = "Annulation Protocole Commotion " & BoutJoueur.DesJou
                        If Action_V Then nvlleligne.Item("Des_Act_V") = "Annulation Protocole Commotion " & BoutJoueur.DesJou

                End Select

                ' Copied after the Select so a cancelled goal's row carries the already lowered
                ' totals.
                nvlleligne.Item("ScoreR") = .Item("ScoreR")
                nvlleligne.Item("ScoreV") = .Item("ScoreV")

            End With


            DataGridViewActions.DataSource = DataSetAction
            ' Each Sort call replaces the previous one, so the grid ends ordered by column 11
            ' descending; row 0 is then selected.
            DataGridViewActions.Sort(DataGridViewActions.Columns.Item(5), System.ComponentModel.ListSortDirection.Descending)
            DataGridViewActions.Sort(DataGridViewActions.Columns.Item(11), System.ComponentModel.ListSortDirection.Descending)

            DataGridViewActions.Rows(0).Cells(1).Selected = True
            DataGridViewActions.Refresh()

            ' The cancellation row is appended to the XML, then the whole file, named after
            ' coderenc with the .tfdme extension, is written to the sheets folder and to the USB
            ' folder.
            XML.AddAction(nvlleligne, BoutJoueur)
            XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
            XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
            If VueEnDirect Then ViewLive.AddAction(nvlleligne)

        Catch ex As Exception
            ' Steps done before a failure stay in place; the error and stack trace go to
            ' traiterreur.
            traiterreur(False, "erreur Raz Action" & ex.StackTrace & " " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Reassigns ActionSupp to the player behind BoutJoueur: position, TypeJoueur and the player
    ''' text in the descriptions all change.
    ''' </summary>
    Private Sub ReplaceAction(ByRef ActionSupp As DataRow, ByRef BoutJoueur As ButtonFeuille, Optional ByVal NumRow As Integer = 0)

        Try
            Dim LigneChange As ButtonFeuille = Nothing
            Dim Action_R As Boolean
            Dim Action_V As Boolean

            ' Same guard as AnnulAction: cancelled rows and codes 10 and 11 are left as they are.
            If ActionSupp("Supp") Or ActionSupp("CodeAction") = 10 Or ActionSupp("CodeAction") = 11 Then Return
            With ActionSupp
                Dim TypeJoueur As String = .Item("Typejoueur")
                If Not IsDBNull(.Item("Typejoueur")) Then
                    Action_R = (.Item("TypeJoueur").substring(1, 1).ToUpper = "R")
                    Action_V = (.Item("TypeJoueur").substring(1, 1).ToUpper = "V")
                    ' LigneChange is the player currently on the action, found before co and li
                    ' are overwritten; its DesJou is the text replaced below.
                    If Action_R Then LigneChange = TableRec.GetControlFromPosition(.Item("co"), .Item("li"))
                    If Action_V Then LigneChange = TableVis.GetControlFromPosition(.Item("co"), .Item("li"))
                End If

                .Item("co") = BoutJoueur.co
                .Item("li") = BoutJoueur.li
                .Item("Typejoueur") = BoutJoueur.Name

                ' Side is read again from the new player's Name, so an action can move from one
                ' team's grid to the other.
                Action_R = (.Item("TypeJoueur").substring(1, 1).ToUpper = "R")
                Action_V = (.Item("TypeJoueur").substring(1, 1).ToUpper = "V")

                If Not IsNothing(BoutJoueur) Then
                    ' Replace swaps the old player's DesJou for the new one inside each
                    ' description that is not null, e.g. "Tir A" becomes "Tir B".
                    If Not IsDBNull(.Item("Des_Act_R")) Then .Item("Des_Act_R") = Replace(.Item("Des_Act_R"), LigneChange.DesJou, BoutJoueur.DesJou)
                    If Not IsDBNull(.Item("Des_Act_V")) Then .Item("Des_Act_V") = Replace(.Item("Des_Act_V"), LigneChange.DesJou, BoutJoueur.DesJou)
                    .Item("TypeJoueur") = BoutJoueur.Name
                    .Item("co") = BoutJoueur.co
                    .Item("li") = BoutJoueur.li
                    DataGridViewActions.Refresh()
                End If


                ' XML and live view are updated for this row only; the player counters are not
                ' patched here but rebuilt by the reload below.
                XML.MajJouAction(ActionSupp)
                If VueEnDirect Then ViewLive.MajJouAction(ActionSupp)

            End With

            ' Reloading the full log recomputes both players' counters, the two-minute list and
            ' the scores from the changed action.
            LitActionsXML()

            ajuste_resize()

            ' The XML is rebuilt with CreeXML before both copies of the file are written.
            XML.CreeXML()
            XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
            XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
        Catch ex As Exception
            traiterreur(False, "erreur REPLACE Action" & ex.StackTrace & " " & ex.Message, True)
        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the action table, both team grids and the scores from XML.DataXMLue; ReplaceAction
    ''' relies on it to refresh everything after a change.
    ''' </summary>
    Public Sub LitActionsXML()
        Dim NodeChildD As XmlNode
        Dim NodeChildA As XmlNode = Nothing
        Dim nouvligne As DataRow
        Dim endoffile As Boolean
        Try

            Call InitTable(TableRec)
            Call InitTable(TableVis)

            DataSetAction.Clear()
            ' ReDim to -1 leaves an empty array of running two-minute suspensions, refilled by
            ' Init_Liste2Mn once all actions are read.
            ReDim Lst2Mn_en_cours(-1)

            NodeChildD = XML.DataXMLue.FirstChild
            TextScoreRec.Text = 0
            TextScoreVis.Text = 0

            ' Without a DETAIL_FEUILLE node no action is read and the scores are recomputed over
            ' an empty table.
            If Not IsNothing(NodeChildD.Item("DETAIL_FEUILLE")) Then
                Try
                    ' A failure reaching the first action node is treated as end of data rather
                    ' than as an error.
                    NodeChildA = NodeChildD.Item("DETAIL_FEUILLE").FirstChild
                    endoffile = False
                Catch ex As Exception
                    endoffile = True
                End Try
                If Not endoffile And Not IsNothing(NodeChildA) Then
                    ' Player and official tables and the grids are reset only when at least one
                    ' action node exists, so an empty sheet keeps its current teams.
                    FeuilleTable.joueurs_rec.RazDataTable()
                    FeuilleTable.joueurs_vis.RazDataTable()
                    FeuilleTable.officiels_rec.RazDataTable()
                    FeuilleTable.officiels_vis.RazDataTable()
                    Raz_Table(TableRec)
                    Raz_Table(TableVis)

                End If

                While Not endoffile And Not IsNothing(NodeChildA)

                    nouvligne = DataSetAction.Tables(0).NewRow

                    ' LitActionXML returns True to stop; that row is then dropped and the loop
                    ' ends.
                    endoffile = LitActionXML(NodeChildA, nouvligne)

                    If Not endoffile Then DataSetAction.Tables(0).Rows.Add(nouvligne)
                    NodeChildA = NodeChildA.NextSibling
                End While

            End If

            Init_Liste2Mn()
            ' Scores are recomputed from the last row index with starting totals of 0 and 0; with
            ' no rows the index is -1.
            Recalcule_Scores(DataSetAction.Tables(0).Rows.Count - 1, 0, 0)

            ' When the actions give no score at all, the score is taken from the sheet itself
            ' through LitScoreFeuille.
            If TextScoreRec.Text = 0 And TextScoreVis.Text = 0 Then
                FeuilleTable.LitScoreFeuille(TextScoreRec.Text, TextScoreVis.Text)
            End If

        Catch ex As Exception
            ' Any read failure is reported with its stack trace; rows read before it stay in the
            ' table.
            traiterreur(False, "Erreur lecture actions feuille  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try

    End Sub

#End Region

End Class
