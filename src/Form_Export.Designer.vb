<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Export
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Export))
        Me.DataGridView_Feuilles = New System.Windows.Forms.DataGridView()
        Me.CodeConc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodeChamp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateRencontre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.desRencontre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateEnvoi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Observation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButonExport = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CON_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CON_DATE_RENC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CON_HEURE_RENC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FEM_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Equ_Rec = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Equ_Vis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Num_Jour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ALLER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GRE_INDIC_INV_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GRE_INDIC_INV_R = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NbJours = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_Quit = New System.Windows.Forms.Button()
        Me.ButtonEdit = New System.Windows.Forms.Button()
        Me.ButtonEnvoi = New System.Windows.Forms.Button()
        Me.OpenFileDialog_RepFeuille = New System.Windows.Forms.OpenFileDialog()
        CType(Me.DataGridView_Feuilles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView_Feuilles
        '
        Me.DataGridView_Feuilles.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Feuilles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView_Feuilles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Feuilles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodeConc, Me.CodeChamp, Me.DateRencontre, Me.desRencontre, Me.DateEnvoi, Me.Observation, Me.ButonExport, Me.CON_ID, Me.CON_DATE_RENC, Me.CON_HEURE_RENC, Me.FEM_ID, Me.Equ_Rec, Me.Equ_Vis, Me.Num_Jour, Me.ALLER, Me.GRE_INDIC_INV_A, Me.GRE_INDIC_INV_R, Me.NbJours})
        Me.DataGridView_Feuilles.Location = New System.Drawing.Point(0, 47)
        Me.DataGridView_Feuilles.Name = "DataGridView_Feuilles"
        Me.DataGridView_Feuilles.Size = New System.Drawing.Size(1004, 498)
        Me.DataGridView_Feuilles.TabIndex = 0
        '
        'CodeConc
        '
        Me.CodeConc.DataPropertyName = "CON_CODE_RENC"
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeConc.DefaultCellStyle = DataGridViewCellStyle4
        Me.CodeConc.HeaderText = "Code Rencontre"
        Me.CodeConc.Name = "CodeConc"
        Me.CodeConc.ReadOnly = True
        Me.CodeConc.Width = 80
        '
        'CodeChamp
        '
        Me.CodeChamp.DataPropertyName = "GRP_NOM"
        Me.CodeChamp.HeaderText = "Code Champ"
        Me.CodeChamp.Name = "CodeChamp"
        Me.CodeChamp.ReadOnly = True
        Me.CodeChamp.Width = 150
        '
        'DateRencontre
        '
        Me.DateRencontre.DataPropertyName = "DateHeure"
        Me.DateRencontre.HeaderText = "Date Rencontre"
        Me.DateRencontre.Name = "DateRencontre"
        Me.DateRencontre.ReadOnly = True
        '
        'desRencontre
        '
        Me.desRencontre.DataPropertyName = "DesRenc"
        Me.desRencontre.HeaderText = "Rencontre"
        Me.desRencontre.Name = "desRencontre"
        Me.desRencontre.ReadOnly = True
        Me.desRencontre.Width = 300
        '
        'DateEnvoi
        '
        Me.DateEnvoi.DataPropertyName = "DateEnvoi"
        Me.DateEnvoi.HeaderText = "DateEnvoi"
        Me.DateEnvoi.Name = "DateEnvoi"
        Me.DateEnvoi.ReadOnly = True
        '
        'Observation
        '
        Me.Observation.DataPropertyName = "Observation"
        Me.Observation.HeaderText = "Observation"
        Me.Observation.Name = "Observation"
        Me.Observation.ReadOnly = True
        Me.Observation.Width = 120
        '
        'ButonExport
        '
        Me.ButonExport.DataPropertyName = "FichFDME"
        Me.ButonExport.HeaderText = "Export"
        Me.ButonExport.Name = "ButonExport"
        Me.ButonExport.Width = 90
        '
        'CON_ID
        '
        Me.CON_ID.DataPropertyName = "CON_ID"
        Me.CON_ID.HeaderText = "CON_ID"
        Me.CON_ID.Name = "CON_ID"
        Me.CON_ID.ReadOnly = True
        Me.CON_ID.Visible = False
        '
        'CON_DATE_RENC
        '
        Me.CON_DATE_RENC.DataPropertyName = "CON_DATE_RENC"
        Me.CON_DATE_RENC.HeaderText = "CON_DATE_RENC"
        Me.CON_DATE_RENC.Name = "CON_DATE_RENC"
        Me.CON_DATE_RENC.Visible = False
        '
        'CON_HEURE_RENC
        '
        Me.CON_HEURE_RENC.DataPropertyName = "CON_HEURE_RENC"
        Me.CON_HEURE_RENC.HeaderText = "CON_HEURE_RENC"
        Me.CON_HEURE_RENC.Name = "CON_HEURE_RENC"
        Me.CON_HEURE_RENC.Visible = False
        '
        'FEM_ID
        '
        Me.FEM_ID.DataPropertyName = "FEM_ID"
        Me.FEM_ID.HeaderText = "FEM_ID"
        Me.FEM_ID.Name = "FEM_ID"
        Me.FEM_ID.Visible = False
        '
        'Equ_Rec
        '
        Me.Equ_Rec.DataPropertyName = "Equ_rec"
        Me.Equ_Rec.HeaderText = "Equ_Rec"
        Me.Equ_Rec.Name = "Equ_Rec"
        Me.Equ_Rec.Visible = False
        '
        'Equ_Vis
        '
        Me.Equ_Vis.DataPropertyName = "Equ_vis"
        Me.Equ_Vis.HeaderText = "Equ_Vis"
        Me.Equ_Vis.Name = "Equ_Vis"
        Me.Equ_Vis.Visible = False
        '
        'Num_Jour
        '
        Me.Num_Jour.DataPropertyName = "JSP_NUM_JOUR"
        Me.Num_Jour.HeaderText = "Num_Jour"
        Me.Num_Jour.Name = "Num_Jour"
        Me.Num_Jour.Visible = False
        '
        'ALLER
        '
        Me.ALLER.DataPropertyName = "ALLER"
        Me.ALLER.HeaderText = "ALLER"
        Me.ALLER.Name = "ALLER"
        Me.ALLER.Visible = False
        '
        'GRE_INDIC_INV_A
        '
        Me.GRE_INDIC_INV_A.DataPropertyName = "GRE_INDIC_INV_A"
        Me.GRE_INDIC_INV_A.HeaderText = "GRE_INDIC_INV_A"
        Me.GRE_INDIC_INV_A.Name = "GRE_INDIC_INV_A"
        Me.GRE_INDIC_INV_A.Visible = False
        '
        'GRE_INDIC_INV_R
        '
        Me.GRE_INDIC_INV_R.DataPropertyName = "GRE_INDIC_INV_R"
        Me.GRE_INDIC_INV_R.HeaderText = "GRE_INDIC_INV_R"
        Me.GRE_INDIC_INV_R.Name = "GRE_INDIC_INV_R"
        Me.GRE_INDIC_INV_R.Visible = False
        '
        'NbJours
        '
        Me.NbJours.DataPropertyName = "NbJours"
        Me.NbJours.HeaderText = "NbJours"
        Me.NbJours.Name = "NbJours"
        Me.NbJours.ReadOnly = True
        Me.NbJours.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(394, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Exportation des feuilles de match vers selrivan"
        '
        'Button_Quit
        '
        Me.Button_Quit.Location = New System.Drawing.Point(819, 4)
        Me.Button_Quit.Name = "Button_Quit"
        Me.Button_Quit.Size = New System.Drawing.Size(173, 32)
        Me.Button_Quit.TabIndex = 3
        Me.Button_Quit.Text = "RETOUR"
        Me.Button_Quit.UseVisualStyleBackColor = True
        Me.Button_Quit.Visible = False
        '
        'ButtonEdit
        '
        Me.ButtonEdit.BackColor = System.Drawing.Color.Blue
        Me.ButtonEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonEdit.ForeColor = System.Drawing.Color.Yellow
        Me.ButtonEdit.Location = New System.Drawing.Point(631, 4)
        Me.ButtonEdit.Name = "ButtonEdit"
        Me.ButtonEdit.Size = New System.Drawing.Size(173, 32)
        Me.ButtonEdit.TabIndex = 4
        Me.ButtonEdit.Text = "Accès Répertoire Feuille"
        Me.ButtonEdit.UseVisualStyleBackColor = False
        Me.ButtonEdit.Visible = False
        '
        'ButtonEnvoi
        '
        Me.ButtonEnvoi.Location = New System.Drawing.Point(425, 4)
        Me.ButtonEnvoi.Name = "ButtonEnvoi"
        Me.ButtonEnvoi.Size = New System.Drawing.Size(173, 32)
        Me.ButtonEnvoi.TabIndex = 5
        Me.ButtonEnvoi.Text = "EXPORT SELRIVAN"
        Me.ButtonEnvoi.UseVisualStyleBackColor = True
        Me.ButtonEnvoi.Visible = False
        '
        'OpenFileDialog_RepFeuille
        '
        Me.OpenFileDialog_RepFeuille.FileName = "*.fdme"
        Me.OpenFileDialog_RepFeuille.Filter = "Fichiers Feuille|*.fdme|Fichiers Sauve Feuille|*.sve"
        '
        'Form_Export
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1004, 542)
        Me.Controls.Add(Me.ButtonEnvoi)
        Me.Controls.Add(Me.ButtonEdit)
        Me.Controls.Add(Me.Button_Quit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView_Feuilles)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_Export"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Exportation Feuilles vers Selrivan"
        CType(Me.DataGridView_Feuilles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView_Feuilles As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents ButtonEdit As System.Windows.Forms.Button
    Friend WithEvents ButtonEnvoi As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog_RepFeuille As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CodeConc As DataGridViewTextBoxColumn
    Friend WithEvents CodeChamp As DataGridViewTextBoxColumn
    Friend WithEvents DateRencontre As DataGridViewTextBoxColumn
    Friend WithEvents desRencontre As DataGridViewTextBoxColumn
    Friend WithEvents DateEnvoi As DataGridViewTextBoxColumn
    Friend WithEvents Observation As DataGridViewTextBoxColumn
    Friend WithEvents ButonExport As DataGridViewButtonColumn
    Friend WithEvents CON_ID As DataGridViewTextBoxColumn
    Friend WithEvents CON_DATE_RENC As DataGridViewTextBoxColumn
    Friend WithEvents CON_HEURE_RENC As DataGridViewTextBoxColumn
    Friend WithEvents FEM_ID As DataGridViewTextBoxColumn
    Friend WithEvents Equ_Rec As DataGridViewTextBoxColumn
    Friend WithEvents Equ_Vis As DataGridViewTextBoxColumn
    Friend WithEvents Num_Jour As DataGridViewTextBoxColumn
    Friend WithEvents ALLER As DataGridViewTextBoxColumn
    Friend WithEvents GRE_INDIC_INV_A As DataGridViewTextBoxColumn
    Friend WithEvents GRE_INDIC_INV_R As DataGridViewTextBoxColumn
    Friend WithEvents NbJours As DataGridViewTextBoxColumn
End Class
