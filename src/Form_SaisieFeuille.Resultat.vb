' Handles the result part of the match-sheet form: score boxes, absence checkboxes, the result
' written out in words, row highlighting in the player tables, column sorting, and saving, export
' and printing of the sheet. Each score box and absence checkbox writes its value into
' FeuilleEdite and then calls Maj_Result, which reads the scores back from the sheet to rebuild
' the text and the match status. The save path runs mdb, then XML, then both PDFs, then the USB
' step, and only after that updates the lock state and logs. Row highlighting needs InitMemoCoul
' to have stored the table's colours before the mouse leaves a cell.
Option Explicit On 'Oblige à déclarer les variables

Imports System.IO

Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Progress window, created anew for each save and closed and disposed before the save ends.
    ''' </summary>
    Dim FormEvol As Form_Evolution

    ''' <summary>
    ''' Match status list: Maj_Result sets index 0 for a match played with a score and index 1 when
    ''' a club is absent.
    ''' </summary>
    Friend WithEvents Select_statut_match As ComboBox

    ''' <summary>
    ''' Each score box follows the same pattern: a valid number is stored with CInt, and anything
    ''' else empties the box and stores 0. CInt rounds, so "2.5" is stored as 2.
    ''' </summary>
    Private Sub Text_RA_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RA.TextChanged

        'vérification que c'est un nombre
        If Not IsNumeric(Text_RA.Text) Then
            ' Emptying the box raises TextChanged again with "", which fails IsNumeric and stores
            ' 0 a second time, so the sheet never keeps a stale score.
            Text_RA.Text = ""
            FeuilleEdite.sc_Fi_rec = 0
        Else
            FeuilleEdite.sc_Fi_rec = CInt(Text_RA.Text)
        End If

        ' Rebuilds the result from the sheet's stored scores, not from the box, so it must come
        ' after the assignment above.
        Maj_Result()

    End Sub

    Private Sub Text_RB_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_RB.TextChanged

        'vérification que c'est un nombre
        If Not IsNumeric(Text_RB.Text) Then
            Text_RB.Text = ""
            FeuilleEdite.sc_Fi_vis = 0
        Else
            FeuilleEdite.sc_Fi_vis = CInt(Text_RB.Text)
        End If

        Maj_Result()

    End Sub

    Private Sub Text_P1A_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_P1A.TextChanged

        'vérification que c'est un nombre
        If Not IsNumeric(Text_P1A.Text) Then
            Text_P1A.Text = ""
            FeuilleEdite.sc_Pr1_rec = 0
        Else
            FeuilleEdite.sc_Pr1_rec = CInt(Text_P1A.Text)
        End If

        Maj_Result()

    End Sub

    Private Sub Text_P1B_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_P1B.TextChanged

        'vérification que c'est un nombre
        If Not IsNumeric(Text_P1B.Text) Then
            Text_P1B.Text = ""
            FeuilleEdite.sc_Pr1_vis = 0
        Else
            FeuilleEdite.sc_Pr1_vis = CInt(Text_P1B.Text)
        End If

        Maj_Result()
    End Sub
    Private Sub Text_P2A_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_P2A.TextChanged

        'vérification que c'est un nombre
        If Not IsNumeric(Text_P2A.Text) Then
            Text_P2A.Text = ""
            FeuilleEdite.sc_Pr2_rec = 0
        Else
            FeuilleEdite.sc_Pr2_rec = CInt(Text_P2A.Text)
        End If

        Maj_Result()

    End Sub

    Private Sub Text_P2B_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_P2B.TextChanged

        'vérification que c'est un nombre
        If Not IsNumeric(Text_P2B.Text) Then
            Text_P2B.Text = ""
            FeuilleEdite.sc_Pr2_vis = 0
        Else
            FeuilleEdite.sc_Pr2_vis = CInt(Text_P2B.Text)
        End If

        Maj_Result()

    End Sub


    Private Sub Text_TBA_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_TBA.TextChanged

        'vérification que c'est un nombre
        If Not IsNumeric(Text_TBA.Text) Then
            Text_TBA.Text = ""
            FeuilleEdite.sc_Tb_rec = 0
        Else
            FeuilleEdite.sc_Tb_rec = CInt(Text_TBA.Text)
        End If

        Maj_Result()


    End Sub

    Private Sub Text_TBB_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_TBB.TextChanged

        'vérification que c'est un nombre
        If Not IsNumeric(Text_TBB.Text) Then
            Text_TBB.Text = ""
            FeuilleEdite.sc_Tb_vis = 0
        Else
            FeuilleEdite.sc_Tb_vis = CInt(Text_TBB.Text)
        End If

        Maj_Result()

    End Sub

    ''' <summary>
    ''' Checking the box is refused if a goal has been entered or receiving players are listed.
    ''' Otherwise, when automatic scoring is on, the forfeit scores are written into the score
    ''' boxes, whose own handlers store them in the sheet.
    ''' </summary>
    Private Sub Check_FO_Rec_CheckedChanged(sender As Object, e As EventArgs) Handles Check_FO_Rec.CheckedChanged

        ' sender is used late-bound, so this handler depends on its sender being a CheckBox.
        If sender.checked = True Then
            If ScoreNonNul(Label_SF_Rec.Text, Label_SF_Vis.Text) = True Then
                MsgBox("impossible de cocher absence club avec buts saisis")
                ' Unchecking here raises CheckedChanged again with False; that nested call stores
                ' forfait_R = False and refreshes the result before this Exit Sub runs.
                sender.checked = False
                Exit Sub
            Else
                If FeuilleEdite.joueurs_rec.NbJoueurs > 0 Then
                    MsgBox("impossible de cocher absence club recevant avec joueurs saisis")
                    sender.checked = False
                    Exit Sub
                Else
                    'maj des score si forfait général
                    If Maj_Score_Auto Then
                        ' The absent club's box gets PHA_FORF_P. The other box gets PHA_FORF_V
                        ' only if that club is not absent as well, so a second absence keeps the
                        ' first box's value.
                        Text_RA.Text = CStr(FeuilleEdite.conclusion.champ.PHA_FORF_P)
                        If Check_FO_Vis.Checked = False Then
                            Text_RB.Text = CStr(FeuilleEdite.conclusion.champ.PHA_FORF_V)
                        End If

                    End If
                End If
            End If
        End If

        ' Reached both when the box is unchecked and when a check is accepted, so the sheet flag
        ' always follows the checkbox.
        FeuilleEdite.forfait_R = CBool(sender.checked)

        Maj_Result()

    End Sub

    ''' <summary>
    ''' Mirror of the receiving-club handler for the visiting club, checked against joueurs_vis.
    ''' </summary>
    Private Sub Check_FO_Vis_CheckedChanged(sender As Object, e As EventArgs) Handles Check_FO_Vis.CheckedChanged

        If sender.checked = True Then
            If ScoreNonNul(Label_SF_Rec.Text, Label_SF_Vis.Text) = True Then
                MsgBox("impossible de cocher absence club avec buts saisis")
                sender.checked = False
                Exit Sub
            Else
                If FeuilleEdite.joueurs_vis.NbJoueurs > 0 Then
                    MsgBox("impossible de cocher absence club visiteur avec joueurs saisis")
                    sender.checked = False
                    Exit Sub
                Else
                    'maj des score si forfait général
                    If Maj_Score_Auto Then
                        ' Example: visitors absent alone gives RB = PHA_FORF_P and RA =
                        ' PHA_FORF_V. If receiving was already absent, RA keeps its earlier
                        ' PHA_FORF_P.
                        Text_RB.Text = CStr(FeuilleEdite.conclusion.champ.PHA_FORF_P)
                        If Check_FO_Rec.Checked = False Then
                            Text_RA.Text = CStr(FeuilleEdite.conclusion.champ.PHA_FORF_V)
                        End If

                    End If
                End If
            End If
        End If

        FeuilleEdite.forfait_V = CBool(sender.checked)

        Maj_Result()

    End Sub

    ''' <summary>
    ''' Builds the result text and match status from the scores LitScoreFeuille returns for the
    ''' receiving (scr) and visiting (scv) sides.
    ''' </summary>
    Private Sub Maj_Result()

        Dim result_pr_lettre As String = ""
        Dim st_score_r As String
        Dim st_score_v As String
        Dim scr As Integer
        Dim scv As Integer

        FeuilleEdite.LitScoreFeuille(scr, scv)

        ' A 0–0 sheet gives an empty text. Otherwise the winner is named first; for scr = 3 and
        ' scv = 1 it reads "Nom_Rec bat Nom_Vis", then the two scores in words from
        ' Somme_en_lettres.
        If scr <> 0 Or scv <> 0 Then

            'calcul du score en lettres
            st_score_r = Somme_en_lettres(scr)
            st_score_v = Somme_en_lettres(scv)

            If scr > scv Then
                result_pr_lettre = Nom_Rec & " bat " & Nom_Vis & vbCrLf & st_score_r & " à " & st_score_v
            End If
            If scv > scr Then
                result_pr_lettre = Nom_Vis & " bat " & Nom_Rec & vbCrLf & st_score_v & " à " & st_score_r
            End If
            If scr = scv Then
                result_pr_lettre = Nom_Rec & " et " & Nom_Vis & vbCrLf & st_score_r & " à " & st_score_v
            End If
        Else
            result_pr_lettre = ""

        End If

        ' With automatic scoring on, an absence replaces the score text completely. If both clubs
        ' are absent, both lines appear, receiving club first.
        If Maj_Score_Auto Then
            If Check_FO_Rec.Checked Then
                result_pr_lettre = "Absence " & Nom_Rec
                If Check_FO_Vis.Checked Then
                    result_pr_lettre &= vbCrLf & "Absence " & Nom_Vis
                End If
            Else
                If Check_FO_Vis.Checked Then
                    result_pr_lettre = "Absence " & Nom_Vis
                End If
            End If
        End If

        ' When no club is absent and both scores are zero, the status list is left as it was.
        Text_result_en_lettres.Text = result_pr_lettre

        'gestion match sans resultat
        If Not Check_FO_Rec.Checked And Not Check_FO_Vis.Checked Then
            'match sans resultat

            If scr > 0 Or scv > 0 Then
                'match sans resultat avec des scores 
                Select_statut_match.SelectedIndex = 0
            End If
        Else
            'forfait equipe
            Select_statut_match.SelectedIndex = 1
        End If

    End Sub

    ''' <summary>
    ''' Stores the background colour of every cell of the table on the selected tab, so
    ''' Table_MouseLeave can restore it after highlighting. The array bounds run from 0 to
    ''' ColumnCount and RowCount inclusive, matching both loops.
    ''' </summary>
    Private Sub InitMemoCoul()

        Dim t1 As TableLayoutPanel = Nothing
        'initialisation des couleurs de cases
        Select Case TabControlOnglet.SelectedIndex
            Case 0
                t1 = TableOff
            Case 1
                t1 = TableRec
            Case 2
                t1 = TableVis
        End Select
        If Not IsNothing(t1) Then
            ReDim Memo_coulcolfocus(t1.ColumnCount, t1.RowCount)
            Dim c As Control
            For i As Integer = 0 To t1.ColumnCount


                For j As Integer = 0 To t1.RowCount
                    c = t1.GetControlFromPosition(i, j)
                    If Not IsNothing(c) Then
                        Memo_coulcolfocus(i, j) = c.BackColor
                    End If

                Next
            Next

        End If

    End Sub

    '************************mise en couleur de la ligne survolée
    Private Sub Table_MouseHover(sender As System.Object, e As System.EventArgs)

        ' The row comes from the control name split on "_". R and V names are offset by one row,
        ' so "R_3" gives row 4 and any other prefix with 3 gives row 3.
        Dim tabnom As String() = sender.Name.Split("_")
        Dim t1 As TableLayoutPanel = sender.parent
        Dim id_li As Integer, id_co As Integer

        If tabnom(0) = "R" Or tabnom(0) = "V" Then
            ' tabnom(1) + 1 adds numerically under VB's late conversion, so "3" + 1 is 4, not
            ' "31".
            id_li = CInt(tabnom(1) + 1)
        Else
            id_li = CInt(tabnom(1))
        End If

        'mise en couleur sur toute la ligne
        For j As Integer = 1 To t1.ColumnCount
            id_co = j
            Dim c As Control = t1.GetControlFromPosition(id_co, id_li)
            If Not IsNothing(c) Then
                c.BackColor = Color.Cyan
            End If
        Next


    End Sub
    ''' <summary>
    ''' Undoes Table_MouseHover on the same row by restoring the colours saved by InitMemoCoul. It
    ''' must use the same row calculation as the hover handler, or another row would be repainted.
    ''' </summary>
    Private Sub Table_MouseLeave(sender As System.Object, e As System.EventArgs)

        Dim tabnom As String() = sender.Name.Split("_")
        Dim t1 As TableLayoutPanel = sender.parent
        Dim id_li As Integer, id_co As Integer

        If tabnom(0) = "R" Or tabnom(0) = "V" Then
            id_li = CInt(tabnom(1) + 1)
        Else
            id_li = CInt(tabnom(1))
        End If
        'mise en couleur sur toute la ligne
        For j As Integer = 1 To t1.ColumnCount

            id_co = j

            If Not IsNothing(Memo_coulcolfocus(id_co, id_li)) Then
                Dim c As Control = t1.GetControlFromPosition(id_co, id_li)
                If Not IsNothing(c) Then
                    c.BackColor = Memo_coulcolfocus(id_co, id_li)
                End If
            End If

        Next

    End Sub

    Private Sub MenuFeuilleQuitte_Click(sender As System.Object, e As System.EventArgs) Handles MenuFeuilleQuitte.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the sheet to mdb, then XML, then a PDF and a detailed "_RV" PDF, then runs the USB
    ''' step, showing progress as it goes. DialogUsb chooses whether the USB form is shown as a
    ''' dialog after the progress window closes.
    ''' </summary>
    Private Sub SauvegardeFDME(Optional ByVal DialogUsb As Boolean = True)

        FormEvol = New Form_Evolution
        FormEvol.Show()

        'sauvegarde mdb
        FormEvol.Text = "Sauvegarde Feuille en Cours -mdb"
        ' Four PerformStep calls of 5 each take the bar up by 20 in total. Each Refresh is needed
        ' because the work runs on the UI thread and the window would not repaint otherwise.
        FormEvol.ProgressBar.Step = 5
        FormEvol.ProgressBar.PerformStep()
        FormEvol.Refresh()

        FeuilleEdite.SauveMdb()

        'sauvegarde xml
        FormEvol.Text = "Sauvegarde Feuille en Cours -xml"
        FormEvol.ProgressBar.PerformStep()
        FormEvol.Refresh()

        SauveXML(CONST_REPFEUILLES)

        'sauvegarde pdf
        Dim loc_name As String
        FormEvol.Text = "Sauvegarde Feuille en Cours -pdf"
        FormEvol.ProgressBar.PerformStep()
        FormEvol.Refresh()

        ' Both PDF names come from GenereNomFich, so they differ only by the "_RV" suffix.
        loc_name = CONST_REPFEUILLES & "Pdf/" & FeuilleEdite.GenereNomFich() & ".pdf"
        FeuilleEdite.GenerePdf(loc_name, False)

        'sauvegarde pdf detaillé
        loc_name = CONST_REPFEUILLES & "Pdf/" & FeuilleEdite.GenereNomFich() & "_RV.pdf"
        FeuilleEdite.GenerePdf(loc_name, True)
        FormEvol.Text = "Sauvegarde Feuille en Cours -usb"
        FormEvol.ProgressBar.PerformStep()
        FormEvol.Refresh()

        Form_SauveUsb.feuille = FeuilleEdite
        Form_SauveUsb.DialogUsb = DialogUsb
        Form_SauveUsb.ActionUsb = TypeAction.SauveFeuille
        ' Runs while the progress window is still open; the dialog itself is shown only after the
        ' window has been closed and disposed.
        Form_SauveUsb.TesteSauvegarde(DialogUsb)

        FormEvol.Close()
        FormEvol.Dispose()

        If DialogUsb Then Form_SauveUsb.ShowDialog()

        ' Not binds tighter than Or, so saving is allowed when the sheet is unlocked or when
        ' unlocking is forced. For example, locked and not forced gives False.
        FeuilleEdite.OkSauvegarde = Not Verrou_Feuille Or Force_deverrouillage

        Maj_Verrou_feuille()

        Log_Action("Sauvegarde feuille match coderenc=" & FeuilleEdite.conclusion.coderenc)

    End Sub

    Private Sub MenuFeuilleSauve_Click(sender As System.Object, e As System.EventArgs) Handles MenuFeuilleSauve.Click

        SauvegardeFDME()


    End Sub

    ''' <summary>
    ''' Builds both PDFs again and always shows the USB dialog, without writing the mdb or XML.
    ''' </summary>
    Private Sub MenuFeuilleCopieUSB_Click(sender As System.Object, e As System.EventArgs) Handles MenuFeuilleCopieUSB.Click

        Cursor.Current = Cursors.WaitCursor

        'sauvegarde du fichier pdf sur le repertoire usb

        Dim loc_name As String = CONST_REPFEUILLES & "Pdf/" & FeuilleEdite.GenereNomFich() & ".pdf"
        FeuilleEdite.GenerePdf(loc_name, False)

        'sauvegarde pdf detaillé
        loc_name = CONST_REPFEUILLES & "Pdf/" & FeuilleEdite.GenereNomFich() & "_RV.pdf"

        FeuilleEdite.GenerePdf(loc_name, True)

        Form_SauveUsb.feuille = FeuilleEdite
        Form_SauveUsb.DialogUsb = True
        Form_SauveUsb.ActionUsb = TypeAction.SauveFeuille
        Form_SauveUsb.ShowDialog()

    End Sub

    ''' <summary>
    ''' Asks for a folder and writes the sheet as ".fdme" there, with the name from
    ''' XMLFeuille.CreeNomFich. An empty selected path is treated as a cancel.
    ''' </summary>
    Private Sub MenuFeuilleSauveXML_Click(sender As System.Object, e As System.EventArgs)

        Dim xml As New XMLFeuille
        Dim NomFich As String

        xml.feuille = FeuilleEdite

        NomFich = xml.CreeNomFich(".fdme")

        SelectionRepertoire.Description = "Sélection du répertoire de sauvegarde"
        SelectionRepertoire.ShowDialog()
        If SelectionRepertoire.SelectedPath = "" Then Exit Sub
        Dim RepSauve As String = SelectionRepertoire.SelectedPath
        xml.SauveFeuille(NomFich, RepSauve)

    End Sub

    ''' <summary>
    ''' Writes the sheet's XML into RepSauve; with no name given, it uses
    ''' FeuilleEdite.CreeNomFich(".fdme").
    ''' </summary>
    Private Sub SauveXML(ByVal RepSauve As String, Optional NomFich As String = "")

        Dim xml As New XMLFeuille

        xml.feuille = FeuilleEdite

        If NomFich = "" Then NomFich = FeuilleEdite.CreeNomFich(".fdme")

        xml.SauveFeuille(NomFich, RepSauve)

    End Sub

    Private Sub MenuFeuilleImprime_Click(sender As System.Object, e As System.EventArgs) Handles MenuFeuilleImprime.Click

        'sauvegarde pdf
        Dim loc_name As String = ""

        ' Starts with an empty name; the file is opened only if File.Exists finds a file under
        ' loc_name after GenerePdf.
        FeuilleEdite.GenerePdf(loc_name, True)

        ' The form is minimised before the existence check, so it stays minimised even when no PDF
        ' is opened.
        Me.WindowState = FormWindowState.Minimized
        If Not File.Exists(loc_name) Then Exit Sub
        ' Opens the PDF in the application associated with it; where none can be started, the file
        ' stays and its path is shown.
        OuvreFichier(loc_name)

    End Sub

    Private Sub MenuFeuilleImprimeOrg_Click(sender As System.Object, e As System.EventArgs)

        'sauvegarde pdf
        Dim loc_name As String = ""

        FeuilleEdite.GenerePdf(loc_name, True)

        Me.WindowState = FormWindowState.Minimized

        If Not File.Exists(loc_name) Then Exit Sub
        OuvreFichier(loc_name)


    End Sub

    ''' <summary>
    ''' Each column-header click sorts the player list by that column, using the label's Tag as the
    ''' sort direction, then flips the Tag so the next click sorts the other way.
    ''' </summary>
    Private Sub LabelNumRec_Click(sender As System.Object, e As System.EventArgs) Handles LabelNumRec.Click

        If IsDBNull(sender.tag) Then
            sender.tag = False
        End If

        ' The sort and the redisplay run under the list's SyncRoot, so other code locking the same
        ' object does not run between them.
        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
            FeuilleEdite.joueurs_rec.tri("Num", sender.tag)
            Init_Rec(FeuilleEdite)
        End SyncLock

        sender.tag = Not (sender.tag)

    End Sub

    Private Sub LabelLicRec_Click(sender As System.Object, e As System.EventArgs) Handles LabelLicRec.Click

        If IsDBNull(sender.tag) Then
            sender.tag = False
        End If

        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
            FeuilleEdite.joueurs_rec.tri("Lic", sender.tag)
            Init_Rec(FeuilleEdite)
        End SyncLock

        sender.tag = Not (sender.tag)

    End Sub
    Private Sub LabelNomRec_Click(sender As System.Object, e As System.EventArgs) Handles LabelNomRec.Click

        If IsDBNull(sender.tag) Then
            sender.tag = False
        End If

        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
            FeuilleEdite.joueurs_rec.tri("Nom", sender.tag)
            Init_Rec(FeuilleEdite)
        End SyncLock

        sender.tag = Not (sender.tag)

    End Sub
    ''' <summary>
    ''' Sorts by "Nom", as the name column does.
    ''' </summary>
    Private Sub LabelPreRec_Click(sender As System.Object, e As System.EventArgs) Handles LabelPreRec.Click

        If IsDBNull(sender.tag) Then
            sender.tag = False
        End If

        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
            FeuilleEdite.joueurs_rec.tri("Nom", sender.tag)
            Init_Rec(FeuilleEdite)
        End SyncLock

        sender.tag = Not (sender.tag)

    End Sub

    ''' <summary>
    ''' Visiting-side counterpart: sorts joueurs_vis and redraws it with Init_Vis.
    ''' </summary>
    Private Sub LabelNomVis_Click(sender As System.Object, e As System.EventArgs) Handles LabelNomVis.Click


        If IsDBNull(sender.tag) Then
            sender.tag = False
        End If

        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
            FeuilleEdite.joueurs_vis.tri("Nom", sender.tag)
            Init_Vis(FeuilleEdite)
        End SyncLock

        sender.tag = Not (sender.tag)

    End Sub


    Private Sub LabelNumVis_Click(sender As System.Object, e As System.EventArgs) Handles LabelNumVis.Click


        If IsDBNull(sender.tag) Then
            sender.tag = False
        End If

        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
            FeuilleEdite.joueurs_vis.tri("Num", sender.tag)
            Init_Vis(FeuilleEdite)
        End SyncLock

        sender.tag = Not (sender.tag)

    End Sub
    ''' <summary>
    ''' The licence column for the visitors works the same way, with "Lic" as the sort key.
    ''' </summary>
    Private Sub LabelLicVis_Click(sender As System.Object, e As System.EventArgs) Handles LabelLicVis.Click


        If IsDBNull(sender.tag) Then
            sender.tag = False
        End If

        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
            FeuilleEdite.joueurs_vis.tri("Lic", sender.tag)
            Init_Vis(FeuilleEdite)
        End SyncLock

        sender.tag = Not (sender.tag)

    End Sub

End Class
