Partial Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()

        Me.TextLabA1.Enabled = False
        Me.TextLabA1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA1.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA1.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA1.Name = "TextLabA1"
        Me.TextLabA1.ReadOnly = True
        Me.TextLabA1.Size = New System.Drawing.Size(79, 22)
        Me.TextLabA1.TabIndex = 55
        Me.TextLabA1.Text = "A"
        Me.TextLabA1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextLabB1
        '
        Me.TextLabB1.BackColor = System.Drawing.Color.LightGray
        Me.TextLabB1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB1.Enabled = False
        Me.TextLabB1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB1.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB1.Location = New System.Drawing.Point(81, 29)
        Me.TextLabB1.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB1.Name = "TextLabB1"
        Me.TextLabB1.ReadOnly = True
        Me.TextLabB1.Size = New System.Drawing.Size(79, 22)
        Me.TextLabB1.TabIndex = 56
        Me.TextLabB1.Text = "B"
        Me.TextLabB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_RP1B
        '
        Me.Text_RP1B.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP1B.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP1B.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP1B.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP1B.Location = New System.Drawing.Point(81, 52)
        Me.Text_RP1B.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP1B.Name = "Text_RP1B"
        Me.Text_RP1B.Size = New System.Drawing.Size(79, 22)
        Me.Text_RP1B.TabIndex = 1
        Me.Text_RP1B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_RP1A
        '
        Me.Text_RP1A.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP1A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP1A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP1A.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP1A.Location = New System.Drawing.Point(1, 52)
        Me.Text_RP1A.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP1A.Name = "Text_RP1A"
        Me.Text_RP1A.Size = New System.Drawing.Size(79, 22)
        Me.Text_RP1A.TabIndex = 0
        Me.Text_RP1A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TableGroupScore
        '
        Me.TableGroupScore.AutoSize = True
        Me.TableGroupScore.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupScore.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableGroupScore.ColumnCount = 2
        Me.TableGroupScore.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore.Controls.Add(Me.LabelScore1, 0, 0)
        Me.TableGroupScore.Controls.Add(Me.TextLabA4, 0, 1)
        Me.TableGroupScore.Controls.Add(Me.TextLabB4, 1, 1)
        Me.TableGroupScore.Controls.Add(Me.Text_RB, 1, 2)
        Me.TableGroupScore.Controls.Add(Me.Text_RA, 0, 2)
        Me.TableGroupScore.Location = New System.Drawing.Point(512, 5)
        Me.TableGroupScore.Name = "TableGroupScore"
        Me.TableGroupScore.RowCount = 3
        Me.TableGroupScore.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore.Size = New System.Drawing.Size(161, 75)
        Me.TableGroupScore.TabIndex = 79
        '
        'LabelScore1
        '
        Me.LabelScore1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelScore1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupScore.SetColumnSpan(Me.LabelScore1, 2)
        Me.LabelScore1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelScore1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelScore1.Location = New System.Drawing.Point(1, 1)
        Me.LabelScore1.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelScore1.Name = "LabelScore1"
        Me.LabelScore1.Size = New System.Drawing.Size(159, 27)
        Me.LabelScore1.TabIndex = 54
        Me.LabelScore1.Text = "Score Final"
        Me.LabelScore1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextLabA4
        '
        Me.TextLabA4.BackColor = System.Drawing.Color.LightGray
        Me.TextLabA4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA4.Enabled = False
        Me.TextLabA4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA4.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA4.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA4.Name = "TextLabA4"
        Me.TextLabA4.ReadOnly = True
        Me.TextLabA4.Size = New System.Drawing.Size(79, 22)
        Me.TextLabA4.TabIndex = 55
        Me.TextLabA4.Text = "A"
        Me.TextLabA4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextLabB4
        '
        Me.TextLabB4.BackColor = System.Drawing.Color.LightGray
        Me.TextLabB4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB4.Enabled = False
        Me.TextLabB4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB4.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB4.Location = New System.Drawing.Point(81, 29)
        Me.TextLabB4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB4.Name = "TextLabB4"
        Me.TextLabB4.ReadOnly = True
        Me.TextLabB4.Size = New System.Drawing.Size(79, 22)
        Me.TextLabB4.TabIndex = 56
        Me.TextLabB4.Text = "B"
        Me.TextLabB4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_RB
        '
        Me.Text_RB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RB.Enabled = False
        Me.Text_RB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RB.ForeColor = System.Drawing.Color.Blue
        Me.Text_RB.Location = New System.Drawing.Point(81, 52)
        Me.Text_RB.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RB.Name = "Text_RB"
        Me.Text_RB.Size = New System.Drawing.Size(79, 22)
        Me.Text_RB.TabIndex = 7
        Me.Text_RB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_RA
        '
        Me.Text_RA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RA.Enabled = False
        Me.Text_RA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RA.ForeColor = System.Drawing.Color.Blue
        Me.Text_RA.Location = New System.Drawing.Point(1, 52)
        Me.Text_RA.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RA.Name = "Text_RA"
        Me.Text_RA.Size = New System.Drawing.Size(79, 22)
        Me.Text_RA.TabIndex = 6
        Me.Text_RA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TableGroupPer2
        '
        Me.TableGroupPer2.AutoSize = True
        Me.TableGroupPer2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupPer2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableGroupPer2.ColumnCount = 2
        Me.TableGroupPer2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupPer2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupPer2.Controls.Add(Me.LabelPer2, 0, 0)
        Me.TableGroupPer2.Controls.Add(Me.TextLabA2, 0, 1)
        Me.TableGroupPer2.Controls.Add(Me.TextLabB2, 1, 1)
        Me.TableGroupPer2.Controls.Add(Me.Text_RP2B, 1, 2)
        Me.TableGroupPer2.Controls.Add(Me.Text_RP2A, 0, 2)
        Me.TableGroupPer2.Location = New System.Drawing.Point(174, 5)
        Me.TableGroupPer2.Name = "TableGroupPer2"
        Me.TableGroupPer2.RowCount = 3
        Me.TableGroupPer2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer2.Size = New System.Drawing.Size(161, 75)
        Me.TableGroupPer2.TabIndex = 84
        '
        'LabelPer2
        '
        Me.LabelPer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupPer2.SetColumnSpan(Me.LabelPer2, 2)
        Me.LabelPer2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPer2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPer2.Location = New System.Drawing.Point(1, 1)
        Me.LabelPer2.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPer2.Name = "LabelPer2"
        Me.LabelPer2.Size = New System.Drawing.Size(159, 27)
        Me.LabelPer2.TabIndex = 54
        Me.LabelPer2.Text = "Periode 2"
        Me.LabelPer2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextLabA2
        '
        Me.TextLabA2.BackColor = System.Drawing.Color.LightGray
        Me.TextLabA2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA2.Enabled = False
        Me.TextLabA2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA2.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA2.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA2.Name = "TextLabA2"
        Me.TextLabA2.ReadOnly = True
        Me.TextLabA2.Size = New System.Drawing.Size(79, 22)
        Me.TextLabA2.TabIndex = 55
        Me.TextLabA2.Text = "A"
        Me.TextLabA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextLabB2
        '
        Me.TextLabB2.BackColor = System.Drawing.Color.LightGray
        Me.TextLabB2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB2.Enabled = False
        Me.TextLabB2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB2.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB2.Location = New System.Drawing.Point(81, 29)
        Me.TextLabB2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB2.Name = "TextLabB2"
        Me.TextLabB2.ReadOnly = True
        Me.TextLabB2.Size = New System.Drawing.Size(79, 22)
        Me.TextLabB2.TabIndex = 56
        Me.TextLabB2.Text = "B"
        Me.TextLabB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_RP2B
        '
        Me.Text_RP2B.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP2B.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP2B.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP2B.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP2B.Location = New System.Drawing.Point(81, 52)
        Me.Text_RP2B.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP2B.Name = "Text_RP2B"
        Me.Text_RP2B.Size = New System.Drawing.Size(79, 22)
        Me.Text_RP2B.TabIndex = 3
        Me.Text_RP2B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_RP2A
        '
        Me.Text_RP2A.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP2A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP2A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP2A.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP2A.Location = New System.Drawing.Point(1, 52)
        Me.Text_RP2A.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP2A.Name = "Text_RP2A"
        Me.Text_RP2A.Size = New System.Drawing.Size(79, 22)
        Me.Text_RP2A.TabIndex = 2
        Me.Text_RP2A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TableGroupPer3
        '
        Me.TableGroupPer3.AutoSize = True
        Me.TableGroupPer3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupPer3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableGroupPer3.ColumnCount = 2
        Me.TableGroupPer3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableGroupPer3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableGroupPer3.Controls.Add(Me.LabelPer3, 0, 0)
        Me.TableGroupPer3.Controls.Add(Me.TextLabA3, 0, 1)
        Me.TableGroupPer3.Controls.Add(Me.TextLabB3, 1, 1)
        Me.TableGroupPer3.Controls.Add(Me.Text_RP3B, 1, 2)
        Me.TableGroupPer3.Controls.Add(Me.Text_RP3A, 0, 2)
        Me.TableGroupPer3.Location = New System.Drawing.Point(343, 5)
        Me.TableGroupPer3.Name = "TableGroupPer3"
        Me.TableGroupPer3.RowCount = 3
        Me.TableGroupPer3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer3.Size = New System.Drawing.Size(161, 75)
        Me.TableGroupPer3.TabIndex = 85
        '
        'LabelPer3
        '
        Me.LabelPer3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupPer3.SetColumnSpan(Me.LabelPer3, 2)
        Me.LabelPer3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPer3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPer3.Location = New System.Drawing.Point(1, 1)
        Me.LabelPer3.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPer3.Name = "LabelPer3"
        Me.LabelPer3.Size = New System.Drawing.Size(159, 27)
        Me.LabelPer3.TabIndex = 54
        Me.LabelPer3.Text = "Shoot Out"
        Me.LabelPer3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextLabA3
        '
        Me.TextLabA3.BackColor = System.Drawing.Color.LightGray
        Me.TextLabA3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA3.Enabled = False
        Me.TextLabA3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA3.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA3.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA3.Name = "TextLabA3"
        Me.TextLabA3.ReadOnly = True
        Me.TextLabA3.Size = New System.Drawing.Size(79, 22)
        Me.TextLabA3.TabIndex = 55
        Me.TextLabA3.Text = "A"
        Me.TextLabA3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextLabB3
        '
        Me.TextLabB3.BackColor = System.Drawing.Color.LightGray
        Me.TextLabB3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB3.Enabled = False
        Me.TextLabB3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB3.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB3.Location = New System.Drawing.Point(81, 29)
        Me.TextLabB3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB3.Name = "TextLabB3"
        Me.TextLabB3.ReadOnly = True
        Me.TextLabB3.Size = New System.Drawing.Size(79, 22)
        Me.TextLabB3.TabIndex = 56
        Me.TextLabB3.Text = "B"
        Me.TextLabB3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_RP3B
        '
        Me.Text_RP3B.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP3B.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP3B.Enabled = False
        Me.Text_RP3B.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP3B.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP3B.Location = New System.Drawing.Point(81, 52)
        Me.Text_RP3B.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP3B.Name = "Text_RP3B"
        Me.Text_RP3B.Size = New System.Drawing.Size(79, 22)
        Me.Text_RP3B.TabIndex = 5
        Me.Text_RP3B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_RP3A
        '
        Me.Text_RP3A.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP3A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP3A.Enabled = False
        Me.Text_RP3A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP3A.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP3A.Location = New System.Drawing.Point(1, 52)
        Me.Text_RP3A.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP3A.Name = "Text_RP3A"
        Me.Text_RP3A.Size = New System.Drawing.Size(79, 22)
        Me.Text_RP3A.TabIndex = 4
        Me.Text_RP3A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(682, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 15)
        Me.Label2.TabIndex = 116
        Me.Label2.Text = "Officiel Resp. Recevant"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(705, 273)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 15)
        Me.Label5.TabIndex = 118
        Me.Label5.Text = "Juge Arbitre 1"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Enabled = False
        Me.Label17.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(707, 365)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(82, 15)
        Me.Label17.TabIndex = 119
        Me.Label17.Text = "Juge Arbitre 2"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Enabled = False
        Me.Label20.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(832, 366)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(93, 15)
        Me.Label20.TabIndex = 120
        Me.Label20.Text = "Jug.Arb.Observ."
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Enabled = False
        Me.Label39.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(825, 273)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 15)
        Me.Label39.TabIndex = 123
        Me.Label39.Text = "Juge Arbitre Délégué"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Enabled = False
        Me.Label43.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(858, 81)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(60, 15)
        Me.Label43.TabIndex = 124
        Me.Label43.Text = "Secrétaire"
        '
        'MenuStripFeuille
        '
        Me.MenuStripFeuille.AutoSize = False
        Me.MenuStripFeuille.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SauvegargeToolStripMenuItem})
        Me.MenuStripFeuille.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripFeuille.MaximumSize = New System.Drawing.Size(200, 20)
        Me.MenuStripFeuille.Name = "MenuStripFeuille"
        Me.MenuStripFeuille.Size = New System.Drawing.Size(200, 20)
        Me.MenuStripFeuille.TabIndex = 17
        Me.MenuStripFeuille.Text = "MenuStrip1"
        '
        'SauvegargeToolStripMenuItem
        '
        Me.SauvegargeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.MenuFeuilleCopieUSB, Me.MenuFeuilleSauve, Me.MenuFeuilleImprime, Me.MenuFeuilleQuitte})
        Me.SauvegargeToolStripMenuItem.Name = "SauvegargeToolStripMenuItem"
        Me.SauvegargeToolStripMenuItem.Size = New System.Drawing.Size(106, 16)
        Me.SauvegargeToolStripMenuItem.Text = "Feuille de Match"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(206, 22)
        Me.ToolStripMenuItem1.Text = "Feuille de Table"
        '
        'MenuFeuilleCopieUSB
        '
        Me.MenuFeuilleCopieUSB.Name = "MenuFeuilleCopieUSB"
        Me.MenuFeuilleCopieUSB.Size = New System.Drawing.Size(206, 22)
        Me.MenuFeuilleCopieUSB.Text = "Copie Feuille sur ClefUSB"
        Me.MenuFeuilleCopieUSB.Visible = False
        '
        'MenuFeuilleSauve
        '
        Me.MenuFeuilleSauve.Name = "MenuFeuilleSauve"
        Me.MenuFeuilleSauve.Size = New System.Drawing.Size(206, 22)
        Me.MenuFeuilleSauve.Text = "Sauvegarder"
        '
        'MenuFeuilleImprime
        '
        Me.MenuFeuilleImprime.Name = "MenuFeuilleImprime"
        Me.MenuFeuilleImprime.Size = New System.Drawing.Size(206, 22)
        Me.MenuFeuilleImprime.Text = "Imprimer"
        '
        'MenuFeuilleQuitte
        '
        Me.MenuFeuilleQuitte.Name = "MenuFeuilleQuitte"
        Me.MenuFeuilleQuitte.Size = New System.Drawing.Size(206, 22)
        Me.MenuFeuilleQuitte.Text = "Quitter"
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
        'GroupBoxCodeRenc
        '
        Me.GroupBoxCodeRenc.Controls.Add(Me.Lab_CodeRenc)
        Me.GroupBoxCodeRenc.Location = New System.Drawing.Point(1, 204)
        Me.GroupBoxCodeRenc.Name = "GroupBoxCodeRenc"
        Me.GroupBoxCodeRenc.Size = New System.Drawing.Size(151, 32)
        Me.GroupBoxCodeRenc.TabIndex = 21
        Me.GroupBoxCodeRenc.TabStop = False
        Me.GroupBoxCodeRenc.Text = "Code Rencontre"
        '
        'Lab_CodeRenc
        '
        Me.Lab_CodeRenc.AutoSize = True
        Me.Lab_CodeRenc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_CodeRenc.Location = New System.Drawing.Point(6, 14)
        Me.Lab_CodeRenc.Name = "Lab_CodeRenc"
        Me.Lab_CodeRenc.Size = New System.Drawing.Size(0, 16)
        Me.Lab_CodeRenc.TabIndex = 0
        '
        'Label_match
        '
        Me.Label_match.BackColor = System.Drawing.SystemColors.HighlightText
        Me.Label_match.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_match.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_match.Location = New System.Drawing.Point(1, 132)
        Me.Label_match.Name = "Label_match"
        Me.Label_match.Size = New System.Drawing.Size(957, 30)
        Me.Label_match.TabIndex = 24
        Me.Label_match.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Lab_Journee)
        Me.GroupBox2.Location = New System.Drawing.Point(121, 165)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(212, 33)
        Me.GroupBox2.TabIndex = 23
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
        'CodeGroup_Box
        '
        Me.CodeGroup_Box.Controls.Add(Me.lab_CodeGroupe)
        Me.CodeGroup_Box.Location = New System.Drawing.Point(-4, 165)
        Me.CodeGroup_Box.Name = "CodeGroup_Box"
        Me.CodeGroup_Box.Size = New System.Drawing.Size(107, 33)
        Me.CodeGroup_Box.TabIndex = 20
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
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox_Heure)
        Me.GroupBox4.Location = New System.Drawing.Point(270, 204)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(68, 35)
        Me.GroupBox4.TabIndex = 26
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Heure"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox_Date)
        Me.GroupBox3.Location = New System.Drawing.Point(158, 204)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(98, 35)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Date Rencontre"
        '
        'TableLayoutRes
        '
        Me.TableLayoutRes.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutRes.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutRes.ColumnCount = 3
        Me.TableLayoutRes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.0!))
        Me.TableLayoutRes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 43.0!))
        Me.TableLayoutRes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 43.0!))
        Me.TableLayoutRes.Controls.Add(Me.Label_vis, 2, 0)
        Me.TableLayoutRes.Controls.Add(Me.Label_P1_Vis, 2, 1)
        Me.TableLayoutRes.Controls.Add(Me.Label_P2_Vis, 2, 2)
        Me.TableLayoutRes.Controls.Add(Me.Label_P2_Rec, 1, 2)
        Me.TableLayoutRes.Controls.Add(Me.Label_P1_Rec, 1, 1)
        Me.TableLayoutRes.Controls.Add(Me.Label_rec, 1, 0)
        Me.TableLayoutRes.Controls.Add(Me.Label13, 0, 1)
        Me.TableLayoutRes.Controls.Add(Me.Label18, 0, 2)
        Me.TableLayoutRes.Controls.Add(Me.Label_P3_Rec, 1, 3)
        Me.TableLayoutRes.Controls.Add(Me.Label_P3_Vis, 2, 3)
        Me.TableLayoutRes.Controls.Add(Me.labShOut, 0, 3)
        Me.TableLayoutRes.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutRes.Location = New System.Drawing.Point(562, 1)
        Me.TableLayoutRes.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutRes.Name = "TableLayoutRes"
        Me.TableLayoutRes.RowCount = 4
        Me.TableLayoutRes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutRes.Size = New System.Drawing.Size(395, 125)
        Me.TableLayoutRes.TabIndex = 27
        '
        'Label_vis
        '
        Me.Label_vis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_vis.AutoSize = True
        Me.Label_vis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_vis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_vis.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_vis.Location = New System.Drawing.Point(225, 1)
        Me.Label_vis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_vis.Name = "Label_vis"
        Me.Label_vis.Size = New System.Drawing.Size(169, 30)
        Me.Label_vis.TabIndex = 1
        Me.Label_vis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_P1_Vis
        '
        Me.Label_P1_Vis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_P1_Vis.AutoSize = True
        Me.Label_P1_Vis.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label_P1_Vis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_P1_Vis.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_P1_Vis.Location = New System.Drawing.Point(225, 32)
        Me.Label_P1_Vis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_P1_Vis.Name = "Label_P1_Vis"
        Me.Label_P1_Vis.Size = New System.Drawing.Size(169, 30)
        Me.Label_P1_Vis.TabIndex = 0
        Me.Label_P1_Vis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_P2_Vis
        '
        Me.Label_P2_Vis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_P2_Vis.AutoSize = True
        Me.Label_P2_Vis.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label_P2_Vis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_P2_Vis.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_P2_Vis.Location = New System.Drawing.Point(225, 63)
        Me.Label_P2_Vis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_P2_Vis.Name = "Label_P2_Vis"
        Me.Label_P2_Vis.Size = New System.Drawing.Size(169, 30)
        Me.Label_P2_Vis.TabIndex = 3
        Me.Label_P2_Vis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_P2_Rec
        '
        Me.Label_P2_Rec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_P2_Rec.AutoSize = True
        Me.Label_P2_Rec.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label_P2_Rec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_P2_Rec.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_P2_Rec.Location = New System.Drawing.Point(56, 63)
        Me.Label_P2_Rec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_P2_Rec.Name = "Label_P2_Rec"
        Me.Label_P2_Rec.Size = New System.Drawing.Size(168, 30)
        Me.Label_P2_Rec.TabIndex = 2
        Me.Label_P2_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_P1_Rec
        '
        Me.Label_P1_Rec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_P1_Rec.AutoSize = True
        Me.Label_P1_Rec.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label_P1_Rec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_P1_Rec.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_P1_Rec.Location = New System.Drawing.Point(56, 32)
        Me.Label_P1_Rec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_P1_Rec.Name = "Label_P1_Rec"
        Me.Label_P1_Rec.Size = New System.Drawing.Size(168, 30)
        Me.Label_P1_Rec.TabIndex = 0
        Me.Label_P1_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_rec
        '
        Me.Label_rec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_rec.AutoSize = True
        Me.Label_rec.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_rec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_rec.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_rec.Location = New System.Drawing.Point(56, 1)
        Me.Label_rec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_rec.Name = "Label_rec"
        Me.Label_rec.Size = New System.Drawing.Size(168, 30)
        Me.Label_rec.TabIndex = 0
        Me.Label_rec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(1, 32)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 30)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Per1"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(1, 63)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(54, 30)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Per2"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_P3_Rec
        '
        Me.Label_P3_Rec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_P3_Rec.AutoSize = True
        Me.Label_P3_Rec.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label_P3_Rec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_P3_Rec.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_P3_Rec.Location = New System.Drawing.Point(56, 94)
        Me.Label_P3_Rec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_P3_Rec.Name = "Label_P3_Rec"
        Me.Label_P3_Rec.Size = New System.Drawing.Size(168, 30)
        Me.Label_P3_Rec.TabIndex = 6
        Me.Label_P3_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_P3_Vis
        '
        Me.Label_P3_Vis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_P3_Vis.AutoSize = True
        Me.Label_P3_Vis.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label_P3_Vis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_P3_Vis.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_P3_Vis.Location = New System.Drawing.Point(225, 94)
        Me.Label_P3_Vis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_P3_Vis.Name = "Label_P3_Vis"
        Me.Label_P3_Vis.Size = New System.Drawing.Size(169, 30)
        Me.Label_P3_Vis.TabIndex = 7
        Me.Label_P3_Vis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labShOut
        '
        Me.labShOut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.labShOut.AutoSize = True
        Me.labShOut.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.labShOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labShOut.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labShOut.Location = New System.Drawing.Point(1, 94)
        Me.labShOut.Margin = New System.Windows.Forms.Padding(0)
        Me.labShOut.Name = "labShOut"
        Me.labShOut.Size = New System.Drawing.Size(54, 30)
        Me.labShOut.TabIndex = 8
        Me.labShOut.Text = "ShOut"
        Me.labShOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label_Comp)
        Me.GroupBox1.Location = New System.Drawing.Point(348, 165)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(605, 33)
        Me.GroupBox1.TabIndex = 28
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
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox_Hebergeur)
        Me.GroupBox5.Controls.Add(Me.TextBox_Salle)
        Me.GroupBox5.Location = New System.Drawing.Point(348, 204)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.GroupBox5.Size = New System.Drawing.Size(605, 80)
        Me.GroupBox5.TabIndex = 29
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
        'Button_ImportTable
        '
        Me.Button_ImportTable.BackColor = System.Drawing.Color.Red
        Me.Button_ImportTable.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_ImportTable.ForeColor = System.Drawing.Color.Lime
        Me.Button_ImportTable.Location = New System.Drawing.Point(180, 239)
        Me.Button_ImportTable.Name = "Button_ImportTable"
        Me.Button_ImportTable.Size = New System.Drawing.Size(162, 27)
        Me.Button_ImportTable.TabIndex = 104
        Me.Button_ImportTable.Text = "IMPORT TABLE"
        Me.Button_ImportTable.UseVisualStyleBackColor = False
        Me.Button_ImportTable.Visible = False
        '
        'Button_Verif
        '
        Me.Button_Verif.BackColor = System.Drawing.Color.SpringGreen
        Me.Button_Verif.Location = New System.Drawing.Point(0, 239)
        Me.Button_Verif.Name = "Button_Verif"
        Me.Button_Verif.Size = New System.Drawing.Size(174, 27)
        Me.Button_Verif.TabIndex = 103
        Me.Button_Verif.Text = "Vérification Saisie Feuille"
        Me.Button_Verif.UseVisualStyleBackColor = False
        '
        'TableLayoutPanelPrinc
        '
        Me.TableLayoutPanelPrinc.AutoScroll = True
        Me.TableLayoutPanelPrinc.AutoScrollMargin = New System.Drawing.Size(40, 0)
        Me.TableLayoutPanelPrinc.AutoScrollMinSize = New System.Drawing.Size(2, 2)
        Me.TableLayoutPanelPrinc.AutoSize = True
        Me.TableLayoutPanelPrinc.ColumnCount = 1
        Me.TableLayoutPanelPrinc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelPrinc.Controls.Add(Me.TabControlOnglet, 0, 0)
        Me.TableLayoutPanelPrinc.Location = New System.Drawing.Point(0, 287)
        Me.TableLayoutPanelPrinc.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelPrinc.MaximumSize = New System.Drawing.Size(1400, 600)
        Me.TableLayoutPanelPrinc.Name = "TableLayoutPanelPrinc"
        Me.TableLayoutPanelPrinc.RowCount = 1
        Me.TableLayoutPanelPrinc.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelPrinc.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 725.0!))
        Me.TableLayoutPanelPrinc.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 725.0!))
        Me.TableLayoutPanelPrinc.Size = New System.Drawing.Size(1400, 600)
        Me.TableLayoutPanelPrinc.TabIndex = 105
        '
        'TabControlOnglet
        '
        Me.TabControlOnglet.Controls.Add(Me.TabPageOff)
        Me.TabControlOnglet.Controls.Add(Me.TabPageRec)
        Me.TabControlOnglet.Controls.Add(Me.TabPageVis)
        Me.TabControlOnglet.Controls.Add(Me.TabPageRes)
        Me.TabControlOnglet.Location = New System.Drawing.Point(0, 0)
        Me.TabControlOnglet.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControlOnglet.Name = "TabControlOnglet"
        Me.TabControlOnglet.Padding = New System.Drawing.Point(0, 0)
        Me.TabControlOnglet.SelectedIndex = 0
        Me.TabControlOnglet.ShowToolTips = True
        Me.TabControlOnglet.Size = New System.Drawing.Size(1405, 725)
        Me.TabControlOnglet.TabIndex = 106
        '
        'TabPageOff
        '
        Me.TabPageOff.BackColor = System.Drawing.Color.Transparent
        Me.TabPageOff.Controls.Add(Me.GroupBox_TypeArbitre)
        Me.TabPageOff.Controls.Add(Me.TableOff)
        Me.TabPageOff.Location = New System.Drawing.Point(4, 22)
        Me.TabPageOff.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPageOff.Name = "TabPageOff"
        Me.TabPageOff.Size = New System.Drawing.Size(1397, 699)
        Me.TabPageOff.TabIndex = 2
        Me.TabPageOff.Text = "Officiels"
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
        Me.GroupBox_TypeArbitre.Location = New System.Drawing.Point(18, 305)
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
        Me.TableOff.Controls.Add(Me.off_1_prenom, 6, 1)
        Me.TableOff.Controls.Add(Me.Label38, 6, 0)
        Me.TableOff.Controls.Add(Me.off_2_Label, 1, 2)
        Me.TableOff.Controls.Add(Me.off_1_Label, 1, 1)
        Me.TableOff.Controls.Add(Me.off_3_Label, 1, 3)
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
        Me.TableOff.Controls.Add(Me.off_4_Label, 1, 4)
        Me.TableOff.Controls.Add(Me.Label41, 2, 0)
        Me.TableOff.Controls.Add(Me.off_1_ButtonBlessure, 2, 1)
        Me.TableOff.Controls.Add(Me.off_1_indfct, 11, 1)
        Me.TableOff.Controls.Add(Me.off_1_indtot, 12, 1)
        Me.TableOff.Controls.Add(Me.off_1_lic, 7, 1)
        Me.TableOff.Controls.Add(Me.off_5_Label, 1, 5)
        Me.TableOff.Controls.Add(Me.off_6_Label, 1, 6)
        Me.TableOff.Controls.Add(Me.off_7_Label, 1, 7)
        Me.TableOff.Controls.Add(Me.off_8_Label, 1, 8)
        Me.TableOff.Controls.Add(Me.off_9_Label, 1, 9)
        Me.TableOff.Controls.Add(Me.off_10_Label, 1, 10)
        Me.TableOff.Controls.Add(Me.off_11_Label, 1, 11)
        Me.TableOff.Controls.Add(Me.Label48, 1, 12)
        Me.TableOff.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.TableOff.Location = New System.Drawing.Point(0, 0)
        Me.TableOff.Margin = New System.Windows.Forms.Padding(0)
        Me.TableOff.Name = "TableOff"
        Me.TableOff.RowCount = 13
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableOff.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    End Sub

End Class
