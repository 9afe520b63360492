''' <summary>
''' Codes des actions de la feuille de table de beach (valeurs = CODE_ACTION).
''' </summary>
Public Enum ActionFeuille
    Avert = 1
    mn2 = 2
    DISimp = 3
    But = 4
    But7mSRA = 5
    Tir = 6
    TMR = 7
    TMV = 8
    Arret = 9
    MarheChrono = 10
    ArretChrono = 11
    Rég7 = 12
    DIR = 13
    EntreeSpecialiste = 14
    EntreeJoueur = 15
    SortieJoueur = 16
    ProtocoleMedicalSR = 17
    ProtocoleMedicalS = 18
    ProtocoleMedical = 19
    SortieSpecialiste = 20
End Enum
