Public Class Gestion_Erreur_V3

    ''' <summary>
    ''' Codes des actions de la feuille de table de beach (valeurs = CODE_ACTION).
    ''' </summary>
    Public Enum Action_Type_Simplon
        Deux_Minutes = 2
        Disqualifiante_image = 3
        But = 4
        Sept_Metres = 5
        Tir = 6
        Arret = 9
        Debut_Periode = 10
        Fin_Periode = 11
        DIRI = 13
        Autorisation_jeu = 17
        Refus_jeu = 18
        Forfait = 19
    End Enum

End Class
