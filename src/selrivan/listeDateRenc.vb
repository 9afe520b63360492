' Loads the distinct match dates from the conclusions table into the array d, either for one group
' or for the teams of a club in the current season. Both loaders run their query through the
' shared connection opened by ConnecteBase. They then either rebuild d or, when Add is true,
' append to it, so the results of several calls can be collected in one array. Appended dates are
' not checked against dates already held.
Namespace selrivan
Public Class listeDateRenc
    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so Count is 0 before any load.
    ''' </summary>
    Public d() As DateTime = {}


    Public Sub initfromChpt(ByVal chpt As Champ, Optional ByVal Add As Boolean = False)
        Dim champA As New OleDb.OleDbDataAdapter
        Dim sql As String
        Dim dataresult As New DataSet
        sql = "SELECT CON_DATE_RENC FROM " & _
                "conclusions  WHERE GRP_ID=" & chpt.GRP_ID & _
               " GROUP BY CON_DATE_RENC order by CON_DATE_RENC "
        Call ConnecteBase("")
        champA.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        champA.Fill(dataresult)

        ' If d has been set to Nothing, this gives it an empty array so that Count can be used
        ' below.
        If IsNothing(d) Then
            ReDim Preserve d(-1)
        End If
        Dim newdim As Integer
        Dim ipos As Integer
        If Add Then
            ' Append mode: with 3 dates held and 2 rows returned, newdim is 3+2-1=4, and writing
            ' starts at index 3, which keeps the existing entries.
            newdim = d.Count + dataresult.Tables(0).Rows.Count - 1
            ipos = d.Count
            ReDim Preserve d(newdim)
        Else
            ' Replace mode throws away the previous contents; with zero rows newdim is -1, which
            ' gives an empty array.
            newdim = dataresult.Tables(0).Rows.Count - 1
            ipos = 0
            ReDim d(newdim)
        End If
        For Each dr As DataRow In dataresult.Tables(0).Rows
            If Not IsDBNull(dr.Item("CON_DATE_RENC")) Then
                d(ipos) = dr.Item("CON_DATE_RENC")
            End If
            ' The index moves on even for a null date, so that slot keeps the default DateTime
            ' value and each slot still matches its row.
            ipos = ipos + 1
        Next
        dataresult.Dispose()
    End Sub
    Public Sub initfromClub(ByVal STR_ID As Integer, Optional ByVal Add As Boolean = False)
        Dim champA As New OleDb.OleDbDataAdapter
        Dim sql As String
        Dim dataresult As New DataSet
        ' The three UNIONed selects match the club's teams against the GEQ_ID_1, GEQ_ID_2 and
        ' GEQ_ID_H columns of each conclusion, limited to season CONST_SAISON; UNION removes a
        ' date that appears in more than one branch.
        sql = "SELECT CON_DATE_RENC FROM " & _
              " equipes_champ AS eq1 inner join (conclusions as conc inner join championnats as ch on conc.GRP_ID=ch.GRP_ID) on eq1.GEQ_ID=conc.GEQ_ID_1 WHERE STR_ID=" & STR_ID & " and DS_ID=" & CONST_SAISON & _
               " UNION SELECT CON_DATE_RENC FROM " & _
               " equipes_champ AS eq2 inner join (conclusions as conc inner join championnats as ch on conc.GRP_ID=ch.GRP_ID) on eq2.GEQ_ID=conc.GEQ_ID_2 WHERE STR_ID=" & STR_ID & " and DS_ID=" & CONST_SAISON & _
               " UNION SELECT CON_DATE_RENC FROM " & _
               " equipes_champ AS eq2 inner join (conclusions as conc inner join championnats as ch on conc.GRP_ID=ch.GRP_ID) on eq2.GEQ_ID=conc.GEQ_ID_H WHERE STR_ID=" & STR_ID & " and DS_ID=" & CONST_SAISON & _
              " GROUP BY CON_DATE_RENC order by CON_DATE_RENC "
        Call ConnecteBase("")
        champA.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        champA.Fill(dataresult)
        If IsNothing(d) Then
            ReDim Preserve d(-1)
        End If
        Dim newdim As Integer
        Dim ipos As Integer
        If Add Then
            newdim = d.Count + dataresult.Tables(0).Rows.Count - 1
            ipos = d.Count
            ReDim Preserve d(newdim)
        Else
            newdim = dataresult.Tables(0).Rows.Count - 1
            ipos = 0
            ReDim d(newdim)
        End If
        For Each dr As DataRow In dataresult.Tables(0).Rows
            If Not IsDBNull(dr.Item("CON_DATE_RENC")) Then
                d(ipos) = dr.Item("CON_DATE_RENC")
            End If
            ipos = ipos + 1
        Next
        dataresult.Dispose()
    End Sub
End Class
End Namespace
