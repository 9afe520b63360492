Imports OleDb
Imports SaisieFeuilleHand.Cryptage
Imports SaisieFeuilleHand.selrivan

Public Class Form_Signature
    ''' <summary>
    ''' Keys found by the last scan, filtered on the current licence number. List box rows are added
    ''' in the same order, so a selected index maps straight back to an entry here.
    ''' </summary>
    Private listecleflue As ListeClef
    Private util_en_cours As utilisfeuille

    ''' <summary>
    ''' The signature being edited. The caller must set it before the form loads, because Load reads
    ''' signature.lic and signature.ACTIVE at once. ACTIVE decides whether each action signs or
    ''' cancels.
    ''' </summary>
    Public signature As signature
    Public filtreLicNum As String = ""

    ''' <summary>
    ''' Focus is moved to the password box each time the form is activated, with DoEvents letting
    ''' pending messages run between the two focus calls.
    ''' </summary>
    Private Sub Formsignature_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Me.Focus()
        My.Application.DoEvents()
        TextBoxPassword.Focus()
        My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Once closed, the form is disposed, so each signature edit needs a new instance.
    ''' </summary>
    Private Sub Formsignature_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Private Sub FormConnexion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A licensed member shows as "number : NAME firstname". With an empty licence number, only
        ' the name and first name are shown.
        If signature.lic.NumLicence <> "" Then Text_Licencie.Text = signature.lic.NumLicence & " : " & signature.lic.nom.ToUpper & " " & signature.lic.prenom.ToLower Else Text_Licencie.Text = signature.lic.nom & " " & signature.lic.prenom
        ' An active signature can only be cancelled, so the confirmation field is hidden. Signing
        ' needs the password typed twice.
        If signature.ACTIVE Then
            Label_Confirm.Visible = False
            TextBoxConfirmPassword.Visible = False
            ButtonConnect.Text = "Annulation Signature"
        Else
            ButtonConnect.Text = "Signature"
            TextBoxConfirmPassword.Visible = True
        End If
        TextBoxPassword.Text = ""
        TextBoxConfirmPassword.Text = ""
        listecleflue = New ListeClef
        ListBoxClef.Items.Clear()
        GroupBoxSelClef.Visible = False
        GroupConnexion.Visible = True
        util_en_cours = SaisieFeuilles.util_en_cours
        ' BeginInvoke queues the key scan to run after Load returns. True marks it as automatic,
        ' so finding no key falls back to the password panel without a message.
        BeginInvoke(New Action(Of Boolean)(AddressOf detecte_usb), True)
    End Sub

    ''' <summary>
    ''' Scans for keys matching the licence number. With none, it returns to the password panel.
    ''' With exactly one, it signs or cancels at once. With several, it fills the list box for
    ''' ButtonSelClef_Click.
    ''' </summary>
    Public Sub detecte_usb(Optional ModeAuto As Boolean = True)
        Dim adr As New OleDbDataAdapter()
        Dim ds As New DataSet()
        GroupConnexion.Visible = False
        GroupBoxSelClef.Visible = True
        listecleflue = New ListeClef
        listecleflue.InitListeFiltre(signature.lic.NumLicence, 0)
        If listecleflue.listeclef.Count <= 0 Then
            If ModeAuto = False Then
                ' Only the manual scan from ButtonImportUsb reports the absence. The automatic
                ' scan at load stays silent.
                traiterreur(False, "Pas de clef détectée", True)
            End If
            GroupBoxSelClef.Visible = False
            GroupConnexion.Visible = True
            Exit Sub
        Else
            If listecleflue.listeclef.Count = 1 Then
                ' The connection opened here is closed by DeconnecteBase after the Try, whether
                ' the key was read or an error was caught.
                ConnecteBase("")
                Dim cle As Clef = listecleflue.listeclef(0)
                Try
                    If signature.ACTIVE Then
                        ' Cancelling requires the key's trimmed password hash and its licence
                        ' number to match the stored signature.
                        If (Trim(signature.MD5_PASSWORD) = Trim(cle.md5Password)) And (signature.lic.NumLicence = cle.NumLicence) Then
                            Dim oldlic As lic = signature.lic
                            ' If the key's LIC_ID is not found, the previous licensee is restored
                            ' so the IND_ID comparison below still has an object.
                            signature.lic = Data.listelicencie.chercheID(cle.LIC_ID)
                            If IsNothing(signature.lic) Then
                                signature.lic = oldlic
                            End If
                            ' State changes only when the key's individual matches the licensee.
                            ' Otherwise the menu is still refreshed and the form closed with the
                            ' signature untouched.
                            If signature.lic.IND_ID = cle.IND_ID Then
                                signature.MD5_PASSWORD = cle.md5Password
                                signature.USB_ID = cle.ClefMaterielle
                                signature.ACTIVE = False
                                Log_Action("annulation signature clef usb:" & signature.lic.NumLicence)
                            End If
                        End If
                    Else
                        Dim oldlic As lic = signature.lic
                        signature.lic = Data.listelicencie.chercheID(cle.LIC_ID)
                        If IsNothing(signature.lic) Then
                            signature.lic = oldlic
                        End If
                        If signature.lic.IND_ID = cle.IND_ID Then
                            signature.MD5_PASSWORD = cle.md5Password
                            signature.USB_ID = cle.ClefMaterielle
                            signature.ACTIVE = True
                            Log_Action("Signature clef usb:" & signature.lic.NumLicence)
                        End If
                    End If
                    SaisieFeuilles.affmenu()
                    Me.Close()
                Catch ex As Exception
                    traiterreur(False, "Erreur de lecture clef  " & ControlChars.NewLine & ex.Message, True)
                End Try
                DeconnecteBase()
            Else
                ListBoxClef.Items.Clear()
                For Each cle As Clef In listecleflue.listeclef
                    With cle
                        ' Each row shows the key holder and the name of their structure, looked up
                        ' by STR_ID.
                        ListBoxClef.Items.Add(.Nom & " " & .Prenom & " -> " & Data.listestructures.chercheID(.STR_ID).STR_NOM)
                        TextBoxindexclef.Text = ""
                    End With
                Next
            End If
        End If
    End Sub

    Private Sub ButtonImportUsb_Click(sender As Object, e As EventArgs) Handles ButtonImportUsb.Click
        detecte_usb(False)
    End Sub

    Private Sub ButtonConnect_Click(sender As Object, e As EventArgs) Handles ButtonConnect.Click
        If signature.ACTIVE Then
            ' Cancelling accepts the password as typed, upper-cased or lower-cased, or any input
            ' when the stored hash is empty.
            If (signature.MD5_PASSWORD = MD5(TextBoxPassword.Text)) Or (signature.MD5_PASSWORD = MD5(TextBoxPassword.Text.ToUpper)) Or (signature.MD5_PASSWORD = MD5(TextBoxPassword.Text.ToLower)) Or (signature.MD5_PASSWORD = "") Then
                signature.ACTIVE = False
                Log_Action("Annulation signature manu :" & signature.lic.NumLicence)
            Else
                ' The form still closes after this message, leaving the signature active.
                MsgBox("mot de passe " & TextBoxPassword.Text & "incorrect: ")
            End If
        Else
            ' A four-character password such as "Abcd" passes this check, while "Abc" is refused.
            ' The hash is taken of the text exactly as typed.
            If TextBoxPassword.Text.Length < 4 Then
                MsgBox("Le mot de passe doit comporter plus de 4 caracteres")
                Exit Sub
            End If
            If TextBoxConfirmPassword.Text <> TextBoxPassword.Text Then
                MsgBox("Mot de Passe et Confirmation non identiques")
                Exit Sub
            End If
            signature.MD5_PASSWORD = MD5(TextBoxPassword.Text)
            signature.ACTIVE = True
            Log_Action("Signature manu:" & signature.lic.NumLicence)
        End If
        Me.Close()
    End Sub

    Private Sub ButtonSelClef_Click(sender As Object, e As EventArgs) Handles ButtonSelClef.Click
        Dim cle As Clef
        Try
            If ListBoxClef.SelectedIndex >= 0 Then
                Dim t1 = ListBoxClef.SelectedIndex
                ' The selected index is valid in listeclef because the list box rows were added in
                ' the same order.
                cle = listecleflue.listeclef(ListBoxClef.SelectedIndex)
                If signature.ACTIVE Then
                    ' Here the hash and licence number are compared without trimming.
                    If (signature.MD5_PASSWORD = cle.md5Password) And (signature.lic.NumLicence = cle.NumLicence) Then
                        signature.lic = Data.listelicencie.chercheID(cle.LIC_ID)
                        ' If the lookup returns Nothing, reading LIC_ID throws and the Catch below
                        ' reports it, leaving ACTIVE unchanged. A returned licensee whose ID
                        ' differs gets its fields overwritten from the key.
                        If signature.lic.LIC_ID <> cle.LIC_ID Then
                            signature.lic.LIC_ID = cle.LIC_ID
                            signature.lic.IND_ID = cle.IND_ID
                            signature.lic.nom = cle.Nom
                            signature.lic.prenom = cle.Prenom
                            signature.lic.NumLicence = cle.NumLicence
                        End If
                        signature.MD5_PASSWORD = cle.md5Password
                        signature.USB_ID = cle.ClefMaterielle
                        signature.ACTIVE = False
                        Log_Action("annulation signature clef usb:" & signature.lic.NumLicence)
                    End If
                Else
                    signature.lic = Data.listelicencie.chercheID(cle.LIC_ID)
                    If signature.lic.LIC_ID <> cle.LIC_ID Then
                        signature.lic.LIC_ID = cle.LIC_ID
                        signature.lic.IND_ID = cle.IND_ID
                        signature.lic.nom = cle.Nom
                        signature.lic.prenom = cle.Prenom
                        signature.lic.NumLicence = cle.NumLicence
                    End If
                    signature.MD5_PASSWORD = cle.md5Password
                    signature.USB_ID = cle.ClefMaterielle
                    signature.ACTIVE = True
                    Log_Action("Signature clef usb:" & signature.lic.NumLicence)
                End If
                ' The form closes only when a row is selected. Clicking with no selection does
                ' nothing.
                Me.Close()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur signature Button_SelClick" & ex.Message, True)
        End Try
    End Sub

    Private Sub ButtonAbandon_Click(sender As Object, e As EventArgs) Handles ButtonAbandon.Click
        ' Closes without changing the signature.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Abandon du choix de clef : retour à la signature par mot de passe.
    ''' </summary>
    Private Sub ButtonClefAbandon_Click(sender As Object, e As EventArgs) Handles ButtonClefAbandon.Click
        GroupBoxSelClef.Visible = False
        GroupConnexion.Visible = True
    End Sub

End Class
