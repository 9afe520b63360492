' Represents a team entered in a championship: its structure, name, number, forfeit and exemption
' flags, convention id, and the convention club list filled by conc.InitClubRencontre.
' AnomalieReserve checks the team's players against its reserve limits. Est_VAP and Est_Convention
' answer yes/no questions from the shared database. Each method opens the shared connection with
' ConnecteBase("") and reports errors through traiterreur, returning an empty string or False
' afterwards.
Option Strict Off
Option Explicit On
Imports OleDb

Namespace selrivan
Public Class equipe
    Public GEQ_ID As Integer
    Public struct As [struct]
    Public champ As Champ
    Public nom As String
    Public num As Integer
    Public forfaitGal As Boolean
    Public dateForfait As Date
    Public exempt As Boolean = False 'INDIQUE UNE EQUIPE EXEMPTEE DE RENCONTRES
    'note convention OU 0 SI AUCUNE CONVENTION tirée de base Selrivan
    Public convention As Integer = 0
    ''' <summary>
    ''' Starts empty. Once filled, slot 0 is the team's own structure id and its convention partners
    ''' follow.
    ''' </summary>
    Public listeclubs(-1) As Integer 'liste des clubs identiques en fonction des conventions entre la structure SDT équipe et la saison en cours( bdd commune)
    Public Function AnomalieReserve(ByVal LstJou As listejoueurs) As String
        ''16/05/2021 renvoi d'un message si dépassement équipe réserve
        '21/02/2022
        Dim reponse As String
        Dim adapt As New OleDbDataAdapter
        Dim donnee As New DataSet
        Dim rowp As DataRow

        Try

            ' Only the first reserves row for the team is used.
            Dim req As String = "SELECT RES_AGE_MAX,RES_NUM_LICMAX FROM reserves as res WHERE (GEQ_ID =" & GEQ_ID & ")"
            ConnecteBase("")

            adapt.SelectCommand = New OleDbCommand(req, connex)
            adapt.Fill(donnee)

            If donnee.Tables(0).Rows.Count > 0 Then
                rowp = donnee.Tables(0).Rows.Item(0)
                Dim nbjou As Integer = 0
                Dim jou As jou
                For Each jou In LstJou.listeJou
                    'age -licencié au 1ier octobre de la saison en cours(begin control option +2 =true)
                    If Not IsNothing(jou.lic) AndAlso (jou.lic.age > rowp.Item("RES_AGE_MAX")) Then
                        nbjou += 1
                    End If
                Next

                ' Strictly greater: with RES_NUM_LICMAX 3, three older players pass and four
                ' produce the message.
                If nbjou > rowp.Item("RES_NUM_LICMAX") Then
                    reponse = nom & " Equipe Réserve comporte un nombre trop élevé de joueurs(ses) ( " & nbjou & ") agé(e)s de plus de " & rowp.Item("RES_AGE_MAX") & " ans"
                Else
                    reponse = ""
                End If
            Else
                reponse = ""
            End If
            ' An empty string means no anomaly, which is also the result when the team has no
            ' reserve row.
            Return reponse

        Catch ex As Exception
            traiterreur(False, "Problème equipe.AnomalieReserve : -> " & ex.Message, True)
        End Try
        ' This point is reached only after an error, and the empty string then reads as no
        ' anomaly.
        Return ""

    End Function

    Function Est_VAP(ByVal NIV_CHAMP As Integer) As Boolean
        '01/02/2022 VAP equipes bdd commune
        Dim adapt As New OleDbDataAdapter
        Dim donnee As New DataSet
        Try

            Dim requete As String
            ' For 280 the query matches any row whose NJ_ID is a multiple of 20, and only the
            ' first row returned is checked.
            If NIV_CHAMP = 280 Then
                requete = "SELECT VAP from equipes_vap  where (NJ_ID MOD 20 =0) AND STR_ID=" & [struct].STR_ID
            Else
                requete = "SELECT VAP from equipes_vap  where STR_ID=" & [struct].STR_ID & " and NJ_ID=" & NIV_CHAMP
            End If

            ConnecteBase("")

            adapt.SelectCommand = New OleDbCommand(requete, connex)
            adapt.Fill(donnee)

            If donnee.Tables(0).Rows.Count > 0 Then
                'UpgradeWarning: Couldn't resolve default property of object Est_VAP(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If donnee.Tables(0).Rows.Item(0).Item("VAP") = 1 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            ' After an error the function ends without a Return and so yields False.
            traiterreur(False, "Erreur equ.Est_VAP " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

    End Function
    Public Function Est_Convention() As Boolean
        Dim adapt As New OleDbDataAdapter
        Dim donnee As New DataSet
        Try
            ' A CP_ID already loaded answers without a query. Otherwise any equ_convention row for
            ' the team makes it true.
            If convention > 0 Then
                Return True
            End If
            Dim requete = "SELECT CP_ID from equ_convention  where GEQ_ID=" & GEQ_ID & " "

            ConnecteBase("")
            adapt.SelectCommand = New OleDbCommand(requete, connex)
            adapt.Fill(donnee)

            If donnee.Tables(0).Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur equ.Est_Convention " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

    End Function
End Class
End Namespace
