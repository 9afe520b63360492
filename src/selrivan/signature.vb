' Holds licence activation state: flags, a password hash, a licence object and a USB identifier.
Namespace selrivan
Public Class signature
    Public sign_init As Boolean = False
    Public memoActive As Boolean = False
    Public ACTIVE As Boolean = False
    Public MD5_PASSWORD As String = ""
    Public lic As selrivan.lic = Nothing
    Public USB_ID As String = ""

    ''' <summary>
    ''' Clears the licence, identifiers and ACTIVE flag; sign_init and memoActive keep their values.
    ''' </summary>
    Public Sub Raz()
        lic = Nothing
        USB_ID = ""
        MD5_PASSWORD = ""
        ACTIVE = False
    End Sub
End Class
End Namespace
