Imports System.IO

Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Licensee list for the two draw-by-lot fields (drawn referee and non-drawn player).
    ''' Init_ListesLicencies fills it with the receiving and visiting club lists, and the load
    ''' handler passes it to TextBoxArbTS and TextBoxArbNTS.
    ''' </summary>
    Dim Licencie_ts As selrivan.listelicencie

#Region "Ouverture - Fermeture"

    ''' <summary>
    ''' Builds the form from FeuilleEdite, and the order of the steps matters. The counts are read
    ''' first. The licensee lists come next. The rows are cloned before any Init_* call, because
    ''' those calls reach fields by table position or by names like "R_3_nom". Score auto-update
    ''' stays off for the whole load and is turned back on only at the end.
    ''' </summary>
    Private Sub Form_SaisieFeuille_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Without a sheet to edit, the form is left as the designer built it: the cursor is not
        ' changed and Form_Evolution is not closed.
        If IsNothing(FeuilleEdite) Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Try
            With FeuilleEdite
                ' These two counts set how many player and official rows Cree_Lignes clones, so
                ' they must be set before the rows are created.
                NBJOUEURS = .conclusion.champ.NB_jou
                NBOFFICIELS = .conclusion.champ.NB_off
                ' feuille nouvelle : date, heure et salle de la rencontre
                If .dateRenc = Date.MinValue Then .dateRenc = .conclusion.dateRenc
                ' As with the date, Date.MinValue means the sheet has no time yet, so the
                ' scheduled value from the conclusion is taken.
                If .HeureRenc = Date.MinValue Then .HeureRenc = .conclusion.HeureRenc
                If IsNothing(.Salle) Then .Salle = .conclusion.salle
                ' The team names become the captions of the two team signature buttons in
                ' Init_Score.
                Nom_Rec = .conclusion.EqRec.nom
                Nom_Vis = .conclusion.EqVis.nom
            End With

            ' The header shows the date, time and venue, so it must run after the defaults above
            ' are filled in.
            Init_Entete()
            ' The lists must exist before TextBoxArbTS and TextBoxArbNTS are given Licencie_ts a
            ' few lines below.
            Init_ListesLicencies()

            Maj_Score_Auto = False
            ' With VerrouilleMaj True, every change handler wired by Joint_Evenements returns at
            ' once, so building the rows cannot write into the sheet.
            VerrouilleMaj = True
            Cree_LignesOff()
            Cree_Lignes(TableRec, "R")
            Cree_Lignes(TableVis, "V")
            VerrouilleMaj = False

            ' Both draw fields share Licencie_ts but report to different handlers: the drawn
            ' referee goes into row 5 (arbitre1), and the non-drawn player is stored directly on
            ' the sheet.
            AddHandler TextBoxArbTS.OnLicSelected, AddressOf ArbTS_selected
            AddHandler TextBoxArbNTS.OnLicSelected, AddressOf ArbNTS_selected
            TextBoxArbTS.init(Licencie_ts)
            TextBoxArbNTS.init(Licencie_ts)

            ' Init_Off and Init_Equipe call Cree_LignesOff and Cree_Lignes again. Those calls
            ' return at once because the "_2_nom" controls now exist.
            Init_Off(FeuilleEdite)
            Init_Rec(FeuilleEdite)
            Init_Vis(FeuilleEdite)
            VisuJouTS()
            Init_Text_Blessures()

            ' onglet résultat
            With FeuilleEdite
                Check_FO_Rec.Checked = .forfait_R
                Check_FO_Vis.Checked = .forfait_V
                ' A complaint box is ticked whenever its text is not empty, so an empty reclam_rec
                ' or reclam_vis means no complaint.
                Check_Obs_Rec.Checked = (.reclam_rec <> "")
                Text_Obs_Rec.Text = .reclam_rec
                Check_Obs_Vis.Checked = (.reclam_vis <> "")
                Text_Obs_Vis.Text = .reclam_vis
                Check_Rapport_Arb.Checked = .rapport_arb
                Text_Rapport_Arb.Text = .comm_rapport
                CheckBox_CommResultat.Checked = (.Comm_Result <> "")
                Text_CommResultat.Text = .Comm_Result
            End With
            Init_Score()
            ' The comparison uses upper case, so "joue" and "Joue" both select index 0. Any other
            ' status leaves the combo box selection unchanged.
            Select Case FeuilleEdite.statut.ToUpper
                Case "JOUE"
                    Select_statut_match.SelectedIndex = 0
                Case "NON JOUE"
                    Select_statut_match.SelectedIndex = 1
                Case "ARRETE"
                    Select_statut_match.SelectedIndex = 2
            End Select

            ' TableOpen is true when a table-sheet file for this match already exists locally. The
            ' path is the same one Cree_FichierTable checks before it creates the file.
            TableOpen = File.Exists(CONST_REPFEUILLES & "Tables/" & FeuilleEdite.conclusion.coderenc & ".tfdme")
            Button_ImportTable.Visible = TableOpen

            ' Auto score update comes back only when the sheet is not locked, or when unlocking is
            ' forced.
            Maj_Score_Auto = (Not Verrou_Feuille) Or Force_deverrouillage
            InitMemoCoul()
            Me.KeyPreview = True
        Catch ex As Exception
            ' A loading error is reported and the form stays open. The statements after End Try
            ' still re-enable it and reset the cursor.
            traiterreur(False, "Erreur ouverture feuille " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
        ' These run whether loading succeeded or failed, so the form is never left disabled with a
        ' wait cursor.
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Form_Evolution.Close()

    End Sub

    ''' <summary>
    ''' Fills the header labels from the conclusion. The organiser, the round and the host team are
    ''' optional: when they are Nothing, their controls keep whatever text they already had.
    ''' </summary>
    Private Sub Init_Entete()

        With FeuilleEdite.conclusion
            Label_match.Text = .Des_rencontre(False)
            If Not IsNothing(.champ.STR_ORG) Then Lab_Org.Text = .champ.STR_ORG.STR_NOM
            Label_Comp.Text = .champ.COM_NOM & " - " & .champ.PHA_NOM & " - " & .champ.GRP_NOM
            If Not IsNothing(.Journee) Then Lab_Journee.Text = .Journee.ChaineDes
            lab_CodeGroupe.Text = .champ.CodeSelrivan
            Lab_CodeRenc.Text = .coderenc
            If Not IsNothing(.EqHeb) Then TextBox_Hebergeur.Text = .EqHeb.nom
            Label_rec.Text = .EqRec.nom
            Label_vis.Text = .EqVis.nom
            Label_NomRec.Text = .EqRec.nom
            Label_NomVis.Text = .EqVis.nom
        End With
        ' The date is shown as day/month/four-digit year and the time in 24-hour form, e.g. 20:30.
        TextBox_Date.Text = FeuilleEdite.dateRenc.ToString("dd/MM/yyyy")
        TextBox_Heure.Text = FeuilleEdite.HeureRenc.ToString("HH:mm")
        Aff_Salle()

    End Sub

    ''' <summary>
    ''' Shows the venue on two lines: "homologation - nom", then address, postcode and town. The box
    ''' is cleared when no venue is set.
    ''' </summary>
    Private Sub Aff_Salle()

        If IsNothing(FeuilleEdite.Salle) Then
            TextBox_Salle.Text = ""
        Else
            With FeuilleEdite.Salle
                TextBox_Salle.Text = .homologation & " - " & .nom & vbCrLf & .adresse & " " & .cp & " " & .ville
            End With
        End If

    End Sub

    ''' <summary>
    ''' Listes des licenciés derrière les champs de saisie : clubs recevant / visiteur / hébergeur,
    ''' arbitres (plus les clubs), délégués et juges accompagnateurs, officiels de table (ligue du
    ''' club recevant plus les trois clubs).
    ''' </summary>
    Private Sub Init_ListesLicencies()

        ' Fresh lists are made on every call, and each one is attached to FonctionsFeuille.Data
        ' before anything is read into it.
        Licencie_rec = New selrivan.listelicencie
        Licencie_vis = New selrivan.listelicencie
        Licencie_heb = New selrivan.listelicencie
        Licencie_arb = New selrivan.listelicencie
        Licencie_sd = New selrivan.listelicencie
        Licencie_lig = New selrivan.listelicencie
        Licencie_ts = New selrivan.listelicencie
        For Each liste As selrivan.listelicencie In {Licencie_rec, Licencie_vis, Licencie_heb, Licencie_arb, Licencie_sd, Licencie_lig, Licencie_ts}
            liste.dataRef(FonctionsFeuille.Data)
        Next

        With FeuilleEdite.conclusion
            Licencie_rec.litfromSTR(.EqRec.struct.STR_ID)
            Licencie_vis.litfromSTR(.EqVis.struct.STR_ID)
            ' The host team and its structure are both optional, so Licencie_heb stays empty when
            ' either is missing.
            If Not IsNothing(.EqHeb) AndAlso Not IsNothing(.EqHeb.struct) Then
                Licencie_heb.litfromSTR(.EqHeb.struct.STR_ID)
            End If
            ' The league list is read from the receiving team's STR_LIGUE, so league officials
            ' come from the home club's league.
            Licencie_lig.litfromSTR(.EqRec.struct.STR_LIGUE)
        End With
        Licencie_arb.litArbitre()
        Licencie_sd.litTechnicien()
        ' Licencie_sd gets the referee list here, before the three club lists are added to
        ' Licencie_arb below.
        Licencie_sd.Add(Licencie_arb)

        ' After this block, the referee list offers referees plus members of the receiving,
        ' visiting and host clubs.
        Licencie_arb.Add(Licencie_rec)
        Licencie_arb.Add(Licencie_vis)
        Licencie_arb.Add(Licencie_heb)

        Licencie_lig.Add(Licencie_rec)
        Licencie_lig.Add(Licencie_vis)
        Licencie_lig.Add(Licencie_heb)

        ' The draw list only holds the two playing clubs, not the host club and not the referee
        ' list.
        Licencie_ts.Add(Licencie_rec)
        Licencie_ts.Add(Licencie_vis)

    End Sub

    ''' <summary>
    ''' When FeuilleEdite.OkSauvegarde is set, the user picks Yes (save then close), No (close
    ''' without saving) or Cancel (the form stays open). Either way, a closing form then removes
    ''' itself from Formfeuille.
    ''' </summary>
    Private Sub Form_SaisieFeuille_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If Not IsNothing(FeuilleEdite) AndAlso FeuilleEdite.OkSauvegarde Then
            Select Case MsgBox("Voulez-vous sauvegarder la feuille de match avant de la fermer ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                Case MsgBoxResult.Yes
                    SauvegardeFDME()
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If

        ' la feuille n'est plus ouverte
        Dim reste() As Object = {}
        ' Rebuilds Formfeuille without this form, growing the new array by one slot per kept
        ' entry. For example, three open sheets including this one leave an array of two.
        For Each f In Formfeuille
            If Not f Is Me Then
                ReDim Preserve reste(reste.Count)
                reste(reste.Count - 1) = f
            End If
        Next
        Formfeuille = reste

    End Sub

    ''' <summary>
    ''' Entrée passe au champ suivant comme Tab (sauf dans les zones de texte multilignes).
    ''' </summary>
    Private Sub Form_SaisieFeuille_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' This works because the load handler sets KeyPreview, so the form sees the key before the
        ' focused control does. Multiline boxes keep Enter for new lines.
        If e.KeyCode = Keys.Enter AndAlso TypeOf Me.ActiveControl Is TextBox Then
            If Not CType(Me.ActiveControl, TextBox).Multiline Then
                ' The arguments move forward, only to tab stops, into nested containers, and wrap
                ' to the first control after the last.
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                ' Suppressing the key press stops the single-line box from also handling Enter
                ' after focus has moved.
                e.SuppressKeyPress = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' When a tab is selected, shows a wait cursor and suspends layout on the main panel and on the
    ''' new page while it draws.
    ''' </summary>
    Private Sub TabControlOnglet_Selected(sender As Object, e As TabControlEventArgs) Handles TabControlOnglet.Selected

        Me.Cursor = Cursors.WaitCursor
        TableLayoutPanelPrinc.SuspendLayout()
        If Not IsNothing(e.TabPage) Then e.TabPage.SuspendLayout()

    End Sub

#End Region

#Region "Création des lignes"

    ''' <summary>
    ''' Lignes 2 à 10 de la table des officiels, copiées de la ligne 1 (off_1_*), au nom
    ''' off_n_suffixe et à la ligne n ; la colonne 1 (off_n_Label) existe déjà.
    ''' </summary>
    Private Sub Cree_LignesOff()
        Dim src, c As Control

        ' Load and Init_Off both call this, so the existing "off_2_nom" is the sign that rows are
        ' already cloned and must not be added twice.
        If Controls.Find("off_2_nom", True).Count > 0 Then Exit Sub
        TableOff.SuspendLayout()
        ' n = 1 uses the designer's original row-1 controls and only wires their events. Later
        ' rows get copies placed at row n of the same column.
        For n As Integer = 1 To 10
            For col As Integer = 0 To TableOff.ColumnCount - 1
                ' Column 1 is skipped: per the summary, each row's off_n_Label already exists, so
                ' it is neither cloned nor wired here.
                If col = 1 Then Continue For
                src = TableOff.GetControlFromPosition(col, 1)
                If IsNothing(src) Then Continue For
                If n = 1 Then
                    c = src
                Else
                    c = CloneControl(src)
                    ' The name keeps the third "_" segment of the source name. For example,
                    ' off_1_indkil cloned for n = 4 becomes off_4_indkil, which Joint_Evenements
                    ' then routes by that suffix.
                    c.Name = "off_" & n & "_" & src.Name.Split("_")(2)
                    c.Visible = True
                    TableOff.Controls.Add(c, col, n)
                End If
                Joint_Evenements(c)
            Next
        Next
        TableOff.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Lignes 2..N d'une table d'équipe copiées de la ligne 1 (R_1_* / V_1_*) : joueurs puis
    ''' officiels (médecins compris). L'emplacement n est à la ligne n+1. Les lignes d'officiels
    ''' n'ont ni buts, 7m, tirs, arrêts ni 2e et 3e 2 minutes.
    ''' </summary>
    Private Sub Cree_Lignes(TableLic As TableLayoutPanel, cote As String)
        ' Each team table holds NBJOUEURS player places, then NBOFFICIELS officials, then the
        ' medical places. Place n sits on table row n + 1, and row 2 holds the designer's place-1
        ' controls used as templates.
        Dim src, c As Control
        Dim NbLignes As Integer = NBJOUEURS + NBOFFICIELS + NBMEDECINS
        ' These columns are not cloned for official and medical places, so those rows have no
        ' control there. Per the summary, they are goals, 7m, shots, saves, and the 2nd and 3rd
        ' two-minute boxes.
        Dim ColJoueurs() As Integer = {10, 11, 12, 13, 16, 17}

        ' Like Cree_LignesOff, an existing "_2_nom" control for this side means the rows were
        ' already built.
        If Controls.Find(cote & "_2_nom", True).Count > 0 Then Exit Sub
        TableLic.SuspendLayout()
        For n As Integer = 1 To NbLignes
            For col As Integer = 0 To TableLic.ColumnCount - 1
                src = TableLic.GetControlFromPosition(col, 2)
                If IsNothing(src) Then Continue For
                If n = 1 Then
                    c = src
                Else
                    If n > NBJOUEURS AndAlso ColJoueurs.Contains(col) Then Continue For
                    c = CloneControl(src)
                    c.Name = cote & "_" & n & "_" & src.Name.Split("_")(2)
                    c.Visible = True
                    TableLic.Controls.Add(c, col, n + 1)
                End If
                Joint_Evenements(c)
            Next
            ' libellé de la ligne
            c = TableLic.GetControlFromPosition(1, n + 1)
            If n <= NBJOUEURS Then
                c.Text = "J" & cote & Format(n, "00")
            ElseIf n <= NBJOUEURS + NBOFFICIELS Then
                c.Text = "O" & cote & (n - NBJOUEURS)
            ElseIf n = NBJOUEURS + NBOFFICIELS + 1 Then
                c.Text = "Kiné"
            Else
                c.Text = "Méd."
            End If
        Next
        ' Rows 0 and 1 are headers, so place n on row n + 1 needs NbLignes + 2 rows. Each added
        ' row gets a fixed style of 21 pixels.
        TableLic.RowCount = NbLignes + 2
        Do While TableLic.RowStyles.Count < TableLic.RowCount
            TableLic.RowStyles.Add(New RowStyle(SizeType.Absolute, 21.0!))
        Loop
        TableLic.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Branche les événements d'un champ de ligne selon son suffixe.
    ''' </summary>
    Private Sub Joint_Evenements(c As Control)
        ' The name has the form prefix_n_suffix. A prefix of R or V means a team row; anything
        ' else, such as "off", means the officials table.
        Dim nom() As String = c.Name.Split("_")
        Dim equipe As Boolean = (nom(0) = "R" Or nom(0) = "V")

        AddHandler c.MouseHover, AddressOf Table_MouseHover
        AddHandler c.MouseLeave, AddressOf Table_MouseLeave
        ' The suffix is compared in lower case, so "ButtonBlessure" and "buttonblessure" both
        ' match. A suffix that is not listed gets only the hover handlers.
        Select Case nom(2).ToLower
            Case "nom", "prenom", "lic"
                If equipe Then
                    ' Name, first-name and licence fields are cast to TextSelectLic. A pick in a
                    ' team row goes to Lic_selected, and a pick in the officials table goes to
                    ' Off_selected.
                    AddHandler CType(c, TextSelectLic).OnLicSelected, AddressOf Lic_selected
                Else
                    AddHandler CType(c, TextSelectLic).OnLicSelected, AddressOf Off_selected
                End If
            Case "buttondel"
                If equipe Then
                    AddHandler c.Click, AddressOf delete_licRV
                Else
                    AddHandler c.Click, AddressOf delete_licoff
                End If
            Case "buttonblessure"
                AddHandler c.Click, AddressOf blessure_click
            Case "buttontrf"
                AddHandler c.Click, AddressOf Trf_Designe
            Case "indkil"
                AddHandler c.Validated, AddressOf chgt_indkil
            Case "indfct"
                AddHandler c.Validated, AddressOf chgt_indfct
            Case "lnp"
                AddHandler CType(c, CheckBox).CheckedChanged, AddressOf Chgt_Lnp
            Case "exp"
                AddHandler CType(c, CheckBox).CheckedChanged, AddressOf Chgt_Capitaine
            Case "num", "buts", "7m", "tirs", "arret"
                AddHandler c.TextChanged, AddressOf Chgt_Valeur
            Case "avt"
                AddHandler CType(c, CheckBox).CheckedChanged, AddressOf Chgt_Avt
            Case "2mn1"
                AddHandler CType(c, CheckBox).CheckedChanged, AddressOf Chgt_2mn1
            Case "2mn2"
                AddHandler CType(c, CheckBox).CheckedChanged, AddressOf Chgt_2mn2
            Case "2mn3"
                AddHandler CType(c, CheckBox).CheckedChanged, AddressOf Chgt_2mn3
            Case "dis"
                AddHandler CType(c, CheckBox).CheckedChanged, AddressOf Chgt_DI
            Case "disr"
                AddHandler CType(c, CheckBox).CheckedChanged, AddressOf Chgt_DIR
        End Select

    End Sub

#End Region

#Region "Affichage des onglets"

    ''' <summary>
    ''' Fills the ten official rows from the sheet. VerrouilleMaj is saved and restored in Finally,
    ''' so this works both during load (already True) and when called later (back to False).
    ''' </summary>
    Private Sub Init_Off(ByVal f As selrivan.feuille)
        Dim memoVerrou As Boolean = VerrouilleMaj
        Dim offlic() As selrivan.lic
        Dim des As selrivan.lic

        VerrouilleMaj = True
        Try
            Cree_LignesOff()
            TableOff.SuspendLayout()
            ' Index 0 is an unused slot, so an index equals its table row: 1 is police and 10 is
            ' speaker, the same order as Lic_Off.
            offlic = {Nothing, f.police, f.secretaire, f.chronometreur, f.tuteur, f.arbitre1, f.arbitre2, f.suiveur, f.delegue, f.delegue_off, f.speaker}
            For ligne As Integer = 1 To 10
                CType(TableOff.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure
                maj_off_licT(offlic(ligne), ligne)
                ' Delete and injury buttons are freed only for rows that hold a licensee. Empty
                ' rows keep whatever state they had.
                If Not IsNothing(offlic(ligne)) Then
                    Libere_Champ("off_" & ligne & "_buttondel")
                    Libere_Champ("off_" & ligne & "_ButtonBlessure")
                End If
                ' Column 3 shows the designated person as "NAME firstname", and the column-4
                ' transfer button is enabled only when a designation exists for the row.
                des = Lic_Designe(ligne)
                If IsNothing(des) Then
                    TableOff.GetControlFromPosition(3, ligne).Text = ""
                    TableOff.GetControlFromPosition(4, ligne).Enabled = False
                Else
                    TableOff.GetControlFromPosition(3, ligne).Text = des.nom.ToUpper & " " & des.prenom.ToLower
                    TableOff.GetControlFromPosition(4, ligne).Enabled = True
                End If
            Next
            TableOff.ResumeLayout()
            Init_Type_arbitre()
        Finally
            VerrouilleMaj = memoVerrou
        End Try

    End Sub

    Private Sub Init_Rec(ByVal f As selrivan.feuille)
        Init_Equipe(TableRec, "R", f.joueurs_rec, f.officiels_rec)
    End Sub

    Private Sub Init_Vis(ByVal f As selrivan.feuille)
        Init_Equipe(TableVis, "V", f.joueurs_vis, f.officiels_vis)
    End Sub

    ''' <summary>
    ''' Sizes both lists to at least one slot per table row, then writes each slot into its row.
    ''' IndexCapt is rebuilt from the stored flags instead of being trusted as saved.
    ''' </summary>
    Private Sub Init_Equipe(TableLic As TableLayoutPanel, cote As String, joueurs As selrivan.listejoueurs, officiels As selrivan.listejoueurs)
        Dim memoVerrou As Boolean = VerrouilleMaj
        Dim nbOff As Integer = NBOFFICIELS + NBMEDECINS

        VerrouilleMaj = True
        Try
            Cree_Lignes(TableLic, cote)
            ' une place par ligne de la table
            If joueurs.listeJou.Count < NBJOUEURS Then joueurs.Init(NBJOUEURS) Else joueurs.Init(joueurs.listeJou.Count)
            If officiels.listeJou.Count < nbOff Then officiels.Init(nbOff) Else officiels.Init(officiels.listeJou.Count)
            TableLic.SuspendLayout()
            ' capitaine et responsable suivent la liste (triée ou non)
            joueurs.IndexCapt = -1
            officiels.IndexCapt = -1
            For i As Integer = 0 To NBJOUEURS - 1
                CType(TableLic.GetControlFromPosition(2, i + 2), Button).Image = My.Resources.blessure
                maj_jou_lic(TableLic, joueurs.listeJou(i), i + 2)
                ' If several players carry the captain flag, the last one with a licensee becomes
                ' IndexCapt. Responsible officials are handled the same way below.
                If joueurs.listeJou(i).capitaine And Not IsNothing(joueurs.listeJou(i).lic) Then joueurs.IndexCapt = i
            Next
            For k As Integer = 0 To nbOff - 1
                CType(TableLic.GetControlFromPosition(2, NBJOUEURS + 2 + k), Button).Image = My.Resources.blessure
                ' The column-4 box on each official row is cleared before maj_off_lic fills the
                ' row.
                CType(TableLic.GetControlFromPosition(4, NBJOUEURS + 2 + k), CheckBox).Checked = False
                ' officiel saisi sur cette feuille : type comme à la lecture d'une feuille
                If Not IsNothing(officiels.listeJou(k).lic) AndAlso officiels.listeJou(k).typeJou.Trim = "" Then
                    If k < NBOFFICIELS Then
                        officiels.listeJou(k).typeJou = "O" & cote & (k + 1)
                    ElseIf k = NBOFFICIELS Then
                        officiels.listeJou(k).typeJou = "K"
                    Else
                        officiels.listeJou(k).typeJou = "M"
                    End If
                End If
                maj_off_lic(TableLic, officiels.listeJou(k), NBJOUEURS + 2 + k)
                If officiels.listeJou(k).responsable And Not IsNothing(officiels.listeJou(k).lic) Then officiels.IndexCapt = k
            Next
            TableLic.ResumeLayout()
        Finally
            VerrouilleMaj = memoVerrou
        End Try

    End Sub

    Private Sub Init_Score()

        With FeuilleEdite
            ' While a team's signature is not ACTIVE, its signer follows the current responsible
            ' official, so the signature button shows the right name.
            If Not .sign_rec.ACTIVE Then .sign_rec.lic = .officiels_rec.Off_Responsable
            If Not .sign_vis.ACTIVE Then .sign_vis.lic = .officiels_vis.Off_Responsable
            Init_Button_Sig("Sig_Rec", .sign_rec, Nom_Rec)
            Init_Button_Sig("Sig_Vis", .sign_vis, Nom_Vis)
            Init_Button_Sig("Sig_Arb1", .sign_arb1, Nom_Arb1)
            Init_Button_Sig("Sig_Arb2", .sign_arb2, Nom_Arb2)
            Init_Button_Sig("Sig_Del", .sign_delegue, Nom_Delegue)
            Init_Button_Sig("Sig_Suiv", .sign_suiv, Nom_Obs)
            Init_Button_Sig("Sig_Sec", .sign_secretaire, "Secrétaire")
            Init_Button_Sig("Sig_Chr", .sign_chronometreur, "Chronométreur")
            Init_Button_Sig("Sig_Tut", .sign_tut, "Tuteur Table")
            Init_Button_Sig("Sig_DelOff", .sign_delegue_off, Nom_DelOff)
            Init_Button_Sig("Sig_RespSalle", .sign_respsalle, Nom_RespSalle)
        End With
        Maj_Verrou_feuille()
        Maj_Score_Aff()
        ' colonnes de périodes selon le nombre de périodes de la compétition
        TableGroupPer2.Visible = (FeuilleEdite.sc_per_vis.Count > 2)
        TableGroupPer3.Visible = (FeuilleEdite.sc_per_vis.Count > 3)
        Maj_Result()
        Init_Text_Blessures()

    End Sub

    Private Sub Init_Text_Blessures()
        If IsNothing(FeuilleEdite) Then Exit Sub
        Text_Blessures.Text = FeuilleEdite.TexteBlessures()
    End Sub

    ''' <summary>
    ''' Arbitre tiré au sort et joueur non tiré au sort visibles seulement avec le tirage au sort.
    ''' </summary>
    Private Sub VisuJouTS()
        ' The drawn-referee and non-drawn-player fields show only when the draw option is on.
        ' Their text is refilled from the sheet each time they are shown.
        If IsNothing(FeuilleEdite) Then Exit Sub
        Dim ts As Boolean = FeuilleEdite.tirage_sort

        Label_arbTS1.Visible = ts
        TextBoxArbTS.Visible = ts
        Label_Arbnts.Visible = ts
        TextBoxArbNTS.Visible = ts
        If ts Then
            If IsNothing(FeuilleEdite.arbitre1) Then
                TextBoxArbTS.Text = ""
            Else
                TextBoxArbTS.Text = FeuilleEdite.arbitre1.AffNom_Club
            End If
            If IsNothing(FeuilleEdite.joueur_non_tire_sort) Then
                TextBoxArbNTS.Text = ""
            Else
                TextBoxArbNTS.Text = FeuilleEdite.joueur_non_tire_sort.AffNom_Club
            End If
        End If
    End Sub

    Private Sub InitMenuCopyUSB()
        ' la copie est proposée quand il ne reste rien à sauvegarder
        MenuFeuilleCopieUSB.Visible = Not FeuilleEdite.OkSauvegarde
    End Sub

#End Region

#Region "Officiels"

    ''' <summary>
    ''' Licencié désigné pour la ligne n de la table des officiels (Nothing sans désignation).
    ''' </summary>
    Private Function Lic_Designe(ByVal ligne As Integer) As selrivan.lic
        ' Only rows 2–9 have a designation. Rows 1 and 10, a missing ArbDes1 or ArbDes2, and any
        ' other number all reach Return Nothing.
        With FeuilleEdite.conclusion
            Select Case ligne
                Case 2
                    Return .SecDes
                Case 3
                    Return .ChroDes
                Case 4
                    Return .tuteurDes
                Case 5
                    If Not IsNothing(.ArbDes1) Then Return .ArbDes1.lic
                Case 6
                    If Not IsNothing(.ArbDes2) Then Return .ArbDes2.lic
                Case 7
                    Return .SuiveurDes
                Case 8
                    Return .DelDes
                Case 9
                    Return .DelOffDes
            End Select
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Licencié occupant la ligne n de la table des officiels.
    ''' </summary>
    Private Function Lic_Off(ByVal ligne As Integer) As selrivan.lic
        ' The row numbers match the offlic array in Init_Off. Any number outside 1–10 gives
        ' Nothing.
        With FeuilleEdite
            Select Case ligne
                Case 1
                    Return .police
                Case 2
                    Return .secretaire
                Case 3
                    Return .chronometreur
                Case 4
                    Return .tuteur
                Case 5
                    Return .arbitre1
                Case 6
                    Return .arbitre2
                Case 7
                    Return .suiveur
                Case 8
                    Return .delegue
                Case 9
                    Return .delegue_off
                Case 10
                    Return .speaker
            End Select
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Flèche : le licencié désigné est porté sur la ligne.
    ''' </summary>
    Private Sub Trf_Designe(sender As Object, e As EventArgs)
        ' For example, a sender named off_7_buttontrf gives row 7. The designated observer is then
        ' fed to Off_selected through off_7_nom, exactly as if the user had picked them.
        Dim a() As String = sender.Name.Split("_")
        Dim des As selrivan.lic = Lic_Designe(CInt(a(1)))

        If IsNothing(des) Then Exit Sub
        Off_selected(Controls.Find(a(0) & "_" & a(1) & "_nom", True)(0), New SelectLicArgs(des))

    End Sub

    ''' <summary>
    ''' Indemnité de fonction : stockée dans Indfrais, le total est refait par chgt_indkil.
    ''' </summary>
    Private Sub chgt_indfct(sender As Object, e As EventArgs)
        Dim ind() As String = sender.Name.Split("_")
        Dim fr As selrivan.Frais = Nothing

        ' A dot is turned into a comma before the check, so "12.5" is read as "12,5". A
        ' non-numeric entry is cleared, with a message, and nothing is stored.
        sender.text = Replace(sender.text, ".", ",")
        If (Not IsNumeric(sender.text) And sender.text <> "") Then
            sender.text = ""
            MsgBox("L'indemnité de fonction doit être numérique")
            Exit Sub
        End If
        ' The row number picks the expense record. Row 10 has none, so fr stays Nothing and the
        ' method returns.
        Select Case CInt(ind(1))
            Case 1
                fr = FeuilleEdite.frais_respsalle
            Case 2
                fr = FeuilleEdite.frais_secretaire
            Case 3
                fr = FeuilleEdite.frais_chronometreur
            Case 4
                fr = FeuilleEdite.frais_tuteur
            Case 5
                fr = FeuilleEdite.frais_arb1
            Case 6
                fr = FeuilleEdite.frais_arb2
            Case 7
                fr = FeuilleEdite.frais_suiv
            Case 8
                fr = FeuilleEdite.frais_delegue
            Case 9
                fr = FeuilleEdite.frais_delegue_off
        End Select
        If IsNothing(fr) Then Exit Sub
        ' A value ties the expense to the row's current official and marks it entered. Clearing
        ' the field only sets Indfrais to 0, and the linked licensee and the saisi flag are kept.
        If sender.text <> "" Then
            fr.lic = Lic_Off(CInt(ind(1)))
            fr.Indfrais = CDbl(sender.text)
            fr.saisi = True
        Else
            fr.Indfrais = 0
        End If
        ' The same row's mileage field is passed to chgt_indkil so the row total is computed again
        ' with the new allowance.
        chgt_indkil(Controls.Find(ind(0) & "_" & ind(1) & "_indkil", True)(0), e)

    End Sub

    Private Sub Arbdes_sel4_CheckedChanged(sender As Object, e As EventArgs) Handles Arbdes_sel4.CheckedChanged

        If IsNothing(FeuilleEdite) Then Exit Sub
        ' Nothing happens when the box already matches the sheet. Unchecking also forgets the
        ' non-drawn player and both remembered IDs.
        If Arbdes_sel4.Checked = FeuilleEdite.tirage_sort Then Exit Sub
        FeuilleEdite.tirage_sort = Arbdes_sel4.Checked
        If Not Arbdes_sel4.Checked Then
            FeuilleEdite.joueur_non_tire_sort = Nothing
            Arb_TS = 0
            Arb_NTS = 0
        End If
        ' les arbitres repassent par Off_selected comme pour les autres types
        Arbdes_sel1_CheckedChanged(sender, e)
        VisuJouTS()

    End Sub

    ''' <summary>
    ''' Juge arbitre tiré au sort : il devient l'arbitre 1.
    ''' </summary>
    Private Sub ArbTS_selected(sender As Object, e As SelectLicArgs)
        ' A pick with a LIC_ID of zero or less is ignored. A valid one is remembered in Arb_TS and
        ' placed in row 5, the arbitre1 slot.
        If e.licencie.LIC_ID <= 0 Then Exit Sub
        Arb_TS = e.licencie.LIC_ID
        Off_selected(Controls.Find("off_5_nom", True)(0), e)
        VisuJouTS()
    End Sub

    Private Sub ArbNTS_selected(sender As Object, e As SelectLicArgs)
        ' The non-drawn player is kept only on the sheet and in Arb_NTS. No officials-table row is
        ' changed.
        If e.licencie.LIC_ID <= 0 Then Exit Sub
        Arb_NTS = e.licencie.LIC_ID
        FeuilleEdite.joueur_non_tire_sort = e.licencie
        VisuJouTS()
    End Sub

#End Region

#Region "Equipes"

    ''' <summary>
    ''' Place n de l'équipe "R" ou "V" : joueur jusqu'à NBJOUEURS, officiel au-delà.
    ''' </summary>
    Private Function Jou_Ligne(ByVal cote As String, ByVal n As Integer) As selrivan.jou
        ' n is a 1-based place. For example, with NBJOUEURS = 16, place 18 is officials slot 1
        ' (the second official).
        If n <= NBJOUEURS Then
            If cote = "R" Then Return FeuilleEdite.joueurs_rec.listeJou(n - 1) Else Return FeuilleEdite.joueurs_vis.listeJou(n - 1)
        Else
            If cote = "R" Then Return FeuilleEdite.officiels_rec.listeJou(n - NBJOUEURS - 1) Else Return FeuilleEdite.officiels_vis.listeJou(n - NBJOUEURS - 1)
        End If
    End Function

    ''' <summary>
    ''' True quand la place contient déjà le licencié choisi.
    ''' </summary>
    Private Function Lic_Egale(a As selrivan.lic, b As selrivan.lic) As Boolean
        ' Returns False when either side is Nothing, so empty places never count as a match.
        Return Not IsNothing(a) AndAlso Not IsNothing(b) AndAlso b.Egale(a)
    End Function

    ''' <summary>
    ''' Toutes les places de la feuille où se trouve déjà le licencié, sauf la place "poste" :
    ''' nom du poste pour les officiels de la rencontre, JR_n / JV_n / OR_n / OV_n pour les équipes.
    ''' </summary>
    Private Function trouve_lic_feuille(ByVal licencie As selrivan.lic, ByVal poste As String, Optional ByVal f As selrivan.feuille = Nothing) As String()
        Dim Trouve() As String = {}
        Dim postes() As String = {"police", "secretaire", "chronométreur", "tuteur", "arbitre1", "arbitre2", "observateur-accompagnateur", "delegue", "delegue_off", "speaker"}
        Dim lics() As selrivan.lic

        If IsNothing(f) Then f = FeuilleEdite
        If IsNothing(licencie) OrElse IsNothing(f) Then Return Trouve
        ' A licensee with no ID and a blank name and first name matches nothing, so an empty entry
        ' is not reported as present everywhere.
        If licencie.IND_ID <= 0 AndAlso licencie.nom.Trim = "" AndAlso licencie.prenom.Trim = "" Then Return Trouve
        lics = {f.police, f.secretaire, f.chronometreur, f.tuteur, f.arbitre1, f.arbitre2, f.suiveur, f.delegue, f.delegue_off, f.speaker}

        For i As Integer = 0 To postes.Count - 1
            ' Official posts are compared with poste in upper case. The team keys below are
            ' compared exactly, so "jr_3" would not exclude "JR_3".
            If postes(i).ToUpper <> poste.ToUpper AndAlso Lic_Egale(licencie, lics(i)) Then
                ReDim Preserve Trouve(Trouve.Count)
                Trouve(Trouve.Count - 1) = postes(i)
            End If
        Next
        For Each equipe In {New With {.nom = "JR_", .liste = f.joueurs_rec}, New With {.nom = "JV_", .liste = f.joueurs_vis},
                            New With {.nom = "OR_", .liste = f.officiels_rec}, New With {.nom = "OV_", .liste = f.officiels_vis}}
            For i As Integer = 0 To equipe.liste.listeJou.Count - 1
                ' Keys are 1-based. For example, a licensee found as the third visiting player and
                ' as arbitre2 gives {"arbitre2", "JV_3"}.
                If Not IsNothing(equipe.liste.listeJou(i)) AndAlso (equipe.nom & (i + 1)) <> poste AndAlso Lic_Egale(licencie, equipe.liste.listeJou(i).lic) Then
                    ReDim Preserve Trouve(Trouve.Count)
                    Trouve(Trouve.Count - 1) = equipe.nom & (i + 1)
                End If
            Next
        Next
        Return Trouve

    End Function

    ''' <summary>
    ''' Vide la ligne d'un joueur ou officiel d'équipe (confirmation si des buts sont saisis).
    ''' </summary>
    Private Sub delete_licRV(sender As Object, e As System.EventArgs)
        Dim nommenu() As String = sender.Name.Split("_")
        Dim chaine1 As String = nommenu(0) & "_" & nommenu(1) & "_BUTS"

        ' Confirmation is asked only when the goals field holds a number. A row without goals is
        ' cleared straight away.
        If IsNumeric(Lit_ChampTexte(chaine1)) Then
            chaine1 = nommenu(0) & "_" & nommenu(1) & "_nom"
            Dim messsup As String = Lit_ChampTexte(chaine1) & " "
            chaine1 = nommenu(0) & "_" & nommenu(1) & "_prenom"
            messsup &= Lit_ChampTexte(chaine1)

            If MsgBox("Confirmez vous la suppression de " & messsup & " de la feuille ", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        End If

        For Each suffixe As String In {"_nom", "_prenom", "_lic"}
            Raz_ChampTexte(nommenu(0) & "_" & nommenu(1) & suffixe)
        Next
        ' These fields are emptied and also locked, so they cannot be edited until a licensee is
        ' set again.
        For Each suffixe As String In {"_typlic", "_NUM", "_BUTS", "_7m", "_tirs", "_arret"}
            Raz_ChampTexte(nommenu(0) & "_" & nommenu(1) & suffixe)
            Bloque_Champ(nommenu(0) & "_" & nommenu(1) & suffixe)
        Next

        chaine1 = nommenu(0) & "_" & nommenu(1) & "_ButtonBlessure"
        Image_champ(chaine1, My.Resources.blessure)
        Bloque_Champ(chaine1)

        For Each suffixe As String In {"_avt", "_2mn1", "_2mn2", "_2mn3", "_disR", "_dis", "_lnp", "_exp"}
            Raz_ChampCheckBox(nommenu(0) & "_" & nommenu(1) & suffixe)
        Next

        chaine1 = nommenu(0) & "_" & nommenu(1) & "_buttondel"
        Bloque_Champ(chaine1)

        ' Only team rows reach the sheet's data. A player place drops the captain flag. A
        ' responsible official also clears the team signer and refreshes its button.
        If nommenu(0) = "R" Or nommenu(0) = "V" Then
            Dim joueurs As selrivan.listejoueurs = If(nommenu(0) = "R", FeuilleEdite.joueurs_rec, FeuilleEdite.joueurs_vis)
            SyncLock joueurs.listeJou.SyncRoot
                With Jou_Ligne(nommenu(0), CInt(nommenu(1)))
                    If CInt(nommenu(1)) <= NBJOUEURS Then
                        .capitaine = False
                    ElseIf .responsable Then
                        .responsable = False
                        If nommenu(0) = "R" Then
                            FeuilleEdite.sign_rec.lic = Nothing
                            Init_Button_Sig("Sig_Rec", FeuilleEdite.sign_rec, Nom_Rec)
                        Else
                            FeuilleEdite.sign_vis.lic = Nothing
                            Init_Button_Sig("Sig_Vis", FeuilleEdite.sign_vis, Nom_Vis)
                        End If
                    End If
                    .lic = Nothing
                End With
            End SyncLock
            Init_Text_Blessures()
        End If

    End Sub

    ''' <summary>
    ''' Capitaine (joueurs) ou officiel responsable (officiels) : un seul par équipe. Le
    ''' responsable signe pour son équipe.
    ''' </summary>
    Private Sub Chgt_Capitaine(sender As Object, e As EventArgs)
        ' The loop below unchecks the other boxes, which would fire this handler again.
        ' VerrouilleMaj stops that inner firing.
        If VerrouilleMaj Then Exit Sub

        Dim a() As String = sender.Name.Split("_")
        Dim n As Integer = CInt(a(1))
        Dim coche As Boolean = CType(sender, CheckBox).Checked
        Dim TableEquipe As TableLayoutPanel = If(a(0) = "R", TableRec, TableVis)
        Dim liste As selrivan.listejoueurs
        Dim premier, dernier, index As Integer

        ' premier and dernier are the place range of the clicked group. For example, with 16
        ' players, checking place 3 clears places 1–16 except 3 and sets IndexCapt to 2.
        If n <= NBJOUEURS Then
            liste = If(a(0) = "R", FeuilleEdite.joueurs_rec, FeuilleEdite.joueurs_vis)
            premier = 1 : dernier = NBJOUEURS : index = n - 1
        Else
            liste = If(a(0) = "R", FeuilleEdite.officiels_rec, FeuilleEdite.officiels_vis)
            premier = NBJOUEURS + 1 : dernier = NBJOUEURS + NBOFFICIELS + NBMEDECINS : index = n - NBJOUEURS - 1
        End If

        VerrouilleMaj = True
        Try
            SyncLock liste.listeJou.SyncRoot
                If coche Then
                    For i As Integer = premier To dernier
                        If i <> n Then
                            ' Place i sits on table row i + 1, and its list slot is i - premier.
                            CType(TableEquipe.GetControlFromPosition(4, i + 1), CheckBox).Checked = False
                            If n <= NBJOUEURS Then liste.listeJou(i - premier).capitaine = False Else liste.listeJou(i - premier).responsable = False
                        End If
                    Next
                    liste.IndexCapt = index
                ElseIf liste.IndexCapt = index Then
                    liste.IndexCapt = -1
                End If
                If n <= NBJOUEURS Then liste.listeJou(index).capitaine = coche Else liste.listeJou(index).responsable = coche
            End SyncLock
        Finally
            VerrouilleMaj = False
        End Try

        ' Only a change of responsible official changes who signs for the team, so the signature
        ' and lock state are refreshed only for officials.
        If n > NBJOUEURS Then
            If a(0) = "R" Then
                FeuilleEdite.sign_rec.lic = FeuilleEdite.officiels_rec.Off_Responsable
                Init_Button_Sig("Sig_Rec", FeuilleEdite.sign_rec, Nom_Rec)
            Else
                FeuilleEdite.sign_vis.lic = FeuilleEdite.officiels_vis.Off_Responsable
                Init_Button_Sig("Sig_Vis", FeuilleEdite.sign_vis, Nom_Vis)
            End If
            Maj_Verrou_feuille()
        End If

    End Sub

    ''' <summary>
    ''' Numéro, buts, 7m, tirs, arrêts d'un joueur.
    ''' </summary>
    Private Sub Chgt_Valeur(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub

        Dim a() As String = sender.Name.Split("_")
        ' Official and medical places have no stat fields to store, so they are ignored.
        If CInt(a(1)) > NBJOUEURS Then Exit Sub
        If sender.Text <> "" And Not IsNumeric(sender.Text) Then
            ' relance ce traitement avec un champ vide
            sender.Text = ""
            Exit Sub
        End If
        Dim valeur As Integer = 0
        If sender.Text <> "" Then valeur = CInt(sender.Text)

        ' The lock covers the list of the side being edited for the whole read-modify-write on the
        ' place.
        SyncLock If(a(0) = "R", FeuilleEdite.joueurs_rec, FeuilleEdite.joueurs_vis).listeJou.SyncRoot
            With Jou_Ligne(a(0), CInt(a(1)))
                Select Case a(2).ToUpper
                    Case "NUM"
                        .numero = valeur
                    Case "BUTS"
                        .buts = valeur
                    Case "7M"
                        ._7m = valeur
                    Case "TIRS"
                        .tirs = valeur
                    Case "ARRET"
                        .arrets = valeur
                End Select
            End With
        End SyncLock

    End Sub

    ''' <summary>
    ''' Stores the warning box's state on the player or official at this place.
    ''' </summary>
    Private Sub Chgt_Avt(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim a() As String = sender.Name.Split("_")
        Jou_Ligne(a(0), CInt(a(1))).avert = CType(sender, CheckBox).Checked
    End Sub

    ''' <summary>
    ''' 1ère 2 minutes ; la décocher retire aussi les suivantes.
    ''' </summary>
    Private Sub Chgt_2mn1(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim a() As String = sender.Name.Split("_")
        Dim TableEquipe As TableLayoutPanel = If(a(0) = "R", TableRec, TableVis)
        Dim n As Integer = CInt(a(1))

        ' When the box is unchecked on a player row, clearing columns 16 and 17 fires Chgt_2mn2,
        ' which sets the count to 1. The assignment to 0 then runs last, so the count ends at 0.
        If CType(sender, CheckBox).Checked Then
            Jou_Ligne(a(0), n).nb_2mn = 1
        Else
            If n <= NBJOUEURS Then
                CType(TableEquipe.GetControlFromPosition(16, n + 1), CheckBox).Checked = False
                CType(TableEquipe.GetControlFromPosition(17, n + 1), CheckBox).Checked = False
            End If
            Jou_Ligne(a(0), n).nb_2mn = 0
        End If
    End Sub

    ''' <summary>
    ''' 2e 2 minutes : cocher coche aussi la 1ère, décocher retire la 3e.
    ''' </summary>
    Private Sub Chgt_2mn2(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim a() As String = sender.Name.Split("_")
        Dim TableEquipe As TableLayoutPanel = If(a(0) = "R", TableRec, TableVis)
        Dim n As Integer = CInt(a(1))

        ' Official rows have no 2nd or 3rd box (columns 16 and 17 are not cloned for them), so
        ' this handler only acts on player rows.
        If n > NBJOUEURS Then Exit Sub
        If CType(sender, CheckBox).Checked Then
            ' Checking the first box also fires Chgt_2mn1, which sets the count to 1 before this
            ' line sets 2.
            CType(TableEquipe.GetControlFromPosition(15, n + 1), CheckBox).Checked = True
            Jou_Ligne(a(0), n).nb_2mn = 2
        Else
            CType(TableEquipe.GetControlFromPosition(17, n + 1), CheckBox).Checked = False
            Jou_Ligne(a(0), n).nb_2mn = 1
        End If
    End Sub

    ''' <summary>
    ''' Case INV : licence non présentée.
    ''' </summary>
    Private Sub Chgt_Lnp(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim a() As String = sender.Name.Split("_")
        Dim licencie As selrivan.lic

        ' A team row reads the licensee from its place. An official row reads it from the sheet's
        ' post for that row number.
        If a(0) = "R" Or a(0) = "V" Then
            licencie = Jou_Ligne(a(0), CInt(a(1))).lic
        Else
            licencie = Lic_Off(CInt(a(1)))
        End If
        If Not IsNothing(licencie) Then licencie.LNP = CType(sender, CheckBox).Checked
    End Sub

#End Region

#Region "Champs de saisie"

    ''' <summary>
    ''' Clears and disables the checkbox with that name. A name that is not found does nothing.
    ''' </summary>
    Sub Raz_ChampCheckBox(nomchamp As String)

        Dim controlechamp() As Control = Controls.Find(nomchamp, True)
        If controlechamp.Count > 0 Then
            CType(controlechamp(0), CheckBox).Checked = False
            controlechamp(0).Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The ButtonBase cast covers buttons and image checkboxes. A name that is not found does
    ''' nothing.
    ''' </summary>
    Sub Image_champ(nomchamp As String, img As Image)

        Dim controlechamp() As Control = Controls.Find(nomchamp, True)
        If controlechamp.Count > 0 Then
            CType(controlechamp(0), ButtonBase).Image = img
        End If

    End Sub

#End Region

#Region "Score"

    ''' <summary>
    ''' True si l'un des deux scores affichés est un nombre supérieur à 0.
    ''' </summary>
    Private Function ScoreNonNul(sRec As String, sVis As String) As Boolean
        ' Empty or non-numeric text counts as zero. For example, "0" and "" give False, while "0"
        ' and "3" give True.
        If IsNumeric(sRec) AndAlso CDbl(sRec) > 0 Then Return True
        If IsNumeric(sVis) AndAlso CDbl(sVis) > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Nombre écrit en lettres (28 : "vingt-huit").
    ''' </summary>
    Private Function Somme_en_lettres(n As Integer) As String
        Dim unites() As String = {"zéro", "un", "deux", "trois", "quatre", "cinq", "six", "sept", "huit", "neuf", "dix",
                                  "onze", "douze", "treize", "quatorze", "quinze", "seize", "dix-sept", "dix-huit", "dix-neuf"}
        Dim dizaines() As String = {"", "", "vingt", "trente", "quarante", "cinquante", "soixante", "soixante", "quatre-vingt", "quatre-vingt"}
        Dim d, u As Integer
        Dim texte As String

        ' Negative numbers get "moins" in front of the words for their absolute value.
        If n < 0 Then Return "moins " & Somme_en_lettres(-n)
        If n < 20 Then Return unites(n)
        If n < 100 Then
            ' Seventy and ninety are built from sixty and eighty plus 10–19. For example, 75 gives
            ' d = 7 and u = 15, so "soixante-quinze". 71 gives "soixante et onze".
            d = n \ 10
            u = n Mod 10
            If d = 7 Or d = 9 Then u += 10
            texte = dizaines(d)
            ' "et" is used only outside the eighties and nineties. So 21 gives "vingt et un", 81
            ' gives "quatre-vingt-un", and 80 alone gives "quatre-vingts".
            If u = 0 Then
                If d = 8 Then texte &= "s"
            ElseIf (u = 1 Or u = 11) And d <> 8 And d <> 9 Then
                texte &= " et " & unites(u)
            Else
                texte &= "-" & unites(u)
            End If
            Return texte
        End If
        If n < 1000 Then
            d = n \ 100
            u = n Mod 100
            ' "cent" takes an s only when nothing follows. For example, 200 gives "deux cents" and
            ' 250 gives "deux cent cinquante".
            If d = 1 Then texte = "cent" Else texte = unites(d) & " cent"
            If u = 0 Then
                If d > 1 Then texte &= "s"
            Else
                texte &= " " & Somme_en_lettres(u)
            End If
            Return texte
        End If
        d = n \ 1000
        u = n Mod 1000
        ' Thousands use recursion and never take an s. For example, 1000 gives "mille" and 2003
        ' gives "deux mille trois".
        If d = 1 Then texte = "mille" Else texte = Somme_en_lettres(d) & " mille"
        If u > 0 Then texte &= " " & Somme_en_lettres(u)
        Return texte
    End Function

#End Region

#Region "Feuille de table"

    ''' <summary>
    ''' Le fichier de la feuille de table est créé depuis la feuille s'il n'existe ni en local ni
    ''' sur la clef USB.
    ''' </summary>
    Private Sub Cree_FichierTable(coderenc As String)

        ' A local copy, or a non-empty read from the USB folder, counts as existing. Otherwise the
        ' current sheet is written to both places under the same name.
        If File.Exists(CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme") Then Exit Sub
        If Lit_FichUSB(CONST_NOMREPFEUILLES & "/Tables/" & coderenc & ".tfdme") <> "" Then Exit Sub
        Dim XML As New XMLFeuille
        XML.feuille = FeuilleEdite
        XML.SauveFeuille(coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/")
        XML.EcritFichUSB(coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)

    End Sub

    Private Sub OuvreFeuilleTable()
        Dim coderenc As String = FeuilleEdite.conclusion.coderenc

        ' The file must exist before the table form opens, since the form is built from the match
        ' code.
        Cree_FichierTable(coderenc)
        Dim FT As New Form_FeuilleTable(coderenc)
        ' A disposed form right after construction is taken to mean this match's table form is
        ' already open. Any open form named with the match code is brought to the front instead.
        If FT.IsDisposed Then
            ' déjà ouverte
            For Each f As Form In My.Application.OpenForms
                If f.Name = coderenc Then f.BringToFront()
            Next
        Else
            FT.REFEUILLES = Me
            FT.Show()
        End If
        ' In either case the table is now treated as open, so the import button shows, as it does
        ' at load when the file exists.
        TableOpen = True
        Button_ImportTable.Visible = True

    End Sub

    Private Sub OuvreFeuilleTable2()
        Dim coderenc As String = FeuilleEdite.conclusion.coderenc

        Cree_FichierTable(coderenc)
        ' Same steps as OuvreFeuilleTable, but with the Form_FeuilleTable2 layout. The file is
        ' created first if needed, and an already open form is brought to the front.
        Dim FT As New Form_FeuilleTable2(coderenc)
        If FT.IsDisposed Then
            For Each f As Form In My.Application.OpenForms
                If f.Name = coderenc Then f.BringToFront()
            Next
        Else
            FT.REFEUILLES = Me
            FT.Show()
        End If
        TableOpen = True
        Button_ImportTable.Visible = True

    End Sub

#End Region

End Class
