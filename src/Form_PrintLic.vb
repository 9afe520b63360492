' Shows one licence holder's details and photo, lets the user replace the photo, and composes a
' printable card image from a bitmap resource. LicSelect must be assigned before the form loads,
' because Load and both button handlers read it. The photo button resizes the chosen picture and
' stores it through LicSelect. The card handler draws the photo, the text, the QR code and the
' frame onto the template, then writes JPEG files to the temporary directory.
Imports System.Drawing.Text
Imports System.IO

Public Class Form_PrintLic
    Implements IDisposable

    ''' <summary>
    ''' Licence whose data fills the labels and the card; it also reads and stores the photo.
    ''' </summary>
    Public LicSelect As selrivan.lic
    Public MD5password As String

    ''' <summary>
    ''' The three font fields are created in Button_CreeImg_Click with pixel sizes, and FontIta is
    ''' replaced there with smaller sizes as drawing goes on.
    ''' </summary>
    Public FontStr As Font = Nothing
    Public FontBold As Font
    Public FontIta As Font

    Private Sub ButtonFilePhoto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonFilePhoto.Click
        Dim bmp As Image

        If OpenFilePhoto.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If

        bmp = Image.FromFile(OpenFilePhoto.FileName)
        ' The resized copy, not the original file image, is both displayed and handed to
        ' SauvePhoto.
        PictPhoto.Image = FonctionsFeuille.ResizeImage(bmp, 400, 300, 300)
        LicSelect.SauvePhoto(PictPhoto.Image)
    End Sub

    ''' <summary>
    ''' Forwards to the form's Dispose(Boolean) overload with True.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

    Private Sub FormPrintLic_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim photoDB As Image

        Me.Text = LicSelect.AffNom_Epouse

        Lab_Club.Text = LicSelect.structlic.STR_NOM

        Lab_dateNaiss.Text = LicSelect.dateNaiss.ToString("dd/MM/yyyy")
        Lab_age.Text = LicSelect.age
        Lab_NomPrenom.Text = LicSelect.AffNom_Epouse
        Lab_Licence.Text = LicSelect.NumLicence
        Lab_TypLic.Text = LicSelect.libelleQualite & "  -  " & LicSelect.NatureNat & " " & LicSelect.TypeMut
        Lab_Fonctions.Text = LicSelect.Aff_Fonctions
        PictQR_Code.Image = LicSelect.Cree_QRCODE
        ' A stored photo is shown here; otherwise the picture box keeps its design-time image.
        photoDB = LicSelect.LitPhoto
        If IsNothing(photoDB) Then
            ButtonFilePhoto.Visible = True
        Else
            ButtonFilePhoto.Visible = True
            PictPhoto.Image = photoDB
        End If
    End Sub
    ''' <summary>
    ''' Encodes the image as JPEG into an in-memory stream and returns its bytes.
    ''' </summary>
    Public Function ImageToByteArray(img As System.Drawing.Image) As Byte()
        Dim Stream As New MemoryStream
        img.Save(Stream, System.Drawing.Imaging.ImageFormat.Jpeg)
        Return Stream.ToArray
    End Function

    Public Function ByteArrayToImage(ByteArray() As Byte) As Image
        Dim ImageStream As MemoryStream
        Dim Image As System.Drawing.Image

        ' The stream wraps the whole array and is left open, since GDI+ reads from the stream for
        ' the image's whole lifetime.
        ImageStream = New MemoryStream(ByteArray, 0, ByteArray.Length)
        Image = System.Drawing.Image.FromStream(ImageStream, True)
        Return Image
    End Function

    Private Sub Button_CreeImg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_CreeImg.Click
        Dim BmpLic As System.Drawing.Bitmap
        Dim strTmp As String
        Dim PhotoLic As Image
        Dim grLic As Graphics

        PhotoLic = FonctionsFeuille.ResizeImage(LicSelect.LitPhoto(), 300, 400, 300)

        ' The resized photo is written to photo.jpg only when LicSelect returned one.
        If Not IsNothing(PhotoLic) Then PhotoLic.Save(FonctionsFeuille.CONST_TEMPDIR & "photo.jpg", Imaging.ImageFormat.Jpeg)


        FontStr = New Font("Arial", 14, FontStyle.Italic, GraphicsUnit.Pixel)
        FontBold = New Font("Courrier", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        FontIta = New Font("Arial", 14, FontStyle.Italic, GraphicsUnit.Pixel)
        BmpLic = My.Resources.Licence
        ' On this 150 dpi canvas the 300×400 photo at 300 dpi measures 150×200; that size is given
        ' below, as Mono's DrawImage at a point ignores the DPI.
        BmpLic.SetResolution(150, 150)
        PictureLic.Image = BmpLic
        grLic = System.Drawing.Graphics.FromImage(PictureLic.Image)
        grLic.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' All drawing and the final save depend on a photo. Without one, PictureLic shows the bare
        ' template and no card file is written.
        If Not IsNothing(PhotoLic) Then
            grLic.DrawImage(PhotoLic, 0, 0, 150, 200)


            ' Text rows start at x=155, just right of the 150-pixel-wide photo, and step down 20
            ' pixels from y=10 to y=130.
            grLic.DrawString(LicSelect.structlic.STR_NOM, FontStr, Brushes.Black, 155, 10)
            grLic.DrawString(LicSelect.AffNom_Epouse, FontBold, Brushes.Black, 155, 30)
            grLic.DrawString("LICENCE: " & LicSelect.NumLicence, FontBold, Brushes.Black, 155, 50)
            strTmp = LicSelect.libelleQualite & "  -  " & LicSelect.NatureNat & " " & LicSelect.TypeMut
            grLic.DrawString(strTmp, FontBold, Brushes.Black, 155, 70)

            ' Sexe 1 selects the masculine "Né"; any other value selects "Née".
            If LicSelect.sexe = 1 Then
                strTmp = "Né le " & LicSelect.dateNaiss.ToString("dd/MM/yyyy")
            Else
                strTmp = "Née le " & LicSelect.dateNaiss.ToString("dd/MM/yyyy")
            End If
            strTmp = strTmp & "  (" & LicSelect.age & " ans)"
            grLic.DrawString(strTmp, FontIta, Brushes.Black, 155, 90)
            FontIta = New Font("Arial", 12, FontStyle.Italic, GraphicsUnit.Pixel)
            strTmp = "Qualifié du " & LicSelect.Date_Qualif.ToString("dd/MM/yyyy") & " au " & LicSelect.Date_FinVal.ToString("dd/MM/yyyy")
            grLic.DrawString(strTmp, FontIta, Brushes.Black, 155, 110)
            strTmp = LicSelect.Aff_Fonctions


            FontIta = New Font("Arial", 10, FontStyle.Italic, GraphicsUnit.Pixel)
            grLic.DrawString(strTmp, FontIta, Brushes.Black, 155, 130)
            ' The QR code's top-left corner sits at x=400, and the line below marks that edge down
            ' to y=200. The rectangle outlines the 800×200 card area.
            grLic.DrawImage(LicSelect.Cree_QRCODE(), New Point(400, 0))
            grLic.DrawLine(System.Drawing.Pens.Black, 400, 0, 400, 200)
            grLic.DrawRectangle(System.Drawing.Pens.Black, 0, 0, 799, 199)

            grLic.Save()

            ' Saves the composed card as test.jpg in the temporary directory.
            PictureLic.Image.Save(FonctionsFeuille.CONST_TEMPDIR & "test.jpg", Imaging.ImageFormat.Jpeg)
        End If

    End Sub

End Class
