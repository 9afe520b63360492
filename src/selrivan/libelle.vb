' Holds one label record: its type, a numeric id, and short and long texts.
Namespace selrivan
Public Class Libelle
    Public TypeLib As String
    Public Lib_ID As Integer
    Public LibCourt As String
    Public LibLong As String
End Class
End Namespace
