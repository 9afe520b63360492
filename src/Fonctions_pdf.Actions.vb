' Builds PDF output with MigraDoc and PDFsharp: a match-actions section appended to an existing
' MigraDoc section, a printable sheet of licence images, and a watermark and permission step
' applied to an already rendered PdfDocument. AjouteDocActions fills the shared XML_Actions holder
' through Set_XML_Action before it reads any period's actions from it, so that call has to come
' first. Imprime_licences renders its document to a PdfDocument and passes it to Protege_Fichier
' before saving, so the permissions are in place when the file is written. Failures are sent to
' traiterreur instead of being thrown to the caller.
Imports System.Runtime.InteropServices.WindowsRuntime
Imports pb.data
Imports pb.obj
Imports System.IO
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.RtfRendering
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Fields
Imports MigraDoc.DocumentObjectModel.Tabs
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports PdfSharp.Internal
Imports System.Drawing

Partial Module Fonctions_pdf
#Region "Declaration des variables sur le module"

#Region "declaration des couleurs"

#End Region

#Region "declaration des sections"

#End Region

#End Region


#Region "methode sur le Pdf"

    '----------------------------------------------------------------------------------------------------------------------
    'fonction permettant de créer le filigranne sur les feuilles
    Public Sub PrintBackgroung(ByRef DocPdf As PdfDocument)
        ' Draws a tilted watermark under the existing content of the page at index 1 of DocPdf.
        ' Any failure is reported through traiterreur, and whatever was already drawn stays on the
        ' page.
        Try
            Dim textwatermark As String = "CONFIDENTIEL - TALREVIO"
            Dim textwatermark2 As String = "NE PAS DIFFUSER"
            Dim fontwatermark As XFont
            Dim sizetext As XSize
            ' Version 15 marks the output as PDF 1.5.
            DocPdf.Version = 15
            fontwatermark = New XFont("Arial Narrow", 50, XFontStyleEx.Italic)
            ' Prepend places the new drawing before the page's existing content stream, so the
            ' watermark sits beneath the text that is already rendered.
            Dim gfx As XGraphics = XGraphics.FromPdfPage(DocPdf.Pages(1), XGraphicsPdfPageOptions.Prepend)
            Dim page1 As PdfPage
            page1 = DocPdf.Pages(1)

            Dim brush As XBrush = New XSolidBrush(XColor.FromKnownColor(XKnownColor.LightCyan))

            Dim format As XStringFormat = New XStringFormat
            format.Alignment = XStringAlignment.Near
            format.LineAlignment = XLineAlignment.Near

            ' The Core build of PDFsharp turns no text into a path, so the text is drawn directly
            ' (filled, without the outline).
            gfx.DrawString("test", New XFont(fontwatermark.FontFamily.Name, 150, XFontStyleEx.BoldItalic), brush, New XPoint((page1.Width.Point - sizetext.Width) / 2, (page1.Height.Point - sizetext.Height) / 2), format)
            ' The first line's text is measured once and that size is reused to centre both lines,
            ' so the second line is also positioned from the width of the first.
            sizetext = gfx.MeasureString(textwatermark, fontwatermark)
            ' Translating to the page centre, rotating, then translating back turns the coordinate
            ' system by -30 degrees around the middle of the page instead of around the top-left
            ' corner. Every string drawn after this is tilted about the centre.
            gfx.TranslateTransform(page1.Width.Point / 2, page1.Height.Point / 2)
            gfx.RotateTransform(-30)
            gfx.TranslateTransform(-page1.Width.Point / 2, -page1.Height.Point / 2)
            ' Three pairs of lines are drawn, each placed by shifting the centred position. For
            ' example, (W - w + 250) / 2 = (W - w) / 2 + 125, so the first pair moves 125 points
            ' right and 250 points up. The middle pair sits near the centre, and the last pair
            ' mirrors the first below it.
            gfx.DrawString(textwatermark, fontwatermark, brush, (page1.Width.Point - sizetext.Width + 250) / 2, (page1.Height.Point - sizetext.Height - 500) / 2, format)
            gfx.DrawString(textwatermark2, fontwatermark, brush, (page1.Width.Point - sizetext.Width + 310) / 2, (page1.Height.Point - sizetext.Height - 420) / 2, format)

            gfx.DrawString(textwatermark, fontwatermark, brush, (page1.Width.Point - sizetext.Width) / 2, (page1.Height.Point - sizetext.Height - 40) / 2, format)
            gfx.DrawString(textwatermark2, fontwatermark, brush, (page1.Width.Point - sizetext.Width + 60) / 2, (page1.Height.Point - sizetext.Height + 40) / 2, format)

            gfx.DrawString(textwatermark, fontwatermark, brush, (page1.Width.Point - sizetext.Width - 250) / 2, (page1.Height.Point - sizetext.Height + 420) / 2, format)
            gfx.DrawString(textwatermark2, fontwatermark, brush, (page1.Width.Point - sizetext.Width - 190) / 2, (page1.Height.Point - sizetext.Height + 500) / 2, format)
        Catch ex As Exception
            traiterreur(False, "Impossible d'afficher le filigranne", True)
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    'protege le fichier traite avec un password en écriture
    Private Sub Protege_Fichier(ByRef DocPdf As PdfDocument, Optional modifiable As Boolean = False)

        ' The password text is encrypted through Cryptage.Clef and stored in the module-level
        ' MotdePasse before it is applied to the document.
        Dim MonCrypt As New Cryptage.Clef
        MotdePasse = MonCrypt.Encrypte("OWNER_PASSWORD_PLACEHOLDER")

        Dim OwnerPasswordByte() As Byte = System.Text.UTF8Encoding.UTF8.GetBytes(MotdePasse)
        Dim UserPasswordByte() As Byte = System.Text.UTF8Encoding.UTF8.GetBytes(MotdePasse)
        ' When modifiable is True, every listed permission is granted and no owner password is
        ' set. Otherwise the owner password is set and only printing, including full-quality
        ' printing, stays allowed. Editing, annotations, form filling, assembly and content
        ' extraction are refused.
        With DocPdf.SecuritySettings
            If modifiable Then
                .PermitAnnotations = True
                .PermitAssembleDocument = True
                .PermitExtractContent = True
                .PermitFormsFill = True
                .PermitFullQualityPrint = True
                .PermitModifyDocument = True
                .PermitPrint = True
            Else
                .OwnerPassword = MotdePasse
                .PermitAnnotations = False
                .PermitAssembleDocument = False
                .PermitExtractContent = False
                .PermitFormsFill = False
                .PermitFullQualityPrint = True
                .PermitModifyDocument = False
                .PermitPrint = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Produces an empty sheet PDF by building a selrivan.feuille from 0 and passing it to
    ''' Genere_Pdf with its third argument set to True.
    ''' </summary>
    Public Sub Genere_Pdf_vierge(nomfichpdf As String)
        Dim FeuilleVierge As selrivan.feuille
        FeuilleVierge = New selrivan.feuille(0)
        Genere_Pdf(FeuilleVierge, nomfichpdf, True)
    End Sub


    ''' <summary>
    ''' Works the same way as Genere_Pdf_vierge, but goes through Genere_Pdf_Beach.
    ''' </summary>
    Public Sub Genere_Pdf_Beach_vierge(nomfichpdf As String)
        Dim FeuilleVierge As selrivan.feuille
        FeuilleVierge = New selrivan.feuille(0)
        Genere_Pdf_Beach(FeuilleVierge, nomfichpdf, True)
    End Sub


    ''' <summary>
    ''' Appends to SectionDoc, after a page break, a header table and then one or more pages of
    ''' match actions laid out in two columns per page. Each column holds at most 73 rows of 3.5 mm.
    ''' A period title row is 7 mm and counts as 2 rows, so a full page holds 146 rows.
    ''' </summary>
    Public Sub AjouteDocActions(FeuilleImp As selrivan.feuille, SectionDoc As MigraDoc.DocumentObjectModel.Section)
        Dim MonCrypt As New Cryptage.Clef
        Dim TableInt As Table
        Dim Table_Act As Table
        Dim Ligne As Row
        Dim Lignebis As Row
        Dim Actions_Rec(-1) As selrivan.Lst_Actions
        Dim MaFeuille As selrivan.feuille
        Dim NbActions As Integer
        Dim NbMaxActions As Integer
        Dim ScoreRec As Integer
        Dim ScoreVis As Integer
        Dim I As Integer
        Dim NbFeuillePages As Integer
        Dim vigrec As Boolean

        Dim strFinAct As Integer

        Dim PeriodeInt As Integer
        Dim StrAct As Integer
        Dim MaxAct As Integer
        Dim ligneperiode As Integer
        Try
            'on va récupérer toutes les données de la feuille
            SectionDoc.AddPageBreak()
            MaFeuille = FeuilleImp
            'on gère d'abord le debut de la feuille
            'sur la table principale, on imprime l'entete et les compositions d'equipe
            '1ere ligne
            TableInt = Cree_Table(SectionDoc, New Single() {20, 129, 20, 12, 12, 15})
            TableInt.Rows.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(6.0F)
            Ligne = TableInt.AddRow()
            FormateCell(Ligne.Cells(0), "Organisateur", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris, Nothing)
            FormateCell(Ligne.Cells(1), MaFeuille.conclusion.champ.STR_ORG.STR_NOM & " (" & MaFeuille.conclusion.champ.STR_ORG.STR_NUM & ")",
                        "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1, Nothing, Nothing)
            FormateCell(Ligne.Cells(2), "Code Renc", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris, Nothing)
            FormateCell(Ligne.Cells(3), MaFeuille.conclusion.coderenc, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, Nothing, Nothing)
            Ligne.Cells(3).MergeRight = 1
            Ligne.Cells(5).Add(FormateImageCell(My.Resources.Logo_F, 14, 16, "logo"))
            Ligne.Cells(5).MergeDown = 2

            Ligne = TableInt.AddRow()

            FormateCell(Ligne.Cells(0), "Compétition", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris, Nothing)
            FormateCell(Ligne.Cells(1), MaFeuille.conclusion.champ.COM_NOM & "  " & MaFeuille.conclusion.champ.PHA_NOM & vbCrLf & MaFeuille.conclusion.champ.GRP_NOM, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Left, 1, Nothing, Nothing)
            FormateCell(Ligne.Cells(2), "Groupe", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Right, 1, ColorFdmeGris, Nothing)
            FormateCell(Ligne.Cells(3), MaFeuille.conclusion.champ.CodeSelrivan, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, 1, Nothing, Nothing)
            Ligne.Cells(3).MergeRight = 1

            Ligne = TableInt.AddRow()
            'equipes et scores
            FormateCell(Ligne.Cells(0), MaFeuille.conclusion.EqRec.nom & " / " & MaFeuille.conclusion.EqVis.nom, "Arial Narrow", FontStyle.Regular, 9, ParagraphAlignment.Center, 1, ColorFdmeBleue, Colors.White)
            Ligne.Cells(0).MergeRight = 2
            ' LitScoreFeuille fills ScoreRec and ScoreVis by reference. They are then printed in
            ' the two score columns beside the team names.
            FeuilleImp.LitScoreFeuille(ScoreRec, ScoreVis)
            FormateCell(Ligne.Cells(3), ScoreRec, "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1, Nothing, Nothing)
            FormateCell(Ligne.Cells(4), ScoreVis, "Arial Narrow", FontStyle.Bold, 10, ParagraphAlignment.Center, 1, Nothing, Nothing)

            Ligne = TableInt.AddRow()
            FormateCell(Ligne.Cells(0), "Déroulé du Match ", "Arial Narrow", FontStyle.Regular, 8, ParagraphAlignment.Center, 1, ColorFdmeGris, Nothing)
            Ligne.Cells(0).MergeRight = 5
            ' The detail XML is wrapped in FEUILLE/DETAIL_FEUILLE root elements and loaded into
            ' the shared XML_Actions before any period is read from it.
            Set_XML_Action("<FEUILLE><DETAIL_FEUILLE>" & MaFeuille.XML_DETAIL_FEUILLE & "</DETAIL_FEUILLE></FEUILLE>")
            XML_Actions.NbActions()
            ' There is one action list per period. With NB_periodes of 0 the array is empty and no
            ' period is read.
            ReDim Actions_Rec(MaFeuille.conclusion.champ.Param.NB_periodes - 1)
            NbActions = 0
            NbMaxActions = 0
            ' Totals the actions of all periods and keeps the largest single-period count; both
            ' values drive the page count below.
            For I = 0 To Actions_Rec.Count - 1
                Actions_Rec(I) = New selrivan.Lst_Actions
                Actions_Rec(I).LitXML(XML_Actions, I, FeuilleImp)
                NbActions += Actions_Rec(I).items.Count
                If Actions_Rec(I).items.Count > NbMaxActions Then
                    NbMaxActions = Actions_Rec(I).items.Count
                End If
            Next
            'on va calculer combien de pages de feuilles là-dessus
            'déjà : combien de fois on pourrait mettre toutes les actions du match (sans casser les périodes)
            NbFeuillePages = 1
            vigrec = True
            ' When a period exceeds one column (73) or the match exceeds one page (146), the page
            ' count is Truncate(NbActions / (146 - NB_periodes)) + 1; subtracting NB_periodes
            ' leaves room for the period title rows. Example: 200 actions over 2 periods give
            ' Truncate(200 / 144) + 1 = 2 pages.
            If NbMaxActions > 73 Or NbActions > 146 Then
                NbFeuillePages = Math.Truncate(NbActions / (146 - MaFeuille.conclusion.champ.Param.NB_periodes)) + 1
            End If
            ' vigrec selects the full-filling layout, with period 1 on the left and period 2 on
            ' the right of each page. It is switched off when the match has over 146 actions, has
            ' more than two periods, or has a longest period that cannot fit at 73 rows per page.
            If NbActions > 146 Or MaFeuille.conclusion.champ.Param.NB_periodes > 2 Then
                NbFeuillePages = Math.Truncate(NbActions / (146 - MaFeuille.conclusion.champ.Param.NB_periodes)) + 1
                vigrec = False
            End If
            If NbMaxActions > NbFeuillePages * 73 Then
                vigrec = False
            End If
            'on peut partir sur la table des actions
            StrAct = 0
            ' StrAct and strFinAct are the first and last action indexes of the current slice. The
            ' range 0 to 72 is the first 73-row block used by the full-filling layout.
            strFinAct = 72 'on démarre au debut, on genere la table, et on mets les données "au max" de la page
            'on doit savoir sur quel période on en est
            PeriodeInt = 0
            MaxAct = 1
            ligneperiode = 0
            'on lance réellement l'impression des actions
            For I = 1 To NbFeuillePages
                'on a besoin de numero de pages +1
                If I > 1 Then : SectionDoc.AddPageBreak() : End If
                ' MaxAct is the column (0 or 1) of the current page being filled. PeriodeInt,
                ' StrAct and ligneperiode carry over between pages, so a period can continue on
                ' the next page.
                MaxAct = 0
                TableInt = Cree_Table(SectionDoc, New Single() {104, 104})
                Ligne = TableInt.AddRow
                Ligne.VerticalAlignment = VerticalAlignment.Top

                ' In the capped layout, periods run one after another down the left column and
                ' then the right, and a period is split when it reaches the 73-row limit.
                If vigrec = False Or Actions_Rec.Count = 1 Then
                    'version plafonnée
                    Table_Act = Cree_Table(Nothing, New Single() {12, 12, 5, 75})

                    Table_Act.Rows.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(3.5)
                    'on remet à chaque page le N° de la période si besoin.
                    While MaxAct <= 1 And PeriodeInt < MaFeuille.conclusion.champ.Param.NB_periodes
                        'imprimer la periode sur la table

                        If StrAct = 0 Then
                            Lignebis = Table_Act.AddRow()
                            FormateCell(Lignebis.Cells(0), "PERIODE " & PeriodeInt + 1, "Arial Narrow", FontStyle.Bold, 10, 1, 1, ColorFdmeRouge, Colors.White)
                            Lignebis.Cells(0).MergeRight = 3
                            Lignebis.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(7)
                            ligneperiode += 2
                        End If
                        ' When the rest of the period fits under 73 rows, all of it is added and
                        ' the column stays open for the next period.
                        If (ligneperiode + Actions_Rec(PeriodeInt).items.Count - StrAct) < 73 Then
                            strFinAct = Actions_Rec(PeriodeInt).items.Count - 1
                            'ajouter toutes les actions de cette periode
                            FormateActions(Table_Act, Actions_Rec(PeriodeInt), StrAct, strFinAct, FeuilleImp)
                            ligneperiode += (strFinAct - StrAct + 1)
                            PeriodeInt += 1
                            StrAct = 0
                        Else
                            ' Otherwise the column is filled to exactly 73 rows, closed into cell
                            ' MaxAct of the page, and a fresh table is started.
                            strFinAct = StrAct + 73 - ligneperiode - 1 'comme ca on fixe au max sans déborder
                            'imprimer les actions
                            FormateActions(Table_Act, Actions_Rec(PeriodeInt), StrAct, strFinAct, FeuilleImp)
                            'créer une nouvelle table 
                            'et on ajoute la table a la section
                            Ligne.Cells(MaxAct).Elements.Add(Table_Act)
                            Table_Act = Cree_Table(Nothing, New Single() {12, 12, 5, 75})
                            Table_Act.Rows.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(3.5)
                            MaxAct += 1
                            ligneperiode = 0
                            StrAct = strFinAct + 1
                        End If
                    End While
                    ' Places any partly filled table into the remaining column, so the last
                    ' actions still reach the page. Once MaxAct reaches 2, the page is complete.
                    While MaxAct < 2
                        If ligneperiode > 0 Then
                            Ligne.Cells(MaxAct).Elements.Add(Table_Act)
                            Table_Act = Cree_Table(Nothing, New Single() {12, 12, 5, 75})
                            Table_Act.Rows.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(3.5)
                            MaxAct += 1
                            ligneperiode = 0
                            StrAct = strFinAct + 1
                        End If
                        ligneperiode = 0
                        MaxAct += 1
                    End While
                Else
                    'version full filling

                    If Actions_Rec.Count > 0 Then
                        Table_Act = Cree_Table(Nothing, New Single() {12, 12, 5, 75})

                        Table_Act.Rows.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(3.5)
                        Lignebis = Table_Act.AddRow()
                        FormateCell(Lignebis.Cells(0), "PERIODE 1", "Arial Narrow", FontStyle.Bold, 10, 1, 1, ColorFdmeRouge, Colors.White)
                        Lignebis.Cells(0).MergeRight = 3
                        Lignebis.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(7)
                        ' Both columns print the same index range, each from its own period, so
                        ' action rows line up between the two periods on each page.
                        FormateActions(Table_Act, Actions_Rec(0), StrAct, strFinAct, FeuilleImp)
                        TableInt.Rows(0).Cells(0).Elements.Add(Table_Act)

                        Table_Act = Cree_Table(Nothing, New Single() {12, 12, 5, 75})
                        Table_Act.Rows.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(3.5)
                        Lignebis = Table_Act.AddRow()
                        FormateCell(Lignebis.Cells(0), "PERIODE 2", "Arial Narrow", FontStyle.Bold, 10, 1, 1, ColorFdmeRouge, Colors.White)
                        Lignebis.Cells(0).MergeRight = 3
                        Lignebis.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(7)

                        FormateActions(Table_Act, Actions_Rec(1), StrAct, strFinAct, FeuilleImp)
                        TableInt.Rows(0).Cells(1).Elements.Add(Table_Act)
                    End If
                    ' Moves both periods on to their next 73-action block for the following page.
                    StrAct += 73
                    strFinAct += 73
                End If
            Next

            MaFeuille = Nothing
        Catch ex As Exception
            traiterreur(False, "Erreur sur le fichier Pdf action " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub


    ''' <summary>
    ''' Replaces the shared XML_Actions with a new XMLFeuille whose document is parsed from strXML.
    ''' A parse error is reported through traiterreur after XML_Actions has already been replaced.
    ''' </summary>
    Public Sub Set_XML_Action(strXML As String)
        Try
            XML_Actions = New XMLFeuille()
            XML_Actions.DataXMLue = New Xml.XmlDocument()
            XML_Actions.DataXMLue.LoadXml(strXML)
        Catch ex As Exception
            traiterreur(True, "erreur XML Actions " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub


    ''' <summary>
    ''' Writes a PDF sheet of licence images, two per row, and then applies the non-modifiable
    ''' permissions of Protege_Fichier.
    ''' </summary>
    Public Sub Imprime_licences(liste_lic_prt As selrivan.listelicencie, Optional nomfichpdf As String = "")
        Dim SectionLic As MigraDoc.DocumentObjectModel.Section
        Dim TableInt As Table
        Dim MonCrypt As New Cryptage.Clef

        Try
            ' With no file name given, the file goes to CONST_TEMPDIR and is named from
            ' SaisieFeuilles.util_en_cours.struct_simule.STR_NUM.
            If nomfichpdf = "" Then
                nomfichpdf = CONST_TEMPDIR & "licences " & SaisieFeuilles.util_en_cours.struct_simule.STR_NUM & ".pdf"
            End If
            ' An old file is deleted first and any failure is ignored. If the file still exists
            ' afterwards, it is reported as in use and nothing is generated.
            System.IO.File.Delete(nomfichpdf)
        Catch ex As Exception

        End Try
        If File.Exists(nomfichpdf) Then
            traiterreur(False, "Impossible de Créer le fichier " & nomfichpdf & " est en cours d'utilisation", True)
            Return
        End If
        Try
            Dim DocPdf As New MigraDoc.DocumentObjectModel.Document
            DocPdf.Info.Subject = "Liste Licences"
            DocPdf.Info.Author = "Ligue Sportive Exemple"
            DocPdf.Info.Title = "Liste Licences"
            MotdePasse = MonCrypt.Encrypte("LICENCE_PASSWORD_PLACEHOLDER")
            SectionLic = DocPdf.AddSection()
            DefinitStyles(DocPdf)
            SectionLic.Comment = "Licences"

            ' The narrow middle column only separates the left and right licence images.
            TableInt = Cree_Table(SectionLic, New Single() {90, 10, 90})


            Dim UserPasswordByte() As Byte = System.Text.UTF8Encoding.UTF8.GetBytes("")
            Dim OwnerPasswordByte() As Byte = System.Text.UTF8Encoding.UTF8.GetBytes(MotdePasse)

            ' GaucheDroite alternates between 0, which starts a new row in the left cell, and 1,
            ' which uses the right cell of the same row. For example, 5 licences give 3 rows, and
            ' the last row has an empty right cell.
            Dim GaucheDroite As Integer = 0
            Dim num As Integer = 0
            Dim Rang As Row = Nothing
            ' The array has Count + 1 slots and is indexed by num, so every licence image stays
            ' referenced until rendering.
            Dim CurrImage(liste_lic_prt.listeLic.Count) As Image
            For Each LicIm As selrivan.lic In liste_lic_prt.listeLic
                CurrImage(num) = LicIm.CreeImgLic(True)
                If GaucheDroite = 0 Then
                    Rang = TableInt.AddRow()
                    Rang.Borders.Width = 0
                    Rang.Cells(0).Add(FormateImageCell(CurrImage(num), 86, 20, "Licence" & LicIm.LIC_ID))
                    GaucheDroite = 1
                Else
                    Rang.Cells(2).Add(FormateImageCell(CurrImage(num), 86, 20, "Licence" & LicIm.LIC_ID))
                    GaucheDroite = 0
                End If
                num += 1

            Next

            ' A MigraDoc DDL copy of the document is written next to the PDF, with .mdddl appended
            ' to its file name.
            MigraDoc.DocumentObjectModel.IO.DdlWriter.WriteToFile(DocPdf, nomfichpdf & ".mdddl")
            ' Rendering produces the PdfDocument whose security settings Protege_Fichier sets
            ' before it is saved.
            Dim pdfRenderer As New PdfDocumentRenderer(True) With {.Document = DocPdf}
            pdfRenderer.RenderDocument()
            Dim pdfDocument = pdfRenderer.PdfDocument
            Protege_Fichier(pdfDocument)
            pdfRenderer.PdfDocument = pdfDocument
            pdfRenderer.PdfDocument.Save(nomfichpdf)
        Catch ex As Exception
            traiterreur(False, "Erreur sur le fichier Pdf" & ex.Message & vbCrLf & ex.StackTrace, True)
            'on supprime le fichier
            If File.Exists(nomfichpdf) Then
                Try
                    File.Delete(nomfichpdf)
                Catch ex2 As Exception

                End Try
            End If
        End Try
    End Sub
#End Region


End Module
