''' <summary>
''' Defines bit-flag codes for anomalies on a match sheet. Each nonzero code is a distinct power of
''' two, so several can be combined with Or into one Long such as CodeAnomalie and tested with And.
''' For example, 16 Or 64 gives 80, and 80 And 64 is nonzero. CODE_DATE_MYSQL is zero, so it sets no
''' bit. DesAnomalie carries the matching text.
''' </summary>
Public Class Anomalie
    Public Const CODE_AMICAL = 1
    Public Const CODE_SURCLASSEMENT = 2
    Public Const CODE_DOUBLAGE_DTN = 4
    Public Const CODE_INFO = 8
    Public Const CODE_LICENCE = 16
    Public Const CODE_LICENCEABC = 32
    Public Const CODE_POLICE = 64
    Public Const CODE_SECRETEXT = 128
    Public Const CODE_CONVENTION = 256
    Public Const CODE_SCORE = 512

    Public Const CODE_ABS_ARBITRE = 1024
    Public Const CODE_ARBITRE = 2048
    Public Const CODE_DATE_MYSQL = 0
    Public Const CODE_AGEJOUEUR = 8192
    Public Const CODE_SECRETAIRE = 16384
    Public Const CODE_CHRONOMETREUR = 32768
    Public Const CODE_OFFICIEL_BANC = 65536
    Public Const CODE_FRAIS_ARBITRE = 131072
    Public Const CODE_OFFICIEL_CARTE = 262144
    Public Const CODE_RESERVE = 524288
    Public Const CODE_JIPES = 1048576
    Public Const CODE_NBJOU = 2097152
    Public Const CODE_TIRAGE_SORT = 4194304
    Public Const CODE_JAUTO = 8388608
    Public Const CODE_MEDICAL = 16777216
    Public Const CODE_SEXE = 33554432
    Public Const CODE_DOUBLAGE = 67108864
    Public Const CODE_BRULAGE = 134217728

    Public DesAnomalie As String
    Public CodeAnomalie As Long

End Class
