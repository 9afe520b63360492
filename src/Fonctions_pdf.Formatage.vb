' Builds parts of a PDF sheet with MigraDoc: the Normal style and page setup, empty tables with
' columns in millimetres, cell and paragraph text formatting, rows of actions, rows of per-person
' expenses with a signature mode, and an advertising banner chosen from a database table. The row
' builders write every cell through FormateCell, so its rules on value conversion, colour and
' alignment govern all the text they produce. FormateActions and Formate_frais_off fill cells by
' fixed index, so the table they receive must already have the matching columns, typically made
' with Cree_Table. Several methods catch errors and pass them to traiterreur instead of throwing.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports System.IO

Imports OleDb
Imports System.Text.RegularExpressions
Imports System.Math
Imports System.Drawing.Printing
Imports PdfSharp
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Shapes

Partial Module Fonctions_pdf


#Region "Declaration"


    ''' <summary>
    ''' Adds an advertising image to the end of the section rather than returning it; every path
    ''' returns Nothing, so callers see the result only through SectionDoc. The image comes from the
    ''' first ConfigPubs row whose date window overlaps the sheet's day and whose two regex filters
    ''' match, provided its file is on disk or can be downloaded; otherwise the bundled default
    ''' image is used.
    ''' </summary>
    Private Function AffPub(ByRef SectionDoc As Section, ByRef FeuilleImp As selrivan.feuille,
                     ByVal WidthPub As Integer, Optional ByVal NbCol As Integer = 1) As Cell
        Dim Cmd_Sql As String
        Dim adaptateur As New OleDb.OleDbDataAdapter
        Dim newds As New DataSet
        Dim nouvligne As DataRow
        Dim Query As String
        Dim FichPubImg As String = ""
        Dim TrouveFich As Boolean = False
        Dim BonFich As Boolean = False
        ' numfichier indexes the current row of the loaded table; each pass advances it by one,
        ' whether the row was accepted, rejected or threw.
        Dim numfichier = 0
        Dim Lien As String = ""
        Dim DateDebPub As Date = Nothing
        Dim DateFinPub As Date = Date.MaxValue

        Try
            ' Uses the shared connection opened by ConnecteBase and closes it once the rows are
            ' buffered in newds; ordering by FiltreID sets which matching advert wins.
            ConnecteBase("")
            Cmd_Sql = "SELECT  * from ConfigPubs order by FiltreID"
            adaptateur.SelectCommand = New OleDb.OleDbCommand(Cmd_Sql, connex)
            adaptateur.Fill(newds)
            DeconnecteBase()
            numfichier = 0
        Catch ex As Exception
            ' If the configuration cannot be read, the search loop is skipped and BonFich stays
            ' False, so the default image is used.
            TrouveFich = True
            BonFich = False
        End Try
        Try
            ' TrouveFich ends the loop; it is set True for each row and reset to False by any
            ' failing filter, which lets the loop move on to the next row.
            While Not TrouveFich
                Try
                    ' With an empty table Rows(0) throws; the catch below then finds 1 > -1, stops
                    ' the loop, and the default image follows.
                    nouvligne = newds.Tables(0).Rows(numfichier)
                    ' Nothing for a Date is Date.MinValue, so a row without a start date is open
                    ' at the start, and the MaxValue end makes a missing end date open-ended.
                    DateDebPub = Nothing
                    DateFinPub = Date.MaxValue
                    TrouveFich = True
                    If Not IsDBNull(nouvligne("DateDebut")) AndAlso IsDate(nouvligne("DateDebut")) Then
                        DateDebPub = CDate(nouvligne("DateDebut"))
                    End If
                    If Not IsDBNull(nouvligne("DateFin")) AndAlso IsDate(nouvligne("DateFin")) Then
                        DateFinPub = CDate(nouvligne("DateFin"))
                    End If
                    ' Rejects the row only when its window lies wholly outside the day, e.g. one
                    ' ending before Date_Deb or starting after Date_Fin; windows that touch or
                    ' overlap the day pass.
                    If DateDebPub > FeuilleImp.conclusion.Journee.Date_Fin Or DateFinPub < FeuilleImp.conclusion.Journee.Date_Deb Then
                        TrouveFich = False
                    End If
                    If TrouveFich Then
                        ' FiltreChamp is a regular expression tested against
                        ' conclusion.champ.CodeSelrivan; an unanchored pattern matches anywhere in
                        ' the code, and a DBNull value or invalid pattern throws, so the catch
                        ' skips the row.
                        Query = nouvligne("FiltreChamp")
                        Dim expFiltre = New Regex(Query)
                        If Not expFiltre.IsMatch(FeuilleImp.conclusion.champ.CodeSelrivan) Then
                            TrouveFich = False
                        End If
                    End If

                    If TrouveFich Then

                        ' Same rule for the club filter, tested against EqHeb.struct.STR_NUM.
                        Query = nouvligne("FiltreClub")
                        Dim expFiltre = New Regex(Query)

                        If Not expFiltre.IsMatch(FeuilleImp.conclusion.EqHeb.struct.STR_NUM) Then
                            TrouveFich = False
                        End If
                    End If

                    If TrouveFich Then
                        FichPubImg = nouvligne("NomFichPub")
                        Lien = nouvligne("LinkPub")
                        BonFich = False
                        ' Files are cached under CONST_REPDATA Pubs; a missing one is fetched from
                        ' CONST_URLPUBS and the row counts only if DownloadFileOk reports success.
                        If Not File.Exists(CONST_REPDATA & "Pubs/" & FichPubImg) Then
                            BonFich = DownloadFileOk(CONST_REPDATA & "Pubs/" & FichPubImg, CONST_URLPUBS & FichPubImg, 1, tab_pw, "")
                        Else
                            BonFich = True
                        End If
                    End If
                    ' TrouveFich is already True here, so the first row that passes every filter
                    ' ends the search even when its download failed; BonFich then stays False and
                    ' the default image is used rather than a later row.
                    If BonFich Then
                        TrouveFich = True
                    End If

                    numfichier = numfichier + 1


                    ' Stops after the last row; if that row was rejected, BonFich is False and the
                    ' default applies.
                    If numfichier > newds.Tables(0).Rows.Count - 1 Then
                        TrouveFich = True
                    End If
                Catch ex As Exception
                    ' A row that throws (missing column, DBNull, bad pattern, failed cast) is
                    ' skipped: the search moves to the next row, or ends after the last.
                    numfichier = numfichier + 1
                    If numfichier > newds.Tables(0).Rows.Count - 1 Then
                        TrouveFich = True
                    Else
                        TrouveFich = False
                    End If
                End Try
            End While
            ' Falls back to the bundled default image and its link when no row supplied a usable
            ' file.
            If Not BonFich Then
                FichPubImg = "Default.jpg"
                Lien = "https://www.boutique-officielle-du-handball.com/"
            End If
            ' Recreates the default image from the embedded resource when it is absent on disk;
            ' for a chosen row the file already exists or was just downloaded.
            If Not File.Exists(CONST_REPDATA & "Pubs/" & FichPubImg) Then
                My.Resources.DeFaultPub.Save(CONST_REPDATA & "Pubs/" & FichPubImg)
            End If

            Dim img As Shapes.Image
            Dim par = SectionDoc.AddParagraph()
            ' With a link, the image sits inside a web hyperlink so clicking the banner in the PDF
            ' opens it; an empty LinkPub gives a plain image.
            If Lien <> "" Then
                img = par.AddHyperlink(Lien, HyperlinkType.Web).AddImage(CONST_REPDATA & "Pubs/" & FichPubImg)
            Else
                img = par.AddImage(CONST_REPDATA & "Pubs/" & FichPubImg)
            End If
            ' 20.8 cm equals the 21 cm A4 portrait width minus the two 0.1 cm margins set by
            ' DefinitStyles, so the banner spans the printable width.
            img.Width = "20.8cm"
            img.Height = "3cm"
            img.Left = ShapePosition.Center
            img.Top = ShapePosition.Center

        Catch Ex As Exception
            ' Errors while placing the image are reported without stopping the document; the
            ' section may then lack the banner.
            traiterreur(False, Ex.Message & vbCrLf & Ex.StackTrace, True)
            Return Nothing
        End Try
        Return Nothing

    End Function
    ''' <summary>
    ''' Sets the Normal style that every paragraph inherits (narrow font, dark blue, centred, no
    ''' spacing) and an A4 portrait page with 0.1 cm margins on the last section.
    ''' </summary>
    Private Sub DefinitStyles(ByRef Doc As Document)
        Dim style_normal As Style
        '-----------------------------------------------------------------------------------
        '-- Style normal
        '-----------------------------------------------------------------------------------
        style_normal = Doc.Styles("Normal")
        style_normal.Font.Name = "Arial Narrow"
        style_normal.Font.Color = Colors.DarkBlue
        style_normal.ParagraphFormat.Alignment = ParagraphAlignment.Center
        style_normal.ParagraphFormat.SpaceBefore = "0cm"
        style_normal.ParagraphFormat.SpaceAfter = "0cm"

        '-- Format de la page
        '-------------------------------------------------
        ' MigraDoc 6 forbids changing DefaultPageSetup, so the page is set on the section, which
        ' the caller adds first.
        Doc.LastSection.PageSetup.PageFormat = PageFormat.A4
        Doc.LastSection.PageSetup.Orientation = Orientation.Portrait
        Doc.LastSection.PageSetup.TopMargin = "0.1cm"
        Doc.LastSection.PageSetup.LeftMargin = "0.1cm"
        Doc.LastSection.PageSetup.BottomMargin = "0.1cm"
        Doc.LastSection.PageSetup.RightMargin = "0.1cm"
        '-------------------------------------------------

    End Sub
    ''' <summary>
    ''' Same style and margins as DefinitStyles, but landscape; only the orientation differs, so
    ''' changes to the shared settings must be repeated in both.
    ''' </summary>
    Private Sub DefinitStylesBeach(ByRef Doc As Document)
        Dim style_normal As Style
        '-----------------------------------------------------------------------------------
        '-- Style normal
        '-----------------------------------------------------------------------------------
        style_normal = Doc.Styles("Normal")
        style_normal.Font.Name = "Arial Narrow"
        style_normal.Font.Color = Colors.DarkBlue
        style_normal.ParagraphFormat.Alignment = ParagraphAlignment.Center
        style_normal.ParagraphFormat.SpaceBefore = "0cm"
        style_normal.ParagraphFormat.SpaceAfter = "0cm"

        '-- Format de la page
        '-------------------------------------------------
        Doc.LastSection.PageSetup.PageFormat = PageFormat.A4
        Doc.LastSection.PageSetup.Orientation = Orientation.Landscape
        Doc.LastSection.PageSetup.TopMargin = "0.1cm"
        Doc.LastSection.PageSetup.LeftMargin = "0.1cm"
        Doc.LastSection.PageSetup.BottomMargin = "0.1cm"
        Doc.LastSection.PageSetup.RightMargin = "0.1cm"
        '-------------------------------------------------

    End Sub

    'Cree une table vide
    Private Function Cree_Table(ByRef SectionDoc As Section,
                                    ByVal ParamArray larg_cols() As Single) As Table
        'Declare un objet table
        Dim tableau As Table

        ' With a section the table is appended to it; with Nothing the table stays detached and
        ' the caller has to place it, e.g. in a cell or another section.
        If Not IsNothing(SectionDoc) Then
            'ajoute un objet table 
            tableau = SectionDoc.AddTable
        Else
            'Crée un objet Table vide
            tableau = New Table
        End If
        With tableau
            ' A plain number converts to points, giving thin borders, and zero padding keeps cells
            ' tight; widths in larg_cols are millimetres, so Cree_Table(s, 10, 15, 60, 60) gives
            ' four columns totalling 145 mm, the shape FormateActions needs.
            .Borders.Width = 0.1
            .LeftPadding = Unit.FromMillimeter(0)
            .RightPadding = Unit.FromMillimeter(0)
            .TopPadding = Unit.FromMillimeter(0)
            .BottomPadding = Unit.FromMillimeter(0)

            'Création des colonnes 
            For Each w As Single In larg_cols
                'ajouter un colonne
                Dim col As Column = .AddColumn(Unit.FromMillimeter(w))
                ' These column defaults apply only to paragraphs without their own format;
                ' FormateCell sets alignment and size itself, so they matter for text added
                ' otherwise.
                col.Format.Alignment = ParagraphAlignment.Center
                col.Format.Font.Size = 6
            Next
            .Rows.VerticalAlignment = VerticalAlignment.Center
            .Rows.Alignment = RowAlignment.Center
        End With
        Return tableau

    End Function
    ''' <summary>
    ''' Appends a header row, then one row per index from Index_Deb to Index_Fin inclusive; indexes
    ''' past the action list become blank rows, so each call yields a fixed count. E.g. 0 to 39 with
    ''' 25 actions gives 25 filled and 15 empty rows. The table needs four columns, since the Action
    ''' header merges cells 2 and 3.
    ''' </summary>
    Public Sub FormateActions(ByRef tableau_detail As Table, ByRef lstAct As selrivan.Lst_Actions,
                              ByVal Index_Deb As Integer, Index_Fin As Integer, ByRef FeuilleImp As selrivan.feuille)
        Dim Shade_Row As Color
        Dim lignedetail As Row
        Dim action As selrivan.Action
        Dim ligneaction As String = ""
        Dim officiel As String = ""
        Dim color_code As Color
        Try
            ' An empty range returns before even the header row is added.
            If Index_Deb > Index_Fin Then
                Exit Sub
            End If
            If Index_Deb < 0 Then
                Index_Deb = 0
            End If
            Shade_Row = Colors.White
            'ajoute une ligne de titres
            lignedetail = tableau_detail.AddRow
            FormateCell(lignedetail.Cells(0), "Temps", , , 8, , , ColorFdmeGris)
            FormateCell(lignedetail.Cells(1), "Score", , , 8, , , ColorFdmeGris)
            FormateCell(lignedetail.Cells(2), "Action", , , 8, , , ColorFdmeGris)
            lignedetail.Cells(2).MergeRight = 1

            For i As Integer = Index_Deb To Index_Fin
                'ajoute une nouvelle ligne 
                lignedetail = tableau_detail.AddRow
                ' Stripes follow the absolute index, so even indexes are grey whatever Index_Deb
                ' is; a block starting at 40 begins grey like one starting at 0.
                If i Mod 2 = 0 Then
                    Shade_Row = ColorFdmeGris
                Else
                    Shade_Row = Colors.White
                End If
                Try
                    If i < lstAct.items.Count Then
                        action = lstAct.items(i)
                        ligneaction = action.AffAction(officiel)

                        'On vérifie si c'est une action de la rouge ou de la bleue
                        If officiel.Length > 1 Then
                            ' The row's text colour comes from the second character of officiel as
                            ' left by AffAction; strings shorter than two characters fall to
                            ' black.
                            If officiel.Substring(1, 1) = "R" Then
                                color_code = Colors.Blue
                            ElseIf officiel.Substring(1, 1) = "V" Then
                                color_code = Colors.Red
                            Else
                                color_code = Colors.Black
                            End If
                        Else
                            color_code = Colors.Black
                        End If
                        ' A non-empty officiel also appends what FeuilleImp.Aff_Joueur returns for
                        ' it to the action text.
                        If officiel <> "" Then
                            ligneaction = ligneaction & " " & FeuilleImp.Aff_Joueur(officiel)
                        End If

                        FormateCell(lignedetail.Cells(0), action.Afftemps, , FontStyle.Bold, 6, , , Shade_Row, color_code)

                        FormateCell(lignedetail.Cells(1), action.AffScore, , FontStyle.Bold, 6, , , Shade_Row, color_code)
                        ' Cell 2 holds an image for the action code instead of text; the wording
                        ' goes to cell 3.
                        FormateImageAction(lignedetail.Cells(2), action.Code_Action)
                        FormateCell(lignedetail.Cells(3), ligneaction, , FontStyle.Italic, 6, ParagraphAlignment.Left, , Shade_Row, color_code)
                    Else
                        ' Blank rows draw their text in the shading colour, keeping the stripes
                        ' and row height with no visible content.
                        FormateCell(lignedetail.Cells(0), "", , FontStyle.Bold, 8, , , Shade_Row, Shade_Row)
                        FormateCell(lignedetail.Cells(1), "", , FontStyle.Bold, 6, , , Shade_Row, Shade_Row)
                        FormateCell(lignedetail.Cells(2), "", , FontStyle.Bold, 6, , , Shade_Row, Shade_Row)
                        FormateCell(lignedetail.Cells(3), "", , FontStyle.Italic, 6, ParagraphAlignment.Left, , Shade_Row, Shade_Row)
                    End If
                Catch ex As Exception
                    ' A failing row is logged and the loop continues, so later rows are still
                    ' drawn; that row may be partly filled.
                    traiterreur(False, "Erreur sur le fichier Pdf action " & ex.Message & vbCrLf & ex.StackTrace, True)
                End Try

            Next
        Catch ex As Exception
            traiterreur(False, "Erreur sur le fichier Pdf action " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one paragraph from valeur and adds it to the cell, so repeated calls on the same cell
    ''' stack paragraphs. True becomes X and False empty, an Integer 0 becomes empty, anything else
    ''' goes through CType to String; a Nothing valeur throws on GetType and is reported by the
    ''' catch.
    ''' </summary>
    Private Sub FormateCell(ByRef cellule As Cell, Optional ByVal valeur As Object = "",
                            Optional ByVal fontloc As String = "Arial Narrow",
                            Optional ByVal font_Style As FontStyle = FontStyle.Regular,
                            Optional ByVal font_Size As Integer = 6,
                            Optional ByVal HTextAlign As ParagraphAlignment = ParagraphAlignment.Center,
                            Optional ByVal VTextAlign As Integer = VerticalAlignment.Center,
                            Optional ByVal BkColor As Color = Nothing, Optional ByVal ForeColor As Color = Nothing)

        Dim paragraphe As New Paragraph
        Dim strvaleur As String = ""
        Try
            Select Case valeur.GetType.ToString.ToUpper
                Case "SYSTEM.BOOLEAN"
                    If valeur = True Then
                        strvaleur = "X"
                    End If
                Case "SYSTEM.INT32"
                    If valeur = 0 Then
                        strvaleur = ""
                    Else
                        strvaleur = CType(valeur, String)
                    End If
                Case Else
                    strvaleur = CType(valeur, String)
            End Select
            If Not IsNothing(fontloc) Then
                paragraphe.Format.Font.Name = fontloc
            End If
            If Not IsNothing(ForeColor) Then
                ' An unset ForeColor is the default Color, whose RGB is 0, so it gives black just
                ' as an explicit black does.
                If ForeColor.RGB = 0 Then
                    paragraphe.Format.Font.Color = Colors.Black
                Else
                    paragraphe.Format.Font.Color = ForeColor
                End If
            Else
                paragraphe.Format.Font.Color = Colors.Black
            End If
            If Not IsNothing(BkColor) Then
                cellule.Shading.Color = BkColor
            End If
            paragraphe.Format.Font.Size = font_Size

            ' The style is compared for equality, so a combined value such as Bold Or Italic
            ' matches none of the three tests and renders regular.
            If font_Style = FontStyle.Italic Then
                paragraphe.Format.Font.Italic = True
            End If
            If font_Style = FontStyle.Bold Then
                paragraphe.Format.Font.Bold = True
            End If
            ' Strikeout is drawn as dotted underline, italic and dark red, overriding ForeColor.
            If font_Style = FontStyle.Strikeout Then
                paragraphe.Format.Font.Underline = Underline.Dotted
                paragraphe.Format.Font.Italic = True
                paragraphe.Format.Font.Color = Colors.DarkRed
            End If
            paragraphe.Format.Alignment = HTextAlign
            ' Vertical alignment is set on the whole row, so the last cell formatted in a row
            ' decides it for all its cells.
            cellule.Row.VerticalAlignment = VTextAlign
            ' A 1 mm indent on the aligned side keeps left or right text off the border, since
            ' Cree_Table sets zero padding.
            Select Case HTextAlign
                Case ParagraphAlignment.Left
                    cellule.Format.LeftIndent = Unit.FromMillimeter(1)
                Case ParagraphAlignment.Right
                    cellule.Format.RightIndent = Unit.FromMillimeter(1)

            End Select

            paragraphe.AddText(strvaleur)
            cellule.Add(paragraphe)
        Catch ex As Exception
            traiterreur(False, "Erreur FormateCell " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

    End Sub
    ''' <summary>
    ''' Applies the same conversion and colour rules as FormateCell to an existing paragraph, with
    ''' shading on the paragraph itself. Font settings go on the paragraph format, so text already
    ''' in contenu takes them too. Nothing is caught here, so a Nothing valeur throws to the caller.
    ''' </summary>
    Private Sub FormateParagraphe(ByRef contenu As Paragraph, ByVal valeur As Object,
                          Optional ByVal fontloc As String = "Arial Narrow",
                          Optional ByVal font_Style As FontStyle = FontStyle.Regular,
                          Optional ByVal font_Size As Integer = 6,
                          Optional ByVal HTextAlign As ParagraphAlignment = ParagraphAlignment.Center,
                          Optional ByVal VTextAlign As Integer = VerticalAlignment.Center,
                          Optional ByVal BkColor As Color = Nothing, Optional ByVal ForeColor As Color = Nothing)

        Dim strvaleur As String = ""

        Select Case valeur.GetType.ToString.ToUpper
            Case "SYSTEM.BOOLEAN"
                If valeur = True Then
                    strvaleur = "X"
                End If
            Case "SYSTEM.INT32"
                If valeur = 0 Then
                    strvaleur = ""
                Else
                    strvaleur = CType(valeur, String)
                End If
            Case Else
                strvaleur = CType(valeur, String)
        End Select
        If Not IsNothing(fontloc) Then
            contenu.Format.Font.Name = fontloc
        End If
        If Not IsNothing(ForeColor) Then
            If ForeColor.RGB = 0 Then
                contenu.Format.Font.Color = Colors.Black
            Else
                contenu.Format.Font.Color = ForeColor
            End If
        Else
            contenu.Format.Font.Color = Colors.Black
        End If
        If Not IsNothing(BkColor) Then
            contenu.Format.Shading.Color = BkColor
        End If
        contenu.Format.Font.Size = font_Size

        contenu.Format.Alignment = HTextAlign

        Select Case HTextAlign
            Case ParagraphAlignment.Left
                contenu.Format.LeftIndent = Unit.FromMillimeter(1)
            Case ParagraphAlignment.Right
                contenu.Format.RightIndent = Unit.FromMillimeter(1)

        End Select
        contenu.AddText(strvaleur)
    End Sub

    ''' <summary>
    ''' Appends one 4 mm row over seven cells: label, name, licence number, two amounts, their total
    ''' and signature mode. Cells 1 to 6 are blank when off is Nothing; the three amount cells are
    ''' blank when fraisoff is Nothing or the two amounts sum to 0.
    ''' </summary>
    Private Sub Formate_frais_off(ByRef tableau As Table, ByVal StrEntete As String, ByVal off As selrivan.lic, ByVal fraisoff As selrivan.Frais, Optional ByVal signoff As selrivan.signature = Nothing, Optional ByVal sigver As Boolean = False)
        'ajoute une ligne de titres
        Dim lignefrais As Row = tableau.AddRow
        lignefrais.VerticalAlignment = VerticalAlignment.Center
        lignefrais.Height = Unit.FromMillimeter(4)
        FormateCell(lignefrais.Cells(0), StrEntete, , , 6, ParagraphAlignment.Right, , ColorFdmeGris)
        If IsNothing(off) Then
            For i As Integer = 1 To 6
                FormateCell(lignefrais.Cells(i), "", , , 6, ParagraphAlignment.Right, )
            Next
        Else
            FormateCell(lignefrais.Cells(1), off.AffNom_Epouse, , , 6, ParagraphAlignment.Left)
            FormateCell(lignefrais.Cells(2), off.NumLicence, , , 6, ParagraphAlignment.Center)
            If IsNothing(fraisoff) Then
                FormateCell(lignefrais.Cells(3), "", , , 6, ParagraphAlignment.Left)
                FormateCell(lignefrais.Cells(4), "", , , 6, ParagraphAlignment.Left)
                FormateCell(lignefrais.Cells(5), "", , , 6, ParagraphAlignment.Left)
            Else
                If fraisoff.Indkil + fraisoff.Indfrais = 0 Then
                    FormateCell(lignefrais.Cells(3), "", , , 6, ParagraphAlignment.Left)
                    FormateCell(lignefrais.Cells(4), "", , , 6, ParagraphAlignment.Left)
                    FormateCell(lignefrais.Cells(5), "", , , 6, ParagraphAlignment.Left)

                Else
                    ' Amounts get a euro sign and the total is computed here: Indkil 30 and
                    ' Indfrais 15 give 30 €, 15 € and 45 €.
                    FormateCell(lignefrais.Cells(3), fraisoff.Indkil & " €", , , 6, ParagraphAlignment.Center)
                    FormateCell(lignefrais.Cells(4), fraisoff.Indfrais & " €", , , 6, ParagraphAlignment.Center)
                    FormateCell(lignefrais.Cells(5), CStr(fraisoff.Indkil + fraisoff.Indfrais) & " €", , , 6, ParagraphAlignment.Center)

                End If
            End If
            If IsNothing(signoff) Then
                FormateCell(lignefrais.Cells(6), "", , , 6, ParagraphAlignment.Center)
            Else

                ' The signature cell names the method only for an active signature: a non-blank
                ' USB_ID means a USB key, otherwise a password.
                If signoff.ACTIVE Then
                    If signoff.USB_ID.Trim <> "" Then
                        FormateCell(lignefrais.Cells(6), "Clef USB", , , 6, ParagraphAlignment.Center)
                    Else
                        FormateCell(lignefrais.Cells(6), "Mot de Passe", , , 6, ParagraphAlignment.Center)
                    End If

                Else
                    FormateCell(lignefrais.Cells(6), "", , , 6, ParagraphAlignment.Center)
                End If

            End If

        End If
        ' sigver shades the signature cell grey whatever off or signoff hold, so even a blank row
        ' can be marked.
        If sigver Then
            lignefrais.Cells(6).Shading.Color = ColorFdmeGris
        End If


    End Sub

#End Region

End Module
