Partial Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        'V_1_NUM
        Me.V_1_NUM.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_NUM.ForeColor = System.Drawing.Color.Blue
        Me.V_1_NUM.Location = New System.Drawing.Point(92, 50)
        Me.V_1_NUM.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_NUM.Name = "V_1_NUM"
        Me.V_1_NUM.Size = New System.Drawing.Size(36, 21)
        Me.V_1_NUM.TabIndex = 1
        Me.V_1_NUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label59
        Me.Label59.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label59.Enabled = False
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(68, 29)
        Me.Label59.Margin = New System.Windows.Forms.Padding(0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(22, 20)
        Me.Label59.TabIndex = 55
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label61
        Me.Label61.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label61.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableVis.SetColumnSpan(Me.Label61, 6)
        Me.Label61.Enabled = False
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(1, 1)
        Me.Label61.Margin = New System.Windows.Forms.Padding(0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(314, 27)
        Me.Label61.TabIndex = 49
        Me.Label61.Text = "VISITEUR"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label_NomVis
        Me.Label_NomVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label_NomVis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_NomVis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableVis.SetColumnSpan(Me.Label_NomVis, 8)
        Me.Label_NomVis.Enabled = False
        Me.Label_NomVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NomVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_NomVis.Location = New System.Drawing.Point(316, 1)
        Me.Label_NomVis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_NomVis.Name = "Label_NomVis"
        Me.Label_NomVis.Size = New System.Drawing.Size(500, 27)
        Me.Label_NomVis.TabIndex = 59
        Me.Label_NomVis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'V_1_buttondel
        Me.V_1_buttondel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.V_1_buttondel.Image = Global.SaisieFeuilleHand.My.Resources.Resources.supp
        Me.V_1_buttondel.Location = New System.Drawing.Point(1, 50)
        Me.V_1_buttondel.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_buttondel.Name = "V_1_buttondel"
        Me.V_1_buttondel.Size = New System.Drawing.Size(21, 20)
        Me.V_1_buttondel.TabIndex = 0
        Me.V_1_buttondel.UseVisualStyleBackColor = False
        'V_1_label
        Me.V_1_label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.V_1_label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_label.ForeColor = System.Drawing.Color.Black
        Me.V_1_label.Location = New System.Drawing.Point(24, 50)
        Me.V_1_label.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_label.Name = "V_1_label"
        Me.V_1_label.Size = New System.Drawing.Size(42, 20)
        Me.V_1_label.TabIndex = 0
        Me.V_1_label.Text = "JV01"
        Me.V_1_label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label69
        Me.Label69.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label69.Enabled = False
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(1, 29)
        Me.Label69.Margin = New System.Windows.Forms.Padding(0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(22, 20)
        Me.Label69.TabIndex = 57
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label70
        Me.Label70.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label70.Enabled = False
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(24, 29)
        Me.Label70.Margin = New System.Windows.Forms.Padding(0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(42, 20)
        Me.Label70.TabIndex = 52
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'V_1_ButtonBlessure
        Me.V_1_ButtonBlessure.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.V_1_ButtonBlessure.Image = Global.SaisieFeuilleHand.My.Resources.Resources.blessure
        Me.V_1_ButtonBlessure.Location = New System.Drawing.Point(67, 50)
        Me.V_1_ButtonBlessure.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_ButtonBlessure.Name = "V_1_ButtonBlessure"
        Me.V_1_ButtonBlessure.Size = New System.Drawing.Size(24, 20)
        Me.V_1_ButtonBlessure.TabIndex = 0
        Me.V_1_ButtonBlessure.UseVisualStyleBackColor = False
        'V_1_exp
        Me.V_1_exp.AutoSize = True
        Me.V_1_exp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_exp.Location = New System.Drawing.Point(129, 50)
        Me.V_1_exp.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_exp.Name = "V_1_exp"
        Me.V_1_exp.Padding = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.V_1_exp.Size = New System.Drawing.Size(35, 20)
        Me.V_1_exp.TabIndex = 165
        Me.V_1_exp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_exp.UseVisualStyleBackColor = False
        'Label71
        Me.Label71.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label71.Enabled = False
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(129, 29)
        Me.Label71.Margin = New System.Windows.Forms.Padding(0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(35, 20)
        Me.Label71.TabIndex = 75
        Me.Label71.Text = "Cap"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'LabelNomVis
        Me.LabelNomVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelNomVis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelNomVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNomVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNomVis.Location = New System.Drawing.Point(165, 29)
        Me.LabelNomVis.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelNomVis.Name = "LabelNomVis"
        Me.LabelNomVis.Size = New System.Drawing.Size(150, 20)
        Me.LabelNomVis.TabIndex = 53
        Me.LabelNomVis.Text = "Nom"
        Me.LabelNomVis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'LabelLicVis
        Me.LabelLicVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelLicVis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelLicVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLicVis.Location = New System.Drawing.Point(460, 29)
        Me.LabelLicVis.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelLicVis.Name = "LabelLicVis"
        Me.LabelLicVis.Size = New System.Drawing.Size(110, 20)
        Me.LabelLicVis.TabIndex = 54
        Me.LabelLicVis.Text = "Licence"
        Me.LabelLicVis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label74
        Me.Label74.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label74.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label74.Enabled = False
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label74.Location = New System.Drawing.Point(571, 29)
        Me.Label74.Margin = New System.Windows.Forms.Padding(0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(47, 20)
        Me.Label74.TabIndex = 15
        Me.Label74.Text = "Type"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label75
        Me.Label75.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label75.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label75.Enabled = False
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label75.Location = New System.Drawing.Point(650, 29)
        Me.Label75.Margin = New System.Windows.Forms.Padding(0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(43, 20)
        Me.Label75.TabIndex = 60
        Me.Label75.Text = "BUTS"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label76
        Me.Label76.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label76.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label76.Enabled = False
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label76.Location = New System.Drawing.Point(694, 29)
        Me.Label76.Margin = New System.Windows.Forms.Padding(0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(40, 20)
        Me.Label76.TabIndex = 61
        Me.Label76.Text = "7m"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label77
        Me.Label77.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label77.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label77.Enabled = False
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.Location = New System.Drawing.Point(776, 29)
        Me.Label77.Margin = New System.Windows.Forms.Padding(0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(40, 20)
        Me.Label77.TabIndex = 62
        Me.Label77.Text = "Arrêts"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label78
        Me.Label78.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label78.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label78.Enabled = False
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label78.Location = New System.Drawing.Point(817, 29)
        Me.Label78.Margin = New System.Windows.Forms.Padding(0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(21, 20)
        Me.Label78.TabIndex = 65
        Me.Label78.Text = "AV"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label79
        Me.Label79.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label79.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label79.Enabled = False
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label79.Location = New System.Drawing.Point(839, 29)
        Me.Label79.Margin = New System.Windows.Forms.Padding(0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(19, 20)
        Me.Label79.TabIndex = 66
        Me.Label79.Text = "2'"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label80
        Me.Label80.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label80.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label80.Enabled = False
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label80.Location = New System.Drawing.Point(859, 29)
        Me.Label80.Margin = New System.Windows.Forms.Padding(0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(19, 20)
        Me.Label80.TabIndex = 69
        Me.Label80.Text = "2'"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label82
        Me.Label82.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label82.Enabled = False
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label82.Location = New System.Drawing.Point(879, 29)
        Me.Label82.Margin = New System.Windows.Forms.Padding(0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(19, 20)
        Me.Label82.TabIndex = 72
        Me.Label82.Text = "2'"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'V_1_typlic
        Me.V_1_typlic.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.V_1_typlic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_typlic.Enabled = False
        Me.V_1_typlic.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_typlic.ForeColor = System.Drawing.Color.Blue
        Me.V_1_typlic.Location = New System.Drawing.Point(571, 50)
        Me.V_1_typlic.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_typlic.Name = "V_1_typlic"
        Me.V_1_typlic.ReadOnly = True
        Me.V_1_typlic.Size = New System.Drawing.Size(47, 21)
        Me.V_1_typlic.TabIndex = 0
        'V_1_dis
        Me.V_1_dis.AutoSize = True
        Me.V_1_dis.BackColor = System.Drawing.Color.Red
        Me.V_1_dis.Location = New System.Drawing.Point(899, 50)
        Me.V_1_dis.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_dis.Name = "V_1_dis"
        Me.V_1_dis.Padding = New System.Windows.Forms.Padding(3)
        Me.V_1_dis.Size = New System.Drawing.Size(21, 20)
        Me.V_1_dis.TabIndex = 0
        Me.V_1_dis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_dis.UseVisualStyleBackColor = False
        'V_1_2mn3
        Me.V_1_2mn3.AutoSize = True
        Me.V_1_2mn3.BackColor = System.Drawing.Color.Goldenrod
        Me.V_1_2mn3.Location = New System.Drawing.Point(879, 50)
        Me.V_1_2mn3.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_2mn3.Name = "V_1_2mn3"
        Me.V_1_2mn3.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.V_1_2mn3.Size = New System.Drawing.Size(19, 20)
        Me.V_1_2mn3.TabIndex = 0
        Me.V_1_2mn3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_2mn3.UseVisualStyleBackColor = False
        'V_1_avt
        Me.V_1_avt.AutoSize = True
        Me.V_1_avt.BackColor = System.Drawing.Color.Yellow
        Me.V_1_avt.Location = New System.Drawing.Point(817, 50)
        Me.V_1_avt.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_avt.Name = "V_1_avt"
        Me.V_1_avt.Padding = New System.Windows.Forms.Padding(3)
        Me.V_1_avt.Size = New System.Drawing.Size(21, 20)
        Me.V_1_avt.TabIndex = 0
        Me.V_1_avt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_avt.UseVisualStyleBackColor = False
        'V_1_2mn1
        Me.V_1_2mn1.AutoSize = True
        Me.V_1_2mn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_2mn1.Location = New System.Drawing.Point(839, 50)
        Me.V_1_2mn1.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_2mn1.Name = "V_1_2mn1"
        Me.V_1_2mn1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.V_1_2mn1.Size = New System.Drawing.Size(19, 20)
        Me.V_1_2mn1.TabIndex = 0
        Me.V_1_2mn1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_2mn1.UseVisualStyleBackColor = False
        'V_1_2mn2
        Me.V_1_2mn2.AutoSize = True
        Me.V_1_2mn2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_2mn2.Location = New System.Drawing.Point(859, 50)
        Me.V_1_2mn2.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_2mn2.Name = "V_1_2mn2"
        Me.V_1_2mn2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.V_1_2mn2.Size = New System.Drawing.Size(19, 20)
        Me.V_1_2mn2.TabIndex = 0
        Me.V_1_2mn2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_2mn2.UseVisualStyleBackColor = False
        'V_1_buts
        Me.V_1_buts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_buts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_buts.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_buts.ForeColor = System.Drawing.Color.Blue
        Me.V_1_buts.Location = New System.Drawing.Point(650, 50)
        Me.V_1_buts.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_buts.Name = "V_1_buts"
        Me.V_1_buts.Size = New System.Drawing.Size(43, 21)
        Me.V_1_buts.TabIndex = 122
        Me.V_1_buts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'V_1_7m
        Me.V_1_7m.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_7m.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_7m.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_7m.ForeColor = System.Drawing.Color.Blue
        Me.V_1_7m.Location = New System.Drawing.Point(694, 50)
        Me.V_1_7m.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_7m.Name = "V_1_7m"
        Me.V_1_7m.Size = New System.Drawing.Size(40, 21)
        Me.V_1_7m.TabIndex = 0
        Me.V_1_7m.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'V_1_tirs
        Me.V_1_tirs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_tirs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_tirs.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_tirs.ForeColor = System.Drawing.Color.Blue
        Me.V_1_tirs.Location = New System.Drawing.Point(735, 50)
        Me.V_1_tirs.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_tirs.Name = "V_1_tirs"
        Me.V_1_tirs.Size = New System.Drawing.Size(40, 21)
        Me.V_1_tirs.TabIndex = 0
        Me.V_1_tirs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'V_1_nom
        Me.V_1_nom.affclub = False
        Me.V_1_nom.afflic = False
        Me.V_1_nom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.V_1_nom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_nom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_nom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.V_1_nom.ForeColor = System.Drawing.Color.Blue
        Me.V_1_nom.LicSelected = Nothing
        Me.V_1_nom.ListeActive = False
        Me.V_1_nom.Location = New System.Drawing.Point(165, 50)
        Me.V_1_nom.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_nom.Name = "V_1_nom"
        Me.V_1_nom.OffsetX = 0
        Me.V_1_nom.OffsetY = 0
        Me.V_1_nom.Size = New System.Drawing.Size(150, 21)
        Me.V_1_nom.TabIndex = 32
        Me.V_1_nom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label81
        Me.Label81.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label81.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label81.Enabled = False
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label81.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label81.Location = New System.Drawing.Point(899, 29)
        Me.Label81.Margin = New System.Windows.Forms.Padding(0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(21, 20)
        Me.Label81.TabIndex = 73
        Me.Label81.Text = "DI"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'TabPageRes
        Me.TabPageRes.AutoScroll = True
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Sec)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_DelOff)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_DelOff)
        Me.TabPageRes.Controls.Add(Me.Label50)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_RespSalle)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_RespSalle)
        Me.TabPageRes.Controls.Add(Me.Label49)
        Me.TabPageRes.Controls.Add(Me.Label12)
        Me.TabPageRes.Controls.Add(Me.Select_statut_match)
        Me.TabPageRes.Controls.Add(Me.Label44)
        Me.TabPageRes.Controls.Add(Me.Label24)
        Me.TabPageRes.Controls.Add(Me.Label21)
        Me.TabPageRes.Controls.Add(Me.Label3)
        Me.TabPageRes.Controls.Add(Me.CheckBox_CommResultat)
        Me.TabPageRes.Controls.Add(Me.Text_CommResultat)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Tut)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Tut)
        Me.TabPageRes.Controls.Add(Me.TableScoreLettre)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Chr)
        Me.TabPageRes.Controls.Add(Me.Button_Sig_Chr)
        Me.TabPageRes.Controls.Add(Me.Label_Sig_Sec)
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
        Me.TabPageRes.Controls.Add(Me.Label39)
        Me.TabPageRes.Controls.Add(Me.Label43)
        Me.TabPageRes.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRes.Name = "TabPageRes"
        Me.TabPageRes.Size = New System.Drawing.Size(951, 694)
        Me.TabPageRes.TabIndex = 3
        Me.TabPageRes.Text = "Résultats"
        Me.TabPageRes.UseVisualStyleBackColor = True
        'Label_Sig_DelOff
        Me.Label_Sig_DelOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_DelOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_DelOff.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_DelOff.Location = New System.Drawing.Point(687, 533)
        Me.Label_Sig_DelOff.Name = "Label_Sig_DelOff"
        Me.Label_Sig_DelOff.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_DelOff.TabIndex = 134
        Me.Label_Sig_DelOff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_DelOff
        Me.Button_Sig_DelOff.Location = New System.Drawing.Point(687, 486)
        Me.Button_Sig_DelOff.Name = "Button_Sig_DelOff"
        Me.Button_Sig_DelOff.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_DelOff.TabIndex = 133
        Me.Button_Sig_DelOff.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & " Delegue Officiel"
        Me.Button_Sig_DelOff.UseVisualStyleBackColor = True
        'Label50
        Me.Label50.AutoSize = True
        Me.Label50.Enabled = False
        Me.Label50.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(705, 568)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(91, 15)
        Me.Label50.TabIndex = 135
        Me.Label50.Text = "Délégué Officiel"
        'Label_Sig_RespSalle
        Me.Label_Sig_RespSalle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_RespSalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_RespSalle.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_RespSalle.Location = New System.Drawing.Point(820, 48)
        Me.Label_Sig_RespSalle.Name = "Label_Sig_RespSalle"
        Me.Label_Sig_RespSalle.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_RespSalle.TabIndex = 131
        Me.Label_Sig_RespSalle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_RespSalle
        Me.Button_Sig_RespSalle.Location = New System.Drawing.Point(820, 3)
        Me.Button_Sig_RespSalle.Name = "Button_Sig_RespSalle"
        Me.Button_Sig_RespSalle.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_RespSalle.TabIndex = 130
        Me.Button_Sig_RespSalle.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Responsable de Salle"
        Me.Button_Sig_RespSalle.UseVisualStyleBackColor = True
        'Label49
        Me.Label49.AutoSize = True
        Me.Label49.Enabled = False
        Me.Label49.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(823, 81)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(102, 15)
        Me.Label49.TabIndex = 132
        Me.Label49.Text = "Responsable Salle"
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Arial Rounded MT Bold", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 117)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(99, 17)
        Me.Label12.TabIndex = 129
        Me.Label12.Text = "Statut Match"
        'Select_statut_match
        Me.Select_statut_match.AutoCompleteCustomSource.AddRange(New String() {"Match Joué", "Match Arrêté", "Match Non Joué"})
        Me.Select_statut_match.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Select_statut_match.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Select_statut_match.FormattingEnabled = True
        Me.Select_statut_match.Items.AddRange(New Object() {"Joué", "Non Joué", "Arrêté"})
        Me.Select_statut_match.Location = New System.Drawing.Point(114, 115)
        Me.Select_statut_match.Name = "Select_statut_match"
        Me.Select_statut_match.Size = New System.Drawing.Size(274, 24)
        Me.Select_statut_match.TabIndex = 128
        'Label44
        Me.Label44.AutoSize = True
        Me.Label44.Enabled = False
        Me.Label44.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(686, 463)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(128, 15)
        Me.Label44.TabIndex = 127
        Me.Label44.Text = "Juge Accompagnateur"
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Enabled = False
        Me.Label24.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(843, 270)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(92, 15)
        Me.Label24.TabIndex = 122
        Me.Label24.Text = "Chronométreur"
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Enabled = False
        Me.Label21.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(839, 365)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 15)
        Me.Label21.TabIndex = 121
        Me.Label21.Text = "Tuteur de Table"
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(687, 178)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 15)
        Me.Label3.TabIndex = 117
        Me.Label3.Text = "Officiel Resp. Visiteur"
        'CheckBox_CommResultat
        Me.CheckBox_CommResultat.AutoSize = True
        Me.CheckBox_CommResultat.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox_CommResultat.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_CommResultat.Location = New System.Drawing.Point(3, 446)
        Me.CheckBox_CommResultat.Name = "CheckBox_CommResultat"
        Me.CheckBox_CommResultat.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CheckBox_CommResultat.Size = New System.Drawing.Size(250, 20)
        Me.CheckBox_CommResultat.TabIndex = 115
        Me.CheckBox_CommResultat.Text = "Observations-Colle et Résine"
        Me.CheckBox_CommResultat.UseVisualStyleBackColor = False
        'Text_CommResultat
        Me.Text_CommResultat.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text_CommResultat.Enabled = False
        Me.Text_CommResultat.Location = New System.Drawing.Point(3, 468)
        Me.Text_CommResultat.Multiline = True
        Me.Text_CommResultat.Name = "Text_CommResultat"
        Me.Text_CommResultat.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text_CommResultat.Size = New System.Drawing.Size(678, 69)
        Me.Text_CommResultat.TabIndex = 114
        'Label_Sig_Tut
        Me.Label_Sig_Tut.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Tut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Tut.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Tut.Location = New System.Drawing.Point(820, 330)
        Me.Label_Sig_Tut.Name = "Label_Sig_Tut"
        Me.Label_Sig_Tut.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Tut.TabIndex = 113
        Me.Label_Sig_Tut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_Tut
        Me.Button_Sig_Tut.Location = New System.Drawing.Point(820, 285)
        Me.Button_Sig_Tut.Name = "Button_Sig_Tut"
        Me.Button_Sig_Tut.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Tut.TabIndex = 112
        Me.Button_Sig_Tut.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Tuteur Table"
        Me.Button_Sig_Tut.UseVisualStyleBackColor = True
        'TableScoreLettre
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
        'Check_FO_Rec
        Me.Check_FO_Rec.AutoSize = True
        Me.Check_FO_Rec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_FO_Rec.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_FO_Rec.Location = New System.Drawing.Point(3, 3)
        Me.Check_FO_Rec.Name = "Check_FO_Rec"
        Me.Check_FO_Rec.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_FO_Rec.Size = New System.Drawing.Size(82, 17)
        Me.Check_FO_Rec.TabIndex = 85
        Me.Check_FO_Rec.Text = "Absence"
        Me.Check_FO_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check_FO_Rec.UseVisualStyleBackColor = False
        'Check_FO_Vis
        Me.Check_FO_Vis.AutoSize = True
        Me.Check_FO_Vis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_FO_Vis.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_FO_Vis.Location = New System.Drawing.Point(341, 3)
        Me.Check_FO_Vis.Name = "Check_FO_Vis"
        Me.Check_FO_Vis.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_FO_Vis.Size = New System.Drawing.Size(90, 17)
        Me.Check_FO_Vis.TabIndex = 86
        Me.Check_FO_Vis.Text = "Absence "
        Me.Check_FO_Vis.UseVisualStyleBackColor = False
        'Text_result_en_lettres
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
        'Label_Sig_Chr
        Me.Label_Sig_Chr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Chr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Chr.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Chr.Location = New System.Drawing.Point(820, 238)
        Me.Label_Sig_Chr.Name = "Label_Sig_Chr"
        Me.Label_Sig_Chr.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Chr.TabIndex = 110
        Me.Label_Sig_Chr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_Chr
        Me.Button_Sig_Chr.Location = New System.Drawing.Point(820, 193)
        Me.Button_Sig_Chr.Name = "Button_Sig_Chr"
        Me.Button_Sig_Chr.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Chr.TabIndex = 109
        Me.Button_Sig_Chr.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Chronométreur"
        Me.Button_Sig_Chr.UseVisualStyleBackColor = True
        'Label_Sig_Sec
        Me.Label_Sig_Sec.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Sec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Sec.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Sec.Location = New System.Drawing.Point(820, 143)
        Me.Label_Sig_Sec.Name = "Label_Sig_Sec"
        Me.Label_Sig_Sec.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Sec.TabIndex = 108
        Me.Label_Sig_Sec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label_Sig_Suiv
        Me.Label_Sig_Suiv.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Suiv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Suiv.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Suiv.Location = New System.Drawing.Point(685, 428)
        Me.Label_Sig_Suiv.Name = "Label_Sig_Suiv"
        Me.Label_Sig_Suiv.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Suiv.TabIndex = 106
        Me.Label_Sig_Suiv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_Suiv
        Me.Button_Sig_Suiv.Location = New System.Drawing.Point(685, 383)
        Me.Button_Sig_Suiv.Name = "Button_Sig_Suiv"
        Me.Button_Sig_Suiv.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Suiv.TabIndex = 105
        Me.Button_Sig_Suiv.Text = "Signature Juge Accompagnateur"
        Me.Button_Sig_Suiv.UseVisualStyleBackColor = True
        'Label_Sig_Del
        Me.Label_Sig_Del.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Del.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Del.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Del.Location = New System.Drawing.Point(820, 428)
        Me.Label_Sig_Del.Name = "Label_Sig_Del"
        Me.Label_Sig_Del.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Del.TabIndex = 104
        Me.Label_Sig_Del.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_Del
        Me.Button_Sig_Del.Location = New System.Drawing.Point(820, 383)
        Me.Button_Sig_Del.Name = "Button_Sig_Del"
        Me.Button_Sig_Del.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Del.TabIndex = 103
        Me.Button_Sig_Del.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Juge Délégué"
        Me.Button_Sig_Del.UseVisualStyleBackColor = True
        'Label_Sig_Arb2
        Me.Label_Sig_Arb2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Arb2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Arb2.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Arb2.Location = New System.Drawing.Point(685, 331)
        Me.Label_Sig_Arb2.Name = "Label_Sig_Arb2"
        Me.Label_Sig_Arb2.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Arb2.TabIndex = 100
        Me.Label_Sig_Arb2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_Arb2
        Me.Button_Sig_Arb2.Location = New System.Drawing.Point(680, 286)
        Me.Button_Sig_Arb2.Name = "Button_Sig_Arb2"
        Me.Button_Sig_Arb2.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Arb2.TabIndex = 99
        Me.Button_Sig_Arb2.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Juge Arbitre 2"
        Me.Button_Sig_Arb2.UseVisualStyleBackColor = True
        'Label_Sig_Arb1
        Me.Label_Sig_Arb1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Arb1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Arb1.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Arb1.Location = New System.Drawing.Point(685, 238)
        Me.Label_Sig_Arb1.Name = "Label_Sig_Arb1"
        Me.Label_Sig_Arb1.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Arb1.TabIndex = 98
        Me.Label_Sig_Arb1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_Arb1
        Me.Button_Sig_Arb1.Location = New System.Drawing.Point(681, 193)
        Me.Button_Sig_Arb1.Name = "Button_Sig_Arb1"
        Me.Button_Sig_Arb1.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Arb1.TabIndex = 97
        Me.Button_Sig_Arb1.Text = "Signature" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Juge Arbitre 1"
        Me.Button_Sig_Arb1.UseVisualStyleBackColor = True
        'Label_Sig_Vis
        Me.Label_Sig_Vis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Vis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Vis.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Vis.Location = New System.Drawing.Point(685, 143)
        Me.Label_Sig_Vis.Name = "Label_Sig_Vis"
        Me.Label_Sig_Vis.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Vis.TabIndex = 96
        Me.Label_Sig_Vis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_Vis
        Me.Button_Sig_Vis.Location = New System.Drawing.Point(683, 95)
        Me.Button_Sig_Vis.Name = "Button_Sig_Vis"
        Me.Button_Sig_Vis.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Vis.TabIndex = 95
        Me.Button_Sig_Vis.Text = "Signature Visiteur"
        Me.Button_Sig_Vis.UseVisualStyleBackColor = True
        'Label_Sig_Rec
        Me.Label_Sig_Rec.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label_Sig_Rec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Sig_Rec.Font = New System.Drawing.Font("Times New Roman", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sig_Rec.Location = New System.Drawing.Point(685, 48)
        Me.Label_Sig_Rec.Name = "Label_Sig_Rec"
        Me.Label_Sig_Rec.Size = New System.Drawing.Size(125, 35)
        Me.Label_Sig_Rec.TabIndex = 94
        Me.Label_Sig_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button_Sig_Rec
        Me.Button_Sig_Rec.Location = New System.Drawing.Point(683, 3)
        Me.Button_Sig_Rec.Name = "Button_Sig_Rec"
        Me.Button_Sig_Rec.Size = New System.Drawing.Size(125, 42)
        Me.Button_Sig_Rec.TabIndex = 93
        Me.Button_Sig_Rec.Text = "Signature Recevant"
        Me.Button_Sig_Rec.UseVisualStyleBackColor = True
        'Label66
        Me.Label66.BackColor = System.Drawing.Color.White
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(1, 535)
        Me.Label66.Margin = New System.Windows.Forms.Padding(0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(169, 20)
        Me.Label66.TabIndex = 92
        Me.Label66.Text = "Blessures Joueurs"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Text_Blessures
        Me.Text_Blessures.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text_Blessures.Location = New System.Drawing.Point(0, 557)
        Me.Text_Blessures.Multiline = True
        Me.Text_Blessures.Name = "Text_Blessures"
        Me.Text_Blessures.ReadOnly = True
        Me.Text_Blessures.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text_Blessures.Size = New System.Drawing.Size(678, 69)
        Me.Text_Blessures.TabIndex = 91
        'Check_Rapport_Arb
        Me.Check_Rapport_Arb.AutoSize = True
        Me.Check_Rapport_Arb.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_Rapport_Arb.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_Rapport_Arb.Location = New System.Drawing.Point(3, 345)
        Me.Check_Rapport_Arb.Name = "Check_Rapport_Arb"
        Me.Check_Rapport_Arb.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_Rapport_Arb.Size = New System.Drawing.Size(146, 20)
        Me.Check_Rapport_Arb.TabIndex = 90
        Me.Check_Rapport_Arb.Text = "Rapport Arbitre"
        Me.Check_Rapport_Arb.UseVisualStyleBackColor = False
        'Text_Rapport_Arb
        Me.Text_Rapport_Arb.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text_Rapport_Arb.Enabled = False
        Me.Text_Rapport_Arb.Location = New System.Drawing.Point(4, 371)
        Me.Text_Rapport_Arb.Multiline = True
        Me.Text_Rapport_Arb.Name = "Text_Rapport_Arb"
        Me.Text_Rapport_Arb.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text_Rapport_Arb.Size = New System.Drawing.Size(678, 69)
        Me.Text_Rapport_Arb.TabIndex = 89
        'Table_Observ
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
        'Text_Obs_Vis
        Me.Text_Obs_Vis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text_Obs_Vis.Enabled = False
        Me.Text_Obs_Vis.Location = New System.Drawing.Point(341, 29)
        Me.Text_Obs_Vis.Multiline = True
        Me.Text_Obs_Vis.Name = "Text_Obs_Vis"
        Me.Text_Obs_Vis.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text_Obs_Vis.Size = New System.Drawing.Size(332, 69)
        Me.Text_Obs_Vis.TabIndex = 89
        'Check_Obs_Rec
        Me.Check_Obs_Rec.AutoSize = True
        Me.Check_Obs_Rec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_Obs_Rec.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check_Obs_Rec.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_Obs_Rec.Location = New System.Drawing.Point(3, 3)
        Me.Check_Obs_Rec.Name = "Check_Obs_Rec"
        Me.Check_Obs_Rec.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_Obs_Rec.Size = New System.Drawing.Size(249, 20)
        Me.Check_Obs_Rec.TabIndex = 86
        Me.Check_Obs_Rec.Text = "Réclamations             CLUB_RECEVANT"
        Me.Check_Obs_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check_Obs_Rec.UseVisualStyleBackColor = True
        'Check_Obs_Vis
        Me.Check_Obs_Vis.AutoSize = True
        Me.Check_Obs_Vis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_Obs_Vis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check_Obs_Vis.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_Obs_Vis.Location = New System.Drawing.Point(341, 3)
        Me.Check_Obs_Vis.Name = "Check_Obs_Vis"
        Me.Check_Obs_Vis.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Check_Obs_Vis.Size = New System.Drawing.Size(128, 20)
        Me.Check_Obs_Vis.TabIndex = 87
        Me.Check_Obs_Vis.Text = "Réclamations CLUB_VISITEUR"
        Me.Check_Obs_Vis.UseVisualStyleBackColor = False
        'Text_Obs_Rec
        Me.Text_Obs_Rec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Text_Obs_Rec.Enabled = False
        Me.Text_Obs_Rec.Location = New System.Drawing.Point(3, 29)
        Me.Text_Obs_Rec.Multiline = True
        Me.Text_Obs_Rec.Name = "Text_Obs_Rec"
        Me.Text_Obs_Rec.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text_Obs_Rec.Size = New System.Drawing.Size(332, 69)
        Me.Text_Obs_Rec.TabIndex = 88
        'Label40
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
        'TableResult
        Me.TableResult.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableResult.BackColor = System.Drawing.Color.White
        Me.TableResult.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableResult.ColumnCount = 7
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableResult.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableResult.Controls.Add(Me.TableGroupPer1, 0, 0)
        Me.TableResult.Controls.Add(Me.TableGroupScore5, 6, 0)
        Me.TableResult.Controls.Add(Me.TableGroupScore4, 5, 0)
        Me.TableResult.Controls.Add(Me.TableGroupScore3, 4, 0)
        Me.TableResult.Controls.Add(Me.TableGroupScore2, 3, 0)
        Me.TableResult.Controls.Add(Me.TableGroupPer2, 1, 0)
        Me.TableResult.Controls.Add(Me.TableGroupPer3, 2, 0)
        Me.TableResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableResult.ForeColor = System.Drawing.SystemColors.Desktop
        Me.TableResult.Location = New System.Drawing.Point(0, 30)
        Me.TableResult.Margin = New System.Windows.Forms.Padding(0)
        Me.TableResult.Name = "TableResult"
        Me.TableResult.RowCount = 1
        Me.TableResult.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableResult.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
        Me.TableResult.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
        Me.TableResult.Size = New System.Drawing.Size(678, 83)
        Me.TableResult.TabIndex = 0
        'TableGroupPer1
        Me.TableGroupPer1.AutoSize = True
        Me.TableGroupPer1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupPer1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableGroupPer1.ColumnCount = 2
        Me.TableGroupPer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupPer1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupPer1.Controls.Add(Me.LabelPer1, 0, 0)
        Me.TableGroupPer1.Controls.Add(Me.TextLabA1, 0, 1)
        Me.TableGroupPer1.Controls.Add(Me.TextLabB1, 1, 1)
        Me.TableGroupPer1.Controls.Add(Me.Text_RMB, 1, 2)
        Me.TableGroupPer1.Controls.Add(Me.Text_RMA, 0, 2)
        Me.TableGroupPer1.Location = New System.Drawing.Point(4, 4)
        Me.TableGroupPer1.Name = "TableGroupPer1"
        Me.TableGroupPer1.RowCount = 3
        Me.TableGroupPer1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer1.Size = New System.Drawing.Size(89, 75)
        Me.TableGroupPer1.TabIndex = 80
        'LabelPer1
        Me.LabelPer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupPer1.SetColumnSpan(Me.LabelPer1, 2)
        Me.LabelPer1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPer1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPer1.Location = New System.Drawing.Point(1, 1)
        Me.LabelPer1.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPer1.Name = "LabelPer1"
        Me.LabelPer1.Size = New System.Drawing.Size(87, 27)
        Me.LabelPer1.TabIndex = 54
        Me.LabelPer1.Text = "Periode 1"
        Me.LabelPer1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'TextLabA1
        Me.TextLabA1.BackColor = System.Drawing.Color.LightGray
        Me.TextLabA1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA1.Enabled = False
        Me.TextLabA1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA1.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA1.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA1.Name = "TextLabA1"
        Me.TextLabA1.ReadOnly = True
        Me.TextLabA1.Size = New System.Drawing.Size(43, 22)
        Me.TextLabA1.TabIndex = 55
        Me.TextLabA1.Text = "A"
        Me.TextLabA1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextLabB1
        Me.TextLabB1.BackColor = System.Drawing.Color.LightGray
        Me.TextLabB1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB1.Enabled = False
        Me.TextLabB1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB1.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB1.Location = New System.Drawing.Point(45, 29)
        Me.TextLabB1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB1.Name = "TextLabB1"
        Me.TextLabB1.ReadOnly = True
        Me.TextLabB1.Size = New System.Drawing.Size(43, 22)
        Me.TextLabB1.TabIndex = 56
        Me.TextLabB1.Text = "B"
    End Sub

End Class
