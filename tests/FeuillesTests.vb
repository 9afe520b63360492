Imports System.Reflection
Imports System.Windows.Forms

''' <summary>The match sheets: a sheet opened as Form_SelectionFeuille opens it, filled, checked, saved, printed and read back.</summary>
<Collection("Programme")>
Public Class FeuillesTests
    ''' <summary>
    ''' The fixture shared by the "Programme" collection; kept so FeuillesViergesDuMenu can click
    ''' the menus of the main form it has already shown.
    ''' </summary>
    Private ReadOnly Demarre As ProgrammeDemarre

    Public Sub New(demarre As ProgrammeDemarre)
        Me.Demarre = demarre
    End Sub

    ''' <summary>As Form_SelectionFeuille.ButtonSaisie_Click: a new sheet for the match, registered in Formfeuille, then shown.</summary>
    Private Shared Function Ouvre(Of T As Form)(idconc As Integer) As T
        ' The form is built by Activator so one helper serves both Form_SaisieFeuille and
        ' Form_SaisieBeach; it is held as Object, so FeuilleEdite and InitConc are reached by late
        ' binding.
        Dim f As Object = Activator.CreateInstance(GetType(T))
        ' Formfeuille grows by one slot and keeps its entries, and the new form fills the last
        ' slot. For example, with 2 forms registered, ReDim gives upper bound 2, so there are 3
        ' slots, and the form goes to index 2.
        ReDim Preserve Formfeuille(Formfeuille.Count)
        Formfeuille(Formfeuille.Count - 1) = f
        ' The sheet is attached and its conclusion initialised before Show, which raises the
        ' form's Load.
        f.FeuilleEdite = New selrivan.feuille(idconc)
        f.FeuilleEdite.InitConc(f.FeuilleEdite.conclusion)
        f.Visible = False
        f.Show()
        Return CType(f, T)
    End Function

    ''' <summary>
    ''' The handlers are private instance methods, so they are found by reflection with NonPublic Or
    ''' Instance. An unknown name gives Nothing and the call then throws; Executer reports that as a
    ''' test failure, together with the messages seen so far. The args must match the handler's
    ''' parameters in number and type.
    ''' </summary>
    Private Shared Sub Appelle(f As Form, methode As String, ParamArray args() As Object)
        f.GetType.GetMethod(methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
    End Sub

    ''' <summary>
    ''' Searches the whole control tree, child containers included, and takes the first match. A
    ''' name with no control throws IndexOutOfRangeException.
    ''' </summary>
    Private Shared Function Champ(f As Form, nom As String) As Control
        Return f.Controls.Find(nom, True)(0)
    End Function

    ''' <summary>A licensee picked in the type-ahead box of a row, as TextSelectLic.OnLicSelected does.</summary>
    Private Shared Sub Choisit(f As Form, handler As String, ligne As String, l As selrivan.lic)
        ' The row's name box is passed as the sender and SelectLicArgs carries the licensee, so
        ' the handler gets the same pair the type-ahead box would send.
        Appelle(f, handler, Champ(f, ligne & "_nom"), New SelectLicArgs(l))
    End Sub

    Friend Shared Function TextePdf(fichier As String) As String
        ' Calls the external pdftotext tool with -layout, and "-" sends the text to standard
        ' output. All output is read before WaitForExit, so a full pipe cannot block the child.
        ' The quotes keep a path with spaces as one argument.
        Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & fichier & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim texte As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return texte
    End Function

    ''' <summary>
    ''' Returns the first player whose licence has this LIC_ID, skipping empty slots and rows
    ''' without a licence. It returns Nothing when there is no such player, so the asserts that read
    ''' .numero or .buts would then throw.
    ''' </summary>
    Private Shared Function Joueur(liste As selrivan.listejoueurs, LIC_ID As Integer) As selrivan.jou
        Return liste.listeJou.FirstOrDefault(Function(j) j IsNot Nothing AndAlso j.lic IsNot Nothing AndAlso j.lic.LIC_ID = LIC_ID)
    End Function

    ''' <summary>
    ''' Message boxes raised while the form closes are answered No. The Finally restores Yes, the
    ''' answer every other test expects, even when Close throws.
    ''' </summary>
    Private Shared Sub Ferme(f As Form)
        Programme.Reponse = DialogResult.No
        Try
            f.Close()
        Finally
            Programme.Reponse = DialogResult.Yes
        End Try
    End Sub

    ''' <summary>
    ''' The whole sheet cycle for match 80111 runs inside one Evaluer call, so every window call is
    ''' made on the program's thread. The results come back in an anonymous object and are asserted
    ''' afterwards on the test thread.
    ''' </summary>
    <Fact>
    Public Sub FeuilleHandRemplieVerifieeSauveeImprimeeEtRelue()
        Const IDCONC As Integer = 80111
        Dim r = Programme.Evaluer(Function()
                                      Dim f As Form_SaisieFeuille = Ouvre(Of Form_SaisieFeuille)(IDCONC)
                                      ' Only non-empty licensee slots are kept. The test uses
                                      ' jr(0), jr(1) and jr(3) and jv(0), so the home club needs
                                      ' at least four licensees and the visitors at least one.
                                      Dim jr = f.Licencie_rec.listeLic.Where(Function(l) l IsNot Nothing).ToList()
                                      Dim jv = f.Licencie_vis.listeLic.Where(Function(l) l IsNot Nothing).ToList()
                                      Choisit(f, "Lic_selected", "R_1", jr(0))
                                      Choisit(f, "Lic_selected", "R_2", jr(1))
                                      Choisit(f, "Lic_selected", "V_1", jv(0))
                                      Champ(f, "R_1_num").Text = "7"
                                      Champ(f, "R_1_buts").Text = "5"
                                      ' The same person refused on a second row.
                                      Choisit(f, "Lic_selected", "R_3", jr(0))
                                      ' This is True when the third home row (index 2, row R_3)
                                      ' holds no licensee or a different one, that is, when the
                                      ' repeated pick of jr(0) was not taken.
                                      Dim doublon As Boolean = f.FeuilleEdite.joueurs_rec.listeJou(2).lic Is Nothing OrElse f.FeuilleEdite.joueurs_rec.listeJou(2).lic.LIC_ID <> jr(0).LIC_ID
                                      ' Secretary on the officials tab: its signature button opens.
                                      Dim sigAvant As Boolean = Champ(f, "Button_Sig_Sec").Enabled
                                      ' The home licensee jr(3) is entered as secretary on row
                                      ' off_2. Before this the signature button is expected
                                      ' disabled; after it, enabled.
                                      Choisit(f, "Off_selected", "off_2", jr(3))
                                      Dim sigApres As Boolean = Champ(f, "Button_Sig_Sec").Enabled
                                      ' Mileage, then an allowance, then the mileage cleared: the allowance stays.
                                      For Each saisie In {"off_2_indkil=12", "off_2_indfct=30", "off_2_indkil="}
                                          Dim boite As Control = Champ(f, saisie.Split("="c)(0))
                                          boite.Text = saisie.Split("="c)(1)
                                          Appelle(f, If(saisie.Contains("indkil"), "chgt_indkil", "chgt_indfct"), boite, EventArgs.Empty)
                                      Next
                                      ' Expected {0, 30}: clearing the mileage leaves Indkil at 0,
                                      ' and the allowance of 30 entered before it is kept.
                                      Dim frais As Single() = {f.FeuilleEdite.frais_secretaire.Indkil, f.FeuilleEdite.frais_secretaire.Indfrais}
                                      ' A match in two halves: the final score stands right after the half-time score.
                                      Dim scoreFinal As Control = Champ(f, "TableGroupScore2")
                                      ' The column of the final-score group inside its
                                      ' TableLayoutPanel; the assert expects column 1, next to the
                                      ' half-time score.
                                      Dim colonneFinale As Integer = CType(scoreFinal.Parent, TableLayoutPanel).GetColumn(scoreFinal)
                                      Champ(f, "Text_RA").Text = "28"
                                      Champ(f, "Text_RB").Text = "25"
                                      ' Checked as "Vérification Saisie Feuille" checks it, with no responsible official entered.
                                      Dim cf As New ControleFeuille(f.FeuilleEdite)
                                      ' The count is taken first, so only the messages raised
                                      ' during the check are examined. Programme.Repondre adds one
                                      ' message for each message box shown.
                                      Dim avant As Integer = Programme.Messages.Count
                                      cf.DetecteAnomalieGenerale()
                                      ' Only messages containing "Problème controle" are kept; an
                                      ' empty string means the check raised none.
                                      Dim erreurControle As String = String.Join(" | ", Programme.Messages.Skip(avant).Where(Function(m) m.Contains("Problème controle")))
                                      ' The sheet is saved to its .fdme and the base here. The
                                      ' asserts then read the scores back from the feuilles table
                                      ' and the players from the file.
                                      Appelle(f, "SauvegardeFDME", False)
                                      ' The PDF path is built from the sheet's generated name in
                                      ' the Pdf folder under CONST_REPFEUILLES, where printing is
                                      ' expected to write it.
                                      Dim pdf As String = CONST_REPFEUILLES & "Pdf/" & f.FeuilleEdite.GenereNomFich() & ".pdf"
                                      ' Both team names and the first home and first visiting
                                      ' player; each must appear in the PDF text.
                                      Dim noms = {f.FeuilleEdite.conclusion.EqRec.nom, f.FeuilleEdite.conclusion.EqVis.nom, jr(0).nom, jv(0).nom}
                                      ' "Imprimer": the PDF is made and the form goes on where no viewer can be started.
                                      Appelle(f, "MenuFeuilleImprime_Click", Nothing, EventArgs.Empty)
                                      ' A qualified referee entered in place of the designated one: "other referee".
                                      Choisit(f, "Off_selected", "off_5", f.Licencie_arb.listeLic.First(Function(l) l IsNot Nothing AndAlso l.LIC_ID = 4100126))
                                      ' After referee 4100126 is picked on row off_5, the "other
                                      ' referee" radio button Arbdes_sel2 is expected checked.
                                      Dim autreArbitre As Boolean = CType(Champ(f, "Arbdes_sel2"), RadioButton).Checked
                                      Ferme(f)
                                      ' Reopened as Form_SelectionFeuille reopens a saved sheet: the .fdme of the match.
                                      Dim relue As New selrivan.feuille(IDCONC)
                                      relue.InitConc(relue.conclusion)
                                      Dim fichier As String = relue.NomFichSveExistant
                                      relue.lit_fdme(fichier)
                                      ' The order of lics is fixed for the asserts: 0 is the first
                                      ' home player, 1 the second home player, 2 the first
                                      ' visitor, 3 the secretary.
                                      Return New With {doublon, autreArbitre, colonneFinale, erreurControle, sigAvant, sigApres, frais, pdf, noms, fichier, relue, .lics = {jr(0).LIC_ID, jr(1).LIC_ID, jv(0).LIC_ID, jr(3).LIC_ID}}
                                  End Function)
        Assert.True(r.doublon)
        Assert.True(r.autreArbitre)
        Assert.Equal(1, r.colonneFinale)
        Assert.Equal("", r.erreurControle)
        Assert.False(r.sigAvant)
        Assert.True(r.sigApres)
        Assert.Equal(New Single() {0, 30}, r.frais)
        Assert.NotEqual("", r.fichier)
        With r.relue
            ' The number 7 and the 5 goals typed in R_1_num and R_1_buts must survive both the
            ' save and the read-back.
            Assert.Equal(7, Joueur(.joueurs_rec, r.lics(0)).numero)
            Assert.Equal(5, Joueur(.joueurs_rec, r.lics(0)).buts)
            Assert.NotNull(Joueur(.joueurs_rec, r.lics(1)))
            Assert.NotNull(Joueur(.joueurs_vis, r.lics(2)))
            Assert.Equal(r.lics(3), .secretaire.LIC_ID)
            Assert.Equal(28, .sc_Fi_rec)
            Assert.Equal(25, .sc_Fi_vis)
        End With
        ' The final score is also checked in the base's feuilles row for the match, not only in
        ' the file.
        Assert.Equal(28, CInt(Programme.Valeur("SELECT FEM_SCORE_FINAL_R FROM feuilles WHERE CON_ID=" & 80111)))
        Assert.Equal(25, CInt(Programme.Valeur("SELECT FEM_SCORE_FINAL_V FROM feuilles WHERE CON_ID=" & 80111)))
        ' The PDF of the filled sheet holds the teams, the players and the score.
        Dim texte As String = TextePdf(r.pdf).ToUpper
        ' Both sides are upper-cased, so the match ignores case.
        For Each nom As String In r.noms
            Assert.Contains(nom.ToUpper, texte)
        Next
        Assert.Contains("28", texte)
        Assert.Contains("25", texte)
    End Sub

    <Fact>
    Public Sub FeuilleBeachRemplieSauveeEtRelue()
        ' The same cycle for a beach match, 80203, using Form_SaisieBeach.
        Const IDCONC As Integer = 80203
        Dim r = Programme.Evaluer(Function()
                                      Dim f As Form_SaisieBeach = Ouvre(Of Form_SaisieBeach)(IDCONC)
                                      Dim jr = f.Licencie_rec.listeLic.Where(Function(l) l IsNot Nothing).ToList()
                                      Dim jv = f.Licencie_vis.listeLic.Where(Function(l) l IsNot Nothing).ToList()
                                      Choisit(f, "Lic_selected", "R_1", jr(0))
                                      Choisit(f, "Lic_selected", "V_1", jv(0))
                                      ' This is the row just after the NBJOUEURS player rows, the
                                      ' first official row. jr(2) entered there is later expected
                                      ' as the base's signer for the home team.
                                      Choisit(f, "Lic_selected", "R_" & (f.NBJOUEURS + 1), jr(2))
                                      Champ(f, "R_1_num").Text = "4"
                                      Champ(f, "R_1_buts").Text = "3"
                                      ' Per row, buts is the first set and buts2 the second. The
                                      ' home team wins set 1 by 3 to 2 and the visitors win set 2
                                      ' by 4 to 7, which gives one set each.
                                      Champ(f, "V_1_buts").Text = "2"
                                      Champ(f, "R_1_buts2").Text = "4"
                                      Champ(f, "V_1_buts2").Text = "7"
                                      ' Read straight after typing: the expected "3 2 4 7 1 1" is
                                      ' set 1 (3 2), set 2 (4 7), then the final score 1 1,
                                      ' counted in sets won.
                                      Dim sets = {f.FeuilleEdite.sc_per_rec(0), f.FeuilleEdite.sc_per_vis(0), f.FeuilleEdite.sc_per_rec(1), f.FeuilleEdite.sc_per_vis(1), f.FeuilleEdite.sc_Fi_rec, f.FeuilleEdite.sc_Fi_vis}
                                      ' Signed by the home team (its responsible official, the first official row).
                                      f.FeuilleEdite.sign_rec.ACTIVE = True
                                      Appelle(f, "SauvegardeFDME", False)
                                      Dim pdf As String = CONST_REPFEUILLES & "Pdf/" & f.FeuilleEdite.GenereNomFich() & ".pdf"
                                      Dim noms = {f.FeuilleEdite.conclusion.EqRec.nom, f.FeuilleEdite.conclusion.EqVis.nom, jr(0).nom, jv(0).nom}
                                      ' Referee 4100130 on row off_8 is expected to check the
                                      ' "other referee" radio button.
                                      Choisit(f, "Off_selected", "off_8", f.Licencie_arb.listeLic.First(Function(l) l IsNot Nothing AndAlso l.LIC_ID = 4100130))
                                      Dim autreArbitre As Boolean = CType(Champ(f, "Arbdes_sel2"), RadioButton).Checked
                                      Ferme(f)
                                      Dim relue As New selrivan.feuille(IDCONC)
                                      relue.InitConc(relue.conclusion)
                                      relue.lit_fdme(relue.NomFichSveExistant)
                                      ' Reopened as Form_SelectionFeuille reopens a sheet of the base.
                                      Dim g As New Form_SaisieBeach With {.FeuilleEdite = Data.listefeuille.chercheID(IDCONC, True)}
                                      g.Visible = False
                                      g.Show()
                                      Dim affiche As String = Champ(g, "Text_RP2A").Text & " " & Champ(g, "Text_RP2B").Text
                                      Dim sigRec As Boolean = Champ(g, "Button_Sig_Rec").Enabled
                                      ' 0 stands for a signature with no licensee.
                                      Dim signataire As Integer = If(g.FeuilleEdite.sign_rec.lic Is Nothing, 0, g.FeuilleEdite.sign_rec.lic.LIC_ID)
                                      Ferme(g)
                                      Return New With {pdf, noms, relue, autreArbitre, sets, affiche, sigRec, signataire, .lics = {jr(0).LIC_ID, jv(0).LIC_ID, jr(2).LIC_ID}}
                                  End Function)
        With r.relue
            Assert.True(.EstBeach)
            Assert.Equal(4, Joueur(.joueurs_rec, r.lics(0)).numero)
            Assert.Equal(3, Joueur(.joueurs_rec, r.lics(0)).buts)
            Assert.Equal(2, Joueur(.joueurs_vis, r.lics(1)).buts)
            Assert.Equal("3 2 4 7 1 1", String.Join(" ", r.sets))
            Assert.Equal("3 2 4 7 1 1", String.Join(" ", New Integer() {.sc_per_rec(0), .sc_per_vis(0), .sc_per_rec(1), .sc_per_vis(1), .sc_Fi_rec, .sc_Fi_vis}))
        End With
        ' Exactly one feuilles row for the match, so saving did not add a duplicate row.
        Assert.Equal(1, CInt(Programme.Valeur("SELECT count(*) FROM feuilles WHERE CON_ID=" & 80203)))
        Assert.Equal("4 7", r.affiche)
        Assert.True(r.autreArbitre)
        Assert.True(r.sigRec)
        ' The base names the responsible official who signed, not the captain.
        Assert.Equal(r.lics(2), r.signataire)
        Dim texte As String = TextePdf(r.pdf).ToUpper
        For Each nom As String In r.noms
            Assert.Contains(nom.ToUpper, texte)
        Next
        ' Two sets, then the shoot-out
        Assert.Contains("PÉRIODE 2", texte)
    End Sub

    <Fact>
    Public Sub FeuillesViergesDuMenu()
        ' Each menu click writes a blank sheet under CONST_TEMPDIR with a fixed name. The test
        ' then checks that each file exists and has extractable text.
        Dim fichiers = Programme.Evaluer(Function()
                                             Demarre.Principale.MenuPdfVierge.PerformClick()
                                             Demarre.Principale.MenuPdfViergeBeach.PerformClick()
                                             Return {CONST_TEMPDIR & "FeuilleVierge.pdf", CONST_TEMPDIR & "FeuilleViergeBeach.pdf"}
                                         End Function)
        For Each fichier As String In fichiers
            Assert.True(File.Exists(fichier), fichier)
            ' Trim makes a PDF whose text is only whitespace fail.
            Assert.NotEqual("", TextePdf(fichier).Trim)
        Next
    End Sub
End Class
