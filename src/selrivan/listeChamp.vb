' Keeps an in-memory cache of championship groups read from the championnats table, held in two
' index-aligned arrays: bj holds Champ objects and listeid holds each one's GRP_ID at the same
' position. Two bulk loaders fill the cache, one for an organizing structure and one for the
' groups a structure has teams in, and each either replaces the cache or appends to it depending
' on Add. chercheID answers lookups from the cache and falls back to litbaseID, which reads one
' group and appends it, so later lookups for that ID stay in memory. Each loader clamps official
' and player counts, gives null optional columns defaults, derives a category string through
' StrTypeComp and resolves the organizer through data.listestructures.chercheID.
Namespace selrivan
Public Class listeChamp
    ''' <summary>
    ''' Loaded groups, aligned with listeid. Every loader writes bj(i) and listeid(i) in the same
    ''' pass, so an index found in listeid is valid in bj.
    ''' </summary>
    Public bj() As Champ
    ''' <summary>
    ''' GRP_ID of each entry in bj at the same index. This is the array chercheID searches.
    ''' </summary>
    Public listeid() As Integer
    ''' <summary>
    ''' Both arrays start empty (upper bound -1) rather than Nothing. This lets bj.Count read 0 and
    ''' lets chercheID's IsArray test pass before anything is loaded.
    ''' </summary>
    Public Sub New()
        ReDim bj(-1)
        ReDim listeid(-1)
    End Sub
    ''' <summary>
    ''' Cache-first lookup by GRP_ID. On a miss it delegates to litbaseID, which appends the group
    ''' to both arrays, so a second call for the same ID is answered from memory.
    ''' </summary>
    Public Function chercheID(GRP_ID As Integer) As Champ
        If IsArray(listeid) Then
            ' IndexOf returns the first match. Appending loads do not check for existing IDs, so
            ' if a GRP_ID appears twice, the earlier entry wins.
            Dim i = Array.IndexOf(listeid, GRP_ID)
            If i >= 0 Then
                chercheID = bj(i)
            Else
                ' Returns Nothing when the database has no row for this GRP_ID either.
                chercheID = litbaseID(GRP_ID)
            End If
        Else
            ' Reached only when listeid is Nothing, which the constructor avoids.
            chercheID = Nothing
        End If
    End Function
    ''' <summary>
    ''' Maps a numeric code to a category label by value. For example, 1026 falls in 1024 To 1028
    ''' and gives "COUPE", 17 gives "INTER", and any unlisted code such as 0 gives "COMP".
    ''' </summary>
    Private Function StrTypeComp(CodeType As Integer) As String
        Select Case CodeType
            Case 1
                StrTypeComp = "AMICAL"
            Case 14, 1024 To 1028
                StrTypeComp = "COUPE"
            Case 16 To 18
                StrTypeComp = "INTER"
            Case 19
                StrTypeComp = "LOISIR"
            Case 15
                StrTypeComp = "CORPO"
            Case 22
                StrTypeComp = "VETERAN"
            Case 29
                StrTypeComp = "BEACH"
            Case Else
                StrTypeComp = "COMP"
        End Select
    End Function
    ''' <summary>
    ''' Loads the groups whose strorg is in strorg.STR_ID. With Add False it discards the current
    ''' cache; with Add True it appends after the existing entries. Unlike the other loaders, the
    ''' row loop has no Try, so a conversion error reaches the caller with the arrays already
    ''' resized.
    ''' </summary>
    Public Sub initfromOrg(strorg As struct, Optional Add As Boolean = False)
        Dim sql As String
        Dim ds As New DataSet
        ConnecteBase("")
        Dim da As New OleDb.OleDbDataAdapter
        ' STR_ID is spliced into an IN list. GROUP BY over every selected column collapses
        ' identical rows, and ordering by GRP_NOM makes the array order follow the group name.
        ' This query reads COM_NB_BRULAGE where the other loaders read PHA_NB_BRULAGE.
        sql = "SELECT  COM_ID,GRP_ID,PHA_ID,NJ_ID,PHA_NOM,GRP_NOM,COM_NOM, strorg," &
            "COM_SEXE,COM_AGE_MIN, COM_AGE_MAX, COM_INDIC_BRULAGE, COM_NB_BRULAGE," &
            "PHA_SCORE_FORFAIT_V,PHA_SCORE_FORFAIT_P, COM_TYPE," &
            "PHA_NB_OFFICIELS,PHA_NB_JOUEURS,PHA_INDIC_POLICE_TERRAIN," &
            "CODE_SELRIVAN,AMICAL,PHA_CLA_ID,FRAIS_ARB,SEC_VIS,OFF_CARTE,NOMFICHLOGO," &
            "COMP_TYPE_ID from championnats where strorg in (" & strorg.STR_ID & ") " &
            " GROUP BY COM_ID,GRP_ID,PHA_ID,NJ_ID,PHA_NOM,GRP_NOM,COM_NOM, strorg," &
            "COM_SEXE,COM_AGE_MIN, COM_AGE_MAX, COM_INDIC_BRULAGE, COM_NB_BRULAGE," &
            "PHA_SCORE_FORFAIT_V,PHA_SCORE_FORFAIT_P, COM_TYPE," &
            "PHA_NB_OFFICIELS,PHA_NB_JOUEURS,PHA_INDIC_POLICE_TERRAIN," &
            "CODE_SELRIVAN,AMICAL,PHA_CLA_ID,FRAIS_ARB,SEC_VIS,OFF_CARTE,NOMFICHLOGO," &
            "COMP_TYPE_ID" &
            " order by GRP_NOM"

        da.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        da.Fill(ds)
        ' Guard so that bj.Count below cannot be taken on Nothing.
        If IsNothing(bj) Then
            ReDim bj(-1)
        End If
        Dim orow As DataRow
        Dim max As Integer
        Dim ctr As Integer
        If Add Then
            ' Append mode: with 3 cached entries and 2 new rows, max = 3 + 2 - 1 = 4 and writing
            ' starts at ctr = 3, filling indexes 3 and 4.
            max = bj.Count + ds.Tables(0).Rows.Count - 1
            ctr = bj.Count
            ReDim Preserve bj(max)
            ReDim Preserve listeid(max)

        Else
            ' Replace mode: zero rows give max = -1, which leaves both arrays empty.
            max = ds.Tables(0).Rows.Count - 1
            ctr = 0
            ReDim bj(max)
            ReDim listeid(max)
        End If
        For Each orow In ds.Tables(0).Rows
            listeid(ctr) = orow.Item("GRP_ID")
            bj(ctr) = New Champ
            With bj(ctr)
                .COM_ID = orow.Item("COM_ID")
                .COM_NOM = orow.Item("COM_NOM")
                .GRP_ID = orow.Item("GRP_ID")
                .PHA_ID = orow.Item("PHA_ID")
                .CodeSelrivan = orow.Item("CODE_SELRIVAN")
                .GRP_NOM = orow.Item("GRP_NOM")
                .PHA_NOM = orow.Item("PHA_NOM")
                .PHA_FORF_V = orow.Item("PHA_SCORE_FORFAIT_V")
                .PHA_FORF_P = orow.Item("PHA_SCORE_FORFAIT_P")
                .NB_off = orow.Item("PHA_NB_OFFICIELS")
                ' Officials are clamped to 4..6, so a stored 8 becomes 6 and a stored 2 becomes 4.
                If .NB_off > 6 Then .NB_off = 6
                If .NB_off < 4 Then .NB_off = 4
                .NB_jou = orow.Item("PHA_NB_JOUEURS")
                ' Players are clamped to 10..20, so 25 becomes 20 and 7 becomes 10.
                If .NB_jou > 20 Then .NB_jou = 20
                If .NB_jou < 10 Then .NB_jou = 10
                .Indic_police = orow.Item("PHA_INDIC_POLICE_TERRAIN") > 0
                ' The organizer is resolved to an object through the shared structure list rather
                ' than kept as a raw ID.
                .STR_ORG = data.listestructures.chercheID(orow.Item("strorg"))
                .sexe = orow.Item("COM_SEXE")
                .age_min = orow.Item("COM_AGE_MIN")
                .age_max = orow.Item("COM_AGE_MAX")
                .indic_brulage = (orow.Item("COM_INDIC_BRULAGE") <> 0)
                If IsDBNull(orow.Item("COM_NB_BRULAGE")) Then .nb_brulage = 0 Else .nb_brulage = orow.Item("COM_NB_BRULAGE")
                ' A null FRAIS_ARB defaults to True, while the other flag columns default to
                ' False.
                If IsDBNull(orow.Item("FRAIS_ARB")) Then .FRAIS_ARB = True Else .FRAIS_ARB = (orow.Item("FRAIS_ARB") > 0)
                If IsDBNull(orow.Item("SEC_VIS")) Then .SEC_VIS = False Else .SEC_VIS = (orow.Item("SEC_VIS") > 0)
                If IsDBNull(orow.Item("OFF_CARTE")) Then .OFF_CARTE = False Else .OFF_CARTE = (orow.Item("OFF_CARTE") > 0)
                If IsDBNull(orow.Item("NOMFICHLOGO")) Then .NOMFICHLOGO = "" Else .NOMFICHLOGO = orow.Item("NOMFICHLOGO")
                ' A null COMP_TYPE_ID defaults to 3.
                If IsDBNull(orow.Item("COMP_TYPE_ID")) Then .COMP_TYPE_ID = 3 Else .COMP_TYPE_ID = orow.Item("COMP_TYPE_ID")
                'gerer Niveau
                .niveau = orow.Item("NJ_ID")
                ' A null PHA_CLA_ID is passed as 0, which StrTypeComp maps to "COMP".
                If Not IsDBNull(orow.Item("PHA_CLA_ID")) Then .TypeComp = StrTypeComp(orow.Item("PHA_CLA_ID")) Else .TypeComp = StrTypeComp(0)
                If Not IsDBNull(orow.Item("AMICAL")) Then .Amical = orow.Item("AMICAL") > 0 Else .Amical = False
                ' Category "AMICAL" (code 1) forces Amical to True, whatever the AMICAL column
                ' holds.
                If .TypeComp = "AMICAL" Then .Amical = True
                ' ctr advances inside the loop, so row n of the result lands at the starting index
                ' plus n.
                ctr += 1
            End With
        Next
        ds.Dispose()
    End Sub

    ''' <summary>
    ''' Two-step load: first it collects the distinct GRP_IDs that STR_ID has rows for in
    ''' equipes_champ, then it loads those groups from championnats. Add has the same
    ''' replace-or-append meaning as in initfromOrg.
    ''' </summary>
    Public Sub initfromSTR_ID(str As struct, Optional Add As Boolean = False)
        Dim sql As String
        Dim da As New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim orow As DataRow
        Dim max As Integer
        Dim ctr As Integer
        Dim liste As String = ""
        ConnecteBase("")
        sql = "select GRP_ID from equipes_champ WHERE STR_ID = " & str.STR_ID & " GROUP BY GRP_ID"
        da.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        da.Fill(ds)
        For Each orow In ds.Tables(0).Rows
            liste &= orow.Item("GRP_ID") & ","
        Next
        ' The trailing "0" closes the comma list. Rows 12 and 15 give "12,15,0", and no rows give
        ' "0", so the IN clause is never empty.
        liste &= "0"
        ' Clear empties the table but keeps it, so the second Fill puts only group rows into
        ' Tables(0) instead of mixing them with the GRP_ID rows from the first query.
        ds.Clear()

        sql = "SELECT  COM_ID,GRP_ID,PHA_ID,NJ_ID,PHA_NOM,GRP_NOM,COM_NOM, strorg," &
            "COM_SEXE,COM_AGE_MIN, COM_AGE_MAX, COM_INDIC_BRULAGE, PHA_NB_BRULAGE," &
            "PHA_SCORE_FORFAIT_V,PHA_SCORE_FORFAIT_P, COM_TYPE," &
            "PHA_NB_OFFICIELS,PHA_NB_JOUEURS,PHA_INDIC_POLICE_TERRAIN," &
            "CODE_SELRIVAN,AMICAL,PHA_CLA_ID,FRAIS_ARB,SEC_VIS,OFF_CARTE,NOMFICHLOGO," &
            "COMP_TYPE_ID" &
            " from championnats where GRP_ID in (" & liste & ") " &
            " GROUP BY COM_ID,GRP_ID,PHA_ID,NJ_ID,PHA_NOM,GRP_NOM,COM_NOM, strorg," &
            "COM_SEXE,COM_AGE_MIN, COM_AGE_MAX, COM_INDIC_BRULAGE, PHA_NB_BRULAGE," &
            "PHA_SCORE_FORFAIT_V,PHA_SCORE_FORFAIT_P, COM_TYPE," &
            "PHA_NB_OFFICIELS,PHA_NB_JOUEURS,PHA_INDIC_POLICE_TERRAIN," &
            "CODE_SELRIVAN,AMICAL,PHA_CLA_ID,FRAIS_ARB,SEC_VIS,OFF_CARTE,NOMFICHLOGO," &
            "COMP_TYPE_ID" &
            "  order by GRP_NOM"
        da.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        da.Fill(ds)

        If IsNothing(bj) Then
            ReDim bj(-1)
        End If
        If Add Then
            max = bj.Count + ds.Tables(0).Rows.Count - 1
            ctr = bj.Count
            ReDim Preserve bj(max)
            ReDim Preserve listeid(max)
        Else
            max = ds.Tables(0).Rows.Count - 1
            ctr = 0
            ReDim bj(max)
            ReDim listeid(max)
        End If
        For Each orow In ds.Tables(0).Rows

            listeid(ctr) = orow.Item("GRP_ID")
            bj(ctr) = New Champ
            With bj(ctr)
                ' Each row is mapped inside its own Try, so one bad row is logged and the loop
                ' goes on with the next.
                Try
                    ' CODE_SELRIVAN is set first, with a null turned into "", so the Catch message
                    ' can name the row.
                    If IsDBNull(orow.Item("CODE_SELRIVAN")) Then .CodeSelrivan = "" Else .CodeSelrivan = orow.Item("CODE_SELRIVAN")
                    .COM_ID = orow.Item("COM_ID")
                    .COM_NOM = orow.Item("COM_NOM")
                    .GRP_ID = orow.Item("GRP_ID")
                    .PHA_ID = orow.Item("PHA_ID")
                    .GRP_NOM = orow.Item("GRP_NOM")
                    .niveau = orow.Item("NJ_ID")
                    .PHA_NOM = orow.Item("PHA_NOM")
                    .PHA_FORF_V = orow.Item("PHA_SCORE_FORFAIT_V")
                    .PHA_FORF_P = orow.Item("PHA_SCORE_FORFAIT_P")
                    .NB_off = orow.Item("PHA_NB_OFFICIELS")
                    If .NB_off > 6 Then .NB_off = 6
                    If .NB_off < 4 Then .NB_off = 4
                    .NB_jou = orow.Item("PHA_NB_JOUEURS")
                    If .NB_jou > 20 Then .NB_jou = 20
                    If .NB_jou < 10 Then .NB_jou = 10
                    If IsDBNull(orow.Item("PHA_INDIC_POLICE_TERRAIN")) Then
                        .Indic_police = False
                    Else
                        .Indic_police = (orow.Item("PHA_INDIC_POLICE_TERRAIN") > 0)
                    End If
                    .STR_ORG = data.listestructures.chercheID(orow.Item("strorg"))
                    .sexe = orow.Item("COM_SEXE")
                    .age_min = orow.Item("COM_AGE_MIN")
                    .age_max = orow.Item("COM_AGE_MAX")

                    If IsDBNull(orow.Item("COM_INDIC_BRULAGE")) Then
                        .indic_brulage = False
                    Else
                        .indic_brulage = (orow.Item("COM_INDIC_BRULAGE") <> 0)
                    End If
                    If IsDBNull(orow.Item("PHA_NB_BRULAGE")) Then
                        .nb_brulage = 0
                    Else
                        .nb_brulage = orow.Item("PHA_NB_BRULAGE")
                    End If
                    If IsDBNull(orow.Item("FRAIS_ARB")) Then
                        .FRAIS_ARB = True
                    Else
                        .FRAIS_ARB = (orow.Item("FRAIS_ARB") > 0)
                    End If
                    If IsDBNull(orow.Item("SEC_VIS")) Then
                        .SEC_VIS = False
                    Else
                        .SEC_VIS = (orow.Item("SEC_VIS") > 0)
                    End If
                    If IsDBNull(orow.Item("OFF_CARTE")) Then
                        .OFF_CARTE = False
                    Else
                        .OFF_CARTE = (orow.Item("OFF_CARTE") > 0)
                    End If
                    If IsDBNull(orow.Item("NOMFICHLOGO")) Then
                        .NOMFICHLOGO = ""
                    Else
                        .NOMFICHLOGO = orow.Item("NOMFICHLOGO")
                    End If
                    If IsDBNull(orow.Item("COMP_TYPE_ID")) Then
                        .COMP_TYPE_ID = 3
                    Else
                        .COMP_TYPE_ID = orow.Item("COMP_TYPE_ID")
                    End If

                    If Not IsDBNull(orow.Item("PHA_CLA_ID")) Then
                        .TypeComp = StrTypeComp(orow.Item("PHA_CLA_ID"))
                    Else
                        .TypeComp = StrTypeComp(0)
                    End If
                    If Not IsDBNull(orow.Item("AMICAL")) Then
                        .Amical = (orow.Item("AMICAL") > 0)
                    Else
                        .Amical = False
                    End If
                    If .TypeComp = "AMICAL" Then .Amical = True
                    ' Param.lit receives the Champ only after every field above has been set.
                    .Param.lit(bj(ctr))
                Catch ex As Exception
                    ' The error is passed to traiterreur with the row's code, message and stack
                    ' trace, and is not rethrown.
                    traiterreur(False, "erreur listechamp.Init_from_STR_ID " & .CodeSelrivan & ex.Message & vbCrLf & ex.StackTrace, True)
                End Try
                ' ctr advances outside the Try, so a failed row keeps its slot, with its GRP_ID
                ' and whatever fields were set before the error.
                ctr += 1
            End With
        Next
        ds.Dispose()
    End Sub
    ''' <summary>
    ''' Reads a single group and appends it to the cache. It returns the new Champ, or Nothing if no
    ''' row exists. chercheID calls it on a cache miss.
    ''' </summary>
    Public Function litbaseID(GRP_ID As Integer) As Champ
        Dim da As New OleDb.OleDbDataAdapter
        Dim sql As String
        Dim ds As New DataSet
        ConnecteBase("")
        sql = "SELECT  COM_ID,GRP_ID,PHA_ID,NJ_ID,PHA_NOM,GRP_NOM,COM_NOM, strorg," &
            "COM_SEXE,COM_AGE_MIN, COM_AGE_MAX, COM_INDIC_BRULAGE, PHA_NB_BRULAGE," &
            "PHA_SCORE_FORFAIT_V,PHA_SCORE_FORFAIT_P, COM_TYPE," &
            "PHA_NB_OFFICIELS,PHA_NB_JOUEURS,PHA_INDIC_POLICE_TERRAIN," &
            "CODE_SELRIVAN,AMICAL,PHA_CLA_ID,FRAIS_ARB,SEC_VIS,OFF_CARTE,NOMFICHLOGO," &
            "COMP_TYPE_ID" &
            " from championnats where GRP_ID = " & GRP_ID & " " &
            " GROUP BY COM_ID,GRP_ID,PHA_ID,NJ_ID,PHA_NOM,GRP_NOM,COM_NOM, strorg," &
            "COM_SEXE,COM_AGE_MIN, COM_AGE_MAX, COM_INDIC_BRULAGE, PHA_NB_BRULAGE," &
            "PHA_SCORE_FORFAIT_V,PHA_SCORE_FORFAIT_P, COM_TYPE," &
            "PHA_NB_OFFICIELS,PHA_NB_JOUEURS,PHA_INDIC_POLICE_TERRAIN," &
            "CODE_SELRIVAN,AMICAL,PHA_CLA_ID,FRAIS_ARB,SEC_VIS,OFF_CARTE,NOMFICHLOGO," &
            "COMP_TYPE_ID" &
            "  order by GRP_NOM"

        da.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        da.Fill(ds)
        If IsNothing(bj) Then
            ReDim bj(-1)
        End If
        ' The arrays grow by one: with 5 cached entries, max = 5 and the new entry goes to index
        ' 5.
        Dim max As Integer = bj.Count
        Dim ctr As Integer = bj.Count
        ReDim Preserve bj(max)
        ReDim Preserve listeid(max)
        If ds.Tables(0).Rows.Count = 0 Then
            ds.Dispose()
            Return Nothing
        End If
        Dim orow As DataRow
        ' Only the first row is used, even if GROUP BY returns several rows for this GRP_ID.
        orow = ds.Tables(0).Rows(0)
        ' listeid is written before the Try, so the ID is cached even if mapping fails.
        listeid(ctr) = orow.Item("GRP_ID")
        bj(ctr) = New Champ
        With bj(ctr)
            Try
                .CodeSelrivan = orow.Item("CODE_SELRIVAN")
                .COM_ID = orow.Item("COM_ID")
                .COM_NOM = orow.Item("COM_NOM")
                .GRP_ID = orow.Item("GRP_ID")
                .PHA_ID = orow.Item("PHA_ID")
                .GRP_NOM = orow.Item("GRP_NOM")
                .niveau = orow.Item("NJ_ID")
                .PHA_NOM = orow.Item("PHA_NOM")
                .PHA_FORF_V = orow.Item("PHA_SCORE_FORFAIT_V")
                .PHA_FORF_P = orow.Item("PHA_SCORE_FORFAIT_P")
                .NB_off = orow.Item("PHA_NB_OFFICIELS")
                If .NB_off > 6 Then .NB_off = 6
                If .NB_off < 4 Then .NB_off = 4
                .NB_jou = orow.Item("PHA_NB_JOUEURS")
                If .NB_jou > 20 Then .NB_jou = 20
                If .NB_jou < 10 Then .NB_jou = 10
                .Indic_police = orow.Item("PHA_INDIC_POLICE_TERRAIN") > 0
                .STR_ORG = data.listestructures.chercheID(orow.Item("strorg"))
                .sexe = orow.Item("COM_SEXE")
                .age_min = orow.Item("COM_AGE_MIN")
                .age_max = orow.Item("COM_AGE_MAX")
                .indic_brulage = (orow.Item("COM_INDIC_BRULAGE") <> 0)
                If IsDBNull(orow.Item("PHA_NB_BRULAGE")) Then .nb_brulage = 0 Else .nb_brulage = orow.Item("PHA_NB_BRULAGE")
                If IsDBNull(orow.Item("FRAIS_ARB")) Then .FRAIS_ARB = True Else .FRAIS_ARB = (orow.Item("FRAIS_ARB") > 0)
                If IsDBNull(orow.Item("SEC_VIS")) Then .SEC_VIS = False Else .SEC_VIS = (orow.Item("SEC_VIS") > 0)
                If IsDBNull(orow.Item("OFF_CARTE")) Then .OFF_CARTE = False Else .OFF_CARTE = (orow.Item("OFF_CARTE") > 0)
                If IsDBNull(orow.Item("NOMFICHLOGO")) Then .NOMFICHLOGO = "" Else .NOMFICHLOGO = orow.Item("NOMFICHLOGO")
                If IsDBNull(orow.Item("COMP_TYPE_ID")) Then .COMP_TYPE_ID = 3 Else .COMP_TYPE_ID = orow.Item("COMP_TYPE_ID")
                If Not IsDBNull(orow.Item("PHA_CLA_ID")) Then .TypeComp = StrTypeComp(orow.Item("PHA_CLA_ID")) Else .TypeComp = StrTypeComp(0)
                If Not IsDBNull(orow.Item("AMICAL")) Then .Amical = (orow.Item("AMICAL") > 0) Else .Amical = False
                If .TypeComp = "AMICAL" Then .Amical = True
                ' As in initfromSTR_ID, Param.lit receives the Champ once its fields are filled.
                .Param.lit(bj(ctr))
            Catch ex As Exception
                traiterreur(False, "erreur listechamp.Init_from_STR_ID " & .CodeSelrivan & ex.Message, True)
            End Try
        End With
        ds.Dispose()
        ' The new entry is returned even when the Catch ran, in which case it may be only partly
        ' filled.
        Return bj(ctr)
    End Function
End Class
End Namespace
