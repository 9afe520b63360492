<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Importe_Photo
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
        Me.RichTextBoxPhoto = New System.Windows.Forms.RichTextBox()
        Me.ButtonStopImport = New System.Windows.Forms.Button()
        Me.DataGridViewImport = New System.Windows.Forms.DataGridView()
        Me.STRID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.STR_NOM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NB_TOMAJ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NBMAJ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NBTOT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridViewImport, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'RichTextBoxPhoto
        '
        Me.RichTextBoxPhoto.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.RichTextBoxPhoto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RichTextBoxPhoto.Location = New System.Drawing.Point(35, 12)
        Me.RichTextBoxPhoto.Name = "RichTextBoxPhoto"
        Me.RichTextBoxPhoto.ReadOnly = true
        Me.RichTextBoxPhoto.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBoxPhoto.Size = New System.Drawing.Size(696, 104)
        Me.RichTextBoxPhoto.TabIndex = 0
        Me.RichTextBoxPhoto.Text = "Note :  " & Global.Microsoft.VisualBasic.ChrW(10) & "L’import des photos licenciés peut s’avérer une opération longue en l’absence de connex"& _ 
            "ion internet haut débit , elle peut être interrompue et reprise ultérieurement en "& _ 
            "cas de problème." & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ButtonStopImport
        '
        Me.ButtonStopImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.ButtonStopImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ButtonStopImport.Location = New System.Drawing.Point(788, 12)
        Me.ButtonStopImport.Name = "ButtonStopImport"
        Me.ButtonStopImport.Size = New System.Drawing.Size(162, 30)
        Me.ButtonStopImport.TabIndex = 1
        Me.ButtonStopImport.Text = "Arrêt Import"
        Me.ButtonStopImport.UseVisualStyleBackColor = false
        '
        'DataGridViewImport
        '
        Me.DataGridViewImport.AllowUserToAddRows = false
        Me.DataGridViewImport.AllowUserToDeleteRows = false
        Me.DataGridViewImport.AllowUserToOrderColumns = true
        Me.DataGridViewImport.AllowUserToResizeColumns = false
        Me.DataGridViewImport.AllowUserToResizeRows = false
        Me.DataGridViewImport.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.DataGridViewImport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewImport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.STRID, Me.STR_NOM, Me.NB_TOMAJ, Me.NBMAJ, Me.NBTOT})
        Me.DataGridViewImport.Location = New System.Drawing.Point(35, 143)
        Me.DataGridViewImport.Name = "DataGridViewImport"
        Me.DataGridViewImport.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewImport.Size = New System.Drawing.Size(696, 377)
        Me.DataGridViewImport.TabIndex = 2
        '
        'STRID
        '
        Me.STRID.HeaderText = "STRID"
        Me.STRID.Name = "STRID"
        Me.STRID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.STRID.Visible = false
        Me.STRID.Width = 50
        '
        'STR_NOM
        '
        Me.STR_NOM.HeaderText = "Nom Structure"
        Me.STR_NOM.Name = "STR_NOM"
        Me.STR_NOM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.STR_NOM.Width = 430
        '
        'NB_TOMAJ
        '
        Me.NB_TOMAJ.HeaderText = "NB_TOMAJ"
        Me.NB_TOMAJ.Name = "NB_TOMAJ"
        Me.NB_TOMAJ.ReadOnly = true
        Me.NB_TOMAJ.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.NB_TOMAJ.Width = 75
        '
        'NBMAJ
        '
        Me.NBMAJ.HeaderText = "NBMAJ"
        Me.NBMAJ.Name = "NBMAJ"
        Me.NBMAJ.ReadOnly = true
        Me.NBMAJ.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.NBMAJ.Width = 75
        '
        'NBTOT
        '
        Me.NBTOT.HeaderText = "NBTOT"
        Me.NBTOT.Name = "NBTOT"
        Me.NBTOT.ReadOnly = true
        Me.NBTOT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.NBTOT.Width = 75
        '
        'Form_Importe_Photo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.ClientSize = New System.Drawing.Size(984, 532)
        Me.Controls.Add(Me.DataGridViewImport)
        Me.Controls.Add(Me.ButtonStopImport)
        Me.Controls.Add(Me.RichTextBoxPhoto)
        Me.Name = "Form_Importe_Photo"
        Me.Text = "Importation Photos Licences"
        CType(Me.DataGridViewImport, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents RichTextBoxPhoto As System.Windows.Forms.RichTextBox
    Friend WithEvents ButtonStopImport As System.Windows.Forms.Button
    Friend WithEvents DataGridViewImport As System.Windows.Forms.DataGridView
    Friend WithEvents STRID As DataGridViewTextBoxColumn
    Friend WithEvents STR_NOM As DataGridViewTextBoxColumn
    Friend WithEvents NB_TOMAJ As DataGridViewTextBoxColumn
    Friend WithEvents NBMAJ As DataGridViewTextBoxColumn
    Friend WithEvents NBTOT As DataGridViewTextBoxColumn
End Class
