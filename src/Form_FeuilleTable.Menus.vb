' Handles the context menus and grid events of the match-sheet form: it configures the action-grid
' menu, greys the rows of cancelled actions, offers player and official additions while team
' limits allow, and resets the whole sheet. Every menu is configured only while TimerMatch is
' stopped; the paint handlers close a menu when it has nothing to offer. Each edit ends the same
' way: the sheet is written through XML both under CONST_REPFEUILLES and on the USB copy, and
' ajuste_resize lays the form out again. MenuActionRow is the state shared between the grid
' handlers and the action menu.
Imports System.Math
Imports System.Timers

Imports System.AppDomain
Imports SaisieFeuilleHand.selrivan

Partial Public Class Form_FeuilleTable
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs before the action menu opens and records the clicked row in MenuActionRow, which
    ''' ContextMenu_Action_Paint reads later, so the two handlers must see the same row.
    ''' </summary>
    Private Sub DataGridViewActions_RowContextMenuStripNeeded(sender As Object, e As DataGridViewRowContextMenuStripNeededEventArgs) Handles DataGridViewActions.RowContextMenuStripNeeded
        Try
            ' Selecting a cell moves the grid's current row to the right-clicked one, so the user
            ' sees which action the menu acts on.
            DataGridViewActions.Rows(e.RowIndex).Cells(1).Selected = True
            ' activer lenu menu et faire detecter sur quelle lib lon est 
            MenuActionRow = e.RowIndex
            ' While the match clock runs, no menu item is reconfigured; ContextMenu_Action_Paint
            ' then closes the menu.
            If Not TimerMatch.Enabled Then
                Try
                    ' The grid row is matched to its DataRow through the Col_ID value, which
                    ' requires Col_ID to be the table's primary key; a missing row makes row
                    ' Nothing and lands in the inner Catch.
                    Dim row As DataRow = DataSetAction.Tables(0).Rows.Find(CInt(DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value))
                    ' Abs folds a negative CodeAction onto its positive code, so 7 and -7 get the
                    ' same menu.
                    Dim Codeaction As Object = Abs(row("CodeAction"))

                    ' Codes 10, 11 and 12 get no menu at all.
                    If Codeaction = 10 OrElse Codeaction = 11 OrElse Codeaction = 12 Then
                        ContextMenu_Action.Close()
                    Else

                        ' For codes 7 and 8 cancellation is hidden and the replacement item is
                        ' relabelled as a team change; every other code shows cancellation and
                        ' restores the player-replacement label.
                        If Codeaction = 7 OrElse Codeaction = 8 Then
                            AnnulationAction.Visible = False
                            RemplacementJoueur.Visible = True
                            RemplacementJoueur.Text = "Changement Equipe"
                        Else
                            AnnulationAction.Visible = True
                            RemplacementJoueur.Text = "Remplacement Joueur"
                        End If
                    End If
                Catch ex As Exception
                    traiterreur(False, "DataGridViewActions_RowContextMenuStripNeeded :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
                End Try

            End If

        Catch ex As Exception
            traiterreur(False, "Erreur  DataGridViewActions_RowContextMenuStripNeeded :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ' Mono's grid raises no RowContextMenuStripNeeded: a right-click notes its row here, before the menu opens.
    Private Sub DataGridViewActions_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewActions.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then DataGridViewActions_RowContextMenuStripNeeded(sender, New DataGridViewRowContextMenuStripNeededEventArgs(e.RowIndex))
    End Sub

    ''' <summary>
    ''' Restyles the first five cells (indices 0 to 4) of each row before it paints, so cancelled
    ''' actions stand out; the style is reassigned on every paint, so a row whose Supp flag changes
    ''' is redrawn correctly.
    ''' </summary>
    Private Sub DataGridViewActions_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles DataGridViewActions.RowPrePaint
        Try

            ' Supp must hold a Boolean; a DBNull or empty cell fails the implicit conversion and
            ' is reported through traiterreur.
            Dim Supp As Boolean = DataGridViewActions.Rows(e.RowIndex).Cells("Supp").Value
            For i As Integer = 0 To 4
                If Supp Then
                    DataGridViewActions.Rows(e.RowIndex).Cells(i).Style = CellStyleSupp
                Else
                    DataGridViewActions.Rows(e.RowIndex).Cells(i).Style = CellStyleOk
                End If
            Next i
        Catch ex As Exception
            traiterreur(False, "Erreur  DataGridViewActions_RowPrePaint :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the sheet only after a Yes answer; the existing file is archived locally and on USB
    ''' before anything is erased.
    ''' </summary>
    Private Sub RéinitialisationFeuilleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RéinitialisationFeuilleToolStripMenuItem.Click
        Try
            If (MsgBox("Toutes les données de la feuille de Table vont être éffacées, confirmez-vous la suppression?", MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then

                ' effacement de la feuille
                ArchiveFile(CONST_REPFEUILLES & "Tables/" & FeuilleTable.conclusion.coderenc & ".tfdme", ".tfdme")
                ArchiveFileUSB(CONST_NOMREPFEUILLES & "/Tables/" & FeuilleTable.conclusion.coderenc & ".tfdme", ".tfdme")
                ' Raz_Table clears the sheet data; the labels, player tables and score below are
                ' then rebuilt from the cleared data instead of from the old display.
                FeuilleTable.Raz_Table()
                ' REMET LA FENTRE COMME AU DEPART

                DataSetAction.Clear()
                LabelCodeRenc.Text = FeuilleTable.conclusion.coderenc

                TextEquRec.Text = FeuilleTable.conclusion.EqRec.nom
                TextEquVis.Text = FeuilleTable.conclusion.EqVis.nom

                InitTable(TableRec)
                InitTable(TableVis)
                FeuilleTable.LitScoreFeuille(TextScoreRec.Text, TextScoreVis.Text)

                If FeuilleTable.conclusion.champ.Param.ChronoUp Then
                    PictureBoxSens.Image = My.Resources.flecheUp
                Else
                    PictureBoxSens.Image = My.Resources.flecheDown
                End If

                AffTempsChrono()

                ' With no time played, the clock shows a full period: Duree_periode of 30 gives 30
                ' * 60 = 1800 seconds for Afftemps.
                If FeuilleTable.DataReel.TempsMatch = 0 Then
                    TextTemps.Text = Afftemps(FeuilleTable.conclusion.champ.Param.Duree_periode * 60, False)
                End If


                ' Emptying the detail text before CreeXML keeps the old action list out of the
                ' rebuilt file.
                FeuilleTable.XML_DETAIL_FEUILLE = ""

                XML.feuille = FeuilleTable
                XML.CreeXML()
                XML.MajParam()

                XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)

                XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)

                Me.BringToFront()
                ' Both timers are stopped and disposed before they are replaced, so an old timer
                ' cannot keep raising ticks on handlers still attached to it.
                If TimerMatch IsNot Nothing Then
                    TimerMatch.Stop()
                    TimerMatch.Dispose()
                End If
                If TimerTOut IsNot Nothing Then
                    TimerTOut.Stop()
                    TimerTOut.Dispose()
                End If
                ' Both new timers tick once a second, start disabled and repeat after each
                ' Elapsed; System.Timers.Timer raises Elapsed on a thread-pool thread unless a
                ' SynchronizingObject is set.
                TimerMatch = New System.Timers.Timer(1000)
                AddHandler TimerMatch.Elapsed, Sub() TimerMatch_Tick()
                TimerMatch.Enabled = False
                TimerMatch.AutoReset = True
                TimerTOut = New System.Timers.Timer(1000)
                AddHandler TimerTOut.Elapsed, AddressOf Me.TimerTout_Tick
                TimerTOut.Enabled = False
                TimerTOut.AutoReset = True

                ajuste_resize()
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur  RéinitialisationFeuilleToolStripMenuItem_Click :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' A second guard for the action menu: it closes while the match clock runs or when the
    ''' remembered row holds code 10, 11 or 12, cases in which RowContextMenuStripNeeded left the
    ''' items unchanged.
    ''' </summary>
    Private Sub ContextMenu_Action_Paint(sender As Object, e As PaintEventArgs) Handles ContextMenu_Action.Paint
        Try
            If TimerMatch.Enabled Then
                ContextMenu_Action.Close()
            Else
                Dim row As DataRow = DataSetAction.Tables(0).Rows.Find(CInt(DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value))
                Dim Codeaction As Object = Abs(row("CodeAction"))

                If Codeaction = 10 OrElse Codeaction = 11 OrElse Codeaction = 12 Then
                    ContextMenu_Action.Close()
                End If
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur  ContextMenu_Action_Paint :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows each add item only while the side that opened the menu is below its limit: with NB_jou
    ''' of 14 and 14 home players, adding a player is hidden. When the source is neither table, the
    ''' visibility from the previous opening stays.
    ''' </summary>
    Private Sub ContextMenu_Joueur_Paint(sender As Object, e As PaintEventArgs) Handles ContextMenu_Joueur.Paint
        ' sender is late-bound; SourceControl is the panel that was right-clicked, and the
        ' comparisons below ignore case through ToUpper.
        Dim conteneur As TableLayoutPanel = sender.sourcecontrol
        If conteneur.Name.ToUpper = "TABLEREC" Then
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
        If conteneur.Name.ToUpper = "TABLEVIS" Then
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

        ' A menu left with no visible item is closed instead of opening empty.
        If Not AjouterJoueurToolStripMenuItem.Visible And Not AjouterOfficielToolStripMenuItem.Visible Then ContextMenu_Joueur.Close()

    End Sub

    ''' <summary>
    ''' Disables the button of every player who is disqualified or has three two-minute suspensions;
    ''' it never re-enables a button. Each control in TableRec and TableVis must be a ButtonFeuille,
    ''' otherwise the loop's cast throws.
    ''' </summary>
    Private Sub VerrouilleControle()


        For Each button As ButtonFeuille In TableRec.Controls
            If button.Joueur.disqal Or button.Joueur.nb_2mn = 3 Then
                button.Enabled = False
            End If
        Next
        For Each button As ButtonFeuille In TableVis.Controls
            If button.Joueur.disqal Or button.Joueur.nb_2mn = 3 Then
                button.Enabled = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The menu item's owner strip gives the panel that was clicked, which picks the team. TypeJ JR
    ''' or JV marks a home or visiting player for the dialog.
    ''' </summary>
    Private Sub AjouterJoueurToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AjouterJoueurToolStripMenuItem.Click
        Dim nbjoueur As String = FeuilleTable.conclusion.champ.NB_jou
        Dim nboff As String = FeuilleTable.conclusion.champ.NB_off

        Dim tableau As TableLayoutPanel = sender.owner.sourcecontrol
        If tableau.Name.ToUpper = "TABLEREC" Then
            Form_AjoutJoueur.TypeJ = "JR"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT JOUEUR " & FeuilleTable.conclusion.EqRec.nom
        End If
        If tableau.Name.ToUpper = "TABLEVIS" Then
            Form_AjoutJoueur.TypeJ = "JV"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT JOUEUR " & FeuilleTable.conclusion.EqVis.nom

        End If
        ' The dialog receives this form's XML writer, sheet and REFEUILLES, so any change it makes
        ' lands on the same objects this form reads back.
        Form_AjoutJoueur.XML = XML
        Form_AjoutJoueur.FeuilleTable = FeuilleTable
        Form_AjoutJoueur.REFEUILLES = REFEUILLES
        ' ShowDialog blocks until the dialog closes, so the refresh below runs only after the
        ' addition is finished.
        Form_AjoutJoueur.ShowDialog()

        ' The actions are read back from XML and the buttons relocked, since the dialog may have
        ' changed the sheet; the files are then written locally and on USB.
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
    ''' Same flow as adding a player, with TypeJ OR or OV marking a home or visiting official.
    ''' </summary>
    Private Sub AjouterOfficielToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AjouterOfficielToolStripMenuItem.Click
        Dim nbjoueur As String = FeuilleTable.conclusion.champ.NB_jou
        Dim nboff As String = FeuilleTable.conclusion.champ.NB_off
        Dim tableau As TableLayoutPanel = sender.owner.sourcecontrol
        If tableau.Name.ToUpper = "TABLEREC" Then
            Form_AjoutJoueur.TypeJ = "OR"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT OFFICIEL " & FeuilleTable.conclusion.EqRec.nom
        End If
        If tableau.Name.ToUpper = "TABLEVIS" Then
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
    ''' Flips which team is displayed on which side; toggling twice restores the layout, which
    ''' ajuste_resize then recomputes.
    ''' </summary>
    Private Sub InverionEquipesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InverionEquipesToolStripMenuItem.Click
        InversionEquipes = Not InversionEquipes
        ajuste_resize()
    End Sub

    ''' <summary>
    ''' The team box that opened the menu decides the display: from TextEquRec, PicturePerA shows P1
    ''' and PicturePerB shows P2; from TextEquVis the two are swapped. The name comparison is exact
    ''' and case-sensitive, unlike the ToUpper tests above.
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
    ''' Mirror of Engagt1_Click: P1 goes on PicturePerA when the menu comes from TextEquVis, and P2
    ''' when it comes from TextEquRec.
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
