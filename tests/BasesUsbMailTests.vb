Imports System.Windows.Forms

''' <summary>Back-up and restore on a USB key, sheets carried on a key, sheets sent by mail.</summary>
<Collection("Programme")>
Public Class BasesUsbMailTests
    ''' <summary>
    ''' xUnit supplies this through the Programme collection, so every test class in that collection
    ''' shares one started program; here only its Principale form is used.
    ''' </summary>
    Private ReadOnly Demarre As ProgrammeDemarre

    Public Sub New(demarre As ProgrammeDemarre)
        Me.Demarre = demarre
    End Sub

    ''' <summary>A USB key: a folder of its own under /media, named as the program recognises a key.</summary>
    Private Shared Function NouvelleClef() As String
        ' The "N" format gives 32 hex digits without hyphens, and the first 8 make the folder
        ' distinct for each test, for example /media/usbfdme-test-3f2a9c01.
        Dim clef As String = "/media/usbfdme-test-" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Directory.CreateDirectory(clef)
        Return clef
    End Function

    ''' <summary>Runs ouvre, which shows a modal form T, and answers that form with reponse once it shows (on the program's thread).</summary>
    Private Shared Sub RepondA(Of T As Form)(ouvre As System.Action, reponse As System.Action(Of T))
        ' Tick names the Windows Forms timer, which fires on the thread that created it and only
        ' while that thread pumps messages. The modal loop started inside ouvre does that pumping,
        ' and the timer checks for a visible T every 200 ms.
        Dim minuterie As New Timer With {.Interval = 200}
        AddHandler minuterie.Tick, Sub(o, e)
                                       Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                                       If f IsNot Nothing Then
                                           ' The timer is stopped before reponse runs, so that a
                                           ' later tick cannot answer the same form a second time
                                           ' while it is still visible.
                                           minuterie.Stop()
                                           reponse(f)
                                       End If
                                   End Sub
        minuterie.Start()
        ' ouvre blocks until the modal form closes. The timer is then disposed, which also stops
        ' it if the form never showed.
        ouvre()
        minuterie.Dispose()
    End Sub

    <Fact>
    Public Sub LaBaseSauveeSurUneClefEstRestaureeALIdentique()
        ' Messages logged before this point are skipped, so MessagesDepuis(debut) reports only
        ' what this test produced.
        Dim debut As Integer = Programme.Messages.Count
        Dim clef As String = NouvelleClef()
        Dim licId As Integer = CInt(Programme.Valeur("SELECT MIN(LIC_ID) FROM licences WHERE STR_ID=101"))
        Dim nom As String = CStr(Programme.Valeur("SELECT NOM FROM licences WHERE LIC_ID=" & licId))
        Dim nombre As Integer = CInt(Programme.Valeur("SELECT count(*) FROM licences"))
        Try
            Assert.True(Programme.Evaluer(Function() SauveBase()), MessagesDepuis(debut))
            Assert.True(File.Exists(clef & "/SauveFeuilles/" & Programme.Evaluer(Function() CONST_NOMFICHSVE)))

            ' The name is altered after the save, so only a real restore from the key can bring
            ' the saved value back.
            Programme.Valeur("UPDATE licences SET NOM='EFFACE' WHERE LIC_ID=" & licId)
            Assert.True(Programme.Evaluer(Function() RestaureBase()), MessagesDepuis(debut))
            Assert.Equal(nom, CStr(Programme.Valeur("SELECT NOM FROM licences WHERE LIC_ID=" & licId)))
            Assert.Equal(nombre, CInt(Programme.Valeur("SELECT count(*) FROM licences")))
        Finally
            Directory.Delete(clef, True)
            ' The cleanup runs only if the restore failed. It doubles quotes for the SQL literal,
            ' so l'Est is written as 'l''Est'.
            If CStr(Programme.Valeur("SELECT NOM FROM licences WHERE LIC_ID=" & licId)) <> nom Then
                Programme.Valeur("UPDATE licences SET NOM='" & nom.Replace("'", "''") & "' WHERE LIC_ID=" & licId)
            End If
        End Try
    End Sub

    <Fact>
    Public Sub UnComiteQuiChoisitUnClubSansBaseLeTelechargeMalgreLaSauvegardeDUneClef()
        Dim debut As Integer = Programme.Messages.Count
        Dim clef As String = NouvelleClef()
        Dim util As selrivan.utilisfeuille = Programme.Evaluer(Function() Demarre.Principale.util_en_cours)
        ' The login is set both on Programme and on the current user, with the password kept as
        ' its MD5 hash, before TestConnexion checks that hash.
        Dim connecte As System.Action(Of String, String) = Sub(login, motDePasse)
                                                                Programme.Login = login
                                                                Programme.MotDePasse = motDePasse
                                                                util.login = login
                                                                util.password = MD5(motDePasse)
                                                                TestConnexion(login, util.password)
                                                            End Sub
        Try
            ' A backup is first written to the new key, so the club selection below runs while a
            ' key backup exists and must still download the base.
            Assert.True(Programme.Evaluer(Function() SauveBase()), MessagesDepuis(debut))
            ' Connexion > Sélection Club as the committee: Olympique Ferrand, which has no base yet.
            Dim base As String = Programme.Evaluer(Function()
                                                      connecte("comite7101", "comite2026")
                                                      Demarre.Principale.affmenu()
                                                      RepondA(Of Form_SelStructSimule)(Sub() Demarre.Principale.MenuSelClub.PerformClick(),
                                                                                       Sub(f)
                                                                                           ' FindString gives the index of the first item
                                                                                           ' beginning with "7101004", or -1 if there is none,
                                                                                           ' which leaves no club selected.
                                                                                           f.ComboClub.SelectedIndex = f.ComboClub.FindString("7101004")
                                                                                           f.ButtonSaisie.PerformClick()
                                                                                       End Sub)
                                                      Return CONST_BASECOURANTE
                                                  End Function)
            Assert.Equal("7101004", base)
            Assert.DoesNotContain("les données ont été importées depuis la clef USB", Programme.Messages.Skip(debut))
            Assert.True(CInt(Programme.Valeur("SELECT count(*) FROM licences WHERE STR_ID=104")) > 0, MessagesDepuis(debut))
        Finally
            Directory.Delete(clef, True)
            ' The base is switched back to 7101001 and Data is reinitialised before
            ' 7101004_dat.mdb is deleted, so the downloaded file is no longer the current base
            ' when it is removed.
            Programme.Executer(Sub()
                                   connecte("valmont", "valmont2026")
                                   util.struct_simule = Nothing
                                   Change_Base("7101001", False, "")
                                   Data.init(Data)
                                   Demarre.Principale.affmenu()
                                   File.Delete(CONST_REPDATA & "7101004_dat.mdb")
                               End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub UneFeuillePorteeSurUneClefEstImportee()
        Dim debut As Integer = Programme.Messages.Count
        Dim clef As String = NouvelleClef()
        Try
            ' The returned path points to the sheet inside the key's SauveFeuillesHand folder. The
            ' local copy keeps the same file name under CONST_REPFEUILLES.
            Dim surClef As String = Programme.Evaluer(Function() EcritFeuillePrete(80106, clef & "/SauveFeuillesHand/"))
            Dim locale As String = Programme.Evaluer(Function() CONST_REPFEUILLES) & Path.GetFileName(surClef)
            ' The local file must not exist beforehand, so that its presence afterwards can only
            ' come from Importe_Feuille_Usb.
            Assert.False(File.Exists(locale))
            Programme.Executer(Sub() Importe_Feuille_Usb())
            Assert.True(File.Exists(locale), MessagesDepuis(debut))
            Assert.False(File.Exists(surClef), "la copie de la clef n'est pas archivée")
            ' After the import, exactly one archived copy must be left on the key. For a sheet
            ' x.abc, the pattern is x.sve_*.
            Assert.Single(Directory.GetFiles(clef & "/SauveFeuillesHand", Path.GetFileNameWithoutExtension(surClef) & ".sve_*"))
            File.Delete(locale)
        Finally
            Directory.Delete(clef, True)
        End Try
    End Sub

    <Fact>
    Public Sub LesFeuillesZippeesPartentParMail()
        Dim debut As Integer = Programme.Messages.Count
        ' Sent mails are expected to land as files in this folder, which is searched below.
        Dim mails As String = "/tmp/federation/etat/mails"
        ' A recipient address unique to this run picks out this test's mail among any other mails
        ' in the folder.
        Dim desti As String = "test-" & Guid.NewGuid.ToString("N").Substring(0, 8) & "@example.org"
        Dim feuille As String = Programme.Evaluer(Function() EcritFeuillePrete(80108, CONST_REPFEUILLES, Today))
        Try
            ' The mail form is modal: a timer of its own fills it in and sends once it shows.
            Dim liste As Integer = Programme.Evaluer(Function()
                                                         ' n starts at -1, so if the form never showed, the
                                                         ' check liste >= 1 fails with the messages attached.
                                                         Dim n As Integer = -1
                                                         RepondA(Of Form_EnvoiMail)(Sub() EnvoieDataMail(),
                                                                                    Sub(f)
                                                                                        n = f.ListBoxFeuille.Items.Count
                                                                                        f.TextExpe.Text = "valmont@example.org"
                                                                                        f.TextDesti.Text = desti
                                                                                        f.ButtonEnvoi.PerformClick()
                                                                                    End Sub)
                                                         Return n
                                                     End Function)
            Assert.True(liste >= 1, "pas de feuille à envoyer : " & MessagesDepuis(debut))
            ' Exactly one mail naming desti must exist, and its text must mention the zipped
            ' attachment.
            Dim recus As String() = Directory.GetFiles(mails).Where(Function(m) File.ReadAllText(m).Contains(desti)).ToArray()
            Assert.True(recus.Length = 1, "mail non reçu : " & MessagesDepuis(debut))
            Assert.Contains("feuilles.zfdme", File.ReadAllText(recus(0)))
            File.Delete(recus(0))
        Finally
            Programme.Executer(Sub()
                                   ' Every file sharing the sheet's base name is deleted, so files
                                   ' written beside it by the send are removed too.
                                   For Each f In Directory.GetFiles(CONST_REPFEUILLES, Path.GetFileNameWithoutExtension(feuille) & ".*")
                                       File.Delete(f)
                                   Next
                               End Sub)
        End Try
    End Sub
End Class
