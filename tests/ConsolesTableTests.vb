Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Les consoles de table ouvertes depuis la feuille : actions sur les boutons
''' des joueurs, fichier de table, relecture et import dans la feuille.
''' </summary>
<Collection("Programme")>
Public Class ConsolesTableTests
    Private ReadOnly Demarre As ProgrammeDemarre

    ''' <summary>
    ''' xUnit passes in the fixture shared by the "Programme" collection, so every test here runs
    ''' against the one program it starts.
    ''' </summary>
    Public Sub New(demarre As ProgrammeDemarre)
        Me.Demarre = demarre
    End Sub

    ' RVMBAAG (80106, Valmont - Brenneville, joué) et DBFHAAB (80201, beach, joué)
    Private Const CON_HAND As Integer = 80106
    Private Const CON_BEACH As Integer = 80201
    ' AVMBAAB (80301, match amical Valmont - Lorcy du jour) : sa console envoie la vue en direct
    Private Const CON_AMICAL As Integer = 80301

    ''' <summary>La feuille ouverte comme Form_SelectionFeuille.ButtonSaisie_Click l'ouvre.</summary>
    Private Shared Function OuvreFeuille(idconc As Integer) As Object
        ' The second argument is passed as True; the result can be Nothing when no sheet has been
        ' made yet for this match. That case is handled below.
        Dim feuil As selrivan.feuille = Data.listefeuille.chercheID(idconc, True)
        ' The variable is left untyped so the same late-bound code can set FeuilleEdite and call
        ' Show on either the handball form or the beach form.
        Dim Formfeu
        ' VB's If(…) evaluates only the branch it picks. When no sheet exists, the competition
        ' type of the match decides beach or not, and feuil.EstBeach is never read on Nothing.
        If If(IsNothing(feuil), Data.listeRencontre.chercheID(idconc).champ.COMP_TYPE_ID = CONST_TYPE_BEACH, feuil.EstBeach) Then
            Formfeu = New Form_SaisieBeach()
        Else
            Formfeu = New Form_SaisieFeuille()
        End If
        Formfeu.FeuilleEdite = feuil
        ' With no stored sheet, a new one is built for the match id, and its conclusion is
        ' initialised so the menus that open a console have a match code to use.
        If IsNothing(Formfeu.FeuilleEdite) Then
            Formfeu.FeuilleEdite = New selrivan.feuille(idconc)
            Formfeu.FeuilleEdite.InitConc(Formfeu.FeuilleEdite.conclusion)
        End If
        Formfeu.Visible = False
        ' Showing the form runs its load, so its menus and buttons are ready for PerformClick.
        Formfeu.Show()
        Return Formfeu
    End Function

    Private Shared Function Console(coderenc As String) As Form
        ' A console form is named after the match code. Disposed forms are skipped so a closed
        ' console is not returned. The result is Nothing when none is open.
        Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = coderenc AndAlso Not f.IsDisposed)
    End Function

    Private Shared Function FichierTable(coderenc As String) As String
        ' The table file is the match code with the .tfdme extension, in the Tables folder under
        ' the sheets folder.
        Return CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme"
    End Function

    ''' <summary>Un clic de souris sur le bouton d'un joueur (il ne prend pas le focus : pas de PerformClick).</summary>
    Private Shared Sub Clic(b As ButtonFeuille)
        ' OnClick is protected, so it is called through reflection. This raises Click on the
        ' player button just as a mouse click would, with no focus change.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(b, {EventArgs.Empty})
    End Sub

    ''' <summary>Un clic droit sur une ligne de la grille des actions, tel que Mono le donne (CellMouseDown, sans RowContextMenuStripNeeded).</summary>
    Private Shared Sub ClicDroit(grille As DataGridView, ligne As Integer)
        ' The event targets column 1 of the given row, at point (5, 5), with the right button and
        ' one click.
        GetType(DataGridView).GetMethod("OnCellMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grille, {New DataGridViewCellMouseEventArgs(1, ligne, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))})
    End Sub

    Private Shared Function Joueurs(table As TableLayoutPanel) As List(Of ButtonFeuille)
        ' Only buttons whose name starts with "J" count as players. They are sorted by shirt
        ' number, so index 0 is always the lowest number in that table.
        Return table.Controls.OfType(Of ButtonFeuille).Where(Function(b) b.Name.StartsWith("J")).OrderBy(Function(b) b.Joueur.numero).ToList()
    End Function

    Private Shared Function Table(coderenc As String) As String
        ' The trimmed file text is decrypted with DecrypteKey. The tests then look for XML tags
        ' such as CODE_ACTION in the result.
        Return New Cryptage.Clef().DecrypteKey(File.ReadAllText(FichierTable(coderenc)).Trim)
    End Function

    ''' <summary>Le fichier de table et ses archives (.sve_nnn), ici et sur les clefs USB (dossiers sous /media).</summary>
    Private Shared Sub Efface(coderenc As String)
        ' The folders are the local Tables folder and, when /media exists, the Tables folder under
        ' CONST_NOMREPFEUILLES in each of its subfolders.
        Dim dossiers As New List(Of String) From {CONST_REPFEUILLES & "Tables/"}
        If Directory.Exists("/media") Then dossiers.AddRange(Directory.GetDirectories("/media").Select(Function(c) Path.Combine(c, CONST_NOMREPFEUILLES, "Tables")))
        ' Folders that do not exist are skipped, so a missing USB key causes no exception.
        For Each dossier As String In dossiers.Where(Function(d) Directory.Exists(d))
            ' The pattern matches the code followed by any extension, so it removes both the
            ' .tfdme file and every .sve_nnn archive.
            For Each fichier As String In Directory.GetFiles(dossier, coderenc & ".*")
                File.Delete(fichier)
            Next
        Next
    End Sub

    <Fact>
    Public Sub LaConsoleEnregistreRelitEtLaFeuilleImporte()
        Programme.Executer(Sub()
                               Dim feuille As Form_SaisieFeuille = OuvreFeuille(CON_HAND)
                               Dim code As String = feuille.FeuilleEdite.conclusion.coderenc
                               ' Leftover table files from an earlier run are removed first, so
                               ' the console starts empty and does not replay old actions.
                               Efface(code)
                               Try
                                   ' This menu opens the console. The next asserts check that it
                                   ' is found by the match code and that its table file is written
                                   ' at once.
                                   feuille.ToolStripMenuItem1.PerformClick()
                                   Dim FT As Form_FeuilleTable = Console(code)
                                   Assert.NotNull(FT)
                                   Assert.True(File.Exists(FichierTable(code)))
                                   ' The lowest-numbered home player is used. His number, goals
                                   ' and the home score are kept to compare after reopening and
                                   ' after the import.
                                   Dim j As ButtonFeuille = Joueurs(FT.TableRec)(0)
                                   Dim numero As Integer = j.Joueur.numero
                                   Dim buts As Integer = j.Joueur.buts
                                   Dim score As String = FT.TextScoreRec.Text
                                   ' le chrono passe la fin de la première période : le but et les 2 minutes tombent dans la seconde
                                   FT.FeuilleTable.DataReel.TempsMatch = FT.FeuilleTable.conclusion.champ.Param.Duree_periode * 60 - 1
                                   ' Each IntervalleTempo call is one chrono tick. For example,
                                   ' with 30-minute periods TempsMatch starts at 1799, and the two
                                   ' ticks take it past 1800 into period 2, which the check on
                                   ' LabPeriode confirms after reopening.
                                   Appelle(FT, "IntervalleTempo")
                                   Appelle(FT, "IntervalleTempo")
                                   ' Each action needs the player selected again, so the button is
                                   ' clicked before both the goal and the 2-minute suspension.
                                   Clic(j)
                                   FT.ButtonBut.PerformClick()
                                   Clic(j)
                                   FT.Button2mn.PerformClick()
                                   ' The score box holds text, so the expected value is the old
                                   ' score plus one, turned back into a string.
                                   Assert.Equal(CStr(CInt(score) + 1), FT.TextScoreRec.Text)
                                   Assert.True(j.mn1.Visible)
                                   ' The decrypted table already holds a CODE_ACTION 2 entry
                                   ' before the console closes. This shows the file is written as
                                   ' actions are made.
                                   Assert.Contains("<CODE_ACTION>2</CODE_ACTION>", Table(code))
                                   FT.Close()

                                   ' Reopening from the sheet rebuilds the console from the table
                                   ' file. The score, the player's first suspension marker and the
                                   ' period must all come back.
                                   feuille.ToolStripMenuItem1.PerformClick()
                                   FT = Console(code)
                                   Assert.Equal(CStr(CInt(score) + 1), FT.TextScoreRec.Text)
                                   Assert.True(Joueurs(FT.TableRec).First(Function(b) b.Joueur.numero = numero).mn1.Visible)
                                   Assert.Equal("Per: 2", FT.LabPeriode.Text)
                                   FT.Close()

                                   ' la feuille téléchargée d'un match joué est verrouillée ; celle qu'on remplit ne l'est pas
                                   feuille.Verrou_Feuille = False
                                   ' The import copies the table's actions into the sheet's home
                                   ' players and period scores.
                                   feuille.Button_ImportTable.PerformClick()
                                   ' listeJou can hold Nothing entries, so they are filtered out
                                   ' before matching on the number.
                                   Dim importe As selrivan.jou = feuille.FeuilleEdite.joueurs_rec.listeJou.First(Function(x) x IsNot Nothing AndAlso x.numero = numero)
                                   Assert.Equal(buts + 1, importe.buts)
                                   Assert.Equal(1, importe.nb_2mn)
                                   ' The first-period score stays at the score from before the
                                   ' goal, because the goal was made after the chrono had passed
                                   ' into period 2.
                                   Assert.Equal(CInt(score), feuille.FeuilleEdite.sc_per_rec(0))
                               Finally
                                   ' The console may still be open if an assertion failed before
                                   ' Close, so it is closed here before the sheet is disposed.
                                   If Console(code) IsNot Nothing Then Console(code).Close()
                                   feuille.Dispose() ' sans la fermer : sa fermeture l'enregistre et demande la clef USB
                                   ' The table file and its archives are removed again, so the
                                   ' next test starts without them.
                                   Efface(code)
                               End Try
                           End Sub)
    End Sub

    Private Shared Sub Appelle(cible As Object, methode As String, ParamArray args() As Object)
        ' The method is looked up by name, public or not. If the name is missing, GetMethod gives
        ' Nothing and the call fails. If the name is overloaded, GetMethod throws
        ' AmbiguousMatchException.
        cible.GetType.GetMethod(methode, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(cible, args)
    End Sub

    <Fact>
    Public Sub LaConsoleTpsMatchCompteLeTempsDeJeuDuJoueurEntre()
        Programme.Executer(Sub()
                               Dim feuille As Form_SaisieFeuille = OuvreFeuille(CON_HAND)
                               Dim code As String = feuille.FeuilleEdite.conclusion.coderenc
                               Efface(code)
                               Try
                                   ' This menu opens the other console (Form_FeuilleTable2), which
                                   ' has a bench table as well as the field table.
                                   feuille.ToolStripMenuItem2.PerformClick()
                                   Dim FT As Form_FeuilleTable2 = Console(code)
                                   ' The first bench player not yet on the field is the one moved
                                   ' onto it. His starting playing time is kept in tps.
                                   Dim j As ButtonFeuille = Joueurs(FT.TableBancRec).First(Function(b) Not b.Joueur.EnJeu)
                                   Dim numero As Integer = j.Joueur.numero
                                   Dim tps As Integer = j.Joueur.TpsJeu
                                   ' glissé du banc sur le terrain
                                   GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(j, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                                   GetType(Control).GetMethod("OnMouseHover", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(FT.TableRec, {EventArgs.Empty})
                                   Dim entre As ButtonFeuille = Joueurs(FT.TableRec).First(Function(b) b.Joueur.numero = numero)
                                   Assert.True(entre.Joueur.EnJeu)
                                   ' Another player still on the bench is kept to check that his
                                   ' time does not move. When the bench is empty, the check is
                                   ' skipped.
                                   Dim banc As ButtonFeuille = Joueurs(FT.TableBancRec).FirstOrDefault(Function(b) Not b.Joueur.EnJeu)
                                   Dim tpsBanc As Integer = If(banc Is Nothing, 0, banc.Joueur.TpsJeu)
                                   ' The chrono is started so the ticks count playing time. The
                                   ' second click at the end stops it before the console closes.
                                   FT.ButtonStart.PerformClick()
                                   ' deux secondes du chrono
                                   Appelle(FT, "IntervalleTempo")
                                   Appelle(FT, "IntervalleTempo")
                                   ' Two ticks add exactly two seconds, and only to the player on
                                   ' the field.
                                   Assert.Equal(tps + 2, entre.Joueur.TpsJeu)
                                   If banc IsNot Nothing Then Assert.Equal(tpsBanc, banc.Joueur.TpsJeu)
                                   FT.ButtonStart.PerformClick()
                                   FT.Close()

                                   feuille.ToolStripMenuItem2.PerformClick()
                                   FT = Console(code)
                                   ' After reopening, the player is still in the field table, so
                                   ' his move was saved to the table file.
                                   Assert.Contains(Joueurs(FT.TableRec), Function(b) b.Joueur.numero = numero)
                                   FT.Close()

                                   ' importé dans la feuille, son PDF complet donne le temps de jeu
                                   feuille.Verrou_Feuille = False
                                   feuille.Button_ImportTable.PerformClick()
                                   ' The full PDF is written in the test folder and read back as
                                   ' text. The playing time is shown as mm:ss. For example, a tps
                                   ' of 58 becomes 60 seconds, printed as "01:00".
                                   Dim pdf As String = Path.Combine(Programme.Dossier, code & "_complet.pdf")
                                   feuille.FeuilleEdite.GenerePdf(pdf, True)
                                   Dim texte As String = FeuillesTests.TextePdf(pdf)
                                   Assert.Contains("Tps Jeu", texte)
                                   Assert.Contains(TimeSpan.FromSeconds(tps + 2).ToString("mm\:ss"), texte)
                               Finally
                                   If Console(code) IsNot Nothing Then Console(code).Close()
                                   feuille.Dispose()
                                   Efface(code)
                               End Try
                           End Sub)
    End Sub

    <Fact>
    Public Sub LaConsoleBeachCompteLeButDoubleEtLaFeuilleLImporte()
        Programme.Executer(Sub()
                               Dim feuille As Form_SaisieBeach = OuvreFeuille(CON_BEACH)
                               Dim code As String = feuille.FeuilleEdite.conclusion.coderenc
                               Efface(code)
                               Try
                                   feuille.ToolStripMenuItem1.PerformClick()
                                   ' The beach console has ButtonBut2 for a goal worth two points,
                                   ' recorded as CODE_ACTION 21 in the table.
                                   Dim FT As Form_FeuilleTableBeach = Console(code)
                                   Dim j As ButtonFeuille = Joueurs(FT.TableRec)(0)
                                   Dim numero As Integer = j.Joueur.numero
                                   Dim buts As Integer = j.Joueur.buts
                                   Dim score As Integer = CInt(FT.TextScoreRec.Text)
                                   Clic(j)
                                   FT.ButtonBut2.PerformClick()
                                   Assert.Equal(score + 2, CInt(FT.TextScoreRec.Text))
                                   Assert.Contains("<CODE_ACTION>21</CODE_ACTION>", Table(code))
                                   ' fin du premier set à la dernière seconde, puis un but dans le second
                                   FT.FeuilleTable.DataReel.TempsMatch = FT.FeuilleTable.conclusion.champ.Param.Duree_periode * 60 - 1
                                   GetType(Form_FeuilleTableBeach).GetMethod("IntervalleTempo", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(FT, Nothing)
                                   Clic(j)
                                   FT.ButtonBut.PerformClick()
                                   FT.Close()

                                   feuille.ToolStripMenuItem1.PerformClick()
                                   FT = Console(code)
                                   ' After reopening, the score is three above the start: two from
                                   ' the double goal and one from the second-set goal.
                                   Assert.Equal(score + 3, CInt(FT.TextScoreRec.Text))
                                   FT.Close()

                                   feuille.Verrou_Feuille = False
                                   feuille.Button_ImportTable.PerformClick()
                                   Dim importe As selrivan.jou = feuille.FeuilleEdite.joueurs_rec.listeJou.First(Function(x) x IsNot Nothing AndAlso x.numero = numero)
                                   ' After the import, the player's goals go up by one, and buts2
                                   ' holds the one goal of the second set.
                                   Assert.Equal(buts + 1, importe.buts)
                                   ' le but du second set compte dans le second set du joueur, et la feuille en refait ses sets
                                   Assert.Equal(1, importe.buts2)
                                   ' The second-set score that the sheet shows in Label_P2_Rec
                                   ' must match the period score it rebuilt from the import.
                                   Assert.Equal(feuille.Label_P2_Rec.Text, CStr(feuille.FeuilleEdite.sc_per_rec(1)))
                               Finally
                                   If Console(code) IsNot Nothing Then Console(code).Close()
                                   feuille.Dispose()
                                   Efface(code)
                               End Try
                           End Sub)
    End Sub

    ''' <summary>Les actions gardées par le stand-in (une ligne par action), attendues au plus 10 s (les envois sont asynchrones).</summary>
    Private Shared Function VueEnDirect(coderenc As String, condition As Func(Of String(), Boolean)) As String()
        ' The live view keeps one JSON line per action in this file, named after the match code.
        Dim fichier As String = "/tmp/federation/etat/viewlive/" & coderenc & ".actions.jsonl"
        ' The array starts empty, so the condition is tested on no lines while the file does not
        ' exist yet.
        Dim lignes As String() = {}
        ' The loop polls 100 times with 100 ms between tries, for about 10 s in all. If the
        ' condition never holds, the last lines read are returned, and the caller's assertion then
        ' fails on them.
        For i As Integer = 1 To 100
            If File.Exists(fichier) Then lignes = File.ReadAllLines(fichier)
            If condition(lignes) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return lignes
    End Function

    ''' <summary>Match amical : la console envoie ses actions à la vue en direct ; le remplacement et l'annulation suivent.</summary>
    <Fact>
    Public Sub LaConsoleDuMatchAmicalTientLaVueEnDirectAJour()
        ' These variables are declared outside the lambdas because several Programme.Executer
        ' calls and the Finally block share them.
        Dim feuille As Form_SaisieFeuille = Nothing
        Dim FT As Form_FeuilleTable = Nothing
        Dim code As String = Nothing
        Dim noms As String() = Nothing
        Try
            Programme.Executer(Sub()
                                   feuille = OuvreFeuille(CON_AMICAL)
                                   code = feuille.FeuilleEdite.conclusion.coderenc
                                   Efface(code)
                                   ' Old action lines for this match are deleted, so polling
                                   ' cannot succeed on lines from an earlier run.
                                   File.Delete("/tmp/federation/etat/viewlive/" & code & ".actions.jsonl")
                                   ' Non-null licensees 1 and 2 (index 0 is skipped) go into home
                                   ' rows 1 and 2 with numbers 5 and 6. This needs at least three
                                   ' licensees.
                                   Dim lics = feuille.Licencie_rec.listeLic.Where(Function(l) l IsNot Nothing).ToList()
                                   For i As Integer = 1 To 2
                                       ' Lic_selected is called by reflection with the row's name
                                       ' control and the chosen licensee, the same way a pick from
                                       ' the list fills the row.
                                       Appelle(feuille, "Lic_selected", feuille.Controls.Find("R_" & i & "_nom", True)(0), New SelectLicArgs(lics(i)))
                                       feuille.Controls.Find("R_" & i & "_num", True)(0).Text = CStr(i + 4)
                                   Next
                                   feuille.ToolStripMenuItem1.PerformClick()
                                   FT = Console(code)
                                   ' The button names are kept because each JSON line names the
                                   ' player through its TypeJoueur field.
                                   noms = Joueurs(FT.TableRec).Select(Function(b) b.Name).ToArray()
                                   Clic(Joueurs(FT.TableRec)(0))
                                   FT.ButtonBut.PerformClick()
                               End Sub)
            ' The trailing comma makes "Code_Action":4 match only the code 4, and not codes such
            ' as 40 or 41.
            Dim but = Function(l As String) l.Contains("""Code_Action"":4,")
            ' Once a goal line appears, at least one goal line must name the first player, who
            ' scored it.
            Assert.Contains(VueEnDirect(code, Function(ls) ls.Any(but)), Function(l) but(l) AndAlso l.Contains("""TypeJoueur"":""" & noms(0) & """"))
            ' Besides the action lines, a .json view file for the match must exist.
            Assert.True(File.Exists("/tmp/federation/etat/viewlive/" & code & ".json"))

            ' remplacement : le but passe au second joueur (menu de la grille, puis clic sur le joueur)
            Programme.Executer(Sub()
                                   ' The replacement takes three steps: right-click the goal's
                                   ' row, choose Replace from the grid menu, then click the new
                                   ' player.
                                   ClicDroit(FT.DataGridViewActions, 0)
                                   FT.RemplacementJoueur.PerformClick()
                                   Clic(Joueurs(FT.TableRec)(1))
                               End Sub)
            Dim remplace = Function(l As String) but(l) AndAlso l.Contains("""TypeJoueur"":""" & noms(1) & """")
            ' Exactly one goal line names the second player, so the replacement did not add a
            ' second goal for him.
            Assert.Single(VueEnDirect(code, Function(ls) ls.Any(remplace)), Function(l) remplace(l))

            ' annulation : le but est marqué supprimé, l'action d'annulation s'ajoute
            Programme.Executer(Sub() FT.ButtonAnnul.PerformClick())
            ' The poll waits for both the cancel action (code -4) and the replaced goal line
            ' marked "Supp":true, because they may arrive separately.
            Dim lignes = VueEnDirect(code, Function(ls) ls.Any(Function(l) l.Contains("""Code_Action"":-4,")) AndAlso ls.Any(Function(l) remplace(l) AndAlso l.Contains("""Supp"":true")))
            Assert.Contains(lignes, Function(l) remplace(l) AndAlso l.Contains("""Supp"":true"))
            Assert.Contains(lignes, Function(l) l.Contains("""Code_Action"":-4,"))
        Finally
            Programme.Executer(Sub()
                                   ' Each cleanup step checks for Nothing, because the first
                                   ' Executer may have failed before the sheet, the code or the
                                   ' console existed.
                                   If code IsNot Nothing AndAlso Console(code) IsNot Nothing Then Console(code).Close()
                                   If feuille IsNot Nothing Then feuille.Dispose()
                                   If code IsNot Nothing Then Efface(code)
                               End Sub)
        End Try
    End Sub

    ''' <summary>La troisième exclusion disqualifie (bouton inactif) ; Annul. défait la dernière action ; le menu de la grille annule l'action cliquée, et un remplacement ensuite laisse le chrono où il était.</summary>
    <Fact>
    Public Sub LaTroisiemeExclusionDisqualifieEtAnnulDefaitLaDerniereAction()
        Programme.Executer(Sub()
                               Dim feuille As Form_SaisieFeuille = OuvreFeuille(CON_HAND)
                               Dim code As String = feuille.FeuilleEdite.conclusion.coderenc
                               Efface(code)
                               Try
                                   feuille.ToolStripMenuItem1.PerformClick()
                                   Dim FT As Form_FeuilleTable = Console(code)
                                   ' The second visiting player receives three 2-minute
                                   ' suspensions in a row. His button must be enabled before each
                                   ' one.
                                   Dim j As ButtonFeuille = Joueurs(FT.TableVis)(1)
                                   For i As Integer = 1 To 3
                                       Assert.True(j.Enabled)
                                       Clic(j)
                                       FT.Button2mn.PerformClick()
                                   Next
                                   ' After the third suspension, the third marker shows and the
                                   ' button is disabled, so no further action can be given to him.
                                   Assert.True(j.mn3.Visible)
                                   Assert.False(j.Enabled)
                                   ' Annul undoes only the last action: the third suspension goes
                                   ' and the player can act again.
                                   FT.ButtonAnnul.PerformClick()
                                   Assert.False(j.mn3.Visible)
                                   Assert.True(j.Enabled)

                                   ' A goal followed by Annul must leave both the visitors' score
                                   ' and the player's goal count as they were.
                                   Dim score As String = FT.TextScoreVis.Text
                                   Dim buts As Integer = j.Joueur.buts
                                   Clic(j)
                                   FT.ButtonBut.PerformClick()
                                   FT.ButtonAnnul.PerformClick()
                                   Assert.Equal(score, FT.TextScoreVis.Text)
                                   Assert.Equal(buts, j.Joueur.buts)

                                   ' le menu de la grille annule le but de 7m plus ancien (ligne 1), pas le but plus récent (ligne 0), dont le score est recalculé
                                   Dim ancien As ButtonFeuille = Joueurs(FT.TableRec)(1)
                                   Dim recent As ButtonFeuille = Joueurs(FT.TableRec)(2)
                                   Dim butsRec As Integer() = {ancien.Joueur.buts, recent.Joueur.buts}
                                   Dim scoreRec As Integer = CInt(FT.TextScoreRec.Text)
                                   ' TempsMatch is set before each action to date them: the 7m
                                   ' goal at 4 s, the goal at 19 s. In the grid, the newer goal is
                                   ' row 0 and the older one is row 1.
                                   FT.FeuilleTable.DataReel.TempsMatch = 4
                                   Clic(ancien)
                                   FT.Button7m.PerformClick()
                                   FT.FeuilleTable.DataReel.TempsMatch = 19
                                   Clic(recent)
                                   FT.ButtonBut.PerformClick()
                                   ClicDroit(FT.DataGridViewActions, 1)
                                   FT.AnnulationAction.PerformClick()
                                   Assert.Equal(butsRec(0), ancien.Joueur.buts)
                                   Assert.Equal(butsRec(1) + 1, recent.Joueur.buts)
                                   Assert.Equal(scoreRec + 1, CInt(FT.TextScoreRec.Text))
                                   ' In the actions table, the remaining goal's ScoreR is
                                   ' recomputed as one above the start. It would be two above if
                                   ' the cancelled 7m goal still counted.
                                   Assert.Equal(scoreRec + 1, CInt(FT.DataSetAction.Tables(0).Select("CodeAction = 4 AND TypeJoueur = '" & recent.Name & "'")(0)("ScoreR")))
                                   ' le remplacement rejoue les actions : l'annulation (faite à 00:04) ne ramène pas le chrono arrêté à 00:19
                                   ClicDroit(FT.DataGridViewActions, 0)
                                   FT.RemplacementJoueur.PerformClick()
                                   Clic(ancien)
                                   ' After the replacement replays the actions, TempsMatch stays
                                   ' at 19 and does not go back to 4.
                                   Assert.Equal(19, FT.FeuilleTable.DataReel.TempsMatch)
                                   FT.Close()
                               Finally
                                   If Console(code) IsNot Nothing Then Console(code).Close()
                                   feuille.Dispose()
                                   Efface(code)
                               End Try
                           End Sub)
    End Sub
End Class
