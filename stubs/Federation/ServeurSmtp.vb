' Stand-in for the federation's mail server: an SMTP server on 127.0.0.1 that accepts every message
' (any sender, any recipient, AUTH accepted whatever the credentials) and keeps each one as a
' .eml file in the state folder.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module ServeurSmtp
    Private dossier As String
    Private compteur As Integer

    Public Sub Demarre(port As Integer, dossierMails As String)
        dossier = dossierMails
        Directory.CreateDirectory(dossier)
        Dim ecoute As New TcpListener(IPAddress.Loopback, port)
        ecoute.Start()
        Task.Run(Async Function()
                     While True
                         Dim client = Await ecoute.AcceptTcpClientAsync()
                         Dim t = Task.Run(Function() Session(client))
                     End While
                 End Function)
    End Sub

    Private Async Function Session(client As TcpClient) As Task
        Try
            Using client
                Dim flux = client.GetStream()
                Dim lecteur As New StreamReader(flux, Encoding.Latin1)
                Dim ecrivain As New StreamWriter(flux, Encoding.Latin1) With {.NewLine = vbCrLf, .AutoFlush = True}
                Await ecrivain.WriteLineAsync("220 smtp.federation.example ESMTP (stand-in)")
                Dim expediteur = "", destinataires As New List(Of String)
                While True
                    Dim ligne = Await lecteur.ReadLineAsync()
                    If ligne Is Nothing Then Exit While
                    Dim cmd = ligne.ToUpperInvariant()
                    If cmd.StartsWith("EHLO") Then
                        Await ecrivain.WriteLineAsync("250-smtp.federation.example")
                        Await ecrivain.WriteLineAsync("250-AUTH PLAIN LOGIN")
                        Await ecrivain.WriteLineAsync("250 8BITMIME")
                    ElseIf cmd.StartsWith("HELO") Then
                        Await ecrivain.WriteLineAsync("250 smtp.federation.example")
                    ElseIf cmd.StartsWith("AUTH LOGIN") Then
                        ' Any user name and password.
                        Dim reste = ligne.Substring(10).Trim()
                        If reste = "" Then
                            Await ecrivain.WriteLineAsync("334 VXNlcm5hbWU6")
                            Await lecteur.ReadLineAsync()
                        End If
                        Await ecrivain.WriteLineAsync("334 UGFzc3dvcmQ6")
                        Await lecteur.ReadLineAsync()
                        Await ecrivain.WriteLineAsync("235 2.7.0 Authentication successful")
                    ElseIf cmd.StartsWith("AUTH") Then
                        If cmd.Trim() = "AUTH PLAIN" Then
                            Await ecrivain.WriteLineAsync("334 ")
                            Await lecteur.ReadLineAsync()
                        End If
                        Await ecrivain.WriteLineAsync("235 2.7.0 Authentication successful")
                    ElseIf cmd.StartsWith("MAIL FROM:") Then
                        expediteur = ligne.Substring(10).Trim()
                        destinataires.Clear()
                        Await ecrivain.WriteLineAsync("250 2.1.0 OK")
                    ElseIf cmd.StartsWith("RCPT TO:") Then
                        destinataires.Add(ligne.Substring(8).Trim())
                        Await ecrivain.WriteLineAsync("250 2.1.5 OK")
                    ElseIf cmd = "DATA" Then
                        Await ecrivain.WriteLineAsync("354 End data with <CR><LF>.<CR><LF>")
                        Dim sb As New StringBuilder
                        While True
                            Dim l = Await lecteur.ReadLineAsync()
                            ' If the client disconnects before the closing dot, the partial text
                            ' is still handed to Garde and saved, whereas a standard SMTP server
                            ' drops a message whose end marker never came.
                            If l Is Nothing OrElse l = "." Then Exit While
                            If l.StartsWith("..") Then l = l.Substring(1)
                            sb.Append(l).Append(vbCrLf)
                        End While
                        Dim nom = Garde(expediteur, destinataires, sb.ToString())
                        Await ecrivain.WriteLineAsync("250 2.0.0 OK queued as " & nom)
                    ElseIf cmd = "RSET" Then
                        expediteur = "" : destinataires.Clear()
                        Await ecrivain.WriteLineAsync("250 OK")
                    ElseIf cmd = "NOOP" Then
                        Await ecrivain.WriteLineAsync("250 OK")
                    ElseIf cmd = "QUIT" Then
                        Await ecrivain.WriteLineAsync("221 Bye")
                        Exit While
                    ElseIf cmd.StartsWith("STARTTLS") Then
                        Await ecrivain.WriteLineAsync("454 TLS not available")
                    Else
                        Await ecrivain.WriteLineAsync("502 Command not implemented")
                    End If
                End While
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("SMTP : " & ex.Message)
        End Try
    End Function

    ''' <summary>Writes the message, headed by the envelope, as &lt;date&gt;_&lt;n&gt;.eml; returns its name.</summary>
    Private Function Garde(expediteur As String, destinataires As List(Of String), message As String) As String
        Dim n = Threading.Interlocked.Increment(compteur)
        Dim nom = Date.Now.ToString("yyyyMMdd_HHmmss") & "_" & n.ToString("0000") & ".eml"
        Dim entete = "X-Envelope-From: " & expediteur & vbCrLf & "X-Envelope-To: " & String.Join(", ", destinataires) & vbCrLf
        File.WriteAllText(Path.Combine(dossier, nom), entete & message, Encoding.Latin1)
        Console.WriteLine(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " SMTP " & expediteur & " -> " & String.Join(", ", destinataires) & " : " & nom)
        Return nom
    End Function
End Module
