<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Anomalie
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
        Me.btnPrintDocument = New System.Windows.Forms.Button()
        Me.btnPrintPreview = New System.Windows.Forms.Button()
        Me.TextEvol = New RichtextBoxExV.RichTextBoxEx()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'btnPrintDocument
        '
        Me.btnPrintDocument.Location = New System.Drawing.Point(7, 5)
        Me.btnPrintDocument.Name = "btnPrintDocument"
        Me.btnPrintDocument.Size = New System.Drawing.Size(104, 24)
        Me.btnPrintDocument.TabIndex = 1
        Me.btnPrintDocument.Text = "Impression"
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Location = New System.Drawing.Point(133, 5)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(143, 24)
        Me.btnPrintPreview.TabIndex = 2
        Me.btnPrintPreview.Text = "Visu avant Impression"
        '
        'TextEvol
        '
        Me.TextEvol.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextEvol.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextEvol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEvol.Location = New System.Drawing.Point(0, 35)
        Me.TextEvol.Name = "TextEvol"
        Me.TextEvol.Size = New System.Drawing.Size(764, 467)
        Me.TextEvol.TabIndex = 0
        Me.TextEvol.Text = ""
        '
        'Form_Anomalie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 502)
        Me.Controls.Add(Me.TextEvol)
        Me.Controls.Add(Me.btnPrintDocument)
        Me.Controls.Add(Me.btnPrintPreview)
        Me.Name = "Form_Anomalie"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Anomalies Feuille"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPrintDocument As System.Windows.Forms.Button
    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents TextEvol As RichtextBoxExV.RichTextBoxEx
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
End Class
