' Imports the encrypted table sheet for the match being edited and merges it into the sheet on
' screen, then redraws the score display. MajDataTable reads the file named after the match code
' from the sheets folder and falls back to the USB copy, decrypts it and decodes it into a sheet.
' If the edited sheet is empty, the imported sheet replaces it and the signature buttons and tabs
' are set up from it. The import is transferred only when Controle_ImportFeuilleTable accepts it.
' The form then checks scores against player goals and rebuilds the score table through Init_Score
' and Maj_Score_Aff.
Imports System.ComponentModel

Partial Public Class Form_SaisieBeach
    Inherits System.Windows.Forms.Form


#Region "fonctions importation Feuille Table"

    ''' <summary>
    ''' Entry point of the import, called from Button_ImportTable_Click once the lock check has
    ''' passed; every outcome, including an exception, ends with VerrouilleMaj cleared.
    ''' </summary>
    Private Sub MajDataTable()
        Dim DataXml As XMLFeuille = New XMLFeuille
        Dim strData As String = ""
        Dim C As String = ""
        Dim KeyCrypt As Cryptage.Clef = New Cryptage.Clef
        Dim clefnom As String
        Dim actionok As Boolean = False
        Try

            ' VerrouilleMaj stays set for the whole import and is cleared both at the normal end
            ' and in the Catch, so a failure cannot leave it set.
            VerrouilleMaj = True

            ' The match code names the table file, for example code X gives Tables/X.tfdme.
            clefnom = FeuilleEdite.conclusion.coderenc

            fonctionsfeuille.Log_Action("Demande Importation Feuille de Table " & clefnom)

            If System.IO.File.Exists(fonctionsfeuille.CONST_REPFEUILLES & "Tables/" & FeuilleEdite.conclusion.coderenc & ".tfdme") Then
                C = System.IO.File.ReadAllText(fonctionsfeuille.CONST_REPFEUILLES & "Tables/" & FeuilleEdite.conclusion.coderenc & ".tfdme")
                ' The file holds encrypted text, so it must be decrypted before the XML parse.
                strData = KeyCrypt.DecrypteKey(C)
                DataXml.DataXMLue = New Xml.XmlDocument
                Try
                    DataXml.DataXMLue.LoadXml(strData)
                Catch ex As Exception
                    ' A parse failure leaves DataXMLue at Nothing, which sends control to the USB
                    ' fallback below.
                    DataXml.DataXMLue = Nothing
                End Try
            Else
                fonctionsfeuille.Log_Action("acces impossible au fichier " & clefnom & ".tfdme")
            End If


            ' Reached when the local file is missing or did not parse; the USB copy uses the same
            ' relative name under CONST_NOMREPFEUILLES.
            If IsNothing(DataXml.DataXMLue) Then
                C = fonctionsfeuille.Lit_FichUSB(fonctionsfeuille.CONST_NOMREPFEUILLES & "/Tables/" & FeuilleEdite.conclusion.coderenc & ".tfdme")
                ' An empty read from the USB copy counts as no data and leaves the document at
                ' Nothing.
                If C <> "" Then
                    strData = KeyCrypt.DecrypteKey(C)
                    DataXml.DataXMLue = New Xml.XmlDocument
                    Try
                        DataXml.DataXMLue.LoadXml(strData)
                    Catch ex As Exception
                        DataXml.DataXMLue = Nothing
                    End Try
                Else
                    DataXml.DataXMLue = Nothing
                End If
            End If

            ' DecodeXML is given the decrypted text, not the parsed document, and runs in every
            ' case, whether or not either source loaded.
            DataXml.DecodeXML(strData, True)

            ' Only an empty sheet is rebuilt from the table sheet; a sheet already holding data
            ' keeps its own content and is only merged below.
            If FeuilleEdite.EstVide() Then
                'Initialisation de la feuille à partir de la feuille table
                FeuilleEdite = DataXml.feuille
                ' Each signature button gets its role key, the stored signature and a display
                ' name; the secretary, timekeeper and table tutor use fixed labels.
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

                ' The lock state is refreshed before the officials, home and visitor tabs are
                ' initialised from the new sheet.
                Maj_Verrou_feuille()

                Init_Off(FeuilleEdite)
                Init_Rec(FeuilleEdite)
                Init_Vis(FeuilleEdite)
                FeuilleEdite.SetOffResponsable()

            End If

            ' When the control check refuses the import, actionok stays False, so the whole screen
            ' refresh is skipped, but the tab switch further down still runs.
            If Controle_ImportFeuilleTable(FeuilleEdite, DataXml.feuille) Then
                Transfere_FeuilleTable(FeuilleEdite, DataXml.feuille)
                fonctionsfeuille.Log_Action("Transfert Feuille de Table " & DataXml.feuille.conclusion.coderenc)
                actionok = True
            End If

            If actionok Then
                TableLayoutPanelPrinc.ResumeLayout()
                Init_Text_Blessures()
                Me.Cursor = Cursors.Default
                VisuJouTS()
                MenuStripFeuille.Focus()
                InitMemoCoul()

                ' Only the tab currently shown is re-initialised from the merged sheet; tab 3 just
                ' recomputes the responsible official.
                Select Case TabControlOnglet.SelectedIndex
                    Case 0
                        Me.KeyPreview = True ' traitement des événements clavier
                        Init_Off(FeuilleEdite)
                    Case 1
                        Me.KeyPreview = True ' traitement des événements clavier
                        Init_Rec(FeuilleEdite)
                    Case 2
                        Me.KeyPreview = True ' traitement des événements clavier
                        Init_Vis(FeuilleEdite)
                    Case 3
                        FeuilleEdite.SetOffResponsable()
                        Me.KeyPreview = True ' traitement des événements clavier
                End Select

                ' Automatic score update is on when the sheet is unlocked or unlocking has been
                ' forced.
                Maj_Score_Auto = ((Not Verrou_Feuille) Or Force_deverrouillage)


                FeuilleEdite.OkSauvegarde = True

                TabControlOnglet.SelectedTab.ResumeLayout()
                ' The import button is hidden after a successful transfer.
                Button_ImportTable.Visible = False

                'Controle de la cohérence score et buts individuels
                With FeuilleEdite
                    ' A mismatch between team score and summed player goals only logs and warns;
                    ' the imported data is kept as is.
                    If .joueurs_rec.TotalButs <> .ScoreFinRec Then
                        fonctionsfeuille.Log_Action("Erreur Score Rec Transfert Feuille de Table ")
                        MsgBox("Score Recevant différent de la somme des buts joueurs recevant , rouvrir la feuille de table si erreur importation ", MsgBoxStyle.OkOnly, "Erreur Import Table ")
                    End If
                    If .joueurs_vis.TotalButs <> .ScoreFinVis Then
                        fonctionsfeuille.Log_Action("Erreur Score Vis Transfert Feuille de Table ")
                        MsgBox("Score Visiteur différent de la somme des buts joueurs visiteur , rouvrir la feuille de table si erreur importation ", MsgBoxStyle.OkOnly, "Erreur Import Table ")
                    End If
                End With
                ' The console counts one running score: the sets and sets won come from each set's
                ' goals, as when the sheet is opened.
                Init_Score()
                ' Runs after Init_Score so the period and final scores it displays are the
                ' recomputed ones.
                Maj_Score_Aff()
            End If

            ' Moves off the current team tab: from the home tab (1) to the visitor tab (2), from
            ' any other tab to the home tab.
            If TabControlOnglet.SelectedIndex = 1 Then
                TabControlOnglet.SelectTab(2)
            Else
                TabControlOnglet.SelectTab(1)
            End If

            VerrouilleMaj = False

        Catch ex As Exception
            ' Any error inside the import is reported with its message and stack trace and does
            ' not propagate to the click handler.
            fonctionsfeuille.traiterreur(False, "Erreur importation feuille de table :" & ex.Message & vbCrLf & ex.StackTrace, True)
            VerrouilleMaj = False
        End Try

    End Sub

#End Region

#Region "Gestion_affichage_scores"
    ''' <summary>
    ''' Creates a control of the source's runtime type through Activator, which requires a public
    ''' parameterless constructor, then copies the source's properties onto it through
    ''' TypeDescriptor.
    ''' </summary>
    Function CloneControl(ByVal sourceControl As Control) As Control

        Dim newInstance As Control = Nothing
        Dim elem As Object
        'Now create a new instance of that control type
        Dim controleClone As Control = New Control
        Try
            Dim sourceControlType As Type = sourceControl.[GetType]()
            newInstance = New Control()
            'Activator lets you create an instance of a type
            newInstance = CType(Activator.CreateInstance(sourceControlType), Control)

            'Set the default property values for the new control instance based on the source control instance
            Dim srcProps As PropertyDescriptorCollection = TypeDescriptor.GetProperties(sourceControl)
            Dim targetProps As PropertyDescriptorCollection = TypeDescriptor.GetProperties(newInstance)
            For I As Integer = 0 To srcProps.Count - 1
                ' Properties serialized as Content, such as child collections, are not copied by
                ' value; the other properties are set one by one.
                If srcProps(I).Attributes.Contains(DesignerSerializationVisibilityAttribute.Content) Then
                    'Recurse; this control contains other controls, e.g. Panel1.Controls.Add(Button1)
                    Dim collection As Object = srcProps(I).GetValue(sourceControl)
                    If TypeOf collection Is Integer Then
                        For Each elem In collection
                            controleClone = CloneControl(elem)
                            Dim myList As IList = CType(targetProps(I).GetValue(newInstance), IList)
                            If Not IsDBNull(myList) Then
                                myList.Add(controleClone)
                            End If
                        Next
                    End If
                ElseIf srcProps(I).Name <> "WindowTarget" Then
                    ' WindowTarget copied would send the clone's messages (painting) to the source
                    targetProps(srcProps(I).Name).SetValue(newInstance, srcProps(I).GetValue(sourceControl))
                End If
            Next
            'Now return the control back to the caller
            Return newInstance
        Catch ex As Exception
            ' Any failure, including a type with no parameterless constructor, returns Nothing
            ' instead of throwing, so callers must test the result.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a new TableLayoutPanel that copies TableResult's appearance and row styles, places
    ''' the three period groups and the score group in columns 0 to 3, and fills the score boxes
    ''' from FeuilleEdite. It then makes TableResult refer to the copy.
    ''' </summary>
    Private Sub Maj_Score_Aff()
        Dim largeur As Integer = 63


        Dim TableLayoutCopie As TableLayoutPanel = New TableLayoutPanel
        TableLayoutCopie.SuspendLayout()

        TableLayoutCopie.Anchor = TableResult.Anchor
        TableLayoutCopie.RowCount = TableResult.RowCount
        TableLayoutCopie.BackColor = TableResult.BackColor
        TableLayoutCopie.AutoSize = TableResult.AutoSize
        TableLayoutCopie.Size = TableResult.Size
        TableLayoutCopie.Font = TableResult.Font
        TableLayoutCopie.Location = TableResult.Location
        TableLayoutCopie.Anchor = TableResult.Anchor
        TableLayoutCopie.ForeColor = TableResult.ForeColor
        Dim Index As Integer = 0
        For Each rowStyle As RowStyle In TableResult.RowStyles
            TableLayoutCopie.RowStyles.Add(New RowStyle(rowStyle.SizeType, rowStyle.Height))
        Next


        TableLayoutCopie.Visible = True

        With FeuilleEdite

            LabelPer1.Text = "Periode 1"
            ' ColumnCount is set to 4 while the four groups are placed, then raised to 5, which
            ' the column styles below follow.
            TableLayoutCopie.ColumnCount = 4
            TableLayoutCopie.SetColumn(TableGroupPer1, 0)
            TableLayoutCopie.SetColumn(TableGroupPer2, 1)
            TableLayoutCopie.SetColumn(TableGroupPer3, 2)
            TableLayoutCopie.SetColumn(TableGroupScore, 3)
            TableLayoutCopie.ColumnCount = 5

            largeur = 63
            ' Fixes tab order to run home then visitor for each period, then the final scores.
            Text_RP1A.TabIndex = 1
            Text_RP1B.TabIndex = 2
            Text_RP2A.TabIndex = 3
            Text_RP2B.TabIndex = 4
            Text_RP3A.TabIndex = 5
            Text_RP3B.TabIndex = 6
            Text_RA.TabIndex = 7
            Text_RB.TabIndex = 8


            ' A header spans two score boxes plus one pixel: 63 * 2 + 1 = 127.
            LabelPer1.Width = ((largeur * 2) + 1)
            TextLabA1.Width = (largeur)
            TextLabB1.Width = (largeur)
            Text_RP1A.Width = (largeur)
            Text_RP1B.Width = (largeur)

            LabelScore1.Width = ((largeur * 2) + 1)
            TextLabA4.Width = (largeur)
            TextLabB4.Width = (largeur)
            Text_RA.Width = (largeur)
            Text_RB.Width = (largeur)

            ' ColumnStyles is padded up to ColumnCount so every column gets a style.
            While TableLayoutCopie.ColumnStyles.Count < TableLayoutCopie.ColumnCount
                TableLayoutCopie.ColumnStyles.Add(New ColumnStyle())
            End While
            For Each columnStyle As ColumnStyle In TableLayoutCopie.ColumnStyles
                columnStyle.SizeType = SizeType.Percent
                ' Integer division gives each column an equal percent share, for example 100 \ 5 =
                ' 20.
                columnStyle.Width = 100 \ TableLayoutCopie.ColumnCount
            Next



            Me.Refresh()

            ' A zero score shows as an empty box rather than "0"; period 1 is read without a count
            ' check.
            If .sc_per_rec(0) > 0 Then Text_RP1A.Text = .sc_per_rec(0) Else Text_RP1A.Text = ""
            If .sc_per_vis(0) > 0 Then Text_RP1B.Text = .sc_per_vis(0) Else Text_RP1B.Text = ""

            ' Periods 2 and 3 are filled only when sc_per_vis has that many entries, and
            ' sc_per_rec is read at the same index; with two entries, the period 3 boxes keep
            ' their previous text.
            If .sc_per_vis.Count > 1 Then
                If .sc_per_rec(1) > 0 Then Text_RP2A.Text = .sc_per_rec(1) Else Text_RP2A.Text = ""
                If .sc_per_vis(1) > 0 Then Text_RP2B.Text = .sc_per_vis(1) Else Text_RP2B.Text = ""
            End If

            If .sc_per_vis.Count > 2 Then
                If .sc_per_rec(2) > 0 Then Text_RP3A.Text = .sc_per_rec(2) Else Text_RP3A.Text = ""
                If .sc_per_vis(2) > 0 Then Text_RP3B.Text = .sc_per_vis(2) Else Text_RP3B.Text = ""
            End If

            ' The final home score also goes to Label_P1_Rec, shown outside the table.
            If .sc_Fi_rec > 0 Then
                Text_RA.Text = .sc_Fi_rec
                Label_P1_Rec.Text = .sc_Fi_rec
            Else
                Text_RA.Text = ""
                Label_P1_Rec.Text = ""
            End If

            If .sc_Fi_vis > 0 Then
                Text_RB.Text = .sc_Fi_vis
                Label_P1_Vis.Text = .sc_Fi_vis
            Else
                Text_RB.Text = ""
                Label_P1_Vis.Text = ""
            End If


            ' From here TableResult refers to the new panel, and its layout is forced before the
            ' form repaints.
            TableResult = TableLayoutCopie
            TableResult.Visible = True
            TableResult.PerformLayout()
            TableResult.Refresh()
            Me.Refresh()
        End With

    End Sub


#End Region

    ''' <summary>
    ''' Importing is refused while the sheet is locked unless unlocking has been forced; the wait
    ''' cursor covers the whole of MajDataTable.
    ''' </summary>
    Private Sub Button_ImportTable_Click(sender As Object, e As EventArgs) Handles Button_ImportTable.Click

        If Verrou_Feuille And Not Force_deverrouillage Then
            MsgBox("Vous devez déverrouiller la feuille pour pouvoir importer les données tables")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        MajDataTable()
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        OuvreFeuilleTable()
    End Sub

    ''' <summary>
    ''' Index 0 is played, 1 not played, 2 stopped. Not played is accepted only with both final
    ''' scores at 0 and no forfeit. Otherwise the combo box is reset to index 0, which raises this
    ''' handler again and sets the status to played.
    ''' </summary>
    Private Sub Select_statut_match_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Select_statut_match.SelectedIndexChanged
        Dim local As selrivan.feuille = FeuilleEdite

        Select Case Select_statut_match.SelectedIndex
            Case 0
                FeuilleEdite.statut = "JOUE"
            Case 1
                If local.sc_Fi_rec = 0 And local.sc_Fi_vis = 0 And Not local.forfait_R And Not local.forfait_V Then
                    FeuilleEdite.statut = "NON JOUE"
                Else
                    MsgBox("Impossible de sélectionner un statut Non Joué en présence d'un score saisi")
                    Select_statut_match.SelectedIndex = 0
                End If
            Case 2
                FeuilleEdite.statut = "ARRETE"
        End Select

        local = Nothing
    End Sub

    Private Sub V_1_2mn2_CheckedChanged(sender As Object, e As EventArgs) Handles V_1_2mn2.CheckedChanged

    End Sub

    Private Sub Label_P1_Vis_Click(sender As Object, e As EventArgs) Handles Label_P1_Vis.Click

    End Sub
End Class
