' Lets the user narrow a hierarchy of structures down to one club, pick a day on a calendar and a
' match on that day, then open the entry form for that match's sheet. initlistestruct fills the
' league, committee and club combos according to the type of the user's own structure. ChangeLigue
' and ChangeComite rebuild the lower lists whenever a higher combo changes. Choosing a club stores
' it in Util_en_cours.struct_simule, which the calendar marks and the day-click match lookup then
' read. ButtonSaisie_Click either brings forward a sheet form already open for the chosen match or
' builds a new one.
Imports OleDb
Imports SaisieFeuilleHand.selrivan
Public Class Form_SelectionFeuille
    ''' <summary>
    ''' Each list is read with the SelectedIndex of the combo of the same level, so it must stay in
    ''' step with the items Init puts in that combo; entry 0 is usually the parent structure rather
    ''' than a child.
    ''' </summary>
    Public list_club() As struct
    Public list_comite() As struct
    Public list_ligue() As struct
    Public Util_en_cours As utilisfeuille
    ''' <summary>
    ''' Match ids, one per ComboRencontre item in the same order, written by InitComboRenc and read
    ''' by ButtonSaisie_Click.
    ''' </summary>
    Private lstIdconc() As Integer = {}
    ''' <summary>
    ''' Raw match strings for the last day queried; SelDateConc uses its count to show or hide the
    ''' match combo.
    ''' </summary>
    Private DesRencontre() As String = {}

    Private Sub FormSelectionFeuille_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MonthCalendar.Visible = False
        MonthCalendar.Enabled = False
        ComboRencontre.Visible = False
        ComboRencontre.Enabled = False
        ' The current user is taken from the SaisieFeuilles form, so that form must have set it
        ' before this one loads.
        Util_en_cours = My.Forms.SaisieFeuilles.util_en_cours
        initlistestruct()
        MonthCalendar.SelectDate(Now())
        ' While no club has been simulated, Initlisterenc queries nothing, DesRencontre stays
        ' empty and the match controls stay hidden.
        SelDateConc(Now())
    End Sub

    ''' <summary>
    ''' Fills the combos from Util_en_cours.struct.STR_TYP, with the user's own structure as entry 0
    ''' and its children after it; levels above the user are shown disabled and the lowest level
    ''' offered is enabled.
    ''' </summary>
    Private Sub initlistestruct()
        ReDim list_ligue(-1)
        ReDim list_comite(-1)
        ReDim list_club(-1)
        Dim numc, nuln As String
        Dim id_ligue As Integer = 0
        Dim id_comite As Integer = 0
        Dim id_club As Integer = 0

        ' A previously simulated structure supplies the ids passed to each Init call, 0 when there
        ' is none.
        If Not IsNothing(Util_en_cours.struct_simule) Then
            With Util_en_cours.struct_simule
                id_ligue = .STR_LIGUE
                id_comite = .STR_COMITE
                id_club = .STR_ID
            End With
        End If
        With Util_en_cours
            Select Case .struct.STR_TYP
                Case 1
                    ReDim list_ligue(0)
                    list_ligue(0) = .struct
                    ' Type 1: every type 2 structure in the full list is appended after the user's
                    ' own entry.
                    For Each stc In Data.listestructures.bk
                        Select Case stc.STR_TYP
                            Case 2
                                ReDim Preserve list_ligue(list_ligue.Count)
                                list_ligue(list_ligue.Count - 1) = stc
                        End Select
                    Next
                    ComboLigue.Init(list_ligue, id_ligue)
                    ' Only this branch builds the committee list immediately, through ChangeLigue.
                    ChangeLigue()
                    ComboLigue.Visible = True
                    ComboLigue.Enabled = True
                Case 2
                    nuln = .struct.STR_NUM
                    ReDim list_ligue(0)
                    list_ligue(0) = .struct
                    ReDim list_comite(0)
                    list_comite(0) = .struct
                    ' Committees are the type 3 structures whose number starts with the same two
                    ' characters as the user's number.
                    For Each stc In Data.listestructures.filtre(nuln.Substring(0, 2), 0)
                        Select Case stc.STR_TYP
                            Case 3
                                ReDim Preserve list_comite(list_comite.Count)
                                list_comite(list_comite.Count - 1) = stc
                        End Select
                    Next
                    ComboLigue.Init(list_ligue, id_ligue)
                    ComboComite.Init(list_comite, id_comite)
                    ComboLigue.Visible = True
                    ComboComite.Visible = True
                    ComboLigue.Enabled = False
                    ComboComite.Enabled = True
                Case 3
                    numc = .struct.STR_NUM
                    ' The league number is rebuilt from the committee's: for "1234567" it becomes
                    ' "12" & "00000" = "1200000", then looked up with chercheNum.
                    nuln = numc.Substring(0, 2) & "00000"
                    ReDim list_comite(0)
                    list_comite(0) = .struct
                    ReDim list_ligue(0)
                    list_ligue(0) = Data.listestructures.chercheNum(nuln)
                    ReDim list_club(0)
                    list_club(0) = .struct
                    ' Clubs are the type 4 structures sharing the committee's first four
                    ' characters; entry 0 stays the committee itself.
                    For Each stc In Data.listestructures.filtre(numc.Substring(0, 4), 0)
                        Select Case stc.STR_TYP
                            Case 4
                                ReDim Preserve list_club(list_club.Count)
                                list_club(list_club.Count - 1) = stc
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
                    ' Type 4: each combo gets a single entry looked up by the id stored on the
                    ' user's structure, and all three are disabled so nothing can be changed.
                    ReDim list_ligue(0)
                    list_ligue(0) = Data.listestructures.chercheID(.struct.STR_LIGUE)
                    ComboLigue.Init(list_ligue, .struct.STR_LIGUE)
                    ReDim list_comite(0)
                    list_comite(0) = Data.listestructures.chercheID(.struct.STR_COMITE)
                    ComboComite.Init(list_comite, .struct.STR_COMITE)
                    ReDim list_club(0)
                    list_club(0) = Data.listestructures.chercheID(.struct.STR_ID)
                    ComboClub.Init(list_club, .struct.STR_ID)
                    ComboLigue.Visible = True
                    ComboComite.Visible = True
                    ComboClub.Visible = True
                    ComboLigue.Enabled = False
                    ComboComite.Enabled = False
                    ComboClub.Enabled = False
            End Select
        End With
    End Sub


    Private Sub ComboComite_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboComite.SelectedIndexChanged
        ChangeComite()
    End Sub

    ''' <summary>
    ''' Rebuilds the club list for the chosen committee: entry 0 is the committee, then every type 4
    ''' structure whose number shares its first four characters. With no selection or an empty
    ''' committee list the club combo is hidden instead.
    ''' </summary>
    Private Sub ChangeComite()
        Dim structcomit, structclub As struct : Dim nuln As String
        Dim id_club As Integer = 0
        If Not IsNothing(Util_en_cours.struct_simule) Then
            id_club = Util_en_cours.struct_simule.STR_ID
        End If
        ReDim list_club(-1)
        If ComboComite.SelectedIndex >= 0 And list_comite.Count > 0 Then
            structcomit = list_comite(ComboComite.SelectedIndex)
            ReDim list_club(-1)
            ReDim Preserve list_club(0)
            list_club(0) = structcomit
            nuln = structcomit.STR_NUM
            For Each stc In Data.listestructures.filtre(nuln.Substring(0, 4), 0)
                Select Case stc.STR_TYP
                    Case 4
                        ReDim Preserve list_club(list_club.Count)
                        list_club(list_club.Count - 1) = stc
                End Select
            Next
            ComboClub.Visible = True
            ComboClub.Enabled = True
            ComboClub.Init(list_club, id_club)
        Else
            ComboClub.Visible = False
        End If
    End Sub

    Private Sub changeclub()
        ' Entry 0 of a committee's club list is the committee itself, not a club to work for.
        If list_club(ComboClub.SelectedIndex).STR_TYP <> 4 Then Exit Sub
        ' The chosen club becomes the simulated structure that the calendar and match lookups
        ' read.
        Util_en_cours.struct_simule = list_club(ComboClub.SelectedIndex)
        ' Outside CONST_MODEESSAI, Change_Base is called with the club's number before its lists
        ' are loaded.
        If Not CONST_MODEESSAI Then
            Change_Base(Util_en_cours.struct_simule.STR_NUM, False, "")
        End If
        initlistechamp()
        My.Forms.SaisieFeuilles.affmenu()
        ' The calendar only becomes usable once an actual club has been chosen.
        MonthCalendar.Visible = True
        MonthCalendar.Enabled = True
    End Sub

    Private Sub ComboClub_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboClub.SelectedIndexChanged
        changeclub()
    End Sub

    ''' <summary>
    ''' Returns the selected club when a committee past entry 0 is chosen, and the selected league
    ''' in every other case.
    ''' </summary>
    Private Function structfiltre() As struct
        Dim str_account As struct
        If ComboComite.Visible Then
            If ComboComite.SelectedIndex > 0 Then
                str_account = list_club(ComboClub.SelectedIndex)
            Else
                str_account = list_ligue(ComboLigue.SelectedIndex)
            End If
        Else
            str_account = list_ligue(ComboLigue.SelectedIndex)
        End If
        Structfiltre = str_account
    End Function


    ''' <summary>
    ''' Loads competitions and calendar marks for the structure being worked for: a user of type
    ''' below 4 needs a club chosen past entry 0, while a type 4 user always works for its own
    ''' structure.
    ''' </summary>
    Private Sub initlistechamp()
        If Util_en_cours.struct.STR_TYP < 4 Then
            If ComboClub.SelectedIndex > 0 Then
                Util_en_cours.struct_simule = list_club(ComboClub.SelectedIndex)
                Data.listechamp.initfromSTR_ID(Util_en_cours.struct_simule, False)
                initlistejournee()
            End If
        Else
            Util_en_cours.struct_simule = Util_en_cours.struct
            Data.listechamp.initfromSTR_ID(Util_en_cours.struct, False)
            initlistejournee()
        End If
    End Sub

    Private Sub initlistejournee()
        ' Asks for the club's match dates; the old marks are cleared before each date is added in
        ' coral, so a previously chosen club's dates do not remain.
        Data.listedaterenc.initfromClub(Util_en_cours.struct_simule.STR_ID, False)
        MonthCalendar.Dates.Clear()
        For Each d As Date In Data.listedaterenc.d
            Dim myDateItem As Pabo.Calendar.DateItem = New Pabo.Calendar.DateItem
            myDateItem.Date = d
            myDateItem.Range = d
            myDateItem.BackColor1 = Color.Coral
            MonthCalendar.Dates.Add(myDateItem)
        Next
        Me.MonthCalendar.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the combo with each day's ChaineDes text and selects the first; with an empty list the
    ''' combo is left untouched.
    ''' </summary>
    Private Sub InitComboJournee(ByVal ComboName As Hst_comboSense, ByVal lstjsp As listeJournees)
        If lstjsp.listeJournee.Count = 1 Then
            ComboName.Items.Clear()
            ComboName.Items.Add(lstjsp.listeJournee(0).ChaineDes())
            ComboName.SelectedIndex = 0
        End If
        If lstjsp.listeJournee.Count > 1 Then
            ComboName.Items.Clear()
            Dim Lstjournees(-1) As String
            ReDim Lstjournees(lstjsp.listeJournee.Count - 1)
            For I As Integer = 0 To (lstjsp.listeJournee.Count - 1)
                Lstjournees(I) = lstjsp.listeJournee(I).ChaineDes()
            Next
            For Each Journees In Lstjournees
                ComboName.Items.Add(Journees)
            Next
            ComboName.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as InitComboJournee, with dates shown as dd/MM/yy; an empty list leaves the
    ''' combo untouched.
    ''' </summary>
    Private Sub InitComboDate(ByVal ComboName As Hst_comboSense, ByVal lstdate As listeDateRenc)
        If lstdate.d.Count = 1 Then
            ComboName.Items.Clear()
            ComboName.Items.Add(lstdate.d(0).ToString("dd/MM/yy"))
            ComboName.SelectedIndex = 0
        End If
        If lstdate.d.Count > 1 Then
            ComboName.Items.Clear()
            Dim Lstrenc(-1) As String
            ReDim Lstrenc(lstdate.d.Count - 1)
            For I As Integer = 0 To (lstdate.d.Count - 1)
                Lstrenc(I) = lstdate.d(I).ToString("dd/MM/yy")
            Next
            For Each renc In Lstrenc
                ComboName.Items.Add(renc)
            Next
            ComboName.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Each entry is split on "|" into at most three parts: parts 0 and 2 are joined as the item
    ''' text and part 1 is its match id, so "A|42|B" shows "AB" with id 42; any further "|" stays
    ''' inside part 2.
    ''' </summary>
    Private Sub InitComboRenc(ByVal ComboName As Hst_comboSense, ByVal lstrenc() As String)
        Try
            ComboName.Items.Clear()
            ' One entry and several entries end the same way: lstIdconc is resized to the item
            ' count, item 0 is selected and the combo is shown.
            If lstrenc.Count = 1 Then
                ComboName.Items.Clear()
                Dim tblCh() As String = lstrenc(0).Split("|".ToCharArray, 3)
                ComboName.Items.Add(tblCh(0) & tblCh(2))
                ReDim lstIdconc(0)
                lstIdconc(0) = CInt(tblCh(1))
                ComboName.SelectedIndex = 0
                ComboName.Visible = True
            Else
                If lstrenc.Count > 1 Then
                    ComboName.Items.Clear()
                    ReDim lstIdconc(lstrenc.Count - 1)
                    Dim Icp As Integer = 0 : Dim tblCh() As String
                    For Each renc In lstrenc
                        tblCh = renc.Split("|".ToCharArray, 3)
                        lstIdconc(Icp) = CInt(tblCh(1))
                        Icp += 1
                        ComboName.Items.Add(tblCh(0) & tblCh(2))
                    Next
                    ComboName.SelectedIndex = 0
                    ComboName.Visible = True
                Else
                    ' An empty list clears and hides the combo.
                    ComboName.Items.Clear()
                    ComboName.Visible = False
                End If
            End If
        Catch ex As Exception
            traiterreur(True, "Erreur InitComboRenc :" & ComboName.Name & " -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the matches of the given day and shows the label and match combo only when there is at
    ''' least one; the label gives the full day name followed by dd/MM/yyyy.
    ''' </summary>
    Private Sub SelDateConc(ByVal dateSel As Date)
        Me.Cursor = Cursors.WaitCursor
        Initlisterenc(dateSel)
        If DesRencontre.Count > 0 Then
            LabelDate.Text = "Rencontres du " + dateSel.ToString("dddd  dd/MM/yyyy")
            LabelDate.Visible = True
            ComboRencontre.Visible = True
            ComboRencontre.Enabled = True
        Else
            LabelDate.Visible = False
            ComboRencontre.Visible = False
            ComboRencontre.Enabled = False
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub MonthCalendar_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar.DayClick
        SelDateConc(e.Date)
    End Sub

    ''' <summary>
    ''' Without a simulated structure nothing is queried and DesRencontre keeps its previous
    ''' content.
    ''' </summary>
    Private Sub Initlisterenc(ByVal seldate)
        If Not IsNothing(Util_en_cours.struct_simule) Then
            DesRencontre = Data.listeRencontre.ListeDesRenc(Util_en_cours.struct_simule.STR_ID, seldate)
            InitComboRenc(ComboRencontre, DesRencontre)
        End If
    End Sub

    Private Sub ButtonSaisie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaisie.Click
        Me.Cursor = Cursors.WaitCursor
        Dim I_Index As Integer = 0
        Dim idconc As Integer = 0
        I_Index = ComboRencontre.SelectedIndex
        ' Each guard shows the same message, closes the progress form and restores the cursor
        ' before leaving; an id of 0 is treated as no match chosen.
        If I_Index < 0 Then
            MsgBox("Veuillez Sélectionner une rencontre au préalable", MsgBoxStyle.Exclamation)
            Form_Evolution.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If IsNothing(lstIdconc(I_Index)) Then
            MsgBox("Veuillez Sélectionner une rencontre au préalable", MsgBoxStyle.Exclamation)
            Form_Evolution.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If lstIdconc(I_Index) = 0 Then
            MsgBox("Veuillez Sélectionner une rencontre au préalable", MsgBoxStyle.Exclamation)
            Form_Evolution.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        idconc = lstIdconc(I_Index)

        If Not IsNothing(idconc) Then
            ' If a sheet form for this match is already open it is brought forward instead of
            ' opening a second one.
            For Each f In Formfeuille
                If f.FeuilleEdite.conclusion.CON_ID = idconc Then
                    f.MaximizeBox = True
                    f.BringToFront()
                    f.Focus()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Next
        End If

        ' A stored sheet decides the form type through EstBeach; without one, the match's
        ' competition type decides, CONST_TYPE_BEACH choosing the beach form.
        Dim feuil As feuille = Data.listefeuille.chercheID(idconc, True)
        ' Left untyped so it can hold either form class; its members are resolved at run time.
        Dim Formfeu
        If If(IsNothing(feuil), Data.listeRencontre.chercheID(idconc).champ.COMP_TYPE_ID = CONST_TYPE_BEACH, feuil.EstBeach) Then
            Formfeu = New Form_SaisieBeach()
        Else
            Formfeu = New Form_SaisieFeuille()
        End If
        ' The new form is added to Formfeuille before its sheet is loaded, so a later click for
        ' the same match finds it in the loop above.
        ReDim Preserve Formfeuille(Formfeuille.Count)
        Formfeuille(Formfeuille.Count - 1) = Formfeu
        Form_Evolution.Show()
        Form_Evolution.BringToFront()

        ' Every path makes six PerformStep calls: three up to the branch and three in either
        ' branch.
        Form_Evolution.ProgressBar.PerformStep()
        Form_Evolution.ProgressBar.PerformStep()

        Formfeu.FeuilleEdite = feuil
        Form_Evolution.ProgressBar.PerformStep()
        ' No stored sheet: a new one is built from the match id and initialised from its
        ' conclusion.
        If IsNothing(Formfeu.FeuilleEdite) Then
            Log_Action("creation feuille con_id=" & idconc)
            Formfeu.FeuilleEdite = New feuille(idconc)
            Form_Evolution.ProgressBar.PerformStep()
            Formfeu.FeuilleEdite.InitConc(Formfeu.FeuilleEdite.conclusion)
            Dim NomFichier As String = Formfeu.FeuilleEdite.NomFichSveExistant
            If NomFichier <> "" Then
                Dim XMLF As New XMLFeuille
                ' A saved file is read back only when the date it records equals the match date,
                ' so a save made for another date is ignored.
                If Formfeu.FeuilleEdite.conclusion.dateRenc = XMLF.LitDateConcXML(NomFichier) Then
                    Formfeu.FeuilleEdite.lit_fdme(NomFichier)
                End If
            End If
            Form_Evolution.ProgressBar.PerformStep()
            Form_Evolution.ProgressBar.PerformStep()
        Else
            Log_Action("ouverture feuille fem_id=" & Formfeu.FeuilleEdite.FEM_ID)
            Form_Evolution.ProgressBar.PerformStep()
            Form_Evolution.ProgressBar.PerformStep()
            Form_Evolution.ProgressBar.PerformStep()
        End If
        Formfeu.Activate()
        Formfeu.Visible = False
        Formfeu.Show()
        ' The title is set from the competition's CodeSelrivan after the form has been shown.
        Formfeu.Text = Formfeu.FeuilleEdite.conclusion.champ.CodeSelrivan & " - Saisie Feuille "
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ComboLigue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboLigue.SelectedIndexChanged
        ChangeLigue()
    End Sub

    ''' <summary>
    ''' Entry 0 of the league list is the user's own structure, so selecting it hides both lower
    ''' combos. Any other league gets a committee list headed by that league and filled with type 3
    ''' structures sharing its first two characters, after which ChangeComite rebuilds the clubs.
    ''' </summary>
    Private Sub ChangeLigue()
        Dim id_comite As Integer = 0
        If Not IsNothing(Util_en_cours.struct_simule) Then
            id_comite = Util_en_cours.struct_simule.STR_COMITE
        End If
        If ComboLigue.SelectedIndex > 0 Then
            Dim structligue As struct = list_ligue(ComboLigue.SelectedIndex)
            ReDim list_comite(-1)
            ReDim Preserve list_comite(0)
            list_comite(list_comite.Count - 1) = structligue
            Dim nuln As String = structligue.STR_NUM
            For Each stc In Data.listestructures.filtre(nuln.Substring(0, 2), 0)
                Select Case stc.STR_TYP
                    Case 3
                        ReDim Preserve list_comite(list_comite.Count)
                        list_comite(list_comite.Count - 1) = stc
                End Select
            Next
            ComboComite.Init(list_comite, id_comite)
            ComboComite.Enabled = True
            ComboComite.Visible = True
            ChangeComite()
        Else
            ComboComite.Visible = False
            ComboClub.Visible = False
        End If
    End Sub

    Private Sub ButtonAbandon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAbandon.Click
        Close()
    End Sub

End Class
