Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Diagnostics.Eventing
Imports Newtonsoft.Json
Imports Renci.SshNet
Imports VB = Microsoft.VisualBasic

Partial Public Class Form_SaisieBeach

    Public NBJOUEURS As Integer = 14
    Public NBOFFICIELS As Integer = 6
    Public NBMEDECINS As Integer = 2
    Dim Maj_Score_Auto As Boolean = False 'Activation de la mise à jour automatique du score (différent de CB_CalcScore_Click car pas de verification de la fonction Maj_Auto_Score dans CB_CalcScore_Click)
    Dim FichierFDME_OK As Boolean = False
    Dim Force_deverrouillage As Boolean = False
    Dim memoLicAff As Integer = 0
    Dim VerrouilleMaj As Boolean = False

    Public Color_saisie As Color = Color.LightGoldenrodYellow
    Public Color_verrou As Color = Color.LightCyan 'mémorisation des couleurs de base des cellules
    Public Nom_Vis As String = "Club Visiteur"
    Public Nom_Rec As String = "Club Recevant"
    Public Nom_Arb1 As String = "Juge Arbitre 1"
    Public Nom_Arb2 As String = "Juge Arbitre 2"
    Public Nom_Delegue As String = "Juge Délégué"
    Public Nom_Obs As String = "Juge Superviseur"
    Public Nom_Accomp As String = "Juge Accompagnateur"
    Public Nom_Accomp_EA As String = "Juge Accompagnateur Ecole Arbitrage Certifié"
    Public Nom_DelOff As String = "Délégué Officiel"
    Public Nom_RespSalle As String = "Responsable Salle"


    Public Verrou_Feuille As Boolean = False

    Dim Arb_TS As Integer = 0 'Verifier si arbitre 1 remplacée par arbitre 2 pour remplir les données aux bons endroits de la feuille de match

    ''' <summary>
    ''' Only element (0, 0) exists at first; storing colours for more cells needs a ReDim, or the
    ''' index throws IndexOutOfRangeException.
    ''' </summary>
    Dim Memo_coulcolfocus(0, 0) As Color 'Memoriser la couleur de fond (autre que couleur master) avant modification lors du focus

    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so Length is 0 and loops over it run zero
    ''' times before any file has been sent.
    ''' </summary>
    Dim MemoNum() As String = {} 'memoriser id match dernier envoi fichier FDME
    Public TableOpen As Boolean = False 'Existence du fichier tablyxp

    ''' <summary>
    ''' InitializeComponent must run first; the controls do not exist until it has created them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
