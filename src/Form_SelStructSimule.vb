''' <summary>
''' Lets the user pick a structure to act on behalf of, stored in Util_en_cours.struct_simule,
''' through three cascading combos for ligue, comite and club. On load, initlistestruct reads the
''' user's own structure type (1 to 4) to decide which levels stay open; the levels above the user's
''' own are filled once and locked. Choosing a ligue rebuilds the comite list through ChangeLigue,
''' which then rebuilds the club list through ChangeComite, each filtering Data.listestructures on a
''' prefix of the parent's STR_NUM. The code reads each combo's SelectedIndex straight into the
''' matching array, so combo entries must stay in array order. ButtonSaisie commits the chosen club
''' and ButtonAbandon clears the choice.
''' </summary>
Public Class Form_SelStructSimule
    ''' <summary>
    ''' Taken from SaisieFeuilles on load; its struct gives the user's own level, and its
    ''' struct_simule both preselects the combos and receives the choice.
    ''' </summary>
    Public Util_en_cours As selrivan.utilisfeuille
    ''' <summary>
    ''' When True, ButtonSaisie records the choice without calling Change_Base.
    ''' </summary>
    Public ImportDataEnCours As Boolean = False

    ''' <summary>
    ''' Each list holds a parent or own structure at index 0, followed by the children found for it,
    ''' so index 0 means no child is chosen.
    ''' </summary>
    Public list_club() As selrivan.struct
    Public list_comite() As selrivan.struct
    Public list_ligue() As selrivan.struct

    Private Sub FormSelStructSimule_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Must be set before initlistestruct, which uses it at once.
        Util_en_cours = SaisieFeuilles.util_en_cours
        initlistestruct()
    End Sub
    Private Sub initlistestruct()
        ' ReDim to -1 leaves each array empty, so any level that is not reached below keeps zero
        ' entries.
        ReDim list_ligue(-1)
        ReDim list_comite(-1)
        ReDim list_club(-1)
        Dim numcomite As String
        Dim numclub As String
        Dim id_ligue As Integer = 0
        Dim id_comite As Integer = 0
        Dim id_club As Integer = 0

        ' A previous simulated choice supplies the ids to reselect; without one, they all stay 0.
        If Not IsNothing(Util_en_cours.struct_simule) Then
            With Util_en_cours.struct_simule
                id_ligue = .STR_LIGUE
                id_comite = .STR_COMITE
                id_club = .STR_ID
            End With
        End If

        ' The deeper the user's own level, the fewer combos stay enabled; a type outside 1 to 4
        ' leaves every list empty.
        Select Case Util_en_cours.struct.STR_TYP
            Case 1
                'ctype ligue chargé dans le tableau
                ReDim list_ligue(0)
                list_ligue(0) = Util_en_cours.struct
                ' No prefix filter is applied here: every type 2 structure in bk follows the
                ' user's own entry.
                For Each instruct As selrivan.struct In Data.listestructures.bk
                    Select Case instruct.STR_TYP
                        Case 2
                            ' ReDim Preserve to the current Count adds one slot; with 1 entry the
                            ' array grows to 2, and the new struct goes to index 1.
                            ReDim Preserve list_ligue(list_ligue.Count)
                            list_ligue(list_ligue.Count - 1) = instruct
                    End Select
                Next

                ComboLigue.Init(list_ligue, id_ligue)
                ' Called explicitly so the comite and club combos match the preselected ligue.
                ChangeLigue()
                ComboLigue.Visible = True
                ComboLigue.Enabled = True

            Case 2
                'ctype comite'
                numcomite = Util_en_cours.struct.STR_NUM
                ReDim list_ligue(0)
                list_ligue(0) = Util_en_cours.struct
                ReDim list_comite(0)
                list_comite(0) = Util_en_cours.struct
                ' Substring(0, 2) needs an STR_NUM of at least two characters; type 3 structures
                ' sharing that prefix become the selectable comites.
                For Each instruct As selrivan.struct In Data.listestructures.filtre(numcomite.Substring(0, 2), 0)
                    Select Case instruct.STR_TYP
                        Case 3
                            ReDim Preserve list_comite(list_comite.Count)
                            list_comite(list_comite.Count - 1) = instruct
                    End Select
                Next

                ComboLigue.Init(list_ligue, id_ligue)
                ComboComite.Init(list_comite, id_comite)
                ComboLigue.Visible = True
                ComboComite.Visible = True
                ComboLigue.Enabled = False
                ComboComite.Enabled = True

            Case 3
                'ctype club '
                numclub = Util_en_cours.struct.STR_NUM
                ' The ligue is found by number: for example, 1234567 gives the prefix 12 and the
                ' lookup number 1200000.
                numcomite = numclub.Substring(0, 2) & "00000"
                ReDim list_comite(0)
                list_comite(0) = Util_en_cours.struct
                ReDim list_ligue(0)
                list_ligue(0) = Data.Listestructures.chercheNum(numcomite)

                ReDim list_club(0)
                list_club(0) = Util_en_cours.struct
                ' Clubs are type 4 structures whose STR_NUM starts with the first four characters
                ' of the own number, for example 1234 for 1234567.
                For Each instruct As selrivan.struct In Data.listestructures.filtre(numclub.Substring(0, 4), 0)
                    Select Case instruct.STR_TYP
                        Case 4
                            ReDim Preserve list_club(list_club.Count)
                            list_club(list_club.Count - 1) = instruct
                    End Select
                Next

                ComboLigue.Init(list_ligue, id_ligue)
                ComboComite.Init(list_comite, id_comite)
                ComboClub.Init(list_club, id_club)

                ComboLigue.Visible = True
                ComboComite.Visible = True
                ComboClub.Visible = True

                ComboLigue.Enabled = False
                ComboComite.Enabled = False
                ComboClub.Enabled = True
            Case 4
                ReDim list_ligue(0)
                ' With a single own club, each level is looked up by id, and every combo stays
                ' disabled.
                list_ligue(0) = Data.Listestructures.chercheID(Util_en_cours.struct.STR_LIGUE)
                ComboLigue.Init(list_ligue, Util_en_cours.struct.STR_LIGUE)
                ReDim list_comite(0)
                list_comite(0) = Data.Listestructures.chercheID(Util_en_cours.struct.STR_COMITE)
                ComboComite.Init(list_comite, Util_en_cours.struct.STR_COMITE)
                ReDim list_club(0)
                list_club(0) = Data.Listestructures.chercheID(Util_en_cours.struct.STR_ID)
                ComboClub.Init(list_club, Util_en_cours.struct.STR_ID)

                ComboLigue.Visible = True
                ComboComite.Visible = True
                ComboClub.Visible = True

                ComboLigue.Enabled = False
                ComboComite.Enabled = False
                ComboClub.Enabled = False


        End Select

    End Sub
    ''' <summary>
    ''' Fills a combo with NUM-NOM labels in array order and selects the first; an empty array
    ''' leaves the combo untouched.
    ''' </summary>
    Private Sub InitCombox(ComboName As Hst_ComboSense, lstStruct() As selrivan.struct)

        If lstStruct.Count = 1 Then
            ComboName.Items.Clear()
            ComboName.Items.Add(lstStruct(0).STR_NUM & "-" & lstStruct(0).STR_NOM)
            ComboName.SelectedIndex = 0
        End If
        If lstStruct.Count > 1 Then
            'recuperation des ids'
            ComboName.Items.Clear()
            Dim tlegende() As String = {}
            Dim i = 0
            ReDim tlegende(lstStruct.Count - 1)
            For i = 0 To lstStruct.Count - 1
                tlegende(i) = lstStruct(i).STR_NUM & "-" & lstStruct(i).STR_NOM
            Next

            For Each instring As String In tlegende
                ComboName.Items.Add(instring)

            Next
            ComboName.SelectedIndex = 0

        End If

    End Sub

    Private Sub ComboLigue_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboLigue.SelectedIndexChanged
        ChangeLigue()
    End Sub

    Private Sub ComboComite_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboComite.SelectedIndexChanged
        ChangeComite()
    End Sub
    Private Sub ChangeComite()
        Dim incomite As selrivan.struct = Nothing
        ' Index -1 skips the rebuild, so list_club keeps its previous content.
        If ComboComite.SelectedIndex >= 0 Then

            incomite = list_comite(ComboComite.SelectedIndex)
            Dim id_club As Integer = 0

            If Not IsNothing(Util_en_cours.struct_simule) Then id_club = Util_en_cours.struct_simule.STR_ID
            ReDim list_club(-1)
            ' A comite entry with an STR_ID of 0 or less gets no clubs, and the club combo is
            ' hidden.
            If incomite.STR_ID > 0 Then
                'on rajoute le comite esquelette'
                ReDim list_club(-1)
                ' The comite itself takes index 0, so clubs start at index 1.
                ReDim Preserve list_club(0)
                list_club(0) = incomite

                ' Uses the same four-character prefix rule as initlistestruct, so STR_NUM must
                ' have at least four characters.
                For Each instruct As selrivan.struct In Data.listestructures.filtre(incomite.STR_NUM.Substring(0, 4), 0)
                    Select Case instruct.STR_TYP
                        Case 4
                            ReDim Preserve list_club(list_club.Count)
                            list_club(list_club.Count - 1) = instruct
                    End Select
                Next
                ComboClub.Visible = True
                ComboClub.Enabled = True
                ComboClub.Init(list_club, id_club)
            Else
                ComboClub.Visible = False
            End If
        End If
    End Sub
    Private Sub ComboClub_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboClub.SelectedIndexChanged
        ' Index 0 is the comite entry rather than a club, so only a real club replaces the
        ' simulated structure.
        If ComboClub.SelectedIndex > 0 Then Util_en_cours.struct_simule = list_club(ComboClub.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Returns the club entry once a comite other than index 0 is chosen, otherwise the selected
    ''' ligue; a combo with no selection (-1) raises IndexOutOfRangeException.
    ''' </summary>
    Private Function structfiltre() As selrivan.struct
        If ComboComite.Visible Then
            If ComboComite.SelectedIndex > 0 Then
                Return list_club(ComboClub.SelectedIndex)
            Else
                Return list_ligue(ComboLigue.SelectedIndex)
            End If
        Else
            Return list_ligue(ComboLigue.SelectedIndex)
        End If
    End Function

    Private Sub ButtonAbandon_Click(sender As Object, e As EventArgs) Handles ButtonAbandon.Click
        ' Clearing the choice before closing means no simulated structure stays active after
        ' cancelling.
        Util_en_cours.struct_simule = Nothing
        SaisieFeuilles.affmenu()
        Me.Close()
    End Sub

    Private Sub ButtonSaisie_Click(sender As Object, e As EventArgs) Handles ButtonSaisie.Click
        Try

            ' Index 0 is accepted here, so the comite entry itself can be committed; an empty
            ' list_club throws and falls into the Catch.
            Util_en_cours.struct_simule = list_club(ComboClub.SelectedIndex)

            ' During an import, only the in-memory choice is kept.
            If Not ImportDataEnCours Then Change_Base(Util_en_cours.struct_simule.STR_NUM, False, "")
            Me.Close()
        Catch ex As Exception
            ' Any failure, including one in Change_Base, discards the choice before closing.
            Util_en_cours.struct_simule = Nothing
            Me.Close()
            Exit Sub
        End Try


    End Sub
    Private Sub ChangeLigue()
        Dim inligue As selrivan.struct
        Dim id_comite As Integer = 0
        ' The previous simulated comite id is what the rebuilt comite combo preselects.
        If Not IsNothing(Util_en_cours.struct_simule) Then id_comite = Util_en_cours.struct_simule.STR_COMITE

        ' Index 0 is the user's own entry, so only a higher index loads comites.
        If ComboLigue.SelectedIndex > 0 Then
            inligue = list_ligue(ComboLigue.SelectedIndex)
            'avec le filtre on precharge les comites'
            ReDim list_comite(-1)
            ' The chosen ligue stays at index 0 ahead of the comites, which are filtered on the
            ' first two characters of its STR_NUM.
            ReDim Preserve list_comite(0)
            list_comite(list_comite.Count - 1) = inligue
            For Each instruct As selrivan.struct In Data.listestructures.filtre(inligue.STR_NUM.Substring(0, 2), 0)
                Select Case instruct.STR_TYP
                    Case 3
                        ReDim Preserve list_comite(list_comite.Count)
                        list_comite(list_comite.Count - 1) = instruct
                End Select
            Next
            ComboComite.Init(list_comite, id_comite)
            ComboComite.Enabled = True
            ComboComite.Visible = True
            ' Cascades at once so the club list follows the comite that was just preselected.
            ChangeComite()
        Else
            ' On index 0 or no selection, list_club is emptied and the lower combos are hidden, so
            ' ButtonSaisie then throws and clears the choice.
            ReDim list_club(-1)
            ComboComite.Visible = False
            ComboClub.Visible = False
        End If


    End Sub
End Class
