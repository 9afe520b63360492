' Drives the right-click menus and layout of a match-sheet form with two team panels (TableRec,
' TableVis) and an action grid. Right-clicking a grid row stores its index in MenuActionRow, which
' both the row handler and ContextMenu_Action_Paint read to look the action up in DataSetAction.
' Either handler closes the action menu while TimerMatch runs or when the action code is 10, 11 or
' 12. The panel menu offers "add player" or "add official" only below the configured counts, runs
' Form_AjoutJoueur, then reloads, relocks, saves both copies and re-lays out. ajuste_resize scales
' every control from a 1000 by 571 design to the current form size.
Option Strict Off
Option Explicit On
Imports SaisieFeuilleHand.FonctionsFeuille
Imports GMA.Data
Imports GMA.DataSetTableTableAdapters
Imports System.Media

Partial Public Class Form_FeuilleTableBeach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Notes the row first and only then checks TimerMatch, so MenuActionRow is always current when
    ''' ContextMenu_Action_Paint reads it. The action code, sign ignored, then picks the visible
    ''' items.
    ''' </summary>
    Private Sub DataGridViewActions_RowContextMenuStripNeeded(sender As Object, e As DataGridViewRowContextMenuStripNeededEventArgs) Handles DataGridViewActions.RowContextMenuStripNeeded
        Try
            DataGridViewActions.Rows(e.RowIndex).Cells(1).Selected = True
            MenuActionRow = e.RowIndex
            If TimerMatch.Enabled Then Exit Sub
            Try

                ' Rows.Find looks up the row by the table's primary key using the Col_ID cell as
                ' Integer. An unknown ID gives Nothing, and the indexing below then throws into
                ' the inner Catch.
                Dim Action_Code = DataSetAction.Tables(0).Rows.Find(CInt(DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value))

                ' Math.Abs makes a negative code take the same branch as its positive, so -7 and 7
                ' both show "Changement Equipe".
                Select Case Math.Abs(Action_Code("CodeAction"))
                    Case 10, 11, 12
                        ContextMenu_Action.Close()

                    Case 7, 8
                        AnnulationAction.Visible = False
                        RemplacementJoueur.Visible = True
                        RemplacementJoueur.Text = "Changement Equipe"
                    ' This branch does not set RemplacementJoueur.Visible, so the item keeps the
                    ' visibility it already has.
                    Case Else
                        AnnulationAction.Visible = True
                        RemplacementJoueur.Text = "Remplacement Joueur"
                End Select
            Catch ex As Exception
                ' Errors are handed to traiterreur with stack trace and message rather than
                ' thrown, so a bad row never stops the menu event.
                traiterreur(False, "DataGridViewActions_RowContextMenuStripNeeded :  " + ex.StackTrace + vbCrLf + " -> " + ex.Message, True)

            End Try
        Catch ex As Exception
            traiterreur(False, "Erreur  DataGridViewActions_RowContextMenuStripNeeded :  " + ex.StackTrace + vbCrLf + " -> " + ex.Message, True)

        End Try

    End Sub

    ' Mono's grid raises no RowContextMenuStripNeeded: a right-click notes its row here, before the menu opens.
    Private Sub DataGridViewActions_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewActions.CellMouseDown
        ' RowIndex >= 0 skips header clicks, whose index is -1. The right-click is forwarded to
        ' the row handler so the same lookup and item choice apply.
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then DataGridViewActions_RowContextMenuStripNeeded(sender, New DataGridViewRowContextMenuStripNeededEventArgs(e.RowIndex))
    End Sub

    ''' <summary>
    ''' Before each row is painted, its first five cells get CellStyleSupp when the row's Supp flag
    ''' is set and CellStyleOk otherwise.
    ''' </summary>
    Private Sub DataGridViewActions_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles DataGridViewActions.RowPrePaint
        Try
            ' With Option Strict Off the cell value is converted to Boolean implicitly; a DBNull
            ' or non-Boolean value throws here and is reported through traiterreur.
            Dim supp As Boolean = DataGridViewActions.Rows(e.RowIndex).Cells("Supp").Value
            ' Only columns 0 to 4 are styled; cells further right keep their own style.
            For i As Integer = 0 To 4
                If supp = True Then
                    DataGridViewActions.Rows(e.RowIndex).Cells(i).Style = CellStyleSupp
                Else
                    DataGridViewActions.Rows(e.RowIndex).Cells(i).Style = CellStyleOk
                End If
            Next i
        Catch ex As Exception
            traiterreur(False, "Erreur  DataGridViewActions_RowPrePaint :  " + ex.StackTrace + vbCrLf + " -> " + ex.Message, True)

        End Try
    End Sub

    ''' <summary>
    ''' Runs as the action menu is drawn and repeats the TimerMatch and code 10 to 12 checks against
    ''' MenuActionRow, closing the menu in those cases. Any other code leaves it open.
    ''' </summary>
    Private Sub ContextMenu_Action_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ContextMenu_Action.Paint
        Try

            If TimerMatch.Enabled Then
                ContextMenu_Action.Close()
                Exit Sub
            End If
            Dim Action_Code = DataSetAction.Tables(0).Rows.Find(CInt(DataGridViewActions.Rows(MenuActionRow).Cells("Col_ID").Value))

            Select Case Math.Abs(Action_Code("CodeAction"))
                Case 10, 11, 12
                    ContextMenu_Action.Close()
                Case Else
            End Select
        Catch ex As Exception
            traiterreur(False, "Erreur  ContextMenu_Action_Paint :  " + ex.StackTrace + vbCrLf + " -> " + ex.Message, True)

        End Try

    End Sub

    ''' <summary>
    ''' sender is the context menu, and its SourceControl, reached late-bound, is the panel that was
    ''' right-clicked. DirectCast throws if it is not a TableLayoutPanel, and there is no Try here.
    ''' </summary>
    Private Sub ContextMenu_Joueur_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ContextMenu_Joueur.Paint
        Dim ctr As TableLayoutPanel = DirectCast(sender.sourcecontrol, TableLayoutPanel)

        If ctr.Name.ToUpper = "TABLEREC" Then
            ' "Add player" shows only while the team is below NB_jou. For example, with NB_jou =
            ' 10, nine players show it and ten hide it. Officials are checked the same way against
            ' NB_off.
            If (FeuilleTable.joueurs_rec.NbJoueurs < FeuilleTable.conclusion.champ.NB_jou) Then
                AjouterJoueurToolStripMenuItem.Visible = True
            Else
                AjouterJoueurToolStripMenuItem.Visible = False
            End If

            If (FeuilleTable.officiels_rec.NbJoueurs < FeuilleTable.conclusion.champ.NB_off) Then
                AjouterOfficielToolStripMenuItem.Visible = True
            Else
                AjouterOfficielToolStripMenuItem.Visible = False
            End If
        End If
        If ctr.Name.ToUpper = "TABLEVIS" Then
            If (FeuilleTable.joueurs_vis.NbJoueurs < FeuilleTable.conclusion.champ.NB_jou) Then
                AjouterJoueurToolStripMenuItem.Visible = True
            Else
                AjouterJoueurToolStripMenuItem.Visible = False
            End If

            If (FeuilleTable.officiels_vis.NbJoueurs < FeuilleTable.conclusion.champ.NB_off) Then
                AjouterOfficielToolStripMenuItem.Visible = True
            Else
                AjouterOfficielToolStripMenuItem.Visible = False
            End If
        End If

        ' When both items are hidden the menu is closed at once, so an empty menu never stays
        ' open.
        If (AjouterJoueurToolStripMenuItem.Visible = False And AjouterOfficielToolStripMenuItem.Visible = False) Then
            ContextMenu_Joueur.Close()
        End If
    End Sub

    ''' <summary>
    ''' Disables every button in both panels whose player is disqualified or has exactly three
    ''' two-minute suspensions. It never re-enables a button. Each control in the panels must be a
    ''' ButtonFeuille, or the loop's cast throws.
    ''' </summary>
    Private Sub VerrouilleControle()
        For Each Ctr As ButtonFeuille In TableRec.Controls
            If Ctr.Joueur.disqal Or Ctr.Joueur.nb_2mn = 3 Then Ctr.Enabled = False
        Next
        For Each Ctr As ButtonFeuille In TableVis.Controls
            If Ctr.Joueur.disqal Or Ctr.Joueur.nb_2mn = 3 Then Ctr.Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' The menu item's owner is the context menu, whose SourceControl tells which panel was
    ''' clicked. TypeJ becomes "JR" for the home panel and "JV" for the visitor panel.
    ''' </summary>
    Private Sub AjouterJoueurToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AjouterJoueurToolStripMenuItem.Click
        Dim nb_jou As String = CStr(FeuilleTable.conclusion.champ.NB_jou)
        Dim nb_off As String = CStr(FeuilleTable.conclusion.champ.NB_off)

        Dim ctr As TableLayoutPanel = DirectCast(sender.owner.sourcecontrol, TableLayoutPanel)

        If ctr.Name.ToUpper = "TABLEREC" Then
            Form_AjoutJoueur.TypeJ = "JR"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT JOUEUR " + FeuilleTable.conclusion.EqRec.nom
        End If
        If ctr.Name.ToUpper = "TABLEVIS" Then
            Form_AjoutJoueur.TypeJ = "JV"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT JOUEUR " + FeuilleTable.conclusion.EqVis.nom
        End If

        ' The form's XML and FeuilleTable are handed to the dialog before ShowDialog, which blocks
        ' until the dialog closes. Only after that are the actions reread and the locks reapplied.
        Form_AjoutJoueur.XML = XML
        Form_AjoutJoueur.FeuilleTable = FeuilleTable
        Form_AjoutJoueur.ShowDialog()
        LitActionsXML()
        VerrouilleControle()

        ' The arrow shows the chrono direction from Param.ChronoUp.
        If FeuilleTable.conclusion.champ.Param.ChronoUp Then
            PictureBoxSens.Image = My.Resources.flecheUp
        Else
            PictureBoxSens.Image = My.Resources.flecheDown
        End If
        ' The sheet is saved as coderenc + ".tfdme" under the sheets folder and again to the USB
        ' location, both in a Tables subfolder.
        XML.EcritFich(FeuilleTable.conclusion.coderenc + ".tfdme", CONST_REPFEUILLES + "Tables/", True)
        XML.EcritFichUSB(FeuilleTable.conclusion.coderenc + ".tfdme", CONST_NOMREPFEUILLES + "/Tables/", True)
        ' A final re-layout gives each button now in the panels the scaled size.
        ajuste_resize()
    End Sub
    ''' <summary>
    ''' Mirrors the player handler with TypeJ "OR" or "OV". It runs the same reload, relock, arrow,
    ''' save and layout sequence after the dialog closes.
    ''' </summary>
    Private Sub AjouterOfficielToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AjouterOfficielToolStripMenuItem.Click
        Dim nb_jou As String = CStr(FeuilleTable.conclusion.champ.NB_jou)
        Dim nb_off As String = CStr(FeuilleTable.conclusion.champ.NB_off)
        Dim ctr As TableLayoutPanel = DirectCast(sender.owner.sourcecontrol, TableLayoutPanel)

        If ctr.Name.ToUpper = "TABLEREC" Then
            Form_AjoutJoueur.TypeJ = "OR"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT OFFICIEL " + FeuilleTable.conclusion.EqRec.nom
        End If
        If ctr.Name.ToUpper = "TABLEVIS" Then
            Form_AjoutJoueur.TypeJ = "OV"
            Form_AjoutJoueur.LabelAjout.Text = "AJOUT OFFICIEL " + FeuilleTable.conclusion.EqVis.nom
        End If

        Form_AjoutJoueur.XML = XML
        Form_AjoutJoueur.FeuilleTable = FeuilleTable
        Form_AjoutJoueur.ShowDialog()
        LitActionsXML()
        VerrouilleControle()

        If FeuilleTable.conclusion.champ.Param.ChronoUp Then
            PictureBoxSens.Image = My.Resources.flecheUp
        Else
            PictureBoxSens.Image = My.Resources.flecheDown
        End If
        XML.EcritFich(FeuilleTable.conclusion.coderenc + ".tfdme", CONST_REPFEUILLES + "Tables/", True)
        XML.EcritFichUSB(FeuilleTable.conclusion.coderenc + ".tfdme", CONST_NOMREPFEUILLES + "/Tables/", True)
        ajuste_resize()
    End Sub
    ''' <summary>
    ''' Each position and size is a design value times Fac_w or Fac_h. For example, a 1500 by 857
    ''' form gives Fac_w = 1.5 and Fac_h ≈ 1.5009, so TableRec becomes about 705 by 375 and
    ''' TableVis.Left becomes 747.
    ''' </summary>
    Private Sub ajuste_resize()
        Dim Fac_w As Double
        Dim Fac_h As Double
        Dim BorWidth = 10
        Dim BorHeight = 10

        Dim h = Me.Height
        ' The height is clamped to the screen's working area before Fac_h is derived, so the
        ' vertical scale never exceeds what fits on screen.
        If h > My.Computer.Screen.WorkingArea.Height Then
            Me.Height = My.Computer.Screen.WorkingArea.Height
        End If

        ' Design width 1000 and height 571 are the reference. A form of exactly that size gives
        ' factors of 1 and the design coordinates unchanged.
        Fac_w = Me.Width / 1000.0 ' Largeur de base du layout
        Fac_h = Me.Height / 571.0 ' hauteur de base du layout


        ' Size and Left/Top take Integers. With Option Strict Off the Double products convert
        ' implicitly, rounding to the nearest integer (ties to even).
        TableRec.Size = New Size(470 * Fac_w, 250 * Fac_h)
        TableVis.Size = New Size(470 * Fac_w, 250 * Fac_h)
        TableVis.Left = 498 * Fac_w
        TableRec.Left = 12 * Fac_w
        TableRec.Top = 100 * Fac_h
        TableVis.Top = TableRec.Top
        ' TextEquRec 
        TextEquRec.Size = New Size(400 * Fac_w, 29 * Fac_h)
        TextEquVis.Size = New Size(400 * Fac_w, 29 * Fac_h)
        TextEquRec.Left = 82 * Fac_w
        TextEquVis.Left = 494 * Fac_w
        LabelCodeRenc.Size = New Size(92 * Fac_w, 17 * Fac_h)
        LabelCodeRenc.Left = 896 * Fac_w
        '        Nb_TTOR 
        Nb_TTOR.Size = New Size(18 * Fac_w, 17 * Fac_h)
        Nb_TTOR.Left = 2 * Fac_w
        Nb_TTOR.Top = 25 * Fac_h

        ' Nb_TTOV 
        Nb_TTOV.Size = New Size(18 * Fac_w, 17 * Fac_h)
        Nb_TTOV.Left = 968 * Fac_w
        Nb_TTOV.Top = 25 * Fac_h

        '        ButtonTTOR 
        ButtonTTOR.Size = New Size(72 * Fac_w, 22 * Fac_h)
        ButtonTTOR.Left = 18 * Fac_w
        ButtonTTOR.Top = 18 * Fac_h

        '        ButtonTTOV 
        ButtonTTOV.Size = ButtonTTOR.Size
        ButtonTTOV.Left = 895 * Fac_w
        ButtonTTOV.Top = ButtonTTOR.Top

        '        LabPeriode 
        LabPeriode.Size = New Size(60 * Fac_w, 17 * Fac_h)
        LabPeriode.Left = 93 * Fac_w
        LabPeriode.Top = 27 * Fac_h

        '        PictureBoxSens 
        PictureBoxSens.Size = New Size(30 * Fac_w, 30 * Fac_h)
        PictureBoxSens.Left = 269 * Fac_w
        PictureBoxSens.Top = 31 * Fac_h

        '        TextTemps 
        TextTemps.Size = New Size(119 * Fac_w, 40 * Fac_h)

        '        ButtonStart 
        ButtonStart.Size = New Size(112 * Fac_w, 37 * Fac_h)
        ButtonStart.Left = 305 * Fac_w
        ButtonStart.Top = ButtonTTOR.Top
        '        TextMiTemps 
        TextMiTemps.Size = New Size(119 * Fac_w, 40 * Fac_h)
        TextMiTemps.Left = 585 * Fac_w
        TextMiTemps.Top = LabPeriode.Top

        '        TextTTO 
        TextTTO.Size = New Size(64 * Fac_w, 40 * Fac_h)
        TextTTO.Left = 830 * Fac_w
        TextTTO.Top = ButtonTTOV.Top


        '        TextScoreRec 
        TextScoreRec.Size = New Size(59 * Fac_w, 40 * Fac_h)
        TextScoreRec.Left = 423 * Fac_w
        TextScoreRec.Top = LabPeriode.Top

        '        TextScoreVis 
        TextScoreVis.Size = New Size(59 * Fac_w, 40 * Fac_h)
        TextScoreVis.Left = 498 * Fac_w
        TextScoreVis.Top = LabPeriode.Top

        '        Button_TMA 
        Button_TMA.Size = New Size(72 * Fac_w, 26 * Fac_h)
        Button_TMA.Left = 18 * Fac_w
        Button_TMA.Top = 44 * Fac_h

        '       JoueurSuspRec 
        JoueurSuspRec.Size = New Size(400 * Fac_w, 26 * Fac_h)
        JoueurSuspRec.Left = 10 * Fac_w
        JoueurSuspRec.Top = 70 * Fac_h

        '        JoueurSuspVis 
        JoueurSuspVis.Size = New Size(400 * Fac_w, 26 * Fac_h)
        JoueurSuspVis.Left = 567 * Fac_w
        JoueurSuspVis.Top = JoueurSuspRec.Top

        '        Tps2mnRec 
        Tps2mnRec.Size = New Size(66 * Fac_w, 29 * Fac_h)
        Tps2mnRec.Left = 416 * Fac_w
        Tps2mnRec.Top = JoueurSuspRec.Top

        '        Tps2mnVis 
        Tps2mnVis.Size = New Size(66 * Fac_w, 29 * Fac_h)
        Tps2mnVis.Left = 498 * Fac_w
        Tps2mnVis.Top = JoueurSuspRec.Top

        '        ButtonAnnul 
        ButtonAnnul.Size = New Size(81 * Fac_w, 37 * Fac_h)
        Button2mn.Size = ButtonAnnul.Size
        ButtonDi.Size = New Size(101 * Fac_w, 37 * Fac_h)
        ButtonDiR.Size = ButtonDi.Size
        ButtonBut.Size = ButtonAnnul.Size
        ButtonBut2.Size = ButtonDi.Size
        ButtonButOr.Size = ButtonDi.Size
        Button7m.Size = ButtonAnnul.Size
        ButtonTir.Size = ButtonAnnul.Size
        ButtonArret.Size = ButtonAnnul.Size
        ButtonMedical.Size = ButtonAnnul.Size


        ' The buttons are laid out in two rows: the first at 354 design units, the second at 407,
        ' which Button7m sets for the rest.
        ButtonAnnul.Top = 354 * Fac_h
        Button2mn.Top = ButtonAnnul.Top
        ButtonDi.Top = ButtonAnnul.Top

        ButtonMedical.Top = ButtonAnnul.Top
        ButtonDiR.Top = ButtonDi.Top
        Button7m.Top = 407 * Fac_h
        ButtonBut.Top = Button7m.Top
        ButtonBut2.Top = Button7m.Top
        ButtonTir.Top = Button7m.Top
        ButtonArret.Top = Button7m.Top
        ButtonButOr.Top = Button7m.Top

        ButtonAnnul.Left = 12 * Fac_w
        Button2mn.Left = 103 * Fac_w
        ButtonDi.Left = 189 * Fac_w
        ButtonDiR.Left = 292 * Fac_w
        ButtonMedical.Left = 408 * Fac_w
        ButtonBut.Left = 103 * Fac_w
        ButtonBut2.Left = 189 * Fac_w
        Button7m.Left = 12 * Fac_w
        ButtonTir.Left = 408 * Fac_w
        ButtonArret.Left = 498 * Fac_w
        ButtonButOr.Left = 838 * Fac_w

        '        DataGridViewActions 
        DataGridViewActions.Left = 42 * Fac_w
        ' The grid starts just under the second button row, using Button7m's actual height rather
        ' than a scaled constant.
        DataGridViewActions.Top = Button7m.Top + Button7m.Height
        ' The grid height leaves a fixed, unscaled 50 pixels at the bottom of the form, whatever
        ' Fac_h is.
        DataGridViewActions.Size = New Size(920 * Fac_w, (Me.Height - DataGridViewActions.Top - 50))
        ' Every pair is placed in its normal home and visitor position above, then passed to
        ' PermutteControles when InversionEquipes is set. Each call starts from the same layout.
        If InversionEquipes Then
            PermutteControles(TableRec, TableVis)
            PermutteControles(TextEquRec, TextEquVis)
            PermutteControles(JoueurSuspRec, JoueurSuspVis)
            PermutteControles(Tps2mnRec, Tps2mnVis)
            PermutteControles(TextScoreRec, TextScoreVis)
            PermutteControles(ButtonTTOR, ButtonTTOV)
            PermutteControles(Nb_TTOR, Nb_TTOV)
        End If

        ' Dividing by 4.05 and 5.05 instead of 4 and 5 makes four widths and five heights add up
        ' to slightly less than the panel. For example, a 705-wide panel gives buttons 174 wide,
        ' 696 for four.
        For Each ctr As ButtonFeuille In TableRec.Controls
            ctr.Size = New Size((TableRec.Width / 4.05), (TableRec.Height / 5.05))
        Next
        For Each ctr As ButtonFeuille In TableVis.Controls
            ctr.Size = New Size((TableVis.Width / 4.05), (TableVis.Height / 5.05))
        Next

    End Sub
    ''' <summary>
    ''' Repeats the whole scaling on each call. It has no Handles clause, so it runs only where
    ''' attached with AddHandler.
    ''' </summary>
    Private Sub Form_FeuilleTable_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ajuste_resize()
    End Sub
    ''' <summary>
    ''' Toggles the goalkeeper flag of the clicked player button. Add_Action runs before the flip,
    ''' so the code describes the state being left: 20 when the player was keeper, 14 when not.
    ''' </summary>
    Private Sub Menu_Jou_Gardien_Click(sender As Object, e As EventArgs) Handles Menu_Jou_Gardien.Click
        Dim BouttonCourant As ButtonFeuille
        Try
            BouttonCourant = DirectCast(sender.owner.sourcecontrol, ButtonFeuille)
            If Not IsNothing(BouttonCourant) Then
                ' Only buttons whose name starts with "J" are treated as players. This check
                ' ignores case, but the one further down compares "J" with case.
                If BouttonCourant.Name.Substring(0, 1).ToUpper = "J" Then
                    If (BouttonCourant.Joueur.gardien) Then
                        Add_Action(BouttonCourant, 20)
                    Else
                        Add_Action(BouttonCourant, 14)
                    End If
                End If
            End If

            ' Clears the selection of the previously remembered button before the clicked one is
            ' changed.
            If Not IsNothing(memoJprec) Then memoJprec.RazSel()

            Dim btnet = BouttonCourant.Name.Substring(0, 1)

            If BouttonCourant.Name.Substring(0, 1) = "J" Then
                ' The flag flips after the action is recorded, then RefreshAff redraws the button
                ' from the updated player.
                BouttonCourant.Joueur.gardien = Not (BouttonCourant.Joueur.gardien)
                Dim tb As TableLayoutPanel
                If BouttonCourant.Name.Substring(0, 2) = "JR" Then
                    tb = TableRec
                End If
                If BouttonCourant.Name.Substring(0, 2) = "JV" Then
                    tb = TableVis
                End If

                BouttonCourant.RefreshAff()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur  Menu_Jou_Gardien.Click :  " + ex.StackTrace + vbCrLf + " -> " + ex.Message, True)

        End Try

    End Sub

    ''' <summary>
    ''' Records action 15 for a player button and recolours it by side from the name prefix: "JR"
    ''' light blue, "JV" light pink.
    ''' </summary>
    Private Sub Menu_Jou_Ejou_Click(sender As Object, e As EventArgs) Handles Menu_Jou_Ejou.Click
        Dim BouttonCourant As ButtonFeuille
        Try
            BouttonCourant = DirectCast(sender.owner.sourcecontrol, ButtonFeuille)
            If Not IsNothing(BouttonCourant) Then

                If BouttonCourant.Name.Substring(0, 1).ToUpper = "J" Then
                    Add_Action(BouttonCourant, 15)
                End If
            End If

            ' As in the goalkeeper handler, the previously remembered selection is cleared before
            ' this button is changed.
            If Not IsNothing(memoJprec) Then memoJprec.RazSel()

            Dim btnet = BouttonCourant.Name.Substring(0, 1)

            If BouttonCourant.Name.Substring(0, 1) = "J" Then
                If BouttonCourant.Name.Substring(0, 2) = "JR" Then
                    BouttonCourant.BackColor = Color.LightBlue

                End If
                If BouttonCourant.Name.Substring(0, 2) = "JV" Then
                    BouttonCourant.BackColor = Color.LightPink
                End If
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur   Menu_Jou_Ejou_Click.Click :  " + ex.StackTrace + vbCrLf + " -> " + ex.Message, True)

        End Try
    End Sub
End Class
