' Holds small data records and their text renderings: jsp keeps a numbered day with a start and
' end date plus three weekday flags, and formats them as a label. jou_conv pairs a conv with a
' lic. Commotion stores a moment in seconds and two flags, rendered either as a pipe-separated
' save string or as minutes and seconds text.
Imports OleDb
Imports Newtonsoft.Json


Namespace selrivan
Public Class jsp
    '----------------------------------------------------
    '   Jour de Présence aux compétitions
    '----------------------------------------------------
    Public JSP_ID As Integer = 0
    Public NUM_JOUR As Integer = 0
    Public Date_Deb As Date = Nothing
    Public Date_Fin As Date = Nothing
    Public Vendredi As Boolean = True
    Public Samedi As Boolean = True
    Public Dimanche As Boolean = True
    '-----------------------------------------------
    '   Retourne une chaine décrivant le JSP courant
    '-----------------------------------------------
    Public Function ChaineDes() As String
        ' Gives "J" plus the day number, then both dates as two-digit day, month and year, joined
        ' by " du " and " au ".
        ChaineDes = "J" & NUM_JOUR & " du " & Format(Date_Deb, "dd/MM/yy") & " au " & Format(Date_Fin, "dd/MM/yy")
    End Function
End Class
Public Class jou_conv
    Public conv As conv
    Public lic As lic
End Class

'--------------------------------------------------
'   Structure pour stocker d'un protocole Commotion
'--------------------------------------------------
Public Structure Commotion
    ''' <summary>
    ''' Counted in seconds, since the display methods split it with \ 60 and Mod 60.
    ''' </summary>
    Dim Moment As Integer
    Dim Poursuite As Boolean
    Dim Attente As Boolean
    '----------------------------------------------------
    '   Retourne une chaine descriptive du protocole Commotion
    '----------------------------------------------------
    Public Function StrDes() As String
        Dim DD As String = "" ' chaine contenant le format fixe de sauvegarde 
        If Attente Then DD = "1|" Else DD = "0|"
        ' Field order is Attente, Poursuite, Moment, so Attente True, Poursuite False and Moment
        ' 125 give "1|0|125".
        If Poursuite Then StrDes = DD & "1|" & Moment Else StrDes = DD & "0|" & Moment
    End Function
    '----------------------------------------------------
    '   Affichage Valeurs du structure Commotion
    '----------------------------------------------------
    Public Function Aff_Commotion() As String
        Dim Chaine As String = ""
        ' Integer division: Moment 125 gives "02 Mn:05 Sec". Attente does not appear in this text.
        Chaine = Chaine & "Protocole Commotion à " & Format(Moment \ 60, "00") & " Mn:" & Format(Moment Mod 60, "00") & " Sec"
        If Poursuite Then Chaine = Chaine & ", Joueur(se) autorisé(e) à poursuivre le jeu" Else Chaine = Chaine & ", Joueur(se) non autorisé(e) à reprendre le jeu"
        Aff_Commotion = Chaine
    End Function
    '----------------------------------------------------
    '   Affichage du moment du protocole Commotion
    '----------------------------------------------------
    Public Function Aff_temps_Commotion() As String
        Dim Chaine As String = ""
        Chaine = Chaine & Format(Moment \ 60, "00") & " Mn:" & Format(Moment Mod 60, "00") & " Sec"
        Aff_temps_Commotion = Chaine
    End Function
End Structure
End Namespace
