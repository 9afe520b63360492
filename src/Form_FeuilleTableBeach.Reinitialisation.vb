Imports System.Threading
Imports SaisieFeuilleHand.FonctionsFeuille
Imports System.Xml

Partial Public Class Form_FeuilleTableBeach
    Inherits System.Windows.Forms.Form

    Public Delegate Sub Timer_RegleTempsDelegate()
    Public Delegate Sub TempoDelegate()
    Public Delegate Sub TempoMiTempsDelegate()
    Public Delegate Sub TempoToutDelegate()

    ''' <summary>
    ''' Gere le clique sur les boutons du terrain et les ajoute dans la feuille action en lui fournissant le code action voir table récaptitulative des code
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Menu_Jou_Sjou_Click(sender As Object, e As EventArgs) Handles Menu_Jou_Sjou.Click
        Try
            ' The sender is the clicked menu item; its owner is the context menu, whose
            ' SourceControl is the pitch button it was opened on.
            Dim s As ButtonFeuille = sender.owner.sourcecontrol
            'ajoute dans feuille ma (en fait un buffer avant validatin) le code de l'action
            If Not IsNothing(s) Then
                If s.Name.Substring(0, 1).ToUpper = "J" Then
                    Add_Action(s, 16)
                End If
            End If
            If Not IsNothing(memoJprec) Then memoJprec.RazSel()
            Select Case s.Name.Substring(0, 1)
                Case "J"
                    s.BackColor = Color.White
            End Select
        Catch ex As Exception
            traiterreur(False, "Erreur   Menu_Jou_Sjou_Click.Click :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' permet de fournir les user params à savoir
    ''' si les crhono decroissant ou croissant
    ''' le temps initial du chrono d un match
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ParametrageRencontreToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles ParametrageRencontreToolStripMenuItem.Click

        Dim ParamFeuille As New Form_ParamFeuille(FeuilleTable)
        ParamFeuille.ShowDialog()
        ' The shown time is only reset while the match clock is still at zero. Duree_periode is
        ' multiplied by 60, so a value of 10 is shown from 600.
        If FeuilleTable.DataReel.TempsMatch = 0 Then TextTemps.Text = Afftemps(FeuilleTable.conclusion.Champ.Param.Duree_periode * 60, False)

    End Sub


    ''' <summary>
    ''' Re init la feuille de table en efface le fichier de sauvegarde et en raz Feuille de ttable
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub EffaceFeuilleDeTableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EffaceFeuilleDeTableToolStripMenuItem.Click
        Dim dr As MsgBoxResult
        Try
            ' Only Yes changes anything; any other answer leaves the sheet and its files
            ' untouched.
            dr = MsgBox("Toutes les données de la feuille de Table vont être effacées, confirmez-vous la suppression?", vbYesNo)

            If dr = MsgBoxResult.Yes Then
                ' Archiving must happen before the writes below, which reuse the same file name
                ' and would otherwise replace the old sheet without keeping a copy.
                ArchiveFile(CONST_REPFEUILLES & "Tables/" & FeuilleTable.conclusion.Coderenc & ".tfdme", ".tfdme")
                ArchiveFileUSB(CONST_NOMREPFEUILLES & "/Tables/" & FeuilleTable.conclusion.Coderenc & ".tfdme", ".tfdme")
                FeuilleTable.Raz_Table()
                DataSetAction.Clear()
                LabelCodeRenc.Text = FeuilleTable.conclusion.Coderenc
                TextEquRec.Text = FeuilleTable.conclusion.EqRec.Nom
                TextEquVis.Text = FeuilleTable.conclusion.EqVis.Nom


                InitTable(TableRec)
                InitTable(TableVis)
                FeuilleTable.LitScoreFeuille(TextScoreRec.Text, TextScoreVis.Text)
                If FeuilleTable.conclusion.Champ.Param.ChronoUp = True Then
                    PictureBoxSens.Image = My.Resources.flecheUp
                Else
                    PictureBoxSens.Image = My.Resources.flecheDown
                End If
                AffTempsChrono()
                ' The same zero-clock rule as in the settings menu applies, so the period length
                ' is shown as the starting time.
                If FeuilleTable.DataReel.TempsMatch = 0 Then TextTemps.Text = Afftemps(FeuilleTable.conclusion.Champ.Param.Duree_periode * 60, False)

                ' The detail is emptied before CreeXML, so the new file carries none of the erased
                ' sheet's detail.
                FeuilleTable.XML_DETAIL_FEUILLE = ""
                XML.feuille = FeuilleTable
                XML.CreeXML()
                XML.MajParam()
                XML.EcritFich(FeuilleTable.conclusion.Coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
                XML.EcritFichUSB(FeuilleTable.conclusion.Coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)

                BringToFront()
                ' cré un timer pour l affichage du temps qui tourne
                If TimerMatch IsNot Nothing Then TimerMatch.Stop() : TimerMatch.Dispose()
                TimerMatch = New System.Timers.Timer(1000)
                AddHandler TimerMatch.Elapsed, AddressOf TimerMatch_Tick
                ' Both timers start disabled and fire every second only once something enables
                ' them.
                TimerMatch.Enabled = False
                TimerMatch.AutoReset = True

                If TimerTOut IsNot Nothing Then TimerTOut.Stop() : TimerTOut.Dispose()
                TimerTOut = New System.Timers.Timer(1000)
                AddHandler TimerTOut.Elapsed, AddressOf TimerTout_Tick
                TimerTOut.Enabled = False
                TimerTOut.AutoReset = True
                ajuste_resize()
            End If
        Catch x As Exception
            traiterreur(False, "Erreur  RéinitialisationFeuilleToolStripMenuItem_Click :  " & x.StackTrace & vbCrLf & " -> " & x.Message, True)
        End Try
    End Sub


    ''' <summary>
    ''' change l'affichage table terrain
    ''' </summary>
    Private Sub InversionEquipesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InversionEquipesToolStripMenuItem.Click
        InversionEquipes = Not InversionEquipes
        ' The layout is redone at once so each team moves to the other side; a second click
        ' restores the first layout.
        ajuste_resize()

    End Sub

End Class
