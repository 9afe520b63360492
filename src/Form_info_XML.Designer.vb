<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_info_XML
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
        Me.TextXML = New System.Windows.Forms.RichTextBox()
        Me.ButtonFerme = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextXML
        '
        Me.TextXML.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextXML.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextXML.Location = New System.Drawing.Point(12, 12)
        Me.TextXML.Name = "TextXML"
        Me.TextXML.ReadOnly = True
        Me.TextXML.Size = New System.Drawing.Size(760, 500)
        Me.TextXML.TabIndex = 0
        Me.TextXML.Text = ""
        Me.TextXML.WordWrap = False
        '
        'ButtonFerme
        '
        Me.ButtonFerme.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonFerme.Location = New System.Drawing.Point(672, 522)
        Me.ButtonFerme.Name = "ButtonFerme"
        Me.ButtonFerme.Size = New System.Drawing.Size(100, 27)
        Me.ButtonFerme.TabIndex = 1
        Me.ButtonFerme.Text = "Fermer"
        Me.ButtonFerme.UseVisualStyleBackColor = True
        '
        'Form_info_XML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.ButtonFerme)
        Me.Controls.Add(Me.TextXML)
        Me.Name = "Form_info_XML"
        Me.ShowIcon = False
        Me.Text = "Info Feuille"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextXML As System.Windows.Forms.RichTextBox
    Friend WithEvents ButtonFerme As System.Windows.Forms.Button
End Class
