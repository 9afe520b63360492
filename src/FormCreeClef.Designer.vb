<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCreeClef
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
        Me.ButtonAbandon = New System.Windows.Forms.Button()
        Me.ButtonSaisie = New System.Windows.Forms.Button()
        Me.LabelClub = New System.Windows.Forms.Label()
        Me.LabelLigue = New System.Windows.Forms.Label()
        Me.LabelComité = New System.Windows.Forms.Label()
        Me.Label_lic = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxPW = New System.Windows.Forms.TextBox()
        Me.TextBoxPW2 = New System.Windows.Forms.TextBox()
        Me.sel_clef = New SaisieFeuilleHand.TextSelectLic()
        Me.ComboClub = New SaisieFeuilleHand.Hst_ComboSense()
        Me.ComboLigue = New SaisieFeuilleHand.Hst_ComboSense()
        Me.ComboComite = New SaisieFeuilleHand.Hst_ComboSense()
        Me.ButtonPrintLic = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ButtonAbandon
        '
        Me.ButtonAbandon.Font = New System.Drawing.Font("Modern No. 20", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAbandon.Location = New System.Drawing.Point(335, 270)
        Me.ButtonAbandon.Name = "ButtonAbandon"
        Me.ButtonAbandon.Size = New System.Drawing.Size(134, 25)
        Me.ButtonAbandon.TabIndex = 8
        Me.ButtonAbandon.Text = "Abandon"
        Me.ButtonAbandon.UseVisualStyleBackColor = True
        '
        'ButtonSaisie
        '
        Me.ButtonSaisie.Font = New System.Drawing.Font("Modern No. 20", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSaisie.Location = New System.Drawing.Point(42, 271)
        Me.ButtonSaisie.Name = "ButtonSaisie"
        Me.ButtonSaisie.Size = New System.Drawing.Size(177, 25)
        Me.ButtonSaisie.TabIndex = 7
        Me.ButtonSaisie.Text = "Création Clef"
        Me.ButtonSaisie.UseVisualStyleBackColor = True
        '
        'LabelClub
        '
        Me.LabelClub.AutoSize = True
        Me.LabelClub.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelClub.Location = New System.Drawing.Point(56, 81)
        Me.LabelClub.Name = "LabelClub"
        Me.LabelClub.Size = New System.Drawing.Size(47, 16)
        Me.LabelClub.TabIndex = 25
        Me.LabelClub.Text = "Club :"
        '
        'LabelLigue
        '
        Me.LabelLigue.AutoSize = True
        Me.LabelLigue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLigue.Location = New System.Drawing.Point(49, 9)
        Me.LabelLigue.Name = "LabelLigue"
        Me.LabelLigue.Size = New System.Drawing.Size(54, 16)
        Me.LabelLigue.TabIndex = 26
        Me.LabelLigue.Text = "Ligue :"
        '
        'LabelComité
        '
        Me.LabelComité.AutoSize = True
        Me.LabelComité.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelComité.Location = New System.Drawing.Point(39, 41)
        Me.LabelComité.Name = "LabelComité"
        Me.LabelComité.Size = New System.Drawing.Size(64, 16)
        Me.LabelComité.TabIndex = 27
        Me.LabelComité.Text = "Comité :"
        '
        'Label_lic
        '
        Me.Label_lic.AutoSize = True
        Me.Label_lic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_lic.Location = New System.Drawing.Point(29, 136)
        Me.Label_lic.Name = "Label_lic"
        Me.Label_lic.Size = New System.Drawing.Size(74, 16)
        Me.Label_lic.TabIndex = 69
        Me.Label_lic.Text = "Licencié :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(93, 185)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 16)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Mot de Passe:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 210)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(197, 16)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Confirmation Mot de Passe:"
        '
        'TextBoxPW
        '
        Me.TextBoxPW.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxPW.Location = New System.Drawing.Point(206, 181)
        Me.TextBoxPW.Name = "TextBoxPW"
        Me.TextBoxPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPW.Size = New System.Drawing.Size(212, 20)
        Me.TextBoxPW.TabIndex = 5
        '
        'TextBoxPW2
        '
        Me.TextBoxPW2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxPW2.Location = New System.Drawing.Point(206, 210)
        Me.TextBoxPW2.Name = "TextBoxPW2"
        Me.TextBoxPW2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPW2.Size = New System.Drawing.Size(212, 20)
        Me.TextBoxPW2.TabIndex = 6
        '
        'sel_clef
        '
        Me.sel_clef.affclub = True
        Me.sel_clef.afflic = False
        Me.sel_clef.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.sel_clef.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.sel_clef.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sel_clef.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sel_clef.ForeColor = System.Drawing.Color.Blue
        Me.sel_clef.LicSelected = Nothing
        Me.sel_clef.ListeActive = True
        Me.sel_clef.Location = New System.Drawing.Point(113, 135)
        Me.sel_clef.Margin = New System.Windows.Forms.Padding(0)
        Me.sel_clef.Name = "sel_clef"
        Me.sel_clef.OffsetX = 0
        Me.sel_clef.OffsetY = 0
        Me.sel_clef.Size = New System.Drawing.Size(356, 21)
        Me.sel_clef.TabIndex = 4
        Me.sel_clef.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboClub
        '
        Me.ComboClub.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboClub.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboClub.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboClub.FormattingEnabled = True
        Me.ComboClub.HstIntelliSense = True
        Me.ComboClub.ListeItem = New String(-1) {}
        Me.ComboClub.Location = New System.Drawing.Point(109, 81)
        Me.ComboClub.Name = "ComboClub"
        Me.ComboClub.Size = New System.Drawing.Size(360, 21)
        Me.ComboClub.TabIndex = 3
        Me.ComboClub.Text = "Choisir..."
        '
        'ComboLigue
        '
        Me.ComboLigue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboLigue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboLigue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboLigue.FormattingEnabled = True
        Me.ComboLigue.HstIntelliSense = True
        Me.ComboLigue.ListeItem = New String(-1) {}
        Me.ComboLigue.Location = New System.Drawing.Point(109, 4)
        Me.ComboLigue.Name = "ComboLigue"
        Me.ComboLigue.Size = New System.Drawing.Size(360, 21)
        Me.ComboLigue.TabIndex = 1
        Me.ComboLigue.Text = "Choisir..."
        '
        'ComboComite
        '
        Me.ComboComite.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboComite.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboComite.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboComite.FormattingEnabled = True
        Me.ComboComite.HstIntelliSense = True
        Me.ComboComite.ListeItem = New String(-1) {}
        Me.ComboComite.Location = New System.Drawing.Point(109, 40)
        Me.ComboComite.Name = "ComboComite"
        Me.ComboComite.Size = New System.Drawing.Size(360, 21)
        Me.ComboComite.TabIndex = 2
        Me.ComboComite.Text = "Choisir..."
        '
        'ButtonPrintLic
        '
        Me.ButtonPrintLic.Font = New System.Drawing.Font("Modern No. 20", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPrintLic.Location = New System.Drawing.Point(42, 312)
        Me.ButtonPrintLic.Name = "ButtonPrintLic"
        Me.ButtonPrintLic.Size = New System.Drawing.Size(177, 25)
        Me.ButtonPrintLic.TabIndex = 72
        Me.ButtonPrintLic.Text = "Impression Licence"
        Me.ButtonPrintLic.UseVisualStyleBackColor = True
        Me.ButtonPrintLic.Visible = False
        '
        'FormCreeClef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(601, 380)
        Me.Controls.Add(Me.ButtonPrintLic)
        Me.Controls.Add(Me.TextBoxPW2)
        Me.Controls.Add(Me.TextBoxPW)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label_lic)
        Me.Controls.Add(Me.LabelComité)
        Me.Controls.Add(Me.sel_clef)
        Me.Controls.Add(Me.LabelLigue)
        Me.Controls.Add(Me.LabelClub)
        Me.Controls.Add(Me.ButtonAbandon)
        Me.Controls.Add(Me.ComboClub)
        Me.Controls.Add(Me.ButtonSaisie)
        Me.Controls.Add(Me.ComboLigue)
        Me.Controls.Add(Me.ComboComite)
        Me.Name = "FormCreeClef"
        Me.Text = "Sélection Club"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonAbandon As System.Windows.Forms.Button
    Friend WithEvents ButtonSaisie As System.Windows.Forms.Button
    Friend WithEvents LabelClub As System.Windows.Forms.Label
    Friend WithEvents LabelLigue As System.Windows.Forms.Label
    Friend WithEvents LabelComité As System.Windows.Forms.Label
    Friend WithEvents ComboComite As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents ComboLigue As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents ComboClub As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents sel_clef As SaisieFeuilleHand.TextSelectLic
    Friend WithEvents Label_lic As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPW As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPW2 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonPrintLic As System.Windows.Forms.Button
End Class
