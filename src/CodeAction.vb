''' <summary>
''' Codes des actions de la feuille de table (valeurs = CODE_ACTION).
''' </summary>
Public Enum CodeAction
    Avertissement = 1
    mn2 = 2
    Disqual = 3
    But = 4
    ButR_7m = 5
    tir = 6
    TPSm_R = 7
    TPSm_V = 8
    Arrêt = 9
    AnnulationBut = 10
    AnnulationFaute = 11
    TPSR_R = 12
    disqual_appel = 13
    blessure = 17
    blessure_sans = 18
    blessure_grave = 19
End Enum
