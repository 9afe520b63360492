''' <summary>
''' Actions de sauvegarde (Form_SauveUsb) et actions joueur de la feuille de table.
''' </summary>
Public Enum TypeAction
    SauveFeuille = 1
    determinegardien = 14
    exclusiontemporaire = 15
    finexclusiontemporaire = 16
    passGardien = 20
End Enum
