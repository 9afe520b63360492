' Stand-in for the federation's SFTP servers (fdme-server, serveur-archives, serveur-archive,
' files): an SSH server (Microsoft.DevTunnels.Ssh) on 127.0.0.1 that accepts any login and password
' and serves the SFTP subsystem (version 3, written here) over one folder tree of the state folder,
' with the operations SSH.NET's SftpClient uses: realpath, stat, list, upload, download, rename,
' delete, mkdir, rmdir. A sheet put in an import folder (ImportFDME/fdme, ImportFDME/Forcefdme) is
' also filed in the archive /home/fdmeuser/fdme/A/B/C/D/ by the first four letters of its match code,
' as the federation's own processing would.
Imports System.IO
Imports System.Net
Imports System.Security.Claims
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports Microsoft.DevTunnels.Ssh
Imports Microsoft.DevTunnels.Ssh.Algorithms
Imports Microsoft.DevTunnels.Ssh.Events
Imports Microsoft.DevTunnels.Ssh.Messages
Imports CleRsa = System.Security.Cryptography.RSA
Imports AlgoRsa = Microsoft.DevTunnels.Ssh.Algorithms.Rsa
Imports SshServerTcp = Microsoft.DevTunnels.Ssh.Tcp.SshServer

''' <summary>
''' The "ssh-rsa" host key algorithm (RSA with SHA-1 signatures): the only RSA one that SSH.NET 2020
''' knows, and under Mono its ECDSA keys are not usable, so the host key is offered this way.
''' </summary>
Public Class RsaSha1
    Inherits PublicKeyAlgorithm

    Public Sub New()
        MyBase.New("ssh-rsa", "ssh-rsa", "SHA1")
    End Sub

    Public Overrides Function CreateKeyPair() As IKeyPair
        Return New AlgoRsa.KeyPair(Nothing)
    End Function

    Public Overrides Function GenerateKeyPair(Optional keySizeInBits As Integer? = Nothing) As IKeyPair
        Return New AlgoRsa.KeyPair(If(keySizeInBits, 2048))
    End Function

    Public Overrides Function CreateSigner(keyPair As IKeyPair) As ISigner
        Return New Signataire(CType(keyPair, AlgoRsa.KeyPair))
    End Function

    Public Overrides Function CreateVerifier(keyPair As IKeyPair) As IVerifier
        Return New Signataire(CType(keyPair, AlgoRsa.KeyPair))
    End Function

    Private Class Signataire
        Implements ISigner, IVerifier
        Private ReadOnly cle As CleRsa

        Public Sub New(kp As AlgoRsa.KeyPair)
            cle = CleRsa.Create()
            cle.ImportParameters(kp.ExportParameters(kp.HasPrivateKey))
        End Sub

        Public ReadOnly Property DigestLength As Integer Implements ISigner.DigestLength, IVerifier.DigestLength
            Get
                Return cle.KeySize \ 8
            End Get
        End Property

        Public Sub Sign(data As Buffer, signature As Buffer) Implements ISigner.Sign
            Dim s = cle.SignData(data.ToArray(), System.Security.Cryptography.HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1)
            Buffer.From(s).CopyTo(signature, 0)
        End Sub

        Public Function Verify(data As Buffer, signature As Buffer) As Boolean Implements IVerifier.Verify
            Return cle.VerifyData(data.ToArray(), signature.ToArray(), System.Security.Cryptography.HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            cle.Dispose()
        End Sub
    End Class
End Class

Public Module ServeurSftp
    Public Racine As String
    Private serveur As SshServerTcp

    Public Sub Demarre(port As Integer, racineFichiers As String, fichierCle As String)
        Racine = Path.GetFullPath(racineFichiers)
        For Each d In {"home/fdmeuser/ImportFDME/fdme", "home/fdmeuser/ImportFDME/FdmeSemaine", "home/fdmeuser/ImportFDME/Forcefdme",
                       "home/fdmeuser/fdme", "home/fdmeuser/Logerreur"}
            Directory.CreateDirectory(Path.Combine(Racine, d))
        Next
        ' The archive tree fdme/A/B/C/D/ that the program lists for each match code's first four letters.
        For Each r In New Donnees(ServeurHttp.DossierDonnees).Table("rencontres")
            Dim code = r.Txt("CODE").ToUpper()
            If code.Length >= 4 Then Directory.CreateDirectory(Path.Combine(Racine, "home/fdmeuser/fdme", code(0), code(1), code(2), code(3)))
        Next

        Dim rsaCle = CleRsa.Create(2048)
        If File.Exists(fichierCle) Then
            rsaCle.ImportFromPem(File.ReadAllText(fichierCle))
        Else
            File.WriteAllText(fichierCle, rsaCle.ExportRSAPrivateKeyPem())
        End If
        Dim hote As New AlgoRsa.KeyPair(Nothing)
        hote.ImportParameters(rsaCle.ExportParameters(True))

        Dim config As New SshSessionConfiguration()
        config.PublicKeyAlgorithms.Clear()
        config.PublicKeyAlgorithms.Add(New RsaSha1())
        serveur = New SshServerTcp(config, New Diagnostics.TraceSource("sftp"))
        serveur.Credentials = New SshServerCredentials({hote})
        AddHandler serveur.SessionAuthenticating, Sub(s, e)
                                                      ' Any login and password (the program's own are hidden strings).
                                                      If e.AuthenticationType = SshAuthenticationType.ClientPassword OrElse e.AuthenticationType = SshAuthenticationType.ClientNone Then
                                                          e.AuthenticationTask = Task.FromResult(New ClaimsPrincipal(New ClaimsIdentity({New Claim(ClaimTypes.Name, If(e.Username, ""))}, "password")))
                                                      End If
                                                  End Sub
        AddHandler serveur.ChannelOpening, Sub(s, e)
                                               Dim canal = e.Channel
                                               AddHandler canal.Request, Sub(s2, r) Requete(canal, r)
                                           End Sub
        AddHandler serveur.ExceptionRaised, Sub(s, ex) Console.Error.WriteLine("SSH : " & ex.Message)
        serveur.AcceptSessionsAsync(port, IPAddress.Loopback).ContinueWith(
            Sub(t) If t.IsFaulted Then Console.Error.WriteLine("SFTP arrêté : " & t.Exception.GetBaseException().Message))
    End Sub

    Private Sub Requete(canal As SshChannel, e As SshRequestEventArgs(Of ChannelRequestMessage))
        If e.RequestType = "subsystem" Then
            ' Only the sftp subsystem exists here.
            e.IsAuthorized = True
            e.ResponseContinuation = Function(m) Task.Run(Sub()
                                                          Dim s As New SessionSftp(canal)
                                                          s.Boucle()
                                                      End Sub)
        ElseIf e.RequestType = "env" OrElse e.RequestType = "pty-req" Then
            e.IsAuthorized = True
        End If
    End Sub

    ''' <summary>The real path of a path seen by the client; /home/exportuser is the same tree as /home/fdmeuser.</summary>
    Public Function Reel(virtuel As String) As String
        Return Path.Combine(Racine, Normalise(virtuel).TrimStart("/"c))
    End Function

    ''' <summary>An absolute client path with ".", ".." and doubled "/" resolved.</summary>
    Public Function Normalise(p As String) As String
        Dim parts As New List(Of String)
        For Each s In p.Replace("\", "/").Split("/"c)
            If s = "" OrElse s = "." Then Continue For
            If s = ".." Then
                If parts.Count > 0 Then parts.RemoveAt(parts.Count - 1)
            Else
                parts.Add(s)
            End If
        Next
        Dim res = "/" & String.Join("/", parts)
        If res = "/home/exportuser" OrElse res.StartsWith("/home/exportuser/") Then res = "/home/fdmeuser" & res.Substring("/home/exportuser".Length)
        Return res
    End Function

    ''' <summary>Files a sheet written into an import folder in the archive, by the first four letters of its name.</summary>
    Public Sub Archive(virtuel As String)
        Dim v = Normalise(virtuel)
        Dim nom = Path.GetFileName(v)
        Dim dossier = v.Substring(0, v.Length - nom.Length)
        If Not (dossier.EndsWith("/ImportFDME/fdme/") OrElse dossier.EndsWith("/ImportFDME/Forcefdme/")) Then Return
        If Not (nom.EndsWith(".XML.gz", StringComparison.OrdinalIgnoreCase) OrElse nom.EndsWith(".XML", StringComparison.OrdinalIgnoreCase)) OrElse nom.Length < 4 Then Return
        Dim cible = "/home/fdmeuser/fdme/" & String.Join("/", nom.Substring(0, 4).ToUpperInvariant().Select(Function(ch) ch.ToString())) & "/" & nom
        Directory.CreateDirectory(Path.GetDirectoryName(Reel(cible)))
        File.Copy(Reel(v), Reel(cible), True)
        File.SetLastWriteTimeUtc(Reel(cible), File.GetLastWriteTimeUtc(Reel(v)))
        Console.WriteLine(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " SFTP archive " & v & " -> " & cible)
    End Sub
End Module

''' <summary>One SFTP (version 3) conversation over an SSH channel.</summary>
Public Class SessionSftp
    Private Const FXP_INIT = 1, FXP_VERSION = 2, FXP_OPEN = 3, FXP_CLOSE = 4, FXP_READ = 5, FXP_WRITE = 6, FXP_LSTAT = 7,
        FXP_FSTAT = 8, FXP_SETSTAT = 9, FXP_FSETSTAT = 10, FXP_OPENDIR = 11, FXP_READDIR = 12, FXP_REMOVE = 13, FXP_MKDIR = 14,
        FXP_RMDIR = 15, FXP_REALPATH = 16, FXP_STAT = 17, FXP_RENAME = 18, FXP_STATUS = 101, FXP_HANDLE = 102, FXP_DATA = 103,
        FXP_NAME = 104, FXP_ATTRS = 105
    Private Const FX_OK = 0, FX_EOF = 1, FX_NO_SUCH_FILE = 2, FX_PERMISSION_DENIED = 3, FX_FAILURE = 4, FX_OP_UNSUPPORTED = 8

    Private ReadOnly flux As SshStream
    Private ReadOnly fichiers As New Dictionary(Of String, (Virtuel As String, F As FileStream, Ecrit As Boolean))
    Private ReadOnly dossiers As New Dictionary(Of String, (Virtuel As String, Reste As Queue(Of String)))
    Private prochain As Integer

    Public Sub New(canal As SshChannel)
        flux = New SshStream(canal)
    End Sub

    ' ----- reading and writing the wire format -----

    Private Function LitExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim lu = 0
        While lu < n
            Dim k = flux.Read(b, lu, n - lu)
            If k <= 0 Then Return Nothing
            lu += k
        End While
        Return b
    End Function

    Private Class Lecteur
        Public B As Byte()
        Public P As Integer
        Public Function U32() As UInteger
            Dim v = CUInt(B(P)) << 24 Or CUInt(B(P + 1)) << 16 Or CUInt(B(P + 2)) << 8 Or CUInt(B(P + 3))
            P += 4
            Return v
        End Function
        Public Function U64() As ULong
            Dim h = U32(), l = U32()
            Return CULng(h) << 32 Or l
        End Function
        Public Function Octets() As Byte()
            Dim n = CInt(U32())
            Dim r(n - 1) As Byte
            Array.Copy(B, P, r, 0, n)
            P += n
            Return r
        End Function
        Public Function Chaine() As String
            Return Encoding.UTF8.GetString(Octets())
        End Function
        Public Sub Attributs()
            Dim flags = U32()
            If (flags And 1UI) <> 0 Then U64()
            If (flags And 2UI) <> 0 Then U32() : U32()
            If (flags And 4UI) <> 0 Then U32()
            If (flags And 8UI) <> 0 Then U32() : U32()
            If (flags And &H80000000UI) <> 0 Then
                Dim n = U32()
                For i = 1 To CInt(n) : Octets() : Octets() : Next
            End If
        End Sub
    End Class

    Private Class Ecrivain
        Public ReadOnly M As New MemoryStream
        Public Sub U8(v As Integer)
            M.WriteByte(CByte(v))
        End Sub
        Public Sub U32(v As UInteger)
            M.WriteByte(CByte(v >> 24 And 255UI)) : M.WriteByte(CByte(v >> 16 And 255UI)) : M.WriteByte(CByte(v >> 8 And 255UI)) : M.WriteByte(CByte(v And 255UI))
        End Sub
        Public Sub U64(v As ULong)
            U32(CUInt(v >> 32)) : U32(CUInt(v And &HFFFFFFFFUL))
        End Sub
        Public Sub Octets(b As Byte(), Optional n As Integer = -1)
            If n < 0 Then n = b.Length
            U32(CUInt(n)) : M.Write(b, 0, n)
        End Sub
        Public Sub Chaine(s As String)
            Octets(Encoding.UTF8.GetBytes(s))
        End Sub
    End Class

    Private Sub Envoie(w As Ecrivain)
        Dim corps = w.M.ToArray()
        Dim entete As New Ecrivain
        entete.U32(CUInt(corps.Length))
        Dim tout = entete.M.ToArray().Concat(corps).ToArray()
        flux.Write(tout, 0, tout.Length)
        flux.Flush()
    End Sub

    Private Function Reponse(type As Integer, id As UInteger) As Ecrivain
        Dim w As New Ecrivain
        w.U8(type) : w.U32(id)
        Return w
    End Function

    Private Sub Statut(id As UInteger, code As Integer, Optional message As String = "")
        Dim w = Reponse(FXP_STATUS, id)
        w.U32(CUInt(code)) : w.Chaine(If(message = "", {"OK", "EOF", "No such file", "Permission denied", "Failure", "", "", "", "Unsupported"}(code), message)) : w.Chaine("")
        Envoie(w)
    End Sub

    Private Sub Attributs(w As Ecrivain, reel As String)
        Dim estDossier = Directory.Exists(reel)
        Dim info As FileSystemInfo = If(estDossier, CType(New DirectoryInfo(reel), FileSystemInfo), New FileInfo(reel))
        Dim taille = If(estDossier, 4096UL, CULng(CType(info, FileInfo).Length))
        Dim mtime = CUInt(Math.Max(0, New DateTimeOffset(info.LastWriteTimeUtc).ToUnixTimeSeconds()))
        ' The attributes always report owner and group 1000, permissions 0755 for folders and 0644
        ' for files, and size 4096 for every folder, whatever the disk holds. An SFTP server
        ' reports each entry's real owner, mode and size.
        w.U32(1UI Or 2UI Or 4UI Or 8UI)
        w.U64(taille)
        w.U32(1000UI) : w.U32(1000UI)
        w.U32(If(estDossier, &O40755UI, &O100644UI))
        w.U32(mtime) : w.U32(mtime)
    End Sub

    ''' <summary>
    ''' The ls-style long name always shows a link count of 1, owner and group fdmeuser, and the
    ''' same fixed permission strings, rather than the entry's real values.
    ''' </summary>
    Private Function LongNom(nom As String, reel As String) As String
        Dim estDossier = Directory.Exists(reel)
        Dim t = If(estDossier, New DirectoryInfo(reel).LastWriteTime, New FileInfo(reel).LastWriteTime)
        Dim taille = If(estDossier, 4096L, New FileInfo(reel).Length)
        Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0} 1 fdmeuser fdmeuser {1,10} {2:MMM dd HH:mm} {3}",
                             If(estDossier, "drwxr-xr-x", "-rw-r--r--"), taille, t, nom)
    End Function

    Private Function Existe(reel As String) As Boolean
        Return File.Exists(reel) OrElse Directory.Exists(reel)
    End Function

    Private Function NouvellePoignee() As String
        prochain += 1
        Return "h" & prochain
    End Function

    ' ----- the conversation -----

    Public Sub Boucle()
        Try
            While True
                Dim tete = LitExact(4)
                If tete Is Nothing Then Exit While
                Dim n = CInt(tete(0)) << 24 Or CInt(tete(1)) << 16 Or CInt(tete(2)) << 8 Or CInt(tete(3))
                Dim corps = LitExact(n)
                If corps Is Nothing Then Exit While
                Traite(New Lecteur With {.B = corps, .P = 0})
            End While
        Catch ex As Exception
            Console.Error.WriteLine("SFTP : " & ex.Message)
        Finally
            For Each f In fichiers.Values
                f.F.Dispose()
            Next
            flux.Dispose()
        End Try
    End Sub

    Private Sub Traite(r As Lecteur)
        Dim type = CInt(r.B(0))
        r.P = 1
        If type = FXP_INIT Then
            Dim w As New Ecrivain
            w.U8(FXP_VERSION) : w.U32(3UI)
            Envoie(w)
            Return
        End If
        Dim id = r.U32()
        Try
            Select Case type
                Case FXP_REALPATH
                    Dim p = r.Chaine()
                    Dim v = If(p = "" OrElse p = ".", "/home/fdmeuser", ServeurSftp.Normalise(If(p.StartsWith("/"), p, "/home/fdmeuser/" & p)))
                    Dim w = Reponse(FXP_NAME, id)
                    w.U32(1UI) : w.Chaine(v) : w.Chaine(v)
                    If Existe(ServeurSftp.Reel(v)) Then Attributs(w, ServeurSftp.Reel(v)) Else w.U32(0UI)
                    Envoie(w)
                ' LSTAT goes through exactly the same path as STAT. Symbolic links get no separate
                ' treatment, whereas in SFTP version 3 LSTAT describes the link itself rather than
                ' what it points to.
                Case FXP_STAT, FXP_LSTAT
                    Dim v = r.Chaine()
                    Dim reel = ServeurSftp.Reel(v)
                    If Not Existe(reel) Then Statut(id, FX_NO_SUCH_FILE) : Return
                    Dim w = Reponse(FXP_ATTRS, id)
                    Attributs(w, reel)
                    Envoie(w)
                Case FXP_FSTAT
                    Dim h = Encoding.UTF8.GetString(r.Octets())
                    If Not fichiers.ContainsKey(h) Then Statut(id, FX_FAILURE, "Bad handle") : Return
                    fichiers(h).F.Flush()
                    Dim w = Reponse(FXP_ATTRS, id)
                    Attributs(w, fichiers(h).F.Name)
                    Envoie(w)
                ' SETSTAT and FSETSTAT answer OK but change nothing on disk. An SFTP version 3
                ' server applies the sent attributes (size, owner, permissions, times), so a
                ' client that sets a file's time or permissions here sees its request accepted and
                ' the file left as it was.
                Case FXP_SETSTAT, FXP_FSETSTAT
                    Statut(id, FX_OK)
                Case FXP_OPENDIR
                    Dim v = ServeurSftp.Normalise(r.Chaine())
                    Dim reel = ServeurSftp.Reel(v)
                    If Not Directory.Exists(reel) Then Statut(id, FX_NO_SUCH_FILE) : Return
                    Dim noms As New Queue(Of String)({".", ".."}.Concat(Directory.GetFileSystemEntries(reel).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x, StringComparer.Ordinal)))
                    Dim h = NouvellePoignee()
                    dossiers(h) = (v, noms)
                    Dim w = Reponse(FXP_HANDLE, id)
                    w.Chaine(h)
                    Envoie(w)
                Case FXP_READDIR
                    Dim h = Encoding.UTF8.GetString(r.Octets())
                    If Not dossiers.ContainsKey(h) Then Statut(id, FX_FAILURE, "Bad handle") : Return
                    Dim d = dossiers(h)
                    If d.Reste.Count = 0 Then Statut(id, FX_EOF) : Return
                    Dim lot As New List(Of String)
                    While d.Reste.Count > 0 AndAlso lot.Count < 100
                        lot.Add(d.Reste.Dequeue())
                    End While
                    Dim w = Reponse(FXP_NAME, id)
                    w.U32(CUInt(lot.Count))
                    For Each nom In lot
                        Dim reel = ServeurSftp.Reel(d.Virtuel & "/" & nom)
                        w.Chaine(nom) : w.Chaine(LongNom(nom, reel)) : Attributs(w, reel)
                    Next
                    Envoie(w)
                Case FXP_OPEN
                    Dim v = ServeurSftp.Normalise(r.Chaine())
                    Dim pflags = r.U32()
                    ' The attributes sent with OPEN are read only to move the reader past them and
                    ' are never applied. SFTP version 3 uses them to set the initial attributes of
                    ' a file the open creates.
                    r.Attributs()
                    Dim reel = ServeurSftp.Reel(v)
                    Dim ecrit = (pflags And 2UI) <> 0
                    Dim mode As FileMode
                    If (pflags And &H20UI) <> 0 Then
                        mode = FileMode.CreateNew
                    ElseIf (pflags And 8UI) <> 0 Then
                        mode = If((pflags And &H10UI) <> 0, FileMode.Create, FileMode.OpenOrCreate)
                    ElseIf (pflags And &H10UI) <> 0 Then
                        mode = FileMode.Truncate
                    Else
                        mode = FileMode.Open
                    End If
                    If mode = FileMode.Open AndAlso Not File.Exists(reel) OrElse Not Directory.Exists(Path.GetDirectoryName(reel)) Then Statut(id, FX_NO_SUCH_FILE) : Return
                    Dim f As New FileStream(reel, mode, If(ecrit, If((pflags And 1UI) <> 0, FileAccess.ReadWrite, FileAccess.Write), FileAccess.Read), FileShare.ReadWrite)
                    If (pflags And 4UI) <> 0 Then f.Seek(0, SeekOrigin.End)
                    Dim h = NouvellePoignee()
                    fichiers(h) = (v, f, ecrit)
                    Dim w = Reponse(FXP_HANDLE, id)
                    w.Chaine(h)
                    Envoie(w)
                Case FXP_READ
                    Dim h = Encoding.UTF8.GetString(r.Octets())
                    Dim off = r.U64(), lg = CInt(Math.Min(r.U32(), 1UI << 20))
                    If Not fichiers.ContainsKey(h) Then Statut(id, FX_FAILURE, "Bad handle") : Return
                    Dim f = fichiers(h).F
                    f.Seek(CLng(off), SeekOrigin.Begin)
                    Dim b(lg - 1) As Byte
                    Dim n = f.Read(b, 0, lg)
                    If n <= 0 Then Statut(id, FX_EOF) : Return
                    Dim w = Reponse(FXP_DATA, id)
                    w.Octets(b, n)
                    Envoie(w)
                Case FXP_WRITE
                    Dim h = Encoding.UTF8.GetString(r.Octets())
                    Dim off = r.U64()
                    Dim data = r.Octets()
                    If Not fichiers.ContainsKey(h) Then Statut(id, FX_FAILURE, "Bad handle") : Return
                    Dim f = fichiers(h).F
                    f.Seek(CLng(off), SeekOrigin.Begin)
                    f.Write(data, 0, data.Length)
                    Statut(id, FX_OK)
                Case FXP_CLOSE
                    Dim h = Encoding.UTF8.GetString(r.Octets())
                    If fichiers.ContainsKey(h) Then
                        Dim f = fichiers(h)
                        f.F.Dispose()
                        fichiers.Remove(h)
                        If f.Ecrit Then
                            Console.WriteLine(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " SFTP reçu " & f.Virtuel)
                            ServeurSftp.Archive(f.Virtuel)
                        End If
                    ElseIf dossiers.ContainsKey(h) Then
                        dossiers.Remove(h)
                    Else
                        Statut(id, FX_FAILURE, "Bad handle") : Return
                    End If
                    Statut(id, FX_OK)
                Case FXP_REMOVE
                    Dim reel = ServeurSftp.Reel(r.Chaine())
                    If Not File.Exists(reel) Then Statut(id, FX_NO_SUCH_FILE) : Return
                    File.Delete(reel)
                    Statut(id, FX_OK)
                Case FXP_MKDIR
                    Dim reel = ServeurSftp.Reel(r.Chaine())
                    If Existe(reel) Then Statut(id, FX_FAILURE, "Already exists") : Return
                    If Not Directory.Exists(Path.GetDirectoryName(reel)) Then Statut(id, FX_NO_SUCH_FILE) : Return
                    Directory.CreateDirectory(reel)
                    Statut(id, FX_OK)
                Case FXP_RMDIR
                    Dim reel = ServeurSftp.Reel(r.Chaine())
                    If Not Directory.Exists(reel) Then Statut(id, FX_NO_SUCH_FILE) : Return
                    If Directory.EnumerateFileSystemEntries(reel).Any() Then Statut(id, FX_FAILURE, "Directory not empty") : Return
                    Directory.Delete(reel)
                    Statut(id, FX_OK)
                Case FXP_RENAME
                    Dim ancien = ServeurSftp.Normalise(r.Chaine()), nouveau = ServeurSftp.Normalise(r.Chaine())
                    Dim ra = ServeurSftp.Reel(ancien), rn = ServeurSftp.Reel(nouveau)
                    If Not Existe(ra) Then Statut(id, FX_NO_SUCH_FILE) : Return
                    If Existe(rn) Then Statut(id, FX_FAILURE, "Target exists") : Return
                    If Directory.Exists(ra) Then Directory.Move(ra, rn) Else File.Move(ra, rn)
                    Console.WriteLine(Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " SFTP renommé " & ancien & " -> " & nouveau)
                    If File.Exists(rn) Then ServeurSftp.Archive(nouveau)
                    Statut(id, FX_OK)
                ' SFTP version 3 requests not handled above, such as SYMLINK and READLINK, get
                ' OP_UNSUPPORTED here, although the protocol defines them.
                Case Else
                    Statut(id, FX_OP_UNSUPPORTED)
            End Select
        Catch ex As UnauthorizedAccessException
            Statut(id, FX_PERMISSION_DENIED, ex.Message)
        Catch ex As IOException
            Statut(id, FX_FAILURE, ex.Message)
        End Try
    End Sub
End Class
