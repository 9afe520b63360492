' Holds one sports licence (identity, licence state, qualities, club structure, DTN flags,
' injuries and photo) and answers eligibility questions about it from the local OleDb database. A
' record is filled in one of three ways: MajFromStr reads one semicolon-separated line;
' TrouveLicServeur downloads such lines over HTTP and may ask the user to pick one; Decode_QRCODE
' reads the pipe-separated text that Cree_QRCODE encodes. The query methods share the module-level
' connection connex, opened by ConnecteBase(""). libelleQualite, LitPhoto, SauvePhoto and
' EffacePhoto close it with DeconnecteBase, so later queries reopen it. CreeImgLic composes the
' printable card from LitPhoto, the name and status texts, Aff_Fonctions and Cree_QRCODE.
Imports SaisieFeuilleHand.Cryptage
Imports ZXing
Imports Newtonsoft.Json
Imports OleDb
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Text


Namespace selrivan
''' <summary>
''' Fields are public and set directly by the loaders; Copy is the only member that transfers a
''' whole record at once.
''' </summary>
Public Class lic
    Public ID As Byte = 0
    Public NumLicence As String = ""
    ''' <summary>
    ''' Club structure of the licence. The constructor gives it a new instance so display code has
    ''' an object before any load, and MajFromStr or Decode_QRCODE replace it with the entry found
    ''' in Data.listestructures. Its STR_ID names the photo folder and goes into the QR code.
    ''' </summary>
    Public structlic As [struct]
    Public LIC_ID As Integer = 0
    ''' <summary>
    ''' Set to DateTime.MaxValue by MajFromStr when the source field is empty, which then appears as
    ''' 31/12/9999 in the QR payload.
    ''' </summary>
    Public Date_Qualif As Date
    Public Date_FinVal As Date
    Public dateNaiss As Date
    Public TypeMut As String = ""
    Public NatureNat As String = ""
    ''' <summary>
    ''' Filled from a comma-separated list by MajFromStr and Decode_QRCODE, and joined back with
    ''' commas by Cree_QRCODE; EstJoueur tests its codes and libelleQualite turns each code into a
    ''' label.
    ''' </summary>
    Public Qualites() As Integer = {}  'code du joueur lors de la license   cf tb_tables type 13
    Public Etat As String = ""
    Public saison As Integer = saison
    Public IND_ID As Integer = 0
    Public nom As String = ""
    Public nom_epouse As String = ""
    Public prenom As String = ""
    ''' <summary>
    ''' Derived in MajFromStr from the birth year alone, not the full birth date, and printed on the
    ''' card.
    ''' </summary>
    Public age As Integer = 0
    Public sexe As Integer = 0
    ''' <summary>
    ''' Referee data, Nothing until found; once set, EstArbitre and StatutArb answer from it without
    ''' a query.
    ''' </summary>
    Public dataarb As arb = Nothing
    Public LNP As Boolean = False
    Public blessure As blessure = Nothing
    ''' <summary>
    ''' Starts as an empty array so Count and For Each work before Maj_Blessure fills it; Copy does
    ''' not transfer it.
    ''' </summary>
    Public Commotions() As Commotion = {}
    Public conv_ok As Boolean = False
    Public Dtn As Boolean = False
    Public Certif As Boolean = False
    Public Niveau As Integer = 0
    Public Jipes As Boolean = False
    Public MD5Passw As String = ""
    Public PhotoCode As String = ""
    ''' <summary>
    ''' DTN level bounds written by MajDTN; 99 is the starting value, and MajDTN lowers NivMaxDTN to
    ''' a smaller NIV_MAX already stored.
    ''' </summary>
    Public NivMinDTN As Integer = 99
    Public NivMaxDTN As Integer = 99
    ''' <summary>
    ''' Last update date, taken from field 17 of the server line by MajFromStr.
    ''' </summary>
    Public DateMaj As Date = DateTime.MinValue

    ''' <summary>
    ''' Maps a level code to a category number by fixed ranges: 1 to 7, 99 for 510–520, and 0 for
    ''' anything else, including the gaps between ranges. For example, 2185 gives 0 and 2195 gives
    ''' 3. Male and female ranges share numbers (2100–2180 and 4250–4290 both give 2), so EstBrule
    ''' and EstBruleCpe treat rows of the same category from either series alike.
    ''' </summary>
    Private Function Categorie(Niveau As Integer) As Byte
        Try

            If Niveau >= 0 And Niveau <= 270 Then
                Return 1 'PRe/PO
            ElseIf Niveau >= 510 And Niveau <= 520 Then
                Return 99 'Entente
            ElseIf Niveau >= 2000 And Niveau <= 2099 Then
                Return 1 'PRe/PO
            ElseIf Niveau >= 2100 And Niveau <= 2180 Then
                Return 2 '-18m
            ElseIf Niveau >= 2190 And Niveau <= 2200 Then
                Return 3 '-15m
            ElseIf Niveau >= 2210 And Niveau <= 2220 Then
                Return 4 '-13M1 
            ElseIf Niveau >= 2230 And Niveau <= 2240 Then
                Return 5  ' 13M2
            ElseIf Niveau >= 2250 And Niveau <= 2260 Then
                Return 6  'U11
            ElseIf Niveau >= 2270 And Niveau <= 2290 Then
                Return 7 'Minimes
            ElseIf Niveau >= 4000 And Niveau <= 4090 Then
                Return 1  'PRe/PO
            ElseIf Niveau >= 4250 And Niveau <= 4290 Then
                Return 2  '-18F
            ElseIf Niveau >= 4300 And Niveau <= 4310 Then
                Return 3  '-15F
            ElseIf Niveau >= 4320 And Niveau <= 4330 Then
                Return 4  '-13F1
            ElseIf Niveau >= 4340 And Niveau <= 4350 Then
                Return 5  '-13F2
            ElseIf Niveau >= 4360 And Niveau <= 4370 Then
                Return 6  '-U11F
            ElseIf Niveau >= 4380 And Niveau <= 4400 Then
                Return 7 'Minimes
            Else : Return 0 'Pas un joueur
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Creates the structure object so structlic is never Nothing on a new record.
    ''' </summary>
    Public Sub New()
        structlic = New [struct]
    End Sub


    ''' <summary>
    ''' True only when name, first name and married name are each blank or the literal text null,
    ''' compared after trimming and ignoring case; one real value in any of them gives False. The
    ''' three fields must not be Nothing, since Trim is called on each.
    ''' </summary>
    Public Function IsNull() As Boolean
        If (nom.Trim = "" Or nom.Trim.ToLower = "null") And (prenom.Trim = "" Or prenom.Trim.ToLower = "null") And (nom_epouse.Trim = "" Or nom_epouse.Trim.ToLower = "null") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Copies every field except Commotions into this record. When licref is Nothing nothing
    ''' changes, which TrouveLicServeur relies on when the selection window closes without a choice.
    ''' </summary>
    Public Sub Copy(licref As lic)
        If IsNothing(licref) Then Return
        With licref
            Me.ID = .ID
            Me.NumLicence = .NumLicence
            Me.structlic = .structlic
            Me.LIC_ID = .LIC_ID
            Me.Date_Qualif = .Date_Qualif
            Me.Date_FinVal = .Date_FinVal
            Me.dateNaiss = .dateNaiss
            Me.TypeMut = .TypeMut
            Me.NatureNat = .NatureNat
            ' The array itself is shared, so changing an element through one record changes it in
            ' the other.
            Me.Qualites = .Qualites
            Me.Etat = .Etat
            Me.saison = .saison
            Me.IND_ID = .IND_ID
            Me.nom = .nom
            Me.nom_epouse = .nom_epouse
            Me.prenom = .prenom
            Me.age = .age
            Me.sexe = .sexe
            Me.dataarb = .dataarb
            Me.LNP = .LNP
            Me.blessure = .blessure
            Me.conv_ok = .conv_ok
            Me.Dtn = .Dtn
            Me.Certif = .Certif
            Me.Niveau = .Niveau
            Me.Jipes = .Jipes
            Me.MD5Passw = .MD5Passw
            Me.PhotoCode = .PhotoCode
            Me.NivMinDTN = .NivMinDTN
            Me.NivMaxDTN = .NivMaxDTN
            Me.DateMaj = .DateMaj
        End With
    End Sub

    ''' <summary>
    ''' Builds one line per commotion naming the player and the time, with Moment read as seconds.
    ''' For example, 754 gives 754 \ 60 = 12 and 754 Mod 60 = 34, shown as 12 Mn:34 Sec. Each line
    ''' ends by saying whether play could resume. No commotions give an empty string; an error
    ''' returns the text built so far.
    ''' </summary>
    Public Function AffCommotions() As String
        Dim Str As String = ""
        Try
            For Each com In Commotions
                Str &= "Protocole Commotion pour " & AffNom_Club() & " à " & Format(com.Moment \ 60, "00") & " Mn:" &
                        Format(com.Moment Mod 60, "00") & " Sec"
                If com.Poursuite Then
                    Str &= ", Joueur(se) autorisé(e) à reprendre le jeu" & vbNewLine

                Else
                    Str &= ", Joueur(se) non autorisé(e) à poursuivre le jeu" & vbNewLine
                End If

            Next
            Return Str

        Catch ex As Exception
            traiterreur(False, "Problème lic.AffCommotions() :" & ex.StackTrace & vbNewLine & " # " & ex.Message, True)
            Return Str
        End Try
    End Function

    Public Function Nb_Commotions() As Integer
        Return Commotions.Count
    End Function

    ''' <summary>
    ''' Joins the StrDes of each commotion with commas and drops the trailing comma, so two entries
    ''' give "a,b" and none give an empty string.
    ''' </summary>
    Public Function EcritStrCommotions() As String
        Dim Str As String = ""
        Try
            For Each com In Commotions
                Str &= com.StrDes & ","
            Next
            Str = Str.TrimEnd(","c)
            Return Str
        Catch ex As Exception
            traiterreur(False, "Problème lic.AffCommotions() :" & ex.StackTrace & vbNewLine & " # " & ex.Message, True)
            Return Str
        End Try
    End Function
    ''' <summary>
    ''' The argument decides the test. When lictest has a positive IND_ID only the IDs are compared;
    ''' otherwise name and first name are compared trimmed and upper-cased. A lictest with IND_ID 5
    ''' therefore never equals a record with IND_ID 0, even with identical names. Nothing gives
    ''' False.
    ''' </summary>
    Public Function Egale(lictest As lic) As Boolean
        If IsNothing(lictest) Then Return False

        If lictest.IND_ID > 0 Then
            Return lictest.IND_ID = Me.IND_ID
        Else
            Return UCase(lictest.nom.Trim) = UCase(nom.Trim) And UCase(lictest.prenom.Trim) = UCase(prenom.Trim)
        End If

    End Function

    ''' <summary>
    ''' Loads the record from one line of the server export: semicolon-separated fields, each
    ''' possibly wrapped in double quotes, with a line feed trimmed at either end. Lines with fewer
    ''' than 18 fields are ignored. Fields are assigned in order, so a conversion failure part way
    ''' leaves earlier fields updated and later ones untouched; it is reported through traiterreur.
    ''' The DTN flags are then read from joueurs_dtn for the new LIC_ID.
    ''' </summary>
    Public Sub MajFromStr(StrLic As String)
        Try

            Dim strsql As String = ""
            Dim Data_Adp As New OleDb.OleDbDataAdapter
            Dim Data_set As New DataSet
            Dim TabStrLic() As String = StrLic.Trim(Chr(10)).Split(";"c)
            ' Field 7 is never read; the positions used run from 0 to 17.
            If TabStrLic.Count < 18 Then Return
            LIC_ID = TabStrLic(0).Trim(Chr(34))
            NumLicence = TabStrLic(1).Trim(Chr(34))
            IND_ID = TabStrLic(2).Trim(Chr(34))
            nom = TabStrLic(3).Trim(Chr(34))
            prenom = TabStrLic(4).Trim(Chr(34))
            nom_epouse = TabStrLic(5).Trim(Chr(34))
            dateNaiss = CDate(TabStrLic(6).Trim(Chr(34)))
            ' Age is season-based. With 2004 + CONST_SAISON equal to 2024, a player born in 2010
            ' gets 14, whatever the birth day.
            age = 2004 + CONST_SAISON - dateNaiss.Year
            ' An empty qualification date becomes DateTime.MaxValue instead of reaching CDate.
            If TabStrLic(8).Trim(Chr(34)) <> "" Then
                Date_Qualif = CDate(TabStrLic(8).Trim(Chr(34)))
            Else
                Date_Qualif = DateTime.MaxValue
            End If
            Date_FinVal = CDate(TabStrLic(9).Trim(Chr(34)))
            Etat = TabStrLic(10).Trim(Chr(34))
            ' The qualities field is a comma list, so 3,7 gives {3, 7}. An empty field makes CInt
            ' fail and ends the parse in the error handler.
            Dim Strtab11 As String() = TabStrLic(11).Trim(Chr(34)).Split(","c)
            ReDim Qualites(Strtab11.Length - 1)
            For cpt = 0 To Strtab11.Length - 1
                Qualites(cpt) = CInt(Strtab11(cpt))
            Next
            TypeMut = TabStrLic(12).Trim(Chr(34))
            NatureNat = TabStrLic(13).Trim(Chr(34))
            sexe = TabStrLic(14).Trim(Chr(34))
            ' Structure and referee data come from the in-memory lists. The referee lookup uses
            ' IND_ID, so field 2 must already be assigned.
            structlic = Data.listestructures.chercheID(CInt(TabStrLic(15).Trim(Chr(34))))
            dataarb = Data.listearbitre.chercheID(IND_ID)
            saison = CInt(TabStrLic(16).Trim(Chr(34)))
            DateMaj = CDate(TabStrLic(17).Trim(Chr(34)))
            strsql = "SELECT DEL_JIPES,DEL_DTN,DEL_CERTIF,NIVEAU " &
                " FROM joueurs_dtn " &
                " WHERE LIC_ID=" & LIC_ID

            Dim cmd As OleDbCommand
            ' ConnecteBase must run before connex is used by the command.
            ConnecteBase("")
            cmd = New OleDbCommand(strsql, connex)
            Data_Adp.SelectCommand = cmd
            Data_Adp.Fill(Data_set)

            ' Only the first joueurs_dtn row is used, and a DBNull column keeps the value the
            ' field already had.
            If (Data_set.Tables(0).Rows.Count > 0) Then

                Dim row As DataRow
                row = Data_set.Tables(0).Rows(0)
                If Not IsDBNull(row("DEL_JIPES")) Then Jipes = row("DEL_JIPES")
                If Not IsDBNull(row("DEL_DTN")) Then Dtn = row("DEL_DTN")
                If Not IsDBNull(row("DEL_CERTIF")) Then Certif = row("DEL_CERTIF")
                If Not IsDBNull(row("NIVEAU")) Then Niveau = row("NIVEAU")

            End If


        Catch ex As Exception
            traiterreur(False, "Problème MajFromStr :" & ex.StackTrace & vbNewLine & " # " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Asks the licence server for this player by name, first name and licence number and loads the
    ''' answer into this record. Name and first name must be non-blank and the current user
    ''' connected, otherwise False is returned without a request. A reply containing ERREUR, or an
    ''' exception, uses up one of three attempts; three failures give False. On success True is
    ''' returned, even when the user picked nothing.
    ''' </summary>
    Public Function TrouveLicServeur() As Boolean
        Dim url As String
        Dim jsonresult As String
        Dim req As System.Net.HttpWebRequest = Nothing
        Dim Rep As System.Net.HttpWebResponse = Nothing
        Dim n As Integer = 0
        If nom.Trim <> "" And prenom.Trim <> "" Then
            If SaisieFeuilles.util_en_cours.connecte Then
                url = CONST_URLTELECH_LIC & "?Login=" & SaisieFeuilles.util_en_cours.login _
                    & "&VERSION=" & Application.ProductVersion _
                       & "&NomPoste=" & System.Environment.MachineName _
                     & "&_DS_ID=" & CONST_SAISON _
                     & "&Nom=" & nom _
                     & "&Prenom=" & prenom _
                     & "&NumLic=" & NumLicence

                ' Up to three attempts, with n taking 0, 1 and 2; DoEvents keeps the window
                ' responsive between them.
                n = 0
                While n <= 2
                    Try
                        My.Application.DoEvents()
                        req = CType(Net.WebRequest.Create(url), Net.HttpWebRequest)
                        ' Each attempt waits at most 10 seconds.
                        req.Timeout = 10000
                        req.UserAgent = ".NET 4.0"
                        req.Method = "GET"
                        ' CONST_COMPRESSIONOK is shared state. The catch below clears it after a
                        ' GZip error, so every later request goes out without compression.
                        If CONST_COMPRESSIONOK Then
                            req.AutomaticDecompression = Net.DecompressionMethods.GZip Or Net.DecompressionMethods.Deflate
                        Else
                            req.AutomaticDecompression = Net.DecompressionMethods.None
                        End If
                        req.Proxy = System.Net.WebRequest.DefaultWebProxy
                        Rep = CType(req.GetResponse(), System.Net.HttpWebResponse)
                        Dim reader As New StreamReader(Rep.GetResponseStream, Encoding.UTF8)
                        jsonresult = reader.ReadToEnd
                        reader.Close()
                        Rep.Close()

                        If InStr(jsonresult, "ERREUR") Then
                            n += 1
                        Else
                            ' The reply has one licence per line and ends with a line feed.
                            ' "A\nB\n" splits into three parts, more than two, so licences A and B
                            ' go to the selection window. "A\n" splits into two parts, so A is
                            ' loaded directly. The last part is always left out of the candidates.
                            Dim TabDtn As String() = jsonresult.Split(Chr(10))
                            If TabDtn.Count > 2 Then
                                Dim licencies(TabDtn.Count - 2) As lic
                                For t = 0 To TabDtn.Count - 2
                                    licencies(t) = New lic
                                    licencies(t).MajFromStr(TabDtn(t))
                                Next
                                ' The window receives every candidate and returns the choice in
                                ' LicSelect, which Copy then loads into this record.
                                Form_SelectLic.ListeLic = licencies
                                ' A window closed without a choice leaves Nothing, not the previous choice.
                                Form_SelectLic.LicSelect = Nothing
                                Form_SelectLic.ShowDialog()
                                Me.Copy(Form_SelectLic.LicSelect)
                            Else
                                ' Split never yields Nothing, so the first part is always parsed
                                ' here. An empty reply gives one empty part, which MajFromStr
                                ' ignores for having fewer than 18 fields.
                                If Not IsNothing(TabDtn(0)) Then MajFromStr(TabDtn(0))
                            End If
                            ' The licence is added to Data.listelicencie only when its LIC_ID is
                            ' not found there.
                            If IsNothing(Data.listelicencie.chercheID(LIC_ID)) Then
                                Data.listelicencie.AddLic(Me)
                            End If
                            Return True
                        End If

                        ' Reached only after an ERREUR reply; the request is released before the
                        ' next attempt.
                        req.Abort()
                        req = Nothing
                    Catch ex As Exception
                        ' Every failure is shown in the download window, but traiterreur is only
                        ' called from the second failure on.
                        Form_VisuTelech.AddAction("Problème recherche licence :" & nom & " - " & prenom & " * " & NumLicence & vbNewLine & " -> " & ex.Message)
                        If InStr(ex.Message, "GZip") Then
                            CONST_COMPRESSIONOK = False
                        End If
                        If n > 0 Then traiterreur(False, "Problème recherche licence :" & nom & " - " & prenom & " * " & NumLicence & " -> " & ex.StackTrace & vbNewLine &
                                                                 " # " & ex.Message & vbNewLine & ex.Data.ToString & vbNewLine & ex.Source & vbNewLine & ex.Data.Values.ToString, True)
                        Application.DoEvents()
                        n += 1
                        ' A third failure ends the search with False.
                        If n > 2 Then
                            Return False
                        End If
                        req.Abort()
                    End Try

                End While
            End If
        End If
    End Function




    ''' <summary>
    ''' Returns True at once when dataarb is already set. Otherwise it looks up the referee row for
    ''' this LIC_ID in the current season; a found row loads dataarb from Data.listearbitre by the
    ''' returned IND_ID. With no row, ExecuteScalar gives Nothing, which becomes 0 in the Integer
    ''' and reads as not a referee. The query is outside any Try, so database errors reach the
    ''' caller.
    ''' </summary>
    Public Function EstArbitre() As Boolean
        If Not IsNothing(dataarb) Then Return True
        Dim cmd As New OleDbCommand
        Dim Data_set As New DataSet
        Dim strsql As String
        Dim retour As Integer

        strsql = "SELECT IND_ID from arbitres Where LIC_ID=  " & LIC_ID & " and DS_ID=" & CONST_SAISON
        ConnecteBase("")
        cmd.Connection = connex
        cmd.CommandText = strsql
        retour = cmd.ExecuteScalar
        If Not IsNothing(retour) And retour > 0 Then
            dataarb = Data.listearbitre.chercheID(retour)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' True when off_table holds a row for IND_ID with a positive value; no row gives False. Any
    ''' error is reported as a database needing an update and also gives False.
    ''' </summary>
    Public Function EstOfficielTable() As Boolean
        Dim cmd As New OleDbCommand
        Dim strsql As String
        Dim retour As Object
        Try
            If Not IsNothing(IND_ID) Then
                Dim Data_set As New DataSet
                strsql = "SELECT IND_ID from off_table Where IND_ID=  " & IND_ID
                ConnecteBase("")
                cmd.Connection = connex
                cmd.CommandText = strsql
                retour = cmd.ExecuteScalar
                If Not IsNothing(retour) And retour > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            traiterreur("true", "Erreur controle officiel de Table , mettre à jour la base de donnée", True)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Same test as EstOfficielTable, run against entraineurs_m18.
    ''' </summary>
    Public Function EstEntM18() As Boolean
        Dim cmd As New OleDbCommand
        Dim strsql As String
        Dim retour As Object
        Try
            If Not IsNothing(IND_ID) Then
                Dim Data_set As New DataSet
                strsql = "SELECT IND_ID from entraineurs_m18 Where IND_ID=  " & IND_ID
                ConnecteBase("")
                cmd.Connection = connex
                cmd.CommandText = strsql
                retour = cmd.ExecuteScalar
                If Not IsNothing(retour) And retour > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            traiterreur("true", "Erreur controle officiel dans liste officiels autorisés , mettre à jour la base de donnée", True)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Returns the DATE_FIN_VALIDITE of the first off_table row for IND_ID, running the query a
    ''' second time to convert it. A DBNull value or an error gives DateTime.MinValue. A missing row
    ''' gives the same value, because CDate of Nothing is the default Date.
    ''' </summary>
    Public Function DateFinOffTable() As Date
        Dim cmd As New OleDbCommand
        Dim strsql As String
        Try
            If Not IsNothing(IND_ID) Then
                Dim Data_set As New DataSet
                strsql = "SELECT DATE_FIN_VALIDITE from off_table Where IND_ID=  " & IND_ID
                ConnecteBase("")
                cmd.Connection = connex
                cmd.CommandText = strsql
                If IsDBNull(cmd.ExecuteScalar) Then Return DateTime.MinValue
                Return CDate(cmd.ExecuteScalar)
            Else
                Return DateTime.MinValue
            End If
        Catch ex As Exception
            traiterreur("true", "Erreur controle officiel de Table , mettre à jour la base de donnée", True)
            Return DateTime.MinValue
        End Try


    End Function

    ''' <summary>
    ''' True only when ENTR_AUTO of the licence's joueurs_dtn row equals 1. No row converts to 0 and
    ''' a DBNull value fails the Byte conversion; both give False.
    ''' </summary>
    Public Function Entraineur_Autorise() As Boolean
        Dim cmd As New OleDbCommand
        Dim Data_set As New DataSet
        Dim strsql As String
        Dim retour As Byte
        Try
            strsql = "SELECT ENTR_AUTO from joueurs_dtn Where LIC_ID=  " & LIC_ID
            ConnecteBase("")
            cmd.Connection = connex
            cmd.CommandText = strsql
            retour = cmd.ExecuteScalar

            If Not IsNothing(retour) And retour = 1 Then Return True

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Encodes the licence as a 200×200 QR code without margin, at 150 dpi. The payload is sixteen
    ''' pipe-terminated fields in the order Decode_QRCODE reads them, followed by a nine-character
    ''' check. The check is taken from index 3 of Clef.EncrypteKey applied to everything before it.
    ''' Any error returns Nothing.
    ''' </summary>
    Public Function Cree_QRCODE() As Image
        Try
            Dim renderType As Type = GetType(ZXing.Rendering.BitmapRenderer)
            Dim writer As BarcodeWriter = New BarcodeWriter
            ' Pipes inside names become ! so they cannot shift the field positions that
            ' Decode_QRCODE reads back.
            Dim StrCode As String = LIC_ID & "|" & IND_ID & "|" & nom.Replace("|", "!") & "|" & nom_epouse.Replace("|", "!") & "|" & prenom.Replace("|", "!") & "|"
            ' Dates use dd/MM/yyyy and qualities are comma-joined, matching the parsing in
            ' Decode_QRCODE.
            StrCode = StrCode & NumLicence & "|" & structlic.STR_ID & "|" & sexe & "|" & Etat & "|" & String.Join(",", Qualites) _
                & "|" & TypeMut & "|" & NatureNat & "|" & dateNaiss.ToString("dd/MM/yyyy") & "|" & Date_Qualif.ToString("dd/MM/yyyy") _
                & "|" & Date_FinVal.ToString("dd/MM/yyyy") & "|" & MD5Passw & "|"

            Dim Clef As New Clef
            Dim strmd5 As String = Clef.EncrypteKey(StrCode)
            ' The check covers the text up to and including the last pipe, which is exactly the
            ' part Decode_QRCODE recomputes.
            StrCode = StrCode & strmd5.Substring(3, 9)

            writer.Format = BarcodeFormat.QR_CODE
            writer.Options = New ZXing.Common.EncodingOptions
            writer.Options.Height = 200
            writer.Options.Width = 200
            writer.Options.Margin = 0
            ' The renderer is a BitmapRenderer so that Write returns a Bitmap.
            writer.Renderer = CType(Activator.CreateInstance(renderType), ZXing.Rendering.IBarcodeRenderer(Of Bitmap))
            Dim resultat As Bitmap = writer.Write(StrCode)
            resultat.SetResolution(150, 150)
            Return resultat
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads text produced by Cree_QRCODE back into this record and returns whether its check part
    ''' matches. All fields are assigned before the check, so a rejected or truncated code still
    ''' overwrites the record up to the failing point. Fewer than seventeen parts, a bad number or a
    ''' bad date returns False. Names keep the ! that replaced a pipe.
    ''' </summary>
    Public Function Decode_QRCODE(StrCode As String) As Boolean
        Try
            Dim Tbcode() As String = StrCode.Split("|"c)
            LIC_ID = CInt(Tbcode(0))
            IND_ID = CInt(Tbcode(1))
            nom = Tbcode(2)
            nom_epouse = Tbcode(3)
            prenom = Tbcode(4)
            NumLicence = Tbcode(5)
            structlic = Data.listestructures.chercheID(Tbcode(6))
            sexe = CInt(Tbcode(7))
            Etat = Tbcode(8)
            Dim Qualstr() As String = Tbcode(9).Split(","c)
            ReDim Qualites(Qualstr.Length - 1)
            For cpt = 0 To Qualstr.Length - 1
                Qualites(cpt) = CInt(Qualstr(cpt))
            Next
            TypeMut = Tbcode(10)
            NatureNat = Tbcode(11)
            dateNaiss = CDate(Tbcode(12))
            Date_Qualif = CDate(Tbcode(13))
            Date_FinVal = CDate(Tbcode(14))
            MD5Passw = Tbcode(15)
            Dim StrMd5 As String
            Dim Clef As New Clef
            ' The text to verify is the whole string minus the last part: for "x|y|CHECK" it is
            ' "x|y|", the same text Cree_QRCODE checked.
            Dim trchkt As String = StrCode.Substring(0, StrCode.Length - Tbcode(16).Length)
            StrMd5 = Clef.EncrypteKey(trchkt)
            If Not Tbcode(16) = StrMd5.Substring(3, 9) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the functions text for the card, one line per item found: referee grade, status and
    ''' group; table official validity; honour certificate date. The last two items each sit in
    ''' their own Try, so a missing or null date skips only that line. MAX over no rows, or a DBNull
    ''' date, makes CDate throw. vbNewLine is added only when text already precedes a line.
    ''' </summary>
    Public Function Aff_Fonctions() As String
        Dim retunstr As String = ""
        Dim strsql As String
        Dim cmd As New OleDbCommand
        Dim data_set As New DataSet
        Try


            ' Sorted by DS_ID descending so ExecuteScalar returns the ARB_ID of the latest season;
            ' dataarb is then refreshed from Data.listearbitre by IND_ID.
            strsql = "SELECT ARB_ID  from arbitres Where IND_ID=  " & IND_ID & " order by  DS_ID desc "
            ConnecteBase("")
            cmd.Connection = connex
            cmd.CommandText = strsql
            Dim retour As Integer = cmd.ExecuteScalar
            If Not IsNothing(retour) And retour > 0 Then
                dataarb = Data.listearbitre.chercheID(IND_ID)
                retunstr &= dataarb.Aff_grade() & " - " & dataarb.Aff_statut() & " - " & dataarb.Aff_groupe()
            End If
            Try
                strsql = "SELECT MAX(DATE_FIN_VALIDITE)  from off_table Where IND_ID=  " & IND_ID
                ConnecteBase("")
                cmd.Connection = connex
                cmd.CommandText = strsql
                Dim dateR As Date = CDate(cmd.ExecuteScalar)
                If Not IsNothing(dateR) Then
                    If retunstr <> "" Then retunstr &= vbNewLine
                    ' The validity date is compared with the current date and time: still ahead
                    ' gives the "valide jusqu'au" line, passed gives the "expirée" line.
                    If dateR > Now Then
                        retunstr &= "Officiel de Table Valide jusqu'au " & dateR.ToString("dd/MM/yy")
                    Else
                        retunstr &= "Officiel de Table - Validité expirée le " & dateR.ToString("dd/MM/yy")
                    End If
                End If
            Catch ex2 As Exception
            End Try
            Try
                strsql = "SELECT DATE_HONORABILITE  from Licences Where LIC_ID=  " & LIC_ID
                ConnecteBase("")
                cmd.Connection = connex
                cmd.CommandText = strsql
                Dim dateT As Date = CDate(cmd.ExecuteScalar)
                If Not IsNothing(dateT) Then
                    If retunstr <> "" Then retunstr &= vbNewLine
                    retunstr &= "Certificat honorabilité valide au " & dateT.ToString("dd/MM/yy")
                End If
            Catch ex2 As Exception
            End Try
            Return retunstr
        Catch ex As Exception
            Return retunstr
        End Try
    End Function

    ''' <summary>
    ''' Returns DATE_HONORABILITE from Licences once the player's birthday sixteen years after birth
    ''' is reached, and DateTime.MinValue before that. DateTest is a local that is never given a
    ''' value, so the test date is always now. A DBNull date or any other error returns
    ''' DateTime.MaxValue; a missing row converts to the default Date.
    ''' </summary>
    Public Function DateHonorabilite() As Date
        Dim DateTest As Date
        Dim cmd As New OleDbCommand
        Dim DateHonor As Date
        Dim DateMaj18 As Date

        Try
            If DateTest = Nothing Then DateTest = Now
            ' A 29 February birthday is moved to 28 February so the rebuilt date exists in the
            ' target year. The date is rebuilt as dd/MM/ text plus a year and parsed by CDate,
            ' which needs a culture that reads the day first.
            If dateNaiss.ToString("dd/MM/") = "29/02/" Then
                DateMaj18 = CDate("28/02/" & dateNaiss.Year + 16)
            Else
                DateMaj18 = CDate(dateNaiss.ToString("dd/MM/") & dateNaiss.Year + 16)
            End If

            If DateMaj18 <= DateTest Then
                Dim strsql As String = "SELECT DATE_HONORABILITE  from Licences Where LIC_ID=  " & LIC_ID
                ConnecteBase("")
                cmd.Connection = connex
                cmd.CommandText = strsql
                DateHonor = CDate(cmd.ExecuteScalar)
                If IsNothing(DateHonor) Then DateHonor = DateTime.MaxValue
                Return DateHonor
            Else
                Return DateTime.MinValue
            End If
        Catch ex As Exception
            Return DateTime.MaxValue
        End Try

    End Function

    ''' <summary>
    ''' True when the eighteenth birthday falls on or before DateTest, which defaults to now. Born
    ''' 15/06/2007 and tested on 14/06/2025, the threshold 15/06/2025 is later, so the result is
    ''' False. Born 29/02/2008, the threshold is 28/02/2026, because 2026 has no 29 February. A
    ''' parse error gives False.
    ''' </summary>
    Public Function EstMajeur(Optional DateTest As Date = Nothing) As Boolean
        Dim DateMaj18 As Date
        If DateTest = Nothing Then DateTest = Now
        Try
            If dateNaiss.ToString("dd/MM/") = "29/02/" Then
                DateMaj18 = CDate("28/02/" & dateNaiss.Year + 18)
            Else
                DateMaj18 = CDate(dateNaiss.ToString("dd/MM/") & dateNaiss.Year + 18)
            End If
            Return (DateMaj18 <= DateTest)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' True when any sanction of IND_ID covers DateTest. A closed sanction covers it when start ≤
    ''' DateTest ≤ end, inclusive. A null end date makes the suspension open-ended, covering any
    ''' DateTest from the start on. Rows without a start date are ignored. For a sanction from 01/03
    ''' to 15/03, midnight on 15/03 is suspended and 16/03 is not. Errors are reported and give
    ''' False.
    ''' </summary>
    Public Function EstSuspendu(DateTest As Date) As Boolean

        Dim strsql As String
        Dim Data_Adp As New OleDb.OleDbDataAdapter
        Dim Data_set As New DataSet
        Try
            strsql = "SELECT IND_ID,DSA_ID,DS_ID,CDI_DATE_DEB_SUSPENSION,CDI_DATE_FIN_SUSPENSION " _
                & " FROM sanctions " _
                & " WHERE IND_ID=" & IND_ID _
                & "  order by CDI_DATE_DEB_SUSPENSION "

            ConnecteBase("")
            Data_Adp.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            Data_Adp.Fill(Data_set)

            For Each xrow As DataRow In Data_set.Tables(0).Rows
                If Not IsDBNull(xrow("CDI_DATE_DEB_SUSPENSION")) Then
                    If Not IsDBNull(xrow("CDI_DATE_FIN_SUSPENSION")) Then
                        If DateTest >= xrow("CDI_DATE_DEB_SUSPENSION") And DateTest <= xrow("CDI_DATE_FIN_SUSPENSION") Then
                            Return True
                        End If
                    Else
                        If DateTest >= xrow("CDI_DATE_DEB_SUSPENSION") Then Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            traiterreur(False, "Erreur test suspendu " & AffNom_Club() & vbNewLine & ex.Message, True)

        End Try
        Data_set.Dispose()
        Return False
    End Function

    ''' <summary>
    ''' Returns the cached dataarb.statut when set; otherwise the ARB_STATUT of the first arbitres
    ''' row for IND_ID, with no row converting to 0. The query is outside any Try.
    ''' </summary>
    Public Function StatutArb() As Integer
        If Not IsNothing(dataarb) Then Return dataarb.statut
        Dim cmd As New OleDbCommand
        Dim Data_set As New DataSet
        Dim strsql As String
        Dim retour As Integer

        strsql = "SELECT ARB_STATUT from arbitres Where IND_ID=  " & IND_ID
        ConnecteBase("")
        cmd.Connection = connex
        cmd.CommandText = strsql
        retour = cmd.ExecuteScalar
        If Not IsNothing(retour) Then
            Return retour
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Decides whether the player is burnt for championship Chpt on DateTest. Brulage rows from
    ''' brulages and jc_brulages below the championship level are read in NJ_ID order; UNION merges
    ''' identical rows from the two tables. Matches of rows in the championship's category are
    ''' summed, and reaching the group's PHA_NB_BRULAGE threshold makes the burn automatic. A manual
    ''' burn flag dated before DateTest sets BrulageManu. Errors are reported and the details
    ''' gathered so far are returned.
    ''' </summary>
    Public Function EstBrule(DateTest As Date, Chpt As Champ) As DetailBrulage
        Dim strsql As String
        Dim Data_Adp As New OleDb.OleDbDataAdapter
        Dim Data_set As New DataSet

        Dim Details As New DetailBrulage
        Dim NbMatchs As Integer = 0
        Dim cmd As New OleDbCommand
        Dim strsqljeune As String
        Try
            Dim LigneCatego As Integer = Categorie(Chpt.niveau)
            Dim NivChamp As Integer = Chpt.niveau

            strsql = "SELECT LIC_ID,NJ_ID,BJO_NB_MATCHS,BJO_INDIC_MANUEL,BJO_INDIC_AUTO,BJO_DATE_MANUEL,BJO_DATE_AUTO " _
                & " FROM brulages " _
                & " WHERE LIC_ID=" & LIC_ID _
                & "  and NJ_ID< " & NivChamp _
                & " UNION SELECT LIC_ID,NJ_ID,BJO_NB_MATCHS,BJO_INDIC_MANUEL,BJO_INDIC_AUTO,BJO_DATE_MANUEL,BJO_DATE_AUTO " _
                & " FROM jc_brulages " _
            & " WHERE (LIC_ID=" & LIC_ID & ") " _
                & " and (NJ_ID<" & NivChamp & ") order by NJ_ID"

            strsqljeune = "SELECT championnats.PHA_NB_BRULAGE AS Expr1 From championnats Where championnats.GRP_ID=" & Chpt.GRP_ID

            ConnecteBase("")

            Data_Adp.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            Data_Adp.Fill(Data_set)
            For Each xrow As DataRow In Data_set.Tables(0).Rows

                ' Summing stops once a manual burn is found and is skipped while
                ' AutorisationDoublageDTN is true; that check runs a query for every row.
                ' BrulageAuto is only set after the loop.
                If Not Details.BrulageAuto And Not Details.BrulageManu And Not AutorisationDoublageDTN() Then
                    If Not IsDBNull(xrow("BJO_NB_MATCHS")) Then

                        ' Example: championship level 2195 (category 3) with rows NJ 2190 (3
                        ' matches) and NJ 2150 (5 matches). Only 2190 is in category 3, so
                        ' NbMatchs is 3.
                        If (Categorie(xrow("NJ_ID")) = LigneCatego) And xrow("BJO_NB_MATCHS") > 0 Then
                            Details.NbMatchs += xrow("BJO_NB_MATCHS")
                            If Not IsDBNull(xrow("NJ_ID")) Then Details.Niveau = xrow("NJ_ID")
                        End If
                    End If

                End If
                If Not IsDBNull(xrow("BJO_INDIC_MANUEL")) Then
                    If xrow("BJO_INDIC_MANUEL") = 1 Then
                        ' A manual flag without a date is dated the day before DATE_MYSQL; the
                        ' change stays in the DataSet and is not written back.
                        If IsDBNull(xrow("BJO_DATE_MANUEL")) Then xrow("BJO_DATE_MANUEL") = DateAdd(DateInterval.Day, -1, DATE_MYSQL)
                        If xrow("BJO_DATE_MANUEL") < DateTest Then
                            Details.BrulageManu = True
                            Details.DateManu = xrow("BJO_DATE_MANUEL")
                        End If
                    End If
                End If
            Next

            cmd.Connection = connex
            cmd.CommandText = strsqljeune
            Try
                ' A failing threshold query leaves NbMatchs at 0, which disables the automatic
                ' burn.
                NbMatchs = cmd.ExecuteScalar

            Catch ex As Exception

            End Try

            ' With a threshold of 3, the example above gives 3 ≥ 3 and so BrulageAuto. A threshold
            ' of 0 never burns automatically.
            If NbMatchs > 0 And Details.NbMatchs >= NbMatchs Then Details.BrulageAuto = True

            If Details.BrulageManu Or Details.BrulageAuto Then
                Data_set.Dispose()
                Return Details
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur test brulage " & AffNom_Club() & vbNewLine & ex.Message, True)

        End Try
        Return Details


    End Function
    ''' <summary>
    ''' Variant of EstBrule that uses all rows below the championship's hundred. Any matches in the
    ''' championship's category make the burn automatic, with no threshold, no manual flag and no
    ''' DTN authorization check.
    ''' </summary>
    Public Function EstBruleCpe(DateTest As Date, Chpt As Champ) As DetailBrulage
        Dim strsql As String
        Dim Data_Adp As New OleDb.OleDbDataAdapter
        Dim Data_set As New DataSet
        Dim Details As New DetailBrulage
        Dim cmd As New OleDbCommand
        Dim strsqljeune As String
        Try
            Dim LigneCatego As Integer = Categorie(Chpt.niveau)
            ' The level is rounded down to its hundred, minus one: 4325 gives 4299, so only rows
            ' below 4299 count. Categories span both series, so a row at 2215 (category 4) with 2
            ' matches burns a player for 4325 (also category 4).
            Dim NivChamp As Integer = ((CInt(Chpt.niveau) \ 100) * 100) - 1

            strsql = "SELECT LIC_ID,NJ_ID,BJO_NB_MATCHS,BJO_INDIC_MANUEL,BJO_INDIC_AUTO,BJO_DATE_MANUEL,BJO_DATE_AUTO " _
                    & " FROM brulages " _
                 & " WHERE LIC_ID=" & LIC_ID _
                    & "  and NJ_ID< " & NivChamp _
                    & " UNION SELECT LIC_ID,NJ_ID,BJO_NB_MATCHS,BJO_INDIC_MANUEL,BJO_INDIC_AUTO,BJO_DATE_MANUEL,BJO_DATE_AUTO " _
                    & " FROM jc_brulages " _
                    & " WHERE (LIC_ID=" & LIC_ID & ") " _
                    & " and (NJ_ID<" & NivChamp & ") order by NJ_ID"

            strsqljeune = "SELECT championnats.PHA_NB_BRULAGE AS Expr1 From championnats Where championnats.GRP_ID=" & Chpt.GRP_ID

            ConnecteBase("")

            Data_Adp.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            Data_Adp.Fill(Data_set)
            For Each xrow As DataRow In Data_set.Tables(0).Rows
                If Not IsDBNull(xrow("BJO_NB_MATCHS")) Then

                    If (Categorie(xrow("NJ_ID")) = LigneCatego) And xrow("BJO_NB_MATCHS") > 0 Then
                        Details.NbMatchs += xrow("BJO_NB_MATCHS")
                        If Not IsDBNull(xrow("NJ_ID")) Then Details.Niveau = xrow("NJ_ID")
                    End If
                End If
                ' Niveau is overwritten for every row. With NJ_ID ascending, it ends as the
                ' highest level read, whatever that row's category.
                If Not IsDBNull(xrow("NJ_ID")) Then Details.Niveau = xrow("NJ_ID")
            Next
            If Details.NbMatchs > 0 Then
                Details.BrulageAuto = True
            End If

            If Details.BrulageManu Or Details.BrulageAuto Then
                Data_set.Dispose()
                Return Details

            End If

        Catch ex As Exception
            traiterreur(False, "Erreur test brulage " & AffNom_Club() & vbNewLine & ex.Message, True)

        End Try
        Return Details


    End Function

    ''' <summary>
    ''' True when any of the licence's quality codes is listed in QualiteJoueur, or in Qualiteloisir
    ''' when loisir is set; an empty Qualites gives False.
    ''' </summary>
    Public Function EstJoueur(Optional loisir As Boolean = False) As Boolean
        If loisir Then
            For Each ql In Qualiteloisir
                If Qualites.Contains(ql) Then
                    Return True
                End If
            Next
        Else
            For Each ql In QualiteJoueur
                If Qualites.Contains(ql) Then
                    Return True
                End If
            Next
        End If

        Return False

    End Function
    ''' <summary>
    ''' Permet de tester si un joueur est dans une convention avec l'equipe reférence
    ''' </summary> 
    ''' <param name="equ_ref">equipe de référence</param>
    ''' <param name="JouOff"></param>
    ''' <param name="cpniv"></param>
    ''' <param name="cpsexe"></param>
    ''' <param name="dateref"></param>
    ''' <returns>Flag 1= Ok,2 = Convention autre client,4 = niveau incorrect,8 = date invalide,16 = type piece invalide</returns>
    ''' <remarks></remarks>
    Public Function EstDansConvention(equ_ref As equipe, JouOff As String, Optional cpniv As Integer = 0, Optional cpsexe As Byte = 0, Optional dateref As Date = Nothing) As Integer

        Dim strsql As String
        Dim Data_Adp As New OleDb.OleDbDataAdapter
        Dim Data_set As New DataSet
        Dim row As DataRow
        ' When the player has no convention row with the team's structure, 32 is returned
        ' unchanged.
        Dim retour As Integer = 32
        Try

            If JouOff = "O" Then
                retour = 32
            End If
            strsql = " SELECT pjo.LIC_ID,pjo.IND_ID,CP_NIV_JEU,CP_SEXE,CP_DEBUT,CP_FIN,pjo.CP_ID,pjo.DATE_VALID,JOU_OFF " _
                                & "FROM (joueurs_conventions AS pjo inner join clubs_conventions AS cp ON ((pjo.CP_ID=cp.CP_ID) and (cp.STR_MASTER= " _
                                & equ_ref.struct.STR_ID & ") and (pjo.IND_ID=" & IND_ID & "))) " _
                                & "GROUP BY pjo.LIC_ID,pjo.IND_ID,CP_NIV_JEU,CP_SEXE,CP_DEBUT,CP_FIN,pjo.CP_ID,pjo.DATE_VALID,JOU_OFF  ORDER BY (pjo.CP_ID=" & equ_ref.convention & ") DESC"
            ConnecteBase("")

            Data_Adp.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            Data_Adp.Fill(Data_set)

            ' Each row resets the result to 0 and adds its failures. Once a row scores 0, the
            ' remaining rows are skipped, so the result is the first fully matching row or else
            ' the score of the last row. Rows are ordered by whether they belong to the team's own
            ' convention.
            For Each row In Data_set.Tables(0).Rows
                If retour = 0 Then Continue For
                With row

                    retour = 0
                    If dateref <> Nothing And Not IsDBNull(.Item("CP_DEBUT")) And Not IsDBNull(.Item("CP_FIN")) Then
                        If Not (dateref > .Item("CP_DEBUT")) And (dateref < .Item("CP_FIN")) Then
                            retour = 1
                        End If
                    End If

                    ' The checks below run only when the last three digits of the team's structure
                    ' number are below 990; a number ending in 995 is judged on the date part
                    ' alone.
                    If CInt(equ_ref.struct.STR_NUM.Substring(equ_ref.struct.STR_NUM.Length - 3)) < 990 Then
                        ' Scores added by the code: 2 for another convention; 2 for a level
                        ' differing from NiveauRang(cpniv), only while the score is below 2; 4 for
                        ' a differing sex when both sides give one; 8 for a missing DATE_VALID or
                        ' one after dateref; 16 for a J request on a row whose JOU_OFF differs.
                        If equ_ref.convention > 0 Then If .Item("CP_ID") <> equ_ref.convention Then retour = retour + 2
                        If cpniv > 0 And retour < 2 Then If NiveauRang(cpniv) <> .Item("CP_NIV_JEU") Then retour = retour + 2
                        If cpsexe > 0 And .Item("CP_SEXE") > 0 Then If cpsexe <> .Item("CP_SEXE") Then retour = retour + 4
                        If dateref <> Nothing Then If IsDBNull(.Item("DATE_VALID")) Then retour = retour + 8 Else If .Item("DATE_VALID") > dateref Then retour = retour + 8
                        If JouOff <> .Item("JOU_OFF") And JouOff = "J" Then retour = retour + 16
                    End If
                End With
            Next

        Catch ex As Exception
            traiterreur(False, "Erreur test joueurs conventions " & AffNom_Club() & vbNewLine & ex.Message, True)

        End Try
        Return retour

    End Function

    ''' <summary>
    ''' True when the first joueurs_dtn row selected for this licence and level has a positive
    ''' DEL_DTN; no row, DBNull or an error give False.
    ''' </summary>
    Public Function ListeDTNOk(champt As Champ) As Boolean

        Dim strsql As String
        Dim cmd As New OleDbCommand
        Dim retour As Object = Nothing
        Dim Data_set As New DataSet

        Try

            strsql = "SELECT DEL_DTN from joueurs_dtn Where LIC_ID=  " & LIC_ID & " and (NIV_MIN>=" & champt.niveau & ") and (NIV_MAX <=" & champt.niveau & ")"
            ConnecteBase("")
            cmd.Connection = connex
            cmd.CommandText = strsql

            retour = cmd.ExecuteScalar
            If Not IsNothing(retour) And Not IsDBNull(retour) Then
                If retour > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur test ListeDTNoK " & vbNewLine & ex.Message, True)

        End Try
        Return False

    End Function

    ''' <summary>
    ''' Same pattern, run on jou_surclasst_ligue with a positive NIV_MIN as the test. Levels of 1999
    ''' and below return False without a query.
    ''' </summary>
    Public Function SurClasstRegDep(champt As Champ) As Boolean
        Dim strsql As String
        Dim cmd As New OleDbCommand
        Dim retour As Object = Nothing
        Dim Data_set As New DataSet

        Try
            'Categorie REGIONAL ET DEPARTEMENT POUR ACTION
            If champt.niveau > 1999 Then
                strsql = "SELECT NIV_MIN from jou_surclasst_ligue Where LIC_ID=  " & LIC_ID & " and (NIV_MIN>=" & champt.niveau & ") and (NIV_MAX <=" & champt.niveau & ")"
                ConnecteBase("")
                cmd.Connection = connex
                cmd.CommandText = strsql

                retour = cmd.ExecuteScalar
                If Not IsNothing(retour) And Not IsDBNull(retour) Then
                    If retour > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

            Else
                Return False
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur SurClasstRegDep " & vbNewLine & ex.Message, True)
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Puts the licence on the DTN list. An existing joueurs_dtn row gets DEL_DTN = 1 and the
    ''' bounds; otherwise a row is inserted with DEL_DTN = 1 and every other flag 0. The return
    ''' value is never assigned, so callers get False; errors are reported with the statement text.
    ''' </summary>
    Public Function MajDTN() As Boolean

        Dim strsql As String = ""
        Dim Data_Adp As New OleDb.OleDbDataAdapter
        Dim Data_set As New DataSet
        Dim cmd As New OleDb.OleDbCommand
        Try

            strsql = "SELECT DEL_DTN,NIV_MIN,NIV_MAX from joueurs_dtn Where LIC_ID=  " & LIC_ID
            ConnecteBase("")
            Data_Adp.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            Data_Adp.Fill(Data_set)

            If Data_set.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow
                row = Data_set.Tables(0).Rows(0)
                ' Keeps the lower maximum: NivMaxDTN 99 with a stored NIV_MAX of 30 writes 30.
                If row.Item("NIV_MAX") < NivMaxDTN Then NivMaxDTN = row.Item("NIV_MAX")
                strsql = "UPDATE joueurs_dtn set DEL_DTN=1,NIV_MIN=" & NivMinDTN & ",NIV_MAX=" & NivMaxDTN & " Where LIC_ID=  " & LIC_ID
                cmd.Connection = connex
                cmd.CommandText = strsql
                cmd.ExecuteNonQuery()
            Else
                ' NUM_LICENCE goes through the ? placeholder, which OleDb fills by position; the
                ' timestamp is written as a #yyyy-MM-dd HH:mm:ss# date literal.
                strsql = "INSERT into joueurs_dtn ( LIC_ID, NUM_LICENCE, NIV_MIN, NIV_MAX, NIVEAU, DEL_EQU_RES, DEL_CERTIF, DEL_JIPES, DEL_RG, DEL_AD, DEL_DTN, DEL_NEO, DEL_JOKER, DEL_CONV, DEL_J2122, DATE_MAJ ) values (" _
                             & LIC_ID & ",?," & NivMinDTN & "," & NivMaxDTN & ",0,0,0,0,0,0,1,0,0,0,0,#" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "#)"
                cmd.Connection = connex
                cmd.CommandText = strsql
                cmd.Parameters.AddWithValue("@NUM_LICENCE", NumLicence)
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur lic.MajDTN " & strsql & vbNewLine & ex.Message, True)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every joueurs_dtn row of the licence; like MajDTN, it returns False.
    ''' </summary>
    Public Function DelDTN() As Boolean

        Dim strsql As String = ""
        Dim Data_Adp As New OleDb.OleDbDataAdapter
        Dim Data_set As New DataSet
        Dim cmd As New OleDb.OleDbCommand
        Try

            strsql = "DELETE from joueurs_dtn Where LIC_ID=  " & LIC_ID
            ConnecteBase("")
            cmd.Connection = connex
            cmd.CommandText = strsql
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            traiterreur(False, "Erreur lic.DelDTN " & strsql & vbNewLine & ex.Message, True)
        End Try
    End Function
    ''' <summary>
    ''' Imprime la license avec ou sans QRCode
    ''' </summary>
    Public Sub Imprime_lic()
        ' The print window reads the licence from LicSelect, so it must be set before ShowDialog.
        Form_PrintLic.LicSelect = Me
        Form_PrintLic.ShowDialog()
    End Sub
    ''' <summary>
    ''' Queries autorisation_doublage_dtn by IND_ID and tests the first LIC_ID returned; the query
    ''' is outside any Try, so database errors reach the caller.
    ''' </summary>
    Public Function AutorisationBrulageDTN() As Boolean

        Dim cmd As New OleDbCommand
        Dim Data_set As New DataSet
        Dim strsql As String
        Dim retour As Integer

        strsql = "SELECT LIC_ID from autorisation_doublage_dtn Where IND_ID=  " & IND_ID
        ConnecteBase("")
        cmd.Connection = connex
        cmd.CommandText = strsql
        retour = cmd.ExecuteScalar
        If Not IsNothing(retour) And retour >= 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True only when DEL_AD of the licence's joueurs_dtn row equals 1; no row converts to 0.
    ''' EstBrule calls it for each brulage row. Errors, including a DBNull DEL_AD failing the
    ''' Integer conversion, reach the caller.
    ''' </summary>
    Public Function AutorisationDoublageDTN() As Boolean

        Dim cmd As New OleDbCommand
        Dim Data_set As New DataSet
        Dim strsql As String
        Dim retour As Integer

        strsql = "SELECT DEL_AD from joueurs_dtn Where LIC_ID=  " & LIC_ID
        ConnecteBase("")
        cmd.Connection = connex
        cmd.CommandText = strsql
        retour = cmd.ExecuteScalar
        If Not IsNothing(retour) And retour = 1 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Looks up the label of each quality code in combinaisons_lic and joins them with " - ". For
    ''' labels L3 and L7 the text "L3 - L7 - " is trimmed to "L3 - L7". A code without a label adds
    ''' an empty piece. The connection is closed at the end, so later queries must reopen it.
    ''' </summary>
    Public Function libelleQualite() As String
        Dim ret As String = ""
        Dim Strsql As String
        Dim cmd As New OleDbCommand
        ConnecteBase("")
        cmd.Connection = connex
        For Each qual In Qualites
            Strsql = "SELECT LICCOMB_LIB from combinaisons_lic Where LICCOMB_ID=  " & qual
            cmd.CommandText = Strsql
            Dim [lib] As String = cmd.ExecuteScalar
            ret &= [lib] & " - "
        Next
        DeconnecteBase()
        If ret.Length > 3 Then
            Return ret.Substring(0, ret.Length - 3)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Finds this LIC_ID in id_lic_bless and takes the blessure at the same index of lst_blessures,
    ''' so the two arrays must be parallel. The injury is kept only when it has a localisation, and
    ''' its commotion strings are parsed into Commotions. A licence not in the list is left
    ''' unchanged.
    ''' </summary>
    Public Sub Maj_Blessure(id_lic_bless() As Integer, lst_blessures() As blessure)
        Try
            If Array.IndexOf(id_lic_bless, LIC_ID) >= 0 Then
                Dim bless As blessure = lst_blessures(Array.IndexOf(id_lic_bless, LIC_ID))
                If bless.localisation.Count > 0 Then Me.blessure = bless
                If bless.Commotions_str.Count > 0 Then
                    ReDim Commotions(bless.Commotions_str.Count - 1)
                    For i = 0 To bless.Commotions_str.Count - 1
                        If bless.Commotions_str(i).Length > 2 Then
                            ' The moment in seconds starts at character 4, and the character at
                            ' index 2 is 1 when play may resume: "xx1x754" gives Moment 754 and
                            ' Poursuite True.
                            Commotions(i).Moment = CInt(bless.Commotions_str(i).Substring(4))
                            Commotions(i).Poursuite = (bless.Commotions_str(i).Substring(2, 1) = "1")
                        Else
                            ReDim Preserve Commotions(Commotions.Count - 2)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            traiterreur(False, "erreur lic.Maj_Blessures" & ex.StackTrace & " " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Formats "NOM - EPOUSE prénom (club)", leaving out the married-name part when it is blank or
    ''' Nothing.
    ''' </summary>
    Public Function ToStr_NomPrenomClub() As String
        Dim retStr As String = nom.ToUpper
        If Not IsNothing(nom_epouse) Then
            If nom_epouse.Trim <> "" Then retStr &= " - " & nom_epouse.ToUpper
        End If
        retStr &= " " & prenom.ToLower
        retStr &= " (" & structlic.STR_NOM & ")"
        Return retStr
    End Function
    ''' <summary>
    ''' Affichage Nom , Prénom (structure)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AffNom_Club() As String
        ' The structure name is left out when structlic is Nothing. Error messages in this class
        ' use this text to name the player.
        If Not IsNothing(structlic) Then
            Return nom.ToUpper & " " & prenom.ToLower & " Licence :" & NumLicence & " (" & structlic.STR_NOM & ")"
        Else
            Return nom.ToUpper & " " & prenom.ToLower & " Licence :" & NumLicence
        End If
    End Function
    ''' <summary>
    ''' Affichage Nom,Nom Epouse,Prénom
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AffNom_Epouse() As String
        Dim RetAff As String = ""
        RetAff = nom.Trim.ToUpper & " " & prenom.Trim.ToLower
        If Not nom_epouse.Trim = "" Then RetAff &= " (" & nom_epouse.Trim.ToUpper & ")"

        Return RetAff

    End Function

    ''' <summary>
    ''' NatureNat "-" means no nature: "A" with "B" gives "AB", while "-" with "B" gives "B".
    ''' </summary>
    Public Function AffTypeLic() As String
        If Not NatureNat = "-" Then
            Return NatureNat & TypeMut
        Else
            Return TypeMut
        End If

    End Function
    ''' <summary>
    ''' Appends this licence to ListeBlesse when it has an injury or at least one commotion and its
    ''' LIC_ID is not already present. The array grows by one and, being ByRef, replaces the
    ''' caller's. An empty array works; Nothing does not, because Count is read.
    ''' </summary>
    Public Sub AjouteBlesses(ByRef ListeBlesse() As lic)
        Dim liste_id_bless() As Integer

        If Not IsNothing(blessure) Or Commotions.Count > 0 Then
            ReDim liste_id_bless(ListeBlesse.Count - 1)
            For cp = 0 To ListeBlesse.Count - 1
                liste_id_bless(cp) = ListeBlesse(cp).LIC_ID
            Next
            If Array.IndexOf(liste_id_bless, LIC_ID) < 0 Then
                ReDim Preserve liste_id_bless(liste_id_bless.Count)
                ReDim Preserve ListeBlesse(ListeBlesse.Count)
                liste_id_bless(liste_id_bless.Count - 1) = LIC_ID
                ListeBlesse(ListeBlesse.Count - 1) = Me
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists the other competitions where the licence appears on a non-friendly match sheet in the
    ''' same week as DateTest. Week numbers come from the database's Format$ with "ww" and Monday as
    ''' first day; the date literal is written MM/dd/yyyy between # signs. The HAVING clause removes
    ''' rows of Champ's own competition. An error is reported and returns what was collected; no
    ''' match gives an empty array.
    ''' </summary>
    Public Function PresenceFeuille(DateTest As Date, HeureTest As Date, DateFin As Date, Champ As Champ) As String()
        Dim strsql As String
        Dim Data_Adp As New OleDb.OleDbDataAdapter
        Dim Data_set As New DataSet
        Dim row As DataRow
        Dim DateJour As String
        Dim Heurjout As String
        Dim datefinjout As String
        Dim listeCG(-1) As String
        Dim typ() As String = {"C", "R", "D", "B", "U"}
        Try
            DateJour = DateTest.ToString("MM/dd/yyyy")
            datefinjout = DateFin.ToString("MM/dd/yyyy")
            Heurjout = HeureTest.ToString("HH:mm")
            strsql = "SELECT championnats.CODE_SELRIVAN " _
                & "FROM joueurs_feuilles LEFT JOIN ((feuilles LEFT JOIN conclusions ON feuilles.CON_ID = conclusions.CON_ID)" _
                & " LEFT JOIN championnats ON conclusions.GRP_ID = championnats.GRP_ID) ON joueurs_feuilles.FEM_ID = feuilles.FEM_ID " _
                & " WHERE championnats.AMICAL=0 and (joueurs_feuilles.LIC_ID=" & LIC_ID & ") AND  (Format$(conclusions.CON_DATE_RENC,""ww"",2)" _
                & " =Format$(#" & DateJour & "#,""ww"",2))  GROUP BY CODE_SELRIVAN,championnats.COM_ID HAVING championnats.COM_ID <> " & Champ.COM_ID

            ConnecteBase("")

            Data_Adp.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            Data_Adp.Fill(Data_set)

            For Each row In Data_set.Tables(0).Rows
                ' Codes fall into two families: types C, R, D, B and U, and all other types. Only
                ' rows of Champ's family are kept, so a type C championship keeps type R rows but
                ' not rows of a type outside the list.
                If Not Array.IndexOf(typ, TypeChptCodeSelrivan(Champ.CodeSelrivan)) >= 0 Then
                    If Not Array.IndexOf(typ, TypeChptCodeSelrivan(row("CODE_SELRIVAN"))) >= 0 Then
                        With row
                            ReDim Preserve listeCG(listeCG.Count)
                            listeCG(listeCG.Count - 1) = CodeSelrivan(.Item("CODE_SELRIVAN"))
                        End With
                    End If
                Else
                    If Array.IndexOf(typ, TypeChptCodeSelrivan(row("CODE_SELRIVAN"))) >= 0 Then
                        With row
                            ReDim Preserve listeCG(listeCG.Count)
                            listeCG(listeCG.Count - 1) = CodeSelrivan(.Item("CODE_SELRIVAN"))
                        End With
                    End If
                End If
            Next

        Catch ex As Exception
            traiterreur(False, "Erreur lecture présence feuille " & AffNom_Club() & vbNewLine & ex.Message, True)
        End Try
        Return listeCG
    End Function

    ''' <summary>
    ''' Returns the decrypted photo of the licence. PhotoLic gives the path of an encrypted text
    ''' file, which is rebased if needed and read into PhotoCode. If reading throws, the row is
    ''' deleted, the photo is imported again through Form_Importe_Photo and the lookup is repeated
    ''' once. PhotoCode ends holding the file text rather than the path. The connection is closed
    ''' before decrypting.
    ''' </summary>
    Public Function LitPhoto() As Image
        Dim strsql As String
        Dim cmd As New OleDb.OleDbCommand
        Dim connx As Boolean = False

        ConnecteBase("")
        Try
            strsql = " SELECT PHOTOCODE FROM  PhotoLic WHERE LIC_ID=" & LIC_ID

            cmd.Connection = connex
            cmd.CommandText = strsql
            PhotoCode = cmd.ExecuteScalar
            Dim strimage As String = PhotoCode
            If IsNothing(strimage) Then strimage = ""
            ' When the stored path no longer exists, the part from "Photos" on is rebased under
            ' CONST_REPDATA. Example: "D:/Old/Photos/12/345.pfdme" becomes CONST_REPDATA &
            ' "Photos/12/345.pfdme". A path starting with "Photos" is left as it is.
            If Not File.Exists(strimage) Then
                Dim p As Integer = strimage.IndexOf("Photos")
                If p > 0 Then
                    strimage = CONST_REPDATA & strimage.Substring(p)
                End If
            End If
            Try
                ' Without a PhotoLic row the licence has no photo: nothing is read or imported.
                If strimage <> "" Then PhotoCode = File.ReadAllText(strimage)
            Catch ex As Exception
                strsql = " delete FROM  PhotoLic WHERE LIC_ID=" & LIC_ID

                cmd.Connection = connex
                cmd.CommandText = strsql
                cmd.ExecuteNonQuery()
                ' The import receives the structure and licence IDs; connx records that a second
                ' lookup is needed.
                Form_Importe_Photo.Importe_Photo_Lic(structlic.STR_ID, LIC_ID, 1, 1, True)
                connx = True
            End Try
            If connx Then
                strsql = " SELECT PHOTOCODE FROM  PhotoLic WHERE LIC_ID=" & LIC_ID
                ConnecteBase("")
                cmd.Connection = connex
                cmd.CommandText = strsql
                PhotoCode = cmd.ExecuteScalar
                strimage = PhotoCode
                If IsNothing(strimage) Then strimage = ""
                If Not File.Exists(strimage) Then
                    Dim p As Integer = strimage.IndexOf("Photos")
                    If p > 0 Then
                        strimage = CONST_REPDATA & strimage.Substring(p)
                    End If
                End If
                If File.Exists(strimage) Then PhotoCode = File.ReadAllText(strimage)
            End If
        Catch ex As Exception
            traiterreur(False, "erreur LitPhoto " & IND_ID & vbNewLine & ex.StackTrace & vbNewLine & ex.Message, True)
        End Try
        DeconnecteBase()
        Dim crypt As New Clef
        Return crypt.DecrypteImage(PhotoCode, Nothing)
    End Function

    ''' <summary>
    ''' Resizes the photo, encrypts it and stores it as a file named by IND_ID in the structure's
    ''' folder under CONST_REPDATA. It then replaces the licence's PhotoLic row so that it points to
    ''' that file, the path LitPhoto reads back.
    ''' </summary>
    Public Sub SauvePhoto(PictPhoto As Image)

        Dim strsql As String
        Dim DateHMaj As Date
        Dim Adp As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet
        Dim strimage As String = ""

        ConnecteBase("")
        Try
            Dim PicSave As Image = ResizeImage(PictPhoto, 300, 400, 300)
            Dim Clef As New Clef
            PhotoCode = Clef.EncrypteImage(PicSave, Nothing)

            ' DATE_MAJ comes from Photos, a different table from PhotoLic, and is reused for the
            ' new PhotoLic row. A photo the server does not list (no row or no date) is dated now.
            strsql = "select DATE_MAJ from Photos WHERE LIC_ID=" & LIC_ID
            Adp.SelectCommand = New OleDbCommand(strsql, connex)
            Dim DateLue As Object = Adp.SelectCommand.ExecuteScalar
            If IsNothing(DateLue) OrElse IsDBNull(DateLue) Then DateHMaj = Now Else DateHMaj = CDate(DateLue)
            ' CreateDirectory does nothing when the folder already exists.
            Directory.CreateDirectory(CONST_REPDATA & "Photos" & "/" & structlic.STR_ID)

            ' When encryption yields Nothing, the resized image is saved as a .jpg instead of the
            ' encrypted .pfdme text.
            If IsNothing(PhotoCode) Then
                strimage = CONST_REPDATA & "Photos" & "/" & structlic.STR_ID & "/" & IND_ID & ".jpg"
                PicSave.Save(strimage)
            Else
                strimage = CONST_REPDATA & "Photos" & "/" & structlic.STR_ID & "/" & IND_ID & ".pfdme"
                File.WriteAllText(strimage, PhotoCode)
            End If

            ' Delete then insert keeps one PhotoLic row per licence; the ? placeholder receives
            ' the file path, filled by position.
            strsql = "DELETE from PhotoLic WHERE LIC_ID=" & LIC_ID
            Adp.SelectCommand = New OleDbCommand(strsql, connex)
            Adp.SelectCommand.ExecuteNonQuery()

            strsql = " INSERT INTO PhotoLic ( LIC_ID, PHOTOCODE,DATE_MAJ) values (" & LIC_ID & ",?, #" & DateHMaj.ToString("yyyy-MM-dd HH:mm:ss") & "#)"

            Adp.SelectCommand = New OleDbCommand(strsql, connex)
            Adp.SelectCommand.Parameters.AddWithValue("@PHOTOCODE", strimage)
            Adp.SelectCommand.ExecuteNonQuery()

        Catch ex As Exception
            traiterreur(False, "erreur SauvePhoto " & LIC_ID & vbNewLine & ex.StackTrace & vbNewLine & ex.Message, True)
        End Try
        DeconnecteBase()

    End Sub
    ''' <summary>
    ''' Clears PhotoCode and deletes the PhotoLic rows matching IND_ID; the file stays on disk and
    ''' errors are ignored.
    ''' </summary>
    Public Sub EffacePhoto(Optional Tmp As Boolean = False)

        Dim strsql As String

        Dim Adp As New OleDb.OleDbDataAdapter

        ConnecteBase("")
        Try

            PhotoCode = ""

            strsql = "DELETE from PhotoLic WHERE IND_ID=" & IND_ID
            Adp.SelectCommand = New OleDbCommand(strsql, connex)
            Adp.SelectCommand.ExecuteNonQuery()

        Catch ex As Exception

        End Try
        DeconnecteBase()
    End Sub

    ''' <summary>
    ''' Draws the licence card on the template resource. The photo goes at the left, with text lines
    ''' from x 155 at y 10 to 130 in steps of 20. With QRCode, the code is drawn at x 400 inside an
    ''' 800×200 frame; otherwise the frame is 500×200.
    ''' </summary>
    Public Function CreeImgLic(Optional QRCode As Boolean = True) As Image
        Dim PicPhot As Image
        ' LitPhoto and then libelleQualite close the connection; Aff_Fonctions reopens it for its
        ' own queries.
        PicPhot = ResizeImage(LitPhoto, 300, 400, 300)
        Dim Trace As Graphics

        Dim str As String
        Dim Font1 As New Font("Arial", 14, FontStyle.Italic, GraphicsUnit.Pixel)
        Dim Font2 As New Font("Courrier", 14, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim Font3 As New Font("Arial", 14, FontStyle.Italic, GraphicsUnit.Pixel)
        Dim imaLic As Bitmap
        If QRCode Then
            imaLic = My.Resources.Licence
        Else
            imaLic = My.Resources.LicenceMin
        End If


        imaLic.SetResolution(150, 150)
        Trace = Graphics.FromImage(imaLic)
        Trace.SmoothingMode = SmoothingMode.HighQuality
        ' On the 150 dpi card the 300×400 photo at 300 dpi measures 150×200; that size is given, as
        ' Mono's DrawImage at a point ignores the DPI.
        If Not IsNothing(PicPhot) Then Trace.DrawImage(PicPhot, 0, 0, 150, 200)


        Trace.DrawString(structlic.STR_NOM, Font1, System.Drawing.Brushes.Black, 155, 10)
        Trace.DrawString(AffNom_Epouse, Font2, System.Drawing.Brushes.Black, 155, 30)
        Trace.DrawString("LICENCE: " & NumLicence, Font2, System.Drawing.Brushes.Black, 155, 50)
        str = libelleQualite() & "  -  " & NatureNat & " " & TypeMut
        Trace.DrawString(str, Font2, System.Drawing.Brushes.Black, 155, 70)
        If sexe = 1 Then
            str = "Né le " & dateNaiss.ToString("dd/MM/yyyy")
        Else
            str = "Née le " & dateNaiss.ToString("dd/MM/yyyy")
        End If
        str &= "  (" & age & " ans)"
        Trace.DrawString(str, Font3, System.Drawing.Brushes.Black, 155, 90)

        Font3 = New Font("Arial", 12, FontStyle.Italic, GraphicsUnit.Pixel)

        ' Etat selects the status line; QUALIFIE shows the qualification period from Date_Qualif
        ' to Date_FinVal.
        Select Case Etat
            Case "QUALIFIE"
                str = "Qualifié du " & Date_Qualif.ToString("dd/MM/yyyy") & " au " & Date_FinVal.ToString("dd/MM/yyyy")
            Case "VALIDE"
                str = "Validée Club en attente Qualification Ligue"
            Case "FINALISE"
                str = "Finalisée en attente de Validation Club"
            Case "EN_COURS"
                str = "En Cours , attente validation licencié(e) "
        End Select

        Trace.DrawString(str, Font3, System.Drawing.Brushes.Black, 155, 110)
        str = Aff_Fonctions()
        If str = "false" Then str = ""
        Font3 = New Font("Arial", 12, FontStyle.Italic, GraphicsUnit.Pixel)

        Trace.DrawString(str, Font3, System.Drawing.Brushes.Black, 155, 130)
        If QRCode Then
            ' The QR code is 200 pixels high, the height of the card.
            Trace.DrawImage(Cree_QRCODE, New Point(400, 0))
            Trace.DrawLine(Pens.Black, 400, 0, 400, 200)
            Trace.DrawRectangle(Pens.Black, 0, 0, 799, 199)
        Else
            Trace.DrawRectangle(Pens.Black, 0, 0, 499, 199)
        End If
        Trace.Save()
        Return imaLic
    End Function
End Class

End Namespace
