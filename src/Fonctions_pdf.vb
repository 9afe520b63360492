' Builds the MigraDoc tables that make up a PDF match sheet: a team table whose column layout
' depends on whether the sheet is complete and on a sheet type, plus a helper that writes an
' official into two cells of a row. Add_entete_equipe creates the table itself, replacing the
' caller's variable through ByRef, and adds the heading rows. Any player or official rows must
' come after it, because rows appear in the order AddRow is called. Aff_Off writes into a row that
' must already exist and have at least IndexCol+2 cells. The module-level colour fields are shared
' by every FormateCell call that shades a heading cell.
Partial Module Fonctions_pdf
    Dim MotdePasse As String = ""
    Private XML_Actions As XMLFeuille
    Const LoginFTP3_Code As String = "ENCRYPTED_LOGIN_PLACEHOLDER"
    Const PwFTP3_Code As String = "ENCRYPTED_PASSWORD_PLACEHOLDER"
    '#RGB	#1A3D71 = fdme bleu 
    Public ColorFdmeBleue As MigraDoc.DocumentObjectModel.Color = MigraDoc.DocumentObjectModel.Color.Parse("#1A3D71")
    '	#C53628 = fdme Rouge
    Public ColorFdmeRouge As MigraDoc.DocumentObjectModel.Color = MigraDoc.DocumentObjectModel.Color.Parse("#C53628")
    '#5BF6DC = Fdme bleue clair 
    Public ColorFdmeBleueClair As MigraDoc.DocumentObjectModel.Color = MigraDoc.DocumentObjectModel.Color.Parse("#5BF6DC")
    'DCE0E1 = Gris clair 
    Public ColorFdmeGris As MigraDoc.DocumentObjectModel.Color = MigraDoc.DocumentObjectModel.Color.Parse("#DCE0E1")
    'ECE4E2 = Gris 2
    Public ColorFdmeGris2 As MigraDoc.DocumentObjectModel.Color = MigraDoc.DocumentObjectModel.Color.Parse("#ECE4E2")

    ''' <summary>
    ''' Cree l'entete d'une Feuille de match
    ''' </summary>
    ''' <param name="Type_Pdf">0=rien 1=spe U13 2=spe U11</param>
    Private Sub Add_entete_equipe(ByRef tableau As MigraDoc.DocumentObjectModel.Tables.Table, Optional pdfcomplet As Boolean = False, Optional Type_Pdf As Integer = 0)
        ' Nb_com is the number of extra columns (Commot. and INV) that only the complete sheet
        ' has. Every statistics cell index below is written as base+Nb_com, so one set of indices
        ' works for both layouts: the columns simply shift right by 2 on a complete sheet.
        Dim Nb_com As Integer = 0

        ' Each Cree_Table array has one entry per column, and its length must match the highest
        ' cell index written below. For example, complete type 1 needs 15 entries because Tps Jeu
        ' lands at 12+2=14. Types 0 and 1 of the complete sheet both add up to 188. Type 1 narrows
        ' the name column from 74 to 64 to make room for the extra 10.
        If pdfcomplet Then
            Select Case Type_Pdf
                Case 1
                    tableau = Cree_Table(Nothing, {7, 7, 64, 20, 9, 9, 8, 9, 9, 9, 9, 5, 6, 7, 10})
                Case 2
                    ' The complete type 2 table has 24 entries: 5 identity columns, 2 commission
                    ' columns, three blocks of five statistics, then E and Dis. The last index is
                    ' therefore 21+2=23.
                    tableau = Cree_Table(Nothing, {7, 7, 78, 20, 8, 8, 6, 8, 8, 8, 8, 8, 8, 8, 8, 8, 8, 8, 8, 8, 8, 8, 6, 7})
                Case Else
                    tableau = Cree_Table(Nothing, {7, 7, 74, 20, 9, 9, 8, 9, 9, 9, 9, 5, 6, 7})
            End Select
            Nb_com = 2
        Else
            Select Case Type_Pdf
                Case 2
                    ' The type 2 table without commission columns has 22 entries, so its last cell
                    ' is 21.
                    tableau = Cree_Table(Nothing, {7, 7, 83, 20, 9, 9, 9, 9, 9, 9, 9, 9, 9, 9, 9, 9, 9, 9, 9, 9, 6, 7})
                Case Else
                    ' Every Type_Pdf other than 2, including 1, gets the same 12 columns here.
                    ' Type 1 changes the layout only when pdfcomplet is set.
                    tableau = Cree_Table(Nothing, {7, 7, 83, 20, 9, 9, 9, 9, 9, 5, 6, 7})
            End Select
            Nb_com = 0
        End If


        ' Type 2 gets an extra band row. It is added before the column heading row, so it prints
        ' above it.
        If Type_Pdf = 2 Then
            'ajout entpete Periode120 avant la ligne "CAPT - n¨- nom ...."
            Dim lg5 = tableau.AddRow
            lg5.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(4)
            lg5.VerticalAlignment = MigraDoc.DocumentObjectModel.Tables.VerticalAlignment.Center

            FormateCell(lg5.Cells(0), "", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, Nothing, Nothing)
            ' MergeRight of 4+Nb_com spans cells 0 to 4+Nb_com, which is 5 identity columns or 7
            ' on a complete sheet. The first period label therefore starts exactly at 5+Nb_com.
            lg5.Cells(0).MergeRight = 4 + Nb_com

            FormateCell(lg5.Cells(5 + Nb_com), "PERIODE 1", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
            ' Each band label merges right by 4, so it covers the five statistics columns (Buts,
            ' Dbles, 6m, Tirs, Arrets) below it. For example, on a complete sheet PERIODE 1 spans
            ' cells 7 to 11 and PERIODE 2 spans cells 12 to 16.
            lg5.Cells(5 + Nb_com).MergeRight = 4

            FormateCell(lg5.Cells(10 + Nb_com), "PERIODE 2", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris2, Nothing)
            lg5.Cells(10 + Nb_com).MergeRight = 4

            ' The SHOOT OUT band ends at 19+Nb_com. The E and Dis columns after it get no label in
            ' this row.
            FormateCell(lg5.Cells(15 + Nb_com), "SHOOT OUT", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris2, Nothing)
            lg5.Cells(15 + Nb_com).MergeRight = 4

        End If

        'LIGNE des entetes de colonnes
        Dim lg0 = tableau.AddRow
        lg0.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(4)
        lg0.VerticalAlignment = MigraDoc.DocumentObjectModel.Tables.VerticalAlignment.Center
        ' The first five heading cells are the same in every layout. Only the cells after them
        ' move with Nb_com.
        FormateCell(lg0.Cells(0), "Capt", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
        FormateCell(lg0.Cells(1), "N°", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
        FormateCell(lg0.Cells(2), "NOM prénom (Nom d'usage) ", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
        FormateCell(lg0.Cells(3), "Licence ", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
        FormateCell(lg0.Cells(4), "Type Lic", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
        If pdfcomplet Then
            FormateCell(lg0.Cells(5), "Commot.", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
            FormateCell(lg0.Cells(6), "INV", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
        End If
        ' Type 2 repeats the same five headings three times, once under each band label, followed
        ' by E and Dis. The shading is ColorFdmeGris for the first and third blocks and
        ' ColorFdmeGris2 for the second block and the last two cells.
        Select Case Type_Pdf
            Case 2
                FormateCell(lg0.Cells(5 + Nb_com), "Buts", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(6 + Nb_com), "Dbles", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(7 + Nb_com), "6m", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(8 + Nb_com), "Tirs", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(9 + Nb_com), "Arrets", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)

                FormateCell(lg0.Cells(10 + Nb_com), "Buts", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris2, Nothing)
                FormateCell(lg0.Cells(11 + Nb_com), "Dbles", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris2, Nothing)
                FormateCell(lg0.Cells(12 + Nb_com), "6m", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris2, Nothing)
                FormateCell(lg0.Cells(13 + Nb_com), "Tirs", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris2, Nothing)
                FormateCell(lg0.Cells(14 + Nb_com), "Arrets", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris2, Nothing)

                FormateCell(lg0.Cells(15 + Nb_com), "Buts", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(16 + Nb_com), "Dbles", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(17 + Nb_com), "6m", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(18 + Nb_com), "Tirs", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(19 + Nb_com), "Arrets", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)

                FormateCell(lg0.Cells(20 + Nb_com), "E", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris2, Nothing)
                FormateCell(lg0.Cells(21 + Nb_com), "Dis", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris2, Nothing)
            ' All other types get a single set of seven statistics headings, ending with Dis at
            ' 11+Nb_com. That is cell 13 on a complete sheet and cell 11 otherwise.
            Case Else
                FormateCell(lg0.Cells(5 + Nb_com), "Buts", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(6 + Nb_com), "7m", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(7 + Nb_com), "Tirs", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(8 + Nb_com), "Arrets", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)

                FormateCell(lg0.Cells(9 + Nb_com), "Av.", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(10 + Nb_com), "2'", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
                FormateCell(lg0.Cells(11 + Nb_com), "Dis", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
        End Select
        ' Tps Jeu fills the fifteenth column that only the complete type 1 table has, at 12+2=14,
        ' just after Dis. It is set outside the Select because type 1 otherwise shares the Case
        ' Else headings.
        If pdfcomplet And Type_Pdf = 1 Then
            FormateCell(lg0.Cells(12 + Nb_com), "Tps Jeu", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
        End If
    End Sub

    Private Sub Aff_Off(ByRef Ligne As MigraDoc.DocumentObjectModel.Tables.Row, IndexCol As Integer, off As selrivan.lic)
        ' When there is no official, both cells are still formatted with empty text. This keeps
        ' their font size and alignment the same as in rows that do hold an official.
        If IsNothing(off) Then
            FormateCell(Ligne.Cells(IndexCol), "", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Left, 1, Nothing, Nothing)
            FormateCell(Ligne.Cells(IndexCol + 1), "", "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Right, 1, Nothing, Nothing)
            Exit Sub
        End If
        ' The name goes into IndexCol, left-aligned, and the licence number into IndexCol+1,
        ' right-aligned. Both indices must exist in the row's table.
        FormateCell(Ligne.Cells(IndexCol), off.AffNom_Epouse, "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Left, 1, Nothing, Nothing)
        FormateCell(Ligne.Cells(IndexCol + 1), off.NumLicence, "Arial Narrow", System.Drawing.FontStyle.Regular, 6, MigraDoc.DocumentObjectModel.ParagraphAlignment.Right, 1, Nothing, Nothing)


    End Sub


End Module
