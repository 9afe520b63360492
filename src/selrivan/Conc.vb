' Holds one match's data: its championship, venue, date, the receiving, visiting and host teams,
' designated officials and sheet. InitClubRencontre reads the structure ids of EqRec, EqVis and
' EqHeb, so those teams and their struct must be set before it is called. It looks up partner
' clubs in clubs_conventions, fills each team's listeclubs and builds the shared ClubRencontre
' array of club ids for the match. Des_rencontre formats the two team names for display.
Imports OleDb
Namespace selrivan
Public Class conc
    Public CON_ID As Integer
    Public REN_ID As Integer
    Public champ As Champ
    Public salle As salle
    Public Journee As jsp
    Public dateRenc As Date
    Public HeureRenc As Date
    Public EqHeb As equipe
    Public EqRec As equipe
    Public EqVis As equipe
    Public ArbDes1 As arb
	Public ArbDes2 As arb
    Public DelDes As lic
    Public SecDes As lic
    Public ChroDes As lic
    Public tuteurDes As lic
	Public SuiveurDes As lic
    Public AccompagnateurDes As lic
    Public AccompagnateurEADes As lic
    Public DelOffDes As lic
    Public feuille As feuille
    Public coderenc As String
    Public statut As Integer
    Public Report As Boolean = False
    Public aller As Boolean = False
    Public inverse As Boolean = False
    Public TrfArb As [struct] = Nothing	 '25/11/2021
    ''' <summary>
    ''' Starts as an empty array (upper bound -1) until InitClubRencontre replaces it.
    ''' </summary>
    Public ClubRencontre(-1) As Integer

    Public Sub InitClubRencontre()
        'cree la liste des clubs pour les 2 equipes 
        'en fonction des conventions
        '04/08/2021
        Dim rowp As DataRow
        Dim req As String
        Dim adapt As OleDbDataAdapter = New OleDbDataAdapter
        Dim donnee As DataSet = New DataSet
        Dim tabClubs As String()
        ReDim Preserve ClubRencontre(0)
        'construction liste structure participante parmi EqRec ,EqVis ,EqHeb
        EqRec.listeclubs = {EqRec.struct.STR_ID}
        EqVis.listeclubs = {EqVis.struct.STR_ID}
        EqHeb.listeclubs = {EqHeb.struct.STR_ID}
        'controle double clubs
        Dim ListeClub As String = CStr(EqRec.struct.STR_ID)
        If EqRec.struct.STR_ID <> EqVis.struct.STR_ID Then ListeClub &= "," & EqVis.struct.STR_ID
        If EqHeb.struct.STR_ID <> EqVis.struct.STR_ID And EqHeb.struct.STR_ID <> EqRec.struct.STR_ID Then ListeClub &= "," & EqHeb.struct.STR_ID
        ' The GROUP BY collapses repeated convention/master pairs, so each partner is appended at
        ' most once per master club.
        req = "SELECT STR_CONV,STR_MASTER from clubs_conventions where STR_MASTER IN(" & ListeClub & ") group by STR_CONV,STR_MASTER"

        ' Opens the shared connection connex, which the adapter command below uses.
        ConnecteBase("")

        adapt.SelectCommand = New OleDbCommand(req, connex)
        adapt.Fill(donnee)

        For Each rowp In donnee.Tables(0).Rows
            'UpgradeWarning: Couldn't resolve default property of object rowp.Item(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If Not IsDBNull(rowp.Item("STR_CONV")) Then
                ' Partner ids are appended with no duplicate check, so when two teams share a
                ' partner club its id can appear twice in ClubRencontre.
                ListeClub &= "," & rowp.Item("STR_CONV")
                ' The three tests are independent, so a row can extend several teams' lists when
                ' those teams share a structure id.
                If rowp.Item("STR_MASTER") = EqRec.struct.STR_ID Then
                    ' Grows the array by one slot and then writes that new last slot. Count is the
                    ' array's element count.
                    ReDim Preserve EqRec.listeclubs(EqRec.listeclubs.Count)
                    EqRec.listeclubs(EqRec.listeclubs.Count - 1) = rowp.Item("STR_CONV")
                End If
                If rowp.Item("STR_MASTER") = EqVis.struct.STR_ID Then
                    ReDim Preserve EqVis.listeclubs(EqVis.listeclubs.Count)
                    EqVis.listeclubs(EqVis.listeclubs.Count - 1) = rowp.Item("STR_CONV")
                End If
                If rowp.Item("STR_MASTER") = EqHeb.struct.STR_ID Then
                    ReDim Preserve EqHeb.listeclubs(EqHeb.listeclubs.Count)
                    EqHeb.listeclubs(EqHeb.listeclubs.Count - 1) = rowp.Item("STR_CONV")
                End If
            End If
        Next
        ' Turns the text list back into integers, e.g. "12,40,55" gives ClubRencontre {12,40,55}.
        tabClubs = ListeClub.Split(","c)
        ' ReDim without Preserve discards the earlier contents, so the array holds exactly the
        ' parsed ids.
        ReDim ClubRencontre(tabClubs.Count - 1)
        For i As Integer = 0 To tabClubs.Count - 1
            ClubRencontre(i) = CInt(tabClubs(i))
        Next
        donnee.Dispose()
    End Sub
    ''' <summary>
    ''' Returns "receiving - visiting", followed by " (code-group)" unless AffCodeSelrivan is False.
    ''' </summary>
    Public Function Des_rencontre(Optional ByVal AffCodeSelrivan As Boolean = True) As String
        Dim Designation As String = ""
        ' With AffCodeSelrivan True, champ must be set, and the result looks like "TeamA - TeamB
        ' (CODE-GROUP)".
        Designation = EqRec.nom & " - " & EqVis.nom
        If AffCodeSelrivan Then Designation &= " (" & champ.CodeSelrivan & "-" & champ.GRP_NOM & ")"
        Return Designation
    End Function
End Class
End Namespace
