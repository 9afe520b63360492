' Caches jsp records, which are numbered match days with start and end dates and Friday, Saturday
' and Sunday indicators, read from the conclusions table. listeid and listeJournee are parallel
' arrays: the id at index i belongs to the jsp at the same index, and each method that grows one
' grows the other. initfromChpt and initfromClub load many days at once, for a group or for a
' club's teams in the current season, and either replace the cache or append to it. chercheID
' looks up an id in the cache and, when it is absent, falls back to LitBaseId, which reads one day
' and appends it.
Namespace selrivan
Public Class listeJournees
    ''' <summary>
    ''' Parallel arrays that are always indexed together; both start empty rather than Nothing.
    ''' </summary>
    Public listeJournee() As jsp = {}
    Public listeid() As Integer = {}
    Public Function chercheID(JSP_ID As Integer) As jsp
        ' IsArray is False only when listeid is Nothing; in that case Nothing is returned and the
        ' database is not queried.
        If IsArray(listeid) Then
            ' Array.IndexOf returns -1 when the id is not cached, which sends the lookup to the
            ' database.
            Dim pos As Integer = Array.IndexOf(listeid, JSP_ID)
            If pos >= 0 Then
                Return listeJournee(pos)
            Else
                Return LitBaseId(JSP_ID)
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Reads a single day by JSP_ID and caches it. Unlike the bulk loaders, it fills only the
    ''' number, id and dates and leaves the day indicators unset.
    ''' </summary>
    Private Function LitBaseId(JSP_ID As Integer) As jsp
        Dim champA As New OleDb.OleDbDataAdapter
        Dim sql As String
        Dim dataresult As New DataSet
        sql = "SELECT JSP_ID,JSP_NUM_JOUR, JSP_DATE_DEB, JSP_DATE_FIN, JSP_INDIC_VENDREDI, JSP_INDIC_SAMEDI, JSP_INDIC_DIMANCHE " & _
                    " FROM conclusions  WHERE JSP_ID=" & JSP_ID & " GROUP BY JSP_ID,JSP_NUM_JOUR,JSP_DATE_DEB, JSP_DATE_FIN, JSP_INDIC_VENDREDI,JSP_INDIC_SAMEDI, JSP_INDIC_DIMANCHE " & _
            "order by JSP_ID "
        Call ConnecteBase("")
        champA.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        champA.Fill(dataresult)
        If dataresult.Tables(0).Rows.Count > 0 Then
            Dim dr As DataRow = dataresult.Tables(0).Rows(0)
            ' Only a positive JSP_ID is cached; a zero or negative id, or no row at all, returns
            ' Nothing.
            If dr.Item("JSP_ID") > 0 Then
                ' Appends at the end of both arrays: with 5 days cached, pos is 5 and both arrays
                ' grow to 6 entries.
                Dim pos As Integer = listeid.Count
                ReDim Preserve listeid(pos)
                ReDim Preserve listeJournee(pos)
                listeid(pos) = dr.Item("JSP_ID")
                listeJournee(pos) = New jsp
                With listeJournee(pos)
                    .NUM_JOUR = dr.Item("JSP_NUM_JOUR")
                    .JSP_ID = dr.Item("JSP_ID")
                    .Date_Deb = dr.Item("JSP_DATE_DEB")
                    .Date_Fin = dr.Item("JSP_DATE_FIN")
                End With
                Return listeJournee(pos)
            End If
        End If
        Return Nothing
    End Function
    Public Sub initfromChpt(ByVal chpt As Champ, Optional ByVal Add As Boolean = False)
        Dim champA As New OleDb.OleDbDataAdapter
        Dim sql As String
        Dim dataresult As New DataSet
        ' GROUP BY over every selected column gives one row for each distinct day definition in
        ' the group, sorted by JSP_ID.
        sql = "SELECT JSP_ID,JSP_NUM_JOUR, JSP_DATE_DEB, JSP_DATE_FIN, JSP_INDIC_VENDREDI, JSP_INDIC_SAMEDI, JSP_INDIC_DIMANCHE " & _
                " FROM conclusions  WHERE GRP_ID=" & chpt.GRP_ID & " GROUP BY JSP_ID,JSP_NUM_JOUR,JSP_DATE_DEB, JSP_DATE_FIN, JSP_INDIC_VENDREDI,JSP_INDIC_SAMEDI, JSP_INDIC_DIMANCHE " & _
        "order by JSP_ID "
        Call ConnecteBase("")
        champA.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        champA.Fill(dataresult)

        If IsNothing(listeJournee) Then
            ReDim Preserve listeJournee(-1)
        End If
        Dim newdim As Integer
        Dim ipos As Integer
        If Add Then
            ' Both arrays are sized from listeJournee's count: with 4 days held and 3 rows, newdim
            ' is 6 and writing starts at index 4.
            newdim = listeJournee.Count + dataresult.Tables(0).Rows.Count - 1
            ipos = listeJournee.Count
            ReDim Preserve listeJournee(newdim)
            ReDim Preserve listeid(newdim)
        Else
            newdim = dataresult.Tables(0).Rows.Count - 1
            ipos = 0
            ' Replace mode rebuilds both arrays; with zero rows newdim is -1 and both arrays
            ' become empty.
            ReDim listeJournee(newdim)
            ReDim listeid(newdim)
        End If
        For Each dr As DataRow In dataresult.Tables(0).Rows
            listeid(ipos) = dr.Item("JSP_ID")
            listeJournee(ipos) = New jsp
            With listeJournee(ipos)
                .NUM_JOUR = dr.Item("JSP_NUM_JOUR")
                .JSP_ID = dr.Item("JSP_ID")
                .Date_Deb = dr.Item("JSP_DATE_DEB")
                .Date_Fin = dr.Item("JSP_DATE_FIN")
                .Vendredi = dr.Item("JSP_INDIC_VENDREDI")
                .Samedi = dr.Item("JSP_INDIC_SAMEDI")
                .Dimanche = dr.Item("JSP_INDIC_DIMANCHE")
            End With
            ipos = ipos + 1
        Next
        dataresult.Dispose()
    End Sub
    Public Sub initfromClub(ByVal STR_ID As Integer, Optional ByVal Add As Boolean = False)
        Dim sql As String
        Dim champA As New OleDb.OleDbDataAdapter
        Dim dataresult As New DataSet
        ' Three UNIONed selects cover the club's teams as GEQ_ID_1, GEQ_ID_2 or GEQ_ID_H in the
        ' current season. UNION drops duplicate day rows, and the final ORDER BY sorts the
        ' combined result.
        sql = "SELECT JSP_ID,JSP_NUM_JOUR, JSP_DATE_DEB, JSP_DATE_FIN, JSP_INDIC_VENDREDI, JSP_INDIC_SAMEDI, JSP_INDIC_DIMANCHE" & _
                " FROM  equipes_champ AS eq1 inner join (conclusions as conc inner join championnats as ch on conc.GRP_ID=ch.GRP_ID) on eq1.GEQ_ID=conc.GEQ_ID_1 WHERE STR_ID=" & STR_ID & " and DS_ID=" & CONST_SAISON & _
                " UNION SELECT JSP_ID,JSP_NUM_JOUR, JSP_DATE_DEB, JSP_DATE_FIN, JSP_INDIC_VENDREDI, JSP_INDIC_SAMEDI, JSP_INDIC_DIMANCHE" & _
                        " FROM  equipes_champ AS eq1 inner join (conclusions as conc inner join championnats as ch on conc.GRP_ID=ch.GRP_ID) on eq1.GEQ_ID=conc.GEQ_ID_2 WHERE STR_ID=" & STR_ID & " and DS_ID=" & CONST_SAISON & _
                        " UNION  SELECT JSP_ID,JSP_NUM_JOUR, JSP_DATE_DEB, JSP_DATE_FIN, JSP_INDIC_VENDREDI, JSP_INDIC_SAMEDI, JSP_INDIC_DIMANCHE" & _
                        " FROM  equipes_champ AS eq1 inner join (conclusions as conc inner join championnats as ch on conc.GRP_ID=ch.GRP_ID) on eq1.GEQ_ID=conc.GEQ_ID_H  WHERE STR_ID=" & STR_ID & " and DS_ID=" & CONST_SAISON & " order by JSP_ID "
        Call ConnecteBase("")
        champA.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        champA.Fill(dataresult)
        If IsNothing(listeJournee) Then
            ReDim Preserve listeJournee(-1)
        End If
        Dim newdim As Integer
        Dim ipos As Integer
        If Add Then
            newdim = listeJournee.Count + dataresult.Tables(0).Rows.Count - 1
            ipos = listeJournee.Count
            ReDim Preserve listeJournee(newdim)
            ReDim Preserve listeid(newdim)
        Else
            newdim = dataresult.Tables(0).Rows.Count - 1
            ipos = 0
            ReDim listeJournee(newdim)
            ReDim listeid(newdim)
        End If
        For Each dr As DataRow In dataresult.Tables(0).Rows
            listeid(ipos) = dr.Item("JSP_ID")
            listeJournee(ipos) = New jsp
            With listeJournee(ipos)
                .NUM_JOUR = dr.Item("JSP_NUM_JOUR")
                .JSP_ID = dr.Item("JSP_ID")
                .Date_Deb = dr.Item("JSP_DATE_DEB")
                .Date_Fin = dr.Item("JSP_DATE_FIN")
                .Vendredi = dr.Item("JSP_INDIC_VENDREDI")
                .Samedi = dr.Item("JSP_INDIC_SAMEDI")
                .Dimanche = dr.Item("JSP_INDIC_DIMANCHE")
            End With
            ipos += 1
        Next
        dataresult.Dispose()
    End Sub
End Class
End Namespace
