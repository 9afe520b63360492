' Stand-in for the handball federation's servers: starts the web servers (HTTP and HTTPS), the SFTP
' server and the SMTP server on 127.0.0.1, all answering from the data folder (a small fictional
' federation) and keeping what they receive in the state folder.
'
'   Federation [--donnees DIR] [--etat DIR] [--certificat PEM --cle PEM]
'              [--http 80] [--https 443] [--ssh 22] [--smtp 25]   (a port of 0 turns that server off)
'   Federation --schema        prints the schema.ini the program's CSV import needs
'   Federation --csv NUMFCT STR_ID [COMITE_ID]   prints one data set, as Telech_F4.php would
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.AspNetCore.Builder
Imports Microsoft.AspNetCore.Hosting
Imports Microsoft.AspNetCore.Http
Imports Microsoft.Extensions.Logging

Module Program

    Function Main(args As String()) As Integer
        Dim opts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim i = 0
        While i < args.Length
            If args(i).StartsWith("--") Then
                Dim v = If(i + 1 < args.Length AndAlso Not args(i + 1).StartsWith("--"), args(i + 1), "")
                opts(args(i).Substring(2)) = v
                i += If(v = "", 1, 2)
            Else
                i += 1
            End If
        End While
        Dim opt = Function(nom As String, defaut As String) If(opts.ContainsKey(nom) AndAlso opts(nom) <> "", opts(nom), defaut)

        ServeurHttp.DossierDonnees = Path.GetFullPath(opt("donnees", Path.Combine(AppContext.BaseDirectory, "data")))
        ServeurHttp.DossierEtat = Path.GetFullPath(opt("etat", "/tmp/federation/etat"))

        If opts.ContainsKey("schema") Then
            System.Console.Out.Write(Schema.SchemaIni())
            Return 0
        End If
        If opts.ContainsKey("csv") Then
            Dim rest = args.SkipWhile(Function(a) a <> "--csv").Skip(1).ToArray()
            Dim jeu = Jeux.Par(CInt(rest(0)))
            Dim c As New Contexte With {.F = ServeurHttp.Charge(), .StrId = CInt(rest(1)), .ComiteId = If(rest.Length > 2, CInt(rest(2)), 0)}
            System.Console.Out.Write(jeu.Csv(c))
            Return 0
        End If

        Directory.CreateDirectory(ServeurHttp.DossierEtat)
        Dim portHttp = CInt(opt("http", "80")), portHttps = CInt(opt("https", "443"))
        Dim portSsh = CInt(opt("ssh", "22")), portSmtp = CInt(opt("smtp", "25"))

        Dim builder = WebApplication.CreateBuilder(New WebApplicationOptions With {.Args = Array.Empty(Of String)()})
        builder.Logging.ClearProviders()
        builder.Logging.AddSimpleConsole()
        builder.Logging.SetMinimumLevel(LogLevel.Warning)
        Dim cert As X509Certificate2 = Nothing
        If portHttps > 0 Then
            Dim pem = X509Certificate2.CreateFromPemFile(opt("certificat", "/tmp/federation/pki/serveur.crt"), opt("cle", "/tmp/federation/pki/serveur.key"))
            ' Kestrel wants a certificate whose key it can use on every platform: reload it as PKCS#12.
            cert = X509CertificateLoader.LoadPkcs12(pem.Export(X509ContentType.Pkcs12), Nothing)
        End If
        builder.WebHost.ConfigureKestrel(Sub(k)
                                             k.AddServerHeader = False
                                             If portHttp > 0 Then k.Listen(IPAddress.Loopback, portHttp)
                                             If portHttps > 0 Then k.Listen(IPAddress.Loopback, portHttps, Sub(l) l.UseHttps(cert))
                                         End Sub)
        Dim app = builder.Build()
        app.Run(New RequestDelegate(AddressOf ServeurHttp.Traite))

        ' A port already taken stops that server only, with a message in the log.
        Try
            If portSsh > 0 Then ServeurSftp.Demarre(portSsh, Path.Combine(ServeurHttp.DossierEtat, "sftp"), Path.Combine(ServeurHttp.DossierEtat, "ssh_host_key.pem"))
        Catch ex As Exception
            System.Console.Error.WriteLine("SFTP non démarré : " & ex.Message)
        End Try
        Try
            If portSmtp > 0 Then ServeurSmtp.Demarre(portSmtp, Path.Combine(ServeurHttp.DossierEtat, "mails"))
        Catch ex As Exception
            System.Console.Error.WriteLine("SMTP non démarré : " & ex.Message)
        End Try

        System.Console.WriteLine("Fédération (stand-in) : données " & ServeurHttp.DossierDonnees & ", état " & ServeurHttp.DossierEtat &
                          ", HTTP " & portHttp & ", HTTPS " & portHttps & ", SFTP " & portSsh & ", SMTP " & portSmtp)
        app.Run()
        Return 0
    End Function
End Module
