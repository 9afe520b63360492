' Undoes and reassigns match actions on the beach scoring table, and rebuilds the action list from
' the stored XML. AnnulAction leaves the original action row in place and flags it Supp. It then
' adds a mirror row with the code negated and reverses the action's effect on the player button,
' the score or the timeouts. Finally it pushes both rows to the XML, the local and USB files and
' the live view. ReplaceAction moves an action to another player, then calls LitActionsXML to
' rebuild the whole form from the XML. LitActionsXML clears DataSetAction, TableRec and TableVis
' and replays every stored action node.
Imports System.ComponentModel
Imports System.Xml
Imports SaisieFeuilleHand.FonctionsFeuille

Partial Public Class Form_FeuilleTableBeach
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Action is changed in place, since its Supp flag and scores are updated. TempsReel falls back
    ''' to the original row's real time. NumRow is the row from which Recalcule_Scores recomputes
    ''' the running scores.
    ''' </summary>
    Private Sub AnnulAction(ByRef Action As DataRow, Optional TempsReel As Date = Nothing, Optional NumRow As Integer = 0)
        Try
            Dim BoutonJoueur As ButtonFeuille = Nothing
            Dim Rligne As DataRow
            ' A row already flagged Supp is skipped, so cancelling twice has no effect. Codes 10
            ' and 11 are never cancelled here.
            If Action.Item("Supp") Or Action.Item("CodeAction") = 10 Or Action.Item("CodeAction") = 11 Then Exit Sub
            With Action
                If TempsReel = Nothing Then TempsReel = .Item("TempsReel")
                ' The cancellation is recorded as a new row rather than by deleting the original,
                ' so the history keeps both.
                Rligne = DataSetAction.Tables(0).NewRow

                ' Tri is the six-digit match time followed by the new row's six-digit ID. For
                ' example, TempsMatch 125 and ID 42 give "000125000042", so string order follows
                ' match time and then ID.
                Rligne.Item("Tri") = Format(.Item("TempsMatch"), "000000") _
                                          & Format(Rligne.Item("ID"), "000000")
                DataSetAction.Tables(0).Rows.Add(Rligne)
                ' Both rows get Supp = True, so the guard above rejects any later attempt on
                ' either of them.
                Rligne.Item("Supp") = True
                .Item("Supp") = True
                Rligne.Item("TempsReel") = TempsReel
                Rligne.Item("TempsMatch") = .Item("TempsMatch")
                Rligne.Item("Periode") = .Item("Periode")
                Rligne.Item("Str_TpsMatch") = .Item("Str_TpsMatch")
                Rligne.Item("TypeJoueur") = .Item("TypeJoueur")
                ' The negated code marks the row as a cancellation of that action type; for
                ' example, a goal (4) is logged as -4.
                Rligne.Item("CodeAction") = -.Item("CodeAction")
                Rligne.Item("co") = .Item("co")
                Rligne.Item("li") = .Item("li")

                Dim isrec As Boolean
                Dim isVis As Boolean
                If Not IsDBNull(.Item("Typejoueur")) Then
                    ' The second character of TypeJoueur picks the side: "R" for the receiving
                    ' table, "V" for the visitor table. co and li then locate the player's button
                    ' in that table.
                    isrec = .Item("TypeJoueur").substring(1, 1).ToUpper = "R"
                    isVis = .Item("TypeJoueur").substring(1, 1).ToUpper = "V"

                    If isrec Then BoutonJoueur = TableRec.GetControlFromPosition(.Item("co"), .Item("li"))
                    If isVis Then BoutonJoueur = TableVis.GetControlFromPosition(.Item("co"), .Item("li"))
                Else
                    ' When there is no player, the side is derived from the action code instead.
                    isrec = .Item("CodeAction") = 7 And .Item("CodeAction") = 12
                    isVis = .Item("CodeAction") = 8

                End If
                ' The XML copy of the original action is marked deleted here. The cancellation row
                ' itself is added to the XML only after the grid is updated.
                XML.MajActionSupp(Action, BoutonJoueur)
                If VueEnDirect Then ViewLive.MajActionSupp(Action)

                ' Both description columns start empty, so a code that matches no case still
                ' stores strings.
                Rligne.Item("Des_Act_R") = ""
                Rligne.Item("Des_Act_V") = ""
                ' Each case undoes what the action did when it was recorded. Team timeouts reset
                ' through RazTTO, sanctions clear the player's flags and timer, goals lower the
                ' score, and statistics are decremented. The player cases use BoutonJoueur, which
                ' is set only when TypeJoueur is present.
                Select Case .Item("CodeAction")
                    Case 7
                        Rligne.Item("Des_Act_R") = "Annulation Temps Mort d'Equipe Recevant "
                        RazTTO()
                    Case 12
                        Rligne.Item("Des_Act_R") = "Annulation Temps de Régulation Comportemental"
                        RazTTO()
                        ' Cancelling code 12 also turns Button_TMA orange and enables it again.
                        Button_TMA.BackColor = Color.Orange
                        Button_TMA.Enabled = True
                    Case 8
                        Rligne.Item("Des_Act_V") = "Annulation Temps Mort d'Equipe  Visiteur "
                        RazTTO()
                    Case 2 'supprimer temps 2 minutes
                        If BoutonJoueur.Joueur.nb_2mn >= 0 Then BoutonJoueur.Joueur.nb_2mn -= 1
                        ' SuppTempo2Mn stops the player's running penalty timer, and Aff2Mn
                        ' redraws the suspension count on the button.
                        SuppTempo2Mn(BoutonJoueur)
                        BoutonJoueur.Aff2Mn(BoutonJoueur.Joueur.nb_2mn)

                        If isrec Then Rligne.Item("Des_Act_R") = "Annulation 2MN " & BoutonJoueur.DesJou()
                        If isVis Then Rligne.Item("Des_Act_V") = "Annulation 2MN " & BoutonJoueur.DesJou()
                    Case 1 'suppimer temps avertissement
                        If isrec Then Rligne.Item("Des_Act_R") = "Annulation Avertissement " & BoutonJoueur.DesJou()
                        If isVis Then Rligne.Item("Des_Act_V") = "Annulation Avertissement " & BoutonJoueur.DesJou()
                        BoutonJoueur.Joueur.avert = False
                        BoutonJoueur.Avt.Visible = False
                    Case 3 ' suppimer temps disqualification
                        SuppTempo2Mn(BoutonJoueur)
                        BoutonJoueur.Joueur.disqal = False
                        BoutonJoueur.mn3.Visible = False
                        BoutonJoueur.Enabled = True
                        If isrec Then Rligne.Item("Des_Act_R") = "Annulation Disqualification Immédiate " & BoutonJoueur.DesJou()
                        If isVis Then Rligne.Item("Des_Act_V") = "Annulation Disqualification Immédiate " & BoutonJoueur.DesJou()
                    Case 13 'suppimer temps disqualification
                        SuppTempo2Mn(BoutonJoueur)
                        BoutonJoueur.Joueur.disqal = False
                        BoutonJoueur.Joueur.rapport = False
                        BoutonJoueur.mn3.Visible = False
                        BoutonJoueur.Enabled = True
                        If isrec Then Rligne.Item("Des_Act_R") = "Annulation Disqualification Immédiate " & BoutonJoueur.DesJou()
                        If isVis Then Rligne.Item("Des_Act_V") = "Annulation Disqualification Immédiate " & BoutonJoueur.DesJou()

                    Case 4 ' supprimer  but
                        BoutonJoueur.SuppBut(.Item("Periode"))
                        If isrec Then
                            ' The original row's score is lowered first, so Recalcule_Scores
                            ' starts from the corrected value. For example, ScoreR 5 becomes 4 and
                            ' the later rows are recomputed from NumRow. The text box arithmetic
                            ' relies on implicit conversion between text and number.
                            .Item("ScoreR") -= 1
                            TextScoreRec.Text -= 1
                            Rligne.Item("Des_Act_R") = "Annulation But " & BoutonJoueur.DesJou()
                        End If
                        If isVis Then
                            .Item("ScoreV") -= 1
                            TextScoreVis.Text -= 1
                            Rligne.Item("Des_Act_V") = "Annulation But " & BoutonJoueur.DesJou()
                        End If
                        Recalcule_Scores(NumRow, .Item("ScoreR"), .Item("ScoreV"))
                    Case 21 ' supprimer  but 2 pts
                        BoutonJoueur.SuppBut(.Item("Periode"))
                        If isrec Then
                            ' A double goal is worth two points, so both the row and the text box
                            ' drop by 2.
                            .Item("ScoreR") -= 2
                            TextScoreRec.Text -= 2
                            Rligne.Item("Des_Act_R") = "Annulation But Double" & BoutonJoueur.DesJou()
                        End If
                        If isVis Then
                            .Item("ScoreV") -= 2
                            TextScoreVis.Text -= 2
                            Rligne.Item("Des_Act_V") = "Annulation But Double" & BoutonJoueur.DesJou()
                        End If
                        Recalcule_Scores(NumRow, .Item("ScoreR"), .Item("ScoreV"))
                    Case 22 ' supprimer  but 2 pts
                        BoutonJoueur.SuppBut(.Item("Periode"))
                        If isrec Then
                            ' Code 22 is also worth two points and is undone the same way as code
                            ' 21.
                            .Item("ScoreR") -= 2
                            TextScoreRec.Text -= 2
                            Rligne.Item("Des_Act_R") = "Annulation But Specialiste" & BoutonJoueur.DesJou()
                        End If
                        If isVis Then
                            .Item("ScoreV") -= 2
                            TextScoreVis.Text -= 2
                            Rligne.Item("Des_Act_V") = "Annulation But Spécialiste" & BoutonJoueur.DesJou()
                        End If
                        Recalcule_Scores(NumRow, .Item("ScoreR"), .Item("ScoreV"))
                    Case 5 ' supprimer   but 7m
                        BoutonJoueur.SuppBut7m(.Item("Periode"))
                        If isrec Then
                            .Item("ScoreR") -= 1
                            TextScoreRec.Text -= 1
                            Rligne.Item("Des_Act_R") = "Annulation But 7m " & BoutonJoueur.DesJou()
                        End If
                        If isVis Then
                            .Item("ScoreV") -= 1
                            TextScoreVis.Text -= 1
                            Rligne.Item("Des_Act_V") = "Annulation But 7m " & BoutonJoueur.DesJou()

                        End If
                        ' Cancelling a 7 m goal also lowers the player's 7 m counter.
                        BoutonJoueur.Joueur._7m -= 1
                        Recalcule_Scores(NumRow, .Item("ScoreR"), .Item("ScoreV"))
                    Case 6 ' supprimer   tirs
                        BoutonJoueur.Joueur.tirs -= 1
                        If isrec Then Rligne.Item("Des_Act_R") = "Annulation Tir " & BoutonJoueur.DesJou()
                        If isVis Then Rligne.Item("Des_Act_V") = "Annulation Tir " & BoutonJoueur.DesJou()
                    Case 9 ' supprimer arret
                        BoutonJoueur.Joueur.arrets -= 1
                        If isrec Then Rligne.Item("Des_Act_R") = "Annulation Arrêt " & BoutonJoueur.DesJou()
                        If isVis Then Rligne.Item("Des_Act_V") = "Annulation Arrêt " & BoutonJoueur.DesJou()
                    Case 17
                        ' The match time copied from the original row tells DelMedical which
                        ' medical entry to remove.
                        BoutonJoueur.Joueur.DelMedical(Rligne.Item("TempsMatch"))
                        If isrec Then Rligne.Item("Des_Act_R") = "Annulation Protocole Commotion avec reprise " & BoutonJoueur.DesJou()
                        If isVis Then Rligne.Item("Des_Act_V") = "Annulation Protocole Commotion avec reprise " & BoutonJoueur.DesJou()
                    Case 18
                        BoutonJoueur.Joueur.DelMedical(Rligne.Item("TempsMatch"))
                        If isrec Then Rligne.Item("Des_Act_R") = "Annulation Protocole Commotion sans reprise " & BoutonJoueur.DesJou()
                        If isVis Then Rligne.Item("Des_Act_V") = "Annulation Protocole Commotion sans reprise " & BoutonJoueur.DesJou()
                    Case 19
                        BoutonJoueur.Joueur.DelMedical(Rligne.Item("TempsMatch"))
                        If isrec Then Rligne.Item("Des_Act_R") = "Annulation Protocole Commotion " & BoutonJoueur.DesJou()
                        If isVis Then Rligne.Item("Des_Act_V") = "Annulation Protocole Commotion " & BoutonJoueur.DesJou()


                End Select
                ' The cancellation row stores the score as it stands after the case above, so the
                ' grid shows the corrected score.
                Rligne.Item("ScoreR") = .Item("ScoreR")
                Rligne.Item("ScoreV") = .Item("ScoreV")
            End With
            DataGridViewActions.DataSource = DataSetAction
            ' DataGridView sorts on one column at a time, so the second Sort, on column 12, sets
            ' the visible order. Selecting row 0 then puts the newest entry in focus.
            DataGridViewActions.Sort(DataGridViewActions.Columns(6), System.ComponentModel.ListSortDirection.Descending)
            DataGridViewActions.Sort(DataGridViewActions.Columns(12), System.ComponentModel.ListSortDirection.Descending)
            DataGridViewActions.Rows.Item(0).Cells.Item(1).Selected = True
            DataGridViewActions.Refresh()

            ' The cancellation row is appended to the XML. The whole sheet is then written under
            ' the match code with the .tfdme extension, both to the local Tables folder and to the
            ' USB copy.
            XML.AddAction(Rligne, BoutonJoueur)
            XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
            XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
            If VueEnDirect Then ViewLive.AddAction(Rligne)
        Catch ex As Exception
            ' The message includes the stack trace. Any changes made before the exception stay
            ' applied.
            traiterreur(False, "erreur Raz Action" & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Reassigns an existing action to the player button BoutJoueur, using the same guard as
    ''' AnnulAction. Rather than adjusting the player counters one by one, it updates the row and
    ''' XML and then replays everything.
    ''' </summary>
    Private Sub ReplaceAction(ByRef ActionSupp As DataRow, ByRef BoutJoueur As ButtonFeuille,
                              Optional NumRow As Integer = 0)
        Try
            Dim BoutonJoueur As ButtonFeuille = Nothing
            If ActionSupp.Item("Supp") Or ActionSupp.Item("CodeAction") = 10 Or ActionSupp.Item("CodeAction") = 11 Then Exit Sub

            With ActionSupp
                Dim Typejoueur As String = CStr(.Item("Typejoueur"))
                If Not IsDBNull(.Item("Typejoueur")) Then
                    ' The old button must be looked up before co, li and TypeJoueur are
                    ' overwritten below. Its DesJou is needed to rewrite the description text.
                    Dim isrec As Boolean = .Item("TypeJoueur").substring(1, 1).ToUpper = "R"
                    Dim isVis As Boolean = .Item("TypeJoueur").substring(1, 1).ToUpper = "V"
                    If isrec Then BoutonJoueur = TableRec.GetControlFromPosition(.Item("co"), .Item("li"))
                    If isVis Then BoutonJoueur = TableVis.GetControlFromPosition(.Item("co"), .Item("li"))
                End If
                .Item("co") = BoutJoueur.co
                .Item("li") = BoutJoueur.li
                .Item("Typejoueur") = BoutJoueur.Name

                Dim isRecNouv As Boolean = .Item("TypeJoueur").substring(1, 1).ToUpper = "R"
                Dim isVisNouv As Boolean = .Item("TypeJoueur").substring(1, 1).ToUpper = "V"

                If Not IsNothing(BoutJoueur) Then
                    With ActionSupp
                        If Not IsDBNull(.Item("Des_Act_R")) Then _
                               .Item("Des_Act_R") = Replace(.Item("Des_Act_R"), BoutonJoueur.DesJou, BoutJoueur.DesJou)
                        If Not IsDBNull(.Item("Des_Act_V")) Then _
                               .Item("Des_Act_V") = Replace(.Item("Des_Act_V"), BoutonJoueur.DesJou, BoutJoueur.DesJou)
                        .Item("TypeJoueur") = BoutJoueur.Name
                        .Item("co") = BoutJoueur.co
                        .Item("li") = BoutJoueur.li
                        DataGridViewActions.Refresh()
                    End With
                End If

                ' The XML and the live view receive the updated row before the rebuild, because
                ' LitActionsXML reads back from the XML.
                XML.MajJouAction(ActionSupp)
                If VueEnDirect Then ViewLive.MajJouAction(ActionSupp)
                ' Replaying the XML rebuilds the tables, buttons, penalty list and scores. The
                ' goals and sanctions therefore move to the new player without per-field changes.
                LitActionsXML()
            End With
            ajuste_resize()
            ' The XML is recreated and then written to the local and USB locations, as in
            ' AnnulAction.
            XML.CreeXML()
            XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
            XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)

        Catch ex As Exception
            traiterreur(False, "erreur REPLACE Action" & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the form state from XML.DataXMLue. It resets both player tables, empties
    ''' DataSetAction and the list of running suspensions, and sets both scores to zero before
    ''' replaying the children of DETAIL_FEUILLE.
    ''' </summary>
    Public Sub LitActionsXML()
        Dim RacineXML As XmlNode
        Dim NoeudAction As XmlNode = Nothing
        Try
            InitTable(TableRec)
            InitTable(TableVis)
            DataSetAction.Clear()
            ' ReDim to -1 leaves Lst2Mn_en_cours as an empty array.
            ReDim Lst2Mn_en_cours(-1)
            RacineXML = XML.DataXMLue.FirstChild
            TextScoreRec.Text = 0
            TextScoreVis.Text = 0
            ' Without a DETAIL_FEUILLE node, the tables stay cleared and only the score
            ' recomputation below runs.
            If Not IsNothing(RacineXML.Item("DETAIL_FEUILLE")) Then
                Dim Sortie As Boolean
                ' If reading the first child fails, the sheet is treated as having no actions:
                ' Sortie stays True and the loop never runs.
                Try
                    NoeudAction = RacineXML.Item("DETAIL_FEUILLE").FirstChild
                    Sortie = False
                Catch ex As Exception
                    Sortie = True
                End Try

                ' The player and official data tables and the button tables are reset only when
                ' there is at least one action node to replay.
                If Not Sortie And Not IsNothing(NoeudAction) Then
                    FeuilleTable.joueurs_rec.RazDataTable()
                    FeuilleTable.joueurs_vis.RazDataTable()
                    FeuilleTable.officiels_rec.RazDataTable()
                    FeuilleTable.officiels_vis.RazDataTable()
                    Raz_Table(TableRec)
                    Raz_Table(TableVis)
                End If
                While Not Sortie And Not IsNothing(NoeudAction)
                    Dim Rligne As DataRow = DataSetAction.Tables(0).NewRow
                    ' LitActionXML fills the row from the node. A True result drops that row and
                    ' also ends the loop, so the nodes after it are not read.
                    Sortie = LitActionXML(NoeudAction, Rligne)
                    If Not Sortie Then DataSetAction.Tables(0).Rows.Add(Rligne)
                    NoeudAction = NoeudAction.NextSibling
                End While
            End If

            ' Once every node has been replayed, the running suspensions are rebuilt and the
            ' scores are recomputed across all rows, starting from the last row index with 0-0.
            Init_Liste2Mn()
            Recalcule_Scores(DataSetAction.Tables(0).Rows.Count - 1, 0, 0)
            ' If the replay still leaves 0-0, both score text boxes are handed to
            ' FeuilleTable.LitScoreFeuille so the score stored with the sheet can fill them.
            If TextScoreRec.Text = 0 And TextScoreVis.Text = 0 Then FeuilleTable.LitScoreFeuille(TextScoreRec.Text, TextScoreVis.Text)
        Catch ex As Exception
            ' Errors are reported through traiterreur with the stack trace and message. Whatever
            ' was rebuilt before the failure remains on screen.
            traiterreur(False, "Erreur lecture actions feuille  :  " & ex.StackTrace & ControlChars.NewLine & " -> " & ex.Message, True)
        End Try
    End Sub
End Class
