Imports System.Net.Mail

''' <summary>
''' Envoi par mail du fichier zip des feuilles (nomfichmail) préparé par EnvoieDataMail. Les
''' adresses viennent de CONST_STRMAILEXPE / CONST_STRMAILDESTI (My.Settings) ; le message part par
''' le serveur SMTP de la configuration du programme (App.config, mailSettings).
''' </summary>
Public Class Form_EnvoiMail

    ''' <summary>
    ''' Path of the attachment; ButtonEnvoi_Click checks that it exists, so if it is left empty or
    ''' points to a missing file, nothing is sent.
    ''' </summary>
    Public nomfichmail As String = ""

    Private Sub Form_EnvoiMail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextExpe.Text = CONST_STRMAILEXPE
        TextDesti.Text = CONST_STRMAILDESTI
    End Sub

    Private Sub ButtonEnvoi_Click(sender As Object, e As EventArgs) Handles ButtonEnvoi.Click
        Dim Expe As String = TextExpe.Text.Trim
        Dim Desti As String = TextDesti.Text.Trim
        ' Only the recipient is checked for an "@"; the sender only needs to be non-empty.
        If Expe = "" Or Desti = "" Or InStr(Desti, "@") = 0 Then
            MsgBox("Veuillez saisir l'adresse de l'expéditeur et celle du destinataire", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not IO.File.Exists(nomfichmail) Then
            MsgBox("Fichier " & nomfichmail & " introuvable", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Using disposes the message, which also releases the attachment opened on
            ' nomfichmail.
            Using Message As New MailMessage(Expe, Desti)
                Message.Subject = "Feuilles de match du " & Now.ToString("dd/MM/yyyy HH:mm")
                Message.BodyEncoding = System.Text.Encoding.UTF8
                Dim Corps As New System.Text.StringBuilder
                ' The mail body lists each ListBoxFeuille item on its own line.
                For Each ligne In ListBoxFeuille.Items
                    Corps.AppendLine(ligne.ToString)
                Next
                Message.Body = Corps.ToString
                Message.Attachments.Add(New Attachment(nomfichmail))
                Dim Serveur As New SmtpClient()
                Serveur.Send(Message)
            End Using
            ' The addresses are stored only after Send succeeds; a failure jumps to the Catch and
            ' the previous addresses stay.
            CONST_STRMAILEXPE = Expe
            CONST_STRMAILDESTI = Desti
            My.Settings.StrMailExpe = Expe
            My.Settings.StrMailDesti = Desti
            Log_Action("Envoi mail feuilles vers " & Desti)
            Me.Cursor = Cursors.Default
            MsgBox("Les feuilles ont été envoyées à " & Desti)
            Me.Close()
        Catch ex As Exception
            ' The cursor is restored on both paths. On failure the form stays open, so the user
            ' can correct the addresses and send again.
            Me.Cursor = Cursors.Default
            traiterreur(False, "Erreur envoi mail " & vbCrLf & ex.Message, True)
        End Try
    End Sub

    Private Sub ButtonAbandon_Click(sender As Object, e As EventArgs) Handles ButtonAbandon.Click
        Me.Close()
    End Sub

End Class
