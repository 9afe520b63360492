<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Alerte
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
        Me.Message_alert = New System.Windows.Forms.RichTextBox()
        Me.ButtonCorrige = New System.Windows.Forms.Button()
        Me.ButtonPoursuite = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Message_alert
        '
        Me.Message_alert.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Message_alert.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Message_alert.Location = New System.Drawing.Point(12, 12)
        Me.Message_alert.Name = "Message_alert"
        Me.Message_alert.Size = New System.Drawing.Size(560, 300)
        Me.Message_alert.TabIndex = 0
        Me.Message_alert.Text = ""
        '
        'ButtonCorrige
        '
        Me.ButtonCorrige.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCorrige.Location = New System.Drawing.Point(80, 325)
        Me.ButtonCorrige.Name = "ButtonCorrige"
        Me.ButtonCorrige.Size = New System.Drawing.Size(180, 30)
        Me.ButtonCorrige.TabIndex = 1
        Me.ButtonCorrige.Text = "Corriger la Feuille"
        Me.ButtonCorrige.UseVisualStyleBackColor = True
        '
        'ButtonPoursuite
        '
        Me.ButtonPoursuite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPoursuite.Location = New System.Drawing.Point(320, 325)
        Me.ButtonPoursuite.Name = "ButtonPoursuite"
        Me.ButtonPoursuite.Size = New System.Drawing.Size(180, 30)
        Me.ButtonPoursuite.TabIndex = 2
        Me.ButtonPoursuite.Text = "Poursuivre"
        Me.ButtonPoursuite.UseVisualStyleBackColor = True
        '
        'Form_Alerte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 367)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonPoursuite)
        Me.Controls.Add(Me.ButtonCorrige)
        Me.Controls.Add(Me.Message_alert)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Form_Alerte"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alerte"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Message_alert As System.Windows.Forms.RichTextBox
    Friend WithEvents ButtonCorrige As System.Windows.Forms.Button
    Friend WithEvents ButtonPoursuite As System.Windows.Forms.Button
End Class
