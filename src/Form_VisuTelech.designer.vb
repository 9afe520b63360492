Partial Class Form_VisuTelech
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnPrintDocument As System.Windows.Forms.Button
    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents TextEvol As RichtextBoxExV.RichTextBoxEx
    Friend WithEvents PrintDocument1 As Printing.PrintDocument

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnPrintDocument = New System.Windows.Forms.Button()
        Me.btnPrintPreview = New System.Windows.Forms.Button()
        Me.TextEvol = New RichtextBoxExV.RichTextBoxEx()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Button_Abandon_Telech = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnPrintDocument
        '
        Me.btnPrintDocument.Location = New System.Drawing.Point(7, 5)
        Me.btnPrintDocument.Name = "btnPrintDocument"
        Me.btnPrintDocument.Size = New System.Drawing.Size(104, 24)
        Me.btnPrintDocument.TabIndex = 4
        Me.btnPrintDocument.Text = "Impression"
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Location = New System.Drawing.Point(133, 5)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(143, 24)
        Me.btnPrintPreview.TabIndex = 3
        Me.btnPrintPreview.Text = "Visu avant Impression"
        '
        'TextEvol
        '
        Me.TextEvol.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextEvol.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextEvol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextEvol.Location = New System.Drawing.Point(0, 0)
        Me.TextEvol.Name = "TextEvol"
        Me.TextEvol.ShowSelectionMargin = True
        Me.TextEvol.Size = New System.Drawing.Size(764, 502)
        Me.TextEvol.TabIndex = 5
        Me.TextEvol.Text = ""
        '
        'Button_Abandon_Telech
        '
        Me.Button_Abandon_Telech.Location = New System.Drawing.Point(346, 5)
        Me.Button_Abandon_Telech.Name = "Button_Abandon_Telech"
        Me.Button_Abandon_Telech.Size = New System.Drawing.Size(143, 24)
        Me.Button_Abandon_Telech.TabIndex = 6
        Me.Button_Abandon_Telech.Text = "Abandon Téléchargement"
        '
        'Form_VisuTelech
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(764, 502)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button_Abandon_Telech)
        Me.Controls.Add(Me.TextEvol)
        Me.Controls.Add(Me.btnPrintDocument)
        Me.Controls.Add(Me.btnPrintPreview)
        Me.Cursor = System.Windows.Forms.Cursors.AppStarting
        Me.Name = "Form_VisuTelech"
        Me.ShowIcon = False
        Me.Text = "Téléchargement Données"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_Abandon_Telech As Button
End Class
