<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_ChercheFeuille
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
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_CodeRenc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ButtonCherche = New System.Windows.Forms.Button()
        Me.ListBox_ns222842 = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextPdfRectoVerso = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ButtonRenvoiFeuile = New System.Windows.Forms.Button()
        Me.LabelPartage = New System.Windows.Forms.Label()
        Me.PictureVisuXML = New System.Windows.Forms.PictureBox()
        Me.Buton_MajListeSygah_Mysql = New System.Windows.Forms.Button()
        Me.TimerEvol = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonTest = New System.Windows.Forms.Button()
        Me.Button_TestPub = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ButtonCreeRep = New System.Windows.Forms.Button()
        Me.Button_Info = New System.Windows.Forms.Button()
        Me.ListBox_ns235517 = New System.Windows.Forms.ListBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.PictureVisuXML, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(433, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Recherche Données sur Feuille Téléchargée"
        '
        'TextBox_CodeRenc
        '
        Me.TextBox_CodeRenc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox_CodeRenc.Location = New System.Drawing.Point(126, 41)
        Me.TextBox_CodeRenc.Name = "TextBox_CodeRenc"
        Me.TextBox_CodeRenc.Size = New System.Drawing.Size(141, 20)
        Me.TextBox_CodeRenc.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Code Feuille"
        '
        'ButtonCherche
        '
        Me.ButtonCherche.Location = New System.Drawing.Point(296, 36)
        Me.ButtonCherche.Name = "ButtonCherche"
        Me.ButtonCherche.Size = New System.Drawing.Size(158, 28)
        Me.ButtonCherche.TabIndex = 3
        Me.ButtonCherche.Text = "Recherche Feuille"
        Me.ButtonCherche.UseVisualStyleBackColor = True
        '
        'ListBox_ns222842
        '
        Me.ListBox_ns222842.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListBox_ns222842.FormattingEnabled = True
        Me.ListBox_ns222842.Location = New System.Drawing.Point(147, 70)
        Me.ListBox_ns222842.Name = "ListBox_ns222842"
        Me.ListBox_ns222842.Size = New System.Drawing.Size(591, 147)
        Me.ListBox_ns222842.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(62, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "ns222842"
        '
        'TextPdfRectoVerso
        '
        Me.TextPdfRectoVerso.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextPdfRectoVerso.Location = New System.Drawing.Point(149, 458)
        Me.TextPdfRectoVerso.Name = "TextPdfRectoVerso"
        Me.TextPdfRectoVerso.Size = New System.Drawing.Size(589, 20)
        Me.TextPdfRectoVerso.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(1, 465)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(142, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Pdf Recto Verso"
        '
        'ButtonRenvoiFeuile
        '
        Me.ButtonRenvoiFeuile.Location = New System.Drawing.Point(744, 122)
        Me.ButtonRenvoiFeuile.Name = "ButtonRenvoiFeuile"
        Me.ButtonRenvoiFeuile.Size = New System.Drawing.Size(82, 53)
        Me.ButtonRenvoiFeuile.TabIndex = 20
        Me.ButtonRenvoiFeuile.Text = "Retraitement Feuille Sélectionnée"
        Me.ButtonRenvoiFeuile.UseVisualStyleBackColor = True
        '
        'LabelPartage
        '
        Me.LabelPartage.AutoSize = True
        Me.LabelPartage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPartage.Location = New System.Drawing.Point(146, 421)
        Me.LabelPartage.Name = "LabelPartage"
        Me.LabelPartage.Size = New System.Drawing.Size(0, 16)
        Me.LabelPartage.TabIndex = 21
        '
        'PictureVisuXML
        '
        Me.PictureVisuXML.Image = My.Resources.Resources.icone_pdf
        Me.PictureVisuXML.Location = New System.Drawing.Point(766, 184)
        Me.PictureVisuXML.Name = "PictureVisuXML"
        Me.PictureVisuXML.Size = New System.Drawing.Size(27, 31)
        Me.PictureVisuXML.TabIndex = 22
        Me.PictureVisuXML.TabStop = False
        '
        'Buton_MajListeSygah_Mysql
        '
        Me.Buton_MajListeSygah_Mysql.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Buton_MajListeSygah_Mysql.Location = New System.Drawing.Point(533, 12)
        Me.Buton_MajListeSygah_Mysql.Name = "Buton_MajListeSygah_Mysql"
        Me.Buton_MajListeSygah_Mysql.Size = New System.Drawing.Size(158, 28)
        Me.Buton_MajListeSygah_Mysql.TabIndex = 23
        Me.Buton_MajListeSygah_Mysql.Text = "Maj_ListeSygah"
        Me.Buton_MajListeSygah_Mysql.UseVisualStyleBackColor = False
        Me.Buton_MajListeSygah_Mysql.Visible = False
        '
        'TimerEvol
        '
        Me.TimerEvol.Interval = 1000
        '
        'ButtonTest
        '
        Me.ButtonTest.BackColor = System.Drawing.Color.Lime
        Me.ButtonTest.Location = New System.Drawing.Point(12, 122)
        Me.ButtonTest.Name = "ButtonTest"
        Me.ButtonTest.Size = New System.Drawing.Size(130, 28)
        Me.ButtonTest.TabIndex = 24
        Me.ButtonTest.Text = "TestPreg"
        Me.ButtonTest.UseVisualStyleBackColor = False
        Me.ButtonTest.Visible = False
        '
        'Button_TestPub
        '
        Me.Button_TestPub.BackColor = System.Drawing.Color.Lime
        Me.Button_TestPub.Location = New System.Drawing.Point(701, 12)
        Me.Button_TestPub.Name = "Button_TestPub"
        Me.Button_TestPub.Size = New System.Drawing.Size(130, 28)
        Me.Button_TestPub.TabIndex = 25
        Me.Button_TestPub.Text = "Test ConfigPub"
        Me.Button_TestPub.UseVisualStyleBackColor = False
        Me.Button_TestPub.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 87)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(133, 12)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Serveur Selrivan"
        '
        'ButtonCreeRep
        '
        Me.ButtonCreeRep.Location = New System.Drawing.Point(744, 314)
        Me.ButtonCreeRep.Name = "ButtonCreeRep"
        Me.ButtonCreeRep.Size = New System.Drawing.Size(82, 53)
        Me.ButtonCreeRep.TabIndex = 28
        Me.ButtonCreeRep.Text = "Creation Repertoires"
        Me.ButtonCreeRep.UseVisualStyleBackColor = True
        Me.ButtonCreeRep.Visible = False
        '
        'Button_Info
        '
        Me.Button_Info.Location = New System.Drawing.Point(744, 230)
        Me.Button_Info.Name = "Button_Info"
        Me.Button_Info.Size = New System.Drawing.Size(82, 53)
        Me.Button_Info.TabIndex = 29
        Me.Button_Info.Text = "Info Feuille Selectionnée"
        Me.Button_Info.UseVisualStyleBackColor = True
        Me.Button_Info.Visible = False
        '
        'ListBox_ns235517
        '
        Me.ListBox_ns235517.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListBox_ns235517.FormattingEnabled = True
        Me.ListBox_ns235517.Location = New System.Drawing.Point(149, 238)
        Me.ListBox_ns235517.Name = "ListBox_ns235517"
        Me.ListBox_ns235517.Size = New System.Drawing.Size(589, 173)
        Me.ListBox_ns235517.TabIndex = 30
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 271)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(133, 12)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Serveur Archives"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(62, 251)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 13)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "ns235517"
        '
        'Form_ChercheFeuille
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(843, 490)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ListBox_ns235517)
        Me.Controls.Add(Me.Button_Info)
        Me.Controls.Add(Me.ButtonCreeRep)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button_TestPub)
        Me.Controls.Add(Me.ButtonTest)
        Me.Controls.Add(Me.Buton_MajListeSygah_Mysql)
        Me.Controls.Add(Me.PictureVisuXML)
        Me.Controls.Add(Me.LabelPartage)
        Me.Controls.Add(Me.ButtonRenvoiFeuile)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextPdfRectoVerso)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ListBox_ns222842)
        Me.Controls.Add(Me.ButtonCherche)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox_CodeRenc)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Form_ChercheFeuille"
        Me.Text = "Recherche Feuille"
        CType(Me.PictureVisuXML, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_CodeRenc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonCherche As System.Windows.Forms.Button
    Friend WithEvents ListBox_ns222842 As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextPdfRectoVerso As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ButtonRenvoiFeuile As System.Windows.Forms.Button
    Friend WithEvents LabelPartage As System.Windows.Forms.Label
    Friend WithEvents PictureVisuXML As PictureBox
    Friend WithEvents Buton_MajListeSygah_Mysql As Button
    Public WithEvents TimerEvol As Timer
    Friend WithEvents ButtonTest As Button
    Friend WithEvents Button_TestPub As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents ButtonCreeRep As Button
    Friend WithEvents Button_Info As Button
    Friend WithEvents ListBox_ns235517 As ListBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
End Class
