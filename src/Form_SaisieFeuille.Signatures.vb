' Runs the signature and comment area of the match sheet form. Each signature button first runs
' the sheet checks, then opens the shared signature dialog on one of FeuilleEdite's signature
' records. Init_Button_Sig then repaints that role's button and label, and Maj_Verrou_feuille
' works out the lock again. Any active signature freezes the data-entry tables unless
' Force_deverrouillage is set, and an active referee signature also disables the other signature
' buttons. The check-box and text handlers copy remarks, reports and period scores straight into
' FeuilleEdite as they are typed.
Partial Public Class Form_SaisieFeuille
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Works out two locks from the signature records: a referee lock that gates most signature
    ''' buttons, and a sheet lock that gates the data-entry areas. It also refreshes the save menu.
    ''' </summary>
    Private Sub Maj_Verrou_feuille()

        Dim oldverrou As Boolean
        Dim deverrou As Boolean
        ' deverrou is False as soon as either referee has signed, so the nine buttons below are
        ' disabled then. A button with no licence attached is disabled in every case. Neither
        ' referee button nor the accompagnateur buttons are set here.
        deverrou = Not (FeuilleEdite.sign_arb1.ACTIVE Or FeuilleEdite.sign_arb2.ACTIVE)

        Button_Sig_Chr.Enabled = deverrou And (Not IsNothing(FeuilleEdite.sign_chronometreur.lic))
        Button_Sig_Del.Enabled = deverrou And (Not IsNothing(FeuilleEdite.sign_delegue.lic))
        Button_Sig_Rec.Enabled = deverrou And (Not IsNothing(FeuilleEdite.sign_rec.lic))
        Button_Sig_Vis.Enabled = deverrou And (Not IsNothing(FeuilleEdite.sign_vis.lic))
        Button_Sig_Sec.Enabled = deverrou And (Not IsNothing(FeuilleEdite.sign_secretaire.lic))
        Button_Sig_Suiv.Enabled = deverrou And (Not IsNothing(FeuilleEdite.sign_suiv.lic))
        Button_Sig_Tut.Enabled = deverrou And (Not IsNothing(FeuilleEdite.sign_tut.lic))
        Button_Sig_DelOff.Enabled = deverrou And (Not IsNothing(FeuilleEdite.sign_delegue_off.lic))
        Button_Sig_RespSalle.Enabled = deverrou And (Not IsNothing(FeuilleEdite.sign_respsalle.lic))


        ' The previous value is kept so the data-entry areas are only re-enabled or disabled when
        ' the lock result changes.
        oldverrou = Verrou_Feuille
        Verrou_Feuille = FeuilleEdite.sign_rec.ACTIVE Or FeuilleEdite.sign_vis.ACTIVE Or
                FeuilleEdite.sign_arb1.ACTIVE Or FeuilleEdite.sign_arb2.ACTIVE Or
                FeuilleEdite.sign_delegue.ACTIVE Or
                FeuilleEdite.sign_suiv.ACTIVE Or
                FeuilleEdite.sign_secretaire.ACTIVE Or FeuilleEdite.sign_tut.ACTIVE Or
                FeuilleEdite.sign_chronometreur.ACTIVE Or FeuilleEdite.sign_accompagnateur.ACTIVE Or
                FeuilleEdite.sign_accompagnateur_ea.ACTIVE Or
                FeuilleEdite.sign_delegue_off.ACTIVE Or
                FeuilleEdite.sign_respsalle.ACTIVE
        ' For example, say the sheet was unlocked and the home side signs: Verrou_Feuille becomes
        ' True, the left side is True and differs from False, and the tables are frozen. With
        ' Force_deverrouillage set, the left side stays False. The areas are then re-enabled
        ' whenever the raw lock is True, and left alone otherwise.
        If (Verrou_Feuille And Not Force_deverrouillage) <> oldverrou Then
            Dim saisieActive As Boolean
            saisieActive = (Not Verrou_Feuille) Or Force_deverrouillage

            ' saisieActive is True when the sheet is unlocked or forced open. These are the
            ' data-entry areas frozen by any signature.
            Table_Observ.Enabled = saisieActive
            TableOff.Enabled = saisieActive
            TableVis.Enabled = saisieActive
            TableRec.Enabled = saisieActive
            TableResult.Enabled = saisieActive

            TableGroupPer1.Enabled = saisieActive
            TableGroupPer2.Enabled = saisieActive
            TableGroupPer3.Enabled = saisieActive

            TableGroupScore2.Enabled = saisieActive
            TableGroupScore3.Enabled = saisieActive
            TableGroupScore4.Enabled = saisieActive
            TableGroupScore5.Enabled = saisieActive
            TableScoreLettre.Enabled = saisieActive

            Check_Rapport_Arb.Enabled = saisieActive
            ' Each text box is only enabled if its check box is ticked too, matching what the
            ' CheckedChanged handlers below do.
            Text_Rapport_Arb.Enabled = saisieActive And Check_Rapport_Arb.Checked
            CheckBox_CommResultat.Enabled = saisieActive
            Text_CommResultat.Enabled = saisieActive And CheckBox_CommResultat.Checked

            GroupBox_TypeArbitre.Enabled = saisieActive
        End If

        ' OkSauvegarde is raised by Init_Button_Sig when a signature changes state, so the save
        ' menu shows up once there is something new to save.
        MenuFeuilleSauve.Visible = FeuilleEdite.OkSauvegarde
        InitMenuCopyUSB()
    End Sub


    ''' <summary>
    ''' Syncs one role's controls with its signature record. nom is the shared suffix of a "Button_"
    ''' and a "Label_" control found directly in TabPageRes. label is the button caption to use when
    ''' no licence is attached.
    ''' </summary>
    Private Sub Init_Button_Sig(ByVal nom As String,
                                ByVal sign As selrivan.signature,
                                Optional ByVal label As String = "")

        ' Any failure in here, such as Controls.Find returning nothing so that (0) throws, is
        ' swallowed by the empty Catch, and the rest of the refresh is skipped with no message.
        Try
            With sign
                ' With no licence there is nobody who can have signed, so the record is forced
                ' inactive and its button is disabled.
                If IsNothing(.lic) Then
                    .ACTIVE = False
                    TabPageRes.Controls.Find("Button_" + nom, False)(0).Enabled = False
                Else
                    TabPageRes.Controls.Find("Button_" + nom, False)(0).Enabled = True
                End If

                ' On the first call for a record, memoActive takes the current state as its
                ' baseline. Loading a sheet that is already signed therefore does not count as a
                ' change below.
                If .sign_init = False Then
                    .memoActive = .ACTIVE
                    .sign_init = True
                End If

                ' A signed role shows the signer's name, surname in upper case and first name in
                ' lower case, on a label in the lock colour. An unsigned role gets an empty label
                ' in the entry colour. Both cases show the name on the button once a licence is
                ' attached.
                If .ACTIVE Then
                    TabPageRes.Controls.Find("Label_" + nom, False)(0).BackColor = Color_verrou
                    TabPageRes.Controls.Find("Label_" + nom, False)(0).Text = .lic.nom.ToUpper + " " + .lic.prenom.ToLower
                    If IsNothing(.lic) Then
                        TabPageRes.Controls.Find("Button_" + nom, False)(0).Text = label
                    Else
                        TabPageRes.Controls.Find("Button_" + nom, False)(0).Text = .lic.nom.ToUpper + " " + .lic.prenom.ToLower
                    End If
                Else
                    TabPageRes.Controls.Find("Label_" + nom, False)(0).BackColor = Color_saisie
                    TabPageRes.Controls.Find("Label_" + nom, False)(0).Text = ""
                    If IsNothing(.lic) Then
                        TabPageRes.Controls.Find("Button_" + nom, False)(0).Text = label
                    Else
                        TabPageRes.Controls.Find("Button_" + nom, False)(0).Text = .lic.nom.ToUpper + " " + .lic.prenom.ToLower
                    End If
                End If

                ' A change in signed state flags the sheet for saving. A referee signature that
                ' has just become active also locks the sheet and saves it at once, and a failed
                ' save is reported rather than swallowed.
                If .memoActive <> .ACTIVE Then
                    .memoActive = .ACTIVE
                    FeuilleEdite.OkSauvegarde = True
                    ' This compares without regard to case, so "Sig_Arb1" and "Sig_Arb2" both
                    ' match. Every nom passed in this class has at least seven characters.
                    If nom.ToUpper.Substring(0, 7) = "SIG_ARB" And (.ACTIVE = True) Then
                        Try
                            Maj_Verrou_feuille()
                            SauvegardeFDME(False)
                        Catch exSauve As Exception
                            traiterreur(False, "Erreur sauvegarde " + exSauve.Message, True)
                        End Try
                    End If
                End If

            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each signature button follows the same sequence: alerts, automatic check, signature dialog,
    ''' button refresh, lock refresh. Only the record, the licence filter and the caption change
    ''' from one button to the next.
    ''' </summary>
    Private Sub Button_Sig_Rec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Rec.Click
        Try
            ' Alerte_Presence_INV always runs first, so its dialogs appear even on a locked sheet.
            ' Signing is only cancelled when the user asks to correct and the sheet is not yet
            ' locked by another signature.
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            ' Form_Signature is the default instance shared by every handler, so both properties
            ' are set again before each ShowDialog.
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_rec
            ' For team signatures the filter is the club's STR_NUM from the conclusion, not a
            ' personal licence number.
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.conclusion.EqRec.struct.STR_NUM
            My.Forms.Form_Signature.ShowDialog()
            ' This runs after the modal dialog returns, so the button reflects whatever the dialog
            ' left in sign_rec. Maj_Verrou_feuille then applies the new lock.
            Init_Button_Sig("Sig_Rec", FeuilleEdite.sign_rec, Nom_Rec)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature " + ex.Message, True)
        End Try

    End Sub

    Private Sub Button_Sig_Vis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Vis.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_vis
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.conclusion.EqVis.struct.STR_NUM
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Vis", FeuilleEdite.sign_vis, Nom_Vis)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature visiteur " + ex.Message, True)
        End Try
    End Sub

    Private Sub Button_Sig_Arb1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Arb1.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            ' The referee buttons follow the same sequence. A new referee signature also triggers
            ' the immediate save inside Init_Button_Sig.
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_arb1
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.arbitre1.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Arb1", FeuilleEdite.sign_arb1, Nom_Arb1)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature arbitre 1 " + ex.Message, True)
        End Try
    End Sub

    Private Sub Button_Sig_Arb2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Arb2.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_arb2
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.arbitre2.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Arb2", FeuilleEdite.sign_arb2, Nom_Arb2)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature arbitre 2 " + ex.Message, True)
        End Try
    End Sub
    Private Sub Button_Sig_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Del.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_delegue
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.delegue.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Del", FeuilleEdite.sign_delegue, Nom_Delegue)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature délégué " + ex.Message, True)
        End Try
    End Sub
    Private Sub Button_Sig_Chr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Chr.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_chronometreur
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.chronometreur.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Chr", FeuilleEdite.sign_chronometreur, "Chronométreur")
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature chronométreur " + ex.Message, True)
        End Try
    End Sub
    Private Sub Button_Sig_Sec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Sec.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_secretaire
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.secretaire.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Sec", FeuilleEdite.sign_secretaire, "Secrétaire")

            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature secrétaire " + ex.Message, True)
        End Try
    End Sub
    Private Sub Button_Sig_Tut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Tut.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_tut
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.tuteur.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Tut", FeuilleEdite.sign_tut, "Tuteur Table")
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature Tuteur de Table " + ex.Message, True)
        End Try
    End Sub
    Private Sub Button_Sig_Suiv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_Suiv.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_suiv
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.suiveur.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Suiv", FeuilleEdite.sign_suiv, Nom_Obs)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature Observateur Arbitre " + ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' The two accompagnateur handlers carry no Handles clause, and Maj_Verrou_feuille never
    ''' enables or disables their buttons. Their signatures still count toward the sheet lock.
    ''' </summary>
    Private Sub Button_Sig_Accomp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_accompagnateur
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.accompagnateur.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_Accomp", FeuilleEdite.sign_accompagnateur, Nom_Accomp)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature " + Nom_Accomp + ex.Message, True)
        End Try
    End Sub

    Private Sub Button_Sig_Accompea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_accompagnateur_ea
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.accompagnateur_ea.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_AccompEA", FeuilleEdite.sign_accompagnateur_ea, Nom_Accomp_EA)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature " + Nom_Accomp_EA + ex.Message, True)
        End Try
    End Sub

    Private Sub Button_Sig_RespSalle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_RespSalle.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then Exit Sub
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_respsalle
            ' The room-manager signature is filtered on the licence of FeuilleEdite.police.
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.police.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_RespSalle", FeuilleEdite.sign_respsalle, Nom_RespSalle)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature " + Nom_RespSalle + ex.Message, True)
        End Try
    End Sub
    Private Sub Button_Sig_DelOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sig_DelOff.Click
        Try
            If Alerte_Presence_INV() AndAlso Not Verrou_Feuille Then
                Exit Sub
            End If
            VerifAuto()
            My.Forms.Form_Signature.signature = FeuilleEdite.sign_delegue_off
            My.Forms.Form_Signature.filtreLicNum = FeuilleEdite.delegue_off.NumLicence
            My.Forms.Form_Signature.ShowDialog()
            Init_Button_Sig("Sig_DelOff", FeuilleEdite.sign_delegue_off, Nom_DelOff)
            Maj_Verrou_feuille()
        Catch ex As Exception
            traiterreur(False, "Erreur signature " + Nom_DelOff + ex.Message, True)
        End Try
    End Sub


    ''' <summary>
    ''' Unticking throws away the remark: the stored text and the box are both cleared, and clearing
    ''' the box fires Text_Obs_Rec_TextChanged, which stores "" again.
    ''' </summary>
    Private Sub Check_Obs_Rec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check_Obs_Rec.CheckedChanged
        Text_Obs_Rec.Enabled = Check_Obs_Rec.Checked
        If Check_Obs_Rec.Checked = True Then
            Text_Obs_Rec.BackColor = Color_saisie
        Else
            Text_Obs_Rec.BackColor = Color_verrou
            FeuilleEdite.reclam_rec = ""
            Text_Obs_Rec.Text = ""
        End If
        ' reclamation stays True while either team's remark box is ticked. For example, unticking
        ' the home box while the visitor box is still ticked leaves it True.
        FeuilleEdite.reclamation = Check_Obs_Rec.Checked Or Check_Obs_Vis.Checked

    End Sub

    Private Sub Text_Obs_Rec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text_Obs_Rec.TextChanged
        FeuilleEdite.reclam_rec = Text_Obs_Rec.Text
    End Sub

    Private Sub Check_Obs_vis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check_Obs_Vis.CheckedChanged
        Text_Obs_Vis.Enabled = Check_Obs_Vis.Checked
        If Check_Obs_Vis.Checked = True Then
            Text_Obs_Vis.BackColor = Color_saisie
        Else
            Text_Obs_Vis.BackColor = Color_verrou
            FeuilleEdite.reclam_vis = ""
            Text_Obs_Vis.Text = ""
        End If
        FeuilleEdite.reclamation = Check_Obs_Rec.Checked Or Check_Obs_Vis.Checked
    End Sub

    Private Sub Text_Obs_vis_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text_Obs_Vis.TextChanged
        FeuilleEdite.reclam_vis = Text_Obs_Vis.Text
    End Sub

    ''' <summary>
    ''' Same pattern for the referee report. Here the stored flag rapport_arb follows this one box
    ''' alone.
    ''' </summary>
    Private Sub Check_Rapport_Arb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check_Rapport_Arb.CheckedChanged
        Text_Rapport_Arb.Enabled = Check_Rapport_Arb.Checked
        If Check_Rapport_Arb.Checked = True Then
            Text_Rapport_Arb.BackColor = Color_saisie
        Else
            Text_Rapport_Arb.BackColor = Color_verrou
            FeuilleEdite.comm_rapport = ""
            Text_Rapport_Arb.Text = ""
        End If
        FeuilleEdite.rapport_arb = Check_Rapport_Arb.Checked
    End Sub

    ''' <summary>
    ''' Unlike the other boxes, this one sets no flag in FeuilleEdite: only Comm_Result is cleared.
    ''' </summary>
    Private Sub CheckBox_CommResultat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_CommResultat.CheckedChanged
        Text_CommResultat.Enabled = CheckBox_CommResultat.Checked
        If CheckBox_CommResultat.Checked = True Then
            Text_CommResultat.BackColor = Color_saisie
        Else
            Text_CommResultat.BackColor = Color_verrou
            FeuilleEdite.Comm_Result = ""
            Text_CommResultat.Text = ""
        End If

    End Sub

    Private Sub Text_Rapport_Arb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text_Rapport_Arb.TextChanged
        FeuilleEdite.comm_rapport = Text_Rapport_Arb.Text
    End Sub

    Private Sub Text_CommResultat_TextChanged(sender As System.Object, e As System.EventArgs) Handles Text_CommResultat.TextChanged
        FeuilleEdite.Comm_Result = Text_CommResultat.Text
    End Sub


    ''' <summary>
    ''' Runs the full sheet check on demand and waits until the user has closed the anomaly window.
    ''' </summary>
    Private Sub Button_Verif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Verif.Click
        Dim Cf As ControleFeuille
        Cf = New ControleFeuille(FeuilleEdite)
        ' The button stays disabled while the loop below pumps messages, so a second click cannot
        ' start another check.
        Button_Verif.Enabled = False

        Cf.DetecteAnomalieGenerale()
        If Cf.Anomalie_detectee Then
            Cf.VisuAnomalie(False)
            If Not IsNothing(Cf.FormAnomalie) AndAlso Not IsNothing(Cf.FormAnomalie) Then
                ' The anomaly window is not modal, so this loop blocks the handler until it is
                ' hidden. DoEvents keeps the rest of the UI responsive meanwhile, and the window
                ' is raised again on every pass.
                While Cf.FormAnomalie.Visible
                    Application.DoEvents()
                    Cf.FormAnomalie.BringToFront()
                    Threading.Thread.Sleep(10) ' a pause in each pass lets the window manager keep up with the raises
                End While
            End If
        Else
            MsgBox("Pas d'anomalie détectée , toutefois le respect du règlement reste de votre responsabilité")
        End If


        Button_Verif.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the invalid-licence alert and then the score alert, each only if needed. It returns
    ''' True if either dialog reports Corrige, which the signature handlers read as a request to
    ''' stop and correct. With no anomaly, no dialog shows and it returns False.
    ''' </summary>
    Private Function Alerte_Presence_INV()
        Dim Cf As ControleFeuille

        Cursor.Current = Cursors.WaitCursor
        My.Application.DoEvents()


        Cf = New ControleFeuille(FeuilleEdite)
        Button_Verif.Enabled = False
        Dim Val As Integer
        Dim valScore As String
        Dim retourINV As Boolean
        Dim retourScore As Boolean

        retourINV = True
        retourScore = True

        ' DetecteINV returns a bit set, with 0 meaning nothing found. DetecteAnomalieScore returns
        ' a description, with "" meaning nothing found.
        Val = Cf.DetecteINV()
        valScore = Cf.DetecteAnomalieScore()

        If Val > 0 Then
            Dim Fa As Form_Alerte
            Dim txt_alert As String = ""
            Dim smem As Byte()

            ' The alert text from the resources is written as UTF-8 bytes to a temp file so that
            ' Message_alert can read it through its file-loading methods.
            Dim temp As String = CONST_TEMPDIR + "alert.rtf"

            Dim utf8 As New System.Text.UTF8Encoding()

            Fa = New Form_Alerte
            Fa.Message_alert.ResetText()

            ' Val is a bit set: 1 for the officials, 2 for the home club's licences, 4 for the
            ' visitor's. Each set bit rewrites the same temp file and adds it to the box, so Val = 6
            ' shows both clubs' alerts.
            If (Val And 1) = 1 Then
                Dim file As IO.FileStream
                file = IO.File.Create(temp)
                ' The officials' alert replaces the box content through LoadFile, while the club
                ' alerts below are added through AjouteRtf. With Val = 2 alone, only the home
                ' club's alert shows, in the box emptied by ResetText.
                txt_alert = My.Resources.Alert_Off_INV

                smem = utf8.GetBytes(txt_alert)
                file.Write(smem, 0, smem.Length)
                file.Close()
                Fa.Message_alert.LoadFile(temp)
            End If
            If (Val And 2) = 2 Then
                Dim file As IO.FileStream
                file = IO.File.Create(temp)
                txt_alert = My.Resources.Alert_lic_INV
                txt_alert = txt_alert.Replace("_labelclub", "Club Recevant")
                ' The placeholders are filled per club: _labelclub becomes the side's label and
                ' _CLUBNOM the team name from the conclusion.
                txt_alert = txt_alert.Replace("_CLUBNOM", FeuilleEdite.conclusion.EqRec.nom)

                smem = utf8.GetBytes(txt_alert)
                file.Write(smem, 0, smem.Length)
                file.Close()
                AjouteRtf(Fa.Message_alert, temp)
            End If
            If (Val And 4) = 4 Then
                Dim file As IO.FileStream
                file = IO.File.Create(temp)
                txt_alert = My.Resources.Alert_lic_INV
                txt_alert = txt_alert.Replace("_labelclub", "Club Visiteur")
                txt_alert = txt_alert.Replace("_CLUBNOM", FeuilleEdite.conclusion.EqVis.nom)

                smem = utf8.GetBytes(txt_alert)
                file.Write(smem, 0, smem.Length)
                file.Close()
                AjouteRtf(Fa.Message_alert, temp)
            End If
            ' The box is disabled so the user can read the alert but not edit it.
            Fa.Message_alert.Enabled = False
            Fa.ShowDialog()
            ' Corrige is read before Dispose, once ShowDialog has returned.
            retourINV = Fa.Corrige
            Fa.Dispose()
        Else
            ' With no licence alert, this part cannot ask for a correction.
            retourINV = False
        End If

        ' Affichage message alerte score
        If valScore <> "" Then
            Dim Fa As Form_Alerte
            Dim txt_alert As String = ""
            Dim smem As Byte()

            Dim temp As String = CONST_TEMPDIR + "alert.rtf"

            Dim utf8 As New System.Text.UTF8Encoding()

            Fa = New Form_Alerte
            Fa.Message_alert.ResetText()

            ' The score alert reuses the same temp file. _TXT_ANOMALIE is replaced by the text
            ' returned from DetecteAnomalieScore.
            Dim file As IO.FileStream
            file = IO.File.Create(temp)
            txt_alert = My.Resources.Alert_SCORE
            txt_alert = txt_alert.Replace("_TXT_ANOMALIE", valScore)

            smem = utf8.GetBytes(txt_alert)
            file.Write(smem, 0, smem.Length)
            file.Close()
            Fa.Message_alert.LoadFile(temp)

            Fa.Message_alert.Enabled = False
            Fa.ShowDialog()
            retourScore = Fa.Corrige
            Fa.Dispose()
        Else
            ' With no score anomaly, this part cannot ask for a correction.
            retourScore = False
        End If


        Button_Verif.Enabled = True

        ' Or, not OrElse, but both values are already computed. For example, choosing to correct
        ' only in the score dialog still returns True.
        Return retourINV Or retourScore

    End Function

    ''' <summary>
    ''' Same check as the Verif button, but VisuAnomalie(True) is used and nothing waits for the
    ''' anomaly window. It re-enables Button_Verif and restores the cursor, which
    ''' Alerte_Presence_INV leaves as it was.
    ''' </summary>
    Private Sub VerifAuto()
        Dim Cf As ControleFeuille

        Cursor.Current = Cursors.WaitCursor
        My.Application.DoEvents()

        Cf = New ControleFeuille(FeuilleEdite)
        Button_Verif.Enabled = False

        Cf.DetecteAnomalieGenerale()
        If Cf.Anomalie_detectee Then
            ' True is passed here, while the Verif button passes False.
            Cf.VisuAnomalie(True)

        End If


        Button_Verif.Enabled = True
        Cursor.Current = Cursors.Default
        My.Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Keeps this box numeric. Non-numeric text such as "1a" is wiped and 0 is stored. Wiping it
    ''' fires this handler again with "", which stores 0 again and stops there because the text no
    ''' longer changes.
    ''' </summary>
    Private Sub Text_RMA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text_RMA.TextChanged
        If Not IsNumeric(Text_RMA.Text) Then
            Me.Text_RMA.Text = ""
            FeuilleEdite.sc_per_rec(0) = 0
        Else
            ' Numeric text is assigned to the score array by implicit conversion, so "12" stores
            ' 12 in slot 0 of the home team's period scores.
            FeuilleEdite.sc_per_rec(0) = Me.Text_RMA.Text
        End If
    End Sub

    ''' <summary>
    ''' Same rule for slot 0 of the visitor's scores. The A boxes feed sc_per_rec and the B boxes
    ''' feed sc_per_vis.
    ''' </summary>
    Private Sub Text_RMB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text_RMB.TextChanged
        If Not IsNumeric(Text_RMB.Text) Then
            Me.Text_RMB.Text = ""
            FeuilleEdite.sc_per_vis(0) = 0
        Else
            FeuilleEdite.sc_per_vis(0) = Me.Text_RMB.Text
        End If
    End Sub

    ''' <summary>
    ''' Slot 1 of the home scores. The P2 boxes use index 1 and the P3 boxes index 2.
    ''' </summary>
    Private Sub Text_RP2A_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text_RP2A.TextChanged
        If Not IsNumeric(Text_RP2A.Text) Then
            Me.Text_RP2A.Text = ""
            FeuilleEdite.sc_per_rec(1) = 0
        Else
            FeuilleEdite.sc_per_rec(1) = Me.Text_RP2A.Text
        End If
    End Sub
    ''' <summary>
    ''' Slot 1 of the visitor scores, with the same clear-and-zero rule for text that is not
    ''' numeric.
    ''' </summary>
    Private Sub Text_RP2B_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text_RP2B.TextChanged
        If Not IsNumeric(Text_RP2B.Text) Then
            Me.Text_RP2B.Text = ""
            FeuilleEdite.sc_per_vis(1) = 0
        Else
            FeuilleEdite.sc_per_vis(1) = Me.Text_RP2B.Text
        End If
    End Sub
    ''' <summary>
    ''' Slot 2 of the home scores.
    ''' </summary>
    Private Sub Text_RP3A_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text_RP3A.TextChanged
        If Not IsNumeric(Text_RP3A.Text) Then
            Me.Text_RP3A.Text = ""
            FeuilleEdite.sc_per_rec(2) = 0
        Else
            FeuilleEdite.sc_per_rec(2) = Me.Text_RP3A.Text
        End If
    End Sub
    ''' <summary>
    ''' Slot 2 of the visitor scores. Each box writes only its own slot, so a total, if there is
    ''' one, is worked out elsewhere.
    ''' </summary>
    Private Sub Text_RP3B_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text_RP3B.TextChanged
        If Not IsNumeric(Text_RP3B.Text) Then
            Me.Text_RP3B.Text = ""
            FeuilleEdite.sc_per_vis(2) = 0
        Else
            FeuilleEdite.sc_per_vis(2) = Me.Text_RP3B.Text
        End If
    End Sub


End Class
