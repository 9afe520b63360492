' Handles the right-click menus and menu commands of the table-sheet form. It chooses which items
' the action menu and the player menu show, paints each action row by its deletion flag, resets
' the whole sheet, opens the add dialog for players and officials, and swaps the side layout. The
' handlers share form state: MenuActionRow is set when a row's menu is requested and read again
' when the action menu paints, and TimerMatch.Enabled blocks the action menu while the match clock
' runs. After a reset or an addition, the sheet is written as XML to the local Tables folder and
' to its USB copy, and ajuste_resize lays out the form again.
Imports System.Timers
Imports SaisieFeuilleHand.selrivan

Partial Public Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares the action menu for the row that was right-clicked. It selects the row's second
    ''' cell and stores the row index in MenuActionRow, so ContextMenu_Action_Paint reads the same
    ''' row later. The item set depends on the row's action code, which is found in DataSetAction
    ''' through the Col_ID value.
    ''' </summary>
    Private Sub DataGridViewActions_RowContextMenuStripNeeded(sender As Object, e As DataGridViewRowContextMenuStripNeededEventArgs) Handles DataGridViewActions.RowContextMenuStripNeeded
        Try
            DataGridViewActions.Rows(e.RowIndex).Cells(1).Selected = True
            MenuActionRow = e.RowIndex
            ' While the match clock runs, the items are left as they are; ContextMenu_Action_Paint
            ' then closes the menu.
            If TimerMatch.Enabled Then Exit Sub
            Try
                ' Math.Abs makes a negative code pick the same case as its positive value, so -7
                ' and 7 both hide AnnulationAction. Rows.Find relies on the table's primary key.
                ' If no row matches, Find returns Nothing, the Item call throws, and the inner
                ' Catch reports it.
                Select Case Math.Abs(DataSetAction.Tables(0).Rows.Find(CInt(DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value)).Item("CodeAction"))
                    Case 10, 11, 12
                        ContextMenu_Action.Close()
                    ' Codes 7 and 8 offer only the replacement item, relabelled as a team change.
                    Case 7, 8
                        AnnulationAction.Visible = False
                        RemplacementJoueur.Visible = True
                        RemplacementJoueur.Text = "Changement Equipe"
                    ' Any other code restores the cancel item and the replacement label, undoing
                    ' what a 7 or 8 row changed.
                    Case Else
                        AnnulationAction.Visible = True
                        RemplacementJoueur.Text = "Remplacement Joueur"
                End Select
            Catch ex As Exception
                traiterreur(False, "DataGridViewActions_RowContextMenuStripNeeded :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
            End Try
        Catch ex As Exception
            ' Reached when the row cannot be selected, such as an index outside the grid, before
            ' any lookup happens.
            traiterreur(False, "Erreur  DataGridViewActions_RowContextMenuStripNeeded :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ' Mono's grid raises no RowContextMenuStripNeeded: a right-click notes its row here, before the menu opens.
    Private Sub DataGridViewActions_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewActions.CellMouseDown
        ' RowIndex is -1 on a header click, so header clicks open no row menu.
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then DataGridViewActions_RowContextMenuStripNeeded(sender, New DataGridViewRowContextMenuStripNeededEventArgs(e.RowIndex))
    End Sub

    ''' <summary>
    ''' Gives every action row one of two styles before it is drawn: CellStyleSupp when its Supp
    ''' cell is true, otherwise CellStyleOk, so deleted actions look different from kept ones.
    ''' </summary>
    Private Sub DataGridViewActions_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles DataGridViewActions.RowPrePaint
        Try
            ' The Supp value is converted implicitly to Boolean. A value that cannot be converted
            ' throws, and the Catch reports it.
            Dim row_del As Boolean = DataGridViewActions.Rows(e.RowIndex).Cells("Supp").Value
            Dim Col As Integer = 0
            ' Styles columns 0 through 4 of the row, five cells in all; a grid with fewer columns
            ' throws on the missing index.
            Do
                If row_del Then
                    DataGridViewActions.Rows(e.RowIndex).Cells(Col).Style = CellStyleSupp
                Else
                    DataGridViewActions.Rows(e.RowIndex).Cells(Col).Style = CellStyleOk
                End If
                Col += 1
            Loop While Col <= 4
        Catch ex As Exception
            traiterreur(False, "Erreur  DataGridViewActions_RowPrePaint :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' After a yes on the confirmation box, archives the current file locally and on USB, clears
    ''' the sheet and the action data, rebuilds both team tables and the clock display, writes a new
    ''' XML file to both places, and recreates the two timers in a stopped state.
    ''' </summary>
    Private Sub RéinitialisationFeuilleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RéinitialisationFeuilleToolStripMenuItem.Click
        Try
            If MsgBox("Toutes les données de la feuille de Table vont être éffacées, confirmez-vous la suppression?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' Archiving comes before Raz_Table, so the content under this match code is copied
                ' away before it is cleared.
                ArchiveFile(CONST_REPFEUILLES & "Tables/" & FeuilleTable.conclusion.coderenc & ".tfdme", ".tfdme")
                ArchiveFileUSB(CONST_NOMREPFEUILLES & "/Tables/" & FeuilleTable.conclusion.coderenc & ".tfdme", ".tfdme")

                FeuilleTable.Raz_Table()
                DataSetAction.Clear()

                LabelCodeRenc.Text = FeuilleTable.conclusion.coderenc
                TextEquRec.Text = FeuilleTable.conclusion.EqRec.nom
                TextEquVis.Text = FeuilleTable.conclusion.EqVis.nom
                InitTable(TableRec, TableBancRec)
                InitTable(TableVis, TableBancVis)
                FeuilleTable.LitScoreFeuille(TextScoreRec.Text, TextScoreVis.Text)

                ' The arrow image follows ChronoUp and shows whether the clock counts up or down.
                If FeuilleTable.conclusion.champ.Param.ChronoUp Then
                    PictureBoxSens.Image = My.Resources.flecheUp
                Else
                    PictureBoxSens.Image = My.Resources.flecheDown
                End If

                AffTempsChrono()
                ' When no match time has elapsed, the clock text shows one full period in seconds.
                ' For example, Duree_periode 30 gives 30 * 60 = 1800 passed to Afftemps.
                If FeuilleTable.DataReel.TempsMatch = 0 Then
                    TextTemps.Text = Afftemps((FeuilleTable.conclusion.champ.Param.Duree_periode * 60), False)
                End If


                ' XML_DETAIL_FEUILLE is emptied before XML.feuille is set and CreeXML runs, so the
                ' XML is built from the reset sheet.
                FeuilleTable.XML_DETAIL_FEUILLE = ""

                XML.feuille = FeuilleTable
                XML.CreeXML()
                XML.MajParam()

                ' The same file name is written to the local Tables folder and to the USB Tables
                ' folder.
                XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
                XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)

                BringToFront()
                ' Each old timer is stopped and disposed before it is replaced, so its Elapsed
                ' handler does not fire beside the new timer's handler.
                If TimerMatch IsNot Nothing Then
                    TimerMatch.Stop()
                    TimerMatch.Dispose()
                End If
                ' The timer ticks every 1000 ms on a thread-pool thread. It is created disabled,
                ' and AutoReset keeps it ticking once something else enables it.
                TimerMatch = New Timers.Timer(1000)
                AddHandler TimerMatch.Elapsed, AddressOf TimerMatch_Tick
                TimerMatch.Enabled = False
                TimerMatch.AutoReset = True

                If TimerTOut IsNot Nothing Then
                    TimerTOut.Stop()
                    TimerTOut.Dispose()
                End If
                ' The timeout timer is rebuilt the same way and is wired to TimerTout_Tick.
                TimerTOut = New Timers.Timer(1000)
                AddHandler TimerTOut.Elapsed, AddressOf TimerTout_Tick
                TimerTOut.Enabled = False
                TimerTOut.AutoReset = True

                ajuste_resize()

            End If
        Catch ex As Exception
            traiterreur(False, "Erreur  RéinitialisationFeuilleToolStripMenuItem_Click :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Second guard for the action menu: it closes the menu when it opens during the match or on
    ''' rows with codes 10, 11 or 12.
    ''' </summary>
    Private Sub ContextMenu_Action_Paint(sender As Object, e As PaintEventArgs) Handles ContextMenu_Action.Paint
        Try
            If TimerMatch.Enabled Then
                ContextMenu_Action.Close()
            Else
                Select Case Math.Abs(DataSetAction.Tables(0).Rows.Find(CInt(DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value)).Item("CodeAction"))
                    Case 10, 11, 12
                        ContextMenu_Action.Close()
                End Select
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur  ContextMenu_Action_Paint :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses which add items the player menu shows. The table that opened the menu picks the Rec
    ''' side (TableRec, TableBancRec) or the Vis side (TableVis, TableBancVis). Each item stays
    ''' visible only while that side's count is below NB_jou or NB_off. For example, with NB_jou 14
    ''' and 14 Rec players, the add-player item is hidden.
    ''' </summary>
    Private Sub ContextMenu_Joueur_Paint(sender As Object, e As PaintEventArgs) Handles ContextMenu_Joueur.Paint
        ' sender is late-bound here, and its SourceControl must be a TableLayoutPanel for this
        ' assignment to work.
        Dim sourceTable As TableLayoutPanel = sender.sourcecontrol

        If sourceTable.Name.ToUpper = "TABLEREC" Then
            If FeuilleTable.joueurs_rec.NbJoueurs < FeuilleTable.conclusion.champ.NB_jou Then
                AjouterJoueurToolStripMenuItem.Visible = True
            Else
                AjouterJoueurToolStripMenuItem.Visible = False
            End If
            If FeuilleTable.officiels_rec.NbJoueurs < FeuilleTable.conclusion.champ.NB_off Then
                AjouterOfficielToolStripMenuItem.Visible = True
            Else
                AjouterOfficielToolStripMenuItem.Visible = False
            End If
        End If

        If sourceTable.Name.ToUpper = "TABLEBANCREC" Then
            If FeuilleTable.joueurs_rec.NbJoueurs < FeuilleTable.conclusion.champ.NB_jou Then
                AjouterJoueurToolStripMenuItem.Visible = True
            Else
                AjouterJoueurToolStripMenuItem.Visible = False
            End If
            If FeuilleTable.officiels_rec.NbJoueurs < FeuilleTable.conclusion.champ.NB_off Then
                AjouterOfficielToolStripMenuItem.Visible = True
            Else
                AjouterOfficielToolStripMenuItem.Visible = False
            End If
        End If

        If sourceTable.Name.ToUpper = "TABLEVIS" Then
            If FeuilleTable.joueurs_vis.NbJoueurs < FeuilleTable.conclusion.champ.NB_jou Then
                AjouterJoueurToolStripMenuItem.Visible = True
            Else
                AjouterJoueurToolStripMenuItem.Visible = False
            End If
            If FeuilleTable.officiels_vis.NbJoueurs < FeuilleTable.conclusion.champ.NB_off Then
                AjouterOfficielToolStripMenuItem.Visible = True
            Else
                AjouterOfficielToolStripMenuItem.Visible = False
            End If
        End If

        If sourceTable.Name.ToUpper = "TABLEBANCVIS" Then
            If FeuilleTable.joueurs_vis.NbJoueurs < FeuilleTable.conclusion.champ.NB_jou Then
                AjouterJoueurToolStripMenuItem.Visible = True
            Else
                AjouterJoueurToolStripMenuItem.Visible = False
            End If
            If FeuilleTable.officiels_vis.NbJoueurs < FeuilleTable.conclusion.champ.NB_off Then
                AjouterOfficielToolStripMenuItem.Visible = True
            Else
                AjouterOfficielToolStripMenuItem.Visible = False
            End If
        End If
        ' With both items hidden the menu has nothing to offer, so it is closed before it shows.
        If (Not AjouterJoueurToolStripMenuItem.Visible) And (Not AjouterOfficielToolStripMenuItem.Visible) Then ContextMenu_Joueur.Close()
    End Sub

    ''' <summary>
    ''' Disables the buttons of players in TableRec and TableVis whose disqal flag is set or whose
    ''' nb_2mn count equals 3. Buttons are only disabled here, never re-enabled, and the bench
    ''' tables are not visited. For Each casts every control in these tables to ButtonFeuille.
    ''' </summary>
    Private Sub VerrouilleControle()
        Dim ButFeuille As ButtonFeuille
        For Each ButFeuille In TableRec.Controls
            If ButFeuille.Joueur.disqal Or ButFeuille.Joueur.nb_2mn = 3 Then
                ButFeuille.Enabled = False
            End If
        Next
        For Each ButFeuille In TableVis.Controls
            If ButFeuille.Joueur.disqal Or ButFeuille.Joueur.nb_2mn = 3 Then
                ButFeuille.Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the shared add dialog for a player of the side whose table opened the menu. TypeJ is
    ''' "JR" for TableRec and TableBancRec and "JV" for the Vis tables, and the label names that
    ''' side's team.
    ''' </summary>
    Private Sub AjouterJoueurToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AjouterJoueurToolStripMenuItem.Click

        Dim nb_j As String
        Dim nb_o As String
        Dim sourceTable As TableLayoutPanel
        nb_j = FeuilleTable.conclusion.champ.NB_jou
        nb_o = FeuilleTable.conclusion.champ.NB_off
        ' sender is the menu item; the SourceControl of its owner menu is the table that was
        ' right-clicked.
        sourceTable = sender.owner.sourcecontrol

        If sourceTable.Name.ToUpper = "TABLEREC" Then
            Form_AjoutJoueur.TypeJ = "JR"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT JOUEUR " & FeuilleTable.conclusion.EqRec.nom
        End If
        If sourceTable.Name.ToUpper = "TABLEBANCREC" Then
            Form_AjoutJoueur.TypeJ = "JR"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT JOUEUR " & FeuilleTable.conclusion.EqRec.nom
        End If
        If sourceTable.Name.ToUpper = "TABLEVIS" Then
            Form_AjoutJoueur.TypeJ = "JV"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT JOUEUR " & FeuilleTable.conclusion.EqVis.nom
        End If
        If sourceTable.Name.ToUpper = "TABLEBANCVIS" Then
            Form_AjoutJoueur.TypeJ = "JV"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT JOUEUR " & FeuilleTable.conclusion.EqVis.nom
        End If

        ' The dialog receives the form's XML object, sheet and REFEUILLES, so it works on the same
        ' objects as the form.
        Form_AjoutJoueur.XML = XML
        Form_AjoutJoueur.FeuilleTable = FeuilleTable
        Form_AjoutJoueur.REFEUILLES = REFEUILLES

        ' ShowDialog blocks until the dialog closes. Then the actions are reread from the XML,
        ' buttons are locked again by VerrouilleControle, the clock arrow is refreshed, and the
        ' file is written to both places.
        Form_AjoutJoueur.ShowDialog()
        LitActionsXML()
        VerrouilleControle()

        If FeuilleTable.conclusion.champ.Param.ChronoUp Then
            PictureBoxSens.Image = My.Resources.flecheUp
        Else
            PictureBoxSens.Image = My.Resources.flecheDown
        End If

        XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
        XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)

        ajuste_resize()
    End Sub

    ''' <summary>
    ''' Same flow as adding a player, but TypeJ is "OR" for the Rec tables or "OV" for the Vis
    ''' tables, and the label says official.
    ''' </summary>
    Private Sub AjouterOfficielToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AjouterOfficielToolStripMenuItem.Click
        Dim nb_j As String
        Dim nb_o As String
        Dim sourceTable As TableLayoutPanel
        nb_j = FeuilleTable.conclusion.champ.NB_jou
        nb_o = FeuilleTable.conclusion.champ.NB_off
        sourceTable = sender.owner.sourcecontrol

        If sourceTable.Name.ToUpper = "TABLEREC" Then
            Form_AjoutJoueur.TypeJ = "OR"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT OFFICIEL " & FeuilleTable.conclusion.EqRec.nom
        End If
        If sourceTable.Name.ToUpper = "TABLEBANCREC" Then
            Form_AjoutJoueur.TypeJ = "OR"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT OFFICIEL " & FeuilleTable.conclusion.EqRec.nom
        End If
        If sourceTable.Name.ToUpper = "TABLEVIS" Then
            Form_AjoutJoueur.TypeJ = "OV"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT OFFICIEL " & FeuilleTable.conclusion.EqVis.nom
        End If
        If sourceTable.Name.ToUpper = "TABLEBANCVIS" Then
            Form_AjoutJoueur.TypeJ = "OV"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT OFFICIEL " & FeuilleTable.conclusion.EqVis.nom
        End If

        Form_AjoutJoueur.XML = XML
        Form_AjoutJoueur.FeuilleTable = FeuilleTable
        Form_AjoutJoueur.REFEUILLES = REFEUILLES

        Form_AjoutJoueur.ShowDialog()
        LitActionsXML()
        VerrouilleControle()

        If FeuilleTable.conclusion.champ.Param.ChronoUp Then
            PictureBoxSens.Image = My.Resources.flecheUp
        Else
            PictureBoxSens.Image = My.Resources.flecheDown
        End If

        XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
        XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)

        ajuste_resize()
    End Sub

    ''' <summary>
    ''' Flips InversionEquipes and lets ajuste_resize lay out the two sides again; nothing is
    ''' written to the file.
    ''' </summary>
    Private Sub InverionEquipesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InverionEquipesToolStripMenuItem.Click
        InversionEquipes = Not InversionEquipes
        ajuste_resize()
    End Sub
    ''' <summary>
    ''' Shows both period pictures, chosen by the team textbox that opened the menu: TextEquRec
    ''' gives A the P1 image and B the P2 image, and TextEquVis gives the reverse.
    ''' </summary>
    Private Sub Engagt1_Click(sender As Object, e As EventArgs) Handles Engagt1.Click
        Try
            If sender.Owner.SourceControl.name = "TextEquRec" Then
                PicturePerA.Image = My.Resources.P1
                PicturePerB.Image = My.Resources.P2
                PicturePerA.Visible = True
                PicturePerB.Visible = True
            End If
            If sender.Owner.SourceControl.name = "TextEquVis" Then
                PicturePerA.Image = My.Resources.P2
                PicturePerB.Image = My.Resources.P1
                PicturePerA.Visible = True
                PicturePerB.Visible = True
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur  DataGridViewActions_RowPrePaint :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors Engagt1 with the sides swapped, so TextEquVis gives A the P1 image. Only that branch
    ''' colours A light blue and B yellow; the TextEquRec branch leaves the colours as they were.
    ''' </summary>
    Private Sub Engagt2_Click(sender As Object, e As EventArgs) Handles Engagt2.Click
        Try
            If sender.Owner.SourceControl.name = "TextEquVis" Then
                PicturePerA.Image = My.Resources.P1
                PicturePerA.BackColor = Color.LightBlue
                PicturePerB.Image = My.Resources.P2
                PicturePerB.BackColor = Color.Yellow
                PicturePerA.Visible = True
                PicturePerB.Visible = True
            End If
            If sender.Owner.SourceControl.name = "TextEquRec" Then
                PicturePerA.Image = My.Resources.P2
                PicturePerB.Image = My.Resources.P1
                PicturePerA.Visible = True
                PicturePerB.Visible = True
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur  DataGridViewActions_RowPrePaint :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub
End Class
