' Builds a beach handball result sheet as a PDF from a sheet object, laying it out with MigraDoc
' and rendering and saving it with PdfSharp. The routine has two modes. When the sheet has a
' conclusion, headers, teams and scores come from it. Otherwise the player and official lists are
' padded and an empty form is produced with the same grid. Content is a series of tables added to
' one section in order: title, match header, officials, host club, the two team blocks, status,
' then a per-period score table, and optionally an annex page. The document is written to a side
' DDL file, rendered, passed to Protege_Fichier and saved, and the side file is removed on success
' and on error.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Styles
Imports PdfSharp
Imports PdfSharp.Drawing
Imports System.IO
Imports MigraDoc.RtfRendering
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports PdfSharp.Pdf.Security
Imports SaisieFeuilleHand.Fonctions
Imports SaisieFeuilleHand.selrivan
Imports SaisieFeuilleHand.FonctionsPanels
Imports SaisieFeuilleHand.Fonctions_Table
Imports MigraDoc.DocumentObjectModel.IO


Partial Module Fonctions_pdf

    'Revision 1.0.6.8
    'Revision 1.0.7.1
    Public Sub Genere_Pdf_Beach(ByRef FeuilleImp As feuille, Optional ByRef nomfichpdf As String = "", Optional PdfComplet As Boolean = False)
        ' Reused for every successive table; each Cree_Table call gives a fresh table with the
        ' listed column widths, so earlier references are simply dropped.
        Dim table As Table
        Dim Joueur As jou
        Try
            ' nomfichpdf is ByRef, so when no name is given the path built here from the temp
            ' directory and the sheet's generated name is also returned to the caller.
            If nomfichpdf = "" Then
                nomfichpdf = CONST_TEMPDIR & FeuilleImp.GenereNomFich & ".pdf"
            End If
            ' The delete is only an attempt to clear an earlier output, so its failure is ignored;
            ' the existence check below decides whether generation can go on.
            File.Delete(nomfichpdf)
        Catch ex As Exception
            ' On laisse filer , c'est juste pour vider le fichier
        End Try
        ' A file still present after the delete attempt means it could not be removed, so the
        ' error is reported and nothing is generated.
        If File.Exists(nomfichpdf) Then
            traiterreur(False, "Impossible de Créer le fichier " & nomfichpdf & " est en cours d'utilisation", True)
            Exit Sub
        End If

        Try
            With FeuilleImp
                Dim mondocumentpdf As Document
                Dim sectionpdf As Section
                Dim titrepdf As Paragraph
                Dim largeur As Single()
                Dim multiplicateur As Double
                ' These defaults of two extra officials and three periods apply only to a blank
                ' form; with a conclusion both come from the championship parameters.
                Dim NbJSupp As Integer = 2
                Dim nb_periode As Integer = 3
                If Not IsNothing(.conclusion) Then
                    NbJSupp = .conclusion.champ.NB_off
                    nb_periode = .conclusion.champ.Param.NB_periodes
                Else
                    ' For a blank form the player lists get 10 slots (indices 0..9) and the
                    ' official lists NbJSupp+2 slots, which the official loops below index
                    ' directly; with the default NbJSupp of 2 that is 4 slots each. Preserve keeps
                    ' entries already present.
                    ReDim Preserve .joueurs_rec.listeJou(9)
                    ReDim Preserve .joueurs_vis.listeJou(9)
                    ReDim Preserve .officiels_rec.listeJou(NbJSupp + 1)
                    ReDim Preserve .officiels_vis.listeJou(NbJSupp + 1)
                    ' Type_Pdf 2 marks the blank layout; it later picks which cells get the final
                    ' score and is passed to the team header and row helpers.
                    .Type_Pdf = 2
                End If
                If nomfichpdf = "" Then
                    nomfichpdf = CONST_TEMPDIR & .GenereNomFich & ".pdf"
                End If
                mondocumentpdf = New Document
                mondocumentpdf.Info.Subject = "Feuille de Beach Electronique"
                mondocumentpdf.Info.Author = "Ligue Exemple"
                ' The title is the generated sheet name for a real match and a fixed blank-form
                ' title otherwise.
                If IsNothing(.conclusion) Then
                    mondocumentpdf.Info.Title = "Feuille de Beach Vierge"
                Else
                    mondocumentpdf.Info.Title = .GenereNomFich
                End If
                If Not IsNothing(FeuilleImp.conclusion) Then
                    ' Keywords carry competition, phase, group, match day, match code and
                    ' application version, one per CRLF-separated line.
                    mondocumentpdf.Info.Keywords = "Competition: " & FeuilleImp.conclusion.champ.COM_NOM & vbCrLf _
                        & "Phase: " & FeuilleImp.conclusion.champ.PHA_NOM & vbCrLf _
                        & "Groupe: " & FeuilleImp.conclusion.champ.GRP_NOM & vbCrLf _
                        & "Journee: " & FeuilleImp.conclusion.Journee.NUM_JOUR & vbCrLf _
                        & "Code Rencontre: " & FeuilleImp.conclusion.coderenc & vbCrLf _
                        & "Version Pdf : " & Application.ProductVersion
                Else
                    mondocumentpdf.Info.Keywords = "Feuille Beach Vierge Version Pdf : " & Application.ProductVersion
                End If
                sectionpdf = mondocumentpdf.AddSection
                ' Styles are registered on the document right after the section is created and
                ' before any table content is added.
                DefinitStylesBeach(mondocumentpdf)
                ' A single 208 mm column holds the title banner.
                table = Cree_Table(sectionpdf, 208)
                Dim ligne As Row
                ligne = table.AddRow
                ligne.VerticalAlignment = VerticalAlignment.Center
                ligne.Height = Unit.FromMillimeter(10)
                FormateCell(ligne.Cells(0), "FEUILLE DE RESULTAT" _
                            & " BEACH HANDBALL", "Arial Narrow", FontStyle.Bold, 16,
                            ParagraphAlignment.Center, 1, ColorFdmeBleueClair)

                AjouteEspace(sectionpdf, Unit.FromMillimeter(3))
                ' The eight-column header grid puts the value cell 5 merged over cell 6, and the
                ' logo in cell 7 spanning the three header rows through MergeDown = 2.
                table = Cree_Table(sectionpdf, 20, 60, 20, 129, 20, 12, 12, 15)

                table.Rows.Height = Unit.FromMillimeter(5)
                ligne = table.AddRow
                If Not IsNothing(.conclusion) Then
                    FormateCell(ligne.Cells(0), "DATE:", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    ' The dddd pattern writes the full weekday name, so its language follows the
                    ' current culture.
                    FormateCell(ligne.Cells(1), .dateRenc.ToString("dddd dd/MM/yyyy") & "  " & .HeureRenc.ToString("HH:mm"), "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Left, 1)
                    FormateCell(ligne.Cells(2), "Organisateur", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(3), .conclusion.champ.STR_ORG.STR_NOM & " (" & .conclusion.champ.STR_ORG.STR_NUM & ")", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Left, 1)
                    FormateCell(ligne.Cells(4), "Code Renc", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(5), .conclusion.coderenc, "Arial Narrow", FontStyle.Regular, 6,
                     ParagraphAlignment.Center, 1)
                    ligne.Cells(5).MergeRight = 1
                    ' For a real match the logo comes from the championship's logo file, 14 by 16;
                    ' the blank branch uses the embedded resource instead.
                    ligne.Cells(7).Add(FormateImgLogo(.conclusion.champ.NOMFICHLOGO, 14, 16))
                    ligne.Cells(7).MergeDown = 2
                    ligne = table.AddRow
                    FormateCell(ligne.Cells(0), "Journée / Date Inintiale", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(1), .conclusion.Journee.ChaineDes, "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Left, 1)
                    FormateCell(ligne.Cells(2), "Compétition", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(3), .conclusion.champ.COM_NOM & "  " & .conclusion.champ.PHA_NOM &
                                vbCrLf & .conclusion.champ.GRP_NOM, "Arial Narrow", FontStyle.Regular, 6,
                                ParagraphAlignment.Left, 1)
                    FormateCell(ligne.Cells(4), "Groupe", "Arial Narrow", FontStyle.Regular, 6,
                              ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(5), .conclusion.champ.CodeSelrivan, "Arial Narrow", FontStyle.Regular, 6,
                                    ParagraphAlignment.Center, 1)
                    ligne.Cells(5).MergeRight = 1
                    ligne = table.AddRow
                    ' Third header row: both team names share one cell spanning columns 0 to 4
                    ' through MergeRight = 4.
                    FormateCell(ligne.Cells(0), .conclusion.EqRec.nom & " / " & .conclusion.EqVis.nom, "Arial Narrow", FontStyle.Regular, 9,
                        ParagraphAlignment.Center, 1, ColorFdmeBleue, Colors.White)
                    ligne.Cells(0).MergeRight = 4
                    Dim sc_fi_R, sc_fi_V As Integer
                    ' The sheet is asked for its final scores into sc_fi_R and sc_fi_V, used only
                    ' when Type_Pdf is not 2.
                    FeuilleImp.LitScoreFeuille(sc_fi_R, sc_fi_V)
                    ' For Type_Pdf 2 the stored final scores go into cells 5 and 6; any other type
                    ' writes the values just read into cells 3 and 4.
                    Select Case .Type_Pdf
                        Case 2
                            FormateCell(ligne.Cells(5), .sc_Fi_rec, "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
                            FormateCell(ligne.Cells(6), .sc_Fi_vis, "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
                        Case Else
                            FormateCell(ligne.Cells(3), sc_fi_R, "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
                            FormateCell(ligne.Cells(4), sc_fi_V, "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
                    End Select

                Else
                    ' The blank branch repeats the same labels, merges and logo placement with
                    ' empty values, so the printed form has the same layout as a filled sheet.
                    FormateCell(ligne.Cells(0), "DATE:", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(1), "", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Left, 1)
                    FormateCell(ligne.Cells(2), "Organisateur", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(3), "", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Left, 1)
                    FormateCell(ligne.Cells(4), "Code Renc", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(5), "", "Arial Narrow", FontStyle.Regular, 6,
                     ParagraphAlignment.Center, 1)
                    ligne.Cells(5).MergeRight = 1
                    ligne.Cells(7).Add(FormateImageCell(My.Resources.Logo_F, 14, 16, "logo"))
                    ligne.Cells(7).MergeDown = 2
                    ligne = table.AddRow
                    FormateCell(ligne.Cells(0), "Journée / Date Inintiale", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(1), "", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Left, 1)
                    FormateCell(ligne.Cells(2), "Compétition", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(3), "", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Left, 1)
                    FormateCell(ligne.Cells(4), "Groupe", "Arial Narrow", FontStyle.Regular, 6,
                              ParagraphAlignment.Right, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(5), "", "Arial Narrow", FontStyle.Regular, 6,
                                    ParagraphAlignment.Center, 1)
                    ligne.Cells(5).MergeRight = 1
                    ligne = table.AddRow
                    FormateCell(ligne.Cells(0), "", "Arial Narrow", FontStyle.Regular, 9,
                        ParagraphAlignment.Center, 1, ColorFdmeBleueClair, Colors.White)
                    ligne.Cells(0).MergeRight = 4
                    FormateCell(ligne.Cells(3), "", "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
                    FormateCell(ligne.Cells(4), "", "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
                End If
                ' Officials grid: three groups of label (20), name (59) and extra (17) columns.
                ' Each Aff_Off call starts at the column right after its label, and the next label
                ' sits two columns further on.
                table = Cree_Table(sectionpdf, 20, 59, 17, 20, 59, 17, 20, 59, 17)
                table.Rows.Height = Unit.FromMillimeter(4)
                ligne = table.AddRow
                FormateCell(ligne.Cells(0), "Juge Arbitre 1", "Arial Narrow", FontStyle.Regular, 6,
                            ParagraphAlignment.Right, 1, ColorFdmeGris)
                Aff_Off(ligne, 1, .arbitre1)
                FormateCell(ligne.Cells(3), "Juge Arbitre 2", "Arial Narrow", FontStyle.Regular, 6,
                            ParagraphAlignment.Right, 1, ColorFdmeGris)
                Aff_Off(ligne, 4, .arbitre2)
                FormateCell(ligne.Cells(6), "Juge Superviseur", "Arial Narrow", FontStyle.Regular, 6,
                            ParagraphAlignment.Right, 1, ColorFdmeGris)
                Aff_Off(ligne, 7, .suiveur)

                ligne = table.AddRow
                FormateCell(ligne.Cells(0), "Chronométreur", "Arial Narrow", FontStyle.Regular, 6,
                            ParagraphAlignment.Right, 1, ColorFdmeGris)
                Aff_Off(ligne, 1, .chronometreur)
                FormateCell(ligne.Cells(3), "Secrétaire", "Arial Narrow", FontStyle.Regular, 6,
                            ParagraphAlignment.Right, 1, ColorFdmeGris)
                Aff_Off(ligne, 4, .secretaire)
                FormateCell(ligne.Cells(6), "Tuteur de Table", "Arial Narrow", FontStyle.Regular, 6,
                            ParagraphAlignment.Right, 1, ColorFdmeGris)
                Aff_Off(ligne, 7, .tuteur)
                ligne = table.AddRow
                FormateCell(ligne.Cells(0), "Responsable de Terrain", "Arial Narrow", FontStyle.Regular, 6,
                            ParagraphAlignment.Right, 1, ColorFdmeGris)
                Aff_Off(ligne, 1, .police)
                FormateCell(ligne.Cells(3), "Juge  Délégué", "Arial Narrow", FontStyle.Regular, 6,
                            ParagraphAlignment.Right, 1, ColorFdmeGris)
                Aff_Off(ligne, 4, .delegue)
                FormateCell(ligne.Cells(6), "Délégué Officiel", "Arial Narrow", FontStyle.Regular, 6,
                            ParagraphAlignment.Right, 1, ColorFdmeGris)
                Aff_Off(ligne, 7, .delegue_off)
                ' For a real match the red host-club banner appears only when the hosting
                ' structure differs from the receiving one; the blank form always shows it, empty.
                If Not IsNothing(.conclusion) Then
                    If (.conclusion.EqHeb.struct.STR_ID <> .conclusion.EqRec.struct.STR_ID) Then
                        table = Cree_Table(sectionpdf, 20, 241, 27)
                        table.Rows.VerticalAlignment = VerticalAlignment.Center
                        table.Rows.Height = Unit.FromMillimeter(6)
                        ligne = table.AddRow
                        FormateCell(ligne.Cells(0), "Club Hôte", "Arial Narrow", FontStyle.Regular, 9,
                            ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                        FormateCell(ligne.Cells(1), .conclusion.EqHeb.nom, "Arial Narrow", FontStyle.Regular, 9,
                            ParagraphAlignment.Left, 1, ColorFdmeRouge, Colors.White)
                        FormateCell(ligne.Cells(2), .conclusion.EqHeb.struct.STR_NUM, "Arial Narrow", FontStyle.Regular, 9,
                            ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                    End If
                Else
                    table = Cree_Table(sectionpdf, 20, 241, 27)
                    table.Rows.VerticalAlignment = VerticalAlignment.Center
                    table.Rows.Height = Unit.FromMillimeter(6)
                    ligne = table.AddRow
                    FormateCell(ligne.Cells(0), "Club Hôte", "Arial Narrow", FontStyle.Regular, 9,
                        ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                    FormateCell(ligne.Cells(1), "", "Arial Narrow", FontStyle.Regular, 9,
                        ParagraphAlignment.Left, 1, ColorFdmeRouge, Colors.White)
                    FormateCell(ligne.Cells(2), "", "Arial Narrow", FontStyle.Regular, 9,
                        ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                End If
                ' Player plus official slots set the height of the vertical team label, counting 4
                ' mm per line.
                Dim nb_joueurs_rec As Integer
                nb_joueurs_rec = .joueurs_rec.listeJou.Count + .officiels_rec.listeJou.Count
                ' The outer table keeps a 20 mm column on the left and a 268 mm column for the
                ' nested team table.
                table = Cree_Table(sectionpdf, 20, 268)
                table.Rows.VerticalAlignment = VerticalAlignment.Top
                ligne = table.AddRow
                'Ecriture Intitule  Club
                Dim table_tmp As Table
                ' The nested table is built without a section and placed inside the outer cells.
                ' Its first row, 17 mm high, holds the structure number and the team name, which
                ' merges into the second row.
                table_tmp = Cree_Table(Nothing, 8, 12)
                Dim ligne_tmp As Row
                ligne_tmp = table_tmp.AddRow
                ligne_tmp.Height = Unit.FromMillimeter(17)

                If Not IsNothing(.conclusion) Then
                    FormateCellV(ligne_tmp.Cells(0), .conclusion.EqRec.struct.STR_NUM, 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                    ' The name cell height is slots × 4 + 5 mm. With 10 players and 4 officials,
                    ' 14 × 4 + 5 gives 61 mm; the blank form uses a fixed 67 mm.
                    FormateCellV(ligne_tmp.Cells(1), .conclusion.EqRec.nom, Unit.FromMillimeter(nb_joueurs_rec * 4 + 5), FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                Else
                    FormateCellV(ligne_tmp.Cells(0), "", 0, FontStyle.Bold, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                    FormateCellV(ligne_tmp.Cells(1), "", Unit.FromMillimeter(67), FontStyle.Bold, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                End If
                ligne_tmp.Cells(1).MergeDown = 1
                ligne_tmp = table_tmp.AddRow
                ' The second row takes slots × 4 − 12 mm. With 14 slots that is 44 mm, and 17 + 44
                ' = 61 mm, matching the merged name cell above.
                ligne_tmp.Height = Unit.FromMillimeter((nb_joueurs_rec * 4) - 12)
                FormateCellV(ligne_tmp.Cells(0), "Club Recevant", 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                ligne.Cells(0).Elements.Add(table_tmp)
                ' A header row comes first, then one row per player in list order, then the
                ' officials.
                Add_entete_equipe(table_tmp, PdfComplet, .Type_Pdf)
                For Each Joueur In .joueurs_rec.listeJou
                    Aff_Joueur(FeuilleImp, table_tmp, Joueur, PdfComplet, .Type_Pdf)
                Next
                ' Officials are read by index 0 to NbJSupp+1, so each official list needs at least
                ' NbJSupp+2 entries. The blank branch guarantees that through ReDim. Aff_Officiel
                ' also receives the index and NbJSupp.
                For j As Integer = 0 To NbJSupp + 1
                    Joueur = .officiels_rec.listeJou(j)
                    Aff_Officiel(table_tmp, Joueur, PdfComplet, j, NbJSupp, .Type_Pdf)
                Next

                ligne.Cells(1).Elements.Add(table_tmp)
                ' The count is recomputed before the visiting block, whose vertical label cells
                ' are sized from it in the same way.
                nb_joueurs_rec = .joueurs_vis.listeJou.Count + .officiels_rec.listeJou.Count
                table = Cree_Table(sectionpdf, 20, 268)
                ' Zero top padding and space-before keep the visiting block right under the
                ' receiving block.
                table.TopPadding = 0
                table.Format.SpaceBefore = 0
                table.Rows.VerticalAlignment = VerticalAlignment.Top
                ligne = table.AddRow
                'Ecriture Intitule  Club
                table_tmp = Cree_Table(Nothing, 8, 12)
                ligne_tmp = table_tmp.AddRow
                ligne_tmp.Height = Unit.FromMillimeter(17)

                If Not IsNothing(.conclusion) Then
                    FormateCellV(ligne_tmp.Cells(0), .conclusion.EqVis.struct.STR_NUM, 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                    FormateCellV(ligne_tmp.Cells(1), .conclusion.EqVis.nom, Unit.FromMillimeter(nb_joueurs_rec * 4 + 5), FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                Else
                    FormateCellV(ligne_tmp.Cells(0), "", 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                    FormateCellV(ligne_tmp.Cells(1), "", Unit.FromMillimeter(67), FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                End If
                ligne_tmp.Cells(1).MergeDown = 1
                ligne_tmp = table_tmp.AddRow
                ligne_tmp.Height = Unit.FromMillimeter((nb_joueurs_rec * 4) - 12)
                FormateCellV(ligne_tmp.Cells(0), "Club Visiteur", 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
                ligne.Cells(0).Elements.Add(table_tmp)
                Add_entete_equipe(table_tmp, PdfComplet, .Type_Pdf)
                For Each Joueur In .joueurs_vis.listeJou
                    Aff_Joueur(FeuilleImp, table_tmp, Joueur, PdfComplet, .Type_Pdf)
                Next
                For j As Integer = 0 To NbJSupp + 1
                    Joueur = .officiels_vis.listeJou(j)
                    Aff_Officiel(table_tmp, Joueur, PdfComplet, j, NbJSupp, .Type_Pdf)
                Next
                ligne.Cells(1).Elements.Add(table_tmp)
                ' One paragraph takes a red absence line for each forfeited side; if neither side
                ' forfeited, the match status is written in blue instead.
                titrepdf = sectionpdf.AddParagraph
                If .forfait_R Then FormateParagraphe(titrepdf, "Absence " &
                    .conclusion.EqRec.nom, "Arial Narrow", FontStyle.Regular, 10, ParagraphAlignment.Left, 1, , Colors.Red)
                If .forfait_V Then FormateParagraphe(titrepdf, "Absence " &
                    .conclusion.EqVis.nom, "Arial Narrow", FontStyle.Regular, 10, ParagraphAlignment.Left, 1, , Colors.Red)
                If Not .forfait_R And Not .forfait_V Then FormateParagraphe(titrepdf, "Statut Match :" &
                    .statut, "Arial Narrow", FontStyle.Regular, 10, ParagraphAlignment.Left, 1, , Colors.Blue)
                ' The score table has an 8 mm label column, then REC/VIS pairs for each period
                ' (the last used for the shoot-out) and one pair for the final score. With 3
                ' periods, multiplicateur is 200/8 = 25. The array grows to 9 entries, 8 followed
                ' by eight 25s, totalling 208 mm.
                largeur = New Single() {8}
                multiplicateur = 200 / (2 + nb_periode * 2)
                ReDim Preserve largeur(((1 + nb_periode) * 2))
                ' Indices 1 to 2(n+1) are filled two at a time; index 0 keeps the 8 mm label width
                ' set above.
                For i2 As Integer = 1 To 2 * (1 + nb_periode) Step 2
                    largeur(i2) = multiplicateur
                    largeur(i2 + 1) = multiplicateur
                Next

                table = Cree_Table(sectionpdf, largeur)
                table.Rows.VerticalAlignment = VerticalAlignment.Top
                table.Format.Alignment = ParagraphAlignment.Center
                table.Format.SpaceBefore = Unit.FromMillimeter(0)
                ligne = table.AddRow
                ligne.VerticalAlignment = VerticalAlignment.Center
                ligne.Height = Unit.FromMillimeter(4)
                ' The label cell spans the three score rows through MergeDown = 2.
                FormateCellV(ligne.Cells(0), "DETAIL SCORE", Unit.FromMillimeter(12), FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
                ligne.Cells(0).MergeDown = 2
                ' Only periods 1 to n−1 get a "Période" title over columns 2i−1 and 2i. With n =
                ' 3, periods go at cells 1 and 3, the shoot-out at 5 and the final score at 7.
                For i2 As Integer = 1 To (nb_periode - 1)
                    FormateCell(ligne.Cells(i2 * 2 - 1), "Période " & i2, "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                    ligne.Cells(i2 * 2 - 1).MergeRight = 1
                Next

                FormateCell(ligne.Cells(nb_periode * 2 - 1), "Shoot Out", "Arial Narrow", FontStyle.Regular, 6,
                    ParagraphAlignment.Center, 1, ColorFdmeGris)
                ligne.Cells(nb_periode * 2 - 1).MergeRight = 1
                FormateCell(ligne.Cells(nb_periode * 2 + 1), "SCORE FINAL", "Arial Narrow", FontStyle.Bold, 6,
                    ParagraphAlignment.Center, 1, ColorFdmeGris2)
                ligne.Cells(nb_periode * 2 + 1).MergeRight = 1

                ligne = table.AddRow
                ligne.VerticalAlignment = VerticalAlignment.Center
                ligne.Height = Unit.FromMillimeter(4)
                ' REC/VIS sub-headers cover n+1 pairs, including the final-score pair.
                For i2 As Integer = 1 To (nb_periode + 1)
                    FormateCell(ligne.Cells(i2 * 2 - 1), "REC", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)

                    FormateCell(ligne.Cells(i2 * 2), "VIS", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                Next
                ligne = table.AddRow
                ligne.VerticalAlignment = VerticalAlignment.Center
                ligne.Height = Unit.FromMillimeter(4)
                For i2 As Integer = 0 To (nb_periode - 1)
                    ' Periods missing from either score list print as 0–0, so lists shorter than
                    ' the period count never index past their end.
                    If .sc_per_rec.Count > i2 And .sc_per_vis.Count > i2 Then
                        ' FormateCellScore receives the pair's first column, 2i+1, for the
                        ' receiving side, with the visiting value next to it.
                        FormateCellScore(ligne, .sc_per_rec(i2), .sc_per_vis(i2), i2 * 2 + 1)
                    Else
                        FormateCellScore(ligne, 0, 0, i2 * 2 + 1)

                    End If
                Next
                ' The stored final scores fill the last pair at column 2n+1, whatever the PDF
                ' type.
                FormateCellScore(ligne, .sc_Fi_rec, .sc_Fi_vis, nb_periode * 2 + 1)
                ' The annex page with fees, claims and reports is added only for a complete PDF,
                ' after a page break.
                If PdfComplet Then
                    sectionpdf.AddPageBreak()
                    table = Cree_Table(sectionpdf, 208)
                    ligne = table.AddRow
                    ligne.VerticalAlignment = VerticalAlignment.Center
                    ligne.Height = Unit.FromMillimeter(10)
                    FormateCell(ligne.Cells(0), "DONNEES ANNEXES", "Arial Narrow", FontStyle.Bold, 16,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                    AjouteEspace(sectionpdf, Unit.FromMillimeter(3))
                    ' Seven-column fee grid; each Formate_frais_off call below adds one row per
                    ' role in the order written.
                    table = Cree_Table(sectionpdf, 26, 61, 26, 14, 14, 16, 17)
                    ligne = table.AddRow
                    ligne.VerticalAlignment = VerticalAlignment.Center
                    ligne.Height = Unit.FromMillimeter(5)
                    FormateCell(ligne.Cells(0), " ", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(1), "NOM prénom (Nom d'usage)", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(2), "Licence ", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(3), "Indemn. Km", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(4), "Indemn. Fonction", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(5), "Indemn. Totale", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                    FormateCell(ligne.Cells(6), "Signature", "Arial Narrow", FontStyle.Regular, 6,
                        ParagraphAlignment.Center, 1, ColorFdmeGris)
                    ' The two club responsibles are shown from their signature's licence with no
                    ' fee object; the last argument is True only for the Délégué Officiel row.
                    Formate_frais_off(table, "Officiel Resp.Recevant", .sign_rec.lic, Nothing, .sign_rec, False)
                    Formate_frais_off(table, "Officiel Resp.Visiteur", .sign_vis.lic, Nothing, .sign_vis, False)
                    Formate_frais_off(table, "Chronométreur", .chronometreur, .frais_chronometreur, .sign_chronometreur, False)
                    Formate_frais_off(table, "Secrétaire", .secretaire, .frais_secretaire, .sign_secretaire, False)
                    Formate_frais_off(table, "Tuteur de Table", .tuteur, .frais_tuteur, .sign_tut, False)
                    Formate_frais_off(table, "Délégué Officiel", .delegue_off, .frais_delegue_off, .sign_delegue_off, True)
                    Formate_frais_off(table, "Juge Arbitre 1", .arbitre1, .frais_arb1, .sign_arb1, False)
                    Formate_frais_off(table, "Juge Arbitre 2", .arbitre2, .frais_arb2, .sign_arb2, False)
                    Formate_frais_off(table, "Juge Accompagnateur Ecole Arbitrage Certifié", .accompagnateur_ea, .frais_accompagnateur_ea, .sign_accompagnateur_ea, False)
                    Formate_frais_off(table, "Juge Accompagnateur", .accompagnateur, .frais_accompagnateur, .sign_accompagnateur, False)
                    Formate_frais_off(table, "Juge Superviseur", .suiveur, .frais_suiv, .sign_suiv, False)
                    Formate_frais_off(table, "Juge Délégué", .delegue, .frais_delegue, .sign_delegue, False)
                    AjouteEspace(sectionpdf, Unit.FromMillimeter(3))
                    ' For a real match the claim headings include the team names; the blank form
                    ' keeps generic headings.
                    If Not IsNothing(.conclusion) Then
                        FormateCommentaire(sectionpdf, "Réclamation Club Recevant (" & .conclusion.EqRec.nom & ")", .reclam_rec)
                    Else
                        FormateCommentaire(sectionpdf, "Réclamation Club Recevant", .reclam_rec)
                    End If
                    AjouteEspace(sectionpdf, Unit.FromMillimeter(3))

                    If Not IsNothing(.conclusion) Then
                        FormateCommentaire(sectionpdf, "Réclamation Club Visiteur (" & .conclusion.EqVis.nom & ")", .reclam_vis)
                    Else
                        FormateCommentaire(sectionpdf, "Réclamation Club Visiteur", .reclam_vis)
                    End If
                    AjouteEspace(sectionpdf, Unit.FromMillimeter(3))
                    FormateCommentaire(sectionpdf, "Rapport Juge Arbitre ", .comm_rapport)

                    AjouteEspace(sectionpdf, Unit.FromMillimeter(3))
                    FormateCommentaire(sectionpdf, "Observations-Colle et Résine ", .Comm_Result)

                    AjouteEspace(sectionpdf, Unit.FromMillimeter(3))
                    FormateCommentaire(sectionpdf, "Blessures", .TexteBlessures)

                    ' With no stored anomaly text on a real match, anomalies are computed fresh by
                    ' ControleFeuille and printed only if any are found.
                    If IsNothing(.Text_Anomalie) And Not IsNothing(.conclusion) Then
                        Dim ctrl As New ControleFeuille(FeuilleImp)
                        ctrl.DetecteAnomalieGenerale()

                        If ctrl.Anomalie_detectee Then FormateCommentaire(sectionpdf, "Anomalies potentielles à Vérifier ", ctrl.VersChaine)

                    Else
                        ' In Visual Basic a Nothing string compares equal to "", so a blank form
                        ' with no stored text prints no anomaly block.
                        If .Text_Anomalie <> "" Then
                            ' If formatting the stored anomaly text fails, a fixed message is
                            ' printed in its place so the PDF is still produced.
                            Try
                                FormateCommentaire(sectionpdf, "Anomalies potentielles à Vérifier ", FeuilleImp.Text_Anomalie)
                            Catch ex5 As Exception
                                FormateCommentaire(sectionpdf, "Anomalies potentielles à Vérifier ", "Le texte des anomalies n'a pu être détaillé , trop d'anomalies à signaler")
                            End Try
                        End If
                    End If
                End If
                ' Both checks are needed because Trim on a Nothing string would throw; the actions
                ' document is added only when the XML detail has content.
                If Not IsNothing(.XML_DETAIL_FEUILLE) Then
                    If .XML_DETAIL_FEUILLE.Trim() <> "" Then
                        AjouteDocActions(FeuilleImp, sectionpdf)
                    End If
                End If

                ' The document is written as DDL beside the target with a .mdddl suffix. This file
                ' is deleted after the save and again in the error path.
                DdlWriter.WriteToFile(mondocumentpdf, nomfichpdf & ".mdddl")
                Dim renderer As PdfDocumentRenderer
                ' The True argument asks the renderer for Unicode text, which keeps the accented
                ' labels intact.
                renderer = New PdfDocumentRenderer(True)
                renderer.Document = mondocumentpdf
                renderer.RenderDocument()

                ' The background is added only to complete PDFs, and only after RenderDocument,
                ' since it works on the rendered pages.
                If PdfComplet Then PrintBackgroung(renderer.PdfDocument)
                ' Protege_Fichier is told whether this is a blank form before the final save.
                Protege_Fichier(renderer.PdfDocument, IsNothing(.conclusion))
                renderer.PdfDocument.Save(nomfichpdf)
                File.Delete(nomfichpdf & ".mdddl")
            End With
        Catch ex As Exception
            ' The report includes the message and stack trace; any partial PDF and the side DDL
            ' file are then removed, with failures ignored.
            traiterreur(False, "Erreur sur le fichier Pdf" & ex.Message & vbCrLf & ex.StackTrace, True)
            If File.Exists(nomfichpdf) Then
                Try ' on essaye juste de vider le fichier
                    File.Delete(nomfichpdf)
                Catch ex2 As Exception
                    'OK- rien à faire , c'est un test!
                End Try
            End If
            Try
                File.Delete(nomfichpdf & ".mdddl")
            Catch ex2 As Exception
            End Try
        End Try

    End Sub
End Module
