Imports System.Windows.Forms.ComboBox

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form

    Friend WithEvents R_1_6m3 As TextBox
    Friend WithEvents R_1_arret3 As TextBox
    Friend WithEvents R_1_buts2 As TextBox
    Friend WithEvents R_1_dbl2 As TextBox
    Friend WithEvents R_1_6m2 As TextBox
    Friend WithEvents R_1_arret2 As TextBox
    Friend WithEvents Label58 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents Label55 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents Label53 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents V_1_arret2 As TextBox
    Friend WithEvents Label59 As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents Label70 As Label
    Friend WithEvents V_1_buts2 As TextBox
    Friend WithEvents V_1_dbl2 As TextBox
    Friend WithEvents V_1_6m2 As TextBox
    Friend WithEvents V_1_buts3 As TextBox
    Friend WithEvents V_1_dbl3 As TextBox
    Friend WithEvents V_1_arret3 As TextBox
    Friend WithEvents V_1_6m3 As TextBox
    Friend WithEvents Label72 As Label
    Friend WithEvents Label68 As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents Label65 As Label
    Friend WithEvents Label64 As Label
    Friend WithEvents Label63 As Label
    Friend WithEvents Label62 As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents Label84 As Label
    Friend WithEvents Label83 As Label
    Friend WithEvents Label79 As Label
    Friend WithEvents Label78 As Label
    Friend WithEvents Label73 As Label
    Friend WithEvents Label89 As Label
    Friend WithEvents Label88 As Label
    Friend WithEvents Label87 As Label
    Friend WithEvents Label86 As Label
    Friend WithEvents Label85 As Label
    ''' <summary>
    ''' Shots follow the same three-set naming, with R_1_Tirs declared further down as the
    ''' unsuffixed one.
    ''' </summary>
    Friend WithEvents R_1_Tirs2 As TextBox
    Friend WithEvents R_1_Tirs3 As TextBox
    Friend WithEvents Label90 As Label
    Friend WithEvents Label91 As Label
    Friend WithEvents Label92 As Label
    Friend WithEvents R_1_Tirs As TextBox
    Friend WithEvents V_1_Tirs3 As TextBox
    Friend WithEvents V_1_Tirs2 As TextBox
    Friend WithEvents V_1_Tirs As TextBox
    Friend WithEvents Label95 As Label
    Friend WithEvents Label94 As Label
    Friend WithEvents Label93 As Label

    ''' <summary>
    ''' VerrouSaisie has no As clause, so it is typed Object and read late-bound. That only compiles
    ''' with Option Strict Off. A Boolean stored here is boxed, and comparisons against it are
    ''' resolved at run time rather than checked by the compiler.
    ''' </summary>
    Public VerrouSaisie
    'Objet Feuille
    'les controles de la feuille
    'Déclaration de tailles

    'memorisation options

    'Objet formulaire 
    Private FormEvol As Form_Evolution

    ' listage des joueurs


    'couleurs 
    'Nom des signataires

    ' Equipe en cours de mise à jour pour la fonction d'ajout rapide
    Public Licencie_lig As selrivan.listelicencie

    'Equipe Hebergeur (pour remplir les cases d'adresse automatiquement
    Public Licencie_heb As selrivan.listelicencie
    'Equipe visiteuse (pour remplir les cases d'adresse automatiquement
    Public Licencie_vis As selrivan.listelicencie
    'Equipe receveuse (pour remplir les cases d'adresse automatiquement
    Public Licencie_rec As selrivan.listelicencie
    'Equipe Arbitre (pour remplir les cases d'adresse automatiquement
    Public Licencie_arb As selrivan.listelicencie
    'Equipe Secretaire 
    Public Licencie_sd As selrivan.listelicencie

    ''' <summary>
    ''' FeuilleEdite is Nothing until a sheet is assigned. Any member reading the sheet's data
    ''' throws if it runs before that assignment.
    ''' </summary>
    Public FeuilleEdite As selrivan.feuille

    'ListBox arbitres TS et NTS
    ' Listarb TS , NTS respectivement code lic
    ''' <summary>
    ''' ListArb_TS has no bounds, so it stays Nothing until ReDim or an assignment sizes it, and
    ''' indexing it earlier throws NullReferenceException. Arb_TS above is a separate Integer, and
    ''' nothing here ties its value to the array's length.
    ''' </summary>
    Private ListArb_TS() As selrivan.jou

    Private Arb_NTS As Integer
    ''' <summary>
    ''' The NTS pair works the same way: Arb_NTS and ListArb_NTS are independent fields, and the
    ''' array is Nothing until sized.
    ''' </summary>
    Private ListArb_NTS() As selrivan.jou


End Class
