' Provides a text box that filters a collection of licensees as the user types and shows the
' matches in a companion list box placed on the form under the box. init stores the collection,
' positions and styles the list, then runs appfiltre. GotFocus and TextChanged rerun appfiltre,
' which rebuilds the private listenom array of "display text | LIC_ID" strings, sorts it and fills
' the list with the display part. Pressing Enter, validating the box or clicking an active list
' reads the LIC_ID back from listenom, resolves it with chercheID and raises OnLicSelected with a
' SelectLicArgs. All of these paths lock on listenom's SyncRoot.
Option Explicit On
Imports SaisieFeuilleHand.selrivan
''' <summary>
''' Carries the chosen licensee to OnLicSelected handlers. The constructor throws when given
''' Nothing, so a handler always receives an instance.
''' </summary>
Public Class SelectLicArgs
    Inherits System.EventArgs
    Private myEventLic As lic = Nothing

    Public Sub New(licencie As lic)
        If licencie Is Nothing Then
            Throw New System.NullReferenceException()
        End If
        Me.myEventLic = licencie
    End Sub

    Public ReadOnly Property licencie As lic
        Get
            Return myEventLic
        End Get
    End Property
End Class

Public Class TextSelectLic
    Inherits TextBox

    ''' <summary>
    ''' Caps how many sorted matches are added while the list is inactive; an active list receives
    ''' every match.
    ''' </summary>
    Private Const NB_ELT_AFFICH = 7
    Public listLicencies As listelicencie
    Public ListLic As System.Windows.Forms.ListBox
    ''' <summary>
    ''' STR_ID values a licensee's structure must belong to; an empty array turns the structure
    ''' filter off.
    ''' </summary>
    Public filt_struct(-1) As Integer
    ''' <summary>
    ''' Sorted entries of the form "display text | LIC_ID", kept in the same order as the list items
    ''' so that a list index can be used to read back an id.
    ''' </summary>
    Dim listenom(-1) As String
    Dim listefiltre(-1) As String
    'gestion des filtres
    Public NomLicOri As String = "" 'propriété c'est le nom par du nom/prenom
    Public filt_nom As String = "" 'champ où se fait le filtre
    Public filt_agemin As Integer = 0 '=0 pas de filtre
    Public filt_agemax As Integer = 0 '=0 pas de filtre
    Public filt_sexe As Integer = 0 '= 0 si pas de filtre; 1 ou 2 ici ici c'est sexe imposé
    ''' <summary>
    ''' When True, only licensees whose conv_ok is True pass.
    ''' </summary>
    Public filt_conv As Boolean = False
    ''' <summary>
    ''' When True, licensees born after the date 18 years before date_majeur are excluded;
    ''' date_majeur defaults to the moment the control was created.
    ''' </summary>
    Public filt_majeur As Boolean = False
    Public date_majeur As Date = Now
    ''' <summary>
    ''' A licensee passes if its Qualites contains at least one of these values; an empty array
    ''' turns the filter off.
    ''' </summary>
    Public filt_qualite(-1) As Integer 'tableau des qualifications recherchées
    ''' <summary>
    ''' Left at its default, this filter is off; once a date is set, only QUALIFIE licensees whose
    ''' Date_Qualif to Date_FinVal range contains it pass.
    ''' </summary>
    Public filt_datequalif As Date = Nothing
    ''' <summary>
    ''' When True, the list shows licence numbers instead of names, and init makes the list Width +
    ''' 20 wide instead of Width + 100.
    ''' </summary>
    Dim z_afflic As Boolean = False 'flag aff numéro de licence
    Dim z_affclub As Boolean = False 'flag aff du club
    ''' <summary>
    ''' Must be set through ListeActive before init is called: the constructor tests it while it
    ''' still holds False, so the click handler is attached only in init.
    ''' </summary>
    Dim z_ListeActive As Boolean = False 'flag de liste active / inactive
    Public Offset_X As Integer = 0
    Public Offset_Y As Integer = 0
    ''' <summary>
    ''' Result of the latest lookup; it is Nothing after a click with no selected item or a failed
    ''' lookup.
    ''' </summary>
    Public licselect As selrivan.lic = Nothing

    Public Overloads Property OffsetX As Integer
        Get
            Return Offset_X
        End Get
        Set(value As Integer)
            Offset_X = value
        End Set
    End Property

    Public Overloads Property OffsetY As Integer
        Get
            Return Offset_Y
        End Get
        Set(value As Integer)
            Offset_Y = value
        End Set
    End Property

    Public Overloads Property afflic As Boolean
        Get
            Return z_afflic
        End Get
        Set(value As Boolean)
            z_afflic = value
        End Set
    End Property

    Public Overloads Property affclub As Boolean
        Get
            Return z_affclub
        End Get
        Set(value As Boolean)
            z_affclub = value
        End Set
    End Property
    Public Overloads Property LicSelected As lic
        Get
            Return licselect
        End Get
        Set(value As lic)
        End Set
    End Property
    Public Overloads Property ListeActive As Boolean
        Get
            Return z_ListeActive
        End Get
        Set(value As Boolean)
            z_ListeActive = value
        End Set
    End Property
    ''' <summary>
    ''' Raised by setlic, by Enter or validation with a single match, by a click on an active list,
    ''' and with an empty new lic when focus leaves while nothing matches.
    ''' </summary>
    Public Event OnLicSelected As LicGeneratedEventHandler
    Delegate Sub LicGeneratedEventHandler(sender As Object, e As SelectLicArgs)

    ''' <summary>
    ''' The list is created hidden and without a parent; init must run once the box sits on a form
    ''' to place and show it correctly.
    ''' </summary>
    Sub New()
        ListLic = New System.Windows.Forms.ListBox()
        ListLic.Visible = False
        If z_ListeActive Then
            AddHandler Me.ListLic.Click, AddressOf SelectLic
        End If
    End Sub

    Public Overloads Sub SetFont(newFont As System.Drawing.Font, ByVal valeur As Boolean)
        newFont = Me.Font
        Me.Font = newFont
    End Sub

    Public Overloads Sub init(ByRef listelic As selrivan.listelicencie)
        SyncLock listenom.SyncRoot
            listLicencies = listelic
            ReDim listenom(listelic.listeLic.Count - 1)

            ' FindForm gives Nothing while the box is not yet on a form; the position below then
            ' falls back to the box's own Location.
            Me.ListLic.Parent = Me.FindForm
            If z_afflic = True Then
                ListLic.Width = Me.Width + 20
            Else
                ListLic.Width = Me.Width + 100
            End If
            ' As written, OffsetX shifts the list vertically and OffsetY horizontally. The list sits
            ' on the form, under the box wherever the box's container is.
            Dim PosBox As Point = Me.Location
            ' Converts the box position from its container's coordinates to the form's through
            ' screen coordinates. Example: a box at (5, 5) inside a panel whose client area starts
            ' at form point (100, 200) gives (105, 205), so the list's Top is 205 + Height + 10 +
            ' Offset_X.
            If Not IsNothing(ListLic.Parent) AndAlso Not IsNothing(Me.Parent) Then PosBox = ListLic.Parent.PointToClient(Me.Parent.PointToScreen(Me.Location))
            ListLic.Top = PosBox.Y + Me.Height + 10 + Offset_X
            ListLic.Left = PosBox.X + 10 + Offset_Y
            ListLic.Name = "ListLic_" + Me.Name
            ' An active list is clickable, green-yellow and always shows a scroll bar; an inactive
            ' one is disabled, light cyan and serves only as a preview.
            If z_ListeActive Then
                AddHandler ListLic.Click, AddressOf SelectLic
                ListLic.Enabled = True
                ListLic.BackColor = Color.GreenYellow
                ListLic.ScrollAlwaysVisible = True
            Else
                ListLic.Enabled = False
                ListLic.BackColor = Color.LightCyan
                ListLic.ScrollAlwaysVisible = False
            End If
            appfiltre()
        End SyncLock

    End Sub

    ''' <summary>
    ''' Works in two passes: the first applies every enabled filter plus the typed name terms. If no
    ''' entry survives, a second pass drops the sex, age, structure, qualification, date, convention
    ''' and adult filters and keeps only licensees with a 13-character number, an accepted state and
    ''' all of the name terms.
    ''' </summary>
    Public Sub appfiltre()
        Dim MustAdd As Boolean
        Dim nomlic As String = ""
        Dim Nomupper As String = ""
        Dim Nomass(-1) As String
        Dim i As Integer = 0
        Dim filtreemploi As Boolean = False
        Dim filtresexe As Boolean = False
        Dim filtrestruct As Boolean = False
        Dim filtreagemax As Boolean = False
        Dim filtreagemin As Boolean = False
        Dim filtrequalif As Boolean = False
        Dim filtredateQualif As Boolean = False
        Dim datemajeur As Date = Now

        SyncLock listenom.SyncRoot
            If filt_majeur = True Then : datemajeur = date_majeur.AddYears(-18) : End If

            ' Without a collection from init, the list is left untouched.
            If IsNothing(listLicencies) Then Return
            ReDim listenom(listLicencies.listeLic.Count - 1)
            ' NomLicOri and filt_nom are upper-cased, joined by a space and split on spaces. Each
            ' non-blank piece must then occur in the upper-cased display text. Example: NomLicOri
            ' "ABC" and filt_nom "de" give the terms ABC and DE. Empty pieces left by repeated
            ' spaces are skipped by the Trim test below.
            If filt_nom <> "" Or NomLicOri <> "" Then Nomass = Split(NomLicOri.ToUpper & " " & filt_nom.ToUpper, " ") : filtreemploi = True
            If filt_sexe = 1 Or filt_sexe = 2 Then filtresexe = True
            If filt_agemax > 0 Then filtreagemax = True
            If filt_agemin > 0 Then filtreagemin = True
            If filt_qualite.Count > 0 Then filtrequalif = True
            ' A date left at Nothing equals the default Date value, so the filter is switched on
            ' only by a real date.
            If Not IsNothing(filt_datequalif) Then If (IsDate(filt_datequalif) And filt_datequalif <> Nothing) Then filtredateQualif = True
            If filt_struct.Count > 0 Then filtrestruct = True
            ' Each licensee is tested on its own. An exception on one entry is reported through
            ' traiterreur, and the loop goes on with the next entry.
            For Each lc In Me.listLicencies.listeLic
                Try
                    If Not IsNothing(lc) Then
                        MustAdd = True
                        ' Only the values 1 and 2 switch the sex filter on; any other value lets
                        ' every sex pass.
                        If filtresexe AndAlso lc.sexe <> filt_sexe Then
                            MustAdd = False ' si critere de sexe verifier que le sexe correspond
                        End If

                        If filtreagemax AndAlso lc.age > filt_agemax Then
                            MustAdd = False
                        End If
                        If filtreagemin AndAlso lc.age < filt_agemin Then
                            MustAdd = False
                        End If
                        If filt_majeur Then
                            If lc.dateNaiss > datemajeur Then MustAdd = False
                        End If

                        ' A licensee without a structure is excluded whenever the structure filter
                        ' is on.
                        If filtrestruct Then
                            If IsNothing(lc.structlic) Then
                                MustAdd = False
                            Else
                                If Array.IndexOf(filt_struct, lc.structlic.STR_ID) < 0 Then MustAdd = False
                            End If
                        End If
                        'filtre sur la qualification
                        If filtrequalif Then
                            Dim qualiflic As Boolean = False
                            For Each qualif As Integer In filt_qualite
                                If lc.Qualites.Contains(qualif) Then qualiflic = True
                            Next

                            If qualiflic = False Then MustAdd = False
                        End If


                        'filtre sur la date de validité de la licence
                        If filtredateQualif Then
                            If lc.Etat <> "QUALIFIE" Then
                                MustAdd = False
                            Else
                                ' Both dates must be valid, or the licensee is excluded. A
                                ' licensee passes only when Date_Qualif <= filt_datequalif <=
                                ' Date_FinVal.
                                If IsDate(lc.Date_Qualif) And IsDate(lc.Date_FinVal) Then
                                    If lc.Date_Qualif > filt_datequalif Or lc.Date_FinVal < filt_datequalif Then MustAdd = False
                                Else
                                    MustAdd = False
                                End If
                            End If

                        End If
                        If Me.filt_conv = True AndAlso lc.conv_ok = False Then
                            MustAdd = False
                        End If
                        If MustAdd = True Then
                            ' Display text is either the licence number or "NAME EP MARRIEDNAME
                            ' firstname", with the married name added only when it is non-blank.
                            If z_afflic = True Then
                                nomlic = lc.NumLicence
                            Else
                                nomlic = lc.nom.ToUpper
                                If Not IsNothing(lc.nom_epouse) AndAlso lc.nom_epouse.Trim <> "" Then
                                    nomlic = nomlic + " EP " + lc.nom_epouse.ToUpper
                                End If
                                nomlic = nomlic + " " + lc.prenom.ToLower
                            End If

                            If Me.z_affclub And Not IsNothing(lc.structlic) Then

                                ' With affclub on, six characters starting at index 7 of the
                                ' licence number are added in brackets, but only for numbers
                                ' longer than 12 characters. The club's STR_NOM follows in
                                ' parentheses.
                                If lc.NumLicence.Length > 12 Then nomlic = nomlic + " [" + lc.NumLicence.Substring(7, 6) + "] "
                                nomlic = nomlic + " (" + lc.structlic.STR_NOM + ")"
                            End If
                            ' Name terms are matched against the whole display text, so a term can
                            ' also match the club name or licence fragment.
                            Nomupper = nomlic.ToUpper
                            If filtreemploi Then
                                For Each nomass1 As String In Nomass
                                    If Trim(nomass1) <> "" Then If InStr(1, Nomupper, nomass1) <= 0 Then MustAdd = False
                                Next
                            End If
                            ' LIC_ID goes after " | " so sorting follows the display text, and the
                            ' id can be read back from LastIndexOf(" | ") + 3. Example: "ABC de |
                            ' 42" yields "42".
                            nomlic = nomlic + " | " & lc.LIC_ID
                            If MustAdd = True Then
                                listenom(i) = nomlic
                                i = i + 1
                            End If


                        End If

                    End If
                Catch ex As Exception
                    FonctionsFeuille.traiterreur(False, "erreur TextSelectLic.appfiltre " + ex.Message + vbCrLf + ex.StackTrace, True)
                End Try
            Next
            ' Shrinks the array to the kept entries; with none kept, i - 1 is -1 and the array
            ' becomes empty.
            ReDim Preserve listenom(i - 1)
            ' Sorting here fixes the order that both the list items and the later index lookups
            ' rely on.
            System.Array.Sort(listenom)
            ListLic.Items.Clear()
            For Each nom As String In listenom
                If z_ListeActive Then
                    ListLic.Items.Add(nom.Substring(0, nom.LastIndexOf(" | ")))
                Else

                    ' Inactive mode shows only the first NB_ELT_AFFICH sorted matches.
                    If ListLic.Items.Count < NB_ELT_AFFICH Then
                        ListLic.Items.Add(nom.Substring(0, nom.LastIndexOf(" | ")))
                    End If
                End If
            Next
            If ListLic.Items.Count = 0 Then
                ' i is still 0 at this point, because an empty list means the first pass kept no
                ' entry.
                ReDim listenom(listLicencies.listeLic.Count - 1)
                For Each lc In Me.listLicencies.listeLic
                    Try
                        If Not IsNothing(lc) Then
                            If lc.nom = "MARTIN" And lc.prenom = "PIERRE" Then My.Application.DoEvents()
                            ' Only 13-character licence numbers are considered, which also keeps
                            ' Substring(7, 6) below in range. The state must be QUALIFIE, VALIDE,
                            ' FINALISE or EN_COURS.
                            If lc.NumLicence.Length = 13 Then
                                MustAdd = (lc.Etat = "QUALIFIE" Or lc.Etat = "VALIDE" Or lc.Etat = "FINALISE" Or lc.Etat = "EN_COURS")

                                If z_afflic = True Then
                                    nomlic = lc.NumLicence
                                Else
                                    nomlic = lc.nom.ToUpper
                                    If Not IsNothing(lc.nom_epouse) AndAlso lc.nom_epouse.Trim <> "" Then
                                        nomlic = nomlic + " EP " + lc.nom_epouse.ToUpper
                                    End If
                                    nomlic = nomlic + " " + lc.prenom.ToLower
                                End If

                                If Me.z_affclub And Not IsNothing(lc.structlic) Then
                                    nomlic = nomlic + " [" + lc.NumLicence.Substring(7, 6) + "] "
                                    nomlic = nomlic + " (" + lc.structlic.STR_NOM + ") "
                                End If
                                Nomupper = nomlic.ToUpper
                                If filtreemploi Then
                                    For Each nomass1 As String In Nomass
                                        If Trim(nomass1) <> "" Then If InStr(1, Nomupper, nomass1) <= 0 Then MustAdd = False
                                    Next
                                End If
                                nomlic = nomlic + " | " & lc.LIC_ID
                                If MustAdd = True Then
                                    Try
                                        listenom(i) = nomlic
                                        i = i + 1
                                    Catch ex As Exception

                                    End Try

                                End If
                            End If

                        End If
                    Catch ex As Exception
                        FonctionsFeuille.traiterreur(False, "erreur TextSelectLic.appfiltre " + ex.Message + vbCrLf + ex.StackTrace, True)
                    End Try

                Next
                ReDim Preserve listenom(i - 1)
                System.Array.Sort(listenom)
                For Each nom As String In listenom
                    ' Skips empty slots so Substring is never called on Nothing.
                    If Not IsNothing(nom) Then
                        If z_ListeActive Then
                            ListLic.Items.Add(nom.Substring(0, nom.LastIndexOf(" | ")))
                        Else
                            If ListLic.Items.Count < NB_ELT_AFFICH Then
                                ListLic.Items.Add(nom.Substring(0, nom.LastIndexOf(" | ")))
                            End If
                        End If
                    End If
                Next
            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Looks the licensee up by LIC_ID in the stored collection, so the event carries that
    ''' collection's instance rather than the object passed in. Returns False without raising an
    ''' event when the id is absent. init must have run first.
    ''' </summary>
    Public Overloads Function setlic(ByRef licencie As selrivan.lic) As Boolean
        SyncLock listenom.SyncRoot
            licselect = listLicencies.chercheID(licencie.LIC_ID)
            If Not IsNothing(licselect) Then
                Dim myArgsstruct As New SelectLicArgs(licselect)
                RaiseEvent OnLicSelected(Me, myArgsstruct)
                Return True
            Else
                Return False
            End If
        End SyncLock

    End Function

    Private Sub TextSelectLic_click(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress

        ' Enter accepts the match only when exactly one item is listed. That can happen only when
        ' listenom holds a single entry, which is why index 0 is read.
        If e.KeyChar = vbCr Then
            Dim idx As Integer
            SyncLock listenom.SyncRoot
                If ListLic.Visible = True Then
                    If ListLic.Items.Count = 1 Then
                        idx = CType(listenom(0).Substring(listenom(0).LastIndexOf(" | ") + 3), Integer)
                        licselect = listLicencies.chercheID(idx)
                        If Not IsNothing(licselect) Then
                            Dim myArgsstruct As New SelectLicArgs(licselect)
                            RaiseEvent OnLicSelected(Me, myArgsstruct)
                        End If
                        ListLic.Visible = False
                    End If
                End If
            End SyncLock

        End If
    End Sub
    ''' <summary>
    ''' Applies the same single-match rule as Enter when the box is validated on leaving it.
    ''' </summary>
    Private Sub TextSelectLic_validated(sender As Object, e As EventArgs) Handles MyBase.Validated
        Dim idx As Integer
        SyncLock listenom.SyncRoot
            If ListLic.Visible = True Then
                If ListLic.Items.Count = 1 Then
                    idx = CType(listenom(0).Substring(listenom(0).LastIndexOf(" | ") + 3), Integer)
                    licselect = listLicencies.chercheID(idx)
                    If Not IsNothing(licselect) Then
                        Dim myArgsstruct As New SelectLicArgs(licselect)
                        RaiseEvent OnLicSelected(Me, myArgsstruct)
                    End If
                    ListLic.Visible = False
                End If
            End If
        End SyncLock

    End Sub
    ''' <summary>
    ''' The selected index maps directly onto listenom, because an active list receives every entry
    ''' in the same sorted order. The list is hidden after any click.
    ''' </summary>
    Private Sub SelectLic(sender As Object, e As EventArgs)
        Dim idx As Integer
        SyncLock listenom.SyncRoot
            Dim sel = CType(sender, System.Windows.Forms.ListBox).SelectedIndex
            If sel >= 0 Then
                idx = CType(listenom(sel).Substring(listenom(sel).LastIndexOf(" | ") + 3), Integer)
                licselect = listLicencies.chercheID(idx)
            Else
                licselect = Nothing
            End If
            If Not IsNothing(licselect) Then
                Dim myArgsstruct As New SelectLicArgs(licselect)
                RaiseEvent OnLicSelected(Me, myArgsstruct)
            End If
            ListLic.Visible = False
        End SyncLock

    End Sub

    ''' <summary>
    ''' Refilters with the current criteria before showing the list above sibling controls.
    ''' </summary>
    Private Sub TextSelectLic_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
        appfiltre()
        ListLic.BringToFront()
        ListLic.Visible = True
        ListLic.Refresh()
    End Sub
    Private Sub TextSelectLic_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus
        Dim licsel As lic = Nothing

        SyncLock listenom.SyncRoot
            ListLic.Refresh()
            ' The list stays visible when focus has moved into it, so a click on an active list
            ' can still be handled by SelectLic.
            If Not ListLic.Focused Then
                ListLic.Visible = False
                If ListLic.Items.Count = 0 Then
                    Dim ClickedItem As Integer
                    Dim idx As Integer
                    If z_ListeActive Then
                        ClickedItem = ListLic.SelectedIndex
                        If ClickedItem >= 0 Then
                            idx = CType(listenom(ClickedItem).Substring(listenom(ClickedItem).LastIndexOf(" | ") + 3), Integer)
                        End If
                    End If
                    ' When nothing matches, handlers receive a blank new lic, which marks that no
                    ' licensee was found.
                    licsel = New lic()
                    Dim myArgsstruct As New SelectLicArgs(licsel)
                    RaiseEvent OnLicSelected(Me, myArgsstruct)
                End If
                ' For a box named like "x_3_nom", finds "x_3_prenom" anywhere on the top-level
                ' form and copies this text into its NomLicOri, so that box's search also requires
                ' these name terms. A control with that name must exist.
                If InStr(sender.name, "_nom") <> 0 Then
                    Dim idlic() As String = sender.name.split("_")
                    Dim newtxt As String = idlic(0) + "_" + idlic(1) + "_prenom"
                    Dim prenom As TextSelectLic = sender.TopLevelControl.controls.Find(newtxt, True)(0)
                    prenom.NomLicOri = sender.text
                End If
                If InStr(sender.name, "_lic") <> 0 Then
                    ' Boxes whose name contains "_lic" keep only numeric text.
                    If Not IsNumeric(sender.text) Then
                        sender.text = ""
                    End If
                End If
            End If
        End SyncLock
    End Sub

    Private Sub TextSelectLic_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged

        ' Every keystroke becomes the name filter, so the list follows the typing.
        filt_nom = Me.Text

        appfiltre()
    End Sub


End Class
