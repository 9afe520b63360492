Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Runs the program's code on one thread with a message loop, as the program runs it, from a
''' working folder of its own. Its dialogs are answered: each message box is noted and answered
''' with Reponse, the login dialog gets Login and MotDePasse.
''' </summary>
Public NotInheritable Class Programme
    Private Shared fil As Thread
    Private Shared hote As Form
    Public Shared ReadOnly Messages As New List(Of String)
    Public Shared Reponse As DialogResult = DialogResult.Yes
    Public Shared Login As String = "valmont"
    Public Shared MotDePasse As String = "valmont2026"
    Public Shared Dossier As String

    Private Shared ReadOnly Travaux As New Concurrent.ConcurrentQueue(Of System.Action)

    ''' <summary>
    ''' Runs the action on the program's thread and waits for it. The test's thread makes no window
    ''' call: the program's thread takes the action from a queue.
    ''' </summary>
    Public Shared Sub Executer(action As System.Action)
        Demarrer()
        Dim erreur As Exception = Nothing
        Dim fini As New ManualResetEvent(False)
        Travaux.Enqueue(Sub()
                            Try
                                action()
                            Catch ex As Exception
                                erreur = ex
                            End Try
                            fini.Set()
                        End Sub)
        fini.WaitOne()
        If erreur IsNot Nothing Then Throw New Exception(String.Join(" | ", Messages) & vbCrLf & erreur.ToString, erreur)
    End Sub

    Public Shared Function Evaluer(Of T)(fonction As Func(Of T)) As T
        Dim resultat As T
        Executer(Sub() resultat = fonction())
        Return resultat
    End Function

    Private Shared Sub Demarrer()
        If fil IsNot Nothing Then Exit Sub
        Dossier = Path.Combine(Path.GetTempPath(), "fdme-tests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Dossier)
        Environment.CurrentDirectory = Dossier
        Dim pret As New ManualResetEvent(False)
        fil = New Thread(Sub()
                             hote = New Form With {.ShowInTaskbar = False, .Text = "tests"}
                             Dim minuterie As New System.Windows.Forms.Timer With {.Interval = 100}
                             AddHandler minuterie.Tick, AddressOf Repondre
                             minuterie.Start()
                             Dim file As New System.Windows.Forms.Timer With {.Interval = 100}
                             AddHandler file.Tick, Sub()
                                                       Dim travail As System.Action = Nothing
                                                       If Travaux.TryDequeue(travail) Then travail()
                                                   End Sub
                             file.Start()
                             AddHandler hote.Load, Sub() pret.Set()
                             Application.Run(hote)
                         End Sub)
        fil.SetApartmentState(ApartmentState.STA)
        fil.IsBackground = True
        fil.Start()
        pret.WaitOne()
    End Sub

    Private Shared Sub Repondre(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                Dim champ As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                SyncLock Messages
                    Messages.Add(If(champ Is Nothing, f.Text, CStr(champ.GetValue(f))))
                End SyncLock
                f.DialogResult = Reponse
            ElseIf TypeOf f Is Form_Connexion Then
                Dim connexion As Form_Connexion = CType(f, Form_Connexion)
                connexion.TextBox_Login.Text = Login
                connexion.TextBoxPassword.Text = MotDePasse
                connexion.ButtonConnect.PerformClick()
            End If
        Next
    End Sub

    ''' <summary>The first value of a query on the working base.</summary>
    Public Shared Function Valeur(sql As String) As Object
        Return Evaluer(Function()
                           ConnecteBase("")
                           Dim commande As New OleDb.OleDbCommand(sql, connex)
                           Return commande.ExecuteScalar()
                       End Function)
    End Function
End Class

''' <summary>The program started on an empty folder: it asks for the login and downloads the club's data.</summary>
Public Class ProgrammeDemarre
    Public ReadOnly Principale As SaisieFeuilles

    Public Sub New()
        Principale = Programme.Evaluer(Function()
                                           Dim f As SaisieFeuilles = Global.SaisieFeuilleHand.My.MyProject.Forms.SaisieFeuilles
                                           f.Show()
                                           Return f
                                       End Function)
    End Sub
End Class

<CollectionDefinition("Programme")>
Public Class CollectionProgramme
    Implements ICollectionFixture(Of ProgrammeDemarre)
End Class
