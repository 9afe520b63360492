' Holds public mutable fields that callers set directly, with Raz clearing most of them.
Namespace selrivan
Public Class Frais

    Public lic As lic = Nothing
    Public index_frais As Byte = 0
    Public Indkil As Single = 0
    Public Indfrais As Single = 0
    Public saisi As Boolean = False

    ''' <summary>
    ''' index_frais is not reset here, so it keeps its value.
    ''' </summary>
    Public Sub Raz()

        lic = Nothing
        Indkil = 0
        Indfrais = 0
        saisi = False

    End Sub

End Class
End Namespace
