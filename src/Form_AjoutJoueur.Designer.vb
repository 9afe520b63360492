<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_AjoutJoueur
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
        Me.LabelAjout = New System.Windows.Forms.Label()
        Me.LabelNom = New System.Windows.Forms.Label()
        Me.TextNom = New System.Windows.Forms.TextBox()
        Me.LabelPrenom = New System.Windows.Forms.Label()
        Me.TextPrenom = New System.Windows.Forms.TextBox()
        Me.LabelLicence = New System.Windows.Forms.Label()
        Me.TextLicence = New System.Windows.Forms.TextBox()
        Me.LabelNumero = New System.Windows.Forms.Label()
        Me.TextNumero = New System.Windows.Forms.TextBox()
        Me.ButtonRecherche = New System.Windows.Forms.Button()
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.ButtonAjout = New System.Windows.Forms.Button()
        Me.ButtonAnnuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelAjout
        '
        Me.LabelAjout.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAjout.Location = New System.Drawing.Point(12, 9)
        Me.LabelAjout.Name = "LabelAjout"
        Me.LabelAjout.Size = New System.Drawing.Size(400, 25)
        Me.LabelAjout.TabIndex = 0
        Me.LabelAjout.Text = "AJOUT JOUEUR"
        '
        'LabelNom
        '
        Me.LabelNom.AutoSize = True
        Me.LabelNom.Location = New System.Drawing.Point(12, 48)
        Me.LabelNom.Name = "LabelNom"
        Me.LabelNom.Size = New System.Drawing.Size(29, 13)
        Me.LabelNom.TabIndex = 1
        Me.LabelNom.Text = "Nom"
        '
        'TextNom
        '
        Me.TextNom.Location = New System.Drawing.Point(110, 45)
        Me.TextNom.Name = "TextNom"
        Me.TextNom.Size = New System.Drawing.Size(200, 20)
        Me.TextNom.TabIndex = 2
        '
        'LabelPrenom
        '
        Me.LabelPrenom.AutoSize = True
        Me.LabelPrenom.Location = New System.Drawing.Point(12, 76)
        Me.LabelPrenom.Name = "LabelPrenom"
        Me.LabelPrenom.Size = New System.Drawing.Size(43, 13)
        Me.LabelPrenom.TabIndex = 3
        Me.LabelPrenom.Text = "Prénom"
        '
        'TextPrenom
        '
        Me.TextPrenom.Location = New System.Drawing.Point(110, 73)
        Me.TextPrenom.Name = "TextPrenom"
        Me.TextPrenom.Size = New System.Drawing.Size(200, 20)
        Me.TextPrenom.TabIndex = 4
        '
        'LabelLicence
        '
        Me.LabelLicence.AutoSize = True
        Me.LabelLicence.Location = New System.Drawing.Point(12, 104)
        Me.LabelLicence.Name = "LabelLicence"
        Me.LabelLicence.Size = New System.Drawing.Size(60, 13)
        Me.LabelLicence.TabIndex = 5
        Me.LabelLicence.Text = "N° Licence"
        '
        'TextLicence
        '
        Me.TextLicence.Location = New System.Drawing.Point(110, 101)
        Me.TextLicence.Name = "TextLicence"
        Me.TextLicence.Size = New System.Drawing.Size(200, 20)
        Me.TextLicence.TabIndex = 6
        '
        'LabelNumero
        '
        Me.LabelNumero.AutoSize = True
        Me.LabelNumero.Location = New System.Drawing.Point(12, 132)
        Me.LabelNumero.Name = "LabelNumero"
        Me.LabelNumero.Size = New System.Drawing.Size(83, 13)
        Me.LabelNumero.TabIndex = 7
        Me.LabelNumero.Text = "N° de maillot"
        '
        'TextNumero
        '
        Me.TextNumero.Location = New System.Drawing.Point(110, 129)
        Me.TextNumero.Name = "TextNumero"
        Me.TextNumero.Size = New System.Drawing.Size(50, 20)
        Me.TextNumero.TabIndex = 8
        '
        'ButtonRecherche
        '
        Me.ButtonRecherche.Location = New System.Drawing.Point(320, 99)
        Me.ButtonRecherche.Name = "ButtonRecherche"
        Me.ButtonRecherche.Size = New System.Drawing.Size(92, 23)
        Me.ButtonRecherche.TabIndex = 9
        Me.ButtonRecherche.Text = "Rechercher"
        Me.ButtonRecherche.UseVisualStyleBackColor = True
        '
        'LabelInfo
        '
        Me.LabelInfo.ForeColor = System.Drawing.Color.Red
        Me.LabelInfo.Location = New System.Drawing.Point(12, 160)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(400, 30)
        Me.LabelInfo.TabIndex = 10
        '
        'ButtonAjout
        '
        Me.ButtonAjout.Location = New System.Drawing.Point(220, 195)
        Me.ButtonAjout.Name = "ButtonAjout"
        Me.ButtonAjout.Size = New System.Drawing.Size(92, 28)
        Me.ButtonAjout.TabIndex = 11
        Me.ButtonAjout.Text = "Ajouter"
        Me.ButtonAjout.UseVisualStyleBackColor = True
        '
        'ButtonAnnuler
        '
        Me.ButtonAnnuler.Location = New System.Drawing.Point(320, 195)
        Me.ButtonAnnuler.Name = "ButtonAnnuler"
        Me.ButtonAnnuler.Size = New System.Drawing.Size(92, 28)
        Me.ButtonAnnuler.TabIndex = 12
        Me.ButtonAnnuler.Text = "Annuler"
        Me.ButtonAnnuler.UseVisualStyleBackColor = True
        '
        'Form_AjoutJoueur
        '
        Me.AcceptButton = Me.ButtonAjout
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonAnnuler
        Me.ClientSize = New System.Drawing.Size(424, 235)
        Me.Controls.Add(Me.ButtonAnnuler)
        Me.Controls.Add(Me.ButtonAjout)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.ButtonRecherche)
        Me.Controls.Add(Me.TextNumero)
        Me.Controls.Add(Me.LabelNumero)
        Me.Controls.Add(Me.TextLicence)
        Me.Controls.Add(Me.LabelLicence)
        Me.Controls.Add(Me.TextPrenom)
        Me.Controls.Add(Me.LabelPrenom)
        Me.Controls.Add(Me.TextNom)
        Me.Controls.Add(Me.LabelNom)
        Me.Controls.Add(Me.LabelAjout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_AjoutJoueur"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ajout"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelAjout As System.Windows.Forms.Label
    Friend WithEvents LabelNom As System.Windows.Forms.Label
    Friend WithEvents TextNom As System.Windows.Forms.TextBox
    Friend WithEvents LabelPrenom As System.Windows.Forms.Label
    Friend WithEvents TextPrenom As System.Windows.Forms.TextBox
    Friend WithEvents LabelLicence As System.Windows.Forms.Label
    Friend WithEvents TextLicence As System.Windows.Forms.TextBox
    Friend WithEvents LabelNumero As System.Windows.Forms.Label
    Friend WithEvents TextNumero As System.Windows.Forms.TextBox
    Friend WithEvents ButtonRecherche As System.Windows.Forms.Button
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents ButtonAjout As System.Windows.Forms.Button
    Friend WithEvents ButtonAnnuler As System.Windows.Forms.Button
End Class
