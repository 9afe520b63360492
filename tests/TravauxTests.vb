''' <summary>
''' The program's jobs on the downloaded base: competition parameters, match sheets in the base and
''' in files, USB keys, licence check codes, login refused, matches of a day.
''' </summary>
<Collection("Programme")>
Public Class TravauxTests
    Private ReadOnly Demarre As ProgrammeDemarre

    Public Sub New(demarre As ProgrammeDemarre)
        Me.Demarre = demarre
    End Sub

    ''' <summary>
    ''' A short name for FonctionsFeuille.Data, read inside the Evaluer and Executer calls.
    ''' </summary>
    Private Shared ReadOnly Property Donnees As selrivan.DataG
        Get
            Return FonctionsFeuille.Data
        End Get
    End Property

    ''' <summary>A match at home of club 101, one without a sheet if asked.</summary>
    Private Shared Function MatchDuClub(Optional sansFeuille As Boolean = False) As Integer
        ' The lowest CON_ID among matches where a club 101 team is GEQ_ID_1. With sansFeuille,
        ' matches already in feuilles are left out. CInt throws when no match qualifies, because
        ' MIN returns NULL.
        Return CInt(Programme.Valeur("SELECT Min(con.CON_ID) FROM conclusions AS con INNER JOIN equipes_champ AS geq ON con.GEQ_ID_1 = geq.GEQ_ID WHERE geq.STR_ID=101" &
                                     If(sansFeuille, " AND con.CON_ID NOT IN (SELECT CON_ID FROM feuilles)", "")))
    End Function

    <Fact>
    Public Sub LesParametresDUnChampionnatSontEnregistresDansParametresMdb()
        Dim fichier As String = Programme.Evaluer(Function() CONST_REPDATA & "parametres.mdb")
        Dim sauve As String = fichier & ".test"
        ' The base is disconnected and any existing parametres.mdb is set aside as .test, so
        ' InitBaseParam must create the file itself.
        Programme.Executer(Sub()
                               DeconnecteBase()
                               If File.Exists(fichier) Then File.Move(fichier, sauve)
                           End Sub)
        Try
            Programme.Executer(Sub() InitBaseParam())
            Assert.True(File.Exists(fichier))
            Dim lus As selrivan.ParamChamp() = Programme.Evaluer(
                Function()
                    Dim champ As New selrivan.Champ With {.COM_ID = 987650, .PHA_ID = 987651, .GRP_ID = 987652}
                    Dim param As New selrivan.ParamChamp With {.NB_periodes = 4, .Duree_periode = 12, .ChronoUp = False, .Duree_exclusion = 60,
                                                              .Nb_TTO = 5, .Duree_TTO = 30, .Nb_TTO6 = 3}
                    ' The second memorise call with a changed Duree_periode must overwrite the
                    ' first, so both readers expect 20, not 12.
                    param.memorise(champ)
                    param.Duree_periode = 20
                    param.memorise(champ)
                    Dim relu As New selrivan.ParamChamp
                    relu.lit(champ)
                    ' Another group of the same competition takes the competition's parameters.
                    Dim autreGroupe As New selrivan.ParamChamp
                    ' Same COM_ID and PHA_ID but another GRP_ID; it is expected to read the same
                    ' values.
                    autreGroupe.lit(New selrivan.Champ With {.COM_ID = 987650, .PHA_ID = 987651, .GRP_ID = 987653})
                    Return {relu, autreGroupe}
                End Function)
            For Each relu As selrivan.ParamChamp In lus
                Assert.Equal(4, relu.NB_periodes)
                Assert.Equal(20, relu.Duree_periode)
                Assert.False(relu.ChronoUp)
                Assert.Equal(60, relu.Duree_exclusion)
                Assert.Equal(5, relu.Nb_TTO)
                Assert.Equal(30, relu.Duree_TTO)
                Assert.Equal(3, relu.Nb_TTO6)
            Next
        Finally
            ' Restores only when a copy was set aside; otherwise the newly created file stays in
            ' place.
            Programme.Executer(Sub()
                                   DeconnecteBase()
                                   If File.Exists(sauve) Then
                                       File.Delete(fichier)
                                       File.Move(sauve, fichier)
                                   End If
                               End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub UneFeuilleEnregistreeDansLaBaseEstRelueParListefeuille()
        Dim conId As Integer = MatchDuClub(True)
        ' femId stays 0 until the save returns, so the cleanup deletes a feuilles row only when
        ' one was written.
        Dim femId As Integer = 0
        Dim anomalies As String = ""
        Try
            Dim relue As selrivan.feuille = Programme.Evaluer(
                Function()
                    Dim f As New selrivan.feuille(conId)
                    f.InitConc(f.conclusion)
                    ' What the sheet form gives a new sheet when it opens.
                    f.dateRenc = f.conclusion.dateRenc
                    f.HeureRenc = f.conclusion.HeureRenc
                    f.Salle = f.conclusion.salle
                    f.sc_Fi_rec = 25
                    f.sc_Fi_vis = 22
                    f.comm_rapport = "Rencontre sans incident"
                    f.XML_PARAM_FEUILLE = "<NB_PERIODE>2</NB_PERIODE>"
                    ' After the save, FEM_ID and Text_Anomalie are read from the sheet.
                    SauveFeuilleMdb(f)
                    femId = f.FEM_ID
                    anomalies = f.Text_Anomalie
                    ' The read goes through listefeuille rather than through f, so the asserted
                    ' values are the ones found in the base.
                    Return Donnees.listefeuille.chercheID(conId, True)
                End Function)
            Assert.NotNull(relue)
            Assert.Equal(femId, relue.FEM_ID)
            Assert.Equal(conId, relue.conclusion.CON_ID)
            Assert.Equal(25, relue.sc_Fi_rec)
            Assert.Equal(22, relue.sc_Fi_vis)
            Assert.Equal("Rencontre sans incident", relue.comm_rapport)
            ' Read back as the parameters, so the next save keeps them.
            Assert.Equal("<NB_PERIODE>2</NB_PERIODE>", relue.XML_PARAM_FEUILLE)
            ' The checks run to the end on a sheet with no officials yet: scores without goals.
            Assert.Contains("différent de la somme des buts saisis", anomalies)
        Finally
            ' Removes the saved row and the match's FEUILLE_EXT_FEX rows, then repeats the lookup
            ' after the deletion.
            If femId <> 0 Then Programme.Valeur("DELETE FROM feuilles WHERE FEM_ID=" & femId)
            Programme.Valeur("DELETE FROM FEUILLE_EXT_FEX WHERE CON_ID=" & conId)
            Programme.Executer(Sub() Donnees.listefeuille.chercheID(conId, True))
        End Try
    End Sub

    <Fact>
    Public Sub LeCompactageGardeLesDonnees()
        ' The counts are taken before compaction; equal counts afterwards show no rows were lost.
        Dim structures As Integer = CInt(Programme.Valeur("SELECT count(*) FROM structures"))
        Dim licences As Integer = CInt(Programme.Valeur("SELECT count(*) FROM licences"))
        Dim base As String = Programme.Evaluer(Function() CONST_REPDATA & CONST_NOMFICHDATA)
        Try
            Programme.Executer(Sub() compacteBase())
            Assert.True(File.Exists(base & ".bak"))
            Assert.True(File.Exists(base))
            Assert.Equal(structures, CInt(Programme.Valeur("SELECT count(*) FROM structures")))
            Assert.Equal(licences, CInt(Programme.Valeur("SELECT count(*) FROM licences")))
        Finally
            ' If compaction left only the .bak, it is moved back so the other tests still have a
            ' base.
            If Not File.Exists(base) AndAlso File.Exists(base & ".bak") Then File.Move(base & ".bak", base)
        End Try
    End Sub

    <Fact>
    Public Sub UnFichierFeuilleEcritEstRelu()
        Dim conId As Integer = MatchDuClub()
        ' A subfolder of the test working folder, deleted with its content in the Finally.
        Dim rep As String = Path.Combine(Programme.Dossier, "fichiers-feuilles") & "/"
        Try
            Dim lu As Object() = Programme.Evaluer(
                Function()
                    Dim f As New selrivan.feuille(conId)
                    f.InitConc(f.conclusion)
                    f.sc_Fi_rec = 31
                    f.sc_Fi_vis = 27
                    Dim xml As New XMLFeuille With {.feuille = f}
                    Dim nom As String = f.CreeNomFich(".fdme")
                    xml.SauveFeuille(nom, rep)
                    Dim code As String = "", sr As Integer = 0, sv As Integer = 0
                    ' LitScoreFeuille fills code, sr and sv through its ByRef arguments; the code
                    ' must equal the conclusion's coderenc.
                    Call New XMLFeuille().LitScoreFeuille(rep & nom, code, sr, sv)
                    Dim g As New selrivan.feuille(conId)
                    g.lit_fdme(rep & nom)
                    Return New Object() {File.ReadAllText(rep & nom), f.conclusion.coderenc, code, sr, sv, g}
                End Function)
            ' The written file must contain no "<", so its content is not stored as readable
            ' markup.
            Assert.DoesNotContain("<", CStr(lu(0)))
            Assert.Equal(lu(1), lu(2))
            Assert.Equal(31, lu(3))
            Assert.Equal(27, lu(4))
            Dim relue As selrivan.feuille = lu(5)
            Assert.Equal(conId, relue.conclusion.CON_ID)
            Assert.Equal(31, relue.sc_Fi_rec)
            Assert.Equal(27, relue.sc_Fi_vis)
        Finally
            If Directory.Exists(rep) Then Directory.Delete(rep, True)
        End Try
    End Sub

    <Fact>
    Public Sub UneClefUsbCreeeEstTrouveePourLaConnexionEtLaSignature()
        Dim media As String = "/media/CLE"
        Dim licId As Integer = CInt(Programme.Valeur("SELECT Min(LIC_ID) FROM licences WHERE STR_ID=101"))
        ' The directory is made before the key, so a drive at this path exists. Each search must
        ' find exactly one key on it, and the directory is deleted with its content afterwards.
        Directory.CreateDirectory(media)
        Try
            Dim resultat As Object() = Programme.Evaluer(
                Function()
                    Dim l As selrivan.lic = Donnees.listelicencie.chercheID(licId)
                    Dim clef As New Cryptage.Clef
                    Dim cree As Boolean = clef.Cree(l.nom, l.prenom, l.structlic.STR_ID, False, l.IND_ID, l.LIC_ID,
                                                    MD5("secret"), l.NumLicence, l.NumLicence)
                    Dim connexion As New Cryptage.ListeClef
                    ' Searches by login filter "" with mode 1, and by licence number with mode 0.
                    ' A number with "9" appended must match no key.
                    connexion.InitListeFiltre("", 1)
                    Dim signature As New Cryptage.ListeClef
                    signature.InitListeFiltre(l.NumLicence, 0)
                    Dim autre As New Cryptage.ListeClef
                    autre.InitListeFiltre(l.NumLicence & "9", 0)
                    Return New Object() {cree, l, connexion.listeclef, signature.listeclef, autre.listeclef}
                End Function)
            Assert.True(CBool(resultat(0)))
            Dim licencie As selrivan.lic = resultat(1)
            For Each trouvees As List(Of Cryptage.Clef) In {resultat(2), resultat(3)}
                Dim trouvee As Cryptage.Clef = Assert.Single(trouvees, Function(c) CStr(c.drive.Path) = media)
                Assert.Equal(licencie.LIC_ID, trouvee.LIC_ID)
                Assert.Equal(licencie.nom, trouvee.Nom)
                Assert.Equal(101, trouvee.STR_ID)
                Assert.Equal(licencie.NumLicence, trouvee.Login)
                Assert.Equal(Programme.Evaluer(Function() MD5("secret")), trouvee.md5Password)
            Next
            Assert.Empty(CType(resultat(4), List(Of Cryptage.Clef)))
        Finally
            Directory.Delete(media, True)
        End Try
    End Sub

    <Fact>
    Public Sub LeCodeDeControleDuQRCodeDUneLicenceEstVerifie()
        Dim licId As Integer = CInt(Programme.Valeur("SELECT Max(LIC_ID) FROM licences WHERE STR_ID=101"))
        Dim resultat As Boolean() = Programme.Evaluer(
            Function()
                Dim image As Drawing.Bitmap = Donnees.listelicencie.chercheID(licId).Cree_QRCODE()
                Dim contenu As String = New ZXing.BarcodeReader().Decode(image).Text
                Dim champs() As String = contenu.Split("|"c)
                ' Appending "1" to the sixth field changes the content, so the second decode is
                ' expected to fail while the untouched one succeeds.
                champs(5) = champs(5) & "1"
                Return {New selrivan.lic().Decode_QRCODE(contenu), New selrivan.lic().Decode_QRCODE(String.Join("|", champs))}
            End Function)
        Assert.True(resultat(0))
        Assert.False(resultat(1))
    End Sub

    <Fact>
    Public Sub UnMauvaisMotDePasseEstRefuse()
        Dim messages As List(Of String) = Nothing
        Dim accepte As Boolean = True
        Programme.Executer(
            Sub()
                ' The current user's state is saved here and restored after the wrong login, so
                ' the following tests keep the user logged in.
                Dim util As selrivan.utilisfeuille = Demarre.Principale.util_en_cours
                Dim lic As selrivan.lic = util.lic, struct As selrivan.struct = util.struct
                Dim ok As Boolean = util.OkSelrivan, connecte As Boolean = util.connecte
                Dim avant As Integer = Programme.Messages.Count
                TestConnexion("valmont", MD5("mauvais"))
                accepte = util.OkSelrivan
                messages = Programme.Messages.Skip(avant).ToList()
                util.lic = lic
                util.struct = struct
                util.OkSelrivan = ok
                util.connecte = connecte
            End Sub)
        Assert.False(accepte)
        ' The expected message ends with a space, exactly as the message box text reads.
        Assert.Contains("Login ou mot de passe incorrect ", messages)
    End Sub

    <Fact>
    Public Sub LesRencontresDuJourChoisiSontListees()
        Dim jour As Date = CDate(Programme.Valeur("SELECT Max(con.CON_DATE_RENC) FROM conclusions AS con INNER JOIN equipes_champ AS geq ON con.GEQ_ID_2 = geq.GEQ_ID WHERE geq.STR_ID=101"))
        ' The lowest match on the latest date that a club 101 team is GEQ_ID_2, with the date
        ' written as an Access literal between # signs.
        Dim conId As Integer = CInt(Programme.Valeur("SELECT Min(con.CON_ID) FROM conclusions AS con INNER JOIN equipes_champ AS geq ON con.GEQ_ID_2 = geq.GEQ_ID WHERE geq.STR_ID=101 AND con.CON_DATE_RENC=#" & jour.ToString("yyyy-MM-dd") & "#"))
        Dim lignes As String()() = Programme.Evaluer(
            Function() {Donnees.listeRencontre.ListeDesRenc(101, jour), Donnees.listeRencontre.ListeDesRenc(101, jour.AddDays(-4000))})
        ' Each listed row is a "|"-separated string, and one of them must carry the match id as a
        ' whole field.
        Assert.Contains(lignes(0), Function(ligne) ligne.Contains("|" & conId & "|"))
        Assert.Empty(lignes(1))
    End Sub
End Class
