''' <summary>
''' Shows an about box that puts the application's product version in the window title and the
''' version label, and closes when its button is clicked.
''' </summary>
Public Class Form_Info

    Private Sub FormInfo_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Saisie Feuille Hanbdall " + Application.ProductVersion()
        LabelVersion.Text = "VERSION " + Application.ProductVersion()
        Me.Refresh()
    End Sub


    Private Sub ButtonFerme_Click(sender As System.Object, e As System.EventArgs) Handles ButtonFerme.Click
        Me.Close()
    End Sub
End Class
