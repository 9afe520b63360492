Partial Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Me.LabelNumVis.TabIndex = 50
        Me.LabelNumVis.Text = "NUM"
        Me.LabelNumVis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'V_1_NUM
        '
        Me.V_1_NUM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_NUM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_NUM.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_NUM.ForeColor = System.Drawing.Color.Blue
        Me.V_1_NUM.Location = New System.Drawing.Point(92, 71)
        Me.V_1_NUM.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_NUM.Name = "V_1_NUM"
        Me.V_1_NUM.Size = New System.Drawing.Size(36, 21)
        Me.V_1_NUM.TabIndex = 1
        Me.V_1_NUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label59
        '
        Me.Label59.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label59.Enabled = False
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(68, 50)
        Me.Label59.Margin = New System.Windows.Forms.Padding(0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(22, 20)
        Me.Label59.TabIndex = 55
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label61
        '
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
        '
        'Label_NomVis
        '
        Me.Label_NomVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label_NomVis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_NomVis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableVis.SetColumnSpan(Me.Label_NomVis, 16)
        Me.Label_NomVis.Enabled = False
        Me.Label_NomVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NomVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_NomVis.Location = New System.Drawing.Point(316, 1)
        Me.Label_NomVis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_NomVis.Name = "Label_NomVis"
        Me.Label_NomVis.Size = New System.Drawing.Size(836, 27)
        Me.Label_NomVis.TabIndex = 59
        Me.Label_NomVis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'V_1_buttondel
        '
        Me.V_1_buttondel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.V_1_buttondel.Image = My.Resources.Resources.supp
        Me.V_1_buttondel.Location = New System.Drawing.Point(1, 71)
        Me.V_1_buttondel.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_buttondel.Name = "V_1_buttondel"
        Me.V_1_buttondel.Size = New System.Drawing.Size(21, 20)
        Me.V_1_buttondel.TabIndex = 0
        Me.V_1_buttondel.UseVisualStyleBackColor = False
        '
        'V_1_label
        '
        Me.V_1_label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.V_1_label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_label.ForeColor = System.Drawing.Color.Black
        Me.V_1_label.Location = New System.Drawing.Point(24, 71)
        Me.V_1_label.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_label.Name = "V_1_label"
        Me.V_1_label.Size = New System.Drawing.Size(42, 20)
        Me.V_1_label.TabIndex = 0
        Me.V_1_label.Text = "JV01"
        Me.V_1_label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label69
        '
        Me.Label69.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label69.Enabled = False
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(1, 50)
        Me.Label69.Margin = New System.Windows.Forms.Padding(0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(22, 20)
        Me.Label69.TabIndex = 57
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label70
        '
        Me.Label70.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label70.Enabled = False
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(24, 50)
        Me.Label70.Margin = New System.Windows.Forms.Padding(0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(42, 20)
        Me.Label70.TabIndex = 52
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'V_1_ButtonBlessure
        '
        Me.V_1_ButtonBlessure.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.V_1_ButtonBlessure.Image = My.Resources.Resources.blessure
        Me.V_1_ButtonBlessure.Location = New System.Drawing.Point(67, 71)
        Me.V_1_ButtonBlessure.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_ButtonBlessure.Name = "V_1_ButtonBlessure"
        Me.V_1_ButtonBlessure.Size = New System.Drawing.Size(24, 20)
        Me.V_1_ButtonBlessure.TabIndex = 0
        Me.V_1_ButtonBlessure.UseVisualStyleBackColor = False
        '
        'V_1_exp
        '
        Me.V_1_exp.AutoSize = True
        Me.V_1_exp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_exp.Location = New System.Drawing.Point(129, 71)
        Me.V_1_exp.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_exp.Name = "V_1_exp"
        Me.V_1_exp.Padding = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.V_1_exp.Size = New System.Drawing.Size(35, 20)
        Me.V_1_exp.TabIndex = 165
        Me.V_1_exp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_exp.UseVisualStyleBackColor = False
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label71.Enabled = False
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(129, 50)
        Me.Label71.Margin = New System.Windows.Forms.Padding(0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(35, 20)
        Me.Label71.TabIndex = 75
        Me.Label71.Text = "Cap"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelNomVis
        '
        Me.LabelNomVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelNomVis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelNomVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNomVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNomVis.Location = New System.Drawing.Point(165, 50)
        Me.LabelNomVis.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelNomVis.Name = "LabelNomVis"
        Me.LabelNomVis.Size = New System.Drawing.Size(150, 20)
        Me.LabelNomVis.TabIndex = 53
        Me.LabelNomVis.Text = "Nom"
        Me.LabelNomVis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelLicVis
        '
        Me.LabelLicVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelLicVis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelLicVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLicVis.Location = New System.Drawing.Point(460, 50)
        Me.LabelLicVis.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelLicVis.Name = "LabelLicVis"
        Me.LabelLicVis.Size = New System.Drawing.Size(110, 20)
        Me.LabelLicVis.TabIndex = 54
        Me.LabelLicVis.Text = "Licence"
        Me.LabelLicVis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label74
        '
        Me.Label74.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label74.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label74.Enabled = False
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label74.Location = New System.Drawing.Point(571, 50)
        Me.Label74.Margin = New System.Windows.Forms.Padding(0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(47, 20)
        Me.Label74.TabIndex = 15
        Me.Label74.Text = "Type"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label75
        '
        Me.Label75.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label75.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label75.Enabled = False
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label75.Location = New System.Drawing.Point(651, 50)
        Me.Label75.Margin = New System.Windows.Forms.Padding(0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(43, 20)
        Me.Label75.TabIndex = 60
        Me.Label75.Text = "BUTS"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label76
        '
        Me.Label76.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label76.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label76.Enabled = False
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label76.Location = New System.Drawing.Point(695, 50)
        Me.Label76.Margin = New System.Windows.Forms.Padding(0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(40, 20)
        Me.Label76.TabIndex = 61
        Me.Label76.Text = "Dbl"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label77
        '
        Me.Label77.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label77.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label77.Enabled = False
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.Location = New System.Drawing.Point(818, 50)
        Me.Label77.Margin = New System.Windows.Forms.Padding(0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(40, 20)
        Me.Label77.TabIndex = 62
        Me.Label77.Text = "Arrêts"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label80
        '
        Me.Label80.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label80.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label80.Enabled = False
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label80.Location = New System.Drawing.Point(1278, 50)
        Me.Label80.Margin = New System.Windows.Forms.Padding(0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(19, 20)
        Me.Label80.TabIndex = 69
        Me.Label80.Text = "E"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label82
        '
        Me.Label82.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label82.Enabled = False
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label82.Location = New System.Drawing.Point(1298, 50)
        Me.Label82.Margin = New System.Windows.Forms.Padding(0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(19, 20)
        Me.Label82.TabIndex = 72
        Me.Label82.Text = "E"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'V_1_typlic
        '
        Me.V_1_typlic.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.V_1_typlic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_typlic.Enabled = False
        Me.V_1_typlic.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_typlic.ForeColor = System.Drawing.Color.Blue
        Me.V_1_typlic.Location = New System.Drawing.Point(571, 71)
        Me.V_1_typlic.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_typlic.Name = "V_1_typlic"
        Me.V_1_typlic.ReadOnly = True
        Me.V_1_typlic.Size = New System.Drawing.Size(47, 21)
        Me.V_1_typlic.TabIndex = 0
        '
        'V_1_dis
        '
        Me.V_1_dis.AutoSize = True
        Me.V_1_dis.BackColor = System.Drawing.Color.Red
        Me.V_1_dis.Location = New System.Drawing.Point(1318, 71)
        Me.V_1_dis.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_dis.Name = "V_1_dis"
        Me.V_1_dis.Padding = New System.Windows.Forms.Padding(3)
        Me.V_1_dis.Size = New System.Drawing.Size(21, 20)
        Me.V_1_dis.TabIndex = 0
        Me.V_1_dis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_dis.UseVisualStyleBackColor = False
        '
        'V_1_2mn2
        '
        Me.V_1_2mn2.AutoSize = True
        Me.V_1_2mn2.BackColor = System.Drawing.Color.Goldenrod
        Me.V_1_2mn2.Location = New System.Drawing.Point(1298, 71)
        Me.V_1_2mn2.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_2mn2.Name = "V_1_2mn2"
        Me.V_1_2mn2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.V_1_2mn2.Size = New System.Drawing.Size(19, 20)
        Me.V_1_2mn2.TabIndex = 0
        Me.V_1_2mn2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_2mn2.UseVisualStyleBackColor = False
        '
        'V_1_2mn1
        '
        Me.V_1_2mn1.AutoSize = True
        Me.V_1_2mn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_2mn1.Location = New System.Drawing.Point(1278, 71)
        Me.V_1_2mn1.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_2mn1.Name = "V_1_2mn1"
        Me.V_1_2mn1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.V_1_2mn1.Size = New System.Drawing.Size(19, 20)
        Me.V_1_2mn1.TabIndex = 0
        Me.V_1_2mn1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_2mn1.UseVisualStyleBackColor = False
        '
        'V_1_buts
        '
        Me.V_1_buts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_buts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_buts.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_buts.ForeColor = System.Drawing.Color.Blue
        Me.V_1_buts.Location = New System.Drawing.Point(651, 71)
        Me.V_1_buts.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_buts.Name = "V_1_buts"
        Me.V_1_buts.Size = New System.Drawing.Size(43, 21)
        Me.V_1_buts.TabIndex = 122
        Me.V_1_buts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_dbl
        '
        Me.V_1_dbl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_dbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_dbl.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_dbl.ForeColor = System.Drawing.Color.Blue
        Me.V_1_dbl.Location = New System.Drawing.Point(695, 71)
        Me.V_1_dbl.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_dbl.Name = "V_1_dbl"
        Me.V_1_dbl.Size = New System.Drawing.Size(40, 21)
        Me.V_1_dbl.TabIndex = 0
        Me.V_1_dbl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_6m
        '
        Me.V_1_6m.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_6m.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_6m.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_6m.ForeColor = System.Drawing.Color.Blue
        Me.V_1_6m.Location = New System.Drawing.Point(736, 71)
        Me.V_1_6m.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_6m.Name = "V_1_6m"
        Me.V_1_6m.Size = New System.Drawing.Size(40, 21)
        Me.V_1_6m.TabIndex = 0
        Me.V_1_6m.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_nom
        '
        Me.V_1_nom.affclub = False
        Me.V_1_nom.afflic = False
        Me.V_1_nom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.V_1_nom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_nom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_nom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.V_1_nom.ForeColor = System.Drawing.Color.Blue
        Me.V_1_nom.LicSelected = Nothing
        Me.V_1_nom.ListeActive = False
        Me.V_1_nom.Location = New System.Drawing.Point(165, 71)
        Me.V_1_nom.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_nom.Name = "V_1_nom"
        Me.V_1_nom.OffsetX = 0
        Me.V_1_nom.OffsetY = 0
        Me.V_1_nom.Size = New System.Drawing.Size(150, 21)
        Me.V_1_nom.TabIndex = 32
        Me.V_1_nom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label81
        '
        Me.Label81.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label81.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label81.Enabled = False
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label81.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label81.Location = New System.Drawing.Point(1318, 50)
        Me.Label81.Margin = New System.Windows.Forms.Padding(0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(21, 20)
        Me.Label81.TabIndex = 73
        Me.Label81.Text = "D"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'V_1_buts2
        '
        Me.V_1_buts2.BackColor = System.Drawing.Color.Khaki
        Me.V_1_buts2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_buts2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_buts2.ForeColor = System.Drawing.Color.Blue
        Me.V_1_buts2.Location = New System.Drawing.Point(860, 71)
        Me.V_1_buts2.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_buts2.Name = "V_1_buts2"
        Me.V_1_buts2.Size = New System.Drawing.Size(43, 21)
        Me.V_1_buts2.TabIndex = 169
        Me.V_1_buts2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_dbl2
        '
        Me.V_1_dbl2.BackColor = System.Drawing.Color.Khaki
        Me.V_1_dbl2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_dbl2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_dbl2.ForeColor = System.Drawing.Color.Blue
        Me.V_1_dbl2.Location = New System.Drawing.Point(904, 71)
        Me.V_1_dbl2.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_dbl2.Name = "V_1_dbl2"
        Me.V_1_dbl2.Size = New System.Drawing.Size(40, 21)
        Me.V_1_dbl2.TabIndex = 170
        Me.V_1_dbl2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_6m2
        '
        Me.V_1_6m2.BackColor = System.Drawing.Color.Khaki
        Me.V_1_6m2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_6m2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_6m2.ForeColor = System.Drawing.Color.Blue
        Me.V_1_6m2.Location = New System.Drawing.Point(945, 71)
        Me.V_1_6m2.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_6m2.Name = "V_1_6m2"
        Me.V_1_6m2.Size = New System.Drawing.Size(40, 21)
        Me.V_1_6m2.TabIndex = 171
        Me.V_1_6m2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_buts3
        '
        Me.V_1_buts3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_buts3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_buts3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_buts3.ForeColor = System.Drawing.Color.Blue
        Me.V_1_buts3.Location = New System.Drawing.Point(1069, 71)
        Me.V_1_buts3.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_buts3.Name = "V_1_buts3"
        Me.V_1_buts3.Size = New System.Drawing.Size(43, 21)
        Me.V_1_buts3.TabIndex = 173
        Me.V_1_buts3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_dbl3
        '
        Me.V_1_dbl3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_dbl3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_dbl3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_dbl3.ForeColor = System.Drawing.Color.Blue
        Me.V_1_dbl3.Location = New System.Drawing.Point(1113, 71)
        Me.V_1_dbl3.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_dbl3.Name = "V_1_dbl3"
        Me.V_1_dbl3.Size = New System.Drawing.Size(40, 21)
        Me.V_1_dbl3.TabIndex = 174
        Me.V_1_dbl3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_arret3
        '
        Me.V_1_arret3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_arret3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_arret3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_arret3.ForeColor = System.Drawing.Color.Blue
        Me.V_1_arret3.Location = New System.Drawing.Point(1236, 71)
        Me.V_1_arret3.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_arret3.Name = "V_1_arret3"
        Me.V_1_arret3.Size = New System.Drawing.Size(40, 21)
        Me.V_1_arret3.TabIndex = 175
        Me.V_1_arret3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_6m3
        '
        Me.V_1_6m3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_6m3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_6m3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_6m3.ForeColor = System.Drawing.Color.Blue
        Me.V_1_6m3.Location = New System.Drawing.Point(1154, 71)
        Me.V_1_6m3.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_6m3.Name = "V_1_6m3"
        Me.V_1_6m3.Size = New System.Drawing.Size(40, 21)
        Me.V_1_6m3.TabIndex = 176
        Me.V_1_6m3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBoxLic
        '
        Me.PictureBoxLic.Location = New System.Drawing.Point(1, 24)
        Me.PictureBoxLic.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBoxLic.Name = "PictureBoxLic"
        Me.PictureBoxLic.Size = New System.Drawing.Size(10, 10)
        Me.PictureBoxLic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxLic.TabIndex = 107
        Me.PictureBoxLic.TabStop = False
        Me.PictureBoxLic.Visible = False
        '
        'Form_SaisieBeach
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1402, 961)
        Me.Controls.Add(Me.PictureBoxLic)
        Me.Controls.Add(Me.TableLayoutPanelPrinc)
        Me.Controls.Add(Me.Button_ImportTable)
        Me.Controls.Add(Me.Button_Verif)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutRes)
        Me.Controls.Add(Me.GroupBoxCodeRenc)
        Me.Controls.Add(Me.Label_match)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CodeGroup_Box)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.MenuStripFeuille)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Lab_Org)
        Me.Controls.Add(Me.LogoFFHB)
        Me.MaximumSize = New System.Drawing.Size(1500, 1080)
        Me.Name = "Form_SaisieBeach"
        Me.Text = "Form_SaisieBeach"
        CType(Me.LogoFFHB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRes.ResumeLayout(False)
        Me.TabPageRes.PerformLayout()
        Me.TableScoreLettre.ResumeLayout(False)
        Me.TableScoreLettre.PerformLayout()
        Me.Table_Observ.ResumeLayout(False)
        Me.Table_Observ.PerformLayout()
        Me.TableResult.ResumeLayout(False)
        Me.TableResult.PerformLayout()
        Me.TableGroupPer1.ResumeLayout(False)
        Me.TableGroupPer1.PerformLayout()
        Me.TableGroupScore.ResumeLayout(False)
        Me.TableGroupScore.PerformLayout()
        Me.TableGroupPer2.ResumeLayout(False)
        Me.TableGroupPer2.PerformLayout()
        Me.TableGroupPer3.ResumeLayout(False)
        Me.TableGroupPer3.PerformLayout()
        Me.MenuStripFeuille.ResumeLayout(False)
        Me.MenuStripFeuille.PerformLayout()
        Me.ContextMenuListeJou.ResumeLayout(False)
        Me.GroupBoxCodeRenc.ResumeLayout(False)
        Me.GroupBoxCodeRenc.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.CodeGroup_Box.ResumeLayout(False)
        Me.CodeGroup_Box.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TableLayoutRes.ResumeLayout(False)
        Me.TableLayoutRes.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TableLayoutPanelPrinc.ResumeLayout(False)
        Me.TabControlOnglet.ResumeLayout(False)
        Me.TabPageOff.ResumeLayout(False)
        Me.TabPageOff.PerformLayout()
        Me.GroupBox_TypeArbitre.ResumeLayout(False)
        Me.GroupBox_TypeArbitre.PerformLayout()
        Me.TableOff.ResumeLayout(False)
        Me.TableOff.PerformLayout()
        Me.TabPageRec.ResumeLayout(False)
        Me.TabPageRec.PerformLayout()
        Me.TableRec.ResumeLayout(False)
        Me.TableRec.PerformLayout()
        Me.TabPageVis.ResumeLayout(False)
        Me.TabPageVis.PerformLayout()
        Me.TableVis.ResumeLayout(False)
        Me.TableVis.PerformLayout()
        CType(Me.PictureBoxLic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
