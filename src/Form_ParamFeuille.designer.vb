<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_ParamFeuille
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
        Me.TextCodeSelrivan = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lab_NbPer = New System.Windows.Forms.Label()
        Me.TextBoxNbPer = New System.Windows.Forms.TextBox()
        Me.TextBoxDureePer = New System.Windows.Forms.TextBox()
        Me.LabelDuree = New System.Windows.Forms.Label()
        Me.LabelChrono = New System.Windows.Forms.Label()
        Me.PictureBoxChrono = New System.Windows.Forms.PictureBox()
        Me.TextBoxDureeExclusion = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelDurTTO = New System.Windows.Forms.Label()
        Me.TextBoxDureeTTO = New System.Windows.Forms.TextBox()
        Me.TextBoxNbTTO = New System.Windows.Forms.TextBox()
        Me.LabelNbTTO = New System.Windows.Forms.Label()
        Me.TextBoxNbTTO1 = New System.Windows.Forms.TextBox()
        Me.LabelTTO1 = New System.Windows.Forms.Label()
        Me.TextBoxNbTTO2 = New System.Windows.Forms.TextBox()
        Me.LabelTTO2 = New System.Windows.Forms.Label()
        Me.TextBoxNbTTO4 = New System.Windows.Forms.TextBox()
        Me.LabelTTO4 = New System.Windows.Forms.Label()
        Me.TextBoxNbTTO3 = New System.Windows.Forms.TextBox()
        Me.LabelTTO3 = New System.Windows.Forms.Label()
        Me.TextBoxNbTTO6 = New System.Windows.Forms.TextBox()
        Me.LabelTTO6 = New System.Windows.Forms.Label()
        Me.TextBoxNbTTO5 = New System.Windows.Forms.TextBox()
        Me.LabelTTO5 = New System.Windows.Forms.Label()
        Me.ButtonSauve = New System.Windows.Forms.Button()
        Me.ButtonAbandon = New System.Windows.Forms.Button()
        CType(Me.PictureBoxChrono, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextCodeSelrivan
        '
        Me.TextCodeSelrivan.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextCodeSelrivan.Enabled = False
        Me.TextCodeSelrivan.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextCodeSelrivan.Location = New System.Drawing.Point(166, 2)
        Me.TextCodeSelrivan.Name = "TextCodeSelrivan"
        Me.TextCodeSelrivan.ReadOnly = True
        Me.TextCodeSelrivan.Size = New System.Drawing.Size(624, 29)
        Me.TextCodeSelrivan.TabIndex = 4
        Me.TextCodeSelrivan.Text = "CodeSelrivan"
        Me.TextCodeSelrivan.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(40, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Championnat:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lab_NbPer
        '
        Me.Lab_NbPer.AutoSize = True
        Me.Lab_NbPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_NbPer.Location = New System.Drawing.Point(134, 49)
        Me.Lab_NbPer.Name = "Lab_NbPer"
        Me.Lab_NbPer.Size = New System.Drawing.Size(127, 20)
        Me.Lab_NbPer.TabIndex = 6
        Me.Lab_NbPer.Text = "Nbre Périodes:"
        Me.Lab_NbPer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxNbPer
        '
        Me.TextBoxNbPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxNbPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNbPer.Location = New System.Drawing.Point(286, 43)
        Me.TextBoxNbPer.Name = "TextBoxNbPer"
        Me.TextBoxNbPer.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxNbPer.TabIndex = 7
        Me.TextBoxNbPer.Text = "2"
        Me.TextBoxNbPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxDureePer
        '
        Me.TextBoxDureePer.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxDureePer.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxDureePer.Location = New System.Drawing.Point(516, 43)
        Me.TextBoxDureePer.Name = "TextBoxDureePer"
        Me.TextBoxDureePer.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxDureePer.TabIndex = 9
        Me.TextBoxDureePer.Text = "30"
        Me.TextBoxDureePer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelDuree
        '
        Me.LabelDuree.AutoSize = True
        Me.LabelDuree.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDuree.Location = New System.Drawing.Point(406, 49)
        Me.LabelDuree.Name = "LabelDuree"
        Me.LabelDuree.Size = New System.Drawing.Size(104, 20)
        Me.LabelDuree.TabIndex = 8
        Me.LabelDuree.Text = "Durée (mn):"
        Me.LabelDuree.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelChrono
        '
        Me.LabelChrono.AutoSize = True
        Me.LabelChrono.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelChrono.Location = New System.Drawing.Point(583, 49)
        Me.LabelChrono.Name = "LabelChrono"
        Me.LabelChrono.Size = New System.Drawing.Size(113, 20)
        Me.LabelChrono.TabIndex = 10
        Me.LabelChrono.Text = "Chronomètre"
        Me.LabelChrono.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBoxChrono
        '
        Me.PictureBoxChrono.Image = Global.SaisieFeuilleHand.My.Resources.Resources.flecheUp
        Me.PictureBoxChrono.Location = New System.Drawing.Point(702, 43)
        Me.PictureBoxChrono.Name = "PictureBoxChrono"
        Me.PictureBoxChrono.Size = New System.Drawing.Size(30, 30)
        Me.PictureBoxChrono.TabIndex = 36
        Me.PictureBoxChrono.TabStop = False
        '
        'TextBoxDureeExclusion
        '
        Me.TextBoxDureeExclusion.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxDureeExclusion.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxDureeExclusion.Location = New System.Drawing.Point(286, 85)
        Me.TextBoxDureeExclusion.Name = "TextBoxDureeExclusion"
        Me.TextBoxDureeExclusion.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxDureeExclusion.TabIndex = 38
        Me.TextBoxDureeExclusion.Text = "120"
        Me.TextBoxDureeExclusion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(93, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 20)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Durée exclusion (s):"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelDurTTO
        '
        Me.LabelDurTTO.AutoSize = True
        Me.LabelDurTTO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDurTTO.Location = New System.Drawing.Point(359, 138)
        Me.LabelDurTTO.Name = "LabelDurTTO"
        Me.LabelDurTTO.Size = New System.Drawing.Size(237, 20)
        Me.LabelDurTTO.TabIndex = 39
        Me.LabelDurTTO.Text = "Durée Temps Mort d'Equipe:"
        Me.LabelDurTTO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxDureeTTO
        '
        Me.TextBoxDureeTTO.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxDureeTTO.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxDureeTTO.Location = New System.Drawing.Point(613, 132)
        Me.TextBoxDureeTTO.Name = "TextBoxDureeTTO"
        Me.TextBoxDureeTTO.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxDureeTTO.TabIndex = 40
        Me.TextBoxDureeTTO.Text = "60"
        Me.TextBoxDureeTTO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBoxNbTTO
        '
        Me.TextBoxNbTTO.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxNbTTO.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNbTTO.Location = New System.Drawing.Point(285, 132)
        Me.TextBoxNbTTO.Name = "TextBoxNbTTO"
        Me.TextBoxNbTTO.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxNbTTO.TabIndex = 42
        Me.TextBoxNbTTO.Text = "3"
        Me.TextBoxNbTTO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelNbTTO
        '
        Me.LabelNbTTO.AutoSize = True
        Me.LabelNbTTO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNbTTO.Location = New System.Drawing.Point(8, 138)
        Me.LabelNbTTO.Name = "LabelNbTTO"
        Me.LabelNbTTO.Size = New System.Drawing.Size(253, 20)
        Me.LabelNbTTO.TabIndex = 41
        Me.LabelNbTTO.Text = "Nombre Temps Mort d'équipe :"
        Me.LabelNbTTO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxNbTTO1
        '
        Me.TextBoxNbTTO1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxNbTTO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNbTTO1.Location = New System.Drawing.Point(286, 174)
        Me.TextBoxNbTTO1.Name = "TextBoxNbTTO1"
        Me.TextBoxNbTTO1.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxNbTTO1.TabIndex = 44
        Me.TextBoxNbTTO1.Text = "2"
        Me.TextBoxNbTTO1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelTTO1
        '
        Me.LabelTTO1.AutoSize = True
        Me.LabelTTO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTTO1.Location = New System.Drawing.Point(98, 180)
        Me.LabelTTO1.Name = "LabelTTO1"
        Me.LabelTTO1.Size = New System.Drawing.Size(166, 20)
        Me.LabelTTO1.TabIndex = 43
        Me.LabelTTO1.Text = "Nb Max TME Per 1 :"
        Me.LabelTTO1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxNbTTO2
        '
        Me.TextBoxNbTTO2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxNbTTO2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNbTTO2.Location = New System.Drawing.Point(613, 174)
        Me.TextBoxNbTTO2.Name = "TextBoxNbTTO2"
        Me.TextBoxNbTTO2.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxNbTTO2.TabIndex = 46
        Me.TextBoxNbTTO2.Text = "2"
        Me.TextBoxNbTTO2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelTTO2
        '
        Me.LabelTTO2.AutoSize = True
        Me.LabelTTO2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTTO2.Location = New System.Drawing.Point(433, 180)
        Me.LabelTTO2.Name = "LabelTTO2"
        Me.LabelTTO2.Size = New System.Drawing.Size(166, 20)
        Me.LabelTTO2.TabIndex = 45
        Me.LabelTTO2.Text = "Nb Max TME Per 2 :"
        Me.LabelTTO2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxNbTTO4
        '
        Me.TextBoxNbTTO4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxNbTTO4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNbTTO4.Location = New System.Drawing.Point(613, 210)
        Me.TextBoxNbTTO4.Name = "TextBoxNbTTO4"
        Me.TextBoxNbTTO4.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxNbTTO4.TabIndex = 50
        Me.TextBoxNbTTO4.Text = "1"
        Me.TextBoxNbTTO4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxNbTTO4.Visible = False
        '
        'LabelTTO4
        '
        Me.LabelTTO4.AutoSize = True
        Me.LabelTTO4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTTO4.Location = New System.Drawing.Point(433, 216)
        Me.LabelTTO4.Name = "LabelTTO4"
        Me.LabelTTO4.Size = New System.Drawing.Size(166, 20)
        Me.LabelTTO4.TabIndex = 49
        Me.LabelTTO4.Text = "Nb Max TME Per 4 :"
        Me.LabelTTO4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelTTO4.Visible = False
        '
        'TextBoxNbTTO3
        '
        Me.TextBoxNbTTO3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxNbTTO3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNbTTO3.Location = New System.Drawing.Point(286, 210)
        Me.TextBoxNbTTO3.Name = "TextBoxNbTTO3"
        Me.TextBoxNbTTO3.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxNbTTO3.TabIndex = 48
        Me.TextBoxNbTTO3.Text = "1"
        Me.TextBoxNbTTO3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxNbTTO3.Visible = False
        '
        'LabelTTO3
        '
        Me.LabelTTO3.AutoSize = True
        Me.LabelTTO3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTTO3.Location = New System.Drawing.Point(98, 216)
        Me.LabelTTO3.Name = "LabelTTO3"
        Me.LabelTTO3.Size = New System.Drawing.Size(166, 20)
        Me.LabelTTO3.TabIndex = 47
        Me.LabelTTO3.Text = "Nb Max TME Per 3 :"
        Me.LabelTTO3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelTTO3.Visible = False
        '
        'TextBoxNbTTO6
        '
        Me.TextBoxNbTTO6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxNbTTO6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNbTTO6.Location = New System.Drawing.Point(613, 246)
        Me.TextBoxNbTTO6.Name = "TextBoxNbTTO6"
        Me.TextBoxNbTTO6.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxNbTTO6.TabIndex = 54
        Me.TextBoxNbTTO6.Text = "1"
        Me.TextBoxNbTTO6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxNbTTO6.Visible = False
        '
        'LabelTTO6
        '
        Me.LabelTTO6.AutoSize = True
        Me.LabelTTO6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTTO6.Location = New System.Drawing.Point(433, 252)
        Me.LabelTTO6.Name = "LabelTTO6"
        Me.LabelTTO6.Size = New System.Drawing.Size(166, 20)
        Me.LabelTTO6.TabIndex = 53
        Me.LabelTTO6.Text = "Nb Max TME Per 6 :"
        Me.LabelTTO6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelTTO6.Visible = False
        '
        'TextBoxNbTTO5
        '
        Me.TextBoxNbTTO5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxNbTTO5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNbTTO5.Location = New System.Drawing.Point(286, 246)
        Me.TextBoxNbTTO5.Name = "TextBoxNbTTO5"
        Me.TextBoxNbTTO5.Size = New System.Drawing.Size(42, 29)
        Me.TextBoxNbTTO5.TabIndex = 52
        Me.TextBoxNbTTO5.Text = "1"
        Me.TextBoxNbTTO5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxNbTTO5.Visible = False
        '
        'LabelTTO5
        '
        Me.LabelTTO5.AutoSize = True
        Me.LabelTTO5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTTO5.Location = New System.Drawing.Point(98, 252)
        Me.LabelTTO5.Name = "LabelTTO5"
        Me.LabelTTO5.Size = New System.Drawing.Size(166, 20)
        Me.LabelTTO5.TabIndex = 51
        Me.LabelTTO5.Text = "Nb Max TME Per 5 :"
        Me.LabelTTO5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelTTO5.Visible = False
        '
        'ButtonSauve
        '
        Me.ButtonSauve.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSauve.Location = New System.Drawing.Point(139, 310)
        Me.ButtonSauve.Name = "ButtonSauve"
        Me.ButtonSauve.Size = New System.Drawing.Size(149, 32)
        Me.ButtonSauve.TabIndex = 55
        Me.ButtonSauve.Text = "Sauvegarde"
        Me.ButtonSauve.UseVisualStyleBackColor = True
        '
        'ButtonAbandon
        '
        Me.ButtonAbandon.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAbandon.Location = New System.Drawing.Point(447, 310)
        Me.ButtonAbandon.Name = "ButtonAbandon"
        Me.ButtonAbandon.Size = New System.Drawing.Size(149, 32)
        Me.ButtonAbandon.TabIndex = 56
        Me.ButtonAbandon.Text = "Abandon"
        Me.ButtonAbandon.UseVisualStyleBackColor = True
        '
        'Form_ParamFeuille
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(795, 438)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonAbandon)
        Me.Controls.Add(Me.ButtonSauve)
        Me.Controls.Add(Me.TextBoxNbTTO6)
        Me.Controls.Add(Me.LabelTTO6)
        Me.Controls.Add(Me.TextBoxNbTTO5)
        Me.Controls.Add(Me.LabelTTO5)
        Me.Controls.Add(Me.TextBoxNbTTO4)
        Me.Controls.Add(Me.LabelTTO4)
        Me.Controls.Add(Me.TextBoxNbTTO3)
        Me.Controls.Add(Me.LabelTTO3)
        Me.Controls.Add(Me.TextBoxNbTTO2)
        Me.Controls.Add(Me.LabelTTO2)
        Me.Controls.Add(Me.TextBoxNbTTO1)
        Me.Controls.Add(Me.LabelTTO1)
        Me.Controls.Add(Me.TextBoxNbTTO)
        Me.Controls.Add(Me.LabelNbTTO)
        Me.Controls.Add(Me.TextBoxDureeTTO)
        Me.Controls.Add(Me.LabelDurTTO)
        Me.Controls.Add(Me.TextBoxDureeExclusion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBoxChrono)
        Me.Controls.Add(Me.LabelChrono)
        Me.Controls.Add(Me.TextBoxDureePer)
        Me.Controls.Add(Me.LabelDuree)
        Me.Controls.Add(Me.TextBoxNbPer)
        Me.Controls.Add(Me.Lab_NbPer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextCodeSelrivan)
        Me.Name = "Form_ParamFeuille"
        Me.Text = "Parametrage Feuille de Table"
        CType(Me.PictureBoxChrono, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextCodeSelrivan As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Lab_NbPer As System.Windows.Forms.Label
    Friend WithEvents TextBoxNbPer As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDureePer As System.Windows.Forms.TextBox
    Friend WithEvents LabelDuree As System.Windows.Forms.Label
    Friend WithEvents LabelChrono As System.Windows.Forms.Label
    Friend WithEvents PictureBoxChrono As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxDureeExclusion As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelDurTTO As System.Windows.Forms.Label
    Friend WithEvents TextBoxDureeTTO As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNbTTO As System.Windows.Forms.TextBox
    Friend WithEvents LabelNbTTO As System.Windows.Forms.Label
    Friend WithEvents TextBoxNbTTO1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTTO1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNbTTO2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTTO2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNbTTO4 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTTO4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNbTTO3 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTTO3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNbTTO6 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTTO6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNbTTO5 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTTO5 As System.Windows.Forms.Label
    Friend WithEvents ButtonSauve As System.Windows.Forms.Button
    Friend WithEvents ButtonAbandon As System.Windows.Forms.Button
End Class
