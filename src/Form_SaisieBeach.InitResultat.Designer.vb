Partial Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'Éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lab_Org = New System.Windows.Forms.Label()
        Me.LogoFFHB = New System.Windows.Forms.PictureBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.off_1_indkil = New System.Windows.Forms.TextBox()
        Me.Button_Sig_Sec = New System.Windows.Forms.Button()
        Me.TabPageRes = New System.Windows.Forms.TabPage()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label_Sig_AccompEA = New System.Windows.Forms.Label()
        Me.Button_Sig_AccompEA = New System.Windows.Forms.Button()
        Me.Label_Sig_DelOff = New System.Windows.Forms.Label()
        Me.Button_Sig_DelOff = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label_Sig_RespSalle = New System.Windows.Forms.Label()
        Me.Button_Sig_RespSalle = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Select_statut_match = New System.Windows.Forms.ComboBox()
        Me.Label_Sig_Accomp = New System.Windows.Forms.Label()
        Me.Button_Sig_Accomp = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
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
        Me.Text_RP1B = New System.Windows.Forms.TextBox()
        Me.Text_RP1A = New System.Windows.Forms.TextBox()
        Me.TableGroupScore = New System.Windows.Forms.TableLayoutPanel()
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
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.MenuStripFeuille = New System.Windows.Forms.MenuStrip()
        Me.SauvegargeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFeuilleCopieUSB = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFeuilleSauve = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFeuilleImprime = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFeuilleQuitte = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectionRepertoire = New System.Windows.Forms.FolderBrowserDialog()
        Me.ContextMenuListeJou = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EquipeDernierMatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBoxCodeRenc = New System.Windows.Forms.GroupBox()
        Me.Lab_CodeRenc = New System.Windows.Forms.Label()
        Me.Label_match = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Lab_Journee = New System.Windows.Forms.Label()
        Me.CodeGroup_Box = New System.Windows.Forms.GroupBox()
        Me.lab_CodeGroupe = New System.Windows.Forms.Label()
        Me.TextBox_Date = New System.Windows.Forms.TextBox()
        Me.TextBox_Heure = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutRes = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_vis = New System.Windows.Forms.Label()
        Me.Label_P1_Vis = New System.Windows.Forms.Label()
        Me.Label_P2_Vis = New System.Windows.Forms.Label()
        Me.Label_P2_Rec = New System.Windows.Forms.Label()
        Me.Label_P1_Rec = New System.Windows.Forms.Label()
        Me.Label_rec = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label_P3_Rec = New System.Windows.Forms.Label()
        Me.Label_P3_Vis = New System.Windows.Forms.Label()
        Me.labShOut = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label_Comp = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Hebergeur = New System.Windows.Forms.TextBox()
        Me.TextBox_Salle = New System.Windows.Forms.TextBox()
        Me.Button_ImportTable = New System.Windows.Forms.Button()
        Me.Button_Verif = New System.Windows.Forms.Button()
        Me.TableLayoutPanelPrinc = New System.Windows.Forms.TableLayoutPanel()
        Me.TabControlOnglet = New System.Windows.Forms.TabControl()
        Me.TabPageOff = New System.Windows.Forms.TabPage()
        Me.GroupBox_TypeArbitre = New System.Windows.Forms.GroupBox()
        Me.TextBoxArbNTS = New TextSelectLic()
        Me.TextBoxArbTS = New TextSelectLic()
        Me.Label_Arbnts = New System.Windows.Forms.Label()
        Me.Label_arbTS1 = New System.Windows.Forms.Label()
        Me.Label_Design = New System.Windows.Forms.Label()
        Me.Text_Design = New System.Windows.Forms.TextBox()
        Me.Arbdes_sel4 = New System.Windows.Forms.RadioButton()
        Me.Arbdes_sel3 = New System.Windows.Forms.RadioButton()
        Me.Arbdes_sel2 = New System.Windows.Forms.RadioButton()
        Me.Arbdes_sel1 = New System.Windows.Forms.RadioButton()
        Me.TableOff = New System.Windows.Forms.TableLayoutPanel()
        Me.off_1_lnp = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.off_1_prenom = New TextSelectLic()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.off_2_Label = New System.Windows.Forms.Label()
        Me.off_1_Label = New System.Windows.Forms.Label()
        Me.off_3_Label = New System.Windows.Forms.Label()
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
        Me.off_1_nom = New TextSelectLic()
        Me.off_4_Label = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.off_1_ButtonBlessure = New System.Windows.Forms.Button()
        Me.off_1_indfct = New System.Windows.Forms.TextBox()
        Me.off_1_indtot = New System.Windows.Forms.TextBox()
        Me.off_1_lic = New TextSelectLic()
        Me.off_5_Label = New System.Windows.Forms.Label()
        Me.off_6_Label = New System.Windows.Forms.Label()
        Me.off_7_Label = New System.Windows.Forms.Label()
        Me.off_8_Label = New System.Windows.Forms.Label()
        Me.off_9_Label = New System.Windows.Forms.Label()
        Me.off_10_Label = New System.Windows.Forms.Label()
        Me.off_11_Label = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TabPageRec = New System.Windows.Forms.TabPage()
        Me.TableRec = New System.Windows.Forms.TableLayoutPanel()
        Me.R_1_Tirs2 = New System.Windows.Forms.TextBox()
        Me.R_1_Tirs3 = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.R_1_buts3 = New System.Windows.Forms.TextBox()
        Me.R_1_dbl3 = New System.Windows.Forms.TextBox()
        Me.R_1_6m3 = New System.Windows.Forms.TextBox()
        Me.R_1_arret3 = New System.Windows.Forms.TextBox()
        Me.R_1_buts2 = New System.Windows.Forms.TextBox()
        Me.R_1_dbl2 = New System.Windows.Forms.TextBox()
        Me.R_1_6m2 = New System.Windows.Forms.TextBox()
        Me.R_1_arret2 = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.R_1_lic = New TextSelectLic()
        Me.R_1_prenom = New TextSelectLic()
        Me.LabelPreRec = New System.Windows.Forms.Label()
        Me.R_1_lnp = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelNumRec = New System.Windows.Forms.Label()
        Me.R_1_NUM = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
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
        Me.R_1_typlic = New System.Windows.Forms.TextBox()
        Me.R_1_buts = New System.Windows.Forms.TextBox()
        Me.R_1_dbl = New System.Windows.Forms.TextBox()
        Me.R_1_nom = New TextSelectLic()
        Me.R_1_6m = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label_NumRec = New System.Windows.Forms.Label()
        Me.Label_NomRec = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.R_1_disR = New System.Windows.Forms.CheckBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.R_1_dis = New System.Windows.Forms.CheckBox()
        Me.R_1_2mn2 = New System.Windows.Forms.CheckBox()
        Me.R_1_2mn1 = New System.Windows.Forms.CheckBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.R_1_Tirs = New System.Windows.Forms.TextBox()
        Me.R_1_arret = New System.Windows.Forms.TextBox()
        Me.TabPageVis = New System.Windows.Forms.TabPage()
        Me.TableVis = New System.Windows.Forms.TableLayoutPanel()
        Me.V_1_Tirs3 = New System.Windows.Forms.TextBox()
        Me.V_1_Tirs2 = New System.Windows.Forms.TextBox()
        Me.V_1_Tirs = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.V_1_arret2 = New System.Windows.Forms.TextBox()
        Me.V_1_disR = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.V_1_arret = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.V_1_lic = New TextSelectLic()
        Me.V_1_prenom = New TextSelectLic()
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
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.V_1_typlic = New System.Windows.Forms.TextBox()
        Me.V_1_dis = New System.Windows.Forms.CheckBox()
        Me.V_1_2mn2 = New System.Windows.Forms.CheckBox()
        Me.V_1_2mn1 = New System.Windows.Forms.CheckBox()
        Me.V_1_buts = New System.Windows.Forms.TextBox()
        Me.V_1_dbl = New System.Windows.Forms.TextBox()
        Me.V_1_6m = New System.Windows.Forms.TextBox()
        Me.V_1_nom = New TextSelectLic()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.V_1_buts2 = New System.Windows.Forms.TextBox()
        Me.V_1_dbl2 = New System.Windows.Forms.TextBox()
        Me.V_1_6m2 = New System.Windows.Forms.TextBox()
        Me.V_1_buts3 = New System.Windows.Forms.TextBox()
        Me.V_1_dbl3 = New System.Windows.Forms.TextBox()
        Me.V_1_arret3 = New System.Windows.Forms.TextBox()
        Me.V_1_6m3 = New System.Windows.Forms.TextBox()
        Me.PictureBoxLic = New System.Windows.Forms.PictureBox()
        CType(Me.LogoFFHB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRes.SuspendLayout()
        Me.TableScoreLettre.SuspendLayout()
        Me.Table_Observ.SuspendLayout()
        Me.TableResult.SuspendLayout()
        Me.TableGroupPer1.SuspendLayout()
        Me.TableGroupScore.SuspendLayout()
        Me.TableGroupPer2.SuspendLayout()
        Me.TableGroupPer3.SuspendLayout()
        Me.MenuStripFeuille.SuspendLayout()
        Me.ContextMenuListeJou.SuspendLayout()
        Me.GroupBoxCodeRenc.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.CodeGroup_Box.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutRes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TableLayoutPanelPrinc.SuspendLayout()
        Me.TabControlOnglet.SuspendLayout()
        Me.TabPageOff.SuspendLayout()
        Me.GroupBox_TypeArbitre.SuspendLayout()
        Me.TableOff.SuspendLayout()
        Me.TabPageRec.SuspendLayout()
        Me.TableRec.SuspendLayout()
        Me.TabPageVis.SuspendLayout()
        Me.TableVis.SuspendLayout()
        CType(Me.PictureBoxLic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Baskerville Old Face", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(200, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(336, 36)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "FEUILLE DE BEACH"
        '
        'Lab_Org
        '
        Me.Lab_Org.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_Org.Font = New System.Drawing.Font("Times New Roman", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Org.Location = New System.Drawing.Point(1, 102)
        Me.Lab_Org.MaximumSize = New System.Drawing.Size(1000, 30)
        Me.Lab_Org.Name = "Lab_Org"
        Me.Lab_Org.Size = New System.Drawing.Size(535, 28)
        Me.Lab_Org.TabIndex = 7
        Me.Lab_Org.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LogoFFHB
        '
        Me.LogoFFHB.Image = My.Resources.Resources.ff_handball_logo2
        Me.LogoFFHB.Location = New System.Drawing.Point(0, 27)
        Me.LogoFFHB.Name = "LogoFFHB"
        Me.LogoFFHB.Size = New System.Drawing.Size(119, 60)
        Me.LogoFFHB.TabIndex = 4
        Me.LogoFFHB.TabStop = False
        '
        'off_1_indkil
        '
        Me.off_1_indkil.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_indkil.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.off_1_indkil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.off_1_indkil.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.off_1_indkil.ForeColor = System.Drawing.Color.Blue
        Me.off_1_indkil.Location = New System.Drawing.Point(798, 29)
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
        Me.Button_Sig_Sec.Location = New System.Drawing.Point(820, 3)
        Me.Button_Sig_Sec.Name = "Button_Sig_Sec"
        Me.HelpProvider1.SetShowHelp(Me.Button_Sig_Sec, False)
        Me.Button_Sig_Sec.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Sec.TabIndex = 107
        Me.Button_Sig_Sec.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Secrétaire"
        Me.Button_Sig_Sec.UseVisualStyleBackColor = True
        '
        'TabPageRes
        '
        Me.TabPageRes.AutoScroll = True
        Me.TabPageRes.Controls.Add(Me.Label51)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_AccompEA)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_AccompEA)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_DelOff)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_DelOff)
        Me.TabPageRes.Controls.Add(Me.Label50)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_RespSalle)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_RespSalle)
        Me.TabPageRes.Controls.Add(Me.Label49)
        Me.TabPageRes.Controls.Add(Me.Label12)
        Me.TabPageRes.Controls.Add(Me.Select_statut_match)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Accomp)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Accomp)
        Me.TabPageRes.Controls.Add(Me.Label44)
        Me.TabPageRes.Controls.Add(Me.Label24)
        Me.TabPageRes.Controls.Add(Me.Label21)
        Me.TabPageRes.Controls.Add(Me.Label3)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Tut)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Tut)
        Me.TabPageRes.Controls.Add(Me.TableScoreLettre)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Chr)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Chr)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Sec)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Sec)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Suiv)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Suiv)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Del)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Del)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Arb2)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Arb2)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Arb1)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Arb1)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Vis)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Vis)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Rec)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Rec)
        Me.TabPageRes.Controls.Add(Me.Label66)
        Me.TabPageRes.Controls.Add(Me.Text_Blessures)
        Me.TabPageRes.Controls.Add(Me.Check_Rapport_Arb)
        Me.TabPageRes.Controls.Add(Me.Text_Rapport_Arb)
        Me.TabPageRes.Controls.Add(Me.Table_Observ)
        Me.TabPageRes.Controls.Add(Me.Label40)
        Me.TabPageRes.Controls.Add(Me.TableResult)
        Me.TabPageRes.Controls.Add(Me.Label2)
        Me.TabPageRes.Controls.Add(Me.Label5)
        Me.TabPageRes.Controls.Add(Me.Label17)
        Me.TabPageRes.Controls.Add(Me.Label20)
        Me.TabPageRes.Controls.Add(Me.Label39)
        Me.TabPageRes.Controls.Add(Me.Label43)
        Me.TabPageRes.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRes.Name = "TabPageRes"
        Me.HelpProvider1.SetShowHelp(Me.TabPageRes, True)
        Me.TabPageRes.Size = New System.Drawing.Size(1397, 699)
        Me.TabPageRes.TabIndex = 3
        Me.TabPageRes.Text = "Résultats"
        Me.TabPageRes.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.Enabled = False
        Me.Label51.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(684, 572)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(133, 30)
        Me.Label51.TabIndex = 138
        Me.Label51.Text = "Juge Accompagnateur Ecole Arbitrage Certifié"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Sig_AccompEA
        '
        Me.Label_Sig_AccompEA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_AccompEA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_AccompEA.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_AccompEA.Location = New System.Drawing.Point(685, 536)
        Me.Label_Sig_AccompEA.Name = "Label_Sig_AccompEA"
        Me.Label_Sig_AccompEA.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_AccompEA.TabIndex = 137
        Me.Label_Sig_AccompEA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_AccompEA
        '
        Me.Button_Sig_AccompEA.Location = New System.Drawing.Point(685, 482)
        Me.Button_Sig_AccompEA.Name = "Button_Sig_AccompEA"
        Me.Button_Sig_AccompEA.Size = New System.Drawing.Size(125, 51)
        Me.Button_Sig_AccompEA.TabIndex = 136
        Me.Button_Sig_AccompEA.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Juge Accompagnateur Ecole Arbitrage Certifié"
        Me.Button_Sig_AccompEA.UseVisualStyleBackColor = True
        '
        'Label_Sig_DelOff
        '
        Me.Label_Sig_DelOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_DelOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_DelOff.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_DelOff.Location = New System.Drawing.Point(820, 639)
        Me.Label_Sig_DelOff.Name = "Label_Sig_DelOff"
        Me.Label_Sig_DelOff.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_DelOff.TabIndex = 134
        Me.Label_Sig_DelOff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_DelOff
        '
        Me.Button_Sig_DelOff.Location = New System.Drawing.Point(820, 593)
        Me.Button_Sig_DelOff.Name = "Button_Sig_DelOff"
        Me.Button_Sig_DelOff.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_DelOff.TabIndex = 133
        Me.Button_Sig_DelOff.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & " Delegue Officiel"
        Me.Button_Sig_DelOff.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Enabled = False
        Me.Label50.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(823, 674)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(91, 15)
        Me.Label50.TabIndex = 135
        Me.Label50.Text = "Délégué Officiel"
        '
        'Label_Sig_RespSalle
        '
        Me.Label_Sig_RespSalle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_RespSalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_RespSalle.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_RespSalle.Location = New System.Drawing.Point(820, 537)
        Me.Label_Sig_RespSalle.Name = "Label_Sig_RespSalle"
        Me.Label_Sig_RespSalle.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_RespSalle.TabIndex = 131
        Me.Label_Sig_RespSalle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_RespSalle
        '
        Me.Button_Sig_RespSalle.Location = New System.Drawing.Point(820, 491)
        Me.Button_Sig_RespSalle.Name = "Button_Sig_RespSalle"
        Me.Button_Sig_RespSalle.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_RespSalle.TabIndex = 130
        Me.Button_Sig_RespSalle.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Responsable de Salle"
        Me.Button_Sig_RespSalle.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Enabled = False
        Me.Label49.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(823, 572)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(102, 15)
        Me.Label49.TabIndex = 132
        Me.Label49.Text = "Responsable Salle"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Arial Rounded MT Bold", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 117)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(99, 17)
        Me.Label12.TabIndex = 129
        Me.Label12.Text = "Statut Match"
        '
        'Select_statut_match
        '
        Me.Select_statut_match.AutoCompleteCustomSource.AddRange(New String() {"Match Joué", "Match Arrêté", "Match Non Joué"})
        Me.Select_statut_match.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Select_statut_match.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Select_statut_match.FormattingEnabled = True
        Me.Select_statut_match.Items.AddRange(New Object() {"Joué", "Non Joué", "Arrêté"})
        Me.Select_statut_match.Location = New System.Drawing.Point(114, 115)
        Me.Select_statut_match.Name = "Select_statut_match"
        Me.Select_statut_match.Size = New System.Drawing.Size(274, 24)
        Me.Select_statut_match.TabIndex = 128
        '
        'Label_Sig_Accomp
        '
        Me.Label_Sig_Accomp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Accomp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Accomp.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Accomp.Location = New System.Drawing.Point(685, 429)
        Me.Label_Sig_Accomp.Name = "Label_Sig_Accomp"
        Me.Label_Sig_Accomp.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Accomp.TabIndex = 126
        Me.Label_Sig_Accomp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_Accomp
        '
        Me.Button_Sig_Accomp.Location = New System.Drawing.Point(685, 383)
        Me.Button_Sig_Accomp.Name = "Button_Sig_Accomp"
        Me.Button_Sig_Accomp.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Accomp.TabIndex = 125
        Me.Button_Sig_Accomp.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Juge Accompagnateur"
        Me.Button_Sig_Accomp.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Enabled = False
        Me.Label44.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(688, 464)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(128, 15)
        Me.Label44.TabIndex = 127
        Me.Label44.Text = "Juge Accompagnateur"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Enabled = False
        Me.Label24.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(843, 178)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(92, 15)
        Me.Label24.TabIndex = 122
        Me.Label24.Text = "Chronométreur"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Enabled = False
        Me.Label21.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(839, 463)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 15)
        Me.Label21.TabIndex = 121
        Me.Label21.Text = "Tuteur de Table"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(687, 178)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 15)
        Me.Label3.TabIndex = 117
        Me.Label3.Text = "Officiel Resp. Visiteur"
        '
        'Label_Sig_Tut
        '
        Me.Label_Sig_Tut.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Tut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Tut.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Tut.Location = New System.Drawing.Point(820, 428)
        Me.Label_Sig_Tut.Name = "Label_Sig_Tut"
        Me.Label_Sig_Tut.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Tut.TabIndex = 113
        Me.Label_Sig_Tut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_Tut
        '
        Me.Button_Sig_Tut.Location = New System.Drawing.Point(820, 382)
        Me.Button_Sig_Tut.Name = "Button_Sig_Tut"
        Me.Button_Sig_Tut.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Tut.TabIndex = 112
        Me.Button_Sig_Tut.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Tuteur Table"
        Me.Button_Sig_Tut.UseVisualStyleBackColor = True
        '
        'TableScoreLettre
        '
        Me.TableScoreLettre.BackColor = System.Drawing.Color.White
        Me.TableScoreLettre.ColumnCount = 2
        Me.TableScoreLettre.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableScoreLettre.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableScoreLettre.Controls.Add(Me.Check_FO_Rec, 0, 0)
        Me.TableScoreLettre.Controls.Add(Me.Check_FO_Vis, 1, 0)
        Me.TableScoreLettre.Controls.Add(Me.Text_result_en_lettres, 0, 1)
        Me.TableScoreLettre.Location = New System.Drawing.Point(0, 146)
        Me.TableScoreLettre.Name = "TableScoreLettre"
        Me.TableScoreLettre.RowCount = 2
        Me.TableScoreLettre.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableScoreLettre.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableScoreLettre.Size = New System.Drawing.Size(676, 75)
        Me.TableScoreLettre.TabIndex = 111
        '
        'Check_FO_Rec
        '
        Me.Check_FO_Rec.AutoSize = True
        Me.Check_FO_Rec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_FO_Rec.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_FO_Rec.Location = New System.Drawing.Point(3, 3)
        Me.Check_FO_Rec.Name = "Check_FO_Rec"
        Me.Check_FO_Rec.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_FO_Rec.Size = New System.Drawing.Size(83, 17)
        Me.Check_FO_Rec.TabIndex = 85
        Me.Check_FO_Rec.Text = "Absence"
        Me.Check_FO_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check_FO_Rec.UseVisualStyleBackColor = False
        '
        'Check_FO_Vis
        '
        Me.Check_FO_Vis.AutoSize = True
        Me.Check_FO_Vis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_FO_Vis.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_FO_Vis.Location = New System.Drawing.Point(341, 3)
        Me.Check_FO_Vis.Name = "Check_FO_Vis"
        Me.Check_FO_Vis.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_FO_Vis.Size = New System.Drawing.Size(91, 17)
        Me.Check_FO_Vis.TabIndex = 86
        Me.Check_FO_Vis.Text = "Absence "
        Me.Check_FO_Vis.UseVisualStyleBackColor = False
        '
        'Text_result_en_lettres
        '
        Me.Text_result_en_lettres.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TableScoreLettre.SetColumnSpan(Me.Text_result_en_lettres, 2)
        Me.Text_result_en_lettres.Enabled = False
        Me.Text_result_en_lettres.Location = New System.Drawing.Point(0, 28)
        Me.Text_result_en_lettres.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Text_result_en_lettres.Multiline = True
        Me.Text_result_en_lettres.Name = "Text_result_en_lettres"
        Me.Text_result_en_lettres.Size = New System.Drawing.Size(676, 53)
        Me.Text_result_en_lettres.TabIndex = 87
        Me.Text_result_en_lettres.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label_Sig_Chr
        '
        Me.Label_Sig_Chr.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Label_Sig_Chr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Chr.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Chr.Location = New System.Drawing.Point(820, 143)
        Me.Label_Sig_Chr.Name = "Label_Sig_Chr"
        Me.Label_Sig_Chr.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Chr.TabIndex = 110
        Me.Label_Sig_Chr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_Chr
        '
        Me.Button_Sig_Chr.Location = New System.Drawing.Point(820, 95)
        Me.Button_Sig_Chr.Name = "Button_Sig_Chr"
        Me.Button_Sig_Chr.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Chr.TabIndex = 109
        Me.Button_Sig_Chr.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Chronométreur"
        Me.Button_Sig_Chr.UseVisualStyleBackColor = True
        '
        'Label_Sig_Sec
        '
        Me.Label_Sig_Sec.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Label_Sig_Sec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Sec.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Sec.Location = New System.Drawing.Point(820, 48)
        Me.Label_Sig_Sec.Name = "Label_Sig_Sec"
        Me.Label_Sig_Sec.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Sec.TabIndex = 108
        Me.Label_Sig_Sec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Sig_Suiv
        '
        Me.Label_Sig_Suiv.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Suiv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Suiv.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Suiv.Location = New System.Drawing.Point(820, 331)
        Me.Label_Sig_Suiv.Name = "Label_Sig_Suiv"
        Me.Label_Sig_Suiv.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Suiv.TabIndex = 106
        Me.Label_Sig_Suiv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_Suiv
        '
        Me.Button_Sig_Suiv.Location = New System.Drawing.Point(820, 286)
        Me.Button_Sig_Suiv.Name = "Button_Sig_Suiv"
        Me.Button_Sig_Suiv.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Suiv.TabIndex = 105
        Me.Button_Sig_Suiv.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Juge Observateur"
        Me.Button_Sig_Suiv.UseVisualStyleBackColor = True
        '
        'Label_Sig_Del
        '
        Me.Label_Sig_Del.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Del.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Del.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Del.Location = New System.Drawing.Point(820, 238)
        Me.Label_Sig_Del.Name = "Label_Sig_Del"
        Me.Label_Sig_Del.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Del.TabIndex = 104
        Me.Label_Sig_Del.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_Del
        '
        Me.Button_Sig_Del.Location = New System.Drawing.Point(820, 193)
        Me.Button_Sig_Del.Name = "Button_Sig_Del"
        Me.Button_Sig_Del.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Del.TabIndex = 103
        Me.Button_Sig_Del.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Juge Délégué"
        Me.Button_Sig_Del.UseVisualStyleBackColor = True
        '
        'Label_Sig_Arb2
        '
        Me.Label_Sig_Arb2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Arb2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Arb2.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Arb2.Location = New System.Drawing.Point(685, 331)
        Me.Label_Sig_Arb2.Name = "Label_Sig_Arb2"
        Me.Label_Sig_Arb2.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Arb2.TabIndex = 100
        Me.Label_Sig_Arb2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_Arb2
        '
        Me.Button_Sig_Arb2.Location = New System.Drawing.Point(680, 286)
        Me.Button_Sig_Arb2.Name = "Button_Sig_Arb2"
        Me.Button_Sig_Arb2.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Arb2.TabIndex = 99
        Me.Button_Sig_Arb2.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Juge Arbitre 2"
        Me.Button_Sig_Arb2.UseVisualStyleBackColor = True
        '
        'Label_Sig_Arb1
        '
        Me.Label_Sig_Arb1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Arb1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Arb1.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Arb1.Location = New System.Drawing.Point(685, 238)
        Me.Label_Sig_Arb1.Name = "Label_Sig_Arb1"
        Me.Label_Sig_Arb1.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Arb1.TabIndex = 98
        Me.Label_Sig_Arb1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_Arb1
        '
        Me.Button_Sig_Arb1.Location = New System.Drawing.Point(681, 193)
        Me.Button_Sig_Arb1.Name = "Button_Sig_Arb1"
        Me.Button_Sig_Arb1.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Arb1.TabIndex = 97
        Me.Button_Sig_Arb1.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Juge Arbitre 1"
        Me.Button_Sig_Arb1.UseVisualStyleBackColor = True
        '
        'Label_Sig_Vis
        '
        Me.Label_Sig_Vis.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Label_Sig_Vis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Vis.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Vis.Location = New System.Drawing.Point(685, 143)
        Me.Label_Sig_Vis.Name = "Label_Sig_Vis"
        Me.Label_Sig_Vis.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Vis.TabIndex = 96
        Me.Label_Sig_Vis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_Vis
        '
        Me.Button_Sig_Vis.Location = New System.Drawing.Point(683, 95)
        Me.Button_Sig_Vis.Name = "Button_Sig_Vis"
        Me.Button_Sig_Vis.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Vis.TabIndex = 95
        Me.Button_Sig_Vis.Text = "Signature Visiteur"
        Me.Button_Sig_Vis.UseVisualStyleBackColor = True
        '
        'Label_Sig_Rec
        '
        Me.Label_Sig_Rec.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Label_Sig_Rec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Rec.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Rec.Location = New System.Drawing.Point(685, 48)
        Me.Label_Sig_Rec.Name = "Label_Sig_Rec"
        Me.Label_Sig_Rec.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Rec.TabIndex = 94
        Me.Label_Sig_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_Sig_Rec
        '
        Me.Button_Sig_Rec.Location = New System.Drawing.Point(683, 3)
        Me.Button_Sig_Rec.Name = "Button_Sig_Rec"
        Me.Button_Sig_Rec.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Rec.TabIndex = 93
        Me.Button_Sig_Rec.Text = "Signature Recevant"
        Me.Button_Sig_Rec.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.White
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(3, 444)
        Me.Label66.Margin = New System.Windows.Forms.Padding(0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(169, 20)
        Me.Label66.TabIndex = 92
        Me.Label66.Text = "Blessures Joueurs"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Text_Blessures
        '
        Me.Text_Blessures.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text_Blessures.Location = New System.Drawing.Point(0, 477)
        Me.Text_Blessures.Multiline = True
        Me.Text_Blessures.Name = "Text_Blessures"
        Me.Text_Blessures.ReadOnly = True
        Me.Text_Blessures.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text_Blessures.Size = New System.Drawing.Size(678, 69)
        Me.Text_Blessures.TabIndex = 91
        '
        'Check_Rapport_Arb
        '
        Me.Check_Rapport_Arb.AutoSize = True
        Me.Check_Rapport_Arb.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_Rapport_Arb.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_Rapport_Arb.Location = New System.Drawing.Point(3, 345)
        Me.Check_Rapport_Arb.Name = "Check_Rapport_Arb"
        Me.Check_Rapport_Arb.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_Rapport_Arb.Size = New System.Drawing.Size(147, 20)
        Me.Check_Rapport_Arb.TabIndex = 90
        Me.Check_Rapport_Arb.Text = "Rapport Arbitre"
        Me.Check_Rapport_Arb.UseVisualStyleBackColor = False
        '
        'Text_Rapport_Arb
        '
        Me.Text_Rapport_Arb.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text_Rapport_Arb.Enabled = False
        Me.Text_Rapport_Arb.Location = New System.Drawing.Point(4, 371)
        Me.Text_Rapport_Arb.Multiline = True
        Me.Text_Rapport_Arb.Name = "Text_Rapport_Arb"
        Me.Text_Rapport_Arb.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text_Rapport_Arb.Size = New System.Drawing.Size(678, 69)
        Me.Text_Rapport_Arb.TabIndex = 89
        '
        'Table_Observ
        '
        Me.Table_Observ.BackColor = System.Drawing.Color.White
        Me.Table_Observ.ColumnCount = 2
        Me.Table_Observ.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Table_Observ.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.Table_Observ.Controls.Add(Me.Text_Obs_Vis, 1, 1)
        Me.Table_Observ.Controls.Add(Me.Check_Obs_Rec, 0, 0)
        Me.Table_Observ.Controls.Add(Me.Check_Obs_Vis, 1, 0)
        Me.Table_Observ.Controls.Add(Me.Text_Obs_Rec, 0, 1)
        Me.Table_Observ.Location = New System.Drawing.Point(1, 230)
        Me.Table_Observ.Name = "Table_Observ"
        Me.Table_Observ.RowCount = 2
        Me.Table_Observ.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.74227!))
        Me.Table_Observ.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 75.25773!))
        Me.Table_Observ.Size = New System.Drawing.Size(676, 109)
        Me.Table_Observ.TabIndex = 88
        '
        'Text_Obs_Vis
        '
        Me.Text_Obs_Vis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text_Obs_Vis.Enabled = False
        Me.Text_Obs_Vis.Location = New System.Drawing.Point(341, 29)
        Me.Text_Obs_Vis.Multiline = True
        Me.Text_Obs_Vis.Name = "Text_Obs_Vis"
        Me.Text_Obs_Vis.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text_Obs_Vis.Size = New System.Drawing.Size(332, 69)
        Me.Text_Obs_Vis.TabIndex = 89
        '
        'Check_Obs_Rec
        '
        Me.Check_Obs_Rec.AutoSize = True
        Me.Check_Obs_Rec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_Obs_Rec.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check_Obs_Rec.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_Obs_Rec.Location = New System.Drawing.Point(3, 3)
        Me.Check_Obs_Rec.Name = "Check_Obs_Rec"
        Me.Check_Obs_Rec.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_Obs_Rec.Size = New System.Drawing.Size(250, 20)
        Me.Check_Obs_Rec.TabIndex = 86
        Me.Check_Obs_Rec.Text = "Réclamations             CLUB_RECEVANT"
        Me.Check_Obs_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check_Obs_Rec.UseVisualStyleBackColor = True
        '
        'Check_Obs_Vis
        '
        Me.Check_Obs_Vis.AutoSize = True
        Me.Check_Obs_Vis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_Obs_Vis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check_Obs_Vis.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_Obs_Vis.Location = New System.Drawing.Point(341, 3)
        Me.Check_Obs_Vis.Name = "Check_Obs_Vis"
        Me.Check_Obs_Vis.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_Obs_Vis.Size = New System.Drawing.Size(129, 20)
        Me.Check_Obs_Vis.TabIndex = 87
        Me.Check_Obs_Vis.Text = "Réclamations CLUB_VISITEUR"
        Me.Check_Obs_Vis.UseVisualStyleBackColor = False
        '
        'Text_Obs_Rec
        '
        Me.Text_Obs_Rec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text_Obs_Rec.Enabled = False
        Me.Text_Obs_Rec.Location = New System.Drawing.Point(3, 29)
        Me.Text_Obs_Rec.Multiline = True
        Me.Text_Obs_Rec.Name = "Text_Obs_Rec"
        Me.Text_Obs_Rec.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text_Obs_Rec.Size = New System.Drawing.Size(332, 69)
        Me.Text_Obs_Rec.TabIndex = 88
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(0, 3)
        Me.Label40.Margin = New System.Windows.Forms.Padding(0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(680, 27)
        Me.Label40.TabIndex = 84
        Me.Label40.Text = "SAISIE DES SCORES "
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableResult
        '
        Me.TableResult.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableResult.BackColor = System.Drawing.Color.White
        Me.TableResult.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.TableResult.ColumnCount = 4
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableResult.Controls.Add(Me.TableGroupPer1, 0, 0)
        Me.TableResult.Controls.Add(Me.TableGroupScore, 3, 0)
        Me.TableResult.Controls.Add(Me.TableGroupPer2, 1, 0)
        Me.TableResult.Controls.Add(Me.TableGroupPer3, 2, 0)
        Me.TableResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableResult.ForeColor = System.Drawing.SystemColors.Desktop
        Me.TableResult.Location = New System.Drawing.Point(0, 30)
        Me.TableResult.Margin = New System.Windows.Forms.Padding(0)
        Me.TableResult.Name = "TableResult"
        Me.TableResult.RowCount = 1
        Me.TableResult.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableResult.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.TableResult.Size = New System.Drawing.Size(678, 83)
        Me.TableResult.TabIndex = 0
        '
        'TableGroupPer1
        '
        Me.TableGroupPer1.AutoSize = True
        Me.TableGroupPer1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupPer1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableGroupPer1.ColumnCount = 2
        Me.TableGroupPer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupPer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupPer1.Controls.Add(Me.LabelPer1, 0, 0)
        Me.TableGroupPer1.Controls.Add(Me.TextLabA1, 0, 1)
        Me.TableGroupPer1.Controls.Add(Me.TextLabB1, 1, 1)
        Me.TableGroupPer1.Controls.Add(Me.Text_RP1B, 1, 2)
        Me.TableGroupPer1.Controls.Add(Me.Text_RP1A, 0, 2)
        Me.TableGroupPer1.Location = New System.Drawing.Point(5, 5)
        Me.TableGroupPer1.Name = "TableGroupPer1"
        Me.TableGroupPer1.RowCount = 3
        Me.TableGroupPer1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer1.Size = New System.Drawing.Size(161, 75)
        Me.TableGroupPer1.TabIndex = 80
        '
        'LabelPer1
        '
        Me.LabelPer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupPer1.SetColumnSpan(Me.LabelPer1, 2)
        Me.LabelPer1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPer1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPer1.Location = New System.Drawing.Point(1, 1)
        Me.LabelPer1.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPer1.Name = "LabelPer1"
        Me.LabelPer1.Size = New System.Drawing.Size(159, 27)
        Me.LabelPer1.TabIndex = 54
        Me.LabelPer1.Text = "Periode 1"
        Me.LabelPer1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextLabA1
        '
        Me.TextLabA1.BackColor = System.Drawing.Color.LightGray
        Me.TextLabA1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Call Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
