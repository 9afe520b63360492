Imports System.IO.Compression
Imports System.Text.RegularExpressions

''' <summary>Export of a ready sheet to the federation by SFTP, its score, and the archive search.</summary>
<Collection("Programme")>
Public Class ExportTests
    Private Const ETAT As String = "/tmp/federation/etat"
    Private Const CODE As String = "RVMBAAG"

    ''' <summary>
    ''' The constructor takes the collection's fixture only so that the program is started, and
    ''' keeps nothing from it.
    ''' </summary>
    Public Sub New(demarre As ProgrammeDemarre)
    End Sub

    <Fact>
    Public Sub UneFeuillePreteEstExporteeSonScoreRemonteEtLaRechercheLaTrouve()
        ' The counts taken first let the test check only the messages and score lines that it adds
        ' itself.
        Dim debut As Integer = Programme.Messages.Count
        Dim debutScores As Integer = LignesScores()
        Try
            ' This writes a ready sheet for the match into the sheets folder and returns its path.
            ' After sending, that file must be gone.
            Dim fdme As String = Programme.Evaluer(Function() EcritFeuillePrete(80106, CONST_REPFEUILLES))
            Dim pret As Boolean = Programme.Evaluer(Function()
                                                        Dim f As New Form_Export
                                                        f.Show()
                                                        ' The send button is visible only when the export
                                                        ' list holds a sheet. The form may close itself
                                                        ' after sending, hence the IsDisposed check.
                                                        Dim visible As Boolean = f.ButtonEnvoi.Visible
                                                        If visible Then f.ButtonEnvoi.PerformClick()
                                                        If Not f.IsDisposed Then f.Close()
                                                        Return visible
                                                    End Function)
            Assert.True(pret, "feuille absente de la liste d'export : " & MessagesDepuis(debut))
            Assert.True(Not MessagesDepuis(debut).Contains("Erreur DirFichSSH"), MessagesDepuis(debut))

            ' Exactly one file for the match code must arrive in the SFTP import folder. Its name
            ' is the code, the club, twelve digits and .XML.gz.
            Dim envoyes As String() = Directory.GetFiles(ETAT & "/sftp/home/fdmeuser/ImportFDME/fdme", CODE & "_*")
            Assert.Single(envoyes)
            Assert.Matches("^" & CODE & "_VALMONT_\d{12}\.XML\.gz$", Path.GetFileName(envoyes(0)))
            Dim contenu As String
            Using gz As New GZipStream(File.OpenRead(envoyes(0)), CompressionMode.Decompress), lecteur As New StreamReader(gz)
                contenu = lecteur.ReadToEnd()
            End Using
            Assert.Contains("CodeRenc=""" & CODE & """", contenu)
            ' The sent XML must carry a home score of 30 and an away score of 27, with only
            ' whitespace between the two tags.
            Assert.Matches("<SCORE_R>30</SCORE_R>\s*<SCORE_V>27</SCORE_V>", contenu)
            Assert.False(File.Exists(fdme), "la feuille envoyée reste à envoyer")

            ' Sending adds one line to scores.csv: the code, 30, 27 and the club, compared without
            ' case.
            Assert.Equal(debutScores + 1, LignesScores())
            Assert.StartsWith(CODE & ";30;27;valmont", File.ReadAllLines(ETAT & "/scores.csv").Last(), StringComparison.OrdinalIgnoreCase)

            Dim trouves As String() = Programme.Evaluer(Function()
                                                            Dim f As New Form_ChercheFeuille
                                                            f.Show()
                                                            ' The code is typed in lower case, so the archive
                                                            ' search must ignore case to find the sent file.
                                                            f.TextBox_CodeRenc.Text = CODE.ToLower()
                                                            f.ButtonCherche.PerformClick()
                                                            Dim res As String() = f.ListBox_ns235517.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray()
                                                            f.Close()
                                                            Return res
                                                        End Function)
            Assert.Contains(trouves, Function(t) t.Contains(Path.GetFileName(envoyes(0))))
        Finally
            Nettoie()
        End Try
    End Sub

    Private Shared Function LignesScores() As Integer
        ' A missing scores file counts as zero lines.
        If Not File.Exists(ETAT & "/scores.csv") Then Return 0
        Return File.ReadAllLines(ETAT & "/scores.csv").Count(Function(l) l.StartsWith(CODE & ";"))
    End Function

    ''' <summary>Takes out of the stand-in's state what this test put there.</summary>
    Private Shared Sub Nettoie()
        ' Every file for this code under the SFTP tree is deleted, in any subfolder.
        For Each f In Directory.GetFiles(ETAT & "/sftp", CODE & "_*", SearchOption.AllDirectories)
            File.Delete(f)
        Next
        Dim fichier As String = ETAT & "/scores.csv"
        If File.Exists(fichier) Then
            Dim lignes = File.ReadAllLines(fichier).Where(Function(l) Not l.StartsWith(CODE & ";")).ToArray()
            ' When one line or fewer remains after the test's lines are removed, the file is
            ' deleted. Otherwise, the other lines are written back.
            If lignes.Length <= 1 Then File.Delete(fichier) Else File.WriteAllLines(fichier, lignes)
        End If
        Programme.Executer(Sub()
                               ' Local files for this code left in the sheets folder are deleted
                               ' as well.
                               For Each f In Directory.GetFiles(CONST_REPFEUILLES, CODE & "_*")
                                   File.Delete(f)
                               Next
                           End Sub)
    End Sub
End Class
