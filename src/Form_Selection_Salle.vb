Imports SaisieFeuilleHand.selrivan

Public Class Form_Selection_Salle

    Public club_hebergeur As selrivan.struct
    Public sallerencontre As selrivan.salle
    Dim LstSal As listesalle
    Dim LstSalSelect, LstClubSelect As listelicencie

    Private Sub Form_Selection_Salle_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LstClubSelect = New listelicencie
        LstClubSelect.ImportFromLstClubs(FonctionsFeuille.Data.listestructures)
        ' club_hebergeur must be set by the caller before the form loads, since its name seeds the
        ' selector.
        TextSelect_Club.SelectedText = club_hebergeur.STR_NOM
        TextSelect_Club.init(LstClubSelect)
        AddHandler TextSelect_Club.OnLicSelected, AddressOf Club_selected

    End Sub

    Private Sub Club_selected(sender As Object, e As SelectLicArgs)

        TextSelect_Club.SelectedText = e.licencie.prenom
        ' The chosen club replaces club_hebergeur, a public field the caller can read after the
        ' form closes.
        club_hebergeur = e.licencie.structlic

    End Sub

End Class
