' Runs the match clock, the timeout countdown and the break counter between periods for the
' table-sheet form, and keeps the two-minute suspension display in step with the match time. Each
' timer tick handler moves onto the control's thread with Invoke and calls an Intervalle routine.
' That routine measures the real gap since the last tick with Environment.TickCount and adjusts
' the timer Interval to keep ticks close to one second. The match tick advances TempsMatch,
' credits playing time, closes a period when its cumulative end is reached and counts down
' suspensions, rebuilding the display through Init_Liste2Mn when one ends. The timeout buttons
' stop the match clock and start the timeout countdown, which RazTTO ends.
Imports System.Threading
Partial Public Class Form_FeuilleTableBeach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the suspension display from Lst2Mn_en_cours, treating entry 0 as the next to
    ''' expire. The team is read from the second character of the entry's Name: R fills the home
    ''' (Rec) fields and V fills the visitor fields.
    ''' </summary>
    Private Sub Init_Liste2Mn()
        'initialise la liste des joueurs en situation de 2Mn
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

        ' An empty list leaves all four fields hidden and both remaining times at zero.
        If Lst2Mn_en_cours.Count = 0 Then Exit Sub  'Liste vide pas de traitement
        ' Only the head entry is tested here, so one call removes at most one expired entry; the
        ' call at the end of the method handles the next one.
        If Lst2Mn_en_cours(0).Rentree2Mn <= FeuilleTable.DataReel.TempsMatch Then 'temps de 2Mn écoulé suppression de liste
            'suppression de la liste des joueurs suspendus
            Lst2Mn_en_cours(0).Tps2mn.Text = ""
            Lst2Mn_en_cours(0).Tps2mn.Visible = False
            If Lst2Mn_en_cours.Count = 1 Then
                Lst2Mn_en_cours(0).Tps2mn.Text = ""
                Lst2Mn_en_cours(0).Tps2mn.Visible = False
                ' ReDim to -1 leaves an empty array, so Count is 0 on the next call.
                ReDim Lst2Mn_en_cours(-1)
                Exit Sub
            End If
            ' Shifts each entry down one place, then ReDim Preserve drops the last slot, which
            ' removes the head and keeps the order. With 3 entries, i runs 0 to 1 and the array
            ' shrinks to indices 0..1.
            For i = 0 To (Lst2Mn_en_cours.Count - 2)
                Lst2Mn_en_cours(i) = Lst2Mn_en_cours(i + 1)
            Next
            ReDim Preserve Lst2Mn_en_cours(Lst2Mn_en_cours.Count - 2)
        End If

        ' The remaining time is the return second minus the current match second. For example,
        ' Rentree2Mn 250 with TempsMatch 190 gives 60, which is shown as 01:00.
        If Lst2Mn_en_cours(0).Name.Substring(1, 1).ToUpper = "R" Then
            JoueurSuspRec.Text = Lst2Mn_en_cours(0).DesJou
            Tps_2Mn_Rec = Lst2Mn_en_cours(0).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
            Tps2mnRec.Text = Afftemps(Tps_2Mn_Rec, False)
            Tps2mnRec.Visible = True
            JoueurSuspRec.Visible = True
        End If

        If Lst2Mn_en_cours(0).Name.Substring(1, 1).ToUpper = "V" Then
            JoueurSuspVis.Text = Lst2Mn_en_cours(0).DesJou
            Tps_2Mn_Vis = Lst2Mn_en_cours(0).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
            Tps2mnVis.Text = Afftemps(Tps_2Mn_Vis, False)
            Tps2mnVis.Visible = True
            JoueurSuspVis.Visible = True
        End If

        'Test boutton suivant
        If Lst2Mn_en_cours.Count > 1 Then
            ' Two suspensions ending on the same second are shown together when they belong to
            ' different teams. If both belong to the same team, the second entry overwrites the
            ' first.
            If Lst2Mn_en_cours(0).Rentree2Mn = Lst2Mn_en_cours(1).Rentree2Mn Then
                If Lst2Mn_en_cours(1).Name.Substring(1, 1).ToUpper = "R" Then
                    JoueurSuspRec.Text = Lst2Mn_en_cours(1).DesJou
                    Tps_2Mn_Rec = Lst2Mn_en_cours(1).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
                    Tps2mnRec.Text = Afftemps(Tps_2Mn_Rec, False)
                    Tps2mnRec.Visible = True
                    JoueurSuspRec.Visible = True
                End If
                If Lst2Mn_en_cours(1).Name.Substring(1, 1).ToUpper = "V" Then
                    JoueurSuspVis.Text = Lst2Mn_en_cours(1).DesJou
                    Tps_2Mn_Vis = Lst2Mn_en_cours(1).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
                    Tps2mnVis.Text = Afftemps(Tps_2Mn_Vis, False)
                    Tps2mnVis.Visible = True
                    JoueurSuspVis.Visible = True
                End If
            End If
        End If
        ' When neither team has a positive remaining time, the method calls itself so that a
        ' further expired head entry is also removed and the display is rebuilt.
        If Tps_2Mn_Rec <= 0 And Tps_2Mn_Vis <= 0 Then Init_Liste2Mn() 'si 2 joueurs run et vis on décale

    End Sub

    Private Sub IntervalleTempo()
        'Affichage du chrono

        Try
            ' Drift correction: OffsetTpsMatch accumulates how far each gap strayed from 1000 ms,
            ' and the next Interval is shortened by that amount. A tick arriving 1030 ms after the
            ' previous one adds 30, so the Interval becomes 970. The ±900 clamp keeps the Interval
            ' between 100 and 1900.
            Dim memo As Long = Environment.TickCount
            FeuilleTable.DataReel.TempsMatch += 1
            OffsetTpsMatch += (memo - MemoTpsMatch - 1000)
            If OffsetTpsMatch > 900 Then OffsetTpsMatch = 900
            If OffsetTpsMatch < -900 Then OffsetTpsMatch = -900
            MemoTpsMatch = memo
            TimerMatch.Interval = 1000 - OffsetTpsMatch

            ' Periods are cumulative in match seconds. With 10-minute periods, period 2 ends when
            ' TempsMatch reaches 2*10*60 = 1200.
            Dim DureeMaxPeriode As Integer = FeuilleTable.DataReel.periode * FeuilleTable.conclusion.champ.Param.Duree_periode * 60

            If FeuilleTable.DataReel.TempsMatch >= DureeMaxPeriode Then
                TimerMatch.Enabled = False
                ButtonStart.Text = "START"
                ButtonStart.BackColor = System.Drawing.Color.Green
                ' The score at the end of a period is recorded only when the per-period arrays
                ' have a slot for it.
                If FeuilleTable.sc_per_rec.Count >= FeuilleTable.DataReel.periode Then
                    FeuilleTable.sc_per_rec(FeuilleTable.DataReel.periode - 1) = CInt(TextScoreRec.Text)
                    FeuilleTable.sc_per_vis(FeuilleTable.DataReel.periode - 1) = CInt(TextScoreVis.Text)
                End If
                ' After the last period, the clock stays stopped and the period number stays the
                ' same. Otherwise the break counter restarts from zero, and MemoMiTemps is set so
                ' its first drift measurement starts from now.
                If FeuilleTable.DataReel.periode < FeuilleTable.conclusion.champ.Param.NB_periodes Then
                    FeuilleTable.DataReel.periode += 1
                    MemoMiTemps = Environment.TickCount
                    Timer_Mitemps.Enabled = True
                    Timer_Mitemps.Start()
                    Tps_MiTEmps = 0
                    TextMiTemps.Visible = True
                End If
            End If
            ' The display is refreshed after any period change, so the new period starts at its
            ' own zero.
            Me.AffTempsChrono()
            AddTempsJeu()
            ' The suspension countdown runs under the list's SyncRoot lock, because Init_Liste2Mn
            ' resizes that array.
            SyncLock Lst2Mn_en_cours.SyncRoot
                If Tps_2Mn_Rec > 0 Then
                    Tps_2Mn_Rec -= 1
                    If Tps_2Mn_Rec = 0 Then
                        ' Exit Sub skips the visitor countdown for this tick, since the rebuild
                        ' has just recomputed both remaining times from TempsMatch.
                        Me.Init_Liste2Mn()
                        Exit Sub
                    Else
                        Tps2mnRec.Text = Afftemps(Tps_2Mn_Rec, False)
                    End If
                End If
                If Tps_2Mn_Vis > 0 Then
                    Tps_2Mn_Vis -= 1
                    If Tps_2Mn_Vis = 0 Then
                        Me.Init_Liste2Mn()
                    Else
                        Tps2mnVis.Text = Afftemps(Tps_2Mn_Vis, False)
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            ' The match clock is stopped on any error so the failing tick does not repeat every
            ' second.
            TimerMatch.Enabled = False
            traiterreur(False, "Erreur Intervalle Tempo -Table " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
    Private Sub TimerMatch_Tick()
        If Me.TextTemps.InvokeRequired Then
            ' Invoke runs the tick on the thread that owns TextTemps, because IntervalleTempo
            ' updates controls.
            Me.TextTemps.Invoke(New TempoDelegate(AddressOf IntervalleTempo))
        Else
            IntervalleTempo()
        End If
    End Sub
    ''' <summary>
    ''' Counts the timeout down one second per tick, using the same drift correction with OffsetTOut
    ''' and MemoTOut. The time is shown as two digits, and RazTTO is called when it reaches zero.
    ''' </summary>
    Public Sub IntervalleTout()
        'Affichage du chrono
        Try
            Dim memo As Long = Environment.TickCount
            OffsetTOut += (memo - MemoTOut - 1000)
            If OffsetTOut > 900 Then OffsetTOut = 900
            If OffsetTOut < -900 Then OffsetTOut = -900
            MemoTOut = memo
            TimerTOut.Interval = 1000 - OffsetTOut

            FeuilleTable.DataReel.DureeTimeOut -= 1

            TextTTO.Text = Format(FeuilleTable.DataReel.DureeTimeOut, "00")

            If FeuilleTable.DataReel.DureeTimeOut = 0 Then
                Me.RazTTO()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur Intervalle Tempo -Table " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
    Private Sub TimerTout_Tick(sender As Object, e As EventArgs)
        If Me.TextTTO.InvokeRequired Then
            ' Moves onto TextTTO's thread before touching the timeout display.
            Me.TextTTO.Invoke(New TempoToutDelegate(AddressOf IntervalleTout))
        Else
            IntervalleTout()
        End If
    End Sub
    ''' <summary>
    ''' Counts the break up one second per tick while TextMiTemps is visible. Nothing in this
    ''' routine stops Timer_Mitemps.
    ''' </summary>
    Public Sub IntervalleMiTemps()
        Try
            Dim memo As Long = Environment.TickCount
            OffsetMiTemps += (memo - MemoMiTemps - 1000)
            If OffsetMiTemps > 900 Then OffsetMiTemps = 900
            If OffsetMiTemps < -900 Then OffsetMiTemps = -900
            MemoMiTemps = memo
            Timer_Mitemps.Interval = 1000 - OffsetMiTemps
            If TextMiTemps.Visible = True Then
                Tps_MiTEmps += 1
                TextMiTemps.Text = Afftemps(Tps_MiTEmps, False)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur Tempo MiTemps " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
    Private Sub TimerMiTemps_Tick(sender As Object, e As EventArgs)
        If Me.TextMiTemps.InvokeRequired Then
            Me.TextMiTemps.Invoke(New TempoMiTempsDelegate(AddressOf IntervalleMiTemps))
        Else
            IntervalleMiTemps()
        End If
    End Sub
    ''' <summary>
    ''' The input is a count of seconds, formatted as mm:ss. With AffPer, earlier periods are
    ''' subtracted and the period number is appended: 675 s in period 2 with 10-minute periods gives
    ''' 75, shown as "01:15 (2)". Any exception returns an empty string.
    ''' </summary>
    Private Function Afftemps(ByVal DureeMs As Integer, Optional AffPer As Boolean = True) As String
        Try
            If AffPer Then
                Dim tpsPer As Integer = (FeuilleTable.DataReel.periode - 1) * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
                If tpsPer < 0 Then tpsPer = 0
                DureeMs = DureeMs - tpsPer
                Return (Format(DureeMs \ 60, "00") & ":" & Format(DureeMs Mod 60, "00") & " (" & FeuilleTable.DataReel.periode & ")")
            Else
                Return (Format(DureeMs \ 60, "00") & ":" & Format(DureeMs Mod 60, "00"))
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' With ChronoUp, the display shows the time elapsed in the current period; otherwise it shows
    ''' the time left. For period 2 of 10 minutes with TempsMatch 675, counting up shows 675-600 =
    ''' 01:15 and counting down shows 600-675+600 = 08:45. Errors are ignored.
    ''' </summary>
    Private Sub AffTempsChrono()
        Try
            Dim tpsPer As Integer = (FeuilleTable.DataReel.periode - 1) * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
            If tpsPer < 0 Then tpsPer = 0
            If FeuilleTable.conclusion.champ.Param.ChronoUp Then
                TextTemps.Text = Afftemps(FeuilleTable.DataReel.TempsMatch - tpsPer, False)
            Else
                TextTemps.Text = Afftemps(FeuilleTable.conclusion.champ.Param.Duree_periode * 60 - FeuilleTable.DataReel.TempsMatch + tpsPer, False)
            End If
            LabPeriode.Text = "Per: " & FeuilleTable.DataReel.periode
            LabPeriode.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Adds one second of TpsJeu to each player flagged EnJeu on both teams. It is called once per
    ''' match tick, so playing time grows only while the clock runs.
    ''' </summary>
    Private Sub AddTempsJeu()
        For Each jou As selrivan.jou In FeuilleTable.joueurs_rec.listeJou
            If jou.EnJeu Then
                jou.TpsJeu += 1
            End If
        Next
        For Each jou As selrivan.jou In FeuilleTable.joueurs_vis.listeJou
            If jou.EnJeu Then
                jou.TpsJeu += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Acts only when no timeout is running. The match Interval is set to what was left of the
    ''' current second, with a minimum of 1, so a restart finishes that partial second. For example,
    ''' a tick 400 ms ago leaves 600 ms. The timeout starts at Duree_TTO with a fresh MemoTOut and
    ''' is logged as action 12; the team buttons stay enabled.
    ''' </summary>
    Private Sub Button_TMA_Click(sender As Object, e As EventArgs) Handles Button_TMA.Click
        Try
            If TimerTOut.Enabled = False Then
                If TimerMatch.Enabled Then
                    TimerMatch.Enabled = False
                    TimerMatch.Interval = Math.Max(1, 1000 + MemoTpsMatch - Environment.TickCount)
                    ButtonStart.Text = "START"
                    ButtonStart.BackColor = System.Drawing.Color.Green
                End If

                FeuilleTable.DataReel.InitTTO(FeuilleTable.conclusion.champ.Param.Duree_TTO)
                TextTTO.Visible = True
                TextTTO.ForeColor = System.Drawing.Color.Red
                MemoTOut = Environment.TickCount
                TimerTOut.Enabled = True
                Add_Action(memoJprec, 12)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur ButtonTMA_Click " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    ''' <summary>
    ''' Home team timeout: same steps as Button_TMA_Click, plus it increments the Nb_TTOR counter.
    ''' Its button is disabled until RazTTO re-enables it, and the action is logged as 7.
    ''' </summary>
    Private Sub ButtonTTOR_Click(sender As Object, e As EventArgs) Handles ButtonTTOR.Click
        Try
            If TimerTOut.Enabled = False Then
                If TimerMatch.Enabled Then
                    TimerMatch.Enabled = False
                    TimerMatch.Interval = Math.Max(1, 1000 + MemoTpsMatch - Environment.TickCount)
                    ButtonStart.Text = "START"
                    ButtonStart.BackColor = System.Drawing.Color.Green
                End If
                FeuilleTable.DataReel.InitTTO(FeuilleTable.conclusion.champ.Param.Duree_TTO)
                TextTTO.Visible = True
                Nb_TTOR.Text += 1
                Nb_TTOR.Visible = True

                TextTTO.ForeColor = System.Drawing.Color.Red
                MemoTOut = Environment.TickCount
                TimerTOut.Enabled = True
                ButtonTTOR.BackColor = System.Drawing.Color.LightCoral
                ButtonTTOR.Enabled = False
                Add_Action(memoJprec, 7)
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur ButtonTTOR_Click " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
    ''' <summary>
    ''' Visitor team timeout: mirrors ButtonTTOR_Click with the visitor counter and button, and the
    ''' action is logged as 8.
    ''' </summary>
    Private Sub ButtonTTOV_Click(sender As Object, e As EventArgs) Handles ButtonTTOV.Click
        Try
            If TimerTOut.Enabled = False Then
                If TimerMatch.Enabled Then
                    TimerMatch.Enabled = False
                    TimerMatch.Interval = Math.Max(1, 1000 + MemoTpsMatch - Environment.TickCount)
                    ButtonStart.Text = "START"
                    ButtonStart.BackColor = System.Drawing.Color.Green
                End If
                FeuilleTable.DataReel.InitTTO(FeuilleTable.conclusion.champ.Param.Duree_TTO)
                TextTTO.Visible = True
                Nb_TTOV.Text += 1

                Nb_TTOV.Visible = True


                TextTTO.ForeColor = System.Drawing.Color.Red
                MemoTOut = Environment.TickCount
                TimerTOut.Enabled = True
                ButtonTTOV.BackColor = System.Drawing.Color.LightCoral
                ButtonTTOV.Enabled = False
                Add_Action(memoJprec, 8)
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur ButtonTTOV_Click " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
    ''' <summary>
    ''' Ends the timeout by zeroing its duration, hiding and resetting the display, stopping
    ''' TimerTOut and re-enabling both team buttons. The match clock is not restarted here.
    ''' </summary>
    Private Sub RazTTO()
        FeuilleTable.DataReel.DureeTimeOut = 0
        TextTTO.Visible = False
        TextTTO.ForeColor = System.Drawing.Color.Black
        TimerTOut.Enabled = False
        ButtonTTOR.BackColor = System.Drawing.Color.LightGreen
        ButtonTTOV.BackColor = System.Drawing.Color.LightGreen
        ButtonTTOR.Enabled = True
        ButtonTTOV.Enabled = True
    End Sub
End Class
