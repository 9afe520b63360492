' Runs three clocks for the form: the match clock, the team time-out countdown and the break
' counter. Each clock has its own timer whose tick handler moves onto the control's thread and
' then calls a worker method, and each worker corrects the next interval by the drift it measured
' since the previous tick. The match worker adds one second to TempsMatch, closes the period when
' its length is reached, adds playing time to players on court and counts down the two-minute
' displays for the Rec and Vis sides. Init_Liste2Mn rebuilds those displays from the pending
' suspensions in Lst2Mn_en_cours. The time-out and break buttons pause the match timer and start
' their own counter.
Partial Public Class Form_FeuilleTable
    Inherits System.Windows.Forms.Form

    'Gestion des sorties 2mn


    Private Sub Init_Liste2Mn()
        ' Clears both suspension displays and counters first, so an empty list or an entry with no
        ' R or V letter leaves everything hidden at zero. Element 0 is read as the next player to
        ' return, and element 1 only when it returns at the same second.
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

        If Lst2Mn_en_cours.Count = 0 Then Exit Sub

        ' An entry whose return time has been reached is removed by shifting the later entries one
        ' slot left and shrinking the array by one; a single entry empties the array with ReDim to
        ' -1.
        If Lst2Mn_en_cours(0).Rentree2Mn <= FeuilleTable.DataReel.TempsMatch Then
            'le temps d'exclusion est passé
            Lst2Mn_en_cours(0).Tps2mn.Text = ""
            Lst2Mn_en_cours(0).Tps2mn.Visible = False
            If Lst2Mn_en_cours.Count = 1 Then
                Lst2Mn_en_cours(0).Tps2mn.Text = ""
                Lst2Mn_en_cours(0).Tps2mn.Visible = False
                ReDim Lst2Mn_en_cours(-1)
                Exit Sub
            Else
                'on passe à la prochaine exclusion
                For IndexBT As Integer = 0 To Lst2Mn_en_cours.Count - 2
                    Lst2Mn_en_cours(IndexBT) = Lst2Mn_en_cours(IndexBT + 1)
                Next
                ReDim Preserve Lst2Mn_en_cours(Lst2Mn_en_cours.Count - 2)
            End If
        End If
        ' The second character of the control name picks the side. Remaining seconds are
        ' Rentree2Mn minus TempsMatch: a return at 1320 with the match at 1250 gives 70, shown as
        ' "01:10".
        If Lst2Mn_en_cours(0).Name.Substring(1, 1).ToUpper() = "R" Then
            'Actions tps_2Mn
            JoueurSuspRec.Text = Lst2Mn_en_cours(0).DesJou()
            Tps_2Mn_Rec = Lst2Mn_en_cours(0).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
            Tps2mnRec.Text = Afftemps(Tps_2Mn_Rec, False)
            Tps2mnRec.Visible = True
            JoueurSuspRec.Visible = True
        End If
        If Lst2Mn_en_cours(0).Name.Substring(1, 1).ToUpper() = "V" Then
            'Actions tps_2Mn
            JoueurSuspVis.Text = Lst2Mn_en_cours(0).DesJou()
            Tps_2Mn_Vis = Lst2Mn_en_cours(0).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
            Tps2mnVis.Text = Afftemps(Tps_2Mn_Vis, False)
            Tps2mnVis.Visible = True
            JoueurSuspVis.Visible = True
        End If
        If Lst2Mn_en_cours.Count > 1 Then
            ' A second entry is shown only if it returns at exactly the same second as the first,
            ' so both sides can count down together; if both entries carry the same letter, the
            ' second overwrites the first.
            If Lst2Mn_en_cours(0).Rentree2Mn = Lst2Mn_en_cours(1).Rentree2Mn Then
                If Lst2Mn_en_cours(1).Name.Substring(1, 1).ToUpper() = "R" Then
                    'Actions tps_2Mn
                    JoueurSuspRec.Text = Lst2Mn_en_cours(1).DesJou()
                    Tps_2Mn_Rec = Lst2Mn_en_cours(1).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
                    Tps2mnRec.Text = Afftemps(Tps_2Mn_Rec, False)
                    Tps2mnRec.Visible = True
                    JoueurSuspRec.Visible = True
                End If
                If Lst2Mn_en_cours(1).Name.Substring(1, 1).ToUpper() = "V" Then
                    'Actions tps_2Mn
                    JoueurSuspVis.Text = Lst2Mn_en_cours(1).DesJou()
                    Tps_2Mn_Vis = Lst2Mn_en_cours(1).Rentree2Mn - FeuilleTable.DataReel.TempsMatch
                    Tps2mnVis.Text = Afftemps(Tps_2Mn_Vis, False)
                    Tps2mnVis.Visible = True
                    JoueurSuspVis.Visible = True
                End If
            End If
        End If
        ' When neither counter ends up positive, for example because the new head entry was
        ' already due as well, the method runs again so that entry is removed in turn.
        If Tps_2Mn_Rec <= 0 And Tps_2Mn_Vis <= 0 Then Init_Liste2Mn()
    End Sub

    Private Sub IntervalleTempo()
        Try
            ' Drift correction: the offset gathers how far each real gap strays from 1000 ms and
            ' is clamped to ±900, so the interval stays between 100 and 1900 ms. A tick arriving
            ' 1030 ms after the last one adds 30, and the next interval becomes 970.
            Dim TempsEcouleTmp As Long = Environment.TickCount
            ' TempsMatch counts whole seconds across all periods, not just the current one.
            FeuilleTable.DataReel.TempsMatch += 1

            OffsetTpsMatch += (TempsEcouleTmp - MemoTpsMatch - 1000)
            If OffsetTpsMatch > 900 Then OffsetTpsMatch = 900
            If OffsetTpsMatch < -900 Then OffsetTpsMatch = -900
            MemoTpsMatch = TempsEcouleTmp
            TimerMatch.Interval = 1000 - OffsetTpsMatch
            ' TpsPeriode is the running total of seconds at the end of the current period. With
            ' 30-minute periods, period 2 ends at 2 × 30 × 60 = 3600.
            Dim TpsPeriode As Integer = FeuilleTable.DataReel.periode * FeuilleTable.conclusion.champ.Param.Duree_periode * 60

            'si le temps est atteint on arrete le timer
            If FeuilleTable.DataReel.TempsMatch >= TpsPeriode Then
                TimerMatch.Enabled = False
                ButtonStart.Text = "START"
                ButtonStart.BackColor = Color.Green
                'on inscrit le score ds le tableau
                If FeuilleTable.sc_per_rec.Count >= FeuilleTable.DataReel.periode Then
                    FeuilleTable.sc_per_rec(FeuilleTable.DataReel.periode - 1) = CInt(TextScoreRec.Text)
                    FeuilleTable.sc_per_vis(FeuilleTable.DataReel.periode - 1) = CInt(TextScoreVis.Text)
                End If
                ' Before the last period, the period number advances and the break counter
                ' restarts from zero. MemoMiTemps is reset so the first break tick is timed from
                ' this moment.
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
            SyncLock Lst2Mn_en_cours.SyncRoot
                ' Reaching zero rebuilds the displays; the expired entry is dropped because its
                ' Rentree2Mn now equals TempsMatch. The Exit Sub skips the Vis decrement on that
                ' tick, because Init_Liste2Mn has just recomputed Tps_2Mn_Vis from match time.
                If Tps_2Mn_Rec > 0 Then
                    Tps_2Mn_Rec -= 1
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
            ' Any error stops the match clock before it is reported, so a failing tick does not
            ' repeat every second.
            TimerMatch.Enabled = False
            traiterreur(False, "Erreur Intervalle Tempo -Table " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Sub TimerMatch_Tick()
        ' When the timer fires on a thread other than the one that owns the controls, Invoke runs
        ' IntervalleTempo on the owning thread and waits for it to finish.
        If Me.TextTemps.InvokeRequired Then
            Dim d As New TempoDelegate(AddressOf IntervalleTempo)
            Me.TextTemps.Invoke(d)
        Else
            IntervalleTempo()
        End If
    End Sub

    Public Sub IntervalleTout()
        Try
            Dim TempsEcouleTmp As Long = Environment.TickCount
            ' Uses the same drift correction as the match clock, with its own offset and its own
            ' reference tick MemoTOut, which is set when a time-out starts.
            OffsetTOut += (TempsEcouleTmp - MemoTOut - 1000)
            If OffsetTOut > 900 Then OffsetTOut = 900
            If OffsetTOut < -900 Then OffsetTOut = -900
            MemoTOut = TempsEcouleTmp
            TimerTOut.Interval = 1000 - OffsetTOut

            ' Counts down one second per tick; at zero RazTTO stops the timer and re-enables both
            ' buttons.
            FeuilleTable.DataReel.DureeTimeOut -= 1
            TextTTO.Text = Format(FeuilleTable.DataReel.DureeTimeOut, "00")
            If FeuilleTable.DataReel.DureeTimeOut = 0 Then
                RazTTO()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur Intervalle Tempo -Table " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Sub TimerTout_Tick(sender As Object, e As EventArgs)

        If Me.TextTTO.InvokeRequired Then
            Dim d As New TempoToutDelegate(AddressOf IntervalleTout)
            Me.TextTTO.Invoke(d)
        Else
            IntervalleTout()
        End If
    End Sub

    Public Sub IntervalleMiTemps()
        Try
            Dim TempsEcouleTmp As Long = Environment.TickCount
            ' Same drift correction; the counter only goes up while TextMiTemps is visible, so
            ' hiding the label freezes the count even though the timer keeps running.
            OffsetMiTemps += (TempsEcouleTmp - MemoMiTemps - 1000)
            If OffsetMiTemps > 900 Then OffsetMiTemps = 900
            If OffsetMiTemps < -900 Then OffsetMiTemps = -900
            MemoMiTemps = TempsEcouleTmp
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
            Dim d As New TempoMiTempsDelegate(AddressOf IntervalleMiTemps)
            Me.TextMiTemps.Invoke(d)
        Else
            IntervalleMiTemps()
        End If
    End Sub

    ''' <summary>
    ''' The value is in seconds despite the parameter name: 754 gives "12:34". With AffPer, the
    ''' seconds of earlier periods are subtracted and the period is appended, so 2000 in period 2 of
    ''' 30-minute periods gives "03:20 (2)".
    ''' </summary>
    Private Function Afftemps(DureeMs As Integer, Optional AffPer As Boolean = True) As String
        Try
            If AffPer Then
                Dim OffsetPer As Integer = (FeuilleTable.DataReel.periode - 1) * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
                If OffsetPer < 0 Then OffsetPer = 0
                DureeMs = DureeMs - OffsetPer
                Return Format(CInt(DureeMs \ 60), "00") & ":" & Format(DureeMs Mod 60, "00") & " (" & FeuilleTable.DataReel.periode & ")"
            Else
                Return Format(CInt(DureeMs \ 60), "00") & ":" & Format(DureeMs Mod 60, "00")
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

#Region "Timers Action_Liste"

    Private Sub AffTempsChrono()
        Try
            ' OffsetPer is the number of seconds spent in earlier periods, clamped to zero when
            ' periode is 0.
            Dim OffsetPer As Integer = (FeuilleTable.DataReel.periode - 1) * FeuilleTable.conclusion.champ.Param.Duree_periode * 60
            If OffsetPer < 0 Then OffsetPer = 0

            ' ChronoUp shows elapsed time in the period; otherwise the remaining time is shown.
            ' With 30-minute periods, period 2 and TempsMatch 2000, the remaining time is 1800 −
            ' 2000 + 1800 = 1600, shown as "26:40".
            If FeuilleTable.conclusion.champ.Param.ChronoUp Then
                TextTemps.Text = Afftemps(FeuilleTable.DataReel.TempsMatch - OffsetPer, False)
            Else
                TextTemps.Text = Afftemps(FeuilleTable.conclusion.champ.Param.Duree_periode * 60 - FeuilleTable.DataReel.TempsMatch + OffsetPer, False)
            End If
            LabPeriode.Text = "Per: " & FeuilleTable.DataReel.periode
            LabPeriode.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AddTempsJeu()
        ' Called once per match tick, so each player flagged EnJeu on either list gains one second
        ' of playing time.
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

    'TMA
    Private Sub Button_TMA_Click(sender As Object, e As EventArgs) Handles Button_TMA.Click
        Try
            ' Nothing happens while a time-out is running. Pausing sets Interval to what is left
            ' of the current second, at least 1 ms, so a restart completes that partial second: a
            ' pause 400 ms after the last tick leaves 600.
            If TimerTOut.Enabled = False Then
                If TimerMatch.Enabled Then
                    TimerMatch.Enabled = False
                    TimerMatch.Interval = Math.Max(1, 1000 + MemoTpsMatch - Environment.TickCount)
                    ButtonStart.Text = "START"
                    ButtonStart.BackColor = Color.Green
                End If
                Add_Action(memoJprec, 12)
                MemoMiTemps = Environment.TickCount
                Timer_Mitemps.Enabled = True
                Timer_Mitemps.Start()
                ' The counter display starts at 00:00, and the reference tick is taken from the
                ' click.
                Timer_Mitemps.Interval = 1000
                TextMiTemps.Text = Afftemps(0, False)
                TextMiTemps.Visible = True
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur ButtonTRC_Click " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    'TTOR
    Private Sub ButtonTTOR_Click(sender As Object, e As EventArgs) Handles ButtonTTOR.Click
        Try
            If TimerTOut.Enabled = False Then

                If TimerMatch.Enabled Then
                    TimerMatch.Enabled = False
                    TimerMatch.Interval = Math.Max(1, 1000 + MemoTpsMatch - Environment.TickCount)
                    ButtonStart.Text = "START"
                    ButtonStart.BackColor = Color.Green
                End If

                ' Starts the countdown from Duree_TTO. Nb_TTOR counts this side's time-outs
                ' through numeric addition on its text. The button stays disabled until RazTTO
                ' re-enables it.
                FeuilleTable.DataReel.InitTTO(FeuilleTable.conclusion.champ.Param.Duree_TTO)
                TextTTO.Visible = True
                Nb_TTOR.Text += 1
                Nb_TTOR.Visible = True
                TextTTO.ForeColor = Color.Red
                ' The reference tick is reset so the first time-out tick measures from the click
                ' rather than from an older time-out.
                MemoTOut = Environment.TickCount
                TimerTOut.Enabled = True
                ButtonTTOR.BackColor = Color.LightCoral
                ButtonTTOR.Enabled = False
                Add_Action(memoJprec, 7)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur ButtonTTOR_Click " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Sub ButtonTTOV_Click(sender As Object, e As EventArgs) Handles ButtonTTOV.Click
        Try
            If TimerTOut.Enabled = False Then

                If TimerMatch.Enabled Then
                    TimerMatch.Enabled = False
                    TimerMatch.Interval = Math.Max(1, 1000 + MemoTpsMatch - Environment.TickCount)
                    ButtonStart.Text = "START"
                    ButtonStart.BackColor = Color.Green
                End If


                ' Mirrors the TTOR handler for the Vis side, with its own counter, its own button
                ' and action code 8.
                FeuilleTable.DataReel.InitTTO(FeuilleTable.conclusion.champ.Param.Duree_TTO)
                TextTTO.Visible = True
                Nb_TTOV.Text += 1
                Nb_TTOV.Visible = True
                TextTTO.ForeColor = Color.Red
                MemoTOut = Environment.TickCount
                TimerTOut.Enabled = True
                ButtonTTOV.BackColor = Color.LightCoral
                ButtonTTOV.Enabled = False
                Add_Action(memoJprec, 8)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur ButtonTTOV_Click " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Sub RazTTO()
        ' Ends a time-out: the countdown is hidden and zeroed, and both buttons come back enabled;
        ' the Nb_ counters keep their totals.
        FeuilleTable.DataReel.DureeTimeOut = 0
        TextTTO.Visible = False
        TextTTO.ForeColor = Color.Black
        TimerTOut.Enabled = False
        ButtonTTOR.BackColor = Color.LightGreen
        ButtonTTOV.BackColor = Color.LightGreen
        ButtonTTOR.Enabled = True
        ButtonTTOV.Enabled = True
    End Sub


#End Region

End Class
