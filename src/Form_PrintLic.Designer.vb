<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_PrintLic
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            If disposing Then
                If Not IsNothing(FontStr) Then
                    FontStr.Dispose()
                End If
                If Not IsNothing(FontBold) Then
                    FontBold.Dispose()
                End If
                If Not IsNothing(FontIta) Then
                    FontIta.Dispose()
                End If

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
        Me.PictPhoto = New System.Windows.Forms.PictureBox()
        Me.PictQR_Code = New System.Windows.Forms.PictureBox()
        Me.Lab_Club = New System.Windows.Forms.Label()
        Me.Lab_NomPrenom = New System.Windows.Forms.Label()
        Me.Lab_dateNaiss = New System.Windows.Forms.Label()
        Me.Label_DateQual = New System.Windows.Forms.Label()
        Me.Lab_dateFinVal = New System.Windows.Forms.Label()
        Me.Lab_Fonctions = New System.Windows.Forms.Label()
        Me.Lab_Licence = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Lab_age = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.OpenFilePhoto = New System.Windows.Forms.OpenFileDialog()
        Me.ButtonFilePhoto = New System.Windows.Forms.Button()
        Me.Lab_TypLic = New System.Windows.Forms.Label()
        Me.PictureLic = New System.Windows.Forms.PictureBox()
        Me.Button_CreeImg = New System.Windows.Forms.Button()
        CType(Me.PictPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictQR_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureLic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictPhoto
        '
        Me.PictPhoto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PictPhoto.Location = New System.Drawing.Point(21, 12)
        Me.PictPhoto.Name = "PictPhoto"
        Me.PictPhoto.Size = New System.Drawing.Size(150, 200)
        Me.PictPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictPhoto.TabIndex = 0
        Me.PictPhoto.TabStop = False
        '
        'PictQR_Code
        '
        Me.PictQR_Code.Location = New System.Drawing.Point(548, 12)
        Me.PictQR_Code.Name = "PictQR_Code"
        Me.PictQR_Code.Size = New System.Drawing.Size(200, 200)
        Me.PictQR_Code.TabIndex = 1
        Me.PictQR_Code.TabStop = False
        '
        'Lab_Club
        '
        Me.Lab_Club.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Club.Location = New System.Drawing.Point(212, 9)
        Me.Lab_Club.Name = "Lab_Club"
        Me.Lab_Club.Size = New System.Drawing.Size(330, 29)
        Me.Lab_Club.TabIndex = 3
        Me.Lab_Club.Text = "Lab_Club"
        '
        'Lab_NomPrenom
        '
        Me.Lab_NomPrenom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_NomPrenom.Location = New System.Drawing.Point(213, 45)
        Me.Lab_NomPrenom.Name = "Lab_NomPrenom"
        Me.Lab_NomPrenom.Size = New System.Drawing.Size(330, 29)
        Me.Lab_NomPrenom.TabIndex = 4
        Me.Lab_NomPrenom.Text = "Lab_Nomprenom"
        '
        'Lab_dateNaiss
        '
        Me.Lab_dateNaiss.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_dateNaiss.Location = New System.Drawing.Point(287, 126)
        Me.Lab_dateNaiss.Name = "Lab_dateNaiss"
        Me.Lab_dateNaiss.Size = New System.Drawing.Size(75, 25)
        Me.Lab_dateNaiss.TabIndex = 5
        Me.Lab_dateNaiss.Text = "01/01/1970  "
        '
        'Label_DateQual
        '
        Me.Label_DateQual.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_DateQual.Location = New System.Drawing.Point(312, 151)
        Me.Label_DateQual.Name = "Label_DateQual"
        Me.Label_DateQual.Size = New System.Drawing.Size(77, 25)
        Me.Label_DateQual.TabIndex = 6
        Me.Label_DateQual.Text = "15/08/2013"
        '
        'Lab_dateFinVal
        '
        Me.Lab_dateFinVal.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_dateFinVal.Location = New System.Drawing.Point(419, 151)
        Me.Lab_dateFinVal.Name = "Lab_dateFinVal"
        Me.Lab_dateFinVal.Size = New System.Drawing.Size(77, 25)
        Me.Lab_dateFinVal.TabIndex = 7
        Me.Lab_dateFinVal.Text = "15/09/2014"
        '
        'Lab_Fonctions
        '
        Me.Lab_Fonctions.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Fonctions.Location = New System.Drawing.Point(213, 178)
        Me.Lab_Fonctions.Name = "Lab_Fonctions"
        Me.Lab_Fonctions.Size = New System.Drawing.Size(330, 72)
        Me.Lab_Fonctions.TabIndex = 8
        Me.Lab_Fonctions.Text = "ARBITRE REGIONAL R1 - EN SOMMEIL"
        '
        'Lab_Licence
        '
        Me.Lab_Licence.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Licence.Location = New System.Drawing.Point(296, 74)
        Me.Lab_Licence.Name = "Lab_Licence"
        Me.Lab_Licence.Size = New System.Drawing.Size(246, 29)
        Me.Lab_Licence.TabIndex = 9
        Me.Lab_Licence.Text = "1159014100532"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(211, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 29)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Licence:  "
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(211, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 25)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Né(e) le : "
        '
        'Lab_age
        '
        Me.Lab_age.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_age.Location = New System.Drawing.Point(378, 126)
        Me.Lab_age.Name = "Lab_age"
        Me.Lab_age.Size = New System.Drawing.Size(34, 25)
        Me.Lab_age.TabIndex = 12
        Me.Lab_age.Text = "  14"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(404, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 25)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = " ans"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(211, 151)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 25)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Qualification du "
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(395, 151)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 25)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "au"
        '
        'OpenFilePhoto
        '
        Me.OpenFilePhoto.FileName = "OpenFilePhoto"
        Me.OpenFilePhoto.Filter = "Fichiers Jpg|*.jpg"
        '
        'ButtonFilePhoto
        '
        Me.ButtonFilePhoto.Location = New System.Drawing.Point(28, 241)
        Me.ButtonFilePhoto.Name = "ButtonFilePhoto"
        Me.ButtonFilePhoto.Size = New System.Drawing.Size(143, 24)
        Me.ButtonFilePhoto.TabIndex = 16
        Me.ButtonFilePhoto.Text = "Charger Photo"
        Me.ButtonFilePhoto.UseVisualStyleBackColor = True
        '
        'Lab_TypLic
        '
        Me.Lab_TypLic.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_TypLic.Location = New System.Drawing.Point(212, 97)
        Me.Lab_TypLic.Name = "Lab_TypLic"
        Me.Lab_TypLic.Size = New System.Drawing.Size(246, 29)
        Me.Lab_TypLic.TabIndex = 17
        Me.Lab_TypLic.Text = "DIR - UEA"
        '
        'PictureLic
        '
        Me.PictureLic.BackColor = System.Drawing.Color.White
        Me.PictureLic.Image = My.Resources.Resources.Licence
        Me.PictureLic.Location = New System.Drawing.Point(21, 312)
        Me.PictureLic.Name = "PictureLic"
        Me.PictureLic.Size = New System.Drawing.Size(800, 200)
        Me.PictureLic.TabIndex = 18
        Me.PictureLic.TabStop = False
        '
        'Button_CreeImg
        '
        Me.Button_CreeImg.Location = New System.Drawing.Point(28, 282)
        Me.Button_CreeImg.Name = "Button_CreeImg"
        Me.Button_CreeImg.Size = New System.Drawing.Size(143, 24)
        Me.Button_CreeImg.TabIndex = 19
        Me.Button_CreeImg.Text = "Crée Image"
        Me.Button_CreeImg.UseVisualStyleBackColor = True
        '
        'FormPrintLic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1022, 574)
        Me.Controls.Add(Me.Button_CreeImg)
        Me.Controls.Add(Me.PictureLic)
        Me.Controls.Add(Me.Lab_TypLic)
        Me.Controls.Add(Me.ButtonFilePhoto)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Lab_age)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Lab_Licence)
        Me.Controls.Add(Me.Lab_Fonctions)
        Me.Controls.Add(Me.Lab_dateFinVal)
        Me.Controls.Add(Me.Label_DateQual)
        Me.Controls.Add(Me.Lab_dateNaiss)
        Me.Controls.Add(Me.Lab_NomPrenom)
        Me.Controls.Add(Me.Lab_Club)
        Me.Controls.Add(Me.PictQR_Code)
        Me.Controls.Add(Me.PictPhoto)
        Me.Name = "FormPrintLic"
        Me.Text = "NomLic"
        CType(Me.PictPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictQR_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureLic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictPhoto As System.Windows.Forms.PictureBox
    Friend WithEvents PictQR_Code As System.Windows.Forms.PictureBox
    Friend WithEvents Lab_Club As System.Windows.Forms.Label
    Friend WithEvents Lab_NomPrenom As System.Windows.Forms.Label
    Friend WithEvents Lab_dateNaiss As System.Windows.Forms.Label
    Friend WithEvents Label_DateQual As System.Windows.Forms.Label
    Friend WithEvents Lab_dateFinVal As System.Windows.Forms.Label
    Friend WithEvents Lab_Fonctions As System.Windows.Forms.Label
    Friend WithEvents Lab_Licence As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Lab_age As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents OpenFilePhoto As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButtonFilePhoto As System.Windows.Forms.Button
    Friend WithEvents Lab_TypLic As System.Windows.Forms.Label
    Friend WithEvents PictureLic As System.Windows.Forms.PictureBox
    Friend WithEvents Button_CreeImg As System.Windows.Forms.Button
End Class
