Imports SaisieFeuilleHand.Cryptage
Imports SaisieFeuilleHand.selrivan

Public Class FormCreeClef

    Dim Util_en_cours As selrivan.utilisfeuille
    Dim list_club As selrivan.struct()
    Dim list_comite As selrivan.struct()
    Dim list_ligue As selrivan.struct()
    ''' <summary>
    ''' Declared as Object, so `dataRef`, `litfromSTR` and the other calls on it are resolved at run
    ''' time.
    ''' </summary>
    Dim Licencie_lig As Object = New listelicencie
    Dim licencie_clef As lic = New lic
    Private Sub FormCreeClef_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Every later step reads the current user's structure, and optionally the simulated one,
        ' from this shared object.
        Util_en_cours = SaisieFeuilles.util_en_cours
        ButtonPrintLic.Visible = False
        Licencie_lig.dataRef(FonctionsFeuille.Data)
        sel_clef.Text = ""
        TextBoxPW.Text = ""
        TextBoxPW2.Text = ""
        ' Sets which combos are shown and editable according to the user's own structure type.
        initlistestruct()
    End Sub
    Private Sub initlistestruct()
        list_ligue = {}
        list_comite = {}
        list_club = {}
        Dim compstruct As selrivan.struct
        Dim fed_str_num As String
        Dim ligue_str_num As String
        Dim STRLcomite As Integer = 0
        Dim STRLLigue As Integer = 0
        Dim STRLclub As Integer = 0
        ' When a simulated structure exists, its league, committee and club ids are the entries to
        ' preselect. Otherwise 0 is passed.
        If Not IsNothing(Util_en_cours.struct_simule) Then
            With Util_en_cours.struct_simule
                STRLLigue = .STR_LIGUE
                STRLcomite = .STR_COMITE
                STRLclub = .STR_ID
            End With
        End If
        Select Case Util_en_cours.struct.STR_TYP
            ' Type 1 user: index 0 is the user's own structure, followed by every type-2
            ' structure. The user can choose any league.
            Case 1

                ReDim list_ligue(0)
                list_ligue(0) = Util_en_cours.struct
                For Each compstruct In Data.listestructures.bk
                    Select Case compstruct.STR_TYP
                        Case 2
                            ' Grows the array by one slot and fills the last slot. The same
                            ' pattern builds every list in this form.
                            ReDim Preserve list_ligue(list_ligue.Count)
                            list_ligue(list_ligue.Count - 1) = compstruct
                    End Select

                Next compstruct
                ComboLigue.Init(list_ligue, STRLLigue)
                ChangeLigue()
                ComboLigue.Visible = True
                ComboLigue.Enabled = True
            ' Type 2 user: the league combo holds only the user's own structure and is locked.
            ' With a single item, `ChangeLigue` still loads the league's members and committees.
            Case 2
                fed_str_num = Util_en_cours.struct.STR_NUM
                ReDim list_ligue(0)
                list_ligue(0) = Util_en_cours.struct
                ReDim list_comite(0)
                list_comite(0) = Util_en_cours.struct
                ' The first two characters of `STR_NUM` act as the league prefix for the filter.
                For Each compstruct In Data.listestructures.filtre(fed_str_num.Substring(0, 2), 0)
                    Select Case compstruct.STR_TYP
                        Case 3
                            ReDim Preserve list_comite(list_comite.Count)
                            list_comite(list_comite.Count - 1) = compstruct
                    End Select

                Next compstruct
                ComboLigue.Init(list_ligue, STRLLigue)
                ChangeLigue()

                ComboComite.Init(list_comite, STRLcomite)

                ComboLigue.Visible = True
                ComboComite.Visible = True

                ComboLigue.Enabled = False
                ComboComite.Enabled = True


            ' Type 3 user: league and committee are locked, and only the clubs can be chosen.
            ' Index 0 of the club list is the committee itself.
            Case 3
                fed_str_num = Util_en_cours.struct.STR_NUM
                ' Builds the league number from the committee number, so "4512000" gives
                ' "4500000". The league is looked up by that number.
                ligue_str_num = fed_str_num.Substring(0, 2) & "00000"
                ReDim list_comite(0)
                list_comite(0) = Util_en_cours.struct
                ReDim list_ligue(0)
                list_ligue(0) = Data.listestructures.chercheNum(ligue_str_num)
                ReDim list_club(0)
                list_club(0) = Util_en_cours.struct
                For Each compstruct In Data.listestructures.filtre(fed_str_num.Substring(0, 4), 0)
                    Select Case compstruct.STR_TYP
                        Case 4
                            ReDim Preserve list_club(list_club.Count)
                            list_club(list_club.Count - 1) = compstruct
                    End Select

                Next compstruct


                ComboLigue.Init(list_ligue, STRLLigue)

                ComboComite.Init(list_comite, STRLcomite)

                ComboClub.Init(list_club, STRLclub)

                ComboLigue.Visible = True
                ComboComite.Visible = True
                ComboClub.Visible = True

                ComboLigue.Enabled = False
                ComboComite.Enabled = False
                ComboClub.Enabled = True

            ' Type 4 user: each combo holds one ancestor found by id and is disabled. Members are
            ' read directly for the club, and `ChangeLigue` is not called.
            Case 4
                ReDim list_ligue(0)
                list_ligue(0) = Data.listestructures.chercheID(Util_en_cours.struct.STR_LIGUE)
                ComboLigue.Init(list_ligue, Util_en_cours.struct.STR_LIGUE)
                ReDim list_comite(0)
                list_comite(0) = Data.listestructures.chercheID(Util_en_cours.struct.STR_COMITE)
                ComboComite.Init(list_comite, Util_en_cours.struct.STR_COMITE)
                ReDim list_club(0)
                list_club(0) = Data.listestructures.chercheID(Util_en_cours.struct.STR_ID)
                ComboClub.Init(list_club, Util_en_cours.struct.STR_ID)
                Licencie_lig.litfromSTR(Util_en_cours.struct.STR_ID, CONST_SAISON)

                sel_clef.init(Licencie_lig)
                init_listelic()
                ComboLigue.Visible = True
                ComboComite.Visible = True
                ComboClub.Visible = True

                ComboLigue.Enabled = False
                ComboComite.Enabled = False
                ComboClub.Enabled = False
        End Select
    End Sub
    Private Sub init_listelic()
        ' Removing the handler before adding it means repeated calls, one per league change, never
        ' stack duplicate handlers.
        RemoveHandler sel_clef.OnLicSelected, AddressOf licclef_OnLicSelected
        AddHandler sel_clef.OnLicSelected, AddressOf licclef_OnLicSelected
        sel_clef.filt_qualite = {1, 2, 4, 5, 8, 10, 11}
        sel_clef.filt_struct = {}
        ' Qualification is filtered against the current moment.
        sel_clef.filt_datequalif = Now
        sel_clef.appfiltre()
    End Sub
    ''' <summary>
    ''' Rebuilds the committee list for the selected league and reloads that league's members, then
    ''' cascades to `ChangeComite`.
    ''' </summary>
    Private Sub ChangeLigue()
        Dim structligueenc As selrivan.struct
        Dim idcomite As Integer = 0
        If Not IsNothing(Util_en_cours.struct_simule) Then
            With Util_en_cours.struct_simule
                idcomite = .STR_COMITE

            End With
        End If

        ' Index 0 is the user's own structure, so committees appear only once a real league is
        ' picked, or when the combo has a single entry.
        If ComboLigue.SelectedIndex > 0 Or ComboLigue.Items.Count = 1 Then
            structligueenc = list_ligue(ComboLigue.SelectedIndex)

            ' `ReDim (-1)` gives an empty array. The next line makes one slot for the league
            ' itself, so committee index 0 means the whole league.
            ReDim list_comite(-1)
            ReDim Preserve list_comite(0)
            list_comite(list_comite.Count - 1) = structligueenc
            For Each compstruct As selrivan.struct In Data.listestructures.filtre(structligueenc.STR_NUM.Substring(0, 2), 0)
                Select Case compstruct.STR_TYP
                    Case 3
                        ReDim Preserve list_comite(list_comite.Count)
                        list_comite(list_comite.Count - 1) = compstruct
                End Select
            Next

            Licencie_lig.litfromSTR(structligueenc.STR_ID, CONST_SAISON)

            sel_clef.init(Licencie_lig)
            init_listelic()
            ComboComite.Init(list_comite, idcomite)
            ComboComite.Enabled = True
            ComboComite.Visible = True
            ChangeComite()
        Else
            ComboComite.Visible = False
            ComboClub.Visible = False

        End If


    End Sub
    ''' <summary>
    ''' Shows "NAME firstname (structure)" in the selector and keeps the member for
    ''' `ButtonSaisie_Click`.
    ''' </summary>
    Sub licclef_OnLicSelected(ByVal sender As System.Object, ByVal e As SelectLicArgs)
        sender.Text = e.licencie.nom.ToUpper & " " & e.licencie.prenom.ToLower & " (" & e.licencie.structlic.STR_NOM & ")"
        licencie_clef = e.licencie
    End Sub
    Private Sub ComboComite_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboComite.SelectedIndexChanged
        ChangeComite()

    End Sub
    ''' <summary>
    ''' Fills the club list for the selected committee and restricts the member selector to that
    ''' committee's structures.
    ''' </summary>
    Private Sub ChangeComite()
        Dim filtcomite As selrivan.struct
        Dim idclub As Integer = 0

        If Not IsNothing(Util_en_cours.struct_simule) Then
            With Util_en_cours.struct_simule
                idclub = .STR_ID

            End With
        End If
        ' The club list is emptied first, so it stays empty when index 0, the whole league, is
        ' selected.
        ReDim list_club(-1)
        If ComboComite.SelectedIndex > 0 Then
            filtcomite = list_comite(ComboComite.SelectedIndex)
            sel_clef.filt_struct = {}
            ReDim list_club(-1)
            ReDim Preserve list_club(0)
            list_club(0) = filtcomite
            For Each compstruct As selrivan.struct In Data.listestructures.filtre(filtcomite.STR_NUM.Substring(0, 4), 0)
                Select Case compstruct.STR_TYP
                    Case 4
                        ReDim Preserve list_club(list_club.Count)
                        list_club(list_club.Count - 1) = compstruct
                End Select

                ' This sits outside the `Select`, so the id of every structure the filter returns
                ' is added to the member filter, not only clubs.
                ReDim Preserve sel_clef.filt_struct(sel_clef.filt_struct.Count)
                sel_clef.filt_struct(sel_clef.filt_struct.Count - 1) = compstruct.STR_ID
            Next
            sel_clef.appfiltre()
            ComboClub.Visible = True
            ComboClub.Enabled = True
            ComboClub.Init(list_club, idclub)
        Else
            ComboClub.Visible = False
        End If

    End Sub
    Private Sub ComboClub_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboClub.SelectedIndexChanged
        ' Index 0, the committee itself, leaves the filter as `ChangeComite` set it. Any other
        ' index narrows the members to that one club.
        If ComboClub.SelectedIndex > 0 Then
            sel_clef.filt_struct = {list_club(ComboClub.SelectedIndex).STR_ID}
            sel_clef.appfiltre()
        End If
    End Sub

    ''' <summary>
    ''' Returns the structure selected at the deepest visible level, taking the league when no
    ''' committee is chosen.
    ''' </summary>
    Private Function structfiltre() As selrivan.struct
        Dim structenc As selrivan.struct

        If ComboComite.Visible Then
            If ComboComite.SelectedIndex > 0 Then
                structenc = list_club(ComboClub.SelectedIndex)
            Else
                structenc = list_ligue(ComboLigue.SelectedIndex)
            End If
        Else
            structenc = list_ligue(ComboLigue.SelectedIndex)
        End If
        Return structenc
    End Function
    Private Sub ButtonAbandon_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAbandon.Click
        ' Clears the simulated structure on the shared user object, so its ids no longer preselect
        ' the combos.
        Util_en_cours.struct_simule = Nothing
        Me.Close()
    End Sub

    Private Sub ButtonSaisie_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSaisie.Click
        Dim ClefSign As New Clef
        ' The checks run in order: password present, confirmation matching, then a member with a
        ' positive `LIC_ID`.
        If TextBoxPW.Text = "" Then
            MsgBox("Vous devez saisir un mot de passe", MsgBoxStyle.Information)
            Exit Sub
        End If
        If TextBoxPW.Text <> TextBoxPW2.Text Then
            MsgBox("Le mot de passe et sa confirmation ne sont pas identiques", MsgBoxStyle.Information)
            Exit Sub
        End If
        If licencie_clef.LIC_ID <= 0 Then
            MsgBox("Vous devez sélectionner un licencié", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Only the MD5 hash of the password reaches `Cree`.
        Dim MD5Pass As String = MD5(TextBoxPW.Text)
        If ClefSign.Cree(licencie_clef.nom, _
                          licencie_clef.prenom, _
                         licencie_clef.structlic.STR_ID, _
                         False, _
                          licencie_clef.IND_ID, _
                          licencie_clef.LIC_ID, _
                          MD5Pass, _
                         licencie_clef.NumLicence, _
                         licencie_clef.NumLicence) = False Then
            ' A `False` result from `Cree` is reported through `traiterreur`, and the form stays
            ' open.
            traiterreur(False, "Création clef impossible", True)
            Exit Sub
        Else
            If MsgBox("La clef a été créée pour l'utilisateur " _
                      & licencie_clef.prenom & "  " _
                      & licencie_clef.nom & " " _
                      & "Souhaitez-vous Créer une autre clef signature ?", _
                      MsgBoxStyle.YesNo, _
                      "Création clef signature") = MsgBoxResult.Yes Then
                ' Answering Yes clears the selector text and both password boxes for another key.
                ' The previous `licencie_clef` is kept.
                sel_clef.Text = ""
                TextBoxPW.Text = ""
                TextBoxPW2.Text = ""
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub ComboLigue_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboLigue.SelectedIndexChanged
        ChangeLigue()
    End Sub

    Private Sub ButtonPrintLic_Click(sender As System.Object, e As System.EventArgs) Handles ButtonPrintLic.Click
        ' The button is hidden on load. The form is minimized while `Imprime_lic` runs and
        ' restored afterwards.
        Me.WindowState = FormWindowState.Minimized
        ' The hash of the current password is stored on the member before printing.
        licencie_clef.MD5Passw = MD5(TextBoxPW.Text)
        licencie_clef.Imprime_lic()
        Me.WindowState = FormWindowState.Normal
    End Sub
End Class
