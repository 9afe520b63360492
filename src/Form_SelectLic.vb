' Lets the user choose one entry from ListeLic, which the caller fills before showing the form.
' After the form closes, the caller reads LicSelect: it holds the chosen entry, or Nothing if the
' user aborted.
Imports SaisieFeuilleHand.selrivan

Public Class Form_SelectLic
    Public LicSelect As selrivan.lic = Nothing
    Public ListeLic() As selrivan.lic = {}

    Private Sub Form_SelectBase_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' chargement de la base de données dans la Listbox 

        Dim indice As Integer = 0
        ListBoxLic.Items.Clear()
        For Each xlic As selrivan.lic In ListeLic
            Try
                ' Each item shows the name/club text and the birth date as day/month/year. An
                ' entry whose text throws is left out of the list.
                ListBoxLic.Items.Add(xlic.AffNom_Club() & "   --------------------  " & Format(xlic.dateNaiss, "dd/MM/yyyy"))
            Catch ex As Exception

            End Try
            indice += 1
        Next
    End Sub

    Private Sub ButtonAbort_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAbort.Click
        LicSelect = Nothing
        Me.Close()
    End Sub

    Private Sub ButtonSelect_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSelect.Click
        ' selection Entree dans la listebox
        Dim indice As Integer = ListBoxLic.SelectedIndex
        If indice >= 0 Then
            ' The list position is used directly as the index into ListeLic.
            LicSelect = ListeLic(indice)
            Me.Close()
        Else
            ' With no selection, the form stays open.
            LicSelect = Nothing
        End If
    End Sub

End Class
