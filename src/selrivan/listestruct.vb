' Keeps the structure records loaded by init in three parallel arrays, where position i of bk,
' listeid and listenum describes the same row, sorted by STR_NUM. chercheID and chercheNum find
' that position by ID or by number and return the matching record, while filtre and RechercheOrg
' use listenum to select records by part of their number. Lookups return Nothing until init has
' filled the arrays.
Namespace selrivan
Public Class listestruct
    Public bk() As [struct]
    Public listeid() As Integer
    Public listenum() As String
    Sub New()
        ' Empty arrays make lookups made before init return Nothing instead of failing.
        ReDim bk(-1)
        ReDim listeid(-1)
        ReDim listenum(-1)
    End Sub

    Function chercheID(STR_ID) As [struct]
        If IsArray(listeid) And IsNumeric(STR_ID) Then
            Dim idx = Array.IndexOf(listeid, STR_ID)
            If idx >= 0 Then
                Return bk(idx)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    Function chercheNum(STR_NUM As String) As [struct]
        If IsArray(listenum) Then
            Dim idx = Array.IndexOf(listenum, STR_NUM)
            If idx >= 0 Then
                Return bk(idx)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Returns Nothing rather than an empty array when nothing matches, and each listenum entry
    ''' needs at least indfiltre plus strfiltre.Length characters; for example, strfiltre "12" with
    ''' indfiltre 1 keeps "0123000".
    ''' </summary>
    Function filtre(strfiltre$, Optional indfiltre% = 0) As [struct]()
        Dim lst() As [struct] = Nothing
        Dim i% = 0, nbtrouve% = 0
        For i = 0 To listenum.Count - 1
            If listenum(i).Substring(indfiltre, strfiltre.Length) = strfiltre Then
                ReDim Preserve lst(nbtrouve)
                lst(nbtrouve) = bk(i)
                nbtrouve += 1
            End If
        Next
        Return lst

    End Function
    Function RechercheOrg(CodeSelrivan$) As [struct]
        Try
            Dim code4chiffre As String, resultat As [struct] = Nothing
            If CodeSelrivan.Length < 5 Then
                CodeSelrivan = "00000"
            End If
            If Not IsNumeric(CodeSelrivan.Substring(1, 4)) Then
                CodeSelrivan = "00000"
            End If
            ' Example: "1234567" gives "2345", so the lookup is for "2345000"; codes shorter than
            ' five characters or not numeric become "0000000".
            code4chiffre = CodeSelrivan.Substring(1, 4) & "000"  ' else on prend seulement le ligue et le comité et code 000
            resultat = chercheNum(code4chiffre)
            If IsNothing(resultat) Then ' aucun
                ' With no match, the result falls back to bk(0), the smallest STR_NUM after init;
                ' with empty arrays this throws, and the Catch returns Nothing.
                resultat = bk(0)
            End If
            Return resultat
        Catch ex As Exception
            traiterreur(False, "erreur listestruct.RechercheOrg " & vbCrLf & ex.Message, True)
            Return Nothing
        End Try
    End Function
    Sub init()
        Dim masque As String
        Dim da As New OleDb.OleDbDataAdapter
        Dim dst As New DataSet
        ConnecteBase("")
        ' The query leaves out rows with nulls in these four columns because they are copied below
        ' without a DBNull check.
        masque = "SELECT * from structures where not isnull(STR_NOM) and not isnull(STR_NUM) and not isnull(TYS_ID) and not isnull(STR_ID) order by STR_NUM"

        da.SelectCommand = New OleDb.OleDbCommand(masque, connex)
        Try
            da.Fill(dst)
            Dim dernier% = dst.Tables(0).Rows.Count - 1
            Dim j% = 0
            ' If Fill fails, this ReDim is never reached, so the arrays keep their previous
            ' contents.
            ReDim bk(dernier), listeid(dernier), listenum(dernier)
            For Each dr As DataRow In dst.Tables(0).Rows
                listeid(j) = dr("STR_ID")
                listenum(j) = dr("STR_NUM")
                bk(j) = New [struct]
                With bk(j)
                    .STR_ID = dr("STR_ID")
                    .STR_NUM = dr("STR_NUM")
                    .STR_NOM = dr("STR_NOM")
                    .STR_TYP = dr("TYS_ID")
                    If Not IsDBNull(dr("SST_STATUT")) Then .SST_STATUT = dr("SST_STATUT")
                    If Not IsDBNull(dr("STR_COMITE")) Then .STR_COMITE = dr("STR_COMITE")
                    If Not IsDBNull(dr("STR_LIGUE")) Then .STR_LIGUE = dr("STR_LIGUE")
                End With
                j += 1
            Next
        Catch ex As Exception
            traiterreur(False, "erreur struct.init " & vbCrLf & ex.StackTrace & vbCrLf & ex.Message, True)
        End Try
        dst.Dispose()
    End Sub
End Class
End Namespace
