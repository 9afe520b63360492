' Holds plain records for file details, actions, TRC entries and referees, plus an action list
' built from an XML document. DataG creates one instance of each list type, and init hands each of
' several lists a reference back to that DataG. Lst_Actions reads the children of DETAIL_FEUILLE
' in document order. For each child it asks Action.LitActionXML to parse it, passing in the
' running score. The resulting score is fed into the next action, so every kept action carries the
' cumulative score. ListeTRC then derives durations from consecutive kept items.
Imports System.Xml

Namespace selrivan

Public Class DetFich
    Public Util As String
    Public Groupe As String
    Public Droit As String
    Public Nomfich As String
    Public Taille As Integer
    Public DateFich As Date
    Public UrlFtp As String
    Public Observation As String
    Public Etat As String
    Public Version As System.Version

    ''' <summary>
    ''' When a FileInfo is given, only date, size and name are filled from it; all other fields, and
    ''' all fields when called with no argument, keep their defaults.
    ''' </summary>
    Public Sub New(Optional ByVal fichinfo As IO.FileInfo = Nothing)
        If Not IsNothing(fichinfo) Then
            With fichinfo
                Me.DateFich = .LastWriteTime
                Me.Taille = CInt(.Length)
                Me.Nomfich = .Name
            End With
        End If
    End Sub


End Class

Public Class DataG

    ''' <summary>
    ''' All lists are created with the DataG itself, so they exist before init is called to wire
    ''' them together.
    ''' </summary>
    Public listestructures As New listestruct
    Public listechamp As New listeChamp
    Public listejournee As New listeJournees
    Public listedaterenc As New listeDateRenc
    Public listeRencontre As New listeConc
    Public listearbitre As New listearbitre
    Public listelicencie As New listelicencie
    Public listeequipe As New listeequipe
    Public listefeuille As New listefeuille
    Public listesalle As New listesalle

    ''' <summary>
    ''' Structures are initialised first. Then five lists receive the container reference. GenereID
    ''' runs last, after listelicencie already holds that reference.
    ''' </summary>
    Sub init(ByRef dataref As DataG)
        listestructures.init()
        listeRencontre.dataRef(dataref)
        listeequipe.dataRef(dataref)
        listelicencie.dataRef(dataref)
        listesalle.dataRef(dataref)
        listefeuille.dataRef(dataref)
        listelicencie.GenereID()
    End Sub
End Class

Public Class Action
    Public ID As Integer
    Public Temps_Reel As Date
    Public periode As Byte
    Public Temps_Match As Long
    Public Code_Action As Integer
    Public supp As Boolean
    Public TypeJoueur As String
    Public ScoreR As Integer
    Public ScoreV As Integer
    ''' <summary>
    ''' -1 in ID and Temps_Match marks a value not yet read; supp False and empty TypeJoueur make a
    ''' fresh action count as live.
    ''' </summary>
    Public Sub New()
        ID = -1
        Temps_Reel = Date.MinValue
        Temps_Match = -1
        Code_Action = 0
        supp = False
        TypeJoueur = ""
        ScoreR = 0
        ScoreV = 0
    End Sub
    ''' <summary>
    ''' Returns True on failure, False on success. SR and SV are the scores before this action. For
    ''' a live code 4 or 5 action, one side gains a point: SR=3, SV=2, code 5 with TypeJoueur "JR"
    ''' gives ScoreR=4 and ScoreV=2. Any exception, including a TypeJoueur too short for Substring,
    ''' is reported and yields True.
    ''' </summary>
    Function LitActionXML(ByRef BaliseAct As XmlNode, ByVal SR As Integer, ByVal SV As Integer) As Boolean
        Dim errlec As Boolean
        Dim valsupp As String = ""
        ' A new XMLFeuille is used here only for its value-reading helpers on the given node.
        Dim XMLFeuille As New XMLFeuille
        Try
            ID = XMLFeuille.ValeurXML_int(BaliseAct, "ID")
            Temps_Reel = XMLFeuille.ValeurXML_Date(BaliseAct, "TEMPS_REEL")
            Temps_Match = XMLFeuille.ValeurXML_int(BaliseAct, "TEMPS_MATCH")
            Code_Action = XMLFeuille.ValeurXML_int(BaliseAct, "CODE_ACTION")
            periode = CByte(XMLFeuille.ValeurXML_int(BaliseAct, "PERIODE"))
            TypeJoueur = XMLFeuille.ValeurXML(BaliseAct, "TYPE_JOUEUR")
            valsupp = XMLFeuille.ValeurXML(BaliseAct, "SUPP")
            ' With no SUPP value, a negative action code marks the action deleted; otherwise only
            ' "1", after trimming, means deleted.
            If valsupp = "" Then
                supp = (Code_Action < 0)
            Else
                supp = (valsupp.Trim = "1")
            End If

            ' Incoming scores are copied first, so deleted or non-scoring actions pass the score
            ' on unchanged.
            ScoreR = SR
            ScoreV = SV
            If Not supp Then
                ' cumul des scores d'action
                Select Case Code_Action
                    Case 4, 5
                        ' The side is taken from the second character of TypeJoueur,
                        ' case-insensitively; any other letter leaves both scores as passed in.
                        If TypeJoueur.Substring(1, 1).ToUpper = "R" Then ScoreR = SR + 1
                        If TypeJoueur.Substring(1, 1).ToUpper = "V" Then ScoreV = SV + 1
                End Select
            End If
            errlec = False
        Catch ex As Exception
            traiterreur(False, "Erreur lecture action feuille  :  " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
            errlec = True
        End Try
        Return errlec
    End Function

    ''' <summary>
    ''' Temps_Match is in seconds: 125 gives "02:05". Minutes are not capped, so 6000 gives
    ''' "100:00".
    ''' </summary>
    Function Afftemps() As String
        Try
            Return Format(Temps_Match \ 60, "00") & ":" & Format(Temps_Match Mod 60, "00")
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Function AffScore() As String
        Try
            Return Format(ScoreR, "00") & " - " & Format(ScoreV, "00")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the label for the code and sets TypJou by reference. Codes 7, 8 and 12 also
    ''' overwrite the TypeJoueur field with a fixed value. Codes 10 and 11 leave TypJou untouched.
    ''' An unknown code returns an empty string.
    ''' </summary>
    Public Function AffAction(ByRef TypJou As String) As String
        Dim LibAction As String = ""
        Try
            Select Case Code_Action
                Case 12
                    LibAction = "Temps de Régulation Comportemental" : TypeJoueur = "ER" : TypJou = "ER"
                Case 7
                    LibAction = "Temps Mort d'Equipe Recevant " : TypeJoueur = "ER" : TypJou = "ER"
                Case 8
                    LibAction = "Temps Mort d'Equipe Visiteur " : TypeJoueur = "EV" : TypJou = "EV"
                Case 2
                    LibAction = " 2MN " : TypJou = TypeJoueur
                Case 1
                    LibAction = "Avertissement " : TypJou = TypeJoueur
                Case 3
                    LibAction = "Disqualification Immédiate " : TypJou = TypeJoueur
                Case 13
                    LibAction = "Disqualification avec Rapport " : TypJou = TypeJoueur
                Case 4
                    LibAction = "But " : TypJou = TypeJoueur
                Case 5
                    LibAction = "But 7m " : TypJou = TypeJoueur
                Case 6
                    LibAction = "Tir " : TypJou = TypeJoueur
                Case 9
                    LibAction = "Arrêt " : TypJou = TypeJoueur
                Case 14
                    LibAction = "Entrée Gardien " : TypJou = TypeJoueur
                Case 20
                    LibAction = "Sortie Gardien " : TypJou = TypeJoueur
                Case 15
                    LibAction = "Entrée Joueur " : TypJou = TypeJoueur
                Case 16
                    LibAction = "Sortie Joueur " : TypJou = TypeJoueur
                Case 10
                    LibAction = " Marche Chrono "
                Case 11
                    LibAction = " Arrêt Chrono "
                Case 17
                    LibAction = " Protocole Commotion avec Reprise " : TypJou = TypeJoueur
                Case 18
                    LibAction = " Protocole Commotion sans Reprise " : TypJou = TypeJoueur
                Case 19
                    LibAction = " Protocole Commotion " : TypJou = TypeJoueur
            End Select
            Return LibAction
        Catch ex As Exception
            Return ""
        End Try

    End Function

End Class

''' <summary>
''' -1 in both fields means not set; Duree stays -1 when no following action exists to measure
''' against.
''' </summary>
Public Class TRC
    Public Temps_Match As Long
    Public Duree As Long
    Public Sub New()
        Temps_Match = -1
        Duree = -1
    End Sub
    ''' <summary>
    ''' With ind 2, Temps_Match 754 and Duree 60, the result is "TRC 2: 12:34 (durée 60 s)".
    ''' </summary>
    Function ToStr(ind As Integer) As String
        Dim Affligne As String = "TRC " & ind & ": "
        Affligne = Affligne & Afftemps() & " (durée " & Duree & " s)"
        Return Affligne
    End Function

    Function Afftemps() As String
        Try
            Return Format(Temps_Match \ 60, "00") & ":" & Format(Temps_Match Mod 60, "00")
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class

''' <summary>
''' items and listeid are parallel arrays: the ID at an index in listeid belongs to the action at
''' the same index in items. Both grow by one slot per added action.
''' </summary>
Public Class Lst_Actions
    Public items() As Action
    Public listeid() As Integer
    Public Sub New()
        ' Bounds of -1 give empty arrays, so Count is 0 and the first append lands at index 0.
        ReDim items(-1)
        ReDim listeid(-1)
    End Sub
    ''' <summary>
    ''' Linear search over listeid. With duplicate IDs, the first match wins; an absent ID returns
    ''' Nothing.
    ''' </summary>
    Public Function chercheID(ByVal ID As Integer) As Action
        Dim i As Object
        If IsArray(listeid) Then
            i = Array.IndexOf(listeid, ID)
            If i >= 0 Then
                Return items(i)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Appends to the existing items without clearing them. Reading stops at the first action that
    ''' fails to parse, keeping those already added. The running score is taken from every parsed
    ''' action, including filtered ones, so a kept action still shows the full score at its time.
    ''' </summary>
    Public Sub LitXML(ByRef XML_Actions As XMLFeuille, ByVal indper As Integer, ByRef feuilleImp As feuille)
        Dim lecaction As Action
        Dim LigneAct As System.Xml.XmlNode
        Dim baliseAct As System.Xml.XmlNode = Nothing
        Dim nbA As Integer
        Dim perAct As Integer
        Dim errlec As Boolean
        Dim SR As Integer = 0
        Dim SV As Integer = 0

        Try
            LigneAct = XML_Actions.DataXMLue.FirstChild
            If Not IsNothing(LigneAct.Item("DETAIL_FEUILLE")) Then
                Try
                    baliseAct = LigneAct.Item("DETAIL_FEUILLE").FirstChild

                    errlec = False
                Catch
                    errlec = True
                End Try
                While Not errlec And Not IsNothing(baliseAct)
                    lecaction = New Action

                    errlec = lecaction.LitActionXML(baliseAct, SR, SV)

                    If Not errlec Then
                        ' Period index from match time: with Duree_periode 30 (1800 s), time 1800
                        ' gives (1799)\1800 = 0 and time 1801 gives 1. Times of 0 or below count
                        ' as period 0. A Duree_periode of 0 raises a division error, caught by the
                        ' outer handler.
                        If lecaction.Temps_Match > 0 Then perAct = (lecaction.Temps_Match - 1) \ (feuilleImp.conclusion.champ.Param.Duree_periode * 60) Else perAct = 0
                        SR = lecaction.ScoreR
                        SV = lecaction.ScoreV
                        ' indper -1 keeps every period. Deleted actions, negative codes and codes
                        ' 10, 11, 15 and 16 are never stored.
                        If Not lecaction.supp And (indper = -1 Or indper = perAct) And lecaction.Code_Action >= 0 _
                            And lecaction.Code_Action <> 10 And lecaction.Code_Action <> 11 _
                            And lecaction.Code_Action <> 15 And lecaction.Code_Action <> 16 Then
                            nbA = items.Count
                            ReDim Preserve items(nbA)
                            ReDim Preserve listeid(nbA)
                            listeid(nbA) = lecaction.ID
                            items(nbA) = lecaction
                        Else
                            lecaction = Nothing
                        End If
                    Else
                        lecaction = lecaction
                    End If
                    baliseAct = baliseAct.NextSibling
                End While
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur LstActions.LitXML    " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try


    End Sub
    ''' <summary>
    ''' Same walk as LitXML, but with no period filter and no excluded codes: only deleted or
    ''' negative-code actions are dropped.
    ''' </summary>
    Public Sub ListeActions(ByRef XML_Actions As XMLFeuille)
        Dim lecaction As Action
        Dim LigneAct As System.Xml.XmlNode
        Dim baliseAct As System.Xml.XmlNode = Nothing
        Dim nbA As Integer
        Dim errlec As Boolean
        Dim SR As Integer = 0
        Dim SV As Integer = 0
        Dim TRC(-1) As TRC

        Try
            LigneAct = XML_Actions.DataXMLue.FirstChild
            If Not IsNothing(LigneAct.Item("DETAIL_FEUILLE")) Then
                Try
                    baliseAct = LigneAct.Item("DETAIL_FEUILLE").FirstChild

                    errlec = False
                Catch
                    errlec = True
                End Try
                While Not errlec And Not IsNothing(baliseAct)
                    lecaction = New Action

                    errlec = lecaction.LitActionXML(baliseAct, SR, SV)

                    If Not errlec Then
                        SR = lecaction.ScoreR
                        SV = lecaction.ScoreV
                        If Not lecaction.supp And lecaction.Code_Action >= 0 Then

                            nbA = items.Count
                            ReDim Preserve items(nbA)
                            ReDim Preserve listeid(nbA)
                            listeid(nbA) = lecaction.ID
                            items(nbA) = lecaction
                        Else
                            lecaction = Nothing
                        End If
                    Else
                        lecaction = lecaction
                    End If
                    baliseAct = baliseAct.NextSibling
                End While
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur LstActions.ListeActions    " & ex.StackTrace & vbCrLf & " -> " & ex.Message, True)
        End Try


    End Sub

    ''' <summary>
    ''' For each code 12 item, Duree is the seconds between its Temps_Reel and that of the next
    ''' stored item (not the next XML node). For example, 14:00:00 and 14:01:00 give 60.
    ''' </summary>
    Public Function ListeTRC() As TRC()
        Dim AffTRC(-1) As TRC
        Try

            For index = 0 To items.Count - 1

                If items(index).Code_Action = 12 Then
                    ReDim Preserve AffTRC(AffTRC.Count)
                    AffTRC(AffTRC.Count - 1) = New TRC
                    AffTRC(AffTRC.Count - 1).Temps_Match = items(index).Temps_Match
                    ' A code 12 item in the last position has no successor, so its Duree remains
                    ' -1.
                    If index <> (items.Count - 1) Then AffTRC(AffTRC.Count - 1).Duree = DateDiff(DateInterval.Second, items(index).Temps_Reel, items(index + 1).Temps_Reel)
                End If
            Next
            Return AffTRC
        Catch ex As Exception
            traiterreur(False, "erreur Lst_Action.ListeTRC " & vbCrLf & ex.Message, True)
            Return AffTRC
        End Try
    End Function


End Class

''' <summary>
''' -1 marks unset fields. Each Aff_ function indexes its label array and returns an empty string
''' for -1 or any index past the array's end.
''' </summary>
Public Class arb
    Public lic As lic = Nothing
    Public ARB_ID As Integer = -1
    Public NivJeu As Integer = -1
    Public statut As Integer = -1
    Public grade As Integer = -1
    Public groupe As Integer = -1
    Public appellation As Integer = -1
    Public Function Aff_grade() As String
        If grade >= 0 AndAlso grade < Libelle_Arb_Grade.Count Then Return Libelle_Arb_Grade(grade) Else Return ""
    End Function
    Public Function Aff_groupe() As String
        If groupe >= 0 AndAlso groupe < Libelle_Arb_Groupe.Count Then Return Libelle_Arb_Groupe(groupe) Else Return ""
    End Function
    Public Function Aff_statut() As String
        If statut >= 0 AndAlso statut < Libelle_Arb_Statut.Count Then Return Libelle_Arb_Statut(statut) Else Return ""
    End Function
End Class

''' <summary>
''' Defaults are 0, False and Date.MinValue; nothing here ties the flags to their dates.
''' </summary>
Public Class DetailBrulage
    Public Niveau As Integer = 0
    Public NbMatchs As Integer = 0
    Public BrulageManu As Boolean = False
    Public DateManu As Date = Date.MinValue
    Public BrulageAuto As Boolean = False
    Public DateAuto As Date = Date.MinValue
End Class
End Namespace
