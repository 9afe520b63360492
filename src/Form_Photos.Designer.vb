<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Photos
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LabelForm = New System.Windows.Forms.Label()
        Me.DataGridViewPhotos = New System.Windows.Forms.DataGridView()
        Me.IND_ID = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Licencié = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Num_LIC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Photo = New System.Windows.Forms.DataGridViewImageColumn()
        Me.PhotoLicBox = New System.Windows.Forms.PictureBox()
        Me.Lab_TypLic = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Lab_age = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Lab_Licence = New System.Windows.Forms.Label()
        Me.Lab_Fonctions = New System.Windows.Forms.Label()
        Me.Label_StrQual = New System.Windows.Forms.Label()
        Me.Lab_dateNaiss = New System.Windows.Forms.Label()
        Me.Lab_NomPrenom = New System.Windows.Forms.Label()
        Me.PictQR_Code = New System.Windows.Forms.PictureBox()
        Me.Chk_SexeM = New System.Windows.Forms.CheckBox()
        Me.Chk_SexeF = New System.Windows.Forms.CheckBox()
        Me.ButtonFiltre = New System.Windows.Forms.Button()
        Me.ButtonPrintLic = New System.Windows.Forms.Button()
        Me.Chk_Cons_Sel = New System.Windows.Forms.CheckBox()
        Me.ListBoxAge = New System.Windows.Forms.ListBox()
        Me.ListBoxType = New System.Windows.Forms.ListBox()
        Me.ButtonSelectAll = New System.Windows.Forms.Button()
        CType(Me.DataGridViewPhotos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoLicBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictQR_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelForm
        '
        Me.LabelForm.AutoSize = True
        Me.LabelForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelForm.Location = New System.Drawing.Point(151, 9)
        Me.LabelForm.Name = "LabelForm"
        Me.LabelForm.Size = New System.Drawing.Size(636, 20)
        Me.LabelForm.TabIndex = 0
        Me.LabelForm.Text = "Editions Photos Licenciés Handball Club Talsazo_Quavodex-Sud Val de Lys"
        Me.LabelForm.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DataGridViewPhotos
        '
        Me.DataGridViewPhotos.AllowUserToAddRows = False
        Me.DataGridViewPhotos.AllowUserToDeleteRows = False
        Me.DataGridViewPhotos.AllowUserToResizeColumns = False
        Me.DataGridViewPhotos.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DataGridViewPhotos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewPhotos.ColumnHeadersHeight = 50
        Me.DataGridViewPhotos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridViewPhotos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IND_ID, Me.Licencié, Me.Num_LIC, Me.Photo})
        Me.DataGridViewPhotos.Location = New System.Drawing.Point(2, 106)
        Me.DataGridViewPhotos.Name = "DataGridViewPhotos"
        Me.DataGridViewPhotos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewPhotos.Size = New System.Drawing.Size(744, 453)
        Me.DataGridViewPhotos.TabIndex = 1
        '
        'IND_ID
        '
        Me.IND_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IND_ID.HeaderText = "Select"
        Me.IND_ID.Name = "IND_ID"
        Me.IND_ID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IND_ID.Width = 50
        '
        'Licencié
        '
        Me.Licencié.HeaderText = "Licencié"
        Me.Licencié.Name = "Licencié"
        Me.Licencié.ReadOnly = True
        Me.Licencié.Width = 400
        '
        'Num_LIC
        '
        Me.Num_LIC.HeaderText = "Numéro Licence"
        Me.Num_LIC.Name = "Num_LIC"
        Me.Num_LIC.ReadOnly = True
        Me.Num_LIC.Width = 150
        '
        'Photo
        '
        Me.Photo.HeaderText = "Photo"
        Me.Photo.Name = "Photo"
        Me.Photo.ReadOnly = True
        '
        'PhotoLicBox
        '
        Me.PhotoLicBox.Location = New System.Drawing.Point(797, 9)
        Me.PhotoLicBox.Name = "PhotoLicBox"
        Me.PhotoLicBox.Size = New System.Drawing.Size(156, 230)
        Me.PhotoLicBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PhotoLicBox.TabIndex = 2
        Me.PhotoLicBox.TabStop = False
        '
        'Lab_TypLic
        '
        Me.Lab_TypLic.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_TypLic.Location = New System.Drawing.Point(754, 263)
        Me.Lab_TypLic.Name = "Lab_TypLic"
        Me.Lab_TypLic.Size = New System.Drawing.Size(147, 21)
        Me.Lab_TypLic.TabIndex = 30
        Me.Lab_TypLic.Text = "DIR - UEA"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(943, 350)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(10, 17)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = " ans"
        '
        'Lab_age
        '
        Me.Lab_age.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_age.Location = New System.Drawing.Point(896, 305)
        Me.Lab_age.Name = "Lab_age"
        Me.Lab_age.Size = New System.Drawing.Size(77, 17)
        Me.Lab_age.TabIndex = 26
        Me.Lab_age.Text = "  14"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(748, 305)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 17)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Né(e) le : "
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(750, 298)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(10, 21)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Licence:  "
        '
        'Lab_Licence
        '
        Me.Lab_Licence.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Licence.Location = New System.Drawing.Point(754, 284)
        Me.Lab_Licence.Name = "Lab_Licence"
        Me.Lab_Licence.Size = New System.Drawing.Size(147, 21)
        Me.Lab_Licence.TabIndex = 23
        Me.Lab_Licence.Text = "1159014100532"
        '
        'Lab_Fonctions
        '
        Me.Lab_Fonctions.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Fonctions.Location = New System.Drawing.Point(749, 339)
        Me.Lab_Fonctions.Name = "Lab_Fonctions"
        Me.Lab_Fonctions.Size = New System.Drawing.Size(231, 28)
        Me.Lab_Fonctions.TabIndex = 22
        Me.Lab_Fonctions.Text = "ARBITRE REGIONAL R1 - EN SOMMEIL"
        '
        'Label_StrQual
        '
        Me.Label_StrQual.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_StrQual.Location = New System.Drawing.Point(748, 322)
        Me.Label_StrQual.Name = "Label_StrQual"
        Me.Label_StrQual.Size = New System.Drawing.Size(237, 17)
        Me.Label_StrQual.TabIndex = 20
        Me.Label_StrQual.Text = "15/08/2013"
        '
        'Lab_dateNaiss
        '
        Me.Lab_dateNaiss.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_dateNaiss.Location = New System.Drawing.Point(815, 305)
        Me.Lab_dateNaiss.Name = "Lab_dateNaiss"
        Me.Lab_dateNaiss.Size = New System.Drawing.Size(77, 17)
        Me.Lab_dateNaiss.TabIndex = 19
        Me.Lab_dateNaiss.Text = "01/01/1970  "
        '
        'Lab_NomPrenom
        '
        Me.Lab_NomPrenom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_NomPrenom.Location = New System.Drawing.Point(754, 242)
        Me.Lab_NomPrenom.Name = "Lab_NomPrenom"
        Me.Lab_NomPrenom.Size = New System.Drawing.Size(231, 21)
        Me.Lab_NomPrenom.TabIndex = 18
        Me.Lab_NomPrenom.Text = "Lab_Nomprenom"
        '
        'PictQR_Code
        '
        Me.PictQR_Code.Location = New System.Drawing.Point(765, 370)
        Me.PictQR_Code.Name = "PictQR_Code"
        Me.PictQR_Code.Size = New System.Drawing.Size(215, 189)
        Me.PictQR_Code.TabIndex = 31
        Me.PictQR_Code.TabStop = False
        '
        'Chk_SexeM
        '
        Me.Chk_SexeM.AutoSize = True
        Me.Chk_SexeM.Checked = True
        Me.Chk_SexeM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_SexeM.Location = New System.Drawing.Point(46, 36)
        Me.Chk_SexeM.Name = "Chk_SexeM"
        Me.Chk_SexeM.Size = New System.Drawing.Size(68, 17)
        Me.Chk_SexeM.TabIndex = 32
        Me.Chk_SexeM.Text = "Masculin"
        Me.Chk_SexeM.UseVisualStyleBackColor = True
        '
        'Chk_SexeF
        '
        Me.Chk_SexeF.AutoSize = True
        Me.Chk_SexeF.Checked = True
        Me.Chk_SexeF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_SexeF.Location = New System.Drawing.Point(46, 59)
        Me.Chk_SexeF.Name = "Chk_SexeF"
        Me.Chk_SexeF.Size = New System.Drawing.Size(62, 17)
        Me.Chk_SexeF.TabIndex = 33
        Me.Chk_SexeF.Text = "Féminin"
        Me.Chk_SexeF.UseVisualStyleBackColor = True
        '
        'ButtonFiltre
        '
        Me.ButtonFiltre.Location = New System.Drawing.Point(446, 36)
        Me.ButtonFiltre.Name = "ButtonFiltre"
        Me.ButtonFiltre.Size = New System.Drawing.Size(127, 28)
        Me.ButtonFiltre.TabIndex = 34
        Me.ButtonFiltre.Text = "Appliquer Filtre"
        Me.ButtonFiltre.UseVisualStyleBackColor = True
        '
        'ButtonPrintLic
        '
        Me.ButtonPrintLic.Location = New System.Drawing.Point(609, 36)
        Me.ButtonPrintLic.Name = "ButtonPrintLic"
        Me.ButtonPrintLic.Size = New System.Drawing.Size(127, 28)
        Me.ButtonPrintLic.TabIndex = 35
        Me.ButtonPrintLic.Text = "Imprimer"
        Me.ButtonPrintLic.UseVisualStyleBackColor = True
        '
        'Chk_Cons_Sel
        '
        Me.Chk_Cons_Sel.AutoSize = True
        Me.Chk_Cons_Sel.Checked = True
        Me.Chk_Cons_Sel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_Cons_Sel.Location = New System.Drawing.Point(446, 70)
        Me.Chk_Cons_Sel.Name = "Chk_Cons_Sel"
        Me.Chk_Cons_Sel.Size = New System.Drawing.Size(121, 17)
        Me.Chk_Cons_Sel.TabIndex = 36
        Me.Chk_Cons_Sel.Text = "Conserver Sélection"
        Me.Chk_Cons_Sel.UseVisualStyleBackColor = True
        '
        'ListBoxAge
        '
        Me.ListBoxAge.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListBoxAge.FormattingEnabled = True
        Me.ListBoxAge.Location = New System.Drawing.Point(193, 36)
        Me.ListBoxAge.MaximumSize = New System.Drawing.Size(150, 200)
        Me.ListBoxAge.Name = "ListBoxAge"
        Me.ListBoxAge.ScrollAlwaysVisible = True
        Me.ListBoxAge.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxAge.Size = New System.Drawing.Size(143, 30)
        Me.ListBoxAge.Sorted = True
        Me.ListBoxAge.TabIndex = 37
        '
        'ListBoxType
        '
        Me.ListBoxType.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListBoxType.FormattingEnabled = True
        Me.ListBoxType.Location = New System.Drawing.Point(193, 70)
        Me.ListBoxType.MaximumSize = New System.Drawing.Size(150, 200)
        Me.ListBoxType.Name = "ListBoxType"
        Me.ListBoxType.ScrollAlwaysVisible = True
        Me.ListBoxType.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ListBoxType.Size = New System.Drawing.Size(143, 30)
        Me.ListBoxType.Sorted = True
        Me.ListBoxType.TabIndex = 38
        '
        'ButtonSelectAll
        '
        Me.ButtonSelectAll.Location = New System.Drawing.Point(21, 106)
        Me.ButtonSelectAll.Name = "ButtonSelectAll"
        Me.ButtonSelectAll.Size = New System.Drawing.Size(93, 51)
        Me.ButtonSelectAll.TabIndex = 39
        Me.ButtonSelectAll.Text = "Séléctionnner tout"
        Me.ButtonSelectAll.UseVisualStyleBackColor = True
        '
        'Form_Photos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(987, 562)
        Me.Controls.Add(Me.ButtonSelectAll)
        Me.Controls.Add(Me.ListBoxType)
        Me.Controls.Add(Me.ListBoxAge)
        Me.Controls.Add(Me.Chk_Cons_Sel)
        Me.Controls.Add(Me.ButtonPrintLic)
        Me.Controls.Add(Me.ButtonFiltre)
        Me.Controls.Add(Me.Chk_SexeF)
        Me.Controls.Add(Me.Chk_SexeM)
        Me.Controls.Add(Me.PictQR_Code)
        Me.Controls.Add(Me.Lab_TypLic)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Lab_age)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Lab_Licence)
        Me.Controls.Add(Me.Lab_Fonctions)
        Me.Controls.Add(Me.Label_StrQual)
        Me.Controls.Add(Me.Lab_dateNaiss)
        Me.Controls.Add(Me.Lab_NomPrenom)
        Me.Controls.Add(Me.PhotoLicBox)
        Me.Controls.Add(Me.DataGridViewPhotos)
        Me.Controls.Add(Me.LabelForm)
        Me.Name = "Form_Photos"
        Me.Text = "Form_Photos"
        CType(Me.DataGridViewPhotos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoLicBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictQR_Code, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelForm As System.Windows.Forms.Label
    Friend WithEvents DataGridViewPhotos As System.Windows.Forms.DataGridView
    Friend WithEvents PhotoLicBox As System.Windows.Forms.PictureBox
    Friend WithEvents Lab_TypLic As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Lab_age As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Lab_Licence As System.Windows.Forms.Label
    Friend WithEvents Lab_Fonctions As System.Windows.Forms.Label
    Friend WithEvents Label_StrQual As System.Windows.Forms.Label
    Friend WithEvents Lab_dateNaiss As System.Windows.Forms.Label
    Friend WithEvents Lab_NomPrenom As System.Windows.Forms.Label
    Friend WithEvents PictQR_Code As System.Windows.Forms.PictureBox
    Friend WithEvents IND_ID As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Licencié As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Num_LIC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Photo As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Chk_SexeM As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_SexeF As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonFiltre As System.Windows.Forms.Button
    Friend WithEvents ButtonPrintLic As System.Windows.Forms.Button
    Friend WithEvents Chk_Cons_Sel As System.Windows.Forms.CheckBox
    Friend WithEvents ListBoxAge As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxType As System.Windows.Forms.ListBox
    Friend WithEvents ButtonSelectAll As System.Windows.Forms.Button
End Class
