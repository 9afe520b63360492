' Copies a selrivan match sheet and its actions into plain serialisable classes, turns them into
' JSON with Newtonsoft and posts them asynchronously to a web service. Class_ViewLive builds a
' MatchDist snapshot in its constructor and sends it at once. AddAction then posts one ActionDist
' per DataRow, stamped with the sheet's match code. Each upload uses its own WebClient, which the
' completion handler disposes. On success the handler replaces the shared refresh timer, which
' only counts ticks. Every copy constructor logs a failure through traiterreur instead of
' throwing, leaving later fields at their defaults.
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports System.Timers

''' <summary>
''' Adds no members to EventArgs.
''' </summary>
Public Class ButtonArgs
    Inherits EventArgs
End Class

''' <summary>
''' Serialisable copy of a selrivan.jou. Newtonsoft writes public fields under their names, so
''' renaming a field changes the JSON key the web service receives.
''' </summary>
Public Class joudist
    ''' <summary>
    ''' Built through licdist, so a player without a licence still gets a non-null object with zero
    ''' IDs and empty strings.
    ''' </summary>
    Public lic As licdist
    Public pos As Integer
    Public typeJou As String = " "
    Public numero As Integer
    Public capitaine As Boolean = False
    Public arrets As Integer = 0
    Public buts As Integer = 0
    Public tirs As Integer = 0
    Public _7m As Integer = 0
    Public avert As Boolean = False
    Public nb_2mn As Integer = 0
    Public disqal As Boolean = False
    Public rapport As Boolean = False
    Public responsable As Boolean
    ''' <summary>
    ''' Copies field by field. If joueur is Nothing, the first access throws, is logged, and every
    ''' field keeps its default.
    ''' </summary>
    Public Sub New(ByRef joueur As selrivan.jou)
        Try

            With joueur
                lic = New licdist(.lic)
                pos = .pos
                typeJou = .typeJou
                numero = .numero
                capitaine = .capitaine
                arrets = .arrets
                buts = .buts
                tirs = .tirs
                _7m = ._7m
                avert = .avert
                nb_2mn = .nb_2mn
                disqal = .disqal
                rapport = .rapport
                responsable = .responsable
            End With
        Catch ex As Exception : traiterreur(False, "joudist.new() ->" & ex.StackTrace & vbCrLf & " # " & ex.Message, True) : End Try
    End Sub

End Class
Public Class licdist
    Public LIC_ID As Integer = 0
    Public IND_ID As Integer = 0
    Public nom As String = ""
    Public nom_epouse As String = ""
    Public prenom As String = ""
    Public NumLicence As String = ""
    Public Sub New(ByRef licencie As selrivan.lic)
        Try
            ' An empty slot gives a blank object instead of throwing, which lets MatchDist wrap
            ' every official role unconditionally.
            If IsNothing(licencie) Then Exit Sub
            With licencie
                LIC_ID = .LIC_ID
                IND_ID = .IND_ID
                nom = .nom
                nom_epouse = .nom_epouse
                prenom = .prenom
                NumLicence = .NumLicence
            End With
        Catch ex As Exception : traiterreur(False, "licdist.new() ->" & ex.StackTrace & vbCrLf & " # " & ex.Message, True) : End Try
    End Sub
End Class
Public Class ActionDist
    Public CodeMatch As String = "" ' code de la rencontre
    Public ID As Integer = 0
    Public Temps_Reel As Date = Nothing 'Toujours présent pour les actions : = Null?
    ''' <summary>
    ''' -1 marks a value not yet read from a row.
    ''' </summary>
    Public Temps_Match As Long = -1 ' Pour calcul des actions.
    'P!! Possibilité de plusieurs actions au même temps match
    Public Code_Action As Integer = 0
    Public TypeJoueur As String = ""
    Public ScoreR As Integer = 0
    Public ScoreV As Integer = 0
    Public Des_Act_R As String = ""
    Public Des_Act_V As String = ""
    Public Supp As Boolean = False
    ''' <summary>
    ''' The row needs the columns TempsReel, TempsMatch, CodeAction, ScoreR, ScoreV, Des_Act_R,
    ''' Des_Act_V, Supp and Tri. TypeJoueur and the description of the team not concerned may be
    ''' DBNull. Any other missing or null value throws, is logged, and leaves the later fields at
    ''' their defaults.
    ''' </summary>
    Public Sub New(ByRef action As DataRow)
        Try
            With action
                ' Steps run in this order, so a failure at one column leaves every later field at
                ' its default. For example, a null ScoreV leaves both descriptions, Supp and ID
                ' unset.
                Temps_Reel = CDate(.Item("TempsReel"))
                Temps_Match = CLng(.Item("TempsMatch"))
                If Not IsDBNull(.Item("TypeJoueur")) Then TypeJoueur = CStr(.Item("TypeJoueur"))
                Code_Action = CInt(.Item("CodeAction"))
                ScoreR = CInt(.Item("ScoreR"))
                ScoreV = CInt(.Item("ScoreV"))
                If Not IsDBNull(.Item("Des_Act_R")) Then Des_Act_R = CStr(.Item("Des_Act_R"))
                If Not IsDBNull(.Item("Des_Act_V")) Then Des_Act_V = CStr(.Item("Des_Act_V"))
                Supp = CBool(.Item("Supp"))
                ' The ID is taken from the last six characters of Tri, so "0001230000042" gives
                ' "000042" and then 42. A Tri shorter than six characters is used whole, and a
                ' non-numeric tail is logged and leaves ID at 0.
                ID = CInt(Right(CStr(.Item("Tri")), 6))
            End With
        Catch ex As Exception : traiterreur(False, "ActionDist.new() ->" & ex.StackTrace & vbCrLf & " # " & ex.Message, True) : End Try
    End Sub
End Class
Public Class MatchDist
    Public FEM_ID As Integer = 0
    Public arbitre1 As licdist = Nothing
    Public arbitre2 As licdist = Nothing
    Public delegue As licdist = Nothing
    Public police As licdist = Nothing
    Public secretaire As licdist = Nothing
    Public chronometreur As licdist = Nothing
    Public suiveur As licdist = Nothing
    Public tuteur As licdist = Nothing
    Public accompagnateur As licdist = Nothing
    Public accompagnateur_ea As licdist = Nothing
    Public delegue_off As licdist = Nothing
    Public speaker As licdist = Nothing
    Public joueurs_vis As joudist()
    Public joueurs_rec As joudist()
    Public officiels_vis As joudist()
    Public officiels_rec As joudist()
    Public dateRenc As Date = Nothing
    Public HeureRenc As Date = Nothing
    Public SAL_ID As Integer
    Public salle_nom As String = ""
    Public salle_cp As Integer = 0
    Public salle_adresse As String = ""
    Public salle_ville As String = ""
    Public COM_ID As Integer
    Public PHA_ID As Integer
    Public GRP_ID As Integer
    Public COM_NOM As String
    Public STR_ORG As String
    Public DES_ORG As String
    Public PHA_NOM As String
    ''' <summary>
    ''' 4 officials and 12 players are only defaults until the championship values are copied in.
    ''' </summary>
    Public NB_off As Integer = 4
    Public NB_jou As Integer = 12
    Public GRP_NOM As String
    Public ChampCodeSelrivan As String
    Public Journee As Integer
    Public desEqHeb As String
    Public strEqHeb As String
    Public desEqRec As String
    Public strEqRec As String
    Public desEqVis As String
    Public strEqVis As String
    Public coderenc As String
    ''' <summary>
    ''' Returns one joudist per list entry, in list order. An empty list gives ReDim retour(-1),
    ''' which is a zero-length array. A Nothing list keeps the empty array from the declaration. A
    ''' failure midway returns the array with the later slots left Nothing.
    ''' </summary>
    Private Function LitJoueursDist(ByRef LstJou As selrivan.listejoueurs) As joudist()
        Dim retour() As joudist = New joudist() {}
        Try
            ReDim retour(LstJou.listeJou.Count - 1)
            For i = 0 To LstJou.listeJou.Count - 1
                retour(i) = New joudist(LstJou.listeJou(i))
            Next

        Catch ex As Exception : traiterreur(False, "LitJoueursDist ->" & ex.StackTrace & vbCrLf & " # " & ex.Message, True) : End Try
        Return retour
    End Function
    ''' <summary>
    ''' Reads officials, team lists, date, hall, then championship and teams. A Nothing Salle or
    ''' conclusion therefore stops the copy there, and every field after it keeps its default.
    ''' </summary>
    Public Sub New(ByRef Fdme As selrivan.feuille)
        Try
            With Fdme
                FEM_ID = .FEM_ID
                arbitre1 = New licdist(.arbitre1)
                arbitre2 = New licdist(.arbitre2)
                delegue = New licdist(.delegue)
                police = New licdist(.police)
                secretaire = New licdist(.secretaire)
                chronometreur = New licdist(.chronometreur)
                suiveur = New licdist(.suiveur)
                tuteur = New licdist(.tuteur)
                accompagnateur = New licdist(.accompagnateur)
                accompagnateur_ea = New licdist(.accompagnateur_ea)
                delegue_off = New licdist(.delegue_off)
                speaker = New licdist(.speaker)

                'JOUEURS
                joueurs_vis = LitJoueursDist(.joueurs_vis)
                joueurs_rec = LitJoueursDist(.joueurs_rec)
                officiels_vis = LitJoueursDist(.officiels_vis)
                officiels_rec = LitJoueursDist(.officiels_rec)
                dateRenc = .dateRenc
                HeureRenc = .HeureRenc
                'salle
                SAL_ID = .Salle.SAL_ID
                salle_nom = .Salle.nom
                salle_cp = .Salle.cp
                salle_adresse = .Salle.adresse
                salle_ville = .Salle.ville
                COM_ID = .conclusion.champ.COM_ID
                PHA_ID = .conclusion.champ.PHA_ID
                GRP_ID = .conclusion.champ.GRP_ID
                COM_NOM = .conclusion.champ.COM_NOM
                ' STR_ORG keeps the organising structure's number, and DES_ORG keeps its name.
                STR_ORG = .conclusion.champ.STR_ORG.STR_NUM
                DES_ORG = .conclusion.champ.STR_ORG.STR_NOM
                PHA_NOM = .conclusion.champ.PHA_NOM
                NB_off = .conclusion.champ.NB_off
                NB_jou = .conclusion.champ.NB_jou
                GRP_NOM = .conclusion.champ.GRP_NOM
                ChampCodeSelrivan = .conclusion.champ.CodeSelrivan
                Journee = .conclusion.Journee.NUM_JOUR
                desEqHeb = .conclusion.EqHeb.nom
                strEqHeb = .conclusion.EqHeb.struct.STR_NUM
                desEqRec = .conclusion.EqRec.nom
                strEqRec = .conclusion.EqRec.struct.STR_NUM
                desEqVis = .conclusion.EqVis.nom
                strEqVis = .conclusion.EqVis.struct.STR_NUM
                coderenc = .conclusion.coderenc
            End With
        Catch ex As Exception : traiterreur(False, "MatchDist.new() ->" & ex.StackTrace & vbCrLf & " # " & ex.Message, True) : End Try
    End Sub

End Class

Public Class Class_ViewLive
    Implements IDisposable

    ''' <summary>
    ''' Built once in the constructor and never rebuilt, so calling EnvoieFDMEWEB again resends the
    ''' same snapshot.
    ''' </summary>
    Private _match As MatchDist
    ''' <summary>
    ''' Kept so that each action reads the sheet's current coderenc, not the one captured in _match.
    ''' </summary>
    Private _feuilleT As selrivan.feuille
    ''' <summary>
    ''' Goes up by one on each tick of whichever timer is current and is never reset here.
    ''' </summary>
    Private duree As Long = 0
    Private TimerRefresh As System.Timers.Timer = Nothing
    ''' <summary>
    ''' Set to True only when the match upload answers exactly "OK", and set to False when it fails.
    ''' Action uploads leave it unchanged.
    ''' </summary>
    Private FdmeConnect As Boolean = False
    Private strlue As String = ""
    ''' <summary>
    ''' Construction starts network traffic immediately; the outcome reaches the object only through
    ''' Completed.
    ''' </summary>
    Public Sub New(ByRef feuilleT As selrivan.feuille)
        _feuilleT = feuilleT
        _match = New MatchDist(feuilleT)
        EnvoieFDMEWEB()
    End Sub
    ''' <summary>
    ''' Raised by System.Timers.Timer on a thread-pool thread, once a second after a successful
    ''' action upload.
    ''' </summary>
    Private Sub BcleTempsAct()
        duree += 1
    End Sub
    ''' <summary>
    ''' Ticks every two seconds after a successful match upload.
    ''' </summary>
    Private Sub BcleTemps()
        duree += 1
    End Sub

    ''' <summary>
    ''' Each call creates a new WebClient with its own handler, so overlapping calls do not share a
    ''' client.
    ''' </summary>
    Public Sub EnvoieFDMEWEB()
        Dim wc As New WebClient
        Dim encodageUtf8 As New System.Text.UTF8Encoding
        AddHandler wc.UploadStringCompleted, AddressOf Completed
        Dim strEnv As String
        Dim byteData As Byte()

        strEnv = JsonConvert.SerializeObject(_match, Formatting.None)
        ' For ASCII-only JSON this UTF-8 encode and Encoding.Default decode leaves the text
        ' unchanged. For other characters the result depends on Encoding.Default, and WebClient
        ' then encodes the string again with its own Encoding property.
        byteData = encodageUtf8.GetBytes(strEnv)
        strEnv = Encoding.Default.GetString(byteData)
        wc.Headers.Add(HttpRequestHeader.ContentType, "application/json")
        ' Returns at once. Success or failure arrives later in Completed, on another thread.
        wc.UploadStringAsync(New Uri("http://viewlive.example/impdat.php"), strEnv)
    End Sub
    ''' <summary>
    ''' The DataRow must satisfy ActionDist's column rules. A bad row is still sent, carrying
    ''' whatever fields were read before the failure.
    ''' </summary>
    Public Sub AddAction(ByRef actionR As DataRow)
        Dim strEnv As String = ""
        Dim encodageUtf8 As New System.Text.UTF8Encoding
        Dim actiontoS As ActionDist = New ActionDist(actionR)
        ' Set after construction because the row carries no match code.
        actiontoS.CodeMatch = _feuilleT.conclusion.coderenc

        Dim wc As New WebClient
        AddHandler wc.UploadStringCompleted, AddressOf CompletedAction

        strEnv = JsonConvert.SerializeObject(actiontoS, Formatting.None)
        Dim byteData As Byte() = encodageUtf8.GetBytes(strEnv)
        strEnv = Encoding.Default.GetString(byteData)
        wc.Headers.Add(HttpRequestHeader.ContentType, "application/json")
        wc.UploadStringAsync(New Uri("http://viewlive.example/impdat2.php"), strEnv)

    End Sub

    ''' <summary>
    ''' An action moved to another player is sent again under its ID, with its new player and
    ''' descriptions.
    ''' </summary>
    Public Sub MajJouAction(ByRef actionR As DataRow)
        ' Same path as a new action. The service receives the same ID from Tri, with the row's
        ' current player and descriptions.
        AddAction(actionR)
    End Sub
    ''' <summary>
    ''' A cancelled action is sent again under its ID, flagged Supp.
    ''' </summary>
    Public Sub MajActionSupp(ByRef actionR As DataRow)
        ' The row's Supp column must already be set, because the upload only copies it.
        AddAction(actionR)
    End Sub
    Private Sub CompletedAction(ByVal sender As Object, e As System.Net.UploadStringCompletedEventArgs)
        ' A failed upload only frees its client; the timer is left as it was.
        If Not IsNothing(e.Error) Then
            sender.dispose()
            Exit Sub
        End If
        sender.dispose()
        ' Disposing the previous timer first keeps a single timer running and restarts its
        ' interval.
        If TimerRefresh IsNot Nothing Then TimerRefresh.Dispose()
        TimerRefresh = New System.Timers.Timer(1000)
        AddHandler TimerRefresh.Elapsed, AddressOf BcleTempsAct
        TimerRefresh.Start()
    End Sub
    Private Sub Completed(ByVal sender As Object, e As System.Net.UploadStringCompletedEventArgs)
        If Not IsNothing(e.Error) Then
            FdmeConnect = False
            sender.dispose()
            Exit Sub
        End If
        ' Any other body, such as an error text from the service, leaves FdmeConnect at its
        ' previous value.
        If e.Result = "OK" Then
            FdmeConnect = True
        End If
        sender.dispose()
        ' Replaces the timer, whether it was a one-second action timer or a two-second match
        ' timer.
        If TimerRefresh IsNot Nothing Then TimerRefresh.Dispose()
        TimerRefresh = New System.Timers.Timer(2000)
        AddHandler TimerRefresh.Elapsed, AddressOf BcleTemps
        TimerRefresh.Start()
    End Sub
    ''' <summary>
    ''' Only the timer is released here; each WebClient is disposed by its own completion handler.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If TimerRefresh IsNot Nothing Then TimerRefresh.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Dispose(True) releases the timer. SuppressFinalize skips finalization of this object.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
