''' <summary>
''' Question posée après un protocole commotion : Oui (reprise autorisée), Non (refus de reprise),
''' Forfait (Cancel). Fermée sans réponse, Reponse reste Ignore.
''' </summary>
Public Class MsgBox_Poursuite

    Public Reponse As MsgBoxResult = MsgBoxResult.Ignore

    Public Sub New(Question As String)
        InitializeComponent()
        LabelQuestion.Text = Question
    End Sub

    Private Sub ButtonOui_Click(sender As Object, e As EventArgs) Handles ButtonOui.Click
        Reponse = MsgBoxResult.Yes
        Close()
    End Sub

    Private Sub ButtonNon_Click(sender As Object, e As EventArgs) Handles ButtonNon.Click
        Reponse = MsgBoxResult.No
        Close()
    End Sub

    Private Sub ButtonForfait_Click(sender As Object, e As EventArgs) Handles ButtonForfait.Click
        Reponse = MsgBoxResult.Cancel
        Close()
    End Sub

    Private Sub ButtonAnnuler_Click(sender As Object, e As EventArgs) Handles ButtonAnnuler.Click
        Reponse = MsgBoxResult.Ignore
        Close()
    End Sub

End Class
