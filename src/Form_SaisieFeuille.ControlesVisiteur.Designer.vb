Partial Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    Friend WithEvents Check_Rapport_Arb As System.Windows.Forms.CheckBox
    Friend WithEvents Text_Rapport_Arb As System.Windows.Forms.TextBox
    Friend WithEvents Text_Obs_Vis As System.Windows.Forms.TextBox
    Friend WithEvents Text_Blessures As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label_Sig_Rec As System.Windows.Forms.Label
    Friend WithEvents Button_Sig_Rec As System.Windows.Forms.Button
    Friend WithEvents Label_Sig_Arb2 As System.Windows.Forms.Label
    Friend WithEvents Button_Sig_Arb2 As System.Windows.Forms.Button
    Friend WithEvents Label_Sig_Arb1 As System.Windows.Forms.Label
    Friend WithEvents Button_Sig_Arb1 As System.Windows.Forms.Button
    Friend WithEvents Label_Sig_Vis As System.Windows.Forms.Label
    Friend WithEvents Button_Sig_Vis As System.Windows.Forms.Button
    Friend WithEvents Button_Verif As System.Windows.Forms.Button
    Friend WithEvents TableLayoutRes As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_SF_Vis As System.Windows.Forms.Label
    Friend WithEvents Label_SF_Rec As System.Windows.Forms.Label
    Friend WithEvents Label_vis As System.Windows.Forms.Label
    Friend WithEvents Label_rec As System.Windows.Forms.Label
    Friend WithEvents off_1_nom As SaisieFeuilleHand.TextSelectLic
    Friend WithEvents R_1_nom As SaisieFeuilleHand.TextSelectLic
    Friend WithEvents off_10_Label As System.Windows.Forms.Label
    Friend WithEvents R_1_prenom As SaisieFeuilleHand.TextSelectLic
    Friend WithEvents LabelPreRec As System.Windows.Forms.Label
    Friend WithEvents R_1_lnp As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPageVis As System.Windows.Forms.TabPage
    Friend WithEvents TableVis As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents V_1_prenom As SaisieFeuilleHand.TextSelectLic
    Friend WithEvents LabelPreVis As System.Windows.Forms.Label
    Friend WithEvents V_1_lnp As System.Windows.Forms.CheckBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label_NumVis As System.Windows.Forms.Label
    Friend WithEvents LabelNumVis As System.Windows.Forms.Label
    Friend WithEvents V_1_NUM As System.Windows.Forms.TextBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label_NomVis As System.Windows.Forms.Label
    Friend WithEvents V_1_buttondel As System.Windows.Forms.Button
    Friend WithEvents V_1_label As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents V_1_ButtonBlessure As System.Windows.Forms.Button
    Friend WithEvents V_1_exp As System.Windows.Forms.CheckBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents LabelNomVis As System.Windows.Forms.Label
    Friend WithEvents LabelLicVis As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents V_1_typlic As System.Windows.Forms.TextBox
    Friend WithEvents V_1_dis As System.Windows.Forms.CheckBox
    Friend WithEvents V_1_2mn3 As System.Windows.Forms.CheckBox
    Friend WithEvents V_1_avt As System.Windows.Forms.CheckBox
    Friend WithEvents V_1_2mn1 As System.Windows.Forms.CheckBox
    Friend WithEvents V_1_2mn2 As System.Windows.Forms.CheckBox

    Friend WithEvents V_1_buts As System.Windows.Forms.TextBox
    Friend WithEvents V_1_7m As System.Windows.Forms.TextBox
    Friend WithEvents V_1_tirs As System.Windows.Forms.TextBox
    Friend WithEvents V_1_nom As SaisieFeuilleHand.TextSelectLic


End Class
