' Plain data holder for a convention: its id, structure, name, validity dates, sex, division and
' participant count.
Option Strict Off
Option Explicit On

Namespace selrivan
Public Class conv
    Public CP_ID As Integer
    Public struct As [struct]
    Public nom As String
    Public datedebut As Date
    Public datefin As Date
    Public sexe As Integer
    Public division As Integer
    Public nb_part As Integer
End Class
End Namespace
