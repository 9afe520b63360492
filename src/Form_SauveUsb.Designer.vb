<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_SauveUsb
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
        Me.LabelActionUsb = New System.Windows.Forms.Label()
        Me.ButtonOui = New System.Windows.Forms.Button()
        Me.ButtonNon = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelActionUsb
        '
        Me.LabelActionUsb.AutoSize = True
        Me.LabelActionUsb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelActionUsb.Location = New System.Drawing.Point(31, 28)
        Me.LabelActionUsb.Name = "LabelActionUsb"
        Me.LabelActionUsb.Size = New System.Drawing.Size(437, 16)
        Me.LabelActionUsb.TabIndex = 0
        Me.LabelActionUsb.Text = "Souhaitez-vous sauvegarder la feuille de match sur clef USB ?"
        '
        'ButtonOui
        '
        Me.ButtonOui.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOui.Location = New System.Drawing.Point(96, 100)
        Me.ButtonOui.Name = "ButtonOui"
        Me.ButtonOui.Size = New System.Drawing.Size(104, 33)
        Me.ButtonOui.TabIndex = 1
        Me.ButtonOui.Text = "OUI"
        Me.ButtonOui.UseVisualStyleBackColor = True
        '
        'ButtonNon
        '
        Me.ButtonNon.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonNon.Location = New System.Drawing.Point(320, 100)
        Me.ButtonNon.Name = "ButtonNon"
        Me.ButtonNon.Size = New System.Drawing.Size(104, 33)
        Me.ButtonNon.TabIndex = 2
        Me.ButtonNon.Text = "NON"
        Me.ButtonNon.UseVisualStyleBackColor = True
        '
        'FormSauveUsb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(654, 197)
        Me.Controls.Add(Me.ButtonNon)
        Me.Controls.Add(Me.ButtonOui)
        Me.Controls.Add(Me.LabelActionUsb)
        Me.Name = "FormSauveUsb"
        Me.Text = "Sauvegarde Feuille sur Clef Usb"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelActionUsb As Label
    Friend WithEvents ButtonOui As Button
    Friend WithEvents ButtonNon As Button
End Class
