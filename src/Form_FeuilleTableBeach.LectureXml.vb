' Replays match actions read from an XML sheet into rows of the action table, rebuilding the score
' boxes, per-player counters, penalty timers and action descriptions as each row is read. It also
' handles the clock-adjust toggle on the time box and two context-menu commands on the actions
' grid. LitActionXML depends on call order: the shared FeuilleTable.DataReel period and match
' time, memoJprec and the score text boxes all carry over from one call to the next.
' Double-clicking the time box arms a 10-second System.Timers timer, whose Elapsed handler returns
' to the UI thread to disarm it. The grid commands act only while TimerMatch is stopped.
Imports System.Timers
Imports System.Xml
Imports System.Threading

Partial Public Class Form_FeuilleTableBeach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills DetAction from BaliseAct's child values and applies that action's effect to the form.
    ''' It returns False when it succeeds and True after an error has been reported, so the result
    ''' flags failure.
    ''' </summary>
    Public Function LitActionXML(ByRef BaliseAct As XmlNode, DetAction As DataRow) As Boolean
        Try
            Dim TypeJou As String = ""

            Dim code As Integer
            Dim Lib2mn As String = ""
            ' Saved before the row overwrites the shared period and time, so a cancellation row
            ' can put them back.
            Dim PeriodeAvant As Integer = FeuilleTable.DataReel.periode
            Dim TempsAvant As Integer = FeuilleTable.DataReel.TempsMatch
            With DetAction
                .Item("ID") = XML.ValeurXML_int(BaliseAct, "ID")
                Dim idAction As Integer = .Item("ID")
                .Item("TempsReel") = XML.ValeurXML_Date(BaliseAct, "TEMPS_REEL")
                .Item("TempsMatch") = XML.ValeurXML_int(BaliseAct, "TEMPS_MATCH")
                .Item("Periode") = XML.ValeurXML_int(BaliseAct, "PERIODE")
                FeuilleTable.DataReel.periode = .Item("Periode")
                .Item("CodeAction") = XML.ValeurXML_int(BaliseAct, "CODE_ACTION")
                ' Sort key made of the match time and the ID, each zero-padded to six digits, so
                ' string order follows time and then ID; e.g. time 125 and ID 7 give
                ' "000125000007".
                .Item("Tri") = Format(.Item("TempsMatch"), "000000") & Format(.Item("ID"), "000000")
                Lib2mn = XML.ValeurXML(BaliseAct, "SUPP")
                ' When SUPP comes back empty, every negative code counts as suppressed; otherwise
                ' only a trimmed "1" does. Supp gates the counter changes below, so a negative
                ' code undoes anything only when SUPP is given and is not "1".
                If Lib2mn = "" Then
                    .Item("Supp") = (.Item("CodeAction") < 0)
                Else
                    .Item("Supp") = (Lib2mn.Trim = "1")
                End If
                .Item("TypeJoueur") = XML.ValeurXML(BaliseAct, "TYPE_JOUEUR")
                TypeJou = .Item("TypeJoueur")
                ' The shared match time and set are left at this action's, so after a reload they
                ' hold those of the last action read.
                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                ' Formatted from this action's own time before a cancellation puts the shared time
                ' back.
                .Item("Str_TpsMatch") = Afftemps(FeuilleTable.DataReel.TempsMatch, True)
                ' A cancellation row is written last but carries the time and period of the
                ' action it cancels: they serve its own time text, then the console's clock and
                ' period go back to those of the rows before it.
                If .Item("CodeAction") < 0 Then
                    FeuilleTable.DataReel.periode = PeriodeAvant
                    FeuilleTable.DataReel.TempsMatch = TempsAvant
                End If

                ' Only player codes of two or more characters look up a control. The second
                ' character picks the recevant (R) or visiteur (V) table, and the full code is the
                ' control's name; a shorter code leaves memoJprec as the previous call set it.
                If TypeJou.Length > 1 Then
                    Select Case TypeJou.Substring(1, 1).ToUpper
                        Case "R"
                            memoJprec = TableRec.Controls.Item(.Item("TypeJoueur"))
                        Case "V"
                            memoJprec = TableVis.Controls.Item(.Item("TypeJoueur"))
                    End Select
                    ' co and li are copied only when a control was found; ControlCollection
                    ' returns Nothing for an unknown name.
                    If Not IsNothing(memoJprec) Then
                        .Item("co") = memoJprec.co
                        .Item("li") = memoJprec.li
                    End If
                End If
                ' Both description columns start empty so each case writes only its own side. The
                ' absolute value lets a single Select serve an action and its negative
                ' cancellation.
                .Item("Des_Act_R") = ""
                .Item("Des_Act_V") = ""
                code = Math.Abs(.Item("CodeAction"))

                ' In each player case, the second character of memoJprec.Name decides whether the
                ' text goes to the R or the V column.
                Select Case code
                    Case ActionFeuille.TMR
                        .Item("Des_Act_R") = "Temps Mort d'Equipe Recevant "
                    Case ActionFeuille.Rég7
                        .Item("Des_Act_R") = "Temps de Régulation Comportemental"
                    Case ActionFeuille.TMV
                        .Item("Des_Act_V") = "Temps Mort d'Equipe Visiteur "
                    Case ActionFeuille.mn2
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "2MN " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "2MN " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                ' Puts this action's time in the shared data before Tps2mnInit
                                ' receives FeuilleTable, then starts the countdown through
                                ' AddTempo2Mn.
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                memoJprec.Tps2mnInit(FeuilleTable)
                                Me.AddTempo2Mn(memoJprec, False)
                            Else
                                memoJprec.Joueur.nb_2mn -= 1
                            End If
                            ' Runs after either branch, so the display is refreshed whether a
                            ' suspension was added or taken away.
                            memoJprec.Aff2Mn(-10)
                        End If
                    Case ActionFeuille.Avert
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
                        ' Runs even when Supp is true, so the warning mark always matches the
                        ' player's current flag.
                        memoJprec.Avt.Visible = memoJprec.Joueur.avert
                    Case ActionFeuille.DISimp
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Disqualification Immédiate " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Disqualification Immédiate " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.Joueur.disqal = True
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                memoJprec.Tps2mnInit(FeuilleTable)
                                Me.AddTempoDI(memoJprec)
                            Else
                                memoJprec.Joueur.disqal = False
                            End If
                        End If
                        ' Both disqualification kinds share the mn3 control; red marks an
                        ' immediate one and dark blue (below) one with a report.
                        memoJprec.mn3.Visible = memoJprec.Joueur.disqal
                        memoJprec.mn3.BackColor = System.Drawing.Color.Red
                    Case ActionFeuille.DIR
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Disqualification avec Rapport " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Disqualification avec Rapport " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.Joueur.disqal = True
                                memoJprec.Joueur.rapport = True
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                memoJprec.Tps2mnInit(FeuilleTable)
                                Me.AddTempoDI(memoJprec)
                            Else
                                memoJprec.Joueur.disqal = False
                                memoJprec.Joueur.rapport = False
                            End If
                        End If
                        memoJprec.mn3.Visible = memoJprec.Joueur.disqal
                        memoJprec.mn3.BackColor = System.Drawing.Color.DarkBlue
                    ' The score boxes hold text: with implicit conversion, += 1 turns "4" into the
                    ' number 4 and writes back "5".
                    Case ActionFeuille.But
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "But " & memoJprec.DesJou
                            If .Item("Supp") = False Then
                                Me.TextScoreRec.Text += 1
                            End If
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "But " & memoJprec.DesJou
                            If .Item("Supp") = False Then
                                Me.TextScoreVis.Text += 1
                            End If
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                ' The goal is recorded against this row's period, so per-period
                                ' totals rebuild as rows are read.
                                memoJprec.AddBut(.Item("Periode"))
                            Else
                                memoJprec.SuppBut(.Item("Periode"))
                            End If
                        End If
                    Case ActionFeuille.But7mSRA
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "But 7m " & memoJprec.DesJou
                            If .Item("Supp") = False Then
                                Me.TextScoreRec.Text += 1
                            End If
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "But 7m " & memoJprec.DesJou
                            If .Item("Supp") = False Then
                                Me.TextScoreVis.Text += 1
                            End If
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.AddBut7m(.Item("Periode"))

                            Else
                                memoJprec.SuppBut7m(.Item("Periode"))
                            End If
                        End If
                    ' Double and specialist goals add 2 to the score, e.g. "4" becomes "6", but
                    ' are recorded with AddBut like an ordinary goal; only the label differs.
                    Case 21, 22 ' but double, but spécialiste : 2 points
                        Dim LibBut As String = If(code = 21, "But Double ", "But Spécialiste ")
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = LibBut & memoJprec.DesJou
                            If .Item("Supp") = False Then Me.TextScoreRec.Text += 2
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = LibBut & memoJprec.DesJou
                            If .Item("Supp") = False Then Me.TextScoreVis.Text += 2
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                memoJprec.AddBut(.Item("Periode"))
                            Else
                                memoJprec.SuppBut(.Item("Periode"))
                            End If
                        End If
                    Case ActionFeuille.Tir
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Tir " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Tir " & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                ' Shot and save counts go up for an action and down for its
                                ' unsuppressed cancellation.
                                memoJprec.Joueur.tirs += 1
                            Else
                                memoJprec.Joueur.tirs -= 1
                            End If
                        End If
                    Case ActionFeuille.Arret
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
                    ' Entries and exits only set the description; no player state changes.
                    Case ActionFeuille.EntreeSpecialiste
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Entrée Spécialiste " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Entrée Spécialiste " & memoJprec.DesJou
                        End If
                    Case ActionFeuille.SortieSpecialiste
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Sortie Spécialiste " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Sortie Spécialiste " & memoJprec.DesJou
                        End If
                    Case ActionFeuille.EntreeJoueur
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Entrée Joueur " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Entrée Joueur " & memoJprec.DesJou
                        End If
                    Case ActionFeuille.SortieJoueur
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Sortie Joueur " & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Sortie Joueur " & memoJprec.DesJou
                        End If
                    ' Clock start and stop have no side and are always written to the R column.
                    Case ActionFeuille.MarheChrono
                        .Item("Des_Act_R") = " Marche Chrono "
                    Case ActionFeuille.ArretChrono
                        .Item("Des_Act_R") = " Arrêt Chrono "
                    ' The three protocol kinds differ only in the two flags passed to AddMedical:
                    ' (True, False) with return, (False, False) without, (False, True) for the
                    ' plain protocol.
                    Case ActionFeuille.ProtocoleMedicalSR
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            .Item("Des_Act_R") = "Protocole Commotion avec reprise" & memoJprec.DesJou
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            .Item("Des_Act_V") = "Protocole Commotion avec reprise" & memoJprec.DesJou
                        End If
                        If .Item("Supp") = False Then
                            If .Item("CodeAction") >= 0 Then
                                FeuilleTable.DataReel.TempsMatch = .Item("TempsMatch")
                                memoJprec.Joueur.AddMedical(.Item("TempsMatch"), True, False)
                            Else
                                ' Removal is keyed on the row's match time, which for a
                                ' cancellation is that of the action it cancels.
                                memoJprec.Joueur.DelMedical(.Item("TempsMatch"))
                            End If
                        End If

                    Case ActionFeuille.ProtocoleMedicalS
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
                    Case ActionFeuille.ProtocoleMedical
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
                ' A cancellation prefixes "Annulation " to the text built above. For -12, -7 and
                ' -8 the column is fixed; every other code takes it from memoJprec's side.
                If .Item("CodeAction") < 0 Then
                    ' DataRow lookup by name falls back to a case-insensitive match, so
                    ' "codeAction" finds the CodeAction column.
                    Select Case .Item("codeAction")
                        Case -12
                            .Item("Des_Act_R") = "Annulation " & .Item("Des_Act_R")
                        Case -7
                            .Item("Des_Act_R") = "Annulation " & .Item("Des_Act_R")
                        Case -8
                            .Item("Des_Act_V") = "Annulation " & .Item("Des_Act_V")
                        Case Else
                            If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                                .Item("Des_Act_R") = "Annulation " & .Item("Des_Act_R")
                            Else
                                .Item("Des_Act_V") = "Annulation " & .Item("Des_Act_V")
                            End If
                    End Select
                End If
                ' The score after this action is stored in the row, so each row shows the running
                ' score at that point.
                .Item("ScoreR") = Me.TextScoreRec.Text
                .Item("ScoreV") = Me.TextScoreVis.Text

            End With
            ' Rows reach the live view only when VueEnDirect is set, and in the order they are
            ' read.
            If VueEnDirect Then
                ViewLive.AddAction(DetAction)
            End If

            Return False
        Catch ex As Exception
            traiterreur(False, "Erreur lecture action feuille  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
            Return True
        End Try
    End Function


    ''' <summary>
    ''' Toggles clock-adjust mode. Arming it paints the time box salmon and red and starts a
    ''' 10-second timer; disarming it restores white and black and stops the timer.
    ''' </summary>
    Private Sub TextTemps_DoubleClick(sender As Object, e As EventArgs) Handles TextTemps.DoubleClick

        Try
            If Regle_Temps Then
                Me.TextTemps.BackColor = Drawing.Color.White
                Me.TextTemps.ForeColor = Drawing.Color.Black
                Regle_Temps = False
                Me.Timer_RegleTemps.Enabled = False
            Else
                Me.TextTemps.BackColor = Drawing.Color.LightSalmon
                Me.TextTemps.ForeColor = Drawing.Color.Red
                Regle_Temps = True

                ' A new timer object is made on each arming and the handler is attached to it;
                ' 10000 ms gives the 10-second window.
                Me.Timer_RegleTemps = New System.Timers.Timer(10000)
                AddHandler Timer_RegleTemps.Elapsed, AddressOf TimerRegleTemps_Tick
                Me.Timer_RegleTemps.Enabled = True
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur TextTemps_DoubleClick " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

    End Sub
    ''' <summary>
    ''' With no SynchronizingObject set, System.Timers raises Elapsed on a pool thread, so the call
    ''' is sent to the UI thread before any control is touched.
    ''' </summary>
    Private Sub TimerRegleTemps_Tick(sender As Object, e As EventArgs)

        If Me.TextTemps.InvokeRequired Then
            ' Invoke waits until the UI thread has run TimerRegleTemps.
            Me.TextTemps.Invoke(New Timer_RegleTempsDelegate(AddressOf TimerRegleTemps))
            Exit Sub
        End If
        Call TimerRegleTemps()
    End Sub
    ''' <summary>
    ''' Ends clock-adjust mode the same way a second double-click does. Disabling the timer also
    ''' stops its repeated Elapsed events.
    ''' </summary>
    Sub TimerRegleTemps()
        Try
            Me.TextTemps.BackColor = Drawing.Color.White
            Me.TextTemps.ForeColor = Drawing.Color.Black
            Regle_Temps = False
            Me.Timer_RegleTemps.Enabled = False
        Catch ex As Exception
            traiterreur(False, "Erreur TimerRegleTemps  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the action under the context menu, and only while the match clock is stopped.
    ''' </summary>
    Private Sub AnnulationAction_Click(sender As Object, e As EventArgs) Handles AnnulationAction.Click
        If Not TimerMatch.Enabled Then
            ' The grid row's Col_ID is the primary key used to find the DataRow in the first table
            ' of DataSetAction.
            Dim IdAction As Integer = CInt(Me.DataGridViewActions.Rows.Item(MenuActionRow).Cells.Item("Col_ID").Value)
            Dim ActASupp As DataRow = Me.DataSetAction.Tables.Item(0).Rows.Find(IdAction)
            ' The cancellation is given a real time 1 ms after that of the action it cancels, so
            ' it is never earlier than that action.
            AnnulAction(ActASupp, CDate(ActASupp.Item("TempsReel")).AddMilliseconds(1), MenuActionRow)
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Starts replacing the player or team on the selected action, and only while the match clock
    ''' is stopped.
    ''' </summary>
    Private Sub RemplacementJoueur_Click(sender As Object, e As EventArgs) Handles RemplacementJoueur.Click
        If Not TimerMatch.Enabled Then
            Try
                Dim IdAction As Integer = CInt(Me.DataGridViewActions.Rows.Item(MenuActionRow).Cells.Item("Col_ID").Value)
                ActionSupp = Me.DataSetAction.Tables.Item(0).Rows.Find(IdAction)
                ' Suppressed rows and codes 10 and 11 are refused, and ActionSupp is cleared so
                ' nothing later acts on them.
                If ActionSupp.Item("Supp") Or ActionSupp.Item("CodeAction") = 10 Or ActionSupp.Item("CodeAction") = 11 Then
                    ActionSupp = Nothing
                    Exit Sub
                End If
                ' A team timeout has no player, so the row is switched to the other team in place
                ' and no entry box is shown.
                If ActionSupp.Item("CodeAction") = ActionFeuille.TMR Then
                    ActionSupp.Item("CodeAction") = ActionFeuille.TMV
                    ActionSupp.Item("Des_Act_R") = ""
                    ActionSupp.Item("Des_Act_V") = "Temps Mort d'Equipe Visiteur"
                    Exit Sub
                End If
                If ActionSupp.Item("CodeAction") = ActionFeuille.TMV Then
                    ActionSupp.Item("CodeAction") = ActionFeuille.TMR
                    ActionSupp.Item("Des_Act_V") = ""
                    ActionSupp.Item("Des_Act_R") = "Temps Mort d'Equipe Recevant"
                    Exit Sub
                End If
                ' For player actions, ActionSupp and RowActionSupp stay set and TextBoxSup is
                ' shown so the replacement can be entered.
                RowActionSupp = MenuActionRow
                Me.TextBoxSup.Visible = True
            Catch ex As Exception
                traiterreur(False, "Remplacement Joueur Action Table  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
            End Try
        End If
    End Sub


End Class
