' Opens the match table sheet for one match code, loading its encrypted data from the USB folder
' through Lit_FichUSB, or from the local Tables folder if that fails, then building FeuilleTable,
' the live view, the three timers and the player buttons from it. The constructor claims the form
' Name as the match code, and a second window for a code already open closes itself. Closing adds
' action 11 if it is not already the last action, archives both copies and writes the file until a
' local copy exists, then keeps a .bak of it. Keyboard handlers adjust the match time, start the
' clock with Space and cancel with Delete.
Imports SaisieFeuilleHand.selrivan
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox

Partial Public Class Form_FeuilleTable
    Inherits System.Windows.Forms.Form

    Protected WithEvents TextBoxSup As TextBox

    Private Lst2Mn_en_cours() As ButtonFeuille = {} 'pour les joueurs en cours de suspension dans les 2'

    ''' <summary>
    ''' While True, the Up/Right and Left/Down keys in KeyDown change TempsMatch.
    ''' </summary>
    Private Regle_Temps As Boolean = False
    Private MenuActionRow As Integer = 0

    Private RowActionSupp As Integer = 0
    Dim InversionEquipes As Boolean = False
    Public Verrou As Object = New Object
    ''' <summary>
    ''' Declared without a type, so it is an Object; the constructor sets it True before creating
    ''' ViewLive.
    ''' </summary>
    Private VueEnDirect = False
    ''' <summary>
    ''' Set to the pressed key in KeyDown and reset to Keys.None in KeyUp, so it is only non-None
    ''' while a key is held.
    ''' </summary>
    Public MemoTouche As Keys = Keys.None

    ''' <summary>
    ''' Scans every open form with late binding on t.name and returns True if any form's Name equals
    ''' the code; the caller clears its own Name first.
    ''' </summary>
    Private Function table_existe(coderenc As String) As Boolean
        table_existe = False
        For Each t As Object In My.Application.OpenForms
            If Not IsNothing(t.name) Then
                If t.name = coderenc Then table_existe = True
            End If
        Next
    End Function

    Public Sub New(ByVal coderenc As String)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Name = ""
        Log_Action("ouverture feuille table coderenc=" & coderenc)
        SyncLock Verrou
            If Not table_existe(coderenc) Then
                Name = coderenc
            End If
        End SyncLock
        ' If another form already owns this code, Name was left empty, so the new window goes to
        ' the Close at the end.
        If Name = coderenc Then

            'Existance XML on l'ouvre. sinon on le crée avec le codeRenc
            Try
                TextBoxSup.Visible = False
                XML = New XMLFeuille
                Dim str1, str2 As String
                str1 = ""
                str2 = ""
                Dim Clef1 As New Cryptage.Clef
                str2 = Lit_FichUSB(CONST_NOMREPFEUILLES & "/Tables/" & coderenc & ".tfdme")
                ' An empty read means no USB copy; a decrypted text that fails to parse sets
                ' DataXMLue to Nothing, so the local fallback below runs.
                If str2 <> "" Then
                    str1 = Clef1.DecrypteKey(str2)
                    XML.DataXMLue = New Xml.XmlDocument
                    Try
                        XML.DataXMLue.LoadXml(str1)
                    Catch ex As Exception
                        XML.DataXMLue = Nothing
                    End Try
                Else
                    XML.DataXMLue = Nothing
                End If

                ' Local fallback: after it parses successfully, the document is copied back to the
                ' USB folder so both copies match.
                If IsNothing(XML.DataXMLue) AndAlso IO.File.Exists(CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme") Then 'existe aussi en local
                    str2 = IO.File.ReadAllText(CONST_REPFEUILLES & "Tables/" & coderenc & ".tfdme")
                    str1 = Clef1.DecrypteKey(str2)
                    XML.DataXMLue = New Xml.XmlDocument
                    Try
                        XML.DataXMLue.LoadXml(str1)
                        'on recopie en USB
                        XML.EcritFichUSB(coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
                    Catch ex As Exception
                        XML.DataXMLue = Nothing
                    End Try
                End If
                ' str1 holds the last decrypted text read, or stays empty when neither source was
                ' read.
                XML.DecodeXML(str1, True)
                FeuilleTable = XML.feuille
                ' Test mode replaces the code before it is shown in LabelCodeRenc.
                If CONST_MODEESSAI Then FeuilleTable.conclusion.coderenc = "FTESTxx"

                FeuilleTable.conclusion.champ.Param.lit(FeuilleTable.conclusion.champ)

                LabelCodeRenc.Text = FeuilleTable.conclusion.coderenc
                TextEquRec.Text = FeuilleTable.conclusion.EqRec.nom
                TextEquVis.Text = FeuilleTable.conclusion.EqVis.nom

                ' Either team's structure ID being 2289, or a friendly match, turns on the live
                ' view.
                If FeuilleTable.conclusion.EqRec.struct.STR_ID = 2289 Or FeuilleTable.conclusion.EqVis.struct.STR_ID = 2289 Or FeuilleTable.conclusion.champ.Amical Then VueEnDirect = True
                If VueEnDirect Then ViewLive = New Class_ViewLive(FeuilleTable)

                LitActionsXML()
                VerrouilleControle()

                If FeuilleTable.conclusion.champ.Param.ChronoUp Then
                    PictureBoxSens.Image = My.Resources.flecheUp
                Else
                    PictureBoxSens.Image = My.Resources.flecheDown
                End If
                AffTempsChrono()

                ' A sheet with no elapsed time shows the full period length; for example,
                ' Duree_periode 30 passes 1800 seconds to Afftemps.
                If FeuilleTable.DataReel.TempsMatch = 0 Then TextTemps.Text = Afftemps(FeuilleTable.conclusion.champ.Param.Duree_periode * 60, False)
                XML.MajParam()

                Me.BringToFront()

                'Instanciation des timers
                TimerMatch = New System.Timers.Timer(1000)
                ' System.Timers.Timer raises Elapsed on a thread-pool thread, not the UI thread;
                ' all three start disabled at a 1000 ms interval.
                AddHandler TimerMatch.Elapsed, AddressOf TimerMatch_Tick
                TimerMatch.Enabled = False
                TimerMatch.AutoReset = True
                TimerTOut = New System.Timers.Timer(1000)
                AddHandler TimerTOut.Elapsed, AddressOf TimerTout_Tick
                TimerTOut.Enabled = False
                TimerTOut.AutoReset = True
                Timer_Mitemps = New System.Timers.Timer(1000)
                AddHandler Timer_Mitemps.Elapsed, AddressOf TimerMiTemps_Tick
                Timer_Mitemps.Enabled = False
                Timer_Mitemps.AutoReset = True

                'On positionne les joueurs et officiels XMl sur les boutons de l'ecran
                Dim noeudXML As Xml.XmlNode = XML.DataXMLue.FirstChild

                ' If neither source produced a document, FirstChild on Nothing throws here, and
                ' the catch below closes the form.
                For Each ctrl As Control In TableRec.Controls
                    If TypeOf (ctrl) Is ButtonFeuille Then
                        XML.MajJoueurXML(noeudXML, CType(ctrl, ButtonFeuille))
                    End If
                Next
                For Each ctrl As Control In TableVis.Controls
                    If TypeOf (ctrl) Is ButtonFeuille Then
                        XML.MajJoueurXML(noeudXML, CType(ctrl, ButtonFeuille))
                    End If
                Next
                FeuilleTable.Type_Pdf = 0
            Catch ex As Exception
                ' Any failure while building the sheet is reported and the window closes instead
                ' of showing a half-built sheet.
                traiterreur(False, "erreur Creation Feuille de Table " & ex.StackTrace & " " & ex.Message, True)
                Close()
            End Try

        Else
            Close()
        End If
    End Sub

    Private Sub Form_FeuilleTable_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The save runs only when the grid has more than one row.
        If DataGridViewActions.RowCount > 1 Then
            ' Code 11 is added only when the last row of the action table has a different code, so
            ' closing twice does not add it twice.
            If DataSetAction.Tables(0).Rows(DataSetAction.Tables(0).Rows.Count - 1).Item("CodeAction") <> 11 Then 'on verifie si la derniere action est la fin de match si non on ajoute la fin de match
                Add_Action(Nothing, 11)
            End If

            'Fichier xml**************************************/

            Dim fichXML As String = CONST_REPFEUILLES & "Tables/" & Me.FeuilleTable.conclusion.coderenc & ".tfdme"
            Dim reboucle As Boolean = True
            ' Both copies are archived before the loop below rewrites or backs up the file.
            ArchiveFile(CONST_REPFEUILLES & "Tables/" & Me.FeuilleTable.conclusion.coderenc, ".tfdme")
            ArchiveFileUSB(CONST_NOMREPFEUILLES & "/Tables/" & Me.FeuilleTable.conclusion.coderenc, ".tfdme")

            ' Writes the local and USB files until the local one exists, then copies it; for
            ' example, X.tfdme gives X_fdme.bak, overwriting any earlier backup.
            While reboucle
                If IO.File.Exists(fichXML) Then
                    IO.File.Copy(fichXML, Replace(fichXML, ".tfdme", "_fdme.bak"), True)
                    reboucle = False
                Else
                    XML.EcritFich(Me.FeuilleTable.conclusion.coderenc & ".tfdme", CONST_REPFEUILLES & "Tables/", True)
                    XML.EcritFichUSB(Me.FeuilleTable.conclusion.coderenc & ".tfdme", CONST_NOMREPFEUILLES & "/Tables/", True)
                End If
            End While
        End If
        ' Logged on every close, including sheets with too few rows to be saved.
        Log_Action("fermeture feuille table coderenc=" & Me.FeuilleTable.conclusion.coderenc)
    End Sub

    Private Sub Form_FeuilleTable_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        MemoTouche = e.KeyCode
        Select Case e.KeyCode
            Case Keys.Up, Keys.Right
                If Regle_Temps Then
                    ' Each key press changes the time by one unit and sets Timer_RegleTemps to
                    ' 10000 ms.
                    FeuilleTable.DataReel.TempsMatch += 1 'attention modif rel temps
                    AffTempsChrono()
                    Timer_RegleTemps.Interval = 10000
                End If

            Case Keys.Left, Keys.Down
                If Regle_Temps Then
                    FeuilleTable.DataReel.TempsMatch -= 1 'attention modif rel temps
                    AffTempsChrono()
                    Timer_RegleTemps.Interval = 10000
                End If
            Case Keys.Delete
                ButtonAnnul.PerformClick()
            Case Keys.Space
                ' Marked handled so the focused control does not also act on Space; the clock
                ' starts on KeyUp instead.
                e.Handled = True
        End Select
    End Sub

    Private Sub Form_FeuilleTable_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        MemoTouche = Keys.None
        Select Case e.KeyCode
            Case Keys.Space
                e.Handled = True
                ' Starting on key release gives one click per press, even while the key
                ' auto-repeats.
                ButtonStart.PerformClick()
        End Select
        ' Releasing any key hides the extra text box and drops the pending ActionSupp.
        If TextBoxSup.Visible = True Then
            TextBoxSup.Visible = False
            ActionSupp = Nothing
        End If
    End Sub


    Private Sub Form_FeuilleTable_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The cell styles of columns 0 and 5 are taken before binding to use as the normal and
            ' deleted row styles.
            CellStyleOk = DataGridViewActions.Columns(0).DefaultCellStyle
            CellStyleSupp = DataGridViewActions.Columns(5).DefaultCellStyle
            DataGridViewActions.DataSource = DataSetAction

            ' Sorting descending on column 11 puts the row with the highest value there at index
            ' 0, and that row is selected below.
            DataGridViewActions.Sort(DataGridViewActions.Columns(11), System.ComponentModel.ListSortDirection.Descending)

            Recalcule_Scores(DataGridViewActions.RowCount - 1, 0, 0)

            If DataGridViewActions.Rows.Count > 0 Then DataGridViewActions.Rows(0).Selected = True
            DataGridViewActions.Refresh()
            ' KeyPreview lets the form's KeyDown and KeyUp see keys before the focused child
            ' control.
            Me.KeyPreview = True
            Button_TMA.BackColor = Color.Orange
            Button_TMA.Enabled = True

            Me.MaximizeBox = True
            ajuste_resize()
        Catch ex As Exception
            traiterreur(False, "erreur Ouverture Feuille de Marque " & ex.StackTrace & " " & ex.Message, True)
        End Try

    End Sub

    Private Sub Raz_Table(ByRef TableJ As TableLayoutPanel)
        Try
            ' Each control is cast to ButtonFeuille; any other control in the panel throws, and
            ' the error is reported by the catch.
            For Each bout As ButtonFeuille In TableJ.Controls
                bout.RefreshAff()
            Next
        Catch ex As Exception
            traiterreur(False, "erreur Raz_Table " & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub

End Class
