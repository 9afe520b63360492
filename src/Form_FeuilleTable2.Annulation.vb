' Cancels or reassigns match events recorded on the score sheet form, and rebuilds the event list
' from the sheet's XML. AnnulAction keeps the original row but flags it Supp, then adds a mirror
' row with the negated CodeAction. It undoes the event's effect on the player or team, sends both
' rows to XML and the live view, and saves the sheet locally and to the USB folder. ReplaceAction
' moves an event to another player button, updates the XML, then calls LitActionsXML to rebuild
' the grid, tables and scores from XML.DataXMLue before regenerating and saving the file. Both
' methods refuse rows already flagged Supp and cancellation rows, so a cancelled event cannot be
' cancelled again or reassigned.
Imports System.Data.SqlClient
Imports SaisieFeuilleHand.classes
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports SaisieFeuilleHand.selrivan

Partial Public Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

    'Annule un But ou une Faute sur le tableau 
    Private Sub AnnulAction(ByRef Action As DataRow, Optional TempsReel As Date = Nothing, Optional NumRow As Integer = 0)
        Try
            Dim newAction As DataRow
            Dim ButJouNew As ButtonFeuille = Nothing
            ' Guard against cancelling twice: the original row is already flagged Supp, and a
            ' cancellation row cannot itself be cancelled.
            If Action("Supp") Or Action("CodeAction") = CodeAction.AnnulationBut Or Action("CodeAction") = CodeAction.AnnulationFaute Then
                Exit Sub
            End If
            With Action
                ' When the caller passes no time, the cancellation takes the original event's real
                ' time.
                If TempsReel = Nothing Then TempsReel = .Item("TempsReel")
                newAction = DataSetAction.Tables(0).NewRow
                ' Sort key is the match time padded to six digits followed by the new row's ID
                ' padded to six. For example, TempsMatch 754 and ID 38 give "000754000038", so the
                ' cancellation sorts at the same match time as the event it cancels.
                newAction("Tri") = Format(.Item("TempsMatch"), "000000") & Format(newAction("ID"), "000000")
                ' The row is added to the table first; the assignments below then fill it in
                ' place.
                DataSetAction.Tables(0).Rows.Add(newAction)
                ' Both rows are flagged Supp, so neither one passes the guard at the top again.
                newAction.Item("Supp") = True
                .Item("Supp") = True
                newAction("TempsReel") = TempsReel
                newAction("TempsMatch") = .Item("TempsMatch")
                newAction("Periode") = .Item("Periode")
                newAction("Str_TpsMatch") = .Item("Str_TpsMatch")
                newAction("TypeJoueur") = .Item("TypeJoueur")
                ' The cancellation stores the negated code, so an event with code 5 gets a
                ' counterpart with code -5.
                newAction("CodeAction") = -.Item("CodeAction")
                newAction("co") = .Item("co")
                newAction("li") = .Item("li")


                Dim JR As Boolean
                Dim JV As Boolean
                If Not IsDBNull(.Item("Typejoueur")) Then
                    ' The second character of TypeJoueur picks the team, "R" or "V", and the
                    ' player button is found by name on the court or, after a move, on the
                    ' bench. TypeJoueur needs at least two characters.
                    JR = .Item("TypeJoueur").substring(1, 1).ToUpper = "R"
                    JV = .Item("TypeJoueur").substring(1, 1).ToUpper = "V"
                    If JR Then ButJouNew = TableRec.Controls.Item(.Item("TypeJoueur"))
                    If JR AndAlso IsNothing(ButJouNew) Then ButJouNew = TableBancRec.Controls.Item(.Item("TypeJoueur"))
                    If JV Then ButJouNew = TableVis.Controls.Item(.Item("TypeJoueur"))
                    If JV AndAlso IsNothing(ButJouNew) Then ButJouNew = TableBancVis.Controls.Item(.Item("TypeJoueur"))
                Else
                    ' Without a player, the team comes from the time-out code alone and ButJouNew
                    ' stays Nothing. Only the time-out cases below then work, because every other
                    ' case dereferences the button.
                    JR = .Item("CodeAction") = CodeAction.TPSm_R And .Item("CodeAction") = CodeAction.TPSR_R
                    JV = .Item("CodeAction") = CodeAction.TPSm_V
                End If

                ' The original row is reported to XML as cancelled here; the new cancellation row
                ' is appended later, after the grid is refreshed.
                XML.MajActionSupp(Action, ButJouNew)
                If VueEnDirect Then ViewLive.MajActionSupp(Action)
                ' Both description columns start empty, so the column of the team not involved is
                ' never left null.
                newAction.Item("Des_Act_R") = ""
                newAction.Item("Des_Act_V") = ""
                ' Branches on the original code. Each case reverses that event's effect on the
                ' player, clock or score and writes the text into the acting team's column.
                Select Case .Item("CodeAction")
                    Case CodeAction.TPSm_R
                        newAction.Item("Des_Act_R") = "Annulation Temps Mort d'Equipe Recevant "
                        RazTTO()
                    Case CodeAction.TPSR_R
                        newAction.Item("Des_Act_R") = "Annulation Temps de Régulation Comportemental"
                        RazTTO()
                        ' Cancelling a TPSR_R also turns Button_TMA orange and enables it again.
                        Button_TMA.BackColor = Color.Orange
                        Button_TMA.Enabled = True

                    Case CodeAction.TPSm_V
                        newAction.Item("Des_Act_V") = "Annulation Temps Mort d'Equipe  Visiteur "
                        RazTTO()
                    Case CodeAction.mn2
                        If ButJouNew.Joueur.nb_2mn >= 0 Then ButJouNew.Joueur.nb_2mn -= 1
                        ' The player's pending 2-minute entry is removed before Aff2Mn redraws the
                        ' count.
                        SuppTempo2Mn(ButJouNew)
                        ButJouNew.Aff2Mn(ButJouNew.Joueur.nb_2mn)
                        If JR Then newAction.Item("Des_Act_R") = "Annulation 2MN " & ButJouNew.DesJou
                        If JV Then newAction.Item("Des_Act_V") = "Annulation 2MN " & ButJouNew.DesJou

                    Case CodeAction.Avertissement
                        If JR Then newAction.Item("Des_Act_R") = "Annulation Avertissement " & ButJouNew.DesJou
                        If JV Then newAction.Item("Des_Act_V") = "Annulation Avertissement " & ButJouNew.DesJou
                        ButJouNew.Joueur.avert = False
                        ButJouNew.Avt.Visible = False
                    Case CodeAction.Disqual
                        ' A disqualification also clears any pending suspension and re-enables the
                        ' player button, so events can be recorded for that player again.
                        SuppTempo2Mn(ButJouNew)
                        ButJouNew.Joueur.disqal = False
                        ButJouNew.mn3.Visible = False
                        ButJouNew.Enabled = True
                        If JR Then newAction.Item("Des_Act_R") = "Annulation Disqualification Immédiate " & ButJouNew.DesJou
                        If JV Then newAction.Item("Des_Act_V") = "Annulation Disqualification Immédiate " & ButJouNew.DesJou
                    Case CodeAction.disqual_appel
                        SuppTempo2Mn(ButJouNew)
                        ButJouNew.Joueur.disqal = False
                        ButJouNew.Joueur.rapport = False
                        ButJouNew.mn3.Visible = False
                        ButJouNew.Enabled = True
                        If JR Then newAction.Item("Des_Act_R") = "Annulation Disqualification avec Rapport " & ButJouNew.DesJou
                        If JV Then newAction.Item("Des_Act_V") = "Annulation Disqualification avec Rapport " & ButJouNew.DesJou
                    Case CodeAction.But
                        ButJouNew.SuppBut()
                        ' The score is lowered on the original row and in the text box. For
                        ' example, ScoreR 12 becomes 11 and the box shows 11. The text box
                        ' arithmetic relies on implicit string-to-number conversion.
                        If JR Then
                            .Item("ScoreR") -= 1
                            TextScoreRec.Text -= 1
                            newAction.Item("Des_Act_R") = "Annulation But " & ButJouNew.DesJou
                        End If
                        If JV Then
                            .Item("ScoreV") -= 1
                            TextScoreVis.Text -= 1
                            newAction.Item("Des_Act_V") = "Annulation But " & ButJouNew.DesJou
                        End If
                        ' Scores are recomputed from NumRow onward using the corrected totals.
                        ' NumRow defaults to 0 when the caller gives none.
                        Recalcule_Scores(NumRow, .Item("ScoreR"), .Item("ScoreV"))
                    Case CodeAction.ButR_7m
                        ButJouNew.SuppBut7m()
                        If JR Then
                            .Item("ScoreR") -= 1
                            TextScoreRec.Text -= 1
                            newAction.Item("Des_Act_R") = "Annulation But 7m " & ButJouNew.DesJou
                        End If
                        If JV Then
                            .Item("ScoreV") -= 1
                            TextScoreVis.Text -= 1
                            newAction.Item("Des_Act_V") = "Annulation But 7m " & ButJouNew.DesJou
                        End If
                        ' A 7 m goal also lowers the player's 7 m count, unlike a field goal.
                        ButJouNew.Joueur._7m -= 1
                        Recalcule_Scores(NumRow, .Item("ScoreR"), .Item("ScoreV"))
                    Case CodeAction.tir
                        ButJouNew.Joueur.tirs -= 1
                        If JR Then newAction.Item("Des_Act_R") = "Annulation Tir " & ButJouNew.DesJou
                        If JV Then newAction.Item("Des_Act_V") = "Annulation Tir " & ButJouNew.DesJou
                    Case CodeAction.Arrêt
                        ButJouNew.Joueur.arrets -= 1
                        If JR Then newAction.Item("Des_Act_R") = "Annulation Arrêt " & ButJouNew.DesJou
                        If JV Then newAction.Item("Des_Act_V") = "Annulation Arrêt " & ButJouNew.DesJou
                    Case CodeAction.blessure
                        ' The medical record is removed by the event's match time, which was
                        ' copied into newAction above.
                        ButJouNew.Joueur.DelMedical(newAction("TempsMatch"))
                        If JR Then newAction.Item("Des_Act_R") = "Annulation Protocole Commotion avec reprise " & ButJouNew.DesJou
                        If JV Then newAction.Item("Des_Act_V") = "Annulation Protocole Commotion avec reprise " & ButJouNew.DesJou
                    Case CodeAction.blessure_sans
                        ButJouNew.Joueur.DelMedical(newAction("TempsMatch"))
                        If JR Then newAction.Item("Des_Act_R") = "Annulation Protocole Commotion sans reprise " & ButJouNew.DesJou
                        If JV Then newAction.Item("Des_Act_V") = "Annulation Protocole Commotion sans reprise " & ButJouNew.DesJou
                    Case CodeAction.blessure_grave
                        ButJouNew.Joueur.DelMedical(newAction("TempsMatch"))
                        If JR Then newAction.Item("Des_Act_R") = "Annulation Protocole Commotion " & ButJouNew.DesJou
                        If JV Then newAction.Item("Des_Act_V") = "Annulation Protocole Commotion " & ButJouNew.DesJou
                End Select
                ' The cancellation row carries the score after correction, so the grid shows the
                ' corrected score on that line.
                newAction.Item("ScoreR") = .Item("ScoreR")
                newAction.Item("ScoreV") = .Item("ScoreV")

            End With

            ' The grid is re-bound and sorted descending. The later Sort call decides the
            ' displayed order, and the first row is then selected.
            DataGridViewActions.DataSource = DataSetAction
            DataGridViewActions.Sort(DataGridViewActions.Columns(5), System.ComponentModel.ListSortDirection.Descending)
            DataGridViewActions.Sort(DataGridViewActions.Columns(11), System.ComponentModel.ListSortDirection.Descending)

            DataGridViewActions.Rows(0).Cells(1).Selected = True
            DataGridViewActions.Refresh()
            ' The new cancellation row is appended to the XML only after the original was marked
            ' cancelled there.
            XML.AddAction(newAction, ButJouNew)


            ' The sheet is saved as coderenc plus ".tfdme" in the Tables folder, then written
            ' again to the USB path.
            XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
            XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
            If VueEnDirect Then
                ViewLive.AddAction(newAction)
            End If


        Catch ex As Exception
            ' Errors are only logged, so any row changes made before the failure stay in the
            ' table.
            traiterreur(False, "erreur Raz Action" & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub
    ' REmplace un Bouton Joueur 
    Private Sub ReplaceAction(ByRef ActionSupp As DataRow, ByRef BoutJoueur As ButtonFeuille, Optional NumRow As Integer = 0)
        Try
            Dim ButJouNew As ButtonFeuille = Nothing
            ' Same guard as AnnulAction: cancelled events and cancellation rows cannot be
            ' reassigned.
            If ActionSupp("Supp") Or ActionSupp("CodeAction") = CodeAction.AnnulationBut Or ActionSupp("CodeAction") = CodeAction.AnnulationFaute Then
                Exit Sub
            End If
            With ActionSupp
                Dim JT As String = .Item("Typejoueur")
                If Not IsDBNull(.Item("Typejoueur")) Then

                    ' The current player button is found from the event's TypeJoueur before that
                    ' value is overwritten below.
                    Dim JR As Boolean = .Item("TypeJoueur").substring(1, 1).ToUpper = "R"
                    Dim JV As Boolean = .Item("TypeJoueur").substring(1, 1).ToUpper = "V"
                    If JR Then ButJouNew = TableRec.Controls.Item(.Item("TypeJoueur"))
                    If JR AndAlso IsNothing(ButJouNew) Then ButJouNew = TableBancRec.Controls.Item(.Item("TypeJoueur"))
                    If JV Then ButJouNew = TableVis.Controls.Item(.Item("TypeJoueur"))
                    If JV AndAlso IsNothing(ButJouNew) Then ButJouNew = TableBancVis.Controls.Item(.Item("TypeJoueur"))
                End If
                ' The event now points at the new button's position and name.
                .Item("co") = BoutJoueur.co
                .Item("li") = BoutJoueur.li
                .Item("Typejoueur") = BoutJoueur.Name
                Dim JRNew As Boolean = .Item("TypeJoueur").substring(1, 1).ToUpper = "R"
                Dim JVNew As Boolean = .Item("TypeJoueur").substring(1, 1).ToUpper = "V"
                If Not IsNothing(BoutJoueur) Then
                    With ActionSupp
                        If Not IsDBNull(.Item("Des_Act_R")) Then
                            ' The old player's designation is swapped for the new one inside the
                            ' description text. This requires ButJouNew, so the event must have
                            ' had a TypeJoueur.
                            .Item("Des_Act_R") = Replace(.Item("Des_Act_R"), ButJouNew.DesJou, BoutJoueur.DesJou)
                        End If
                        If Not IsDBNull(.Item("Des_Act_V")) Then
                            .Item("Des_Act_V") = Replace(.Item("Des_Act_V"), ButJouNew.DesJou, BoutJoueur.DesJou)
                        End If

                        .Item("TypeJoueur") = BoutJoueur.Name
                        .Item("co") = BoutJoueur.co
                        .Item("li") = BoutJoueur.li
                        DataGridViewActions.Refresh()
                    End With
                End If

                ' The XML is updated first because LitActionsXML rebuilds everything from
                ' XML.DataXMLue; reloading before this would bring back the old player.
                XML.MajJouAction(ActionSupp)
                If VueEnDirect Then
                    ViewLive.MajJouAction(ActionSupp)
                End If
                LitActionsXML()
            End With
            Call ajuste_resize()
            ' The XML is regenerated after the reload, then saved locally and to USB as in
            ' AnnulAction.
            XML.CreeXML()

            XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
            XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)

        Catch ex As Exception
            traiterreur(False, "erreur REPLACE Action" & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the player tables, action table, 2-minute list and score boxes, then refills the
    ''' action table from each node under DETAIL_FEUILLE and recomputes the scores.
    ''' </summary>
    Sub LitActionsXML()
        Dim XMLAct As Xml.XmlNode = Nothing
        Dim newAction As DataRow
        Dim Nav_NonOK As Boolean
        Dim nodeinf As Xml.XmlNode
        Try
            ' Everything is cleared before reading, so a reload replaces the displayed state
            ' instead of adding to it.
            InitTable(TableRec, TableBancRec)
            InitTable(TableVis, TableBancVis)
            DataSetAction.Clear()
            ReDim Lst2Mn_en_cours(-1)
            nodeinf = XML.DataXMLue.FirstChild
            TextScoreRec.Text = 0
            TextScoreVis.Text = 0

            If Not IsNothing(nodeinf.Item("DETAIL_FEUILLE")) Then
                Try
                    ' Any failure while reaching the first action sets Nav_NonOK, which skips the
                    ' reading loop.
                    XMLAct = nodeinf.Item("DETAIL_FEUILLE").FirstChild
                    Nav_NonOK = False
                Catch ex As Exception
                    Nav_NonOK = True
                End Try
                ' Player and official data are reset only when at least one action node exists.
                ' With an empty DETAIL_FEUILLE, the current players are kept.
                If Not Nav_NonOK And Not IsNothing(XMLAct) Then
                    FeuilleTable.joueurs_rec.RazDataTable()
                    FeuilleTable.joueurs_vis.RazDataTable()
                    FeuilleTable.officiels_rec.RazDataTable()
                    FeuilleTable.officiels_vis.RazDataTable()
                    Raz_Table(TableRec, TableBancRec)
                    Raz_Table(TableVis, TableBancVis)

                End If
                While Not Nav_NonOK And Not IsNothing(XMLAct)
                    Try
                        newAction = DataSetAction.Tables(0).NewRow
                        ' LitActionXML returns True to stop reading. That row is not added and the
                        ' remaining siblings are ignored. An exception, by contrast, is logged and
                        ' reading continues with the next sibling.
                        Nav_NonOK = LitActionXML(XMLAct, newAction)
                        If Nav_NonOK = False Then DataSetAction.Tables(0).Rows.Add(newAction)

                    Catch ex As Exception
                        traiterreur(False, "Erreur lecture actions feuille  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
                    End Try
                    XMLAct = XMLAct.NextSibling

                End While


            End If

            Init_Liste2Mn()
            ' Scores are recomputed from the last row index starting at 0–0. With no rows, the
            ' index passed is -1.
            Recalcule_Scores(DataSetAction.Tables(0).Rows.Count - 1, 0, 0)
            ' If the replayed events give 0–0, the score stored on the sheet is loaded into the
            ' boxes instead.
            If TextScoreRec.Text = 0 And TextScoreVis.Text = 0 Then
                FeuilleTable.LitScoreFeuille(TextScoreRec.Text, TextScoreVis.Text)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur lecture actions feuille  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try

    End Sub
End Class
