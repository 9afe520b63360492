Partial Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip_Table = New System.Windows.Forms.MenuStrip()
        Me.OutilsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParametrageRencontreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RéinitialisationFeuilleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InverionEquipesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu_Action = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemplacementJoueur = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnulationAction = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu_Joueur = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AjouterJoueurToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjouterOfficielToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu_Jou_2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Menu_Jou_Gardien = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Jou_Ejou = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_Jou_Sjou = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu_Equ = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Engagt1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Engagt2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NouvelleEquipeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataSetAction = New System.Data.DataSet()
        Me.Actions = New System.Data.DataTable()
        Me.Temps = New System.Data.DataColumn()
        Me.TpsMatch = New System.Data.DataColumn()
        Me.TypeJou = New System.Data.DataColumn()
        Me.CodeAct = New System.Data.DataColumn()
        Me.Score_R = New System.Data.DataColumn()
        Me.Score_V = New System.Data.DataColumn()
        Me.Design_Rec = New System.Data.DataColumn()
        Me.Design_V = New System.Data.DataColumn()
        Me.ID = New System.Data.DataColumn()
        Me.Tri = New System.Data.DataColumn()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataGridViewActions = New System.Windows.Forms.DataGridView()
        Me.StrTps_Match = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DesActRDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ScoreRDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ScoreVDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DesActVDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TempsReelDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TempsMatchDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypeJoueurDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_CodeAction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Supp = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TextEquRec = New System.Windows.Forms.Label()
        Me.TextEquVis = New System.Windows.Forms.Label()
        Me.LabelCodeRenc = New System.Windows.Forms.Label()
        Me.Nb_TTOR = New System.Windows.Forms.Label()
        Me.Nb_TTOV = New System.Windows.Forms.Label()
        Me.ButtonTTOR = New System.Windows.Forms.Button()
        Me.ButtonTTOV = New System.Windows.Forms.Button()
        Me.Button_TMA = New System.Windows.Forms.Button()
        Me.LabPeriode = New System.Windows.Forms.Label()
        Me.TextTemps = New System.Windows.Forms.TextBox()
        Me.PictureBoxSens = New System.Windows.Forms.PictureBox()
        Me.ButtonStart = New System.Windows.Forms.Button()
        Me.TextScoreRec = New System.Windows.Forms.TextBox()
        Me.TextScoreVis = New System.Windows.Forms.TextBox()
        Me.TextMiTemps = New System.Windows.Forms.TextBox()
        Me.TextTTO = New System.Windows.Forms.TextBox()
        Me.PicturePerA = New System.Windows.Forms.PictureBox()
        Me.PicturePerB = New System.Windows.Forms.PictureBox()
        Me.JoueurSuspRec = New System.Windows.Forms.TextBox()
        Me.JoueurSuspVis = New System.Windows.Forms.TextBox()
        Me.Tps2mnRec = New System.Windows.Forms.TextBox()
        Me.Tps2mnVis = New System.Windows.Forms.TextBox()
        Me.TextBoxSup = New System.Windows.Forms.TextBox()
        Me.TableBancRec = New System.Windows.Forms.TableLayoutPanel()
        Me.TableRec = New System.Windows.Forms.TableLayoutPanel()
        Me.TableVis = New System.Windows.Forms.TableLayoutPanel()
        Me.TableBancVis = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonAnnul = New System.Windows.Forms.Button()
        Me.ButtonAvt = New System.Windows.Forms.Button()
        Me.Button2mn = New System.Windows.Forms.Button()
        Me.ButtonDi = New System.Windows.Forms.Button()
        Me.ButtonDiR = New System.Windows.Forms.Button()
        Me.ButtonBut = New System.Windows.Forms.Button()
        Me.Button7m = New System.Windows.Forms.Button()
        Me.ButtonTir = New System.Windows.Forms.Button()
        Me.ButtonArret = New System.Windows.Forms.Button()
        Me.ButtonMedical = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextEquRec
        '
        Me.TextEquRec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextEquRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEquRec.BackColor = System.Drawing.Color.LightBlue
        Me.TextEquRec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextEquRec.ContextMenuStrip = Me.ContextMenu_Equ
        Me.TextEquRec.Location = New System.Drawing.Point(97, 0)
        Me.TextEquRec.Name = "TextEquRec"
        Me.TextEquRec.Size = New System.Drawing.Size(474, 26)
        Me.TextEquRec.TabIndex = 0
        '
        'TextEquVis
        '
        Me.TextEquVis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextEquVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEquVis.BackColor = System.Drawing.Color.LightPink
        Me.TextEquVis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextEquVis.ContextMenuStrip = Me.ContextMenu_Equ
        Me.TextEquVis.Location = New System.Drawing.Point(585, 0)
        Me.TextEquVis.Name = "TextEquVis"
        Me.TextEquVis.Size = New System.Drawing.Size(473, 26)
        Me.TextEquVis.TabIndex = 1
        '
        'LabelCodeRenc
        '
        Me.LabelCodeRenc.Location = New System.Drawing.Point(1061, 4)
        Me.LabelCodeRenc.Name = "LabelCodeRenc"
        Me.LabelCodeRenc.Size = New System.Drawing.Size(109, 17)
        Me.LabelCodeRenc.TabIndex = 2
        Me.LabelCodeRenc.Text = ""
        '
        'Nb_TTOR
        '
        Me.Nb_TTOR.Visible = False
        Me.Nb_TTOR.Location = New System.Drawing.Point(2, 29)
        Me.Nb_TTOR.Name = "Nb_TTOR"
        Me.Nb_TTOR.Size = New System.Drawing.Size(18, 17)
        Me.Nb_TTOR.TabIndex = 3
        Me.Nb_TTOR.Text = "0"
        '
        'Nb_TTOV
        '
        Me.Nb_TTOV.Visible = False
        Me.Nb_TTOV.Location = New System.Drawing.Point(1146, 29)
        Me.Nb_TTOV.Name = "Nb_TTOV"
        Me.Nb_TTOV.Size = New System.Drawing.Size(18, 17)
        Me.Nb_TTOV.TabIndex = 4
        Me.Nb_TTOV.Text = "0"
        '
        'ButtonTTOR
        '
        Me.ButtonTTOR.BackColor = System.Drawing.Color.LightGreen
        Me.ButtonTTOR.UseVisualStyleBackColor = False
        Me.ButtonTTOR.Location = New System.Drawing.Point(21, 32)
        Me.ButtonTTOR.Name = "ButtonTTOR"
        Me.ButtonTTOR.Size = New System.Drawing.Size(72, 25)
        Me.ButtonTTOR.TabIndex = 5
        Me.ButtonTTOR.Text = "TM Rec"
        '
        'ButtonTTOV
        '
        Me.ButtonTTOV.BackColor = System.Drawing.Color.LightGreen
        Me.ButtonTTOV.UseVisualStyleBackColor = False
        Me.ButtonTTOV.Location = New System.Drawing.Point(1060, 32)
        Me.ButtonTTOV.Name = "ButtonTTOV"
        Me.ButtonTTOV.Size = New System.Drawing.Size(72, 25)
        Me.ButtonTTOV.TabIndex = 6
        Me.ButtonTTOV.Text = "TM Vis"
        '
        'Button_TMA
        '
        Me.Button_TMA.BackColor = System.Drawing.Color.Orange
        Me.Button_TMA.UseVisualStyleBackColor = False
        Me.Button_TMA.Location = New System.Drawing.Point(21, 60)
        Me.Button_TMA.Name = "Button_TMA"
        Me.Button_TMA.Size = New System.Drawing.Size(72, 25)
        Me.Button_TMA.TabIndex = 7
        Me.Button_TMA.Text = "TRC"
        '
        'LabPeriode
        '
        Me.LabPeriode.Location = New System.Drawing.Point(110, 39)
        Me.LabPeriode.Name = "LabPeriode"
        Me.LabPeriode.Size = New System.Drawing.Size(56, 17)
        Me.LabPeriode.TabIndex = 8
        Me.LabPeriode.Text = "Per: 1"
        '
        'TextTemps
        '
        Me.TextTemps.ReadOnly = True
        Me.TextTemps.Font = New System.Drawing.Font("Microsoft Sans Serif", 20!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextTemps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextTemps.BackColor = System.Drawing.Color.White
        Me.TextTemps.TabStop = False
        Me.TextTemps.Location = New System.Drawing.Point(176, 32)
        Me.TextTemps.Name = "TextTemps"
        Me.TextTemps.Size = New System.Drawing.Size(119, 40)
        Me.TextTemps.TabIndex = 9
        Me.TextTemps.Text = "00:00"
        '
        'PictureBoxSens
        '
        Me.PictureBoxSens.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxSens.Location = New System.Drawing.Point(318, 36)
        Me.PictureBoxSens.Name = "PictureBoxSens"
        Me.PictureBoxSens.Size = New System.Drawing.Size(30, 30)
        Me.PictureBoxSens.TabIndex = 10
        '
        'ButtonStart
        '
        Me.ButtonStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 14!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonStart.BackColor = System.Drawing.Color.Green
        Me.ButtonStart.ForeColor = System.Drawing.Color.White
        Me.ButtonStart.UseVisualStyleBackColor = False
        Me.ButtonStart.Location = New System.Drawing.Point(361, 32)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(112, 37)
        Me.ButtonStart.TabIndex = 11
        Me.ButtonStart.Text = "START"
        '
        'TextScoreRec
        '
        Me.TextScoreRec.ReadOnly = True
        Me.TextScoreRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 20!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextScoreRec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextScoreRec.BackColor = System.Drawing.Color.White
        Me.TextScoreRec.TabStop = False
        Me.TextScoreRec.Location = New System.Drawing.Point(501, 32)
        Me.TextScoreRec.Name = "TextScoreRec"
        Me.TextScoreRec.Size = New System.Drawing.Size(59, 40)
        Me.TextScoreRec.TabIndex = 12
        Me.TextScoreRec.Text = "0"
        '
        'TextScoreVis
        '
        Me.TextScoreVis.ReadOnly = True
        Me.TextScoreVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 20!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextScoreVis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextScoreVis.BackColor = System.Drawing.Color.White
        Me.TextScoreVis.TabStop = False
        Me.TextScoreVis.Location = New System.Drawing.Point(590, 32)
        Me.TextScoreVis.Name = "TextScoreVis"
        Me.TextScoreVis.Size = New System.Drawing.Size(59, 40)
        Me.TextScoreVis.TabIndex = 13
        Me.TextScoreVis.Text = "0"
        '
        'TextMiTemps
        '
        Me.TextMiTemps.ReadOnly = True
        Me.TextMiTemps.Font = New System.Drawing.Font("Microsoft Sans Serif", 20!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextMiTemps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextMiTemps.ForeColor = System.Drawing.Color.Gray
        Me.TextMiTemps.Visible = False
        Me.TextMiTemps.TabStop = False
        Me.TextMiTemps.Location = New System.Drawing.Point(693, 32)
        Me.TextMiTemps.Name = "TextMiTemps"
        Me.TextMiTemps.Size = New System.Drawing.Size(119, 40)
        Me.TextMiTemps.TabIndex = 14
        Me.TextMiTemps.Text = "00:00"
        '
        'TextTTO
        '
        Me.TextTTO.ReadOnly = True
        Me.TextTTO.Font = New System.Drawing.Font("Microsoft Sans Serif", 20!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextTTO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextTTO.Visible = False
        Me.TextTTO.TabStop = False
        Me.TextTTO.Location = New System.Drawing.Point(983, 32)
        Me.TextTTO.Name = "TextTTO"
        Me.TextTTO.Size = New System.Drawing.Size(64, 40)
        Me.TextTTO.TabIndex = 15
        Me.TextTTO.Text = "00"
        '
        'PicturePerA
        '
        Me.PicturePerA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicturePerA.Visible = False
        Me.PicturePerA.Location = New System.Drawing.Point(71, 60)
        Me.PicturePerA.Name = "PicturePerA"
        Me.PicturePerA.Size = New System.Drawing.Size(22, 22)
        Me.PicturePerA.TabIndex = 16
        '
        'PicturePerB
        '
        Me.PicturePerB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicturePerB.Visible = False
        Me.PicturePerB.Location = New System.Drawing.Point(1148, 60)
        Me.PicturePerB.Name = "PicturePerB"
        Me.PicturePerB.Size = New System.Drawing.Size(22, 22)
        Me.PicturePerB.TabIndex = 17
        '
        'JoueurSuspRec
        '
        Me.JoueurSuspRec.ReadOnly = True
        Me.JoueurSuspRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 11!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JoueurSuspRec.ForeColor = System.Drawing.Color.Red
        Me.JoueurSuspRec.Visible = False
        Me.JoueurSuspRec.TabStop = False
        Me.JoueurSuspRec.Location = New System.Drawing.Point(12, 87)
        Me.JoueurSuspRec.Name = "JoueurSuspRec"
        Me.JoueurSuspRec.Size = New System.Drawing.Size(400, 26)
        Me.JoueurSuspRec.TabIndex = 18
        '
        'JoueurSuspVis
        '
        Me.JoueurSuspVis.ReadOnly = True
        Me.JoueurSuspVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 11!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JoueurSuspVis.ForeColor = System.Drawing.Color.Red
        Me.JoueurSuspVis.Visible = False
        Me.JoueurSuspVis.TabStop = False
        Me.JoueurSuspVis.Location = New System.Drawing.Point(671, 87)
        Me.JoueurSuspVis.Name = "JoueurSuspVis"
        Me.JoueurSuspVis.Size = New System.Drawing.Size(400, 26)
        Me.JoueurSuspVis.TabIndex = 19
        '
        'Tps2mnRec
        '
        Me.Tps2mnRec.ReadOnly = True
        Me.Tps2mnRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 11!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tps2mnRec.ForeColor = System.Drawing.Color.Red
        Me.Tps2mnRec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Tps2mnRec.Visible = False
        Me.Tps2mnRec.TabStop = False
        Me.Tps2mnRec.Location = New System.Drawing.Point(493, 87)
        Me.Tps2mnRec.Name = "Tps2mnRec"
        Me.Tps2mnRec.Size = New System.Drawing.Size(66, 26)
        Me.Tps2mnRec.TabIndex = 20
        '
        'Tps2mnVis
        '
        Me.Tps2mnVis.ReadOnly = True
        Me.Tps2mnVis.Font = New System.Drawing.Font("Microsoft Sans Serif", 11!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tps2mnVis.ForeColor = System.Drawing.Color.Red
        Me.Tps2mnVis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Tps2mnVis.Visible = False
        Me.Tps2mnVis.TabStop = False
        Me.Tps2mnVis.Location = New System.Drawing.Point(590, 87)
        Me.Tps2mnVis.Name = "Tps2mnVis"
        Me.Tps2mnVis.Size = New System.Drawing.Size(66, 26)
        Me.Tps2mnVis.TabIndex = 21
        '
        'TextBoxSup
        '
        Me.TextBoxSup.ReadOnly = True
        Me.TextBoxSup.Font = New System.Drawing.Font("Microsoft Sans Serif", 11!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxSup.BackColor = System.Drawing.Color.LightSalmon
        Me.TextBoxSup.Visible = False
        Me.TextBoxSup.TabStop = False
        Me.TextBoxSup.Location = New System.Drawing.Point(355, 87)
        Me.TextBoxSup.Name = "TextBoxSup"
        Me.TextBoxSup.Size = New System.Drawing.Size(400, 26)
        Me.TextBoxSup.TabIndex = 22
        Me.TextBoxSup.Text = "Cliquer sur le joueur à qui attribuer l'action"
        '
        'TableBancRec
        '
        Me.TableBancRec.ColumnCount = 2
        Me.TableBancRec.RowCount = 8
        Me.TableBancRec.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableBancRec.BackColor = System.Drawing.Color.Gainsboro
        Me.TableBancRec.Location = New System.Drawing.Point(2, 122)
        Me.TableBancRec.Name = "TableBancRec"
        Me.TableBancRec.Size = New System.Drawing.Size(196, 283)
        Me.TableBancRec.TabIndex = 23
        Me.TableBancRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.00!))
        Me.TableBancRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.00!))
        Me.TableBancRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        '
        'TableRec
        '
        Me.TableRec.ColumnCount = 4
        Me.TableRec.RowCount = 5
        Me.TableRec.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableRec.BackColor = System.Drawing.Color.Gainsboro
        Me.TableRec.Location = New System.Drawing.Point(202, 122)
        Me.TableRec.Name = "TableRec"
        Me.TableRec.Size = New System.Drawing.Size(386, 283)
        Me.TableRec.TabIndex = 24
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00!))
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00!))
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00!))
        Me.TableRec.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        Me.TableRec.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        '
        'TableVis
        '
        Me.TableVis.ColumnCount = 4
        Me.TableVis.RowCount = 5
        Me.TableVis.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableVis.BackColor = System.Drawing.Color.Gainsboro
        Me.TableVis.Location = New System.Drawing.Point(596, 122)
        Me.TableVis.Name = "TableVis"
        Me.TableVis.Size = New System.Drawing.Size(386, 283)
        Me.TableVis.TabIndex = 25
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00!))
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00!))
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00!))
        Me.TableVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        Me.TableVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.00!))
        '
        'TableBancVis
        '
        Me.TableBancVis.ColumnCount = 2
        Me.TableBancVis.RowCount = 8
        Me.TableBancVis.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Single
        Me.TableBancVis.BackColor = System.Drawing.Color.Gainsboro
        Me.TableBancVis.Location = New System.Drawing.Point(986, 122)
        Me.TableBancVis.Name = "TableBancVis"
        Me.TableBancVis.Size = New System.Drawing.Size(196, 283)
        Me.TableBancVis.TabIndex = 26
        Me.TableBancVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.00!))
        Me.TableBancVis.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.00!))
        Me.TableBancVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        Me.TableBancVis.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.50!))
        '
        'ButtonAnnul
        '
        Me.ButtonAnnul.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAnnul.Location = New System.Drawing.Point(14, 407)
        Me.ButtonAnnul.Name = "ButtonAnnul"
        Me.ButtonAnnul.Size = New System.Drawing.Size(93, 37)
        Me.ButtonAnnul.TabIndex = 27
        Me.ButtonAnnul.Text = "Annul."
        '
        'ButtonAvt
        '
        Me.ButtonAvt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAvt.Location = New System.Drawing.Point(120, 407)
        Me.ButtonAvt.Name = "ButtonAvt"
        Me.ButtonAvt.Size = New System.Drawing.Size(93, 37)
        Me.ButtonAvt.TabIndex = 28
        Me.ButtonAvt.Text = "Avert."
        '
        'Button2mn
        '
        Me.Button2mn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2mn.Location = New System.Drawing.Point(227, 407)
        Me.Button2mn.Name = "Button2mn"
        Me.Button2mn.Size = New System.Drawing.Size(93, 37)
        Me.Button2mn.TabIndex = 29
        Me.Button2mn.Text = "2 Min"
        '
        'ButtonDi
        '
        Me.ButtonDi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDi.Location = New System.Drawing.Point(357, 407)
        Me.ButtonDi.Name = "ButtonDi"
        Me.ButtonDi.Size = New System.Drawing.Size(116, 37)
        Me.ButtonDi.TabIndex = 30
        Me.ButtonDi.Text = "Disq."
        '
        'ButtonDiR
        '
        Me.ButtonDiR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDiR.Location = New System.Drawing.Point(487, 407)
        Me.ButtonDiR.Name = "ButtonDiR"
        Me.ButtonDiR.Size = New System.Drawing.Size(116, 37)
        Me.ButtonDiR.TabIndex = 31
        Me.ButtonDiR.Text = "Disq. Rapport"
        '
        'ButtonBut
        '
        Me.ButtonBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBut.Location = New System.Drawing.Point(618, 407)
        Me.ButtonBut.Name = "ButtonBut"
        Me.ButtonBut.Size = New System.Drawing.Size(93, 37)
        Me.ButtonBut.TabIndex = 32
        Me.ButtonBut.Text = "But"
        '
        'Button7m
        '
        Me.Button7m.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7m.Location = New System.Drawing.Point(724, 407)
        Me.Button7m.Name = "Button7m"
        Me.Button7m.Size = New System.Drawing.Size(93, 37)
        Me.Button7m.TabIndex = 33
        Me.Button7m.Text = "But 7m"
        '
        'ButtonTir
        '
        Me.ButtonTir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonTir.Location = New System.Drawing.Point(831, 407)
        Me.ButtonTir.Name = "ButtonTir"
        Me.ButtonTir.Size = New System.Drawing.Size(93, 37)
        Me.ButtonTir.TabIndex = 34
        Me.ButtonTir.Text = "Tir"
        '
        'ButtonArret
        '
        Me.ButtonArret.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonArret.Location = New System.Drawing.Point(937, 407)
        Me.ButtonArret.Name = "ButtonArret"
        Me.ButtonArret.Size = New System.Drawing.Size(93, 37)
        Me.ButtonArret.TabIndex = 35
        Me.ButtonArret.Text = "Arrêt"
        '
        'ButtonMedical
        '
        Me.ButtonMedical.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMedical.Location = New System.Drawing.Point(1044, 407)
        Me.ButtonMedical.Name = "ButtonMedical"
        Me.ButtonMedical.Size = New System.Drawing.Size(93, 37)
        Me.ButtonMedical.TabIndex = 36
        Me.ButtonMedical.Text = "Commotion"
        '
        'DataGridViewActions
        '
        Me.DataGridViewActions.AllowUserToAddRows = False
        Me.DataGridViewActions.AllowUserToDeleteRows = False
        Me.DataGridViewActions.AutoGenerateColumns = False
        Me.DataGridViewActions.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewActions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewActions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StrTps_Match, Me.DesActRDataGridViewTextBoxColumn, Me.ScoreRDataGridViewTextBoxColumn, Me.ScoreVDataGridViewTextBoxColumn, Me.DesActVDataGridViewTextBoxColumn, Me.TempsReelDataGridViewTextBoxColumn, Me.TempsMatchDataGridViewTextBoxColumn, Me.TypeJoueurDataGridViewTextBoxColumn, Me.Col_CodeAction, Me.Col_ID, Me.Supp, Me.DataGridViewTextBoxColumn1})
        Me.DataGridViewActions.ContextMenuStrip = Me.ContextMenu_Action
        Me.DataGridViewActions.Location = New System.Drawing.Point(47, 444)
        Me.DataGridViewActions.MultiSelect = False
        Me.DataGridViewActions.Name = "DataGridViewActions"
        Me.DataGridViewActions.ReadOnly = True
        Me.DataGridViewActions.RowHeadersVisible = False
        Me.DataGridViewActions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewActions.Size = New System.Drawing.Size(1090, 229)
        Me.DataGridViewActions.TabIndex = 37
        Me.DataGridViewActions.TabStop = False
        '
        'StrTps_Match
        '
        Me.StrTps_Match.DataPropertyName = "Str_TpsMatch"
        Me.StrTps_Match.HeaderText = "Temps"
        Me.StrTps_Match.Name = "StrTps_Match"
        Me.StrTps_Match.ReadOnly = True
        Me.StrTps_Match.Width = 80
        '
        'DesActRDataGridViewTextBoxColumn
        '
        Me.DesActRDataGridViewTextBoxColumn.DataPropertyName = "Des_Act_R"
        Me.DesActRDataGridViewTextBoxColumn.HeaderText = "Recevant"
        Me.DesActRDataGridViewTextBoxColumn.Name = "DesActRDataGridViewTextBoxColumn"
        Me.DesActRDataGridViewTextBoxColumn.ReadOnly = True
        Me.DesActRDataGridViewTextBoxColumn.Width = 400
        '
        'ScoreRDataGridViewTextBoxColumn
        '
        Me.ScoreRDataGridViewTextBoxColumn.DataPropertyName = "ScoreR"
        Me.ScoreRDataGridViewTextBoxColumn.HeaderText = "R"
        Me.ScoreRDataGridViewTextBoxColumn.Name = "ScoreRDataGridViewTextBoxColumn"
        Me.ScoreRDataGridViewTextBoxColumn.ReadOnly = True
        Me.ScoreRDataGridViewTextBoxColumn.Width = 35
        '
        'ScoreVDataGridViewTextBoxColumn
        '
        Me.ScoreVDataGridViewTextBoxColumn.DataPropertyName = "ScoreV"
        Me.ScoreVDataGridViewTextBoxColumn.HeaderText = "V"
        Me.ScoreVDataGridViewTextBoxColumn.Name = "ScoreVDataGridViewTextBoxColumn"
        Me.ScoreVDataGridViewTextBoxColumn.ReadOnly = True
        Me.ScoreVDataGridViewTextBoxColumn.Width = 35
        '
        'DesActVDataGridViewTextBoxColumn
        '
        Me.DesActVDataGridViewTextBoxColumn.DataPropertyName = "Des_Act_V"
        Me.DesActVDataGridViewTextBoxColumn.HeaderText = "Visiteur"
        Me.DesActVDataGridViewTextBoxColumn.Name = "DesActVDataGridViewTextBoxColumn"
        Me.DesActVDataGridViewTextBoxColumn.ReadOnly = True
        Me.DesActVDataGridViewTextBoxColumn.Width = 400
        '
        'TempsReelDataGridViewTextBoxColumn
        '
        Me.TempsReelDataGridViewTextBoxColumn.DataPropertyName = "TempsReel"
        Me.TempsReelDataGridViewTextBoxColumn.HeaderText = "TempsReel"
        Me.TempsReelDataGridViewTextBoxColumn.Name = "TempsReelDataGridViewTextBoxColumn"
        Me.TempsReelDataGridViewTextBoxColumn.ReadOnly = True
        Me.TempsReelDataGridViewTextBoxColumn.Visible = False
        Me.TempsReelDataGridViewTextBoxColumn.DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
        Me.TempsReelDataGridViewTextBoxColumn.DefaultCellStyle.BackColor = System.Drawing.Color.Gainsboro
        Me.TempsReelDataGridViewTextBoxColumn.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Strikeout)
        '
        'TempsMatchDataGridViewTextBoxColumn
        '
        Me.TempsMatchDataGridViewTextBoxColumn.DataPropertyName = "TempsMatch"
        Me.TempsMatchDataGridViewTextBoxColumn.HeaderText = "TempsMatch"
        Me.TempsMatchDataGridViewTextBoxColumn.Name = "TempsMatchDataGridViewTextBoxColumn"
        Me.TempsMatchDataGridViewTextBoxColumn.ReadOnly = True
        Me.TempsMatchDataGridViewTextBoxColumn.Visible = False
        '
        'TypeJoueurDataGridViewTextBoxColumn
        '
        Me.TypeJoueurDataGridViewTextBoxColumn.DataPropertyName = "TypeJoueur"
        Me.TypeJoueurDataGridViewTextBoxColumn.HeaderText = "TypeJoueur"
        Me.TypeJoueurDataGridViewTextBoxColumn.Name = "TypeJoueurDataGridViewTextBoxColumn"
        Me.TypeJoueurDataGridViewTextBoxColumn.ReadOnly = True
        Me.TypeJoueurDataGridViewTextBoxColumn.Visible = False
        '
        'Col_CodeAction
        '
        Me.Col_CodeAction.DataPropertyName = "CodeAction"
        Me.Col_CodeAction.HeaderText = "CodeAction"
        Me.Col_CodeAction.Name = "Col_CodeAction"
        Me.Col_CodeAction.ReadOnly = True
        Me.Col_CodeAction.Visible = False
        '
        'Col_ID
        '
        Me.Col_ID.DataPropertyName = "ID"
        Me.Col_ID.HeaderText = "ID"
        Me.Col_ID.Name = "Col_ID"
        Me.Col_ID.ReadOnly = True
        Me.Col_ID.Visible = False
        '
        'Supp
        '
        Me.Supp.DataPropertyName = "Supp"
        Me.Supp.HeaderText = "Supp"
        Me.Supp.Name = "Supp"
        Me.Supp.ReadOnly = True
        Me.Supp.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Tri"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Tri"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataSetAction
        '
        Me.DataSetAction.DataSetName = "DataSetAction"
        '
        'Temps
        '
        Me.Temps.ColumnName = "TempsReel"
        Me.Temps.DataType = GetType(Date)
        '
        'TpsMatch
        '
        Me.TpsMatch.ColumnName = "TempsMatch"
        Me.TpsMatch.DataType = GetType(Integer)
        '
        'TypeJou
        '
        Me.TypeJou.ColumnName = "TypeJoueur"
        Me.TypeJou.DataType = GetType(String)
        '
        'CodeAct
        '
        Me.CodeAct.ColumnName = "CodeAction"
        Me.CodeAct.DataType = GetType(Integer)
        '
        'Score_R
        '
        Me.Score_R.ColumnName = "ScoreR"
        Me.Score_R.DataType = GetType(Integer)
        Me.Score_R.DefaultValue = 0
        '
        'Score_V
        '
        Me.Score_V.ColumnName = "ScoreV"
        Me.Score_V.DataType = GetType(Integer)
        Me.Score_V.DefaultValue = 0
        '
        'Design_Rec
        '
        Me.Design_Rec.ColumnName = "Des_Act_R"
        Me.Design_Rec.DataType = GetType(String)
        '
        'Design_V
        '
        Me.Design_V.ColumnName = "Des_Act_V"
        Me.Design_V.DataType = GetType(String)
        '
        'ID
        '
        Me.ID.ColumnName = "ID"
        Me.ID.DataType = GetType(Integer)
        Me.ID.AllowDBNull = False
        Me.ID.AutoIncrement = True
        Me.ID.AutoIncrementSeed = 1
        Me.ID.AutoIncrementStep = 1
        Me.ID.Unique = True
        '
        'Tri
        '
        Me.Tri.ColumnName = "Tri"
        Me.Tri.DataType = GetType(String)
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Str_TpsMatch"
        Me.DataColumn1.DataType = GetType(String)
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Periode"
        Me.DataColumn5.DataType = GetType(Integer)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "co"
        Me.DataColumn2.DataType = GetType(Integer)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "li"
        Me.DataColumn3.DataType = GetType(Integer)
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "Supp"
        Me.DataColumn4.DataType = GetType(Boolean)
        Me.DataColumn4.DefaultValue = False
        '
        'Actions
        '
        Me.Actions.Columns.AddRange(New System.Data.DataColumn() {Me.Temps, Me.TpsMatch, Me.TypeJou, Me.CodeAct, Me.Score_R, Me.Score_V, Me.Design_Rec, Me.Design_V, Me.ID, Me.Tri, Me.DataColumn1, Me.DataColumn5, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4})
        Me.Actions.PrimaryKey = New System.Data.DataColumn() {Me.ID}
        Me.Actions.TableName = "Actions"
        Me.DataSetAction.Tables.Add(Me.Actions)
        Me.DataGridViewActions.DataSource = Me.DataSetAction
        Me.DataGridViewActions.DataMember = "Actions"
        '
        'MenuStrip_Table
        '
        Me.MenuStrip_Table.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip_Table.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OutilsToolStripMenuItem})
        Me.MenuStrip_Table.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip_Table.Name = "MenuStrip_Table"
        Me.MenuStrip_Table.Size = New System.Drawing.Size(70, 24)
        Me.MenuStrip_Table.TabIndex = 38
        '
        'OutilsToolStripMenuItem
        '
        Me.OutilsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParametrageRencontreToolStripMenuItem, Me.RéinitialisationFeuilleToolStripMenuItem, Me.InverionEquipesToolStripMenuItem})
        Me.OutilsToolStripMenuItem.Name = "OutilsToolStripMenuItem"
        Me.OutilsToolStripMenuItem.Text = "Outils"
        '
        'ParametrageRencontreToolStripMenuItem
        '
        Me.ParametrageRencontreToolStripMenuItem.Name = "ParametrageRencontreToolStripMenuItem"
        Me.ParametrageRencontreToolStripMenuItem.Text = "Paramétrage Rencontre..."
        '
        'RéinitialisationFeuilleToolStripMenuItem
        '
        Me.RéinitialisationFeuilleToolStripMenuItem.Name = "RéinitialisationFeuilleToolStripMenuItem"
        Me.RéinitialisationFeuilleToolStripMenuItem.Text = "Réinitialisation Feuille..."
        '
        'InverionEquipesToolStripMenuItem
        '
        Me.InverionEquipesToolStripMenuItem.Name = "InverionEquipesToolStripMenuItem"
        Me.InverionEquipesToolStripMenuItem.Text = "Inversion Equipes..."
        '
        'ContextMenu_Action
        '
        Me.ContextMenu_Action.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemplacementJoueur, Me.AnnulationAction})
        Me.ContextMenu_Action.Name = "ContextMenu_Action"
        '
        'RemplacementJoueur
        '
        Me.RemplacementJoueur.Name = "RemplacementJoueur"
        Me.RemplacementJoueur.Text = "Remplacement Joueur"
        '
        'AnnulationAction
        '
        Me.AnnulationAction.Name = "AnnulationAction"
        Me.AnnulationAction.Text = "Annulation Action"
        '
        'ContextMenu_Joueur
        '
        Me.ContextMenu_Joueur.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AjouterJoueurToolStripMenuItem, Me.AjouterOfficielToolStripMenuItem})
        Me.ContextMenu_Joueur.Name = "ContextMenu_Joueur"
        '
        'AjouterJoueurToolStripMenuItem
        '
        Me.AjouterJoueurToolStripMenuItem.Name = "AjouterJoueurToolStripMenuItem"
        Me.AjouterJoueurToolStripMenuItem.Text = "Ajouter Joueur..."
        '
        'AjouterOfficielToolStripMenuItem
        '
        Me.AjouterOfficielToolStripMenuItem.Name = "AjouterOfficielToolStripMenuItem"
        Me.AjouterOfficielToolStripMenuItem.Text = "Ajouter Officiel..."
        '
        'ContextMenu_Jou_2
        '
        Me.ContextMenu_Jou_2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Jou_Gardien, Me.Menu_Jou_Ejou, Me.Menu_Jou_Sjou})
        Me.ContextMenu_Jou_2.Name = "ContextMenu_Jou_2"
        '
        'Menu_Jou_Gardien
        '
        Me.Menu_Jou_Gardien.Name = "Menu_Jou_Gardien"
        Me.Menu_Jou_Gardien.Text = "Gardien"
        '
        'Menu_Jou_Ejou
        '
        Me.Menu_Jou_Ejou.Name = "Menu_Jou_Ejou"
        Me.Menu_Jou_Ejou.Text = "Entrée Joueur"
        '
        'Menu_Jou_Sjou
        '
        Me.Menu_Jou_Sjou.Name = "Menu_Jou_Sjou"
        Me.Menu_Jou_Sjou.Text = "Sortie Joueur"
        '
        'ContextMenu_Equ
        '
        Me.ContextMenu_Equ.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Engagt1, Me.Engagt2, Me.NouvelleEquipeToolStripMenuItem})
        Me.ContextMenu_Equ.Name = "ContextMenu_Equ"
        '
        'Engagt1
        '
        Me.Engagt1.Name = "Engagt1"
        Me.Engagt1.Text = "Engagement 1ère période"
        '
        'Engagt2
        '
        Me.Engagt2.Name = "Engagt2"
        Me.Engagt2.Text = "Engagement 2ème période"
        '
        'NouvelleEquipeToolStripMenuItem
        '
        Me.NouvelleEquipeToolStripMenuItem.Name = "NouvelleEquipeToolStripMenuItem"
        Me.NouvelleEquipeToolStripMenuItem.Text = "Nouvelle équipe (tous au banc)"
        '
        'Form_FeuilleTable2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1184, 681)
        Me.Controls.Add(Me.MenuStrip_Table)
        Me.Controls.Add(Me.DataGridViewActions)
        Me.Controls.Add(Me.ButtonMedical)
        Me.Controls.Add(Me.ButtonArret)
        Me.Controls.Add(Me.ButtonTir)
        Me.Controls.Add(Me.Button7m)
        Me.Controls.Add(Me.ButtonBut)
        Me.Controls.Add(Me.ButtonDiR)
        Me.Controls.Add(Me.ButtonDi)
        Me.Controls.Add(Me.Button2mn)
        Me.Controls.Add(Me.ButtonAvt)
        Me.Controls.Add(Me.ButtonAnnul)
        Me.Controls.Add(Me.TableBancVis)
        Me.Controls.Add(Me.TableVis)
        Me.Controls.Add(Me.TableRec)
        Me.Controls.Add(Me.TableBancRec)
        Me.Controls.Add(Me.TextBoxSup)
        Me.Controls.Add(Me.Tps2mnVis)
        Me.Controls.Add(Me.Tps2mnRec)
        Me.Controls.Add(Me.JoueurSuspVis)
        Me.Controls.Add(Me.JoueurSuspRec)
        Me.Controls.Add(Me.PicturePerB)
        Me.Controls.Add(Me.PicturePerA)
        Me.Controls.Add(Me.TextTTO)
        Me.Controls.Add(Me.TextMiTemps)
        Me.Controls.Add(Me.TextScoreVis)
        Me.Controls.Add(Me.TextScoreRec)
        Me.Controls.Add(Me.ButtonStart)
        Me.Controls.Add(Me.PictureBoxSens)
        Me.Controls.Add(Me.TextTemps)
        Me.Controls.Add(Me.LabPeriode)
        Me.Controls.Add(Me.Button_TMA)
        Me.Controls.Add(Me.ButtonTTOV)
        Me.Controls.Add(Me.ButtonTTOR)
        Me.Controls.Add(Me.Nb_TTOV)
        Me.Controls.Add(Me.Nb_TTOR)
        Me.Controls.Add(Me.LabelCodeRenc)
        Me.Controls.Add(Me.TextEquVis)
        Me.Controls.Add(Me.TextEquRec)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip_Table
        Me.Name = "Form_FeuilleTable2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Feuille de Table - Temps de jeu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub



    Friend WithEvents TableRec As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableVis As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonBut As System.Windows.Forms.Button
    Friend WithEvents TextEquRec As System.Windows.Forms.Label
    Friend WithEvents TextEquVis As System.Windows.Forms.Label
    Friend WithEvents Button7m As System.Windows.Forms.Button
    Friend WithEvents ButtonTir As System.Windows.Forms.Button
    Friend WithEvents ButtonAvt As System.Windows.Forms.Button
    Friend WithEvents Button2mn As System.Windows.Forms.Button
    Friend WithEvents ButtonDi As System.Windows.Forms.Button
    Friend WithEvents ButtonTTOR As System.Windows.Forms.Button
    Friend WithEvents TextScoreRec As System.Windows.Forms.TextBox
    Friend WithEvents TextScoreVis As System.Windows.Forms.TextBox
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents TextTemps As System.Windows.Forms.TextBox
    Friend WithEvents ButtonTTOV As System.Windows.Forms.Button
    Friend WithEvents TextTTO As System.Windows.Forms.TextBox
    Friend WithEvents Tps2mnRec As System.Windows.Forms.TextBox
    Friend WithEvents Tps2mnVis As System.Windows.Forms.TextBox
    Friend WithEvents JoueurSuspRec As System.Windows.Forms.TextBox
    Friend WithEvents JoueurSuspVis As System.Windows.Forms.TextBox
    Friend WithEvents DataSetAction As System.Data.DataSet
    Friend WithEvents Actions As System.Data.DataTable
    Friend WithEvents Temps As System.Data.DataColumn
    Friend WithEvents TpsMatch As System.Data.DataColumn
    Friend WithEvents TypeJou As System.Data.DataColumn
    Friend WithEvents CodeAct As System.Data.DataColumn
    Friend WithEvents Score_R As System.Data.DataColumn
    Friend WithEvents Score_V As System.Data.DataColumn
    Friend WithEvents Design_Rec As System.Data.DataColumn
    Friend WithEvents Design_V As System.Data.DataColumn
    Friend WithEvents ButtonArret As System.Windows.Forms.Button
    Friend WithEvents ButtonAnnul As System.Windows.Forms.Button
    Friend WithEvents DataGridViewActions As DataGridView
    Friend WithEvents DataColumn1 As DataColumn
    Friend WithEvents MenuStrip_Table As MenuStrip
    Friend WithEvents OutilsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ParametrageRencontreToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LabPeriode As Label
    Friend WithEvents PictureBoxSens As PictureBox
    Friend WithEvents DataColumn2 As DataColumn
    Friend WithEvents DataColumn3 As DataColumn
    Friend WithEvents DataColumn4 As DataColumn
    Friend WithEvents LabelCodeRenc As Label
    Friend WithEvents ContextMenu_Action As ContextMenuStrip
    Friend WithEvents RemplacementJoueur As ToolStripMenuItem
    Friend WithEvents RéinitialisationFeuilleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AnnulationAction As ToolStripMenuItem
    Friend WithEvents ID As DataColumn
    Friend WithEvents Tri As DataColumn
    Friend WithEvents StrTps_Match As DataGridViewTextBoxColumn
    Friend WithEvents DesActRDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ScoreRDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ScoreVDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DesActVDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents TempsReelDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents TempsMatchDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents TypeJoueurDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents Col_CodeAction As DataGridViewTextBoxColumn
End Class
