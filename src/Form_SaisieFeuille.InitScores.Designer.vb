Partial Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_SaisieFeuille))
        Me.TextLabB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_RMB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RMB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RMB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RMB.ForeColor = System.Drawing.Color.Blue
        Me.Text_RMB.Location = New System.Drawing.Point(45, 52)
        Me.Text_RMB.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RMB.Name = "Text_RMB"
        Me.Text_RMB.Size = New System.Drawing.Size(43, 22)
        Me.Text_RMB.TabIndex = 1
        Me.Text_RMB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_RMA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RMA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RMA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RMA.ForeColor = System.Drawing.Color.Blue
        Me.Text_RMA.Location = New System.Drawing.Point(1, 52)
        Me.Text_RMA.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RMA.Name = "Text_RMA"
        Me.Text_RMA.Size = New System.Drawing.Size(43, 22)
        Me.Text_RMA.TabIndex = 0
        Me.Text_RMA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TableGroupScore5.AutoSize = True
        Me.TableGroupScore5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupScore5.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableGroupScore5.ColumnCount = 2
        Me.TableGroupScore5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore5.Controls.Add(Me.LabelScore4, 0, 0)
        Me.TableGroupScore5.Controls.Add(Me.TextLabA7, 0, 1)
        Me.TableGroupScore5.Controls.Add(Me.TextLabB7, 1, 1)
        Me.TableGroupScore5.Controls.Add(Me.Text_TBB, 1, 2)
        Me.TableGroupScore5.Controls.Add(Me.Text_TBA, 0, 2)
        Me.TableGroupScore5.Location = New System.Drawing.Point(388, 4)
        Me.TableGroupScore5.Name = "TableGroupScore5"
        Me.TableGroupScore5.RowCount = 3
        Me.TableGroupScore5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore5.Size = New System.Drawing.Size(94, 75)
        Me.TableGroupScore5.TabIndex = 83
        Me.LabelScore4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelScore4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupScore5.SetColumnSpan(Me.LabelScore4, 2)
        Me.LabelScore4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelScore4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelScore4.Location = New System.Drawing.Point(1, 1)
        Me.LabelScore4.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelScore4.Name = "LabelScore4"
        Me.LabelScore4.Size = New System.Drawing.Size(92, 27)
        Me.LabelScore4.TabIndex = 54
        Me.LabelScore4.Text = "Tirs au Buts"
        Me.LabelScore4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextLabA7.BackColor = System.Drawing.Color.LightGray
        Me.TextLabA7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA7.Enabled = False
        Me.TextLabA7.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA7.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA7.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA7.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA7.Name = "TextLabA7"
        Me.TextLabA7.ReadOnly = True
        Me.TextLabA7.Size = New System.Drawing.Size(45, 22)
        Me.TextLabA7.TabIndex = 55
        Me.TextLabA7.Text = "A"
        Me.TextLabA7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextLabB7.BackColor = System.Drawing.Color.LightGray
        Me.TextLabB7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB7.Enabled = False
        Me.TextLabB7.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB7.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB7.Location = New System.Drawing.Point(47, 29)
        Me.TextLabB7.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB7.Name = "TextLabB7"
        Me.TextLabB7.ReadOnly = True
        Me.TextLabB7.Size = New System.Drawing.Size(46, 22)
        Me.TextLabB7.TabIndex = 56
        Me.TextLabB7.Text = "B"
        Me.TextLabB7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_TBB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_TBB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_TBB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_TBB.ForeColor = System.Drawing.Color.Blue
        Me.Text_TBB.Location = New System.Drawing.Point(47, 52)
        Me.Text_TBB.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_TBB.Name = "Text_TBB"
        Me.Text_TBB.Size = New System.Drawing.Size(46, 22)
        Me.Text_TBB.TabIndex = 9
        Me.Text_TBB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_TBA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_TBA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_TBA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_TBA.ForeColor = System.Drawing.Color.Blue
        Me.Text_TBA.Location = New System.Drawing.Point(1, 52)
        Me.Text_TBA.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_TBA.Name = "Text_TBA"
        Me.Text_TBA.Size = New System.Drawing.Size(45, 22)
        Me.Text_TBA.TabIndex = 8
        Me.Text_TBA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TableGroupScore4.AutoSize = True
        Me.TableGroupScore4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupScore4.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableGroupScore4.ColumnCount = 2
        Me.TableGroupScore4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore4.Controls.Add(Me.LabelScore3, 0, 0)
        Me.TableGroupScore4.Controls.Add(Me.TextLabA6, 0, 1)
        Me.TableGroupScore4.Controls.Add(Me.TextLabB6, 1, 1)
        Me.TableGroupScore4.Controls.Add(Me.Text_P2B, 1, 2)
        Me.TableGroupScore4.Controls.Add(Me.Text_P2A, 0, 2)
        Me.TableGroupScore4.Location = New System.Drawing.Point(585, 4)
        Me.TableGroupScore4.Name = "TableGroupScore4"
        Me.TableGroupScore4.RowCount = 3
        Me.TableGroupScore4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore4.Size = New System.Drawing.Size(89, 75)
        Me.TableGroupScore4.TabIndex = 82
        Me.LabelScore3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelScore3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupScore4.SetColumnSpan(Me.LabelScore3, 2)
        Me.LabelScore3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelScore3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelScore3.Location = New System.Drawing.Point(1, 1)
        Me.LabelScore3.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelScore3.Name = "LabelScore3"
        Me.LabelScore3.Size = New System.Drawing.Size(87, 27)
        Me.LabelScore3.TabIndex = 54
        Me.LabelScore3.Text = "Prolong. 2"
        Me.LabelScore3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextLabA6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextLabA6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA6.Enabled = False
        Me.TextLabA6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA6.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA6.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA6.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA6.Name = "TextLabA6"
        Me.TextLabA6.ReadOnly = True
        Me.TextLabA6.Size = New System.Drawing.Size(43, 22)
        Me.TextLabA6.TabIndex = 55
        Me.TextLabA6.Text = "A"
        Me.TextLabA6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextLabB6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextLabB6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB6.Enabled = False
        Me.TextLabB6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB6.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB6.Location = New System.Drawing.Point(45, 29)
        Me.TextLabB6.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB6.Name = "TextLabB6"
        Me.TextLabB6.ReadOnly = True
        Me.TextLabB6.Size = New System.Drawing.Size(43, 22)
        Me.TextLabB6.TabIndex = 56
        Me.TextLabB6.Text = "B"
        Me.TextLabB6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_P2B.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_P2B.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_P2B.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_P2B.ForeColor = System.Drawing.Color.Blue
        Me.Text_P2B.Location = New System.Drawing.Point(45, 52)
        Me.Text_P2B.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_P2B.Name = "Text_P2B"
        Me.Text_P2B.Size = New System.Drawing.Size(43, 22)
        Me.Text_P2B.TabIndex = 13
        Me.Text_P2B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_P2A.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_P2A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_P2A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_P2A.ForeColor = System.Drawing.Color.Blue
        Me.Text_P2A.Location = New System.Drawing.Point(1, 52)
        Me.Text_P2A.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_P2A.Name = "Text_P2A"
        Me.Text_P2A.Size = New System.Drawing.Size(43, 22)
        Me.Text_P2A.TabIndex = 12
        Me.Text_P2A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TableGroupScore3.AutoSize = True
        Me.TableGroupScore3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupScore3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableGroupScore3.ColumnCount = 2
        Me.TableGroupScore3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore3.Controls.Add(Me.LabelScore2, 0, 0)
        Me.TableGroupScore3.Controls.Add(Me.TextLabA5, 0, 1)
        Me.TableGroupScore3.Controls.Add(Me.TextLabB5, 1, 1)
        Me.TableGroupScore3.Controls.Add(Me.Text_P1B, 1, 2)
        Me.TableGroupScore3.Controls.Add(Me.Text_P1A, 0, 2)
        Me.TableGroupScore3.Location = New System.Drawing.Point(489, 4)
        Me.TableGroupScore3.Name = "TableGroupScore3"
        Me.TableGroupScore3.RowCount = 3
        Me.TableGroupScore3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore3.Size = New System.Drawing.Size(89, 75)
        Me.TableGroupScore3.TabIndex = 81
        Me.LabelScore2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelScore2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupScore3.SetColumnSpan(Me.LabelScore2, 2)
        Me.LabelScore2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelScore2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelScore2.Location = New System.Drawing.Point(1, 1)
        Me.LabelScore2.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelScore2.Name = "LabelScore2"
        Me.LabelScore2.Size = New System.Drawing.Size(87, 27)
        Me.LabelScore2.TabIndex = 54
        Me.LabelScore2.Text = "Prolong. 1"
        Me.LabelScore2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextLabA5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextLabA5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA5.Enabled = False
        Me.TextLabA5.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA5.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA5.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA5.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA5.Name = "TextLabA5"
        Me.TextLabA5.ReadOnly = True
        Me.TextLabA5.Size = New System.Drawing.Size(43, 22)
        Me.TextLabA5.TabIndex = 55
        Me.TextLabA5.Text = "A"
        Me.TextLabA5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextLabB5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextLabB5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB5.Enabled = False
        Me.TextLabB5.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB5.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB5.Location = New System.Drawing.Point(45, 29)
        Me.TextLabB5.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB5.Name = "TextLabB5"
        Me.TextLabB5.ReadOnly = True
        Me.TextLabB5.Size = New System.Drawing.Size(43, 22)
        Me.TextLabB5.TabIndex = 56
        Me.TextLabB5.Text = "B"
        Me.TextLabB5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_P1B.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_P1B.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_P1B.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_P1B.ForeColor = System.Drawing.Color.Blue
        Me.Text_P1B.Location = New System.Drawing.Point(45, 52)
        Me.Text_P1B.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_P1B.Name = "Text_P1B"
        Me.Text_P1B.Size = New System.Drawing.Size(43, 22)
        Me.Text_P1B.TabIndex = 11
        Me.Text_P1B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_P1A.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_P1A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_P1A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_P1A.ForeColor = System.Drawing.Color.Blue
        Me.Text_P1A.Location = New System.Drawing.Point(1, 52)
        Me.Text_P1A.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_P1A.Name = "Text_P1A"
        Me.Text_P1A.Size = New System.Drawing.Size(43, 22)
        Me.Text_P1A.TabIndex = 10
        Me.Text_P1A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TableGroupScore2.AutoSize = True
        Me.TableGroupScore2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupScore2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableGroupScore2.ColumnCount = 2
        Me.TableGroupScore2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupScore2.Controls.Add(Me.LabelScore1, 0, 0)
        Me.TableGroupScore2.Controls.Add(Me.TextLabA4, 0, 1)
        Me.TableGroupScore2.Controls.Add(Me.TextLabB4, 1, 1)
        Me.TableGroupScore2.Controls.Add(Me.Text_RB, 1, 2)
        Me.TableGroupScore2.Controls.Add(Me.Text_RA, 0, 2)
        Me.TableGroupScore2.Location = New System.Drawing.Point(292, 4)
        Me.TableGroupScore2.Name = "TableGroupScore2"
        Me.TableGroupScore2.RowCount = 3
        Me.TableGroupScore2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupScore2.Size = New System.Drawing.Size(89, 75)
        Me.TableGroupScore2.TabIndex = 79
        Me.LabelScore1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelScore1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupScore2.SetColumnSpan(Me.LabelScore1, 2)
        Me.LabelScore1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelScore1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelScore1.Location = New System.Drawing.Point(1, 1)
        Me.LabelScore1.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelScore1.Name = "LabelScore1"
        Me.LabelScore1.Size = New System.Drawing.Size(87, 27)
        Me.LabelScore1.TabIndex = 54
        Me.LabelScore1.Text = "Score Final"
        Me.LabelScore1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextLabA4.BackColor = System.Drawing.Color.LightGray
        Me.TextLabA4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA4.Enabled = False
        Me.TextLabA4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA4.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA4.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA4.Name = "TextLabA4"
        Me.TextLabA4.ReadOnly = True
        Me.TextLabA4.Size = New System.Drawing.Size(43, 22)
        Me.TextLabA4.TabIndex = 55
        Me.TextLabA4.Text = "A"
        Me.TextLabA4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextLabB4.BackColor = System.Drawing.Color.LightGray
        Me.TextLabB4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB4.Enabled = False
        Me.TextLabB4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB4.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB4.Location = New System.Drawing.Point(45, 29)
        Me.TextLabB4.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB4.Name = "TextLabB4"
        Me.TextLabB4.ReadOnly = True
        Me.TextLabB4.Size = New System.Drawing.Size(43, 22)
        Me.TextLabB4.TabIndex = 56
        Me.TextLabB4.Text = "B"
        Me.TextLabB4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_RB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RB.ForeColor = System.Drawing.Color.Blue
        Me.Text_RB.Location = New System.Drawing.Point(45, 52)
        Me.Text_RB.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RB.Name = "Text_RB"
        Me.Text_RB.Size = New System.Drawing.Size(43, 22)
        Me.Text_RB.TabIndex = 7
        Me.Text_RB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_RA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RA.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RA.ForeColor = System.Drawing.Color.Blue
        Me.Text_RA.Location = New System.Drawing.Point(1, 52)
        Me.Text_RA.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RA.Name = "Text_RA"
        Me.Text_RA.Size = New System.Drawing.Size(43, 22)
        Me.Text_RA.TabIndex = 6
        Me.Text_RA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TableGroupPer2.AutoSize = True
        Me.TableGroupPer2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupPer2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableGroupPer2.ColumnCount = 2
        Me.TableGroupPer2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupPer2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableGroupPer2.Controls.Add(Me.LabelPer2, 0, 0)
        Me.TableGroupPer2.Controls.Add(Me.TextLabA2, 0, 1)
        Me.TableGroupPer2.Controls.Add(Me.TextLabB2, 1, 1)
        Me.TableGroupPer2.Controls.Add(Me.Text_RP2B, 1, 2)
        Me.TableGroupPer2.Controls.Add(Me.Text_RP2A, 0, 2)
        Me.TableGroupPer2.Location = New System.Drawing.Point(100, 4)
        Me.TableGroupPer2.Name = "TableGroupPer2"
        Me.TableGroupPer2.RowCount = 3
        Me.TableGroupPer2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer2.Size = New System.Drawing.Size(89, 75)
        Me.TableGroupPer2.TabIndex = 84
        Me.LabelPer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupPer2.SetColumnSpan(Me.LabelPer2, 2)
        Me.LabelPer2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPer2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPer2.Location = New System.Drawing.Point(1, 1)
        Me.LabelPer2.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPer2.Name = "LabelPer2"
        Me.LabelPer2.Size = New System.Drawing.Size(87, 27)
        Me.LabelPer2.TabIndex = 54
        Me.LabelPer2.Text = "Periode 2"
        Me.LabelPer2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextLabA2.BackColor = System.Drawing.Color.LightGray
        Me.TextLabA2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA2.Enabled = False
        Me.TextLabA2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA2.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA2.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA2.Name = "TextLabA2"
        Me.TextLabA2.ReadOnly = True
        Me.TextLabA2.Size = New System.Drawing.Size(43, 22)
        Me.TextLabA2.TabIndex = 55
        Me.TextLabA2.Text = "A"
        Me.TextLabA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextLabB2.BackColor = System.Drawing.Color.LightGray
        Me.TextLabB2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB2.Enabled = False
        Me.TextLabB2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB2.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB2.Location = New System.Drawing.Point(45, 29)
        Me.TextLabB2.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB2.Name = "TextLabB2"
        Me.TextLabB2.ReadOnly = True
        Me.TextLabB2.Size = New System.Drawing.Size(43, 22)
        Me.TextLabB2.TabIndex = 56
        Me.TextLabB2.Text = "B"
        Me.TextLabB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_RP2B.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP2B.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP2B.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP2B.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP2B.Location = New System.Drawing.Point(45, 52)
        Me.Text_RP2B.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP2B.Name = "Text_RP2B"
        Me.Text_RP2B.Size = New System.Drawing.Size(43, 22)
        Me.Text_RP2B.TabIndex = 3
        Me.Text_RP2B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_RP2A.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP2A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP2A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP2A.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP2A.Location = New System.Drawing.Point(1, 52)
        Me.Text_RP2A.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP2A.Name = "Text_RP2A"
        Me.Text_RP2A.Size = New System.Drawing.Size(43, 22)
        Me.Text_RP2A.TabIndex = 2
        Me.Text_RP2A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TableGroupPer3.AutoSize = True
        Me.TableGroupPer3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableGroupPer3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableGroupPer3.ColumnCount = 2
        Me.TableGroupPer3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableGroupPer3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableGroupPer3.Controls.Add(Me.LabelPer3, 0, 0)
        Me.TableGroupPer3.Controls.Add(Me.TextLabA3, 0, 1)
        Me.TableGroupPer3.Controls.Add(Me.TextLabB3, 1, 1)
        Me.TableGroupPer3.Controls.Add(Me.Text_RP3B, 1, 2)
        Me.TableGroupPer3.Controls.Add(Me.Text_RP3A, 0, 2)
        Me.TableGroupPer3.Location = New System.Drawing.Point(196, 4)
        Me.TableGroupPer3.Name = "TableGroupPer3"
        Me.TableGroupPer3.RowCount = 3
        Me.TableGroupPer3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableGroupPer3.Size = New System.Drawing.Size(89, 75)
        Me.TableGroupPer3.TabIndex = 85
        Me.LabelPer3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelPer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableGroupPer3.SetColumnSpan(Me.LabelPer3, 2)
        Me.LabelPer3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPer3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPer3.Location = New System.Drawing.Point(1, 1)
        Me.LabelPer3.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelPer3.Name = "LabelPer3"
        Me.LabelPer3.Size = New System.Drawing.Size(87, 27)
        Me.LabelPer3.TabIndex = 54
        Me.LabelPer3.Text = "Periode 3"
        Me.LabelPer3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextLabA3.BackColor = System.Drawing.Color.LightGray
        Me.TextLabA3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabA3.Enabled = False
        Me.TextLabA3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabA3.ForeColor = System.Drawing.Color.Blue
        Me.TextLabA3.Location = New System.Drawing.Point(1, 29)
        Me.TextLabA3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabA3.Name = "TextLabA3"
        Me.TextLabA3.ReadOnly = True
        Me.TextLabA3.Size = New System.Drawing.Size(43, 22)
        Me.TextLabA3.TabIndex = 55
        Me.TextLabA3.Text = "A"
        Me.TextLabA3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextLabB3.BackColor = System.Drawing.Color.LightGray
        Me.TextLabB3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLabB3.Enabled = False
        Me.TextLabB3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabB3.ForeColor = System.Drawing.Color.Blue
        Me.TextLabB3.Location = New System.Drawing.Point(45, 29)
        Me.TextLabB3.Margin = New System.Windows.Forms.Padding(0)
        Me.TextLabB3.Name = "TextLabB3"
        Me.TextLabB3.ReadOnly = True
        Me.TextLabB3.Size = New System.Drawing.Size(43, 22)
        Me.TextLabB3.TabIndex = 56
        Me.TextLabB3.Text = "B"
        Me.TextLabB3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_RP3B.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP3B.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP3B.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP3B.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP3B.Location = New System.Drawing.Point(45, 52)
        Me.Text_RP3B.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP3B.Name = "Text_RP3B"
        Me.Text_RP3B.Size = New System.Drawing.Size(43, 22)
        Me.Text_RP3B.TabIndex = 5
        Me.Text_RP3B.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_RP3A.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_RP3A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text_RP3A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_RP3A.ForeColor = System.Drawing.Color.Blue
        Me.Text_RP3A.Location = New System.Drawing.Point(1, 52)
        Me.Text_RP3A.Margin = New System.Windows.Forms.Padding(0)
        Me.Text_RP3A.Name = "Text_RP3A"
        Me.Text_RP3A.Size = New System.Drawing.Size(43, 22)
        Me.Text_RP3A.TabIndex = 4
        Me.Text_RP3A.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(682, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 15)
        Me.Label2.TabIndex = 116
        Me.Label2.Text = "Officiel Resp. Recevant"
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(705, 273)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 15)
        Me.Label5.TabIndex = 118
        Me.Label5.Text = "Juge Arbitre 1"
        Me.Label17.AutoSize = True
        Me.Label17.Enabled = False
        Me.Label17.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(707, 365)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(82, 15)
        Me.Label17.TabIndex = 119
        Me.Label17.Text = "Juge Arbitre 2"
        Me.Label39.AutoSize = True
        Me.Label39.Enabled = False
        Me.Label39.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(825, 463)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 15)
        Me.Label39.TabIndex = 123
        Me.Label39.Text = "Juge Arbitre Délégué"
        Me.Label43.AutoSize = True
        Me.Label43.Enabled = False
        Me.Label43.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(854, 178)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(60, 15)
        Me.Label43.TabIndex = 124
        Me.Label43.Text = "Secrétaire"
        Me.Button_Verif.BackColor = System.Drawing.Color.SpringGreen
        Me.Button_Verif.Location = New System.Drawing.Point(1, 203)
        Me.Button_Verif.Name = "Button_Verif"
        Me.Button_Verif.Size = New System.Drawing.Size(174, 27)
        Me.Button_Verif.TabIndex = 101
        Me.Button_Verif.Text = "Vérification Saisie Feuille"
        Me.Button_Verif.UseVisualStyleBackColor = False
        Me.LogoTALREVIO.Image = My.Resources.Resources.ff_handball_logo2
        Me.LogoTALREVIO.Location = New System.Drawing.Point(-2, 27)
        Me.LogoTALREVIO.Name = "LogoTALREVIO"
        Me.LogoTALREVIO.Size = New System.Drawing.Size(119, 60)
        Me.LogoTALREVIO.TabIndex = 0
        Me.LogoTALREVIO.TabStop = False
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label62, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel3.TabIndex = 0
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel3.SetColumnSpan(Me.Label62, 2)
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(1, 1)
        Me.Label62.Margin = New System.Windows.Forms.Padding(0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(126, 1)
        Me.Label62.TabIndex = 54
        Me.Label62.Text = "Score Mi-Temps"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextBox24.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox24.Enabled = False
        Me.TextBox24.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox24.ForeColor = System.Drawing.Color.Blue
        Me.TextBox24.Location = New System.Drawing.Point(1, -3)
        Me.TextBox24.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.ReadOnly = True
        Me.TextBox24.Size = New System.Drawing.Size(63, 22)
        Me.TextBox24.TabIndex = 55
        Me.TextBox24.Text = "A"
        Me.TextBox24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.Controls.Add(Me.Label13, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel5.TabIndex = 0
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel5.SetColumnSpan(Me.Label13, 2)
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(1, 1)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(127, 27)
        Me.Label13.TabIndex = 54
        Me.Label13.Text = "Score Final"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextBox29.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox29.Enabled = False
        Me.TextBox29.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox29.ForeColor = System.Drawing.Color.Blue
        Me.TextBox29.Location = New System.Drawing.Point(1, 29)
        Me.TextBox29.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.ReadOnly = True
        Me.TextBox29.Size = New System.Drawing.Size(63, 22)
        Me.TextBox29.TabIndex = 55
        Me.TextBox29.Text = "A"
        Me.TextBox29.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TableLayoutRes.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutRes.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableLayoutRes.ColumnCount = 2
        Me.TableLayoutRes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRes.Controls.Add(Me.Label_SF_Vis, 1, 1)
        Me.TableLayoutRes.Controls.Add(Me.Label_SF_Rec, 0, 1)
        Me.TableLayoutRes.Controls.Add(Me.Label_vis, 1, 0)
        Me.TableLayoutRes.Controls.Add(Me.Label_rec, 0, 0)
        Me.TableLayoutRes.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutRes.Location = New System.Drawing.Point(560, 27)
        Me.TableLayoutRes.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutRes.Name = "TableLayoutRes"
        Me.TableLayoutRes.RowCount = 2
        Me.TableLayoutRes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutRes.Size = New System.Drawing.Size(395, 54)
        Me.TableLayoutRes.TabIndex = 15
        Me.Label_SF_Vis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_SF_Vis.AutoSize = True
        Me.Label_SF_Vis.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label_SF_Vis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_SF_Vis.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SF_Vis.Location = New System.Drawing.Point(198, 27)
        Me.Label_SF_Vis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_SF_Vis.Name = "Label_SF_Vis"
        Me.Label_SF_Vis.Size = New System.Drawing.Size(196, 26)
        Me.Label_SF_Vis.TabIndex = 0
        Me.Label_SF_Vis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_SF_Rec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_SF_Rec.AutoSize = True
        Me.Label_SF_Rec.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label_SF_Rec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_SF_Rec.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SF_Rec.Location = New System.Drawing.Point(1, 27)
        Me.Label_SF_Rec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_SF_Rec.Name = "Label_SF_Rec"
        Me.Label_SF_Rec.Size = New System.Drawing.Size(196, 26)
        Me.Label_SF_Rec.TabIndex = 0
        Me.Label_SF_Rec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_vis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_vis.AutoSize = True
        Me.Label_vis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_vis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_vis.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_vis.Location = New System.Drawing.Point(198, 1)
        Me.Label_vis.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_vis.Name = "Label_vis"
        Me.Label_vis.Size = New System.Drawing.Size(196, 25)
        Me.Label_vis.TabIndex = 1
        Me.Label_vis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_rec.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label_rec.AutoSize = True
        Me.Label_rec.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label_rec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_rec.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_rec.Location = New System.Drawing.Point(1, 1)
        Me.Label_rec.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_rec.Name = "Label_rec"
        Me.Label_rec.Size = New System.Drawing.Size(196, 25)
        Me.Label_rec.TabIndex = 0
        Me.Label_rec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MenuStripFeuille.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SauvegargeToolStripMenuItem})
        Me.MenuStripFeuille.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripFeuille.Name = "MenuStripFeuille"
        Me.MenuStripFeuille.Size = New System.Drawing.Size(962, 24)
        Me.MenuStripFeuille.TabIndex = 16
        Me.MenuStripFeuille.Text = "MenuStrip1"
        Me.SauvegargeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.MenuFeuilleCopieUSB, Me.MenuFeuilleSauve, Me.MenuFeuilleImprime, Me.MenuFeuilleQuitte})
        Me.SauvegargeToolStripMenuItem.Name = "SauvegargeToolStripMenuItem"
        Me.SauvegargeToolStripMenuItem.Size = New System.Drawing.Size(106, 20)
        Me.SauvegargeToolStripMenuItem.Text = "Feuille de Match"
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem1.Text = "Feuille de Table"
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem2.Text = "Feuille de Table Tps Match"
        Me.MenuFeuilleCopieUSB.Name = "MenuFeuilleCopieUSB"
        Me.MenuFeuilleCopieUSB.Size = New System.Drawing.Size(211, 22)
        Me.MenuFeuilleCopieUSB.Text = "Copie Feuille sur ClefUSB"
        Me.MenuFeuilleCopieUSB.Visible = False
        Me.MenuFeuilleSauve.Name = "MenuFeuilleSauve"
        Me.MenuFeuilleSauve.Size = New System.Drawing.Size(211, 22)
        Me.MenuFeuilleSauve.Text = "Sauvegarder"
        Me.MenuFeuilleImprime.Name = "MenuFeuilleImprime"
        Me.MenuFeuilleImprime.Size = New System.Drawing.Size(211, 22)
        Me.MenuFeuilleImprime.Text = "Imprimer"
        Me.MenuFeuilleQuitte.Name = "MenuFeuilleQuitte"
        Me.MenuFeuilleQuitte.Size = New System.Drawing.Size(211, 22)
        Me.MenuFeuilleQuitte.Text = "Quitter"
        Me.GroupBoxCodeRenc.Controls.Add(Me.Lab_CodeRenc)
        Me.GroupBoxCodeRenc.Location = New System.Drawing.Point(-5, 165)
        Me.GroupBoxCodeRenc.Name = "GroupBoxCodeRenc"
        Me.GroupBoxCodeRenc.Size = New System.Drawing.Size(151, 32)
        Me.GroupBoxCodeRenc.TabIndex = 3
        Me.GroupBoxCodeRenc.TabStop = False
        Me.GroupBoxCodeRenc.Text = "Code Rencontre"
        Me.Lab_CodeRenc.AutoSize = True
        Me.Lab_CodeRenc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_CodeRenc.Location = New System.Drawing.Point(6, 14)
        Me.Lab_CodeRenc.Name = "Lab_CodeRenc"
        Me.Lab_CodeRenc.Size = New System.Drawing.Size(0, 16)
        Me.Lab_CodeRenc.TabIndex = 0
        Me.Button_ImportTable.BackColor = System.Drawing.Color.Red
        Me.Button_ImportTable.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_ImportTable.ForeColor = System.Drawing.Color.Lime
        Me.Button_ImportTable.Location = New System.Drawing.Point(181, 203)
        Me.Button_ImportTable.Name = "Button_ImportTable"
        Me.Button_ImportTable.Size = New System.Drawing.Size(162, 27)
        Me.Button_ImportTable.TabIndex = 102
        Me.Button_ImportTable.Text = "IMPORT TABLE"
        Me.Button_ImportTable.UseVisualStyleBackColor = False
        Me.Button_ImportTable.Visible = False
        Me.PictureBoxLic.Location = New System.Drawing.Point(8, 24)
        Me.PictureBoxLic.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBoxLic.Name = "PictureBoxLic"
        Me.PictureBoxLic.Size = New System.Drawing.Size(10, 10)
        Me.PictureBoxLic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxLic.TabIndex = 103
        Me.PictureBoxLic.TabStop = False
        Me.PictureBoxLic.Visible = False
        Me.TableLayoutPanelPrinc.AutoScroll = True
        Me.TableLayoutPanelPrinc.AutoScrollMargin = New System.Drawing.Size(40, 0)
        Me.TableLayoutPanelPrinc.AutoScrollMinSize = New System.Drawing.Size(2, 2)
        Me.TableLayoutPanelPrinc.AutoSize = True
        Me.TableLayoutPanelPrinc.ColumnCount = 1
        Me.TableLayoutPanelPrinc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelPrinc.Location = New System.Drawing.Point(1, 233)
        Me.TableLayoutPanelPrinc.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelPrinc.MaximumSize = New System.Drawing.Size(990, 600)
        Me.TableLayoutPanelPrinc.Name = "TableLayoutPanelPrinc"
        Me.TableLayoutPanelPrinc.RowCount = 1
        Me.TableLayoutPanelPrinc.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelPrinc.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 561.0!))
        Me.TableLayoutPanelPrinc.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 561.0!))
        Me.TableLayoutPanelPrinc.Size = New System.Drawing.Size(959, 561)
        Me.TableLayoutPanelPrinc.TabIndex = 14
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(962, 961)
        Me.Controls.Add(Me.PictureBoxLic)
        Me.Controls.Add(Me.MenuStripFeuille)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_ImportTable)
        Me.Controls.Add(Me.TabControlOnglet)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBoxCodeRenc)
        Me.Controls.Add(Me.TableLayoutPanelPrinc)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TableLayoutRes)
        Me.Controls.Add(Me.Label_match)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CodeGroup_Box)
        Me.Controls.Add(Me.Lab_Org)
        Me.Controls.Add(Me.LogoTALREVIO)
        Me.Controls.Add(Me.Button_Verif)
        Me.Enabled = False
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStripFeuille
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1100, 1080)
        Me.Name = "Form_SaisieFeuille"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Saisie Feuille de Match"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.CodeGroup_Box.ResumeLayout(False)
        Me.CodeGroup_Box.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TableOff.ResumeLayout(False)
        Me.TableOff.PerformLayout()
        Me.TableRec.ResumeLayout(False)
        Me.TableRec.PerformLayout()
        Me.TabControlOnglet.ResumeLayout(False)
        Me.TabPageOff.ResumeLayout(False)
        Me.TabPageOff.PerformLayout()
        Me.GroupBox_TypeArbitre.ResumeLayout(False)
        Me.GroupBox_TypeArbitre.PerformLayout()
        Me.TabPageRec.ResumeLayout(False)
        Me.TabPageRec.PerformLayout()
        Me.ContextMenuListeJou.ResumeLayout(False)
        Me.TabPageVis.ResumeLayout(False)
        Me.TabPageVis.PerformLayout()
        Me.TableVis.ResumeLayout(False)
        Me.TableVis.PerformLayout()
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
        Me.TableGroupScore5.ResumeLayout(False)
        Me.TableGroupScore5.PerformLayout()
        Me.TableGroupScore4.ResumeLayout(False)
        Me.TableGroupScore4.PerformLayout()
        Me.TableGroupScore3.ResumeLayout(False)
        Me.TableGroupScore3.PerformLayout()
        Me.TableGroupScore2.ResumeLayout(False)
        Me.TableGroupScore2.PerformLayout()
        Me.TableGroupPer2.ResumeLayout(False)
        Me.TableGroupPer2.PerformLayout()
        Me.TableGroupPer3.ResumeLayout(False)
        Me.TableGroupPer3.PerformLayout()
        CType(Me.LogoTALREVIO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutRes.ResumeLayout(False)
        Me.TableLayoutRes.PerformLayout()
        Me.MenuStripFeuille.ResumeLayout(False)
        Me.MenuStripFeuille.PerformLayout()
        Me.GroupBoxCodeRenc.ResumeLayout(False)
        Me.GroupBoxCodeRenc.PerformLayout()
        CType(Me.PictureBoxLic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
