Partial Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    'NOTE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.off_1_indkil = New System.Windows.Forms.TextBox()
        Me.Button_Sig_Sec = New System.Windows.Forms.Button()
        Me.CodeGroup_Box = New System.Windows.Forms.GroupBox()
        Me.lab_CodeGroupe = New System.Windows.Forms.Label()
        Me.Lab_Org = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label_Comp = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Lab_Journee = New System.Windows.Forms.Label()
        Me.Label_match = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Date = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Heure = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Hebergeur = New System.Windows.Forms.TextBox()
        Me.TextBox_Salle = New System.Windows.Forms.TextBox()
        Me.TableOff = New System.Windows.Forms.TableLayoutPanel()
        Me.off_1_lnp = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.off_2_Label = New System.Windows.Forms.Label()
        Me.off_1_prenom = New SaisieFeuilleHand.TextSelectLic()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.off_1_typlic = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.off_1_buttondel = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.off_1_des = New System.Windows.Forms.TextBox()
        Me.off_1_buttonTrf = New System.Windows.Forms.Button()
        Me.off_1_nom = New SaisieFeuilleHand.TextSelectLic()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.off_1_ButtonBlessure = New System.Windows.Forms.Button()
        Me.off_1_indfct = New System.Windows.Forms.TextBox()
        Me.off_1_indtot = New System.Windows.Forms.TextBox()
        Me.off_1_lic = New SaisieFeuilleHand.TextSelectLic()
        Me.off_7_Label = New System.Windows.Forms.Label()
        Me.off_1_Label = New System.Windows.Forms.Label()
        Me.off_3_Label = New System.Windows.Forms.Label()
        Me.off_4_Label = New System.Windows.Forms.Label()
        Me.off_5_Label = New System.Windows.Forms.Label()
        Me.off_8_Label = New System.Windows.Forms.Label()
        Me.off_6_Label = New System.Windows.Forms.Label()
        Me.off_9_Label = New System.Windows.Forms.Label()
        Me.off_10_Label = New System.Windows.Forms.Label()
        Me.TableRec = New System.Windows.Forms.TableLayoutPanel()
        Me.R_1_arret = New System.Windows.Forms.TextBox()
        Me.R_1_lic = New SaisieFeuilleHand.TextSelectLic()
        Me.R_1_prenom = New SaisieFeuilleHand.TextSelectLic()
        Me.LabelPreRec = New System.Windows.Forms.Label()
        Me.R_1_lnp = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelNumRec = New System.Windows.Forms.Label()
        Me.R_1_NUM = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label_NomRec = New System.Windows.Forms.Label()
        Me.R_1_buttondel = New System.Windows.Forms.Button()
        Me.R_1_label = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.R_1_ButtonBlessure = New System.Windows.Forms.Button()
        Me.R_1_exp = New System.Windows.Forms.CheckBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.LabelNomRec = New System.Windows.Forms.Label()
        Me.LabelLicRec = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.R_1_typlic = New System.Windows.Forms.TextBox()
        Me.R_1_buts = New System.Windows.Forms.TextBox()
        Me.R_1_7m = New System.Windows.Forms.TextBox()
        Me.R_1_nom = New SaisieFeuilleHand.TextSelectLic()
        Me.Label_NumRec = New System.Windows.Forms.Label()
        Me.R_1_tirs = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.R_1_dis = New System.Windows.Forms.CheckBox()
        Me.R_1_2mn3 = New System.Windows.Forms.CheckBox()
        Me.R_1_2mn2 = New System.Windows.Forms.CheckBox()
        Me.R_1_2mn1 = New System.Windows.Forms.CheckBox()
        Me.R_1_avt = New System.Windows.Forms.CheckBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.R_1_disR = New System.Windows.Forms.CheckBox()
        Me.TabControlOnglet = New System.Windows.Forms.TabControl()
        Me.TabPageOff = New System.Windows.Forms.TabPage()
        Me.GroupBox_TypeArbitre = New System.Windows.Forms.GroupBox()
        Me.TextBoxArbNTS = New SaisieFeuilleHand.TextSelectLic()
        Me.TextBoxArbTS = New SaisieFeuilleHand.TextSelectLic()
        Me.Label_Arbnts = New System.Windows.Forms.Label()
        Me.Label_arbTS1 = New System.Windows.Forms.Label()
        Me.Label_Design = New System.Windows.Forms.Label()
        Me.Text_Design = New System.Windows.Forms.TextBox()
        Me.Arbdes_sel4 = New System.Windows.Forms.RadioButton()
        Me.Arbdes_sel3 = New System.Windows.Forms.RadioButton()
        Me.Arbdes_sel2 = New System.Windows.Forms.RadioButton()
        Me.Arbdes_sel1 = New System.Windows.Forms.RadioButton()
        Me.TabPageRec = New System.Windows.Forms.TabPage()
        Me.ContextMenuListeJou = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EquipeDernierMatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPageVis = New System.Windows.Forms.TabPage()
        Me.TableVis = New System.Windows.Forms.TableLayoutPanel()
        Me.V_1_disR = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.V_1_arret = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.V_1_lic = New SaisieFeuilleHand.TextSelectLic()
        Me.V_1_prenom = New SaisieFeuilleHand.TextSelectLic()
        Me.LabelPreVis = New System.Windows.Forms.Label()
        Me.V_1_lnp = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label_NumVis = New System.Windows.Forms.Label()
        Me.LabelNumVis = New System.Windows.Forms.Label()
        Me.V_1_NUM = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label_NomVis = New System.Windows.Forms.Label()
        Me.V_1_buttondel = New System.Windows.Forms.Button()
        Me.V_1_label = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.V_1_ButtonBlessure = New System.Windows.Forms.Button()
        Me.V_1_exp = New System.Windows.Forms.CheckBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.LabelNomVis = New System.Windows.Forms.Label()
        Me.LabelLicVis = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.V_1_typlic = New System.Windows.Forms.TextBox()
        Me.V_1_dis = New System.Windows.Forms.CheckBox()
        Me.V_1_2mn3 = New System.Windows.Forms.CheckBox()
        Me.V_1_avt = New System.Windows.Forms.CheckBox()
        Me.V_1_2mn1 = New System.Windows.Forms.CheckBox()
        Me.V_1_2mn2 = New System.Windows.Forms.CheckBox()
        Me.V_1_buts = New System.Windows.Forms.TextBox()
        Me.V_1_7m = New System.Windows.Forms.TextBox()
        Me.V_1_tirs = New System.Windows.Forms.TextBox()
        Me.V_1_nom = New SaisieFeuilleHand.TextSelectLic()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.TabPageRes = New System.Windows.Forms.TabPage()
        Me.Label_Sig_DelOff = New System.Windows.Forms.Label()
        Me.Button_Sig_DelOff = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label_Sig_RespSalle = New System.Windows.Forms.Label()
        Me.Button_Sig_RespSalle = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Select_statut_match = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBox_CommResultat = New System.Windows.Forms.CheckBox()
        Me.Text_CommResultat = New System.Windows.Forms.TextBox()
        Me.Label_Sig_Tut = New System.Windows.Forms.Label()
        Me.Button_Sig_Tut = New System.Windows.Forms.Button()
        Me.TableScoreLettre = New System.Windows.Forms.TableLayoutPanel()
        Me.Check_FO_Rec = New System.Windows.Forms.CheckBox()
        Me.Check_FO_Vis = New System.Windows.Forms.CheckBox()
        Me.Text_result_en_lettres = New System.Windows.Forms.TextBox()
        Me.Label_Sig_Chr = New System.Windows.Forms.Label()
        Me.Button_Sig_Chr = New System.Windows.Forms.Button()
        Me.Label_Sig_Sec = New System.Windows.Forms.Label()
        Me.Label_Sig_Suiv = New System.Windows.Forms.Label()
        Me.Button_Sig_Suiv = New System.Windows.Forms.Button()
        Me.Label_Sig_Del = New System.Windows.Forms.Label()
        Me.Button_Sig_Del = New System.Windows.Forms.Button()
        Me.Label_Sig_Arb2 = New System.Windows.Forms.Label()
        Me.Button_Sig_Arb2 = New System.Windows.Forms.Button()
        Me.Label_Sig_Arb1 = New System.Windows.Forms.Label()
        Me.Button_Sig_Arb1 = New System.Windows.Forms.Button()
        Me.Label_Sig_Vis = New System.Windows.Forms.Label()
        Me.Button_Sig_Vis = New System.Windows.Forms.Button()
        Me.Label_Sig_Rec = New System.Windows.Forms.Label()
        Me.Button_Sig_Rec = New System.Windows.Forms.Button()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Text_Blessures = New System.Windows.Forms.TextBox()
        Me.Check_Rapport_Arb = New System.Windows.Forms.CheckBox()
        Me.Text_Rapport_Arb = New System.Windows.Forms.TextBox()
        Me.Table_Observ = New System.Windows.Forms.TableLayoutPanel()
        Me.Text_Obs_Vis = New System.Windows.Forms.TextBox()
        Me.Check_Obs_Rec = New System.Windows.Forms.CheckBox()
        Me.Check_Obs_Vis = New System.Windows.Forms.CheckBox()
        Me.Text_Obs_Rec = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TableResult = New System.Windows.Forms.TableLayoutPanel()
        Me.TableGroupPer1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelPer1 = New System.Windows.Forms.Label()
        Me.TextLabA1 = New System.Windows.Forms.TextBox()
        Me.TextLabB1 = New System.Windows.Forms.TextBox()
        Me.Text_RMB = New System.Windows.Forms.TextBox()
        Me.Text_RMA = New System.Windows.Forms.TextBox()
        Me.TableGroupScore5 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelScore4 = New System.Windows.Forms.Label()
        Me.TextLabA7 = New System.Windows.Forms.TextBox()
        Me.TextLabB7 = New System.Windows.Forms.TextBox()
        Me.Text_TBB = New System.Windows.Forms.TextBox()
        Me.Text_TBA = New System.Windows.Forms.TextBox()
        Me.TableGroupScore4 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelScore3 = New System.Windows.Forms.Label()
        Me.TextLabA6 = New System.Windows.Forms.TextBox()
        Me.TextLabB6 = New System.Windows.Forms.TextBox()
        Me.Text_P2B = New System.Windows.Forms.TextBox()
        Me.Text_P2A = New System.Windows.Forms.TextBox()
        Me.TableGroupScore3 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelScore2 = New System.Windows.Forms.Label()
        Me.TextLabA5 = New System.Windows.Forms.TextBox()
        Me.TextLabB5 = New System.Windows.Forms.TextBox()
        Me.Text_P1B = New System.Windows.Forms.TextBox()
        Me.Text_P1A = New System.Windows.Forms.TextBox()
        Me.TableGroupScore2 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelScore1 = New System.Windows.Forms.Label()
        Me.TextLabA4 = New System.Windows.Forms.TextBox()
        Me.TextLabB4 = New System.Windows.Forms.TextBox()
        Me.Text_RB = New System.Windows.Forms.TextBox()
        Me.Text_RA = New System.Windows.Forms.TextBox()
        Me.TableGroupPer2 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelPer2 = New System.Windows.Forms.Label()
        Me.TextLabA2 = New System.Windows.Forms.TextBox()
        Me.TextLabB2 = New System.Windows.Forms.TextBox()
        Me.Text_RP2B = New System.Windows.Forms.TextBox()
        Me.Text_RP2A = New System.Windows.Forms.TextBox()
        Me.TableGroupPer3 = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelPer3 = New System.Windows.Forms.Label()
        Me.TextLabA3 = New System.Windows.Forms.TextBox()
        Me.TextLabB3 = New System.Windows.Forms.TextBox()
        Me.Text_RP3B = New System.Windows.Forms.TextBox()
        Me.Text_RP3A = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Button_Verif = New System.Windows.Forms.Button()
        Me.LogoTALREVIO = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.TableLayoutRes = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_SF_Vis = New System.Windows.Forms.Label()
        Me.Label_SF_Rec = New System.Windows.Forms.Label()
        Me.Label_vis = New System.Windows.Forms.Label()
        Me.Label_rec = New System.Windows.Forms.Label()
        Me.MenuStripFeuille = New System.Windows.Forms.MenuStrip()
        Me.SauvegargeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFeuilleCopieUSB = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFeuilleSauve = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFeuilleImprime = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFeuilleQuitte = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBoxCodeRenc = New System.Windows.Forms.GroupBox()
        Me.Lab_CodeRenc = New System.Windows.Forms.Label()
        Me.SelectionRepertoire = New System.Windows.Forms.FolderBrowserDialog()
        Me.Button_ImportTable = New System.Windows.Forms.Button()
        Me.PictureBoxLic = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanelPrinc = New System.Windows.Forms.TableLayoutPanel()
        Me.CodeGroup_Box.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TableOff.SuspendLayout()
        Me.TableRec.SuspendLayout()
        Me.TabControlOnglet.SuspendLayout()
        Me.TabPageOff.SuspendLayout()
        Me.GroupBox_TypeArbitre.SuspendLayout()
        Me.TabPageRec.SuspendLayout()
        Me.ContextMenuListeJou.SuspendLayout()
        Me.TabPageVis.SuspendLayout()
        Me.TableVis.SuspendLayout()
        Me.TabPageRes.SuspendLayout()
        Me.TableScoreLettre.SuspendLayout()
        Me.Table_Observ.SuspendLayout()
        Me.TableResult.SuspendLayout()
        Me.TableGroupPer1.SuspendLayout()
        Me.TableGroupScore5.SuspendLayout()
        Me.TableGroupScore4.SuspendLayout()
        Me.TableGroupScore3.SuspendLayout()
        Me.TableGroupScore2.SuspendLayout()
        Me.TableGroupPer2.SuspendLayout()
        Me.TableGroupPer3.SuspendLayout()
        CType(Me.LogoTALREVIO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutRes.SuspendLayout()
        Me.MenuStripFeuille.SuspendLayout()
        Me.GroupBoxCodeRenc.SuspendLayout()
        CType(Me.PictureBoxLic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Baskerville Old Face", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(168, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(345, 36)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "FEUILLE DE MATCH"
        '
        'off_1_indkil
        '
        Me.off_1_indkil.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_indkil.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.off_1_indkil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.off_1_indkil.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.off_1_indkil.ForeColor = System.Drawing.Color.Blue
        Me.off_1_indkil.Location = New System.Drawing.Point(773, 29)
        Me.off_1_indkil.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_indkil.Name = "off_1_indkil"
        Me.off_1_indkil.ShortcutsEnabled = False
        Me.HelpProvider1.SetShowHelp(Me.off_1_indkil, False)
        Me.off_1_indkil.Size = New System.Drawing.Size(53, 21)
        Me.off_1_indkil.TabIndex = 31
        Me.off_1_indkil.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button_Sig_Sec
        '
        Me.Button_Sig_Sec.Location = New System.Drawing.Point(820, 95)
        Me.Button_Sig_Sec.Name = "Button_Sig_Sec"
        Me.HelpProvider1.SetShowHelp(Me.Button_Sig_Sec, False)
        Me.Button_Sig_Sec.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Sec.TabIndex = 107
        Me.Button_Sig_Sec.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Secrétaire"
        Me.Button_Sig_Sec.UseVisualStyleBackColor = True
        '
        'CodeGroup_Box
        '
        Me.CodeGroup_Box.Controls.Add(Me.lab_CodeGroupe)
        Me.CodeGroup_Box.Location = New System.Drawing.Point(-2, 123)
        Me.CodeGroup_Box.Name = "CodeGroup_Box"
        Me.CodeGroup_Box.Size = New System.Drawing.Size(107, 33)
        Me.CodeGroup_Box.TabIndex = 2
        Me.CodeGroup_Box.TabStop = False
        Me.CodeGroup_Box.Text = "Code Groupe"
        '
        'lab_CodeGroupe
        '
        Me.lab_CodeGroupe.AutoSize = True
        Me.lab_CodeGroupe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CodeGroupe.Location = New System.Drawing.Point(6, 14)
        Me.lab_CodeGroupe.Name = "lab_CodeGroupe"
        Me.lab_CodeGroupe.Size = New System.Drawing.Size(0, 16)
        Me.lab_CodeGroupe.TabIndex = 0
        '
        'Lab_Org
        '
        Me.Lab_Org.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_Org.Font = New System.Drawing.Font("Times New Roman", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Org.Location = New System.Drawing.Point(123, 57)
        Me.Lab_Org.MaximumSize = New System.Drawing.Size(1000, 30)
        Me.Lab_Org.Name = "Lab_Org"
        Me.Lab_Org.Size = New System.Drawing.Size(378, 30)
        Me.Lab_Org.TabIndex = 3
        Me.Lab_Org.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label_Comp)
        Me.GroupBox1.Location = New System.Drawing.Point(351, 123)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(605, 33)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Competition-Phase-Groupe"
        '
        'Label_Comp
        '
        Me.Label_Comp.AutoSize = True
        Me.Label_Comp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Comp.Location = New System.Drawing.Point(6, 14)
        Me.Label_Comp.Name = "Label_Comp"
        Me.Label_Comp.Size = New System.Drawing.Size(0, 16)
        Me.Label_Comp.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Lab_Journee)
        Me.GroupBox2.Location = New System.Drawing.Point(123, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(212, 33)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Journée-Date Initiale"
        '
        'Lab_Journee
        '
        Me.Lab_Journee.AutoSize = True
        Me.Lab_Journee.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Journee.Location = New System.Drawing.Point(6, 14)
        Me.Lab_Journee.Name = "Lab_Journee"
        Me.Lab_Journee.Size = New System.Drawing.Size(0, 16)
        Me.Lab_Journee.TabIndex = 0
        '
        'Label_match
        '
        Me.Label_match.BackColor = System.Drawing.SystemColors.HighlightText
        Me.Label_match.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_match.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_match.Location = New System.Drawing.Point(-2, 90)
        Me.Label_match.Name = "Label_match"
        Me.Label_match.Size = New System.Drawing.Size(957, 30)
        Me.Label_match.TabIndex = 6
        Me.Label_match.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox_Date)
        Me.GroupBox3.Location = New System.Drawing.Point(152, 165)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(98, 35)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Date Rencontre"
        '
        'TextBox_Date
        '
        Me.TextBox_Date.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox_Date.Enabled = False
        Me.TextBox_Date.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_Date.Location = New System.Drawing.Point(10, 15)
        Me.TextBox_Date.Name = "TextBox_Date"
        Me.TextBox_Date.ReadOnly = True
        Me.TextBox_Date.Size = New System.Drawing.Size(74, 20)
        Me.TextBox_Date.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox_Heure)
        Me.GroupBox4.Location = New System.Drawing.Point(264, 165)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(68, 35)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Heure"
        '
        'TextBox_Heure
        '
        Me.TextBox_Heure.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox_Heure.Enabled = False
        Me.TextBox_Heure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_Heure.Location = New System.Drawing.Point(13, 15)
        Me.TextBox_Heure.Name = "TextBox_Heure"
        Me.TextBox_Heure.ReadOnly = True
        Me.TextBox_Heure.Size = New System.Drawing.Size(45, 20)
        Me.TextBox_Heure.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox_Hebergeur)
        Me.GroupBox5.Controls.Add(Me.TextBox_Salle)
        Me.GroupBox5.Location = New System.Drawing.Point(351, 156)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.GroupBox5.Size = New System.Drawing.Size(605, 80)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Lieu de la Rencontre"
        '
        'TextBox_Hebergeur
        '
        Me.TextBox_Hebergeur.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox_Hebergeur.Enabled = False
        Me.TextBox_Hebergeur.Location = New System.Drawing.Point(6, 54)
        Me.TextBox_Hebergeur.Multiline = True
        Me.TextBox_Hebergeur.Name = "TextBox_Hebergeur"
        Me.TextBox_Hebergeur.ReadOnly = True
        Me.TextBox_Hebergeur.Size = New System.Drawing.Size(598, 20)
        Me.TextBox_Hebergeur.TabIndex = 1
        '
        'TextBox_Salle
        '
        Me.TextBox_Salle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox_Salle.Enabled = False
        Me.TextBox_Salle.Location = New System.Drawing.Point(6, 13)
        Me.TextBox_Salle.Multiline = True
        Me.TextBox_Salle.Name = "TextBox_Salle"
        Me.TextBox_Salle.ReadOnly = True
        Me.TextBox_Salle.Size = New System.Drawing.Size(598, 41)
        Me.TextBox_Salle.TabIndex = 0
        '
        'TableOff
        '
        Me.TableOff.AutoSize = True
        Me.TableOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableOff.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableOff.ColumnCount = 13
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableOff.Controls.Add(Me.off_1_lnp, 9, 1)
        Me.TableOff.Controls.Add(Me.Label42, 1, 0)
        Me.TableOff.Controls.Add(Me.off_2_Label, 1, 2)
        Me.TableOff.Controls.Add(Me.off_1_prenom, 6, 1)
        Me.TableOff.Controls.Add(Me.Label38, 6, 0)
        Me.TableOff.Controls.Add(Me.Label9, 5, 0)
        Me.TableOff.Controls.Add(Me.Label10, 7, 0)
        Me.TableOff.Controls.Add(Me.Label11, 8, 0)
        Me.TableOff.Controls.Add(Me.off_1_typlic, 8, 1)
        Me.TableOff.Controls.Add(Me.Label14, 10, 0)
        Me.TableOff.Controls.Add(Me.Label15, 11, 0)
        Me.TableOff.Controls.Add(Me.off_1_indkil, 10, 1)
        Me.TableOff.Controls.Add(Me.Label16, 12, 0)
        Me.TableOff.Controls.Add(Me.Label30, 9, 0)
        Me.TableOff.Controls.Add(Me.Label6, 0, 0)
        Me.TableOff.Controls.Add(Me.off_1_buttondel, 0, 1)
        Me.TableOff.Controls.Add(Me.Label7, 3, 0)
        Me.TableOff.Controls.Add(Me.Label8, 4, 0)
        Me.TableOff.Controls.Add(Me.off_1_des, 3, 1)
        Me.TableOff.Controls.Add(Me.off_1_buttonTrf, 4, 1)
        Me.TableOff.Controls.Add(Me.off_1_nom, 5, 1)
        Me.TableOff.Controls.Add(Me.Label41, 2, 0)
        Me.TableOff.Controls.Add(Me.off_1_ButtonBlessure, 2, 1)
        Me.TableOff.Controls.Add(Me.off_1_indfct, 11, 1)
        Me.TableOff.Controls.Add(Me.off_1_indtot, 12, 1)
        Me.TableOff.Controls.Add(Me.off_1_lic, 7, 1)
        Me.TableOff.Controls.Add(Me.off_7_Label, 1, 7)
        Me.TableOff.Controls.Add(Me.off_1_Label, 1, 1)
        Me.TableOff.Controls.Add(Me.off_3_Label, 1, 3)
        Me.TableOff.Controls.Add(Me.off_4_Label, 1, 4)
        Me.TableOff.Controls.Add(Me.off_5_Label, 1, 5)
        Me.TableOff.Controls.Add(Me.off_8_Label, 1, 8)
        Me.TableOff.Controls.Add(Me.off_6_Label, 1, 6)
        Me.TableOff.Controls.Add(Me.off_9_Label, 1, 9)
        Me.TableOff.Controls.Add(Me.off_10_Label, 1, 10)
        Me.TableOff.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.TableOff.Location = New System.Drawing.Point(0, 0)
        Me.TableOff.Margin = New System.Windows.Forms.Padding(0)
        Me.TableOff.Name = "TableOff"
        Me.TableOff.RowCount = 11
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.Size = New System.Drawing.Size(961, 261)
        Me.TableOff.TabIndex = 10
        '
        'off_1_lnp
        '
        Me.off_1_lnp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_lnp.AutoSize = True
        Me.off_1_lnp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.off_1_lnp.Location = New System.Drawing.Point(747, 29)
        Me.off_1_lnp.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_lnp.Name = "off_1_lnp"
        Me.off_1_lnp.Padding = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.off_1_lnp.Size = New System.Drawing.Size(25, 20)
        Me.off_1_lnp.TabIndex = 0
        Me.off_1_lnp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.off_1_lnp.UseVisualStyleBackColor = False
        '
        'Label42
        '
        Me.Label42.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label42.Location = New System.Drawing.Point(24, 1)
        Me.Label42.Margin = New System.Windows.Forms.Padding(0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(90, 27)
        Me.Label42.TabIndex = 71
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_2_Label
        '
        Me.off_2_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_2_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_2_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_2_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_2_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_2_Label.Name = "off_2_Label"
        Me.off_2_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_2_Label.TabIndex = 0
        Me.off_2_Label.Text = "Secrétaire"
        Me.off_2_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_1_prenom
        '
        Me.off_1_prenom.affclub = False
        Me.off_1_prenom.afflic = False
        Me.off_1_prenom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_prenom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.off_1_prenom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.off_1_prenom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.off_1_prenom.ForeColor = System.Drawing.Color.Blue
        Me.off_1_prenom.LicSelected = Nothing
        Me.off_1_prenom.ListeActive = False
        Me.off_1_prenom.Location = New System.Drawing.Point(471, 29)
        Me.off_1_prenom.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_prenom.Name = "off_1_prenom"
        Me.off_1_prenom.OffsetX = 0
        Me.off_1_prenom.OffsetY = 0
        Me.off_1_prenom.Size = New System.Drawing.Size(140, 21)
        Me.off_1_prenom.TabIndex = 11
        Me.off_1_prenom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(471, 1)
        Me.Label38.Margin = New System.Windows.Forms.Padding(0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(140, 27)
        Me.Label38.TabIndex = 21
        Me.Label38.Text = "Prénom"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(330, 1)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(140, 27)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Nom"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(612, 1)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 27)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Licence"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(711, 1)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 27)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Type"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'off_1_typlic
        '
        Me.off_1_typlic.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_typlic.BackColor = System.Drawing.Color.Cyan
        Me.off_1_typlic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.off_1_typlic.Enabled = False
        Me.off_1_typlic.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.off_1_typlic.ForeColor = System.Drawing.Color.Blue
        Me.off_1_typlic.Location = New System.Drawing.Point(711, 29)
        Me.off_1_typlic.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_typlic.Name = "off_1_typlic"
        Me.off_1_typlic.ReadOnly = True
        Me.off_1_typlic.Size = New System.Drawing.Size(35, 21)
        Me.off_1_typlic.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(773, 1)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 27)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Indemn." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "km (€)"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(827, 1)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 27)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "Indemn" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "fct (€)"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(894, 1)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 27)
        Me.Label16.TabIndex = 48
        Me.Label16.Text = "Indemnité" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "totale"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(747, 1)
        Me.Label30.Margin = New System.Windows.Forms.Padding(0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(25, 27)
        Me.Label30.TabIndex = 58
        Me.Label30.Text = "INV"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(1, 1)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 27)
        Me.Label6.TabIndex = 62
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_1_buttondel
        '
        Me.off_1_buttondel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_buttondel.Image = Global.SaisieFeuilleHand.My.Resources.Resources.supp
        Me.off_1_buttondel.Location = New System.Drawing.Point(1, 29)
        Me.off_1_buttondel.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_buttondel.Name = "off_1_buttondel"
        Me.off_1_buttondel.Size = New System.Drawing.Size(22, 20)
        Me.off_1_buttondel.TabIndex = 0
        Me.off_1_buttondel.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(140, 1)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 27)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Désigné"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(301, 1)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 27)
        Me.Label8.TabIndex = 64
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_1_des
        '
        Me.off_1_des.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_des.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.off_1_des.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.off_1_des.Enabled = False
        Me.off_1_des.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.off_1_des.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_1_des.Location = New System.Drawing.Point(140, 29)
        Me.off_1_des.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_des.Name = "off_1_des"
        Me.off_1_des.Size = New System.Drawing.Size(160, 20)
        Me.off_1_des.TabIndex = 0
        Me.off_1_des.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'off_1_buttonTrf
        '
        Me.off_1_buttonTrf.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_buttonTrf.Image = Global.SaisieFeuilleHand.My.Resources.Resources.feche_d
        Me.off_1_buttonTrf.Location = New System.Drawing.Point(301, 29)
        Me.off_1_buttonTrf.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_buttonTrf.Name = "off_1_buttonTrf"
        Me.off_1_buttonTrf.Size = New System.Drawing.Size(28, 20)
        Me.off_1_buttonTrf.TabIndex = 0
        Me.off_1_buttonTrf.UseVisualStyleBackColor = True
        '
        'off_1_nom
        '
        Me.off_1_nom.affclub = True
        Me.off_1_nom.afflic = False
        Me.off_1_nom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_nom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.off_1_nom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.off_1_nom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.off_1_nom.ForeColor = System.Drawing.Color.Blue
        Me.off_1_nom.LicSelected = Nothing
        Me.off_1_nom.ListeActive = False
        Me.off_1_nom.Location = New System.Drawing.Point(330, 29)
        Me.off_1_nom.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_nom.Name = "off_1_nom"
        Me.off_1_nom.OffsetX = 0
        Me.off_1_nom.OffsetY = 0
        Me.off_1_nom.Size = New System.Drawing.Size(140, 21)
        Me.off_1_nom.TabIndex = 1
        Me.off_1_nom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(115, 1)
        Me.Label41.Margin = New System.Windows.Forms.Padding(0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(24, 27)
        Me.Label41.TabIndex = 70
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_1_ButtonBlessure
        '
        Me.off_1_ButtonBlessure.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_ButtonBlessure.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_1_ButtonBlessure.Image = Global.SaisieFeuilleHand.My.Resources.Resources.blessure
        Me.off_1_ButtonBlessure.Location = New System.Drawing.Point(115, 29)
        Me.off_1_ButtonBlessure.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_ButtonBlessure.Name = "off_1_ButtonBlessure"
        Me.off_1_ButtonBlessure.Size = New System.Drawing.Size(24, 20)
        Me.off_1_ButtonBlessure.TabIndex = 0
        Me.off_1_ButtonBlessure.UseVisualStyleBackColor = False
        '
        'off_1_indfct
        '
        Me.off_1_indfct.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_indfct.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.off_1_indfct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.off_1_indfct.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.off_1_indfct.ForeColor = System.Drawing.Color.Blue
        Me.off_1_indfct.Location = New System.Drawing.Point(827, 29)
        Me.off_1_indfct.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_indfct.Name = "off_1_indfct"
        Me.off_1_indfct.Size = New System.Drawing.Size(53, 21)
        Me.off_1_indfct.TabIndex = 32
        Me.off_1_indfct.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'off_1_indtot
        '
        Me.off_1_indtot.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_indtot.BackColor = System.Drawing.Color.Cyan
        Me.off_1_indtot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.off_1_indtot.Enabled = False
        Me.off_1_indtot.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.off_1_indtot.ForeColor = System.Drawing.Color.Blue
        Me.off_1_indtot.Location = New System.Drawing.Point(894, 29)
        Me.off_1_indtot.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_indtot.Name = "off_1_indtot"
        Me.off_1_indtot.ReadOnly = True
        Me.off_1_indtot.Size = New System.Drawing.Size(53, 21)
        Me.off_1_indtot.TabIndex = 0
        '
        'off_1_lic
        '
        Me.off_1_lic.affclub = False
        Me.off_1_lic.afflic = True
        Me.off_1_lic.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_lic.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.off_1_lic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.off_1_lic.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.off_1_lic.ForeColor = System.Drawing.Color.Blue
        Me.off_1_lic.LicSelected = Nothing
        Me.off_1_lic.ListeActive = False
        Me.off_1_lic.Location = New System.Drawing.Point(612, 29)
        Me.off_1_lic.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_lic.Name = "off_1_lic"
        Me.off_1_lic.OffsetX = 0
        Me.off_1_lic.OffsetY = 0
        Me.off_1_lic.Size = New System.Drawing.Size(98, 21)
        Me.off_1_lic.TabIndex = 21
        Me.off_1_lic.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'off_7_Label
        '
        Me.off_7_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_7_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_7_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.off_7_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_7_Label.Location = New System.Drawing.Point(24, 155)
        Me.off_7_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_7_Label.Name = "off_7_Label"
        Me.off_7_Label.Size = New System.Drawing.Size(90, 30)
        Me.off_7_Label.TabIndex = 17
        Me.off_7_Label.Text = "Juge " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Accompagnateur"
        Me.off_7_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_1_Label
        '
        Me.off_1_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_1_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_1_Label.Location = New System.Drawing.Point(24, 30)
        Me.off_1_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_Label.Name = "off_1_Label"
        Me.off_1_Label.Size = New System.Drawing.Size(90, 18)
        Me.off_1_Label.TabIndex = 12
        Me.off_1_Label.Text = "Responsa. Salle"
        Me.off_1_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_3_Label
        '
        Me.off_3_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_3_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_3_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_3_Label.Location = New System.Drawing.Point(24, 72)
        Me.off_3_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_3_Label.Name = "off_3_Label"
        Me.off_3_Label.Size = New System.Drawing.Size(90, 18)
        Me.off_3_Label.TabIndex = 11
        Me.off_3_Label.Text = "Chronométreur"
        Me.off_3_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_4_Label
        '
        Me.off_4_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_4_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_4_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_4_Label.Location = New System.Drawing.Point(24, 93)
        Me.off_4_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_4_Label.Name = "off_4_Label"
        Me.off_4_Label.Size = New System.Drawing.Size(90, 18)
        Me.off_4_Label.TabIndex = 72
        Me.off_4_Label.Text = "Tuteur Table"
        Me.off_4_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_5_Label
        '
        Me.off_5_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_5_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_5_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_5_Label.Location = New System.Drawing.Point(24, 114)
        Me.off_5_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_5_Label.Name = "off_5_Label"
        Me.off_5_Label.Size = New System.Drawing.Size(90, 18)
        Me.off_5_Label.TabIndex = 60
        Me.off_5_Label.Text = "Juge Arbitre 1"
        Me.off_5_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_8_Label
        '
        Me.off_8_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_8_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_8_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_8_Label.Location = New System.Drawing.Point(24, 187)
        Me.off_8_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_8_Label.Name = "off_8_Label"
        Me.off_8_Label.Size = New System.Drawing.Size(90, 18)
        Me.off_8_Label.TabIndex = 16
        Me.off_8_Label.Text = "Juge.Délégué"
        Me.off_8_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_6_Label
        '
        Me.off_6_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_6_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_6_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_6_Label.Location = New System.Drawing.Point(24, 135)
        Me.off_6_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_6_Label.Name = "off_6_Label"
        Me.off_6_Label.Size = New System.Drawing.Size(90, 18)
        Me.off_6_Label.TabIndex = 61
        Me.off_6_Label.Text = "Juge Arbitre 2"
        Me.off_6_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_9_Label
        '
        Me.off_9_Label.AccessibleDescription = ""
        Me.off_9_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_9_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_9_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_9_Label.Location = New System.Drawing.Point(24, 207)
        Me.off_9_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_9_Label.Name = "off_9_Label"
        Me.off_9_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_9_Label.TabIndex = 74
        Me.off_9_Label.Text = "Délégué  COC"
        Me.off_9_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_10_Label
        '
        Me.off_10_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_10_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_10_Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.off_10_Label.Location = New System.Drawing.Point(24, 235)
        Me.off_10_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_10_Label.Name = "off_10_Label"
        Me.off_10_Label.Size = New System.Drawing.Size(90, 18)
        Me.off_10_Label.TabIndex = 69
        Me.off_10_Label.Text = "Speaker"
        Me.off_10_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableRec
        '
        Me.TableRec.AutoSize = True
        Me.TableRec.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableRec.BackColor = System.Drawing.Color.Beige
        Me.TableRec.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableRec.ColumnCount = 20
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.Controls.Add(Me.R_1_arret, 13, 2)
        Me.TableRec.Controls.Add(Me.R_1_lic, 7, 2)
        Me.TableRec.Controls.Add(Me.R_1_prenom, 6, 2)
        Me.TableRec.Controls.Add(Me.LabelPreRec, 6, 1)
        Me.TableRec.Controls.Add(Me.R_1_lnp, 9, 2)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
