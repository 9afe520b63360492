<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConfig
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
        Me.Text_UrlTelech = New System.Windows.Forms.TextBox()
        Me.TextTestConnect = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button_Valid = New System.Windows.Forms.Button()
        Me.ButtonAbort = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(195, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Url Test Connexion Utilisateur Selrivan"
        '
        'Text_UrlTelech
        '
        Me.Text_UrlTelech.Location = New System.Drawing.Point(224, 87)
        Me.Text_UrlTelech.Name = "Text_UrlTelech"
        Me.Text_UrlTelech.Size = New System.Drawing.Size(501, 20)
        Me.Text_UrlTelech.TabIndex = 1
        Me.Text_UrlTelech.Text = "http://localhost/UtilTALREVIO/Feuille/TestConnect.php"
        '
        'TextTestConnect
        '
        Me.TextTestConnect.Location = New System.Drawing.Point(224, 51)
        Me.TextTestConnect.Name = "TextTestConnect"
        Me.TextTestConnect.Size = New System.Drawing.Size(501, 20)
        Me.TextTestConnect.TabIndex = 2
        Me.TextTestConnect.Text = "http://localhost/UtilTALREVIO/Feuille/Telech_F.php"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(63, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Url Téléchargement données"
        '
        'Button_Valid
        '
        Me.Button_Valid.Location = New System.Drawing.Point(118, 140)
        Me.Button_Valid.Name = "Button_Valid"
        Me.Button_Valid.Size = New System.Drawing.Size(147, 29)
        Me.Button_Valid.TabIndex = 4
        Me.Button_Valid.Text = "Validation Modification"
        Me.Button_Valid.UseVisualStyleBackColor = True
        '
        'ButtonAbort
        '
        Me.ButtonAbort.Location = New System.Drawing.Point(326, 140)
        Me.ButtonAbort.Name = "ButtonAbort"
        Me.ButtonAbort.Size = New System.Drawing.Size(147, 29)
        Me.ButtonAbort.TabIndex = 5
        Me.ButtonAbort.Text = "Abandon"
        Me.ButtonAbort.UseVisualStyleBackColor = True
        '
        'FormConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(749, 438)
        Me.Controls.Add(Me.ButtonAbort)
        Me.Controls.Add(Me.Button_Valid)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextTestConnect)
        Me.Controls.Add(Me.Text_UrlTelech)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FormConfig"
        Me.Text = "Configuration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Text_UrlTelech As TextBox
    Friend WithEvents TextTestConnect As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Button_Valid As Button
    Friend WithEvents ButtonAbort As Button
End Class
