' Lets the user edit the shared values CONST_URLTELECH and CONST_TESTCONNEXION in two text boxes:
' Load fills the boxes, validation writes them back and closes, and abort closes unchanged.
Imports System.Windows.Forms

Public Class FormConfig
    Private Sub FormConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text_UrlTelech.Text = CONST_URLTELECH
        TextTestConnect.Text = CONST_TESTCONNEXION

    End Sub
    Private Sub Button_Valid_Click(sender As Object, e As EventArgs) Handles Button_Valid.Click

        CONST_URLTELECH = Text_UrlTelech.Text
        CONST_TESTCONNEXION = TextTestConnect.Text
        Me.Close()

    End Sub

    Private Sub ButtonAbort_Click(sender As Object, e As EventArgs) Handles ButtonAbort.Click
        Me.Close()
    End Sub
End Class
