Partial Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.Size = New System.Drawing.Size(961, 281)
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
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(24, 1)
        Me.Label42.Margin = New System.Windows.Forms.Padding(0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(90, 27)
        Me.Label42.TabIndex = 71
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'off_2_Label
        '
        Me.off_2_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_2_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_2_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_2_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_2_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_2_Label.Name = "off_2_Label"
        Me.off_2_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_2_Label.TabIndex = 12
        Me.off_2_Label.Text = "Chronométreur"
        Me.off_2_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_1_Label
        '
        Me.off_1_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_1_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_1_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_1_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_1_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_1_Label.Name = "off_1_Label"
        Me.off_1_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_1_Label.TabIndex = 11
        Me.off_1_Label.Text = "Secrétaire"
        Me.off_1_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_3_Label
        '
        Me.off_3_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_3_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_3_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_3_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_3_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_3_Label.Name = "off_3_Label"
        Me.off_3_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_3_Label.TabIndex = 13
        Me.off_3_Label.Text = "Responsa. Salle"
        Me.off_3_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'off_4_Label
        '
        Me.off_4_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_4_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_4_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_4_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_4_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_4_Label.Name = "off_4_Label"
        Me.off_4_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_4_Label.TabIndex = 14
        Me.off_4_Label.Text = "Speaker"
        Me.off_4_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'off_5_Label
        '
        Me.off_5_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_5_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_5_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_5_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_5_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_5_Label.Name = "off_5_Label"
        Me.off_5_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_5_Label.TabIndex = 15
        Me.off_5_Label.Text = "Tuteur Table"
        Me.off_5_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_6_Label
        '
        Me.off_6_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_6_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_6_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_6_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_6_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_6_Label.Name = "off_6_Label"
        Me.off_6_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_6_Label.TabIndex = 16
        Me.off_6_Label.Text = "Juge Délégué"
        Me.off_6_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_7_Label
        '
        Me.off_7_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_7_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_7_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_7_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_7_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_7_Label.Name = "off_7_Label"
        Me.off_7_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_7_Label.TabIndex = 17
        Me.off_7_Label.Text = "Juge Superviseur"
        Me.off_7_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_8_Label
        '
        Me.off_8_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_8_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_8_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_8_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_8_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_8_Label.Name = "off_8_Label"
        Me.off_8_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_8_Label.TabIndex = 18
        Me.off_8_Label.Text = "Juge Arbitre 1"
        Me.off_8_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_9_Label
        '
        Me.off_9_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_9_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_9_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_9_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_9_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_9_Label.Name = "off_9_Label"
        Me.off_9_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_9_Label.TabIndex = 19
        Me.off_9_Label.Text = "Juge Arbitre 2"
        Me.off_9_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_10_Label
        '
        Me.off_10_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_10_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_10_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_10_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_10_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_10_Label.Name = "off_10_Label"
        Me.off_10_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_10_Label.TabIndex = 20
        Me.off_10_Label.Text = "Juge Accomp."
        Me.off_10_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'off_11_Label
        '
        Me.off_11_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.off_11_Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.off_11_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.off_11_Label.Location = New System.Drawing.Point(24, 50)
        Me.off_11_Label.Margin = New System.Windows.Forms.Padding(0)
        Me.off_11_Label.Name = "off_11_Label"
        Me.off_11_Label.Size = New System.Drawing.Size(90, 20)
        Me.off_11_Label.TabIndex = 21
        Me.off_11_Label.Text = "Juge Accomp. EA"
        Me.off_11_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label48
        '
        Me.Label48.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label48.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(24, 50)
        Me.Label48.Margin = New System.Windows.Forms.Padding(0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(90, 20)
        Me.Label48.TabIndex = 22
        Me.Label48.Text = "Délégué Officiel"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPageRec
        '
        Me.TabPageRec.AutoScroll = True
        Me.TabPageRec.ContextMenuStrip = Me.ContextMenuListeJou
        Me.TabPageRec.Controls.Add(Me.TableRec)
        Me.TabPageRec.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRec.Name = "TabPageRec"
        Me.TabPageRec.Size = New System.Drawing.Size(1397, 699)
        Me.TabPageRec.TabIndex = 0
        Me.TabPageRec.Text = "Recevant"
        Me.TabPageRec.UseVisualStyleBackColor = True
        '
        'TableRec
        '
        Me.TableRec.AutoSize = True
        Me.TableRec.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableRec.BackColor = System.Drawing.Color.Beige
        Me.TableRec.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableRec.ColumnCount = 29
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
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableRec.Controls.Add(Me.Label28, 0, 0)
        Me.TableRec.Controls.Add(Me.Label_NomRec, 6, 0)
        Me.TableRec.Controls.Add(Me.Label_NumRec, 22, 0)
        Me.TableRec.Controls.Add(Me.Label33, 0, 1)
        Me.TableRec.Controls.Add(Me.Label79, 10, 1)
        Me.TableRec.Controls.Add(Me.Label83, 15, 1)
        Me.TableRec.Controls.Add(Me.Label84, 20, 1)
        Me.TableRec.Controls.Add(Me.Label92, 25, 1)
        Me.TableRec.Controls.Add(Me.Label29, 0, 2)
        Me.TableRec.Controls.Add(Me.Label19, 1, 2)
        Me.TableRec.Controls.Add(Me.Label23, 2, 2)
        Me.TableRec.Controls.Add(Me.LabelNumRec, 3, 2)
        Me.TableRec.Controls.Add(Me.Label37, 4, 2)
        Me.TableRec.Controls.Add(Me.LabelNomRec, 5, 2)
        Me.TableRec.Controls.Add(Me.LabelPreRec, 6, 2)
        Me.TableRec.Controls.Add(Me.LabelLicRec, 7, 2)
        Me.TableRec.Controls.Add(Me.Label22, 8, 2)
        Me.TableRec.Controls.Add(Me.Label4, 9, 2)
        Me.TableRec.Controls.Add(Me.Label26, 10, 2)
        Me.TableRec.Controls.Add(Me.Label32, 11, 2)
        Me.TableRec.Controls.Add(Me.Label27, 12, 2)
        Me.TableRec.Controls.Add(Me.Label31, 13, 2)
        Me.TableRec.Controls.Add(Me.Label52, 14, 2)
        Me.TableRec.Controls.Add(Me.Label53, 15, 2)
        Me.TableRec.Controls.Add(Me.Label54, 16, 2)
        Me.TableRec.Controls.Add(Me.Label55, 17, 2)
        Me.TableRec.Controls.Add(Me.Label90, 18, 2)
        Me.TableRec.Controls.Add(Me.Label56, 19, 2)
        Me.TableRec.Controls.Add(Me.Label57, 20, 2)
        Me.TableRec.Controls.Add(Me.Label58, 21, 2)
        Me.TableRec.Controls.Add(Me.Label73, 22, 2)
        Me.TableRec.Controls.Add(Me.Label91, 23, 2)
        Me.TableRec.Controls.Add(Me.Label78, 24, 2)
        Me.TableRec.Controls.Add(Me.Label34, 25, 2)
        Me.TableRec.Controls.Add(Me.Label35, 26, 2)
        Me.TableRec.Controls.Add(Me.Label36, 27, 2)
        Me.TableRec.Controls.Add(Me.Label46, 28, 2)
        Me.TableRec.Controls.Add(Me.R_1_buttondel, 0, 3)
        Me.TableRec.Controls.Add(Me.R_1_label, 1, 3)
        Me.TableRec.Controls.Add(Me.R_1_ButtonBlessure, 2, 3)
        Me.TableRec.Controls.Add(Me.R_1_NUM, 3, 3)
        Me.TableRec.Controls.Add(Me.R_1_exp, 4, 3)
        Me.TableRec.Controls.Add(Me.R_1_nom, 5, 3)
        Me.TableRec.Controls.Add(Me.R_1_prenom, 6, 3)
        Me.TableRec.Controls.Add(Me.R_1_lic, 7, 3)
        Me.TableRec.Controls.Add(Me.R_1_typlic, 8, 3)
        Me.TableRec.Controls.Add(Me.R_1_lnp, 9, 3)
        Me.TableRec.Controls.Add(Me.R_1_buts, 10, 3)
        Me.TableRec.Controls.Add(Me.R_1_dbl, 11, 3)
        Me.TableRec.Controls.Add(Me.R_1_6m, 12, 3)
        Me.TableRec.Controls.Add(Me.R_1_Tirs, 13, 3)
        Me.TableRec.Controls.Add(Me.R_1_arret, 14, 3)
        Me.TableRec.Controls.Add(Me.R_1_buts2, 15, 3)
        Me.TableRec.Controls.Add(Me.R_1_dbl2, 16, 3)
        Me.TableRec.Controls.Add(Me.R_1_6m2, 17, 3)
        Me.TableRec.Controls.Add(Me.R_1_Tirs2, 18, 3)
        Me.TableRec.Controls.Add(Me.R_1_arret2, 19, 3)
        Me.TableRec.Controls.Add(Me.R_1_buts3, 20, 3)
        Me.TableRec.Controls.Add(Me.R_1_dbl3, 21, 3)
        Me.TableRec.Controls.Add(Me.R_1_6m3, 22, 3)
        Me.TableRec.Controls.Add(Me.R_1_Tirs3, 23, 3)
        Me.TableRec.Controls.Add(Me.R_1_arret3, 24, 3)
        Me.TableRec.Controls.Add(Me.R_1_2mn1, 25, 3)
        Me.TableRec.Controls.Add(Me.R_1_2mn2, 26, 3)
        Me.TableRec.Controls.Add(Me.R_1_dis, 27, 3)
        Me.TableRec.Controls.Add(Me.R_1_disR, 28, 3)
        Me.TableRec.Location = New System.Drawing.Point(0, 0)
        Me.TableRec.Margin = New System.Windows.Forms.Padding(0)
        Me.TableRec.Name = "TableRec"
        Me.TableRec.RowCount = 4
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableRec.Size = New System.Drawing.Size(1358, 93)
        Me.TableRec.TabIndex = 0
        '
        'R_1_buttondel
        '
        Me.R_1_buttondel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.R_1_buttondel.Image = My.Resources.Resources.supp
        Me.R_1_buttondel.Location = New System.Drawing.Point(1, 71)
        Me.R_1_buttondel.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_buttondel.Name = "R_1_buttondel"
        Me.R_1_buttondel.Size = New System.Drawing.Size(21, 20)
        Me.R_1_buttondel.TabIndex = 0
        Me.R_1_buttondel.UseVisualStyleBackColor = False
        '
        'R_1_label
        '
        Me.R_1_label.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.R_1_label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_label.ForeColor = System.Drawing.Color.Black
        Me.R_1_label.Location = New System.Drawing.Point(23, 71)
        Me.R_1_label.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_label.Name = "R_1_label"
        Me.R_1_label.Size = New System.Drawing.Size(42, 20)
        Me.R_1_label.TabIndex = 0
        Me.R_1_label.Text = "JR01"
        Me.R_1_label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'R_1_ButtonBlessure
        '
        Me.R_1_ButtonBlessure.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.R_1_ButtonBlessure.Image = My.Resources.Resources.blessure
        Me.R_1_ButtonBlessure.Location = New System.Drawing.Point(66, 71)
        Me.R_1_ButtonBlessure.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_ButtonBlessure.Name = "R_1_ButtonBlessure"
        Me.R_1_ButtonBlessure.Size = New System.Drawing.Size(24, 20)
        Me.R_1_ButtonBlessure.TabIndex = 0
        Me.R_1_ButtonBlessure.UseVisualStyleBackColor = False
        '
        'R_1_NUM
        '
        Me.R_1_NUM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_NUM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_NUM.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_NUM.ForeColor = System.Drawing.Color.Blue
        Me.R_1_NUM.Location = New System.Drawing.Point(91, 71)
        Me.R_1_NUM.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_NUM.Name = "R_1_NUM"
        Me.R_1_NUM.Size = New System.Drawing.Size(36, 21)
        Me.R_1_NUM.TabIndex = 4
        Me.R_1_NUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_exp
        '
        Me.R_1_exp.AutoSize = True
        Me.R_1_exp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_exp.Location = New System.Drawing.Point(128, 71)
        Me.R_1_exp.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_exp.Name = "R_1_exp"
        Me.R_1_exp.Padding = New System.Windows.Forms.Padding(10, 3, 10, 3)
        Me.R_1_exp.Size = New System.Drawing.Size(35, 20)
        Me.R_1_exp.TabIndex = 0
        Me.R_1_exp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_exp.UseVisualStyleBackColor = False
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
        Me.R_1_nom.Location = New System.Drawing.Point(164, 71)
        Me.R_1_nom.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_nom.Name = "R_1_nom"
        Me.R_1_nom.OffsetX = 0
        Me.R_1_nom.OffsetY = 0
        Me.R_1_nom.Size = New System.Drawing.Size(150, 21)
        Me.R_1_nom.TabIndex = 6
        Me.R_1_nom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.R_1_prenom.Location = New System.Drawing.Point(315, 71)
        Me.R_1_prenom.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_prenom.Name = "R_1_prenom"
        Me.R_1_prenom.OffsetX = 0
        Me.R_1_prenom.OffsetY = 0
        Me.R_1_prenom.Size = New System.Drawing.Size(143, 21)
        Me.R_1_prenom.TabIndex = 7
        Me.R_1_prenom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.R_1_lic.Location = New System.Drawing.Point(459, 71)
        Me.R_1_lic.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_lic.Name = "R_1_lic"
        Me.R_1_lic.OffsetX = 0
        Me.R_1_lic.OffsetY = 0
        Me.R_1_lic.Size = New System.Drawing.Size(110, 21)
        Me.R_1_lic.TabIndex = 8
        Me.R_1_lic.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_typlic
        '
        Me.R_1_typlic.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.R_1_typlic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_typlic.Enabled = False
        Me.R_1_typlic.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_typlic.ForeColor = System.Drawing.Color.Blue
        Me.R_1_typlic.Location = New System.Drawing.Point(570, 71)
        Me.R_1_typlic.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_typlic.Name = "R_1_typlic"
        Me.R_1_typlic.ReadOnly = True
        Me.R_1_typlic.Size = New System.Drawing.Size(47, 21)
        Me.R_1_typlic.TabIndex = 0
        '
        'R_1_lnp
        '
        Me.R_1_lnp.AutoSize = True
        Me.R_1_lnp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_lnp.Location = New System.Drawing.Point(618, 71)
        Me.R_1_lnp.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_lnp.Name = "R_1_lnp"
        Me.R_1_lnp.Padding = New System.Windows.Forms.Padding(8, 3, 8, 3)
        Me.R_1_lnp.Size = New System.Drawing.Size(31, 20)
        Me.R_1_lnp.TabIndex = 0
        Me.R_1_lnp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_lnp.UseVisualStyleBackColor = False
        '
        'R_1_buts
        '
        Me.R_1_buts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_buts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_buts.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_buts.ForeColor = System.Drawing.Color.Blue
        Me.R_1_buts.Location = New System.Drawing.Point(650, 71)
        Me.R_1_buts.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_buts.Name = "R_1_buts"
        Me.R_1_buts.Size = New System.Drawing.Size(43, 21)
        Me.R_1_buts.TabIndex = 11
        Me.R_1_buts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_dbl
        '
        Me.R_1_dbl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_dbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_dbl.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_dbl.ForeColor = System.Drawing.Color.Blue
        Me.R_1_dbl.Location = New System.Drawing.Point(694, 71)
        Me.R_1_dbl.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_dbl.Name = "R_1_dbl"
        Me.R_1_dbl.Size = New System.Drawing.Size(40, 21)
        Me.R_1_dbl.TabIndex = 12
        Me.R_1_dbl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_6m
        '
        Me.R_1_6m.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_6m.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_6m.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_6m.ForeColor = System.Drawing.Color.Blue
        Me.R_1_6m.Location = New System.Drawing.Point(735, 71)
        Me.R_1_6m.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_6m.Name = "R_1_6m"
        Me.R_1_6m.Size = New System.Drawing.Size(40, 21)
        Me.R_1_6m.TabIndex = 13
        Me.R_1_6m.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_Tirs
        '
        Me.R_1_Tirs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_Tirs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_Tirs.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_Tirs.ForeColor = System.Drawing.Color.Blue
        Me.R_1_Tirs.Location = New System.Drawing.Point(776, 71)
        Me.R_1_Tirs.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_Tirs.Name = "R_1_Tirs"
        Me.R_1_Tirs.Size = New System.Drawing.Size(40, 21)
        Me.R_1_Tirs.TabIndex = 14
        Me.R_1_Tirs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_arret
        '
        Me.R_1_arret.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_arret.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_arret.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_arret.ForeColor = System.Drawing.Color.Blue
        Me.R_1_arret.Location = New System.Drawing.Point(817, 71)
        Me.R_1_arret.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_arret.Name = "R_1_arret"
        Me.R_1_arret.Size = New System.Drawing.Size(40, 21)
        Me.R_1_arret.TabIndex = 15
        Me.R_1_arret.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_buts2
        '
        Me.R_1_buts2.BackColor = System.Drawing.Color.Khaki
        Me.R_1_buts2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_buts2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_buts2.ForeColor = System.Drawing.Color.Blue
        Me.R_1_buts2.Location = New System.Drawing.Point(858, 71)
        Me.R_1_buts2.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_buts2.Name = "R_1_buts2"
        Me.R_1_buts2.Size = New System.Drawing.Size(43, 21)
        Me.R_1_buts2.TabIndex = 16
        Me.R_1_buts2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_dbl2
        '
        Me.R_1_dbl2.BackColor = System.Drawing.Color.Khaki
        Me.R_1_dbl2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_dbl2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_dbl2.ForeColor = System.Drawing.Color.Blue
        Me.R_1_dbl2.Location = New System.Drawing.Point(902, 71)
        Me.R_1_dbl2.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_dbl2.Name = "R_1_dbl2"
        Me.R_1_dbl2.Size = New System.Drawing.Size(40, 21)
        Me.R_1_dbl2.TabIndex = 17
        Me.R_1_dbl2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_6m2
        '
        Me.R_1_6m2.BackColor = System.Drawing.Color.Khaki
        Me.R_1_6m2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_6m2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_6m2.ForeColor = System.Drawing.Color.Blue
        Me.R_1_6m2.Location = New System.Drawing.Point(943, 71)
        Me.R_1_6m2.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_6m2.Name = "R_1_6m2"
        Me.R_1_6m2.Size = New System.Drawing.Size(40, 21)
        Me.R_1_6m2.TabIndex = 18
        Me.R_1_6m2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_Tirs2
        '
        Me.R_1_Tirs2.BackColor = System.Drawing.Color.Khaki
        Me.R_1_Tirs2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_Tirs2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_Tirs2.ForeColor = System.Drawing.Color.Blue
        Me.R_1_Tirs2.Location = New System.Drawing.Point(984, 71)
        Me.R_1_Tirs2.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_Tirs2.Name = "R_1_Tirs2"
        Me.R_1_Tirs2.Size = New System.Drawing.Size(40, 21)
        Me.R_1_Tirs2.TabIndex = 19
        Me.R_1_Tirs2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_arret2
        '
        Me.R_1_arret2.BackColor = System.Drawing.Color.Khaki
        Me.R_1_arret2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_arret2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_arret2.ForeColor = System.Drawing.Color.Blue
        Me.R_1_arret2.Location = New System.Drawing.Point(1025, 71)
        Me.R_1_arret2.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_arret2.Name = "R_1_arret2"
        Me.R_1_arret2.Size = New System.Drawing.Size(40, 21)
        Me.R_1_arret2.TabIndex = 20
        Me.R_1_arret2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_buts3
        '
        Me.R_1_buts3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_buts3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_buts3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_buts3.ForeColor = System.Drawing.Color.Blue
        Me.R_1_buts3.Location = New System.Drawing.Point(1066, 71)
        Me.R_1_buts3.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_buts3.Name = "R_1_buts3"
        Me.R_1_buts3.Size = New System.Drawing.Size(43, 21)
        Me.R_1_buts3.TabIndex = 21
        Me.R_1_buts3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_dbl3
        '
        Me.R_1_dbl3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_dbl3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_dbl3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_dbl3.ForeColor = System.Drawing.Color.Blue
        Me.R_1_dbl3.Location = New System.Drawing.Point(1110, 71)
        Me.R_1_dbl3.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_dbl3.Name = "R_1_dbl3"
        Me.R_1_dbl3.Size = New System.Drawing.Size(40, 21)
        Me.R_1_dbl3.TabIndex = 22
        Me.R_1_dbl3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_6m3
        '
        Me.R_1_6m3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_6m3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_6m3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_6m3.ForeColor = System.Drawing.Color.Blue
        Me.R_1_6m3.Location = New System.Drawing.Point(1151, 71)
        Me.R_1_6m3.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_6m3.Name = "R_1_6m3"
        Me.R_1_6m3.Size = New System.Drawing.Size(40, 21)
        Me.R_1_6m3.TabIndex = 23
        Me.R_1_6m3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_Tirs3
        '
        Me.R_1_Tirs3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_Tirs3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_Tirs3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_Tirs3.ForeColor = System.Drawing.Color.Blue
        Me.R_1_Tirs3.Location = New System.Drawing.Point(1192, 71)
        Me.R_1_Tirs3.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_Tirs3.Name = "R_1_Tirs3"
        Me.R_1_Tirs3.Size = New System.Drawing.Size(40, 21)
        Me.R_1_Tirs3.TabIndex = 24
        Me.R_1_Tirs3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_arret3
        '
        Me.R_1_arret3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_arret3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R_1_arret3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_1_arret3.ForeColor = System.Drawing.Color.Blue
        Me.R_1_arret3.Location = New System.Drawing.Point(1233, 71)
        Me.R_1_arret3.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_arret3.Name = "R_1_arret3"
        Me.R_1_arret3.Size = New System.Drawing.Size(40, 21)
        Me.R_1_arret3.TabIndex = 25
        Me.R_1_arret3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'R_1_2mn1
        '
        Me.R_1_2mn1.AutoSize = True
        Me.R_1_2mn1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.R_1_2mn1.Location = New System.Drawing.Point(1274, 71)
        Me.R_1_2mn1.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_2mn1.Name = "R_1_2mn1"
        Me.R_1_2mn1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.R_1_2mn1.Size = New System.Drawing.Size(19, 20)
        Me.R_1_2mn1.TabIndex = 0
        Me.R_1_2mn1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_2mn1.UseVisualStyleBackColor = False
        '
        'R_1_2mn2
        '
        Me.R_1_2mn2.AutoSize = True
        Me.R_1_2mn2.BackColor = System.Drawing.Color.Goldenrod
        Me.R_1_2mn2.Location = New System.Drawing.Point(1294, 71)
        Me.R_1_2mn2.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_2mn2.Name = "R_1_2mn2"
        Me.R_1_2mn2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.R_1_2mn2.Size = New System.Drawing.Size(19, 20)
        Me.R_1_2mn2.TabIndex = 0
        Me.R_1_2mn2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_2mn2.UseVisualStyleBackColor = False
        '
        'R_1_dis
        '
        Me.R_1_dis.AutoSize = True
        Me.R_1_dis.BackColor = System.Drawing.Color.Red
        Me.R_1_dis.Location = New System.Drawing.Point(1314, 71)
        Me.R_1_dis.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_dis.Name = "R_1_dis"
        Me.R_1_dis.Padding = New System.Windows.Forms.Padding(3)
        Me.R_1_dis.Size = New System.Drawing.Size(21, 20)
        Me.R_1_dis.TabIndex = 0
        Me.R_1_dis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_dis.UseVisualStyleBackColor = False
        '
        'R_1_disR
        '
        Me.R_1_disR.AutoSize = True
        Me.R_1_disR.BackColor = System.Drawing.Color.DarkBlue
        Me.R_1_disR.Location = New System.Drawing.Point(1336, 71)
        Me.R_1_disR.Margin = New System.Windows.Forms.Padding(0)
        Me.R_1_disR.Name = "R_1_disR"
        Me.R_1_disR.Padding = New System.Windows.Forms.Padding(3)
        Me.R_1_disR.Size = New System.Drawing.Size(21, 20)
        Me.R_1_disR.TabIndex = 0
        Me.R_1_disR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.R_1_disR.UseVisualStyleBackColor = False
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
        Me.Label28.Size = New System.Drawing.Size(313, 27)
        Me.Label28.TabIndex = 40
        Me.Label28.Text = "RECEVANT"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_NomRec
        '
        Me.Label_NomRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label_NomRec.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_NomRec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableRec.SetColumnSpan(Me.Label_NomRec, 16)
        Me.Label_NomRec.Enabled = False
        Me.Label_NomRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NomRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_NomRec.Location = New System.Drawing.Point(315, 1)
        Me.Label_NomRec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_NomRec.Name = "Label_NomRec"
        Me.Label_NomRec.Size = New System.Drawing.Size(835, 27)
        Me.Label_NomRec.TabIndex = 41
        Me.Label_NomRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_NumRec
        '
        Me.Label_NumRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label_NumRec.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_NumRec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableRec.SetColumnSpan(Me.Label_NumRec, 7)
        Me.Label_NumRec.Enabled = False
        Me.Label_NumRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NumRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_NumRec.Location = New System.Drawing.Point(1151, 1)
        Me.Label_NumRec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_NumRec.Name = "Label_NumRec"
        Me.Label_NumRec.Size = New System.Drawing.Size(206, 27)
        Me.Label_NumRec.TabIndex = 42
        Me.Label_NumRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableRec.SetColumnSpan(Me.Label33, 10)
        Me.Label33.Enabled = False
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(1, 29)
        Me.Label33.Margin = New System.Windows.Forms.Padding(0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(648, 20)
        Me.Label33.TabIndex = 43
        Me.Label33.Text = ""
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label79
        '
        Me.Label79.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label79.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableRec.SetColumnSpan(Me.Label79, 5)
        Me.Label79.Enabled = False
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label79.Location = New System.Drawing.Point(650, 29)
        Me.Label79.Margin = New System.Windows.Forms.Padding(0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(207, 20)
        Me.Label79.TabIndex = 44
        Me.Label79.Text = "Periode 1"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label83
        '
        Me.Label83.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label83.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableRec.SetColumnSpan(Me.Label83, 5)
        Me.Label83.Enabled = False
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label83.Location = New System.Drawing.Point(858, 29)
        Me.Label83.Margin = New System.Windows.Forms.Padding(0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(207, 20)
        Me.Label83.TabIndex = 45
        Me.Label83.Text = "Periode 2"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label84
        '
        Me.Label84.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label84.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableRec.SetColumnSpan(Me.Label84, 5)
        Me.Label84.Enabled = False
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label84.Location = New System.Drawing.Point(1066, 29)
        Me.Label84.Margin = New System.Windows.Forms.Padding(0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(207, 20)
        Me.Label84.TabIndex = 46
        Me.Label84.Text = "Shoot Out"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label92
        '
        Me.Label92.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label92.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableRec.SetColumnSpan(Me.Label92, 4)
        Me.Label92.Enabled = False
        Me.Label92.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label92.Location = New System.Drawing.Point(1274, 29)
        Me.Label92.Margin = New System.Windows.Forms.Padding(0)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(83, 20)
        Me.Label92.TabIndex = 47
        Me.Label92.Text = "Sanctions"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label29.Enabled = False
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(1, 50)
        Me.Label29.Margin = New System.Windows.Forms.Padding(0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(21, 20)
        Me.Label29.TabIndex = 48
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label19.Enabled = False
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(23, 50)
        Me.Label19.Margin = New System.Windows.Forms.Padding(0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 20)
        Me.Label19.TabIndex = 49
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label23.Enabled = False
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(66, 50)
        Me.Label23.Margin = New System.Windows.Forms.Padding(0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 20)
        Me.Label23.TabIndex = 50
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelNumRec
        '
        Me.LabelNumRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelNumRec.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelNumRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNumRec.Location = New System.Drawing.Point(91, 50)
        Me.LabelNumRec.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelNumRec.Name = "LabelNumRec"
        Me.LabelNumRec.Size = New System.Drawing.Size(36, 20)
        Me.LabelNumRec.Tag = False
        Me.LabelNumRec.TabIndex = 51
        Me.LabelNumRec.Text = "NUM"
        Me.LabelNumRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label37.Enabled = False
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(128, 50)
        Me.Label37.Margin = New System.Windows.Forms.Padding(0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 20)
        Me.Label37.TabIndex = 52
        Me.Label37.Text = "Cap"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelNomRec
        '
        Me.LabelNomRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelNomRec.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelNomRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNomRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNomRec.Location = New System.Drawing.Point(164, 50)
        Me.LabelNomRec.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelNomRec.Name = "LabelNomRec"
        Me.LabelNomRec.Size = New System.Drawing.Size(150, 20)
        Me.LabelNomRec.Tag = False
        Me.LabelNomRec.TabIndex = 53
        Me.LabelNomRec.Text = "Nom"
        Me.LabelNomRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelPreRec
        '
        Me.LabelPreRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelPreRec.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPreRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPreRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPreRec.Location = New System.Drawing.Point(315, 50)
        Me.LabelPreRec.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPreRec.Name = "LabelPreRec"
        Me.LabelPreRec.Size = New System.Drawing.Size(143, 20)
        Me.LabelPreRec.Tag = False
        Me.LabelPreRec.TabIndex = 54
        Me.LabelPreRec.Text = "Prénom"
        Me.LabelPreRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelLicRec
        '
        Me.LabelLicRec.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelLicRec.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelLicRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicRec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLicRec.Location = New System.Drawing.Point(459, 50)
        Me.LabelLicRec.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelLicRec.Name = "LabelLicRec"
        Me.LabelLicRec.Size = New System.Drawing.Size(110, 20)
        Me.LabelLicRec.Tag = False
        Me.LabelLicRec.TabIndex = 55
        Me.LabelLicRec.Text = "Licence"
        Me.LabelLicRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label22.Enabled = False
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(570, 50)
        Me.Label22.Margin = New System.Windows.Forms.Padding(0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 20)
        Me.Label22.TabIndex = 56
        Me.Label22.Text = "Type"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label4.Enabled = False
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(618, 50)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 20)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "INV"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label26.Enabled = False
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(650, 50)
        Me.Label26.Margin = New System.Windows.Forms.Padding(0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(43, 20)
        Me.Label26.TabIndex = 58
        Me.Label26.Text = "Buts"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label32.Enabled = False
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(694, 50)
        Me.Label32.Margin = New System.Windows.Forms.Padding(0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(40, 20)
        Me.Label32.TabIndex = 59
        Me.Label32.Text = "Dbl"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label27.Enabled = False
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(735, 50)
        Me.Label27.Margin = New System.Windows.Forms.Padding(0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 20)
        Me.Label27.TabIndex = 60
        Me.Label27.Text = "6m"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label31.Enabled = False
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(776, 50)
        Me.Label31.Margin = New System.Windows.Forms.Padding(0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(40, 20)
        Me.Label31.TabIndex = 61
        Me.Label31.Text = "Tirs"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label52
        '
        Me.Label52.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label52.Enabled = False
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(817, 50)
        Me.Label52.Margin = New System.Windows.Forms.Padding(0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(40, 20)
        Me.Label52.TabIndex = 62
        Me.Label52.Text = "Arrêts"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label53
        '
        Me.Label53.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label53.Enabled = False
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(858, 50)
        Me.Label53.Margin = New System.Windows.Forms.Padding(0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(43, 20)
        Me.Label53.TabIndex = 63
        Me.Label53.Text = "Buts"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label54
        '
        Me.Label54.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label54.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label54.Enabled = False
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(902, 50)
        Me.Label54.Margin = New System.Windows.Forms.Padding(0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(40, 20)
        Me.Label54.TabIndex = 64
        Me.Label54.Text = "Dbl"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label55
        '
        Me.Label55.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label55.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label55.Enabled = False
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(943, 50)
        Me.Label55.Margin = New System.Windows.Forms.Padding(0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(40, 20)
        Me.Label55.TabIndex = 65
        Me.Label55.Text = "6m"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label90
        '
        Me.Label90.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label90.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label90.Enabled = False
        Me.Label90.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label90.Location = New System.Drawing.Point(984, 50)
        Me.Label90.Margin = New System.Windows.Forms.Padding(0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(40, 20)
        Me.Label90.TabIndex = 66
        Me.Label90.Text = "Tirs"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Me.Label56.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label56.Enabled = False
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(1025, 50)
        Me.Label56.Margin = New System.Windows.Forms.Padding(0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(40, 20)
        Me.Label56.TabIndex = 67
        Me.Label56.Text = "Arrêts"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label57
        '
        Me.Label57.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label57.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label57.Enabled = False
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(1066, 50)
        Me.Label57.Margin = New System.Windows.Forms.Padding(0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(43, 20)
        Me.Label57.TabIndex = 68
        Me.Label57.Text = "Buts"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Me.Label58.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label58.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label58.Enabled = False
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(1110, 50)
        Me.Label58.Margin = New System.Windows.Forms.Padding(0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(40, 20)
        Me.Label58.TabIndex = 69
        Me.Label58.Text = "Dbl"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label73
        '
        Me.Label73.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label73.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label73.Enabled = False
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(1151, 50)
        Me.Label73.Margin = New System.Windows.Forms.Padding(0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(40, 20)
        Me.Label73.TabIndex = 70
        Me.Label73.Text = "6m"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label91
        '
        Me.Label91.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label91.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label91.Enabled = False
        Me.Label91.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label91.Location = New System.Drawing.Point(1192, 50)
        Me.Label91.Margin = New System.Windows.Forms.Padding(0)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(40, 20)
        Me.Label91.TabIndex = 71
        Me.Label91.Text = "Tirs"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label78
        '
        Me.Label78.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label78.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label78.Enabled = False
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label78.Location = New System.Drawing.Point(1233, 50)
        Me.Label78.Margin = New System.Windows.Forms.Padding(0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(40, 20)
        Me.Label78.TabIndex = 72
        Me.Label78.Text = "Arrêts"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label34.Enabled = False
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(1274, 50)
        Me.Label34.Margin = New System.Windows.Forms.Padding(0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(19, 20)
        Me.Label34.TabIndex = 73
        Me.Label34.Text = "E"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label35.Enabled = False
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(1294, 50)
        Me.Label35.Margin = New System.Windows.Forms.Padding(0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(19, 20)
        Me.Label35.TabIndex = 74
        Me.Label35.Text = "E"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label36.Enabled = False
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(1314, 50)
        Me.Label36.Margin = New System.Windows.Forms.Padding(0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(21, 20)
        Me.Label36.TabIndex = 75
        Me.Label36.Text = "D"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label46.Enabled = False
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(1336, 50)
        Me.Label46.Margin = New System.Windows.Forms.Padding(0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(21, 20)
        Me.Label46.TabIndex = 76
        Me.Label46.Text = "DR"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        '
        'TabPageVis
        '
        Me.TabPageVis.AutoScroll = True
        Me.TabPageVis.ContextMenuStrip = Me.ContextMenuListeJou
        Me.TabPageVis.Controls.Add(Me.TableVis)
        Me.TabPageVis.Location = New System.Drawing.Point(4, 22)
        Me.TabPageVis.Name = "TabPageVis"
        Me.TabPageVis.Size = New System.Drawing.Size(1397, 699)
        Me.TabPageVis.TabIndex = 1
        Me.TabPageVis.Text = "Visiteur"
        Me.TabPageVis.UseVisualStyleBackColor = True
        '
        'TableVis
        '
        Me.TableVis.AutoSize = True
        Me.TableVis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableVis.BackColor = System.Drawing.Color.Beige
        Me.TableVis.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableVis.ColumnCount = 29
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
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableVis.Controls.Add(Me.Label61, 0, 0)
        Me.TableVis.Controls.Add(Me.Label_NomVis, 6, 0)
        Me.TableVis.Controls.Add(Me.Label_NumVis, 22, 0)
        Me.TableVis.Controls.Add(Me.Label86, 0, 1)
        Me.TableVis.Controls.Add(Me.Label87, 10, 1)
        Me.TableVis.Controls.Add(Me.Label88, 15, 1)
        Me.TableVis.Controls.Add(Me.Label89, 20, 1)
        Me.TableVis.Controls.Add(Me.Label95, 25, 1)
        Me.TableVis.Controls.Add(Me.Label69, 0, 2)
        Me.TableVis.Controls.Add(Me.Label70, 1, 2)
        Me.TableVis.Controls.Add(Me.Label59, 2, 2)
        Me.TableVis.Controls.Add(Me.LabelNumVis, 3, 2)
        Me.TableVis.Controls.Add(Me.Label71, 4, 2)
        Me.TableVis.Controls.Add(Me.LabelNomVis, 5, 2)
        Me.TableVis.Controls.Add(Me.LabelPreVis, 6, 2)
        Me.TableVis.Controls.Add(Me.LabelLicVis, 7, 2)
        Me.TableVis.Controls.Add(Me.Label74, 8, 2)
        Me.TableVis.Controls.Add(Me.Label25, 9, 2)
        Me.TableVis.Controls.Add(Me.Label75, 10, 2)
        Me.TableVis.Controls.Add(Me.Label76, 11, 2)
        Me.TableVis.Controls.Add(Me.Label72, 12, 2)
        Me.TableVis.Controls.Add(Me.Label45, 13, 2)
        Me.TableVis.Controls.Add(Me.Label77, 14, 2)
        Me.TableVis.Controls.Add(Me.Label60, 15, 2)
        Me.TableVis.Controls.Add(Me.Label62, 16, 2)
        Me.TableVis.Controls.Add(Me.Label63, 17, 2)
        Me.TableVis.Controls.Add(Me.Label93, 18, 2)
        Me.TableVis.Controls.Add(Me.Label64, 19, 2)
        Me.TableVis.Controls.Add(Me.Label65, 20, 2)
        Me.TableVis.Controls.Add(Me.Label67, 21, 2)
        Me.TableVis.Controls.Add(Me.Label68, 22, 2)
        Me.TableVis.Controls.Add(Me.Label94, 23, 2)
        Me.TableVis.Controls.Add(Me.Label85, 24, 2)
        Me.TableVis.Controls.Add(Me.Label80, 25, 2)
        Me.TableVis.Controls.Add(Me.Label82, 26, 2)
        Me.TableVis.Controls.Add(Me.Label81, 27, 2)
        Me.TableVis.Controls.Add(Me.Label47, 28, 2)
        Me.TableVis.Controls.Add(Me.V_1_buttondel, 0, 3)
        Me.TableVis.Controls.Add(Me.V_1_label, 1, 3)
        Me.TableVis.Controls.Add(Me.V_1_ButtonBlessure, 2, 3)
        Me.TableVis.Controls.Add(Me.V_1_NUM, 3, 3)
        Me.TableVis.Controls.Add(Me.V_1_exp, 4, 3)
        Me.TableVis.Controls.Add(Me.V_1_nom, 5, 3)
        Me.TableVis.Controls.Add(Me.V_1_prenom, 6, 3)
        Me.TableVis.Controls.Add(Me.V_1_lic, 7, 3)
        Me.TableVis.Controls.Add(Me.V_1_typlic, 8, 3)
        Me.TableVis.Controls.Add(Me.V_1_lnp, 9, 3)
        Me.TableVis.Controls.Add(Me.V_1_buts, 10, 3)
        Me.TableVis.Controls.Add(Me.V_1_dbl, 11, 3)
        Me.TableVis.Controls.Add(Me.V_1_6m, 12, 3)
        Me.TableVis.Controls.Add(Me.V_1_Tirs, 13, 3)
        Me.TableVis.Controls.Add(Me.V_1_arret, 14, 3)
        Me.TableVis.Controls.Add(Me.V_1_buts2, 15, 3)
        Me.TableVis.Controls.Add(Me.V_1_dbl2, 16, 3)
        Me.TableVis.Controls.Add(Me.V_1_6m2, 17, 3)
        Me.TableVis.Controls.Add(Me.V_1_Tirs2, 18, 3)
        Me.TableVis.Controls.Add(Me.V_1_arret2, 19, 3)
        Me.TableVis.Controls.Add(Me.V_1_buts3, 20, 3)
        Me.TableVis.Controls.Add(Me.V_1_dbl3, 21, 3)
        Me.TableVis.Controls.Add(Me.V_1_6m3, 22, 3)
        Me.TableVis.Controls.Add(Me.V_1_Tirs3, 23, 3)
        Me.TableVis.Controls.Add(Me.V_1_arret3, 24, 3)
        Me.TableVis.Controls.Add(Me.V_1_2mn1, 25, 3)
        Me.TableVis.Controls.Add(Me.V_1_2mn2, 26, 3)
        Me.TableVis.Controls.Add(Me.V_1_dis, 27, 3)
        Me.TableVis.Controls.Add(Me.V_1_disR, 28, 3)
        Me.TableVis.Location = New System.Drawing.Point(0, 0)
        Me.TableVis.Margin = New System.Windows.Forms.Padding(0)
        Me.TableVis.Name = "TableVis"
        Me.TableVis.RowCount = 4
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableVis.Size = New System.Drawing.Size(1358, 93)
        Me.TableVis.TabIndex = 0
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
        Me.V_1_prenom.Location = New System.Drawing.Point(315, 71)
        Me.V_1_prenom.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_prenom.Name = "V_1_prenom"
        Me.V_1_prenom.OffsetX = 0
        Me.V_1_prenom.OffsetY = 0
        Me.V_1_prenom.Size = New System.Drawing.Size(143, 21)
        Me.V_1_prenom.TabIndex = 1
        Me.V_1_prenom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.V_1_lic.Location = New System.Drawing.Point(459, 71)
        Me.V_1_lic.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_lic.Name = "V_1_lic"
        Me.V_1_lic.OffsetX = 0
        Me.V_1_lic.OffsetY = 0
        Me.V_1_lic.Size = New System.Drawing.Size(110, 21)
        Me.V_1_lic.TabIndex = 2
        Me.V_1_lic.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_lnp
        '
        Me.V_1_lnp.AutoSize = True
        Me.V_1_lnp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_lnp.Location = New System.Drawing.Point(618, 71)
        Me.V_1_lnp.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_lnp.Name = "V_1_lnp"
        Me.V_1_lnp.Padding = New System.Windows.Forms.Padding(8, 3, 8, 3)
        Me.V_1_lnp.Size = New System.Drawing.Size(31, 20)
        Me.V_1_lnp.TabIndex = 0
        Me.V_1_lnp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_lnp.UseVisualStyleBackColor = False
        '
        'V_1_Tirs
        '
        Me.V_1_Tirs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_Tirs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_Tirs.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_Tirs.ForeColor = System.Drawing.Color.Blue
        Me.V_1_Tirs.Location = New System.Drawing.Point(776, 71)
        Me.V_1_Tirs.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_Tirs.Name = "V_1_Tirs"
        Me.V_1_Tirs.Size = New System.Drawing.Size(40, 21)
        Me.V_1_Tirs.TabIndex = 4
        Me.V_1_Tirs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_arret
        '
        Me.V_1_arret.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_arret.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_arret.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_arret.ForeColor = System.Drawing.Color.Blue
        Me.V_1_arret.Location = New System.Drawing.Point(817, 71)
        Me.V_1_arret.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_arret.Name = "V_1_arret"
        Me.V_1_arret.Size = New System.Drawing.Size(40, 21)
        Me.V_1_arret.TabIndex = 5
        Me.V_1_arret.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_Tirs2
        '
        Me.V_1_Tirs2.BackColor = System.Drawing.Color.Khaki
        Me.V_1_Tirs2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_Tirs2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_Tirs2.ForeColor = System.Drawing.Color.Blue
        Me.V_1_Tirs2.Location = New System.Drawing.Point(984, 71)
        Me.V_1_Tirs2.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_Tirs2.Name = "V_1_Tirs2"
        Me.V_1_Tirs2.Size = New System.Drawing.Size(40, 21)
        Me.V_1_Tirs2.TabIndex = 6
        Me.V_1_Tirs2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_arret2
        '
        Me.V_1_arret2.BackColor = System.Drawing.Color.Khaki
        Me.V_1_arret2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_arret2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_arret2.ForeColor = System.Drawing.Color.Blue
        Me.V_1_arret2.Location = New System.Drawing.Point(1025, 71)
        Me.V_1_arret2.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_arret2.Name = "V_1_arret2"
        Me.V_1_arret2.Size = New System.Drawing.Size(40, 21)
        Me.V_1_arret2.TabIndex = 7
        Me.V_1_arret2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_Tirs3
        '
        Me.V_1_Tirs3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.V_1_Tirs3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.V_1_Tirs3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.V_1_Tirs3.ForeColor = System.Drawing.Color.Blue
        Me.V_1_Tirs3.Location = New System.Drawing.Point(1192, 71)
        Me.V_1_Tirs3.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_Tirs3.Name = "V_1_Tirs3"
        Me.V_1_Tirs3.Size = New System.Drawing.Size(40, 21)
        Me.V_1_Tirs3.TabIndex = 8
        Me.V_1_Tirs3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'V_1_disR
        '
        Me.V_1_disR.AutoSize = True
        Me.V_1_disR.BackColor = System.Drawing.Color.DarkBlue
        Me.V_1_disR.Location = New System.Drawing.Point(1336, 71)
        Me.V_1_disR.Margin = New System.Windows.Forms.Padding(0)
        Me.V_1_disR.Name = "V_1_disR"
        Me.V_1_disR.Padding = New System.Windows.Forms.Padding(3)
        Me.V_1_disR.Size = New System.Drawing.Size(21, 20)
        Me.V_1_disR.TabIndex = 0
        Me.V_1_disR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.V_1_disR.UseVisualStyleBackColor = False
        '
        'Label_NumVis
        '
        Me.Label_NumVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label_NumVis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_NumVis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableVis.SetColumnSpan(Me.Label_NumVis, 7)
        Me.Label_NumVis.Enabled = False
        Me.Label_NumVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_NumVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_NumVis.Location = New System.Drawing.Point(1151, 1)
        Me.Label_NumVis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_NumVis.Name = "Label_NumVis"
        Me.Label_NumVis.Size = New System.Drawing.Size(206, 27)
        Me.Label_NumVis.TabIndex = 40
        Me.Label_NumVis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label86
        '
        Me.Label86.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label86.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableVis.SetColumnSpan(Me.Label86, 10)
        Me.Label86.Enabled = False
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label86.Location = New System.Drawing.Point(1, 29)
        Me.Label86.Margin = New System.Windows.Forms.Padding(0)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(648, 20)
        Me.Label86.TabIndex = 41
        Me.Label86.Text = ""
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label87
        '
        Me.Label87.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label87.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableVis.SetColumnSpan(Me.Label87, 5)
        Me.Label87.Enabled = False
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label87.Location = New System.Drawing.Point(650, 29)
        Me.Label87.Margin = New System.Windows.Forms.Padding(0)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(207, 20)
        Me.Label87.TabIndex = 42
        Me.Label87.Text = "Periode 1"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label88
        '
        Me.Label88.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label88.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableVis.SetColumnSpan(Me.Label88, 5)
        Me.Label88.Enabled = False
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label88.Location = New System.Drawing.Point(858, 29)
        Me.Label88.Margin = New System.Windows.Forms.Padding(0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(207, 20)
        Me.Label88.TabIndex = 43
        Me.Label88.Text = "Periode 2"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label89
        '
        Me.Label89.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label89.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableVis.SetColumnSpan(Me.Label89, 5)
        Me.Label89.Enabled = False
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label89.Location = New System.Drawing.Point(1066, 29)
        Me.Label89.Margin = New System.Windows.Forms.Padding(0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(207, 20)
        Me.Label89.TabIndex = 44
        Me.Label89.Text = "Shoot Out"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label95
        '
        Me.Label95.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label95.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableVis.SetColumnSpan(Me.Label95, 4)
        Me.Label95.Enabled = False
        Me.Label95.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label95.Location = New System.Drawing.Point(1274, 29)
        Me.Label95.Margin = New System.Windows.Forms.Padding(0)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(83, 20)
        Me.Label95.TabIndex = 45
        Me.Label95.Text = "Sanctions"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelNumVis
        '
        Me.LabelNumVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelNumVis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelNumVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNumVis.Location = New System.Drawing.Point(91, 50)
        Me.LabelNumVis.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelNumVis.Name = "LabelNumVis"
        Me.LabelNumVis.Size = New System.Drawing.Size(36, 20)
        Me.LabelNumVis.Tag = False
        '
        'LabelPreVis
        '
        Me.LabelPreVis.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelPreVis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPreVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPreVis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPreVis.Location = New System.Drawing.Point(315, 50)
        Me.LabelPreVis.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPreVis.Name = "LabelPreVis"
        Me.LabelPreVis.Size = New System.Drawing.Size(143, 20)
        Me.LabelPreVis.Tag = False
        Me.LabelPreVis.TabIndex = 47
        Me.LabelPreVis.Text = "Prénom"
        Me.LabelPreVis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label25.Enabled = False
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(618, 50)
        Me.Label25.Margin = New System.Windows.Forms.Padding(0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(31, 20)
        Me.Label25.TabIndex = 48
        Me.Label25.Text = "INV"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label72
        '
        Me.Label72.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label72.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label72.Enabled = False
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(735, 50)
        Me.Label72.Margin = New System.Windows.Forms.Padding(0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(40, 20)
        Me.Label72.TabIndex = 49
        Me.Label72.Text = "6m"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label45.Enabled = False
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(776, 50)
        Me.Label45.Margin = New System.Windows.Forms.Padding(0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(40, 20)
        Me.Label45.TabIndex = 50
        Me.Label45.Text = "Tirs"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label60
        '
        Me.Label60.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label60.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label60.Enabled = False
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(858, 50)
        Me.Label60.Margin = New System.Windows.Forms.Padding(0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(43, 20)
        Me.Label60.TabIndex = 51
        Me.Label60.Text = "Buts"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label62
        '
        Me.Label62.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label62.Enabled = False
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(902, 50)
        Me.Label62.Margin = New System.Windows.Forms.Padding(0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(40, 20)
        Me.Label62.TabIndex = 52
        Me.Label62.Text = "Dbl"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label63
        '
        Me.Label63.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label63.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label63.Enabled = False
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label63.Location = New System.Drawing.Point(943, 50)
        Me.Label63.Margin = New System.Windows.Forms.Padding(0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(40, 20)
        Me.Label63.TabIndex = 53
        Me.Label63.Text = "6m"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label93
        '
        Me.Label93.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label93.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label93.Enabled = False
        Me.Label93.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label93.Location = New System.Drawing.Point(984, 50)
        Me.Label93.Margin = New System.Windows.Forms.Padding(0)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(40, 20)
        Me.Label93.TabIndex = 54
        Me.Label93.Text = "Tirs"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label64
        '
        Me.Label64.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label64.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label64.Enabled = False
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.Location = New System.Drawing.Point(1025, 50)
        Me.Label64.Margin = New System.Windows.Forms.Padding(0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(40, 20)
        Me.Label64.TabIndex = 55
        Me.Label64.Text = "Arrêts"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label65
        '
        Me.Label65.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label65.Enabled = False
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(1066, 50)
        Me.Label65.Margin = New System.Windows.Forms.Padding(0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(43, 20)
        Me.Label65.TabIndex = 56
        Me.Label65.Text = "Buts"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label67
        '
        Me.Label67.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label67.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label67.Enabled = False
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(1110, 50)
        Me.Label67.Margin = New System.Windows.Forms.Padding(0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(40, 20)
        Me.Label67.TabIndex = 57
        Me.Label67.Text = "Dbl"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label68
        '
        Me.Label68.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label68.Enabled = False
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(1151, 50)
        Me.Label68.Margin = New System.Windows.Forms.Padding(0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(40, 20)
        Me.Label68.TabIndex = 58
        Me.Label68.Text = "6m"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label94
        '
        Me.Label94.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label94.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label94.Enabled = False
        Me.Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label94.Location = New System.Drawing.Point(1192, 50)
        Me.Label94.Margin = New System.Windows.Forms.Padding(0)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(40, 20)
        Me.Label94.TabIndex = 59
        Me.Label94.Text = "Tirs"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label85
        '
        Me.Label85.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label85.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label85.Enabled = False
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label85.Location = New System.Drawing.Point(1233, 50)
        Me.Label85.Margin = New System.Windows.Forms.Padding(0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(40, 20)
        Me.Label85.TabIndex = 60
        Me.Label85.Text = "Arrêts"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label47.Enabled = False
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(1336, 50)
        Me.Label47.Margin = New System.Windows.Forms.Padding(0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(21, 20)
        Me.Label47.TabIndex = 61
        Me.Label47.Text = "DR"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    End Sub

End Class
