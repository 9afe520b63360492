<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_SelStructSimule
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
        Me.ComboClub = New SaisieFeuilleHand.Hst_ComboSense()
        Me.ComboLigue = New SaisieFeuilleHand.Hst_ComboSense()
        Me.ComboComite = New SaisieFeuilleHand.Hst_ComboSense()
        Me.LabelComité = New System.Windows.Forms.Label()
        Me.LabelLigue = New System.Windows.Forms.Label()
        Me.LabelClub = New System.Windows.Forms.Label()
        Me.ButtonAbandon = New System.Windows.Forms.Button()
        Me.ButtonSaisie = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ComboClub
        '
        Me.ComboClub.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboClub.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboClub.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboClub.FormattingEnabled = True
        Me.ComboClub.HstIntelliSense = True
        Me.ComboClub.ListeItem = New String(-1) {}
        Me.ComboClub.Location = New System.Drawing.Point(96, 87)
        Me.ComboClub.Name = "ComboClub"
        Me.ComboClub.Size = New System.Drawing.Size(360, 21)
        Me.ComboClub.TabIndex = 30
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
        Me.ComboLigue.Location = New System.Drawing.Point(95, 29)
        Me.ComboLigue.Name = "ComboLigue"
        Me.ComboLigue.Size = New System.Drawing.Size(360, 21)
        Me.ComboLigue.TabIndex = 29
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
        Me.ComboComite.Location = New System.Drawing.Point(95, 59)
        Me.ComboComite.Name = "ComboComite"
        Me.ComboComite.Size = New System.Drawing.Size(360, 21)
        Me.ComboComite.TabIndex = 28
        Me.ComboComite.Text = "Choisir..."
        '
        'LabelComité
        '
        Me.LabelComité.AutoSize = True
        Me.LabelComité.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelComité.Location = New System.Drawing.Point(32, 60)
        Me.LabelComité.Name = "LabelComité"
        Me.LabelComité.Size = New System.Drawing.Size(64, 16)
        Me.LabelComité.TabIndex = 27
        Me.LabelComité.Text = "Comité :"
        '
        'LabelLigue
        '
        Me.LabelLigue.AutoSize = True
        Me.LabelLigue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLigue.Location = New System.Drawing.Point(42, 34)
        Me.LabelLigue.Name = "LabelLigue"
        Me.LabelLigue.Size = New System.Drawing.Size(54, 16)
        Me.LabelLigue.TabIndex = 26
        Me.LabelLigue.Text = "Ligue :"
        '
        'LabelClub
        '
        Me.LabelClub.AutoSize = True
        Me.LabelClub.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelClub.Location = New System.Drawing.Point(49, 87)
        Me.LabelClub.Name = "LabelClub"
        Me.LabelClub.Size = New System.Drawing.Size(47, 16)
        Me.LabelClub.TabIndex = 25
        Me.LabelClub.Text = "Club :"
        '
        'ButtonAbandon
        '
        Me.ButtonAbandon.Font = New System.Drawing.Font("Modern No. 20", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAbandon.Location = New System.Drawing.Point(348, 142)
        Me.ButtonAbandon.Name = "ButtonAbandon"
        Me.ButtonAbandon.Size = New System.Drawing.Size(134, 25)
        Me.ButtonAbandon.TabIndex = 32
        Me.ButtonAbandon.Text = "Abandon"
        Me.ButtonAbandon.UseVisualStyleBackColor = True
        '
        'ButtonSaisie
        '
        Me.ButtonSaisie.Font = New System.Drawing.Font("Modern No. 20", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSaisie.Location = New System.Drawing.Point(12, 142)
        Me.ButtonSaisie.Name = "ButtonSaisie"
        Me.ButtonSaisie.Size = New System.Drawing.Size(177, 25)
        Me.ButtonSaisie.TabIndex = 31
        Me.ButtonSaisie.Text = "Importation Données"
        Me.ButtonSaisie.UseVisualStyleBackColor = True
        '
        'FormSelStructSimule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(533, 186)
        Me.Controls.Add(Me.ButtonAbandon)
        Me.Controls.Add(Me.ButtonSaisie)
        Me.Controls.Add(Me.ComboClub)
        Me.Controls.Add(Me.ComboLigue)
        Me.Controls.Add(Me.ComboComite)
        Me.Controls.Add(Me.LabelComité)
        Me.Controls.Add(Me.LabelLigue)
        Me.Controls.Add(Me.LabelClub)
        Me.Name = "FormSelStructSimule"
        Me.Text = "Sélection Club"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboClub As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents ComboLigue As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents ComboComite As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents LabelComité As System.Windows.Forms.Label
    Friend WithEvents LabelLigue As System.Windows.Forms.Label
    Friend WithEvents LabelClub As System.Windows.Forms.Label
    Friend WithEvents ButtonAbandon As System.Windows.Forms.Button
    Friend WithEvents ButtonSaisie As System.Windows.Forms.Button
End Class
