' Describes a structure by its id, name, number, type, status, league and committee, with its own
' list of halls, and builds a shared folder path from its type and number.
Namespace selrivan
Public Class struct
    Public STR_ID As Integer
    Public STR_NOM As String
    Public STR_NUM As String
    Public STR_TYP As Integer
    Public SST_STATUT As Integer
    Public STR_LIGUE As Integer
    Public STR_COMITE As Integer
    Public salles As New listesalle
    Public Function RepPartage() As String
        ' Type 1 gives "FDME/"; for type 4 with number "1234567" the path is
        ' "1200000/1234000/1234567/FDME/". Any other type returns empty text, and types 3 and 4
        ' need a STR_NUM of at least 2 or 4 characters.
        Select Case STR_TYP
            Case 1
                Return "FDME/"
            Case 2
                Return STR_NUM & "/FDME/"
            Case 3
                Return STR_NUM.Substring(0, 2) & "00000/" & STR_NUM & "/FDME/"
            Case 4
                Return STR_NUM.Substring(0, 2) & "00000/" & STR_NUM.Substring(0, 4) & "000/" & STR_NUM & "/FDME/"
        End Select
        Return ""
    End Function
End Class
End Namespace
