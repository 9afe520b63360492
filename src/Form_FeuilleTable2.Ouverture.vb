' Opens a table sheet form for one encounter code and refuses a second window for a code that is
' already open. It loads the encrypted sheet from the USB copy or, failing that, from the local
' folder, then decodes it and fills the form. The constructor builds the shared XML object and
' FeuilleTable that the load, key and closing handlers later read. Its three one-second timers are
' created disabled and must be enabled elsewhere. On closing, a sheet with recorded actions gets
' action code 11, is archived and is backed up.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Partial Public Class Form_FeuilleTable2
    Inherits System.Windows.Forms.Form

    Protected WithEvents TextBoxSup As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Scans every open form and returns True if any has a Name equal to the code, skipping forms
    ''' with no name. The loop does not stop at the first match, so further matches just keep the
    ''' result True.
    ''' </summary>
    Private Function Table_existe(coderenc As String) As Boolean
        Table_existe = False
        For Each Objet_form In My.Application.OpenForms
            If IsNothing(Objet_form.name) = False Then
                If Objet_form.name = coderenc Then
                    Table_existe = True
                End If
            End If
        Next
    End Function

    Public Sub New(coderenc As String)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' The name is cleared first so this new form cannot match itself in the scan, and it only
        ' takes the code once no other open form holds it.
        Me.Name = ""
        Call Log_Action("ouverture feuille table coderenc=" & coderenc)
        ' The check and the naming happen under the shared lock, so two sheets opened at the same
        ' moment for one code cannot both claim it.
        SyncLock Verrou
            If Table_existe(coderenc) = False Then
                Me.Name = coderenc
            End If
        End SyncLock

        ' A duplicate request closes this instance and skips all loading, leaving the form that is
        ' already open as the only one for the code.
        If Me.Name <> coderenc Then
            Me.Close()
            Exit Sub
        End If
        Try
            TextBoxSup.Visible = False
            XML = New XMLFeuille
            Dim resxml As String = ""
            Dim refichier As String = ""
            Dim kle As New Cryptage.Clef
            ' The USB copy is tried first. An empty read or XML that fails to parse leaves
            ' DataXMLue as Nothing, so the local file is tried next.
            refichier = FonctionsFeuille.Lit_FichUSB(CONST_NOMREPFEUILLES & "/Tables/" & coderenc & ".tfdme")
            If refichier <> "" Then
                resxml = kle.DecrypteKey(refichier)
                XML.DataXMLue = New XmlDocument
                Try
                    XML.DataXMLue.LoadXml(resxml)
                Catch ex As Exception
                    XML.DataXMLue = Nothing
                End Try
            Else
                XML.DataXMLue = Nothing
            End If

            If IsNothing(XML.DataXMLue) Then
                ' The local folder is the fallback. When its file parses, it is rewritten to the
                ' USB location so the next opening finds it there.
                If File.Exists(CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme") Then
                    refichier = IO.File.ReadAllText(CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme")
                    resxml = kle.DecrypteKey(refichier)
                    XML.DataXMLue = New XmlDocument
                    Try
                        XML.DataXMLue.LoadXml(resxml)
                        XML.EcritFichUSB(coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
                    Catch ex As Exception
                        XML.DataXMLue = Nothing
                    End Try

                End If
            End If
            ' resxml holds whatever text was decrypted last, or stays empty when neither file was
            ' read.
            XML.DecodeXML(resxml, True)

            FeuilleTable = XML.feuille

            ' In test mode the encounter code is replaced with a fixed test code, and the closing
            ' handler then uses that code for its file names.
            If CONST_MODEESSAI = True Then
                FeuilleTable.conclusion.coderenc = "FTESTxx"
            End If

            FeuilleTable.conclusion.champ.Param.lit(FeuilleTable.conclusion.champ)
            LabelCodeRenc.Text = FeuilleTable.conclusion.coderenc
            TextEquRec.Text = FeuilleTable.conclusion.EqRec.nom
            TextEquVis.Text = FeuilleTable.conclusion.EqVis.nom

            ' Live view is switched on when either team's structure ID equals 2289 or the
            ' competition is marked Amical. Nothing here switches it off.
            If FeuilleTable.conclusion.EqRec.struct.STR_ID = 2289 Or FeuilleTable.conclusion.EqVis.struct.STR_ID = 2289 Or FeuilleTable.conclusion.champ.Amical Then
                VueEnDirect = True
            End If

            If VueEnDirect Then
                ViewLive = New Class_ViewLive(FeuilleTable)
            End If
            LitActionsXML()
            VerrouilleControle()
            If FeuilleTable.conclusion.champ.Param.ChronoUp Then
                PictureBoxSens.Image = My.Resources.flecheUp
            Else

                PictureBoxSens.Image = My.Resources.flecheDown
            End If
            AffTempsChrono()
            ' With no elapsed time recorded, the clock shows a full period. For example, a
            ' Duree_periode of 20 passes 1200 seconds to Afftemps.
            If FeuilleTable.DataReel.TempsMatch = 0 Then
                TextTemps.Text = Afftemps((FeuilleTable.conclusion.champ.Param.Duree_periode * 60), False)
            End If
            XML.MajParam()
            Me.BringToFront()
            ' Initialiser la minuterie.
            TimerMatch = New System.Timers.Timer(1000)
            AddHandler TimerMatch.Elapsed, AddressOf TimerMatch_Tick
            ' doit etre activer dans le programme pour demarrer
            TimerMatch.Enabled = False
            TimerMatch.AutoReset = True
            ' Each timer ticks once per second and repeats until it is disabled. Elapsed is raised
            ' off the UI thread unless a SynchronizingObject is set.
            TimerTOut = New System.Timers.Timer(1000)
            AddHandler TimerTOut.Elapsed, AddressOf TimerTout_Tick
            TimerTOut.Enabled = False
            TimerTOut.AutoReset = True
            ' initialisation de la minuterie sur un timer.
            Timer_Mitemps = New System.Timers.Timer(1000)
            AddHandler Timer_Mitemps.Elapsed, AddressOf TimerMiTemps_Tick
            ' doit etre activer dans le programme pour demarrer
            Timer_Mitemps.Enabled = False
            Timer_Mitemps.AutoReset = True
            ' If neither file loaded, DataXMLue is Nothing and this line throws, and the Catch
            ' below turns that into an error report and closes the form. item is the document's
            ' first child and is passed to every write below.
            Dim item As XmlNode = XML.DataXMLue.FirstChild
            For Each ctr As Control In TableRec.Controls
                If TypeOf (ctr) Is ButtonFeuille Then
                    XML.MajJoueurXML(item, ctr)
                End If
            Next
            For Each ctr As Control In TableVis.Controls
                If TypeOf (ctr) Is ButtonFeuille Then
                    XML.MajJoueurXML(item, ctr)
                End If
            Next
            ' The PDF type is set to 1 on every opening and stored in the XML under RAPPEL,
            ' TYPE_PDF.
            FeuilleTable.Type_Pdf = 1
            XML.EcritValeurXML(FeuilleTable.Type_Pdf, item, {"RAPPEL", "TYPE_PDF"})
        Catch ex As Exception
            ' Any failure during loading is reported, and the form closes instead of showing a
            ' half-filled sheet.
            traiterreur(False, "erreur Creation Feuille de Table " & ex.StackTrace & " " & ex.Message, True)
            Me.Close()
        End Try
    End Sub

    Private Sub Form_FeuilleTable_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only sheets whose action grid has more than one row are finalised and saved.
        If DataGridViewActions.RowCount > 1 Then
            Dim nomfich As String
            Dim boucle As Boolean
            ' Action code 11 is appended only when the last row of the action table does not
            ' already carry it, so it is never added twice in a row.
            If DataSetAction.Tables(0).Rows(DataSetAction.Tables(0).Rows.Count - 1)("CodeAction") <> 11 Then
                Add_Action(Nothing, 11)
            End If
            nomfich = CONST_REPFEUILLES & "Tables/" & FeuilleTable.conclusion.coderenc & ".tfdme"
            boucle = True
            ' Both the local and the USB copies are archived before the backup is made.
            ArchiveFile(CONST_REPFEUILLES & "Tables/" & FeuilleTable.conclusion.coderenc, ".tfdme")
            ArchiveFileUSB(CONST_NOMREPFEUILLES & "/Tables/" & FeuilleTable.conclusion.coderenc, ".tfdme")
            ' When the local file is missing, it is written to both locations and the loop runs
            ' again to copy it. The backup name swaps .tfdme for _fdme.bak, so X.tfdme becomes
            ' X_fdme.bak, and an older backup is overwritten.
            While boucle
                If File.Exists(nomfich) Then
                    File.Copy(nomfich, Replace(nomfich, ".tfdme", "_fdme.bak"), True)
                    boucle = False
                Else
                    XML.EcritFich(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
                    XML.EcritFichUSB(FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
                End If
            End While
        End If
        Call Log_Action("fermeture feuille table coderenc=" & FeuilleTable.conclusion.coderenc)
    End Sub

    Private Sub Form_FeuilleTable_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Up, Keys.Right
                ' While Regle_Temps is set, Up and Right add one to TempsMatch and Left and Down
                ' subtract one. Each press sets Timer_RegleTemps to 10000 ms.
                If Regle_Temps Then
                    FeuilleTable.DataReel.TempsMatch += 1
                    AffTempsChrono()
                    Timer_RegleTemps.Interval = 10000
                    Exit Sub
                End If
            Case Keys.Left, Keys.Down
                If Regle_Temps Then
                    FeuilleTable.DataReel.TempsMatch -= 1
                    AffTempsChrono()
                    Timer_RegleTemps.Interval = 10000
                End If
            Case Keys.Delete
                ButtonAnnul.PerformClick()
                Exit Sub
            ' Space is only marked handled on key down and is acted on at key up, so holding the
            ' key presses the start button once.
            Case Keys.Space
                e.Handled = True
        End Select
    End Sub

    Private Sub Form_FeuilleTable_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Space
                e.Handled = True
                ButtonStart.PerformClick()
        End Select
        ' Releasing any key hides the deletion text box and clears the pending ActionSupp.
        If TextBoxSup.Visible Then
            TextBoxSup.Visible = False
            ActionSupp = Nothing
        End If
    End Sub

    Private Sub Form_FeuilleTable_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            WidthInit = Width
            HeightInit = Height
            ' The form's initial size and a ControleSize for each top-level control are recorded
            ' for ajuste_resize. The array grows by one entry per control.
            For Each ctrl In Me.Controls
                ReDim Preserve ListeControles(ListeControles.Count)
                ListeControles(ListeControles.Count - 1) = New ControleSize(ctrl)
            Next
            CellStyleOk = DataGridViewActions.Columns(0).DefaultCellStyle
            CellStyleSupp = DataGridViewActions.Columns(5).DefaultCellStyle
            DataGridViewActions.DataSource = DataSetAction
            ' Sorting column 11 in descending order decides which row comes first, and Rows(0)
            ' then selects that row.
            DataGridViewActions.Sort(DataGridViewActions.Columns(11), ListSortDirection.Descending)
            Recalcule_Scores(DataGridViewActions.RowCount - 1, 0, 0)
            If DataGridViewActions.Rows.Count > 0 Then
                DataGridViewActions.Rows(0).Selected = True
            End If
            DataGridViewActions.Refresh()
            KeyPreview = True
            Button_TMA.BackColor = Color.Orange
            Button_TMA.Enabled = True
            MaximizeBox = True
            ajuste_resize()
        Catch ex As Exception
            traiterreur(False, "erreur Ouverture Feuille de Marque " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub
End Class
