' Designer-generated half of the Form_FeuilleTable form: it releases the form's components on
' disposal and declares the grid columns, labels, context menus, buttons and picture boxes that
' the rest of the partial class works with. It also holds the form's working state: the linked
' feuille and Form_SaisieFeuille, several System.Timers.Timer instances with Memo/Offset pairs for
' match time, time-out and half-time, per-team counters, grid cell styles and a live-view object.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Threading
Imports SaisieFeuilleHand.selrivan

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_FeuilleTable
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
                ' ViewLive is released only when disposing is True, components is not Nothing and
                ' VueEnDirect is set; in every other case this method leaves it undisposed.
                If VueEnDirect Then
                    ViewLive.Dispose()
                End If
            End If
        Finally
            ' Running the base disposal in Finally means the Form itself is still torn down even
            ' if releasing components or ViewLive throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class attach to these controls through
    ''' Handles clauses.
    ''' </summary>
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

    Public FeuilleTable As feuille
    Public REFEUILLES As Form_SaisieFeuille
    Const NBLITAB = 5
    Const NBCOTAB = 4
    Dim memoJprec As ButtonFeuille
    Dim Tps_2Mn_Rec As Integer
    Dim Tps_2Mn_Vis As Integer
    Dim Tps_MiTEmps As Integer
    Dim NbJactRec As Integer
    Dim NbJactVis As Integer
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread, so any handler that updates this
    ''' form's controls has to marshal back to the UI thread, for example with Invoke.
    ''' </summary>
    Dim Timer_Mitemps As Timers.Timer
    Dim XML As XMLFeuille

    '---———————————— Relatif au Temps de Match -------------------------———————————————

    Dim TimerMatch As Timers.Timer
    Dim TimerTOut As Timers.Timer

    ''' <summary>
    ''' The match clock, the time-out clock and the half-time clock each keep their time as a Memo
    ''' and an Offset pair of Long fields.
    ''' </summary>
    Dim MemoTpsMatch As Long
    Dim OffsetTpsMatch As Long
    Dim MemoTOut As Long
    Dim OffsetTOut As Long
    Dim MemoMiTemps As Long
    Dim OffsetMiTemps As Long

    Dim Timer_RegleTemps As Timers.Timer

    Dim CellStyleOk As DataGridViewCellStyle
    Dim CellStyleSupp As DataGridViewCellStyle
    Dim ActionSupp As DataRow
    Dim ViewLive As Class_ViewLive
    Dim MemoJouGliss As ButtonFeuille
End Class
