Imports OleDb

''' <summary>
''' Fenêtre principale : initialise les répertoires et les bases au démarrage, puis ouvre chaque
''' travail depuis son menu. affmenu redessine le menu et l'état après chaque changement
''' d'utilisateur, de club ou de données.
''' </summary>
Public Class SaisieFeuilles

    ''' <summary>
    ''' Current user shared by the menu handlers; affmenu reads its login, lic, struct and
    ''' struct_simule to decide what to show and enable, and Load may put back an earlier struct
    ''' after initUtil.
    ''' </summary>
    Public util_en_cours As New selrivan.utilisfeuille

    Private Sub SaisieFeuilles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strnum As String = ""

        ' Installed before anything else, so every PDF made later from the menus, such as the
        ' blank sheets, goes through this font resolver.
        PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver()
        CONST_STRMAILEXPE = My.Settings.StrMailExpe
        CONST_STRMAILDESTI = My.Settings.StrMailDesti

        ' If the directories cannot be set up, the window closes and Load stops, since every later
        ' step works in them.
        If Not InitRepertoire() Then
            Close()
            Exit Sub
        End If
        ' RazSaisonPrec peut effacer tout CONST_REPDATA : les répertoires sont recréés ensuite
        RazSaisonPrec()
        InitRepertoire()

        af()
        ' Start-up stops here if the window has already been disposed, so a closed form never goes
        ' on loading.
        If Me.IsDisposed Then Exit Sub
        TesteMessage()
        InitSymboles()

        SelectionneBaseTravail()
        DeconnecteBase()
        InitBaseParam()
        CreeBasePhoto()
        ' A failed InitBase closes the window; the IsDisposed test that follows also covers a
        ' window disposed during InitBase even when it returned True.
        If Not InitBase(CONST_NOMFICHDATA) Then
            Close()
            Exit Sub
        End If
        If Me.IsDisposed Then Exit Sub

        Data.init(Data)
        lit_Util_Base(CONST_NOMFICHDATA, strnum, DATE_MYSQL, VersionBase)
        ' Only results 2 and 3 give a warning, and neither stops start-up; any other value goes on
        ' silently.
        Select Case VersionBaseOk(CONST_REPDATA & CONST_NOMFICHDATA)
            Case 2
                MsgBox("Version de la base de donnée incorrecte , téléchargement requis")
            Case 3
                MsgBox("Attention les données ont été téléchargées  depuis plus de 7 jours , téléchargement requis")
        End Select
        ' initUtil takes the structure from the base: a user who logged in during InitBase keeps his own
        Dim structConnecte As selrivan.struct = util_en_cours.struct
        initUtil()
        If Not IsNothing(structConnecte) Then util_en_cours.struct = structConnecte

        ' liaison de la table des photos et configuration des pubs si elles manquent
        Dim Resultat As New OleDbCommand
        ConnecteBase("")
        Resultat.Connection = connex
        Try
            Resultat.CommandText = "SELECT count(LIC_ID) from PhotoLic"
            Resultat.ExecuteScalar()
        Catch ex As Exception
            DeconnecteBase()
            ' Any exception from the count, not only a missing table, leads here; the connection
            ' is closed before lieBasePhoto runs.
            lieBasePhoto("")
        End Try
        ConnecteBase("")
        ' The command is given connex again after each ConnecteBase, so it uses the current
        ' connection.
        Resultat.Connection = connex
        Try
            Resultat.CommandText = "SELECT count(*) from ConfigPubs"
            Resultat.ExecuteScalar()
            DeconnecteBase()
        Catch ex As Exception
            DeconnecteBase()
            ' Reached on any failure of the count, so InitDataPub runs whenever ConfigPubs cannot
            ' be read.
            InitDataPub()
        End Try

        ' Called last, once user, base and data date are settled, so the first display matches the
        ' state at the end of start-up.
        affmenu()
    End Sub

    ''' <summary>
    ''' Affiche l'état courant (utilisateur, club, base, date des données, saison) et n'active que
    ''' les travaux possibles dans cet état.
    ''' </summary>
    Public Sub affmenu()
        Dim etat As New System.Text.StringBuilder
        Dim structOk As Boolean
        Dim clubOk As Boolean

        With util_en_cours
            structOk = Not IsNothing(.struct)
            ' clubOk implies structOk, so the club-level menus below are never enabled while the
            ' structure-level ones are off.
            clubOk = structOk AndAlso Not IsNothing(.struct_simule)

            If .login = "" Then
                etat.AppendLine("Utilisateur : non connecté")
            Else
                Dim nomUtil As String = .login
                ' With a licence, the name reads "prenom nom (login)"; Trim drops the stray space
                ' when one part is empty, so an empty prenom gives "nom (login)".
                If Not IsNothing(.lic) Then nomUtil = (.lic.prenom & " " & .lic.nom).Trim & " (" & .login & ")"
                etat.AppendLine("Utilisateur : " & nomUtil & If(.OkSelrivan, " - connecté à Selrivan", " - non connecté à Selrivan"))
            End If
            If structOk Then
                etat.AppendLine("Structure : " & .struct.STR_NUM & " - " & .struct.STR_NOM)
            Else
                etat.AppendLine("Structure : aucune")
            End If
            If clubOk Then
                etat.AppendLine("Club : " & .struct_simule.STR_NUM & " - " & .struct_simule.STR_NOM)
            Else
                etat.AppendLine("Club : aucun club sélectionné")
            End If
        End With

        Dim strBase As selrivan.struct = Nothing
        ' The base name is looked up only when a base is set; a number not found in the list is
        ' shown on its own.
        If CONST_BASECOURANTE <> "" Then strBase = Data.listestructures.chercheNum(CONST_BASECOURANTE)
        etat.AppendLine("Base courante : " & CONST_BASECOURANTE & If(IsNothing(strBase), "", " - " & strBase.STR_NOM))
        ' Date.MinValue stands for data never downloaded.
        If DATE_MYSQL = Date.MinValue Then
            etat.AppendLine("Données : aucun téléchargement")
        Else
            Dim age As Long = DateDiff(DateInterval.Day, DATE_MYSQL, Now)
            ' An age above 7 days adds "téléchargement requis"; exactly 7 does not.
            etat.AppendLine("Données du " & DATE_MYSQL.ToString("dd/MM/yyyy HH:mm") & " (" & age & " jour(s))" _
                            & If(age > 7, " - téléchargement requis", "") & If(CONST_DATATELECHARGEE, " - téléchargées ce jour", ""))
        End If
        etat.AppendLine(AffSaison(CONST_SAISON) & If(CONST_MODEESSAI, " - MODE ESSAI", ""))
        LabelEtat.Text = etat.ToString
        StatusInfoMaj.Text = CONST_INFOMAJ

        MenuSelClub.Enabled = structOk
        ' Downloading needs both a structure and a logged-in user.
        MenuTelech.Enabled = structOk AndAlso util_en_cours.login <> ""
        MenuSaisie.Enabled = structOk
        ' Export, the two imports, mail sending and licences all need a selected club.
        MenuExport.Enabled = clubOk
        MenuRecherche.Enabled = structOk
        MenuImporteUsb.Enabled = clubOk
        MenuEnvoiMail.Enabled = clubOk
        MenuImporteMail.Enabled = clubOk
        MenuLicences.Enabled = clubOk
        ' AndAlso keeps .struct from being read when it is Nothing; configuration opens only for a
        ' structure whose STR_TYP is 1.
        MenuConfig.Enabled = structOk AndAlso util_en_cours.struct.STR_TYP = 1
    End Sub

    Private Sub MenuConnexion_Click(sender As Object, e As EventArgs) Handles MenuConnexion.Click
        Form_Connexion.ShowDialog()
        ' After each dialog that can change user, club or data, affmenu redraws the state and the
        ' menus.
        affmenu()
    End Sub

    Private Sub MenuSelClub_Click(sender As Object, e As EventArgs) Handles MenuSelClub.Click
        ' Ok_Telech leaves the flag raised after a download: here the chosen club's base is opened
        Form_SelStructSimule.ImportDataEnCours = False
        Form_SelStructSimule.ShowDialog()
        affmenu()
    End Sub

    Private Sub MenuTelech_Click(sender As Object, e As EventArgs) Handles MenuTelech.Click
        ImportData_Complete()
        affmenu()
    End Sub

    Private Sub MenuSaisie_Click(sender As Object, e As EventArgs) Handles MenuSaisie.Click
        ' Shown modeless, so affmenu does not follow; BringToFront brings an already open window
        ' to the front.
        Form_SelectionFeuille.Show()
        Form_SelectionFeuille.BringToFront()
    End Sub

    Private Sub MenuExport_Click(sender As Object, e As EventArgs) Handles MenuExport.Click
        Form_Export.ShowDialog()
        affmenu()
    End Sub

    Private Sub MenuRecherche_Click(sender As Object, e As EventArgs) Handles MenuRecherche.Click
        Form_ChercheFeuille.ShowDialog()
    End Sub

    Private Sub MenuImporteUsb_Click(sender As Object, e As EventArgs) Handles MenuImporteUsb.Click
        Importe_Feuille_Usb()
    End Sub

    Private Sub MenuEnvoiMail_Click(sender As Object, e As EventArgs) Handles MenuEnvoiMail.Click
        EnvoieDataMail()
    End Sub

    Private Sub MenuImporteMail_Click(sender As Object, e As EventArgs) Handles MenuImporteMail.Click
        Dim Dialogue As New OpenFileDialog
        Dialogue.Title = "Importation Feuilles reçues par Mail"
        ' The first filter keeps .zfdme archives; the second lets any file be picked.
        Dialogue.Filter = "Feuilles reçues par mail (*.zfdme)|*.zfdme|Tous les fichiers (*.*)|*.*"
        If Dialogue.ShowDialog() = DialogResult.OK Then
            ImporteZip(Dialogue.FileName)
        End If
    End Sub

    Private Sub MenuPdfVierge_Click(sender As Object, e As EventArgs) Handles MenuPdfVierge.Click, MenuPdfViergeBeach.Click
        Dim NomPdf As String
        Try
            ' One handler serves both menu items; sender decides which blank sheet is generated
            ' into CONST_TEMPDIR.
            If sender Is MenuPdfVierge Then
                NomPdf = CONST_TEMPDIR & "FeuilleVierge.pdf"
                Genere_Pdf_vierge(NomPdf)
            Else
                NomPdf = CONST_TEMPDIR & "FeuilleViergeBeach.pdf"
                Genere_Pdf_Beach_vierge(NomPdf)
            End If
            ' The PDF is opened only if the generator produced it; an exception in either step is
            ' reported through traiterreur.
            If IO.File.Exists(NomPdf) Then
                OuvreFichier(NomPdf)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur feuille vierge " & ex.Message, True)
        End Try
    End Sub

    Private Sub MenuSauveBase_Click(sender As Object, e As EventArgs) Handles MenuSauveBase.Click
        SauveBase()
    End Sub

    Private Sub MenuRestaureBase_Click(sender As Object, e As EventArgs) Handles MenuRestaureBase.Click
        RestaureBase()
        affmenu()
    End Sub

    Private Sub MenuCompacte_Click(sender As Object, e As EventArgs) Handles MenuCompacte.Click
        Cursor.Current = Cursors.WaitCursor
        compacteBase()
        Cursor.Current = Cursors.Default
        ' The confirmation appears only after compacteBase has returned.
        MsgBox("Base " & CONST_NOMFICHDATA & " compactée")
    End Sub

    Private Sub MenuImportePhoto_Click(sender As Object, e As EventArgs) Handles MenuImportePhoto.Click
        ' A new Form_Importe_Photo is made on each call, unlike the other dialogs, which are shown
        ' through their default instance.
        Call New Form_Importe_Photo().ShowDialog()
    End Sub

    Private Sub MenuPhotos_Click(sender As Object, e As EventArgs) Handles MenuPhotos.Click
        Form_Photos.ShowDialog()
    End Sub

    Private Sub MenuCreeClef_Click(sender As Object, e As EventArgs) Handles MenuCreeClef.Click
        FormCreeClef.ShowDialog()
    End Sub

    Private Sub MenuConfig_Click(sender As Object, e As EventArgs) Handles MenuConfig.Click
        FormConfig.ShowDialog()
    End Sub

    Private Sub MenuAide_Click(sender As Object, e As EventArgs) Handles MenuAide.Click
        TelechargeAide("FDME_Aide.pdf")
    End Sub

    Private Sub MenuAideTable_Click(sender As Object, e As EventArgs) Handles MenuAideTable.Click
        TelechargeAide("GDME_Aide.pdf")
    End Sub

    Private Sub MenuMaj_Click(sender As Object, e As EventArgs) Handles MenuMaj.Click
        af()
        ' Same guard as in Load: affmenu runs only while the window still exists.
        If Not Me.IsDisposed Then affmenu()
    End Sub

    Private Sub MenuInfo_Click(sender As Object, e As EventArgs) Handles MenuInfo.Click
        Form_Info.ShowDialog()
    End Sub

End Class
