Partial Public Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form

    ' Tables dont les lignes 2..N ont déjà été créées
    Private TablesCreees As New List(Of TableLayoutPanel)

#Region "Ouverture - Fermeture"

    ''' <summary>
    ''' Fills the form from FeuilleEdite and its conclusion in a fixed order. The header labels come
    ''' first, then the licensee lists, the table rows, the signature buttons and the result tab. It
    ''' ends by deciding whether the import button is shown. Any exception is reported through
    ''' traiterreur and is not rethrown. Form_Evolution.Close sits after the Try block, so it runs
    ''' on both the normal and the error path.
    ''' </summary>
    Private Sub Form_SaisieBeach_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.KeyPreview = True
            With FeuilleEdite.conclusion
                NBJOUEURS = .champ.NB_jou
                NBOFFICIELS = .champ.NB_off
                Nom_Rec = .EqRec.nom
                Nom_Vis = .EqVis.nom

                ' The sheet's own date, time and hall take precedence. Values from the conclusion
                ' are copied only when the sheet's value is unset, meaning Date.MinValue or
                ' Nothing.
                If FeuilleEdite.dateRenc = Date.MinValue Then FeuilleEdite.dateRenc = .dateRenc
                If FeuilleEdite.HeureRenc = Date.MinValue Then FeuilleEdite.HeureRenc = .HeureRenc
                If IsNothing(FeuilleEdite.Salle) Then FeuilleEdite.Salle = .salle

                ' Organiser, matchday and host are optional in the conclusion, and their labels
                ' are only written when the object exists.
                Label_match.Text = .Des_rencontre(False)
                If Not IsNothing(.champ.STR_ORG) Then Lab_Org.Text = .champ.STR_ORG.STR_NOM
                Label_Comp.Text = .champ.COM_NOM & " - " & .champ.PHA_NOM & " - " & .champ.GRP_NOM
                If Not IsNothing(.Journee) Then Lab_Journee.Text = .Journee.ChaineDes()
                lab_CodeGroupe.Text = .champ.CodeSelrivan
                Lab_CodeRenc.Text = .coderenc
                TextBox_Date.Text = Format(FeuilleEdite.dateRenc, "dd/MM/yyyy")
                TextBox_Heure.Text = Format(FeuilleEdite.HeureRenc, "HH:mm")
                If Not IsNothing(FeuilleEdite.Salle) Then
                    With FeuilleEdite.Salle
                        TextBox_Salle.Text = .nom & vbCrLf & .adresse & " " & .cp & " " & .ville
                    End With
                End If
                If Not IsNothing(.EqHeb) Then TextBox_Hebergeur.Text = .EqHeb.nom
                Label_rec.Text = Nom_Rec
                Label_vis.Text = Nom_Vis
                Check_Obs_Rec.Text = "Réclamations " & Nom_Rec
                Check_Obs_Vis.Text = "Réclamations " & Nom_Vis
            End With

            ' This must run before Init_Off, Init_Rec and Init_Vis. maj_off_licT and Lie_Liste
            ' call init on the selection boxes with the Licencie_* lists built here.
            Init_Licencies()

            ' The officials table has 12 rows with no offset, so row n sits at table row n. In the
            ' team tables the offset is 2, so row n sits at table row n + 2, and there is one row
            ' per player, official and doctor. The later calls inside Init_Off and Init_Equipe do
            ' nothing, because of the TablesCreees guard.
            Cree_Lignes(TableOff, "off", 0, 12)
            Cree_Lignes(TableRec, "R", 2, NBJOUEURS + NBOFFICIELS + NBMEDECINS)
            Cree_Lignes(TableVis, "V", 2, NBJOUEURS + NBOFFICIELS + NBMEDECINS)

            Init_Off(FeuilleEdite)
            Init_Rec(FeuilleEdite)
            Init_Vis(FeuilleEdite)
            VisuJouTS()
            Init_Text_Blessures()

            ' A sheet read back from the base has no signer for a responsible official who has not signed.
            If Not FeuilleEdite.sign_rec.ACTIVE Then FeuilleEdite.sign_rec.lic = FeuilleEdite.officiels_rec.Off_Responsable
            If Not FeuilleEdite.sign_vis.ACTIVE Then FeuilleEdite.sign_vis.lic = FeuilleEdite.officiels_vis.Off_Responsable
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

            ' Onglet résultat depuis la feuille
            Dim statut As String = FeuilleEdite.statut
            ' While VerrouilleMaj is True, the Chgt_* handlers exit at once. Maj_Score_Auto is
            ' also off while the stored results are replayed into the controls, so filling them
            ' does not write back into FeuilleEdite.
            VerrouilleMaj = True
            Maj_Score_Auto = False
            Check_FO_Rec.Checked = FeuilleEdite.forfait_R
            Check_FO_Vis.Checked = FeuilleEdite.forfait_V
            ' A complaint checkbox is ticked only when the stored complaint text is non-empty.
            Check_Obs_Rec.Checked = FeuilleEdite.reclam_rec <> ""
            Text_Obs_Rec.Text = FeuilleEdite.reclam_rec
            Check_Obs_Vis.Checked = FeuilleEdite.reclam_vis <> ""
            Text_Obs_Vis.Text = FeuilleEdite.reclam_vis
            ' The report text is read before Check_Rapport_Arb is set, so Text_Rapport_Arb
            ' receives the stored text even if that checkbox's handler touches the report.
            Dim comm As String = FeuilleEdite.comm_rapport
            Check_Rapport_Arb.Checked = FeuilleEdite.rapport_arb
            Text_Rapport_Arb.Text = comm
            ' The base keeps only the first set: the sets are recomputed from the players' figures.
            Init_Score()
            Maj_Score_Aff()
            ' The status was saved before the result controls were set. Setting SelectedIndex
            ' raises Select_statut_match_SelectedIndexChanged, which writes the status back. For
            ' index 1, that handler falls back to "JOUE" if a final score or a forfeit is present.
            ' An unknown status leaves the selection as it was.
            Select Case statut
                Case "JOUE" : Select_statut_match.SelectedIndex = 0
                Case "NON JOUE" : Select_statut_match.SelectedIndex = 1
                Case "ARRETE" : Select_statut_match.SelectedIndex = 2
            End Select
            VerrouilleMaj = False

            ' This uses the same file name and the same two locations that MajDataTable reads. The
            ' import button shows only when a table file exists on disk or a non-empty USB copy
            ' can be read.
            TableOpen = System.IO.File.Exists(CONST_REPFEUILLES & "Tables/" & FeuilleEdite.conclusion.coderenc & ".tfdme")
            If Not TableOpen Then TableOpen = (Lit_FichUSB(CONST_NOMREPFEUILLES & "/Tables/" & FeuilleEdite.conclusion.coderenc & ".tfdme") <> "")
            Button_ImportTable.Visible = TableOpen

            ' This is the same rule MajDataTable applies after an import. Automatic score updates
            ' are on only for an unlocked sheet, or when unlocking is forced.
            Maj_Score_Auto = (Not Verrou_Feuille) Or Force_deverrouillage
            InitMemoCoul()
        Catch ex As Exception
            traiterreur(False, "Erreur ouverture feuille beach " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
        Form_Evolution.Close()
    End Sub

    ''' <summary>
    ''' The save prompt appears only when FeuilleEdite.OkSauvegarde is set. Yes saves and then
    ''' closes, No closes without saving, and Cancel aborts the close and returns before the form is
    ''' removed from Formfeuille.
    ''' </summary>
    Private Sub Form_SaisieBeach_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not IsNothing(FeuilleEdite) AndAlso FeuilleEdite.OkSauvegarde Then
            Select Case MsgBox("Voulez-vous sauvegarder la feuille de match avant de la fermer ?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    SauvegardeFDME()
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
        ' Formfeuille is an array, so the form is removed by copying it into a list, removing Me
        ' and converting the list back.
        Dim ListeForm As New List(Of Object)(Formfeuille)
        ListeForm.Remove(Me)
        Formfeuille = ListeForm.ToArray
    End Sub

    ''' <summary>
    ''' This receives keys before the focused control because Load sets KeyPreview to True.
    ''' </summary>
    Private Sub Form_SaisieBeach_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Entrée passe au champ suivant (sauf sélection licencié et textes multilignes)
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim ctrl As Control = Me.ActiveControl
        If IsNothing(ctrl) OrElse TypeOf ctrl Is TextSelectLic Then Exit Sub
        If TypeOf ctrl Is TextBoxBase AndAlso CType(ctrl, TextBoxBase).Multiline Then Exit Sub
        ' SelectNextControl moves forward through tab stops, including nested containers, and
        ' wraps at the end. SuppressKeyPress keeps the Enter from reaching the control. Buttons
        ' and other control types still get their Enter.
        If TypeOf ctrl Is TextBoxBase OrElse TypeOf ctrl Is CheckBox Then
            Me.SelectNextControl(ctrl, True, True, True, True)
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Switching tabs shows the wait cursor and suspends layout on the main panel and the new page.
    ''' The matching ResumeLayout calls and the cursor reset appear in MajDataTable, after a
    ''' successful import.
    ''' </summary>
    Private Sub TabControlOnglet_Selected(sender As Object, e As TabControlEventArgs) Handles TabControlOnglet.Selected
        Me.Cursor = Cursors.WaitCursor
        TableLayoutPanelPrinc.SuspendLayout()
        If Not IsNothing(e.TabPage) Then e.TabPage.SuspendLayout()
    End Sub

    ''' <summary>
    ''' Listes de licenciés proposées dans les cases de saisie.
    ''' </summary>
    Private Sub Init_Licencies()
        ' Each licensee list is tied to Data through dataRef before it is loaded. The home and
        ' visitor lists load from their team's structure id, but only when that structure exists.
        ' The host list also needs EqHeb itself. The referee and technician lists are loaded
        ' independently of the teams.
        With FeuilleEdite.conclusion
            Licencie_rec = New selrivan.listelicencie
            Licencie_rec.dataRef(Data)
            If Not IsNothing(.EqRec.struct) Then Licencie_rec.litfromSTR(.EqRec.struct.STR_ID)
            Licencie_vis = New selrivan.listelicencie
            Licencie_vis.dataRef(Data)
            If Not IsNothing(.EqVis.struct) Then Licencie_vis.litfromSTR(.EqVis.struct.STR_ID)
            Licencie_heb = New selrivan.listelicencie
            Licencie_heb.dataRef(Data)
            If Not IsNothing(.EqHeb) AndAlso Not IsNothing(.EqHeb.struct) Then Licencie_heb.litfromSTR(.EqHeb.struct.STR_ID)
            Licencie_arb = New selrivan.listelicencie
            Licencie_arb.dataRef(Data)
            Licencie_arb.litArbitre()
            Licencie_sd = New selrivan.listelicencie
            Licencie_sd.dataRef(Data)
            Licencie_sd.litTechnicien()
            ' Licencie_lig is built from the home list, then the visitor and host lists are added
            ' to it. maj_off_licT offers it for officials rows 1 to 5.
            Licencie_lig = New selrivan.listelicencie
            Licencie_rec.Copy(Licencie_lig)
            Licencie_lig.Add(Licencie_vis)
            Licencie_lig.Add(Licencie_heb)
        End With
    End Sub

#End Region

#Region "Lignes des tableaux"

    ''' <summary>
    ''' Crée les lignes 2..nblignes d'un tableau sur le modèle de la ligne 1 (prefixe_1_xxx en
    ''' ligne dec+1) et y joint les gestionnaires. La ligne n est en ligne n + dec du tableau.
    ''' </summary>
    Private Sub Cree_Lignes(Table As TableLayoutPanel, prefixe As String, dec As Integer, nblignes As Integer)
        ' Each table is processed once, which keeps handlers from being attached twice. Load,
        ' Init_Off and Init_Equipe all call this method, and a second attachment would fire every
        ' handler twice.
        If TablesCreees.Contains(Table) Then Exit Sub
        TablesCreees.Add(Table)
        Table.SuspendLayout()
        Dim Modeles As New List(Of Control)
        ' The templates are the controls in table row dec + 1 whose names start with prefix_1_.
        ' Each template gets TabIndex row * ColumnCount + column, so tabbing runs left to right
        ' and row by row. For example, with 29 columns, row 3 column 5 gets 92.
        For col As Integer = 0 To Table.ColumnCount - 1
            Dim modele As Control = Table.GetControlFromPosition(col, dec + 1)
            If Not IsNothing(modele) AndAlso modele.Name.StartsWith(prefixe & "_1_") Then
                Modeles.Add(modele)
                modele.TabIndex = (dec + 1) * Table.ColumnCount + col
                Joint_Gestionnaires(modele)
            End If
        Next
        For n As Integer = 2 To nblignes
            ' Rows are zero-based, so placing row n + dec needs RowCount n + dec + 1. Each row
            ' added gets a fixed height of 20 pixels.
            If Table.RowCount < n + dec + 1 Then
                Table.RowCount = n + dec + 1
                Table.RowStyles.Add(New RowStyle(SizeType.Absolute, 20.0!))
            End If
            For Each modele As Control In Modeles
                Dim col As Integer = Table.GetColumn(modele)
                ' Une case déjà occupée (libellé de rôle des officiels) est gardée
                If Not IsNothing(Table.GetControlFromPosition(col, n + dec)) Then Continue For
                Dim ctrl As Control = CloneControl(modele)
                ' If CloneControl fails, it returns Nothing and that cell stays empty.
                If IsNothing(ctrl) Then Continue For
                ' The clone's name replaces the row number in the template's name. For example,
                ' "R_1_nom" with prefix "R" keeps Substring(4) = "nom" and becomes "R_5_nom" for n
                ' = 5. For "off_1_nom", Substring(6) gives the same suffix.
                ctrl.Name = prefixe & "_" & n & "_" & modele.Name.Substring(prefixe.Length + 3)
                Table.Controls.Add(ctrl, col, n + dec)
                ctrl.Visible = True
                ctrl.TabIndex = (n + dec) * Table.ColumnCount + col
                ' Only cloned label cells are renumbered. With NBJOUEURS = 8, n = 3 gives "JR03",
                ' while n = 10 is past the players and gives "OR02".
                If ctrl.Name.EndsWith("_label") Then
                    If n > NBJOUEURS Then
                        ctrl.Text = "O" & prefixe & Format(n - NBJOUEURS, "00")
                    Else
                        ctrl.Text = "J" & prefixe & Format(n, "00")
                    End If
                End If
                Joint_Gestionnaires(ctrl)
            Next
        Next
        Table.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Handlers are chosen from the control name split on "_": part 0 is the table prefix, part 1
    ''' the row and part 2 the field. The field is lowercased, so the Case labels match whatever the
    ''' case of the name. A name with fewer than three parts makes nom(2) throw.
    ''' </summary>
    Private Sub Joint_Gestionnaires(ctrl As Control)
        Dim nom() As String = ctrl.Name.Split("_")
        Dim suffixe As String = nom(2).ToLower
        Dim ligneoff As Boolean = (nom(0) = "off")

        AddHandler ctrl.MouseHover, AddressOf Table_MouseHover
        AddHandler ctrl.MouseLeave, AddressOf Table_MouseLeave

        ' A selection box only receives the licensee-selected handler. On the officials table
        ' ("off") this is Off_selected, on the team tables Lic_selected. The field switch below is
        ' skipped for it.
        If TypeOf ctrl Is TextSelectLic Then
            If ligneoff Then
                AddHandler CType(ctrl, TextSelectLic).OnLicSelected, AddressOf Off_selected
            Else
                AddHandler CType(ctrl, TextSelectLic).OnLicSelected, AddressOf Lic_selected
            End If
            Exit Sub
        End If

        ' The "exp" box goes to Chgt_Capitaine, which treats it as captain on player rows and as
        ' responsible official on official rows. Fields not listed here only get the hover
        ' handlers.
        Select Case suffixe
            Case "buttondel"
                If ligneoff Then
                    AddHandler ctrl.Click, AddressOf delete_licoff
                Else
                    AddHandler ctrl.Click, AddressOf delete_licRV
                End If
            Case "buttonblessure"
                AddHandler ctrl.Click, AddressOf blessure_click
            Case "buttontrf"
                AddHandler ctrl.Click, AddressOf Trf_Designe
            Case "indkil"
                AddHandler ctrl.Validated, AddressOf chgt_indkil
            Case "indfct"
                AddHandler ctrl.Validated, AddressOf Chgt_indfct
            Case "lnp"
                AddHandler CType(ctrl, CheckBox).CheckedChanged, AddressOf Chgt_Lnp
            Case "exp"
                AddHandler CType(ctrl, CheckBox).CheckedChanged, AddressOf Chgt_Capitaine
            Case "num"
                AddHandler ctrl.TextChanged, AddressOf Chgt_Num
            Case "buts", "buts2", "buts3"
                AddHandler ctrl.TextChanged, AddressOf Chgt_Buts
            Case "dbl", "dbl2", "dbl3"
                AddHandler ctrl.TextChanged, AddressOf Chgt_Dbl
            Case "6m", "6m2", "6m3"
                AddHandler ctrl.TextChanged, AddressOf Chgt_6m
            Case "tirs", "tirs2", "tirs3", "arret", "arret2", "arret3"
                AddHandler ctrl.TextChanged, AddressOf Chgt_Stat
            Case "2mn1", "2mn2"
                AddHandler CType(ctrl, CheckBox).CheckedChanged, AddressOf Chgt_2mn
            Case "dis"
                AddHandler CType(ctrl, CheckBox).CheckedChanged, AddressOf Chgt_DI
            Case "disr"
                AddHandler CType(ctrl, CheckBox).CheckedChanged, AddressOf Chgt_DIR
        End Select
    End Sub

#End Region

#Region "Officiels de la rencontre"

    ''' <summary>
    ''' Licencié du rôle de la ligne n du tableau des officiels.
    ''' </summary>
    Private Function Lic_Off(n As Integer) As selrivan.lic
        ' Maps officials row 1 to 12 to the sheet's role fields, and any other number to Nothing.
        ' The order matches the Roles and Postes arrays in trouve_lic_feuille.
        With FeuilleEdite
            Select Case n
                Case 1 : Return .secretaire
                Case 2 : Return .chronometreur
                Case 3 : Return .police
                Case 4 : Return .speaker
                Case 5 : Return .tuteur
                Case 6 : Return .delegue
                Case 7 : Return .suiveur
                Case 8 : Return .arbitre1
                Case 9 : Return .arbitre2
                Case 10 : Return .accompagnateur
                Case 11 : Return .accompagnateur_ea
                Case 12 : Return .delegue_off
            End Select
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Licencié désigné pour la ligne n.
    ''' </summary>
    Private Function Des_Off(n As Integer) As selrivan.lic
        ' Rows 3 and 4 have no designated licensee. Rows 8 and 9 go through ArbDes1 or ArbDes2 and
        ' fall through to Nothing when that designation is absent.
        With FeuilleEdite.conclusion
            Select Case n
                Case 1 : Return .SecDes
                Case 2 : Return .ChroDes
                Case 5 : Return .tuteurDes
                Case 6 : Return .DelDes
                Case 7 : Return .SuiveurDes
                Case 8 : If Not IsNothing(.ArbDes1) Then Return .ArbDes1.lic
                Case 9 : If Not IsNothing(.ArbDes2) Then Return .ArbDes2.lic
                Case 10 : Return .AccompagnateurDes
                Case 11 : Return .AccompagnateurEADes
                Case 12 : Return .DelOffDes
            End Select
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Frais de la ligne n (les lignes 3 et 4 n'en ont pas).
    ''' </summary>
    Private Function Frais_Off(n As Integer) As selrivan.Frais
        ' The frais record for each row follows the same row numbering as Lic_Off. Rows 3, 4 and
        ' any unknown number give Nothing.
        With FeuilleEdite
            Select Case n
                Case 1 : Return .frais_secretaire
                Case 2 : Return .frais_chronometreur
                Case 5 : Return .frais_tuteur
                Case 6 : Return .frais_delegue
                Case 7 : Return .frais_suiv
                Case 8 : Return .frais_arb1
                Case 9 : Return .frais_arb2
                Case 10 : Return .frais_accompagnateur
                Case 11 : Return .frais_accompagnateur_ea
                Case 12 : Return .frais_delegue_off
            End Select
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' VerrouilleMaj is saved and restored rather than reset. A caller that already holds the lock,
    ''' such as MajDataTable, keeps it after this returns.
    ''' </summary>
    Private Sub Init_Off(f As selrivan.feuille)
        Cree_Lignes(TableOff, "off", 0, 12)
        Dim memo As Boolean = VerrouilleMaj
        VerrouilleMaj = True
        TableOff.SuspendLayout()
        For ligne As Integer = 1 To 12
            maj_off_licT(Lic_Off(ligne), ligne)
        Next
        TableOff.ResumeLayout()
        VerrouilleMaj = memo
        Init_Type_arbitre()
    End Sub

    ''' <summary>
    ''' Remplit la ligne du tableau des officiels depuis licencie, ou la vide.
    ''' </summary>
    Private Sub maj_off_licT(ByVal licencie As selrivan.lic, ByVal ligne As Integer)
        ' Officials columns used here: 0, 2 (injury button) and 9 (LNP) are freed for a present
        ' licensee. Column 3 shows the designated person and column 4 is the transfer button.
        ' Columns 5 to 7 are the selection boxes and 8 the licence type. Columns 10 and 11 hold
        ' the allowances and 12 their total.
        Dim tabLib() As Integer = {0, 2, 9}
        Dim tabLib2() As Integer = {5, 6, 7}
        Dim designe As selrivan.lic = Des_Off(ligne)
        Dim frais As selrivan.Frais = Frais_Off(ligne)

        If IsNothing(designe) Then
            TableOff.GetControlFromPosition(3, ligne).Text = ""
        Else
            TableOff.GetControlFromPosition(3, ligne).Text = designe.nom.ToUpper & " " & designe.prenom.ToLower
        End If
        ' The transfer arrow is enabled only when Des_Off finds someone to transfer.
        TableOff.GetControlFromPosition(4, ligne).Enabled = Not IsNothing(designe)

        For Each item As Integer In tabLib2
            CType(TableOff.GetControlFromPosition(item, ligne), TextSelectLic).licselect = licencie
        Next

        If Not IsNothing(licencie) Then
            TableOff.GetControlFromPosition(5, ligne).Text = licencie.nom.ToUpper
            TableOff.GetControlFromPosition(6, ligne).Text = licencie.prenom.ToLower
            TableOff.GetControlFromPosition(7, ligne).Text = licencie.NumLicence
            TableOff.GetControlFromPosition(8, ligne).Text = licencie.AffTypeLic
            CType(TableOff.GetControlFromPosition(9, ligne), CheckBox).Checked = licencie.LNP
            For Each item As Integer In tabLib
                Libere_Champ(TableOff.GetControlFromPosition(item, ligne).Name)
            Next
            Libere_Champ(TableOff.GetControlFromPosition(10, ligne).Name)
            Libere_Champ(TableOff.GetControlFromPosition(11, ligne).Name)
            If Not IsNothing(licencie.blessure) OrElse licencie.Commotions.Count <> 0 Then
                CType(TableOff.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure_act
            Else
                CType(TableOff.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure
            End If
            For Each item As Integer In tabLib2
                ' The name and licence boxes stay editable only for a licensee whose LIC_ID is
                ' zero or negative.
                TableOff.GetControlFromPosition(item, ligne).Enabled = (licencie.LIC_ID <= 0)
            Next
        Else
            For Each item As Integer In {5, 6, 7, 8}
                TableOff.GetControlFromPosition(item, ligne).Text = ""
            Next
            CType(TableOff.GetControlFromPosition(9, ligne), CheckBox).Checked = False
            CType(TableOff.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure
            ' An empty row disables everything except the three selection boxes, so a licensee can
            ' still be entered.
            For Each item As Integer In {0, 2, 9, 10, 11}
                TableOff.GetControlFromPosition(item, ligne).Enabled = False
            Next
            For Each item As Integer In tabLib2
                TableOff.GetControlFromPosition(item, ligne).Enabled = True
            Next
        End If

        ' Indemnités
        TableOff.GetControlFromPosition(10, ligne).Text = ""
        TableOff.GetControlFromPosition(11, ligne).Text = ""
        TableOff.GetControlFromPosition(12, ligne).Text = ""
        ' Allowances show only when the frais record has a licensee, and a zero amount is left
        ' blank.
        If Not IsNothing(frais) AndAlso Not IsNothing(frais.lic) Then
            If frais.Indkil <> 0 Then TableOff.GetControlFromPosition(10, ligne).Text = frais.Indkil
            If frais.Indfrais <> 0 Then TableOff.GetControlFromPosition(11, ligne).Text = frais.Indfrais
            ' The "###.00" pattern forces two decimals but no leading digit. A total of 42.5
            ' prints as 42 with two decimals and the euro sign, while 0.5 prints with nothing
            ' before the decimal separator.
            If frais.Indkil + frais.Indfrais <> 0 Then TableOff.GetControlFromPosition(12, ligne).Text = Format(frais.Indkil + frais.Indfrais, "###.00 € ")
        End If

        ' The list offered depends on the row. Rows 1 to 5 get the combined club list, rows 6, 7
        ' and 12 the technicians, and rows 8 to 11 the referees. The drop-down is hidden after
        ' init.
        For Each item As Integer In tabLib2
            Dim sel As TextSelectLic = CType(TableOff.GetControlFromPosition(item, ligne), TextSelectLic)
            Select Case ligne
                Case 1, 2, 3, 4, 5 : sel.init(Licencie_lig)
                Case 6, 7, 12 : sel.init(Licencie_sd)
                Case 8, 9, 10, 11 : sel.init(Licencie_arb)
            End Select
            sel.ListLic.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Flèche : reprend le licencié désigné dans la ligne.
    ''' </summary>
    Private Sub Trf_Designe(sender As Object, e As EventArgs)
        ' The row number comes from the sender's name, for example "off_8_buttontrf" gives 8. The
        ' designated licensee is then passed to Off_selected as if it had been picked in that
        ' row's name box.
        Dim code() As String = sender.Name.Split("_")
        Dim designe As selrivan.lic = Des_Off(CInt(code(1)))
        If IsNothing(designe) Then Exit Sub
        Off_selected(Me.Controls.Find(code(0) & "_" & code(1) & "_nom", True)(0), New SelectLicArgs(designe))
    End Sub

    Private Sub Chgt_indfct(sender As Object, e As EventArgs)
        Dim lsttxt() As String = sender.Name.Split("_")
        ' A dot is turned into a comma before the numeric test, so "12.5" becomes "12,5".
        ' Non-numeric text is cleared with a warning, and nothing further runs.
        sender.text = Replace(sender.text, ".", ",")
        If Not IsNumeric(sender.text) And sender.text <> "" Then
            sender.text = ""
            MsgBox("L'indemnité de fonction doit être numérique")
            Exit Sub
        End If
        ' The same row's kilometre-allowance handler runs first, before the new function allowance
        ' is stored below.
        chgt_indkil(Me.Controls.Find(lsttxt(0) & "_" & lsttxt(1) & "_indkil", True)(0), e)
        Dim frais As selrivan.Frais = Frais_Off(CInt(lsttxt(1)))
        If IsNothing(frais) Then Exit Sub
        ' A value ties the frais record to the row's current licensee and marks it as entered. An
        ' empty box only sets Indfrais to 0 and leaves the licensee and the entered flag as they
        ' were.
        If sender.text <> "" Then
            frais.lic = Lic_Off(CInt(lsttxt(1)))
            frais.Indfrais = CSng(sender.text)
            frais.saisi = True
        Else
            frais.Indfrais = 0
        End If
    End Sub

    ''' <summary>
    ''' The first guard covers events raised before the sheet exists. The second ignores events
    ''' where the box already matches tirage_sort, for example when the value is set by code.
    ''' </summary>
    Private Sub Arbdes_sel4_CheckedChanged(sender As Object, e As EventArgs) Handles Arbdes_sel4.CheckedChanged
        If IsNothing(FeuilleEdite) Then Exit Sub
        If Arbdes_sel4.Checked = FeuilleEdite.tirage_sort Then Exit Sub

        FeuilleEdite.tirage_sort = Arbdes_sel4.Checked
        ' With the draw on, both draw boxes offer every player of both teams who has a licensee.
        If Arbdes_sel4.Checked Then
            ' joueurs des deux équipes
            Dim ListeJou As New selrivan.listelicencie
            ListeJou.dataRef(Data)
            For Each liste As selrivan.listejoueurs In {FeuilleEdite.joueurs_rec, FeuilleEdite.joueurs_vis}
                For Each jou As selrivan.jou In liste.listeJou
                    If Not IsNothing(jou) AndAlso Not IsNothing(jou.lic) Then ListeJou.AddLic(jou.lic)
                Next
            Next
            TextBoxArbTS.init(ListeJou)
            TextBoxArbNTS.init(ListeJou)
            TextBoxArbTS.ListLic.Visible = False
            TextBoxArbNTS.ListLic.Visible = False
        Else
            ' le joueur tiré au sort ne reste pas juge arbitre 1
            If Arb_TS <> 0 AndAlso Not IsNothing(FeuilleEdite.arbitre1) AndAlso FeuilleEdite.arbitre1.LIC_ID = Arb_TS Then
                delete_licoff(Me.Controls.Find("off_8_buttondel", True)(0), e)
            End If
            FeuilleEdite.joueur_non_tire_sort = Nothing
            Arb_TS = 0
            Arb_NTS = 0
        End If
        ' The designation handler and the visibility update run whichever way the box changed.
        Arbdes_sel1_CheckedChanged(sender, e)
        VisuJouTS()
    End Sub

    ''' <summary>
    ''' Selections with LIC_ID zero or negative are ignored. The drawn player is placed as referee 1
    ''' through the row 8 name box.
    ''' </summary>
    Private Sub TextBoxArbTS_OnLicSelected(sender As Object, e As SelectLicArgs) Handles TextBoxArbTS.OnLicSelected
        If e.licencie.LIC_ID <= 0 Then Exit Sub
        Arb_TS = e.licencie.LIC_ID
        Off_selected(Me.Controls.Find("off_8_nom", True)(0), e)
        VisuJouTS()
    End Sub

    ''' <summary>
    ''' The player who was not drawn is only stored on the sheet and is not placed in any officials
    ''' row.
    ''' </summary>
    Private Sub TextBoxArbNTS_OnLicSelected(sender As Object, e As SelectLicArgs) Handles TextBoxArbNTS.OnLicSelected
        If e.licencie.LIC_ID <= 0 Then Exit Sub
        Arb_NTS = e.licencie.LIC_ID
        FeuilleEdite.joueur_non_tire_sort = e.licencie
        VisuJouTS()
    End Sub

    ''' <summary>
    ''' Visualise Joueurs Tirage au Sort
    ''' </summary>
    Private Sub VisuJouTS()
        ' The draw controls are visible only for a loaded sheet with tirage_sort set. Their texts
        ' are refreshed only while visible, with the surname in upper case and the first name in
        ' lower case.
        Dim visu As Boolean = Not IsNothing(FeuilleEdite) AndAlso FeuilleEdite.tirage_sort
        Label_arbTS1.Visible = visu
        TextBoxArbTS.Visible = visu
        Label_Arbnts.Visible = visu
        TextBoxArbNTS.Visible = visu
        If visu Then
            If IsNothing(FeuilleEdite.arbitre1) Then
                TextBoxArbTS.Text = ""
            Else
                TextBoxArbTS.Text = FeuilleEdite.arbitre1.nom.ToUpper & " " & FeuilleEdite.arbitre1.prenom.ToLower
            End If
            If IsNothing(FeuilleEdite.joueur_non_tire_sort) Then
                TextBoxArbNTS.Text = ""
            Else
                TextBoxArbNTS.Text = FeuilleEdite.joueur_non_tire_sort.nom.ToUpper & " " & FeuilleEdite.joueur_non_tire_sort.prenom.ToLower
            End If
        End If
    End Sub

#End Region

#Region "Equipes"

    Private Sub Init_Rec(f As selrivan.feuille)
        Init_Equipe(f, TableRec, "R", f.joueurs_rec, f.officiels_rec)
        Label_NomRec.Text = f.conclusion.EqRec.nom
    End Sub

    Private Sub Init_Vis(f As selrivan.feuille)
        Init_Equipe(f, TableVis, "V", f.joueurs_vis, f.officiels_vis)
        Label_NomVis.Text = f.conclusion.EqVis.nom
    End Sub

    ''' <summary>
    ''' Player i (zero-based) goes to table row i + 3, which is row n = i + 1 plus the offset 2.
    ''' Official or doctor k goes to row NBJOUEURS + k + 3. Rows past the end of a list are cleared
    ''' by passing Nothing. VerrouilleMaj is saved and restored so the handlers ignore the filling.
    ''' </summary>
    Private Sub Init_Equipe(f As selrivan.feuille, Table As TableLayoutPanel, prefixe As String, joueurs As selrivan.listejoueurs, officiels As selrivan.listejoueurs)
        Cree_Lignes(Table, prefixe, 2, NBJOUEURS + NBOFFICIELS + NBMEDECINS)
        Dim memo As Boolean = VerrouilleMaj
        VerrouilleMaj = True
        Table.SuspendLayout()
        ' Each list is locked on its SyncRoot while it is read.
        SyncLock joueurs.listeJou.SyncRoot
            For i As Integer = 0 To NBJOUEURS - 1
                If i < joueurs.listeJou.Count Then maj_jou_lic(Table, joueurs.listeJou(i), i + 3) Else maj_jou_lic(Table, Nothing, i + 3)
            Next
        End SyncLock
        SyncLock officiels.listeJou.SyncRoot
            For k As Integer = 0 To NBOFFICIELS + NBMEDECINS - 1
                If k < officiels.listeJou.Count Then maj_off_lic(Table, officiels.listeJou(k), NBJOUEURS + k + 3) Else maj_off_lic(Table, Nothing, NBJOUEURS + k + 3)
            Next
        End SyncLock
        Table.ResumeLayout()
        VerrouilleMaj = memo
    End Sub

    ''' <summary>
    ''' Binds the three selection boxes of a row to the licensee and to the team's list. TableRec
    ''' gets the home list, and any other table gets the visitors' list.
    ''' </summary>
    Private Sub Lie_Liste(Table As TableLayoutPanel, ligne As Integer, licencie As selrivan.lic)
        For Each item As Integer In {5, 6, 7}
            Dim sel As TextSelectLic = CType(Table.GetControlFromPosition(item, ligne), TextSelectLic)
            sel.licselect = licencie
            If Table Is TableRec Then sel.init(Licencie_rec) Else sel.init(Licencie_vis)
            sel.ListLic.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Remplit une ligne joueur (29 colonnes) depuis joueur, ou la vide.
    ''' </summary>
    Private Sub maj_jou_lic(Table As TableLayoutPanel, joueur As selrivan.jou, ligne As Integer)
        ' Player columns: 3 is the shirt number and 4 the captain. Columns 5 to 8 hold the
        ' identity and 9 is LNP. Columns 10 to 24 hold the statistics and 25 to 28 the two
        ' exclusions, disqualification and report. A row is filled only when both the player and
        ' its licensee exist.
        Dim tabtxt() As Integer = {3, 5, 6, 7, 8, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}
        Dim tabcheck() As Integer = {4, 9, 25, 26, 27, 28}
        Dim tabnp() As Integer = {0, 1, 2, 3, 4, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28}
        Dim maj As Boolean = Not IsNothing(joueur) AndAlso Not IsNothing(joueur.lic)

        If maj Then
            With joueur
                Table.GetControlFromPosition(3, ligne).Text = If(.numero > 0, CStr(.numero), "")
                Table.GetControlFromPosition(5, ligne).Text = .lic.nom.ToUpper
                Table.GetControlFromPosition(6, ligne).Text = .lic.prenom.ToLower
                Table.GetControlFromPosition(7, ligne).Text = .lic.NumLicence
                Table.GetControlFromPosition(8, ligne).Text = .lic.AffTypeLic
                ' Fifteen statistics are placed in blocks of five per period. Period 1 is columns
                ' 10 to 14, so buts2 (index 5) lands in column 15 and arrets3 (index 14) in column
                ' 24. Zero shows as blank.
                Dim stats() As Integer = { .buts, .dbl, ._7m, .tirs, .arrets, .buts2, .dbl2, ._7m2, .tirs2, .arrets2, .buts3, .dbl3, ._7m3, .tirs3, .arrets3}
                For i As Integer = 0 To 14
                    Table.GetControlFromPosition(10 + i, ligne).Text = If(stats(i) > 0, CStr(stats(i)), "")
                Next
                CType(Table.GetControlFromPosition(4, ligne), CheckBox).Checked = .capitaine
                CType(Table.GetControlFromPosition(9, ligne), CheckBox).Checked = .lic.LNP
                ' nb_2mn = 1 ticks the first exclusion only, and nb_2mn = 2 ticks both.
                CType(Table.GetControlFromPosition(25, ligne), CheckBox).Checked = (.nb_2mn > 0)
                CType(Table.GetControlFromPosition(26, ligne), CheckBox).Checked = (.nb_2mn > 1)
                CType(Table.GetControlFromPosition(27, ligne), CheckBox).Checked = .disqal
                CType(Table.GetControlFromPosition(28, ligne), CheckBox).Checked = .rapport
                If Not IsNothing(.lic.blessure) OrElse .lic.Commotions.Count <> 0 Then
                    CType(Table.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure_act
                Else
                    CType(Table.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure
                End If
                For Each item As Integer In tabnp
                    Table.GetControlFromPosition(item, ligne).Enabled = True
                Next
                For Each item As Integer In {5, 6, 7}
                    Table.GetControlFromPosition(item, ligne).Enabled = (.lic.LIC_ID <= 0)
                Next
                ' When a report is set, the disqualification box is locked so it cannot be changed
                ' separately.
                If .rapport Then Table.GetControlFromPosition(27, ligne).Enabled = False
            End With
            Lie_Liste(Table, ligne, joueur.lic)
        Else
            For Each item As Integer In tabtxt
                Table.GetControlFromPosition(item, ligne).Text = ""
            Next
            For Each item As Integer In tabcheck
                CType(Table.GetControlFromPosition(item, ligne), CheckBox).Checked = False
            Next
            CType(Table.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure
            For Each item As Integer In tabnp
                Table.GetControlFromPosition(item, ligne).Enabled = False
            Next
            For Each item As Integer In {5, 6, 7}
                Table.GetControlFromPosition(item, ligne).Enabled = True
            Next
            Lie_Liste(Table, ligne, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Remplit une ligne officiel d'équipe : pas de statistiques de jeu, une seule exclusion.
    ''' </summary>
    Private Sub maj_off_lic(Table As TableLayoutPanel, officiel As selrivan.jou, ligne As Integer)
        ' Official rows reuse the player layout. The number, statistics and second-exclusion
        ' columns are always cleared and disabled, column 4 shows the responsible flag, and only
        ' one exclusion box is used.
        Dim tabnp() As Integer = {0, 1, 2, 4, 9, 25, 27, 28}
        Dim maj As Boolean = Not IsNothing(officiel) AndAlso Not IsNothing(officiel.lic)

        For Each item As Integer In {3, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}
            Table.GetControlFromPosition(item, ligne).Text = ""
            Table.GetControlFromPosition(item, ligne).Enabled = False
        Next
        CType(Table.GetControlFromPosition(26, ligne), CheckBox).Checked = False
        Table.GetControlFromPosition(26, ligne).Enabled = False

        If maj Then
            With officiel
                Table.GetControlFromPosition(5, ligne).Text = .lic.nom.ToUpper
                Table.GetControlFromPosition(6, ligne).Text = .lic.prenom.ToLower
                Table.GetControlFromPosition(7, ligne).Text = .lic.NumLicence
                Table.GetControlFromPosition(8, ligne).Text = .lic.AffTypeLic
                CType(Table.GetControlFromPosition(4, ligne), CheckBox).Checked = .responsable
                CType(Table.GetControlFromPosition(9, ligne), CheckBox).Checked = .lic.LNP
                CType(Table.GetControlFromPosition(25, ligne), CheckBox).Checked = (.nb_2mn > 0)
                CType(Table.GetControlFromPosition(27, ligne), CheckBox).Checked = .disqal
                CType(Table.GetControlFromPosition(28, ligne), CheckBox).Checked = .rapport
                If Not IsNothing(.lic.blessure) OrElse .lic.Commotions.Count <> 0 Then
                    CType(Table.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure_act
                Else
                    CType(Table.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure
                End If
                For Each item As Integer In tabnp
                    Table.GetControlFromPosition(item, ligne).Enabled = True
                Next
                For Each item As Integer In {5, 6, 7}
                    Table.GetControlFromPosition(item, ligne).Enabled = (.lic.LIC_ID <= 0)
                Next
                If .rapport Then Table.GetControlFromPosition(27, ligne).Enabled = False
            End With
            Lie_Liste(Table, ligne, officiel.lic)
        Else
            For Each item As Integer In {5, 6, 7, 8}
                Table.GetControlFromPosition(item, ligne).Text = ""
            Next
            For Each item As Integer In {4, 9, 25, 27, 28}
                CType(Table.GetControlFromPosition(item, ligne), CheckBox).Checked = False
            Next
            CType(Table.GetControlFromPosition(2, ligne), Button).Image = My.Resources.blessure
            For Each item As Integer In tabnp
                Table.GetControlFromPosition(item, ligne).Enabled = False
            Next
            For Each item As Integer In {5, 6, 7}
                Table.GetControlFromPosition(item, ligne).Enabled = True
            Next
            Lie_Liste(Table, ligne, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Joueur ou officiel de la ligne nommée par sender (Nothing si la liste est plus courte).
    ''' </summary>
    Private Function Jou_Ligne(nomcontrole As String) As selrivan.jou
        ' The row comes from the control name: "R" selects the home lists and any other prefix the
        ' visitors'. Rows up to NBJOUEURS are players (index n - 1), and later rows are officials
        ' (index n - NBJOUEURS - 1). With NBJOUEURS = 8, "V_10_exp" gives officiels_vis index 1.
        Dim a() As String = nomcontrole.Split("_")
        Dim n As Integer = CInt(a(1))
        Dim liste As selrivan.listejoueurs
        Dim index As Integer
        If n <= NBJOUEURS Then
            liste = If(a(0) = "R", FeuilleEdite.joueurs_rec, FeuilleEdite.joueurs_vis)
            index = n - 1
        Else
            liste = If(a(0) = "R", FeuilleEdite.officiels_rec, FeuilleEdite.officiels_vis)
            index = n - NBJOUEURS - 1
        End If
        ' A row beyond the list's length returns Nothing, so the handlers ignore edits on empty
        ' rows.
        If index < liste.listeJou.Count Then Return liste.listeJou(index)
        Return Nothing
    End Function

    Private Sub Chgt_Capitaine(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim a() As String = sender.Name.Split("_")
        Dim n As Integer = CInt(a(1))
        Dim jou As selrivan.jou = Jou_Ligne(sender.Name)
        If IsNothing(jou) OrElse IsNothing(jou.lic) Then Exit Sub
        Dim coche As Boolean = CType(sender, CheckBox).Checked
        Dim debut, fin As Integer
        Dim liste As selrivan.listejoueurs

        ' The lock makes the programmatic unticking below exit this same handler early. Finally
        ' always sets the lock back to False, rather than to its earlier value.
        VerrouilleMaj = True
        Try
            If n <= NBJOUEURS Then
                liste = If(a(0) = "R", FeuilleEdite.joueurs_rec, FeuilleEdite.joueurs_vis)
                debut = 1 : fin = NBJOUEURS
                jou.capitaine = coche
                ' IndexCapt follows the ticked player's index. Unticking the current captain sets
                ' it to -1, while unticking someone else leaves it unchanged.
                If coche Then
                    liste.IndexCapt = n - 1
                ElseIf liste.IndexCapt = n - 1 Then
                    liste.IndexCapt = -1
                End If
            Else
                liste = If(a(0) = "R", FeuilleEdite.officiels_rec, FeuilleEdite.officiels_vis)
                debut = NBJOUEURS + 1 : fin = NBJOUEURS + NBOFFICIELS + NBMEDECINS
                jou.responsable = coche
            End If
            ' un seul capitaine / officiel responsable par équipe
            If coche Then
                ' Ticking a box clears the flag and the checkbox on every other row in the same
                ' range. This keeps the player rows and the official rows each to one ticked row.
                For i As Integer = debut To fin
                    If i <> n Then
                        Dim autre As selrivan.jou = Jou_Ligne(a(0) & "_" & i & "_exp")
                        If Not IsNothing(autre) Then
                            If n <= NBJOUEURS Then autre.capitaine = False Else autre.responsable = False
                        End If
                        Dim ctrl() As Control = Me.Controls.Find(a(0) & "_" & i & "_exp", True)
                        If ctrl.Count > 0 Then CType(ctrl(0), CheckBox).Checked = False
                    End If
                Next
            End If
            ' A change of responsible official changes who signs for that team. The signature
            ' button and the sheet lock are refreshed with it.
            If n > NBJOUEURS Then
                If a(0) = "R" Then
                    FeuilleEdite.sign_rec.lic = liste.Off_Responsable
                    Init_Button_Sig("Sig_Rec", FeuilleEdite.sign_rec, Nom_Rec)
                Else
                    FeuilleEdite.sign_vis.lic = liste.Off_Responsable
                    Init_Button_Sig("Sig_Vis", FeuilleEdite.sign_vis, Nom_Vis)
                End If
                Maj_Verrou_feuille()
            End If
        Finally
            VerrouilleMaj = False
        End Try
    End Sub

    Private Sub Chgt_Num(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim jou As selrivan.jou = Jou_Ligne(sender.Name)
        If IsNothing(jou) Then Exit Sub
        ' CInt rounds a decimal entry to the even integer on ties, so "7,5" stores 8 and "6,5"
        ' stores 6. Any non-numeric text stores 0 and empties the box.
        If IsNumeric(sender.text) Then
            jou.numero = CInt(sender.text)
        Else
            jou.numero = 0
            sender.text = ""
        End If
    End Sub

    ''' <summary>
    ''' Tirs et arrêts par période (TIRS, TIRS2, TIRS3, ARRET, ARRET2, ARRET3).
    ''' </summary>
    Private Sub Chgt_Stat(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim nommenu() As String = sender.Name.Split("_")
        Dim jou As selrivan.jou = Jou_Ligne(sender.Name)
        If IsNothing(jou) Then Exit Sub
        Dim value As Integer = 0
        ' Empty or non-numeric text stores 0 and clears the box. The suffix is upper-cased before
        ' the field is chosen.
        If IsNumeric(sender.text) Then value = CInt(sender.text) Else sender.text = ""
        Select Case UCase(nommenu(2))
            Case "TIRS" : jou.tirs = value
            Case "TIRS2" : jou.tirs2 = value
            Case "TIRS3" : jou.tirs3 = value
            Case "ARRET" : jou.arrets = value
            Case "ARRET2" : jou.arrets2 = value
            Case "ARRET3" : jou.arrets3 = value
        End Select
    End Sub

    ''' <summary>
    ''' Exclusions : cocher la deuxième coche aussi la première, décocher la première la deuxième.
    ''' </summary>
    Private Sub Chgt_2mn(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim a() As String = sender.Name.Split("_")
        Dim jou As selrivan.jou = Jou_Ligne(sender.Name)
        If IsNothing(jou) Then Exit Sub
        Dim Table As TableLayoutPanel = If(a(0) = "R", TableRec, TableVis)
        ' Team rows sit 2 below their row number, so row n of the name is table row n + 2.
        Dim ligne As Integer = CInt(a(1)) + 2
        Dim coche1 As CheckBox = CType(Table.GetControlFromPosition(25, ligne), CheckBox)
        Dim coche2 As CheckBox = CType(Table.GetControlFromPosition(26, ligne), CheckBox)
        ' The lock keeps the programmatic ticks below from re-entering this handler. nb_2mn is
        ' then derived from the final state. Ticking the second box alone also ticks the first and
        ' gives 2, while unticking the first with the second ticked clears both and gives 0.
        VerrouilleMaj = True
        If a(2) = "2mn2" And coche2.Checked Then coche1.Checked = True
        If a(2) = "2mn1" And Not coche1.Checked Then coche2.Checked = False
        VerrouilleMaj = False
        jou.nb_2mn = If(coche2.Checked, 2, If(coche1.Checked, 1, 0))
    End Sub

    Private Sub Chgt_DI(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim jou As selrivan.jou = Jou_Ligne(sender.Name)
        If IsNothing(jou) Then Exit Sub
        jou.disqal = CType(sender, CheckBox).Checked
    End Sub

    Private Sub Chgt_Lnp(sender As Object, e As EventArgs)
        If VerrouilleMaj Then Exit Sub
        Dim a() As String = sender.Name.Split("_")
        Dim licencie As selrivan.lic
        ' Official rows find their licensee through Lic_Off and team rows through Jou_Ligne.
        ' Without a licensee, nothing changes.
        If a(0) = "off" Then
            licencie = Lic_Off(CInt(a(1)))
        Else
            Dim jou As selrivan.jou = Jou_Ligne(sender.Name)
            If IsNothing(jou) Then Exit Sub
            licencie = jou.lic
        End If
        If Not IsNothing(licencie) Then licencie.LNP = CType(sender, CheckBox).Checked
    End Sub

    Private Sub Teste_Rapport(JouOff As selrivan.jou)
        ' Runs only for a report disqualification. It ticks the report box, appends a line naming
        ' the licensee and club, and moves to result tab index 3 with focus on the report text.
        If JouOff.rapport Then
            If Not (Check_Rapport_Arb.Checked) Then
                Check_Rapport_Arb.Checked = True
            End If
            ' An exception while building the appended line is ignored, so the tab switch and
            ' focus still happen.
            Try
                Text_Rapport_Arb.Text &= "Disqualification Immédiate avec Rapport " & JouOff.lic.AffNom_Club & vbCrLf
            Catch ex As Exception
            End Try
            TabControlOnglet.SelectedTab = TabControlOnglet.TabPages(3)
            Text_Rapport_Arb.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Both forms of the disqualification line, with and without the report, are removed. Replace
    ''' drops every occurrence. The report tab is shown only when a line was actually found.
    ''' </summary>
    Private Sub Efface_Rapport_Arb(JouOff As selrivan.jou)
        Dim txt As String = "Disqualification Immédiate " & JouOff.lic.AffNom_Club & vbCrLf
        If Text_Rapport_Arb.Text.IndexOf(txt) >= 0 Then
            Text_Rapport_Arb.Text = Text_Rapport_Arb.Text.Replace(txt, "")
            TabControlOnglet.SelectedTab = TabControlOnglet.TabPages(3)
            Text_Rapport_Arb.Focus()
        End If
        txt = "Disqualification Immédiate avec Rapport " & JouOff.lic.AffNom_Club & vbCrLf
        If Text_Rapport_Arb.Text.IndexOf(txt) >= 0 Then
            Text_Rapport_Arb.Text = Text_Rapport_Arb.Text.Replace(txt, "")
            TabControlOnglet.SelectedTab = TabControlOnglet.TabPages(3)
            Text_Rapport_Arb.Focus()
        End If
    End Sub

#End Region

#Region "Recherche et champs"

    ''' <summary>
    ''' Places de la feuille où se trouve déjà le licencié, hors la place nommée poste.
    ''' Equipes : "JR_n", "JV_n", "OR_n", "OV_n" ; officiels : nom du rôle.
    ''' </summary>
    Private Function trouve_lic_feuille(licencie As selrivan.lic, poste As String, Optional f As selrivan.feuille = Nothing) As String()
        Dim Places As New List(Of String)
        If IsNothing(f) Then f = FeuilleEdite
        ' A missing licensee gives no places. So does one with no IND_ID and a blank surname and
        ' first name, which would otherwise match empty rows.
        If IsNothing(licencie) Then Return Places.ToArray
        If licencie.IND_ID <= 0 And licencie.nom.Trim = "" And licencie.prenom.Trim = "" Then Return Places.ToArray

        Dim Equipes() As selrivan.listejoueurs = {f.joueurs_rec, f.joueurs_vis, f.officiels_rec, f.officiels_vis}
        Dim Codes() As String = {"JR", "JV", "OR", "OV"}
        For k As Integer = 0 To 3
            For i As Integer = 0 To Equipes(k).listeJou.Count - 1
                Dim jou As selrivan.jou = Equipes(k).listeJou(i)
                If Not IsNothing(jou) AndAlso Not IsNothing(jou.lic) AndAlso jou.lic.Egale(licencie) Then
                    ' Team places are one-based. The third home player is "JR_3" and the second
                    ' visiting official "OV_2". The excluded position is compared exactly, case
                    ' included.
                    If Codes(k) & "_" & (i + 1) <> poste Then Places.Add(Codes(k) & "_" & (i + 1))
                End If
            Next
        Next

        ' Roles and Postes are aligned by index in the same order as the Lic_Off rows. Role names
        ' are compared without regard to case.
        Dim Roles() As selrivan.lic = {f.secretaire, f.chronometreur, f.police, f.speaker, f.tuteur, f.delegue, f.suiveur,
                                       f.arbitre1, f.arbitre2, f.accompagnateur, f.accompagnateur_ea, f.delegue_off}
        Dim Postes() As String = {"secretaire", "chronométreur", "police", "speaker", "tuteur", "delegue", "observateur-accompagnateur",
                                  "arbitre1", "arbitre2", "Juge Accompagnateur", "Accompagnateur Ecole Arbitrage certifié", "delegue_off"}
        For k As Integer = 0 To Roles.Count - 1
            If Not IsNothing(Roles(k)) AndAlso Roles(k).Egale(licencie) AndAlso Postes(k).ToUpper <> poste.ToUpper Then
                Places.Add(Postes(k))
            End If
        Next
        Return Places.ToArray
    End Function

    ''' <summary>
    ''' Returns False when either licensee is Nothing. Otherwise it compares with Egale called on
    ''' the place's licensee.
    ''' </summary>
    Private Function Lic_Egale(licencie As selrivan.lic, licplace As selrivan.lic) As Boolean
        Return Not IsNothing(licencie) AndAlso Not IsNothing(licplace) AndAlso licplace.Egale(licencie)
    End Function

    Public Sub Raz_ChampCheckBox(nomchamp As String)
        ' Controls.Find searches nested containers, and only the first match is used. The call
        ' does nothing if no control matches or it is not a CheckBox.
        Dim ListeChamp() As Control = Me.Controls.Find(nomchamp, True)
        If ListeChamp.Count > 0 AndAlso TypeOf ListeChamp(0) Is CheckBox Then
            CType(ListeChamp(0), CheckBox).Checked = False
            ListeChamp(0).Enabled = False
        End If
    End Sub

    Public Sub Image_champ(nomchamp As String, img As Image)
        Dim ListeChamp() As Control = Me.Controls.Find(nomchamp, True)
        If ListeChamp.Count > 0 AndAlso TypeOf ListeChamp(0) Is ButtonBase Then
            CType(ListeChamp(0), ButtonBase).Image = img
        End If
    End Sub

    Public Function Lit_ChampLic(nomchamp As String) As selrivan.lic
        Dim ListeChamp() As Control = Me.Controls.Find(nomchamp, True)
        If ListeChamp.Count > 0 AndAlso TypeOf ListeChamp(0) Is TextSelectLic Then
            Return CType(ListeChamp(0), TextSelectLic).LicSelected
        End If
        Return Nothing
    End Function

    Private Sub Init_Text_Blessures()
        Text_Blessures.Text = FeuilleEdite.TexteBlessures()
    End Sub

#End Region

#Region "Score"

    ''' <summary>
    ''' Reporte les scores recalculés (Init_Score) dans les cases de saisie du score.
    ''' </summary>
    Private Sub MajScoreAuto()
        ' Copies the sheet's scores into the score boxes, showing zero as blank. Unlike
        ' Maj_Score_Aff, it reads periods 2 and 3 without checking counts, so both period arrays
        ' need at least three entries.
        With FeuilleEdite
            Text_RP1A.Text = If(.sc_per_rec(0) > 0, CStr(.sc_per_rec(0)), "")
            Text_RP1B.Text = If(.sc_per_vis(0) > 0, CStr(.sc_per_vis(0)), "")
            Text_RP2A.Text = If(.sc_per_rec(1) > 0, CStr(.sc_per_rec(1)), "")
            Text_RP2B.Text = If(.sc_per_vis(1) > 0, CStr(.sc_per_vis(1)), "")
            Text_RP3A.Text = If(.sc_per_rec(2) > 0, CStr(.sc_per_rec(2)), "")
            Text_RP3B.Text = If(.sc_per_vis(2) > 0, CStr(.sc_per_vis(2)), "")
            Text_RA.Text = If(.sc_Fi_rec > 0, CStr(.sc_Fi_rec), "")
            Text_RB.Text = If(.sc_Fi_vis > 0, CStr(.sc_Fi_vis), "")
        End With
    End Sub

    ''' <summary>
    ''' Empty or non-numeric text counts as zero. The result is True as soon as either side parses
    ''' to a positive number.
    ''' </summary>
    Private Function ScoreNonNul(sRec As String, sVis As String) As Boolean
        If IsNumeric(sRec) AndAlso CInt(sRec) > 0 Then Return True
        If IsNumeric(sVis) AndAlso CInt(sVis) > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Nombre en toutes lettres (0 à 999).
    ''' </summary>
    Private Function Somme_en_lettres(n As Integer) As String
        ' Writes 0 to 999 as French words. Negative numbers get "moins " in front, and 1000 or
        ' more is returned as digits. The hundreds take "s" only when they are plural and nothing
        ' follows: 200 gives "deux cents" and 201 gives "deux cent un".
        Dim unites() As String = {"zéro", "un", "deux", "trois", "quatre", "cinq", "six", "sept", "huit", "neuf", "dix",
                                  "onze", "douze", "treize", "quatorze", "quinze", "seize", "dix-sept", "dix-huit", "dix-neuf"}
        Dim dizaines() As String = {"", "", "vingt", "trente", "quarante", "cinquante", "soixante", "soixante", "quatre-vingt", "quatre-vingt"}
        Dim texte As String = ""
        If n < 0 Then Return "moins " & Somme_en_lettres(-n)
        If n >= 1000 Then Return CStr(n)
        Dim c As Integer = n \ 100
        Dim r As Integer = n Mod 100
        If c > 0 Then
            If c > 1 Then texte = unites(c) & " "
            texte &= "cent"
            If c > 1 And r = 0 Then texte &= "s"
            If r = 0 Then Return texte
            texte &= " "
        End If
        ' Below twenty the words come straight from unites. "zéro" is produced only when n itself
        ' is 0, since 100 and 300 have already returned above.
        If r < 20 Then
            If c > 0 Or r > 0 Or n = 0 Then texte &= unites(r)
            Return texte
        End If
        Dim d As Integer = r \ 10
        Dim u As Integer = r Mod 10
        ' The seventies and nineties reuse the sixty and eighty words plus 10 to 19. 75 gives
        ' "soixante-quinze" and 95 gives "quatre-vingt-quinze".
        If d = 7 Or d = 9 Then u += 10
        texte &= dizaines(d)
        ' A plain eighty takes "s" ("quatre-vingts"). "et" joins one or eleven only below eighty,
        ' so 21 gives "vingt et un" and 71 "soixante et onze", while 81 gives "quatre-vingt-un".
        If u = 0 Then
            If d = 8 Then texte &= "s"
        ElseIf (u = 1 Or u = 11) And d < 8 Then
            texte &= " et " & unites(u)
        Else
            texte &= "-" & unites(u)
        End If
        Return texte
    End Function

#End Region

#Region "Menus"

    Private Sub InitMenuCopyUSB()
        ' The USB copy menu is visible only while the sheet is not marked as savable.
        MenuFeuilleCopieUSB.Visible = Not FeuilleEdite.OkSauvegarde
    End Sub

    ''' <summary>
    ''' Ouvre la feuille de table beach, en créant son fichier depuis la feuille s'il n'existe pas.
    ''' </summary>
    Private Sub OuvreFeuilleTable()
        ' With no table file on disk and no readable USB copy, the current sheet is written to
        ' both locations. They use the file name MajDataTable and Load look for. The table form is
        ' then opened for this match code.
        Dim coderenc As String = FeuilleEdite.conclusion.coderenc
        Try
            If Not System.IO.File.Exists(CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme") AndAlso
               Lit_FichUSB(CONST_NOMREPFEUILLES & "/Tables/" & coderenc & ".tfdme") = "" Then
                Dim XMLF As New XMLFeuille
                XMLF.feuille = FeuilleEdite
                XMLF.SauveFeuille(coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/")
                XMLF.EcritFichUSB(coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", False)
            End If
            Dim FormTable As New Form_FeuilleTableBeach(coderenc)
            ' A table form that comes back disposed, or named other than the match code, is not
            ' shown. Instead, every open form named after the code is brought to the front.
            If FormTable.IsDisposed OrElse FormTable.Name <> coderenc Then
                For Each Form As Form In My.Application.OpenForms
                    If Form.Name = coderenc Then Form.BringToFront()
                Next
                Exit Sub
            End If
            ' The table form receives this form through REFEUILLES and opens non-modally.
            ' TableOpen and the import button are set so the table's data can then be pulled in
            ' through MajDataTable.
            FormTable.REFEUILLES = Me
            FormTable.Show()
            TableOpen = True
            Button_ImportTable.Visible = True
        Catch ex As Exception
            traiterreur(False, "Erreur ouverture feuille de table " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

#End Region

End Class
