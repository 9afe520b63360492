' Keeps an in-memory cache of referee records read from the arbitres table, and turns injury
' location codes into readable text. In listearbitre, the arrays listeid, listelicid and listeArb
' are grown together, so one index describes one referee in all three. chercheID and chercheLICID
' look in these arrays first. On a miss they call litBaseId or litBaseLicId, which query the
' database through ConnecteBase and connex, append the new entries and return one of them.
' blessure builds its description from DES_BLESSURE.
Imports SaisieFeuilleHand.FonctionsFeuille


Namespace selrivan
Public Class listearbitre
    ''' <summary>
    ''' The three arrays start empty (upper bound -1) and must always keep the same length, because
    ''' a lookup in listeid or listelicid gives the index used in listeArb.
    ''' </summary>
    Public listeArb() As arb = New arb(-1) {}
    Public listeid() As Integer = New Integer(-1) {}
    Public listelicid() As Integer = New Integer(-1) {}
    ''' <summary>
    ''' Uses LastIndexOf because litBaseId may append several entries for the same IND_ID and
    ''' returns the last one appended, so later lookups find that same entry.
    ''' </summary>
    Public Function chercheID(IND_ID As Integer) As arb
        Dim indx

        ' The fields start as empty arrays, so this test only fails if listeid has been set to
        ' Nothing; an empty array gives -1 and leads to the database read.
        If IsArray(listeid) Then
            indx = Array.LastIndexOf(listeid, IND_ID)
            If indx >= 0 Then
                chercheID = listeArb(indx)
            Else
                chercheID = litBaseId(IND_ID)
            End If
        Else
            chercheID = litBaseId(IND_ID)
        End If
    End Function

    Public Function chercheLICID(LIC_ID As Integer) As arb
        Dim indx
        If IsArray(listeid) Then
            ' IndexOf returns the first cached entry with this license id; -1 means it is not
            ' cached yet and the database is queried.
            indx = Array.IndexOf(listelicid, LIC_ID)
            If indx >= 0 Then
                chercheLICID = listeArb(indx)
            Else
                chercheLICID = litBaseLicId(LIC_ID)
            End If
        Else
            chercheLICID = litBaseLicId(LIC_ID)
        End If
    End Function

    ''' <summary>
    ''' Appends one cache entry per row that has an ARB_ID, in the order set by ORDER BY, and
    ''' returns the entry appended last, or Nothing on no rows or on error.
    ''' </summary>
    Public Function litBaseId(IND_ID As Integer) As arb
        Dim daarb As New OleDb.OleDbDataAdapter
        Dim darow As DataRow
        Dim dsarb As New DataSet
        Dim taillebaseindx As Integer = 0

        Try
            Dim sSql As String
            Dim code As Integer = 0
            ' IND_ID is an Integer, so concatenating it into the WHERE clause can only produce a
            ' number there.
            sSql = "Select ARB_ID, IND_ID, LIC_ID, NJ_ID, ARB_STATUT,ARB_GRADE, ARB_GROUPE, " _
            & " ARB_APPELLATION, NUM_LICENCE, NOM,PRENOM,NOM_EPOUSE,DATE_NAISSANCE,CA_ID," _
            & "DATE_QUALIFICATION,DATE_FIN_VALIDITE,ETAT,QUALITE,MUTATION,NATURE_NAT,IND_SEXE,STR_ID,DS_ID " _
            & "FROM arbitres WHERE (IND_ID =" & IND_ID & ") ORDER BY (QUALITE='QUALIFIE') , (QUALITE='VALIDE') ,DATE_QUALIFICATION DESC"
            ConnecteBase("")

            daarb.SelectCommand = New OleDb.OleDbCommand(sSql, connex)
            daarb.Fill(dsarb)

            If dsarb.Tables(0).Rows.Count > 0 Then
                ' The counter code is advanced before the row is processed, so setting it to the
                ' row count further down ends the loop once the current row is done.
                While code < dsarb.Tables(0).Rows.Count
                    darow = dsarb.Tables(0).Rows(code)
                    code = code + 1
                    If Not IsDBNull(darow("ARB_ID")) Then
                        ' The new index is the current length: with 3 cached entries, ReDim
                        ' Preserve to upper bound 3 gives length 4, and slot 3 is filled in all
                        ' three arrays.
                        taillebaseindx = (listeid.Count)
                        ReDim Preserve listeid(taillebaseindx)
                        ReDim Preserve listeArb(taillebaseindx)
                        ReDim Preserve listelicid(taillebaseindx)
                        listeid(taillebaseindx) = darow("IND_ID")
                        listelicid(taillebaseindx) = darow("LIC_ID")

                        listeArb(taillebaseindx) = New arb
                        With listeArb(taillebaseindx)
                            .ARB_ID = darow("ARB_ID")
                            If Not IsDBNull(darow("ARB_GRADE")) Then .grade = darow("ARB_GRADE")
                            If Not IsDBNull(darow("ARB_GROUPE")) Then .groupe = darow("ARB_GROUPE")
                            If Not IsDBNull(darow("ARB_APPELLATION")) Then .appellation = darow("ARB_APPELLATION")
                            If Not IsDBNull(darow("ARB_STATUT")) Then .statut = darow("ARB_STATUT")

                            If Not IsDBNull(darow("LIC_ID")) Then
                                .lic = New lic
                                .lic.LIC_ID = darow("LIC_ID")
                                .lic.IND_ID = darow("IND_ID")
                                If Not IsDBNull(darow("DATE_NAISSANCE")) Then
                                    ' Age is computed from the birth year only: with CONST_SAISON
                                    ' = 19 and a birth date in 2001, age = 2004 + 19 - 2001 = 22,
                                    ' whatever the month.
                                    .lic.age = (2004 + CONST_SAISON) - darow("DATE_NAISSANCE").year
                                    .lic.dateNaiss = darow("DATE_NAISSANCE")
                                End If
                                If Not IsDBNull(darow("NOM")) Then .lic.nom = darow("NOM")
                                If Not IsDBNull(darow("NOM_EPOUSE")) Then .lic.nom_epouse = darow("NOM_EPOUSE")
                                If Not IsDBNull(darow("PRENOM")) Then .lic.prenom = darow("PRENOM")
                                If Not IsDBNull(darow("IND_SEXE")) Then .lic.sexe = darow("IND_SEXE")

                                'Licence
                                If Not IsDBNull(darow("DATE_FIN_VALIDITE")) Then .lic.Date_FinVal = darow("DATE_FIN_VALIDITE")
                                If Not IsDBNull(darow("DATE_QUALIFICATION")) Then .lic.Date_Qualif = darow("DATE_QUALIFICATION")
                                If Not IsDBNull(darow("ETAT")) Then .lic.Etat = darow("ETAT")
                                If Not IsDBNull(darow("NUM_LICENCE")) Then .lic.NumLicence = darow("NUM_LICENCE")
                                'récupere la liste des qualite
                                If Not IsDBNull(darow("QUALITE")) Then
                                    ' QUALITE holds a comma-separated list, e.g. "A,B" becomes
                                    ' {"A","B"}; pieces are not trimmed, so a space after a comma
                                    ' stays in the value.
                                    Dim dechaine() As String = darow("QUALITE").Split(",")
                                    ReDim .lic.Qualites(dechaine.Length - 1)
                                    For i = 0 To dechaine.Length - 1
                                        .lic.Qualites(i) = dechaine(i)
                                    Next
                                End If

                                If Not IsDBNull(darow("MUTATION")) Then .lic.TypeMut = darow("MUTATION")
                                If Not IsDBNull(darow("NATURE_NAT")) Then .lic.NatureNat = darow("NATURE_NAT")
                                If Not IsDBNull(darow("DS_ID")) Then .lic.saison = darow("DS_ID")
                                ' The structure object comes from the shared structure list
                                ' instead of being built here.
                                If Not IsDBNull(darow("STR_ID")) Then .lic.structlic = Data.listestructures.chercheID(darow("STR_ID"))

                                ' When the license list already knows this LIC_ID, its object
                                ' replaces the one filled in above, and all the license fields
                                ' just read from this row are discarded.
                                If Not IsNothing(Data.listelicencie.chercheID(darow("LIC_ID"))) Then
                                    .lic = (Data.listelicencie.chercheID(darow("LIC_ID")))
                                End If

                                ' Once EstJoueur(True) is true for this row's license, the
                                ' remaining rows are skipped, so this row's entry is the one
                                ' returned.
                                If .lic.EstJoueur(True) Then
                                    code = dsarb.Tables(0).Rows.Count
                                End If

                            End If
                        End With
                    Else
                        ' A row without ARB_ID ends the read with Nothing, but entries appended
                        ' from earlier rows stay in the cache.
                        litBaseId = Nothing
                        Exit Function
                    End If
                End While
                ' taillebaseindx still points at the entry appended last, which becomes the
                ' result.
                If Not IsNothing(listeid(taillebaseindx)) Then
                    litBaseId = listeArb(taillebaseindx)
                Else : litBaseId = Nothing
                End If

            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Errors are reported through traiterreur and the caller receives Nothing, just as for
            ' a miss.
            Call traiterreur(False, "erreur arbitre.litBaseID " & vbCrLf & ex.Message, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same mapping as litBaseId, but only the first returned row is used, with no ORDER BY and no
    ''' EstJoueur check, and exactly one entry is appended.
    ''' </summary>
    Public Function litBaseLicId(LIC_ID As Integer) As arb
        Dim daarb As New OleDb.OleDbDataAdapter
        Dim darow As DataRow
        Dim dsarb As New DataSet
        Dim taillebaseindx As Integer
        Try

            Dim sSql As String
            sSql = "SELECT ARB_ID, IND_ID, LIC_ID, NJ_ID, ARB_STATUT,ARB_GRADE, ARB_GROUPE, " _
            & "ARB_APPELLATION, ARB_APPELLATION, NUM_LICENCE, NOM,PRENOM,NOM_EPOUSE,DATE_NAISSANCE,CA_ID," _
            & "DATE_QUALIFICATION,DATE_FIN_VALIDITE,ETAT,QUALITE,MUTATION,NATURE_NAT,IND_SEXE,STR_ID,DS_ID " _
            & "FROM arbitres WHERE (LIC_ID =" & LIC_ID & ")"
            ConnecteBase("")
            daarb.SelectCommand = New OleDb.OleDbCommand(sSql, connex)
            daarb.Fill(dsarb)

            If dsarb.Tables(0).Rows.Count > 0 Then
                darow = dsarb.Tables(0).Rows(0)
                If Not IsDBNull(darow("ARB_ID")) Then
                    ' Same growth step as in litBaseId: the current length becomes the index of
                    ' the new slot in all three arrays.
                    taillebaseindx = (listeid.Count)
                    ReDim Preserve listeid(taillebaseindx)
                    ReDim Preserve listelicid(taillebaseindx)
                    ReDim Preserve listeArb(taillebaseindx)
                    listeid(taillebaseindx) = darow("IND_ID")
                    listelicid(taillebaseindx) = darow("LIC_ID")
                    listeArb(taillebaseindx) = New arb
                    With listeArb(taillebaseindx)
                        .ARB_ID = darow("ARB_ID")
                        If Not IsDBNull(darow("ARB_GRADE")) Then .grade = darow("ARB_GRADE")
                        If Not IsDBNull(darow("ARB_GROUPE")) Then .groupe = darow("ARB_GROUPE")
                        If Not IsDBNull(darow("ARB_APPELLATION")) Then .appellation = darow("ARB_APPELLATION")
                        If Not IsDBNull(darow("ARB_STATUT")) Then .statut = darow("ARB_STATUT")

                        If Not IsDBNull(darow("LIC_ID")) Then
                            .lic = New lic
                            .lic.LIC_ID = darow("LIC_ID")
                            .lic.IND_ID = darow("IND_ID")
                            If Not IsDBNull(darow("DATE_NAISSANCE")) Then
                                .lic.age = (2004 + CONST_SAISON) - darow("DATE_NAISSANCE").year
                                .lic.dateNaiss = darow("DATE_NAISSANCE")
                            End If
                            If Not IsDBNull(darow("NOM")) Then .lic.nom = darow("NOM")
                            If Not IsDBNull(darow("NOM_EPOUSE")) Then .lic.nom_epouse = darow("NOM_EPOUSE")
                            If Not IsDBNull(darow("PRENOM")) Then .lic.prenom = darow("PRENOM")
                            If Not IsDBNull(darow("IND_SEXE")) Then .lic.sexe = darow("IND_SEXE")

                            'Licence
                            If Not IsDBNull(darow("DATE_FIN_VALIDITE")) Then .lic.Date_FinVal = darow("DATE_FIN_VALIDITE")
                            If Not IsDBNull(darow("DATE_QUALIFICATION")) Then .lic.Date_Qualif = darow("DATE_QUALIFICATION")
                            If Not IsDBNull(darow("ETAT")) Then .lic.Etat = darow("ETAT")
                            If Not IsDBNull(darow("NUM_LICENCE")) Then .lic.NumLicence = darow("NUM_LICENCE")
                            'récupere la liste des qualite
                            If Not IsDBNull(darow("QUALITE")) Then
                                Dim dechaine() As String = darow("QUALITE").Split(",")
                                ReDim .lic.Qualites(dechaine.Length - 1)
                                For i = 0 To dechaine.Length - 1
                                    .lic.Qualites(i) = dechaine(i)
                                Next
                            End If
                            If Not IsDBNull(darow("MUTATION")) Then .lic.TypeMut = darow("MUTATION")
                            If Not IsDBNull(darow("NATURE_NAT")) Then .lic.NatureNat = darow("NATURE_NAT")
                            If Not IsDBNull(darow("DS_ID")) Then .lic.saison = darow("DS_ID")
                            If Not IsDBNull(darow("STR_ID")) Then .lic.structlic = Data.listestructures.chercheID(darow("STR_ID"))

                            ' As in litBaseId, an existing license object from Data.listelicencie
                            ' takes the place of the one built from this row.
                            If Not IsNothing(Data.listelicencie.chercheID(darow("LIC_ID"))) Then .lic = (Data.listelicencie.chercheID(darow("LIC_ID")))

                        End If
                    End With
                    ' The cached entry just created is returned; later calls to chercheLICID for
                    ' this license find it through listelicid.
                    litBaseLicId = listeArb(taillebaseindx)
                Else : litBaseLicId = Nothing
                End If

            Else
                litBaseLicId = Nothing
            End If
        Catch ex As Exception
            ' Any database or conversion error is reported, and the result is Nothing.
            Call traiterreur(False, "erreur arbitre.chercheLICID " & vbCrLf & ex.Message, True)
            litBaseLicId = Nothing
        End Try
    End Function
End Class
''' <summary>
''' Holds one injury: its id, a comment, location codes stored as strings, and two flags for medical
''' intervention and evacuation.
''' </summary>
Public Class blessure
    Public BLE_ID As Integer = 0
    Public commentaire As String = ""
    Public localisation() As String = New String(-1) {}
    Public intervention_med As Boolean = False
    Public evacuation As Boolean = False

    Public Commotions_str() As String = New String(-1) {}
    ''' <summary>
    ''' Starts from "Blessure " and, for each numeric code below DES_BLESSURE.Count, appends that
    ''' description and a comma. For example, with localisation {"2","x","7"} and 5 descriptions,
    ''' only "2" is used, giving "Blessure " &amp; DES_BLESSURE(2).
    ''' </summary>
    Public Function texteblessure() As String
        Try
            texteblessure = "Blessure "
            For Each Str As String In localisation

                ' Non-numeric codes and codes at or above the table size are skipped silently. A
                ' negative code passes the check, and the index error it raises ends in the Catch,
                ' which gives "".
                If IsNumeric(Str) Then
                    If CDbl(Str) < DES_BLESSURE.Count Then texteblessure = texteblessure & DES_BLESSURE(Str) & ","
                End If
            Next

            ' If no description was appended, the result is an empty string rather than the bare
            ' prefix; otherwise the trailing comma is removed.
            If texteblessure <> "Blessure " Then
                texteblessure = texteblessure.Substring(0, texteblessure.Length - 1)
            Else : texteblessure = ""
            End If
        Catch ex As Exception
            Call traiterreur(False, "erreur texteblessure " & vbCrLf & ex.Message, True)
            Return ""
        End Try
    End Function

End Class


End Namespace
