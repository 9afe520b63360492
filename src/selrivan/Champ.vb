' Holds the settings of one competition (level, sex, season, counts, fee and type flags) and
' answers rule questions from them. Licence quotas come from database lookups through the shared
' connection prepared by ConnecteBase, each trying the typlicchpt row for COM_ID first, then a row
' matched on sex and level, then a fixed default. The other checks are plain tests on niveau, sexe
' and COMP_TYPE_ID, and for staff checks on the player list entries at indexes NB_off and NB_off +
' 1. Callers must set niveau, sexe, COM_ID and NB_off before relying on any result.
Imports OleDb
Imports SaisieFeuilleHand.Selrivan
Namespace selrivan
Public Class Champ
    Public COM_ID As Integer
    Public PHA_ID As Integer
    Public GRP_ID As Integer
    Public COM_NOM As String
    Public STR_ORG As [Struct]
    Public saison As Integer
    Public sexe As Short = 0
    Public age_min As Integer = 0
    Public age_max As Integer = 99
    Public indic_brulage As Boolean = False
    Public nb_brulage As Integer
    Public niveau As Integer = 0
    Public PHA_NOM As String
    Public PHA_FORF_V As Integer = 20
    Public PHA_FORF_P As Integer = 0
    Public Indic_police As Boolean = False
    ''' <summary>
    ''' NB_off is used as an index into lst_jou.listeJou: with the default 4, ControleKineOk reads
    ''' entries 4 and 5 and ControleMedecinOk reads entry 5, so changing it shifts which entries
    ''' those checks inspect.
    ''' </summary>
    Public NB_off As Integer = 4
    Public NB_jou As Integer = 12
    Public GRP_NOM As String
    Public CodeSelrivan As String
    Public Amical As Boolean = False
    Public TypeComp As String
    ''' <summary>
    ''' Each Champ gets its own ParamChamp instance when it is constructed.
    ''' </summary>
    Public Param As New ParamChamp
    Public FRAIS_ARB As Boolean = True
    Public OFF_CARTE As Boolean = False
    Public SEC_VIS As Boolean = False
    Public NOMFICHLOGO As String
    ''' <summary>
    ''' The default 3 is not 1016 or 1017, so CoupedeFrance returns False until this field is set.
    ''' </summary>
    Public COMP_TYPE_ID As Integer = 3

    Public Function NonCompetitif() As Boolean

        ' The comparison is exact and case-sensitive, so a value such as "Amical" yields False.
        If TypeComp = "AMICAL" Or TypeComp = "LOISIR" Then Return (True)

        Return (False)

    End Function
    Public Function SaisieFraisOk() As Boolean

        ' Returns False when the organizing structure has STR_ID 1 or when FRAIS_ARB is off; Or
        ' does not short-circuit, so both sides are always evaluated.
        If STR_ORG.STR_ID = 1 Or FRAIS_ARB = False Then Return (False)

        Return (True)

    End Function
    ''' <summary>
    ''' Resolves the maximum in three steps and stops at the first numeric result: the equipes_vap
    ''' row for STR_ID (only when niveau is below 200), then the typlicchpt row whose GRP_ID equals
    ''' COM_ID, then a typlicchpt row matched on sex and level, and otherwise 1. For example, with
    ''' niveau 250 the first query is skipped, and if neither typlicchpt query gives a number the
    ''' result is 1. Any exception is reported through traiterreur and also gives 1.
    ''' </summary>
    Public Function NblicEAutorisee(ByVal STR_ID As Integer) As Integer
        Dim sql As String
        Dim mycmd As New OleDbCommand
        Dim chaine As String = ""
        Try
            ' le nombre est maxique pour les équipes Vap ou aux jeunes donc entre 2004 et 2101
            ' sinon il est donné chaque année dans la table TYPLICCHPT

            If niveau < 200 Then
                sql = "SELECT MAX_E from equipes_vap  where STR_ID=" & STR_ID
                ConnecteBase("")

                mycmd.Connection = connex
                mycmd.CommandText = sql

                chaine = mycmd.ExecuteScalar

            End If
            ' chaine is still empty when niveau is 200 or more, so IsNumeric fails and the lookup
            ' moves on to typlicchpt.
            If IsNumeric(chaine) Then

                Return (CType(chaine, Integer))

            End If
            sql = "SELECT MAX_E from typlicchpt  where GRP_ID=" & COM_ID
            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar


            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))

            End If

            ' Rows with COM_SEXE 0 apply to either sex; ExecuteScalar keeps only the first column
            ' of the first row returned.
            sql = "SELECT MAX_E from typlicchpt  where ((COM_SEXE=0) or (COM_SEXE=" & sexe & ")) and (NIV_MIN>=" & niveau & ") and (NIV_MAX<=" & niveau & ")"
            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar

            ' ON RENVOI 1 DANS TOUS LES AUTRES CAS
            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))
            Else
                Return (1)
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur NblicEAutorisee " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
            Return (1)
        End Try
    End Function
    ''' <summary>
    ''' MAX_B is looked up in the same order: the COM_ID row first, then the sex and level match. If
    ''' neither is numeric the result is 3, but an exception gives 1.
    ''' </summary>
    Public Function NblicBDAutorisee() As Integer
        Dim sql As String
        Dim mycmd As New OleDbCommand
        Dim chaine As String = ""

        Try

            sql = "SELECT MAX_B from typlicchpt  where GRP_ID=" & COM_ID
            ConnecteBase("")

            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar


            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))
            End If

            sql = "SELECT MAX_B from typlicchpt  where ((COM_SEXE=0) or (COM_SEXE=" & sexe & ")) and (NIV_MIN>=" & niveau & ") and (NIV_MAX<=" & niveau & ")"
            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar


            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))
            End If

            Return (3)

        Catch ex As Exception
            traiterreur(False, "Erreur NblicEAutorisee " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
            Return (1)
        End Try
    End Function
    ''' <summary>
    ''' MAX_C is looked up in the same order; the fallback when nothing is numeric is 0, while an
    ''' exception gives 1.
    ''' </summary>
    Public Function NblicCAutorisee() As Integer
        Dim sql As String
        Dim mycmd As New OleDbCommand
        Dim chaine As String = ""

        Try

            ' Si pas trouve alors on renvoie c'est à dire 0

            sql = "SELECT MAX_C from typlicchpt  where GRP_ID=" & COM_ID
            ConnecteBase("")

            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar


            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))
            End If

            sql = "SELECT MAX_C from typlicchpt  where ((COM_SEXE=0) or (COM_SEXE=" & sexe & ")) and (NIV_MIN>=" & niveau & ") and (NIV_MAX<=" & niveau & ")"
            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar


            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))
            End If

            Return (0)

        Catch ex As Exception
            traiterreur(False, "Erreur NblicEAutorisee " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
            Return (1)
        End Try
    End Function
    ''' <summary>
    ''' MAX_D is looked up in the same order; the fallback is 0 and an exception gives 1.
    ''' </summary>
    Public Function NblicDAutorisee() As Integer
        Dim sql As String
        Dim mycmd As New OleDbCommand
        Dim chaine As String = ""

        Try


            sql = "SELECT MAX_D from typlicchpt  where GRP_ID=" & COM_ID
            ConnecteBase("")

            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar


            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))
            End If

            sql = "SELECT MAX_D from typlicchpt  where ((COM_SEXE=0) or (COM_SEXE=" & sexe & ")) and (NIV_MIN>=" & niveau & ") and (NIV_MAX<=" & niveau & ")"
            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar


            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))
            End If

            Return (0)

        Catch ex As Exception
            traiterreur(False, "Erreur NblicDAutorisee " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
            Return (1)
        End Try
    End Function
    ''' <summary>
    ''' MAX_BCE is looked up in the same order; here both the no-result fallback and the exception
    ''' path give 3.
    ''' </summary>
    Public Function NblicBCDEAutorisee() As Integer
        Dim sql As String
        Dim mycmd As New OleDbCommand
        Dim chaine As String = ""
        Try

            sql = "SELECT MAX_BCE from typlicchpt  where GRP_ID=" & COM_ID
            ConnecteBase("")

            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar


            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))
            End If

            sql = "SELECT MAX_BCE from typlicchpt  where ((COM_SEXE=0) or (COM_SEXE=" & sexe & ")) and (NIV_MIN>=" & niveau & ") and (NIV_MAX<=" & niveau & ")"
            mycmd.Connection = connex
            mycmd.CommandText = sql

            chaine = mycmd.ExecuteScalar


            If IsNumeric(chaine) Then
                Return (CType(chaine, Integer))
            End If

            Return (3)

        Catch ex As Exception
            traiterreur(False, "Erreur NblicEAutorisee " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
            Return (3)
        End Try
    End Function

    ''' <summary>
    ''' Reads MAX_NON_JIPES for STR_ID with NJ_ID equal to niveau. When there is no row the scalar
    ''' is Nothing and the result is 99. The exception handler is empty, so a failure returns the
    ''' function's default value of 0.
    ''' </summary>
    Public Function NbMax_NonJIPES(ByVal STR_ID As Integer) As Integer
        Dim sql As String
        Dim mycmd As New OleDbCommand

        Try

            sql = "SELECT MAX_NON_JIPES from equipes_vap  where STR_ID=" & STR_ID & " and NJ_ID=" & niveau

            ConnecteBase("")

            mycmd.Connection = connex
            mycmd.CommandText = sql
            Dim T As Object = mycmd.ExecuteScalar
            If IsNothing(T) = False Then

                ' The scalar Object is converted implicitly to Integer on assignment.
                NbMax_NonJIPES = T
                Exit Function

            Else
                NbMax_NonJIPES = 99
            End If
        Catch ex As Exception
        End Try
    End Function
    Public Function ControleMedecinOk(ByVal Equ As equipe, ByVal lst_jou As listejoueurs) As Boolean

        ' The check applies to levels up to 140 and to VAP teams above 211. For example, with
        ' NB_off 4 and niveau 120, entry 5 must exist and carry a licence, otherwise the result is
        ' False. Every other level passes.
        If niveau <= 140 Or ((niveau > 211) And Equ.Est_VAP(niveau)) Then
            If IsNothing(lst_jou.listeJou(NB_off + 1)) = True Then Return False
            If IsNothing(lst_jou.listeJou(NB_off + 1).lic) = True Then Return False

            Return True
        Else
            Return True
        End If

    End Function
    Public Function ControleKineOk(ByVal Equ As equipe, ByVal lst_jou As listejoueurs, ByVal Vis As Boolean) As Boolean
        ' At level 210 exactly, for a non-VAP team, a licence in entry NB_off or in entry NB_off +
        ' 1 is enough, and Vis set to True passes the check even when both entries are empty.
        If niveau = 210 And Not (Equ.Est_VAP(niveau)) Then
            Dim b As Boolean = False
            If Not IsNothing(lst_jou.listeJou(NB_off)) Then
                b = Not IsNothing(lst_jou.listeJou(NB_off).lic)
            End If
            If b = False And Not IsNothing(lst_jou.listeJou(NB_off + 1)) Then
                b = Not IsNothing(lst_jou.listeJou(NB_off + 1).lic)
            End If
            Return b Or Vis
        ElseIf niveau < 140 Or (niveau = 210 And Equ.Est_VAP(niveau)) Then
            If IsNothing(lst_jou.listeJou(NB_off)) = True Then Return False
            If IsNothing(lst_jou.listeJou(NB_off).lic) = True Then Return False

            Return True
        Else
            Return True
        End If

    End Function
    Public Function ControleJIPES() As Boolean

        ' Both conditions are required: niveau at most 200 and sexe equal to 2.
        If niveau <= 200 And sexe = 2 Then
            Return True
        Else

            Return False
        End If


    End Function

    Public Function ControleCertif(ByVal Equ As equipe) As Boolean

        ' Inclusive range from 100 to 140.
        If niveau <= 140 And niveau >= 100 Then
            Return True
        Else

            Return False
        End If


    End Function
    Public Function ControleJPro(ByVal Equ As equipe) As Boolean

        ' Inclusive range from 100 to 130.
        If niveau <= 130 And niveau >= 100 Then
            Return True
        Else

            Return False
        End If


    End Function

    Public Function ControleOffAuto(ByVal Equ As equipe) As Boolean

        ' True for any level up to 210 whatever the team; above 210 it is True only when Est_VAP
        ' reports the team as VAP for this level.
        If niveau <= 210 Or Equ.Est_VAP(niveau) Then
            Return True
        Else

            Return False
        End If

    End Function
    Public Function NiveauJou() As Integer

        ' Maps level bands in steps of 10: for example 105 gives 1, 125 gives 3, 140 gives 4, and
        ' anything above 140 gives 9999. Levels at or below 110, including the default 0, give 1.
        If niveau <= 110 Then
            Return 1
        ElseIf niveau <= 120 Then
            Return 2
        ElseIf niveau <= 130 Then
            Return 3
        ElseIf niveau <= 140 Then
            Return 4
        Else
            Return 9999
        End If

    End Function
    Public Function CoupedeFrance() As Boolean
        Dim lstComp_type_id() As Integer = {1016, 1017}
        ' True only when COMP_TYPE_ID is one of the two listed values.
        If lstComp_type_id.Contains(COMP_TYPE_ID) = True Then
            Return True
        Else
            Return False
        End If
    End Function


    Public Function M18nat() As Boolean
        ' Both bounds are exclusive, so 500 and 600 give False and 501 to 599 give True.
        If niveau > 500 And niveau < 600 Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
End Namespace
