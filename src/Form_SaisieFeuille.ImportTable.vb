' Handles several actions of the match-sheet entry form: toggling the sort order of the visiting
' team list, refilling an empty team list from that team's previous sheet, choosing the venue, and
' importing the scoring-table file for the current match. The import path starts in MajDataTable.
' It reads and decrypts the table file, from the local folder first and then from USB, and decodes
' it. If the edited sheet is empty, the decoded sheet replaces it. MajDataTable then runs
' Controle_ImportFeuilleTable, and only if that passes does Transfere_FeuilleTable copy statistics
' and scores onto FeuilleEdite. VerrouilleMaj stays True for the whole import. CloneControl is a
' standalone helper that rebuilds a control of the same type from its browsable properties and,
' recursively, its child controls.
Imports System.IO
Imports System.ComponentModel

Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Menu Outils"


    ''' <summary>
    ''' Each click sorts the visiting players by name, using the label's Tag as the direction flag
    ''' passed to tri, then inverts the Tag so successive clicks alternate between the two orders.
    ''' </summary>
    Private Sub LabelPreVis_Click(sender As Object, e As EventArgs) Handles LabelPreVis.Click

        ' A Tag holding DBNull is first reset to False so it can serve as a Boolean direction.
        If IsDBNull(sender.tag) Then sender.tag = False
        ' The sort and the redraw run under the list's SyncRoot, so other code taking the same
        ' lock never sees the list half sorted.
        SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
            FeuilleEdite.joueurs_vis.tri("Nom", sender.tag)
            Init_Vis(FeuilleEdite)
        End SyncLock
        sender.tag = Not sender.tag
    End Sub

    ''' <summary>
    ''' Refills the player and official lists of the team on the selected tab from that team's most
    ''' recent sheet, which litDerniereFeuille finds from the team, the conclusion and the match
    ''' date.
    ''' </summary>
    Private Sub EquipeDernierMatchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EquipeDernierMatchToolStripMenuItem.Click
        Dim FeuilleTabletmp As selrivan.feuille

        ' Refused when the organising structure has STR_ID 1 or STR_NUM "9900000" and the level is
        ' below 2000; for example level 1500 under STR_ID 1 exits here, while level 2500 goes on.
        If (FeuilleEdite.conclusion.champ.STR_ORG.STR_ID = 1 Or
            FeuilleEdite.conclusion.champ.STR_ORG.STR_NUM = "9900000") And
            FeuilleEdite.conclusion.champ.niveau < 2000 Then
            MsgBox(" La récupération des joueurs de l'équipe dernier Match est désactivée pour les rencontres Nationales ", 48)
            Exit Sub
        End If
        ' This warning is shown every time the action continues, before any list is touched.
        MsgBox(" La récupération des joueurs de l'équipe dernier Match demande une attention particulière sur le contrôle des joueurs présents ," & vbCrLf &
               " une erreur pouvant entrainer la perte de la rencontre par pénalité " & vbCrLf &
               " Veillez donc à recontroler les joueurs saisis ", 48)
        ' Tab names are upper-cased so the comparison ignores case; any other tab does nothing
        ' after the warning.
        Select Case TabControlOnglet.SelectedTab.Name.ToUpper
            Case "TABPAGEREC"
                SyncLock FeuilleEdite.joueurs_rec.listeJou.SyncRoot
                    ' The lists are only filled when empty, so players already entered are never
                    ' overwritten.
                    If FeuilleEdite.joueurs_rec.NbJoueurs = 0 Then
                        FeuilleTabletmp = FonctionsFeuille.Data.listefeuille.litDerniereFeuille(FeuilleEdite.conclusion.EqRec, FeuilleEdite.conclusion, FeuilleEdite.dateRenc)
                        If Not IsNothing(FeuilleTabletmp) Then
                            ' The team may have played home or away in its previous match, so its
                            ' lists are taken from whichever side of that sheet has the same
                            ' GEQ_ID; if neither side matches, the current lists are kept.
                            If FeuilleEdite.conclusion.EqRec.GEQ_ID = FeuilleTabletmp.conclusion.EqRec.GEQ_ID Then
                                FeuilleEdite.joueurs_rec = FeuilleTabletmp.joueurs_rec
                                FeuilleEdite.officiels_rec = FeuilleTabletmp.officiels_rec
                            End If
                            If FeuilleEdite.conclusion.EqRec.GEQ_ID = FeuilleTabletmp.conclusion.EqVis.GEQ_ID Then
                                FeuilleEdite.joueurs_rec = FeuilleTabletmp.joueurs_vis
                                FeuilleEdite.officiels_rec = FeuilleTabletmp.officiels_vis
                            End If
                            ' Both lists then go through RazData with a code for their side and
                            ' role, JR and OR here, JV and OV for the visitors.
                            FeuilleEdite.joueurs_rec.RazData("JR")
                            FeuilleEdite.officiels_rec.RazData("OR")
                            ' The team signature gets the licence of the official at IndexResp; a
                            ' negative index means no responsible official, and the signature
                            ' licence is cleared.
                            If FeuilleEdite.officiels_rec.IndexResp >= 0 Then
                                FeuilleEdite.sign_rec.lic = FeuilleEdite.officiels_rec.listeJou(FeuilleEdite.officiels_rec.IndexResp).lic
                            Else
                                FeuilleEdite.sign_rec.lic = Nothing
                            End If
                            ' The signature button and the tab are redrawn last so they show the
                            ' new lists.
                            Init_Button_Sig("Sig_Rec", FeuilleEdite.sign_rec, Nom_Rec)
                            Init_Rec(FeuilleEdite)
                        Else
                            MsgBox("Pas d'historique feuille pour l'équipe")
                        End If
                    Else
                        MsgBox("La liste des joueurs doit être vide pour pouvoir être lue")
                    End If
                End SyncLock
            ' Same steps as the home branch with the sides mirrored: if the team played at home in
            ' its previous sheet, joueurs_rec and officiels_rec supply the visitor lists.
            Case "TABPAGEVIS"
                SyncLock FeuilleEdite.joueurs_vis.listeJou.SyncRoot
                    If FeuilleEdite.joueurs_vis.NbJoueurs = 0 Then
                        FeuilleTabletmp = FonctionsFeuille.Data.listefeuille.litDerniereFeuille(FeuilleEdite.conclusion.EqVis, FeuilleEdite.conclusion, FeuilleEdite.dateRenc)
                        If Not IsNothing(FeuilleTabletmp) Then
                            If FeuilleEdite.conclusion.EqVis.GEQ_ID = FeuilleTabletmp.conclusion.EqVis.GEQ_ID Then
                                FeuilleEdite.joueurs_vis = FeuilleTabletmp.joueurs_vis
                                FeuilleEdite.officiels_vis = FeuilleTabletmp.officiels_vis
                            End If
                            If FeuilleEdite.conclusion.EqVis.GEQ_ID = FeuilleTabletmp.conclusion.EqRec.GEQ_ID Then
                                FeuilleEdite.joueurs_vis = FeuilleTabletmp.joueurs_rec
                                FeuilleEdite.officiels_vis = FeuilleTabletmp.officiels_rec
                            End If
                            FeuilleEdite.joueurs_vis.RazData("JV")
                            FeuilleEdite.officiels_vis.RazData("OV")
                            If FeuilleEdite.officiels_vis.IndexResp >= 0 Then
                                FeuilleEdite.sign_vis.lic = FeuilleEdite.officiels_vis.listeJou(FeuilleEdite.officiels_vis.IndexResp).lic
                            Else
                                FeuilleEdite.sign_vis.lic = Nothing
                            End If
                            Init_Button_Sig("Sig_Vis", FeuilleEdite.sign_vis, Nom_Vis)
                            Init_Vis(FeuilleEdite)
                        Else
                            MsgBox("Pas d'historique feuille pour l'équipe")
                        End If
                    Else
                        MsgBox("La liste des joueurs doit être vide pour pouvoir être lue")
                    End If
                End SyncLock


        End Select

    End Sub
#End Region

#Region "Choix Salle"


    ''' <summary>
    ''' Opens the venue chooser unless the sheet is locked without forced unlock; the current venue
    ''' and the hosting club's structure are handed in as the starting state.
    ''' </summary>
    Private Sub GroupBox5_DoubleClick(sender As Object, e As EventArgs) Handles GroupBox5.DoubleClick
        If Verrou_Feuille And Not Force_deverrouillage Then Exit Sub
        Dim FormSalle As New Form_Selection_Salle
        FormSalle.sallerencontre = FeuilleEdite.Salle
        FormSalle.club_hebergeur = FeuilleEdite.conclusion.EqHeb.struct
        FormSalle.ShowDialog()
        ' la salle choisie devient celle de la rencontre
        If Not IsNothing(FormSalle.sallerencontre) AndAlso Not FormSalle.sallerencontre Is FeuilleEdite.Salle Then
            FeuilleEdite.Salle = FormSalle.sallerencontre
            FeuilleEdite.conclusion.salle = FormSalle.sallerencontre
            Aff_Salle()
        End If
        ' Disposed explicitly because a form shown with ShowDialog is not disposed when it closes.
        FormSalle.Dispose()
    End Sub
#End Region

#Region "Import Feuille Table"


    ''' <summary>
    ''' Checks that every numbered player and every positioned official of the table sheet exists in
    ''' the edited sheet. Returns False if the table sheet is Nothing, if anyone is missing, or if
    ''' the user refuses a name mismatch.
    ''' </summary>
    Private Function Controle_ImportFeuilleTable(Feuille As selrivan.feuille, FeuilleTable As selrivan.feuille) As Boolean
        Dim Jou As selrivan.jou
        Dim OkControle As Boolean = True

        If IsNothing(FeuilleTable) Then Return False
        ' Players with numero 0 or below are skipped; the others are looked up by shirt number, so
        ' a number in the table sheet but absent from the edited home list blocks the import.
        For Each jt In FeuilleTable.joueurs_rec.listeJou
            If jt.numero > 0 Then
                Jou = Feuille.joueurs_rec.TrouveNum(jt.numero)
                If IsNothing(Jou) Then
                    OkControle = False
                    MsgBox("Joueur Absent dans Equipe Recevante , saisir joueur " & jt.lic.AffNom_Epouse() & " avec Numéro " & jt.numero & " pour pouvoir importer la feuille de table")
                Else
                    ' A name difference is not an error by itself, because the user decides and
                    ' only a No answer fails the check. The loop keeps going after a failure so
                    ' every problem is reported in one pass.
                    If Jou.lic.AffNom_Epouse() <> jt.lic.AffNom_Epouse() Then
                        If MsgBox("Différence de Saisie Feuille de match et Feuille de Table pour Joueur Recevant N° " & jt.numero & Jou.lic.AffNom_Epouse() & " <> " & jt.lic.AffNom_Epouse() & vbCrLf & "Confirmez-Vous l'import ?", vbYesNo) = vbNo Then OkControle = False
                    End If
                End If
            End If
        Next
        ' Visiting players are checked the same way against joueurs_vis.
        For Each jt In FeuilleTable.joueurs_vis.listeJou
            If jt.numero > 0 Then
                Jou = Feuille.joueurs_vis.TrouveNum(jt.numero)
                If IsNothing(Jou) Then
                    OkControle = False
                    MsgBox("Joueur Absent dans Equipe Visiteuse , saisir joueur " & jt.lic.AffNom_Epouse() & " avec Numéro " & jt.numero & " pour pouvoir importer la feuille de table")
                Else
                    If Jou.lic.AffNom_Epouse() <> jt.lic.AffNom_Epouse() Then
                        If MsgBox("Différence de Saisie Feuille de match et Feuille de Table pour Joueur Visiteur N° " & jt.numero & Jou.lic.AffNom_Epouse() & " <> " & jt.lic.AffNom_Epouse() & vbCrLf & "Confirmez-Vous l'import ?", vbYesNo) = vbNo Then OkControle = False
                    End If
                End If
            End If
        Next
        ' Officials are matched by licence rather than by number, and only those with pos above 0
        ' are checked; for example an official at position 2 missing from officiels_rec fails the
        ' control.
        For Each jt In FeuilleTable.officiels_rec.listeJou
            If jt.pos > 0 Then
                Jou = Feuille.officiels_rec.TrouveLic(jt.lic)
                If IsNothing(Jou) Then
                    OkControle = False
                    MsgBox("Officiel Absent dans Equipe Recevante , saisir officiel " & jt.lic.AffNom_Epouse() & " en position " & jt.pos & " pour pouvoir importer la feuille de table")
                Else
                    If Jou.lic.AffNom_Epouse() <> jt.lic.AffNom_Epouse() Then
                        If MsgBox("Différence de Saisie Feuille de match et Feuille de Table pour Oficiel Recevant position " & jt.pos & Jou.lic.AffNom_Epouse() & " <> " & jt.lic.AffNom_Epouse() & vbCrLf & "Confirmez-Vous l'import ?", vbYesNo) = vbNo Then OkControle = False
                    End If
                End If
            End If
        Next
        ' Visiting officials follow the same rule against officiels_vis.
        For Each jt In FeuilleTable.officiels_vis.listeJou
            If jt.pos > 0 Then
                Jou = Feuille.officiels_vis.TrouveLic(jt.lic)
                If IsNothing(Jou) Then
                    OkControle = False
                    MsgBox("Officiel Absent dans Equipe Visiteuse , saisir officiel " & jt.lic.AffNom_Epouse() & " en position " & jt.pos & " pour pouvoir importer la feuille de table")
                Else
                    If Jou.lic.AffNom_Epouse() <> jt.lic.AffNom_Epouse() Then
                        If MsgBox("Différence de Saisie Feuille de match et Feuille de Table pour Oficiel Visiteur position " & jt.pos & Jou.lic.AffNom_Epouse() & " <> " & jt.lic.AffNom_Epouse() & vbCrLf & "Confirmez-Vous l'import ?", vbYesNo) = vbNo Then OkControle = False
                    End If
                End If
            End If
        Next
        Return OkControle
    End Function

    ''' <summary>
    ''' Appends one entry, destination type then comma then origin type, when the two types differ.
    ''' ReDim Preserve to upper bound n grows the array by one: an empty array of Length 0 gets
    ''' index 0, and a Length 2 array gets its new entry at index 2.
    ''' </summary>
    Private Sub ajout_transfert(ByRef TransfertActions() As String, ByRef jouori As selrivan.jou, ByRef joudesti As selrivan.jou)
        Dim n As Integer = TransfertActions.Length
        If jouori.typeJou <> joudesti.typeJou Then
            ReDim Preserve TransfertActions(n)
            TransfertActions(n) = joudesti.typeJou & "," & jouori.typeJou
        End If
    End Sub


    ''' <summary>
    ''' Copies statistics from the table sheet onto the matching people of Feuille, then the PDF
    ''' type, the XML detail and parameter fields and the period scores. It expects
    ''' Controle_ImportFeuilleTable to have returned True first.
    ''' </summary>
    Private Sub Transfere_FeuilleTable(ByRef Feuille As selrivan.feuille, ByRef FeuilleTable As selrivan.feuille)
        Dim Jou As selrivan.jou
        Dim TransfertActions() As String = {}
        Try
            For Each jt In FeuilleTable.joueurs_rec.listeJou
                If jt.numero > 0 Then
                    ' Players are not tested for Nothing here because the control step ensures
                    ' each numbered table player has a match; a missing number would throw and end
                    ' the transfer in the Catch.
                    Jou = Feuille.joueurs_rec.TrouveNum(jt.numero)
                    ajout_transfert(TransfertActions, jt, Jou)
                    ' Once its statistics are imported, a disqualified person goes through
                    ' Teste_Rapport.
                    Jou.ImporteStats(jt)
                    If Jou.disqal Then Teste_Rapport(Jou)
                End If
            Next


            For Each jt In FeuilleTable.joueurs_vis.listeJou
                If jt.numero > 0 Then
                    Jou = Feuille.joueurs_vis.TrouveNum(jt.numero)
                    ajout_transfert(TransfertActions, jt, Jou)
                    Jou.ImporteStats(jt)
                    If Jou.disqal Then Teste_Rapport(Jou)
                End If
            Next

            ' Officials not found by licence are skipped instead of raising.
            For Each jt In FeuilleTable.officiels_rec.listeJou
                If jt.pos > 0 Then
                    Jou = Feuille.officiels_rec.TrouveLic(jt.lic)
                    If Not IsNothing(Jou) Then
                        ajout_transfert(TransfertActions, jt, Jou)
                        Jou.ImporteStats(jt)
                        If Jou.disqal Then Teste_Rapport(Jou)
                    End If
                End If
            Next

            For Each jt In FeuilleTable.officiels_vis.listeJou
                If jt.pos > 0 Then
                    Jou = Feuille.officiels_vis.TrouveLic(jt.lic)
                    If Not IsNothing(Jou) Then
                        ajout_transfert(TransfertActions, jt, Jou)
                        Jou.ImporteStats(jt)
                        If Jou.disqal Then Teste_Rapport(Jou)
                    End If
                End If
            Next


            ' Sheet-level data is copied only after all people, so an exception in the loops
            ' leaves these fields and the scores unchanged.
            Feuille.Type_Pdf = FeuilleTable.Type_Pdf
            Feuille.XML_DETAIL_FEUILLE = FeuilleTable.XML_DETAIL_FEUILLE
            Feuille.XML_PARAM_FEUILLE = FeuilleTable.XML_PARAM_FEUILLE

            ' The final, period, first and second extra-time and shoot-out score fields of both
            ' sides are taken over as they are.
            Feuille.sc_Fi_rec = FeuilleTable.sc_Fi_rec
            Feuille.sc_Fi_vis = FeuilleTable.sc_Fi_vis
            Feuille.sc_per_rec = FeuilleTable.sc_per_rec
            Feuille.sc_per_vis = FeuilleTable.sc_per_vis
            Feuille.sc_Pr1_rec = FeuilleTable.sc_Pr1_rec
            Feuille.sc_Pr1_vis = FeuilleTable.sc_Pr1_vis
            Feuille.sc_Pr2_rec = FeuilleTable.sc_Pr2_rec
            Feuille.sc_Pr2_vis = FeuilleTable.sc_Pr2_vis
            Feuille.sc_Tb_rec = FeuilleTable.sc_Tb_rec
            Feuille.sc_Tb_vis = FeuilleTable.sc_Tb_vis
        Catch ex As Exception
            ' Any exception goes to traiterreur with its stack trace; whatever was copied before
            ' it stays on Feuille.
            traiterreur(False, "Erreur transfere Feuille Table " & ex.StackTrace & vbCrLf & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Entry point of the table import: VerrouilleMaj is True for the whole run and set back to
    ''' False on both the normal and the error path.
    ''' </summary>
    Private Sub MajDataTable()

        ' ajoute le traitement des données d'une feuille de table
        ' si aucune feuille n'est ouverte , la feuille de table est ouverte et utilisée comme feuille de saisie
        ' sinon les données de la feuille de table sont recopiées ( métadonnées pas les joueurs - officiels )

        Dim Mdata As New XMLFeuille
        ' The decrypted text is kept here because DecodeXML reads this string, not the parsed
        ' document.
        Dim XMLTable As String = ""
        Dim Xml64Table As String = ""
        Dim Cle As New SaisieFeuilleHand.Cryptage.Clef
        Dim Coderenc As String
        Dim Ok_TableImportee As Boolean = False

        Try
            VerrouilleMaj = True
            Coderenc = FeuilleEdite.conclusion.coderenc
            Log_Action("Demande Importation Feuille de Table " & Coderenc)
            ' The table file is named after the match code with the .tfdme extension, in the
            ' Tables folder under CONST_REPFEUILLES; its content is decrypted with Cle before
            ' parsing.
            If File.Exists(CONST_REPFEUILLES & "Tables/" & FeuilleEdite.conclusion.coderenc & ".tfdme") Then

                Xml64Table = File.ReadAllText(CONST_REPFEUILLES & "Tables/" & FeuilleEdite.conclusion.coderenc & ".tfdme")
                XMLTable = Cle.DecrypteKey(Xml64Table)
                Mdata.DataXMLue = New System.Xml.XmlDocument
                ' Decrypted text that is not valid XML leaves DataXMLue Nothing, which sends the
                ' code to the USB fallback below.
                Try
                    Mdata.DataXMLue.LoadXml(XMLTable)
                Catch ex As Exception
                    Mdata.DataXMLue = Nothing
                End Try
            Else
                Log_Action("acces impossible au fichier " & Coderenc & ".tfdme")
            End If
            ' USB fallback, tried when the local file is missing or unparsable, with the same
            ' Tables path under CONST_NOMREPFEUILLES; an empty read leaves DataXMLue Nothing.
            If IsNothing(Mdata.DataXMLue) Then
                Xml64Table = Lit_FichUSB(CONST_NOMREPFEUILLES & "/Tables/" & FeuilleEdite.conclusion.coderenc & ".tfdme")
                If Xml64Table <> "" Then
                    XMLTable = Cle.DecrypteKey(Xml64Table)
                    Mdata.DataXMLue = New System.Xml.XmlDocument
                    Try
                        Mdata.DataXMLue.LoadXml(XMLTable)
                    Catch ex As Exception
                        Mdata.DataXMLue = Nothing
                    End Try
                Else
                    Mdata.DataXMLue = Nothing
                End If
            End If
            ' DecodeXML builds Mdata.feuille from the decrypted text.
            Mdata.DecodeXML(XMLTable, True)
            ' When nothing has been entered yet, the decoded table sheet becomes the edited sheet.
            ' Every signature button, the lock state and the three tabs are then rebuilt from it
            ' before the responsible officials are set.
            If FeuilleEdite.EstVide Then
                FeuilleEdite = Mdata.feuille
                Init_Button_Sig("Sig_Vis", FeuilleEdite.sign_vis, Nom_Vis)
                Init_Button_Sig("Sig_Rec", FeuilleEdite.sign_rec, Nom_Rec)
                Init_Button_Sig("Sig_Arb1", FeuilleEdite.sign_arb1, Nom_Arb1)
                Init_Button_Sig("Sig_Arb2", FeuilleEdite.sign_arb2, Nom_Arb2)
                Init_Button_Sig("Sig_Del", FeuilleEdite.sign_delegue, Nom_Delegue)
                Init_Button_Sig("Sig_Suiv", FeuilleEdite.sign_suiv, Nom_Obs)
                Init_Button_Sig("Sig_Sec", FeuilleEdite.sign_secretaire, "Secrétaire")
                Init_Button_Sig("Sig_Chr", FeuilleEdite.sign_chronometreur, "Chronométreur")
                Init_Button_Sig("Sig_Tut", FeuilleEdite.sign_tut, "Tuteur Table")
                Init_Button_Sig("Sig_Accomp", FeuilleEdite.sign_accompagnateur, Nom_Accomp)
                Init_Button_Sig("Sig_AccompEA", FeuilleEdite.sign_accompagnateur_ea, Nom_Accomp_EA)
                Init_Button_Sig("Sig_DelOff", FeuilleEdite.sign_delegue_off, Nom_DelOff)
                Init_Button_Sig("Sig_RespSalle", FeuilleEdite.sign_respsalle, Nom_RespSalle)

                Maj_Verrou_feuille()
                Init_Off(FeuilleEdite)
                Init_Rec(FeuilleEdite)
                Init_Vis(FeuilleEdite)
                FeuilleEdite.SetOffResponsable()
            End If

            ' The transfer runs only if the control passes; a refused control leaves the edited
            ' sheet as it was apart from the replacement above.
            If Controle_ImportFeuilleTable(FeuilleEdite, Mdata.feuille) Then
                Transfere_FeuilleTable(FeuilleEdite, Mdata.feuille)
                Log_Action("Transfert Feuille de Table " & Mdata.feuille.conclusion.coderenc)
                Ok_TableImportee = True
            End If
            ' On success the form is redrawn: layout resumed, injury text, colours and the tab
            ' currently shown, with keyboard preview on for tabs 0 to 3.
            If Ok_TableImportee Then
                TableLayoutPanelPrinc.ResumeLayout()
                Init_Text_Blessures()
                Me.Cursor = Cursors.Default
                VisuJouTS()
                MenuStripFeuille.Focus()
                InitMemoCoul()
                Select Case TabControlOnglet.SelectedIndex
                    Case 0
                        KeyPreview = True
                        Init_Off(FeuilleEdite)

                    Case 1
                        KeyPreview = True
                        Init_Rec(FeuilleEdite)

                    Case 2
                        KeyPreview = True
                        Init_Vis(FeuilleEdite)
                    Case 3
                        FeuilleEdite.SetOffResponsable()
                        KeyPreview = True
                End Select
                ' Automatic score update is on when the sheet is unlocked or the unlock is forced.
                Maj_Score_Auto = (Not Verrou_Feuille) Or Force_deverrouillage
                Maj_Score_Aff()
                ' Saving is flagged and the import button hidden only on success; after a refused
                ' control both stay as they were.
                FeuilleEdite.OkSauvegarde = True
                TabControlOnglet.SelectedTab.ResumeLayout()
                Button_ImportTable.Visible = False
                With FeuilleEdite
                    ' Each side's final score must equal the sum of its players' goals. For
                    ' example, a home final of 28 with players totalling 27 logs an error and
                    ' warns the user, but the imported data is kept.
                    If .joueurs_rec.TotalButs <> .ScoreFinRec Then
                        Log_Action("Erreur Score Rec Transfert Feuille de Table ")
                        MsgBox("Score Recevant différent de la somme des buts joueurs recevant , rouvrir la feuille de table si erreur importation ", vbOKOnly, "Erreur Import Table ")
                    End If
                    If .joueurs_vis.TotalButs <> .ScoreFinVis Then
                        Log_Action("Erreur Score Vis Transfert Feuille de Table ")
                        MsgBox("Score Visiteur différent de la somme des buts joueurs visiteur , rouvrir la feuille de table si erreur importation ", vbOKOnly, "Erreur Import Table ")
                    End If
                End With
            End If


            ' The tab changes after every import attempt, whether it succeeded or not: tab 1 moves
            ' to tab 2, and any other tab moves to tab 1.
            If TabControlOnglet.SelectedIndex = 1 Then TabControlOnglet.SelectTab(2) Else TabControlOnglet.SelectTab(1)
            VerrouilleMaj = False
        Catch ex As Exception
            traiterreur(False, "Erreur importation feuille de table :" & ex.Message & vbCrLf & ex.StackTrace, True)
            VerrouilleMaj = False
        End Try
    End Sub


#End Region


    ''' <summary>
    ''' Builds a new control of the same runtime type as sourceControl and copies its browsable
    ''' properties onto it; returns Nothing if any step throws.
    ''' </summary>
    Public Function CloneControl(ByVal sourceControl As Control) As Control

        Dim newControl As Control = Nothing
        Dim newChild As New Control
        Dim childProperties As PropertyDescriptorCollection
        Dim newProperties As PropertyDescriptorCollection


        Try

            Dim controlType As Type = sourceControl.GetType
            newControl = New Control
            newControl = Activator.CreateInstance(controlType)
            ' Only the browsable properties: Parent, WindowTarget, Site... stay those of the new
            ' control.
            childProperties = TypeDescriptor.GetProperties(sourceControl, {BrowsableAttribute.Yes})
            newProperties = TypeDescriptor.GetProperties(newControl, {BrowsableAttribute.Yes})
            ' Both collections come from the same type with the same filter, so index i is taken
            ' as the same property on both sides for content properties, while plain properties
            ' are matched by name.
            For i = 0 To childProperties.Count - 1
                ' Properties serialised as content, such as a child control collection, are filled
                ' rather than assigned: each child is cloned recursively and added to the new
                ' control's list.
                If childProperties(i).Attributes.Contains(DesignerSerializationVisibilityAttribute.Content) Then
                    Dim value = childProperties(i).GetValue(sourceControl)
                    If TypeOf value Is IEnumerable Then
                        ' Items are cast to Control, so an item of another type throws, and the
                        ' whole clone returns Nothing.
                        For Each child As Control In CType(value, IEnumerable)
                            newChild = CloneControl(child)
                            Dim newList As System.Collections.IList = CType(newProperties(i).GetValue(newControl), System.Collections.IList)
                            If Not IsDBNull(newList) Then newList.Add(newChild)
                        Next
                    End If
                Else
                    newProperties(childProperties(i).Name).SetValue(newControl, childProperties(i).GetValue(sourceControl))
                End If
            Next
            Return newControl

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class
