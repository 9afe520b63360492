''' <summary>
''' Sorts ButtonFeuille items by Rentree2Mn, earliest first. An item with Rentree2Mn Nothing goes
''' after any item that has a value, and two Nothing values compare equal.
''' </summary>
Class CompareTemps
    Implements IComparer(Of ButtonFeuille)
    Public Function Compare(j1 As ButtonFeuille, j2 As ButtonFeuille) As Integer Implements IComparer(Of ButtonFeuille).Compare
        If IsNothing(j1.Rentree2Mn) And IsNothing(j2.Rentree2Mn) Then Return 0
        If IsNothing(j1.Rentree2Mn) Then Return 1
        If IsNothing(j2.Rentree2Mn) Then Return -1
        If j1.Rentree2Mn > j2.Rentree2Mn Then
            Return 1
        End If
        If j1.Rentree2Mn < j2.Rentree2Mn Then
            Return -1
        End If
        Return 0
    End Function
End Class
