<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaisieFeuilles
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
        Me.MenuPrincipal = New System.Windows.Forms.MenuStrip()
        Me.MenuFichConnexion = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConnexion = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSelClub = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTelech = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFeuilles = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSaisie = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuRecherche = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuImporteUsb = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEnvoiMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuImporteMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuPdfVierge = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPdfViergeBeach = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuBases = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSauveBase = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuRestaureBase = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCompacte = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLicences = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuImportePhoto = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPhotos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCreeClef = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAPropos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAide = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAideTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuMaj = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelEtat = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoMaj = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuPrincipal.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuPrincipal
        '
        Me.MenuPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFichConnexion, Me.MenuFeuilles, Me.MenuBases, Me.MenuLicences, Me.MenuConfig, Me.MenuAPropos})
        Me.MenuPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.MenuPrincipal.Name = "MenuPrincipal"
        Me.MenuPrincipal.Size = New System.Drawing.Size(784, 24)
        Me.MenuPrincipal.TabIndex = 0
        '
        'MenuFichConnexion
        '
        Me.MenuFichConnexion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuConnexion, Me.MenuSelClub, Me.MenuTelech})
        Me.MenuFichConnexion.Name = "MenuFichConnexion"
        Me.MenuFichConnexion.Text = "Connexion"
        '
        'MenuConnexion
        '
        Me.MenuConnexion.Name = "MenuConnexion"
        Me.MenuConnexion.Text = "Connexion Selrivan"
        '
        'MenuSelClub
        '
        Me.MenuSelClub.Name = "MenuSelClub"
        Me.MenuSelClub.Text = "Sélection Club"
        '
        'MenuTelech
        '
        Me.MenuTelech.Name = "MenuTelech"
        Me.MenuTelech.Text = "Téléchargement Données"
        '
        'MenuFeuilles
        '
        Me.MenuFeuilles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSaisie, Me.MenuExport, Me.MenuRecherche, Me.ToolStripSeparator1, Me.MenuImporteUsb, Me.MenuEnvoiMail, Me.MenuImporteMail, Me.ToolStripSeparator2, Me.MenuPdfVierge, Me.MenuPdfViergeBeach})
        Me.MenuFeuilles.Name = "MenuFeuilles"
        Me.MenuFeuilles.Text = "Feuilles"
        '
        'MenuSaisie
        '
        Me.MenuSaisie.Name = "MenuSaisie"
        Me.MenuSaisie.Text = "Saisie Feuille"
        '
        'MenuExport
        '
        Me.MenuExport.Name = "MenuExport"
        Me.MenuExport.Text = "Exportation Feuilles vers Selrivan"
        '
        'MenuRecherche
        '
        Me.MenuRecherche.Name = "MenuRecherche"
        Me.MenuRecherche.Text = "Recherche Feuille"
        '
        'MenuImporteUsb
        '
        Me.MenuImporteUsb.Name = "MenuImporteUsb"
        Me.MenuImporteUsb.Text = "Importation Feuilles Clef USB"
        '
        'MenuEnvoiMail
        '
        Me.MenuEnvoiMail.Name = "MenuEnvoiMail"
        Me.MenuEnvoiMail.Text = "Envoi Feuilles par Mail"
        '
        'MenuImporteMail
        '
        Me.MenuImporteMail.Name = "MenuImporteMail"
        Me.MenuImporteMail.Text = "Importation Feuilles reçues par Mail"
        '
        'MenuPdfVierge
        '
        Me.MenuPdfVierge.Name = "MenuPdfVierge"
        Me.MenuPdfVierge.Text = "Feuille Vierge Handball (PDF)"
        '
        'MenuPdfViergeBeach
        '
        Me.MenuPdfViergeBeach.Name = "MenuPdfViergeBeach"
        Me.MenuPdfViergeBeach.Text = "Feuille Vierge Beach (PDF)"
        '
        'MenuBases
        '
        Me.MenuBases.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSauveBase, Me.MenuRestaureBase, Me.MenuCompacte})
        Me.MenuBases.Name = "MenuBases"
        Me.MenuBases.Text = "Bases"
        '
        'MenuSauveBase
        '
        Me.MenuSauveBase.Name = "MenuSauveBase"
        Me.MenuSauveBase.Text = "Sauvegarde sur Clef USB"
        '
        'MenuRestaureBase
        '
        Me.MenuRestaureBase.Name = "MenuRestaureBase"
        Me.MenuRestaureBase.Text = "Restauration depuis Clef USB"
        '
        'MenuCompacte
        '
        Me.MenuCompacte.Name = "MenuCompacte"
        Me.MenuCompacte.Text = "Compacte"
        '
        'MenuLicences
        '
        Me.MenuLicences.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuImportePhoto, Me.MenuPhotos, Me.MenuCreeClef})
        Me.MenuLicences.Name = "MenuLicences"
        Me.MenuLicences.Text = "Licences"
        '
        'MenuImportePhoto
        '
        Me.MenuImportePhoto.Name = "MenuImportePhoto"
        Me.MenuImportePhoto.Text = "Importation Photos Licences"
        '
        'MenuPhotos
        '
        Me.MenuPhotos.Name = "MenuPhotos"
        Me.MenuPhotos.Text = "Photos et Cartes Licenciés"
        '
        'MenuCreeClef
        '
        Me.MenuCreeClef.Name = "MenuCreeClef"
        Me.MenuCreeClef.Text = "Création Clef USB Signature"
        '
        'MenuConfig
        '
        Me.MenuConfig.Name = "MenuConfig"
        Me.MenuConfig.Text = "Configuration"
        '
        'MenuAPropos
        '
        Me.MenuAPropos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuAide, Me.MenuAideTable, Me.MenuMaj, Me.MenuInfo})
        Me.MenuAPropos.Name = "MenuAPropos"
        Me.MenuAPropos.Text = "?"
        '
        'MenuAide
        '
        Me.MenuAide.Name = "MenuAide"
        Me.MenuAide.Text = "Aide Feuille de Match"
        '
        'MenuAideTable
        '
        Me.MenuAideTable.Name = "MenuAideTable"
        Me.MenuAideTable.Text = "Aide GDME"
        '
        'MenuMaj
        '
        Me.MenuMaj.Name = "MenuMaj"
        Me.MenuMaj.Text = "Mise à jour du Logiciel"
        '
        'MenuInfo
        '
        Me.MenuInfo.Name = "MenuInfo"
        Me.MenuInfo.Text = "A propos"
        '
        'LabelEtat
        '
        Me.LabelEtat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelEtat.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEtat.Location = New System.Drawing.Point(0, 24)
        Me.LabelEtat.Name = "LabelEtat"
        Me.LabelEtat.Padding = New System.Windows.Forms.Padding(20)
        Me.LabelEtat.Size = New System.Drawing.Size(784, 315)
        Me.LabelEtat.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoMaj})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 339)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 2
        '
        'StatusInfoMaj
        '
        Me.StatusInfoMaj.Name = "StatusInfoMaj"
        Me.StatusInfoMaj.Size = New System.Drawing.Size(0, 17)
        '
        'SaisieFeuilles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(784, 361)
        Me.Controls.Add(Me.LabelEtat)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuPrincipal)
        Me.MainMenuStrip = Me.MenuPrincipal
        Me.Name = "SaisieFeuilles"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Saisie Feuilles de Match Handball"
        Me.MenuPrincipal.ResumeLayout(False)
        Me.MenuPrincipal.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuPrincipal As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuFichConnexion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuConnexion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSelClub As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTelech As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFeuilles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSaisie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuRecherche As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuImporteUsb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEnvoiMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuImporteMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuPdfVierge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPdfViergeBeach As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuBases As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSauveBase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuRestaureBase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCompacte As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLicences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuImportePhoto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPhotos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuCreeClef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAPropos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAideTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMaj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelEtat As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusInfoMaj As System.Windows.Forms.ToolStripStatusLabel
End Class
