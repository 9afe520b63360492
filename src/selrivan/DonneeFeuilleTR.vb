' Holds a match sheet's running state: current period, match time, timeout length, and each team's
' timeout totals and per-period counts.
Namespace selrivan
Public Class DonneeFeuilleTR
    Public periode As Byte = 1
    Public TempsMatch As Integer = 0
    Public DureeTimeOut As Integer = 0
    Public NbTotTTOR As Integer = 0
    Public NbTotTTOV As Integer = 0
    ''' <summary>
    ''' Each array has four slots, indexed 0 to 3.
    ''' </summary>
    Public NbTTOR_per(3) As Integer
    Public NbTTOV_per(3) As Integer
    Public Sub InitTTO(ByVal Duree As Integer)
        ' Only the first call sets the duration, and later calls keep it until Raz_Table puts it
        ' back to zero.
        If DureeTimeOut = 0 Then DureeTimeOut = Duree
    End Sub
    Public Sub Raz_Table()
        periode = 1
        TempsMatch = 0
        DureeTimeOut = 0
    End Sub
End Class
End Namespace
