''' <summary>A played match's sheet as the base holds it, signed by the home club and saved as the sheet form saves it.</summary>
Public Module FeuillePrete
    ''' <summary>Writes the .fdme of match CON_ID in the folder (ending with a separator), dated jour when given; runs on the program's thread.</summary>
    Public Function EcritFeuillePrete(conId As Integer, dossier As String, Optional jour As Date = Nothing) As String
        Dim f As feuille = FonctionsFeuille.Data.listefeuille.litBaseId(conId)
        If jour <> Nothing Then f.dateRenc = jour
        f.sign_rec.ACTIVE = True
        Dim xml As New XMLFeuille With {.feuille = f}
        Dim nom As String = f.CreeNomFich(".fdme")
        xml.SauveFeuille(nom, dossier)
        Return dossier & nom
    End Function

    ''' <summary>The messages shown since the first n.</summary>
    Public Function MessagesDepuis(n As Integer) As String
        SyncLock Programme.Messages
            Return String.Join(" | ", Programme.Messages.Skip(n))
        End SyncLock
    End Function
End Module
