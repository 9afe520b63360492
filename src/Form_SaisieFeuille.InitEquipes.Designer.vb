Partial Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Me.TableRec.Controls.Add(Me.R_1_buttondel, 0, 2)
        Me.TableRec.Controls.Add(Me.Label29, 0, 1)
        Me.TableRec.Controls.Add(Me.R_1_label, 1, 2)
        Me.TableRec.Controls.Add(Me.Label19, 1, 1)
        Me.TableRec.Controls.Add(Me.R_1_ButtonBlessure, 2, 2)
        Me.TableRec.Controls.Add(Me.Label23, 2, 1)
        Me.TableRec.Controls.Add(Me.R_1_NUM, 3, 2)
        Me.TableRec.Controls.Add(Me.LabelNumRec, 3, 1)
        Me.TableRec.Controls.Add(Me.R_1_exp, 4, 2)
        Me.TableRec.Controls.Add(Me.Label37, 4, 1)
        Me.TableRec.Controls.Add(Me.R_1_nom, 5, 2)
        Me.TableRec.Controls.Add(Me.LabelNomRec, 5, 1)
        Me.TableRec.Controls.Add(Me.LabelLicRec, 7, 1)
        Me.TableRec.Controls.Add(Me.R_1_typlic, 8, 2)
        Me.TableRec.Controls.Add(Me.Label22, 8, 1)
        Me.TableRec.Controls.Add(Me.Label4, 9, 1)
        Me.TableRec.Controls.Add(Me.R_1_buts, 10, 2)
        Me.TableRec.Controls.Add(Me.Label26, 10, 1)
        Me.TableRec.Controls.Add(Me.R_1_7m, 11, 2)
        Me.TableRec.Controls.Add(Me.Label32, 11, 1)
        Me.TableRec.Controls.Add(Me.R_1_tirs, 12, 2)
        Me.TableRec.Controls.Add(Me.Label31, 12, 1)
        Me.TableRec.Controls.Add(Me.Label18, 13, 1)
        Me.TableRec.Controls.Add(Me.R_1_avt, 14, 2)
        Me.TableRec.Controls.Add(Me.Label33, 14, 1)
        Me.TableRec.Controls.Add(Me.R_1_2mn1, 15, 2)
        Me.TableRec.Controls.Add(Me.Label34, 15, 1)
        Me.TableRec.Controls.Add(Me.R_1_2mn2, 16, 2)
        Me.TableRec.Controls.Add(Me.Label35, 16, 1)
        Me.TableRec.Controls.Add(Me.R_1_2mn3, 17, 2)
        Me.TableRec.Controls.Add(Me.Label27, 17, 1)
        Me.TableRec.Controls.Add(Me.R_1_dis, 18, 2)
        Me.TableRec.Controls.Add(Me.Label36, 18, 1)
        Me.TableRec.Controls.Add(Me.R_1_disR, 19, 2)
        Me.TableRec.Controls.Add(Me.Label46, 19, 1)
        Me.TableRec.Controls.Add(Me.Label28, 0, 0)
        Me.TableRec.Controls.Add(Me.Label_NomRec, 6, 0)
        Me.TableRec.Controls.Add(Me.Label_NumRec, 14, 0)
        Me.TableRec.Location = New System.Drawing.Point(0, 0)
        Me.TableRec.Margin = New System.Windows.Forms.Padding(0)
        Me.TableRec.Name = "TableRec"
        Me.TableRec.RowCount = 3
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableRec.Size = New System.Drawing.Size(943, 72)
        Me.TableRec.TabIndex = 11
        '
        'R_1_buttondel
        '
        Me.R_1_buttondel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.R_1_buttondel.Image = Global.SaisieFeuilleHand.My.Resources.Resources.supp
        Me.R_1_buttondel.Location = New System.Drawing.Point(1, 50)
        Me.R_1_buttondel.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_buttondel.Name = "R_1_buttondel"
        Me.R_1_buttondel.Size = New System.Drawing.Size(21, 20)
        Me.R_1_buttondel.TabIndex = 0
        Me.R_1_buttondel.UseVisualStyleBackColor = False
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label29.Enabled = False
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(1, 29)
        Me.Label29.Margin = New System.Windows.Forms.Padding(0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(21, 20)
        Me.Label29.TabIndex = 0
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_label
        '
        Me.R_1_label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.R_1_label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_label.ForeColor = System.Drawing.Color.Black
        Me.R_1_label.Location = New System.Drawing.Point(24, 50)
        Me.R_1_label.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_label.Name = "R_1_label"
        Me.R_1_label.Size = New System.Drawing.Size(42, 20)
        Me.R_1_label.TabIndex = 0
        Me.R_1_label.Text = "JR01"
        Me.R_1_label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label19.Enabled = False
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(24, 29)
        Me.Label19.Margin = New System.Windows.Forms.Padding(0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 20)
        Me.Label19.TabIndex = 0
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_ButtonBlessure
        '
        Me.R_1_ButtonBlessure.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.R_1_ButtonBlessure.Image = Global.SaisieFeuilleHand.My.Resources.Resources.blessure
        Me.R_1_ButtonBlessure.Location = New System.Drawing.Point(67, 50)
        Me.R_1_ButtonBlessure.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_ButtonBlessure.Name = "R_1_ButtonBlessure"
        Me.R_1_ButtonBlessure.Size = New System.Drawing.Size(24, 20)
        Me.R_1_ButtonBlessure.TabIndex = 0
        Me.R_1_ButtonBlessure.UseVisualStyleBackColor = False
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label23.Enabled = False
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(67, 29)
        Me.Label23.Margin = New System.Windows.Forms.Padding(0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 20)
        Me.Label23.TabIndex = 0
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_NUM
        '
        Me.R_1_NUM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_NUM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_NUM.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_NUM.ForeColor = System.Drawing.Color.Blue
        Me.R_1_NUM.Location = New System.Drawing.Point(92, 50)
        Me.R_1_NUM.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_NUM.Name = "R_1_NUM"
        Me.R_1_NUM.Size = New System.Drawing.Size(36, 21)
        Me.R_1_NUM.TabIndex = 4
        Me.R_1_NUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelNumRec
        '
        Me.LabelNumRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelNumRec.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelNumRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNumRec.Location = New System.Drawing.Point(92, 29)
        Me.LabelNumRec.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelNumRec.Name = "LabelNumRec"
        Me.LabelNumRec.Size = New System.Drawing.Size(36, 20)
        Me.LabelNumRec.TabIndex = 0
        Me.LabelNumRec.Text = "N°"
        Me.LabelNumRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_exp
        '
        Me.R_1_exp.AutoSize = True
        Me.R_1_exp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_exp.Location = New System.Drawing.Point(129, 50)
        Me.R_1_exp.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_exp.Name = "R_1_exp"
        Me.R_1_exp.Padding = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.R_1_exp.Size = New System.Drawing.Size(35, 20)
        Me.R_1_exp.TabIndex = 165
        Me.R_1_exp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_exp.UseVisualStyleBackColor = False
        '
        'Label37
        '
        Me.Label37.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label37.Enabled = False
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(129, 29)
        Me.Label37.Margin = New System.Windows.Forms.Padding(0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 20)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Cap"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_nom
        '
        Me.R_1_nom.affclub = False
        Me.R_1_nom.afflic = False
        Me.R_1_nom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.R_1_nom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_nom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_nom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.R_1_nom.ForeColor = System.Drawing.Color.Blue
        Me.R_1_nom.LicSelected = Nothing
        Me.R_1_nom.ListeActive = False
        Me.R_1_nom.Location = New System.Drawing.Point(165, 50)
        Me.R_1_nom.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_nom.Name = "R_1_nom"
        Me.R_1_nom.OffsetX = 0
        Me.R_1_nom.OffsetY = 0
        Me.R_1_nom.Size = New System.Drawing.Size(150, 21)
        Me.R_1_nom.TabIndex = 6
        Me.R_1_nom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelNomRec
        '
        Me.LabelNomRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelNomRec.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelNomRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNomRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNomRec.Location = New System.Drawing.Point(165, 29)
        Me.LabelNomRec.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelNomRec.Name = "LabelNomRec"
        Me.LabelNomRec.Size = New System.Drawing.Size(150, 20)
        Me.LabelNomRec.TabIndex = 0
        Me.LabelNomRec.Text = "Nom"
        Me.LabelNomRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_prenom
        '
        Me.R_1_prenom.affclub = False
        Me.R_1_prenom.afflic = False
        Me.R_1_prenom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.R_1_prenom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_prenom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_prenom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.R_1_prenom.ForeColor = System.Drawing.Color.Blue
        Me.R_1_prenom.LicSelected = Nothing
        Me.R_1_prenom.ListeActive = False
        Me.R_1_prenom.Location = New System.Drawing.Point(316, 50)
        Me.R_1_prenom.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_prenom.Name = "R_1_prenom"
        Me.R_1_prenom.OffsetX = 0
        Me.R_1_prenom.OffsetY = 0
        Me.R_1_prenom.Size = New System.Drawing.Size(143, 21)
        Me.R_1_prenom.TabIndex = 7
        Me.R_1_prenom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelPreRec
        '
        Me.LabelPreRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelPreRec.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPreRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPreRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPreRec.Location = New System.Drawing.Point(316, 29)
        Me.LabelPreRec.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPreRec.Name = "LabelPreRec"
        Me.LabelPreRec.Size = New System.Drawing.Size(143, 20)
        Me.LabelPreRec.TabIndex = 0
        Me.LabelPreRec.Text = "Prénom"
        Me.LabelPreRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_lic
        '
        Me.R_1_lic.affclub = False
        Me.R_1_lic.afflic = True
        Me.R_1_lic.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.R_1_lic.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_lic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_lic.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.R_1_lic.ForeColor = System.Drawing.Color.Blue
        Me.R_1_lic.LicSelected = Nothing
        Me.R_1_lic.ListeActive = False
        Me.R_1_lic.Location = New System.Drawing.Point(460, 50)
        Me.R_1_lic.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_lic.Name = "R_1_lic"
        Me.R_1_lic.OffsetX = 0
        Me.R_1_lic.OffsetY = 0
        Me.R_1_lic.Size = New System.Drawing.Size(110, 21)
        Me.R_1_lic.TabIndex = 8
        Me.R_1_lic.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelLicRec
        '
        Me.LabelLicRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelLicRec.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelLicRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLicRec.Location = New System.Drawing.Point(460, 29)
        Me.LabelLicRec.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelLicRec.Name = "LabelLicRec"
        Me.LabelLicRec.Size = New System.Drawing.Size(110, 20)
        Me.LabelLicRec.TabIndex = 0
        Me.LabelLicRec.Text = "Licence"
        Me.LabelLicRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_typlic
        '
        Me.R_1_typlic.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.R_1_typlic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_typlic.Enabled = False
        Me.R_1_typlic.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_typlic.ForeColor = System.Drawing.Color.Blue
        Me.R_1_typlic.Location = New System.Drawing.Point(571, 50)
        Me.R_1_typlic.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_typlic.Name = "R_1_typlic"
        Me.R_1_typlic.ReadOnly = True
        Me.R_1_typlic.Size = New System.Drawing.Size(47, 21)
        Me.R_1_typlic.TabIndex = 9
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label22.Enabled = False
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(571, 29)
        Me.Label22.Margin = New System.Windows.Forms.Padding(0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 20)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Type"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_lnp
        '
        Me.R_1_lnp.AutoSize = True
        Me.R_1_lnp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_lnp.Location = New System.Drawing.Point(619, 50)
        Me.R_1_lnp.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_lnp.Name = "R_1_lnp"
        Me.R_1_lnp.Padding = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.R_1_lnp.Size = New System.Drawing.Size(30, 20)
        Me.R_1_lnp.TabIndex = 0
        Me.R_1_lnp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_lnp.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label4.Enabled = False
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(619, 29)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "INV"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_buts
        '
        Me.R_1_buts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_buts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_buts.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_buts.ForeColor = System.Drawing.Color.Blue
        Me.R_1_buts.Location = New System.Drawing.Point(650, 50)
        Me.R_1_buts.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_buts.Name = "R_1_buts"
        Me.R_1_buts.Size = New System.Drawing.Size(43, 21)
        Me.R_1_buts.TabIndex = 11
        Me.R_1_buts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label26.Enabled = False
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(650, 29)
        Me.Label26.Margin = New System.Windows.Forms.Padding(0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(43, 20)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "BUTS"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_7m
        '
        Me.R_1_7m.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_7m.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_7m.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_7m.ForeColor = System.Drawing.Color.Blue
        Me.R_1_7m.Location = New System.Drawing.Point(694, 50)
        Me.R_1_7m.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_7m.Name = "R_1_7m"
        Me.R_1_7m.Size = New System.Drawing.Size(40, 21)
        Me.R_1_7m.TabIndex = 12
        Me.R_1_7m.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label32.Enabled = False
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(694, 29)
        Me.Label32.Margin = New System.Windows.Forms.Padding(0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(40, 20)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "7m"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_tirs
        '
        Me.R_1_tirs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_tirs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_tirs.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_tirs.ForeColor = System.Drawing.Color.Blue
        Me.R_1_tirs.Location = New System.Drawing.Point(735, 50)
        Me.R_1_tirs.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_tirs.Name = "R_1_tirs"
        Me.R_1_tirs.Size = New System.Drawing.Size(40, 21)
        Me.R_1_tirs.TabIndex = 13
        Me.R_1_tirs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label31.Enabled = False
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(735, 29)
        Me.Label31.Margin = New System.Windows.Forms.Padding(0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(40, 20)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Tirs"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_arret
        '
        Me.R_1_arret.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_arret.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_arret.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_arret.ForeColor = System.Drawing.Color.Blue
        Me.R_1_arret.Location = New System.Drawing.Point(776, 50)
        Me.R_1_arret.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_arret.Name = "R_1_arret"
        Me.R_1_arret.Size = New System.Drawing.Size(40, 21)
        Me.R_1_arret.TabIndex = 14
        Me.R_1_arret.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label18.Enabled = False
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(776, 29)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 20)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Arrêts"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_avt
        '
        Me.R_1_avt.AutoSize = True
        Me.R_1_avt.BackColor = System.Drawing.Color.Yellow
        Me.R_1_avt.Location = New System.Drawing.Point(817, 50)
        Me.R_1_avt.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_avt.Name = "R_1_avt"
        Me.R_1_avt.Padding = New System.Windows.Forms.Padding(3)
        Me.R_1_avt.Size = New System.Drawing.Size(21, 20)
        Me.R_1_avt.TabIndex = 0
        Me.R_1_avt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_avt.UseVisualStyleBackColor = False
        '
        'Label33
        '
        Me.Label33.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label33.Enabled = False
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(817, 29)
        Me.Label33.Margin = New System.Windows.Forms.Padding(0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 20)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "AV"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_2mn1
        '
        Me.R_1_2mn1.AutoSize = True
        Me.R_1_2mn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_2mn1.Location = New System.Drawing.Point(839, 50)
        Me.R_1_2mn1.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_2mn1.Name = "R_1_2mn1"
        Me.R_1_2mn1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.R_1_2mn1.Size = New System.Drawing.Size(19, 20)
        Me.R_1_2mn1.TabIndex = 0
        Me.R_1_2mn1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_2mn1.UseVisualStyleBackColor = False
        '
        'Label34
        '
        Me.Label34.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label34.Enabled = False
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(839, 29)
        Me.Label34.Margin = New System.Windows.Forms.Padding(0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(19, 20)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "2'"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_2mn2
        '
        Me.R_1_2mn2.AutoSize = True
        Me.R_1_2mn2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_2mn2.Location = New System.Drawing.Point(859, 50)
        Me.R_1_2mn2.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_2mn2.Name = "R_1_2mn2"
        Me.R_1_2mn2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.R_1_2mn2.Size = New System.Drawing.Size(19, 20)
        Me.R_1_2mn2.TabIndex = 0
        Me.R_1_2mn2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_2mn2.UseVisualStyleBackColor = False
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label35.Enabled = False
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(859, 29)
        Me.Label35.Margin = New System.Windows.Forms.Padding(0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(19, 20)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "2'"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_2mn3
        '
        Me.R_1_2mn3.AutoSize = True
        Me.R_1_2mn3.BackColor = System.Drawing.Color.Goldenrod
        Me.R_1_2mn3.Location = New System.Drawing.Point(879, 50)
        Me.R_1_2mn3.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_2mn3.Name = "R_1_2mn3"
        Me.R_1_2mn3.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.R_1_2mn3.Size = New System.Drawing.Size(19, 20)
        Me.R_1_2mn3.TabIndex = 0
        Me.R_1_2mn3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_2mn3.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label27.Enabled = False
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(879, 29)
        Me.Label27.Margin = New System.Windows.Forms.Padding(0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(19, 20)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "2'"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_dis
        '
        Me.R_1_dis.AutoSize = True
        Me.R_1_dis.BackColor = System.Drawing.Color.Red
        Me.R_1_dis.Location = New System.Drawing.Point(899, 50)
        Me.R_1_dis.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_dis.Name = "R_1_dis"
        Me.R_1_dis.Padding = New System.Windows.Forms.Padding(3)
        Me.R_1_dis.Size = New System.Drawing.Size(21, 20)
        Me.R_1_dis.TabIndex = 0
        Me.R_1_dis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_dis.UseVisualStyleBackColor = False
        '
        'Label36
        '
        Me.Label36.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label36.Enabled = False
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(899, 29)
        Me.Label36.Margin = New System.Windows.Forms.Padding(0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(21, 20)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "DI"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'R_1_disR
        '
        Me.R_1_disR.AutoSize = True
        Me.R_1_disR.BackColor = System.Drawing.Color.DarkBlue
        Me.R_1_disR.Location = New System.Drawing.Point(921, 50)
        Me.R_1_disR.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_disR.Name = "R_1_disR"
        Me.R_1_disR.Padding = New System.Windows.Forms.Padding(3)
        Me.R_1_disR.Size = New System.Drawing.Size(21, 20)
        Me.R_1_disR.TabIndex = 0
        Me.R_1_disR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_disR.UseVisualStyleBackColor = False
        '
        'Label46
        '
        Me.Label46.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label46.Enabled = False
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(921, 29)
        Me.Label46.Margin = New System.Windows.Forms.Padding(0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(21, 20)
        Me.Label46.TabIndex = 0
        Me.Label46.Text = "DIR"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableRec.SetColumnSpan(Me.Label28, 6)
        Me.Label28.Enabled = False
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(1, 1)
        Me.Label28.Margin = New System.Windows.Forms.Padding(0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(314, 27)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "RECEVANT"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_NomRec
        '
        Me.Label_NomRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label_NomRec.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_NomRec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableRec.SetColumnSpan(Me.Label_NomRec, 8)
        Me.Label_NomRec.Enabled = False
        Me.Label_NomRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NomRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_NomRec.Location = New System.Drawing.Point(316, 1)
        Me.Label_NomRec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_NomRec.Name = "Label_NomRec"
        Me.Label_NomRec.Size = New System.Drawing.Size(500, 27)
        Me.Label_NomRec.TabIndex = 0
        Me.Label_NomRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_NumRec
        '
        Me.Label_NumRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label_NumRec.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_NumRec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableRec.SetColumnSpan(Me.Label_NumRec, 6)
        Me.Label_NumRec.Enabled = False
        Me.Label_NumRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NumRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_NumRec.Location = New System.Drawing.Point(817, 1)
        Me.Label_NumRec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_NumRec.Name = "Label_NumRec"
        Me.Label_NumRec.Size = New System.Drawing.Size(125, 27)
        Me.Label_NumRec.TabIndex = 0
        Me.Label_NumRec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControlOnglet
        '
        Me.TabControlOnglet.Controls.Add(Me.TabPageOff)
        Me.TabControlOnglet.Controls.Add(Me.TabPageRec)
        Me.TabControlOnglet.Controls.Add(Me.TabPageVis)
        Me.TabControlOnglet.Controls.Add(Me.TabPageRes)
        Me.TabControlOnglet.Location = New System.Drawing.Point(1, 236)
        Me.TabControlOnglet.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControlOnglet.Name = "TabControlOnglet"
        Me.TabControlOnglet.SelectedIndex = 0
        Me.TabControlOnglet.Size = New System.Drawing.Size(959, 720)
        Me.TabControlOnglet.TabIndex = 17
        '
        'TabPageOff
        '
        Me.TabPageOff.AutoScroll = True
        Me.TabPageOff.Controls.Add(Me.GroupBox_TypeArbitre)
        Me.TabPageOff.Controls.Add(Me.TableOff)
        Me.TabPageOff.Location = New System.Drawing.Point(4, 22)
        Me.TabPageOff.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPageOff.Name = "TabPageOff"
        Me.TabPageOff.Size = New System.Drawing.Size(951, 694)
        Me.TabPageOff.TabIndex = 0
        Me.TabPageOff.Text = "Officiels"
        Me.TabPageOff.UseVisualStyleBackColor = True
        '
        'GroupBox_TypeArbitre
        '
        Me.GroupBox_TypeArbitre.Controls.Add(Me.TextBoxArbNTS)
        Me.GroupBox_TypeArbitre.Controls.Add(Me.TextBoxArbTS)
        Me.GroupBox_TypeArbitre.Controls.Add(Me.Label_Arbnts)
        Me.GroupBox_TypeArbitre.Controls.Add(Me.Label_arbTS1)
        Me.GroupBox_TypeArbitre.Controls.Add(Me.Label_Design)
        Me.GroupBox_TypeArbitre.Controls.Add(Me.Text_Design)
        Me.GroupBox_TypeArbitre.Controls.Add(Me.Arbdes_sel4)
        Me.GroupBox_TypeArbitre.Controls.Add(Me.Arbdes_sel3)
        Me.GroupBox_TypeArbitre.Controls.Add(Me.Arbdes_sel2)
        Me.GroupBox_TypeArbitre.Controls.Add(Me.Arbdes_sel1)
        Me.GroupBox_TypeArbitre.Location = New System.Drawing.Point(18, 280)
        Me.GroupBox_TypeArbitre.Name = "GroupBox_TypeArbitre"
        Me.GroupBox_TypeArbitre.Size = New System.Drawing.Size(766, 167)
        Me.GroupBox_TypeArbitre.TabIndex = 20
        Me.GroupBox_TypeArbitre.TabStop = False
        '
        'TextBoxArbNTS
        '
        Me.TextBoxArbNTS.affclub = True
        Me.TextBoxArbNTS.afflic = False
        Me.TextBoxArbNTS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxArbNTS.LicSelected = Nothing
        Me.TextBoxArbNTS.ListeActive = True
        Me.TextBoxArbNTS.Location = New System.Drawing.Point(296, 124)
        Me.TextBoxArbNTS.Name = "TextBoxArbNTS"
        Me.TextBoxArbNTS.OffsetX = 400
        Me.TextBoxArbNTS.OffsetY = 20
        Me.TextBoxArbNTS.Size = New System.Drawing.Size(379, 20)
        Me.TextBoxArbNTS.TabIndex = 21
        Me.TextBoxArbNTS.Visible = False
        '
        'TextBoxArbTS
        '
        Me.TextBoxArbTS.affclub = True
        Me.TextBoxArbTS.afflic = False
        Me.TextBoxArbTS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxArbTS.LicSelected = Nothing
        Me.TextBoxArbTS.ListeActive = True
        Me.TextBoxArbTS.Location = New System.Drawing.Point(296, 93)
        Me.TextBoxArbTS.Name = "TextBoxArbTS"
        Me.TextBoxArbTS.OffsetX = 400
        Me.TextBoxArbTS.OffsetY = 20
        Me.TextBoxArbTS.Size = New System.Drawing.Size(379, 20)
        Me.TextBoxArbTS.TabIndex = 20
        Me.TextBoxArbTS.Visible = False
        '
        'Label_Arbnts
        '
        Me.Label_Arbnts.AutoSize = True
        Me.Label_Arbnts.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Arbnts.Location = New System.Drawing.Point(147, 124)
        Me.Label_Arbnts.Name = "Label_Arbnts"
        Me.Label_Arbnts.Size = New System.Drawing.Size(143, 15)
        Me.Label_Arbnts.TabIndex = 19
        Me.Label_Arbnts.Text = "Joueur non Tiré au Sort:"
        Me.Label_Arbnts.Visible = False
        '
        'Label_arbTS1
        '
        Me.Label_arbTS1.AutoSize = True
        Me.Label_arbTS1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_arbTS1.Location = New System.Drawing.Point(141, 95)
        Me.Label_arbTS1.Name = "Label_arbTS1"
        Me.Label_arbTS1.Size = New System.Drawing.Size(149, 15)
        Me.Label_arbTS1.TabIndex = 17
        Me.Label_arbTS1.Text = "Juge Arbitre Tiré au Sort:"
        Me.Label_arbTS1.Visible = False
        '
        'Label_Design
        '
        Me.Label_Design.AutoSize = True
        Me.Label_Design.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Design.Location = New System.Drawing.Point(182, 19)
        Me.Label_Design.Name = "Label_Design"
        Me.Label_Design.Size = New System.Drawing.Size(77, 15)
        Me.Label_Design.TabIndex = 16
        Me.Label_Design.Text = "Désignation:"
        '
        'Text_Design
        '
        Me.Text_Design.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Text_Design.Enabled = False
        Me.Text_Design.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_Design.Location = New System.Drawing.Point(265, 17)
        Me.Text_Design.Name = "Text_Design"
        Me.Text_Design.ReadOnly = True
        Me.Text_Design.Size = New System.Drawing.Size(75, 20)
        Me.Text_Design.TabIndex = 0
        Me.Text_Design.Text = "CRA"
        Me.Text_Design.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Arbdes_sel4
        '
        Me.Arbdes_sel4.Location = New System.Drawing.Point(13, 93)
        Me.Arbdes_sel4.Name = "Arbdes_sel4"
        Me.Arbdes_sel4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Arbdes_sel4.Size = New System.Drawing.Size(122, 17)
        Me.Arbdes_sel4.TabIndex = 0
        Me.Arbdes_sel4.Text = "Tirage au Sort"
        Me.Arbdes_sel4.UseVisualStyleBackColor = True
        '
        'Arbdes_sel3
        '
        Me.Arbdes_sel3.Location = New System.Drawing.Point(23, 70)
        Me.Arbdes_sel3.Name = "Arbdes_sel3"
        Me.Arbdes_sel3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Arbdes_sel3.Size = New System.Drawing.Size(114, 17)
        Me.Arbdes_sel3.TabIndex = 0
        Me.Arbdes_sel3.Text = "Juge Arbitre Club"
        Me.Arbdes_sel3.UseVisualStyleBackColor = True
        '
        'Arbdes_sel2
        '
        Me.Arbdes_sel2.Location = New System.Drawing.Point(16, 47)
        Me.Arbdes_sel2.Name = "Arbdes_sel2"
        Me.Arbdes_sel2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Arbdes_sel2.Size = New System.Drawing.Size(121, 17)
        Me.Arbdes_sel2.TabIndex = 0
        Me.Arbdes_sel2.Text = "Juge Arbitre Neutre"
        Me.Arbdes_sel2.UseVisualStyleBackColor = True
        '
        'Arbdes_sel1
        '
        Me.Arbdes_sel1.Checked = True
        Me.Arbdes_sel1.Location = New System.Drawing.Point(9, 17)
        Me.Arbdes_sel1.Name = "Arbdes_sel1"
        Me.Arbdes_sel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Arbdes_sel1.Size = New System.Drawing.Size(128, 24)
        Me.Arbdes_sel1.TabIndex = 0
        Me.Arbdes_sel1.TabStop = True
        Me.Arbdes_sel1.Text = "Juge Arbitre Désigné"
        Me.Arbdes_sel1.UseVisualStyleBackColor = True
        '
        'TabPageRec
        '
        Me.TabPageRec.AutoScroll = True
        Me.TabPageRec.ContextMenuStrip = Me.ContextMenuListeJou
        Me.TabPageRec.Controls.Add(Me.TableRec)
        Me.TabPageRec.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRec.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPageRec.Name = "TabPageRec"
        Me.TabPageRec.Size = New System.Drawing.Size(951, 694)
        Me.TabPageRec.TabIndex = 1
        Me.TabPageRec.Text = "Recevant"
        Me.TabPageRec.UseVisualStyleBackColor = True
        '
        'ContextMenuListeJou
        '
        Me.ContextMenuListeJou.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EquipeDernierMatchToolStripMenuItem})
        Me.ContextMenuListeJou.Name = "ContextMenuListeJou"
        Me.ContextMenuListeJou.Size = New System.Drawing.Size(189, 26)
        '
        'EquipeDernierMatchToolStripMenuItem
        '
        Me.EquipeDernierMatchToolStripMenuItem.Name = "EquipeDernierMatchToolStripMenuItem"
        Me.EquipeDernierMatchToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.EquipeDernierMatchToolStripMenuItem.Text = "Equipe Dernier Match"
        Me.EquipeDernierMatchToolStripMenuItem.ToolTipText = "Récupère l'équipe Saisie sur la dernière Feuille du même Championnat"
        '
        'TabPageVis
        '
        Me.TabPageVis.AutoScroll = True
        Me.TabPageVis.ContextMenuStrip = Me.ContextMenuListeJou
        Me.TabPageVis.Controls.Add(Me.TableVis)
        Me.TabPageVis.Location = New System.Drawing.Point(4, 22)
        Me.TabPageVis.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPageVis.Name = "TabPageVis"
        Me.TabPageVis.Size = New System.Drawing.Size(951, 694)
        Me.TabPageVis.TabIndex = 2
        Me.TabPageVis.Text = "Visiteur"
        Me.TabPageVis.UseVisualStyleBackColor = True
        '
        'TableVis
        '
        Me.TableVis.AutoSize = True
        Me.TableVis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableVis.BackColor = System.Drawing.Color.Beige
        Me.TableVis.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableVis.ColumnCount = 20
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.Controls.Add(Me.V_1_buttondel, 0, 2)
        Me.TableVis.Controls.Add(Me.Label69, 0, 1)
        Me.TableVis.Controls.Add(Me.V_1_label, 1, 2)
        Me.TableVis.Controls.Add(Me.Label70, 1, 1)
        Me.TableVis.Controls.Add(Me.V_1_ButtonBlessure, 2, 2)
        Me.TableVis.Controls.Add(Me.Label59, 2, 1)
        Me.TableVis.Controls.Add(Me.V_1_NUM, 3, 2)
        Me.TableVis.Controls.Add(Me.LabelNumVis, 3, 1)
        Me.TableVis.Controls.Add(Me.V_1_exp, 4, 2)
        Me.TableVis.Controls.Add(Me.Label71, 4, 1)
        Me.TableVis.Controls.Add(Me.V_1_nom, 5, 2)
        Me.TableVis.Controls.Add(Me.LabelNomVis, 5, 1)
        Me.TableVis.Controls.Add(Me.V_1_prenom, 6, 2)
        Me.TableVis.Controls.Add(Me.LabelPreVis, 6, 1)
        Me.TableVis.Controls.Add(Me.V_1_lic, 7, 2)
        Me.TableVis.Controls.Add(Me.LabelLicVis, 7, 1)
        Me.TableVis.Controls.Add(Me.V_1_typlic, 8, 2)
        Me.TableVis.Controls.Add(Me.Label74, 8, 1)
        Me.TableVis.Controls.Add(Me.V_1_lnp, 9, 2)
        Me.TableVis.Controls.Add(Me.Label25, 9, 1)
        Me.TableVis.Controls.Add(Me.V_1_buts, 10, 2)
        Me.TableVis.Controls.Add(Me.Label75, 10, 1)
        Me.TableVis.Controls.Add(Me.V_1_7m, 11, 2)
        Me.TableVis.Controls.Add(Me.Label76, 11, 1)
        Me.TableVis.Controls.Add(Me.V_1_tirs, 12, 2)
        Me.TableVis.Controls.Add(Me.Label45, 12, 1)
        Me.TableVis.Controls.Add(Me.V_1_arret, 13, 2)
        Me.TableVis.Controls.Add(Me.Label77, 13, 1)
        Me.TableVis.Controls.Add(Me.V_1_avt, 14, 2)
        Me.TableVis.Controls.Add(Me.Label78, 14, 1)
        Me.TableVis.Controls.Add(Me.V_1_2mn1, 15, 2)
        Me.TableVis.Controls.Add(Me.Label79, 15, 1)
        Me.TableVis.Controls.Add(Me.V_1_2mn2, 16, 2)
        Me.TableVis.Controls.Add(Me.Label80, 16, 1)
        Me.TableVis.Controls.Add(Me.V_1_2mn3, 17, 2)
        Me.TableVis.Controls.Add(Me.Label82, 17, 1)
        Me.TableVis.Controls.Add(Me.V_1_dis, 18, 2)
        Me.TableVis.Controls.Add(Me.Label81, 18, 1)
        Me.TableVis.Controls.Add(Me.V_1_disR, 19, 2)
        Me.TableVis.Controls.Add(Me.Label47, 19, 1)
        Me.TableVis.Controls.Add(Me.Label61, 0, 0)
        Me.TableVis.Controls.Add(Me.Label_NomVis, 6, 0)
        Me.TableVis.Controls.Add(Me.Label_NumVis, 14, 0)
        Me.TableVis.Location = New System.Drawing.Point(0, 0)
        Me.TableVis.Margin = New System.Windows.Forms.Padding(0)
        Me.TableVis.Name = "TableVis"
        Me.TableVis.RowCount = 3
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableVis.Size = New System.Drawing.Size(943, 72)
        Me.TableVis.TabIndex = 12
        '
        'LabelNumVis
        '
        Me.LabelNumVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelNumVis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelNumVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNumVis.Location = New System.Drawing.Point(92, 29)
        Me.LabelNumVis.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelNumVis.Name = "LabelNumVis"
        Me.LabelNumVis.Size = New System.Drawing.Size(36, 20)
        Me.LabelNumVis.TabIndex = 0
        Me.LabelNumVis.Text = "N°"
        Me.LabelNumVis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'V_1_prenom
        '
        Me.V_1_prenom.affclub = False
        Me.V_1_prenom.afflic = False
        Me.V_1_prenom.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.V_1_prenom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_prenom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_prenom.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.V_1_prenom.ForeColor = System.Drawing.Color.Blue
        Me.V_1_prenom.LicSelected = Nothing
        Me.V_1_prenom.ListeActive = False
        Me.V_1_prenom.Location = New System.Drawing.Point(316, 50)
        Me.V_1_prenom.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_prenom.Name = "V_1_prenom"
        Me.V_1_prenom.OffsetX = 0
        Me.V_1_prenom.OffsetY = 0
        Me.V_1_prenom.Size = New System.Drawing.Size(143, 21)
        Me.V_1_prenom.TabIndex = 0
        Me.V_1_prenom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelPreVis
        '
        Me.LabelPreVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelPreVis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPreVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPreVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPreVis.Location = New System.Drawing.Point(316, 29)
        Me.LabelPreVis.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPreVis.Name = "LabelPreVis"
        Me.LabelPreVis.Size = New System.Drawing.Size(143, 20)
        Me.LabelPreVis.TabIndex = 0
        Me.LabelPreVis.Text = "Prénom"
        Me.LabelPreVis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'V_1_lic
        '
        Me.V_1_lic.affclub = False
        Me.V_1_lic.afflic = True
        Me.V_1_lic.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.V_1_lic.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_lic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_lic.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.V_1_lic.ForeColor = System.Drawing.Color.Blue
        Me.V_1_lic.LicSelected = Nothing
        Me.V_1_lic.ListeActive = False
        Me.V_1_lic.Location = New System.Drawing.Point(460, 50)
        Me.V_1_lic.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_lic.Name = "V_1_lic"
        Me.V_1_lic.OffsetX = 0
        Me.V_1_lic.OffsetY = 0
        Me.V_1_lic.Size = New System.Drawing.Size(110, 21)
        Me.V_1_lic.TabIndex = 0
        Me.V_1_lic.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_lnp
        '
        Me.V_1_lnp.AutoSize = True
        Me.V_1_lnp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_lnp.Location = New System.Drawing.Point(619, 50)
        Me.V_1_lnp.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_lnp.Name = "V_1_lnp"
        Me.V_1_lnp.Padding = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.V_1_lnp.Size = New System.Drawing.Size(30, 20)
        Me.V_1_lnp.TabIndex = 0
        Me.V_1_lnp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_lnp.UseVisualStyleBackColor = False
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label25.Enabled = False
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(619, 29)
        Me.Label25.Margin = New System.Windows.Forms.Padding(0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(30, 20)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "INV"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label45.Enabled = False
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(735, 29)
        Me.Label45.Margin = New System.Windows.Forms.Padding(0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(40, 20)
        Me.Label45.TabIndex = 0
        Me.Label45.Text = "Tirs"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'V_1_arret
        '
        Me.V_1_arret.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_arret.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_arret.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_arret.ForeColor = System.Drawing.Color.Blue
        Me.V_1_arret.Location = New System.Drawing.Point(776, 50)
        Me.V_1_arret.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_arret.Name = "V_1_arret"
        Me.V_1_arret.Size = New System.Drawing.Size(40, 21)
        Me.V_1_arret.TabIndex = 0
        Me.V_1_arret.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_disR
        '
        Me.V_1_disR.AutoSize = True
        Me.V_1_disR.BackColor = System.Drawing.Color.DarkBlue
        Me.V_1_disR.Location = New System.Drawing.Point(921, 50)
        Me.V_1_disR.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_disR.Name = "V_1_disR"
        Me.V_1_disR.Padding = New System.Windows.Forms.Padding(3)
        Me.V_1_disR.Size = New System.Drawing.Size(21, 20)
        Me.V_1_disR.TabIndex = 0
        Me.V_1_disR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_disR.UseVisualStyleBackColor = False
        '
        'Label47
        '
        Me.Label47.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label47.Enabled = False
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(921, 29)
        Me.Label47.Margin = New System.Windows.Forms.Padding(0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(21, 20)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "DIR"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_NumVis
        '
        Me.Label_NumVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label_NumVis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_NumVis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableVis.SetColumnSpan(Me.Label_NumVis, 6)
        Me.Label_NumVis.Enabled = False
        Me.Label_NumVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NumVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_NumVis.Location = New System.Drawing.Point(817, 1)
        Me.Label_NumVis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_NumVis.Name = "Label_NumVis"
        Me.Label_NumVis.Size = New System.Drawing.Size(125, 27)
        Me.Label_NumVis.TabIndex = 0
        Me.Label_NumVis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'V_1_NUM
        '
        Me.V_1_NUM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_NUM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    End Sub

End Class
