''' <summary>Start on an empty folder, login and download of the club's data.</summary>
<Collection("Programme")>
Public Class DemarrageTests
    Private ReadOnly Demarre As ProgrammeDemarre

    ''' <summary>
    ''' xUnit injects the shared fixture, so the program is already started when each test runs.
    ''' </summary>
    Public Sub New(demarre As ProgrammeDemarre)
        Me.Demarre = demarre
    End Sub

    <Fact>
    Public Sub LeDemarrageTelechargeLeClubEtAfficheLeMenu()
        Dim club As selrivan.struct = Programme.Evaluer(Function() Demarre.Principale.util_en_cours.struct)
        ' If no club was loaded, the failure message lists every message the program has shown.
        Assert.True(club IsNot Nothing, String.Join(" | ", Programme.Messages))
        Assert.Equal(101, club.STR_ID)
        ' The download must have filled structures (at least 100 rows), the licences of club 101
        ' and the match conclusions.
        Assert.True(CInt(Programme.Valeur("SELECT count(*) FROM structures")) >= 100)
        Assert.True(CInt(Programme.Valeur("SELECT count(*) FROM licences WHERE STR_ID=101")) > 0)
        Assert.True(CInt(Programme.Valeur("SELECT count(*) FROM conclusions")) > 0)
        Dim etat As String = Programme.Evaluer(Function() Demarre.Principale.LabelEtat.Text)
        Assert.Contains("valmont", etat)
    End Sub

    <Fact>
    Public Sub UneReponseDErreurDuServeurLaisseLaTableEnPlace()
        Programme.Valeur("CREATE TABLE essai_import (A INTEGER)")
        Programme.Valeur("INSERT INTO essai_import (A) VALUES (1)")
        ' The CSV that replace_table would import holds the server's error text instead of data.
        File.WriteAllText(Programme.Evaluer(Function() CONST_REPDATA) & "essai_import.csv", "ERREUR : fonction inconnue")
        ' replace_table must return False and leave the existing single row of the table in place.
        Assert.False(Programme.Evaluer(Function() replace_table("essai_import", "essai_import", "")))
        Assert.Equal(1, CInt(Programme.Valeur("SELECT count(*) FROM essai_import")))
        Programme.Valeur("DROP TABLE essai_import")
    End Sub
End Class
