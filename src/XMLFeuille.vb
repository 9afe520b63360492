Imports SaisieFeuilleHand.selrivan
Imports SaisieFeuilleHand.Cryptage
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Xml
Imports System.Windows.Forms
Public Class XMLFeuille
    ''' <summary>
    ''' The sheet object that CreeXML serialises and DecodeXML fills; DecodeXML creates it when it
    ''' is Nothing and sets it back to Nothing when decoding fails, so callers must test it after a
    ''' load.
    ''' </summary>
    Public feuille As selrivan.feuille = Nothing
    ''' <summary>
    ''' Stack of the element names currently open while writing InnerXML: OuvreBalise pushes a name
    ''' and FermeBalise pops the last one, which is how each closing tag gets the name of the
    ''' matching opening tag.
    ''' </summary>
    Public NomBalise() As String = {}

    ''' <summary>
    ''' Text buffer that the writer helpers append to; CreeXML clears it before a rebuild and parses
    ''' it at the end, and CreeNomFich and TesteFeuilleSauvegardee also parse it.
    ''' </summary>
    Public InnerXML As String = ""
    ''' <summary>
    ''' Ending shared by every tag written: it supplies the closing '&gt;' and a CRLF, so each
    ''' element sits on its own line of InnerXML.
    ''' </summary>
    Const FINBALISE As String = ">" & vbCrLf
    ''' <summary>
    ''' Indentation prefix, one tab per open element; it grows in OuvreBalise and shrinks in
    ''' FermeBalise, so the two must stay balanced or FermeBalise's Substring fails on an empty
    ''' string.
    ''' </summary>
    Private TabNiveau As String = ""

    ''' <summary>
    ''' Parsed sheet shared by nearly all reading and editing methods; it starts as an empty
    ''' document and is set to Nothing only by a failed Init_DataXMLue.
    ''' </summary>
    Public DataXMLue As New XmlDocument
    ''' <summary>
    ''' Appends an opening tag at the current indentation and pushes its name, with at most one
    ''' attribute; for example OuvreBalise("FEUILLE", "CodeRenc", "ABC") appends &lt;FEUILLE
    ''' CodeRenc= "ABC"&gt; and one more tab of indentation.
    ''' </summary>
    Private Sub OuvreBalise(ByVal Nom As String, Optional ByVal NomClef As String = "", Optional ByVal ValeurClef As String = "")
        ' Spaces are not allowed in XML element names, so they become underscores; the same
        ' replacement is pushed on the stack, so FermeBalise closes with the identical name.
        Nom = Nom.Replace(" ", "_")
        InnerXML &= TabNiveau & "<" & Nom
        If NomClef <> "" Then
            InnerXML &= " " & NomClef & "= " & Chr(34) & ValeurClef & Chr(34)
        End If
        InnerXML &= FINBALISE

        ' Growing the upper bound to the current count adds exactly one slot: with two names open
        ' the bound becomes 2, giving three slots, and the new name goes into the last one.
        ReDim Preserve NomBalise(NomBalise.Count)
        NomBalise(NomBalise.Count - 1) = Nom
        TabNiveau &= vbTab
    End Sub
    ''' <summary>
    ''' Closes the innermost open element and pops its name; at least one element must be open. The
    ''' tab is removed first so the closing tag lines up with its opening tag.
    ''' </summary>
    Private Sub FermeBalise()
        TabNiveau = TabNiveau.Substring(0, TabNiveau.Length - 1)
        InnerXML &= TabNiveau & "</" & NomBalise(NomBalise.Count - 1) & FINBALISE
        ' Popping the only remaining name resets the stack to an empty array, which is the state
        ' before the first OuvreBalise.
        If NomBalise.Count > 1 Then
            ReDim Preserve NomBalise(NomBalise.Count - 2)
        Else
            ReDim NomBalise(-1)
        End If
    End Sub
    ''' <summary>
    ''' Appends a complete leaf element on one line. Booleans become "0"/"1", negative numbers and
    ''' (by default) zero become empty, the text is escaped for &amp;, &lt; and &gt; and trimmed.
    ''' For example AjouteValeur("NB_BUTS", 0) writes &lt;NB_BUTS&gt;&lt;/NB_BUTS&gt;, while
    ''' AjouteValeur("SCORE_R", 0, False) writes &lt;SCORE_R&gt;0&lt;/SCORE_R&gt;.
    ''' </summary>
    Private Sub AjouteValeur(ByVal Nom As String, ByVal Valeur As Object, Optional ByVal setvide As Boolean = True)
        ' Late-bound conversion of the value to text; for a Boolean this gives "True"/"False",
        ' which the branch below replaces with "1"/"0".
        Dim strvaleur As String = Valeur
        Nom = Nom.Replace(" ", "_")
        ' Booleans are tested first so flags are always written as 0/1 and never go through the
        ' numeric branch below.
        If TypeOf (Valeur) Is Boolean Then
            Select Case Valeur
                Case False
                    strvaleur = "0"
                Case True
                    strvaleur = "1"
            End Select
        ElseIf IsNumeric(Valeur) Then
            If Valeur < 0 Then
                strvaleur = ""
            End If
            ' Zero is blanked only when setvide is True; AjouteScore passes False so a real 0 in a
            ' score survives unless both sides are zero.
            If Valeur = 0 And setvide Then
                strvaleur = ""
            End If
        End If
        ' The ampersand is escaped first; doing it after the other two would turn "&lt;" into
        ' "&amp;lt;".
        strvaleur = strvaleur.Replace("&", "&amp;")
        strvaleur = strvaleur.Replace("<", "&lt;")
        strvaleur = strvaleur.Replace(">", "&gt;")

        ' The value is trimmed after escaping, so leading and trailing spaces from the sheet never
        ' reach the file.
        InnerXML &= TabNiveau & "<" & Nom & ">" & strvaleur.Trim & "</" & Nom & FINBALISE

    End Sub
#Region "ecritfeuille"
    ''' <summary>
    ''' Writes the encrypted sheet to every drive that EstClefUsb accepts, at &lt;drive
    ''' path&gt;/RepFich/NomFich, creating the folder when needed. Drives are listed through the
    ''' late-bound Scripting.FileSystemObject COM object. With OverWrite False a drive that already
    ''' has the file is skipped, and when CONST_MODEESSAI is set nothing is written although the
    ''' folder may still be created.
    ''' </summary>
    Public Sub EcritFichUSB(ByVal NomFich As String, RepFich As String, Optional OverWrite As Boolean = True)
        Dim cryptage As New SaisieFeuilleHand.Cryptage.Clef
        Dim FSO As Object
        Dim writeOK As Boolean = True
        FSO = CreateObject("Scripting.FileSystemObject")
        For Each valclef As Object In FSO.Drives()
            If (EstClefUsb(valclef)) Then
                ' Reset for each drive, so a skip on one drive does not stop the write on the next
                ' one.
                writeOK = True

                If Not OverWrite AndAlso File.Exists(valclef.path & "/" & RepFich & "/" & NomFich) Then
                    writeOK = False
                End If
                If writeOK Then
                    If Not Directory.Exists(valclef.path & "/" & RepFich) Then
                        Directory.CreateDirectory(valclef.path & "/" & RepFich)
                    End If

                    If Not CONST_MODEESSAI Then
                        ' The file is replaced (append False) and written in UTF-8 as a single
                        ' line holding EncrypteKey of DataXMLue's outer XML; LitFeuille and
                        ' LitScoreFeuille read the whole text back and apply DecrypteKey.
                        Dim FichFeuille As StreamWriter = New StreamWriter(valclef.path & "/" & RepFich & "/" & NomFich, False, Encoding.UTF8)
                        FichFeuille.WriteLine(cryptage.EncrypteKey(Me.DataXMLue.OuterXml))
                        FichFeuille.Close()
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the encrypted DataXMLue to RepFich &amp; NomFich, joined without a separator, so
    ''' RepFich must end with one. With OverWrite False an existing file is left untouched; the
    ''' folder is created on demand.
    ''' </summary>
    Public Sub EcritFich(ByVal NomFich As String, ByVal RepFich As String, Optional OverWrite As Boolean = True)
        Dim cryptage As New SaisieFeuilleHand.Cryptage.Clef
        If OverWrite OrElse (Not File.Exists(RepFich & NomFich)) Then
            If Not Directory.Exists(RepFich) Then
                Directory.CreateDirectory(RepFich)
            End If
            ' Or evaluates both sides, so NomFich needs at least seven characters even outside
            ' test mode; in test mode only names starting with "FTESTxx" are written.
            If (Not CONST_MODEESSAI) Or NomFich.Substring(0, 7) = "FTESTxx" Then
                Dim FichFeuille As StreamWriter = New StreamWriter(RepFich & NomFich, False, Encoding.UTF8)
                FichFeuille.WriteLine(cryptage.EncrypteKey(Me.DataXMLue.OuterXml))
                FichFeuille.Close()
            End If
        End If
    End Sub
#End Region
#Region "creation XML"
    ''' <summary>
    ''' Writes a SIGNATURE element whose VALEUR is 1 or 0. An inactive signature still gets empty
    ''' MD5_PASSWORD, LIC_ID and USB_ID children, so the element always carries the same four
    ''' children that litDetailSignatureXML reads back.
    ''' </summary>
    Private Sub AjouteSignature(ByVal Signature As signature)

        OuvreBalise("SIGNATURE")
        AjouteValeur("VALEUR", Signature.ACTIVE)
        ' Readers such as SignaturesOk and litDetailSignatureXML test VALEUR against "1", which is
        ' what AjouteValeur produces for True.
        If Signature.ACTIVE Then
            AjouteValeur("MD5_PASSWORD", Signature.MD5_PASSWORD)
            If IsNothing(Signature.lic) Then
                AjouteValeur("LIC_ID", "")
            Else
                ' Only a positive licensee id is written; zero or below gives an empty LIC_ID,
                ' which litDetailSignatureXML skips because it is not numeric.
                If Signature.lic.LIC_ID > 0 Then
                    AjouteValeur("LIC_ID", Signature.lic.LIC_ID)
                Else
                    AjouteValeur("LIC_ID", "")
                End If
            End If
            AjouteValeur("USB_ID", Signature.USB_ID)
        Else
            AjouteValeur("MD5_PASSWORD", "")
            AjouteValeur("LIC_ID", "")
            AjouteValeur("USB_ID", "")
        End If

        FermeBalise()
    End Sub
    ''' <summary>
    ''' Writes a FRAIS element, empty when Frais is Nothing, so the reader always finds the element.
    ''' Amounts use Format "0.00" with the current culture's separator; CdblXML on the way back
    ''' turns '.' into ','.
    ''' </summary>
    Private Sub AjouteFrais(ByVal Frais As Frais)

        OuvreBalise("FRAIS")
        If Not IsNothing(Frais) Then
            ' A zero amount formats as "0.00", which AjouteValeur treats as numeric zero and
            ' writes empty; CdblXML then reads it back as 0.
            AjouteValeur("FRAIS_REELS", Format(Frais.Indkil, "0.00"))
            AjouteValeur("INDEMN_REELLES", Format(Frais.Indfrais, "0.00"))
        End If
        FermeBalise()
    End Sub
    ''' <summary>
    ''' Writes a BLESSURE element only when the licensee has an injury or at least one commotion;
    ''' otherwise the player node has no BLESSURE child, which LitBlessureXML turns into Nothing.
    ''' </summary>
    Private Sub AjouteBlessure(ByVal licencie As lic)
        ' Or evaluates both operands, so Commotions must not be Nothing even when an injury is
        ' present.
        If Not IsNothing(licencie.blessure) Or licencie.Commotions.Count > 0 Then
            OuvreBalise("BLESSURE")
            If Not IsNothing(licencie.blessure) Then
                With licencie.blessure
                    AjouteValeur("BLE_ID", .BLE_ID)
                    ' Injury locations are joined with commas; LitBlessureXML splits LOCALIS_BLE
                    ' on the same character.
                    AjouteValeur("LOCALIS_BLE", Join(.localisation, ","))
                    AjouteValeur("DESIGN_BLESSURES", .texteblessure)
                    AjouteValeur("INTER_MED_BLE", .intervention_med)
                    AjouteValeur("EVACUATION_BLE", .evacuation)
                    AjouteValeur("COMMENT_BLE", .commentaire)
                End With
            End If
            If licencie.Commotions.Count > 0 Then
                ' Each commotion gets its own PROTOCOLE_COMMOTION element, whereas
                ' EcritBlessureXML joins all of them with commas into a single element.
                For Each mycomot As Commotion In licencie.Commotions
                    AjouteValeur("PROTOCOLE_COMMOTION", mycomot.StrDes)
                Next
            End If

            FermeBalise()
        End If
    End Sub
    ''' <summary>
    ''' Writes one score section such as FIN or PROL_1 with SCORE_R and SCORE_V. A zero is kept as
    ''' "0" when the other side scored; a 0-0 score is written with both values empty, which the
    ''' score readers treat as an absent section.
    ''' </summary>
    Private Sub AjouteScore(ByVal Nom As String, ByVal SR As Integer, ByVal SV As Integer)
        Dim setvide As Boolean = False
        OuvreBalise(Nom)
        ' The first '=' assigns and the next two compare, so this reads setvide = (SR = 0) And (SV
        ' = 0); for 0-3 it is False and both values are written, for 0-0 it is True and both are
        ' blanked.
        setvide = SR = 0 And SV = 0
        AjouteValeur("SCORE_R", SR, setvide)
        AjouteValeur("SCORE_V", SV, setvide)
        FermeBalise()
    End Sub
    ''' <summary>
    ''' Writes the element named by DesOff for one person. The element is opened and closed even
    ''' when licencie is Nothing, so an absent official leaves an empty element. Signature and fees
    ''' are nested inside it, matching the {DesOff, "SIGNATURE", ...} and {DesOff, "FRAIS", ...}
    ''' paths used by LitDetailLicencieXML.
    ''' </summary>
    Private Sub AjouteOfficiel(ByVal DesOff As String, ByRef licencie As selrivan.lic, Optional ByRef sign As selrivan.signature = Nothing, Optional ByRef frais As Frais = Nothing)
        OuvreBalise(DesOff)
        If Not IsNothing(licencie) Then
            With licencie
                If .LIC_ID > 0 Then
                    AjouteValeur("LIC_ID", .LIC_ID)
                Else
                    AjouteValeur("LIC_ID", "")
                End If
                AjouteValeur("NOM", .nom)
                AjouteValeur("LICENCE", .NumLicence)
                AjouteValeur("LICENCE_NP", .LNP)
                AjouteValeur("NOM_EPOUSE", .nom_epouse)
                AjouteValeur("PRENOM", .prenom)
                ' The signature and fees blocks are written only for the roles that pass those
                ' objects; SPEAKER and the medical roles pass none.
                If Not IsNothing(sign) Then AjouteSignature(sign)
                If Not IsNothing(frais) Then AjouteFrais(frais)
            End With
        End If
        FermeBalise()

    End Sub
    ''' <summary>
    ''' Writes one OFF entry for a team official. ID is the running number chosen by CreeXML, and it
    ''' is also stored into lic.ID, so calling this changes the licence object; MajEquipes later
    ''' writes lic.ID as the entry's ID.
    ''' </summary>
    Private Sub AjouteEltOff(ByVal Off As selrivan.jou, ByVal ID As Integer)
        OuvreBalise("OFF")
        If Not IsNothing(Off.lic) Then
            With Off
                AjouteValeur("ID", ID)
                ' litDetailOfficielsXML restores lic.ID from this ID, and MajJoueurXML and
                ' Efface_Joueur_XML find OFF nodes by the same value through XPath.
                .lic.ID = ID
                If .lic.LIC_ID > 0 Then
                    AjouteValeur("LIC_ID", .lic.LIC_ID)
                Else
                    AjouteValeur("LIC_ID", "")
                End If
                AjouteValeur("NOM", .lic.nom)
                AjouteValeur("PRENOM", .lic.prenom)
                AjouteValeur("LICENCE", .lic.NumLicence)
                AjouteValeur("NOM_EPOUSE", .lic.nom_epouse)
                AjouteValeur("LICENCE_NP", .lic.LNP)
                AjouteValeur("INDIC_MUT", .lic.TypeMut)
                AjouteValeur("NB_AVERT", .avert)
                AjouteValeur("NB_2MN", .nb_2mn)
                AjouteValeur("INDIC_DISQ", .disqal)
                AjouteValeur("INDIC_RAPPORT", .rapport)
                AjouteValeur("INDIC_RESP", .responsable)
            End With
        End If
        FermeBalise()
    End Sub
    ''' <summary>
    ''' Writes one JOU entry with identity, three sets of statistics and discipline, followed by the
    ''' optional BLESSURE block. Statistics left at zero are written empty by AjouteValeur's
    ''' default, and litDetailjoueursXML reads them back as 0 through CintXML.
    ''' </summary>
    Private Sub AjouteEltJou(ByVal jou As selrivan.jou, ByVal ID As Integer)

        OuvreBalise("JOU")
        If Not IsNothing(jou.lic) Then
            With jou
                ' Stores the running number into lic.ID before it is written; the readers restore
                ' lic.ID from it, and MajJoueurXML selects nodes with the XPath JOU[ID=n].
                .lic.ID = ID
                AjouteValeur("ID", ID)
                AjouteValeur("NUM", .numero)
                If .lic.LIC_ID > 0 Then
                    AjouteValeur("LIC_ID", .lic.LIC_ID)
                Else
                    AjouteValeur("LIC_ID", "")
                End If

                AjouteValeur("NOM", .lic.nom)
                AjouteValeur("PRENOM", .lic.prenom)
                AjouteValeur("LICENCE", .lic.NumLicence)
                AjouteValeur("NOM_EPOUSE", .lic.nom_epouse)
                AjouteValeur("LICENCE_NP", .lic.LNP)
                AjouteValeur("INDIC_MUT", .lic.TypeMut)
                AjouteValeur("NATIONALITE", .lic.NatureNat)
                AjouteValeur("NB_BUTS", .buts)
                AjouteValeur("NB_DBLS", .dbl)
                AjouteValeur("NB_TIRS", .tirs)
                AjouteValeur("NB_ARRETS", .arrets)
                AjouteValeur("NB_7M", ._7m)
                AjouteValeur("NB_BUTS2", .buts2)
                AjouteValeur("NB_DBLS2", .dbl2)
                AjouteValeur("NB_TIRS2", .tirs2)
                AjouteValeur("NB_ARRETS2", .arrets2)
                AjouteValeur("NB_7M2", ._7m2)
                AjouteValeur("NB_BUTS3", .buts3)
                AjouteValeur("NB_DBLS3", .dbl3)
                AjouteValeur("NB_TIRS3", .tirs3)
                AjouteValeur("NB_ARRETS3", .arrets3)
                AjouteValeur("NB_7M3", ._7m3)

                AjouteValeur("NB_AVERT", .avert)
                AjouteValeur("NB_2MN", .nb_2mn)
                AjouteValeur("INDIC_DISQ", .disqal)
                AjouteValeur("TPS_JEU", .TpsJeu)
                AjouteValeur("EN_JEU", .EnJeu)
                AjouteValeur("INDIC_RAPPORT", .rapport)
                AjouteValeur("INDIC_CAPT", .capitaine)
                AjouteValeur("INDIC_GARDIEN", .gardien)
                ' The injury block is nested inside this JOU element, so LitBlessureXML and
                ' LitCommotionXML read it from the player's own node.
                AjouteBlessure(.lic)
            End With
        End If
        FermeBalise()
    End Sub
    ''' <summary>
    ''' Rebuilds the whole sheet from feuille in a fixed order: RAPPEL, the three clubs, the named
    ''' officials, the medical staff, the team officials, the players, scores, forfeit flags and the
    ''' raw parameter and detail fragments. InnerXML is then parsed into DataXMLue, and CorrigeScore
    ''' runs on the parsed document when feuille.EstBeach is false. Any exception is logged through
    ''' traiterreur and swallowed; parsing is the last step, so a failure leaves DataXMLue as it
    ''' was.
    ''' </summary>
    Public Sub CreeXML()
        Dim i As Integer
        Dim indexjoueureplace As Integer = 0
        Dim nb_off As Integer = 0
        Dim ValIndex As Integer = 0
        Dim myjou As selrivan.jou
        Dim cryptage As New SaisieFeuilleHand.Cryptage.Clef
        InnerXML = ""
        Try

            With feuille

                ' Team officials occupy the first NB_off slots, the KINE slot is at NB_off and the
                ' MEDECIN slot at NB_off + 1; with NB_off = 4, indexes 0-3 are officials, 4 is
                ' KINE and 5 is MEDECIN. DecodeXML uses the same layout.
                nb_off = feuille.conclusion.champ.NB_off
                indexjoueureplace = nb_off + 1
                ' The root element carries the match code as an attribute; CODE_RENC in RAPPEL
                ' repeats it for the readers, which only look at child elements.
                OuvreBalise("FEUILLE", "CodeRenc", .conclusion.coderenc)
                OuvreBalise("RAPPEL")
                ' Written for LitVersion, which returns this value from a loaded sheet.
                AjouteValeur("VERSION_PROGRAMME", Application.ProductVersion)
                AjouteValeur("NOM_POSTE", Environment.MachineName)
                AjouteValeur("DATE_MYSQL", DATE_MYSQL.ToString("dd/MM/yyyy HH:mm:ss"))

                If Not IsNothing(.conclusion.champ.STR_ORG) Then
                    Dim FeuilPartage As String = .conclusion.champ.STR_ORG.RepPartage & .GenereNomFich & ".pdf"
                End If
                ' The fixed prefix of this URL must match the literal whose length Lit_UrlFdmeCode
                ' cuts off, or that method returns the wrong tail.
                AjouteValeur("URL_FDME", "http://sheets.example/" & Genere_Repertoire(.conclusion.coderenc.Trim) & .conclusion.coderenc.Trim & "_" & cryptage.EncrypteFile(.conclusion.coderenc.Trim) & ".pdf")

                AjouteValeur("URL_FDME_SITE", CONST_URLFDMESITE & Genere_Repertoire(.conclusion.coderenc.Trim) & .conclusion.coderenc.Trim & ".pdf")
                ' Anomaly detection runs on the live sheet at every rebuild, so the summary and
                ' code always reflect the current data.
                Dim myControleFeuille As New ControleFeuille(Me.feuille)
                myControleFeuille.DetecteAnomalieGenerale()
                If myControleFeuille.Anomalie_detectee Then
                    AjouteValeur("RECAPITULATIF_ANOMALIES", myControleFeuille.VersChaine)
                    AjouteValeur("CODE_ANOMALIES", myControleFeuille.CodeAnomalie)

                Else
                    AjouteValeur("RECAPITULATIF_ANOMALIES", "")
                    ' The zero passes through AjouteValeur's default and is written as an empty
                    ' element, which ValeurXML_long reads back as 0.
                    AjouteValeur("CODE_ANOMALIES", 0)
                End If
                AjouteValeur("RECAPITULATIF_BLESSURES", .TexteBlessures)
                AjouteValeur("CODE_RENC", .conclusion.coderenc)
                AjouteValeur("FEM_ID", .FEM_ID)
                ' Composite key "REN_ID_recNum_visNum", for example "123_1_2"; DecodeXML splits it
                ' on "_" and expects exactly these three parts.
                AjouteValeur("ID_REN", .conclusion.REN_ID & "_" & .conclusion.EqRec.num & "_" & .conclusion.EqVis.num)
                AjouteValeur("ID_JSP", .conclusion.Journee.JSP_ID)
                AjouteValeur("ID_GRP", .conclusion.champ.GRP_ID)
                AjouteValeur("ID_CON", .conclusion.CON_ID)
                AjouteValeur("RAPPEL_NOM_COM", .conclusion.champ.COM_NOM)
                AjouteValeur("RAPPEL_NOM_PHA", .conclusion.champ.PHA_NOM)
                AjouteValeur("ID_NIV", .conclusion.champ.niveau)
                ' Group code and group name joined by one space; LitCodeSelrivanXML,
                ' LitFiltreCodeXML and DecodeXML split on the first space, so the code itself must
                ' contain none.
                AjouteValeur("RAPPEL_NOM_GROUPE", .conclusion.champ.CodeSelrivan & " " & .conclusion.champ.GRP_NOM)
                AjouteValeur("RAPPEL_NOM_JOURNEE", .conclusion.Journee.ChaineDes)
                AjouteValeur("RAPPEL_NOM_RENCONTRE", .conclusion.EqRec.nom & " / " & .conclusion.EqVis.nom)
                ' Dates are written as dd/MM/yyyy and times as HH:mm; DecodeXML reads them back
                ' with IsDate and implicit conversion, which follow the current culture.
                AjouteValeur("DATE_RENCONTRE", .dateRenc.ToString("dd/MM/yyyy"))
                AjouteValeur("HEURE_RENCONTRE", .HeureRenc.ToString("HH:mm"))
                AjouteValeur("AUTRE_SALLE_ID", .conclusion.salle.SAL_ID)
                AjouteValeur("AUTRE_SALLE", .conclusion.salle.nom)
                AjouteValeur("STATUT_MATCH", .statut)
                AjouteValeur("TYPE_PDF", .Type_Pdf)
                AjouteValeur("COMP_TYPE_ID", .conclusion.champ.COMP_TYPE_ID)
                AjouteValeur("INDIC_ARBITRE_TIRAGE", .tirage_sort)
                ' A report flag without text is cleared on feuille itself, not only in the output,
                ' so the sheet loses the flag as a side effect of building the XML.
                If .comm_rapport.Trim = "" Then
                    .rapport_arb = False
                    .comm_rapport = ""
                End If

                AjouteValeur("INDIC_ARBITRE_RAPPORT", .rapport_arb)

                AjouteValeur("COMMENTAIRE_RAPPORT", .comm_rapport)
                AjouteValeur("INDIC_RECLAMATION", .reclamation)
                AjouteValeur("RECLAMATION_RECEV", .reclam_rec)
                AjouteValeur("RECLAMATION_VISIT", .reclam_vis)
                AjouteValeur("COMMENTAIRE_RESULTAT", .Comm_Result)

                AjouteValeur("DATE_DECISION_HOMOLOGUE", .date_homol.ToString("dd/MM/yyyy"))
                FermeBalise()

                'INFOS EQUIPES
                OuvreBalise("CLUB_HEBERGEUR")
                ' The STR_ID values of the three clubs are what Ok_Utilisateur and
                ' LitFiltreCodeXML read back.
                AjouteValeur("STR_ID", .conclusion.EqHeb.struct.STR_ID)
                AjouteValeur("NOM", .conclusion.EqHeb.nom)
                FermeBalise()
                OuvreBalise("CLUB_RECEVANT")
                AjouteValeur("STR_ID", .conclusion.EqRec.struct.STR_ID)
                AjouteValeur("NOM", .conclusion.EqRec.nom)
                ' Always written empty for both playing clubs.
                AjouteValeur("INDIC_PUB", "")
                AjouteSignature(.sign_rec)
                FermeBalise()
                OuvreBalise("CLUB_VISITEUR")
                AjouteValeur("STR_ID", .conclusion.EqVis.struct.STR_ID)
                AjouteValeur("NOM", .conclusion.EqVis.nom)
                AjouteValeur("INDIC_PUB", "")
                AjouteSignature(.sign_vis)
                FermeBalise()
                'INFOS OFF
                AjouteOfficiel("DELEGUE", .delegue, .sign_delegue, .frais_delegue)
                AjouteOfficiel("TUTEUR", .tuteur, .sign_tut, .frais_tuteur)
                AjouteOfficiel("SUIVEUR", .suiveur, .sign_suiv, .frais_suiv)
                AjouteOfficiel("SPEAKER", .speaker)
                AjouteOfficiel("SECRETAIRE", .secretaire, .sign_secretaire, .frais_secretaire)
                AjouteOfficiel("CHRONO", .chronometreur, .sign_chronometreur, .frais_chronometreur)
                AjouteOfficiel("POLICE", .police, .sign_respsalle, Nothing)
                AjouteOfficiel("ARBITRE_1", .arbitre1, .sign_arb1, .frais_arb1)
                AjouteOfficiel("ARBITRE_2", .arbitre2, .sign_arb2, .frais_arb2)
                AjouteOfficiel("ACCOMPAGNATEUR", .accompagnateur, .sign_accompagnateur, .frais_accompagnateur)
                AjouteOfficiel("ACCOMPAGNATEUREA", .accompagnateur_ea, .sign_accompagnateur_ea, .frais_accompagnateur_ea)
                AjouteOfficiel("DELEGUEOFF", .delegue_off, .sign_delegue_off, .frais_delegue_off)
                ' The non-drawn player is exported only when a draw took place; DecodeXML reads it
                ' whenever its LIC_ID is numeric.
                If .tirage_sort Then
                    AjouteOfficiel("JOUEUR_NON_TIRE_SORT", .joueur_non_tire_sort)
                End If
                'INFOS MEDICAL
                If .officiels_rec.listeJou.Count > indexjoueureplace Then
                    AjouteOfficiel("MEDECIN_EQUIPE_A", .officiels_rec.listeJou(indexjoueureplace).lic)
                End If
                If .officiels_rec.listeJou.Count > nb_off Then
                    AjouteOfficiel("KINE_EQUIPE_A", .officiels_rec.listeJou(nb_off).lic)
                End If
                If .officiels_vis.listeJou.Count > indexjoueureplace Then
                    AjouteOfficiel("MEDECIN_EQUIPE_B", .officiels_vis.listeJou(indexjoueureplace).lic)
                End If
                If .officiels_vis.listeJou.Count > nb_off Then
                    AjouteOfficiel("KINE_EQUIPE_B", .officiels_vis.listeJou(nb_off).lic)
                End If
                'Joueurs
                OuvreBalise("OFFICIEL_EQUIPE_A")
                ' Numbers only the entries actually written, so the IDs run 1, 2, 3… with no gaps
                ' for empty slots.
                ValIndex = 1
                ' Only the first NB_off slots are exported here; the medical slots after them were
                ' written as their own elements above.
                For i = 0 To .conclusion.champ.NB_off - 1
                    myjou = .officiels_rec.listeJou(i)
                    If Not IsNothing(myjou) Then
                        If Not IsNothing(myjou.lic) Then
                            AjouteEltOff(myjou, ValIndex)
                            ValIndex = ValIndex + 1
                        End If
                    End If
                Next
                FermeBalise()
                OuvreBalise("OFFICIEL_EQUIPE_B")
                ValIndex = 1
                For i = 0 To .conclusion.champ.NB_off - 1
                    myjou = .officiels_vis.listeJou(i)
                    If Not IsNothing(myjou) Then
                        If Not IsNothing(myjou.lic) Then
                            AjouteEltOff(myjou, ValIndex)
                            ValIndex = ValIndex + 1
                        End If
                    End If
                Next

                FermeBalise()
                ' Players whose licence id matches the first referee or the non-drawn player are
                ' left out of both player lists; when a draw took place DecodeXML adds them back
                ' to the team whose listeclubs holds their club.
                Dim LIC_ID_Arbitre1 As Integer
                If Not IsNothing(.arbitre1) Then
                    LIC_ID_Arbitre1 = .arbitre1.LIC_ID
                Else
                    LIC_ID_Arbitre1 = 0
                End If
                Dim LIC_ID_JNTS As Integer
                If Not IsNothing(.joueur_non_tire_sort) Then
                    LIC_ID_JNTS = .joueur_non_tire_sort.LIC_ID
                Else
                    LIC_ID_JNTS = 0
                End If
                OuvreBalise("JOUEUR_EQUIPE_A")
                ValIndex = 1
                ' Players are exported in name order, so their IDs follow alphabetical order
                ' rather than shirt numbers.
                For Each myjou In .joueurs_rec.trie("Nom")
                    If Not IsNothing(myjou) Then
                        If Not IsNothing(myjou.lic) Then
                            If Not (myjou.lic.LIC_ID = LIC_ID_Arbitre1) And Not (myjou.lic.LIC_ID = LIC_ID_JNTS) Then
                                AjouteEltJou(myjou, ValIndex)
                                ValIndex = ValIndex + 1
                            End If
                        End If
                    End If
                Next


                FermeBalise()
                OuvreBalise("JOUEUR_EQUIPE_B")
                ValIndex = 1
                For Each myjou In .joueurs_vis.trie("Nom")
                    If Not IsNothing(myjou) Then
                        If Not IsNothing(myjou.lic) Then
                            If Not (myjou.lic.LIC_ID = LIC_ID_Arbitre1) And Not (myjou.lic.LIC_ID = LIC_ID_JNTS) Then
                                AjouteEltJou(myjou, ValIndex)
                                ValIndex = ValIndex + 1
                            End If
                        End If
                    End If
                Next

                FermeBalise()

                OuvreBalise("SCORES")
                ' One PER_n section per configured period, numbered from 1, so a two-period sheet
                ' gets PER_1 and PER_2.
                For i = 0 To .conclusion.champ.Param.NB_periodes - 1
                    AjouteScore("PER_" & i + 1, .sc_per_rec(i), .sc_per_vis(i))
                Next
                ' The later sections (extra times, shootout, approved score) are written even when
                ' unused; a 0-0 section comes out with both values empty.
                AjouteScore("FIN", .sc_Fi_rec, .sc_Fi_vis)
                AjouteScore("PROL_1", .sc_Pr1_rec, .sc_Pr1_vis)
                AjouteScore("PROL_2", .sc_Pr2_rec, .sc_Pr2_vis)
                AjouteScore("TB", .sc_Tb_rec, .sc_Tb_vis)
                AjouteScore("SCORE_HOMOLOGUE", .sc_Hom_rec, .sc_Hom_vis)

                FermeBalise()
                OuvreBalise("FORFAIT")
                AjouteValeur("INDIC_PENALITE_R", .penalite_R)
                AjouteValeur("INDIC_PENALITE_V", .penalite_V)
                AjouteValeur("INDIC_FORFAIT_R", .forfait_R)
                AjouteValeur("INDIC_FORFAIT_V", .forfait_V)
                FermeBalise()

                OuvreBalise("PARAM_FEUILLE")
                ' The stored parameter fragment is pasted in as raw XML, so it must be well formed
                ' or the LoadXml below fails and the whole rebuild is abandoned.
                InnerXML &= TabNiveau & .XML_PARAM_FEUILLE
                FermeBalise()
                OuvreBalise("DETAIL_FEUILLE")
                InnerXML &= TabNiveau & .XML_DETAIL_FEUILLE
                FermeBalise()
                ' The second close ends the root FEUILLE element, leaving the stack empty.
                FermeBalise()
                ' Replaces the previous content of DataXMLue; every later edit and write starts
                ' from this document.
                DataXMLue.LoadXml(InnerXML)
                ' The correction works on DataXMLue only; feuille's score fields keep the values
                ' that were entered.
                If Not feuille.EstBeach Then
                    CorrigeScore()
                End If
            End With
        Catch ex As Exception
            traiterreur(False, "Erreur creation fichier XML CreeXML  : " & ex.StackTrace & " -> " & ex.Message)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Builds "&lt;CODE_RENC&gt;_&lt;group code&gt;&lt;ext&gt;" from the loaded sheet; for
    ''' CODE_RENC "ABC123" and RAPPEL_NOM_GROUPE "X12 Poule A" the result is "ABC123_X12.fdme". It
    ''' returns "" when the code or group code is missing or when anything throws.
    ''' </summary>
    Public Function CreeNomFich(Optional ByVal ext As String = ".fdme") As String
        Dim CodeRenc As String
        Try
            ' DataXMLue is Nothing only after a failed Init_DataXMLue; it is then rebuilt from the
            ' last InnerXML.
            If IsNothing(DataXMLue) Then
                DataXMLue = New XmlDocument
                DataXMLue.LoadXml(Me.InnerXML)
            End If
            CodeRenc = LitCodeRenc()
            ' LitCodeRenc returns Nothing after an error, and VB string comparison treats Nothing
            ' as equal to "", so both cases end here.
            If CodeRenc = "" Then
                Return CodeRenc
            Else
                If LitCodeSelrivanXML() <> "" Then

                    CodeRenc = CodeRenc & "_" & LitCodeSelrivanXML() & ext
                    Return CodeRenc
                Else
                    Return ""
                End If

            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
#Region "LitscoreFeuille existance"
#End Region
#Region "Utilisé pour import et synchro fdme"
    ''' <summary>
    ''' Reads the deciding score from DataXMLue by falling back from TB to PROL_2, PROL_1 and
    ''' finally FIN, moving on whenever either side is empty. With FIN 25-25, PROL_1 28-27 and the
    ''' later sections written empty by AjouteScore, the result is 28-27. A non-numeric value throws
    ''' into the Catch and leaves SR and SV as they were.
    ''' </summary>
    Private Sub LitScoreXML_(ByRef SR As Integer, ByRef SV As Integer)
        Dim BaliseRacine As XmlNode

        BaliseRacine = DataXMLue.FirstChild

        Try
            Dim SRstr As String = ValeurXML(BaliseRacine, {"SCORES", "TB", "SCORE_R"})
            Dim SVstr As String = ValeurXML(BaliseRacine, {"SCORES", "TB", "SCORE_V"})
            If SRstr = "" Or SVstr = "" Then
                SRstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_2", "SCORE_R"})
                SVstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_2", "SCORE_V"})
            End If
            If SRstr = "" Or SVstr = "" Then
                SRstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_1", "SCORE_R"})
                SVstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_1", "SCORE_V"})
            End If
            If SRstr = "" Or SVstr = "" Then
                SRstr = ValeurXML(BaliseRacine, {"SCORES", "FIN", "SCORE_R"})
                SVstr = ValeurXML(BaliseRacine, {"SCORES", "FIN", "SCORE_V"})
            End If

            ' Empty means no section had a value; the score is then 0.
            If SRstr = "" Then
                SR = 0
            Else
                SR = SRstr
            End If
            If SVstr = "" Then
                SV = 0
            Else
                SV = SVstr
            End If
        Catch ex As Exception

            traiterreur(False, "Problème Lit ScoreXML : -> " & ex.Message)


        End Try
    End Sub
    ''' <summary>
    ''' Loads the encrypted file into DataXMLue and returns its match code and deciding score, using
    ''' the same TB, PROL_2, PROL_1, FIN fallback as LitScoreXML_. A missing file changes nothing
    ''' and leaves the ByRef outputs untouched.
    ''' </summary>
    Public Sub LitScoreFeuille(ByVal nomfich As String, ByRef CodeRenc As String, ByRef SR As Integer, ByRef SV As Integer)
        Dim fich As StreamReader
        Dim StrCrypt As String
        Dim BaliseRacine As XmlNode
        Dim cheminfich As String
        Try
            Dim cryptage As New SaisieFeuilleHand.Cryptage.Clef

            cheminfich = nomfich
            If File.Exists(cheminfich) Then 'cas Beach par exemple

                fich = New StreamReader(cheminfich, Encoding.UTF8)
                StrCrypt = fich.ReadToEnd
                fich.Close()
                ' DataXMLue is replaced before the parse, so a failed decryption or parse leaves
                ' it as an empty document rather than the previous sheet.
                DataXMLue = New XmlDocument
                DataXMLue.LoadXml(cryptage.DecrypteKey(StrCrypt))

                BaliseRacine = DataXMLue.FirstChild
                Try
                    CodeRenc = ValeurXML(BaliseRacine, {"RAPPEL", "CODE_RENC"})

                    Dim SRstr As String = ValeurXML(BaliseRacine, {"SCORES", "TB", "SCORE_R"})
                    Dim SVstr As String = ValeurXML(BaliseRacine, {"SCORES", "TB", "SCORE_V"})
                    If SRstr = "" Or SVstr = "" Then
                        SRstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_2", "SCORE_R"})
                        SVstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_2", "SCORE_V"})
                    End If
                    If SRstr = "" Or SVstr = "" Then
                        SRstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_1", "SCORE_R"})
                        SVstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_1", "SCORE_V"})
                    End If
                    If SRstr = "" Or SVstr = "" Then
                        SRstr = ValeurXML(BaliseRacine, {"SCORES", "FIN", "SCORE_R"})
                        SVstr = ValeurXML(BaliseRacine, {"SCORES", "FIN", "SCORE_V"})
                    End If

                    If SRstr = "" Then
                        SR = 0
                    Else
                        SR = SRstr
                    End If
                    If SVstr = "" Then
                        SV = 0
                    Else
                        SV = SVstr
                    End If
                Catch ex As Exception
                    traiterreur(False, "Problème Lit Score Feuille :" & nomfich & " -> " & ex.Message)
                End Try
            End If
        Catch ex As Exception
            traiterreur(False, "Problème Lit Score Feuille :" & nomfich & " -> " & ex.Message)

        End Try

    End Sub
#End Region

#Region "LitInfoFeuilleXML"
    ''' <summary>
    ''' Returns the numeric ID_CON from RAPPEL, or 0 when it is missing, not numeric or the read
    ''' fails.
    ''' </summary>
    Public Function LitCON_ID() As Integer
        Dim BaliseRacine As XmlNode
        Dim str_on As Integer

        BaliseRacine = DataXMLue.FirstChild

        Try
            str_on = ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_CON"})

        Catch ex As Exception
            traiterreur(False, "Problème XML.LitCON_ID  -> " & ex.Message)
            str_on = 0


        End Try
        Return str_on
    End Function
    ''' <summary>
    ''' Returns CODE_RENC from RAPPEL: "" when the element is absent and Nothing after an exception,
    ''' such as when DataXMLue is Nothing.
    ''' </summary>
    Public Function LitCodeRenc() As String
        Dim BaliseRacine As XmlNode
        Dim str_on As String

        BaliseRacine = DataXMLue.FirstChild

        Try
            str_on = ValeurXML(BaliseRacine, {"RAPPEL", "CODE_RENC"})

        Catch ex As Exception
            traiterreur(False, "Problème XML.LitCODE_RENC  -> " & ex.Message)
            str_on = Nothing


        End Try
        Return str_on
    End Function
    ''' <summary>
    ''' Returns ID_GRP from RAPPEL, with 0 on a missing value or an error.
    ''' </summary>
    Public Function LitGRP_ID() As Integer
        Dim BaliseRacine As XmlNode
        Dim str_on As Integer

        BaliseRacine = DataXMLue.FirstChild
        Try
            str_on = ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_GRP"})
            Return str_on
        Catch ex As Exception
            traiterreur(False, "Problème XML.LitJSP  -> " & ex.Message)
            Return 0


        End Try

    End Function

    ''' <summary>
    ''' Returns ID_JSP from RAPPEL, with 0 on a missing value or an error.
    ''' </summary>
    Public Function LitID_JSP() As Integer
        Dim BaliseRacine As XmlNode
        Dim str_on As Integer

        BaliseRacine = DataXMLue.FirstChild
        Try
            str_on = ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_JSP"})
            Return str_on
        Catch ex As Exception
            traiterreur(False, "Problème XML.LitJSP  -> " & ex.Message)
            str_on = 0
            Return str_on


        End Try

    End Function
    ''' <summary>
    ''' Returns the composite ID_REN key as stored, "" when absent and Nothing after an exception.
    ''' </summary>
    Public Function LitID_REN() As String
        Dim BaliseRacine As XmlNode
        Dim ID_REN As String

        BaliseRacine = DataXMLue.FirstChild
        Try
            ID_REN = ValeurXML(BaliseRacine, {"RAPPEL", "ID_REN"})
            Return ID_REN
        Catch ex As Exception
            traiterreur(False, "Problème XML.LitID_REN  -> " & ex.Message)
            ID_REN = Nothing
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns FEM_ID from RAPPEL through the function-name variable, with 0 on a missing value or
    ''' an error.
    ''' </summary>
    Public Function LitFEM_ID() As Integer
        Dim BaliseRacine As XmlNode

        BaliseRacine = DataXMLue.FirstChild
        Try
            LitFEM_ID = ValeurXML_int(BaliseRacine, {"RAPPEL", "FEM_ID"})

        Catch ex As Exception
            traiterreur(False, "Problème XML.LitFEM_ID  -> " & ex.Message)
            LitFEM_ID = 0


        End Try

    End Function

#End Region

#Region "EcrituremodifXML"

    ''' <summary>
    ''' True when the given structure id equals the STR_ID of the host, home or visiting club,
    ''' checked in that order. The text from the XML is compared with the integer by late-bound
    ''' conversion; an exception during any comparison is logged and the result is False.
    ''' </summary>
    Public Function Ok_Utilisateur(ByVal StructUtilID As Integer) As Boolean
        Dim BaliseRacine As XmlNode

        BaliseRacine = DataXMLue.FirstChild
        Try
            If ValeurXML(BaliseRacine, {"CLUB_HEBERGEUR", "STR_ID"}) = StructUtilID Then
                Return True
            End If
            If ValeurXML(BaliseRacine, {"CLUB_RECEVANT", "STR_ID"}) = StructUtilID Then
                Return True
            End If
            If ValeurXML(BaliseRacine, {"CLUB_VISITEUR", "STR_ID"}) = StructUtilID Then
                Return True
            End If

        Catch ex As Exception
            traiterreur(False, "Problème XML.Ok_Utilisateur: -> " & ex.Message)

        End Try
        Return False
    End Function


    ''' <summary>
    ''' Follows a path of element names from BaliseRacine and returns the trimmed InnerText of the
    ''' last one, or "" when any step is missing. Item gives Nothing for an absent child, the next
    ''' step then throws on Nothing, and the Catch records Nothing and moves on. With
    ''' {"SCORES","TB","SCORE_R"} and no TB element, slot 2 is Nothing, slot 3 is caught as Nothing
    ''' and the result is "". An empty path returns the root's own text.
    ''' </summary>
    Public Function ValeurXML(ByRef BaliseRacine As XmlNode, ByVal ParamArray NomsClefs() As String) As String
        Dim indexclef As Integer = 0
        Dim nomclef As String
        ' One slot per path step plus the starting node, so slot n holds the node reached after n
        ' names.
        Dim BaliseTempo(NomsClefs.Count) As XmlNode
        BaliseTempo(0) = BaliseRacine
        For Each nomclef In NomsClefs
            Try
                BaliseTempo(indexclef + 1) = BaliseTempo(indexclef).Item(nomclef)

                indexclef = indexclef + 1
            Catch ex As Exception
                BaliseTempo(indexclef + 1) = Nothing
                indexclef = indexclef + 1

            End Try

        Next

        If Not IsNothing(BaliseTempo(indexclef)) Then
            ' InnerText includes the text of all descendants, so a path that stops on an element
            ' with children returns their text run together.
            Return BaliseTempo(indexclef).InnerText.Trim
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Same path walk as ValeurXML, returning an Integer; a missing node or non-numeric text gives
    ''' 0, so an empty score element and a real zero look alike.
    ''' </summary>
    Public Function ValeurXML_int(ByRef BaliseRacine As XmlNode, ByVal ParamArray NomsClefs() As String) As Integer
        Dim indexclef As Integer = 0
        Dim nomclef As String
        Dim BaliseTempo(NomsClefs.Count) As XmlNode
        BaliseTempo(0) = BaliseRacine
        For Each nomclef In NomsClefs
            Try
                BaliseTempo(indexclef + 1) = BaliseTempo(indexclef).Item(nomclef)

                indexclef = indexclef + 1
            Catch ex As Exception

                BaliseTempo(indexclef + 1) = Nothing
                indexclef = indexclef + 1

            End Try
        Next
        If Not IsNothing(BaliseTempo(indexclef)) Then
            If IsNumeric(BaliseTempo(indexclef).InnerText) Then
                ' CInt rounds numeric text that is not whole, so "2.5" becomes 2.
                Return CintXML(BaliseTempo(indexclef).InnerText)
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Same walk returning a Long; unlike its siblings it takes a plain array rather than
    ''' ParamArray. The Nothing returns below become 0 for a Long.
    ''' </summary>
    Public Function ValeurXML_long(ByRef BaliseRacine As XmlNode, ByVal NomsClefs() As String) As Long
        Dim indexclef As Integer = 0
        Dim nomclef As String
        Dim BaliseTempo(NomsClefs.Count) As XmlNode
        BaliseTempo(0) = BaliseRacine
        For Each nomclef In NomsClefs
            Try
                BaliseTempo(indexclef + 1) = BaliseTempo(indexclef).Item(nomclef)

                indexclef = indexclef + 1
            Catch ex As Exception

                BaliseTempo(indexclef + 1) = Nothing
                indexclef = indexclef + 1

            End Try
        Next
        If Not IsNothing(BaliseTempo(indexclef)) Then
            If IsNumeric(BaliseTempo(indexclef).InnerText) Then
                Return ClongXML(BaliseTempo(indexclef).InnerText)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Same walk returning a Date; text that IsDate accepts is converted implicitly under the
    ''' current culture, and anything else, including a missing node, gives the default Date value.
    ''' </summary>
    Public Function ValeurXML_Date(ByRef BaliseRacine As XmlNode, ByVal ParamArray NomsClefs() As String) As Date
        Dim indexclef As Integer = 0
        Dim nomclef As String
        Dim BaliseTempo(NomsClefs.Count) As XmlNode
        BaliseTempo(0) = BaliseRacine

        For Each nomclef In NomsClefs
            Try
                BaliseTempo(indexclef + 1) = BaliseTempo(indexclef).Item(nomclef)
                indexclef = indexclef + 1
            Catch ex As Exception
                BaliseTempo(indexclef + 1) = Nothing
                indexclef = indexclef + 1

            End Try


        Next
        Try
            If Not IsNothing(BaliseTempo(indexclef)) Then
                If IsDate(BaliseTempo(indexclef).InnerText) Then
                    Return BaliseTempo(indexclef).InnerText
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Integer conversion guarded by IsNumeric, so empty or malformed text becomes 0 instead of
    ''' raising.
    ''' </summary>
    Private Function CintXML(ByVal str As String) As Integer
        If IsNumeric(str) Then
            Return CInt(str)

        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Long version of CintXML; Nothing returned from a Long function is 0.
    ''' </summary>
    Private Function ClongXML(ByVal str As String) As Long
        If IsNumeric(str) Then
            Return CLng(str)

        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Turns '.' into ',' before the numeric test, so "12.50" becomes "12,50" before CDbl; failures
    ''' give 0.
    ''' </summary>
    Private Function CdblXML(ByVal str As String) As Double
        str = str.Replace(".", ",")
        If IsNumeric(str) Then
            Return CDbl(str)

        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Sets the text of an existing node at the path and returns True, or returns False without
    ''' creating anything when a step is missing; EcritValeurXML is the creating counterpart.
    ''' </summary>
    Public Function SetValeurXML(ByRef BaliseRacine As XmlNode, ByVal NomsClefs() As String, ByVal valeur As String) As Boolean
        Dim indexclef As Integer = 0
        Dim nomclef As String
        Dim BaliseTempo(NomsClefs.Count) As XmlNode
        BaliseTempo(0) = BaliseRacine
        For Each nomclef In NomsClefs
            Try
                BaliseTempo(indexclef + 1) = BaliseTempo(indexclef).Item(nomclef)

                indexclef = indexclef + 1
            Catch ex As Exception
                BaliseTempo(indexclef + 1) = Nothing
                indexclef = indexclef + 1

            End Try

        Next

        If Not IsNothing(BaliseTempo(indexclef)) Then

            BaliseTempo(indexclef).InnerText = valeur
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Loads the file through LitFeuille, which replaces DataXMLue and feuille, then returns
    ''' DATE_RENCONTRE as a Date or the default Date when it is missing or not a date. If the file
    ''' does not exist, LitFeuille does nothing and the date comes from whatever sheet is already
    ''' loaded.
    ''' </summary>
    Public Function LitDateConcXML(ByVal nomFich As String) As Date
        Dim strdate As String
        Try
            LitFeuille(nomFich)
            If Not IsNothing(DataXMLue) Then
                Dim BaliseRacine As XmlNode
                BaliseRacine = DataXMLue.FirstChild
                strdate = ValeurXML(BaliseRacine, {"RAPPEL", "DATE_RENCONTRE"})
                If IsDate(strdate) Then
                    Return CDate(strdate)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If



        Catch ex As Exception
            traiterreur(False, "Problème litDateConcXML :" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return Nothing
        End Try

    End Function

#End Region

#Region "LitFeuilleXML"

    ''' <summary>
    ''' Checks the sheet already in DataXMLue; nomfich is only used in the error message. The
    ''' deciding score is found with the TB, PROL_2, PROL_1, FIN fallback. Because And binds tighter
    ''' than Or in VB, the result is True when either club signed, or when some score is positive
    ''' and either referee signed. An exception returns Nothing, which is False.
    ''' </summary>
    Public Function SignaturesOk(ByVal nomfich As String) As Boolean
        Dim BaliseRacine As XmlNode
        Dim SignCRActive As Boolean
        Dim SignCVActive As Boolean
        Dim SignTB1Active As Boolean
        Dim SignTB2Active As Boolean
        Dim CodeRenc As String
        Dim SRstr As String
        Dim SVstr As String
        Dim SR As Integer
        Dim SV As Integer
        Try
            Dim cryptage As New SaisieFeuilleHand.Cryptage.Clef

            If Not IsNothing(DataXMLue) Then
                BaliseRacine = DataXMLue.FirstChild

                ' A signature counts as active only when VALEUR is exactly "1", as written by
                ' AjouteSignature.
                SignCRActive = ValeurXML(BaliseRacine, {"CLUB_RECEVANT", "SIGNATURE", "VALEUR"}) = "1"
                SignCVActive = ValeurXML(BaliseRacine, {"CLUB_VISITEUR", "SIGNATURE", "VALEUR"}) = "1"
                SignTB1Active = ValeurXML(BaliseRacine, {"ARBITRE_1", "SIGNATURE", "VALEUR"}) = "1"
                SignTB2Active = ValeurXML(BaliseRacine, {"ARBITRE_2", "SIGNATURE", "VALEUR"}) = "1"
                CodeRenc = ValeurXML(BaliseRacine, {"RAPPEL", "CODE_RENC"})

                SRstr = ValeurXML(BaliseRacine, {"SCORES", "TB", "SCORE_R"})
                SVstr = ValeurXML(BaliseRacine, {"SCORES", "TB", "SCORE_V"})
                If SRstr = "" Or SVstr = "" Then
                    SRstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_2", "SCORE_R"})
                    SVstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_2", "SCORE_V"})
                End If
                If SRstr = "" Or SVstr = "" Then
                    SRstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_1", "SCORE_R"})
                    SVstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_1", "SCORE_V"})
                End If
                If SRstr = "" Or SVstr = "" Then
                    SRstr = ValeurXML(BaliseRacine, {"SCORES", "FIN", "SCORE_R"})
                    SVstr = ValeurXML(BaliseRacine, {"SCORES", "FIN", "SCORE_V"})
                End If

                If SRstr = "" Then
                    SR = 0
                Else
                    SR = SRstr
                End If
                If SVstr = "" Then
                    SV = 0
                Else
                    SV = SVstr
                End If

                Return SignCRActive Or SignCVActive Or (SR > 0 Or SV > 0) And (SignTB1Active Or SignTB2Active)
            Else
                Return False
            End If

        Catch ex As Exception

            traiterreur(False, "Problème lecture Signatures feuille existante :" & nomfich & " -> " & ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Parses raw XML into a new DataXMLue; on failure the error is logged and DataXMLue becomes
    ''' Nothing, which CreeNomFich and LitVersion test for before use.
    ''' </summary>
    Public Sub Init_DataXMLue(ByVal strXML As String)
        Try
            DataXMLue = New XmlDocument
            DataXMLue.LoadXml(strXML)
        Catch ex As Exception
            traiterreur(False, "Erreur lecture XML feuille  :" & ex.Message & vbCrLf & ex.StackTrace)
            DataXMLue = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Downloads a sheet over SFTP on port 22 into CONST_TEMPDIR, with credentials from GetLogPW
    ''' and a table chosen by whether the server name contains a given host. The file is then
    ''' handled by extension: .gz is decompressed into TMP.XML and passed to DecodeXML, .trf is left
    ''' as downloaded, and any other file is read as text and passed to DecodeXML. Unlike
    ''' LitFeuille, no decryption is applied, and errors are logged and swallowed.
    ''' </summary>
    Public Sub DownloadFeuilleSSH(ByVal Serveur As String, ByVal UrlFich As String)
        Dim myftpselrivan As New Cryptage.Clef
        Dim str_log As String = ""
        Dim str_pw As String = ""
        Dim port As Integer
        Dim lecteurFich As StreamReader = Nothing
        Dim Fich As String = ""
        Try
            If InStr(Serveur, "files.example") <> 0 Then
                myftpselrivan.GetLogPW(1, tab_pw69, str_log, str_pw)
                port = 22
            Else
                myftpselrivan.GetLogPW(1, tab_pwnas, str_log, str_pw)
                port = 22
            End If
            ' The connection must be open before DownloadFile and is disconnected and disposed
            ' only at the end of the successful path.
            Dim ftpClient = New Renci.SshNet.SftpClient(Serveur, port, str_log, str_pw)
            ftpClient.Connect()
            Dim RepFich As String = Path.GetDirectoryName(UrlFich)

            Dim NomFich As String = Path.GetFileName(UrlFich)
            ' The local copy keeps the remote file name inside the temp folder, so an earlier
            ' download with the same name is written over.
            Fich = CONST_TEMPDIR & NomFich
            Dim outStream As Stream
            Dim ExtFich As String
            outStream = File.OpenWrite(Fich)
            ftpClient.DownloadFile(UrlFich, outStream, Nothing)

            ExtFich = Path.GetExtension(UrlFich)

            outStream.Close()

            ' Contains on the extension text matches ".gz" anywhere in it.
            If ExtFich.Contains(".gz") Then
                outStream = File.OpenRead(Fich)
                Dim application = New GZipStream(outStream, CompressionMode.Decompress)

                Dim DecFich As String = CONST_TEMPDIR & "TMP.XML"
                ' The StreamWriter is created only to obtain the underlying stream of the new
                ' file; decompressed bytes go straight to that stream.
                Dim _Application = New StreamWriter(File.Create(DecFich)).BaseStream
                ' VB array bounds are inclusive, so this buffer holds 4097 bytes.
                Dim buffer(4096) As Byte
                ICSharpCode.SharpZipLib.Core.StreamUtils.Copy(application, _Application, buffer)
                _Application.Close()
                application.Close()
                ' The decompressed file is read whole, decoded, and then removed, so TMP.XML does
                ' not persist between calls.
                DecodeXML(File.ReadAllText(DecFich))
                File.Delete(DecFich)

            ElseIf ExtFich.Contains(".trf") Then

            Else
                outStream = File.OpenRead(Fich)
                lecteurFich = New StreamReader(outStream)
                DecodeXML(lecteurFich.ReadToEnd)
            End If
            ftpClient.Disconnect()
            ftpClient.Dispose()


        Catch ex As Exception
            traiterreur(False, "XMLFeuille. DownloadFeuille : -> " & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds feuille from XML text and leaves the parsed document in DataXMLue. The match record
    ''' comes from Data.listeRencontre when ID_CON is known; otherwise it is rebuilt from RAPPEL,
    ''' looking up group, venue and round in the Data lists first. Clubs, players and team officials
    ''' are read before signatures, because the club signatures take their person from the officials
    ''' lists. Any exception sets feuille to Nothing, and AffErreur is passed to traiterreur.
    ''' </summary>
    Public Sub DecodeXML(strXML As String, Optional ByVal AffErreur As Boolean = True)
        Dim BaliseRacine As XmlNode

        Dim Split() As String
        Dim indexdestinataire As Integer
        Dim NomFeuille As String = ""
        Dim con_id As Integer = 0

        Try

            DataXMLue = New XmlDocument
            DataXMLue.LoadXml(strXML.Trim)
            BaliseRacine = DataXMLue.FirstChild

            ' A missing or non-numeric ID_CON gives 0; a new feuille is then created with 0.
            con_id = ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_CON"})
            If IsNothing(Me.feuille) Then
                If con_id <> 0 Then
                    Me.feuille = New selrivan.feuille(con_id)
                Else
                    Me.feuille = New selrivan.feuille(0)
                End If
            End If

            If IsNothing(Me.feuille.conclusion) Then
                Me.feuille.conclusion = New selrivan.conc
                Me.feuille.conclusion.champ = New selrivan.Champ
            End If
            ' A match found in the loaded list replaces the conclusion outright, and the whole
            ' block below is skipped.
            Me.feuille.conclusion = Data.listeRencontre.chercheID(con_id)

            If IsNothing(Me.feuille.conclusion) Then

                Me.feuille.conclusion = New selrivan.conc
                Me.feuille.conclusion.CON_ID = ValeurXML(BaliseRacine, {"RAPPEL", "ID_CON"})

                Me.feuille.conclusion.dateRenc = Nothing

                Me.feuille.conclusion.salle = Data.listesalle.chercheID(ValeurXML_int(BaliseRacine, {"RAPPEL", "AUTRE_SALLE_ID"}))


                ' The group is looked up by ID_GRP; when unknown it is rebuilt from RAPPEL.
                ' CreeXML writes no ID_COM or ID_PHA, so for files it produced those two ids come
                ' back as 0.
                Me.feuille.conclusion.champ = Data.listechamp.chercheID(ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_GRP"}))
                If IsNothing(Me.feuille.conclusion.champ) Then
                    Me.feuille.conclusion.champ = New selrivan.Champ
                    With Me.feuille.conclusion.champ
                        .GRP_ID = ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_GRP"})
                        .COM_ID = ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_COM"})
                        .PHA_ID = ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_PHA"})
                        .COM_NOM = ValeurXML(BaliseRacine, {"RAPPEL", "RAPPEL_NOM_COM"})
                        .PHA_NOM = ValeurXML(BaliseRacine, {"RAPPEL", "RAPPEL_NOM_PHA"})
                        ' Splits on the first space only: "X12 Poule A" gives code "X12" and name
                        ' "Poule A", and a text without a space gives the whole text as code and
                        ' an empty name.
                        Split = ValeurXML(BaliseRacine, {"RAPPEL", "RAPPEL_NOM_GROUPE"}).Split(" ".ToCharArray, 2)
                        If Split.Length > 1 Then
                            .GRP_NOM = Split(1)
                        Else
                            .GRP_NOM = ""
                        End If
                        .CodeSelrivan = Split(0)
                        .niveau = ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_NIV"})
                        ' The organiser is found from the code recovered above, so a missing group
                        ' name also leaves the organiser lookup with an empty code.
                        .STR_ORG = Data.listestructures.RechercheOrg(.CodeSelrivan)
                    End With

                End If
                Me.feuille.conclusion.coderenc = ValeurXML(BaliseRacine, {"RAPPEL", "CODE_RENC"})
                NomFeuille = Me.feuille.conclusion.coderenc

                Dim Strid As String = ValeurXML(BaliseRacine, {"RAPPEL", "ID_REN"})
                If IsNothing(Me.feuille.conclusion.EqHeb) Then
                    Me.feuille.conclusion.EqHeb = New selrivan.equipe
                End If
                If IsNothing(Me.feuille.conclusion.EqRec) Then
                    Me.feuille.conclusion.EqRec = New selrivan.equipe
                End If
                If IsNothing(Me.feuille.conclusion.EqVis) Then
                    Me.feuille.conclusion.EqVis = New selrivan.equipe
                End If
                ' ValeurXML returns "" and never Nothing, so this branch always runs and ID_REN
                ' must hold three parts separated by "_"; fewer parts raise an exception that ends
                ' the decode in the Catch below.
                If Not IsNothing(Strid) Then
                    Split = Strid.Split("_")
                    Me.feuille.conclusion.REN_ID = Split(0)
                    Me.feuille.conclusion.EqRec.num = Split(1)
                    Me.feuille.conclusion.EqVis.num = Split(2)
                End If

                ' When the round is not in the loaded list, RAPPEL_NOM_JOURNEE is split on spaces:
                ' leading characters of the first word are dropped until it is numeric, e.g. "J12"
                ' becomes 12, and words 2 and 4 must be dates that CDate accepts.
                Me.feuille.conclusion.Journee = Data.listejournee.chercheID(ValeurXML_int(BaliseRacine, {"RAPPEL", "ID_JSP"}))
                If IsNothing(Me.feuille.conclusion.Journee) Then
                    Me.feuille.conclusion.Journee = New selrivan.jsp
                    Split = ValeurXML(BaliseRacine, {"RAPPEL", "RAPPEL_NOM_JOURNEE"}).Split(" ")

                    While Not IsNumeric(Split(0)) And Split.Length > 1
                        Split(0) = Split(0).Substring(1)
                    End While

                    If IsNumeric(Split(0)) Then
                        If IsNothing(Me.feuille.conclusion.Journee) Then Me.feuille.conclusion.Journee = New selrivan.jsp
                        Me.feuille.conclusion.Journee.NUM_JOUR = Split(0)
                        Me.feuille.conclusion.Journee.Date_Deb = CDate(Split(2))
                        Me.feuille.conclusion.Journee.Date_Fin = CDate(Split(4))
                    End If
                End If
            End If

            ' FEM_ID replaces the sheet's value only when positive, so a missing value keeps what
            ' feuille already holds.
            If ValeurXML_int(BaliseRacine, {"RAPPEL", "FEM_ID"}) > 0 Then
                Me.feuille.FEM_ID = ValeurXML_int(BaliseRacine, {"RAPPEL", "FEM_ID"})
            End If
            ' The time is read through the same date conversion, so "HH:mm" text becomes a Date
            ' carrying that time of day.
            Me.feuille.dateRenc = ValeurXML_Date(BaliseRacine, {"RAPPEL", "DATE_RENCONTRE"})
            Me.feuille.HeureRenc = ValeurXML_Date(BaliseRacine, {"RAPPEL", "HEURE_RENCONTRE"})
            ' The venue comes from the loaded list when AUTRE_SALLE_ID is known; otherwise it is
            ' rebuilt from the id and name stored in the XML.
            Me.feuille.Salle = Data.listesalle.chercheID(ValeurXML_int(BaliseRacine, {"RAPPEL", "AUTRE_SALLE_ID"}))
            If IsNothing(Me.feuille.Salle) Then
                Me.feuille.Salle = New selrivan.salle
                Me.feuille.Salle.SAL_ID = ValeurXML_int(BaliseRacine, {"RAPPEL", "AUTRE_SALLE_ID"})
                Me.feuille.Salle.nom = ValeurXML(BaliseRacine, {"RAPPEL", "AUTRE_SALLE"})
            End If
            Me.feuille.statut = ValeurXML(BaliseRacine, {"RAPPEL", "STATUT_MATCH"})
            Try
                Me.feuille.Type_Pdf = ValeurXML_int(BaliseRacine, {"RAPPEL", "TYPE_PDF"})
            Catch ex As Exception
                Me.feuille.Type_Pdf = 0
            End Try
            Try
                Me.feuille.conclusion.champ.COMP_TYPE_ID = ValeurXML_int(BaliseRacine, {"RAPPEL", "COMP_TYPE_ID"})
            Catch ex As Exception
                Me.feuille.conclusion.champ.COMP_TYPE_ID = 3
            End Try

            ' Flags are true only for the exact text "1", matching AjouteValeur's Boolean output.
            Me.feuille.tirage_sort = (ValeurXML(BaliseRacine, {"RAPPEL", "INDIC_ARBITRE_TIRAGE"}) = "1")
            Me.feuille.rapport_arb = (ValeurXML(BaliseRacine, {"RAPPEL", "INDIC_ARBITRE_RAPPORT"}) = "1")
            Me.feuille.comm_rapport = ValeurXML(BaliseRacine, {"RAPPEL", "COMMENTAIRE_RAPPORT"})
            Me.feuille.Comm_Result = ValeurXML(BaliseRacine, {"RAPPEL", "COMMENTAIRE_RESULTAT"})

            Me.feuille.reclamation = (ValeurXML(BaliseRacine, {"RAPPEL", "INDIC_RECLAMATION"}) = "1")
            Me.feuille.reclam_rec = ValeurXML(BaliseRacine, {"RAPPEL", "RECLAMATION_RECEV"})
            Me.feuille.reclam_vis = ValeurXML(BaliseRacine, {"RAPPEL", "RECLAMATION_VISIT"})
            Me.feuille.Comm_Result = ValeurXML(BaliseRacine, {"RAPPEL", "COMMENTAIRE_RESULTAT"})
            Me.feuille.date_homol = ValeurXML_Date(BaliseRacine, {"RAPPEL", "DATE_DECISION_HOMOLOGUE"})
            Me.feuille.Text_Anomalie = ValeurXML(BaliseRacine, {"RAPPEL", "RECAPITULATIF_ANOMALIES"})
            ' Read as Long, so the empty element written for "no anomaly" comes back as 0.
            Me.feuille.Code_Anomalie = ValeurXML_long(BaliseRacine, {"RAPPEL", "CODE_ANOMALIES"})

            'INFOS EQUIPES
            litDetailClubXML(BaliseRacine, "CLUB_HEBERGEUR", Me.feuille.conclusion.EqHeb)

            ' When the host club could not be resolved its STR_ID is 0, and the home club is read
            ' into the host team as well; litDetailClubXML appends another id to EqHeb.listeclubs
            ' on this second call.
            If Me.feuille.conclusion.EqHeb.struct.STR_ID = 0 Then
                litDetailClubXML(BaliseRacine, "CLUB_RECEVANT", Me.feuille.conclusion.EqHeb)
            End If
            litDetailClubXML(BaliseRacine, "CLUB_RECEVANT", Me.feuille.conclusion.EqRec)
            litDetailClubXML(BaliseRacine, "CLUB_VISITEUR", Me.feuille.conclusion.EqVis)


            'DETAIL JOUEURS
            litDetailjoueursXML(BaliseRacine, "JOUEUR_EQUIPE_A", Me.feuille.joueurs_rec, Me.feuille.conclusion.EqRec)
            litDetailjoueursXML(BaliseRacine, "JOUEUR_EQUIPE_B", Me.feuille.joueurs_vis, Me.feuille.conclusion.EqVis)


            'DETAIL OFF
            litDetailOfficielsXML(BaliseRacine, "OFFICIEL_EQUIPE_A", Me.feuille.officiels_rec, Me.feuille.conclusion.EqRec.struct)
            litDetailOfficielsXML(BaliseRacine, "OFFICIEL_EQUIPE_B", Me.feuille.officiels_vis, Me.feuille.conclusion.EqVis.struct)
            ' Same layout as CreeXML: KINE at index NB_off and MEDECIN at NB_off + 1, tagged "K"
            ' and "M" through typeJou.
            indexdestinataire = Me.feuille.conclusion.champ.NB_off
            ' The team's structure is passed as the last argument; LitDetailLicencieXML receives
            ' it but does not use it when building a new person.
            LitDetailLicencieXML(BaliseRacine, "MEDECIN_EQUIPE_A", Me.feuille.officiels_rec.listeJou(indexdestinataire + 1).lic, , , Me.feuille.conclusion.EqRec.struct)
            Me.feuille.officiels_rec.listeJou(indexdestinataire + 1).typeJou = "M"
            LitDetailLicencieXML(BaliseRacine, "KINE_EQUIPE_A", Me.feuille.officiels_rec.listeJou(indexdestinataire).lic, , , Me.feuille.conclusion.EqRec.struct)
            Me.feuille.officiels_rec.listeJou(indexdestinataire).typeJou = "K"
            LitDetailLicencieXML(BaliseRacine, "MEDECIN_EQUIPE_B", Me.feuille.officiels_vis.listeJou(indexdestinataire + 1).lic, , , Me.feuille.conclusion.EqVis.struct)
            Me.feuille.officiels_vis.listeJou(indexdestinataire + 1).typeJou = "M"
            LitDetailLicencieXML(BaliseRacine, "KINE_EQUIPE_B", Me.feuille.officiels_vis.listeJou(indexdestinataire).lic, , , Me.feuille.conclusion.EqVis.struct)
            Me.feuille.officiels_vis.listeJou(indexdestinataire).typeJou = "K"

            'lit signatures
            litDetailSignatureXML(BaliseRacine, "CLUB_RECEVANT", Me.feuille.sign_rec)
            ' The club signature's person is the team official at IndexResp; any failure, such as
            ' an index outside the list, is ignored and leaves the person set by
            ' litDetailSignatureXML.
            Try
                Me.feuille.sign_rec.lic = Me.feuille.officiels_rec.listeJou(Me.feuille.officiels_rec.IndexResp).lic
            Catch ex As Exception

            End Try
            litDetailSignatureXML(BaliseRacine, "CLUB_VISITEUR", Me.feuille.sign_vis)
            Try
                Me.feuille.sign_vis.lic = Me.feuille.officiels_vis.listeJou(Me.feuille.officiels_vis.IndexResp).lic
            Catch ex As Exception

            End Try
            ' Each role field of feuille is passed ByRef and may be replaced by a record from
            ' Data.listelicencie, a new object, or Nothing when the element has no name.
            LitDetailLicencieXML(BaliseRacine, "DELEGUE", Me.feuille.delegue, Me.feuille.sign_delegue, Me.feuille.frais_delegue)
            LitDetailLicencieXML(BaliseRacine, "TUTEUR", Me.feuille.tuteur, Me.feuille.sign_tut, Me.feuille.frais_tuteur)
            LitDetailLicencieXML(BaliseRacine, "SUIVEUR", Me.feuille.suiveur, Me.feuille.sign_suiv, Me.feuille.frais_suiv)
            LitDetailLicencieXML(BaliseRacine, "SPEAKER", Me.feuille.speaker)
            LitDetailLicencieXML(BaliseRacine, "SECRETAIRE", Me.feuille.secretaire, Me.feuille.sign_secretaire, Me.feuille.frais_secretaire)
            LitDetailLicencieXML(BaliseRacine, "CHRONO", Me.feuille.chronometreur, Me.feuille.sign_chronometreur, Me.feuille.frais_chronometreur)
            LitDetailLicencieXML(BaliseRacine, "POLICE", Me.feuille.police, Me.feuille.sign_respsalle)

            LitDetailLicencieXML(BaliseRacine, "ARBITRE_1", Me.feuille.arbitre1, Me.feuille.sign_arb1, Me.feuille.frais_arb1)
            LitDetailLicencieXML(BaliseRacine, "ARBITRE_2", Me.feuille.arbitre2, Me.feuille.sign_arb2, Me.feuille.frais_arb2)
            LitDetailLicencieXML(BaliseRacine, "ACCOMPAGNATEUREA", Me.feuille.accompagnateur_ea, Me.feuille.sign_accompagnateur_ea, Me.feuille.frais_accompagnateur_ea)
            LitDetailLicencieXML(BaliseRacine, "ACCOMPAGNATEUR", Me.feuille.accompagnateur, Me.feuille.sign_accompagnateur, Me.feuille.frais_accompagnateur)

            LitDetailLicencieXML(BaliseRacine, "DELEGUEOFF", Me.feuille.delegue_off, Me.feuille.sign_delegue_off, Me.feuille.frais_delegue_off)
            ' The first two tests use And, so both run, and AndAlso then calls Egale only when
            ' both people exist; when the accompagnateur equals the suiveur, the suiveur is
            ' cleared along with its signature and fees.
            If Not IsNothing(Me.feuille.accompagnateur) And Not IsNothing(Me.feuille.suiveur) AndAlso Me.feuille.accompagnateur.Egale(Me.feuille.suiveur) Then
                Me.feuille.suiveur = Nothing
                Me.feuille.sign_suiv.Raz()
                Me.feuille.frais_suiv.Raz()
            End If
            ' The non-drawn player is read only when its LIC_ID is numeric, so an empty element
            ' leaves the field as it was.
            If IsNumeric(ValeurXML(BaliseRacine, {"JOUEUR_NON_TIRE_SORT", "LIC_ID"})) Then
                LitDetailLicencieXML(BaliseRacine, "JOUEUR_NON_TIRE_SORT", Me.feuille.joueur_non_tire_sort)
            End If

            ' Mirror of CreeXML's exclusion: after a draw, the first referee and the non-drawn
            ' player are added back to every team whose listeclubs contains their club id;
            ' structlic must be set for this lookup.
            If Me.feuille.tirage_sort Then
                If Not IsNothing(Me.feuille.arbitre1) Then
                    If Array.IndexOf(Me.feuille.conclusion.EqRec.listeclubs, Me.feuille.arbitre1.structlic.STR_ID) >= 0 Then
                        Me.feuille.joueurs_rec.AjouteJoueur(Me.feuille.arbitre1)
                    End If
                    If Array.IndexOf(Me.feuille.conclusion.EqVis.listeclubs, Me.feuille.arbitre1.structlic.STR_ID) >= 0 Then
                        Me.feuille.joueurs_vis.AjouteJoueur(Me.feuille.arbitre1)
                    End If
                End If
                If Not IsNothing(Me.feuille.joueur_non_tire_sort) Then
                    If Array.IndexOf(Me.feuille.conclusion.EqRec.listeclubs, Me.feuille.joueur_non_tire_sort.structlic.STR_ID) >= 0 Then
                        Me.feuille.joueurs_rec.AjouteJoueur(Me.feuille.joueur_non_tire_sort)
                    End If
                    If Array.IndexOf(Me.feuille.conclusion.EqVis.listeclubs, Me.feuille.joueur_non_tire_sort.structlic.STR_ID) >= 0 Then
                        Me.feuille.joueurs_vis.AjouteJoueur(Me.feuille.joueur_non_tire_sort)
                    End If
                End If
            End If

            'PARAM FEUILLLE
            If Not IsNothing(BaliseRacine.Item("PARAM_FEUILLE")) Then
                With BaliseRacine.Item("PARAM_FEUILLE")
                    Me.feuille.XML_PARAM_FEUILLE = .InnerXml
                    LitParamXML(BaliseRacine.Item("PARAM_FEUILLE"), Me.feuille.conclusion.champ.Param)
                End With
            End If

            'DETAIL SCORE
            If Me.feuille.conclusion.champ.Param.NB_periodes > 1 Then
                ReDim Preserve Me.feuille.sc_per_rec(Me.feuille.conclusion.champ.Param.NB_periodes - 1)
                ReDim Preserve Me.feuille.sc_per_vis(Me.feuille.conclusion.champ.Param.NB_periodes - 1)
                For i = 1 To Me.feuille.conclusion.champ.Param.NB_periodes
                    feuille.sc_per_rec(i - 1) = ValeurXML_int(BaliseRacine, {"SCORES", "PER_" & i, "SCORE_R"})
                    feuille.sc_per_vis(i - 1) = ValeurXML_int(BaliseRacine, {"SCORES", "PER_" & i, "SCORE_V"})
                Next
            Else
                feuille.sc_per_rec = New Integer(0) {}
                feuille.sc_per_vis = New Integer(0) {}
            End If
            ' Missing sections read as 0, so an extra time that CreeXML wrote empty comes back as
            ' 0-0.
            Me.feuille.sc_Fi_rec = ValeurXML_int(BaliseRacine, {"SCORES", "FIN", "SCORE_R"})
            Me.feuille.sc_Fi_vis = ValeurXML_int(BaliseRacine, {"SCORES", "FIN", "SCORE_V"})
            Me.feuille.sc_Tb_rec = ValeurXML_int(BaliseRacine, {"SCORES", "TB", "SCORE_R"})
            Me.feuille.sc_Tb_vis = ValeurXML_int(BaliseRacine, {"SCORES", "TB", "SCORE_V"})
            Me.feuille.sc_Pr1_rec = ValeurXML_int(BaliseRacine, {"SCORES", "PROL_1", "SCORE_R"})
            Me.feuille.sc_Pr1_vis = ValeurXML_int(BaliseRacine, {"SCORES", "PROL_1", "SCORE_V"})
            Me.feuille.sc_Pr2_rec = ValeurXML_int(BaliseRacine, {"SCORES", "PROL_2", "SCORE_R"})
            Me.feuille.sc_Pr2_vis = ValeurXML_int(BaliseRacine, {"SCORES", "PROL_2", "SCORE_V"})

            'FORFAIT
            Me.feuille.forfait_R = (ValeurXML(BaliseRacine, {"FORFAIT", "INDIC_FORFAIT_R"}) = "1")
            Me.feuille.forfait_V = (ValeurXML(BaliseRacine, {"FORFAIT", "INDIC_FORFAIT_V"}) = "1")
            Me.feuille.penalite_R = (ValeurXML(BaliseRacine, {"FORFAIT", "INDIC_PENALITE_R"}) = "1")
            Me.feuille.penalite_V = (ValeurXML(BaliseRacine, {"FORFAIT", "INDIC_PENALITE_V"}) = "1")

            'DETAIL JEU
            If Not IsNothing(BaliseRacine.Item("DETAIL_FEUILLE")) Then
                With BaliseRacine.Item("DETAIL_FEUILLE")
                    Me.feuille.XML_DETAIL_FEUILLE = .InnerXml
                End With
            End If
        Catch ex As Exception

            traiterreur(False, "Erreur lecture feuille  :" & NomFeuille & "  " & ex.StackTrace & " -> " & ex.Message, AffErreur)
            Me.feuille = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Fills the period and timeout parameters from the children of PARAM_FEUILLE when the block
    ''' has any text. Each child is required: a missing one throws on InnerText, is logged, and
    ''' leaves the fields after it unchanged. Text values are converted implicitly to the field
    ''' types, and ChronoUp is true only for "1".
    ''' </summary>
    Public Sub LitParamXML(ByRef BaliseParam As XmlNode, ByRef ParamXML As ParamChamp)
        Try
            If BaliseParam.InnerText.Trim <> "" Then
                With ParamXML
                    .ChronoUp = BaliseParam("CHRONO_UP").InnerText.Trim = "1"
                    .Duree_periode = BaliseParam("DUREE_PERIODE").InnerText.Trim
                    .Duree_exclusion = BaliseParam("DUREE_EXCLUSION").InnerText.Trim
                    .NB_periodes = BaliseParam("NB_PERIODE").InnerText.Trim
                    .Duree_TTO = BaliseParam("DUREE_TTO").InnerText.Trim
                    .Nb_TTO = BaliseParam("NB_TTO").InnerText.Trim
                    .Nb_TTO1 = BaliseParam("NB_TTO1").InnerText.Trim
                    .Nb_TTO2 = BaliseParam("NB_TTO2").InnerText.Trim
                    .Nb_TTO3 = BaliseParam("NB_TTO3").InnerText.Trim
                    .Nb_TTO4 = BaliseParam("NB_TTO4").InnerText.Trim
                    .Nb_TTO5 = BaliseParam("NB_TTO5").InnerText.Trim
                    .Nb_TTO6 = BaliseParam("NB_TTO6").InnerText.Trim

                End With
            End If
        Catch ex As Exception

            traiterreur(False, "Erreur lecture Parametres  :" & ex.StackTrace & " -> " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads a sheet file and passes it to DecodeXML, decompressing .gz files through a temporary
    ''' TMP.XML and applying DecrypteKey when Fich_Crypte is set. For unencrypted input, errors are
    ''' logged without being shown. A missing file changes nothing.
    ''' </summary>
    Public Sub LitFeuille(ByVal nomfich As String, Optional ByVal Fich_Crypte As Boolean = True)
        Dim fich As StreamReader
        Dim StrXML As String
        Dim cryptage As New SaisieFeuilleHand.Cryptage.Clef
        Dim cheminfich As String

        cheminfich = nomfich

        If File.Exists(cheminfich) Then 'cas Beach par exemple
            If Path.GetExtension(cheminfich).Contains(".gz") Then

                fich = New StreamReader(cheminfich, Encoding.Default)
                ' The gzip stream wraps the reader's underlying stream directly, so the encoding
                ' given to the StreamReader plays no part in decompression.
                Dim application = New GZipStream(fich.BaseStream, CompressionMode.Decompress)

                Dim DecFich As String = CONST_TEMPDIR & "TMP.XML"

                Dim _Application = New StreamWriter(File.Create(DecFich)).BaseStream
                Dim buffer(4096) As Byte
                ICSharpCode.SharpZipLib.Core.StreamUtils.Copy(application, _Application, buffer)
                _Application.Close()
                application.Close()

                StrXML = File.ReadAllText(DecFich)
                File.Delete(DecFich)
            Else
                fich = New StreamReader(cheminfich, Encoding.UTF8)
                StrXML = fich.ReadToEnd
            End If
            fich.Close()
            ' Decryption applies to both the gzip and plain paths, so a compressed file is
            ' expected to contain encrypted text.
            If Fich_Crypte Then
                DecodeXML(cryptage.DecrypteKey(StrXML))
            Else
                DecodeXML(StrXML, False)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Resolves one person for element StrBaliseLic. The person is looked up by LIC_ID in
    ''' Data.listelicencie, then by licence number when name and first name both match. Failing
    ''' that, a new one is built from the XML, with a generated id when LIC_ID is 0 and a structure
    ''' taken from the first seven characters of the licence number. The person is dropped when it
    ''' has no name. Signature and fees under the same element are then read and linked to the
    ''' person.
    ''' </summary>
    Private Sub LitDetailLicencieXML(ByRef BaliseRacine As XmlNode, ByVal StrBaliseLic As String, ByRef Licencie As lic, Optional ByRef licSignature As selrivan.signature = Nothing, Optional ByRef licFrais As Frais = Nothing, Optional ByVal structlic As struct = Nothing)
        Dim nom As String
        Dim prenom As String
        Dim NumLic As String
        ' When LIC_ID is missing or zero the lookup is skipped, so a person already held in the
        ' ByRef argument is kept and only refreshed below.
        If CintXML(ValeurXML(BaliseRacine, {StrBaliseLic, "LIC_ID"})) > 0 Then
            Licencie = Data.listelicencie.chercheID(ValeurXML(BaliseRacine, {StrBaliseLic, "LIC_ID"}))
        End If

        If IsNothing(Licencie) Then
            NumLic = ValeurXML(BaliseRacine, {StrBaliseLic, "LICENCE"})
            nom = ValeurXML(BaliseRacine, {StrBaliseLic, "NOM"})
            prenom = ValeurXML(BaliseRacine, {StrBaliseLic, "PRENOM"})
            If IsNumeric(NumLic) Then
                Licencie = Data.listelicencie.chercheNUM(NumLic)
                ' A record found by licence number is kept only if both names equal the XML
                ' values, so a reused number never attaches the wrong person.
                If Not IsNothing(Licencie) AndAlso (Licencie.nom <> nom Or Licencie.prenom <> prenom) Then
                    Licencie = Nothing
                End If
            End If

            If IsNothing(Licencie) Then
                Licencie = New selrivan.lic
                Licencie.LIC_ID = ValeurXML_int(BaliseRacine, {StrBaliseLic, "LIC_ID"})
                If Licencie.LIC_ID = 0 Then Licencie.LIC_ID = Data.listelicencie.GenereID
                Licencie.nom = nom
                Licencie.prenom = prenom

                Licencie.nom_epouse = ValeurXML(BaliseRacine, {StrBaliseLic, "NOM_EPOUSE"})
                Licencie.NumLicence = ValeurXML(BaliseRacine, {StrBaliseLic, "LICENCE"})
                ' And evaluates both sides; a numeric licence of seven or more characters gives
                ' the structure from its first seven, e.g. "1234567890" looks up "1234567", and
                ' any other licence gives a placeholder structure with STR_ID 0.
                If IsNumeric(Licencie.NumLicence) And Licencie.NumLicence.Length >= 7 Then
                    Licencie.structlic = Data.listestructures.chercheNum(Licencie.NumLicence.Substring(0, 7))
                Else
                    Licencie.structlic = New selrivan.struct
                    Licencie.structlic.STR_ID = 0
                End If

                ' An element with no name describes nobody, so the field becomes Nothing rather
                ' than an empty person.
                If Licencie.nom = "" Then Licencie = Nothing

            End If
        End If
        If Not IsNothing(Licencie) Then
            Licencie.LNP = (ValeurXML(BaliseRacine, {StrBaliseLic, "LICENCE_NP"}) = "1")
            Licencie.blessure = LitBlessureXML(BaliseRacine(StrBaliseLic).Item("BLESSURE"))
        End If
        ' ValeurXML returns "" rather than Nothing, so this test always passes and the signature
        ' is always read; litDetailSignatureXML creates the object when needed.
        If Not IsNothing(ValeurXML(BaliseRacine, {StrBaliseLic, "SIGNATURE"})) Then
            litDetailSignatureXML(BaliseRacine, StrBaliseLic, licSignature)
        End If
        ' The signature's person is then set to the resolved person, replacing whatever
        ' SIGNATURE/LIC_ID pointed to.
        licSignature.lic = Licencie
        If Not IsNothing(ValeurXML(BaliseRacine, {StrBaliseLic, "FRAIS"})) Then
            litDetailFraisXML(BaliseRacine, StrBaliseLic, licFrais)
        End If
        ' Guarantees a fees object so the person can be attached even when the element had no
        ' FRAIS block.
        If IsNothing(licFrais) Then
            licFrais = New selrivan.Frais
        End If
        licFrais.lic = Licencie

    End Sub
    ''' <summary>
    ''' Strict score read with no defaults: a missing SCORE_R or SCORE_V, or empty text, raises to
    ''' the caller.
    ''' </summary>
    Private Sub LitDetailScoreXML(ByRef Balisemere As XmlNode, ByRef SR As Integer, ByRef SV As Integer)
        SR = CInt(Balisemere.Item("SCORE_R").InnerText)
        SV = CInt(Balisemere.Item("SCORE_V").InnerText)
    End Sub

    ''' <summary>
    ''' Returns the group code, the text before the first space of RAPPEL_NOM_GROUPE, or "" when the
    ''' element is absent.
    ''' </summary>
    Public Function LitCodeSelrivanXML() As String
        Dim BaliseRacine As XmlNode
        Dim Split() As String
        BaliseRacine = DataXMLue.FirstChild
        Split = ValeurXML(BaliseRacine, {"RAPPEL", "RAPPEL_NOM_GROUPE"}).Split(" ".ToCharArray, 2)
        Return Split(0)

    End Function

    ''' <summary>
    ''' Fills one team from a club element: its structure comes from the loaded list by STR_ID or is
    ''' rebuilt from the id and name, and the team name is always taken from the XML. Each call
    ''' appends the structure id to listeclubs, which must already be an array; a Nothing team is
    ''' logged and skipped.
    ''' </summary>
    Private Sub litDetailClubXML(ByRef baliseRacine As XmlNode, ByVal StrBaliseClub As String, ByRef equipe As equipe)

        If IsNothing(equipe) Then
            traiterreur(False, "Problème lecture feuille existante :equipe non initialisée ")
            Exit Sub
        End If
        equipe.struct = Data.listestructures.chercheID(ValeurXML_int(baliseRacine, {StrBaliseClub, "STR_ID"}))
        If IsNothing(equipe.struct) Then
            equipe.struct = New selrivan.struct
            equipe.struct.STR_ID = ValeurXML_int(baliseRacine, {StrBaliseClub, "STR_ID"})
            equipe.struct.STR_NOM = ValeurXML(baliseRacine, {StrBaliseClub, "NOM"})
        End If
        equipe.nom = ValeurXML(baliseRacine, {StrBaliseClub, "NOM"})
        ' Growing by one and writing the last slot appends without checking for duplicates.
        ReDim Preserve equipe.listeclubs(equipe.listeclubs.Count)
        equipe.listeclubs(equipe.listeclubs.Count - 1) = equipe.struct.STR_ID

    End Sub
    ''' <summary>
    ''' Reads every JOU entry of a team into the player list, which is first reinitialised to NB_jou
    ''' slots and grown when the file holds more. Resolution follows LitDetailLicencieXML: by
    ''' LIC_ID, then by licence number with matching names, then a new person. The core children
    ''' (ID, LIC_ID, NOM, PRENOM, LICENCE, NUM and the discipline fields) are required and a missing
    ''' one aborts DecodeXML; newer fields sit in Try blocks so older files still load.
    ''' </summary>
    Private Sub litDetailjoueursXML(ByRef baliseRacine As XmlNode, ByVal StrBaliseClub As String, ByRef joueurs As listejoueurs, ByRef equlic As equipe)
        Dim baliseclub As XmlNode
        Dim i As Integer = 0
        Dim Prefixe As String = "JR"

        If IsNothing(joueurs) Then
            traiterreur(False, "Problème lecture feuille existante :equipe non initialisée ")
        Else
            joueurs.Init(Me.feuille.conclusion.champ.NB_jou)
        End If
        Try
            ' A missing team element or a team with no JOU gives Nothing, so the loop below never
            ' runs and the list stays as initialised.
            baliseclub = baliseRacine.Item(StrBaliseClub).Item("JOU")
        Catch ex As Exception
            baliseclub = Nothing
        End Try

        ' Two-letter codes JR and JV, the same ones MajJoueurXML expects at the start of a button
        ' name, prefix each player's typeJou.
        If StrBaliseClub.Contains("EQUIPE_A") Then
            Prefixe = "JR"
        Else
            Prefixe = "JV"

        End If
        ' The walk moves by NextSibling from the first JOU, so it relies on the team element
        ' holding only JOU children, as CreeXML and MajEquipes produce.
        Do While Not IsNothing(baliseclub)
            ' When the file lists more players than NB_jou, a slot is added and NB_jou is raised
            ' to match, so later code sees the larger count.
            If joueurs.listeJou.Count <= i Then
                ReDim Preserve joueurs.listeJou(i)
                joueurs.listeJou(i) = New selrivan.jou

                Me.feuille.conclusion.champ.NB_jou = i + 1
            End If

            ' pos keeps the written ID, which Efface_Joueur_XML uses to find the node again.
            joueurs.listeJou(i).pos = baliseclub.Item("ID").InnerText
            If CintXML(baliseclub.Item("LIC_ID").InnerText) > 0 Then

                joueurs.listeJou(i).lic = Data.listelicencie.chercheID(CintXML(baliseclub.Item("LIC_ID").InnerText))

            End If
            If IsNothing(joueurs.listeJou(i).lic) Then
                Dim nom As String = baliseclub.Item("NOM").InnerText
                Dim prenom As String = baliseclub.Item("PRENOM").InnerText
                If IsNumeric(baliseclub.Item("LICENCE").InnerText) Then
                    Dim NumLic As String = baliseclub.Item("LICENCE").InnerText
                    joueurs.listeJou(i).lic = Data.listelicencie.chercheNUM(NumLic)
                    If Not IsNothing(joueurs.listeJou(i).lic) AndAlso (joueurs.listeJou(i).lic.nom <> nom Or joueurs.listeJou(i).lic.prenom <> prenom) Then
                        joueurs.listeJou(i).lic = Nothing
                    End If
                End If
                If IsNothing(joueurs.listeJou(i).lic) Then
                    joueurs.listeJou(i).lic = New selrivan.lic
                    ' A player built from the file always gets a newly generated id; the LIC_ID
                    ' stored in the XML was zero or unknown to reach this point.
                    joueurs.listeJou(i).lic.LIC_ID = Data.listelicencie.GenereID

                    joueurs.listeJou(i).lic.nom = nom
                    joueurs.listeJou(i).lic.prenom = prenom

                    joueurs.listeJou(i).lic.nom_epouse = baliseclub.Item("NOM_EPOUSE").InnerText
                    joueurs.listeJou(i).lic.NatureNat = baliseclub.Item("NATIONALITE").InnerText
                    joueurs.listeJou(i).lic.TypeMut = baliseclub.Item("INDIC_MUT").InnerText
                    If IsNumeric(baliseclub.Item("LICENCE").InnerText) Then
                        joueurs.listeJou(i).lic.NumLicence = baliseclub.Item("LICENCE").InnerText
                    End If
                    Try
                        ' Substring(0, 7) throws on a licence shorter than seven characters, and
                        ' the structure is then left as Nothing.
                        joueurs.listeJou(i).lic.structlic = Data.listestructures.chercheNum(joueurs.listeJou(i).lic.NumLicence.Substring(0, 7))
                    Catch ex As Exception
                        joueurs.listeJou(i).lic.structlic = Nothing
                    End Try
                    If Not IsNothing(joueurs.listeJou(i).lic.structlic) Then
                        ' A new player's club is added to the team's listeclubs, which the draw
                        ' handling in DecodeXML consults.
                        If Array.IndexOf(equlic.listeclubs, joueurs.listeJou(i).lic.structlic.STR_ID) < 0 Then
                            ReDim Preserve equlic.listeclubs(equlic.listeclubs.Count)
                            equlic.listeclubs(equlic.listeclubs.Count - 1) = joueurs.listeJou(i).lic.structlic.STR_ID
                        End If
                    End If

                End If
            End If

            ' lic.ID is restored from the written position so a later MajEquipes writes the same
            ' ID back.
            joueurs.listeJou(i).lic.ID = baliseclub.Item("ID").InnerText
            joueurs.listeJou(i).lic.LNP = baliseclub.Item("LICENCE_NP").InnerText = "1"
            joueurs.listeJou(i).numero = CintXML(baliseclub.Item("NUM").InnerText)
            joueurs.listeJou(i).buts = CintXML(baliseclub.Item("NB_BUTS").InnerText)

            joueurs.listeJou(i).tirs = CintXML(baliseclub.Item("NB_TIRS").InnerText)
            Try
                joueurs.listeJou(i).arrets = CintXML(baliseclub.Item("NB_ARRETS").InnerText)
            Catch ex As Exception
                'pour compat ancien
            End Try

            joueurs.listeJou(i)._7m = CintXML(baliseclub.Item("NB_7M").InnerText)
            joueurs.listeJou(i).avert = baliseclub.Item("NB_AVERT").InnerText = "1"
            joueurs.listeJou(i).nb_2mn = CintXML(baliseclub.Item("NB_2MN").InnerText)
            joueurs.listeJou(i).disqal = baliseclub.Item("INDIC_DISQ").InnerText = "1"
            ' These three fields share one Try, so the first missing one also skips those after
            ' it.
            Try
                joueurs.listeJou(i).TpsJeu = baliseclub.Item("TPS_JEU").InnerText

                joueurs.listeJou(i).EnJeu = baliseclub.Item("EN_JEU").InnerText
                joueurs.listeJou(i).gardien = baliseclub.Item("INDIC_GARDIEN").InnerText = "1"
            Catch ex As Exception

            End Try

            ' The second and third statistic sets are read together; a file that lacks one of them
            ' leaves the rest of the block at its previous values.
            Try
                joueurs.listeJou(i).buts2 = CintXML(baliseclub.Item("NB_BUTS2").InnerText)
                joueurs.listeJou(i).buts3 = CintXML(baliseclub.Item("NB_BUTS3").InnerText)
                joueurs.listeJou(i).dbl = CintXML(baliseclub.Item("NB_DBLS").InnerText)
                joueurs.listeJou(i).dbl2 = CintXML(baliseclub.Item("NB_DBLS2").InnerText)
                joueurs.listeJou(i).tirs2 = CintXML(baliseclub.Item("NB_TIRS2").InnerText)
                joueurs.listeJou(i)._7m2 = CintXML(baliseclub.Item("NB_7M2").InnerText)
                joueurs.listeJou(i).arrets2 = CintXML(baliseclub.Item("NB_ARRETS2").InnerText)
                joueurs.listeJou(i).dbl3 = CintXML(baliseclub.Item("NB_DBLS3").InnerText)
                joueurs.listeJou(i).tirs3 = CintXML(baliseclub.Item("NB_TIRS3").InnerText)
                joueurs.listeJou(i)._7m3 = CintXML(baliseclub.Item("NB_7M3").InnerText)
                joueurs.listeJou(i).arrets3 = CintXML(baliseclub.Item("NB_ARRETS3").InnerText)
            Catch ex As Exception

            End Try

            Try
                joueurs.listeJou(i).rapport = baliseclub.Item("INDIC_RAPPORT").InnerText = "1"
            Catch ex As Exception

            End Try


            Try
                joueurs.listeJou(i).capitaine = baliseclub.Item("INDIC_CAPT").InnerText = "1"
                ' When several entries are flagged, the last one wins as captain.
                If joueurs.listeJou(i).capitaine Then
                    joueurs.IndexCapt = i
                End If
                ' & binds looser than +, so this is Prefixe & (i + 1); the third visiting player
                ' gets "JV3".
                joueurs.listeJou(i).typeJou = Prefixe & i + 1
                joueurs.listeJou(i).lic.blessure = LitBlessureXML(baliseclub.Item("BLESSURE"))
                joueurs.listeJou(i).lic.Commotions = LitCommotionXML(baliseclub.Item("BLESSURE"))
            Catch ex As Exception
                traiterreur(False, "erreurlitDetailjoueursXML : -> " & ex.StackTrace)
            End Try
            ' i advances with every JOU entry, so list slots follow the file order.
            baliseclub = baliseclub.NextSibling
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Parses the comma-separated PROTOCOLE_COMMOTION text under a BLESSURE element into an array.
    ''' An entry with '|' at index 3 is read as attente|poursuite|moment: "1|0|xyz" gives Attente
    ''' True, Poursuite False and Moment "xyz". Any other entry is read as poursuite|moment: "1|xyz"
    ''' gives Poursuite True and Moment "xyz". Errors are logged and the array as filled so far is
    ''' returned; a missing element gives an empty array.
    ''' </summary>
    Private Function LitCommotionXML(ByRef baliseRacine As XmlNode) As Commotion()
        Dim commotiontb() As Commotion = {}
        Dim Protocole As String()
        Try
            If Not IsNothing(baliseRacine) Then
                Protocole = {}
                If Not IsNothing(baliseRacine.Item("PROTOCOLE_COMMOTION")) Then
                    Protocole = baliseRacine.Item("PROTOCOLE_COMMOTION").InnerText.Split(",")
                    ' ReDim sizes the array to the number of entries so each index matches one
                    ' comma-separated item.
                    If Protocole.Count > 0 Then
                        ReDim commotiontb(Protocole.Count - 1)
                        For i As Integer = 0 To Protocole.Count - 1

                            If Protocole(i).Substring(3, 1) = "|" Then
                                commotiontb(i).Moment = Protocole(i).Substring(4)
                                commotiontb(i).Attente = Protocole(i).Substring(0, 1) = "1"
                                commotiontb(i).Poursuite = Protocole(i).Substring(2, 1) = "1"

                            Else
                                commotiontb(i).Moment = Protocole(i).Substring(2)
                                commotiontb(i).Attente = False
                                commotiontb(i).Poursuite = Protocole(i).Substring(0, 1) = "1"

                            End If

                        Next
                    End If
                End If


            End If
        Catch ex As Exception
            traiterreur(False, "erreur LitMedicalXML : -> " & ex.StackTrace)
        End Try

        Return commotiontb
    End Function
    ''' <summary>
    ''' Builds an injury from a BLESSURE element, or returns Nothing when the element or its BLE_ID
    ''' child is absent. LOCALIS_BLE, EVACUATION_BLE, INTER_MED_BLE and COMMENT_BLE are then
    ''' required; a missing one is logged and gives Nothing. DESIGN_BLESSURES is not read back.
    ''' </summary>
    Private Function LitBlessureXML(ByRef baliseRacine As XmlNode) As selrivan.blessure
        Dim blessuretb As selrivan.blessure
        Try

            If IsNothing(baliseRacine) Then
                Return Nothing
            Else
                If Not IsNothing(baliseRacine.Item("BLE_ID")) Then
                    blessuretb = New selrivan.blessure
                    With blessuretb
                        .BLE_ID = CintXML(baliseRacine.Item("BLE_ID").InnerText)
                        ' Split on the comma used by AjouteBlessure and EcritBlessureXML when
                        ' joining the locations.
                        .localisation = baliseRacine.Item("LOCALIS_BLE").InnerText.Split(",")
                        .evacuation = baliseRacine.Item("EVACUATION_BLE").InnerText = "1"
                        .intervention_med = baliseRacine.Item("INTER_MED_BLE").InnerText = "1"
                        .commentaire = baliseRacine.Item("COMMENT_BLE").InnerText
                    End With
                    Return blessuretb
                Else
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            traiterreur(False, "erreur LitBlessureXML : -> " & ex.StackTrace)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns four filter strings of length pos2. The first is taken from the group code starting
    ''' after its first character, so pos2 = 2 and code "X12" give "12". The other three are the
    ''' first pos2 characters of STR_NUM for the host, home and visiting clubs. There is no error
    ''' handling: an unknown club or a short text raises to the caller.
    ''' </summary>
    Public Function LitFiltreCodeXML(ByVal pos2 As Integer) As String()
        Dim BaliseRacine As XmlNode
        Dim Split() As String
        Dim FiltreTB As String() = {}
        Dim str_id As Integer

        BaliseRacine = DataXMLue.FirstChild

        Split = ValeurXML(BaliseRacine, {"RAPPEL", "RAPPEL_NOM_GROUPE"}).Split(" ".ToCharArray, 2)
        ReDim Preserve FiltreTB(3)
        FiltreTB(0) = Split(0).Substring(1, pos2)

        str_id = CintXML(ValeurXML(BaliseRacine, {"CLUB_HEBERGEUR", "STR_ID"}))

        FiltreTB(1) = Data.listestructures.chercheID(str_id).STR_NUM.Substring(0, pos2)

        str_id = CintXML(ValeurXML(BaliseRacine, {"CLUB_RECEVANT", "STR_ID"}))
        FiltreTB(2) = Data.listestructures.chercheID(str_id).STR_NUM.Substring(0, pos2)

        str_id = CintXML(ValeurXML(BaliseRacine, {"CLUB_VISITEUR", "STR_ID"}))
        FiltreTB(3) = Data.listestructures.chercheID(str_id).STR_NUM.Substring(0, pos2)

        Return FiltreTB


    End Function

    ''' <summary>
    ''' Reads the OFF entries of a team into the officials list, reinitialised to NB_off + 2 slots
    ''' so the medical slots exist. Entries without an ID, or whose ID TrouvePos already finds, are
    ''' skipped, and accepted ones fill consecutive slots. Unlike players, a person built from the
    ''' file receives the team's structlic. The whole walk shares one Try, so an error stops reading
    ''' the remaining officials without aborting DecodeXML.
    ''' </summary>
    Private Sub litDetailOfficielsXML(ByRef baliseRacine As XmlNode, ByVal StrBaliseClub As String, ByRef joueurs As listejoueurs, Optional ByVal structlic As struct = Nothing)
        Dim BaliseOff As XmlNode
        Dim i As Integer = 0
        Dim ID As Integer = 0
        Dim Prefixe As String

        If IsNothing(joueurs) Then
            traiterreur(False, "Problème lecture feuille existante :equipe non initialisée ")
        Else
            ' The two extra slots are the KINE and MEDECIN positions that DecodeXML fills right
            ' after this call.
            joueurs.Init(Me.feuille.conclusion.champ.NB_off + 2)
        End If
        If StrBaliseClub.Contains("EQUIPE_A") Then

            Prefixe = "OR"
        Else

            Prefixe = "OV"
        End If
        Try
            BaliseOff = baliseRacine.Item(StrBaliseClub).Item("OFF")
        Catch ex As Exception
            BaliseOff = Nothing
        End Try

        Try
            Do While Not IsNothing(BaliseOff)
                If Not IsNothing(BaliseOff.Item("ID")) Then
                    ID = CintXML(BaliseOff.Item("ID").InnerText)
                    ' Only entries whose ID TrouvePos does not already find are taken, so a
                    ' repeated ID in the file is read once.
                    If IsNothing(joueurs.TrouvePos(ID)) Then

                        joueurs.listeJou(i).pos = CintXML(BaliseOff.Item("ID").InnerText)
                        If CintXML(BaliseOff.Item("LIC_ID").InnerText) > 0 Then

                            joueurs.listeJou(i).lic = Data.listelicencie.chercheID(CintXML(BaliseOff.Item("LIC_ID").InnerText))

                        End If
                        If IsNothing(joueurs.listeJou(i).lic) Then


                            Dim nom As String = BaliseOff.Item("NOM").InnerText
                            Dim prenom As String = BaliseOff.Item("PRENOM").InnerText
                            If IsNumeric(BaliseOff.Item("LICENCE").InnerText) Then
                                Dim NumLic As String = BaliseOff.Item("LICENCE").InnerText
                                joueurs.listeJou(i).lic = Data.listelicencie.chercheNUM(NumLic)
                                If Not IsNothing(joueurs.listeJou(i).lic) AndAlso (joueurs.listeJou(i).lic.nom <> nom Or joueurs.listeJou(i).lic.prenom <> prenom) Then
                                    joueurs.listeJou(i).lic = Nothing
                                End If
                            End If

                            If IsNothing(joueurs.listeJou(i).lic) Then

                                joueurs.listeJou(i).lic = New selrivan.lic
                                joueurs.listeJou(i).lic.LIC_ID = Data.listelicencie.GenereID

                                joueurs.listeJou(i).lic.nom = nom
                                joueurs.listeJou(i).lic.prenom = prenom

                                joueurs.listeJou(i).lic.nom_epouse = BaliseOff.Item("NOM_EPOUSE").InnerText


                                joueurs.listeJou(i).lic.structlic = structlic


                                If IsNumeric(BaliseOff.Item("LICENCE").InnerText) Then
                                    joueurs.listeJou(i).lic.NumLicence = BaliseOff.Item("LICENCE").InnerText
                                Else
                                    joueurs.listeJou(i).lic.NumLicence = BaliseOff.Item("LICENCE").InnerText
                                End If
                                ' INDIC_MUT is optional for officials; when absent the new person
                                ' keeps its default.
                                If Not IsNothing(BaliseOff.Item("INDIC_MUT")) Then
                                    joueurs.listeJou(i).lic.TypeMut = BaliseOff.Item("INDIC_MUT").InnerText
                                End If
                            End If
                        End If

                        joueurs.listeJou(i).lic.ID = BaliseOff.Item("ID").InnerText
                        joueurs.listeJou(i).lic.LNP = BaliseOff.Item("LICENCE_NP").InnerText = "1"


                        joueurs.listeJou(i).avert = BaliseOff.Item("NB_AVERT").InnerText = "1"
                        joueurs.listeJou(i).nb_2mn = CintXML(BaliseOff.Item("NB_2MN").InnerText)

                        joueurs.listeJou(i).disqal = BaliseOff.Item("INDIC_DISQ").InnerText = "1"
                        Try
                            joueurs.listeJou(i).rapport = BaliseOff.Item("INDIC_RAPPORT").InnerText = "1"

                        Catch ex As Exception

                        End Try
                        ' Files without INDIC_RESP give a non-responsible official instead of an
                        ' exception.
                        If Not IsNothing(BaliseOff.Item("INDIC_RESP")) Then
                            joueurs.listeJou(i).responsable = BaliseOff.Item("INDIC_RESP").InnerText = "1"
                        Else
                            joueurs.listeJou(i).responsable = False
                        End If
                        ' The responsible official's slot is recorded in IndexCapt.
                        If joueurs.listeJou(i).responsable Then
                            joueurs.IndexCapt = i
                        End If
                        joueurs.listeJou(i).typeJou = Prefixe & i + 1
                        joueurs.listeJou(i).lic.blessure = LitBlessureXML(BaliseOff.Item("BLESSURE"))
                        ' The slot index advances only for accepted entries, which keeps the
                        ' filled slots contiguous.
                        i = i + 1

                    End If
                End If
                BaliseOff = BaliseOff.NextSibling
            Loop
        Catch ex As Exception
            traiterreur(False, "Problème litDetailOfficielsXML : -> " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the SIGNATURE block under StrBaliseClub, creating the object when needed; the person
    ''' is replaced only when LIC_ID is numeric, so an empty LIC_ID keeps the previous one.
    ''' </summary>
    Private Sub litDetailSignatureXML(ByRef baliseRacine As XmlNode, ByVal StrBaliseClub As String, ByRef signature As selrivan.signature)

        If IsNothing(signature) Then signature = New selrivan.signature

        signature.ACTIVE = ValeurXML(baliseRacine, {StrBaliseClub, "SIGNATURE", "VALEUR"}) = "1"
        signature.MD5_PASSWORD = ValeurXML(baliseRacine, {StrBaliseClub, "SIGNATURE", "MD5_PASSWORD"})
        If IsNumeric(ValeurXML(baliseRacine, {StrBaliseClub, "SIGNATURE", "LIC_ID"})) Then
            signature.lic = Data.listelicencie.chercheID(ValeurXML(baliseRacine, {StrBaliseClub, "SIGNATURE", "LIC_ID"}))
        End If
        signature.USB_ID = ValeurXML(baliseRacine, {StrBaliseClub, "SIGNATURE", "USB_ID"})

    End Sub
    ''' <summary>
    ''' Reads the two amounts of the FRAIS block through CdblXML, creating the object when needed;
    ''' missing amounts become 0.
    ''' </summary>
    Private Sub litDetailFraisXML(ByRef baliseRacine As XmlNode, ByVal StrBaliseClub As String, ByRef frais As selrivan.Frais)

        If IsNothing(frais) Then frais = New selrivan.Frais

        frais.Indkil = CdblXML(ValeurXML(baliseRacine, {StrBaliseClub, "FRAIS", "FRAIS_REELS"}))
        frais.Indfrais = CdblXML(ValeurXML(baliseRacine, {StrBaliseClub, "FRAIS", "INDEMN_REELLES"}))

    End Sub
    ''' <summary>
    ''' Rebuilds DataXMLue from feuille and always overwrites the file; the rebuild must come first
    ''' because EcritFich writes DataXMLue.
    ''' </summary>
    Public Sub SauveFeuille(ByVal NomFich As String, ByVal RepFich As String)
        CreeXML()
        EcritFich(NomFich, RepFich, True)
    End Sub
    ''' <summary>
    ''' True when the saved file, tried as .fdme and then as .sve, holds the same XML as a fresh
    ''' rebuild, ignoring case. The saved copy's FEM_ID is first aligned with feuille so that
    ''' difference alone does not count. The fresh side is parsed from InnerXML, so it does not
    ''' include CorrigeScore's edits, and a change in any RAPPEL value such as NOM_POSTE or
    ''' DATE_MYSQL makes the two differ. Errors are logged and give False.
    ''' </summary>
    Public Function TesteFeuilleSauvegardee(ByVal NomFich As String, ByVal Repfich As String) As Boolean
        Dim DataXMLExist As XmlDocument
        Dim BaliseRacine As XmlNode
        Dim StrXMLExist As String
        Dim fich As StreamReader
        Dim StrSaveXML As String = ""
        Dim cheminfich As String

        Try
            Dim cryptageExist As New SaisieFeuilleHand.Cryptage.Clef
            cheminfich = Repfich & NomFich
            If Not File.Exists(cheminfich) Then
                cheminfich = cheminfich.Replace(".fdme", ".sve")
            End If
            If File.Exists(cheminfich) Then 'cas Beach par exemple

                fich = New StreamReader(cheminfich, Encoding.UTF8)
                StrXMLExist = fich.ReadToEnd
                fich.Close()
                DataXMLExist = New XmlDocument
                StrSaveXML = cryptageExist.DecrypteKey(StrXMLExist)
                DataXMLExist.LoadXml(StrSaveXML)

                BaliseRacine = DataXMLExist.FirstChild

                Dim Fem_idexist As String = ValeurXML_int(BaliseRacine, {"RAPPEL", "FEM_ID"})
                If ValeurXML_int(BaliseRacine, {"RAPPEL", "FEM_ID"}) <> feuille.FEM_ID Then
                    ' The patch is made in the copy loaded from disk; the file itself is not
                    ' rewritten.
                    SetValeurXML(BaliseRacine, {"RAPPEL", "FEM_ID"}, feuille.FEM_ID)
                End If
                ' Rebuilding replaces DataXMLue and InnerXML as a side effect of this test.
                CreeXML()
                Dim DataXMLFeuilleActuelle As New XmlDocument
                DataXMLFeuilleActuelle.LoadXml(InnerXML)
                Dim txt1 As String = DataXMLFeuilleActuelle.OuterXml
                Dim txt2 As String = DataXMLExist.OuterXml
                If String.Compare(DataXMLFeuilleActuelle.OuterXml, DataXMLExist.OuterXml, True) = 0 Then
                    TesteFeuilleSauvegardee = True
                Else
                    TesteFeuilleSauvegardee = False
                End If
            Else
                TesteFeuilleSauvegardee = False

            End If


        Catch ex As Exception

            traiterreur(False, "Problème teste feuille existante :" & NomFich & " -> " & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Follows or creates the path below BaliseRacine, then always appends a new element named
    ''' NomNoeud at its end and returns it. NewNoeudXML("ACTION", root, {"DETAIL_FEUILLE"}) creates
    ''' DETAIL_FEUILLE if absent and adds one more ACTION. With an empty path the new element goes
    ''' directly under BaliseRacine. Elements are created by DataXMLue, so BaliseRacine must belong
    ''' to that document.
    ''' </summary>
    Public Function NewNoeudXML(ByVal NomNoeud As String, ByRef BaliseRacine As XmlNode, ByVal NomsClefs() As String) As XmlNode
        Dim indexclef As Integer = 0
        Dim nomclef As String
        ' Two extra slots: one for the starting node and one for the element appended after the
        ' path.
        Dim BaliseTempo(NomsClefs.Count + 1) As XmlNode
        BaliseTempo(0) = BaliseRacine
        For Each nomclef In NomsClefs
            Try

                If IsNothing(BaliseTempo(indexclef).Item(nomclef)) Then
                    BaliseTempo(indexclef + 1) = DataXMLue.CreateElement(nomclef)
                    BaliseTempo(indexclef).AppendChild(BaliseTempo(indexclef + 1))
                Else
                    BaliseTempo(indexclef + 1) = BaliseTempo(indexclef).Item(nomclef)
                End If

                indexclef = indexclef + 1
            Catch ex As Exception
                ' A failing step is logged without advancing the index, so the next name is tried
                ' from the same node.
                traiterreur(False, "Problème EcritValeurXML :" & nomclef & " -> " & ex.StackTrace)
            End Try
        Next
        If Not IsNothing(BaliseTempo(indexclef)) Then
            BaliseTempo(indexclef + 1) = DataXMLue.CreateElement(NomNoeud)
            BaliseTempo(indexclef).AppendChild(BaliseTempo(indexclef + 1))
            Return BaliseTempo(indexclef + 1)
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Empties the element at the end of the path: RemoveAll drops its children and attributes but
    ''' keeps the element itself, which MajEquipes and MajParam then refill. Nothing is removed when
    ''' a step raised while walking the path.
    ''' </summary>
    Public Sub SupprimeXML(ByRef BaliseRacine As XmlNode, ByVal NomsClefs() As String)
        Dim indexclef As Integer = 0
        Dim nomclef As String
        Dim BaliseTempo(NomsClefs.Count) As XmlNode
        Dim trouve As Boolean = True
        BaliseTempo(0) = BaliseRacine
        For Each nomclef In NomsClefs
            Try
                BaliseTempo(indexclef + 1) = BaliseTempo(indexclef).Item(nomclef)

                indexclef = indexclef + 1
            Catch ex As Exception
                trouve = False
            End Try
        Next


        If indexclef = NomsClefs.Count And trouve Then
            BaliseTempo(indexclef).RemoveAll()
        End If

    End Sub

    ''' <summary>
    ''' Writes Valeur as the text of the element at the path, creating missing steps with DataXMLue;
    ''' setting InnerText replaces any children and escapes the text. "True"/"False" in any case
    ''' become "1"/"0", so EcritValeurXML(True, node, {"INDIC_DISQ"}) writes 1. Unlike AjouteValeur,
    ''' zero and negative numbers are written as they are. Valeur must not be Nothing when the path
    ''' resolves, since ToUpper is called on it.
    ''' </summary>
    Public Sub EcritValeurXML(ByVal Valeur As String, ByRef BaliseRacine As XmlNode, ByVal NomsClefs() As String)
        Dim indexclef As Integer = 0
        Dim nomclef As String
        Dim BaliseTempo(NomsClefs.Count) As XmlNode
        BaliseTempo(0) = BaliseRacine
        For Each nomclef In NomsClefs
            Try
                If IsNothing(BaliseTempo(indexclef).Item(nomclef)) Then
                    BaliseTempo(indexclef + 1) = DataXMLue.CreateElement(nomclef)
                    BaliseTempo(indexclef).AppendChild(BaliseTempo(indexclef + 1))
                Else
                    BaliseTempo(indexclef + 1) = BaliseTempo(indexclef).Item(nomclef)
                End If

                indexclef = indexclef + 1
            Catch ex As Exception
                traiterreur(False, "Problème EcritValeurXML :" & nomclef & " -> " & ex.StackTrace)
            End Try
        Next
        If Not IsNothing(BaliseTempo(indexclef)) Then
            If Valeur.ToUpper = "TRUE" Then
                Valeur = "1"
            End If
            If Valeur.ToUpper = "FALSE" Then
                Valeur = "0"
            End If

            BaliseTempo(indexclef).InnerText = Valeur
        End If

    End Sub

    ''' <summary>
    ''' Appends a BLESSURE element under the player node when there is an injury or at least one
    ''' commotion. Commotions are joined into a single comma-separated PROTOCOLE_COMMOTION, the
    ''' format LitCommotionXML splits. Commot must not be Nothing.
    ''' </summary>
    Private Sub EcritBlessureXML(ByRef Bless As selrivan.blessure, ByVal Commot() As Commotion, ByVal BaliseJoueur As XmlNode)
        Dim BaliseBless As XmlNode
        Dim TxtCommot As String = ""
        If Commot.Count > 0 Then
            For Each Com As Commotion In Commot
                TxtCommot = TxtCommot & Com.StrDes & ","
            Next
            ' Trim(",") strips the trailing comma added after the last entry; with entries "a" and
            ' "b" the text becomes "a,b".
            TxtCommot = TxtCommot.Trim(",")
        End If

        If Not IsNothing(Bless) Then

            ' NewNoeudXML always appends, so a player node that already has a BLESSURE gets a
            ' second one.
            BaliseBless = NewNoeudXML("BLESSURE", BaliseJoueur, {})

            With Bless
                EcritValeurXML(.BLE_ID, BaliseBless, {"BLE_ID"})
                EcritValeurXML(Join(.localisation, ","), BaliseBless, {"LOCALIS_BLE"})
                EcritValeurXML(.texteblessure, BaliseBless, {"DESIGN_BLESSURES"})

                EcritValeurXML(.intervention_med, BaliseBless, {"INTER_MED_BLE"})
                EcritValeurXML(.evacuation, BaliseBless, {"EVACUATION_BLE"})
                EcritValeurXML(.commentaire, BaliseBless, {"COMMENT_BLE"})
            End With

            If TxtCommot <> "" Then
                EcritValeurXML(TxtCommot, BaliseBless, {"PROTOCOLE_COMMOTION"})
            End If

        ElseIf Not TxtCommot = "" Then
            BaliseBless = NewNoeudXML("BLESSURE", BaliseJoueur, {})

            EcritValeurXML(TxtCommot, BaliseBless, {"PROTOCOLE_COMMOTION"})
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the four lists in DataXMLue (home and visiting players, home and visiting
    ''' officials) from Me.feuille. Each list element is kept, emptied with SupprimeXML and refilled
    ''' with one node per person. As in CreeXML, the first referee and the non-drawn player are left
    ''' out. Nodes get their ID from lic.ID, so that value must already be set by CreeXML or by the
    ''' readers.
    ''' </summary>
    Public Sub MajEquipes(ByVal FeuilleTab As selrivan.feuille)
        Dim BaliseEquipe As XmlNode
        Dim BaliseRacine As XmlNode

        Dim joueurBase As XmlNode
        Dim LIC_ID_Arbitre1 As Integer
        Dim LIC_ID_JNTS As Integer
        If Not IsNothing(feuille.arbitre1) Then
            LIC_ID_Arbitre1 = feuille.arbitre1.LIC_ID
        Else
            LIC_ID_Arbitre1 = 0
        End If
        If Not IsNothing(feuille.joueur_non_tire_sort) Then
            LIC_ID_JNTS = feuille.joueur_non_tire_sort.LIC_ID
        Else
            LIC_ID_JNTS = 0
        End If
        BaliseRacine = DataXMLue.FirstChild
        'Joueurs
        BaliseEquipe = BaliseRacine.Item("JOUEUR_EQUIPE_A")
        SupprimeXML(BaliseRacine, {"JOUEUR_EQUIPE_A"})
        Dim ValIndex As Byte = 1
        ' Name order, as in CreeXML, keeps the written order consistent with the original export.
        For Each myjou As selrivan.jou In feuille.joueurs_rec.trie("Nom")
            If Not IsNothing(myjou) Then
                If Not IsNothing(myjou.lic) Then
                    If Not (myjou.lic.LIC_ID = LIC_ID_Arbitre1) And Not (myjou.lic.LIC_ID = LIC_ID_JNTS) Then


                        joueurBase = NewNoeudXML("JOU", BaliseEquipe, {})
                        With myjou
                            EcritValeurXML(.lic.ID, joueurBase, {"ID"})
                            EcritValeurXML(.numero, joueurBase, {"NUM"})
                            If .lic.LIC_ID > 0 Then
                                EcritValeurXML(.lic.LIC_ID, joueurBase, {"LIC_ID"})
                            Else
                                EcritValeurXML("", joueurBase, {"LIC_ID"})
                            End If
                            EcritValeurXML(.lic.nom, joueurBase, {"NOM"})
                            EcritValeurXML(.lic.prenom, joueurBase, {"PRENOM"})
                            EcritValeurXML(.lic.NumLicence, joueurBase, {"LICENCE"})
                            EcritValeurXML(.lic.nom_epouse, joueurBase, {"NOM_EPOUSE"})
                            EcritValeurXML(.lic.LNP, joueurBase, {"LICENCE_NP"})
                            EcritValeurXML(.lic.TypeMut, joueurBase, {"INDIC_MUT"})
                            EcritValeurXML(.lic.NatureNat, joueurBase, {"NATIONALITE"})
                            EcritValeurXML(.buts, joueurBase, {"NB_BUTS"})
                            EcritValeurXML(.buts2, joueurBase, {"NB_BUTS2"})
                            EcritValeurXML(.buts3, joueurBase, {"NB_BUTS3"})
                            EcritValeurXML(.tirs, joueurBase, {"NB_TIRS"})
                            EcritValeurXML(.arrets, joueurBase, {"NB_ARRETS"})
                            EcritValeurXML(._7m, joueurBase, {"NB_7M"})
                            ' Booleans pass through EcritValeurXML as "True"/"False" text and are
                            ' stored as 1/0.
                            EcritValeurXML(.avert, joueurBase, {"NB_AVERT"})
                            EcritValeurXML(.nb_2mn, joueurBase, {"NB_2MN"})
                            EcritValeurXML(.disqal, joueurBase, {"INDIC_DISQ"})
                            EcritValeurXML(.TpsJeu, joueurBase, {"TPS_JEU"})
                            EcritValeurXML(.EnJeu, joueurBase, {"EN_JEU"})
                            EcritValeurXML(.rapport, joueurBase, {"INDIC_RAPPORT"})
                            EcritValeurXML(.capitaine, joueurBase, {"INDIC_CAPT"})
                            EcritBlessureXML(.lic.blessure, .lic.Commotions, joueurBase)

                        End With
                        ValIndex = ValIndex + 1
                    End If
                End If
            End If
        Next

        BaliseEquipe = BaliseRacine.Item("JOUEUR_EQUIPE_B")
        SupprimeXML(BaliseRacine, {"JOUEUR_EQUIPE_B"})
        ValIndex = 1
        For Each myjou As selrivan.jou In feuille.joueurs_vis.trie("Nom")
            If Not IsNothing(myjou) Then
                If Not IsNothing(myjou.lic) Then
                    If Not (myjou.lic.LIC_ID = LIC_ID_Arbitre1) And Not (myjou.lic.LIC_ID = LIC_ID_JNTS) Then


                        joueurBase = NewNoeudXML("JOU", BaliseEquipe, {})

                        With myjou
                            EcritValeurXML(.lic.ID, joueurBase, {"ID"})
                            EcritValeurXML(.numero, joueurBase, {"NUM"})
                            If .lic.LIC_ID > 0 Then
                                EcritValeurXML(.lic.LIC_ID, joueurBase, {"LIC_ID"})
                            Else
                                EcritValeurXML("", joueurBase, {"LIC_ID"})
                            End If
                            EcritValeurXML(.lic.nom, joueurBase, {"NOM"})
                            EcritValeurXML(.lic.prenom, joueurBase, {"PRENOM"})
                            EcritValeurXML(.lic.NumLicence, joueurBase, {"LICENCE"})
                            EcritValeurXML(.lic.nom_epouse, joueurBase, {"NOM_EPOUSE"})
                            EcritValeurXML(.lic.LNP, joueurBase, {"LICENCE_NP"})
                            EcritValeurXML(.lic.TypeMut, joueurBase, {"INDIC_MUT"})
                            EcritValeurXML(.lic.NatureNat, joueurBase, {"NATIONALITE"})
                            EcritValeurXML(.buts, joueurBase, {"NB_BUTS"})
                            EcritValeurXML(.buts2, joueurBase, {"NB_BUTS2"})
                            EcritValeurXML(.buts3, joueurBase, {"NB_BUTS3"})
                            EcritValeurXML(.tirs, joueurBase, {"NB_TIRS"})
                            EcritValeurXML(.arrets, joueurBase, {"NB_ARRETS"})
                            EcritValeurXML(._7m, joueurBase, {"NB_7M"})
                            EcritValeurXML(.avert, joueurBase, {"NB_AVERT"})
                            EcritValeurXML(.nb_2mn, joueurBase, {"NB_2MN"})
                            EcritValeurXML(.disqal, joueurBase, {"INDIC_DISQ"})
                            EcritValeurXML(.TpsJeu, joueurBase, {"TPS_JEU"})
                            EcritValeurXML(.EnJeu, joueurBase, {"EN_JEU"})

                            EcritValeurXML(.rapport, joueurBase, {"INDIC_RAPPORT"})
                            EcritValeurXML(.capitaine, joueurBase, {"INDIC_CAPT"})
                            EcritBlessureXML(.lic.blessure, .lic.Commotions, joueurBase)

                        End With
                        ValIndex = ValIndex + 1
                    End If
                End If
            End If
        Next

        'OFFICIELS
        BaliseEquipe = BaliseRacine.Item("OFFICIEL_EQUIPE_A")
        SupprimeXML(BaliseRacine, {"OFFICIEL_EQUIPE_A"})
        ValIndex = 1
        ' Every slot of the officials list is written here, the medical slots included, unlike
        ' CreeXML which exports only the first NB_off.
        For Each myjou As selrivan.jou In feuille.officiels_rec.listeJou
            If Not IsNothing(myjou) Then
                If Not IsNothing(myjou.lic) Then
                    If Not (myjou.lic.LIC_ID = LIC_ID_Arbitre1) And Not (myjou.lic.LIC_ID = LIC_ID_JNTS) Then

                        joueurBase = NewNoeudXML("OFF", BaliseEquipe, {})

                        With myjou
                            EcritValeurXML(.lic.ID, joueurBase, {"ID"})
                            EcritValeurXML(.numero, joueurBase, {"NUM"})
                            If .lic.LIC_ID > 0 Then
                                EcritValeurXML(.lic.LIC_ID, joueurBase, {"LIC_ID"})
                            Else
                                EcritValeurXML("", joueurBase, {"LIC_ID"})
                            End If
                            EcritValeurXML(.lic.nom, joueurBase, {"NOM"})
                            EcritValeurXML(.lic.prenom, joueurBase, {"PRENOM"})
                            EcritValeurXML(.lic.NumLicence, joueurBase, {"LICENCE"})
                            EcritValeurXML(.lic.nom_epouse, joueurBase, {"NOM_EPOUSE"})
                            EcritValeurXML(.lic.LNP, joueurBase, {"LICENCE_NP"})
                            EcritValeurXML(.lic.TypeMut, joueurBase, {"INDIC_MUT"})
                            EcritValeurXML(.lic.NatureNat, joueurBase, {"NATIONALITE"})
                            EcritValeurXML(.avert, joueurBase, {"NB_AVERT"})
                            EcritValeurXML(.nb_2mn, joueurBase, {"NB_2MN"})
                            EcritValeurXML(.disqal, joueurBase, {"INDIC_DISQ"})
                            EcritValeurXML(.rapport, joueurBase, {"INDIC_RAPPORT"})
                            EcritValeurXML(.responsable, joueurBase, {"INDIC_RESP"})
                            EcritBlessureXML(.lic.blessure, .lic.Commotions, joueurBase)

                        End With
                        ValIndex = ValIndex + 1
                    End If
                End If
            End If
        Next

        BaliseEquipe = BaliseRacine.Item("OFFICIEL_EQUIPE_B")
        SupprimeXML(BaliseRacine, {"OFFICIEL_EQUIPE_B"})
        ValIndex = 1
        For Each myjou As selrivan.jou In feuille.officiels_vis.listeJou
            If Not IsNothing(myjou) Then
                If Not IsNothing(myjou.lic) Then
                    If Not (myjou.lic.LIC_ID = LIC_ID_Arbitre1) And Not (myjou.lic.LIC_ID = LIC_ID_JNTS) Then
                        joueurBase = NewNoeudXML("OFF", BaliseEquipe, {})

                        With myjou
                            EcritValeurXML(.lic.ID, joueurBase, {"ID"})
                            EcritValeurXML(.numero, joueurBase, {"NUM"})
                            If .lic.LIC_ID > 0 Then
                                EcritValeurXML(.lic.LIC_ID, joueurBase, {"LIC_ID"})
                            Else
                                EcritValeurXML("", joueurBase, {"LIC_ID"})
                            End If
                            EcritValeurXML(.lic.nom, joueurBase, {"NOM"})
                            EcritValeurXML(.lic.prenom, joueurBase, {"PRENOM"})
                            EcritValeurXML(.lic.NumLicence, joueurBase, {"LICENCE"})
                            EcritValeurXML(.lic.nom_epouse, joueurBase, {"NOM_EPOUSE"})
                            EcritValeurXML(.lic.LNP, joueurBase, {"LICENCE_NP"})
                            EcritValeurXML(.lic.TypeMut, joueurBase, {"INDIC_MUT"})
                            EcritValeurXML(.lic.NatureNat, joueurBase, {"NATIONALITE"})
                            EcritValeurXML(.avert, joueurBase, {"NB_AVERT"})
                            EcritValeurXML(.nb_2mn, joueurBase, {"NB_2MN"})
                            EcritValeurXML(.disqal, joueurBase, {"INDIC_DISQ"})
                            EcritValeurXML(.rapport, joueurBase, {"INDIC_RAPPORT"})
                            EcritValeurXML(.responsable, joueurBase, {"INDIC_RESP"})
                            EcritBlessureXML(.lic.blessure, .lic.Commotions, joueurBase)

                        End With
                        ValIndex = ValIndex + 1
                    End If

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Updates the XML node of the person behind a sheet button. The first two letters of the
    ''' button name pick the list (JR and JV for players, OR and OV for officials) and the rest is
    ''' the position, so "JR7" targets JOU[ID=7] under JOUEUR_EQUIPE_A. A missing node is created in
    ''' full from ButtonTable.Joueur, then the live counters and flags are rewritten. Unknown codes
    ''' or a Nothing button return without change; errors are logged.
    ''' </summary>
    Public Sub MajJoueurXML(ByRef BaliseRacine As XmlNode, ByRef ButtonTable As ButtonFeuille)
        Try
            Dim nodeclub As XmlNode
            Dim nlist As XmlNodeList
            Dim joueurBase As XmlNode
            Dim NodeName As String
            Dim codeTB As String
            If IsNothing(ButtonTable) Then
                Exit Sub
            End If

            codeTB = ButtonTable.Name.Substring(0, 2)
            Select Case codeTB
                Case "JR"
                    nodeclub = BaliseRacine.Item("JOUEUR_EQUIPE_A")
                    NodeName = "JOU"
                Case "JV"
                    nodeclub = BaliseRacine.Item("JOUEUR_EQUIPE_B")
                    NodeName = "JOU"
                Case "OR"
                    nodeclub = BaliseRacine.Item("OFFICIEL_EQUIPE_A")
                    NodeName = "OFF"
                Case "OV"
                    nodeclub = BaliseRacine.Item("OFFICIEL_EQUIPE_B")
                    NodeName = "OFF"
                Case Else
                    Exit Sub
            End Select

            ' The position goes through CInt and back to text, so a suffix such as "07" becomes
            ' "7" in the XPath, and a non-numeric suffix raises into the Catch.
            Dim valpos As String = CInt(ButtonTable.Name.Substring(2))
            ' XPath compares ID numerically here, so "7" in the document matches the value 7.
            nlist = nodeclub.SelectNodes("descendant::" & NodeName & "[ID=" & valpos & "]")
            If nlist.Count = 0 Then
                If NodeName = "OFF" Then
                    joueurBase = NewNoeudXML("OFF", nodeclub, {})
                Else
                    joueurBase = NewNoeudXML("JOU", nodeclub, {})
                End If
                With ButtonTable.Joueur
                    EcritValeurXML(.lic.ID, joueurBase, {"ID"})
                    EcritValeurXML(.numero, joueurBase, {"NUM"})
                    If .lic.LIC_ID > 0 Then
                        EcritValeurXML(.lic.LIC_ID, joueurBase, {"LIC_ID"})
                    Else
                        EcritValeurXML("", joueurBase, {"LIC_ID"})
                    End If
                    EcritValeurXML(.lic.nom, joueurBase, {"NOM"})
                    EcritValeurXML(.lic.prenom, joueurBase, {"PRENOM"})
                    EcritValeurXML(.lic.NumLicence, joueurBase, {"LICENCE"})
                    EcritValeurXML(.lic.nom_epouse, joueurBase, {"NOM_EPOUSE"})
                    EcritValeurXML(.lic.LNP, joueurBase, {"LICENCE_NP"})
                    EcritValeurXML(.lic.TypeMut, joueurBase, {"INDIC_MUT"})
                    EcritValeurXML(.lic.NatureNat, joueurBase, {"NATIONALITE"})
                    EcritValeurXML(.buts, joueurBase, {"NB_BUTS"})
                    EcritValeurXML(.tirs, joueurBase, {"NB_TIRS"})
                    EcritValeurXML(.arrets, joueurBase, {"NB_ARRETS"})
                    EcritValeurXML(._7m, joueurBase, {"NB_7M"})
                    EcritValeurXML(.avert, joueurBase, {"NB_AVERT"})
                    EcritValeurXML(.nb_2mn, joueurBase, {"NB_2MN"})
                    EcritValeurXML(.disqal, joueurBase, {"INDIC_DISQ"})
                    EcritValeurXML(.TpsJeu, joueurBase, {"TPS_JEU"})
                    EcritValeurXML(.EnJeu, joueurBase, {"EN_JEU"})

                    EcritValeurXML(.rapport, joueurBase, {"INDIC_RAPPORT"})
                    EcritValeurXML(.capitaine, joueurBase, {"INDIC_CAPT"})
                    EcritBlessureXML(.lic.blessure, .lic.Commotions, joueurBase)

                End With
                ' The selection is repeated so the node just created is picked up by the update
                ' below.
                nlist = nodeclub.SelectNodes("descendant::" & NodeName & "[ID=" & valpos & "]")
            End If
            If nlist.Count > 0 Then
                joueurBase = nlist.Item(0)
                With ButtonTable.Joueur

                    EcritValeurXML(.nb_2mn, joueurBase, {"NB_2MN"})
                    EcritValeurXML(._7m, joueurBase, {"NB_7M"})
                    EcritValeurXML(.buts, joueurBase, {"NB_BUTS"})
                    EcritValeurXML(.arrets, joueurBase, {"NB_ARRETS"})
                    ' Flags are written explicitly as "1"/"0", the form DecodeXML tests for.
                    If .avert Then
                        EcritValeurXML("1", joueurBase, {"NB_AVERT"})
                    Else
                        EcritValeurXML("0", joueurBase, {"NB_AVERT"})
                    End If
                    EcritValeurXML(.buts, joueurBase, {"NB_BUTS"})
                    EcritValeurXML(.buts2, joueurBase, {"NB_BUTS2"})
                    EcritValeurXML(.buts3, joueurBase, {"NB_BUTS3"})
                    If .disqal Then
                        EcritValeurXML("1", joueurBase, {"INDIC_DISQ"})
                    Else
                        EcritValeurXML("0", joueurBase, {"INDIC_DISQ"})
                    End If
                    EcritValeurXML(.TpsJeu, joueurBase, {"TPS_JEU"})
                    EcritValeurXML(.EnJeu, joueurBase, {"EN_JEU"})

                    If .rapport Then
                        EcritValeurXML("1", joueurBase, {"INDIC_RAPPORT"})
                    Else
                        EcritValeurXML("0", joueurBase, {"INDIC_RAPPORT"})
                    End If
                    EcritValeurXML(.tirs, joueurBase, {"NB_TIRS"})


                End With

            End If


        Catch ex As Exception
            traiterreur(False, "Problème MajJoueurXML :" & ButtonTable.Name & " -> " & ex.StackTrace)

        End Try
    End Sub
    ''' <summary>
    ''' Copies every score of feuille into the SCORES section of DataXMLue, creating missing
    ''' elements. Zeros are written as "0" rather than left empty as CreeXML does. The period loop
    ''' runs over sc_per_rec, so sc_per_vis must be at least as long.
    ''' </summary>
    Public Sub MajScore()
        Dim BaliseScore As XmlNode

        BaliseScore = DataXMLue.FirstChild
        Try

            EcritValeurXML(feuille.sc_Tb_rec, BaliseScore, {"SCORES", "TB", "SCORE_R"})
            EcritValeurXML(feuille.sc_Tb_vis, BaliseScore, {"SCORES", "TB", "SCORE_V"})
            EcritValeurXML(feuille.sc_Pr2_rec, BaliseScore, {"SCORES", "PROL_2", "SCORE_R"})
            EcritValeurXML(feuille.sc_Pr2_vis, BaliseScore, {"SCORES", "PROL_2", "SCORE_V"})
            EcritValeurXML(feuille.sc_Pr1_rec, BaliseScore, {"SCORES", "PROL_1", "SCORE_R"})
            EcritValeurXML(feuille.sc_Pr1_vis, BaliseScore, {"SCORES", "PROL_1", "SCORE_V"})
            EcritValeurXML(feuille.sc_Fi_rec, BaliseScore, {"SCORES", "FIN", "SCORE_R"})
            EcritValeurXML(feuille.sc_Fi_vis, BaliseScore, {"SCORES", "FIN", "SCORE_V"})
            For i = 1 To feuille.sc_per_rec.Count
                EcritValeurXML(feuille.sc_per_rec(i - 1), BaliseScore, {"SCORES", "PER_" & i, "SCORE_R"})
                EcritValeurXML(feuille.sc_per_vis(i - 1), BaliseScore, {"SCORES", "PER_" & i, "SCORE_V"})
            Next

        Catch ex As Exception
            traiterreur(False, "Problème Maj Score Feuille XML :" & vbCrLf & ex.StackTrace & vbCrLf & ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Makes the scores in DataXMLue consistent and records each change. The last period with goals
    ''' is compared with FIN and each earlier period with the next one; a period above its successor
    ''' is lowered to it. Extra times and the shootout are checked against the score before them and
    ''' blanked when 0-0. An official found in both official lists is removed from the visiting
    ''' list. Only DataXMLue changes; feuille keeps its own scores. The return value is "" when
    ''' nothing was changed.
    ''' </summary>
    Public Function CorrigeScore() As String
        Dim indexprol As Integer = 0
        Dim ScoreperR(4), ScoreperV(4), SRfin, SVfin, SRpr1, SVpr1, SRpr2, SVpr2, srtb, svtb As Integer
        Dim BaliseRacine As XmlNode
        Dim strhorsjeu As String = ""
        Dim valm, valr As Integer

        BaliseRacine = DataXMLue.FirstChild

        For i = 0 To 3
            ScoreperR(i) = ValeurXML_int(BaliseRacine, {"SCORES", "PER_" & i, "SCORE_R"})
            ScoreperV(i) = ValeurXML_int(BaliseRacine, {"SCORES", "PER_" & i, "SCORE_V"})
            ' indexprol ends on the last period with at least one goal, the one compared with the
            ' final score below.
            If ScoreperR(i) > 0 Or ScoreperV(i) > 0 Then
                indexprol = i
            End If

        Next

        SRfin = ValeurXML_int(BaliseRacine, {"SCORES", "FIN", "SCORE_R"})
        SVfin = ValeurXML_int(BaliseRacine, {"SCORES", "FIN", "SCORE_V"})
        SRpr1 = ValeurXML_int(BaliseRacine, {"SCORES", "PROL_1", "SCORE_R"})
        SVpr1 = ValeurXML_int(BaliseRacine, {"SCORES", "PROL_1", "SCORE_V"})
        SRpr2 = ValeurXML_int(BaliseRacine, {"SCORES", "PROL_2", "SCORE_R"})
        SVpr2 = ValeurXML_int(BaliseRacine, {"SCORES", "PROL_2", "SCORE_V"})
        srtb = ValeurXML_int(BaliseRacine, {"SCORES", "TB", "SCORE_R"})
        svtb = ValeurXML_int(BaliseRacine, {"SCORES", "TB", "SCORE_V"})
        If ScoreperR(indexprol) > SRfin Or ScoreperV(indexprol) > SVfin Then

            EcritValeurXML("", BaliseRacine, {"SCORES", "PER_" & indexprol, "SCORE_R"})
            EcritValeurXML("", BaliseRacine, {"SCORES", "PER_" & indexprol, "SCORE_V"})
            ScoreperR(indexprol) = SRfin
            ScoreperV(indexprol) = SVfin

        End If
        ' Walking backwards lets a lowered period feed the check of the one before it; with later
        ' period 12-10 and an earlier one entered as 14-9, the earlier becomes 12-10.
        For i = indexprol - 1 To 0 Step -1
            If ScoreperR(i) > ScoreperR(i + 1) Or ScoreperV(i) > ScoreperV(i + 1) Then
                strhorsjeu = strhorsjeu & vbCrLf & " Score Saisi Période " & i & " incorrect : " & ScoreperR(i) & "-" & ScoreperV(i) & " Correction Automatique export "
                ScoreperR(i) = ScoreperR(i + 1)
                ScoreperV(i) = ScoreperV(i + 1)
                EcritValeurXML(ScoreperR(i + 1), BaliseRacine, {"SCORES", "PER_" & i, "SCORE_R"})
                EcritValeurXML(ScoreperV(i + 1), BaliseRacine, {"SCORES", "PER_" & i, "SCORE_V"})
            End If
        Next
        ' A first extra time with any goal is checked against full time and replaced by it when
        ' the check fails; a 0-0 one is written empty.
        If SRpr1 > 0 Or SVpr1 > 0 Then

            If SRpr1 < SRfin Or SVpr1 < SRfin Then
                strhorsjeu = strhorsjeu & vbCrLf & " Score Saisi Prolongation 1 incorrect : " & SRpr1 & "-" & SVpr1 & " Correction Automatique export "
                EcritValeurXML(SRfin, BaliseRacine, {"SCORES", "PROL_1", "SCORE_R"})
                EcritValeurXML(SVfin, BaliseRacine, {"SCORES", "PROL_1", "SCORE_V"})

                SRpr1 = SRfin
                SVpr1 = SVfin

            End If
        Else
            EcritValeurXML("", BaliseRacine, {"SCORES", "PROL_1", "SCORE_R"})
            EcritValeurXML("", BaliseRacine, {"SCORES", "PROL_1", "SCORE_V"})
        End If

        ' The second extra time is checked against the first in the same way, and blanked when
        ' 0-0.
        If SRpr2 > 0 Or SVpr2 > 0 Then
            If SRpr2 < SRpr1 Or SVpr2 < SVpr1 Then
                strhorsjeu = strhorsjeu & vbCrLf & " Score Saisi Prolongation 2 incorrect : " & SRpr2 & "-" & SVpr2 & " Correction Automatique export "
                EcritValeurXML(SRpr1, BaliseRacine, {"SCORES", "PROL_2", "SCORE_R"})
                EcritValeurXML(SVpr1, BaliseRacine, {"SCORES", "PROL_2", "SCORE_V"})

                SRpr2 = SRpr1
                SVpr2 = SVpr1
            End If
        Else
            EcritValeurXML("", BaliseRacine, {"SCORES", "PROL_2", "SCORE_R"})
            EcritValeurXML("", BaliseRacine, {"SCORES", "PROL_2", "SCORE_V"})
        End If

        'Tirs au buts:
        valr = SRpr2
        valm = SVpr2

        If valr = 0 And valm = 0 Then
            valr = SRpr1
            valm = SVpr1
        End If
        If valr = 0 And valm = 0 Then
            valr = SRfin
            valm = SVfin
        End If

        If srtb > 0 Or svtb > 0 Then

            ' Shootout figures are stored as cumulative totals: with a 25-25 reference and TB
            ' entered as 4-3, the values are rewritten as 29-28. The rewrite happens only when the
            ' reference is a draw and the shootout is not tied; otherwise just the message is
            ' added.
            If srtb < valr Or svtb < valm Then
                strhorsjeu = strhorsjeu & vbCrLf & " Score Saisi Tirs au buts incorrect : " & srtb & "-" & svtb & " Correction Automatique export "

                If valr = valm And Not (srtb = svtb) Then
                    EcritValeurXML(valr + srtb, BaliseRacine, {"SCORES", "TB", "SCORE_R"})
                    EcritValeurXML(valm + svtb, BaliseRacine, {"SCORES", "TB", "SCORE_V"})
                    srtb = srtb + valr
                    svtb = svtb + valm
                End If

            End If
        Else
            EcritValeurXML("", BaliseRacine, {"SCORES", "TB", "SCORE_R"})
            EcritValeurXML("", BaliseRacine, {"SCORES", "TB", "SCORE_V"})
        End If

        ' Any home official whose licence TrouveLic finds among the visiting officials is removed
        ' from OFFICIEL_EQUIPE_B using that visiting entry's position.
        For Each myjou As selrivan.jou In feuille.officiels_rec.listeJou

            Dim myjouelve As selrivan.jou = feuille.officiels_vis.TrouveLic(myjou.lic)
            If Not IsNothing(myjouelve) Then
                Me.Efface_Joueur_XML(myjouelve, BaliseRacine.Item("OFFICIEL_EQUIPE_B"), "OFF")
                strhorsjeu = strhorsjeu & vbCrLf & " Officiel Visiteur " & myjouelve.lic.AffNom_Club & "supprimé automatiquement de la liste des officiels visiteurs car présent dans liste Officiels Recevant "
            End If
        Next

        ' The messages are appended to the existing COMMENTAIRE_RESULTAT, and the combined text is
        ' also what is returned.
        If strhorsjeu <> "" Then
            strhorsjeu = ValeurXML(BaliseRacine, {"RAPPEL", "COMMENTAIRE_RESULTAT"}) & strhorsjeu
            EcritValeurXML(strhorsjeu, BaliseRacine, {"RAPPEL", "COMMENTAIRE_RESULTAT"})

        End If
        Return strhorsjeu
    End Function
    ''' <summary>
    ''' Removes the first JOU or OFF node under BaliseEquipe whose ID equals joueur.pos; nothing
    ''' happens when none matches.
    ''' </summary>
    Public Sub Efface_Joueur_XML(ByRef joueur As selrivan.jou, ByVal BaliseEquipe As XmlNode, ByVal BaliseJou As String)

        Dim nlist As XmlNodeList
        nlist = BaliseEquipe.SelectNodes("descendant::" & BaliseJou & "[ID=" & joueur.pos & "]")
        If nlist.Count > 0 Then
            Dim BaliseSuppr As XmlNode = nlist.Item(0)
            BaliseEquipe.RemoveChild(BaliseSuppr)
        End If

    End Sub
    ''' <summary>
    ''' Empties PARAM_FEUILLE in DataXMLue and rewrites it from champ.Param, with CHRONO_UP written
    ''' explicitly as 1/0; feuille.XML_PARAM_FEUILLE is not updated here.
    ''' </summary>
    Public Sub MajParam()

        Dim BaliseRacine As XmlNode
        BaliseRacine = DataXMLue.FirstChild
        SupprimeXML(BaliseRacine, {"PARAM_FEUILLE"})

        With feuille.conclusion.champ.Param

            EcritValeurXML(.Duree_periode, BaliseRacine, {"PARAM_FEUILLE", "DUREE_PERIODE"})
            EcritValeurXML(.NB_periodes, BaliseRacine, {"PARAM_FEUILLE", "NB_PERIODE"})
            If .ChronoUp Then
                EcritValeurXML("1", BaliseRacine, {"PARAM_FEUILLE", "CHRONO_UP"})
            Else
                EcritValeurXML("0", BaliseRacine, {"PARAM_FEUILLE", "CHRONO_UP"})
            End If
            EcritValeurXML(.Duree_exclusion, BaliseRacine, {"PARAM_FEUILLE", "DUREE_EXCLUSION"})


            EcritValeurXML(.Duree_TTO, BaliseRacine, {"PARAM_FEUILLE", "DUREE_TTO"})
            EcritValeurXML(.Nb_TTO, BaliseRacine, {"PARAM_FEUILLE", "NB_TTO"})
            EcritValeurXML(.Nb_TTO1, BaliseRacine, {"PARAM_FEUILLE", "NB_TTO1"})
            EcritValeurXML(.Nb_TTO2, BaliseRacine, {"PARAM_FEUILLE", "NB_TTO2"})
            EcritValeurXML(.Nb_TTO3, BaliseRacine, {"PARAM_FEUILLE", "NB_TTO3"})
            EcritValeurXML(.Nb_TTO4, BaliseRacine, {"PARAM_FEUILLE", "NB_TTO4"})
            EcritValeurXML(.Nb_TTO5, BaliseRacine, {"PARAM_FEUILLE", "NB_TTO5"})
            EcritValeurXML(.Nb_TTO6, BaliseRacine, {"PARAM_FEUILLE", "NB_TTO6"})

        End With

    End Sub
    ''' <summary>
    ''' Writes the current period and match time into DATA_REEL_FEUILLE, which EcritValeurXML
    ''' creates under the root on first use since CreeXML never writes it.
    ''' </summary>
    Public Sub MajDataReel()
        Dim BaliseRacine As XmlNode

        BaliseRacine = DataXMLue.FirstChild

        With feuille.DataReel
            EcritValeurXML(.periode, BaliseRacine, {"DATA_REEL_FEUILLE", "PERIODE"})
            EcritValeurXML(.TempsMatch, BaliseRacine, {"DATA_REEL_FEUILLE", "TEMPS_MATCH"})

        End With
    End Sub

    ''' <summary>
    ''' Updates TYPE_JOUEUR of the ACTION whose ID matches the row, writing "" for DBNull, then
    ''' copies DETAIL_FEUILLE back into feuille.XML_DETAIL_FEUILLE so the next CreeXML keeps the
    ''' change.
    ''' </summary>
    Public Sub MajJouAction(ByRef Action As DataRow)
        Dim BaliseDetail As XmlNode
        Dim BaliseRacine As XmlNode
        Dim nlist As XmlNodeList
        Dim BaliseAction As XmlNode


        BaliseRacine = DataXMLue.FirstChild
        BaliseDetail = BaliseRacine.Item("DETAIL_FEUILLE")
        With Action
            ' The row's ID is pasted into an XPath numeric comparison, so it must be a plain
            ' number.
            nlist = BaliseDetail.SelectNodes("descendant::ACTION[ID=" & .Item("ID") & "]")
            If nlist.Count > 0 Then
                BaliseAction = nlist.Item(0)

                If Not IsDBNull(.Item("TypeJoueur")) Then
                    EcritValeurXML(.Item("TypeJoueur"), BaliseAction, {"TYPE_JOUEUR"})
                Else
                    EcritValeurXML("", BaliseAction, {"TYPE_JOUEUR"})
                End If
            End If

        End With
        If Not IsNothing(BaliseDetail("DETAIL_FEUILLE")) Then
            With BaliseDetail("DETAIL_FEUILLE")
                feuille.XML_DETAIL_FEUILLE = .InnerXml
            End With
        End If
        ' This copy of the whole detail block is what keeps feuille in step with the edited
        ' document.
        feuille.XML_DETAIL_FEUILLE = BaliseDetail.InnerXml

    End Sub
    ''' <summary>
    ''' Same lookup as MajJouAction, but records the row's Supp flag as SUPP 1/0 and then copies the
    ''' detail block back into feuille.
    ''' </summary>
    Public Sub MajActionSupp(ByRef Action As DataRow, Optional ByVal ButtonTable As ButtonFeuille = Nothing)
        Dim BaliseDetail As XmlNode
        Dim BaliseRacine As XmlNode
        Dim nlist As XmlNodeList
        Dim BaliseAction As XmlNode


        BaliseRacine = DataXMLue.FirstChild
        BaliseDetail = BaliseRacine.Item("DETAIL_FEUILLE")
        With Action
            nlist = BaliseDetail.SelectNodes("descendant::ACTION[ID=" & .Item("ID") & "]")
            If nlist.Count > 0 Then
                BaliseAction = nlist.Item(0)
                If .Item("Supp") Then
                    EcritValeurXML(1, BaliseAction, {"SUPP"})
                Else
                    EcritValeurXML(0, BaliseAction, {"SUPP"})
                End If
            End If

        End With
        If Not IsNothing(BaliseDetail("DETAIL_FEUILLE")) Then
            With BaliseDetail("DETAIL_FEUILLE")
                feuille.XML_DETAIL_FEUILLE = .InnerXml
            End With
        End If
        feuille.XML_DETAIL_FEUILLE = BaliseDetail.InnerXml

    End Sub
    ''' <summary>
    ''' Appends a new ACTION under DETAIL_FEUILLE, creating that element when needed, and fills it
    ''' from the row. A DBNull Periode is set to 0 in the caller's row as well. When the action code
    ''' is listed in ActionJoueur, the affected person's node is updated through MajJoueurXML with
    ''' the given button. Errors are logged and swallowed.
    ''' </summary>
    Public Sub AddAction(ByRef Action As DataRow, Optional ByVal ButtonTable As ButtonFeuille = Nothing)
        Try


            Dim BaliseRacine As XmlNode
            Dim BaliseAction As XmlNode


            BaliseRacine = DataXMLue.FirstChild
            BaliseAction = NewNoeudXML("ACTION", BaliseRacine, {"DETAIL_FEUILLE"})

            With Action
                EcritValeurXML(.Item("ID"), BaliseAction, {"ID"})
                EcritValeurXML(.Item("TempsReel"), BaliseAction, {"TEMPS_REEL"})
                EcritValeurXML(.Item("TempsMatch"), BaliseAction, {"TEMPS_MATCH"})
                If IsDBNull(.Item("Periode")) Then
                    .Item("Periode") = 0
                End If
                EcritValeurXML(.Item("Periode"), BaliseAction, {"PERIODE"})
                EcritValeurXML(.Item("CodeAction"), BaliseAction, {"CODE_ACTION"})

                ' The row's Supp value must convert to Boolean; it is stored as 1/0.
                If .Item("Supp") Then
                    EcritValeurXML(1, BaliseAction, {"SUPP"})
                Else
                    EcritValeurXML(0, BaliseAction, {"SUPP"})
                End If

                If Not IsDBNull(.Item("TypeJoueur")) Then
                    EcritValeurXML(.Item("TypeJoueur"), BaliseAction, {"TYPE_JOUEUR"})
                Else
                    EcritValeurXML("", BaliseAction, {"TYPE_JOUEUR"})
                End If
                ' CInt makes the code comparable with the integer entries that Array.IndexOf
                ' searches in ActionJoueur.
                If Array.IndexOf(ActionJoueur, CInt(.Item("CodeAction"))) >= 0 Then
                    MajJoueurXML(BaliseRacine, ButtonTable)
                End If
            End With
            feuille.XML_DETAIL_FEUILLE = BaliseRacine.InnerXml
        Catch ex As Exception

            traiterreur(False, "erreur ajout action XML : -> " & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Counts the ACTION nodes under DETAIL_FEUILLE, with 0 when the block is missing or DataXMLue
    ''' cannot be read.
    ''' </summary>
    Public Function NbActions() As Integer
        Dim nlist As XmlNodeList
        Dim BaliseDetail As XmlNode
        Dim BaliseRacine As XmlNode

        Try
            BaliseRacine = DataXMLue.FirstChild
            BaliseDetail = BaliseRacine.Item("DETAIL_FEUILLE")
            If IsNothing(BaliseDetail) Then
                Return 0
            End If
            nlist = BaliseDetail.SelectNodes("descendant::ACTION")
            If IsNothing(nlist) Then
                Return 0
            Else

                Return nlist.Count
            End If
        Catch ex As Exception
            Return 0

        End Try

    End Function
    ''' <summary>
    ''' Returns URL_FDME without its fixed prefix, leaving folder, code, encrypted suffix and
    ''' ".pdf"; a value shorter than the prefix raises, is logged and gives "".
    ''' </summary>
    Public Function Lit_UrlFdmeCode() As String
        Dim BaliseRacine As XmlNode
        BaliseRacine = DataXMLue.FirstChild
        Try
            Return ValeurXML(BaliseRacine, {"RAPPEL", "URL_FDME"}).Substring(("http://sheets.example/").Length)

        Catch ex As Exception
            traiterreur(False, "Problème Lit UrlFdmeCode : -> " & ex.Message)
            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Same TB, PROL_2, PROL_1, FIN fallback as LitScoreFeuille, applied to the sheet already in
    ''' DataXMLue without reading a file.
    ''' </summary>
    Public Sub XML_LitScoreFeuille(ByRef CodeRenc As String, ByRef SR As Integer, ByRef SV As Integer)
        Dim BaliseRacine As XmlNode
        BaliseRacine = DataXMLue.FirstChild
        Dim SRstr, SVstr As String
        Try
            CodeRenc = ValeurXML(BaliseRacine, {"RAPPEL", "CODE_RENC"})

            SRstr = ValeurXML(BaliseRacine, {"SCORES", "TB", "SCORE_R"})
            SVstr = ValeurXML(BaliseRacine, {"SCORES", "TB", "SCORE_V"})
            If SRstr = "" Or SVstr = "" Then

                SRstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_2", "SCORE_R"})
                SVstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_2", "SCORE_V"})
            End If

            If SRstr = "" Or SVstr = "" Then

                SRstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_1", "SCORE_R"})
                SVstr = ValeurXML(BaliseRacine, {"SCORES", "PROL_1", "SCORE_V"})
            End If

            If SRstr = "" Or SVstr = "" Then

                SRstr = ValeurXML(BaliseRacine, {"SCORES", "FIN", "SCORE_R"})
                SVstr = ValeurXML(BaliseRacine, {"SCORES", "FIN", "SCORE_V"})

            End If


            If SRstr = "" Then
                SR = 0
            Else
                SR = SRstr
            End If
            If SVstr = "" Then
                SV = 0
            Else
                SV = SVstr
            End If
        Catch ex As Exception
            traiterreur(False, "Problème Lit Score Feuille XML :" & CodeRenc & " -> " & ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Returns the VERSION_PROGRAMME that CreeXML wrote, or "" when there is no document or no such
    ''' element.
    ''' </summary>
    Public Function LitVersion() As String
        If Not IsNothing(DataXMLue) Then
            Dim BaliseRacine As XmlNode
            BaliseRacine = DataXMLue.FirstChild
            Return ValeurXML(BaliseRacine, {"RAPPEL", "VERSION_PROGRAMME"})
        Else
            Return ""
        End If

    End Function

#End Region
End Class
