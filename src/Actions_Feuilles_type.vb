''' <summary>
''' Actions du menu joueur de la feuille de table (valeurs = CODE_ACTION).
''' </summary>
Public Enum Actions_Feuilles_type
    Joueur = 14
    Suspendu = 15
    Suspendu_Temps = 16
    Gardien = 20
End Enum
