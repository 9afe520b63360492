' Partial designer class of a Windows Forms form: it declares the form's grid columns, labels,
' buttons, context menus, picture boxes and bench layout panels, plus the form's working state
' (System.Timers timers, Long value pairs, counters, grid cell styles, a lock object and a
' live-view object). Dispose releases the designer component container and, when VueEnDirect is
' true, the ViewLive object before the base form disposes itself.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Timers
Imports System.Xml
Imports System.Xml.Serialization
Imports ICSharpCode.SharpZipLib.Zip
Imports Newtonsoft.Json
Imports SaisieFeuilleHand.FeuilleTable
Imports SaisieFeuilleHand.selrivan

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form dispose itself even if disposing a component or
        ' the live view throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
                ' VueEnDirect is typed Object, so If converts it to Boolean at run time; Nothing
                ' converts to False. ViewLive is disposed only on an explicit Dispose call
                ' (disposing True) and only when components is not Nothing.
                If VueEnDirect Then ViewLive.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Col_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Supp As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nb_TTOR As System.Windows.Forms.Label
    Friend WithEvents Nb_TTOV As System.Windows.Forms.Label

    Friend WithEvents ContextMenu_Joueur As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AjouterJoueurToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjouterOfficielToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextMiTemps As System.Windows.Forms.TextBox
    Friend WithEvents InverionEquipesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button_TMA As System.Windows.Forms.Button
    Friend WithEvents ContextMenu_Equ As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Engagt1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Engagt2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PicturePerA As System.Windows.Forms.PictureBox
    Friend WithEvents PicturePerB As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonDiR As System.Windows.Forms.Button

    Friend WithEvents ContextMenu_Jou_2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Menu_Jou_Gardien As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Jou_Ejou As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menu_Jou_Sjou As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonMedical As System.Windows.Forms.Button

    Friend WithEvents TableBancVis As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableBancRec As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents NouvelleEquipeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataColumn5 As System.Data.DataColumn

    Public FeuilleTable As selrivan.feuille
    Public REFEUILLES As Form_SaisieFeuille

    Const NBLITAB As Integer = 5
    Const NBCOTAB As Integer = 4
    Const NBCOTABANC As Integer = 2
    Dim memoJprec As ButtonFeuille
    Dim Lst2Mn_en_cours() As ButtonFeuille
    Dim Tps_2Mn_Rec As Integer
    Dim Tps_2Mn_Vis As Integer
    Dim Tps_MiTEmps As Integer
    Dim NbJactRec As Integer
    Dim NbJactVis As Integer
    ''' <summary>
    ''' Timers.Timer is qualified because both System.Threading and System.Timers are imported and
    ''' each declares a Timer type; an unqualified Timer would be ambiguous.
    ''' </summary>
    Dim Timer_Mitemps As Timers.Timer
    Dim XML As XMLFeuille
    Dim TimerMatch As Timers.Timer
    Dim TimerTOut As Timers.Timer
    Dim MemoTpsMatch As Long
    Dim OffsetTpsMatch As Long
    Dim MemoTOut As Long
    Dim OffsetTOut As Long
    Dim MemoMiTemps As Long
    Dim OffsetMiTemps As Long
    Dim Regle_Temps As Boolean ' Indique si l'on doit prendre en compte le temps réel

    Dim Timer_RegleTemps As Timers.Timer

    Dim MenuActionRow As Integer
    Dim CellStyleOk As DataGridViewCellStyle
    Dim CellStyleSupp As DataGridViewCellStyle
    Dim ActionSupp As DataRow
    Dim RowActionSupp As Integer

    Dim InversionEquipes As Boolean
    ''' <summary>
    ''' Each form instance gets its own object, usable as a SyncLock target; System.Timers timers
    ''' raise Elapsed on thread-pool threads unless a SynchronizingObject is set.
    ''' </summary>
    Dim Verrou As Object = New Object

    Dim ViewLive As Class_ViewLive
    Dim VueEnDirect As Object

    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so its Length is 0 and a For Each over it does
    ''' nothing before any control is added.
    ''' </summary>
    Dim ListeControles() As ControleSize = {}
    Dim WidthInit As Integer
    Dim HeightInit As Integer

    Dim MemoJouGliss As ButtonFeuille

End Class
