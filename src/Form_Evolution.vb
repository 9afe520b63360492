''' <summary>
''' ActiveTimer shows the progress bar and starts a timer ticking every TempsMax × 10 ms, for
''' example 500 ms for 50; each tick advances the bar one step and repaints; leaving the form hides
''' the bar and stops the timer.
''' </summary>
Public Class Form_Evolution
    Public Sub ActiveTimer(ByVal TempsMax As Integer)
        Me.ProgressBar.Visible = True
        TimerEvol.Interval = TempsMax * 10
        TimerEvol.Enabled = True
    End Sub


    Private Sub TimerEvol_Tick(sender As Object, e As EventArgs) Handles TimerEvol.Tick
        ProgressBar.PerformStep()
        TimerEvol.Enabled = True
        Me.Refresh()
        My.Application.DoEvents()
    End Sub

    Private Sub Form_Evolution_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        Me.ProgressBar.Visible = False
        TimerEvol.Enabled = False
    End Sub


End Class
