''' <summary>
''' Ajout d'un joueur (TypeJ JR/JV) ou d'un officiel (OR/OV) à la feuille de table pendant le
''' match. La licence est cherchée dans la base locale par son numéro, sinon sur le serveur.
''' </summary>
Public Class Form_AjoutJoueur

    ''' <summary>
    ''' TypeJ is read by its first letter, "J" for a player and "O" for an official, and its second
    ''' letter picks the team list in ListeEquipe. It also becomes the prefix of the entry's typeJou
    ''' label.
    ''' </summary>
    Public TypeJ As String = "JR"
    Public XML As XMLFeuille
    Public FeuilleTable As selrivan.feuille
    Public REFEUILLES As Form_SaisieFeuille

    ''' <summary>
    ''' LicTrouvee is set by the search and cleared each time the form is shown. When it is set,
    ''' ButtonAjout adds this licence instead of building a new one from the text boxes.
    ''' </summary>
    Private LicTrouvee As selrivan.lic = Nothing

    ''' <summary>
    ''' The form resets every field here, so showing the same instance again starts from a blank
    ''' entry.
    ''' </summary>
    Private Sub Form_AjoutJoueur_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TextNom.Text = ""
        TextPrenom.Text = ""
        TextLicence.Text = ""
        TextNumero.Text = ""
        LabelInfo.Text = ""
        LicTrouvee = Nothing
        ' un officiel n'a pas de numéro de maillot
        LabelNumero.Visible = TypeJ.StartsWith("J")
        TextNumero.Visible = TypeJ.StartsWith("J")
        TextNom.Focus()
    End Sub

    Private Function ListeEquipe() As selrivan.listejoueurs
        Select Case TypeJ
            Case "JR" : Return FeuilleTable.joueurs_rec
            Case "JV" : Return FeuilleTable.joueurs_vis
            Case "OR" : Return FeuilleTable.officiels_rec
            ' Any TypeJ other than "JR", "JV" or "OR" falls through to the visiting officials
            ' list.
            Case Else : Return FeuilleTable.officiels_vis
        End Select
    End Function

    Private Sub ButtonRecherche_Click(sender As Object, e As EventArgs) Handles ButtonRecherche.Click
        Try
            LicTrouvee = Nothing
            ' The local list is searched first, by licence number only. The server is queried with
            ' name, first name and number only when the number is blank or not found locally.
            If TextLicence.Text.Trim <> "" Then LicTrouvee = Data.listelicencie.chercheNUM(TextLicence.Text.Trim)
            If IsNothing(LicTrouvee) Then
                Dim L As New selrivan.lic
                L.nom = TextNom.Text.Trim
                L.prenom = TextPrenom.Text.Trim
                L.NumLicence = TextLicence.Text.Trim
                If L.TrouveLicServeur() Then LicTrouvee = L
            End If
            If IsNothing(LicTrouvee) Then
                LabelInfo.Text = "Licence non trouvée"
            Else
                ' The boxes are overwritten with the found licence, so the form shows exactly what
                ' will be added.
                TextNom.Text = LicTrouvee.nom
                TextPrenom.Text = LicTrouvee.prenom
                TextLicence.Text = LicTrouvee.NumLicence
                LabelInfo.Text = "Licence trouvée : " & LicTrouvee.AffNom_Club()
            End If
        Catch ex As Exception
            traiterreur(False, "erreur recherche licence ajout joueur " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    Private Sub ButtonAjout_Click(sender As Object, e As EventArgs) Handles ButtonAjout.Click
        Try
            Dim Liste As selrivan.listejoueurs = ListeEquipe()
            Dim EstJoueur As Boolean = TypeJ.StartsWith("J")
            Dim Numero As Integer = 0
            Dim Maxi As Integer

            If EstJoueur Then
                Maxi = FeuilleTable.conclusion.champ.NB_jou
            Else
                Maxi = FeuilleTable.conclusion.champ.NB_off
            End If
            ' The limit comes from the championship settings: NB_jou for players, NB_off for
            ' officials. For example, with NB_jou = 12 and 12 entries already in the list, the add
            ' is refused.
            If Liste.NbJoueurs >= Maxi Then
                LabelInfo.Text = "Equipe complète"
                Exit Sub
            End If
            If TextNom.Text.Trim = "" Then
                LabelInfo.Text = "Nom obligatoire"
                Exit Sub
            End If
            If EstJoueur Then
                ' The shirt number must parse as a positive integer, so "0", "-3" and "abc" are
                ' all rejected.
                If Not Integer.TryParse(TextNumero.Text.Trim, Numero) OrElse Numero <= 0 Then
                    LabelInfo.Text = "Numéro de maillot incorrect"
                    Exit Sub
                End If
                For Each J As selrivan.jou In Liste.listeJou
                    ' Only entries that carry a licence count when checking for a taken number, so
                    ' empty slots never block a number.
                    If Not IsNothing(J) AndAlso Not IsNothing(J.lic) AndAlso J.numero = Numero Then
                        LabelInfo.Text = "Numéro déjà attribué"
                        Exit Sub
                    End If
                Next
            End If

            Dim L As selrivan.lic = LicTrouvee
            If IsNothing(L) Then
                L = New selrivan.lic
                ' A licence that was not found in either place gets a new identifier from the
                ' local list.
                L.LIC_ID = Data.listelicencie.GenereID
                L.nom = TextNom.Text.Trim
                L.prenom = TextPrenom.Text.Trim
                L.NumLicence = TextLicence.Text.Trim
            End If
            ' identifiant unique dans l'équipe : il nomme le bouton et le noeud XML
            Dim IdMax As Integer = 0
            For Each J As selrivan.jou In Liste.listeJou
                If Not IsNothing(J) AndAlso Not IsNothing(J.lic) AndAlso J.lic.ID > IdMax Then IdMax = J.lic.ID
            Next
            ' With existing IDs 1, 2 and 5, the new ID is 6. Above 255, CByte throws, and the
            ' Catch reports the error.
            L.ID = CByte(IdMax + 1)

            Liste.AjouteJoueur(L)
            Dim Index As Integer = -1
            ' The code searches for the entry holding this exact licence object. If AjouteJoueur
            ' did not add it, Index stays at -1.
            For i As Integer = 0 To Liste.listeJou.Count - 1
                If Liste.listeJou(i).lic Is L Then Index = i
            Next
            If Index < 0 Then
                LabelInfo.Text = "Licencié déjà présent"
                Exit Sub
            End If
            With Liste.listeJou(Index)
                ' For example, a player at index 2 in the "JR" list gets the label "JR3".
                .typeJou = TypeJ & (Index + 1)
                If EstJoueur Then
                    .numero = Numero
                Else
                    ' Officials have no shirt number, so their team ID is stored as the position.
                    .pos = L.ID
                End If
            End With

            ' The XML is rewritten only after the list has changed, and before the action is
            ' logged and the dialog returns OK.
            XML.MajEquipes(FeuilleTable)
            Log_Action("ajout " & TypeJ & " " & L.nom & " " & L.prenom & " feuille table " & FeuilleTable.conclusion.coderenc)
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            traiterreur(False, "erreur ajout joueur feuille table " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    Private Sub ButtonAnnuler_Click(sender As Object, e As EventArgs) Handles ButtonAnnuler.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
