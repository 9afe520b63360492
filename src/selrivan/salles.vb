' Models sports halls (salle) and a cache of them (listesalle), keyed by SAL_ID through the
' parallel arrays listeid and listesal. dataRef must be called before litBaseId reads a row that
' has a structure id, because that id is resolved through the shared DataG's listestructures. The
' hall is then also registered in that structure's own listesalle through ajoute. chercheID
' returns a cached hall or loads it from the salles table, and ajoute adds a hall only when its id
' is not already present.
Namespace selrivan
Public Class salle
    Public SAL_ID As Integer = 0
    Public nom As String = ""
    Public homologation As String = ""
    Public cp As Integer = 0
    Public adresse As String = ""
    Public ville As String = ""
    Public telephone As String = ""
    Public fax As String = ""
    Public acces As String = ""
    ''' <summary>
    ''' The owning structure; it stays Nothing when the hall row has no STR_ID, or holds Nothing
    ''' when the structure lookup finds nothing.
    ''' </summary>
    Public structprinc As selrivan.struct = Nothing
End Class
Public Class listesalle
    Public listesal() As salle = {}
    Public listeid() As Integer = {}
    ''' <summary>
    ''' Set by dataRef; litBaseId uses it whenever a hall row carries a STR_ID.
    ''' </summary>
    Private data As DataG
    Public Sub dataRef(ByRef dataClass As DataG)
        data = dataClass
    End Sub
    Public Function chercheID(SAL_ID As Integer) As salle
        ' When listeid is Nothing, the lookup skips the cache and goes straight to the database.
        If IsArray(listeid) Then
            Dim pos As Integer = Array.IndexOf(listeid, SAL_ID)
            If pos >= 0 Then
                Return listesal(pos)
            Else
                Return (litBaseId(SAL_ID))
            End If
        Else
            Return (litBaseId(SAL_ID))
        End If
    End Function
    ''' <summary>
    ''' Reads one hall, appends it to this cache and returns it; it returns Nothing when there is no
    ''' row or SAL_ID is null. It appends without checking the cache, so lookups that must avoid
    ''' duplicates should go through chercheID.
    ''' </summary>
    Public Function litBaseId(SAL_ID As Integer) As salle
        Dim salleA As New OleDb.OleDbDataAdapter
        Dim sql As String
        Dim dataresult As New DataSet
        sql = "SELECT sal.SAL_ID, sal.VILLE, sal.PAYS, sal.SAL_NOM, sal.SAL_NUM_HOMO, sal.SAL_ADRESSE1," &
            "sal.SAL_ADRESSE2,sal.SAL_ADRESSE3,sal.SAL_ADRESSE4, sal.SAL_TELEPHONE, sal.CP,sal.STR_ID FROM salles AS sal WHERE (SAL_ID =" & SAL_ID & ")"

        ConnecteBase("")
        salleA.SelectCommand = New OleDb.OleDbCommand(sql, connex)
        salleA.Fill(dataresult)
        If dataresult.Tables(0).Rows.Count > 0 Then
            Dim dr As DataRow = dataresult.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("SAL_ID")) Then
                Dim pos As Integer = listeid.Count
                ReDim Preserve listeid(pos)
                ReDim Preserve listesal(pos)
                listeid(pos) = dr.Item("SAL_ID")
                listesal(pos) = New salle
                With listesal(pos)
                    .SAL_ID = dr.Item("SAL_ID")
                    ' The non-null address parts are joined in order 1 to 4 with no separator;
                    ' null columns leave the default empty text or 0.
                    If Not IsDBNull(dr.Item("SAL_ADRESSE1")) Then
                        .adresse = dr.Item("SAL_ADRESSE1")
                    End If
                    If Not IsDBNull(dr.Item("SAL_ADRESSE2")) Then
                        .adresse &= dr.Item("SAL_ADRESSE2")
                    End If
                    If Not IsDBNull(dr.Item("SAL_ADRESSE3")) Then
                        .adresse &= dr.Item("SAL_ADRESSE3")
                    End If
                    If Not IsDBNull(dr.Item("SAL_ADRESSE4")) Then
                        .adresse &= dr.Item("SAL_ADRESSE4")
                    End If
                    If Not IsDBNull(dr.Item("CP")) Then
                        .cp = dr.Item("CP")
                    End If
                    If Not IsDBNull(dr.Item("SAL_NOM")) Then
                        .nom = dr.Item("SAL_NOM")
                    End If
                    If Not IsDBNull(dr.Item("SAL_NUM_HOMO")) Then
                        .homologation = dr.Item("SAL_NUM_HOMO")
                    End If
                    If Not IsDBNull(dr.Item("STR_ID")) Then
                        .structprinc = New selrivan.struct
                        ' The shared DataG lookup replaces the struct created just above. When a
                        ' structure is found, the hall is also added to that structure's halls,
                        ' and ajoute ignores it there if its id is already present.
                        .structprinc = data.listestructures.chercheID(dr.Item("STR_ID"))
                        If .structprinc IsNot Nothing Then .structprinc.salles.ajoute(listesal(pos))
                    End If
                    If Not IsDBNull(dr.Item("SAL_TELEPHONE")) Then
                        .telephone = dr.Item("SAL_TELEPHONE")
                    End If
                    If Not IsDBNull(dr.Item("VILLE")) Then
                        .ville = dr.Item("VILLE")
                    End If
                End With
                Return listesal(pos)
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' A SAL_ID that is already held is ignored, so adding the same hall twice keeps the first
    ''' entry. If listeid is Nothing, both arrays are reset to empty before the hall is appended.
    ''' </summary>
    Public Sub ajoute(ByRef salle As salle)
        Dim pos As Integer
        Dim controle As Boolean = True
        If IsArray(listeid) Then
            If Array.IndexOf(listeid, salle.SAL_ID) >= 0 Then
                controle = False
            End If
        Else
            ReDim listeid(-1)
            ReDim listesal(-1)
        End If

        If controle Then
            ' With 2 halls held, pos is 2 and both arrays grow to 3 entries.
            pos = listeid.Count
            ReDim Preserve listeid(pos)
            ReDim Preserve listesal(pos)
            listeid(pos) = salle.SAL_ID
            listesal(pos) = salle
        End If
    End Sub
End Class
End Namespace
