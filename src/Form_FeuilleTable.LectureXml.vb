' Rebuilds the match sheet's action log from saved XML, and handles a few console clicks on the
' time display and on the actions grid. LitActionXML is called once per action node. It fills the
' given DataRow, moves the shared FeuilleTable.DataReel clock and period, and resolves the player
' control from TableRec or TableVis into the form field memoJprec. It then replays the action's
' effect on player state and on the score text boxes, so nodes must be read in the order they were
' written. Double-clicking TextTemps arms a ten-second mode that a System.Timers.Timer clears on
' the UI thread. The grid's context menu, acting on the row in MenuActionRow, cancels or
' re-targets an action while the match clock is stopped.
Imports System.Xml
Imports System.XML.XPath
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Partial Public Class Form_FeuilleTable
    Inherits System.Windows.Forms.Form

#Region "Regle de temps"
#End Region

#Region "Variable pour Remplacement Joueur"

#End Region

#Region "Variables propres"
#End Region

    ''' <summary>
    ''' Returns True when reading failed and False on success, the reverse of a success flag.
    ''' Columns are filled in a fixed order because later steps read earlier ones: Supp falls back
    ''' on the sign of CodeAction, the time text uses the clock just set, and the score snapshot at
    ''' the end follows the goal handling.
    ''' </summary>
    Public Function LitActionXML(ByRef BaliseAct As XmlNode, DetAction As DataRow) As Boolean
        Dim Erreur As Boolean
        Dim TypeJ As String = ""
        Dim CodeAct As Integer
        Dim ValSupp As String = ""
        Try
            ' Period and clock as they stood before this action, kept so that a cancellation row
            ' can restore them after formatting its own time.
            Dim PeriodeAvant As Integer = FeuilleTable.DataReel.periode
            Dim TempsAvant As Integer = FeuilleTable.DataReel.TempsMatch
            With DetAction
                !ID = XML.ValeurXML_int(BaliseAct, {"ID"})
                Dim IdAct As Integer = CInt(!ID)
                !TempsReel = XML.ValeurXML_Date(BaliseAct, {"TEMPS_REEL"})
                !TempsMatch = XML.ValeurXML_int(BaliseAct, {"TEMPS_MATCH"})
                !Periode = XML.ValeurXML_int(BaliseAct, {"PERIODE"})
                ' The shared period follows each row as it is read, so after the last node it
                ' holds the latest period. The Tri key two lines below pads time and ID to six
                ' digits each: TempsMatch 125 with ID 42 gives "000125000042", so rows sort as
                ' text by time, then by ID.
                FeuilleTable.DataReel.periode = !Periode
                !CodeAction = XML.ValeurXML_int(BaliseAct, {"CODE_ACTION"})
                !Tri = Format(!TempsMatch, "000000") & Format(!ID, "000000")
                ' SUPP is optional. When it is absent, a negative code alone marks the row as
                ' cancelled, so CodeAction -4 gives Supp True. When it is present, only "1" after
                ' trimming counts, so " 1 " gives True and "0" gives False.
                ValSupp = XML.ValeurXML(BaliseAct, {"SUPP"})
                If ValSupp = "" Then
                    !Supp = !CodeAction < 0
                Else
                    !Supp = ValSupp.Trim = "1"
                End If
                !TypeJoueur = XML.ValeurXML(BaliseAct, {"TYPE_JOUEUR"})
                ' The second character of TypeJoueur, R or V, selects which team panel is searched
                ' for a control of that name.
                TypeJ = CStr(!TypeJoueur)
                ' Set before Afftemps so that the row's time text shows this action's time.
                FeuilleTable.DataReel.TempsMatch = CInt(!TempsMatch)
                !Str_TpsMatch = Afftemps(FeuilleTable.DataReel.TempsMatch, True)
                ' A cancellation row is written last but carries the time and period of the
                ' action it cancels: they serve its own time text, then the console's clock and
                ' period go back to those of the rows before it.
                If !CodeAction < 0 Then
                    FeuilleTable.DataReel.periode = PeriodeAvant
                    FeuilleTable.DataReel.TempsMatch = TempsAvant
                End If
                ' memoJprec is a form field that is replaced only when TypeJoueur has two or more
                ' characters; otherwise it keeps the control from an earlier action. Controls()
                ' yields Nothing when no control has that name.
                If TypeJ.Length > 1 Then
                    Select Case TypeJ.Substring(1, 1).ToUpper
                        Case "R"
                            memoJprec = TableRec.Controls(!TypeJoueur)
                        Case "V"
                            memoJprec = TableVis.Controls(!TypeJoueur)
                    End Select
                    If Not IsNothing(memoJprec) Then
                        !co = memoJprec.co
                        !li = memoJprec.li
                    End If
                End If
                !Des_Act_R = ""
                !Des_Act_V = ""
                ' Applying and cancelling rows share one branch per action kind through the
                ' absolute value. Inside a branch, the sign decides between applying and undoing,
                ' while Supp True leaves player state untouched and only the description is
                ' written.
                CodeAct = Math.Abs(!CodeAction)
                Select Case CodeAct
                    ' Team timeouts (7, 8) and code 12 need no player; code 12 goes in the
                    ' recevant column.
                    Case 7
                        !Des_Act_R = "Temps Mort d'Equipe Recevant "
                    Case 12
                        !Des_Act_R = "Temps Regulation Comportemental "
                    Case 8
                        !Des_Act_V = "Temps Mort d'Equipe Visiteur "
                    ' For an applied two-minute suspension, the shared clock moves to the action
                    ' time before the player's timer starts; a cancelled one only lowers the
                    ' count. Aff2Mn(-10) then refreshes the display in both cases, but not when
                    ' Supp is True.
                    Case 2
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "2MN " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "2MN " & memoJprec.DesJou()
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                FeuilleTable.DataReel.TempsMatch = CInt(!TempsMatch)
                                memoJprec.Tps2mnInit(FeuilleTable)
                                AddTempo2Mn(memoJprec, False)
                            Else
                                memoJprec.Joueur.nb_2mn -= 1
                            End If
                            memoJprec.Aff2Mn(-10)
                        End If
                    ' The Avt marker is set from the player's flag even when Supp is True, so it
                    ' shows the state left by the last row read for that player.
                    Case 1
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Avertissement " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Avertissement " & memoJprec.DesJou()
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                memoJprec.Joueur.avert = True
                            Else
                                memoJprec.Joueur.avert = False
                            End If
                        End If
                        memoJprec.Avt.Visible = memoJprec.Joueur.avert
                    ' Immediate disqualification. Code 13 below works the same way but also sets
                    ' the report flag; on screen the two differ only by mn3's colour, red here and
                    ' dark blue there.
                    Case 3
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Disqualification Immédiate " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Disqualification Immédiate " & memoJprec.DesJou()
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                memoJprec.Joueur.disqal = True
                                ' As with two-minute suspensions, the clock is moved to the action
                                ' time before the player's timer starts and the disqualification
                                ' timer is queued.
                                FeuilleTable.DataReel.TempsMatch = CInt(!TempsMatch)
                                memoJprec.Tps2mnInit(FeuilleTable)
                                AddTempoDI(memoJprec)
                            Else
                                memoJprec.Joueur.disqal = False
                            End If
                        End If
                        memoJprec.mn3.Visible = memoJprec.Joueur.disqal
                        memoJprec.mn3.BackColor = Color.Red
                    Case 13
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Disqualification avec Rapport " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Disqualification avec Rapport " & memoJprec.DesJou()
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                memoJprec.Joueur.disqal = True
                                memoJprec.Joueur.rapport = True
                                FeuilleTable.DataReel.TempsMatch = CInt(!TempsMatch)
                                memoJprec.Tps2mnInit(FeuilleTable)
                                AddTempoDI(memoJprec)
                            Else
                                memoJprec.Joueur.disqal = False
                                memoJprec.Joueur.rapport = False
                            End If
                        End If
                        memoJprec.mn3.Visible = memoJprec.Joueur.disqal
                        memoJprec.mn3.BackColor = Color.DarkBlue
                    ' The score box grows by one whenever Supp is False, whatever the sign of the
                    ' code. VB converts the text, so "3" plus 1 stores "4". AddBut or SuppBut then
                    ' adjusts the player's own tally.
                    Case 4
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "But " & memoJprec.DesJou()
                            If !Supp = False Then
                                TextScoreRec.Text += 1
                            End If
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "But " & memoJprec.DesJou()
                            If !Supp = False Then
                                TextScoreVis.Text += 1
                            End If
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                memoJprec.AddBut()
                            Else
                                memoJprec.SuppBut()
                            End If
                        End If
                    ' Seven-metre goal, handled like a plain goal but through the 7m counters.
                    Case 5
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "But 7m " & memoJprec.DesJou()
                            If !Supp = False Then
                                TextScoreRec.Text += 1
                            End If
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "But 7m " & memoJprec.DesJou()
                            If !Supp = False Then
                                TextScoreVis.Text += 1
                            End If
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                memoJprec.AddBut7m()
                            Else
                                memoJprec.SuppBut7m()
                            End If
                        End If
                    ' Shots, and saves (9) below, only move a counter up or down on the player's
                    ' record.
                    Case 6
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Tir " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Tir " & memoJprec.DesJou()
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                memoJprec.Joueur.tirs += 1
                            Else
                                memoJprec.Joueur.tirs -= 1
                            End If
                        End If
                    Case 9
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Arrêt " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Arrêt " & memoJprec.DesJou()
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                memoJprec.Joueur.arrets += 1
                            Else
                                memoJprec.Joueur.arrets -= 1
                            End If
                        End If
                    ' Goalkeeper and player entries and exits (14, 20, 15, 16) only produce a
                    ' description.
                    Case 14
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Entrée Gardien " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Entrée Gardien " & memoJprec.DesJou()
                        End If
                    Case 20
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Sortie Gardien " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Sortie Gardien " & memoJprec.DesJou()
                        End If
                    Case 15
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Entrée Joueur " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Entrée Joueur " & memoJprec.DesJou()
                        End If
                    Case 16
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Sortie Joueur " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Sortie Joueur " & memoJprec.DesJou()
                        End If
                    ' Chrono start and stop are console events with no player; their text goes in
                    ' the recevant column.
                    Case 10
                        !Des_Act_R = " Marche Chrono "
                    Case 11
                        !Des_Act_R = " Arrêt Chrono "
                    ' Concussion protocols 17, 18 and 19 differ only by the two flags passed to
                    ' AddMedical. For a cancellation, DelMedical receives this row's TempsMatch,
                    ' which is the time AddMedical was given when both rows carry the same time.
                    Case 17
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Protocole Commotion avec reprise" & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Protocole Commotion avec reprise" & memoJprec.DesJou()
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                FeuilleTable.DataReel.TempsMatch = CInt(!TempsMatch)
                                memoJprec.Joueur.AddMedical(CInt(!TempsMatch), True, False)
                            Else
                                memoJprec.Joueur.DelMedical(CInt(!TempsMatch))
                            End If
                        End If
                    Case 18
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Protocole Commotion sans reprise" & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Protocole Commotion sans reprise" & memoJprec.DesJou()
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                FeuilleTable.DataReel.TempsMatch = CInt(!TempsMatch)
                                memoJprec.Joueur.AddMedical(CInt(!TempsMatch), False, False)
                            Else
                                memoJprec.Joueur.DelMedical(CInt(!TempsMatch))
                            End If
                        End If
                    Case 19
                        If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                            !Des_Act_R = "Protocole Commotion " & memoJprec.DesJou()
                        End If
                        If memoJprec.Name.Substring(1, 1).ToUpper = "V" Then
                            !Des_Act_V = "Protocole Commotion " & memoJprec.DesJou()
                        End If
                        If !Supp = False Then
                            If !CodeAction >= 0 Then
                                FeuilleTable.DataReel.TempsMatch = CInt(!TempsMatch)
                                memoJprec.Joueur.AddMedical(CInt(!TempsMatch), False, True)
                            Else
                                memoJprec.Joueur.DelMedical(CInt(!TempsMatch))
                            End If
                        End If
                End Select
                ' Cancellation rows get an "Annulation " prefix in whichever column holds their
                ' text. The column is fixed for the team-level codes -12, -7 and -8 and otherwise
                ' chosen from the player's side, so -4 for a visitor gives "Annulation But ..." in
                ' Des_Act_V.
                If !CodeAction < 0 Then
                    Select Case !codeAction
                        Case -12
                            !Des_Act_R = "Annulation " & !Des_Act_R
                        Case -7
                            !Des_Act_R = "Annulation " & !Des_Act_R
                        Case -8
                            !Des_Act_V = "Annulation " & !Des_Act_V
                        Case Else
                            If memoJprec.Name.Substring(1, 1).ToUpper = "R" Then
                                !Des_Act_R = "Annulation " & !Des_Act_R
                            Else
                                !Des_Act_V = "Annulation " & !Des_Act_V
                            End If
                    End Select
                End If
                !ScoreR = TextScoreRec.Text
                !ScoreV = TextScoreVis.Text
            End With
            ' ScoreR and ScoreV, set just above, record the boxes after this action, so each row
            ' carries the running score. When the live view is open, it receives the completed
            ' row.
            If VueEnDirect Then
                ViewLive.AddAction(DetAction)
            End If
            Erreur = False
        Catch ex As Exception
            ' Any exception, such as memoJprec being Nothing when a player action is reached, is
            ' logged with its stack trace and reported to the caller through the True return.
            FonctionsFeuille.traiterreur(False, "Erreur lecture action feuille  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
            Erreur = True
        End Try
        Return Erreur
    End Function

    ''' <summary>
    ''' Toggles the time-adjustment mode, which TextTemps shows through its colours. Turning it on
    ''' creates a fresh System.Timers.Timer whose first Elapsed turns the mode off again; turning it
    ''' off by hand only disables the current timer.
    ''' </summary>
    Private Sub TextTemps_DoubleClick(sender As Object, e As EventArgs) Handles TextTemps.DoubleClick
        Try
            If Regle_Temps Then
                TextTemps.BackColor = Color.White
                TextTemps.ForeColor = Color.Black
                Regle_Temps = False
                Timer_RegleTemps.Enabled = False
            Else
                TextTemps.BackColor = Color.LightSalmon
                TextTemps.ForeColor = Color.Red
                Regle_Temps = True
                ' 10000 ms: the mode lapses ten seconds after being armed unless it is
                ' double-clicked off sooner.
                Timer_RegleTemps = New System.Timers.Timer(10000)
                AddHandler Timer_RegleTemps.Elapsed, AddressOf TimerRegleTemps_Tick
                Timer_RegleTemps.Enabled = True
            End If
        Catch ex As Exception
            FonctionsFeuille.traiterreur(False, "Erreur TextTemps_DoubleClick " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    ''' <summary>
    ''' Elapsed is raised on a thread-pool thread, so the reset is marshalled to the UI thread
    ''' through Invoke before it touches TextTemps. Invoke waits until the reset has run.
    ''' </summary>
    Private Sub TimerRegleTemps_Tick(sender As Object, e As EventArgs)
        If TextTemps.InvokeRequired Then
            TextTemps.Invoke(New Timer_RegleTempsDelegate(AddressOf TimerRegleTemps))
            Exit Sub
        End If
        TimerRegleTemps()
    End Sub

    ''' <summary>
    ''' Restores TextTemps and Regle_Temps and disables the timer. AutoReset is on by default, so
    ''' disabling it here makes it fire once per arming.
    ''' </summary>
    Public Sub TimerRegleTemps()
        Try
            TextTemps.BackColor = Color.White
            TextTemps.ForeColor = Color.Black
            Regle_Temps = False
            Timer_RegleTemps.Enabled = False
        Catch ex As Exception
            FonctionsFeuille.traiterreur(False, "Erreur TimerRegleTemps  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the action on the grid's context-menu row, but only while the match clock is
    ''' stopped. The DataRow is found through Rows.Find, which searches the table's primary key for
    ''' the ID read from Col_ID.
    ''' </summary>
    Private Sub AnnulationAction_Click(sender As Object, e As EventArgs) Handles AnnulationAction.Click
        If Not TimerMatch.Enabled Then
            Dim IdAction As Integer = CInt(DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value)
            Dim RowAction As DataRow = DataSetAction.Tables(0).Rows.Find(IdAction)
            ' The cancellation is stamped one millisecond after the original's real time, so it
            ' always comes strictly after the action it cancels.
            AnnulAction(RowAction, CDate(RowAction("TempsReel")).AddMilliseconds(1), MenuActionRow)
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Re-targets the selected action while the clock is stopped. Rows already cancelled and chrono
    ''' start/stop (10, 11) are refused and ActionSupp is cleared. Team timeouts swap team in place.
    ''' Any other action leaves ActionSupp and RowActionSupp set and shows TextBoxSup.
    ''' </summary>
    Private Sub RemplacementJoueur_Click(sender As Object, e As EventArgs) Handles RemplacementJoueur.Click
        If Not TimerMatch.Enabled Then
            Try
                Dim IdAction As Integer = CInt(DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value)
                ActionSupp = DataSetAction.Tables(0).Rows.Find(IdAction)
                ' Or evaluates every operand. If the ID is not in the table, Find returns Nothing
                ' and the indexing throws into the Catch.
                If ActionSupp("Supp") Or ActionSupp("CodeAction") = 10 Or ActionSupp("CodeAction") = 11 Then
                    ActionSupp = Nothing
                    Exit Sub
                End If
                ' A timeout changes side by rewriting the code and descriptions directly: 7
                ' becomes 8 with only Des_Act_V filled. The Exit Sub stops the test for 8 below
                ' from swapping it straight back.
                If ActionSupp("CodeAction") = 7 Then
                    ActionSupp("CodeAction") = 8
                    ActionSupp("Des_Act_R") = ""
                    ActionSupp("Des_Act_V") = "Temps Mort d'Equipe Visiteur"
                    Exit Sub
                End If
                If ActionSupp("CodeAction") = 8 Then
                    ActionSupp("CodeAction") = 7
                    ActionSupp("Des_Act_V") = ""
                    ActionSupp("Des_Act_R") = "Temps Mort d'Equipe Recevant"
                    Exit Sub
                End If
                RowActionSupp = MenuActionRow
                TextBoxSup.Visible = True
            Catch ex As Exception
                FonctionsFeuille.traiterreur(False, "Remplacement Joueur Action Table  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
            End Try
        End If
    End Sub

End Class
