Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Les consoles de table (issues 10 et 11) ouvertes depuis la feuille : actions sur les boutons
''' des joueurs, fichier de table, relecture et import dans la feuille.
''' </summary>
<Collection("Programme")>
Public Class ConsolesTableTests
    Private ReadOnly Demarre As ProgrammeDemarre

    Public Sub New(demarre As ProgrammeDemarre)
        Me.Demarre = demarre
    End Sub

    ' RVMBAAG (80106, Valmont - Brenneville, joué) et DBFHAAB (80201, beach, joué)
    Private Const CON_HAND As Integer = 80106
    Private Const CON_BEACH As Integer = 80201

    ''' <summary>La feuille ouverte comme Form_SelectionFeuille.ButtonSaisie_Click l'ouvre.</summary>
    Private Shared Function OuvreFeuille(idconc As Integer) As Object
        Dim feuil As selrivan.feuille = Data.listefeuille.chercheID(idconc, True)
        Dim Formfeu
        If If(IsNothing(feuil), Data.listeRencontre.chercheID(idconc).champ.COMP_TYPE_ID = CONST_TYPE_BEACH, feuil.EstBeach) Then
            Formfeu = New Form_SaisieBeach()
        Else
            Formfeu = New Form_SaisieFeuille()
        End If
        Formfeu.FeuilleEdite = feuil
        If IsNothing(Formfeu.FeuilleEdite) Then
            Formfeu.FeuilleEdite = New selrivan.feuille(idconc)
            Formfeu.FeuilleEdite.InitConc(Formfeu.FeuilleEdite.conclusion)
        End If
        Formfeu.Visible = False
        Formfeu.Show()
        Return Formfeu
    End Function

    Private Shared Function Console(coderenc As String) As Form
        Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = coderenc AndAlso Not f.IsDisposed)
    End Function

    Private Shared Function FichierTable(coderenc As String) As String
        Return CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme"
    End Function

    ''' <summary>Un clic de souris sur le bouton d'un joueur (il ne prend pas le focus : pas de PerformClick).</summary>
    Private Shared Sub Clic(b As ButtonFeuille)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(b, {EventArgs.Empty})
    End Sub

    Private Shared Function Joueurs(table As TableLayoutPanel) As List(Of ButtonFeuille)
        Return table.Controls.OfType(Of ButtonFeuille).Where(Function(b) b.Name.StartsWith("J")).OrderBy(Function(b) b.Joueur.numero).ToList()
    End Function

    Private Shared Function Table(coderenc As String) As String
        Return New Cryptage.Clef().DecrypteKey(File.ReadAllText(FichierTable(coderenc)).Trim)
    End Function

    Private Shared Sub Efface(coderenc As String)
        If File.Exists(FichierTable(coderenc)) Then File.Delete(FichierTable(coderenc))
        ' la copie que la console écrit sur une clef USB (dossiers sous /media) serait relue la première
        For Each clef As String In If(Directory.Exists("/media"), Directory.GetDirectories("/media"), {})
            Dim copie As String = Path.Combine(clef, CONST_NOMREPFEUILLES, "Tables", coderenc & ".tfdme")
            If File.Exists(copie) Then File.Delete(copie)
        Next
    End Sub

    <Fact>
    Public Sub LaConsoleEnregistreRelitEtLaFeuilleImporte()
        Programme.Executer(Sub()
                               Dim feuille As Form_SaisieFeuille = OuvreFeuille(CON_HAND)
                               Dim code As String = feuille.FeuilleEdite.conclusion.coderenc
                               Efface(code)
                               Try
                                   feuille.ToolStripMenuItem1.PerformClick()
                                   Dim FT As Form_FeuilleTable = Console(code)
                                   Assert.NotNull(FT)
                                   Assert.True(File.Exists(FichierTable(code)))
                                   Dim j As ButtonFeuille = Joueurs(FT.TableRec)(0)
                                   Dim numero As Integer = j.Joueur.numero
                                   Dim buts As Integer = j.Joueur.buts
                                   Dim score As String = FT.TextScoreRec.Text
                                   Clic(j)
                                   FT.ButtonBut.PerformClick()
                                   Clic(j)
                                   FT.Button2mn.PerformClick()
                                   Assert.Equal(CStr(CInt(score) + 1), FT.TextScoreRec.Text)
                                   Assert.True(j.mn1.Visible)
                                   Assert.Contains("<CODE_ACTION>2</CODE_ACTION>", Table(code))
                                   FT.Close()

                                   feuille.ToolStripMenuItem1.PerformClick()
                                   FT = Console(code)
                                   Assert.Equal(CStr(CInt(score) + 1), FT.TextScoreRec.Text)
                                   Assert.True(Joueurs(FT.TableRec).First(Function(b) b.Joueur.numero = numero).mn1.Visible)
                                   FT.Close()

                                   ' la feuille téléchargée d'un match joué est verrouillée ; celle qu'on remplit ne l'est pas
                                   feuille.Verrou_Feuille = False
                                   feuille.Button_ImportTable.PerformClick()
                                   Dim importe As selrivan.jou = feuille.FeuilleEdite.joueurs_rec.listeJou.First(Function(x) x IsNot Nothing AndAlso x.numero = numero)
                                   Assert.Equal(buts + 1, importe.buts)
                                   Assert.Equal(1, importe.nb_2mn)
                               Finally
                                   If Console(code) IsNot Nothing Then Console(code).Close()
                                   feuille.Dispose() ' sans la fermer : sa fermeture l'enregistre et demande la clef USB
                                   Efface(code)
                               End Try
                           End Sub)
    End Sub
End Class
