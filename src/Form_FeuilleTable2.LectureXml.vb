' Reads match-sheet actions from XML into data rows and replays each one onto the player controls,
' the scores and the console's clock and period. It also handles the double-click that puts the
' time box into its setting mode, and the grid's context-menu commands for cancelling or
' reassigning an action. LitActionXML works through state kept on the form: FeuilleTable.DataReel
' holds the current period and match time, and memoJprec holds the player control from the last
' row read. Because of that shared state, rows must be fed in the order they were written. The
' time-setting mode is shared by the double-click handler and the timer callbacks through
' Regle_Temps and Timer_RegleTemps.
Imports System.Xml
Imports System.Math

''' <summary>
''' objet feuille de table de match
''' en Hand, cette feuille correspond également à la feuille d'arbitre
''' </summary>
Partial Public Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills DetAction from one action node and applies its effect to the matching player control.
    ''' It returns False on success and True after the error has been reported through traiterreur,
    ''' so callers must treat True as failure. Counters, the console clock and memoJprec carry over
    ''' from one call to the next, so rows have to be read in file order.
    ''' </summary>
    Public Function LitActionXML(ByRef BaliseAct As XmlNode, ByVal DetAction As DataRow) As Boolean
        ' lit une action de la feuille de table
        Dim TypeJoueur As String = ""
        Dim Suppr As String = ""

        Try
            ' The current period and time are saved before the node overwrites them, so that a
            ' cancellation row can put them back further down.
            Dim PeriodeAvant As Integer = FeuilleTable.DataReel.periode
            Dim TempsAvant As Integer = FeuilleTable.DataReel.TempsMatch
            With DetAction
                .Item("ID") = XML.ValeurXML_int(BaliseAct, "ID")
                Dim IdAction As Integer = DetAction("ID")
                .Item("TempsReel") = XML.ValeurXML_Date(BaliseAct, "TEMPS_REEL")
                .Item("TempsMatch") = XML.ValeurXML_int(BaliseAct, "TEMPS_MATCH")
                .Item("Periode") = XML.ValeurXML_int(BaliseAct, "PERIODE")
                FeuilleTable.DataReel.periode = .Item("Periode")
                .Item("CodeAction") = XML.ValeurXML_int(BaliseAct, "CODE_ACTION")
                ' Sort key made of the match time followed by the ID, each padded to six digits:
                ' TempsMatch 125 with ID 42 gives "000125000042", so rows sort by time and then by
                ' ID.
                .Item("Tri") = Format(.Item("TempsMatch"), "000000") & Format(.Item("ID"), "000000")
                Suppr = XML.ValeurXML(BaliseAct, "SUPP") ' on teste si l'action supprimée a été supprimée avant l'import du fichier xml
                ' With no SUPP element, a negative code counts as deleted: code -4 without SUPP
                ' gives Supp True, and no counter changes. With SUPP "0", the same row gives Supp
                ' False, and the undo branches below run.
                If Suppr = "" Then
                    .Item("Supp") = (.Item("CodeAction") < 0)
                Else
                    .Item("Supp") = (Suppr.Trim = "1")
                End If
                .Item("TypeJoueur") = XML.ValeurXML(BaliseAct, "TYPE_JOUEUR")
                TypeJoueur = .Item("TypeJoueur")
                ' The console clock follows each row so that Str_TpsMatch shows that row's own
                ' time.
                FeuilleTable.DataReel.TempsMatch = DetAction("TempsMatch")
                .Item("Str_TpsMatch") = (Afftemps(FeuilleTable.DataReel.TempsMatch, True))
                ' A cancellation row is written last but carries the time and period of the
                ' action it cancels: they serve its own time text, then the console's clock and
                ' period go back to those of the rows before it.
                If .Item("CodeAction") < 0 Then
                    FeuilleTable.DataReel.periode = PeriodeAvant
                    FeuilleTable.DataReel.TempsMatch = TempsAvant
                End If

                ' The second character of TypeJoueur picks the team, R or V. The control is looked
                ' up by name first in the playing table, then on the bench. If neither has it,
                ' Controls.Item returns Nothing. A TypeJoueur of zero or one character leaves
                ' memoJprec as the control from the previous row.
                If TypeJoueur.Length > 1 Then
                    Select Case TypeJoueur.Substring(1, 1).ToUpper
                        Case "R"
                            memoJprec = Me.TableRec.Controls.Item(.Item("TypeJoueur"))
                            If IsNothing(memoJprec) Then memoJprec = Me.TableBancRec.Controls.Item(.Item("TypeJoueur"))
                        Case "V"
                            memoJprec = Me.TableVis.Controls.Item(.Item("TypeJoueur"))
                            If IsNothing(memoJprec) Then memoJprec = Me.TableBancVis.Controls.Item(.Item("TypeJoueur"))
                    End Select
                    ' Grid coordinates are copied only when a control was found; otherwise co and
                    ' li keep whatever DetAction already held.
                    If Not IsNothing(memoJprec) Then
                        .Item("co") = memoJprec.co
                        .Item("li") = memoJprec.li
                    End If
                End If
                ' Both description columns are cleared first, so each row ends up with text only
                ' in the column of the team it concerns.
                .Item("Des_Act_R") = ""
                .Item("Des_Act_V") = ""
                ' Abs lets an action and its cancellation share a branch; inside each branch, the
                ' sign of CodeAction chooses between applying and undoing.
                Select Case CInt(Abs(DetAction("CodeAction")))
                    Case 7 ' temps mort équipe recevant
                        .Item("Des_Act_R") = "Temps Mort d'Equipe Recevant "
                    Case 12 ' reg comp
                        .Item("Des_Act_R") = "Temps de Régulation Comportemental"
                    Case 8 ' temps mort équipe visiteur
                        .Item("Des_Act_V") = "Temps Mort d'Equipe Visiteur "
                    ' Two minutes: when applied, the clock is set to the action's time before
                    ' Tps2mnInit and AddTempo2Mn start the suspension; when undone, only the count
                    ' drops. Aff2Mn(-10) redraws in both cases, but is skipped for deleted rows.
                    Case 2 ' 2 mn
                        ' The team letter comes from the control's Name. If memoJprec is Nothing,
                        ' this throws, and the Catch turns it into a True return.
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "2MN " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "2MN " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                memoJprec.Tps2mnInit(FeuilleTable)
                                AddTempo2Mn(memoJprec, False)
                            Else
                                memoJprec.Joueur.nb_2mn -= 1
                            End If
                            memoJprec.Aff2Mn(-10)
                        End If
                    Case 1 ' avert
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Avertissement " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Avertissement " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.Joueur.avert = True
                            Else
                                memoJprec.Joueur.avert = False
                            End If
                        End If
                        ' The warning mark follows the player's flag even for a deleted row, so it
                        ' shows the state built up by earlier rows.
                        memoJprec.Avt.Visible = memoJprec.Joueur.avert
                    Case 3 ' Di
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Disqualification Immédiate " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Disqualification Immédiate " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            ' Disqualification starts its timing the same way as a two-minute
                            ' suspension, from the action's match time.
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.Joueur.disqal = True
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                memoJprec.Tps2mnInit(FeuilleTable)
                                AddTempoDI(memoJprec)
                            Else
                                memoJprec.Joueur.disqal = False
                            End If
                        End If
                        ' mn3 shows the disqualification, red for an immediate one here and dark
                        ' blue for one with a report under code 13.
                        memoJprec.mn3.Visible = memoJprec.Joueur.disqal
                        memoJprec.mn3.BackColor = Color.Red
                    Case 13 ' disq rap
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Disqualification avec Rapport " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Disqualification avec Rapport " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.Joueur.disqal = True
                                ' Code 13 also sets the report flag, and its undo clears both
                                ' flags.
                                memoJprec.Joueur.rapport = True
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                memoJprec.Tps2mnInit(FeuilleTable)
                                AddTempoDI(memoJprec)
                            Else
                                memoJprec.Joueur.disqal = False
                                memoJprec.Joueur.rapport = False
                            End If
                        End If
                        memoJprec.mn3.Visible = memoJprec.Joueur.disqal
                        memoJprec.mn3.BackColor = Color.DarkBlue
                    Case 4 ' But
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "But " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "But " & memoJprec.DesJou
                        End If
                        ' Goal counts are changed only through AddBut and SuppBut, so a
                        ' cancellation read with Supp False removes exactly one goal.
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.AddBut()
                            Else
                                memoJprec.SuppBut()
                            End If
                        End If
                    Case 5 ' But 7 m
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "But 7m " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "But 7m " & memoJprec.DesJou
                        End If

                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.AddBut7m()
                            Else
                                memoJprec.SuppBut7m()
                            End If
                        End If
                    Case 6 ' Tir
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Tir " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Tir " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                ' Shots and saves are plain counters, raised by an action and
                                ' lowered by its undo.
                                memoJprec.Joueur.tirs += 1
                            Else
                                memoJprec.Joueur.tirs -= 1
                            End If
                        End If

                    Case 9 ' arret
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Arrêt " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Arrêt " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.Joueur.arrets += 1
                            Else
                                memoJprec.Joueur.arrets -= 1
                            End If
                        End If
                    ' Goalkeeper and player entries and exits only label the row; they change no
                    ' player state here.
                    Case 14 ' entrée gardien
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Entrée Gardien " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Entrée Gardien " & memoJprec.DesJou
                        End If
                    Case 20 ' sortie gardien
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Sortie Gardien " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Sortie Gardien " & memoJprec.DesJou
                        End If
                    Case 15 ' entrée joueur
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Entrée Joueur " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Entrée Joueur " & memoJprec.DesJou
                        End If
                    Case 16 ' sortie joueur
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Sortie Joueur " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Sortie Joueur " & memoJprec.DesJou
                        End If

                    ' Clock start and stop are always labelled in the R column, whatever the team.
                    Case 10 ' marche chrono
                        .Item("Des_Act_R") = " Marche Chrono "
                    Case 11 ' arret chrono
                        .Item("Des_Act_R") = " Arrêt Chrono "
                    Case 17 ' Protocole Commotion avec reprise
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Protocole Commotion avec reprise" & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Protocole Commotion avec reprise" & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                ' The two flags tell the three concussion codes apart: 17 passes
                                ' True, False; 18 passes False, False; 19 passes False, True.
                                memoJprec.Joueur.AddMedical(.Item("TempsMatch"), True, False)
                            Else
                                ' The medical entry to remove is found by TempsMatch, which works
                                ' because a cancellation row carries the time of the action it
                                ' cancels.
                                memoJprec.Joueur.DelMedical(.Item("TempsMatch"))
                            End If
                        End If
                    Case 18 ' Protocole Commotion sans reprise
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Protocole Commotion sans reprise" & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Protocole Commotion sans reprise" & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                memoJprec.Joueur.AddMedical(.Item("TempsMatch"), False, False)
                            Else
                                memoJprec.Joueur.DelMedical(.Item("TempsMatch"))
                            End If
                        End If
                    Case 19 ' Protocole Commotion
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Protocole Commotion " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Protocole Commotion " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                memoJprec.Joueur.AddMedical(.Item("TempsMatch"), False, True)
                            Else
                                memoJprec.Joueur.DelMedical(.Item("TempsMatch"))
                            End If
                        End If

                End Select
                ' Cancellation text is prefixed in the column that was filled above: -12 and -7 go
                ' to the R column and -8 to the V column. Other codes follow memoJprec's side, and
                ' any side other than R goes to the V column.
                If .Item("CodeAction") < 0 Then ' suppression
                    Select Case .Item("codeAction")
                        Case -12 'reg Comp
                            .Item("Des_Act_R") = "Annulation " & .Item("Des_Act_R")
                        Case -7 'temps mort rec
                            .Item("Des_Act_R") = "Annulation " & .Item("Des_Act_R")
                        Case -8 ' temps mort VIs
                            .Item("Des_Act_V") = "Annulation " & .Item("Des_Act_V")
                        Case Else
                            If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                                .Item("Des_Act_R") = "Annulation " & .Item("Des_Act_R")
                            Else
                                .Item("Des_Act_V") = "Annulation " & .Item("Des_Act_V")
                            End If
                    End Select
                End If
                ' The row keeps the score texts shown once its own effects have been applied.
                .Item("ScoreR") = TextScoreRec.Text
                .Item("ScoreV") = TextScoreVis.Text
            End With
            ' In live mode, each row read is also passed on to the live view.
            If VueEnDirect Then ViewLive.AddAction(DetAction)
            Return False
        Catch ex As Exception
            traiterreur(False, "Erreur lecture action feuille  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
            Return True
        End Try

    End Function
    ''' <summary>
    ''' A double-click toggles the time-setting mode. The box turns salmon and red while the mode is
    ''' on, and returns to white and black when it is switched off by hand or by the timer.
    ''' </summary>
    Private Sub TextTemps_DoubleClick(sender As Object, e As EventArgs) Handles TextTemps.DoubleClick
        Try
            If Regle_Temps Then ' si déjà en attente de retour aux valeurs par défaut
                TextTemps.BackColor = Color.White
                TextTemps.ForeColor = Color.Black
                Regle_Temps = False
                Me.Timer_RegleTemps.Enabled = False
            Else
                TextTemps.BackColor = Color.LightSalmon
                TextTemps.ForeColor = Color.Red
                Regle_Temps = True
                ' A new 10-second timer is created each time the mode is switched on.
                ' System.Timers.Timer raises Elapsed on a thread-pool thread, not on the UI
                ' thread.
                Timer_RegleTemps = New Timers.Timer(10000)
                AddHandler Timer_RegleTemps.Elapsed, AddressOf TimerRegleTemps_Tick
                Me.Timer_RegleTemps.Enabled = True
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur TextTemps_DoubleClick " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
    ''' <summary>
    ''' Elapsed runs off the UI thread, so the reset is marshalled to the form's thread before any
    ''' control is touched.
    ''' </summary>
    Private Sub TimerRegleTemps_Tick(sender As Object, e As EventArgs)
        If TextTemps.InvokeRequired Then
            TextTemps.Invoke(New Timer_RegleTempsDelegate(AddressOf TimerRegleTemps))
        Else
            TimerRegleTemps()
        End If
    End Sub
    ''' <summary>
    ''' Leaves the time-setting mode and stops the timer; this is the same reset the double-click
    ''' performs when the mode is already on.
    ''' </summary>
    Public Sub TimerRegleTemps()
        Try
            Me.TextTemps.BackColor = Color.White
            Me.TextTemps.ForeColor = Color.Black
            Regle_Temps = False
            Me.Timer_RegleTemps.Enabled = False
        Catch ex As Exception
            traiterreur(False, "Erreur TimerRegleTemps  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub
    Private Sub AnnulationAction_Click(sender As Object, e As EventArgs) Handles AnnulationAction.Click
        ' Actions cannot be cancelled while the match clock is running.
        If Me.TimerMatch.Enabled = True Then Exit Sub
        ' The grid row under the context menu supplies the action's ID, and Rows.Find locates its
        ' DataRow through the table's primary key.
        Dim IdAction As Integer = DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value
        Dim DetAction As DataRow = Me.DataSetAction.Tables(0).Rows.Find(IdAction)
        ' The cancellation is given a real time one millisecond after the original row's
        ' TempsReel, together with the grid row.
        AnnulAction(DetAction, CDate(DetAction("TempsReel")).AddMilliseconds(1), MenuActionRow)
        ' Forces a repaint so the grid and the counters show the cancellation at once.
        Me.Refresh()
    End Sub

    Private Sub RemplacementJoueur_Click(sender As Object, e As EventArgs) Handles RemplacementJoueur.Click
        ' Reassignment is likewise refused while the match clock runs.
        If Me.TimerMatch.Enabled = True Then Exit Sub
        Try
            Dim IdAction As Integer = DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value
            ActionSupp = Me.DataSetAction.Tables(0).Rows.Find(IdAction)
            'on vérifie que l'action n'est pas supprimée
            If ActionSupp("Supp") Or ActionSupp("CodeAction") = 10 Or ActionSupp("CodeAction") = 11 Then
                ActionSupp = Nothing : Exit Sub
            End If
            'pour les temps morts  équipe, on remplace l'équipe
            If ActionSupp("CodeAction") = 7 Then ' temps mort équipe recevant
                ActionSupp("CodeAction") = 8
                ActionSupp("Des_Act_R") = ""
                ActionSupp("Des_Act_V") = "Temps Mort d'Equipe Visiteur"
            ElseIf ActionSupp("CodeAction") = 8 Then ' temps mort équipe visiteur
                ActionSupp("CodeAction") = 7
                ActionSupp("Des_Act_V") = ""
                ActionSupp("Des_Act_R") = "Temps Mort d'Equipe Recevant"
            Else ' pour les action des joueurs affichage choix joueur de remplacement
                ' For player actions, the grid row index is stored alongside ActionSupp, and
                ' TextBoxSup is shown so the replacement player can be chosen.
                RowActionSupp = MenuActionRow
                TextBoxSup.Visible = True
            End If
        Catch ex As Exception
            traiterreur(False, "Remplacement Joueur Action Table  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try

    End Sub


End Class
