' Lists a club's licence holders with small photos in a grid, lets the user filter them by sex,
' age and licence type, tick rows, and print the ticked licences to a PDF. Load reads the licence
' list once and builds the grid, plus age and type list boxes holding each distinct value, all
' pre-selected. New_Filtre rebuilds the grid from that same list, carrying ticks across. Hovering
' a row fills the detail panel through AffLicence, which finds the licence by the ID kept in the
' Tag of cell 0. Columns are: 0 tick box and ID tag, 1 name, 2 licence number, 3 thumbnail.
Imports System.ComponentModel
Public Class Form_Photos

    ''' <summary>
    ''' Full list loaded once at Load; filtering, hovering and printing all look licences up here
    ''' rather than storing them in grid rows.
    ''' </summary>
    Dim licences_club As selrivan.listelicencie
    Dim Util_en_cours As selrivan.utilisfeuille
    ''' <summary>
    ''' Original back colour of the highlighted row, restored when the mouse moves to another row.
    ''' </summary>
    Dim memocolor As Color
    ''' <summary>
    ''' Index of the highlighted row; -1 means none yet.
    ''' </summary>
    Dim memoindex As Integer = -1

    Private Sub Form_Photos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor


        Util_en_cours = SaisieFeuilles.util_en_cours
        LabelForm.Text = "Editions Photos Licenciés " & Util_en_cours.struct_simule.STR_NOM

        licences_club = New selrivan.listelicencie()
        licences_club.dataRef(FonctionsFeuille.Data)

        ' Loads the licences of the current structure by its STR_ID.
        licences_club.litfromSTR(Util_en_cours.struct_simule.STR_ID, 0, Nothing, 0, False)

        ListBoxAge.Items.Clear()
        ListBoxType.Items.Clear()
        DataGridViewPhotos.Rows.Clear()

        Dim i As Integer = 0
        Dim row As DataGridViewRow
        Dim str_cle As String
        For Each LicItem As selrivan.lic In licences_club.listeLic

            ' Rows are added one at a time by growing RowCount, so i must equal the number of rows
            ' added so far for Rows(i) to be the new one.
            DataGridViewPhotos.RowCount += 1
            row = DataGridViewPhotos.Rows(i)

            row.Cells(1).Value = LicItem.AffNom_Epouse
            row.Cells(2).Value() = LicItem.NumLicence
            ' The ID goes in the Tag, because the Value of cell 0 is the tick state.
            row.Cells(0).Tag = LicItem.LIC_ID

            If Not IsNothing(LicItem.LitPhoto()) Then

                row.Cells(3).Value = FonctionsFeuille.ResizeImage(LicItem.LitPhoto(), 20, 30, 1500)
            Else
                row.Cells(3).Value = Nothing
            End If

            i = i + 1

            'constitution listes age et type
            str_cle = Format(LicItem.age, "00")
            If Not ListBoxAge.Items.Contains(str_cle) Then
                ListBoxAge.Items.Add(str_cle)
                ListBoxAge.SelectedItems.Add(str_cle)
            End If

            If Not ListBoxType.Items.Contains(LicItem.libelleQualite) Then
                ListBoxType.Items.Add(LicItem.libelleQualite)
                ListBoxType.SelectedItems.Add(LicItem.libelleQualite)
            End If

        Next


        ' Sorting by name makes row 0 the first name alphabetically; skipped on an empty list,
        ' where Rows(0) does not exist.
        If i > 0 Then
            DataGridViewPhotos.Sort(DataGridViewPhotos.Columns(1), ComponentModel.ListSortDirection.Ascending)

            AffLicence(CInt(DataGridViewPhotos.Rows(0).Cells(0).Tag))
            DataGridViewPhotos.Rows(0).Selected = True
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the detail panel for one licence; an unknown ID leaves the panel unchanged.
    ''' </summary>
    Private Sub AffLicence(LIC_ID As Integer)

        Dim Lic_en_cours As selrivan.lic
        Dim strsituation As String = ""

        Lic_en_cours = licences_club.chercheID(LIC_ID)

        If Not IsNothing(Lic_en_cours) Then


            Lab_dateNaiss.Text = Lic_en_cours.dateNaiss.ToString("dd/MM/yyyy")
            Lab_age.Text = Lic_en_cours.age & " ans"
            Lab_NomPrenom.Text = Lic_en_cours.AffNom_Epouse
            Lab_Licence.Text = Lic_en_cours.NumLicence
            Lab_TypLic.Text = Lic_en_cours.libelleQualite & "  -  " & Lic_en_cours.NatureNat & " " & Lic_en_cours.TypeMut

            ' Any state outside these four leaves the status text empty.
            Select Case Lic_en_cours.Etat
                Case "QUALIFIE"
                    strsituation = "Qualifié du " & Lic_en_cours.Date_Qualif.ToString("dd/MM/yyyy") & " au " & Lic_en_cours.Date_FinVal.ToString("dd/MM/yyyy")
                Case "VALIDE"
                    strsituation = "Validée Club en attente Qualification Ligue"
                Case "FINALISE"
                    strsituation = "Finalisée en attente de Validation Club"
                Case "EN_COURS"
                    strsituation = "En Cours , attente validation licencié(e) "

            End Select

            Label_StrQual.Text = strsituation
            Lab_Fonctions.Text = Lic_en_cours.Aff_Fonctions()

            ' The previous image is disposed only after the box holds the new one, and not when
            ' the same object came back, so repeated hovering does not keep old images alive.
            Dim oldQR As Image = PictQR_Code.Image
            PictQR_Code.Image = Lic_en_cours.Cree_QRCODE
            If oldQR IsNot Nothing AndAlso oldQR IsNot PictQR_Code.Image Then oldQR.Dispose()

            Dim oldPhoto As Image = PhotoLicBox.Image
            If Not IsNothing(Lic_en_cours.LitPhoto()) Then
                PhotoLicBox.Image = FonctionsFeuille.ResizeImage(Lic_en_cours.LitPhoto(), 180, 280, 150)
                PhotoLicBox.BackColor = Color.Red
            ElseIf Not IsNothing(Lic_en_cours.LitPhoto()) Then

                PhotoLicBox.Image = FonctionsFeuille.ResizeImage(Lic_en_cours.LitPhoto(), 200, 300, 150)
            Else

                PhotoLicBox.Image = Nothing

            End If
            If oldPhoto IsNot Nothing AndAlso oldPhoto IsNot PhotoLicBox.Image Then oldPhoto.Dispose()

        End If

    End Sub
    ''' <summary>
    ''' Restores the previously highlighted row, then highlights the hovered one and shows its
    ''' details. If the stored index is out of range (e.g. the grid was rebuilt with fewer rows), it
    ''' is reset to 0 instead. Header cells give RowIndex -1, so only the restore happens there.
    ''' </summary>
    Private Sub DataGridViewPhotos_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewPhotos.CellMouseMove


        Dim mouserow As Integer = e.RowIndex

        If DataGridViewPhotos.Rows.Count > 0 Then
            If memoindex >= 0 And memoindex < DataGridViewPhotos.Rows.Count Then

                DataGridViewPhotos.Rows(memoindex).Cells(1).Style.BackColor = memocolor
                DataGridViewPhotos.Rows(memoindex).Cells(2).Style.BackColor = memocolor
            Else
                memoindex = 0
            End If

            If mouserow >= 0 Then
                memocolor = DataGridViewPhotos.Rows(mouserow).Cells(1).Style.BackColor

                memoindex = mouserow

                DataGridViewPhotos.Rows(mouserow).Cells(1).Style.BackColor = Color.Bisque

                DataGridViewPhotos.Rows(mouserow).Cells(2).Style.BackColor = Color.Bisque

                AffLicence(CInt(DataGridViewPhotos.Rows(mouserow).Cells(0).Tag))

            End If

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the full list. A licence is shown only if the sex, age and type
    ''' filters all accept it, unless Chk_Cons_Sel is checked and it was ticked before.
    ''' </summary>
    Private Sub New_Filtre()

        Dim row As DataGridViewRow
        Dim Pres_ind As Boolean
        Dim i As Integer
        Dim str_cle As String
        Dim listId() As Integer


        If Not IsNothing(licences_club) Then


            i = 0

            'bufferisation ids selectionnés
            listId = New Integer() {}
            For Each row In DataGridViewPhotos.Rows
                If row.Cells(0).Value = True Then
                    ' Grows the array by one per ticked row; after two ticks it has length 2.
                    ReDim Preserve listId(listId.Count)
                    listId(listId.Count - 1) = row.Cells(0).Tag
                End If

            Next

            DataGridViewPhotos.Rows.Clear()

            For Each LicItem As selrivan.lic In licences_club.listeLic

                'appliquer filtre

                Pres_ind = True

                ' Sex 1 is dropped when Chk_SexeM is off, sex 2 when Chk_SexeF is off; other
                ' values pass this test.
                If (Not Chk_SexeM.Checked And LicItem.sexe = 1) Or (Not Chk_SexeF.Checked And LicItem.sexe = 2) Then
                    Pres_ind = False
                End If

                str_cle = Format(LicItem.age, "00")

                If Not ListBoxAge.SelectedItems.Contains(str_cle) Then
                    Pres_ind = False

                End If


                If Not ListBoxType.SelectedItems.Contains(LicItem.libelleQualite()) Then
                    Pres_ind = False

                End If

                ' Applied after all filters, so it overrides any of them.
                If Chk_Cons_Sel.Checked And listId.Contains(LicItem.LIC_ID) Then
                    Pres_ind = True
                End If

                If Pres_ind Then

                    'chargement du datagridview
                    DataGridViewPhotos.RowCount += 1
                    row = DataGridViewPhotos.Rows(i)

                    row.Cells(1).Value = LicItem.AffNom_Epouse
                    row.Cells(2).Value() = LicItem.NumLicence
                    row.Cells(0).Tag = LicItem.LIC_ID
                    ' Re-ticks rows that were ticked before the rebuild.
                    If listId.Contains(LicItem.LIC_ID) Then
                        row.Cells(0).Value = True
                    End If


                    'Redimensionner l'image
                    If Not IsNothing(LicItem.LitPhoto()) Then
                        row.Cells(3).Value = FonctionsFeuille.ResizeImage(LicItem.LitPhoto(), 20, 30, 1500)
                    Else
                        row.Cells(3).Value = Nothing
                    End If

                    i = i + 1
                End If
            Next


            If i > 0 Then
                DataGridViewPhotos.Sort(DataGridViewPhotos.Columns(1), ComponentModel.ListSortDirection.Ascending)

                AffLicence(CInt(DataGridViewPhotos.Rows(0).Cells(0).Tag))
                DataGridViewPhotos.Rows(0).Selected = True
            End If

            Cursor.Current = Cursors.Default
        End If


    End Sub

    Private Sub ButtonFiltre_Click(sender As Object, e As EventArgs) Handles ButtonFiltre.Click
        Cursor.Current = Cursors.WaitCursor
        New_Filtre()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Collects the licences of ticked rows currently in the grid into a new list; rows hidden by
    ''' the filter are not printed. The file name is built from the temp directory and the structure
    ''' number, and nothing is produced when no row is ticked.
    ''' </summary>
    Private Sub ButtonPrintLic_Click(sender As Object, e As EventArgs) Handles ButtonPrintLic.Click

        Dim licsel As New selrivan.listelicencie
        licsel.dataRef(FonctionsFeuille.Data)
        Dim nameprint As String
        Dim lic As selrivan.lic
        For Each row As DataGridViewRow In DataGridViewPhotos.Rows

            If row.Cells(0).Value = True Then
                lic = licences_club.chercheID(CInt(row.Cells(0).Tag))
                licsel.AddLic(lic)

            End If

        Next

        nameprint = FonctionsFeuille.CONST_TEMPDIR & "licences " & SaisieFeuilles.util_en_cours.struct_simule.STR_NUM & ".pdf"

        If licsel.listeLic.Count > 0 Then

            Fonctions_pdf.Imprime_licences(licsel, nameprint)

            ' The PDF is opened with its associated application only if the file was actually
            ' written. Where no application can be started, the file stays and its path is shown.
            If IO.File.Exists(nameprint) Then
                OuvreFichier(nameprint)
            End If

        End If


    End Sub

    ''' <summary>
    ''' A click on any cell except column 0 toggles that row's tick; column 0's own check box
    ''' toggles itself. A negative RowIndex, from a header, is ignored.
    ''' </summary>
    Private Sub DataGridViewPhotos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewPhotos.CellContentClick

        Dim mouserow As Integer = e.RowIndex

        If mouserow >= 0 AndAlso e.ColumnIndex > 0 Then
            DataGridViewPhotos.Rows(mouserow).Cells(0).Value = Not (DataGridViewPhotos.Rows(mouserow).Cells(0).Value)

        End If

    End Sub

    ''' <summary>
    ''' The button's caption holds the state: when it does not read "Désélectionner Tout", every row
    ''' is ticked and the caption changes to it; otherwise every row is unticked and the caption
    ''' goes back.
    ''' </summary>
    Private Sub ButtonSelectAll_Click(sender As Object, e As EventArgs) Handles ButtonSelectAll.Click

        For Each row In DataGridViewPhotos.Rows
            row.Cells(0).Value = ButtonSelectAll.Text <> "Désélectionner Tout"
        Next

        If ButtonSelectAll.Text <> "Désélectionner Tout" Then
            ButtonSelectAll.Text = "Désélectionner Tout"
        Else
            ButtonSelectAll.Text = "Sélectionner Tout"
        End If
    End Sub
End Class
