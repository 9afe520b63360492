' Opens, saves and rearranges a match sheet form identified by a coderenc. The constructor claims
' the form name coderenc under the Verrou lock so that only one form per coderenc stays open. It
' then decrypts and parses the sheet XML, trying the USB location first and the local Tables
' folder second, and builds FeuilleTable, the display and three one-second timers from it. Load
' binds the action grid, and the key handlers map Delete, Space and the arrow keys to undo, start
' and time adjustment. Closing appends action code 11 if it is missing, archives the previous
' files and writes the sheet locally and to USB, and Tri_Table reorders player buttons by number.
Partial Public Class Form_FeuilleTableBeach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when any open form, checked through late-bound access to its name, already
    ''' carries coderenc as its Name; forms whose name is Nothing are skipped.
    ''' </summary>
    Private Function table_existe(ByVal coderenc As String) As Boolean
        'iteration sur le nom de la feuille pour voir s'il n'est pas deja ouvert
        Dim ret As Boolean = False
        For Each Form As Object In My.Application.OpenForms
            If Not IsNothing(Form.name) Then
                If Form.name = coderenc Then
                    ret = True
                End If
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' A duplicate request ends early: if "ABC" is already open, table_existe returns True, Me.Name
    ''' stays "", "" differs from "ABC", and the new form closes before loading anything.
    ''' </summary>
    Public Sub New(ByVal coderenc As String)

        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()
        'memonom pour verifier l'unicite.
        Me.Name = ""
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        FonctionsFeuille.Log_Action("ouverture feuille table coderenc=" & coderenc)
        'pour les problemes de thread
        SyncLock Verrou
            ' The check and the assignment of the name happen inside the same lock, so two threads
            ' opening the same coderenc cannot both see it as free.
            If Not table_existe(coderenc) Then
                Me.Name = coderenc
            End If
        End SyncLock
        If Me.Name <> coderenc Then
            Close()
            Exit Sub
        End If

        Try
            TextBoxSup.Visible = False
            XML = New XMLFeuille()
            Dim XMLtxt As String = ""
            Dim XMLtxtEnc As String = ""
            Dim Cle As New SaisieFeuilleHand.Cryptage.Clef
            XMLtxtEnc = FonctionsFeuille.Lit_FichUSB(FonctionsFeuille.CONST_NOMREPFEUILLES & "/Tables/" & coderenc & ".tfdme")
            ' An empty read from the USB location leaves DataXMLue as Nothing, which triggers the
            ' local fallback below; a decrypted text that fails to parse does the same.
            If XMLtxtEnc <> "" Then
                XMLtxt = Cle.DecrypteKey(XMLtxtEnc)
                XML.DataXMLue = New Xml.XmlDocument
                Try
                    XML.DataXMLue.LoadXml(XMLtxt)
                Catch ex As Exception
                    XML.DataXMLue = Nothing
                End Try
            Else
                XML.DataXMLue = Nothing
            End If
            'depuis fichier si lecture dans usb impossible.
            If IsNothing(XML.DataXMLue) Then
                If System.IO.File.Exists(FonctionsFeuille.CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme") Then
                    XMLtxtEnc = System.IO.File.ReadAllText(FonctionsFeuille.CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme")
                    XMLtxt = Cle.DecrypteKey(XMLtxtEnc)
                    XML.DataXMLue = New Xml.XmlDocument
                    Try
                        XML.DataXMLue.LoadXml(XMLtxt)
                        ' Once the local copy parses, it is written back to the USB location so
                        ' the next opening can read it there.
                        XML.EcritFichUSB(coderenc & ".tfdme", FonctionsFeuille.CONST_NOMREPFEUILLES & "/Tables/", True)
                    Catch ex As Exception
                        XML.DataXMLue = Nothing
                    End Try
                End If
            End If
            ' XMLtxt holds the decrypted text from whichever source was read last, and stays "" if
            ' neither source was found.
            XML.DecodeXML(XMLtxt, True)
            FeuilleTable = XML.feuille
            If FonctionsFeuille.CONST_MODEESSAI Then FeuilleTable.conclusion.coderenc = "FTESTxx"
            FeuilleTable.conclusion.champ.Param.lit(FeuilleTable.conclusion.champ)
            LabelCodeRenc.Text = FeuilleTable.conclusion.coderenc
            TextEquRec.Text = FeuilleTable.conclusion.EqRec.nom
            TextEquVis.Text = FeuilleTable.conclusion.EqVis.nom
            'regarde si vue en direct
            If FeuilleTable.conclusion.EqRec.struct.STR_ID = 2289 Or FeuilleTable.conclusion.EqVis.struct.STR_ID = 2289 Or FeuilleTable.conclusion.champ.Amical Then VueEnDirect = True
            'tres  grande attention a bien tester EqXXX.struct pour voir si c'est une equipe de la bdd ou une equipe ext rentree a la main
            ' (struct= nothing)
            If VueEnDirect Then ViewLive = New Class_ViewLive(FeuilleTable)
            'ajout dans la table des actions s'il y en.
            LitActionsXML()
            VerrouilleControle()
            If FeuilleTable.conclusion.champ.Param.ChronoUp Then
                PictureBoxSens.Image = My.Resources.flecheUp
            Else
                PictureBoxSens.Image = My.Resources.flecheDown
            End If
            AffTempsChrono()
            ' When no match time is recorded yet, the display starts from the full period: a
            ' Duree_periode of 10 gives Afftemps 600.
            If Me.FeuilleTable.DataReel.TempsMatch = 0 Then TextTemps.Text = Me.Afftemps(Me.FeuilleTable.conclusion.champ.Param.Duree_periode * 60, False)
            XML.MajParam()
            Me.BringToFront()
            ' These are System.Timers.Timer objects, so their Elapsed handlers run on thread-pool
            ' threads rather than the UI thread. Each timer is created disabled and with
            ' AutoReset, so once enabled it fires every 1000 ms until it is disabled again.
            TimerMatch = New System.Timers.Timer(1000)

            AddHandler TimerMatch.Elapsed, New Timers.ElapsedEventHandler(AddressOf TimerMatch_Tick)
            TimerMatch.Enabled = False
            TimerMatch.AutoReset = True
            TimerTOut = New System.Timers.Timer(1000)
            AddHandler TimerTOut.Elapsed, New Timers.ElapsedEventHandler(AddressOf TimerTout_Tick)
            TimerTOut.Enabled = False
            TimerTOut.AutoReset = True
            Timer_Mitemps = New System.Timers.Timer(1000)
            AddHandler Timer_Mitemps.Elapsed, New Timers.ElapsedEventHandler(AddressOf TimerMiTemps_Tick)
            Timer_Mitemps.Enabled = False
            Timer_Mitemps.AutoReset = True
            'pour tout controle charge xml pour eviter de lire idxcontrole xml de façon répétitive
            Dim noeudXML As Xml.XmlNode = XML.DataXMLue.FirstChild
            For Each contr As Control In TableRec.Controls
                If TypeOf contr Is ButtonFeuille Then
                    XML.MajJoueurXML(noeudXML, contr)
                End If
            Next
            For Each contr As Control In TableVis.Controls
                If TypeOf contr Is ButtonFeuille Then
                    XML.MajJoueurXML(noeudXML, contr)
                End If
            Next
            ' Any exception during construction is logged with its stack trace, and the half-built
            ' form is closed.
            FeuilleTable.Type_Pdf = 0
        Catch ex As Exception
            FonctionsFeuille.traiterreur(False, "erreur Creation Feuille de Table " & ex.StackTrace & " " & ex.Message, True)
            Me.Close()
        End Try

    End Sub

    Private Sub Form_FeuilleTable_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The sheet is saved only when the action grid has more than one row; otherwise only the
        ' closing is logged.
        If DataGridViewActions.RowCount > 1 Then
            ' If the last row of the action table is not code 11, an action 11 with no button is
            ' appended, so that a saved sheet ends with that code.
            If DataSetAction.Tables(0).Rows(DataSetAction.Tables(0).Rows.Count - 1).Item("CodeAction") <> 11 Then
                Dim action As ButtonFeuille = Nothing
                Add_Action(action, 11)
            End If
            Dim FicXMLp As String = FonctionsFeuille.CONST_REPFEUILLES & "Tables/" & FeuilleTable.conclusion.coderenc & ".tfdme"
            Dim traite_suivant As Boolean = True
            ' ecriture sur fichier local
            FonctionsFeuille.ArchiveFile(FonctionsFeuille.CONST_REPFEUILLES & "Tables/" & FeuilleTable.conclusion.coderenc, ".tfdme")
            'sauvegarde de la version precedente sur le Usb
            FonctionsFeuille.ArchiveFileUSB(FonctionsFeuille.CONST_NOMREPFEUILLES & "/Tables/" & FeuilleTable.conclusion.coderenc, ".tfdme")
            ' Loops until the local sheet exists: a pass that doesn't find it writes the sheet
            ' locally and to the USB key, and the pass that finds it copies it to the "_fdme.bak"
            ' backup (for example "Tables/X.tfdme" becomes "Tables/X_fdme.bak"), overwriting any
            ' earlier backup.
            While traite_suivant
                If Not System.IO.File.Exists(FicXMLp) Then
                    XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", FonctionsFeuille.CONST_REPFEUILLES & "Tables/", True)
                    XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", FonctionsFeuille.CONST_NOMREPFEUILLES & "/Tables/", True)
                Else
                    System.IO.File.Copy(FicXMLp, Replace(FicXMLp, ".tfdme", "_fdme.bak"), True)
                    traite_suivant = False
                End If
            End While

        End If
        FonctionsFeuille.Log_Action("fermeture feuille table coderenc=" & FeuilleTable.conclusion.coderenc)
    End Sub
    Private Sub Form_FeuilleTable_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            ' Delete reuses ButtonAnnul's click handler, so undoing an action by key and by button
            ' follow the same path.
            Case Keys.Delete  'supprime dernière action
                ButtonAnnul.PerformClick()
            Case Keys.Space
                ' Space is only swallowed on KeyDown; KeyUp triggers the start button, so holding
                ' the key with auto-repeat still gives a single start.
                e.Handled = True

            Case Keys.Right, Keys.Up ' touche fleche droite modif heure depart
                ' Arrow adjustments apply only while Regle_Temps is set. Right and Up add 1 to
                ' TempsMatch, Left and Down subtract 1, and each press redisplays the chrono and
                ' sets Timer_RegleTemps back to 10000 ms.
                If Regle_Temps Then
                    Me.FeuilleTable.DataReel.TempsMatch += 1
                    AffTempsChrono()
                    Me.Timer_RegleTemps.Interval = (10000)
                End If
            Case Keys.Left, Keys.Down ' touche fleche gauche  modif heure depart
                If Regle_Temps Then
                    Me.FeuilleTable.DataReel.TempsMatch -= 1
                    AffTempsChrono()
                    Me.Timer_RegleTemps.Interval = (10000)
                End If
        End Select
    End Sub
    Private Sub Form_FeuilleTable_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Space
                e.Handled = True
                ButtonStart.PerformClick()
        End Select
        ' Releasing any key hides TextBoxSup and discards the pending ActionSupp.
        If TextBoxSup.Visible Then
            TextBoxSup.Visible = False
            ActionSupp = Nothing
        End If
    End Sub

    Private Sub Form_FeuilleTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The default styles of columns 0 and 5 are kept as the normal and "supp" cell styles
            ' before the grid is rebound.
            CellStyleOk = DataGridViewActions.Columns(0).DefaultCellStyle
            CellStyleSupp = DataGridViewActions.Columns(5).DefaultCellStyle
            DataGridViewActions.DataSource = DataSetAction
            ' Sorts by column 12, descending, so row 0, selected below, is the first row in that
            ' order.
            DataGridViewActions.Sort(DataGridViewActions.Columns(12), System.ComponentModel.ListSortDirection.Descending)
            ' Scores are recalculated from the last grid row index, once the grid is bound and
            ' sorted.
            Recalcule_Scores(DataGridViewActions.RowCount - 1, 0, 0)

            ' Row 0 is selected only when the grid has rows, which avoids an index error on an
            ' empty sheet.
            If DataGridViewActions.Rows.Count > 0 Then DataGridViewActions.Rows(0).Selected = True
            DataGridViewActions.Refresh()
            ' KeyPreview lets the form's key handlers see keystrokes before the focused control
            ' does.
            KeyPreview = True
            Button_TMA.BackColor = Color.Orange
            Button_TMA.Enabled = True
            Me.MaximizeBox = True
            ajuste_resize()
        Catch ex As Exception
            FonctionsFeuille.traiterreur(False, "erreur Ouverture Feuille de Marque " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

    Private Sub Raz_Table(ByRef TableJ As System.Windows.Forms.TableLayoutPanel)

        Try
            ' Each button redraws itself through RefreshAff; any error is logged instead of being
            ' thrown.
            For Each btn As ButtonFeuille In TableJ.Controls
                btn.RefreshAff()
            Next
        Catch ex As Exception
            FonctionsFeuille.traiterreur(False, "erreur Raz_Table " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub
    Private Sub Tri_Table(ByRef TableJ As System.Windows.Forms.TableLayoutPanel)
        Try
            Dim TabBtn(-1) As ButtonFeuille
            Dim TabtriBtn(-1) As Integer
            Dim i As Integer
            Dim nbact As Integer = 0
            ' Buttons whose player type starts with "J" are insertion-sorted by player number,
            ' ascending. TabtriBtn holds the keys parallel to TabBtn, and larger numbers shift one
            ' slot right until the new button's place is found. For example, inserting 5 into [3,
            ' 8] gives [3, 5, 8].
            For Each btn As ButtonFeuille In TableJ.Controls
                If btn.Joueur.typeJou.Substring(0, 1) = "J" Then 'correspond a tous les type de joueur
                    ReDim Preserve TabBtn(nbact), TabtriBtn(nbact)
                    If nbact = 0 Then 'premiere action (la premiere date dans le tableau)
                        TabBtn(nbact) = btn
                        TabtriBtn(nbact) = btn.Joueur.numero
                    Else
                        i = nbact - 1
                        While i >= 0
                            If TabtriBtn(i) > btn.Joueur.numero Then
                                TabtriBtn(i + 1) = TabtriBtn(i)
                                TabBtn(i + 1) = TabBtn(i)
                            Else
                                TabBtn(i + 1) = btn
                                TabtriBtn(i + 1) = btn.Joueur.numero
                                i = -1 'pour sortir
                            End If
                            ' After the shift at index 0, every kept number is larger than the new
                            ' one, so the new button goes first.
                            If i = 0 Then 'premiere position donc
                                TabBtn(0) = btn
                                TabtriBtn(0) = btn.Joueur.numero
                            End If
                            i -= 1
                        End While
                        'on a balayé toutes les actions 
                        If i > 0 Then 'c'est la premiere date donc on la met en derniere position
                            TabBtn(i) = btn
                            TabtriBtn(i) = btn.Joueur.numero

                        End If
                    End If
                    nbact += 1
                End If

            Next
            Dim ligne As Integer = 0
            Dim colonne As Integer = 0
            ' The sorted buttons are re-added to the panel left to right, wrapping to the next row
            ' at ColumnCount, and li and co record the new cell. With 3 columns, the fourth button
            ' lands at row 1, column 0.
            For Each btn As ButtonFeuille In TabBtn
                TableJ.Controls.Remove(btn)
                btn.li = CByte(ligne)
                btn.co = CByte(colonne)
                TableJ.Controls.Add(btn, colonne, ligne)
                colonne += 1
                If colonne >= TableJ.ColumnCount Then
                    colonne = 0
                    ligne += 1
                End If
                btn.Refresh()
            Next
            TableJ.ResumeLayout()
            TableJ.Refresh()
        Catch ex As Exception

        End Try
    End Sub

End Class
