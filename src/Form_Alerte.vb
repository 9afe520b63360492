''' <summary>
''' Alerte avant signature (licences ou score) : Corrige est True si l'utilisateur choisit de
''' corriger la feuille, False s'il poursuit.
''' </summary>
Public Class Form_Alerte

    Public Corrige As Boolean = True

    Private Sub ButtonCorrige_Click(sender As Object, e As EventArgs) Handles ButtonCorrige.Click
        Corrige = True
        Me.Close()
    End Sub

    Private Sub ButtonPoursuite_Click(sender As Object, e As EventArgs) Handles ButtonPoursuite.Click
        Corrige = False
        Me.Close()
    End Sub

End Class
