' Builds a match-sheet PDF for one feuille with MigraDoc and saves it, producing a blank form
' whenever the sheet has no conclusion. Genere_Pdf settles the file name and removes any old file.
' It then fills one section in a fixed order: banner, header and summary tables, officials, host
' club row, receiving and visiting team blocks, score detail, status, behavioural time list, an
' optional annex page and action data. Each block tests conclusion for Nothing to choose between
' real values and empty cells. Background, protection and saving act on the rendered PdfDocument,
' so they follow rendering.
Imports System
#Region "Imports"

Imports System.Security.Permissions
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports SaisieFeuilleHand.selrivan
Imports MigraDoc.DocumentObjectModel.Styles

#End Region

Partial Module Fonctions_pdf

#Region "Fonctions Generales "


	'Génére un fichier Pdf à partir d'une feuille et d'une tablette
	'=============================================================
	Public Sub Genere_Pdf(ByRef FeuilleImp As feuille, Optional ByRef nomfichpdf As String = "", Optional ByVal PdfComplet As Boolean = False)

		' When no name is given, one is built from the temp folder and the sheet's generated name.
		' Because nomfichpdf is ByRef, the caller gets the final path back. Deleting a missing
		' file raises no error, and any other failure here is swallowed so that the existence test
		' below decides what happens.
		Try
			If nomfichpdf = "" Then
				nomfichpdf = CONST_TEMPDIR + FeuilleImp.GenereNomFich() + ".pdf"
			End If
			IO.File.Delete(nomfichpdf)
		Catch ex As Exception
		End Try

		' A file still present after the delete is taken to be held open elsewhere. The error is
		' reported and nothing is generated, since saving over the file would fail later.
		If IO.File.Exists(nomfichpdf) Then
			traiterreur(False, "Impossible de Créer le fichier " + nomfichpdf + " est en cours d'utilisation", True)
			Exit Sub
		End If


		Try
			Dim feuille_r As feuille = FeuilleImp

			' Defaults for a blank sheet are 4 officials per team and 3 periods. With a
			' conclusion, both values come from the championship settings. They drive the number
			' of official rows and the column count of the score table.
			Dim nb_offrec As Integer = 4
			Dim nbpref As Integer = 3

			If IsNothing(feuille_r.conclusion) = False Then
				nb_offrec = feuille_r.conclusion.champ.NB_off
				nbpref = feuille_r.conclusion.champ.Param.NB_periodes
			End If

			If nomfichpdf = "" Then
				nomfichpdf = CONST_TEMPDIR + feuille_r.GenereNomFich() + ".pdf"
			End If

			Dim document As Document = New Document()

			' The title and keywords carry the competition details for a filled sheet, or mark the
			' document as a blank form.
			document.Info.Subject = "Feuille de Match Electronique"
			document.Info.Author = "Ligue Sportive Exemple"
			If IsNothing(feuille_r.conclusion) Then
				document.Info.Title = "Feuille de Match Vierge"
			Else
				document.Info.Title = feuille_r.GenereNomFich()
			End If
			If IsNothing(FeuilleImp.conclusion) = False Then
				document.Info.Keywords = "Competition: " & FeuilleImp.conclusion.champ.COM_NOM _
							 & vbCrLf & "Phase: " & FeuilleImp.conclusion.champ.PHA_NOM _
							 & vbCrLf & "Groupe: " & FeuilleImp.conclusion.champ.GRP_NOM _
							 & vbCrLf & "Journee: " & FeuilleImp.conclusion.Journee.NUM_JOUR _
							 & vbCrLf & "Code Rencontre: " & FeuilleImp.conclusion.coderenc _
							 & vbCrLf & "Version Pdf : " & Application.ProductVersion
			Else
				document.Info.Keywords = "Feuille Vierge Version Pdf : " & Application.ProductVersion
			End If


			' All content goes into this one section, so tables and paragraphs appear in the order
			' they are added below. Styles are defined on the document before any content is
			' added.
			Dim section As Section = document.AddSection()

			DefinitStyles(document)

			' ============================================
			section.Comment = "Banière Pub"

			AffPub(section, FeuilleImp, 588, 1)


			' ==============================================
			Dim tabHead As Table = Cree_Table(section, {20, 129, 20, 12, 12, 15})
			' The header columns total 208 mm (20+129+20+12+12+15), the same total used by the
			' summary, officials, host, team and score tables.
			tabHead.Rows.Height = Unit.FromMillimeter(6)

			Dim row_1 As Row = tabHead.AddRow
			' The filled header shows the organiser with its number, the match code, competition,
			' phase and group, the championship code and the championship logo.
			If IsNothing(feuille_r.conclusion) = False Then
				FormateCell(row_1.Cells(0), "Organisateur", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(1), feuille_r.conclusion.champ.STR_ORG.STR_NOM & " (" & feuille_r.conclusion.champ.STR_ORG.STR_NUM & ")", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)
				FormateCell(row_1.Cells(2), "Code Renc", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(3), feuille_r.conclusion.coderenc, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1)
				' Merging cell 3 over cell 4 lines the code up with the two score cells of the
				' third row. The logo in cell 5 is merged down two rows, so it stands beside all
				' three rows.
				row_1.Cells(3).MergeRight = 1
				'' Insertion du logo du championnat 
				row_1.Cells(5).Add(FormateImgLogo(feuille_r.conclusion.champ.NOMFICHLOGO, 14, 16))
				row_1.Cells(5).MergeDown = 2

				row_1 = tabHead.AddRow
				FormateCell(row_1.Cells(0), "Compétition", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(1), feuille_r.conclusion.champ.COM_NOM & "  " & feuille_r.conclusion.champ.PHA_NOM & vbCrLf & feuille_r.conclusion.champ.GRP_NOM, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)
				FormateCell(row_1.Cells(2), "Groupe", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(3), feuille_r.conclusion.champ.CodeSelrivan, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1)
				row_1.Cells(3).MergeRight = 1
				row_1 = tabHead.AddRow
				' In the third row the team names span cells 0 to 2, which leaves cells 3 and 4
				' for the receiving and visiting scores.
				FormateCell(row_1.Cells(0), feuille_r.conclusion.EqRec.nom & " / " & feuille_r.conclusion.EqVis.nom, "Arial Narrow", FontStyle.Regular, 9, ParagraphAlignment.Center, 1, ColorFdmeBleue, Colors.White)
				row_1.Cells(0).MergeRight = 2
				Dim score_rec As Integer
				Dim score_vis As Integer
				' LitScoreFeuille supplies the final score through these two locals, which are
				' printed bold in cells 3 and 4.
				FeuilleImp.LitScoreFeuille(score_rec, score_vis)
				FormateCell(row_1.Cells(3), score_rec, "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
				FormateCell(row_1.Cells(4), score_vis, "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
			Else
				'Cas d'une feuille vierge
				FormateCell(row_1.Cells(0), "Organisateur", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(1), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)
				FormateCell(row_1.Cells(2), "Code Renc", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(3), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1)
				row_1.Cells(3).MergeRight = 1
				'' Insertion du logo du championnat 
				row_1.Cells(5).Add(FormateImageCell(My.Resources.Logo_F, 14, 16, "logo"))
				row_1.Cells(5).MergeDown = 2

				row_1 = tabHead.AddRow
				FormateCell(row_1.Cells(0), "Compétition", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(1), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)
				FormateCell(row_1.Cells(2), "Groupe", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(3), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1)
				row_1.Cells(3).MergeRight = 1

				row_1 = tabHead.AddRow
				FormateCell(row_1.Cells(0), "", "Arial Narrow", FontStyle.Regular, 9, ParagraphAlignment.Center, 1, ColorFdmeBleueClair, Colors.White)
				row_1.Cells(0).MergeRight = 2
				FormateCell(row_1.Cells(3), "", "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
				FormateCell(row_1.Cells(4), "", "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1)
			End If

			' The summary row holds the date and time, the match day description and the hall; its
			' columns 20+52+15+37+15+69 also add up to 208 mm.
			tabHead = Cree_Table(section, {20, 52, 15, 37, 15, 69})
			' Puis faire le resume de la rencontre
			tabHead.Rows.Height = Unit.FromMillimeter(6)
			tabHead.Rows.VerticalAlignment = VerticalAlignment.Center

			row_1 = tabHead.AddRow
			If IsNothing(feuille_r.conclusion) = False Then
				FormateCell(row_1.Cells(0), "DATE:", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				' The dddd pattern writes the day name in the current culture. Date and time come
				' from two separate fields.
				FormateCell(row_1.Cells(1), feuille_r.dateRenc.ToString("dddd dd/MM/yyyy") + "  " + feuille_r.HeureRenc.ToString("HH:mm"), "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)
				FormateCell(row_1.Cells(2), "Journée / Date Inintiale", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(3), feuille_r.conclusion.Journee.ChaineDes(), "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)
				FormateCell(row_1.Cells(4), "SALLE:", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(5), feuille_r.Salle.homologation & " - " & feuille_r.Salle.nom & vbCrLf & feuille_r.Salle.adresse & " " & feuille_r.Salle.cp & " " & feuille_r.Salle.ville, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)

			Else
				'Cas d'une feuille vierge
				FormateCell(row_1.Cells(0), "DATE:", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(1), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)
				FormateCell(row_1.Cells(2), "Journée / Date Inintiale", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(3), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)
				FormateCell(row_1.Cells(4), "SALLE:", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(5), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1)
			End If

			' The table officials take five rows of two label/value pairs: table staff on the
			' left, judges on the right. Aff_Off receives the row and the first value column, 1 or
			' 4, while columns 0 and 3 hold the labels.
			Dim Tabreg As Table = Cree_Table(section, {20, 67, 17, 20, 67, 17})
			Tabreg.Rows.Height = Unit.FromMillimeter(4)
			row_1 = Tabreg.AddRow
			FormateCell(row_1.Cells(0), "Chronométreur", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 1, feuille_r.chronometreur)
			FormateCell(row_1.Cells(3), "Juge Arbitre 1", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 4, feuille_r.arbitre1)


			row_1 = Tabreg.AddRow
			FormateCell(row_1.Cells(0), "Secrétaire", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 1, feuille_r.secretaire)
			FormateCell(row_1.Cells(3), "Juge Arbitre 2", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 4, feuille_r.arbitre2)

			row_1 = Tabreg.AddRow
			FormateCell(row_1.Cells(0), "Tuteur de Table", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 1, feuille_r.tuteur)
			FormateCell(row_1.Cells(3), "Juge Accompagnateur", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 4, feuille_r.suiveur)

			row_1 = Tabreg.AddRow
			FormateCell(row_1.Cells(0), "Responsable de Salle", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 1, feuille_r.police)
			FormateCell(row_1.Cells(3), "Juge  Délégué", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 4, feuille_r.delegue)


			row_1 = Tabreg.AddRow
			FormateCell(row_1.Cells(0), "Speaker", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 1, feuille_r.speaker)
			FormateCell(row_1.Cells(3), "Délégué Officiel", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris)
			Aff_Off(row_1, 4, feuille_r.delegue_off)

			' Si la rencontre a lieu dans la salle de l'adversaire faire la ligne suivante 
			' ============================================================================
			If IsNothing(feuille_r.conclusion) = False Then
				' The host club band appears only when the hosting team's structure differs from
				' the receiving team's, meaning the match is played in another club's hall. The
				' band's columns total 20+171+17 = 208 mm.
				If feuille_r.conclusion.EqHeb.struct.STR_ID <> feuille_r.conclusion.EqRec.struct.STR_ID Then
					Tabreg = Cree_Table(section, {20, 171, 17})

					Tabreg.Rows.VerticalAlignment = VerticalAlignment.Center
					Tabreg.Rows.Height = Unit.FromMillimeter(6)
					row_1 = Tabreg.AddRow
					FormateCell(row_1.Cells(0), "Club Hôte", "Arial Narrow", FontStyle.Regular, 9, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
					FormateCell(row_1.Cells(1), feuille_r.conclusion.EqHeb.nom, "Arial Narrow", FontStyle.Regular, 9, ParagraphAlignment.Left, 1, ColorFdmeRouge, Colors.White)
					FormateCell(row_1.Cells(2), feuille_r.conclusion.EqHeb.struct.STR_NUM, "Arial Narrow", FontStyle.Regular, 9, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
				End If
			Else
				'Cas d'une feuille vierge
				Tabreg = Cree_Table(section, {20, 171, 17})

				Tabreg.Rows.VerticalAlignment = VerticalAlignment.Center
				Tabreg.Rows.Height = Unit.FromMillimeter(6)
				row_1 = Tabreg.AddRow
				FormateCell(row_1.Cells(0), "Club Hôte", "Arial Narrow", FontStyle.Regular, 9, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
				FormateCell(row_1.Cells(1), "", "Arial Narrow", FontStyle.Regular, 9, ParagraphAlignment.Left, 1, ColorFdmeRouge, Colors.White)
				FormateCell(row_1.Cells(2), "", "Arial Narrow", FontStyle.Regular, 9, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
			End If

			' Faire les data tables des joueurs
			Dim nbjoueur As Integer = feuille_r.joueurs_rec.listeJou.Count + feuille_r.officiels_rec.listeJou.Count

			' Each team block is an outer two-column table. Its narrow left cell holds a vertical
			' banner table and its wide cell holds the player and official rows. nbjoueur counts
			' players plus official slots, at 4 mm per row.
			Tabreg = Cree_Table(section, {20, 188})
			Tabreg.Rows.VerticalAlignment = VerticalAlignment.Top
			row_1 = Tabreg.AddRow
			Dim Tabjou As Table
			Tabjou = Cree_Table(Nothing, {8, 12})
			Dim row_2 = Tabjou.AddRow
			row_2.Height = Unit.FromMillimeter(17)
			If IsNothing(feuille_r.conclusion) = False Then
				FormateCellV(row_2.Cells(0), feuille_r.conclusion.EqRec.struct.STR_NUM, 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
				' The team name cell is given the expected block height, nbjoueur*4+5 mm, and is
				' merged down over the second banner row. The blank form uses a fixed 67 mm
				' instead.
				FormateCellV(row_2.Cells(1), feuille_r.conclusion.EqRec.nom, CType(Unit.FromMillimeter(nbjoueur * 4 + 5), Integer), FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)

			Else
				'Cas d'une feuille vierge
				FormateCellV(row_2.Cells(0), "", 0, FontStyle.Bold, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
				FormateCellV(row_2.Cells(1), "", CType(Unit.FromMillimeter(67), Integer), FontStyle.Bold, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
			End If
			row_2.Cells(1).MergeDown = 1

			row_2 = Tabjou.AddRow
			' This height plus the 17 mm of the first row equals nbjoueur*4+5 mm; for example, 20
			' rows give 17+68 = 85 mm. The value is positive only when nbjoueur exceeds 3.
			row_2.Height = Unit.FromMillimeter(nbjoueur * 4 - 12)
			FormateCellV(row_2.Cells(0), "Club Recevant", 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)

			row_1.Cells(0).Elements.Add(Tabjou)

			Add_entete_equipe(Tabjou, PdfComplet, feuille_r.Type_Pdf)

			Dim Jr As jou

			' One row is added per receiving player, in list order. PdfComplet and Type_Pdf are
			' the same values given to Add_entete_equipe just above.
			For Each Jr In feuille_r.joueurs_rec.listeJou
				Aff_Joueur(FeuilleImp, Tabjou, Jr, PdfComplet, feuille_r.Type_Pdf)
			Next

			' Official slots 0 to nb_offrec+1 are read by index, so officiels_rec.listeJou needs
			' at least nb_offrec+2 entries. With the default of 4, that means indices 0 to 5.
			For J_off = 0 To nb_offrec + 1
				Jr = feuille_r.officiels_rec.listeJou(J_off)
				Aff_Officiel(Tabjou, Jr, PdfComplet, J_off, nb_offrec, feuille_r.Type_Pdf)
			Next
			' The table held in Tabjou after the header, player and official rows are added goes
			' into the wide right-hand cell.
			row_1.Cells(1).Elements.Add(Tabjou)

			' The visiting block repeats the receiving layout, and nbjoueur is recomputed to size
			' the visiting banner.
			nbjoueur = feuille_r.joueurs_vis.listeJou.Count + feuille_r.officiels_rec.listeJou.Count
			'Nouvelle case vide
			Tabreg = Cree_Table(section, {20, 188})
			' Zero cell top padding and no space before cell paragraphs keep the visiting block
			' close under the receiving one.
			Tabreg.TopPadding = 0
			Tabreg.Format.SpaceBefore = 0
			Tabreg.Rows.VerticalAlignment = VerticalAlignment.Top
			row_1 = Tabreg.AddRow
			Tabjou = Cree_Table(Nothing, {8, 12})

			row_2 = Tabjou.AddRow
			row_2.Height = Unit.FromMillimeter(17)
			If IsNothing(feuille_r.conclusion) = False Then
				FormateCellV(row_2.Cells(0), feuille_r.conclusion.EqVis.struct.STR_NUM, 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
				FormateCellV(row_2.Cells(1), feuille_r.conclusion.EqVis.nom, CType(Unit.FromMillimeter(nbjoueur * 4 + 5), Integer), FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
			Else
				'Cas d'une feuille vierge
				FormateCellV(row_2.Cells(0), "", 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
				FormateCellV(row_2.Cells(1), "", CType(Unit.FromMillimeter(67), Integer), FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)
			End If
			row_2.Cells(1).MergeDown = 1

			row_2 = Tabjou.AddRow
			row_2.Height = Unit.FromMillimeter(nbjoueur * 4 - 12)

			FormateCellV(row_2.Cells(0), "Club Visiteur", 0, FontStyle.Regular, 10, ParagraphAlignment.Center, 1, ColorFdmeRouge, Colors.White)


			row_1.Cells(0).Elements.Add(Tabjou)
			Add_entete_equipe(Tabjou, PdfComplet, feuille_r.Type_Pdf)
			For Each Jr In feuille_r.joueurs_vis.listeJou
				Aff_Joueur(FeuilleImp, Tabjou, Jr, PdfComplet, feuille_r.Type_Pdf)
			Next
			' This is the same indexed read as for the receiving team, so officiels_vis.listeJou
			' must also hold at least nb_offrec+2 entries.
			For J_off = 0 To nb_offrec + 1
				Jr = feuille_r.officiels_vis.listeJou(J_off)
				Aff_Officiel(Tabjou, Jr, PdfComplet, J_off, nb_offrec, feuille_r.Type_Pdf)
			Next
			row_1.Cells(1).Elements.Add(Tabjou)

			' Faire les data table des scores
			' ===============================
			Dim lare As Single() = {8}
			' The score table has one 8 mm label column, then nbpref+3 REC/VIS pairs sharing 200
			' mm. The pairs cover nbpref-1 periods, end of regulation, two extra times and the
			' shoot-out. With nbpref=3, larp = 200/12 ≈ 16.67 mm, and 8 + 12 columns make 208 mm.
			Dim larp As Double = 200 / (6 + nbpref * 2)
			' ReDim Preserve keeps the 8 at index 0 and raises the upper bound to 2*(3+nbpref),
			' which is 12 for three periods. The loop then fills indices 1 to 12 in pairs.
			ReDim Preserve lare((3 + nbpref) * 2)
			For ip = 1 To 2 * (3 + nbpref) Step 2
				lare(ip) = CType(larp, Single)
				lare(ip + 1) = CType(larp, Single)
			Next

			Tabreg = Cree_Table(section, lare)
			Tabreg.Rows.VerticalAlignment = VerticalAlignment.Top
			Tabreg.Format.Alignment = ParagraphAlignment.Center
			Tabreg.Format.SpaceBefore = Unit.FromMillimeter(0)
			row_1 = Tabreg.AddRow
			row_1.VerticalAlignment = VerticalAlignment.Center
			row_1.Height = Unit.FromMillimeter(4)
			FormateCellV(row_1.Cells(0), "DETAIL SCORE", Unit.FromMillimeter(12), FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
			' The DETAIL SCORE label spans all three rows of the table.
			row_1.Cells(0).MergeDown = 2
			' Headers are written for periods 1 to nbpref-1 only, because the last regulation
			' period is shown through the end-of-regulation pair. Each header merges over its VIS
			' column. With nbpref=3, the period headers sit at columns 1 and 3, and the fixed
			' headers at 5, 7, 9 and 11.
			For ip = 1 To nbpref - 1
				FormateCell(row_1.Cells(ip * 2 - 1), "Période " & ip, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
				row_1.Cells(ip * 2 - 1).MergeRight = 1
			Next
			FormateCell(row_1.Cells(nbpref * 2 - 1), "Fin Tps Reglem.", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
			row_1.Cells(nbpref * 2 - 1).MergeRight = 1
			FormateCell(row_1.Cells(nbpref * 2 + 1), "Prolongation 1", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
			row_1.Cells(nbpref * 2 + 1).MergeRight = 1
			FormateCell(row_1.Cells(nbpref * 2 + 3), "Prolongation 2", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
			row_1.Cells(nbpref * 2 + 3).MergeRight = 1
			FormateCell(row_1.Cells(nbpref * 2 + 5), "Tirs au Buts", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
			row_1.Cells(nbpref * 2 + 5).MergeRight = 1
			row_1 = Tabreg.AddRow
			row_1.VerticalAlignment = VerticalAlignment.Center
			row_1.Height = Unit.FromMillimeter(4)

			' REC goes in the odd columns 1 to 2*nbpref+5, and VIS in the even column right after
			' each.
			For ip = 1 To nbpref + 3
				FormateCell(row_1.Cells(ip * 2 - 1), "REC", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(ip * 2), "VIS", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
			Next

			row_1 = Tabreg.AddRow
			row_1.VerticalAlignment = VerticalAlignment.Center
			row_1.Height = Unit.FromMillimeter(4)
			' Period scores go in REC columns 1, 3 and so on. A period missing from either list
			' prints 0-0 instead of failing on the index.
			For ip = 0 To nbpref - 2
				If feuille_r.sc_per_rec.Count > ip And feuille_r.sc_per_vis.Count > ip Then
					FormateCellScore(row_1, feuille_r.sc_per_rec(ip), feuille_r.sc_per_vis(ip), ip * 2 + 1)
				Else
					FormateCellScore(row_1, 0, 0, ip * 2 + 1)
				End If
			Next
			'Score fin de période reglementaire
			FormateCellScore(row_1, feuille_r.sc_Fi_rec, feuille_r.sc_Fi_vis, nbpref * 2 - 1)
			'Prolongation 1
			FormateCellScore(row_1, feuille_r.sc_Pr1_rec, feuille_r.sc_Pr1_vis, nbpref * 2 + 1)
			'Prolongation 2
			FormateCellScore(row_1, feuille_r.sc_Pr2_rec, feuille_r.sc_Pr2_vis, nbpref * 2 + 3)
			'Tab
			FormateCellScore(row_1, feuille_r.sc_Tb_rec, feuille_r.sc_Tb_vis, nbpref * 2 + 5)

			'Faire la ligne Statut
			' ===========================================================
			Dim Paragrad As Paragraph = section.AddParagraph()

			' Each forfeit adds its own red absence line. The blue match status is written only
			' when neither team forfeited.
			If feuille_r.forfait_R = True Then
				FormateParagraphe(Paragrad, "Absence " & feuille_r.conclusion.EqRec.nom, "Arial Narrow", FontStyle.Regular, 10, ParagraphAlignment.Left, 1, , Colors.Red)
			End If
			If feuille_r.forfait_V = True Then
				FormateParagraphe(Paragrad, "Absence " & feuille_r.conclusion.EqVis.nom, "Arial Narrow", FontStyle.Regular, 10, ParagraphAlignment.Left, 1, , Colors.Red)
			End If
			If feuille_r.forfait_V = False And feuille_r.forfait_R = False Then
				FormateParagraphe(Paragrad, "Statut Match :" & feuille_r.statut, "Arial Narrow", FontStyle.Regular, 10, ParagraphAlignment.Left, 1, , Colors.Blue)
			End If

			' Recuperer la liste des des TRC 

			If IsNothing(feuille_r.XML_DETAIL_FEUILLE) = False Then
				' The behavioural time list is built only when the sheet carries detail XML. The
				' fragment is wrapped in FEUILLE and DETAIL_FEUILLE elements so it parses as one
				' rooted document before the TRC entries are extracted.
				If feuille_r.XML_DETAIL_FEUILLE.Trim() <> "" Then
					' Extraire la liste des actions TRC 
					Set_XML_Action("<FEUILLE><DETAIL_FEUILLE>" & feuille_r.XML_DETAIL_FEUILLE & "</DETAIL_FEUILLE></FEUILLE>")
					Dim nbact As Integer = XML_Actions.NbActions()
					Set_XML_Action("<FEUILLE><DETAIL_FEUILLE>" & feuille_r.XML_DETAIL_FEUILLE & "</DETAIL_FEUILLE></FEUILLE>")
					Dim lst = New Lst_Actions
					nbact = XML_Actions.NbActions()
					lst.ListeActions(XML_Actions)
					Dim ltrc As TRC() = lst.ListeTRC()
					' Entries are laid out six per row over six 33 mm columns, under a title row
					' merged across all six.
					If ltrc.Count > 0 Then
						lare = {33, 33, 33, 33, 33, 33}
						Tabreg = Cree_Table(section, lare)
						Tabreg.Rows.VerticalAlignment = VerticalAlignment.Top
						Tabreg.Format.Alignment = ParagraphAlignment.Center
						Tabreg.Format.SpaceBefore = Unit.FromMillimeter(0)
						row_1 = Tabreg.AddRow
						row_1.Height = Unit.FromMillimeter(5)
						FormateCell(row_1.Cells(0), "DETAIL DES TEMPS DE REGULATION COMPORTEMENTAUX", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeBleueClair)
						row_1.Cells(0).MergeRight = 5
						Dim col As Short = 0
						For it = 0 To ltrc.Count - 1
							' A new row starts whenever the index is a multiple of 6; with 8
							' entries, the second row fills only columns 0 and 1. ToStr receives
							' each entry's index.
							col = CShort(it Mod 6)
							If col = 0 Then
								row_1 = Tabreg.AddRow
							End If
							FormateCell(row_1.Cells(col), ltrc(it).ToStr(it), "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1)
						Next
					End If

				End If
			End If

			' The complete version adds a second page with expense and signature rows, claims,
			' reports, injuries and anomalies.
			If PdfComplet = True Then

				section.AddPageBreak()


				Tabreg = Cree_Table(section, {208})

				row_1 = Tabreg.AddRow

				row_1.VerticalAlignment = VerticalAlignment.Center
				row_1.Height = Unit.FromMillimeter(10)
				FormateCell(row_1.Cells(0), "DONNEES ANNEXES", "Arial Narrow", FontStyle.Bold, 16, ParagraphAlignment.Center, 1, ColorFdmeGris)

				AjouteEspace(section, Unit.FromMillimeter(3))

				Tabreg = Cree_Table(section, {26, 61, 26, 14, 14, 16, 17})

				row_1 = Tabreg.AddRow
				row_1.VerticalAlignment = VerticalAlignment.Center
				row_1.Height = Unit.FromMillimeter(5)

				FormateCell(row_1.Cells(0), " ", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(1), "NOM prénom (Nom d'usage)", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(2), "Licence ", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(3), "Indemn. Km", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(4), "Indemn. Fonction", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(5), "Indemn. Totale", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
				FormateCell(row_1.Cells(6), "Signature", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, ColorFdmeGris)
				'Lignes vides à remplir pour les responsables
				Formate_frais_off(Tabreg, "Officiel Resp.Recevant", feuille_r.sign_rec.lic, Nothing, feuille_r.sign_rec, False)
				Formate_frais_off(Tabreg, "Officiel Resp.Visiteur", feuille_r.sign_vis.lic, Nothing, feuille_r.sign_vis, False)


				Formate_frais_off(Tabreg, "Chronométreur", feuille_r.chronometreur, feuille_r.frais_chronometreur, feuille_r.sign_chronometreur, False)
				Formate_frais_off(Tabreg, "Secrétaire", feuille_r.secretaire, feuille_r.frais_secretaire, feuille_r.sign_secretaire, False)
				Formate_frais_off(Tabreg, "Tuteur de Table", feuille_r.tuteur, feuille_r.frais_tuteur, feuille_r.sign_tut, False)

				Formate_frais_off(Tabreg, "Délégué Officiel", feuille_r.delegue_off, feuille_r.frais_delegue_off, feuille_r.sign_delegue_off, True)
				Formate_frais_off(Tabreg, "Juge Arbitre 1", feuille_r.arbitre1, feuille_r.frais_arb1, feuille_r.sign_arb1, False)
				Formate_frais_off(Tabreg, "Juge Arbitre 2", feuille_r.arbitre2, feuille_r.frais_arb2, feuille_r.sign_arb2, False)
				Formate_frais_off(Tabreg, "Juge Accompagnateur Ecole Arbitrage Certifié", feuille_r.accompagnateur_ea, feuille_r.frais_accompagnateur_ea, feuille_r.sign_accompagnateur_ea, False)
				Formate_frais_off(Tabreg, "Juge Accompagnateur", feuille_r.accompagnateur, feuille_r.frais_accompagnateur, feuille_r.sign_accompagnateur, False)
				Formate_frais_off(Tabreg, "Juge Superviseur", feuille_r.suiveur, feuille_r.frais_suiv, feuille_r.sign_suiv, False)
				Formate_frais_off(Tabreg, "Juge Délégué", feuille_r.delegue, feuille_r.frais_delegue, feuille_r.sign_delegue, False)

				AjouteEspace(section, Unit.FromMillimeter(3))

				' Recuperer les commentaires de reclamations équipes 
				If IsNothing(feuille_r.conclusion) = False Then
					FormateCommentaire(section, "Réclamation Club Recevant (" & feuille_r.conclusion.EqRec.nom & ")", feuille_r.reclam_rec)
				Else
					FormateCommentaire(section, "Réclamation Club Recevant", feuille_r.reclam_rec)
				End If

				AjouteEspace(section, Unit.FromMillimeter(3))
				If IsNothing(feuille_r.conclusion) = False Then
					FormateCommentaire(section, "Réclamation Club Visiteur (" & feuille_r.conclusion.EqVis.nom & ")", feuille_r.reclam_vis)
				Else
					FormateCommentaire(section, "Réclamation Club Visiteur", feuille_r.reclam_vis)
				End If

				AjouteEspace(section, Unit.FromMillimeter(3))

				FormateCommentaire(section, "Rapport Juge Arbitre ", feuille_r.comm_rapport)


				AjouteEspace(section, Unit.FromMillimeter(3))
				FormateCommentaire(section, "Observations-Colle et Résine ", feuille_r.Comm_Result)

				AjouteEspace(section, Unit.FromMillimeter(3))

				FormateCommentaire(section, "Blessures", feuille_r.TexteBlessures())

				' When no anomaly text is stored and the sheet is filled in, ControleFeuille
				' checks the sheet now, and its text is printed only if something was found.
				' Otherwise, stored text is printed when not empty. Nothing compares equal to an
				' empty string here, so a blank form with no stored text prints nothing.
				If IsNothing(feuille_r.Text_Anomalie) = True And IsNothing(feuille_r.conclusion) = False Then
					Dim ctrl = New ControleFeuille(FeuilleImp)
					ctrl.DetecteAnomalieGenerale()
					If ctrl.Anomalie_detectee() Then
						FormateCommentaire(section, "Anomalies potentielles à Vérifier ", ctrl.VersChaine)
					End If

				ElseIf feuille_r.Text_Anomalie <> "" Then
					'Ajouter les commentaires
					Try
						' If formatting the stored text throws, a fixed message replaces it so the
						' rest of the PDF is still built.
						FormateCommentaire(section, "Anomalies potentielles à Vérifier ", FeuilleImp.Text_Anomalie)
					Catch ex As Exception
						FormateCommentaire(section, "Anomalies potentielles à Vérifier ", "Le texte des anomalies n'a pu être détaillé , trop d'anomalies à signaler")
					End Try
				End If
			End If

			' Action data is added for any sheet with detail XML, whether complete or not.
			If IsNothing(feuille_r.XML_DETAIL_FEUILLE) = False Then
				If feuille_r.XML_DETAIL_FEUILLE.Trim() <> "" Then
					'Tenter d'ajouter les données actions 
					AjouteDocActions(FeuilleImp, section)

				End If
			End If


			' The document is written as MigraDoc DDL next to the PDF. This companion file is
			' removed after saving, and again in the error path.
			MigraDoc.DocumentObjectModel.IO.DdlWriter.WriteToFile(document, nomfichpdf + ".mdddl")

			' Rendering with Unicode enabled builds the PdfDocument. Background and protection
			' work on that rendered object, so they come after RenderDocument and before Save.
			Dim renderer As PdfDocumentRenderer = New PdfDocumentRenderer(True)
			renderer.Document = document
			renderer.RenderDocument()
			If PdfComplet = True Then
				' The background is drawn only on complete PDFs. Protection is told whether the
				' sheet is blank.
				PrintBackgroung(renderer.PdfDocument)
			End If

			Protege_Fichier(renderer.PdfDocument, IsNothing(feuille_r.conclusion))
			renderer.PdfDocument.Save(nomfichpdf)
			IO.File.Delete(nomfichpdf + ".mdddl")


			' Only the local reference is cleared; the caller's FeuilleImp is unchanged.
			feuille_r = Nothing
		Catch ex As Exception
			' Any failure while building or saving is reported with its stack trace. The partial
			' PDF and the DDL file are then removed, each delete in its own Try so one failure
			' does not block the other.
			traiterreur(False, "Erreur sur le fichier Pdf" + ex.Message + vbCrLf + ex.StackTrace, True)
			If IO.File.Exists(nomfichpdf) = True Then
				Try
					IO.File.Delete(nomfichpdf)
				Catch ex1 As Exception
				End Try
			End If
			Try
				IO.File.Delete(nomfichpdf + ".mdddl")
			Catch ex2 As Exception
			End Try
		End Try

	End Sub


#End Region


End Module
