' Declares part of the Form_SaisieFeuille window class: WithEvents fields for labels, paired R_1
' and V_1 text boxes and check boxes, a result comment box and two signature buttons with labels,
' plus form state for an entry lock value, one selrivan.listelicencie reference and two
' selrivan.jou arrays.
Imports System.ComponentModel
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports Genhtml
Imports ExcelParam
Imports System.Text.Encoding
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    'Requise par le concepteur Windows Form

    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents R_1_arret As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents V_1_arret As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents R_1_disR As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Being WithEvents, these controls have their events wired automatically to any method of the
    ''' class declared with a matching Handles clause.
    ''' </summary>
    Friend WithEvents V_1_disR As System.Windows.Forms.CheckBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Text_CommResultat As System.Windows.Forms.TextBox
    Friend WithEvents Label_Sig_DelOff As System.Windows.Forms.Label
    Friend WithEvents Button_Sig_DelOff As System.Windows.Forms.Button
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label_Sig_RespSalle As System.Windows.Forms.Label
    Friend WithEvents Button_Sig_RespSalle As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents off_9_Label As System.Windows.Forms.Label

    ''' <summary>
    ''' With no As clause it is typed Object, and being Public it can be read or set from outside
    ''' the form.
    ''' </summary>
    Public VerrouSaisie

    Public Licencie_heb As selrivan.listelicencie

    ''' <summary>
    ''' A class-level Dim makes these arrays Private; declared without bounds, they stay Nothing
    ''' until assigned or ReDim'd.
    ''' </summary>
    Dim ListArb_TS() As selrivan.jou
    Dim ListArb_NTS() As selrivan.jou

End Class
