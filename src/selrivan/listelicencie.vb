' Keeps licence records (lic objects) in memory and loads them on demand from an OleDb database
' through the shared connection connex, with ConnecteBase called before each query. Entries live
' in two parallel arrays, listeLic and listeid, which are grown, trimmed or reset together so that
' the same index refers to the same entry in both. Single-record lookups append one entry and
' return it, falling back from the licences table to suiveur_delegue and then arbitres. Bulk
' readers rebuild or extend the whole list and skip repeated LIC_ID values. Structure references
' go through the DataG given to dataRef, which must be set before any read that meets an STR_ID.
Imports OleDb.OleDbConnection
Namespace selrivan
Public Class listelicencie
    ''' <summary>
    ''' Public so callers can read entries directly. Index i always pairs with listeid(i), so code
    ''' that writes here from outside must keep listeid in step, or the lookups and duplicate tests
    ''' that go through listeid will no longer match.
    ''' </summary>
    Public listeLic() As lic
    ''' <summary>
    ''' Key searched by Array.IndexOf for lookups and duplicate tests. AddLic, Add and the bulk
    ''' readers store LIC_ID here. The single-record readers (chercheIND_ID, chercheNUM, litBaseId
    ''' and the Tech and Arb variants) store the row's IND_ID.
    ''' </summary>
    Private listeid() As Integer
    ''' <summary>
    ''' Set only by dataRef or Copy. Every use of data.listestructures sits inside a Try, so while
    ''' data is Nothing those uses throw and the error ends up in traiterreur.
    ''' </summary>
    Private data As DataG
    Public Sub New()

        ' ReDim to -1 gives zero-length arrays rather than Nothing, so Count returns 0 and
        ' Array.IndexOf can run before anything is loaded; data is left unset until dataRef.
        ReDim listeLic(-1)
        ReDim listeid(-1)

    End Sub
    ''' <summary>
    ''' Empties both arrays but keeps the data reference, so the instance can be refilled without
    ''' another dataRef call.
    ''' </summary>
    Public Sub Clear()
        ReDim listeLic(-1)
        ReDim listeid(-1)
    End Sub
    ''' <summary>
    ''' Appends the given entry as it is, keyed by its LIC_ID. An entry whose LIC_ID is zero or
    ''' negative, including an id handed out by GenereID, is silently not stored.
    ''' </summary>
    Public Sub AddLic(ByVal Licencie As selrivan.lic)
        Dim Length As Integer
        If Licencie.LIC_ID > 0 Then
            ' Length is the current count and so also the new last index: with 3 entries both
            ' arrays grow to indexes 0..3 and the new entry lands at index 3.
            Length = listeLic.Count
            ReDim Preserve listeid(Length)
            ReDim Preserve listeLic(Length)
            listeid(Length) = Licencie.LIC_ID
            listeLic(Length) = Licencie


        End If
    End Sub
    ''' <summary>
    ''' Overwrites the destination's arrays and data reference with this list's, dropping whatever
    ''' the destination held. Array.Copy copies each slot value; the lic objects are not rebuilt.
    ''' </summary>
    Public Sub Copy(ByRef listedesti As listelicencie)
        ' IdC is the last index. For an empty list it is -1, so both ReDim calls produce empty
        ' arrays and both Array.Copy calls copy zero elements.
        Dim IdC As Integer = listeLic.Count - 1
        Try
            With listedesti

                .data = data
                ReDim .listeid(IdC)
                ReDim .listeLic(IdC)
                Array.Copy(listeLic, .listeLic, IdC + 1)
                Array.Copy(listeid, .listeid, IdC + 1)

            End With
        Catch ex As Exception
            ' Errors, such as a Nothing destination failing on the first member access inside
            ' With, are reported rather than rethrown, so the caller gets no signal other than
            ' traiterreur.
            traiterreur(False, "erreur listelicencie.copy " & ex.StackTrace & vbCrLf & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Merges listeadd into this list. Current entries stay first, and only entries whose LIC_ID is
    ''' not yet in listeid are appended. With testmajeur True, an entry must also pass
    ''' EstMajeur(Date.MinValue). Each accepted id is written to listeid before the next check, so
    ''' repeats inside listeadd itself are added once.
    ''' </summary>
    Public Sub Add(ByRef listeadd As listelicencie, Optional ByVal testmajeur As Boolean = False)
        Dim ID_Max, ID_MIN As Integer
        Try
            ' The arrays are first grown to the largest possible size, current count plus
            ' listeadd's count, so the loop can write without resizing. For example, 3 current
            ' entries and 4 to merge give ID_MIN = 3 and indexes 0..6.
            ID_Max = listeadd.listeid.Count - 1
            ID_MIN = listeid.Count
            ReDim Preserve listeid(ID_Max + ID_MIN)
            ReDim Preserve listeLic(ID_Max + ID_MIN)
            For Each licAjout As lic In listeadd.listeLic
                ' VB's Or evaluates both operands, so EstMajeur runs for every candidate even when
                ' testmajeur is False. Its result only decides the outcome when testmajeur is
                ' True.
                If Array.IndexOf(listeid, licAjout.LIC_ID) < 0 AndAlso (Not testmajeur Or licAjout.EstMajeur(Date.MinValue)) Then
                    listeid(ID_MIN) = licAjout.LIC_ID
                    listeLic(ID_MIN) = licAjout
                    ' ID_MIN is the next free slot and, after the loop, the number of entries
                    ' kept.
                    ID_MIN = ID_MIN + 1
                End If
            Next
            ' Trims the unused tail. Continuing the example, if one of the 4 was already present,
            ' ID_MIN ends at 6 and both arrays shrink to indexes 0..5. If nothing is kept at all,
            ' both are reset to empty arrays.
            If ID_MIN > 0 Then
                ReDim Preserve listeid(ID_MIN - 1)
                ReDim Preserve listeLic(ID_MIN - 1)
            Else
                ReDim listeid(-1)
                ReDim listeLic(-1)
            End If
        Catch ex As Exception
            ' ID_MIN is included in the message to show how far the merge got before the failure.
            traiterreur(False, "erreur listelicencie.Add " & ID_MIN & vbCrLf & ex.StackTrace & vbCrLf & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Hands out decreasing negative ids for records not yet in the database. The last id is cached
    ''' in LIC_ID_MIN, so the database is read only while that cache is zero or positive, normally
    ''' on the first call.
    ''' </summary>
    Public Function GenereID() As Integer
        Try
            If LIC_ID_MIN >= 0 Then
                Dim cmd = New OleDb.OleDbCommand
                ' Takes the smallest LIC_ID across BLESSURES_BLE, LICENCES and SIGNATURES_SGN, so
                ' a generated id lies below every negative id already stored in any of the three
                ' tables.
                Dim strsql As String = "SELECT MIN(LIC_ID) FROM (SELECT LIC_ID " & _
                    " FROM BLESSURES_BLE union SELECT LIC_ID from  LICENCES " & _
                    " UNION SELECT LIC_ID from  SIGNATURES_SGN)"
                ConnecteBase("")
                cmd.Connection = connex
                cmd.CommandText = strsql
                LIC_ID_MIN = CInt(cmd.ExecuteScalar)
                ' For example, a stored minimum of -5 gives -6, and a minimum of 12 or 0 gives -1.
                ' In both cases later calls step down from there: -7, -8 or -2, -3.
                If LIC_ID_MIN < 0 Then
                    LIC_ID_MIN -= 1
                Else
                    LIC_ID_MIN = -1
                End If


            Else
                ' Cached path: no query, just one below the last id handed out.
                LIC_ID_MIN -= 1
            End If
            Return LIC_ID_MIN

        Catch
            ' Any failure returns 0. One example is a NULL minimum that CInt cannot convert.
            ' LIC_ID_MIN is left unchanged, so if it was still non-negative the next call queries
            ' the database again.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Stores the DataG whose listestructures resolves every STR_ID. Call it right after New, since
    ''' the constructor leaves data unset and most readers need it.
    ''' </summary>
    Public Sub dataRef(ByRef dataClass As DataG)
        data = dataClass
    End Sub
    ''' <summary>
    ''' Returns the stored entry whose listeid value equals the argument. Otherwise it reads the
    ''' record through litBaseId, which also appends it to the list.
    ''' </summary>
    Public Function chercheID(ByVal LIC_ID As Integer) As selrivan.lic
        If IsArray(listeid) = True Then
            ' IndexOf returns the first matching position or -1, so with repeated keys the
            ' earliest entry wins.
            Dim nbre = Array.IndexOf(listeid, LIC_ID)

            If nbre >= 0 Then
                chercheID = listeLic(nbre)
            Else
                chercheID = litBaseId(LIC_ID)
            End If


        Else
            chercheID = Nothing
        End If
    End Function
    ''' <summary>
    ''' Finds a person's licence for the current season by IND_ID, together with any arbitres and
    ''' joueurs_dtn row for the same LIC_ID, then appends and returns it. Without exactly one
    ''' matching row it tries suiveur_delegue through litBaseIndIdTech, then arbitres through
    ''' litBaseIndIdArb.
    ''' </summary>
    Public Function chercheIND_ID(ByVal IND_ID As Integer) As selrivan.lic
        Dim strsql As String
        Dim adt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim Length As Integer
        Try
            ' The LEFT joins keep the licence row even when no arbitres or joueurs_dtn row exists.
            ' The columns from those tables then come back as DBNull, which the IsDBNull tests
            ' below skip. DS_ID is fixed to CONST_SAISON.
            strsql = "SELECT lic.LIC_ID, lic.IND_ID, lic.DS_ID, lic.STR_ID," &
          " lic.NUM_LICENCE,lic.NOM,lic.PRENOM,lic.NOM_EPOUSE,lic.DATE_NAISSANCE,lic.CA_ID,lic.DATE_QUALIFICATION," &
          " lic.QUALITE, lic.DATE_FIN_VALIDITE,lic.IND_SEXE, lic.ETAT,lic.MUTATION,lic.NATURE_NAT," &
          "arb.ARB_ID,arb.NJ_ID,arb.ARB_STATUT,arb.ARB_GRADE,arb.ARB_GROUPE,arb.ARB_APPELLATION," &
          " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU" &
          " FROM (licences AS lic LEFT join arbitres as arb on (lic.LIC_ID=arb.LIC_ID))" &
          " LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID) " &
          " WHERE (lic.IND_ID =" & IND_ID & ") " &
           " and lic.DS_ID=" & CONST_SAISON
            ConnecteBase("")

            adt.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            adt.Fill(ds)
            ' Exactly one row is required. Zero rows and several rows both go to the fallback
            ' readers.
            If ds.Tables(0).Rows.Count = 1 Then
                dw = ds.Tables(0).Rows(0) 'on a trouve un seule id
                If Not IsDBNull(dw.Item("LIC_ID")) Then
                    ' The slot is reserved before any field is read, so Length is both the
                    ' previous count and the index of the new entry.
                    Length = listeid.Count
                    ReDim Preserve listeid(Length)
                    ReDim Preserve listeLic(Length)
                    ' listeid receives IND_ID here, not LIC_ID. Later searches through listeid
                    ' (chercheID, Add and the duplicate tests) compare against this value.
                    listeid(Length) = dw.Item("IND_ID")
                    listeLic(Length) = New selrivan.lic

                    With listeLic(Length)
                        .LIC_ID = dw.Item("LIC_ID")
                        .IND_ID = dw.Item("IND_ID")


                        If Not IsDBNull(dw.Item("DATE_NAISSANCE")) Then
                            ' Only the birth year counts. With CONST_SAISON at 20 and a birth date
                            ' anywhere in 2010, age = 2004 + 20 - 2010 = 14.
                            .age = 2004 + CONST_SAISON - dw.Item("DATE_NAISSANCE").year

                            .dateNaiss = dw.Item("DATE_NAISSANCE")
                        End If

                        If Not IsDBNull(dw.Item("NOM")) Then .nom = dw.Item("NOM")
                        If Not IsDBNull(dw.Item("NOM_EPOUSE")) Then .nom_epouse = dw.Item("NOM_EPOUSE")
                        If Not IsDBNull(dw.Item("PRENOM")) Then .prenom = dw.Item("PRENOM")
                        If Not IsDBNull(dw.Item("IND_SEXE")) Then .sexe = dw.Item("IND_SEXE")
                        If Not IsDBNull(dw.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = dw.Item("DATE_FIN_VALIDITE")
                        If Not IsDBNull(dw.Item("DATE_QUALIFICATION")) Then .Date_Qualif = dw.Item("DATE_QUALIFICATION")
                        If Not IsDBNull(dw.Item("ETAT")) Then .Etat = dw.Item("ETAT")
                        If Not IsDBNull(dw.Item("NUM_LICENCE")) Then .NumLicence = dw.Item("NUM_LICENCE")
                        If Not IsDBNull(dw.Item("QUALITE")) Then
                            ' QUALITE holds comma-separated integers, so "3,7" becomes Qualites =
                            ' {3, 7}. Any piece CInt cannot convert, such as the empty piece left
                            ' by "3,", throws and lands in the Catch.
                            Dim quali() As String = dw.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i As Integer = 0 To quali.Length - 1
                                .Qualites(i) = CInt(quali(i))
                            Next
                        End If
                        If Not IsDBNull(dw.Item("MUTATION")) Then .TypeMut = dw.Item("MUTATION")
                        If Not IsDBNull(dw.Item("NATURE_NAT")) Then .NatureNat = dw.Item("NATURE_NAT")
                        If Not IsDBNull(dw.Item("DS_ID")) Then .saison = dw.Item("DS_ID")
                        ' Needs data set through dataRef. The structure object comes from the
                        ' in-memory structure list, not from this query.
                        If Not IsDBNull(dw.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(dw.Item("STR_ID"))
                        If Not IsDBNull(dw.Item("ARB_ID")) Then
                            ' dataarb exists only when the LEFT join found an arbitres row, and
                            ' its lic field points back to this same entry, so the two reference
                            ' each other.
                            .dataarb = New selrivan.arb
                            .dataarb.lic = listeLic(Length)
                            .dataarb.ARB_ID = dw.Item("ARB_ID")
                            If Not IsDBNull(dw.Item("NJ_ID")) Then .dataarb.NivJeu = dw.Item("NJ_ID")
                            If Not IsDBNull(dw.Item("ARB_STATUT")) Then .dataarb.statut = dw.Item("ARB_STATUT")
                            If Not IsDBNull(dw.Item("ARB_GRADE")) Then .dataarb.grade = dw.Item("ARB_GRADE")
                            If Not IsDBNull(dw.Item("ARB_GROUPE")) Then .dataarb.groupe = dw.Item("ARB_GROUPE")
                            If Not IsDBNull(dw.Item("ARB_APPELLATION")) Then .dataarb.appellation = dw.Item("ARB_APPELLATION")
                        End If
                        If Not IsDBNull(dw.Item("DEL_JIPES")) Then .Jipes = dw.Item("DEL_JIPES")
                        If Not IsDBNull(dw.Item("DEL_DTN")) Then .Dtn = dw.Item("DEL_DTN")
                        If Not IsDBNull(dw.Item("DEL_CERTIF")) Then .Certif = dw.Item("DEL_CERTIF")
                        If Not IsDBNull(dw.Item("NIVEAU")) Then .Niveau = dw.Item("NIVEAU")



                    End With

                    Return listeLic(Length)
                Else
                    Return Nothing
                End If
            Else
                ' Fallback order is suiveur_delegue first, then arbitres. Each returns Nothing
                ' when it finds no row.
                If IsNothing(litBaseIndIdTech(IND_ID)) Then
                    Return litBaseIndIdArb(IND_ID)
                Else
                    Return litBaseIndIdTech(IND_ID)
                End If
            End If

        Catch ex As Exception
            ' Any error, for instance data not set or an unconvertible QUALITE piece, is reported
            ' and the caller receives Nothing.
            traiterreur(True, "erreur listelicencie.chercheNum " & ex.Message & vbCrLf & ex.StackTrace, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same lookup and field mapping as chercheIND_ID, keyed by licence number within the current
    ''' season, but with no fallback: anything other than exactly one row returns Nothing.
    ''' </summary>
    Public Function chercheNUM(ByVal NUMLIC As String) As selrivan.lic
        Dim strsql As String
        Dim adt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim Length As Integer
        Try
            Dim licencie = NUMLIC
            ' The number is passed as a parameter rather than concatenated. OleDb binds parameters
            ' by position, so the single ? is filled by the one AddWithValue below, and the name
            ' given there is only a label.
            strsql = "SELECT lic.LIC_ID, lic.IND_ID, lic.DS_ID, lic.STR_ID," &
                " lic.NUM_LICENCE,lic.NOM,lic.PRENOM,lic.NOM_EPOUSE,lic.DATE_NAISSANCE,lic.CA_ID,lic.DATE_QUALIFICATION," &
                " lic.QUALITE, lic.DATE_FIN_VALIDITE,lic.IND_SEXE, lic.ETAT,lic.MUTATION,lic.NATURE_NAT," &
                "arb.ARB_ID,arb.NJ_ID,arb.ARB_STATUT,arb.ARB_GRADE,arb.ARB_GROUPE,arb.ARB_APPELLATION," &
                " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU" &
                " FROM (licences AS lic LEFT join arbitres as arb on (lic.LIC_ID=arb.LIC_ID))" &
                " LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID) " &
                " WHERE (lic.NUM_LICENCE =?) " &
                " and lic.DS_ID=" & CONST_SAISON
            ConnecteBase("")

            adt.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            ' If(licencie, "") turns a Nothing number into an empty string before binding, so the
            ' query still runs.
            adt.SelectCommand.Parameters.AddWithValue("@NUM_LICENCE", If(licencie, ""))
            adt.Fill(ds)
            If ds.Tables(0).Rows.Count = 1 Then
                dw = ds.Tables(0).Rows(0) 'on a trouve un seule id
                If Not IsDBNull(dw.Item("LIC_ID")) Then
                    Length = listeid.Count
                    ReDim Preserve listeid(Length)
                    ReDim Preserve listeLic(Length)
                    listeid(Length) = dw.Item("IND_ID")
                    listeLic(Length) = New selrivan.lic

                    With listeLic(Length)
                        .LIC_ID = dw.Item("LIC_ID")
                        .IND_ID = dw.Item("IND_ID")


                        If Not IsDBNull(dw.Item("DATE_NAISSANCE")) Then
                            .age = 2004 + CONST_SAISON - dw.Item("DATE_NAISSANCE").year

                            .dateNaiss = dw.Item("DATE_NAISSANCE")
                        End If

                        If Not IsDBNull(dw.Item("NOM")) Then .nom = dw.Item("NOM")
                        If Not IsDBNull(dw.Item("NOM_EPOUSE")) Then .nom_epouse = dw.Item("NOM_EPOUSE")
                        If Not IsDBNull(dw.Item("PRENOM")) Then .prenom = dw.Item("PRENOM")
                        If Not IsDBNull(dw.Item("IND_SEXE")) Then .sexe = dw.Item("IND_SEXE")
                        If Not IsDBNull(dw.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = dw.Item("DATE_FIN_VALIDITE")
                        If Not IsDBNull(dw.Item("DATE_QUALIFICATION")) Then .Date_Qualif = dw.Item("DATE_QUALIFICATION")
                        If Not IsDBNull(dw.Item("ETAT")) Then .Etat = dw.Item("ETAT")
                        If Not IsDBNull(dw.Item("NUM_LICENCE")) Then .NumLicence = dw.Item("NUM_LICENCE")
                        If Not IsDBNull(dw.Item("QUALITE")) Then
                            Dim quali() As String = dw.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i As Integer = 0 To quali.Length - 1
                                .Qualites(i) = CInt(quali(i))
                            Next
                        End If
                        If Not IsDBNull(dw.Item("MUTATION")) Then .TypeMut = dw.Item("MUTATION")
                        If Not IsDBNull(dw.Item("NATURE_NAT")) Then .NatureNat = dw.Item("NATURE_NAT")
                        If Not IsDBNull(dw.Item("DS_ID")) Then .saison = dw.Item("DS_ID")
                        If Not IsDBNull(dw.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(dw.Item("STR_ID"))
                        If Not IsDBNull(dw.Item("ARB_ID")) Then
                            .dataarb = New selrivan.arb
                            .dataarb.lic = listeLic(Length)
                            .dataarb.ARB_ID = dw.Item("ARB_ID")
                            If Not IsDBNull(dw.Item("NJ_ID")) Then .dataarb.NivJeu = dw.Item("NJ_ID")
                            If Not IsDBNull(dw.Item("ARB_STATUT")) Then .dataarb.statut = dw.Item("ARB_STATUT")
                            If Not IsDBNull(dw.Item("ARB_GRADE")) Then .dataarb.grade = dw.Item("ARB_GRADE")
                            If Not IsDBNull(dw.Item("ARB_GROUPE")) Then .dataarb.groupe = dw.Item("ARB_GROUPE")
                            If Not IsDBNull(dw.Item("ARB_APPELLATION")) Then .dataarb.appellation = dw.Item("ARB_APPELLATION")
                        End If
                        If Not IsDBNull(dw.Item("DEL_JIPES")) Then .Jipes = dw.Item("DEL_JIPES")
                        If Not IsDBNull(dw.Item("DEL_DTN")) Then .Dtn = dw.Item("DEL_DTN")
                        If Not IsDBNull(dw.Item("DEL_CERTIF")) Then .Certif = dw.Item("DEL_CERTIF")
                        If Not IsDBNull(dw.Item("NIVEAU")) Then .Niveau = dw.Item("NIVEAU")



                    End With

                    Return listeLic(Length)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If


        Catch ex As Exception
            traiterreur(True, "erreur listelicencie.chercheNum " & ex.Message & vbCrLf & ex.StackTrace, True)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads one licence by LIC_ID from licences with no season filter, then appends and returns
    ''' it. If licences has no row, it tries suiveur_delegue and then arbitres with the same LIC_ID.
    ''' chercheID relies on it for ids not yet in the list.
    ''' </summary>
    Public Function litBaseId(ByVal LIC_ID As Integer) As lic
        Dim adt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim Length As Integer

        Dim strsql = "SELECT lic.LIC_ID, lic.IND_ID, lic.DS_ID, lic.STR_ID," &
           " lic.NUM_LICENCE,lic.NOM,lic.PRENOM,lic.NOM_EPOUSE,lic.DATE_NAISSANCE,lic.CA_ID,lic.DATE_QUALIFICATION," &
           " lic.QUALITE, lic.DATE_FIN_VALIDITE,lic.IND_SEXE, lic.ETAT,lic.MUTATION,lic.NATURE_NAT," &
           "arb.ARB_ID,arb.NJ_ID,arb.ARB_STATUT,arb.ARB_GRADE,arb.ARB_GROUPE,arb.ARB_APPELLATION," &
           " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU,lic.DATE_MAJ" &
           " FROM (licences AS lic LEFT join arbitres as arb on (lic.LIC_ID=arb.LIC_ID)) " &
           " LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID) " &
           " WHERE (lic.LIC_ID =" & LIC_ID & ")"
        Try
            ConnecteBase("")

            adt.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            adt.Fill(ds)
            ' Any positive row count is accepted and only the first row is used, unlike the
            ' exactly-one rule of chercheIND_ID.
            If ds.Tables(0).Rows.Count > 0 Then
                dw = ds.Tables(0).Rows(0) 'on a trouve un seule id
                ' A DBNull LIC_ID returns Nothing without trying the fallbacks, which only run
                ' when there are no rows at all.
                If Not IsDBNull(dw.Item("LIC_ID")) Then
                    Length = listeid.Count
                    ReDim Preserve listeid(Length)
                    ReDim Preserve listeLic(Length)
                    listeid(Length) = dw.Item("IND_ID")
                    listeLic(Length) = New selrivan.lic

                    With listeLic(Length)
                        .LIC_ID = dw.Item("LIC_ID")
                        .IND_ID = dw.Item("IND_ID")


                        If Not IsDBNull(dw.Item("DATE_NAISSANCE")) Then
                            .age = 2004 + CONST_SAISON - dw.Item("DATE_NAISSANCE").year

                            .dateNaiss = dw.Item("DATE_NAISSANCE")
                        End If

                        If Not IsDBNull(dw.Item("NOM")) Then .nom = dw.Item("NOM")
                        If Not IsDBNull(dw.Item("NOM_EPOUSE")) Then .nom_epouse = dw.Item("NOM_EPOUSE")
                        If Not IsDBNull(dw.Item("PRENOM")) Then .prenom = dw.Item("PRENOM")
                        If Not IsDBNull(dw.Item("IND_SEXE")) Then .sexe = dw.Item("IND_SEXE")
                        If Not IsDBNull(dw.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = dw.Item("DATE_FIN_VALIDITE")
                        If Not IsDBNull(dw.Item("DATE_QUALIFICATION")) Then .Date_Qualif = dw.Item("DATE_QUALIFICATION")
                        If Not IsDBNull(dw.Item("ETAT")) Then .Etat = dw.Item("ETAT")
                        If Not IsDBNull(dw.Item("NUM_LICENCE")) Then .NumLicence = dw.Item("NUM_LICENCE")
                        If Not IsDBNull(dw.Item("QUALITE")) Then
                            Dim quali() As String = dw.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i As Integer = 0 To quali.Length - 1
                                .Qualites(i) = CInt(quali(i))
                            Next
                        End If
                        If Not IsDBNull(dw.Item("MUTATION")) Then .TypeMut = dw.Item("MUTATION")
                        If Not IsDBNull(dw.Item("NATURE_NAT")) Then .NatureNat = dw.Item("NATURE_NAT")
                        If Not IsDBNull(dw.Item("DS_ID")) Then .saison = dw.Item("DS_ID")
                        If Not IsDBNull(dw.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(dw.Item("STR_ID"))
                        If Not IsDBNull(dw.Item("ARB_ID")) Then
                            .dataarb = New selrivan.arb
                            .dataarb.lic = listeLic(Length)
                            .dataarb.ARB_ID = dw.Item("ARB_ID")
                            If Not IsDBNull(dw.Item("NJ_ID")) Then .dataarb.NivJeu = dw.Item("NJ_ID")
                            If Not IsDBNull(dw.Item("ARB_STATUT")) Then .dataarb.statut = dw.Item("ARB_STATUT")
                            If Not IsDBNull(dw.Item("ARB_GRADE")) Then .dataarb.grade = dw.Item("ARB_GRADE")
                            If Not IsDBNull(dw.Item("ARB_GROUPE")) Then .dataarb.groupe = dw.Item("ARB_GROUPE")
                            If Not IsDBNull(dw.Item("ARB_APPELLATION")) Then .dataarb.appellation = dw.Item("ARB_APPELLATION")
                        End If
                        If Not IsDBNull(dw.Item("DEL_JIPES")) Then .Jipes = dw.Item("DEL_JIPES")
                        If Not IsDBNull(dw.Item("DEL_DTN")) Then .Dtn = dw.Item("DEL_DTN")
                        If Not IsDBNull(dw.Item("DEL_CERTIF")) Then .Certif = dw.Item("DEL_CERTIF")
                        If Not IsDBNull(dw.Item("NIVEAU")) Then .Niveau = dw.Item("NIVEAU")
                        ' DATE_MAJ is selected only in this single-record query. Among the bulk
                        ' readers, DateMaj is also filled by litfromSTR and lit_joueurs_DTN.
                        If Not IsDBNull(dw.Item("DATE_MAJ")) Then .DateMaj = dw.Item("DATE_MAJ")


                    End With

                    Return listeLic(Length)
                Else
                    Return Nothing
                End If
            Else
                If IsNothing(litBaseIdTech(LIC_ID)) Then
                    Return litBaseIdArb(LIC_ID)
                Else
                    Return litBaseIdTech(LIC_ID)
                End If

            End If


        Catch ex As Exception
            traiterreur(True, "erreur listelicencie.litBaseID " & ex.Message & vbCrLf & ex.StackTrace, True)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reads a person's row from suiveur_delegue by IND_ID, with the same arbitres and joueurs_dtn
    ''' joins and field mapping as the licences readers, then appends and returns it. There is no
    ''' season filter and no further fallback.
    ''' </summary>
    Public Function litBaseIndIdTech(ByVal IND_ID As Integer) As lic
        Dim adt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim Length As Integer

        Dim strsql = "SELECT lic.LIC_ID, lic.IND_ID, lic.DS_ID, lic.STR_ID," &
           " lic.NUM_LICENCE,lic.NOM,lic.PRENOM,lic.NOM_EPOUSE,lic.DATE_NAISSANCE,lic.CA_ID,lic.DATE_QUALIFICATION," &
           " lic.QUALITE, lic.DATE_FIN_VALIDITE,lic.IND_SEXE, lic.ETAT,lic.MUTATION,lic.NATURE_NAT," &
           "arb.ARB_ID,arb.NJ_ID,arb.ARB_STATUT,arb.ARB_GRADE,arb.ARB_GROUPE,arb.ARB_APPELLATION, " &
           " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU" &
           " FROM (suiveur_delegue AS lic LEFT join arbitres as arb on (lic.LIC_ID=arb.LIC_ID)) " &
           " LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID) " &
           " WHERE (lic.IND_ID =" & IND_ID & ")"
        Try
            ConnecteBase("")

            adt.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            adt.Fill(ds)
            ' Several rows may match one IND_ID, since no season is given. Only the first row
            ' returned by the query is kept.
            If ds.Tables(0).Rows.Count > 0 Then
                dw = ds.Tables(0).Rows(0) 'on a trouve un seule id
                If Not IsDBNull(dw.Item("LIC_ID")) Then
                    Length = listeid.Count
                    ReDim Preserve listeid(Length)
                    ReDim Preserve listeLic(Length)
                    listeid(Length) = dw.Item("IND_ID")
                    listeLic(Length) = New selrivan.lic

                    With listeLic(Length)
                        .LIC_ID = dw.Item("LIC_ID")
                        .IND_ID = dw.Item("IND_ID")


                        If Not IsDBNull(dw.Item("DATE_NAISSANCE")) Then
                            .age = 2004 + CONST_SAISON - dw.Item("DATE_NAISSANCE").year

                            .dateNaiss = dw.Item("DATE_NAISSANCE")
                        End If

                        If Not IsDBNull(dw.Item("NOM")) Then .nom = dw.Item("NOM")
                        If Not IsDBNull(dw.Item("NOM_EPOUSE")) Then .nom_epouse = dw.Item("NOM_EPOUSE")
                        If Not IsDBNull(dw.Item("PRENOM")) Then .prenom = dw.Item("PRENOM")
                        If Not IsDBNull(dw.Item("IND_SEXE")) Then .sexe = dw.Item("IND_SEXE")
                        If Not IsDBNull(dw.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = dw.Item("DATE_FIN_VALIDITE")
                        If Not IsDBNull(dw.Item("DATE_QUALIFICATION")) Then .Date_Qualif = dw.Item("DATE_QUALIFICATION")
                        If Not IsDBNull(dw.Item("ETAT")) Then .Etat = dw.Item("ETAT")
                        If Not IsDBNull(dw.Item("NUM_LICENCE")) Then .NumLicence = dw.Item("NUM_LICENCE")
                        If Not IsDBNull(dw.Item("QUALITE")) Then
                            Dim quali() As String = dw.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i As Integer = 0 To quali.Length - 1
                                .Qualites(i) = CInt(quali(i))
                            Next
                        End If
                        If Not IsDBNull(dw.Item("MUTATION")) Then .TypeMut = dw.Item("MUTATION")
                        If Not IsDBNull(dw.Item("NATURE_NAT")) Then .NatureNat = dw.Item("NATURE_NAT")
                        If Not IsDBNull(dw.Item("DS_ID")) Then .saison = dw.Item("DS_ID")
                        If Not IsDBNull(dw.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(dw.Item("STR_ID"))
                        If Not IsDBNull(dw.Item("ARB_ID")) Then
                            .dataarb = New selrivan.arb
                            .dataarb.lic = listeLic(Length)
                            .dataarb.ARB_ID = dw.Item("ARB_ID")
                            If Not IsDBNull(dw.Item("NJ_ID")) Then .dataarb.NivJeu = dw.Item("NJ_ID")
                            If Not IsDBNull(dw.Item("ARB_STATUT")) Then .dataarb.statut = dw.Item("ARB_STATUT")
                            If Not IsDBNull(dw.Item("ARB_GRADE")) Then .dataarb.grade = dw.Item("ARB_GRADE")
                            If Not IsDBNull(dw.Item("ARB_GROUPE")) Then .dataarb.groupe = dw.Item("ARB_GROUPE")
                            If Not IsDBNull(dw.Item("ARB_APPELLATION")) Then .dataarb.appellation = dw.Item("ARB_APPELLATION")
                        End If
                        If Not IsDBNull(dw.Item("DEL_JIPES")) Then .Jipes = dw.Item("DEL_JIPES")
                        If Not IsDBNull(dw.Item("DEL_DTN")) Then .Dtn = dw.Item("DEL_DTN")
                        If Not IsDBNull(dw.Item("DEL_CERTIF")) Then .Certif = dw.Item("DEL_CERTIF")
                        If Not IsDBNull(dw.Item("NIVEAU")) Then .Niveau = dw.Item("NIVEAU")


                    End With

                    Return listeLic(Length)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If


        Catch ex As Exception
            traiterreur(True, "erreur listelicencie.litBaseIDTech " & ex.Message & vbCrLf & ex.StackTrace, True)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Same as litBaseIndIdTech but matched on LIC_ID. litBaseId calls it when licences has no such
    ''' id.
    ''' </summary>
    Public Function litBaseIdTech(ByVal LIC_ID As Integer) As lic
        Dim adt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim Length As Integer

        Dim strsql = "SELECT lic.LIC_ID, lic.IND_ID, lic.DS_ID, lic.STR_ID," &
           " lic.NUM_LICENCE,lic.NOM,lic.PRENOM,lic.NOM_EPOUSE,lic.DATE_NAISSANCE,lic.CA_ID,lic.DATE_QUALIFICATION," &
           " lic.QUALITE, lic.DATE_FIN_VALIDITE,lic.IND_SEXE, lic.ETAT,lic.MUTATION,lic.NATURE_NAT," &
           "arb.ARB_ID,arb.NJ_ID,arb.ARB_STATUT,arb.ARB_GRADE,arb.ARB_GROUPE,arb.ARB_APPELLATION, " &
           " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU" &
           " FROM (suiveur_delegue AS lic LEFT join arbitres as arb on (lic.LIC_ID=arb.LIC_ID)) " &
           " LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID) " &
           " WHERE (lic.LIC_ID =" & LIC_ID & ")"
        Try
            ConnecteBase("")

            adt.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            adt.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                dw = ds.Tables(0).Rows(0) 'on a trouve un seule id
                If Not IsDBNull(dw.Item("LIC_ID")) Then
                    Length = listeid.Count
                    ReDim Preserve listeid(Length)
                    ReDim Preserve listeLic(Length)
                    listeid(Length) = dw.Item("IND_ID")
                    listeLic(Length) = New selrivan.lic

                    With listeLic(Length)
                        .LIC_ID = dw.Item("LIC_ID")
                        .IND_ID = dw.Item("IND_ID")


                        If Not IsDBNull(dw.Item("DATE_NAISSANCE")) Then
                            .age = 2004 + CONST_SAISON - dw.Item("DATE_NAISSANCE").year

                            .dateNaiss = dw.Item("DATE_NAISSANCE")
                        End If

                        If Not IsDBNull(dw.Item("NOM")) Then .nom = dw.Item("NOM")
                        If Not IsDBNull(dw.Item("NOM_EPOUSE")) Then .nom_epouse = dw.Item("NOM_EPOUSE")
                        If Not IsDBNull(dw.Item("PRENOM")) Then .prenom = dw.Item("PRENOM")
                        If Not IsDBNull(dw.Item("IND_SEXE")) Then .sexe = dw.Item("IND_SEXE")
                        If Not IsDBNull(dw.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = dw.Item("DATE_FIN_VALIDITE")
                        If Not IsDBNull(dw.Item("DATE_QUALIFICATION")) Then .Date_Qualif = dw.Item("DATE_QUALIFICATION")
                        If Not IsDBNull(dw.Item("ETAT")) Then .Etat = dw.Item("ETAT")
                        If Not IsDBNull(dw.Item("NUM_LICENCE")) Then .NumLicence = dw.Item("NUM_LICENCE")
                        If Not IsDBNull(dw.Item("QUALITE")) Then
                            Dim quali() As String = dw.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i As Integer = 0 To quali.Length - 1
                                .Qualites(i) = CInt(quali(i))
                            Next
                        End If
                        If Not IsDBNull(dw.Item("MUTATION")) Then .TypeMut = dw.Item("MUTATION")
                        If Not IsDBNull(dw.Item("NATURE_NAT")) Then .NatureNat = dw.Item("NATURE_NAT")
                        If Not IsDBNull(dw.Item("DS_ID")) Then .saison = dw.Item("DS_ID")
                        If Not IsDBNull(dw.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(dw.Item("STR_ID"))
                        If Not IsDBNull(dw.Item("ARB_ID")) Then
                            .dataarb = New selrivan.arb
                            .dataarb.lic = listeLic(Length)
                            .dataarb.ARB_ID = dw.Item("ARB_ID")
                            If Not IsDBNull(dw.Item("NJ_ID")) Then .dataarb.NivJeu = dw.Item("NJ_ID")
                            If Not IsDBNull(dw.Item("ARB_STATUT")) Then .dataarb.statut = dw.Item("ARB_STATUT")
                            If Not IsDBNull(dw.Item("ARB_GRADE")) Then .dataarb.grade = dw.Item("ARB_GRADE")
                            If Not IsDBNull(dw.Item("ARB_GROUPE")) Then .dataarb.groupe = dw.Item("ARB_GROUPE")
                            If Not IsDBNull(dw.Item("ARB_APPELLATION")) Then .dataarb.appellation = dw.Item("ARB_APPELLATION")
                        End If
                        If Not IsDBNull(dw.Item("DEL_JIPES")) Then .Jipes = dw.Item("DEL_JIPES")
                        If Not IsDBNull(dw.Item("DEL_DTN")) Then .Dtn = dw.Item("DEL_DTN")
                        If Not IsDBNull(dw.Item("DEL_CERTIF")) Then .Certif = dw.Item("DEL_CERTIF")
                        If Not IsDBNull(dw.Item("NIVEAU")) Then .Niveau = dw.Item("NIVEAU")


                    End With

                    Return listeLic(Length)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If


        Catch ex As Exception
            traiterreur(True, "erreur listelicencie.litBaseIDTech " & ex.Message & vbCrLf & ex.StackTrace, True)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Reads from arbitres alone, which carries both the licence columns and the ARB_ columns. The
    ''' ARB_ fields therefore come from the same row, and dataarb is built whenever ARB_ID is set.
    ''' Only joueurs_dtn is joined.
    ''' </summary>
    Public Function litBaseIdArb(ByVal LIC_ID As Integer) As lic
        Dim adt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim Length As Integer

        Dim strsql = "SELECT lic.LIC_ID,lic.IND_ID,lic.DS_ID, lic.STR_ID," &
           "lic.NUM_LICENCE,lic.NOM,lic.PRENOM,lic.NOM_EPOUSE,lic.DATE_NAISSANCE,lic.CA_ID," &
           "lic.DATE_QUALIFICATION, lic.QUALITE, lic.DATE_FIN_VALIDITE,lic.IND_SEXE," &
           " lic.ETAT,lic.MUTATION,lic.NATURE_NAT,lic.ARB_ID,lic.NJ_ID,ARB_STATUT,ARB_GRADE,ARB_GROUPE,ARB_APPELLATION," &
           " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU" &
          " FROM arbitres as lic LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID) " &
           " WHERE (lic.LIC_ID =" & LIC_ID & ") "
        Try
            ConnecteBase("")

            adt.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            adt.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                dw = ds.Tables(0).Rows(0) 'on a trouve un seule id
                If Not IsDBNull(dw.Item("LIC_ID")) Then
                    ' When the row's LIC_ID is already in listeid, nothing is appended and Nothing
                    ' is returned, not the stored entry. Callers such as litBaseId then see
                    ' Nothing for that id.
                    If Array.IndexOf(listeid, dw.Item("LIC_ID")) < 0 Then

                        Length = listeid.Count
                        ReDim Preserve listeid(Length)
                        ReDim Preserve listeLic(Length)
                        listeid(Length) = dw.Item("IND_ID")
                        listeLic(Length) = New selrivan.lic

                        With listeLic(Length)
                            .LIC_ID = dw.Item("LIC_ID")
                            .IND_ID = dw.Item("IND_ID")


                            If Not IsDBNull(dw.Item("DATE_NAISSANCE")) Then
                                .age = 2004 + CONST_SAISON - dw.Item("DATE_NAISSANCE").year

                                .dateNaiss = dw.Item("DATE_NAISSANCE")
                            End If

                            If Not IsDBNull(dw.Item("NOM")) Then .nom = dw.Item("NOM")
                            If Not IsDBNull(dw.Item("NOM_EPOUSE")) Then .nom_epouse = dw.Item("NOM_EPOUSE")
                            If Not IsDBNull(dw.Item("PRENOM")) Then .prenom = dw.Item("PRENOM")
                            If Not IsDBNull(dw.Item("IND_SEXE")) Then .sexe = dw.Item("IND_SEXE")
                            If Not IsDBNull(dw.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = dw.Item("DATE_FIN_VALIDITE")
                            If Not IsDBNull(dw.Item("DATE_QUALIFICATION")) Then .Date_Qualif = dw.Item("DATE_QUALIFICATION")
                            If Not IsDBNull(dw.Item("ETAT")) Then .Etat = dw.Item("ETAT")
                            If Not IsDBNull(dw.Item("NUM_LICENCE")) Then .NumLicence = dw.Item("NUM_LICENCE")
                            If Not IsDBNull(dw.Item("QUALITE")) Then
                                Dim quali() As String = dw.Item("QUALITE").Split(",")
                                ReDim .Qualites(quali.Length - 1)
                                For i As Integer = 0 To quali.Length - 1
                                    .Qualites(i) = CInt(quali(i))
                                Next
                            End If
                            If Not IsDBNull(dw.Item("MUTATION")) Then .TypeMut = dw.Item("MUTATION")
                            If Not IsDBNull(dw.Item("NATURE_NAT")) Then .NatureNat = dw.Item("NATURE_NAT")
                            If Not IsDBNull(dw.Item("DS_ID")) Then .saison = dw.Item("DS_ID")
                            If Not IsDBNull(dw.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(dw.Item("STR_ID"))
                            If Not IsDBNull(dw.Item("ARB_ID")) Then
                                .dataarb = New selrivan.arb
                                .dataarb.lic = listeLic(Length)
                                .dataarb.ARB_ID = dw.Item("ARB_ID")
                                If Not IsDBNull(dw.Item("NJ_ID")) Then .dataarb.NivJeu = dw.Item("NJ_ID")
                                If Not IsDBNull(dw.Item("ARB_STATUT")) Then .dataarb.statut = dw.Item("ARB_STATUT")
                                If Not IsDBNull(dw.Item("ARB_GRADE")) Then .dataarb.grade = dw.Item("ARB_GRADE")
                                If Not IsDBNull(dw.Item("ARB_GROUPE")) Then .dataarb.groupe = dw.Item("ARB_GROUPE")
                                If Not IsDBNull(dw.Item("ARB_APPELLATION")) Then .dataarb.appellation = dw.Item("ARB_APPELLATION")
                            End If
                            If Not IsDBNull(dw.Item("DEL_JIPES")) Then .Jipes = dw.Item("DEL_JIPES")
                            If Not IsDBNull(dw.Item("DEL_DTN")) Then .Dtn = dw.Item("DEL_DTN")
                            If Not IsDBNull(dw.Item("DEL_CERTIF")) Then .Certif = dw.Item("DEL_CERTIF")
                            If Not IsDBNull(dw.Item("NIVEAU")) Then .Niveau = dw.Item("NIVEAU")

                        End With

                        Return listeLic(Length)
                    Else
                        Return Nothing
                    End If

                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If


        Catch ex As Exception
            traiterreur(True, "erreur listelicencie.litBaseIDArb " & ex.Message & vbCrLf & ex.StackTrace, True)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' IND_ID counterpart of litBaseIdArb and the last fallback of chercheIND_ID. Its duplicate
    ''' test still compares the row's LIC_ID with listeid.
    ''' </summary>
    Public Function litBaseIndIdArb(ByVal IND_ID As Integer) As lic
        Dim adt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim Length As Integer

        Dim strsql = "SELECT lic.LIC_ID,lic.IND_ID,lic.DS_ID, lic.STR_ID," &
           "lic.NUM_LICENCE,lic.NOM,lic.PRENOM,lic.NOM_EPOUSE,lic.DATE_NAISSANCE,lic.CA_ID," &
           "lic.DATE_QUALIFICATION, lic.QUALITE, lic.DATE_FIN_VALIDITE,lic.IND_SEXE," &
           " lic.ETAT,lic.MUTATION,lic.NATURE_NAT,lic.ARB_ID,lic.NJ_ID,ARB_STATUT,ARB_GRADE,ARB_GROUPE,ARB_APPELLATION," &
           " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU" &
          " FROM arbitres as lic LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID) " &
           " WHERE (lic.IND_ID =" & IND_ID & ") "
        Try
            ConnecteBase("")

            adt.SelectCommand = New OleDb.OleDbCommand(strsql, connex)
            adt.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                dw = ds.Tables(0).Rows(0) 'on a trouve un seule id
                If Not IsDBNull(dw.Item("LIC_ID")) Then
                    If Array.IndexOf(listeid, dw.Item("LIC_ID")) < 0 Then

                        Length = listeid.Count
                        ReDim Preserve listeid(Length)
                        ReDim Preserve listeLic(Length)
                        listeid(Length) = dw.Item("IND_ID")
                        listeLic(Length) = New selrivan.lic

                        With listeLic(Length)
                            .LIC_ID = dw.Item("LIC_ID")
                            .IND_ID = dw.Item("IND_ID")


                            If Not IsDBNull(dw.Item("DATE_NAISSANCE")) Then
                                .age = 2004 + CONST_SAISON - dw.Item("DATE_NAISSANCE").year

                                .dateNaiss = dw.Item("DATE_NAISSANCE")
                            End If

                            If Not IsDBNull(dw.Item("NOM")) Then .nom = dw.Item("NOM")
                            If Not IsDBNull(dw.Item("NOM_EPOUSE")) Then .nom_epouse = dw.Item("NOM_EPOUSE")
                            If Not IsDBNull(dw.Item("PRENOM")) Then .prenom = dw.Item("PRENOM")
                            If Not IsDBNull(dw.Item("IND_SEXE")) Then .sexe = dw.Item("IND_SEXE")
                            If Not IsDBNull(dw.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = dw.Item("DATE_FIN_VALIDITE")
                            If Not IsDBNull(dw.Item("DATE_QUALIFICATION")) Then .Date_Qualif = dw.Item("DATE_QUALIFICATION")
                            If Not IsDBNull(dw.Item("ETAT")) Then .Etat = dw.Item("ETAT")
                            If Not IsDBNull(dw.Item("NUM_LICENCE")) Then .NumLicence = dw.Item("NUM_LICENCE")
                            If Not IsDBNull(dw.Item("QUALITE")) Then
                                Dim quali() As String = dw.Item("QUALITE").Split(",")
                                ReDim .Qualites(quali.Length - 1)
                                For i As Integer = 0 To quali.Length - 1
                                    .Qualites(i) = CInt(quali(i))
                                Next
                            End If
                            If Not IsDBNull(dw.Item("MUTATION")) Then .TypeMut = dw.Item("MUTATION")
                            If Not IsDBNull(dw.Item("NATURE_NAT")) Then .NatureNat = dw.Item("NATURE_NAT")
                            If Not IsDBNull(dw.Item("DS_ID")) Then .saison = dw.Item("DS_ID")
                            If Not IsDBNull(dw.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(dw.Item("STR_ID"))
                            If Not IsDBNull(dw.Item("ARB_ID")) Then
                                .dataarb = New selrivan.arb
                                .dataarb.lic = listeLic(Length)
                                .dataarb.ARB_ID = dw.Item("ARB_ID")
                                If Not IsDBNull(dw.Item("NJ_ID")) Then .dataarb.NivJeu = dw.Item("NJ_ID")
                                If Not IsDBNull(dw.Item("ARB_STATUT")) Then .dataarb.statut = dw.Item("ARB_STATUT")
                                If Not IsDBNull(dw.Item("ARB_GRADE")) Then .dataarb.grade = dw.Item("ARB_GRADE")
                                If Not IsDBNull(dw.Item("ARB_GROUPE")) Then .dataarb.groupe = dw.Item("ARB_GROUPE")
                                If Not IsDBNull(dw.Item("ARB_APPELLATION")) Then .dataarb.appellation = dw.Item("ARB_APPELLATION")
                            End If
                            If Not IsDBNull(dw.Item("DEL_JIPES")) Then .Jipes = dw.Item("DEL_JIPES")
                            If Not IsDBNull(dw.Item("DEL_DTN")) Then .Dtn = dw.Item("DEL_DTN")
                            If Not IsDBNull(dw.Item("DEL_CERTIF")) Then .Certif = dw.Item("DEL_CERTIF")
                            If Not IsDBNull(dw.Item("NIVEAU")) Then .Niveau = dw.Item("NIVEAU")

                        End With

                        Return listeLic(Length)
                    Else
                        Return Nothing
                    End If

                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If


        Catch ex As Exception
            traiterreur(True, "erreur listelicencie.litBaseIDArb " & ex.Message & vbCrLf & ex.StackTrace, True)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Loads every licence tied to a structure for one season. This covers the structure's own
    ''' licences, or all licences in its STR_COMITE or STR_LIGUE depending on STR_TYP, plus players
    ''' brought in through clubs_conventions where STR_ID is STR_MASTER. With Add False the list is
    ''' rebuilt; with Add True new rows go after the existing entries.
    ''' </summary>
    Public Sub litfromSTR(ByVal STR_ID As Integer, Optional ByVal Saison As Integer = 0,
                          Optional ByVal Qualite() As Integer = Nothing, Optional Etat As Integer = 0, Optional ByVal Add As Boolean = False)

        Dim reader As OleDb.OleDbDataReader
        Dim Length As Integer


        Dim strsqllic As String
        Dim condqually As String
        Dim cond As String = ""

        ' A Saison of 0 means the current season, CONST_SAISON.
        If Saison = 0 Then Saison = CONST_SAISON
        ConnecteBase("")
        ' For example, Qualite = {1, 4} gives " and lic.QUALITE in(1,4) ". It is added to the
        ' first SELECT of the UNION only, so rows coming through conventions are not filtered by
        ' quality.
        If Not IsNothing(Qualite) AndAlso Qualite.Count > 0 Then
            condqually = " and lic.QUALITE in(" & String.Join(",", Qualite) & ") "
        Else
            condqually = ""
        End If
        Try
            ' A structure missing from data.listestructures ends the call before any query. The
            ' list stays as it was even with Add False, because the reset comes later.
            If IsNothing(data.listestructures.chercheID(STR_ID)) Then Exit Sub
            ' STR_TYP chooses the column compared with STR_ID: 4 uses str.STR_ID, 3 uses
            ' str.STR_COMITE and 2 uses str.STR_LIGUE. Any other value leaves cond empty, so the
            ' first SELECT takes every licence of the season.
            Select Case data.listestructures.chercheID(STR_ID).STR_TYP
                Case 4 : cond = "and (str.STR_ID =" & STR_ID & ")"
                Case 3 : cond = "and (str.STR_COMITE =" & STR_ID & ")"
                Case 2 : cond = "and (str.STR_LIGUE =" & STR_ID & ")"
            End Select

            ' Three SELECTs share one column list. The first gives licences of the matched
            ' structures with CONV_OK true and CP_ID 0. The second gives licences from other
            ' structures linked to this STR_MASTER through joueurs_conventions, also with CONV_OK
            ' true. The third gives licences of the STR_CONV clubs of this STR_MASTER's
            ' conventions for the season that have no joueurs_conventions row at all, with CONV_OK
            ' false.
            strsqllic = "SELECT lic.LIC_ID, " &
                " lic.DS_ID, lic.MUTATION,NATURE_NAT, " &
                " lic.STR_ID, lic.NUM_LICENCE,lic.DATE_QUALIFICATION, " &
                " lic.QUALITE, lic.DATE_FIN_VALIDITE, lic.ETAT ,lic.DATE_MAJ," &
                " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU ," &
                " IND_ID, IND_SEXE, NOM, PRENOM,NOM_EPOUSE, DATE_NAISSANCE,true as CONV_OK,0 as CP_ID" &
                " FROM (structures as str " &
                " inner join licences AS lic " &
                " on (lic.STR_ID=str.STR_ID)) LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID) " &
                " WHERE (lic.DS_ID =" & Saison & ")" & cond & condqually & " UNION " &
                "SELECT lic.LIC_ID, lic.DS_ID, lic.MUTATION,lic.NATURE_NAT,lic.STR_ID, lic.NUM_LICENCE,lic.DATE_QUALIFICATION,  " &
                "lic.QUALITE, lic.DATE_FIN_VALIDITE,lic.ETAT,lic.DATE_MAJ," &
              " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU," &
              " lic.IND_ID, lic.IND_SEXE, lic.NOM, lic.PRENOM, lic.NOM_EPOUSE, lic.DATE_NAISSANCE,true as CONV_OK,cp.CP_ID " &
              " FROM clubs_conventions as cp  " &
              "  inner join ((licences as lic LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID))" &
              " inner join joueurs_conventions  as pjo ON (lic.LIC_ID=pjo.LIC_ID))" &
              "on (pjo.CP_ID=cp.CP_ID) " &
              " where (cp.STR_MASTER=" & STR_ID & ") and (lic.STR_ID<>" & STR_ID & ") and (lic.DS_ID =" & Saison & ") " &
              "" &
              " UNION " &
              "SELECT lic.LIC_ID, lic.DS_ID, MUTATION,NATURE_NAT, lic.STR_ID, lic.NUM_LICENCE,lic.DATE_QUALIFICATION,  " &
                "lic.QUALITE, lic.DATE_FIN_VALIDITE,lic.ETAT,lic.DATE_MAJ," &
              " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU," &
              " lic.IND_ID, lic.IND_SEXE, lic.NOM, lic.PRENOM, lic.NOM_EPOUSE, lic.DATE_NAISSANCE,false as CONV_OK,cp.CP_ID" &
              " FROM ((clubs_conventions AS cp" &
              " INNER JOIN licences AS lic " &
              " ON  ((lic.STR_ID=cp.STR_CONV) and (lic.STR_ID<>" & STR_ID & ") and (lic.DS_ID =" & Saison & "))) LEFT join joueurs_dtn  as dtn on (lic.LIC_ID=dtn.LIC_ID))" &
                " LEFT JOIN joueurs_conventions AS pjo" &
                " ON pjo.LIC_ID=lic.LIC_ID " &
              " WHERE (cp.STR_MASTER=" & STR_ID & ") and (cp.DS_ID=" & Saison & ")" &
              " and isnull(pjo.LIC_ID) ORDER by lic.LIC_ID,CONV_OK"

            Dim command As New OleDb.OleDbCommand(strsqllic, connex)
            reader = command.ExecuteReader()
            ' With Add True, writing starts right after the existing entries: with 5 entries, the
            ' first new row goes to index 5. Otherwise both arrays are emptied and writing starts
            ' at 0.
            If Add Then
                Length = listeLic.Count
            Else
                ReDim listeLic(-1)
                ReDim listeid(-1)
                Length = 0
            End If
            Dim AddLic As Integer = Length
            Do While reader.Read

                ' The duplicate test also sees ids kept earlier in this loop, so a licence
                ' returned by several SELECTs is stored once. ORDER BY LIC_ID, CONV_OK keeps a
                ' licence's rows together, so the row that sorts first by CONV_OK is the one
                ' stored.
                If Array.IndexOf(listeid, reader.Item("LIC_ID")) < 0 Then

                    ' Growing by one per kept row keeps both arrays exactly sized, with no trim
                    ' needed at the end.
                    ReDim Preserve listeLic(AddLic)
                    ReDim Preserve listeid(AddLic)

                    listeid(AddLic) = CInt(reader.Item("LIC_ID"))
                    listeLic(AddLic) = New selrivan.lic
                    With listeLic(AddLic)
                        .LIC_ID = CInt(reader.Item("LIC_ID"))

                        If Not IsDBNull(reader.Item("IND_ID")) Then .IND_ID = CInt(reader.Item("IND_ID"))

                        If Not IsDBNull(reader.Item("DATE_NAISSANCE")) Then
                            .age = 2004 + CONST_SAISON - reader.Item("DATE_NAISSANCE").year

                            .dateNaiss = CDate(reader.Item("DATE_NAISSANCE"))
                        End If

                        If Not IsDBNull(reader.Item("NOM")) Then .nom = reader.Item("NOM")
                        If Not IsDBNull(reader.Item("NOM_EPOUSE")) Then .nom_epouse = reader.Item("NOM_EPOUSE")
                        If Not IsDBNull(reader.Item("PRENOM")) Then .prenom = reader.Item("PRENOM")
                        If Not IsDBNull(reader.Item("IND_SEXE")) Then .sexe = CInt(reader.Item("IND_SEXE"))
                        If Not IsDBNull(reader.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = CDate(reader.Item("DATE_FIN_VALIDITE"))
                        If Not IsDBNull(reader.Item("DATE_QUALIFICATION")) Then .Date_Qualif = CDate(reader.Item("DATE_QUALIFICATION"))
                        If Not IsDBNull(reader.Item("ETAT")) Then .Etat = reader.Item("ETAT")
                        If Not IsDBNull(reader.Item("NUM_LICENCE")) Then .NumLicence = CStr(reader.Item("NUM_LICENCE"))
                        If Not IsDBNull(reader.Item("MUTATION")) Then .TypeMut = CStr(reader.Item("MUTATION"))
                        If Not IsDBNull(reader.Item("NATURE_NAT")) Then .NatureNat = CStr(reader.Item("NATURE_NAT"))
                        If Not IsDBNull(reader.Item("QUALITE")) Then
                            Dim quali() As String = reader.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i As Integer = 0 To quali.Length - 1
                                .Qualites(i) = CInt(quali(i))
                            Next
                        End If

                        If Not IsDBNull(reader.Item("DS_ID")) Then .saison = CInt(reader.Item("DS_ID"))

                        If Not IsDBNull(reader.Item("STR_ID")) Then
                            .structlic = data.listestructures.chercheID(reader.Item("STR_ID"))
                        End If
                        If Not IsDBNull(reader.Item("CONV_OK")) Then
                            ' VB converts True to -1, so "< 0" is True for a true CONV_OK whether
                            ' the provider returns a Boolean or a number, and False for false or
                            ' 0.
                            .conv_ok = reader.Item("CONV_OK") < 0
                        End If
                        If Not IsDBNull(reader.Item("DEL_JIPES")) Then .Jipes = reader.Item("DEL_JIPES")
                        If Not IsDBNull(reader.Item("DEL_DTN")) Then .Dtn = reader.Item("DEL_DTN")
                        If Not IsDBNull(reader.Item("DEL_CERTIF")) Then .Certif = reader.Item("DEL_CERTIF")
                        If Not IsDBNull(reader.Item("NIVEAU")) Then .Niveau = reader.Item("NIVEAU")
                        If Not IsDBNull(reader.Item("DATE_MAJ")) Then .DateMaj = reader.Item("DATE_MAJ")

                    End With

                    AddLic = AddLic + 1
                End If

            Loop

        Catch ex As Exception
            ' Errors are reported with the STR_ID. Entries read before the failure stay in the
            ' list, because the arrays grow row by row.
            traiterreur(False, "erreur listelicencies.litfromSTR " & CStr(STR_ID) & vbCrLf & ex.Message, True)
        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the list with every licence whose joueurs_dtn row has DEL_DTN above 0 and whose
    ''' structure shares the STR_LIGUE of the given structure. It also loads NIV_MIN and NIV_MAX
    ''' into NivMinDTN and NivMaxDTN.
    ''' </summary>
    Public Sub lit_joueurs_DTN(ByVal STR_ID As Integer)
        Dim strsqllic As String
        Dim saison As Integer

        Try
            If saison = 0 Then saison = CONST_SAISON
            ' STR_ID must be in data.listestructures. Otherwise ligue is Nothing, reading
            ' ligue.STR_LIGUE throws, and the Catch reports it.
            Dim ligue = data.listestructures.chercheID(STR_ID)
            Dim reader As OleDb.OleDbDataReader
            ConnecteBase("")

            strsqllic = "SELECT lic.LIC_ID, " &
                " lic.DS_ID, lic.MUTATION,NATURE_NAT, " &
                " lic.STR_ID, lic.NUM_LICENCE,lic.DATE_QUALIFICATION, " &
                " lic.QUALITE, lic.DATE_FIN_VALIDITE, lic.ETAT ," &
                " dtn.DEL_JIPES,dtn.DEL_DTN,dtn.DEL_CERTIF,dtn.NIVEAU ," &
                "lic.IND_ID, lic.IND_SEXE, lic.NOM, lic.PRENOM,lic.NOM_EPOUSE, lic.DATE_NAISSANCE,true as CONV_OK,0 as CP_ID ," &
                " dtn.NIV_MIN, dtn.NIV_MAX,lic.DATE_MAJ " &
                " FROM joueurs_dtn  as dtn INNER JOIN (Licences as lic INNER JOIN structures as str ON lic.STR_ID = str.STR_ID)" &
                " ON dtn.LIC_ID = lic.LIC_ID " &
                " WHERE (str.STR_LIGUE=" & ligue.STR_LIGUE & ") and (dtn.DEL_DTN > 0)"

            Dim command As New OleDb.OleDbCommand(strsqllic, connex)
            reader = command.ExecuteReader()

            ' The reset happens only after the reader is open, so an error before this point
            ' leaves the previous entries in place.
            ReDim listeLic(-1)
            ReDim listeid(-1)

            Dim Length = 0
            Do While reader.Read

                ' A licence with several matching joueurs_dtn rows appears once, carrying the
                ' values of the first row read.
                If Array.IndexOf(listeid, reader.Item("LIC_ID")) < 0 Then

                    ReDim Preserve listeLic(Length)
                    ReDim Preserve listeid(Length)

                    listeid(Length) = CInt(reader.Item("LIC_ID"))
                    listeLic(Length) = New selrivan.lic
                    With listeLic(Length)
                        .LIC_ID = CInt(reader.Item("LIC_ID"))

                        If Not IsDBNull(reader.Item("IND_ID")) Then .IND_ID = CInt(reader.Item("IND_ID"))

                        If Not IsDBNull(reader.Item("DATE_NAISSANCE")) Then
                            .age = 2004 + CONST_SAISON - reader.Item("DATE_NAISSANCE").year

                            .dateNaiss = CDate(reader.Item("DATE_NAISSANCE"))
                        End If

                        If Not IsDBNull(reader.Item("NOM")) Then .nom = CStr(reader.Item("NOM"))
                        If Not IsDBNull(reader.Item("NOM_EPOUSE")) Then .nom_epouse = CStr(reader.Item("NOM_EPOUSE"))
                        If Not IsDBNull(reader.Item("PRENOM")) Then .prenom = CStr(reader.Item("PRENOM"))
                        If Not IsDBNull(reader.Item("IND_SEXE")) Then .sexe = CInt(reader.Item("IND_SEXE"))
                        If Not IsDBNull(reader.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = CDate(reader.Item("DATE_FIN_VALIDITE"))
                        If Not IsDBNull(reader.Item("DATE_QUALIFICATION")) Then .Date_Qualif = CDate(reader.Item("DATE_QUALIFICATION"))
                        If Not IsDBNull(reader.Item("ETAT")) Then .Etat = reader.Item("ETAT")
                        If Not IsDBNull(reader.Item("NUM_LICENCE")) Then .NumLicence = CStr(reader.Item("NUM_LICENCE"))
                        If Not IsDBNull(reader.Item("MUTATION")) Then .TypeMut = CStr(reader.Item("MUTATION"))
                        If Not IsDBNull(reader.Item("NATURE_NAT")) Then .NatureNat = CStr(reader.Item("NATURE_NAT"))
                        If Not IsDBNull(reader.Item("QUALITE")) Then
                            Dim quali() As String = reader.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i As Integer = 0 To quali.Length - 1
                                .Qualites(i) = CInt(quali(i))
                            Next
                        End If

                        If Not IsDBNull(reader.Item("DS_ID")) Then .saison = CInt(reader.Item("DS_ID"))

                        If Not IsDBNull(reader.Item("STR_ID")) Then
                            .structlic = data.listestructures.chercheID(reader.Item("STR_ID"))
                        End If
                        If Not IsDBNull(reader.Item("CONV_OK")) Then
                            ' CONV_OK is the constant true of this query, so conv_ok ends up True
                            ' for every entry read here.
                            .conv_ok = reader.Item("CONV_OK") < 0
                        End If
                        If Not IsDBNull(reader.Item("DEL_JIPES")) Then .Jipes = reader.Item("DEL_JIPES")
                        If Not IsDBNull(reader.Item("DEL_DTN")) Then .Dtn = reader.Item("DEL_DTN")
                        If Not IsDBNull(reader.Item("DEL_CERTIF")) Then .Certif = reader.Item("DEL_CERTIF")
                        If Not IsDBNull(reader.Item("NIVEAU")) Then .Niveau = reader.Item("NIVEAU")
                        If Not IsDBNull(reader.Item("NIV_MIN")) Then .NivMinDTN = reader.Item("NIV_MIN")
                        If Not IsDBNull(reader.Item("NIV_MAX")) Then .NivMaxDTN = reader.Item("NIV_MAX")
                        If Not IsDBNull(reader.Item("DATE_MAJ")) Then .DateMaj = reader.Item("DATE_MAJ")

                    End With

                    Length = Length + 1
                End If

            Loop

        Catch ex As Exception
            traiterreur(False, "erreur listelicencies.litfromSTR " & CStr(STR_ID) & vbCrLf & ex.Message, True)
        End Try


    End Sub
    ''' <summary>
    ''' Rebuilds the list from the arbitres table for one season, where 0 means CONST_SAISON. Rows
    ''' are filtered on ARB_GRADE one by one, and only the licence fields are copied into each
    ''' entry.
    ''' </summary>
    Public Sub litArbitre(Optional ByVal GradeArb As Integer = 0, Optional ByVal Saison As Integer = 0, Optional ByVal Qualite As Integer = 0,
                          Optional ByVal Etat As Integer = 0)
        Dim strsqllic As String
        Dim reader As OleDb.OleDbDataReader
        If Saison = 0 Then Saison = CONST_SAISON
        ' The list is emptied before the query runs, so an error leaves it empty or holding only
        ' the rows read so far.
        ReDim listeLic(-1)
        ReDim listeid(-1)
        ConnecteBase("")
        Try

            strsqllic = "SELECT arb.LIC_ID,arb.IND_ID, arb.ARB_STATUT, arb.ARB_GRADE, arb.ARB_GROUPE, " &
                        "arb.NUM_LICENCE, arb.NOM, arb.PRENOM, arb.NOM_EPOUSE," &
             "arb.DATE_NAISSANCE, arb.CA_ID, arb.DATE_QUALIFICATION, arb.DATE_FIN_VALIDITE, arb.ETAT, arb.QUALITE, " &
             "arb.MUTATION, arb.NATURE_NAT, arb.IND_SEXE,arb.STR_ID,arb.DS_ID" &
             " FROM arbitres as arb " &
              " where (arb.DS_ID =" & Saison & ")"


            Dim command As New OleDb.OleDbCommand(strsqllic, connex)
            reader = command.ExecuteReader()
            Dim Length = 0

            Do While reader.Read
                ' A null grade drops the row. Grades 6 and 7 are kept only when the row's
                ' structure is known and shares its STR_LIGUE with
                ' SaisieFeuilles.util_en_cours.struct_simule. Every other grade is kept. For
                ' example, grade 6 in a structure of another STR_LIGUE is skipped, while grade 3
                ' with no STR_ID is kept.
                Dim ajouter As Boolean = True
                If IsDBNull(reader.Item("ARB_GRADE")) Then
                    ajouter = False
                ElseIf reader.Item("ARB_GRADE") = 6 Or reader.Item("ARB_GRADE") = 7 Then
                    If Not IsDBNull(reader.Item("STR_ID")) Then
                        Dim STR As [struct] = data.listestructures.chercheID(reader.Item("STR_ID"))
                        If Not IsNothing(STR) Then
                            ' Reads SaisieFeuilles.util_en_cours.struct_simule for each grade 6 or
                            ' 7 row whose structure is found, so that object must be set before
                            ' this method runs.
                            ajouter = STR.STR_LIGUE = SaisieFeuilles.util_en_cours.struct_simule.STR_LIGUE
                        Else
                            ajouter = False
                        End If
                    Else
                        ajouter = False
                    End If
                End If

                ' And evaluates both operands, and the row is stored only when the grade filter
                ' passed and the LIC_ID is not yet present.
                If ajouter And Array.IndexOf(listeid, reader.Item("LIC_ID")) < 0 Then
                    ReDim Preserve listeLic(Length)
                    ReDim Preserve listeid(Length)

                    listeid(Length) = CInt(reader.Item("LIC_ID"))
                    listeLic(Length) = New selrivan.lic
                    With listeLic(Length)
                        .LIC_ID = CInt(reader.Item("LIC_ID"))

                        If Not IsDBNull(reader.Item("IND_ID")) Then .IND_ID = CInt(reader.Item("IND_ID"))

                        If Not IsDBNull(reader.Item("DATE_NAISSANCE")) Then
                            .age = 2004 + CONST_SAISON - reader.Item("DATE_NAISSANCE").year

                            .dateNaiss = CDate(reader.Item("DATE_NAISSANCE"))
                        End If

                        If Not IsDBNull(reader.Item("NOM")) Then .nom = reader.Item("NOM")
                        If Not IsDBNull(reader.Item("NOM_EPOUSE")) Then .nom_epouse = reader.Item("NOM_EPOUSE")
                        If Not IsDBNull(reader.Item("PRENOM")) Then .prenom = reader.Item("PRENOM")
                        If Not IsDBNull(reader.Item("IND_SEXE")) Then .sexe = CInt(reader.Item("IND_SEXE"))
                        If Not IsDBNull(reader.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = CDate(reader.Item("DATE_FIN_VALIDITE"))
                        If Not IsDBNull(reader.Item("DATE_QUALIFICATION")) Then .Date_Qualif = CDate(reader.Item("DATE_QUALIFICATION"))
                        If Not IsDBNull(reader.Item("ETAT")) Then .Etat = reader.Item("ETAT")
                        If Not IsDBNull(reader.Item("NUM_LICENCE")) Then .NumLicence = CStr(reader.Item("NUM_LICENCE"))
                        If Not IsDBNull(reader.Item("MUTATION")) Then .TypeMut = CStr(reader.Item("MUTATION"))
                        If Not IsDBNull(reader.Item("NATURE_NAT")) Then .NatureNat = CStr(reader.Item("NATURE_NAT"))
                        If Not IsDBNull(reader.Item("QUALITE")) Then
                            Dim quali() As String = reader.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i As Integer = 0 To quali.Length - 1
                                .Qualites(i) = CInt(quali(i))
                            Next
                        End If
                        If Not IsDBNull(reader.Item("DS_ID")) Then .saison = CInt(reader.Item("DS_ID"))
                        ' This needs data. If it is Nothing, the throw ends the loop and the
                        ' remaining rows are not read.
                        If Not IsDBNull(reader.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(reader.Item("STR_ID"))


                    End With

                    Length = Length + 1
                End If

            Loop


        Catch ex As Exception
            traiterreur(False, "erreur listelicencies.litarbitre " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the arbitres of a structure for one season, using the same STR_TYP rule as litfromSTR
    ''' to widen the match to a STR_COMITE or STR_LIGUE. Rows whose grade is 49 are dropped. Add
    ''' True appends after the existing entries; otherwise the list is rebuilt.
    ''' </summary>
    Public Sub litTuteurArbitreClub(ByVal STR_ID As Integer, Optional ByVal Saison As Integer = 0,
                          Optional ByVal Qualite As Integer = 0, Optional Etat As Integer = 0, Optional ByVal Add As Boolean = False)

        Dim adt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim Length As Integer, AddLic As Integer, i As Integer
        Dim strsqlarb As String
        Dim cond As String = ""

        If Saison = 0 Then Saison = CONST_SAISON
        ConnecteBase("")

        Try
            Dim STR As [struct] = data.listestructures.chercheID(STR_ID)
            ' An unknown structure exits before any query and leaves the list unchanged.
            If IsNothing(STR) Then Exit Sub
            Dim pasajouter As Boolean
            Select Case data.listestructures.chercheID(STR_ID).STR_TYP
                Case 4 : cond = "and (str.STR_ID =" & STR_ID & ")"
                Case 3 : cond = "and (str.STR_COMITE =" & STR_ID & ")"
                Case 2 : cond = "and (str.STR_LIGUE =" & STR_ID & ")"
            End Select

            strsqlarb = "SELECT arb.LIC_ID,arb.IND_ID, arb.ARB_STATUT, arb.ARB_GRADE, arb.ARB_GROUPE, " &
                        "arb.NUM_LICENCE, arb.NOM, arb.PRENOM, arb.NOM_EPOUSE," &
             "arb.DATE_NAISSANCE, arb.CA_ID, arb.DATE_QUALIFICATION, arb.DATE_FIN_VALIDITE, arb.ETAT, arb.QUALITE, " &
             "arb.MUTATION, arb.NATURE_NAT, arb.IND_SEXE,arb.STR_ID,arb.DS_ID" &
             " FROM  structures as str " &
             " inner join arbitres as arb " &
             "  on (arb.STR_ID=str.STR_ID)" &
             " where  (arb.DS_ID =" & Saison & ") " & cond

            adt.SelectCommand = New OleDb.OleDbCommand(strsqlarb, connex)
            adt.Fill(ds)
            If Add Then
                AddLic = listeLic.Count
            Else
                ReDim listeLic(-1)
                ReDim listeid(-1)
                AddLic = 0
            End If
            ' The arrays are grown once to hold every returned row, filled in order, then trimmed.
            ' For example, Add True with 2 entries and 5 rows gives indexes 0..6. If one row has
            ' grade 49, 4 rows are written at 2..5, Length ends at 6 and the trim leaves 0..5.
            ReDim Preserve listeLic(AddLic + ds.Tables(0).Rows.Count - 1)
            ReDim Preserve listeid(AddLic + ds.Tables(0).Rows.Count - 1)
            Length = AddLic
            For i = 0 To ds.Tables(0).Rows.Count - 1
                dw = ds.Tables(0).Rows(i)
                pasajouter = False
                ' A null grade is overwritten with 0 in the DataSet's copy of the row, not in the
                ' database. It then passes the 49 test below and the row is kept.
                If IsDBNull(dw.Item("ARB_GRADE")) Then dw.Item("ARB_GRADE") = 0
                ' pasajouter becomes True for every grade except 49, and True is what lets the row
                ' in below.
                If dw.Item("ARB_GRADE") <> 49 Then
                    pasajouter = True
                End If
                If pasajouter And Array.IndexOf(listeid, dw.Item("LIC_ID")) < 0 Then

                    listeid(Length) = CInt(dw.Item("LIC_ID"))
                    listeLic(Length) = New selrivan.lic
                    With listeLic(Length)
                        .LIC_ID = CInt(dw.Item("LIC_ID"))

                        If Not IsDBNull(dw.Item("IND_ID")) Then .IND_ID = CInt(dw.Item("IND_ID"))

                        If Not IsDBNull(dw.Item("DATE_NAISSANCE")) Then
                            .age = 2004 + CONST_SAISON - dw.Item("DATE_NAISSANCE").year

                            .dateNaiss = CDate(dw.Item("DATE_NAISSANCE"))
                        End If

                        If Not IsDBNull(dw.Item("NOM")) Then .nom = dw.Item("NOM")
                        If Not IsDBNull(dw.Item("NOM_EPOUSE")) Then .nom_epouse = dw.Item("NOM_EPOUSE")
                        If Not IsDBNull(dw.Item("PRENOM")) Then .prenom = dw.Item("PRENOM")
                        If Not IsDBNull(dw.Item("IND_SEXE")) Then .sexe = CInt(dw.Item("IND_SEXE"))
                        If Not IsDBNull(dw.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = CDate(dw.Item("DATE_FIN_VALIDITE"))
                        If Not IsDBNull(dw.Item("DATE_QUALIFICATION")) Then .Date_Qualif = CDate(dw.Item("DATE_QUALIFICATION"))
                        If Not IsDBNull(dw.Item("ETAT")) Then .Etat = dw.Item("ETAT")
                        If Not IsDBNull(dw.Item("NUM_LICENCE")) Then .NumLicence = CStr(dw.Item("NUM_LICENCE"))
                        If Not IsDBNull(dw.Item("MUTATION")) Then .TypeMut = CStr(dw.Item("MUTATION"))
                        If Not IsDBNull(dw.Item("NATURE_NAT")) Then .NatureNat = CStr(dw.Item("NATURE_NAT"))
                        If Not IsDBNull(dw.Item("QUALITE")) Then
                            Dim quali() As String = dw.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i2 As Integer = 0 To quali.Length - 1
                                .Qualites(i2) = CInt(quali(i2))
                            Next
                        End If
                        If Not IsDBNull(dw.Item("DS_ID")) Then .saison = CInt(dw.Item("DS_ID"))
                        If Not IsDBNull(dw.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(dw.Item("STR_ID"))


                    End With

                    Length = Length + 1
                End If
            Next

            ' Trims to the slots actually filled. When nothing is kept, Length - 1 is -1 and both
            ' arrays become empty.
            ReDim Preserve listeLic(Length - 1)
            ReDim Preserve listeid(Length - 1)

        Catch ex As Exception
            traiterreur(False, "erreur listelicencies.litTuteurArbitreClub " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the list from suiveur_delegue for one season. GROUP BY over every selected column
    ''' merges rows that are identical in all of them, and the LIC_ID test below keeps only the
    ''' first of any remaining rows for the same licence.
    ''' </summary>
    Public Sub litTechnicien(Optional ByVal Fonction As Integer = 0, Optional ByVal Saison As Integer = 0,
                          Optional ByVal Qualite As Integer = 0,
                          Optional Etat As Integer = 0)
        Dim adt As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim ds As New DataSet
        Dim dw As DataRow
        Dim Length As Integer, i As Integer, AddLic As Integer
        Dim strsqllic As String
        If Saison = 0 Then Saison = CONST_SAISON
        ReDim listeLic(-1)
        ReDim listeid(-1)
        ConnecteBase("")

        Try
            strsqllic = "SELECT IND_ID,LIC_ID,NUM_LICENCE,NOM,PRENOM,NOM_EPOUSE,DATE_NAISSANCE,CA_ID,DATE_QUALIFICATION,DATE_FIN_VALIDITE,ETAT,QUALITE,MUTATION,NATURE_NAT,IND_SEXE,STR_ID,DS_ID FROM suiveur_delegue as sd where  (sd.DS_ID =" & Saison & ") GROUP BY LIC_ID,IND_ID,NUM_LICENCE,NOM,PRENOM,NOM_EPOUSE,DATE_NAISSANCE,CA_ID,DATE_QUALIFICATION,DATE_FIN_VALIDITE,ETAT,QUALITE,MUTATION,NATURE_NAT,IND_SEXE,STR_ID,DS_ID "


            adt.SelectCommand = New OleDb.OleDbCommand(strsqllic, connex)
            adt.Fill(ds)

            ' Length is the last row index, and the arrays are sized for every row up front. With
            ' zero rows it is -1, ReDim gives empty arrays and the loop does not run.
            Length = ds.Tables(0).Rows.Count - 1
            ReDim listeLic(Length)
            ReDim listeid(Length)
            AddLic = 0
            For i = 0 To Length
                dw = ds.Tables(0).Rows(i)
                ' In VB, 1 And True is 1 And -1 = 1, and 1 And False is 0, so the condition
                ' reduces to the IndexOf test.
                If 1 And Array.IndexOf(listeid, dw.Item("LIC_ID")) < 0 Then

                    listeid(AddLic) = CInt(dw.Item("LIC_ID"))
                    listeLic(AddLic) = New selrivan.lic
                    With listeLic(AddLic)
                        .LIC_ID = CInt(dw.Item("LIC_ID"))

                        If Not IsDBNull(dw.Item("IND_ID")) Then .IND_ID = CInt(dw.Item("IND_ID"))

                        If Not IsDBNull(dw.Item("DATE_NAISSANCE")) Then
                            .age = 2004 + CONST_SAISON - dw.Item("DATE_NAISSANCE").year

                            .dateNaiss = CDate(dw.Item("DATE_NAISSANCE"))
                        End If

                        If Not IsDBNull(dw.Item("NOM")) Then .nom = dw.Item("NOM")
                        If Not IsDBNull(dw.Item("NOM_EPOUSE")) Then .nom_epouse = dw.Item("NOM_EPOUSE")
                        If Not IsDBNull(dw.Item("PRENOM")) Then .prenom = dw.Item("PRENOM")
                        If Not IsDBNull(dw.Item("IND_SEXE")) Then .sexe = CInt(dw.Item("IND_SEXE"))
                        If Not IsDBNull(dw.Item("DATE_FIN_VALIDITE")) Then .Date_FinVal = CDate(dw.Item("DATE_FIN_VALIDITE"))
                        If Not IsDBNull(dw.Item("DATE_QUALIFICATION")) Then .Date_Qualif = CDate(dw.Item("DATE_QUALIFICATION"))
                        If Not IsDBNull(dw.Item("ETAT")) Then .Etat = dw.Item("ETAT")
                        If Not IsDBNull(dw.Item("NUM_LICENCE")) Then .NumLicence = CStr(dw.Item("NUM_LICENCE"))
                        If Not IsDBNull(dw.Item("MUTATION")) Then .TypeMut = CStr(dw.Item("MUTATION"))
                        If Not IsDBNull(dw.Item("NATURE_NAT")) Then .NatureNat = CStr(dw.Item("NATURE_NAT"))
                        If Not IsDBNull(dw.Item("QUALITE")) Then
                            Dim quali() As String = dw.Item("QUALITE").Split(",")
                            ReDim .Qualites(quali.Length - 1)
                            For i2 As Integer = 0 To quali.Length - 1
                                .Qualites(i2) = CInt(quali(i2))
                            Next
                        End If

                        If Not IsDBNull(dw.Item("DS_ID")) Then .saison = CInt(dw.Item("DS_ID"))
                        If Not IsDBNull(dw.Item("STR_ID")) Then .structlic = data.listestructures.chercheID(dw.Item("STR_ID"))


                    End With

                    AddLic = AddLic + 1
                End If
            Next
            ' AddLic counts the entries kept, and the trim drops the slots reserved for skipped
            ' rows. For example, 5 rows with one repeated LIC_ID give AddLic = 4 and indexes 0..3.
            ReDim Preserve listeLic(AddLic - 1)
            ReDim Preserve listeid(AddLic - 1)

        Catch ex As Exception
            traiterreur(False, "erreur listelicencies.litdelegue " & vbCrLf & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the list with one lic per club of LstClubs. STR_NUM goes into nom and STR_NOM into
    ''' prenom. The structure goes into structlic, its id into both listeid and LIC_ID, and Etat is
    ''' set to "CLUB". data is not used.
    ''' </summary>
    Public Sub ImportFromLstClubs(ByRef LstClubs As listestruct)
        ' The arrays are sized from LstClubs.listeid, while the loop walks LstClubs.bk by position
        ' i, so the two must line up. An element of bk beyond listeid's count would index past the
        ' end and throw, and there is no Try here.
        ReDim listeid(LstClubs.listeid.Count - 1)
        ReDim listeLic(LstClubs.listeid.Count - 1)
        Dim i As Integer = 0
        For Each str As Object In LstClubs.bk
            listeid(i) = LstClubs.listeid(i)
            listeLic(i) = New lic
            With listeLic(i)
                .nom = LstClubs.bk(i).STR_NUM
                .prenom = LstClubs.bk(i).STR_NOM
                .structlic = LstClubs.bk(i)
                .LIC_ID = LstClubs.listeid(i)
                .Etat = "CLUB"
            End With
            i += 1
        Next
    End Sub

End Class
End Namespace
