<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Selection_Salle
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RichTextBoxSal = New System.Windows.Forms.RichTextBox()
        Me.TextSelect_Club = New TextSelectLic()
        Me.TextSelect_Sal = New TextSelectLic()
        Me.TextBoxClub = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(119, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(324, 29)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sélection Salle Rencontre:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Club Hébergeur:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(117, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Salle:"
        '
        'RichTextBoxSal
        '
        Me.RichTextBoxSal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RichTextBoxSal.Enabled = False
        Me.RichTextBoxSal.Location = New System.Drawing.Point(63, 161)
        Me.RichTextBoxSal.Name = "RichTextBoxSal"
        Me.RichTextBoxSal.Size = New System.Drawing.Size(525, 70)
        Me.RichTextBoxSal.TabIndex = 3
        Me.RichTextBoxSal.Text = ""
        '
        'TextSelect_Club
        '
        Me.TextSelect_Club.affclub = False
        Me.TextSelect_Club.afflic = False
        Me.TextSelect_Club.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextSelect_Club.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSelect_Club.LicSelected = Nothing
        Me.TextSelect_Club.ListeActive = True
        Me.TextSelect_Club.Location = New System.Drawing.Point(177, 51)
        Me.TextSelect_Club.Name = "TextSelect_Club"
        Me.TextSelect_Club.Size = New System.Drawing.Size(276, 26)
        Me.TextSelect_Club.TabIndex = 4
        '
        'TextSelect_Sal
        '
        Me.TextSelect_Sal.affclub = False
        Me.TextSelect_Sal.afflic = False
        Me.TextSelect_Sal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextSelect_Sal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSelect_Sal.LicSelected = Nothing
        Me.TextSelect_Sal.ListeActive = False
        Me.TextSelect_Sal.Location = New System.Drawing.Point(177, 126)
        Me.TextSelect_Sal.Name = "TextSelect_Sal"
        Me.TextSelect_Sal.Size = New System.Drawing.Size(276, 26)
        Me.TextSelect_Sal.TabIndex = 6
        '
        'TextBoxClub
        '
        Me.TextBoxClub.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBoxClub.Enabled = False
        Me.TextBoxClub.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxClub.Location = New System.Drawing.Point(63, 88)
        Me.TextBoxClub.Name = "TextBoxClub"
        Me.TextBoxClub.Size = New System.Drawing.Size(524, 22)
        Me.TextBoxClub.TabIndex = 7
        '
        'Form_Selection_Salle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(660, 262)
        Me.Controls.Add(Me.TextBoxClub)
        Me.Controls.Add(Me.TextSelect_Sal)
        Me.Controls.Add(Me.TextSelect_Club)
        Me.Controls.Add(Me.RichTextBoxSal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Form_Selection_Salle"
        Me.Text = "Sélection d'une autre Salle"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents RichTextBoxSal As System.Windows.Forms.RichTextBox
    Friend WithEvents TextSelect_Club As TextSelectLic
    Friend WithEvents TextSelect_Sal As TextSelectLic
    Friend WithEvents TextBoxClub As System.Windows.Forms.TextBox
End Class
