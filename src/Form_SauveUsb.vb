''' <summary>
''' Copies a sheet's saved files to every USB key plugged in, driven by the ActionUsb state. Once
''' the form is shown, DialogUsb and ActionUsb decide whether to start copying at once, to ask
''' first, or to close with ActionUsb set to 0. TesteSauvegarde scans the drives, waits in state 2
''' while no key is present, and calls SauveUsb for each key found. It then sets state 3 so the next
''' Oui asks for another key. The Oui button re-enters TesteSauvegarde, and the Non button closes
''' the form. The feuille field must be set before any copy, because every source and destination
''' name is built from it.
''' </summary>
Public Class Form_SauveUsb
    ''' <summary>
    ''' States that are set: 0 means abandoned or closed without copying, 1 and 4 mean scan and
    ''' copy, 2 means waiting for a key, and 3 means a copy is done and another key is offered.
    ''' </summary>
    Public ActionUsb As Integer = 1 ' 1 sauvegarde
    '                                2 attente insertion clef usb
    Public feuille As selrivan.feuille
    ''' <summary>
    ''' When False, the form closes as soon as it is shown, leaves ActionUsb at 0 and copies
    ''' nothing.
    ''' </summary>
    Public DialogUsb As Boolean = True


    ' Run once the form is shown: Mono maps a dialog only after Load, so a wait for a key begun
    ' in Load kept the dialog and its "Abandon" unseen.
    Private Sub FormSauveUsb_Load(sender As Object, e As EventArgs) Handles MyBase.Shown
        If DialogUsb Then
            ButtonNon.Visible = True
            ButtonOui.Visible = True
            ' Any starting value other than 1 only shows the question, then resets the state to 1
            ' so that Oui starts a normal scan.
            If ActionUsb = 1 Then
                ' TesteSauvegarde waits for a key only while the form is visible, so visibility is
                ' forced before the call.
                Me.Visible = True
                TesteSauvegarde(True)
            Else
                LabelActionUsb.Text = "Sauvegarde effectuée,Souhaitez-vous sauvegarder la feuille sur clef USB ?"
                ActionUsb = 1
            End If
        Else
            ActionUsb = 0
            Me.Close()
        End If
    End Sub

    Private Sub ButtonOui_Click(sender As Object, e As EventArgs) Handles ButtonOui.Click
        TesteSauvegarde(True)

    End Sub

    ''' <summary>
    ''' Cases 1 and 4 scan the drives and copy to every key found. Case 3 only asks for another key and
    ''' moves to 4. Other states do nothing.
    ''' </summary>
    Public Sub TesteSauvegarde(Optional dialogUsb As Boolean = True)
        Dim listeclefs() As Object
        Select Case ActionUsb
            Case 1, 4
                ButtonOui.Visible = False
                ButtonNon.Text = "Abandon"
                ButtonNon.Visible = True
                Dim objFSO = CreateObject("Scripting.FileSystemObject")
                listeclefs = {}
                For Each drive In objFSO.Drives
                    If EstClefUsb(drive) Then
                        ' Both branches grow the array by one slot: ReDim to the current Count
                        ' keeps the old entries and adds one. With two keys stored, the upper
                        ' bound becomes 2, giving three slots, and the drive goes in the last one.
                        If listeclefs.Count = 0 Then
                            ReDim Preserve listeclefs(0)
                        Else
                            ReDim Preserve listeclefs(listeclefs.Count)
                        End If
                        listeclefs(listeclefs.Count - 1) = drive
                    End If
                Next
                If listeclefs.Count = 0 Then
                    ' Without a dialog, or when the form is hidden, finding no key returns quietly
                    ' and leaves ActionUsb unchanged.
                    If dialogUsb And Me.Visible Then
                        LabelActionUsb.Text = "Attente insertion clef usb"
                        ActionUsb = 2
                        ' This loop keeps the form responsive while it waits. It ends when Abandon
                        ' sets ActionUsb to 0, or when a key is found, which sets it to 1.
                        Do Until ActionUsb <> 2
                            Application.DoEvents()
                            For Each drive In objFSO.Drives
                                If ActionUsb = 2 AndAlso EstClefUsb(drive) Then ActionUsb = 1
                            Next
                        Loop
                        If ActionUsb = 0 Then Exit Sub
                        ' Calling again in state 1 rescans, so the key just inserted takes the
                        ' normal copy path.
                        TesteSauvegarde(dialogUsb)
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                ElseIf listeclefs.Count >= 1 Then
                    LabelActionUsb.Text = "Sauvegarde en cours"
                    ' Every key gets the same files. A failure on one key is reported inside
                    ' SauveUsb and does not stop the copy to the others.
                    For Each item In listeclefs
                        SauveUsb(item)
                    Next
                End If
                ' State 3 makes the next Oui run Case 3, which asks for another key.
                ActionUsb = 3
                Cursor.Current = Cursors.Default
                LabelActionUsb.Text = "Sauvegarde effectuée ,Souhaitez-vous sauvegarder la feuille sur une autre clef USB ?"
                ButtonOui.Visible = True
                ButtonNon.Text = "Non"
                ButtonNon.Visible = True
            Case 3
                LabelActionUsb.Text = "Veuillez introduire une autre clef USB !"
                ButtonOui.Visible = True
                ButtonNon.Text = "Abandon"
                ActionUsb = 4
        End Select
    End Sub

    Private Sub ButtonNon_Click(sender As Object, e As EventArgs) Handles ButtonNon.Click
        ' Only state 2 needs ActionUsb set to 0. This click is handled through DoEvents inside the
        ' wait loop, and the 0 is what ends that loop and stops the rescan.
        Select Case ActionUsb
            Case 2
                ActionUsb = 0
                Me.Close()
            Case Else
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Copies the .fdme and then the PDFs into CONST_NOMREPFEUILLES on the key, overwriting any
    ''' file with the same name. Source paths join CONST_REPFEUILLES to a name with no separator, so
    ''' it must end with a separator.
    ''' </summary>
    Public Sub SauveUsb(ByRef drivelu As Object)
        Try
            Dim x As New XMLFeuille
            Dim cheminSource = ""
            cheminSource = CONST_REPFEUILLES & feuille.CreeNomFich(".fdme")
            Dim cheminDestination = My.Computer.FileSystem.CombinePath(drivelu.path, CONST_NOMREPFEUILLES) & "/" & feuille.CreeNomFich(".fdme")
            ' The folder is created first because File.Copy does not create missing directories.
            If Not System.IO.Directory.Exists(My.Computer.FileSystem.CombinePath(drivelu.path, CONST_NOMREPFEUILLES)) Then
                System.IO.Directory.CreateDirectory(My.Computer.FileSystem.CombinePath(drivelu.path, CONST_NOMREPFEUILLES))
            End If
            If System.IO.File.Exists(cheminSource) Then
                System.IO.File.Copy(cheminSource, cheminDestination, True)
            Else
                ' A missing sheet file is reported, but the PDFs are still tried.
                traiterreur(False, "Erreur sauvegarde  feuille sur USB / Feuille " & cheminSource & " absente " & vbCrLf, True)
            End If

            ' PDF names come from GenereNomFich, not CreeNomFich. The plain PDF goes to pdf/ and
            ' the _RV one goes to Pdf_Confidentiels/. A PDF that does not exist is skipped without
            ' any message.
            cheminSource = CONST_REPFEUILLES & "Pdf/" & feuille.GenereNomFich() & ".pdf"
            If System.IO.File.Exists(cheminSource) Then
                If Not System.IO.Directory.Exists(My.Computer.FileSystem.CombinePath(drivelu.path, CONST_NOMREPFEUILLES) & "/pdf/") Then
                    System.IO.Directory.CreateDirectory(My.Computer.FileSystem.CombinePath(drivelu.path, CONST_NOMREPFEUILLES) & "/pdf/")
                End If
                cheminDestination = My.Computer.FileSystem.CombinePath(drivelu.path, CONST_NOMREPFEUILLES) & "/pdf/" & feuille.GenereNomFich() & ".pdf"
                System.IO.File.Copy(cheminSource, cheminDestination, True)
            End If
            cheminSource = CONST_REPFEUILLES & "Pdf/" & feuille.GenereNomFich() & "_RV.pdf"
            If System.IO.File.Exists(cheminSource) Then
                If Not System.IO.Directory.Exists(My.Computer.FileSystem.CombinePath(drivelu.path, CONST_NOMREPFEUILLES) & "/Pdf_Confidentiels/") Then
                    System.IO.Directory.CreateDirectory(My.Computer.FileSystem.CombinePath(drivelu.path, CONST_NOMREPFEUILLES) & "/Pdf_Confidentiels/")
                End If
                cheminDestination = My.Computer.FileSystem.CombinePath(drivelu.path, CONST_NOMREPFEUILLES) & "/Pdf_Confidentiels/" & feuille.GenereNomFich() & "_RV.pdf"
                System.IO.File.Copy(cheminSource, cheminDestination, True)
            End If
        Catch ex As Exception
            ' Any exception, such as a key removed partway through, stops the remaining copies for
            ' this key only.
            traiterreur(False, "Erreur sauvegarde  feuille sur USB " & ex.Message, True)
        End Try
    End Sub


End Class
