<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Signature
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
        Me.GroupBoxSelClef = New System.Windows.Forms.GroupBox()
        Me.ButtonClefAbandon = New System.Windows.Forms.Button()
        Me.TextBoxindexclef = New System.Windows.Forms.TextBox()
        Me.ButtonSelClef = New System.Windows.Forms.Button()
        Me.ListBoxClef = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupConnexion = New System.Windows.Forms.GroupBox()
        Me.Text_Licencie = New System.Windows.Forms.Label()
        Me.TextBoxConfirmPassword = New System.Windows.Forms.TextBox()
        Me.Label_Confirm = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonImportUsb = New System.Windows.Forms.Button()
        Me.ButtonAbandon = New System.Windows.Forms.Button()
        Me.ButtonConnect = New System.Windows.Forms.Button()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelLogin = New System.Windows.Forms.Label()
        Me.GroupBoxSelClef.SuspendLayout()
        Me.GroupConnexion.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxSelClef
        '
        Me.GroupBoxSelClef.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBoxSelClef.Controls.Add(Me.ButtonClefAbandon)
        Me.GroupBoxSelClef.Controls.Add(Me.TextBoxindexclef)
        Me.GroupBoxSelClef.Controls.Add(Me.ButtonSelClef)
        Me.GroupBoxSelClef.Controls.Add(Me.ListBoxClef)
        Me.GroupBoxSelClef.Controls.Add(Me.Label4)
        Me.GroupBoxSelClef.Controls.Add(Me.Label5)
        Me.GroupBoxSelClef.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxSelClef.Name = "GroupBoxSelClef"
        Me.GroupBoxSelClef.Size = New System.Drawing.Size(566, 188)
        Me.GroupBoxSelClef.TabIndex = 12
        Me.GroupBoxSelClef.TabStop = False
        Me.GroupBoxSelClef.Text = "Sélection Clef Logicielle"
        '
        'ButtonClefAbandon
        '
        Me.ButtonClefAbandon.Location = New System.Drawing.Point(328, 149)
        Me.ButtonClefAbandon.Name = "ButtonClefAbandon"
        Me.ButtonClefAbandon.Size = New System.Drawing.Size(126, 26)
        Me.ButtonClefAbandon.TabIndex = 13
        Me.ButtonClefAbandon.Text = "Abandon"
        Me.ButtonClefAbandon.UseVisualStyleBackColor = True
        '
        'TextBoxindexclef
        '
        Me.TextBoxindexclef.Location = New System.Drawing.Point(18, 130)
        Me.TextBoxindexclef.Name = "TextBoxindexclef"
        Me.TextBoxindexclef.Size = New System.Drawing.Size(14, 20)
        Me.TextBoxindexclef.TabIndex = 12
        Me.TextBoxindexclef.Visible = False
        '
        'ButtonSelClef
        '
        Me.ButtonSelClef.Location = New System.Drawing.Point(140, 149)
        Me.ButtonSelClef.Name = "ButtonSelClef"
        Me.ButtonSelClef.Size = New System.Drawing.Size(126, 26)
        Me.ButtonSelClef.TabIndex = 11
        Me.ButtonSelClef.Text = "Connexion"
        Me.ButtonSelClef.UseVisualStyleBackColor = True
        '
        'ListBoxClef
        '
        Me.ListBoxClef.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxClef.FormattingEnabled = True
        Me.ListBoxClef.ItemHeight = 16
        Me.ListBoxClef.Location = New System.Drawing.Point(85, 53)
        Me.ListBoxClef.Name = "ListBoxClef"
        Me.ListBoxClef.ScrollAlwaysVisible = True
        Me.ListBoxClef.Size = New System.Drawing.Size(475, 84)
        Me.ListBoxClef.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(34, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 19)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Clef:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(153, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(223, 19)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Sélectionner la clef à Utiliser"
        '
        'GroupConnexion
        '
        Me.GroupConnexion.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupConnexion.Controls.Add(Me.Text_Licencie)
        Me.GroupConnexion.Controls.Add(Me.TextBoxConfirmPassword)
        Me.GroupConnexion.Controls.Add(Me.Label_Confirm)
        Me.GroupConnexion.Controls.Add(Me.Label2)
        Me.GroupConnexion.Controls.Add(Me.ButtonImportUsb)
        Me.GroupConnexion.Controls.Add(Me.ButtonAbandon)
        Me.GroupConnexion.Controls.Add(Me.ButtonConnect)
        Me.GroupConnexion.Controls.Add(Me.TextBoxPassword)
        Me.GroupConnexion.Controls.Add(Me.Label1)
        Me.GroupConnexion.Controls.Add(Me.LabelLogin)
        Me.GroupConnexion.Location = New System.Drawing.Point(0, 0)
        Me.GroupConnexion.Name = "GroupConnexion"
        Me.GroupConnexion.Size = New System.Drawing.Size(566, 188)
        Me.GroupConnexion.TabIndex = 13
        Me.GroupConnexion.TabStop = False
        Me.GroupConnexion.Text = "Connexion"
        '
        'Text_Licencie
        '
        Me.Text_Licencie.AutoSize = True
        Me.Text_Licencie.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_Licencie.Location = New System.Drawing.Point(225, 16)
        Me.Text_Licencie.Name = "Text_Licencie"
        Me.Text_Licencie.Size = New System.Drawing.Size(0, 18)
        Me.Text_Licencie.TabIndex = 12
        '
        'TextBoxConfirmPassword
        '
        Me.TextBoxConfirmPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxConfirmPassword.Location = New System.Drawing.Point(229, 85)
        Me.TextBoxConfirmPassword.Name = "TextBoxConfirmPassword"
        Me.TextBoxConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxConfirmPassword.Size = New System.Drawing.Size(167, 20)
        Me.TextBoxConfirmPassword.TabIndex = 2
        '
        'Label_Confirm
        '
        Me.Label_Confirm.AutoSize = True
        Me.Label_Confirm.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Confirm.Location = New System.Drawing.Point(6, 86)
        Me.Label_Confirm.Name = "Label_Confirm"
        Me.Label_Confirm.Size = New System.Drawing.Size(214, 19)
        Me.Label_Confirm.TabIndex = 10
        Me.Label_Confirm.Text = "Confirmation Mot de Passe"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(15, 162)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(491, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Veuillez taper votre mot de passe à l'abri des regards indiscrets ou utiliser de p" &
    "référence la clef logicielle"
        '
        'ButtonImportUsb
        '
        Me.ButtonImportUsb.Location = New System.Drawing.Point(380, 126)
        Me.ButtonImportUsb.Name = "ButtonImportUsb"
        Me.ButtonImportUsb.Size = New System.Drawing.Size(126, 26)
        Me.ButtonImportUsb.TabIndex = 5
        Me.ButtonImportUsb.Text = "Clef logicielle USB"
        Me.ButtonImportUsb.UseVisualStyleBackColor = True
        '
        'ButtonAbandon
        '
        Me.ButtonAbandon.Location = New System.Drawing.Point(205, 124)
        Me.ButtonAbandon.Name = "ButtonAbandon"
        Me.ButtonAbandon.Size = New System.Drawing.Size(126, 26)
        Me.ButtonAbandon.TabIndex = 4
        Me.ButtonAbandon.Text = "Abandon"
        Me.ButtonAbandon.UseVisualStyleBackColor = True
        '
        'ButtonConnect
        '
        Me.ButtonConnect.Location = New System.Drawing.Point(38, 124)
        Me.ButtonConnect.Name = "ButtonConnect"
        Me.ButtonConnect.Size = New System.Drawing.Size(126, 26)
        Me.ButtonConnect.TabIndex = 3
        Me.ButtonConnect.Text = "Connexion"
        Me.ButtonConnect.UseVisualStyleBackColor = True
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxPassword.Location = New System.Drawing.Point(229, 52)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPassword.Size = New System.Drawing.Size(167, 20)
        Me.TextBoxPassword.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(109, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 19)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Mot de Passe"
        '
        'LabelLogin
        '
        Me.LabelLogin.AutoSize = True
        Me.LabelLogin.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLogin.Location = New System.Drawing.Point(14, 16)
        Me.LabelLogin.Name = "LabelLogin"
        Me.LabelLogin.Size = New System.Drawing.Size(209, 20)
        Me.LabelLogin.TabIndex = 7
        Me.LabelLogin.Text = "Licence ou Nom si non licencié:"
        '
        'Formsignature
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(568, 190)
        Me.Controls.Add(Me.GroupConnexion)
        Me.Controls.Add(Me.GroupBoxSelClef)
        Me.Name = "Formsignature"
        Me.Text = "Saisie Signature"
        Me.TopMost = True
        Me.GroupBoxSelClef.ResumeLayout(False)
        Me.GroupBoxSelClef.PerformLayout()
        Me.GroupConnexion.ResumeLayout(False)
        Me.GroupConnexion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxSelClef As GroupBox
    Friend WithEvents TextBoxindexclef As TextBox
    Friend WithEvents ButtonSelClef As Button
    Friend WithEvents ListBoxClef As ListBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents GroupConnexion As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ButtonImportUsb As Button
    Friend WithEvents ButtonAbandon As Button
    Friend WithEvents ButtonConnect As Button
    Friend WithEvents TextBoxPassword As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelLogin As Label
    Friend WithEvents ButtonClefAbandon As Button
    Friend WithEvents TextBoxConfirmPassword As TextBox
    Friend WithEvents Label_Confirm As Label
    Friend WithEvents Text_Licencie As Label
End Class
