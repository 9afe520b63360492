Imports SaisieFeuilleHand.selrivan

Public Class Form_Selection_Salle

    Public club_hebergeur As selrivan.struct
    Public sallerencontre As selrivan.salle
    ''' <summary>
    ''' LstSal holds the club's salle objects and LstSalSelect holds matching lic entries for the
    ''' selector, with LIC_ID equal to SAL_ID, so a pick can be mapped back to its salle.
    ''' </summary>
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
        TextSelect_Sal.ListeActive = True
        AddHandler TextSelect_Sal.OnLicSelected, AddressOf Salle_selected
        ' Init_Salles runs before Aff_Salle, so a sallerencontre preset by the caller is shown
        ' even before any pick.
        Init_Salles()
        Aff_Salle()

    End Sub

    Private Sub Club_selected(sender As Object, e As SelectLicArgs)

        ' The selector shows each club by the prenom of its lic entry, so that field holds the
        ' displayed name.
        TextSelect_Club.SelectedText = e.licencie.prenom
        ' The chosen club replaces club_hebergeur, a public field the caller can read after the
        ' form closes.
        club_hebergeur = e.licencie.structlic
        Init_Salles()

    End Sub

    ''' <summary>
    ''' Les salles du club choisi, proposées dans TextSelect_Sal (SAL_ID en LIC_ID).
    ''' </summary>
    Private Sub Init_Salles()
        Dim adt As New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim sal As salle
        Dim lsal As lic

        ' Both lists are rebuilt on every call, so salles from a previously chosen club never
        ' remain.
        LstSal = New listesalle
        LstSalSelect = New listelicencie
        If IsNothing(club_hebergeur) Then Exit Sub
        TextBoxClub.Text = club_hebergeur.STR_NOM & " (" & club_hebergeur.STR_NUM & ")"
        Try
            ConnecteBase("")
            ' OleDb binds "?" by position, so the parameter name below is not used for matching.
            adt.SelectCommand = New OleDb.OleDbCommand("SELECT SAL_ID FROM salles WHERE STR_ID = ?", connex)
            adt.SelectCommand.Parameters.AddWithValue("@STR_ID", club_hebergeur.STR_ID)
            adt.Fill(ds)
            For Each rw As DataRow In ds.Tables(0).Rows
                ' Rows whose SAL_ID is absent from the loaded salle list are skipped.
                sal = FonctionsFeuille.Data.listesalle.chercheID(CInt(rw.Item("SAL_ID")))
                If Not IsNothing(sal) Then
                    LstSal.ajoute(sal)
                    lsal = New lic
                    ' For example, a salle with SAL_ID 12 becomes entry 12, showing its
                    ' homologation and "nom ville".
                    lsal.LIC_ID = sal.SAL_ID
                    lsal.nom = sal.homologation
                    lsal.prenom = sal.nom & " " & sal.ville
                    lsal.structlic = club_hebergeur
                    lsal.Etat = "SALLE"
                    LstSalSelect.AddLic(lsal)
                End If
            Next
        Catch ex As Exception
            ' The selector is still filled with any salles read before the error.
            traiterreur(False, "Erreur lecture salles du club " & ex.Message, True)
        End Try
        TextSelect_Sal.init(LstSalSelect)

    End Sub

    Private Sub Salle_selected(sender As Object, e As SelectLicArgs)

        ' Entries with LIC_ID of zero or less leave the current salle unchanged.
        If e.licencie.LIC_ID <= 0 Then Exit Sub
        sallerencontre = LstSal.chercheID(e.licencie.LIC_ID)
        Aff_Salle()

    End Sub

    Private Sub Aff_Salle()

        If IsNothing(sallerencontre) Then
            RichTextBoxSal.Text = ""
        Else
            With sallerencontre
                RichTextBoxSal.Text = .homologation & " - " & .nom & vbCrLf & .adresse & " " & .cp & " " & .ville
            End With
        End If

    End Sub

End Class
