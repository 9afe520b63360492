<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Blessure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Blessure))
        Me.Img_Corps = New System.Windows.Forms.PictureBox()
        Me.Button_Bl_1 = New System.Windows.Forms.Button()
        Me.Button_Bl_10 = New System.Windows.Forms.Button()
        Me.Button_Bl_4 = New System.Windows.Forms.Button()
        Me.Button_Bl_3 = New System.Windows.Forms.Button()
        Me.Button_Bl_9 = New System.Windows.Forms.Button()
        Me.Button_Bl_13 = New System.Windows.Forms.Button()
        Me.Button_Bl_14 = New System.Windows.Forms.Button()
        Me.Button_Bl_15 = New System.Windows.Forms.Button()
        Me.Button_Bl_16 = New System.Windows.Forms.Button()
        Me.Button_Bl_0 = New System.Windows.Forms.Button()
        Me.Button_Bl_11 = New System.Windows.Forms.Button()
        Me.Button_Bl_12 = New System.Windows.Forms.Button()
        Me.Button_Bl_8 = New System.Windows.Forms.Button()
        Me.Button_Bl_7 = New System.Windows.Forms.Button()
        Me.Button_Bl_6 = New System.Windows.Forms.Button()
        Me.Button_Bl_5 = New System.Windows.Forms.Button()
        Me.Button_Bl_2 = New System.Windows.Forms.Button()
        Me.Info_Blesse = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckBoxInterv = New System.Windows.Forms.CheckBox()
        Me.CheckBoxEvac = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RichText_Commentaire = New System.Windows.Forms.RichTextBox()
        Me.Button_Enregistrer = New System.Windows.Forms.Button()
        Me.Button_Effacer = New System.Windows.Forms.Button()
        Me.Button_Abandon = New System.Windows.Forms.Button()
        Me.Popup_Blessure = New System.Windows.Forms.Label()
        Me.TextLocBlessure = New System.Windows.Forms.RichTextBox()
        Me.Button_Bl_17 = New System.Windows.Forms.Button()
        Me.Button_Bl_18 = New System.Windows.Forms.Button()
        Me.Button_Bl_19 = New System.Windows.Forms.Button()
        Me.Button_Bl_20 = New System.Windows.Forms.Button()
        Me.Button_Bl_21 = New System.Windows.Forms.Button()
        Me.Button_Bl_22 = New System.Windows.Forms.Button()
        Me.Grp_Commotion = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_Comm = New System.Windows.Forms.Label()
        Me.ButtonAddCommotion = New System.Windows.Forms.Button()
        Me.ContextMenuCommotion = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RazCommotion = New System.Windows.Forms.ToolStripMenuItem()
        Me.Modif_Commotion = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.Img_Corps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuCommotion.SuspendLayout()
        Me.SuspendLayout()
        '
        'Img_Corps
        '
        Me.Img_Corps.Image = CType(resources.GetObject("Img_Corps.Image"), System.Drawing.Image)
        Me.Img_Corps.Location = New System.Drawing.Point(2, 0)
        Me.Img_Corps.Margin = New System.Windows.Forms.Padding(0)
        Me.Img_Corps.Name = "Img_Corps"
        Me.Img_Corps.Size = New System.Drawing.Size(268, 540)
        Me.Img_Corps.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Img_Corps.TabIndex = 0
        Me.Img_Corps.TabStop = False
        '
        'Button_Bl_1
        '
        Me.Button_Bl_1.AutoSize = True
        Me.Button_Bl_1.BackColor = System.Drawing.Color.White
        Me.Button_Bl_1.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_1.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_1.Location = New System.Drawing.Point(123, 9)
        Me.Button_Bl_1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_1.Name = "Button_Bl_1"
        Me.Button_Bl_1.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_1.TabIndex = 1
        Me.Button_Bl_1.Tag = "1"
        Me.Button_Bl_1.UseVisualStyleBackColor = False
        '
        'Button_Bl_10
        '
        Me.Button_Bl_10.AutoSize = True
        Me.Button_Bl_10.BackColor = System.Drawing.Color.White
        Me.Button_Bl_10.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_10.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_10.Location = New System.Drawing.Point(206, 293)
        Me.Button_Bl_10.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_10.Name = "Button_Bl_10"
        Me.Button_Bl_10.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_10.TabIndex = 2
        Me.Button_Bl_10.Tag = "10"
        Me.Button_Bl_10.UseVisualStyleBackColor = False
        '
        'Button_Bl_4
        '
        Me.Button_Bl_4.AutoSize = True
        Me.Button_Bl_4.BackColor = System.Drawing.Color.White
        Me.Button_Bl_4.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_4.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_4.Location = New System.Drawing.Point(179, 88)
        Me.Button_Bl_4.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_4.Name = "Button_Bl_4"
        Me.Button_Bl_4.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_4.TabIndex = 3
        Me.Button_Bl_4.Tag = "4"
        Me.Button_Bl_4.UseVisualStyleBackColor = False
        '
        'Button_Bl_3
        '
        Me.Button_Bl_3.AutoSize = True
        Me.Button_Bl_3.BackColor = System.Drawing.Color.White
        Me.Button_Bl_3.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_3.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_3.Location = New System.Drawing.Point(56, 88)
        Me.Button_Bl_3.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_3.Name = "Button_Bl_3"
        Me.Button_Bl_3.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_3.TabIndex = 4
        Me.Button_Bl_3.Tag = "3"
        Me.Button_Bl_3.UseVisualStyleBackColor = False
        '
        'Button_Bl_9
        '
        Me.Button_Bl_9.AutoSize = True
        Me.Button_Bl_9.BackColor = System.Drawing.Color.White
        Me.Button_Bl_9.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_9.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_9.Location = New System.Drawing.Point(35, 293)
        Me.Button_Bl_9.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_9.Name = "Button_Bl_9"
        Me.Button_Bl_9.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_9.TabIndex = 5
        Me.Button_Bl_9.Tag = "9"
        Me.Button_Bl_9.UseVisualStyleBackColor = False
        '
        'Button_Bl_13
        '
        Me.Button_Bl_13.AutoSize = True
        Me.Button_Bl_13.BackColor = System.Drawing.Color.White
        Me.Button_Bl_13.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_13.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_13.Location = New System.Drawing.Point(91, 490)
        Me.Button_Bl_13.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_13.Name = "Button_Bl_13"
        Me.Button_Bl_13.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_13.TabIndex = 6
        Me.Button_Bl_13.Tag = "13"
        Me.Button_Bl_13.UseVisualStyleBackColor = False
        '
        'Button_Bl_14
        '
        Me.Button_Bl_14.AutoSize = True
        Me.Button_Bl_14.BackColor = System.Drawing.Color.White
        Me.Button_Bl_14.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_14.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_14.Location = New System.Drawing.Point(147, 490)
        Me.Button_Bl_14.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_14.Name = "Button_Bl_14"
        Me.Button_Bl_14.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_14.TabIndex = 7
        Me.Button_Bl_14.Tag = "14"
        Me.Button_Bl_14.UseVisualStyleBackColor = False
        '
        'Button_Bl_15
        '
        Me.Button_Bl_15.AutoSize = True
        Me.Button_Bl_15.BackColor = System.Drawing.Color.White
        Me.Button_Bl_15.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_15.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_15.Location = New System.Drawing.Point(91, 426)
        Me.Button_Bl_15.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_15.Name = "Button_Bl_15"
        Me.Button_Bl_15.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_15.TabIndex = 8
        Me.Button_Bl_15.Tag = "15"
        Me.Button_Bl_15.UseVisualStyleBackColor = False
        '
        'Button_Bl_16
        '
        Me.Button_Bl_16.AutoSize = True
        Me.Button_Bl_16.BackColor = System.Drawing.Color.White
        Me.Button_Bl_16.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_16.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_16.Location = New System.Drawing.Point(147, 426)
        Me.Button_Bl_16.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_16.Name = "Button_Bl_16"
        Me.Button_Bl_16.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_16.TabIndex = 9
        Me.Button_Bl_16.Tag = "16"
        Me.Button_Bl_16.UseVisualStyleBackColor = False
        '
        'Button_Bl_0
        '
        Me.Button_Bl_0.AutoSize = True
        Me.Button_Bl_0.BackColor = System.Drawing.Color.White
        Me.Button_Bl_0.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_0.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_0.Location = New System.Drawing.Point(123, 198)
        Me.Button_Bl_0.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_0.Name = "Button_Bl_0"
        Me.Button_Bl_0.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_0.TabIndex = 10
        Me.Button_Bl_0.Tag = "0"
        Me.Button_Bl_0.UseVisualStyleBackColor = False
        '
        'Button_Bl_11
        '
        Me.Button_Bl_11.AutoSize = True
        Me.Button_Bl_11.BackColor = System.Drawing.Color.White
        Me.Button_Bl_11.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_11.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_11.Location = New System.Drawing.Point(91, 370)
        Me.Button_Bl_11.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_11.Name = "Button_Bl_11"
        Me.Button_Bl_11.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_11.TabIndex = 11
        Me.Button_Bl_11.Tag = "11"
        Me.Button_Bl_11.UseVisualStyleBackColor = False
        '
        'Button_Bl_12
        '
        Me.Button_Bl_12.AutoSize = True
        Me.Button_Bl_12.BackColor = System.Drawing.Color.White
        Me.Button_Bl_12.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_12.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_12.Location = New System.Drawing.Point(147, 370)
        Me.Button_Bl_12.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_12.Name = "Button_Bl_12"
        Me.Button_Bl_12.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_12.TabIndex = 12
        Me.Button_Bl_12.Tag = "12"
        Me.Button_Bl_12.UseVisualStyleBackColor = False
        '
        'Button_Bl_8
        '
        Me.Button_Bl_8.AutoSize = True
        Me.Button_Bl_8.BackColor = System.Drawing.Color.White
        Me.Button_Bl_8.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_8.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_8.Location = New System.Drawing.Point(198, 198)
        Me.Button_Bl_8.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_8.Name = "Button_Bl_8"
        Me.Button_Bl_8.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_8.TabIndex = 13
        Me.Button_Bl_8.Tag = "8"
        Me.Button_Bl_8.UseVisualStyleBackColor = False
        '
        'Button_Bl_7
        '
        Me.Button_Bl_7.AutoSize = True
        Me.Button_Bl_7.BackColor = System.Drawing.Color.White
        Me.Button_Bl_7.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_7.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_7.Location = New System.Drawing.Point(56, 198)
        Me.Button_Bl_7.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_7.Name = "Button_Bl_7"
        Me.Button_Bl_7.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_7.TabIndex = 14
        Me.Button_Bl_7.Tag = "7"
        Me.Button_Bl_7.UseVisualStyleBackColor = False
        '
        'Button_Bl_6
        '
        Me.Button_Bl_6.AutoSize = True
        Me.Button_Bl_6.BackColor = System.Drawing.Color.White
        Me.Button_Bl_6.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_6.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_6.Location = New System.Drawing.Point(198, 141)
        Me.Button_Bl_6.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_6.Name = "Button_Bl_6"
        Me.Button_Bl_6.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_6.TabIndex = 15
        Me.Button_Bl_6.Tag = "6"
        Me.Button_Bl_6.UseVisualStyleBackColor = False
        '
        'Button_Bl_5
        '
        Me.Button_Bl_5.AutoSize = True
        Me.Button_Bl_5.BackColor = System.Drawing.Color.White
        Me.Button_Bl_5.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_5.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_5.Location = New System.Drawing.Point(56, 141)
        Me.Button_Bl_5.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_5.Name = "Button_Bl_5"
        Me.Button_Bl_5.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_5.TabIndex = 16
        Me.Button_Bl_5.Tag = "5"
        Me.Button_Bl_5.UseVisualStyleBackColor = False
        '
        'Button_Bl_2
        '
        Me.Button_Bl_2.AutoSize = True
        Me.Button_Bl_2.BackColor = System.Drawing.Color.White
        Me.Button_Bl_2.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button_Bl_2.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_2.Location = New System.Drawing.Point(223, 40)
        Me.Button_Bl_2.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_2.Name = "Button_Bl_2"
        Me.Button_Bl_2.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_2.TabIndex = 17
        Me.Button_Bl_2.Tag = "2"
        Me.Button_Bl_2.UseVisualStyleBackColor = False
        '
        'Info_Blesse
        '
        Me.Info_Blesse.AutoSize = True
        Me.Info_Blesse.Location = New System.Drawing.Point(331, 9)
        Me.Info_Blesse.Name = "Info_Blesse"
        Me.Info_Blesse.Size = New System.Drawing.Size(297, 20)
        Me.Info_Blesse.TabIndex = 19
        Me.Info_Blesse.Text = "NOM Prenom - Licence  0000000000000"
        Me.Info_Blesse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(321, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Localisation Blessure"
        '
        'CheckBoxInterv
        '
        Me.CheckBoxInterv.AutoSize = True
        Me.CheckBoxInterv.Location = New System.Drawing.Point(324, 155)
        Me.CheckBoxInterv.Name = "CheckBoxInterv"
        Me.CheckBoxInterv.Size = New System.Drawing.Size(216, 24)
        Me.CheckBoxInterv.TabIndex = 21
        Me.CheckBoxInterv.Text = "Intervention Corps Médical"
        Me.CheckBoxInterv.UseVisualStyleBackColor = True
        '
        'CheckBoxEvac
        '
        Me.CheckBoxEvac.AutoSize = True
        Me.CheckBoxEvac.Location = New System.Drawing.Point(324, 185)
        Me.CheckBoxEvac.Name = "CheckBoxEvac"
        Me.CheckBoxEvac.Size = New System.Drawing.Size(174, 24)
        Me.CheckBoxEvac.TabIndex = 22
        Me.CheckBoxEvac.Text = "Evacuation Sanitaire"
        Me.CheckBoxEvac.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(320, 212)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Commentaire"
        '
        'RichText_Commentaire
        '
        Me.RichText_Commentaire.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichText_Commentaire.Location = New System.Drawing.Point(273, 231)
        Me.RichText_Commentaire.Name = "RichText_Commentaire"
        Me.RichText_Commentaire.Size = New System.Drawing.Size(510, 81)
        Me.RichText_Commentaire.TabIndex = 24
        Me.RichText_Commentaire.Text = ""
        '
        'Button_Enregistrer
        '
        Me.Button_Enregistrer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Enregistrer.Location = New System.Drawing.Point(282, 482)
        Me.Button_Enregistrer.Name = "Button_Enregistrer"
        Me.Button_Enregistrer.Size = New System.Drawing.Size(148, 31)
        Me.Button_Enregistrer.TabIndex = 25
        Me.Button_Enregistrer.Text = "Enregistrer Blessure"
        Me.Button_Enregistrer.UseVisualStyleBackColor = True
        '
        'Button_Effacer
        '
        Me.Button_Effacer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Effacer.Location = New System.Drawing.Point(281, 318)
        Me.Button_Effacer.Name = "Button_Effacer"
        Me.Button_Effacer.Size = New System.Drawing.Size(148, 31)
        Me.Button_Effacer.TabIndex = 26
        Me.Button_Effacer.Text = "Effacer Blessure"
        Me.Button_Effacer.UseVisualStyleBackColor = True
        '
        'Button_Abandon
        '
        Me.Button_Abandon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Abandon.Location = New System.Drawing.Point(480, 482)
        Me.Button_Abandon.Name = "Button_Abandon"
        Me.Button_Abandon.Size = New System.Drawing.Size(148, 31)
        Me.Button_Abandon.TabIndex = 27
        Me.Button_Abandon.Text = "Abandon"
        Me.Button_Abandon.UseVisualStyleBackColor = True
        '
        'Popup_Blessure
        '
        Me.Popup_Blessure.AutoSize = True
        Me.Popup_Blessure.BackColor = System.Drawing.Color.Lime
        Me.Popup_Blessure.Enabled = False
        Me.Popup_Blessure.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Popup_Blessure.Location = New System.Drawing.Point(143, 0)
        Me.Popup_Blessure.Margin = New System.Windows.Forms.Padding(0)
        Me.Popup_Blessure.Name = "Popup_Blessure"
        Me.Popup_Blessure.Size = New System.Drawing.Size(91, 15)
        Me.Popup_Blessure.TabIndex = 0
        Me.Popup_Blessure.Text = "Epaule Gauche"
        Me.Popup_Blessure.Visible = False
        '
        'TextLocBlessure
        '
        Me.TextLocBlessure.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextLocBlessure.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLocBlessure.Location = New System.Drawing.Point(323, 48)
        Me.TextLocBlessure.Name = "TextLocBlessure"
        Me.TextLocBlessure.ReadOnly = True
        Me.TextLocBlessure.Size = New System.Drawing.Size(448, 101)
        Me.TextLocBlessure.TabIndex = 28
        Me.TextLocBlessure.Text = ""
        '
        'Button_Bl_17
        '
        Me.Button_Bl_17.AutoSize = True
        Me.Button_Bl_17.BackColor = System.Drawing.Color.White
        Me.Button_Bl_17.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_17.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_17.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_17.Location = New System.Drawing.Point(82, 302)
        Me.Button_Bl_17.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_17.Name = "Button_Bl_17"
        Me.Button_Bl_17.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_17.TabIndex = 29
        Me.Button_Bl_17.Tag = "17"
        Me.Button_Bl_17.UseVisualStyleBackColor = False
        '
        'Button_Bl_18
        '
        Me.Button_Bl_18.AutoSize = True
        Me.Button_Bl_18.BackColor = System.Drawing.Color.White
        Me.Button_Bl_18.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_18.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_18.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_18.Location = New System.Drawing.Point(163, 302)
        Me.Button_Bl_18.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_18.Name = "Button_Bl_18"
        Me.Button_Bl_18.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_18.TabIndex = 30
        Me.Button_Bl_18.Tag = "18"
        Me.Button_Bl_18.UseVisualStyleBackColor = False
        '
        'Button_Bl_19
        '
        Me.Button_Bl_19.AutoSize = True
        Me.Button_Bl_19.BackColor = System.Drawing.Color.White
        Me.Button_Bl_19.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_19.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_19.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_19.Location = New System.Drawing.Point(82, 240)
        Me.Button_Bl_19.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_19.Name = "Button_Bl_19"
        Me.Button_Bl_19.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_19.TabIndex = 31
        Me.Button_Bl_19.Tag = "19"
        Me.Button_Bl_19.UseVisualStyleBackColor = False
        '
        'Button_Bl_20
        '
        Me.Button_Bl_20.AutoSize = True
        Me.Button_Bl_20.BackColor = System.Drawing.Color.White
        Me.Button_Bl_20.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_20.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_20.Location = New System.Drawing.Point(163, 240)
        Me.Button_Bl_20.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_20.Name = "Button_Bl_20"
        Me.Button_Bl_20.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_20.TabIndex = 32
        Me.Button_Bl_20.Tag = "20"
        Me.Button_Bl_20.UseVisualStyleBackColor = False
        '
        'Button_Bl_21
        '
        Me.Button_Bl_21.AutoSize = True
        Me.Button_Bl_21.BackColor = System.Drawing.Color.White
        Me.Button_Bl_21.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_21.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_21.Location = New System.Drawing.Point(35, 240)
        Me.Button_Bl_21.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_21.Name = "Button_Bl_21"
        Me.Button_Bl_21.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_21.TabIndex = 33
        Me.Button_Bl_21.Tag = "21"
        Me.Button_Bl_21.UseVisualStyleBackColor = False
        '
        'Button_Bl_22
        '
        Me.Button_Bl_22.AutoSize = True
        Me.Button_Bl_22.BackColor = System.Drawing.Color.White
        Me.Button_Bl_22.BackgroundImage = My.Resources.Resources.blessure
        Me.Button_Bl_22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Button_Bl_22.ForeColor = System.Drawing.Color.White
        Me.Button_Bl_22.Location = New System.Drawing.Point(206, 240)
        Me.Button_Bl_22.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Bl_22.Name = "Button_Bl_22"
        Me.Button_Bl_22.Size = New System.Drawing.Size(28, 28)
        Me.Button_Bl_22.TabIndex = 34
        Me.Button_Bl_22.Tag = "22"
        Me.Button_Bl_22.UseVisualStyleBackColor = False
        '
        'Grp_Commotion
        '
        Me.Grp_Commotion.AutoScroll = True
        Me.Grp_Commotion.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.Grp_Commotion.ColumnCount = 1
        Me.Grp_Commotion.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Grp_Commotion.Location = New System.Drawing.Point(282, 371)
        Me.Grp_Commotion.Name = "Grp_Commotion"
        Me.Grp_Commotion.RowCount = 5
        Me.Grp_Commotion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.Grp_Commotion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.Grp_Commotion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.Grp_Commotion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.Grp_Commotion.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.Grp_Commotion.Size = New System.Drawing.Size(490, 105)
        Me.Grp_Commotion.TabIndex = 35
        '
        'Label_Comm
        '
        Me.Label_Comm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Comm.ForeColor = System.Drawing.Color.Blue
        Me.Label_Comm.Location = New System.Drawing.Point(278, 352)
        Me.Label_Comm.Name = "Label_Comm"
        Me.Label_Comm.Size = New System.Drawing.Size(472, 16)
        Me.Label_Comm.TabIndex = 36
        Me.Label_Comm.Text = "Localisation Blessure"
        Me.Label_Comm.Visible = False
        '
        'ButtonAddCommotion
        '
        Me.ButtonAddCommotion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAddCommotion.Location = New System.Drawing.Point(563, 318)
        Me.ButtonAddCommotion.Name = "ButtonAddCommotion"
        Me.ButtonAddCommotion.Size = New System.Drawing.Size(208, 31)
        Me.ButtonAddCommotion.TabIndex = 36
        Me.ButtonAddCommotion.Text = "Ajouter Protocole Commotion"
        Me.ButtonAddCommotion.UseVisualStyleBackColor = True
        '
        'ContextMenuCommotion
        '
        Me.ContextMenuCommotion.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RazCommotion, Me.Modif_Commotion})
        Me.ContextMenuCommotion.Name = "ContextMenuCommotion"
        Me.ContextMenuCommotion.Size = New System.Drawing.Size(196, 48)
        '
        'RazCommotion
        '
        Me.RazCommotion.Name = "RazCommotion"
        Me.RazCommotion.Size = New System.Drawing.Size(195, 22)
        Me.RazCommotion.Text = "Effacer Enregistrement"
        '
        'Modif_Commotion
        '
        Me.Modif_Commotion.Name = "Modif_Commotion"
        Me.Modif_Commotion.Size = New System.Drawing.Size(195, 22)
        Me.Modif_Commotion.Text = "Inversion Poursuite Jeu"
        '
        'Form_Blessure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(784, 521)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label_Comm)
        Me.Controls.Add(Me.ButtonAddCommotion)
        Me.Controls.Add(Me.Grp_Commotion)
        Me.Controls.Add(Me.Button_Bl_22)
        Me.Controls.Add(Me.Button_Bl_21)
        Me.Controls.Add(Me.Button_Bl_20)
        Me.Controls.Add(Me.Button_Bl_19)
        Me.Controls.Add(Me.Button_Bl_18)
        Me.Controls.Add(Me.Button_Bl_17)
        Me.Controls.Add(Me.TextLocBlessure)
        Me.Controls.Add(Me.Popup_Blessure)
        Me.Controls.Add(Me.Button_Abandon)
        Me.Controls.Add(Me.Button_Effacer)
        Me.Controls.Add(Me.Button_Enregistrer)
        Me.Controls.Add(Me.RichText_Commentaire)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CheckBoxEvac)
        Me.Controls.Add(Me.CheckBoxInterv)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Info_Blesse)
        Me.Controls.Add(Me.Button_Bl_2)
        Me.Controls.Add(Me.Button_Bl_5)
        Me.Controls.Add(Me.Button_Bl_6)
        Me.Controls.Add(Me.Button_Bl_7)
        Me.Controls.Add(Me.Button_Bl_8)
        Me.Controls.Add(Me.Button_Bl_12)
        Me.Controls.Add(Me.Button_Bl_11)
        Me.Controls.Add(Me.Button_Bl_0)
        Me.Controls.Add(Me.Button_Bl_16)
        Me.Controls.Add(Me.Button_Bl_15)
        Me.Controls.Add(Me.Button_Bl_14)
        Me.Controls.Add(Me.Button_Bl_13)
        Me.Controls.Add(Me.Button_Bl_9)
        Me.Controls.Add(Me.Button_Bl_3)
        Me.Controls.Add(Me.Button_Bl_4)
        Me.Controls.Add(Me.Button_Bl_10)
        Me.Controls.Add(Me.Button_Bl_1)
        Me.Controls.Add(Me.Img_Corps)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "Form_Blessure"
        Me.ShowInTaskbar = False
        Me.Text = "Blessure Joueur "
        CType(Me.Img_Corps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuCommotion.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Img_Corps As System.Windows.Forms.PictureBox
    Friend WithEvents Button_Bl_1 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_10 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_4 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_3 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_9 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_13 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_14 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_15 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_16 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_0 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_11 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_12 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_8 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_7 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_6 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_5 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_2 As System.Windows.Forms.Button
    Friend WithEvents Info_Blesse As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxInterv As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxEvac As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RichText_Commentaire As System.Windows.Forms.RichTextBox
    Friend WithEvents Button_Enregistrer As System.Windows.Forms.Button
    Friend WithEvents Button_Effacer As System.Windows.Forms.Button
    Friend WithEvents Button_Abandon As System.Windows.Forms.Button
    Friend WithEvents Popup_Blessure As System.Windows.Forms.Label
    Friend WithEvents TextLocBlessure As System.Windows.Forms.RichTextBox
    Friend WithEvents Button_Bl_17 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_18 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_19 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_20 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_21 As System.Windows.Forms.Button
    Friend WithEvents Button_Bl_22 As System.Windows.Forms.Button
    Friend WithEvents Grp_Commotion As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_Comm As System.Windows.Forms.Label
    Friend WithEvents ButtonAddCommotion As Button
    Friend WithEvents ContextMenuCommotion As ContextMenuStrip
    Friend WithEvents RazCommotion As ToolStripMenuItem
    Friend WithEvents Modif_Commotion As ToolStripMenuItem
End Class
