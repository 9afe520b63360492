' Builds the rows of a team sheet's PDF table with MigraDoc, and prepares two kinds of startup
' data: the ad configuration and the action symbol images. Aff_Joueur and Aff_Officiel each append
' one 4 mm row to a caller-supplied Table. Both place cells by the same column arithmetic: a +2
' shift when the complete PDF adds two license columns, and a further +10 once the three-group
' statistics layout of Type_Pdf 2 is chosen. Player and official rows therefore line up under one
' header, so the header, the callers and both methods must change together. InitDataPub and
' InitSymboles do not depend on the row builders.
Imports OleDb
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.DocumentObjectModel.Styles
Imports Renci
Imports MigraDoc.Rendering.ChartMapper
Imports MigraDoc.RtfRendering

Partial Module Fonctions_pdf


#Region "feuille"

    ''' <summary>
    ''' Appends one player row; when joueur.lic is Nothing it still appends a row of blank formatted
    ''' cells, so empty slots keep the grid shape. Type_Pdf 2 shows three groups of five statistics,
    ''' 1 adds a playing-time column when PdfComplet is set, and any other value uses the
    ''' single-group layout.
    ''' </summary>
    Private Sub Aff_Joueur(ByRef FeuilleImp As selrivan.feuille, ByRef tableau As Table, joueur As selrivan.jou, PdfComplet As Boolean, Optional Type_Pdf As Integer = 0)


        ' Style value given to FormateCell for every cell except the captain cell: 0 by default, 1
        ' for the captain, 8 for the player matching joueur_non_tire_sort or arbitre1.
        Dim style As Integer
        Dim coul_lic As Color = Colors.Black
        Dim coul_num_lic As Color = Colors.Black
        Dim Ligne As Row

        ' Shifts every column from index 5 onward by two when the complete PDF inserts the
        ' Nb_Commotions and LNP columns at 5 and 6.
        Dim ajout_pos_td_linsc As Integer = 0
        If PdfComplet = True Then ajout_pos_td_linsc = 2 Else ajout_pos_td_linsc = 0

        Try
            With FeuilleImp
                Ligne = tableau.AddRow()
                Ligne.Height = Unit.FromMillimeter(4)
                Ligne.VerticalAlignment = VerticalAlignment.Center
                ' A player without a license record gets blank cells; the count of those cells
                ' must match the filled layout below.
                If Not IsNothing(joueur.lic) Then
                    If joueur.capitaine = True Then style = 1 Else style = 0
                    ' These two checks come after the captain check, so style 8 overrides the
                    ' captain style.
                    If Not IsNothing(FeuilleImp.joueur_non_tire_sort) Then
                        If joueur.lic.LIC_ID = FeuilleImp.joueur_non_tire_sort.LIC_ID Then
                            style = 8
                        End If
                    End If
                    If Not IsNothing(FeuilleImp.arbitre1) Then
                        If joueur.lic.LIC_ID = FeuilleImp.arbitre1.LIC_ID Then
                            style = 8
                        End If
                    End If

                    ' Both colour rules apply only to the complete PDF. Green name needs
                    ' championship niveau 3 or lower; red license number needs niveau 2 or lower,
                    ' so at niveau 3 only the green rule can trigger.
                    If FeuilleImp.conclusion.champ.niveau <= 3 And PdfComplet = True Then
                        If joueur.lic.Jipes = True Then
                            coul_lic = Colors.Green
                        End If
                    End If
                    If FeuilleImp.conclusion.champ.niveau <= 2 And PdfComplet = True Then
                        If joueur.lic.Certif = False Then
                            coul_num_lic = Colors.Red
                        End If
                    End If
                    ' Cells 0 to 4 are identical across every layout; only later columns move with
                    ' ajout_pos_td_linsc.
                    FormateCell(Ligne.Cells(0), joueur.capitaine, "Arial Narrow", FontStyle.Bold, 6, ParagraphAlignment.Center)
                    FormateCell(Ligne.Cells(1), joueur.numero, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                    FormateCell(Ligne.Cells(2), joueur.lic.AffNom_Epouse(), "Arial Narrow", style, 6, ParagraphAlignment.Left, , , coul_lic)
                    FormateCell(Ligne.Cells(3), joueur.lic.NumLicence, "Arial Narrow", style, 6, ParagraphAlignment.Center, , , coul_num_lic)
                    FormateCell(Ligne.Cells(4), joueur.lic.AffTypeLic(), "Arial Narrow", style, 6, ParagraphAlignment.Center)
                    ' These red cells occupy 5 and 6, which is why the statistics below start at 5
                    ' + ajout_pos_td_linsc.
                    If PdfComplet = True Then
                        FormateCell(Ligne.Cells(5), joueur.lic.Nb_Commotions(), "Arial Narrow", style, 6, ParagraphAlignment.Center, , , Colors.Red)
                        FormateCell(Ligne.Cells(6), joueur.lic.LNP, "Arial Narrow", style, 6, ParagraphAlignment.Center, , , Colors.Red)
                    End If
                    Select Case Type_Pdf
                        ' Three groups of five statistics fill cells 5 to 19 plus the shift.
                        ' Example: complete PDF gives shift 2, so the cells run 7 to 21.
                        Case 2
                            FormateCell(Ligne.Cells(5 + ajout_pos_td_linsc), joueur.buts, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(6 + ajout_pos_td_linsc), joueur.dbl, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(7 + ajout_pos_td_linsc), joueur._7m, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(8 + ajout_pos_td_linsc), joueur.tirs, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(9 + ajout_pos_td_linsc), joueur.arrets, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(10 + ajout_pos_td_linsc), joueur.buts2, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(11 + ajout_pos_td_linsc), joueur.dbl2, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(12 + ajout_pos_td_linsc), joueur._7m2, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(13 + ajout_pos_td_linsc), joueur.tirs2, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(14 + ajout_pos_td_linsc), joueur.arrets2, "Arial Narrow", style, 6, ParagraphAlignment.Center)

                            FormateCell(Ligne.Cells(15 + ajout_pos_td_linsc), joueur.buts3, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(16 + ajout_pos_td_linsc), joueur.dbl3, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(17 + ajout_pos_td_linsc), joueur._7m3, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(18 + ajout_pos_td_linsc), joueur.tirs3, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(19 + ajout_pos_td_linsc), joueur.arrets3, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            ' Moves the shared trailing columns past the extra ten statistics.
                            ' Complete example: shift becomes 12, so nb_2mn lands in cell 22 and
                            ' the R/D mark in cell 23.
                            ajout_pos_td_linsc += 10
                        ' The single-group layout ends with avert at 9 + shift, so the trailing
                        ' columns below follow it directly at 10 and 11 + shift.
                        Case Else
                            FormateCell(Ligne.Cells(5 + ajout_pos_td_linsc), joueur.buts, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(6 + ajout_pos_td_linsc), joueur._7m, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(7 + ajout_pos_td_linsc), joueur.tirs, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(8 + ajout_pos_td_linsc), joueur.arrets, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                            FormateCell(Ligne.Cells(9 + ajout_pos_td_linsc), joueur.avert, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                    End Select
                    FormateCell(Ligne.Cells(10 + ajout_pos_td_linsc), joueur.nb_2mn, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                    ' Rapport takes precedence over disqualification, so only one letter is shown
                    ' even when both flags are set.
                    If joueur.rapport = True Then
                        FormateCell(Ligne.Cells(11 + ajout_pos_td_linsc), "R", "Arial Narrow", style, 6, ParagraphAlignment.Center)
                    ElseIf joueur.disqal = True Then
                        FormateCell(Ligne.Cells(11 + ajout_pos_td_linsc), "D", "Arial Narrow", style, 6, ParagraphAlignment.Center)
                    Else
                        ' The empty case is formatted at size 8 instead of 6; it holds no text.
                        FormateCell(Ligne.Cells(11 + ajout_pos_td_linsc), "", "Arial Narrow", style, 8, ParagraphAlignment.Center)
                    End If

                    ' Playing time goes one column past the R/D mark; it exists only for Type_Pdf
                    ' 1 on the complete PDF, where it lands in cell 14.
                    If PdfComplet = True And Type_Pdf = 1 Then
                        FormateCell(Ligne.Cells(12 + ajout_pos_td_linsc), joueur.AffTpsJeu(), "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                    End If
                Else
                    ' Blank row: cells 0 to 21 for Type_Pdf 2, otherwise 0 to 11, matching the
                    ' unshifted filled layouts.
                    For index = 1 To If(Type_Pdf = 2, 22, 12)

                        FormateCell(Ligne.Cells(index - 1), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)

                    Next
                    ' Adds the two cells the complete PDF needs. Type_Pdf 2 then reaches 24 cells
                    ' (0–23), the same count as a filled complete row.
                    If PdfComplet = True Then
                        FormateCell(Ligne.Cells(If(Type_Pdf = 2, 22, 12)), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                        FormateCell(Ligne.Cells(If(Type_Pdf = 2, 23, 13)), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                        ' Cell 14 is the playing-time column added only for Type_Pdf 1.
                        If Type_Pdf = 1 Then FormateCell(Ligne.Cells(14), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                    End If
                End If
            End With
        Catch ex As Exception
            ' Errors are reported through traiterreur and not rethrown. A row already added by
            ' AddRow stays in the table, possibly partly formatted.
            traiterreur(False, "Erreur Aff_Joueur " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub


    ''' <summary>
    ''' Appends one staff row. ordreOff below Nb_off gives an official label; ordreOff equal to
    ''' Nb_off gives "Kiné", and anything above gives "Médecin". The row is added before the Try, so
    ''' it exists even if formatting fails.
    ''' </summary>
    Private Sub Aff_Officiel(ByRef tableau As Table, joueur As selrivan.jou, pdfcomplet As Boolean, Optional ordreOff As Integer = 0, Optional Nb_off As Integer = 4, Optional Type_Pdf As Integer = 0)

        Dim style As FontStyle = FontStyle.Regular
        Dim Ligne As Row
        Dim num_col As Integer = 0

        Ligne = tableau.AddRow()
        Ligne.Height = Unit.FromMillimeter(4)
        Ligne.VerticalAlignment = VerticalAlignment.Center

        ' Same +2 shift as Aff_Joueur, so official columns align with player columns.
        If pdfcomplet = True Then num_col = 2 Else num_col = 0

        Try
            ' Only ordreOff 0 sets bold, and that style is reused for the name, license number and
            ' license type cells below.
            If ordreOff < Nb_off Then
                Select Case ordreOff
                    Case 0
                        style = FontStyle.Bold
                        FormateCell(Ligne.Cells(0), "Officiel Resp A", "Arial Narrow", style, 6, ParagraphAlignment.Center, , ColorFdmeGris)
                    Case 1
                        FormateCell(Ligne.Cells(0), "Officiel B", "Arial Narrow", style, 6, ParagraphAlignment.Center, , ColorFdmeGris)
                    Case 2
                        FormateCell(Ligne.Cells(0), "Officiel C", "Arial Narrow", style, 6, ParagraphAlignment.Center, , ColorFdmeGris)
                    Case 3
                        FormateCell(Ligne.Cells(0), "Officiel D", "Arial Narrow", style, 6, ParagraphAlignment.Center, , ColorFdmeGris)
                    ' Reached only when Nb_off is above 4 and ordreOff is 4 or more. These labels
                    ' depend on joueur.responsable and get no grey background.
                    Case Else
                        If joueur.responsable = True Then
                            FormateCell(Ligne.Cells(0), "Officiel Resp.", "Arial Narrow", style, 6, ParagraphAlignment.Center)
                        Else
                            FormateCell(Ligne.Cells(0), "Officiel", "Arial Narrow", style, 6, ParagraphAlignment.Center)
                        End If
                End Select
            Else
                ' With the default Nb_off of 4, ordreOff 4 is the kiné row and 5 or more is the
                ' médecin row.
                If ordreOff = Nb_off Then
                    FormateCell(Ligne.Cells(0), "Kiné", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, , ColorFdmeGris)
                Else
                    FormateCell(Ligne.Cells(0), "Médecin", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, , ColorFdmeGris)

                End If
            End If
            ' The label spans cells 0 and 1, replacing the captain and number columns of a player
            ' row, so the name stays in cell 2.
            Ligne.Cells(0).MergeRight = 1

            ' A missing license leaves cells 2 to 4 blank, but the grey block, warnings and
            ' trailing columns are still laid out the same way.
            If Not IsNothing(joueur.lic) Then

                FormateCell(Ligne.Cells(2), joueur.lic.AffNom_Epouse(), "Arial Narrow", style, 6, ParagraphAlignment.Left)
                FormateCell(Ligne.Cells(3), joueur.lic.NumLicence, "Arial Narrow", style, 6, ParagraphAlignment.Center)
                FormateCell(Ligne.Cells(4), joueur.lic.AffTypeLic(), "Arial Narrow", style, 6, ParagraphAlignment.Center)
                If pdfcomplet = True Then
                    FormateCell(Ligne.Cells(5), joueur.lic.Nb_Commotions(), "Arial Narrow", style, 6, ParagraphAlignment.Center, , , Colors.Red)
                    FormateCell(Ligne.Cells(6), joueur.lic.LNP, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, , , Colors.Red)
                End If
                ' A grey block covers the statistics columns that do not apply to officials.
                FormateCell(Ligne.Cells(5 + num_col), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, , ColorFdmeGris)
                Select Case Type_Pdf
                    Case 2
                        ' Merging 14 cells to the right covers 15 columns, the three statistics
                        ' groups. Example: complete PDF gives num_col 2, so cells 7 to 21 are
                        ' merged and num_col becomes 12.
                        Ligne.Cells(5 + num_col).MergeRight = 14
                        num_col += 10
                    Case Else
                        ' Merging 3 covers buts, 7m, tirs and arrets, and leaves avert visible at
                        ' 9 + num_col.
                        Ligne.Cells(5 + num_col).MergeRight = 3
                        FormateCell(Ligne.Cells(9 + num_col), joueur.avert, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                End Select
                FormateCell(Ligne.Cells(10 + num_col), joueur.nb_2mn, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)

                If joueur.rapport = True Then
                    FormateCell(Ligne.Cells(11 + num_col), "R", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                ElseIf joueur.disqal = True Then
                    FormateCell(Ligne.Cells(11 + num_col), "D", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                Else
                    FormateCell(Ligne.Cells(11 + num_col), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                End If

                ' Keeps an empty playing-time cell so the complete Type_Pdf 1 row matches the
                ' player rows' width.
                If pdfcomplet = True AndAlso Type_Pdf = 1 Then FormateCell(Ligne.Cells(12 + num_col), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
            Else

                ' Blank name, license number and license type cells for an official without a
                ' license.
                For index2 = 2 To 4
                    FormateCell(Ligne.Cells(index2), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                Next

                If pdfcomplet = True Then
                    FormateCell(Ligne.Cells(5), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                    FormateCell(Ligne.Cells(6), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                End If
                FormateCell(Ligne.Cells(5 + num_col), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, , ColorFdmeGris)
                Select Case Type_Pdf
                    Case 2
                        Ligne.Cells(5 + num_col).MergeRight = 14
                        num_col += 10
                    Case Else
                        Ligne.Cells(5 + num_col).MergeRight = 3
                        FormateCell(Ligne.Cells(9 + num_col), joueur.avert, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                End Select

                ' Blank 2-minute and R/D cells, placed after num_col has been adjusted for the
                ' chosen layout.
                For index3 = 10 To 11
                    FormateCell(Ligne.Cells(index3 + num_col), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
                Next
                If pdfcomplet = True And Type_Pdf = 1 Then FormateCell(Ligne.Cells(12 + num_col), , "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur Aff_Officiel " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

#End Region

#Region "Pubs"
    ''' <summary>
    ''' Refreshes the ad configuration from the remote ConfigPub.csv only when TestServeur accepts
    ''' the URL.
    ''' </summary>
    Public Sub InitDataPub()

        Dim phraseconnect As String = CONST_URLPUBS & "ConfigPub.csv"
        ' The download and the table replacement are skipped entirely when this test fails,
        ' leaving the current ConfigPubs data unchanged.
        If TestServeur(phraseconnect, 0) Then
            ' The database connection is opened before the download so replace_table can use it,
            ' and it is closed whether or not the download succeeded.
            ConnecteBase("")
            ' The file is saved under CONST_REPDATA. replace_table then refills ConfigPubs from
            ' ConfigPub only after a successful download.
            If TelechargeFileUrl(CONST_REPDATA & "ConfigPub.csv", phraseconnect) Then
                replace_table("ConfigPubs", "ConfigPub", "")
            End If
            DeconnecteBase()
        End If
    End Sub
#End Region
#Region "Symboles"

    ''' <summary>
    ''' Writes each embedded ACTION image resource to CONST_TEMPDIR as a PNG named after the
    ''' resource. The numbering has gaps, so only the listed resources are written.
    ''' </summary>
    Public Sub InitSymboles()
        ' Image.Save overwrites an existing file of the same name. Any failure here is not caught
        ' and reaches the caller.
        My.Resources.ACTION_1.Save(CONST_TEMPDIR & "/ACTION_1.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_2.Save(CONST_TEMPDIR & "/ACTION_2.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_3.Save(CONST_TEMPDIR & "/ACTION_3.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_4.Save(CONST_TEMPDIR & "/ACTION_4.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_5.Save(CONST_TEMPDIR & "/ACTION_5.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_6.Save(CONST_TEMPDIR & "/ACTION_6.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_7.Save(CONST_TEMPDIR & "/ACTION_7.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_8.Save(CONST_TEMPDIR & "/ACTION_8.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_9.Save(CONST_TEMPDIR & "/ACTION_9.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_12.Save(CONST_TEMPDIR & "/ACTION_12.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_13.Save(CONST_TEMPDIR & "/ACTION_13.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_14.Save(CONST_TEMPDIR & "/ACTION_14.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_17.Save(CONST_TEMPDIR & "/ACTION_17.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_18.Save(CONST_TEMPDIR & "/ACTION_18.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_19.Save(CONST_TEMPDIR & "/ACTION_19.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_20.Save(CONST_TEMPDIR & "/ACTION_20.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_21.Save(CONST_TEMPDIR & "/ACTION_21.png", System.Drawing.Imaging.ImageFormat.Png)
        My.Resources.ACTION_22.Save(CONST_TEMPDIR & "/ACTION_22.png", System.Drawing.Imaging.ImageFormat.Png)
    End Sub

#End Region


End Module
