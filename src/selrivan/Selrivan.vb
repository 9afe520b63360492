' Defines the player record kept on a match sheet: three blocks of per-period counters, sanctions,
' play time in seconds and a link to a licence whose Commotions array logs concussion events by
' match time. AddMedical and DelMedical edit that log in place. ImporteStats copies counters from
' another record and settles pending concussions by asking the operator. Three comparers sort
' player lists by name, number or licence number, placing records without a licence last. Two
' data-only classes hold sheet indemnities and team groupings.
Namespace selrivan
Public Class jou
    ''' <summary>
    ''' Nothing after construction. AddMedical, DelMedical and ImporteStats all dereference it. Only
    ''' the first two catch the resulting exception and pass it to traiterreur.
    ''' </summary>
    Public lic As lic
    Public pos As Integer
    Public typeJou As String = " "
    Public numero As Integer
    Public capitaine As Boolean = False
    Public arrets As Integer = 0
    Public buts As Integer = 0
    Public dbl As Integer = 0
    Public tirs As Integer = 0
    Public _7m As Integer = 0
    Public arrets2 As Integer = 0
    Public buts2 As Integer = 0
    Public dbl2 As Integer = 0
    Public tirs2 As Integer = 0
    Public _7m2 As Integer = 0
    Public arrets3 As Integer = 0
    Public buts3 As Integer = 0
    Public dbl3 As Integer = 0
    Public tirs3 As Integer = 0
    Public _7m3 As Integer = 0
    Public avert As Boolean = False
    Public nb_2mn As Integer = 0
    Public disqal As Boolean = False
    Public rapport As Boolean = False
    Public responsable As Boolean
    Public gardien As Boolean
    ''' <summary>
    ''' Counted in seconds, as AffTpsJeu shows by dividing by 60.
    ''' </summary>
    Public TpsJeu As Integer = 0
    Public EnJeu As Boolean = False
    Sub New()
        Me.lic = Nothing
    End Sub
    Function AffTpsJeu() As String
        ' Example: 125 gives 2 minutes and 5 seconds, shown as "02:05". From 6000 seconds on, the
        ' minutes take three digits.
        Dim Minutes As Integer = TpsJeu \ 60
        Dim Secondes As Integer = TpsJeu Mod 60
        AffTpsJeu = Format(Minutes, "00") & ":" & Format(Secondes, "00")
    End Function
    ''' <summary>
    ''' Entries are keyed by match time. Every existing entry with the same Moment gets its flags
    ''' overwritten. Only when none matches is a new entry appended.
    ''' </summary>
    Sub AddMedical(TpsMatch As Integer, _Poursuite As Boolean, _Attente As Boolean)
        Try
            Dim _Deja_Enregistre As Boolean = False
            For _Index As Integer = 0 To Me.lic.Commotions.Count - 1
                If Me.lic.Commotions(_Index).Moment = TpsMatch Then
                    _Deja_Enregistre = True
                    Me.lic.Commotions(_Index).Poursuite = _Poursuite
                    Me.lic.Commotions(_Index).Attente = _Attente
                End If
            Next
            If Not _Deja_Enregistre Then
                ' The new upper bound equals the old count, so the array grows by exactly one
                ' slot, which the next three lines fill.
                ReDim Preserve Me.lic.Commotions(Me.lic.Commotions.Count)
                Me.lic.Commotions(Me.lic.Commotions.Count - 1).Moment = TpsMatch
                Me.lic.Commotions(Me.lic.Commotions.Count - 1).Poursuite = _Poursuite
                Me.lic.Commotions(Me.lic.Commotions.Count - 1).Attente = _Attente
            End If
        Catch ex As Exception
            traiterreur(False, "Problème jou.AddMedical :" + ex.StackTrace + vbNewLine + " # " + ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Removes an entry by match time by shifting later entries down one slot and trimming the
    ''' tail. Example: Moments [10,20,30] with 20 deleted become [10,30,30], then [10,30]. If
    ''' nothing matches, the array is left unchanged.
    ''' </summary>
    Sub DelMedical(TpsMatch As Integer)
        Try
            Dim _Del As Boolean = False
            Dim _Count As Integer
            For _Count = 0 To Me.lic.Commotions.Count - 1
                If Me.lic.Commotions(_Count).Moment = TpsMatch Then
                    _Del = True
                End If
                If _Del And _Count < Me.lic.Commotions.Count - 1 Then
                    Me.lic.Commotions(_Count) = Me.lic.Commotions(_Count + 1)
                End If
            Next
            If _Del Then
                ' Deleting the sole entry gives an upper bound of -1, which leaves an empty array.
                ReDim Preserve Me.lic.Commotions(Me.lic.Commotions.Count - 2)
            End If
        Catch ex As Exception
            traiterreur(False, "Problème jou.DelMedical :" + ex.StackTrace + vbNewLine + " # " + ex.Message, True)
        End Try
    End Sub

    Sub ImporteStats(ByRef Joueur As jou)
        Dim Joueurcopie = Joueur
        ' Only these fields are copied: numero, capitaine, dbl and the other 2 and 3 counters
        ' keep this record's values. buts2 and buts3 hold a beach console's goals in sets 2 and 3.
        Me.arrets = Joueurcopie.arrets
        Me.avert = Joueurcopie.avert
        Me.buts = Joueurcopie.buts
        Me.buts2 = Joueurcopie.buts2
        Me.buts3 = Joueurcopie.buts3
        Me.tirs = Joueurcopie.tirs
        Me._7m = Joueurcopie._7m
        Me.nb_2mn = Joueurcopie.nb_2mn
        Me.disqal = Joueurcopie.disqal
        Me.rapport = Joueurcopie.rapport
        Me.TpsJeu = Joueurcopie.TpsJeu
        Me.EnJeu = Joueurcopie.EnJeu
        Me.pos = Joueurcopie.pos
        ' For each entry still awaiting a decision, a yes/no dialog sets Poursuite to the answer.
        ' Both answers clear Attente, so the question is not asked again.
        For _index = 0 To Joueurcopie.lic.Commotions.Count - 1
            Dim Commotion = Joueurcopie.lic.Commotions(_index)
            If Commotion.Attente Then
                If MsgBox("Le joueur  " & Joueur.typeJou & " " & Joueur.lic.AffNom_Club & " a-t'il été autorisé par son Officiel Responsable à reprendre le jeu suite à protocole commotion à " & Commotion.Aff_temps_Commotion & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Joueurcopie.lic.Commotions(_index).Poursuite = True
                    Joueurcopie.lic.Commotions(_index).Attente = False
                Else
                    Joueurcopie.lic.Commotions(_index).Poursuite = False
                    Joueurcopie.lic.Commotions(_index).Attente = False
                End If
            End If
        Next
        ' After this assignment both licences refer to the same array object, so later edits
        ' through either record affect both.
        Me.lic.Commotions = Joueurcopie.lic.Commotions
        ' Clears only the local variable. The caller's reference stays intact.
        Joueurcopie = Nothing
    End Sub

End Class

''' <summary>
''' Sorts by surname followed by first name, ignoring case. The default (False) gives descending
''' order and True gives ascending. Players without a licence sort after all others in either
''' direction.
''' </summary>
Friend Class CompareNoms
    Implements IComparer(Of jou)
    Private _OrdreTri As Boolean
    Sub New(Optional ByVal ordreTri As Boolean = False)
        _OrdreTri = ordreTri
    End Sub

    Public Function Compare(ByVal j1 As jou, ByVal j2 As jou) As Integer Implements IComparer(Of jou).Compare
        If (IsNothing(j1.lic)) And (IsNothing(j2.lic)) Then
            Return 0
        ElseIf IsNothing(j1.lic) Then
            Return 1
        ElseIf IsNothing(j2.lic) Then
            Return -1
        ElseIf _OrdreTri Then
            Return String.Compare(j1.lic.nom & j1.lic.prenom, j2.lic.nom & j2.lic.prenom, True)
        Else
            Return String.Compare(j2.lic.nom & j2.lic.prenom, j1.lic.nom & j1.lic.prenom, True)
        End If
    End Function
End Class

Friend Class CompareNums
    Implements IComparer(Of jou)
    Private _OrdreTri As Boolean
    Sub New(Optional ByVal ordreTri As Boolean = False)
        _OrdreTri = ordreTri
    End Sub

    Public Function Compare(ByVal j1 As jou, ByVal j2 As jou) As Integer Implements IComparer(Of jou).Compare
        ' A missing player compares equal to anything, so such entries keep no defined place.
        If (IsNothing(j1)) Or (IsNothing(j2)) Then
            Return 0
        ElseIf (IsNothing(j1.lic)) And (IsNothing(j2.lic)) Then
            Return 0
        ElseIf IsNothing(j1.lic) Then
            Return 1
        ElseIf IsNothing(j2.lic) Then
            Return -1
        Else
            Dim _Num1 As Integer
            If Not IsNumeric(j1.numero) Then _Num1 = 0 Else _Num1 = j1.numero
            Dim _Num2 As Integer
            If Not IsNumeric(j2.numero) Then _Num2 = 0 Else _Num2 = j2.numero
            Dim _Res As Integer
            If _Num1 > _Num2 Then
                _Res = +1
            ElseIf _Num1 < _Num2 Then
                _Res = -1
            Else
                _Res = 0
            End If
            ' Descending unless ordreTri is True. Example: numbers 7 and 12 give -1, which is
            ' negated to +1, so 12 sorts before 7.
            If Not _OrdreTri Then
                _Res = -1 * _Res
            End If
            Return _Res
        End If
    End Function
End Class

''' <summary>
''' Same null handling and direction rule as CompareNoms, keyed on NumLicence compared as text. For
''' that reason "10" sorts before "9".
''' </summary>
Friend Class CompareLics
    Implements IComparer(Of jou)
    Private _OrdreTri As Boolean
    Sub New(Optional ByVal ordreTri As Boolean = False)
        _OrdreTri = ordreTri
    End Sub

    Public Function Compare(ByVal j1 As jou, ByVal j2 As jou) As Integer Implements IComparer(Of jou).Compare
        If (IsNothing(j1.lic)) And (IsNothing(j2.lic)) Then
            Return 0
        ElseIf IsNothing(j1.lic) Then
            Return 1
        ElseIf IsNothing(j2.lic) Then
            Return -1
        ElseIf _OrdreTri Then
            Return String.Compare(j1.lic.NumLicence, j2.lic.NumLicence, True)
        Else
            Return String.Compare(j2.lic.NumLicence, j1.lic.NumLicence, True)
        End If
    End Function
End Class

''' <summary>
''' Data holder linking a lic to a feuille with an index and three Double amounts. Nothing here
''' computes them.
''' </summary>
Public Class indemn_feuille
    Public feuille As feuille
    Public ind As lic
    Public index As Integer
    Public km As Double
    Public Frais_km As Double
    Public Indem_arb As Double
End Class

''' <summary>
''' Plain data holder for a team's entry in a group. The ForfaitGal and exempt flags are stored
''' without any logic.
''' </summary>
Public Class GroupeEquipe
    Public GEQ_ID As Integer
    Public Ghamp As Champ
    Public Struct As struct
    Public NOM As String
    Public NUM As Integer
    Public ForfaitGal As Boolean
    Public exempt As Boolean
End Class
End Namespace
