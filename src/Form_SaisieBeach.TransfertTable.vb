' Partial form code for editing a match sheet. Clicking a column-header label sorts the home or
' away team list and redraws it. A menu action fills an empty team list from that team's previous
' match sheet. Other handlers open the hall selection dialog and reread the secretary field. A
' check-then-copy pair imports a separate table sheet: Controle_ImportFeuilleTable confirms that
' every numbered player and placed official on it exists on the match sheet.
' Transfere_FeuilleTable then copies their stats and the sheet-level fields across, so the check
' is meant to run first.
Imports SaisieFeuilleHand.selrivan
Imports RichTextBoxExV
Imports ICSharpCode.SharpZipLib.Zip
Imports Renci.SshNet
Imports ZXing

Partial Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each header label keeps its own sort direction in Tag, inverted after every click, so
    ''' repeated clicks alternate the direction passed to tri. The sort and the redraw run under the
    ''' list's SyncRoot so the list is not changed between them.
    ''' </summary>
    Private Sub LabelLicRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelLicRec.Click
        If IsDBNull(sender.tag) Then sender.tag = False
        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
            FeuilleEdite.joueurs_rec.tri("Lic", sender.tag)
            Init_Rec(FeuilleEdite)
        End SyncLock
        sender.tag = Not (sender.tag)
    End Sub

    ''' <summary>
    ''' Same pattern as the licence header: sorts the home list by "Nom" with the direction held in
    ''' this label's Tag, then redraws it.
    ''' </summary>
    Private Sub LabelNomRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelNomRec.Click
        If IsDBNull(sender.tag) Then sender.tag = False
        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
            FeuilleEdite.joueurs_rec.tri("Nom", sender.tag)
            Init_Rec(FeuilleEdite)
        End SyncLock
        sender.tag = Not (sender.tag)
    End Sub

    ''' <summary>
    ''' Sorts the home list with the "Nom" key, like the name header, but its direction is kept in
    ''' this label's own Tag.
    ''' </summary>
    Private Sub LabelPreRec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelPreRec.Click
        If IsDBNull(sender.tag) Then sender.tag = False
        SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
            FeuilleEdite.joueurs_rec.tri("Nom", sender.tag)
            Init_Rec(FeuilleEdite)
        End SyncLock
        sender.tag = Not (sender.tag)
    End Sub

    ''' <summary>
    ''' Away-team counterpart of the home headers: sorts joueurs_vis under its SyncRoot and redraws
    ''' it with Init_Vis.
    ''' </summary>
    Private Sub LabelNomVis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelNomVis.Click
        If IsDBNull(sender.tag) Then sender.tag = False
        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
            FeuilleEdite.joueurs_vis.tri("Nom", sender.tag)
            Init_Vis(FeuilleEdite)
        End SyncLock
        sender.tag = Not (sender.tag)
    End Sub

    ''' <summary>
    ''' Sorts the away list by "Num" and flips this label's stored direction afterwards.
    ''' </summary>
    Private Sub LabelNumVis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelNumVis.Click
        If IsDBNull(sender.tag) Then sender.tag = False
        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
            FeuilleEdite.joueurs_vis.tri("Num", sender.tag)
            Init_Vis(FeuilleEdite)
        End SyncLock
        sender.tag = Not (sender.tag)
    End Sub

    ''' <summary>
    ''' Sorts the away list by "Lic", toggling this label's own direction flag.
    ''' </summary>
    Private Sub LabelLicVis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelLicVis.Click
        If IsDBNull(sender.tag) Then sender.tag = False
        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
            FeuilleEdite.joueurs_vis.tri("Lic", sender.tag)
            Init_Vis(FeuilleEdite)
        End SyncLock
        sender.tag = Not (sender.tag)
    End Sub

    ''' <summary>
    ''' Sorts the away list with the "Nom" key, using this label's separate direction flag.
    ''' </summary>
    Private Sub LabelPreVis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelPreVis.Click
        If IsDBNull(sender.tag) Then sender.tag = False
        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
            FeuilleEdite.joueurs_vis.tri("Nom", sender.tag)
            Init_Vis(FeuilleEdite)
        End SyncLock
        sender.tag = Not (sender.tag)
    End Sub

    ''' <summary>
    ''' Fills the roster of the team on the selected tab from that team's most recent earlier sheet.
    ''' This only happens when the current list is empty, and a warning is shown first because the
    ''' copied players must be checked again.
    ''' </summary>
    Private Sub EquipeDernierMatchToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EquipeDernierMatchToolStripMenuItem.Click
        ' The import is refused when the organising structure has ID 1 or number "9900000" and the
        ' level is below 2000, the case the message calls national matches.
        If (FeuilleEdite.conclusion.champ.STR_ORG.STR_ID = 1 Or FeuilleEdite.conclusion.champ.STR_ORG.STR_NUM = "9900000") And FeuilleEdite.conclusion.champ.niveau < 2000 Then
            MsgBox(" La récupération des joueurs de l'équipe dernier Match est désactivée pour les rencontres Nationales " _
                   , MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        MsgBox(" La récupération des joueurs de l'équipe dernier Match demande une attention particulière sur le contrôle des joueurs présents ," & vbCrLf & " une erreur pouvant entrainer la perte de la rencontre par pénalité " & vbCrLf & " Veillez donc à recontroler les joueurs saisis " _
               , MsgBoxStyle.Exclamation)
        Dim Feuille_Hist As feuille
        ' The tab name, compared in upper case, picks which side is filled; any other tab does
        ' nothing after the warning.
        Select Case TabControlOnglet.SelectedTab.Name.ToUpper
            Case "TABPAGEREC"
                SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                    ' The copy runs only on an empty list, so players already entered are never
                    ' overwritten.
                    If FeuilleEdite.joueurs_rec.NbJoueurs = 0 Then
                        Feuille_Hist = Data.listefeuille.litDerniereFeuille(FeuilleEdite.conclusion.EqRec, FeuilleEdite.conclusion, FeuilleEdite.dateRenc)
                        If Not IsNothing(Feuille_Hist) Then
                            ' In the previous match the team may have played at home or away, so
                            ' both sides of the history sheet are compared by GEQ_ID and the
                            ' matching side's players and officials are taken.
                            If FeuilleEdite.conclusion.EqRec.GEQ_ID = Feuille_Hist.conclusion.EqRec.GEQ_ID Then
                                FeuilleEdite.joueurs_rec = Feuille_Hist.joueurs_rec
                                FeuilleEdite.officiels_rec = Feuille_Hist.officiels_rec
                            End If
                            If FeuilleEdite.conclusion.EqRec.GEQ_ID = Feuille_Hist.conclusion.EqVis.GEQ_ID Then
                                FeuilleEdite.joueurs_rec = Feuille_Hist.joueurs_vis
                                FeuilleEdite.officiels_rec = Feuille_Hist.officiels_vis
                            End If
                            ' RazData is called on both lists with this side's code. It also runs
                            ' when neither GEQ_ID matched, on the lists already held.
                            FeuilleEdite.joueurs_rec.RazData("JR")
                            FeuilleEdite.officiels_rec.RazData("OR")
                            ' IndexResp below zero means no responsible official is set, so the
                            ' signatory licence is cleared instead of being taken from the list.
                            If FeuilleEdite.officiels_rec.IndexResp >= 0 Then
                                FeuilleEdite.sign_rec.lic = FeuilleEdite.officiels_rec.listeJou(FeuilleEdite.officiels_rec.IndexResp).lic
                            Else
                                FeuilleEdite.sign_rec.lic = Nothing
                            End If
                            ' Refreshes the signature button for the new signatory, then redraws
                            ' the home tab.
                            Init_Button_Sig("Sig_Rec", FeuilleEdite.sign_rec, Nom_Rec)
                            Init_Rec(FeuilleEdite)
                        Else
                            MsgBox("Pas d'historique feuille pour l'équipe", MsgBoxStyle.OkOnly)
                        End If
                    Else
                        MsgBox("La liste des joueurs doit être vide pour pouvoir être lue", MsgBoxStyle.OkOnly)
                    End If
                End SyncLock
            Case "TABPAGEVIS"
                SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                    If FeuilleEdite.joueurs_vis.NbJoueurs = 0 Then
                        ' Mirror of the home branch for the away team, using EqVis and the
                        ' "JV"/"OV" codes.
                        Feuille_Hist = Data.listefeuille.litDerniereFeuille(FeuilleEdite.conclusion.EqVis, FeuilleEdite.conclusion, FeuilleEdite.dateRenc)
                        If Not IsNothing(Feuille_Hist) Then
                            If FeuilleEdite.conclusion.EqVis.GEQ_ID = Feuille_Hist.conclusion.EqVis.GEQ_ID Then
                                FeuilleEdite.joueurs_vis = Feuille_Hist.joueurs_vis
                                FeuilleEdite.officiels_vis = Feuille_Hist.officiels_vis
                            End If
                            ' Covers the team having been the home side in the previous match: its
                            ' home lists are taken for the away side here.
                            If FeuilleEdite.conclusion.EqVis.GEQ_ID = Feuille_Hist.conclusion.EqRec.GEQ_ID Then
                                FeuilleEdite.joueurs_vis = Feuille_Hist.joueurs_rec
                                FeuilleEdite.officiels_vis = Feuille_Hist.officiels_rec
                            End If
                            FeuilleEdite.joueurs_vis.RazData("JV")
                            FeuilleEdite.officiels_vis.RazData("OV")
                            ' A responsible official's licence becomes the away signatory; without
                            ' one the signatory licence is emptied.
                            If FeuilleEdite.officiels_vis.IndexResp >= 0 Then
                                FeuilleEdite.sign_vis.lic = FeuilleEdite.officiels_vis.listeJou(FeuilleEdite.officiels_vis.IndexResp).lic
                            Else
                                FeuilleEdite.sign_vis.lic = Nothing
                            End If
                            Init_Button_Sig("Sig_Vis", FeuilleEdite.sign_vis, Nom_Vis)
                            Init_Vis(FeuilleEdite)
                        Else
                            MsgBox("Pas d'historique feuille pour l'équipe", MsgBoxStyle.OkOnly)
                        End If
                    Else
                        MsgBox("La liste des joueurs doit être vide pour pouvoir être lue", MsgBoxStyle.OkOnly)
                    End If
                End SyncLock
        End Select
    End Sub

    ''' <summary>
    ''' Opens the hall selection dialog, preloaded with the sheet's current hall and the host club's
    ''' structure.
    ''' </summary>
    Private Sub GroupBox5_DoubleClick(sender As Object, e As EventArgs) Handles GroupBox5.DoubleClick

        ' A locked sheet ignores the double-click unless unlocking has been forced.
        If Verrou_Feuille And Force_deverrouillage = False Then Exit Sub
        Form_Selection_Salle.sallerencontre = FeuilleEdite.Salle
        Form_Selection_Salle.club_hebergeur = FeuilleEdite.conclusion.EqHeb.struct
        Form_Selection_Salle.ShowDialog()

    End Sub

    Private Sub LogoTALREVIO_Click(sender As Object, e As EventArgs) Handles LogoFFHB.Click
        ReLectureFeuille()
    End Sub

    ''' <summary>
    ''' Reloads only the secretary, reading the licence from the "off_1_nom" field.
    ''' </summary>
    Private Sub ReLectureFeuille()
        FeuilleEdite.secretaire = Lit_ChampLic("off_1_nom")
    End Sub

    ''' <summary>
    ''' Returns False for a missing table sheet. Otherwise it checks every table-sheet player with a
    ''' number above 0, matched by number, and every official with a position above 0, matched by
    ''' licence. A missing match-sheet entry sets False and shows a message. A differing displayed
    ''' name asks the user, and answering No sets False. All four lists are always scanned, so every
    ''' problem is reported in one pass.
    ''' </summary>
    Private Function Controle_ImportFeuilleTable(FeuilleMatch As feuille, FeuilleTable As feuille) As Boolean
        Dim joueur As jou
        Dim Result As Boolean = True
        If IsNothing(FeuilleTable) Then Return False
        For Each jou In FeuilleTable.joueurs_rec.listeJou
            If jou.numero > 0 Then
                joueur = FeuilleMatch.joueurs_rec.TrouveNum(jou.numero)
                If IsNothing(joueur) Then
                    Result = False
                    MsgBox("Joueur Absent dans Equipe Recevante , saisir joueur " & jou.lic.AffNom_Epouse & " avec Numéro " & jou.numero & " pour pouvoir importer la feuille de table")
                Else
                    ' A number match with a different name is only a warning: answering Yes keeps
                    ' Result unchanged. For example, table #7 "A" against match #7 "B" passes if
                    ' the user confirms.
                    If joueur.lic.AffNom_Epouse <> jou.lic.AffNom_Epouse Then
                        If MsgBox("Différence de Saisie Feuille de match et Feuille de Table pour Joueur Recevant N° " & jou.numero & joueur.lic.AffNom_Epouse & " <> " & jou.lic.AffNom_Epouse & vbCrLf & "Confirmez-Vous l'import ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Result = False
                        End If
                    End If
                End If
            End If
        Next
        ' Same checks for the away players, matched by shirt number.
        For Each jou In FeuilleTable.joueurs_vis.listeJou
            If jou.numero > 0 Then
                joueur = FeuilleMatch.joueurs_vis.TrouveNum(jou.numero)
                If IsNothing(joueur) Then
                    Result = False
                    MsgBox("Joueur Absent dans Equipe Visiteuse , saisir joueur " & jou.lic.AffNom_Epouse & " avec Numéro " & jou.numero & " pour pouvoir importer la feuille de table")
                Else
                    If joueur.lic.AffNom_Epouse <> jou.lic.AffNom_Epouse Then
                        If MsgBox("Différence de Saisie Feuille de match et Feuille de Table pour Joueur Visiteur N° " & jou.numero & joueur.lic.AffNom_Epouse & " <> " & jou.lic.AffNom_Epouse & vbCrLf & "Confirmez-Vous l'import ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Result = False
                        End If
                    End If
                End If
            End If
        Next
        ' Officials are matched by licence rather than number, and only those with a position
        ' above 0 are checked.
        For Each jou In FeuilleTable.officiels_rec.listeJou
            If jou.pos > 0 Then
                joueur = FeuilleMatch.officiels_rec.TrouveLic(jou.lic)
                If IsNothing(joueur) Then
                    Result = False
                    MsgBox("Officiel Absent dans Equipe Recevante , saisir officiel " & jou.lic.AffNom_Epouse & " en position " & jou.pos & " pour pouvoir importer la feuille de table")
                Else
                    If joueur.lic.AffNom_Epouse <> jou.lic.AffNom_Epouse Then
                        If MsgBox("Différence de Saisie Feuille de match et Feuille de Table pour Oficiel Recevant position " & jou.pos & joueur.lic.AffNom_Epouse & " <> " & jou.lic.AffNom_Epouse & vbCrLf & "Confirmez-Vous l'import ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Result = False
                        End If
                    End If
                End If
            End If
        Next
        ' Same licence-based check for the away officials.
        For Each jou In FeuilleTable.officiels_vis.listeJou
            If jou.pos > 0 Then
                joueur = FeuilleMatch.officiels_vis.TrouveLic(jou.lic)
                If IsNothing(joueur) Then
                    Result = False
                    MsgBox("Officiel Absent dans Equipe Visiteuse , saisir officiel " & jou.lic.AffNom_Epouse & " en position " & jou.pos & " pour pouvoir importer la feuille de table")
                Else
                    If joueur.lic.AffNom_Epouse <> jou.lic.AffNom_Epouse Then
                        If MsgBox("Différence de Saisie Feuille de match et Feuille de Table pour Oficiel Visiteur position " & jou.pos & joueur.lic.AffNom_Epouse & " <> " & jou.lic.AffNom_Epouse & vbCrLf & "Confirmez-Vous l'import ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Result = False
                        End If
                    End If
                End If
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Appends "destinationType,originType" to the array only when the two typeJou values differ.
    ''' ReDim Preserve grows the array by one and writes at the old length: an empty array of length
    ''' 0 becomes one element at index 0.
    ''' </summary>
    Private Sub ajout_transfert(ByRef TransfertActions() As String, ByRef jouori As jou, ByRef joudesti As jou)
        Dim nb As Integer
        nb = TransfertActions.Length
        If jouori.typeJou <> joudesti.typeJou Then
            ReDim Preserve TransfertActions(nb)
            TransfertActions(nb) = joudesti.typeJou & "," & jouori.typeJou
        End If
    End Sub

    ''' <summary>
    ''' Copies stats from the table sheet into the matching match-sheet entries, then overwrites the
    ''' PDF type, the XML detail and parameter fields, and the sc_ fields of both sides. Any
    ''' exception is reported through traiterreur, and whatever follows the failing step is not
    ''' copied.
    ''' </summary>
    Private Sub Transfere_FeuilleTable(ByRef FeuilleMatch As feuille, ByRef FeuilleTable As feuille)
        Dim joueur, jou As jou

        Try
            ' An array declared with bound -1 starts empty, so the first ajout_transfert writes
            ' index 0.
            Dim TransfertActions(-1) As String
            For Each jou In FeuilleTable.joueurs_rec.listeJou
                If jou.numero > 0 Then
                    ' Players found by number are used without a Nothing check; this relies on
                    ' Controle_ImportFeuilleTable having confirmed each number. A missing player
                    ' raises an exception that jumps to the Catch.
                    joueur = FeuilleMatch.joueurs_rec.TrouveNum(jou.numero)
                    ajout_transfert(TransfertActions, jou, joueur)
                    joueur.ImporteStats(jou)
                    ' After stats are imported, a disqualified entry is passed to Teste_Rapport.
                    If joueur.disqal = True Then
                        Teste_Rapport(joueur)
                    End If
                End If
            Next
            For Each jou In FeuilleTable.joueurs_vis.listeJou
                If jou.numero > 0 Then
                    joueur = FeuilleMatch.joueurs_vis.TrouveNum(jou.numero)
                    ajout_transfert(TransfertActions, jou, joueur)
                    joueur.ImporteStats(jou)
                    If joueur.disqal = True Then
                        Teste_Rapport(joueur)
                    End If
                End If
            Next
            ' Officials found by licence are skipped when absent instead of failing, unlike
            ' players.
            For Each jou In FeuilleTable.officiels_rec.listeJou
                If jou.pos > 0 Then
                    joueur = FeuilleMatch.officiels_rec.TrouveLic(jou.lic)
                    If Not IsNothing(joueur) Then
                        ajout_transfert(TransfertActions, jou, joueur)
                        joueur.ImporteStats(jou)
                        If joueur.disqal = True Then
                            Teste_Rapport(joueur)
                        End If
                    End If
                End If
            Next
            For Each jou In FeuilleTable.officiels_vis.listeJou
                If jou.pos > 0 Then
                    joueur = FeuilleMatch.officiels_vis.TrouveLic(jou.lic)
                    If Not IsNothing(joueur) Then
                        ajout_transfert(TransfertActions, jou, joueur)
                        joueur.ImporteStats(jou)
                        If joueur.disqal = True Then
                            Teste_Rapport(joueur)
                        End If
                    End If
                End If
            Next
            ' Sheet-level fields are copied only once all four lists have been processed without
            ' an exception.
            FeuilleMatch.Type_Pdf = FeuilleTable.Type_Pdf
            FeuilleMatch.XML_DETAIL_FEUILLE = FeuilleTable.XML_DETAIL_FEUILLE
            FeuilleMatch.XML_PARAM_FEUILLE = FeuilleTable.XML_PARAM_FEUILLE
            FeuilleMatch.sc_Fi_rec = FeuilleTable.sc_Fi_rec
            FeuilleMatch.sc_Fi_vis = FeuilleTable.sc_Fi_vis
            FeuilleMatch.sc_per_rec = FeuilleTable.sc_per_rec
            FeuilleMatch.sc_per_vis = FeuilleTable.sc_per_vis
            FeuilleMatch.sc_Pr1_rec = FeuilleTable.sc_Pr1_rec
            FeuilleMatch.sc_Pr1_vis = FeuilleTable.sc_Pr1_vis
            FeuilleMatch.sc_Pr2_rec = FeuilleTable.sc_Pr2_rec
            FeuilleMatch.sc_Pr2_vis = FeuilleTable.sc_Pr2_vis
            FeuilleMatch.sc_Tb_rec = FeuilleTable.sc_Tb_rec
            FeuilleMatch.sc_Tb_vis = FeuilleTable.sc_Tb_vis

        Catch ex As Exception
            ' The error is reported with its stack trace and message; the argument values passed
            ' are left as they stand.
            traiterreur(False, "Erreur transfere Feuille Table " & ex.StackTrace & vbCrLf & ex.Message, True)
        End Try

    End Sub

End Class
