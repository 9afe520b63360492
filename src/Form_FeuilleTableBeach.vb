' Declares the controls and state fields of a Windows Forms form, as the designer-generated half
' of the partial class Form_FeuilleTableBeach. Dispose releases the designer's component container
' and then hands off to the base Form. The remaining fields hold shared state for the other half
' of the class: timers, action-grid styles, button references and a lock object.
Imports System.Threading
Imports System.Timers
Imports System.Math
Imports System.Xml
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_FeuilleTableBeach
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True). The check
            ' for Nothing covers forms where the designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new instance to a
    ''' field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents ButtonBut2 As Button
    Friend WithEvents ButtonButOr As Button
    Friend WithEvents DataGridViewActions As DataGridView
    Friend WithEvents ContextMenu_Equ As ContextMenuStrip
    Friend WithEvents Engagt1 As ToolStripMenuItem
    Friend WithEvents Engagt2 As ToolStripMenuItem
    Friend WithEvents MenuStrip_Table As MenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ParametrageRencontreToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EffaceFeuilleDeTableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InversionEquipesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Period As DataColumn
    Friend WithEvents StrTps_Match As DataGridViewTextBoxColumn
    Friend WithEvents DesActRDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ScoreRDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ScoreVDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DesActVDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents Periode As DataGridViewTextBoxColumn
    Friend WithEvents TempsReelDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents TempsMatchDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents TypeJoueurDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents Col_CodeAction As DataGridViewTextBoxColumn
    Friend WithEvents Col_ID As DataGridViewTextBoxColumn
    Friend WithEvents Supp As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn

    Public FeuilleTable As selrivan.feuille, REFEUILLES As Form_SaisieBeach
    Private Const NBLITAB As Integer = 5, NBCOTAB As Integer = 4
    Private memoJprec As ButtonFeuille, Lst2Mn_en_cours() As ButtonFeuille
    Private Tps_2Mn_Rec As Integer, Tps_2Mn_Vis As Integer, Tps_MiTEmps As Integer, NbJactRec As Integer, NbJactVis As Integer
    Private Timer_Mitemps As Timers.Timer, XML As XMLFeuille

    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so any handler that touches controls must marshal back to the UI thread.
    ''' </summary>
    Private TimerMatch As System.Timers.Timer, TimerTOut As System.Timers.Timer
    Private MemoTpsMatch As Long, OffsetTpsMatch As Long
    Private MemoTOut As Long, OffsetTOut As Long
    Private MemoMiTemps As Long, OffsetMiTemps As Long
    Private Regle_Temps As Boolean, Timer_RegleTemps As Timers.Timer
    Private MenuActionRow As Integer
    Private CellStyleOk As DataGridViewCellStyle, CellStyleSupp As DataGridViewCellStyle
    Private ActionSupp As DataRow, RowActionSupp As Integer
    Private InversionEquipes As Boolean
    ''' <summary>
    ''' One object is created per form, and because it is Public, code outside the form can SyncLock
    ''' on the same instance as the form.
    ''' </summary>
    Public Verrou As Object = New Object
    Private ViewLive As Class_ViewLive
    Private MemoJouGliss As ButtonFeuille
End Class
