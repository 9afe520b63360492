<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Connexion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBoxSelClef = New System.Windows.Forms.GroupBox()
        Me.ButtonSelClef = New System.Windows.Forms.Button()
        Me.ListBoxClef = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupConnexion = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonImportUsb = New System.Windows.Forms.Button()
        Me.ButtonAbandon = New System.Windows.Forms.Button()
        Me.ButtonConnect = New System.Windows.Forms.Button()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_Login = New System.Windows.Forms.TextBox()
        Me.LabelLogin = New System.Windows.Forms.Label()
        Me.GroupBoxSelClef.SuspendLayout()
        Me.GroupConnexion.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxSelClef
        '
        Me.GroupBoxSelClef.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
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
        'ButtonSelClef
        '
        Me.ButtonSelClef.Location = New System.Drawing.Point(223, 149)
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
        Me.GroupConnexion.Controls.Add(Me.Label2)
        Me.GroupConnexion.Controls.Add(Me.ButtonImportUsb)
        Me.GroupConnexion.Controls.Add(Me.ButtonAbandon)
        Me.GroupConnexion.Controls.Add(Me.ButtonConnect)
        Me.GroupConnexion.Controls.Add(Me.TextBoxPassword)
        Me.GroupConnexion.Controls.Add(Me.Label1)
        Me.GroupConnexion.Controls.Add(Me.TextBox_Login)
        Me.GroupConnexion.Controls.Add(Me.LabelLogin)
        Me.GroupConnexion.Location = New System.Drawing.Point(0, 0)
        Me.GroupConnexion.Name = "GroupConnexion"
        Me.GroupConnexion.Size = New System.Drawing.Size(566, 188)
        Me.GroupConnexion.TabIndex = 13
        Me.GroupConnexion.TabStop = False
        Me.GroupConnexion.Text = "Connexion"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(15, 162)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(491, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Veuillez taper votre mot de passe à l'abri des regards indiscrets ou utiliser de p" & _
    "référence la clef logicielle"
        '
        'ButtonImportUsb
        '
        Me.ButtonImportUsb.Location = New System.Drawing.Point(380, 99)
        Me.ButtonImportUsb.Name = "ButtonImportUsb"
        Me.ButtonImportUsb.Size = New System.Drawing.Size(126, 26)
        Me.ButtonImportUsb.TabIndex = 8
        Me.ButtonImportUsb.Text = "Clef logicielle USB"
        Me.ButtonImportUsb.UseVisualStyleBackColor = True
        '
        'ButtonAbandon
        '
        Me.ButtonAbandon.Location = New System.Drawing.Point(205, 99)
        Me.ButtonAbandon.Name = "ButtonAbandon"
        Me.ButtonAbandon.Size = New System.Drawing.Size(126, 26)
        Me.ButtonAbandon.TabIndex = 7
        Me.ButtonAbandon.Text = "Abandon"
        Me.ButtonAbandon.UseVisualStyleBackColor = True
        '
        'ButtonConnect
        '
        Me.ButtonConnect.Location = New System.Drawing.Point(38, 99)
        Me.ButtonConnect.Name = "ButtonConnect"
        Me.ButtonConnect.Size = New System.Drawing.Size(126, 26)
        Me.ButtonConnect.TabIndex = 6
        Me.ButtonConnect.Text = "Connexion"
        Me.ButtonConnect.UseVisualStyleBackColor = True
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBoxPassword.Location = New System.Drawing.Point(182, 51)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxPassword.Size = New System.Drawing.Size(167, 20)
        Me.TextBoxPassword.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(34, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 19)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Mot de Passe"
        '
        'TextBox_Login
        '
        Me.TextBox_Login.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox_Login.Location = New System.Drawing.Point(182, 15)
        Me.TextBox_Login.Name = "TextBox_Login"
        Me.TextBox_Login.Size = New System.Drawing.Size(167, 20)
        Me.TextBox_Login.TabIndex = 3
        '
        'LabelLogin
        '
        Me.LabelLogin.AutoSize = True
        Me.LabelLogin.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLogin.Location = New System.Drawing.Point(92, 15)
        Me.LabelLogin.Name = "LabelLogin"
        Me.LabelLogin.Size = New System.Drawing.Size(53, 19)
        Me.LabelLogin.TabIndex = 2
        Me.LabelLogin.Text = "Login"
        '
        'Form_Connexion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(568, 190)
        Me.Controls.Add(Me.GroupConnexion)
        Me.Controls.Add(Me.GroupBoxSelClef)
        Me.Name = "Form_Connexion"
        Me.Text = "Connexion Base Selrivan"
        Me.TopMost = True
        Me.GroupBoxSelClef.ResumeLayout(False)
        Me.GroupBoxSelClef.PerformLayout()
        Me.GroupConnexion.ResumeLayout(False)
        Me.GroupConnexion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxSelClef As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonSelClef As System.Windows.Forms.Button
    Friend WithEvents ListBoxClef As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupConnexion As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonImportUsb As System.Windows.Forms.Button
    Friend WithEvents ButtonAbandon As System.Windows.Forms.Button
    Friend WithEvents ButtonConnect As System.Windows.Forms.Button
    Friend WithEvents TextBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Login As System.Windows.Forms.TextBox
    Friend WithEvents LabelLogin As System.Windows.Forms.Label
End Class
