<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_SelectionFeuille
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_SelectionFeuille))
        Me.LabelClub = New System.Windows.Forms.Label()
        Me.LabelLigue = New System.Windows.Forms.Label()
        Me.LabelComité = New System.Windows.Forms.Label()
        Me.ButtonSaisie = New System.Windows.Forms.Button()
        Me.ButtonAbandon = New System.Windows.Forms.Button()
        Me.MonthCalendar = New Pabo.Calendar.MonthCalendar()
        Me.LabelDate = New System.Windows.Forms.Label()
        Me.ComboRencontre = New SaisieFeuilleHand.Hst_ComboSense()
        Me.ComboClub = New SaisieFeuilleHand.Hst_ComboSense()
        Me.ComboLigue = New SaisieFeuilleHand.Hst_ComboSense()
        Me.ComboComite = New SaisieFeuilleHand.Hst_ComboSense()
        Me.SuspendLayout()
        '
        'LabelClub
        '
        Me.LabelClub.AutoSize = True
        Me.LabelClub.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelClub.Location = New System.Drawing.Point(119, 69)
        Me.LabelClub.Name = "LabelClub"
        Me.LabelClub.Size = New System.Drawing.Size(47, 16)
        Me.LabelClub.TabIndex = 0
        Me.LabelClub.Text = "Club :"
        '
        'LabelLigue
        '
        Me.LabelLigue.AutoSize = True
        Me.LabelLigue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLigue.Location = New System.Drawing.Point(112, 16)
        Me.LabelLigue.Name = "LabelLigue"
        Me.LabelLigue.Size = New System.Drawing.Size(54, 16)
        Me.LabelLigue.TabIndex = 2
        Me.LabelLigue.Text = "Ligue :"
        '
        'LabelComité
        '
        Me.LabelComité.AutoSize = True
        Me.LabelComité.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelComité.Location = New System.Drawing.Point(102, 42)
        Me.LabelComité.Name = "LabelComité"
        Me.LabelComité.Size = New System.Drawing.Size(64, 16)
        Me.LabelComité.TabIndex = 4
        Me.LabelComité.Text = "Comité :"
        '
        'ButtonSaisie
        '
        Me.ButtonSaisie.Font = New System.Drawing.Font("Modern No. 20", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSaisie.Location = New System.Drawing.Point(113, 334)
        Me.ButtonSaisie.Name = "ButtonSaisie"
        Me.ButtonSaisie.Size = New System.Drawing.Size(134, 25)
        Me.ButtonSaisie.TabIndex = 18
        Me.ButtonSaisie.Text = "Saisie Feuille"
        Me.ButtonSaisie.UseVisualStyleBackColor = True
        '
        'ButtonAbandon
        '
        Me.ButtonAbandon.Font = New System.Drawing.Font("Modern No. 20", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAbandon.Location = New System.Drawing.Point(328, 334)
        Me.ButtonAbandon.Name = "ButtonAbandon"
        Me.ButtonAbandon.Size = New System.Drawing.Size(134, 25)
        Me.ButtonAbandon.TabIndex = 19
        Me.ButtonAbandon.Text = "Abandon"
        Me.ButtonAbandon.UseVisualStyleBackColor = True
        '
        'MonthCalendar
        '
        Me.MonthCalendar.ActiveMonth.Month = 11
        Me.MonthCalendar.ActiveMonth.Year = 2010
        Me.MonthCalendar.Culture = New System.Globalization.CultureInfo("fr-FR")
        Me.MonthCalendar.Enabled = False
        Me.MonthCalendar.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar.ImageList = Nothing
        Me.MonthCalendar.Location = New System.Drawing.Point(560, 11)
        Me.MonthCalendar.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar.MinDate = New Date(2019, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar.Month.BackgroundImage = Nothing
        Me.MonthCalendar.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar.Name = "MonthCalendar"
        Me.MonthCalendar.SelectionMode = Pabo.Calendar.mcSelectionMode.One
        Me.MonthCalendar.Size = New System.Drawing.Size(234, 176)
        Me.MonthCalendar.TabIndex = 32
        Me.MonthCalendar.Visible = False
        Me.MonthCalendar.Weekdays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        '
        'LabelDate
        '
        Me.LabelDate.AutoSize = True
        Me.LabelDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDate.Location = New System.Drawing.Point(163, 171)
        Me.LabelDate.Name = "LabelDate"
        Me.LabelDate.Size = New System.Drawing.Size(193, 16)
        Me.LabelDate.TabIndex = 33
        Me.LabelDate.Text = "Samedi 30 Novembre 2010"
        Me.LabelDate.Visible = False
        '
        'ComboRencontre
        '
        Me.ComboRencontre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboRencontre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboRencontre.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboRencontre.Enabled = False
        Me.ComboRencontre.FormattingEnabled = True
        Me.ComboRencontre.HstIntelliSense = True
        Me.ComboRencontre.ListeItem = New String(-1) {}
        Me.ComboRencontre.Location = New System.Drawing.Point(166, 193)
        Me.ComboRencontre.Name = "ComboRencontre"
        Me.ComboRencontre.Size = New System.Drawing.Size(562, 21)
        Me.ComboRencontre.TabIndex = 30
        Me.ComboRencontre.Text = "Choisir..."
        Me.ComboRencontre.Visible = False
        '
        'ComboClub
        '
        Me.ComboClub.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboClub.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboClub.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboClub.FormattingEnabled = True
        Me.ComboClub.HstIntelliSense = True
        Me.ComboClub.ListeItem = New String(-1) {}
        Me.ComboClub.Location = New System.Drawing.Point(166, 69)
        Me.ComboClub.Name = "ComboClub"
        Me.ComboClub.Size = New System.Drawing.Size(360, 21)
        Me.ComboClub.TabIndex = 24
        Me.ComboClub.Text = "Choisir..."
        '
        'ComboLigue
        '
        Me.ComboLigue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboLigue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboLigue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboLigue.FormattingEnabled = True
        Me.ComboLigue.HstIntelliSense = True
        Me.ComboLigue.ListeItem = New String(-1) {}
        Me.ComboLigue.Location = New System.Drawing.Point(165, 11)
        Me.ComboLigue.Name = "ComboLigue"
        Me.ComboLigue.Size = New System.Drawing.Size(360, 21)
        Me.ComboLigue.TabIndex = 23
        Me.ComboLigue.Text = "Choisir..."
        '
        'ComboComite
        '
        Me.ComboComite.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboComite.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboComite.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboComite.FormattingEnabled = True
        Me.ComboComite.HstIntelliSense = True
        Me.ComboComite.ListeItem = New String(-1) {}
        Me.ComboComite.Location = New System.Drawing.Point(165, 41)
        Me.ComboComite.Name = "ComboComite"
        Me.ComboComite.Size = New System.Drawing.Size(360, 21)
        Me.ComboComite.TabIndex = 22
        Me.ComboComite.Text = "Choisir..."
        '
        'Form_SelectionFeuille
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(806, 385)
        Me.Controls.Add(Me.LabelDate)
        Me.Controls.Add(Me.MonthCalendar)
        Me.Controls.Add(Me.ComboRencontre)
        Me.Controls.Add(Me.ComboClub)
        Me.Controls.Add(Me.ComboLigue)
        Me.Controls.Add(Me.ComboComite)
        Me.Controls.Add(Me.ButtonAbandon)
        Me.Controls.Add(Me.ButtonSaisie)
        Me.Controls.Add(Me.LabelComité)
        Me.Controls.Add(Me.LabelLigue)
        Me.Controls.Add(Me.LabelClub)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(40, 20)
        Me.Name = "Form_SelectionFeuille"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Selection Feuille"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelClub As System.Windows.Forms.Label
    Friend WithEvents LabelLigue As System.Windows.Forms.Label
    Friend WithEvents LabelComité As System.Windows.Forms.Label
    Friend WithEvents ButtonSaisie As System.Windows.Forms.Button
    Friend WithEvents ButtonAbandon As System.Windows.Forms.Button
    Friend WithEvents ComboComite As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents ComboLigue As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents ComboClub As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents ComboRencontre As SaisieFeuilleHand.Hst_ComboSense
    Friend WithEvents MonthCalendar As Pabo.Calendar.MonthCalendar
    Friend WithEvents LabelDate As System.Windows.Forms.Label
End Class
