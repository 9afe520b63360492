' Builds MigraDoc cell contents for PDF tables: vertical rotated text, scores, comment blocks,
' images and vertical spacing. Text helpers turn raw values into display strings and apply font,
' colour and alignment to the cell's paragraph. Image helpers reference PNG files by path: either
' a bitmap saved to the temp folder, an action icon already in that folder, or a logo fetched into
' the data folder when absent.
Imports System
Imports System.IO
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Styles


Partial Module Fonctions_pdf

    ''' <summary>
    ''' Writes the value into a text frame sized to the cell and turned Upward, so it reads bottom
    ''' to top.
    ''' </summary>
    Private Sub FormateCellV(ByRef cellule As Cell, valeur As Object, Optional hauteur As Integer = 0, Optional font_Style As FontStyle = FontStyle.Regular, Optional font_Size As Integer = 6, Optional HTextAlign As ParagraphAlignment = ParagraphAlignment.Center, Optional VTextAlign As Integer = VerticalAlignment.Center, Optional BkColor As Color = Nothing, Optional ForeColor As Color = Nothing)
        Dim para As New Paragraph
        Dim largeur As Integer = cellule.Column.Width

        Dim tf As Shapes.TextFrame = cellule.AddTextFrame()
        Dim Str As String = ""
        Dim FontName = "Arial Narrow"

        ' A hauteur of 0 means the frame takes the row's height.
        If hauteur = 0 Then
            hauteur = cellule.Row.Height
        End If

        tf.Orientation = MigraDoc.DocumentObjectModel.Shapes.TextOrientation.Upward
        tf.Height = hauteur
        tf.Width = largeur

        para = tf.AddParagraph()

        ' Booleans show "X" only when True and stay blank when False. An Int32 of 0 shows blank,
        ' so 5 prints "5" and 0 prints nothing. Any other type is converted to text as it is.
        Select Case valeur.GetType().ToString().ToUpper
            Case "SYSTEM.BOOLEAN" : If valeur = True Then Str = "X"
            Case "SYSTEM.INT32" : If valeur = 0 Then Str = "" Else Str = valeur
            Case Else : Str = valeur
        End Select

        If Not IsNothing(FontName) Then para.Format.Font.Name = FontName
        If Not IsNothing(ForeColor) Then
            ' A ForeColor whose RGB is 0 gets explicit black.
            If ForeColor.RGB = 0 Then
                para.Format.Font.Color = Colors.Black
            Else
                para.Format.Font.Color = ForeColor
            End If
        Else
            para.Format.Font.Color = Colors.Black
        End If

        If Not IsNothing(BkColor) Then cellule.Shading.Color = BkColor
        para.Format.Font.Size = font_Size
        ' Only an exact Italic or Bold value changes the font; any other style leaves it regular.
        If font_Style = FontStyle.Italic Then para.Format.Font.Italic = True
        If font_Style = FontStyle.Bold Then para.Format.Font.Bold = True
        para.Format.Alignment = HTextAlign
        cellule.Format.Alignment = VTextAlign

        ' Left or right text is indented 1 mm from the matching edge, so it does not touch the
        ' cell border.
        Select Case HTextAlign
            Case ParagraphAlignment.Left
                para.Format.LeftIndent = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(1)
            Case ParagraphAlignment.Right
                para.Format.RightIndent = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(1)
        End Select
        para.Format.SpaceBefore = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(1)
        para.AddText(Str)
    End Sub

    ''' <summary>
    ''' Adds a one-column table. The first row is a grey 4 mm header with a 10 mm indent. The second
    ''' is a 15 mm row with the comment in 6-point italic and the optional background.
    ''' </summary>
    Private Sub FormateCommentaire(ByRef SectionDoc As Section, Entete As String, Comment As String, Optional BkColor As Color = Nothing)
        Dim table As Table

        table = Cree_Table(SectionDoc, {180})

        Dim row = table.AddRow
        row.Height = Unit.FromMillimeter(4)

        Dim cell = row.Cells(0)
        FormateCell(cell, Entete, "Arial Narrow", FontStyle.Regular, 8, ParagraphAlignment.Left, VerticalAlignment.Center, ColorFdmeGris)
        row.Cells(0).Format.LeftIndent = Unit.FromMillimeter(10)
        row = table.AddRow

        row.Height = Unit.FromMillimeter(15)
        cell = row.Cells(0)
        FormateCell(cell, Comment, "Arial Narrow", FontStyle.Italic, 6, ParagraphAlignment.Left, VerticalAlignment.Top, BkColor)
    End Sub

    Public Function FormateImageCell(img As Bitmap, Optional largeur As Integer = 0, Optional hauteur As Integer = 0, Optional Nomfich As String = "logo") As Paragraph

        ' The image is referenced by file path. The PNG must therefore still exist when the
        ' document is rendered, and reusing the same Nomfich overwrites an earlier one.
        img.Save(FonctionsFeuille.CONST_TEMPDIR & "/" & Nomfich & ".png")
        Dim para As New Paragraph
        Dim image As MigraDoc.DocumentObjectModel.Shapes.Image = para.AddImage(FonctionsFeuille.CONST_TEMPDIR & "/" & Nomfich & ".png")

        ' A size of 0 keeps the image's own dimension for that axis.
        If largeur <> 0 Then image.Width = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(largeur)
        If hauteur <> 0 Then image.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(hauteur)
        Return para

    End Function


    Public Sub FormateImageAction(ByRef cellule As Cell, CodeAction As Integer)
        Dim image_fich = FonctionsFeuille.CONST_TEMPDIR & "ACTION_" & CodeAction & ".png"
        ' The paragraph is added even when no icon file exists for the code, so the cell is left
        ' empty.
        Dim paraImg = cellule.AddParagraph()
        If IO.File.Exists(image_fich) Then
            Dim image As MigraDoc.DocumentObjectModel.Shapes.Image = paraImg.AddImage(image_fich)
            image.Height = Unit.FromMillimeter(3)
            cellule.Format.Alignment = ParagraphAlignment.Center
        End If

    End Sub

    Public Sub FormateCellScore(ByRef Ligne As Row, ScoreA As Integer, ScoreB As Integer, Col As Integer)

        ' Fills the cells at Col and Col+1. When both scores are 0, both cells are written blank
        ' instead of "0".
        If ScoreA <> 0 Or ScoreB <> 0 Then
            FormateCell(Ligne.Cells.Item(Col), ScoreA, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, VerticalAlignment.Center)
            FormateCell(Ligne.Cells.Item(Col + 1), ScoreB, "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, VerticalAlignment.Center)
        Else
            FormateCell(Ligne.Cells.Item(Col), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, VerticalAlignment.Center)
            FormateCell(Ligne.Cells.Item(Col + 1), "", "Arial Narrow", FontStyle.Regular, 6, ParagraphAlignment.Center, VerticalAlignment.Center)

        End If

    End Sub

    Private Sub AjouteEspace(ByRef SectionDoc As Section, hauteur As Unit)
        Dim para As Paragraph

        para = SectionDoc.AddParagraph()
        ' Exact zero line spacing leaves SpaceBefore as the paragraph's only height, so a 5 mm
        ' hauteur yields a 5 mm gap.
        para.Format.LineSpacingRule = MigraDoc.DocumentObjectModel.LineSpacingRule.Exactly
        para.Format.LineSpacing = "0mm"
        para.Format.SpaceBefore = hauteur

    End Sub

    Private Function FormateImgLogo(nomlogo As String, Optional largeur As Integer = 0, Optional hauteur As Integer = 0) As Paragraph

        ' An empty name falls back to the default logo file.
        If nomlogo = "" Then nomlogo = "logoTALREVIO.png"
        If Not IO.File.Exists(FonctionsFeuille.CONST_REPDATA & "LogosComp/" & nomlogo) Then

            Try
                ' A logo missing from the data folder is downloaded there first. If the download
                ' throws, the default logo name is used instead.
                Call FonctionsFeuille.DownloadFileOk(FonctionsFeuille.CONST_REPDATA & "LogosComp/" & nomlogo, FonctionsFeuille.CONST_URLLOGOS & nomlogo, 1, FonctionsFeuille.tab_pw, "")
            Catch ex As Exception
                nomlogo = "logoTALREVIO.png"
            End Try


        End If

        Dim para As New Paragraph
        Dim image As MigraDoc.DocumentObjectModel.Shapes.Image = para.AddImage(FonctionsFeuille.CONST_REPDATA & "LogosComp/" & nomlogo)
        If largeur <> 0 Then image.Width = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(largeur)
        If hauteur <> 0 Then image.Height = MigraDoc.DocumentObjectModel.Unit.FromMillimeter(hauteur)
        Return para
    End Function


End Module
