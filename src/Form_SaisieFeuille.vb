Imports System.Security.Cryptography.X509Certificates
Imports System.Windows
Imports System.IO.Compression
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel
Imports System.Net.Mail
Imports PdfSharp.Pdf
Imports PdfSharp
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports Newtonsoft.Json.Linq
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'Déclaration des variables et tableaux
#Region "Declaration des variables et tableaux"

    '============ Variables Propres à certaines compètions officielles =================
    Public NBJOUEURS As Integer = 14
    Public NBOFFICIELS As Integer = 6
    Public NBMEDECINS As Integer = 2
    Dim Maj_Score_Auto As Boolean = False
    Dim FichierFDME_OK As Boolean = False
    Dim Force_deverrouillage As Boolean = False
    Dim memoLicAff As Integer = 0

    Dim VerrouilleMaj As Boolean = False
    Public Color_saisie As System.Drawing.Color = System.Drawing.Color.LightGoldenrodYellow     'Couleur de fond des cellules de saisie
    Public Color_verrou As System.Drawing.Color = System.Drawing.Color.LightCyan                'Couleur de fond des cellules de saisie actives AVANT verouillage

    Public Nom_Vis As String = "Club Visiteur"
    Public Nom_Rec As String = "Club Recevant"
    Public Nom_Arb1 As String = "Juge Arbitre 1"
    Public Nom_Arb2 As String = "Juge Arbitre 2"
    Public Nom_Delegue As String = "Juge Délégué"
    Public Nom_Obs As String = "Juge Accompagnateur"
    Public Nom_Accomp As String = "Juge Accompagnateur"
    Public Nom_Accomp_EA As String = "Juge Accompagnateur Ecole Arbitrage Certifié"
    Public Nom_DelOff As String = "Délégué Officiel"
    Public Nom_RespSalle As String = "Responsable Salle"

    Public Verrou_Feuille As Boolean = False
    Dim Arb_TS As Integer = 0     '0=Individuel (Pas de Tables séparées), 1=PCB/DCB via TableSep sur ordinateur des Arbitres, 2 = PCB via TableSep sur PC de la Sono
    ''' <summary>
    ''' Bounds (0, 0) give a 1 x 1 array holding one colour, not an empty one.
    ''' </summary>
    Dim Memo_coulcolfocus(,) As System.Drawing.Color = New System.Drawing.Color(0, 0) {}
    ''' <summary>
    ''' Starts as a zero-length array rather than Nothing, so its length can be read before anything
    ''' is stored.
    ''' </summary>
    Dim MemoNum() As String = {}

    Public TableOpen As Boolean = False

#End Region

    Public Sub New()
        InitializeComponent()
        ' Mono gives a form created disabled no keyboard focus under a window manager: enabled before its window exists
        Me.Enabled = True
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose call. On the finalizer
            ' path, disposing is False and they are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
