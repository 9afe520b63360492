<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MsgBox_Poursuite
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelQuestion = New System.Windows.Forms.Label()
        Me.ButtonOui = New System.Windows.Forms.Button()
        Me.ButtonNon = New System.Windows.Forms.Button()
        Me.ButtonForfait = New System.Windows.Forms.Button()
        Me.ButtonAnnuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelQuestion
        '
        Me.LabelQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelQuestion.Location = New System.Drawing.Point(12, 12)
        Me.LabelQuestion.Name = "LabelQuestion"
        Me.LabelQuestion.Size = New System.Drawing.Size(460, 90)
        Me.LabelQuestion.TabIndex = 0
        Me.LabelQuestion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonOui
        '
        Me.ButtonOui.BackColor = System.Drawing.Color.LightGreen
        Me.ButtonOui.Location = New System.Drawing.Point(12, 115)
        Me.ButtonOui.Name = "ButtonOui"
        Me.ButtonOui.Size = New System.Drawing.Size(108, 36)
        Me.ButtonOui.TabIndex = 1
        Me.ButtonOui.Text = "Oui, reprise"
        Me.ButtonOui.UseVisualStyleBackColor = False
        '
        'ButtonNon
        '
        Me.ButtonNon.BackColor = System.Drawing.Color.LightCoral
        Me.ButtonNon.Location = New System.Drawing.Point(130, 115)
        Me.ButtonNon.Name = "ButtonNon"
        Me.ButtonNon.Size = New System.Drawing.Size(108, 36)
        Me.ButtonNon.TabIndex = 2
        Me.ButtonNon.Text = "Non, sans reprise"
        Me.ButtonNon.UseVisualStyleBackColor = False
        '
        'ButtonForfait
        '
        Me.ButtonForfait.Location = New System.Drawing.Point(248, 115)
        Me.ButtonForfait.Name = "ButtonForfait"
        Me.ButtonForfait.Size = New System.Drawing.Size(108, 36)
        Me.ButtonForfait.TabIndex = 3
        Me.ButtonForfait.Text = "Forfait"
        Me.ButtonForfait.UseVisualStyleBackColor = True
        '
        'ButtonAnnuler
        '
        Me.ButtonAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonAnnuler.Location = New System.Drawing.Point(366, 115)
        Me.ButtonAnnuler.Name = "ButtonAnnuler"
        Me.ButtonAnnuler.Size = New System.Drawing.Size(106, 36)
        Me.ButtonAnnuler.TabIndex = 4
        Me.ButtonAnnuler.Text = "Annuler"
        Me.ButtonAnnuler.UseVisualStyleBackColor = True
        '
        'MsgBox_Poursuite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonAnnuler
        Me.ClientSize = New System.Drawing.Size(484, 163)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonAnnuler)
        Me.Controls.Add(Me.ButtonForfait)
        Me.Controls.Add(Me.ButtonNon)
        Me.Controls.Add(Me.ButtonOui)
        Me.Controls.Add(Me.LabelQuestion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "MsgBox_Poursuite"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Protocole Commotion"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelQuestion As System.Windows.Forms.Label
    Friend WithEvents ButtonOui As System.Windows.Forms.Button
    Friend WithEvents ButtonNon As System.Windows.Forms.Button
    Friend WithEvents ButtonForfait As System.Windows.Forms.Button
    Friend WithEvents ButtonAnnuler As System.Windows.Forms.Button
End Class
