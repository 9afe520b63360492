<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_EnvoiMail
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListBoxFeuille = New System.Windows.Forms.ListBox()
        Me.LabelExpe = New System.Windows.Forms.Label()
        Me.TextExpe = New System.Windows.Forms.TextBox()
        Me.LabelDesti = New System.Windows.Forms.Label()
        Me.TextDesti = New System.Windows.Forms.TextBox()
        Me.ButtonEnvoi = New System.Windows.Forms.Button()
        Me.ButtonAbandon = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Feuilles à envoyer :"
        '
        'ListBoxFeuille
        '
        Me.ListBoxFeuille.FormattingEnabled = True
        Me.ListBoxFeuille.Location = New System.Drawing.Point(12, 32)
        Me.ListBoxFeuille.Name = "ListBoxFeuille"
        Me.ListBoxFeuille.Size = New System.Drawing.Size(560, 160)
        Me.ListBoxFeuille.TabIndex = 1
        '
        'LabelExpe
        '
        Me.LabelExpe.AutoSize = True
        Me.LabelExpe.Location = New System.Drawing.Point(12, 210)
        Me.LabelExpe.Name = "LabelExpe"
        Me.LabelExpe.Size = New System.Drawing.Size(70, 13)
        Me.LabelExpe.TabIndex = 2
        Me.LabelExpe.Text = "Expéditeur :"
        '
        'TextExpe
        '
        Me.TextExpe.Location = New System.Drawing.Point(110, 207)
        Me.TextExpe.Name = "TextExpe"
        Me.TextExpe.Size = New System.Drawing.Size(462, 20)
        Me.TextExpe.TabIndex = 3
        '
        'LabelDesti
        '
        Me.LabelDesti.AutoSize = True
        Me.LabelDesti.Location = New System.Drawing.Point(12, 240)
        Me.LabelDesti.Name = "LabelDesti"
        Me.LabelDesti.Size = New System.Drawing.Size(75, 13)
        Me.LabelDesti.TabIndex = 4
        Me.LabelDesti.Text = "Destinataire :"
        '
        'TextDesti
        '
        Me.TextDesti.Location = New System.Drawing.Point(110, 237)
        Me.TextDesti.Name = "TextDesti"
        Me.TextDesti.Size = New System.Drawing.Size(462, 20)
        Me.TextDesti.TabIndex = 5
        '
        'ButtonEnvoi
        '
        Me.ButtonEnvoi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonEnvoi.Location = New System.Drawing.Point(110, 275)
        Me.ButtonEnvoi.Name = "ButtonEnvoi"
        Me.ButtonEnvoi.Size = New System.Drawing.Size(150, 27)
        Me.ButtonEnvoi.TabIndex = 6
        Me.ButtonEnvoi.Text = "Envoi Mail"
        Me.ButtonEnvoi.UseVisualStyleBackColor = True
        '
        'ButtonAbandon
        '
        Me.ButtonAbandon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAbandon.Location = New System.Drawing.Point(330, 275)
        Me.ButtonAbandon.Name = "ButtonAbandon"
        Me.ButtonAbandon.Size = New System.Drawing.Size(150, 27)
        Me.ButtonAbandon.TabIndex = 7
        Me.ButtonAbandon.Text = "Abandon"
        Me.ButtonAbandon.UseVisualStyleBackColor = True
        '
        'Form_EnvoiMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 318)
        Me.Controls.Add(Me.ButtonAbandon)
        Me.Controls.Add(Me.ButtonEnvoi)
        Me.Controls.Add(Me.TextDesti)
        Me.Controls.Add(Me.LabelDesti)
        Me.Controls.Add(Me.TextExpe)
        Me.Controls.Add(Me.LabelExpe)
        Me.Controls.Add(Me.ListBoxFeuille)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Form_EnvoiMail"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Envoi Feuilles par Mail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBoxFeuille As System.Windows.Forms.ListBox
    Friend WithEvents LabelExpe As System.Windows.Forms.Label
    Friend WithEvents TextExpe As System.Windows.Forms.TextBox
    Friend WithEvents LabelDesti As System.Windows.Forms.Label
    Friend WithEvents TextDesti As System.Windows.Forms.TextBox
    Friend WithEvents ButtonEnvoi As System.Windows.Forms.Button
    Friend WithEvents ButtonAbandon As System.Windows.Forms.Button
End Class
