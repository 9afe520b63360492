''' <summary>Licence photos imported from the federation and a licence found on the server.</summary>
<Collection("Programme")>
Public Class PhotosTests
    ''' <summary>
    ''' Takes the fixture only so the program is started before these tests run.
    ''' </summary>
    Public Sub New(demarre As ProgrammeDemarre)
    End Sub

    <Fact>
    Public Sub LesPhotosDuClubSontImporteesEtRelues()
        ' The failure message then shows only what the import reported.
        Dim debut As Integer = Programme.Messages.Count
        Programme.Executer(Sub() Call New Form_Importe_Photo().ShowDialog())
        ' The lowest LIC_ID among photos of club 101 licensees. With no photo, MIN gives NULL,
        ' which is checked with IsDBNull.
        Dim licId As Object = Programme.Valeur("SELECT MIN(pho.LIC_ID) FROM PhotoLic AS pho INNER JOIN licences AS lic ON pho.LIC_ID = lic.LIC_ID WHERE lic.STR_ID=101")
        Assert.True(licId IsNot Nothing AndAlso Not IsDBNull(licId), "aucune photo importée : " & MessagesDepuis(debut))
        Dim taille As System.Drawing.Size = Programme.Evaluer(Function()
                                                   Dim photo As System.Drawing.Image = FonctionsFeuille.Data.listelicencie.chercheID(CInt(licId)).LitPhoto()
                                                   ' With no photo the result is Size.Empty, which
                                                   ' fails the positive width and height check.
                                                   Return If(photo Is Nothing, System.Drawing.Size.Empty, photo.Size)
                                               End Function)
        Assert.True(taille.Width > 0 AndAlso taille.Height > 0)
    End Sub

    <Fact>
    Public Sub UneLicenceEstTrouveeSurLeServeurParSonNom()
        Dim debut As Integer = Programme.Messages.Count
        Dim trouvee As lic = Programme.Evaluer(Function()
                                                   Dim l As New lic With {.nom = "CAZENAVE", .prenom = "Quentin"}
                                                   ' Returns Nothing when the server lookup reports
                                                   ' failure. The assert then shows the messages raised
                                                   ' since the start.
                                                   If Not l.TrouveLicServeur() Then Return Nothing
                                                   Return l
                                               End Function)
        Assert.True(trouvee IsNot Nothing, MessagesDepuis(debut))
        Assert.Equal(4100093, trouvee.LIC_ID)
        Assert.Equal(2100093, trouvee.IND_ID)
        ' The licensee found must also be present in the local licensee list afterwards.
        Assert.True(Programme.Evaluer(Function() FonctionsFeuille.Data.listelicencie.chercheID(4100093) IsNot Nothing))
    End Sub
End Class
