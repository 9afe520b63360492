' Drives the table sheet's match clock, its time-out and break clocks, and the player action
' buttons. Action buttons work on the player control held in memoJprec: they log an action code
' through Add_Action and usually clear the selection. The suspension buttons also set the mn1–mn3
' markers, start a suspension with Tps2mnInit and AddTempo2Mn, and swap players through
' PermutteJoueurs. Three timers tick about once a second and correct their own drift from
' Environment.TickCount stamps. The match tick advances TempsMatch, closes periods, adds playing
' time and counts down the suspension times that Init_Liste2Mn puts on screen.
Imports System.Timers
Partial Public Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

    ' cliclk sur bouton fin de 2 min
    Private Sub Button2mn_Click(sender As System.Object, e As System.EventArgs) Handles Button2mn.Click
        ' Any exception in this handler is swallowed, so a failed suspension leaves the markers in
        ' whatever state they reached.
        Try
            If IsNothing(memoJprec) Then
                Return
            End If
            ' Rec is true only when the control name starts with "J". Other controls skip the mn2
            ' step: once mn1 is shown, they go straight to the mn3 marker.
            Dim Rec As Boolean = (memoJprec.Name.Trim.Substring(0, 1).ToUpper = "J")
            ' First suspension: show mn1, start the timer, log code 2, swap the player out and
            ' drop the selection.
            If Not memoJprec.mn1.Visible Then
                memoJprec.mn1.Visible = True
                memoJprec.Tps2mnInit(FeuilleTable)
                AddTempo2Mn(memoJprec, False)
                Add_Action(memoJprec, 2)
                PermutteJoueurs(memoJprec, Nothing)
                memoJprec.RefreshAff()
                memoJprec = Nothing
            Else
                If Not memoJprec.mn2.Visible And Rec Then
                    memoJprec.mn2.Visible = True
                    memoJprec.Tps2mnInit(FeuilleTable)
                    AddTempo2Mn(memoJprec, False)
                    Add_Action(memoJprec, 2)
                    PermutteJoueurs(memoJprec, Nothing)
                    memoJprec.RefreshAff()
                    memoJprec = Nothing
                Else
                    ' Third suspension: cyan mn3, control disabled and EnJeu cleared, so
                    ' AddTempsJeu stops adding playing time. If mn3 is already visible, nothing
                    ' runs and memoJprec stays selected.
                    If Not memoJprec.mn3.Visible Then
                        memoJprec.mn3.Visible = True
                        memoJprec.mn3.BackColor = Color.Cyan

                        memoJprec.Tps2mnInit(FeuilleTable)
                        memoJprec.Enabled = False
                        AddTempo2Mn(memoJprec, False)
                        Add_Action(memoJprec, 2)
                        PermutteJoueurs(memoJprec, Nothing)
                        memoJprec.Joueur.EnJeu = False
                        memoJprec.RefreshAff()
                        memoJprec = Nothing
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Disqualification: red mn3 marker, AddTempo2Mn with True and action code 3. If mn3 is already
    ''' shown, the display is only refreshed and the selection dropped.
    ''' </summary>
    Private Sub ButtonDi_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDi.Click
        Try
            If IsNothing(memoJprec) Then
                Return
            End If
            If Not memoJprec.mn3.Visible Then
                memoJprec.mn3.BackColor = Color.Red
                memoJprec.mn3.Visible = True
                memoJprec.Tps2mnInit(FeuilleTable)
                memoJprec.Enabled = False
                AddTempo2Mn(memoJprec, True)
                Add_Action(memoJprec, 3)
                PermutteJoueurs(memoJprec, Nothing)
                memoJprec.Joueur.EnJeu = False
                memoJprec.RefreshAff()
                memoJprec = Nothing
            Else
                memoJprec.RefreshAff()
                memoJprec = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as ButtonDi but with a dark-blue marker and code 13, and without a Try block. When mn3
    ''' is already shown, the selection is kept.
    ''' </summary>
    Private Sub ButtonDir_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDiR.Click
        If IsNothing(memoJprec) Then
            Return
        End If
        If Not memoJprec.mn3.Visible Then
            memoJprec.mn3.BackColor = Color.DarkBlue
            memoJprec.mn3.Visible = True
            memoJprec.Tps2mnInit(FeuilleTable)
            memoJprec.Enabled = False
            AddTempo2Mn(memoJprec, True)
            Add_Action(memoJprec, 13)
            PermutteJoueurs(memoJprec, Nothing)
            memoJprec.Joueur.EnJeu = False
            memoJprec.RefreshAff()
            memoJprec = Nothing
        End If
    End Sub
    Private Sub ButtonBut_Click(sender As System.Object, e As System.EventArgs) Handles ButtonBut.Click
        If IsNothing(memoJprec) Then
            Return
        End If
        ' A goal is counted and logged as code 4 only for names starting "JR" or "JV". Any other
        ' selection is cleared with nothing recorded.
        If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
            If memoJprec.Name.Substring(0, 2).ToUpper = "JR" Then
                memoJprec.AddBut()
                Add_Action(memoJprec, 4)
            End If
            If memoJprec.Name.Substring(0, 2).ToUpper = "JV" Then
                memoJprec.AddBut()
                Add_Action(memoJprec, 4)
            End If
        End If
        memoJprec.RazSel()
        memoJprec = Nothing
    End Sub
    Private Sub Button7m_Click(sender As System.Object, e As System.EventArgs) Handles Button7m.Click
        If IsNothing(memoJprec) Then
            Return
        End If
        ' Unlike ButtonBut, there is no single-letter "J" test first. The two-letter prefix alone
        ' decides whether AddBut7m runs and code 5 is logged.
        If memoJprec.Name.Substring(0, 2).ToUpper = "JR" Then
            memoJprec.AddBut7m()
            Add_Action(memoJprec, 5)
        End If
        If memoJprec.Name.Substring(0, 2).ToUpper = "JV" Then
            memoJprec.AddBut7m()
            Add_Action(memoJprec, 5)
        End If
        memoJprec.RazSel()
        memoJprec = Nothing
    End Sub
    Private Sub ButtonTir_Click(sender As System.Object, e As System.EventArgs) Handles ButtonTir.Click
        If IsNothing(memoJprec) Then
            Return
        End If
        ' Shot (code 6) and, below, save (code 9) are only logged for "J" controls, but the
        ' selection is cleared in every case.
        If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
            Add_Action(memoJprec, 6)
        End If
        memoJprec.RazSel()
        memoJprec = Nothing
    End Sub

    Private Sub ButtonArret_Click(sender As System.Object, e As System.EventArgs) Handles ButtonArret.Click
        If IsNothing(memoJprec) Then
            Return
        End If
        If memoJprec.Name.Substring(0, 1).ToUpper = "J" Then
            Add_Action(memoJprec, 9)
        End If
        memoJprec.RazSel()
        memoJprec = Nothing
    End Sub

    ''' <summary>
    ''' Shows the modal MsgBox_Poursuite and returns its Reponse. If showing the dialog throws, the
    ''' result is MsgBoxResult.Ignore.
    ''' </summary>
    Private Function MsgBox_Poursuite_Commotion(Question As String) As MsgBoxResult
        Dim Frm As MsgBox_Poursuite

        Frm = New MsgBox_Poursuite(Question)
        Try
            Frm.ShowDialog()
            MsgBox_Poursuite_Commotion = Frm.Reponse
        Catch ex As Exception
            MsgBox_Poursuite_Commotion = MsgBoxResult.Ignore
        End Try

    End Function

    Private Sub ButtonMedical_Click(sender As System.Object, e As System.EventArgs) Handles ButtonMedical.Click
        If IsNothing(memoJprec) Then
            Return
        End If
        ' Code 19 is logged for any selected control, whatever its name.
        Add_Action(memoJprec, 19)


        memoJprec.RazSel()
        memoJprec = Nothing
    End Sub

    Private Sub ButtonStart_Click(sender As System.Object, e As System.EventArgs) Handles ButtonStart.Click

        Dim TmpsReg As Integer

        ' Stopping keeps the unused part of the current second. For example, last tick at 50000 ms
        ' and now 50300 gives an interval of 700, so START resumes 700 ms later instead of
        ' restarting a full second. The interval never drops below 1.
        If TimerMatch.Enabled Then
            TimerMatch.Enabled = False
            If 1000 + MemoTpsMatch - Environment.TickCount > 0 Then
                TimerMatch.Interval = 1000 + MemoTpsMatch - Environment.TickCount
            Else
                TimerMatch.Interval = 1
            End If
            ButtonStart.Text = "START"
            ButtonStart.BackColor = Color.Green
            ' memoJprec may be Nothing here: stop (11) and start (10) are logged against whatever
            ' control is selected, if any.
            Add_Action(memoJprec, 11)

            ' The break clock starts counting up from 00:00 while the match clock is stopped.
            MemoMiTemps = Environment.TickCount
            Timer_Mitemps.Enabled = True
            Timer_Mitemps.Start()
            Timer_Mitemps.Interval = 1000
            TextMiTemps.Text = Afftemps(0, False)
            TextMiTemps.Visible = True
        Else
            ' Regulation time in seconds. For example, 2 periods of 30 minutes gives 3600, and the
            ' clock will not restart once TempsMatch reaches it.
            TmpsReg = FeuilleTable.conclusion.champ.Param.NB_periodes * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
            TextMiTemps.Visible = False
            If FeuilleTable.DataReel.TempsMatch < TmpsReg Then
                TimerMatch.Enabled = True

                ' The stamp is set back by 1000 − Interval. At the first tick, Tps − MemoTpsMatch
                ' − 1000 is then close to zero, so the resumed partial second does not disturb
                ' OffsetTpsMatch.
                MemoTpsMatch = CLng(Environment.TickCount + TimerMatch.Interval - 1000)
                ButtonStart.Text = "STOP"
                ButtonStart.BackColor = Color.Red
                Add_Action(memoJprec, 10)
                Timer_Mitemps.Enabled = False
                Timer_Mitemps.Stop()
                TextMiTemps.Visible = False
                ' Stopping the break clock resets its stamp the same way and zeroes its count for
                ' the next break.
                MemoMiTemps = CLng(Environment.TickCount + Timer_Mitemps.Interval - 1000)
                Tps_MiTEmps = 0
            Else
                MsgBox("Temps réglementaire écoulé ,  la feuille de table ne prend pas en compte les prolongations")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both suspension displays from Lst2Mn_en_cours, treating index 0 as the next return.
    ''' Times are Rentree2Mn minus TempsMatch, in seconds.
    ''' </summary>
    Private Sub Init_Liste2Mn()

        Tps2mnVis.Text = ""
        Tps2mnRec.Text = ""
        Tps_2Mn_Rec = 0
        Tps_2Mn_Vis = 0
        JoueurSuspRec.Text = ""
        JoueurSuspVis.Text = ""
        Tps2mnVis.Visible = False
        Tps2mnRec.Visible = False
        JoueurSuspRec.Visible = False
        JoueurSuspVis.Visible = False
        If Lst2Mn_en_cours.Count <> 0 Then
            ' The head entry's return time has passed: hide its timer and remove it by shifting
            ' the array left one place. If it was the only entry, the array becomes empty.
            If Lst2Mn_en_cours(0).Rentree2Mn <= FeuilleTable.DataReel.TempsMatch Then
                Lst2Mn_en_cours(0).Tps2mn.Text = ""
                Lst2Mn_en_cours(0).Tps2mn.Visible = False
                If Lst2Mn_en_cours.Count = 1 Then
                    Lst2Mn_en_cours(0).Tps2mn.Text = ""
                    Lst2Mn_en_cours(0).Tps2mn.Visible = False
                    ReDim Lst2Mn_en_cours(-1)
                    Return
                End If

                For i As Integer = 0 To Lst2Mn_en_cours.Count - 2
                    Lst2Mn_en_cours(i) = Lst2Mn_en_cours(i + 1)
                Next
                ReDim Preserve Lst2Mn_en_cours(Lst2Mn_en_cours.Count - 2)
            End If

            ' The second character of the name picks the side: "R" fills the home display and "V"
            ' the visitor one. For example, Rentree2Mn 720 at TempsMatch 600 shows "02:00".
            If (Lst2Mn_en_cours(0).Name.Substring(1, 1).ToUpper = "R") Then
                JoueurSuspRec.Text = Lst2Mn_en_cours(0).DesJou()
                Tps_2Mn_Rec = Lst2Mn_en_cours(0).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
                Tps2mnRec.Text = Afftemps(Tps_2Mn_Rec, False)
                Tps2mnRec.Visible = True
                JoueurSuspRec.Visible = True
            End If
            If (Lst2Mn_en_cours(0).Name.Substring(1, 1).ToUpper = "V") Then
                JoueurSuspVis.Text = Lst2Mn_en_cours(0).DesJou()
                Tps_2Mn_Vis = Lst2Mn_en_cours(0).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
                Tps2mnVis.Text = Afftemps(Tps_2Mn_Vis, False)
                Tps2mnVis.Visible = True
                JoueurSuspVis.Visible = True
            End If
            ' A second entry returning at the same second is shown too. It fills the other side,
            ' or overwrites the same side if both are from one team.
            If Lst2Mn_en_cours.Count > 1 AndAlso Lst2Mn_en_cours(0).Rentree2Mn = Lst2Mn_en_cours(1).Rentree2Mn Then
                If (Lst2Mn_en_cours(1).Name.Substring(1, 1).ToUpper = "R") Then
                    JoueurSuspRec.Text = Lst2Mn_en_cours(1).DesJou()
                    Tps_2Mn_Rec = Lst2Mn_en_cours(1).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
                    Tps2mnRec.Text = Afftemps(Tps_2Mn_Rec, False)
                    Tps2mnRec.Visible = True
                    JoueurSuspRec.Visible = True
                End If
                If (Lst2Mn_en_cours(1).Name.Substring(1, 1).ToUpper = "V") Then
                    JoueurSuspVis.Text = Lst2Mn_en_cours(1).DesJou()
                    Tps_2Mn_Vis = Lst2Mn_en_cours(1).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
                    Tps2mnVis.Text = Afftemps(Tps_2Mn_Vis, False)
                    Tps2mnVis.Visible = True
                    JoueurSuspVis.Visible = True
                End If
            End If
            ' If neither side has time left, call again to drop the next expired entry. Each call
            ' removes at most one entry.
            If Tps_2Mn_Rec <= 0 And Tps_2Mn_Vis <= 0 Then Init_Liste2Mn()
        End If
    End Sub

    Private Sub AffTempsChrono()
        Dim TpsDeb As Integer
        Try
            ' Start of the current period in seconds, clamped to 0 when periode is 0.
            TpsDeb = (FeuilleTable.DataReel.periode - 1) * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
            If TpsDeb < 0 Then TpsDeb = 0
            ' Example with 30-minute periods, period 2 and TempsMatch 2000: counting up shows
            ' 03:20 (2000 − 1800). Counting down shows 26:40 (1800 − 200).
            If FeuilleTable.conclusion.champ.Param.ChronoUp Then
                TextTemps.Text = Afftemps(FeuilleTable.DataReel.TempsMatch - TpsDeb, False)
            Else
                TextTemps.Text = Afftemps(FeuilleTable.conclusion.champ.Param.Duree_periode * 60 - FeuilleTable.DataReel.TempsMatch + TpsDeb, False)
            End If

            LabPeriode.Text = "Per: " & CStr(FeuilleTable.DataReel.periode)
            LabPeriode.Refresh()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub AddTempsJeu()
        ' Called once per match second, so TpsJeu counts the seconds each player had EnJeu set, on
        ' both teams.
        For Each J1 As selrivan.jou In FeuilleTable.joueurs_rec.listeJou
            If J1.EnJeu Then J1.TpsJeu += 1

        Next
        For Each J1 As selrivan.jou In FeuilleTable.joueurs_vis.listeJou
            If J1.EnJeu Then J1.TpsJeu += 1
        Next
    End Sub

    Private Sub IntervalleTempo()
        Try
            Dim Tps As Long
            Tps = Environment.TickCount
            FeuilleTable.DataReel.TempsMatch += 1
            ' Drift correction: OffsetTpsMatch adds up how late each tick came, and the next
            ' interval is shortened by that amount. For example, a tick 1030 ms after the previous
            ' one gives offset 30 and a next interval of 970.
            OffsetTpsMatch += Tps - MemoTpsMatch - 1000
            ' The clamp keeps the interval between 100 and 1900 ms, whatever the lateness.
            If OffsetTpsMatch > 900 Then OffsetTpsMatch = 900
            If OffsetTpsMatch < -900 Then OffsetTpsMatch = -900
            MemoTpsMatch = Tps
            TimerMatch.Interval = 1000 - OffsetTpsMatch

            Dim TmpsReg As Integer
            ' End of the current period in seconds. When reached, the clock stops and waits for
            ' START.
            TmpsReg = FeuilleTable.DataReel.periode * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
            If FeuilleTable.DataReel.TempsMatch >= TmpsReg Then
                TimerMatch.Enabled = False
                ButtonStart.Text = "START"
                ButtonStart.BackColor = Color.Green
                ' Period scores are stored at index periode − 1 only if the arrays are long
                ' enough. Both are parsed from the score text boxes.
                If FeuilleTable.sc_per_rec.Count >= FeuilleTable.DataReel.periode Then
                    FeuilleTable.sc_per_rec(FeuilleTable.DataReel.periode - 1) = CInt(TextScoreRec.Text)
                    FeuilleTable.sc_per_vis(FeuilleTable.DataReel.periode - 1) = CInt(TextScoreVis.Text)
                End If

                ' Before the last period, move to the next one and start the break clock. After
                ' the last period, the clock simply stays stopped.
                If FeuilleTable.DataReel.periode < FeuilleTable.conclusion.champ.Param.NB_periodes Then
                    FeuilleTable.DataReel.periode += 1
                    MemoMiTemps = Environment.TickCount
                    Timer_Mitemps.Enabled = True
                    Timer_Mitemps.Start()
                    Tps_MiTEmps = 0
                    TextMiTemps.Visible = True
                End If
            End If

            AffTempsChrono()
            AddTempsJeu()
            ' The suspension countdowns and the Lst2Mn_en_cours rebuild run under the list's
            ' SyncRoot.
            SyncLock Lst2Mn_en_cours.SyncRoot
                If Tps_2Mn_Rec > 0 Then
                    Tps_2Mn_Rec -= 1
                    ' When the home countdown hits 0, the list is rebuilt and the sub returns. The
                    ' visitor countdown is skipped this second, and Init_Liste2Mn recomputes both
                    ' displays from Rentree2Mn.
                    If Tps_2Mn_Rec = 0 Then
                        Init_Liste2Mn()
                        Exit Sub
                    Else
                        Tps2mnRec.Text = Afftemps(Tps_2Mn_Rec, False)
                    End If
                End If

                If Tps_2Mn_Vis > 0 Then
                    Tps_2Mn_Vis -= 1
                    If Tps_2Mn_Vis = 0 Then
                        Init_Liste2Mn()
                    Else
                        Tps2mnVis.Text = Afftemps(Tps_2Mn_Vis, False)
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            ' Any failure stops the match clock before the error is reported, so it does not fire
            ' again on bad state.
            TimerMatch.Enabled = False
            traiterreur(False, "Erreur Intervalle Tempo -Table " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

    End Sub

    Private Sub TimerMatch_Tick()
        If TextTemps.InvokeRequired Then
            ' IntervalleTempo updates controls, so a tick raised off the UI thread is marshalled
            ' to the thread that owns TextTemps.
            TextTemps.Invoke(New TempoDelegate(AddressOf IntervalleTempo))
        Else
            IntervalleTempo()
        End If
    End Sub
    Public Sub IntervalleTout()
        Try
            Dim Tps As Long
            Tps = Environment.TickCount
            ' Same drift correction as the match clock, using MemoTOut, which the time-out buttons
            ' stamp when the countdown starts.
            OffsetTOut += Tps - MemoTOut - 1000
            If OffsetTOut > 900 Then OffsetTOut = 900
            If OffsetTOut < -900 Then OffsetTOut = -900
            MemoTOut = Tps
            TimerTOut.Interval = 1000 - OffsetTOut

            ' Counts the time-out down one second and shows it as two digits. At 0, RazTTO stops
            ' the timer and restores the team buttons.
            FeuilleTable.DataReel.DureeTimeOut -= 1
            TextTTO.Text = Format(FeuilleTable.DataReel.DureeTimeOut, "00")
            If FeuilleTable.DataReel.DureeTimeOut = 0 Then
                RazTTO()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur Intervalle Tempo -Table " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Sub TimerTout_Tick(sender As System.Object, e As System.EventArgs)
        If TextTTO.InvokeRequired Then
            TextTTO.Invoke(New TempoToutDelegate(AddressOf IntervalleTout))
        Else
            IntervalleTout()
        End If

    End Sub

    Public Sub IntervalleMiTemps()
        Try
            Dim Tps As Long
            Tps = Environment.TickCount
            ' Same drift correction for the break clock. The count only advances while TextMiTemps
            ' is shown.
            OffsetMiTemps += Tps - MemoMiTemps - 1000
            If OffsetMiTemps > 900 Then OffsetMiTemps = 900
            If OffsetMiTemps < -900 Then OffsetMiTemps = -900
            MemoMiTemps = Tps
            Timer_Mitemps.Interval = 1000 - OffsetMiTemps

            If TextMiTemps.Visible Then
                Tps_MiTEmps += 1
                TextMiTemps.Text = Afftemps(Tps_MiTEmps, False)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur Tempo MiTemps " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try


    End Sub
    Private Sub TimerMiTemps_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextMiTemps.InvokeRequired Then
            TextMiTemps.Invoke(New TempoMiTempsDelegate(AddressOf IntervalleMiTemps))
        Else
            IntervalleMiTemps()
        End If
    End Sub

    ''' <summary>
    ''' The value is treated as seconds: \ 60 gives minutes and Mod 60 gives seconds. For example,
    ''' 125 gives "02:05".
    ''' </summary>
    Private Function Afftemps(ByVal DureeMs As Integer, Optional ByVal AffPer As Boolean = True) As String
        Dim TpsPeriode As Integer
        Try


            ' With AffPer, the start of the current period is subtracted and the period number is
            ' appended. For example, 1900 in period 2 of 30 minutes gives "01:40 (2)".
            If AffPer Then
                TpsPeriode = (FeuilleTable.DataReel.periode - 1) * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
                If TpsPeriode < 0 Then TpsPeriode = 0
                DureeMs -= TpsPeriode
                Return Format(DureeMs \ 60, "00") & ":" & Format(DureeMs Mod 60, "00") & " (" & CStr(FeuilleTable.DataReel.periode) & ")"
            Else
                Return Format(DureeMs \ 60, "00") & ":" & Format(DureeMs Mod 60, "00")
            End If

        Catch ex As Exception
            ' A formatting failure returns an empty string instead of throwing.
            Afftemps = ""
        End Try
    End Function

    Private Sub Button_TMA_Click(sender As System.Object, e As System.EventArgs) Handles Button_TMA.Click
        Try

            ' Only one time-out can run at a time. Further clicks are ignored while TimerTOut is
            ' enabled.
            If TimerTOut.Enabled Then Return
            If TimerMatch.Enabled Then
                TimerMatch.Enabled = False
                ' Pauses the match exactly like STOP, keeping the remaining part of the current
                ' second. The match does not restart when the time-out ends.
                TimerMatch.Interval = Math.Max(1, 1000 + MemoTpsMatch - Environment.TickCount)
                ButtonStart.Text = "START"
                ButtonStart.BackColor = Color.Green
            End If
            ' The countdown is loaded from Duree_TTO and then counted down by IntervalleTout.
            FeuilleTable.DataReel.InitTTO(FeuilleTable.conclusion.champ.Param.Duree_TTO)
            TextTTO.Visible = True
            TextTTO.ForeColor = Color.Red
            MemoTOut = Environment.TickCount
            TimerTOut.Enabled = True
            Button_TMA.BackColor = Color.LightCoral
            ' RazTTO re-enables only ButtonTTOR and ButtonTTOV, so this button stays disabled
            ' after its time-out ends.
            Button_TMA.Enabled = False
            Add_Action(memoJprec, 12)
        Catch ex As Exception
            traiterreur(False, "Erreur ButtonTMA_Click " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Sub ButtonTTOR_Click(sender As System.Object, e As System.EventArgs) Handles ButtonTTOR.Click
        Try

            If TimerTOut.Enabled Then Return
            If TimerMatch.Enabled Then
                TimerMatch.Enabled = False
                TimerMatch.Interval = Math.Max(1, 1000 + MemoTpsMatch - Environment.TickCount)
                ButtonStart.Text = "START"
                ButtonStart.BackColor = Color.Green
            End If
            FeuilleTable.DataReel.InitTTO(FeuilleTable.conclusion.champ.Param.Duree_TTO)
            TextTTO.Visible = True
            ' The label text is added to 1 as a number, so it keeps a running count of home
            ' time-outs.
            Nb_TTOR.Text += 1
            Nb_TTOR.Visible = True
            TextTTO.ForeColor = Color.Red
            MemoTOut = Environment.TickCount()
            TimerTOut.Enabled = True
            ButtonTTOR.BackColor = Color.LightCoral
            ButtonTTOR.Enabled = False
            Add_Action(memoJprec, 7)
        Catch ex As Exception
            traiterreur(False, "Erreur ButtonTTOR_Click " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Sub ButtonTTOV_Click(sender As System.Object, e As System.EventArgs) Handles ButtonTTOV.Click
        Try

            If TimerTOut.Enabled Then Return
            If TimerMatch.Enabled Then
                TimerMatch.Enabled = False
                TimerMatch.Interval = Math.Max(1, 1000 + MemoTpsMatch - Environment.TickCount)
                ButtonStart.Text = "START"
                ButtonStart.BackColor = Color.Green
            End If
            FeuilleTable.DataReel.InitTTO(FeuilleTable.conclusion.champ.Param.Duree_TTO)
            TextTTO.Visible = True
            ' Same running count for visitor time-outs, logged as code 8.
            Nb_TTOV.Text += 1
            Nb_TTOV.Visible = True
            TextTTO.ForeColor = Color.Red
            MemoTOut = Environment.TickCount()
            TimerTOut.Enabled = True
            ButtonTTOV.BackColor = Color.LightCoral
            ButtonTTOV.Enabled = False
            Add_Action(memoJprec, 8)
        Catch ex As Exception
            traiterreur(False, "Erreur ButtonTTOV_Click " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    ''' <summary>
    ''' Ends any time-out: zeroes the duration, hides the display, stops TimerTOut and makes both
    ''' team time-out buttons available again.
    ''' </summary>
    Private Sub RazTTO()
        FeuilleTable.DataReel.DureeTimeOut = 0
        TextTTO.Visible = False
        TextTTO.ForeColor = Color.Black
        TimerTOut.Enabled = False
        ButtonTTOR.BackColor = Color.LightGreen
        ButtonTTOV.BackColor = Color.LightGreen
        ButtonTTOR.Enabled = True
        ButtonTTOV.Enabled = True
    End Sub

End Class
