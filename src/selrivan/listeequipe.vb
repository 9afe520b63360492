Option Strict Off
Option Explicit On
Imports OleDb
Namespace selrivan
''' <summary>
''' Cache of teams by GEQ_ID. listeid and listeEqu are parallel: the same index holds the id and its
''' team.
''' </summary>
Public Class listeequipe
    Private data As DataG
    Public listeEqu(-1) As equipe
    Private listeid(-1) As Integer
    ''' <summary>
    ''' Must be called before litBaseId, which resolves the championship and structure through data.
    ''' </summary>
    Public Sub dataRef(ByRef dataClass As DataG)
        data = dataClass
    End Sub
    ''' <summary>
    ''' A cached team is returned as the same instance. An unknown id is read from the database and
    ''' added to the cache.
    ''' </summary>
    Public Function chercheID(ByVal GEQ_ID As Integer) As equipe
        Dim elem As Object
        If IsArray(listeid) Then
            elem = Array.IndexOf(listeid, GEQ_ID)
            If elem >= 0 Then
                Return listeEqu(elem)
            Else
                Return litBaseId(GEQ_ID)
            End If
        Else
            Return litBaseId(GEQ_ID)
        End If
    End Function
    Public Function litBaseId(ByVal GEQ_ID As Integer) As equipe
        Dim adapt As New OleDbDataAdapter
        Dim donnee As New DataSet
        Dim rowp As DataRow
        Dim indice As Integer
        Dim req As String = "SELECT GEQ_ID,STR_ID,GEQ_DATE_FORFAIT,GRP_ID,GEQ_NOM,GEQ_NUM, GEQ_INDIC_FORFAIT, GEQ_IS_EXEMPT,CP_ID FROM equipes_champ as geq " &
                  "WHERE (GEQ_ID =" & GEQ_ID & ")"
        ConnecteBase("")

        adapt.SelectCommand = New OleDbCommand(req, connex)
        adapt.Fill(donnee)

        ' An unknown GEQ_ID leaves the table empty, so this line throws and no entry is added.
        rowp = donnee.Tables(0).Rows.Item(0)
        'UpgradeWarning: Couldn't resolve default property of object rowp().
        If Not IsDBNull(rowp.Item("GEQ_ID")) Then
            ' Both arrays grow together so their indexes stay aligned.
            indice = listeid.Count
            ReDim Preserve listeid(indice)
            ReDim Preserve listeEqu(indice)
            listeid(indice) = rowp.Item("GEQ_ID")

            listeEqu(indice) = New equipe
            With listeEqu(indice)
                .GEQ_ID = rowp.Item("GEQ_ID")
                'forfait general
                If Not IsDBNull(rowp.Item("GEQ_INDIC_FORFAIT")) Then .forfaitGal = rowp.Item("GEQ_INDIC_FORFAIT")
                'date forfait général
                If Not IsDBNull(rowp.Item("GEQ_DATE_FORFAIT")) Then .dateForfait = rowp.Item("GEQ_DATE_FORFAIT")

                ' Read without a null check, so GEQ_IS_EXEMPT must be filled.
                .exempt = rowp.Item("GEQ_IS_EXEMPT")

                'championnat
                'UpgradeWarning: Couldn't resolve default property of object rowp().
                If Not IsDBNull(rowp.Item("GRP_ID")) Then
                    .champ = New Champ
                    .champ = data.listechamp.chercheID(rowp.Item("GRP_ID"))
                End If
                'nom equipe
                'UpgradeWarning: Couldn't resolve default property of object rowp().
                If Not IsDBNull(rowp.Item("GEQ_NOM")) Then .nom = rowp.Item("GEQ_NOM")
                'num equipe
                'UpgradeWarning: Couldn't resolve default property of object rowp().
                If Not IsDBNull(rowp.Item("GEQ_NUM")) Then .num = rowp.Item("GEQ_NUM")
                'structure
                'UpgradeWarning: Couldn't resolve default property of object rowp().
                If Not IsDBNull(rowp.Item("STR_ID")) Then
                    .struct = New struct
                    'UpgradeWarning: Couldn't resolve default property of object rowp(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .struct = data.listestructures.chercheID(rowp.Item("STR_ID"))
                End If
                'UpgradeWarning: Couldn't resolve default property of object rowp().
                If Not IsDBNull(rowp.Item("CP_ID")) Then .convention = rowp.Item("CP_ID")
            End With
            'UpgradeWarning: Couldn't resolve default property of object chercheEquipe(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            litBaseId = listeEqu(indice)
        Else
            litBaseId = Nothing
        End If
    End Function

End Class
End Namespace
