' Holds a session's login state and selected records as public fields, with empty, Nothing or
' False defaults.
Namespace selrivan
Public Class utilisfeuille
    Public login As String = ""
    Public password As String = ""
    Public lic As lic = Nothing
    Public struct As [struct] = Nothing
    Public struct_simule As [struct] = Nothing
    Public arbitre As Boolean = False
    Public connecte As Boolean = False
    Public OkSelrivan As Boolean = False
End Class
End Namespace
