' Finds stored match sheets on an SFTP archive server by match code, lists them, and lets the user
' view, inspect or resend a selected sheet. A search clears the lists through RazData, then
' DirNS235517 fills ListBox_ns235517 and the parallel ListeFichNS235517 array with the host and
' remote path of each matching file. The view, info and resend handlers map the selected list
' index back to that array and pass the entry on. AffPdfXML, AffInfoXML and RetraiteFich each
' download the sheet over SSH from that host and path. AffPdfXML and AffInfoXML first check the
' user's structure code against codes read from the sheet.
Imports Renci.SshNet
Imports Renci.SshNet.Sftp
Imports System.IO
Imports System.Text.RegularExpressions
Public Class Form_ChercheFeuille
#Region "Declarations des variables"
    Const NomFichNs210027 = "ListeFichNs210027.csv"
    Const NomFichNs222842 = "ListeFichNs222842.csv"
    Const NomFichPdf = "ListeFichPdf.csv"
    ''' <summary>
    ''' Declared with upper bound -1 so each array starts empty (Count 0). Each find appends with
    ''' ReDim Preserve to the next index.
    ''' </summary>
    Dim ListeFichNS222842(-1) As selrivan.DetFich
    Dim ListeFichNS235517(-1) As selrivan.DetFich
    Dim NomFichFTP() As String
    Dim ListeFichNas(-1) As selrivan.DetFich
    Dim ListeFichPdf(-1) As selrivan.DetFich
    Dim ListeFichExport(-1) As selrivan.DetFich
    ''' <summary>
    ''' These three single entries are declared but not read by any routine in this form.
    ''' </summary>
    Dim DataPdfSite As selrivan.DetFich = Nothing
    Dim DataPdfRectoVerso As selrivan.DetFich = Nothing
    Dim DataPdfSauve As selrivan.DetFich = Nothing
    Dim NomFichFdme() As String
    Dim ListeUrlExport(-1) As String

    ''' <summary>
    ''' Created once with the form and stepped by TimerEvol_Tick while it is visible.
    ''' </summary>
    Dim formevol As New Form_Evolution

#End Region

    ''' <summary>
    ''' The test, resend and info buttons are shown only when the current user's structure type is
    ''' 1. RazData runs between the two visibility checks so the form opens with empty lists.
    ''' </summary>
    Private Sub Form_ChercheFeuille_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SaisieFeuilles.util_en_cours.struct.STR_TYP = 1 Then
            Button_TestPub.Visible = True
        Else
            Button_TestPub.Visible = False

        End If
        RazData()
        If SaisieFeuilles.util_en_cours.struct.STR_TYP = 1 Then
            ButtonRenvoiFeuile.Visible = True
            Button_Info.Visible = True
        Else
            ButtonRenvoiFeuile.Visible = False
            Button_Info.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Any exception from the connection or the listing is passed to traiterreur, and the client is
    ''' disposed in Finally on every path. That includes the early exit for short codes.
    ''' </summary>
    Private Sub DirNS235517(Optional ByVal FiltreCode As String = "*")
        Dim client As SftpClient = Nothing
        Dim clef As New Cryptage.Clef
        Dim strLoginFtp As String = ""
        Dim strPwFtp As String = ""
        Try
            Dim fdme As selrivan.DetFich
            ' The login and password are obtained from the tab_pw table through Cryptage.Clef
            ' before the connection is opened.
            clef.GetLogPW(0, tab_pw, strLoginFtp, strPwFtp)
            client = New SftpClient("serveur-archives.example", strLoginFtp, strPwFtp)
            ' A keep-alive packet is sent every 60 seconds so the session stays open while a large
            ' directory is listed.
            client.KeepAliveInterval = TimeSpan.FromSeconds(60)
            client.Connect()
            Dim listfich As SftpFile
            ' The connection is opened before this check, so a code shorter than 7 characters
            ' still connects and then leaves with an empty list. The default "*" filter always
            ' exits here.
            If FiltreCode.Length < 7 Then Exit Sub
            ' Only one archive subdirectory is listed: the one Genere_Repertoire derives from the
            ' code, appended to CONST_REP_FDMEARCHIVE.
            Dim RepTravail As String = CONST_REP_FDMEARCHIVE + Genere_Repertoire(FiltreCode)
            For Each listfich In client.ListDirectory(RepTravail)
                If listfich.IsRegularFile Then
                    ' A regular file is kept when the code appears anywhere in its full remote
                    ' path. InStr returns 0 when the code is absent and that converts to False.
                    If InStr(listfich.FullName, FiltreCode) Then
                        fdme = New selrivan.DetFich
                        fdme.Nomfich = listfich.Name
                        fdme.Taille = listfich.Length
                        fdme.DateFich = listfich.LastWriteTime
                        ' The array grows by one slot, and the new entry is stored at Count - 1
                        ' just below. The list box item is added right after, so a list index
                        ' points at the array entry for the same file.
                        ReDim Preserve ListeFichNS235517(ListeFichNS235517.Count)
                        ' Observation holds the host name and UrlFtp the full remote path.
                        ' DownloadFeuilleSSH later receives this pair to fetch the file again.
                        fdme.Observation = "serveur-archives.example"
                        fdme.UrlFtp = listfich.FullName
                        ListeFichNS235517(ListeFichNS235517.Count - 1) = fdme
                        Try
                            Me.ListBox_ns235517.Items.Add(AffDataFich(fdme))
                        Catch ex As Exception
                            traiterreur(False, "Erreur DirNS235517 :" + ex.Message + vbCrLf + ex.Source, True)
                        End Try
                    End If
                End If
            Next
        Catch ex As Exception
            traiterreur(False, "Erreur DirNS235517 :" + ex.Message + vbCrLf + ex.StackTrace, True)
        Finally
            If client IsNot Nothing Then client.Dispose()
        End Try
    End Sub

    Private Sub DirPdfRectoVerso(Optional ByVal FiltreCode As String = "*")
        Dim clef As New Cryptage.Clef
        Dim strLoginFtp As String = ""
        Dim strPwFtp As String = ""
    End Sub



    ''' <summary>
    ''' Clears both list boxes with their backing arrays, plus ListeFichNas, the share label and the
    ''' recto-verso text box. A new search therefore never mixes with earlier results.
    ''' </summary>
    Private Sub RazData()
        ReDim ListeFichNas(-1)
        Me.ListBox_ns222842.Items.Clear()
        ReDim ListeFichNS222842(-1)
        Me.ListBox_ns235517.Items.Clear()
        ReDim ListeFichNS235517(-1)
        Me.LabelPartage.Text = ""
        Me.TextPdfRectoVerso.Text = ""
    End Sub

    Private Sub ButtonCherche_Click(sender As Object, e As EventArgs) Handles ButtonCherche.Click
        Cursor.Current = Cursors.WaitCursor
        RazData()
        ' The code is uppercased and written back to the text box before it is used as the search
        ' filter.
        Me.TextBox_CodeRenc.Text = UCase(Me.TextBox_CodeRenc.Text)
        DirNS235517(TextBox_CodeRenc.Text)
        DirPdfRectoVerso(TextBox_CodeRenc.Text)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Clicking in one list clears the selection in the other. The resend, view and info handlers
    ''' then act on the list the user touched last.
    ''' </summary>
    Private Sub ListBox_ns22269_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox_ns222842.Click
        Me.ListBox_ns235517.ClearSelected()
    End Sub

    Private Sub ListBox_ns210027_SelectedIndexChanged(sender As Object, e As EventArgs)
        Me.ListBox_ns222842.ClearSelected()
        Me.ListBox_ns235517.ClearSelected()
    End Sub

    Private Sub ListBox_ns235517_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox_ns235517.Click
        Me.ListBox_ns222842.ClearSelected()
    End Sub

    Private Sub ButtonRenvoiFeuile_Click(sender As Object, e As EventArgs) Handles ButtonRenvoiFeuile.Click
        ' ListBox_ns222842 wins only when its index lies inside ListeFichNS222842. The test
        ' buttons fill that box with plain strings, so the bound check keeps such a selection from
        ' indexing the array.
        If Me.ListBox_ns222842.SelectedIndex >= 0 AndAlso Me.ListBox_ns222842.SelectedIndex < ListeFichNS222842.Length Then
            RetraiteFich(ListeFichNS222842(Me.ListBox_ns222842.SelectedIndex))
        ElseIf Me.ListBox_ns235517.SelectedIndex >= 0 Then
            RetraiteFich(ListeFichNS235517(Me.ListBox_ns235517.SelectedIndex))
        Else
            MsgBox("Veuillez sélectionner un fichier")
        End If
    End Sub
    ''' <summary>
    ''' Downloads the sheet, builds its PDFs, then writes and gzips its XML and uploads the archive
    ''' under a name built from the match code, login and server date code. Finally deletes the
    ''' local XML and gz. The upload progress form opened at the start is closed in Finally on every
    ''' exit.
    ''' </summary>
    Private Sub RetraiteFich(ByVal DataFich As selrivan.DetFich)
        Dim clef As New Cryptage.Clef
        Dim creneau() As String = {}
        Dim ErrVal, NBtest, serveur, ComptePdf, index, imin As Integer
        Dim param_creno() As String
        Dim CodeRencFich As String
        Dim Repertoire As String
        Dim strClubVis As String
        Dim xmlSave As New XMLFeuille
        Dim MsgRetour As String
        Dim Cde As Integer
        Dim ErMsg As String
        Dim imp As Boolean
        Dim msgErreurConf, Msg As String
        Dim MyTypCompet As Integer
        Dim deltajours As Integer
        Dim DatePrevueRetour As String = ""
        Dim score_vis, score_rec As Integer
        Dim ficPdf, ficPdfRectoVerso As String
        Dim NomFichier As String = ""
        Dim UrlFich As String = ""
        Dim TailleFich As Integer
        Dim UrlPdfFinale As String = ""
        Dim UrlPdfRectoVersoFinale As String = ""

        Dim nomfichmate As String = ""
        Dim checkmonHebdo As Boolean = False

        Dim vilfichiertemp, cacheRelatif, cheminCompletDestination As String
        Dim str_categ As String = ""
        FonctionsFeuille.FormVisuUpload = New Form_Anomalie
        FonctionsFeuille.FormVisuUpload.Show()
        Cursor.Current = Cursors.WaitCursor
        Try
        xmlSave.DownloadFeuilleSSH(DataFich.Observation, DataFich.UrlFtp)
        With xmlSave.feuille
            CodeRencFich = .conclusion.coderenc
            Repertoire = .conclusion.coderenc
            .LitScoreFeuille(score_vis, score_rec)
            If score_vis = 0 And score_rec = 0 Then

                ' Answering anything but Yes leaves the routine; the Finally block still closes
                ' the progress form and restores the cursor.
                If MsgBox("Score nul pour la feuille, confirmez-vous l'export", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
            End If
            ' Both player lists are sorted by name, ascending, before any PDF or XML is produced
            ' from the sheet.
            .joueurs_rec.tri("Nom", True)
            .joueurs_vis.tri("Nom", True)
            NomFichier = .GenereNomFich
            ' With an empty name the single-sided PDF is skipped, but the recto-verso one is still
            ' built as "Pdf/_RV.pdf".
            If NomFichier <> "" Then
                ficPdf = CONST_REPFEUILLES + "Pdf/" + NomFichier + ".pdf"
                .GenerePdf(ficPdf, False)
            Else
                ficPdf = ""
            End If
            ficPdfRectoVerso = CONST_REPFEUILLES + "Pdf/" + NomFichier + "_RV.pdf"
            .GenerePdf(ficPdfRectoVerso, True)
            ' The XML is written under the match code taken from the sheet's conclusion, then
            ' compressed next to it as .gz. The upload sends the .gz file.
            EcritFich(xmlSave.DataXMLue.InnerXml, CONST_REPFEUILLES + Repertoire + ".XML")
            CompressFichGz(CONST_REPFEUILLES + Repertoire + ".XML", CONST_REPFEUILLES + Repertoire + ".gz")
            Try
                ' For code ABC1234 and login " dupont ", the remote name starts "ABC1234_DUPONT_".
                ' The server date code and ".XML.gz" are appended to it.
                Dim nomfichdist As String = CodeRencFich + "_" + SaisieFeuilles.util_en_cours.login.Trim.ToUpper + "_"

                Dim CodeDateServ As String = CodeDateServeur("http://serveur-archives.example/testFdme/")
                ' Without a date code from the server, the upload is skipped. Errors inside this
                ' inner Try are also swallowed, so the local files are still deleted below.
                If CodeDateServ = "" Then Exit Try
                nomfichdist += CodeDateServ
                If FonctionsFeuille.UploadFileSSH(nomfichdist + ".XML.gz", CONST_REPFEUILLES + Repertoire + ".gz", CONST_REP_FORCEFDME, "serveur-archives.example", 22, 1, FonctionsFeuille.tab_pw, "Envoi  " + Repertoire + " vers serveur Principal") = Date.MinValue Then
                End If
            Catch ex As Exception

            End Try
            ' The temporary XML and gz are removed whether or not the upload ran. The generated
            ' PDFs under Pdf/ are left in place.
            If File.Exists(CONST_REPFEUILLES + Repertoire + ".XML") Then File.Delete(CONST_REPFEUILLES + Repertoire + ".XML")
            If File.Exists(CONST_REPFEUILLES + Repertoire + ".gz") Then File.Delete(CONST_REPFEUILLES + Repertoire + ".gz")
        End With
        Finally
        FonctionsFeuille.FormVisuUpload.Close()
        FonctionsFeuille.FormVisuUpload.Dispose()
        Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' The bar advances one step per tick only while the progress form is shown. The timer is kept
    ''' enabled and the form redrawn on every tick.
    ''' </summary>
    Private Sub TimerEvol_Tick(sender As Object, e As EventArgs) Handles TimerEvol.Tick
        If formevol.Visible = True Then
            formevol.ProgressBar.PerformStep()
        End If
        TimerEvol.Enabled = True
        formevol.Refresh()
    End Sub

    ''' <summary>
    ''' The text box is used as a regular expression here, not as a match code. Group names from
    ''' championnats that do NOT match it are listed, in GRP_NOM order.
    ''' </summary>
    Private Sub ButtonTest_Click(sender As Object, e As EventArgs) Handles ButtonTest.Click
        Dim sel As String
        Dim da As New OleDb.OleDbDataAdapter
        Dim ds As New DataSet

        Try
            Dim motif As String = TextBox_CodeRenc.Text
            Dim r As Regex
            Dim item As String
            r = New Text.RegularExpressions.Regex(motif)
            Call ConnecteBase()
            sel = "SELECT  GRP_NOM from championnats order by GRP_NOM"
            da.SelectCommand = New OleDb.OleDbCommand(sel, connex)
            da.Fill(ds)
            Me.ListBox_ns222842.Items.Clear()
            For Each r1 As DataRow In ds.Tables(0).Rows

                item = (CStr(r1.Item("GRP_NOM")))
                If Not r.IsMatch(item) Then
                    ListBox_ns222842.Items.Add(item)
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' For each ConfigPubs row, the advertising file named in NomFichPub is downloaded from the
    ''' cache URL if missing under the local Pubs folder. A line is listed only when the file
    ''' already exists or the download succeeds. An exception in one row is caught so the remaining
    ''' rows are still processed.
    ''' </summary>
    Private Sub Button_TestPub_Click(sender As Object, e As EventArgs) Handles Button_TestPub.Click
        Dim sel As String
        Dim da As New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim Rw As DataRow
        Dim pattern As String
        Dim NomFichPub As String = ""
        Try
            Dim motif As String = TextBox_CodeRenc.Text
            Call ConnecteBase()
            sel = "SELECT  * from ConfigPubs order by FiltreID"
            da.SelectCommand = New OleDb.OleDbCommand(sel, connex)
            da.Fill(ds)
            Me.ListBox_ns222842.Items.Clear()
            For Each r1 As DataRow In ds.Tables(0).Rows
                Rw = r1
                Try
                    pattern = Rw.Item("FiltreChamp")
                    Dim r2 As Regex = New Text.RegularExpressions.Regex(pattern)
                Catch ex As Exception

                End Try

                Try
                    pattern = Rw.Item("FiltreClub")
                    Dim r2 As Regex = New Text.RegularExpressions.Regex(pattern)
                Catch ex As Exception

                End Try
                Try
                    NomFichPub = Rw.Item("NomFichPub")


                    If Not File.Exists(CONST_REPDATA + "Pubs/" + NomFichPub) Then
                        If DownloadFileOk(CONST_REPDATA + "Pubs/" + NomFichPub,
                               CONST_URLCACHE + "Pubs/" + NomFichPub) Then
                            ListBox_ns222842.Items.Add(Rw.Item("FiltreId") & "->Fichier telechargé:" & NomFichPub)
                        End If
                    Else
                        ListBox_ns222842.Items.Add(Rw.Item("FiltreId") & "->Fichier existant:" & NomFichPub)
                    End If
                Catch ex As Exception

                End Try


            Next

        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
        End Try
    End Sub

    Private Sub ButtonCreeRep_Click(sender As Object, e As EventArgs) Handles ButtonCreeRep.Click
        ' The subdirectory tree is created under this fixed local path.
        Cree_Sous_Repertoires("C:\fdme\www\nas\fdmetraite\")


    End Sub
    ''' <summary>
    ''' Access rule: type 1 builds {""} against the filter "", which always matches. Type 2 compares
    ''' the first 2 characters of STR_NUM, and type 3 the first 4, with the codes LitFiltreCodeXML
    ''' returns at that length. For example, STR_NUM "7512..." gives "75" for type 2. Other types
    ''' leave silently.
    ''' </summary>
    Private Sub AffPdfXML(ByVal dataFich As selrivan.DetFich)
        Dim xmlVisu As New XMLFeuille
        Try


            Cursor.Current = Cursors.WaitCursor
            xmlVisu.DownloadFeuilleSSH(dataFich.Observation, dataFich.UrlFtp)
            Dim Filtre As String = ""
            Dim tabfiltre() As String = {}
            Select Case SaisieFeuilles.util_en_cours.struct.STR_TYP
                Case 1
                    Filtre = ""
                    tabfiltre = {""}
                Case 2
                    ' A STR_NUM shorter than the requested length makes Substring throw, and the
                    ' Catch below then reports it through traiterreur.
                    Filtre = SaisieFeuilles.util_en_cours.struct.STR_NUM.Substring(0, 2)
                    tabfiltre = xmlVisu.LitFiltreCodeXML(2)
                Case 3
                    Filtre = SaisieFeuilles.util_en_cours.struct.STR_NUM.Substring(0, 4)
                    tabfiltre = xmlVisu.LitFiltreCodeXML(4)
                Case Else
                    Exit Sub
            End Select
            If Array.IndexOf(tabfiltre, Filtre) >= 0 Then

                Dim FichPdf As String = ""

                xmlVisu.feuille.GenerePdf(FichPdf, True)

                ' The PDF is opened with the system's associated application, and only when the
                ' file exists.
                If File.Exists(FichPdf) Then
                    System.Diagnostics.Process.Start(FichPdf)
                End If
            Else
                MsgBox("Vous ne disposez pas des droits pour acceder à la feuille", vbOKOnly)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur AffPdfXML: -> " + ex.Message + vbCrLf + ex.StackTrace, True)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PictureVisuXML_Click(sender As Object, e As EventArgs) Handles PictureVisuXML.Click
        If Not IsNothing(SaisieFeuilles.util_en_cours.struct) Then
            If Me.ListBox_ns222842.SelectedIndex >= 0 AndAlso Me.ListBox_ns222842.SelectedIndex < ListeFichNS222842.Length Then
                AffPdfXML(ListeFichNS222842(Me.ListBox_ns222842.SelectedIndex))
            ElseIf Me.ListBox_ns235517.SelectedIndex >= 0 Then
                AffPdfXML(ListeFichNS235517(Me.ListBox_ns235517.SelectedIndex))
            Else
                MsgBox("Veuillez sélectionner un fichier")
            End If
        End If
    End Sub

    Private Sub Button_Info_Click(sender As Object, e As EventArgs) Handles Button_Info.Click

        ' Nothing happens when the current user has no structure. Otherwise, the selection is
        ' resolved with the same precedence and bound check as for viewing and resending.
        If Not IsNothing(SaisieFeuilles.util_en_cours.struct) Then
            If Me.ListBox_ns222842.SelectedIndex >= 0 AndAlso Me.ListBox_ns222842.SelectedIndex < ListeFichNS222842.Length Then
                AffInfoXML(ListeFichNS222842(Me.ListBox_ns222842.SelectedIndex))
            ElseIf Me.ListBox_ns235517.SelectedIndex >= 0 Then
                AffInfoXML(ListeFichNS235517(Me.ListBox_ns235517.SelectedIndex))
            Else
                MsgBox("Veuillez sélectionner un fichier")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Applies the same structure-code check as AffPdfXML, but without a Try block. A download
    ''' failure or a too-short STR_NUM propagates to the click handler.
    ''' </summary>
    Private Sub AffInfoXML(ByVal dataFich As selrivan.DetFich)
        Dim Xml_a_valider As New XMLFeuille
        Cursor.Current = Cursors.WaitCursor
        Xml_a_valider.DownloadFeuilleSSH(dataFich.Observation, dataFich.UrlFtp)
        Dim Filtre As String = ""
        Dim tabfiltre() As String = {}
        Select Case SaisieFeuilles.util_en_cours.struct.STR_TYP
            Case 1
                Filtre = ""
                tabfiltre = {""}
            Case 2
                Filtre = SaisieFeuilles.util_en_cours.struct.STR_NUM.Substring(0, 2)
                tabfiltre = Xml_a_valider.LitFiltreCodeXML(2)
            Case 3
                Filtre = SaisieFeuilles.util_en_cours.struct.STR_NUM.Substring(0, 4)
                tabfiltre = Xml_a_valider.LitFiltreCodeXML(4)
            Case Else
                Exit Sub
        End Select
        If Array.IndexOf(tabfiltre, Filtre) >= 0 Then
            ' The parsed sheet is handed to the info form through its XmlFdme property before the
            ' form is shown.
            Form_info_XML.XmlFdme = Xml_a_valider
            Form_info_XML.Show()
        Else
            MsgBox("Vous ne disposez pas des droits pour acceder à la feuille", vbOKOnly)
        End If
        Cursor.Current = Cursors.Default
    End Sub


End Class
