' Loads match sheets (feuille objects) over the shared OLE DB connection and keeps them in a cache
' keyed by CON_ID. chercheID returns a cached sheet or calls litBaseId. litBaseId reads the main
' sheet row and resolves each official through the lookup lists held by data. It then runs the
' private readers for XML positions, signatures, expenses, injuries and LNP flags, in that order,
' on the sheet it has just cached. dataRef has to be called before any read, since both public
' loaders use data. litDerniereFeuille builds a separate, uncached sheet for a team's latest other
' match in the same group.
Imports System.Security.Cryptography
Imports Renci
Namespace selrivan
    Public Class listefeuille
        ''' <summary>
        ''' Cached sheets, index-aligned with listeid: the sheet for listeid(i) is listeFeu(i).
        ''' litBaseId grows both arrays by one slot together, and chercheID blanks a slot in both at
        ''' once. Any code writing here has to keep the two lengths and positions matched.
        ''' </summary>
        Public listeFeu() As feuille
        ''' <summary>
        ''' CON_ID of each cached sheet. litBaseId is public and always appends, so calling it
        ''' directly for an id already cached adds a second entry. chercheID, which searches with
        ''' Array.IndexOf, then keeps returning the first one.
        ''' </summary>
        Private listeid() As Integer
        ''' <summary>
        ''' Lookup container set by dataRef, whose listeRencontre, listelicencie, listearbitre and
        ''' listesalle are used by the loaders. They use it without a check, so a read before
        ''' dataRef raises an exception that their handlers turn into Nothing.
        ''' </summary>
        Private data As DataG

        ''' <summary>
        ''' Starts with two empty arrays (upper bound -1). listeid.Count is then 0, so the first
        ''' litBaseId call writes at index 0, and IndexOf on the empty cache returns -1.
        ''' </summary>
        Public Sub New()
            ReDim listeFeu(-1)
            ReDim listeid(-1)

        End Sub

        ''' <summary>
        ''' Stores the DataG used by every later lookup. litBaseId and litDerniereFeuille also pass
        ''' it on to the four player and official lists of each sheet they build.
        ''' </summary>
        Public Sub dataRef(ByRef dataClass As DataG)
            data = dataClass
        End Sub

        ''' <summary>
        ''' Applies the SIGNATURES_SGN rows of one rencontre to the sign_* records of fdme. Each
        ''' row's type code picks the record and its VALEUR sets ACTIVE. The stored hash and USB id
        ''' are copied only for an active signature and cleared otherwise, and any row with VALEUR 1
        ''' also clears OkSauvegarde. litBaseId calls this after setting ACTIVE from the sheet row,
        ''' so a null VALEUR leaves that earlier value in place.
        ''' </summary>
        Private Sub lit_Signatures(ByVal CON_ID As Integer, ByVal fdme As feuille)
            Dim adp As New OleDb.OleDbDataAdapter
            Dim ds As New DataSet
            Dim rw As DataRow

            Try
                ' Rows are selected by the rencontre's CON_ID, not by FEM_ID; litBaseId passes
                ' conclusion.CON_ID here.
                Dim sql As String = "SELECT * FROM SIGNATURES_SGN WHERE (CON_ID =" & CON_ID & ")"
                ConnecteBase("")
                ' ConnecteBase is called before each query in this class, and the adapter runs on
                ' the shared connex connection.
                adp.SelectCommand = New OleDb.OleDbCommand(sql, connex)
                adp.Fill(ds)
                ' With no signature rows, the sheet keeps the ACTIVE flags and hashes it already
                ' had from litBaseId.
                If ds.Tables(0).Rows.Count <= 0 Then
                    ds.Dispose()
                    Exit Sub
                End If
                For Each rw In ds.Tables(0).Rows
                    ' Rows with a null CON_ID are skipped entirely, including the OkSauvegarde
                    ' check at the end of the loop.
                    If Not IsDBNull(rw("CON_ID")) Then
                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                            ' The hash is trimmed in the DataRow itself, so every case below
                            ' copies the trimmed text. A value made only of spaces thus becomes
                            ' empty, which litBaseId's later check treats as no hash.
                            rw("MD5_PASSWORD") = Trim(rw("MD5_PASSWORD"))
                        End If


                        Dim Type_sign As String

                        ' TYP_SGN is read late-bound, cut to its first four characters, then
                        ' trimmed. 'ARB1 X' gives 'ARB1', and 'REC ' gives 'REC', which is how the
                        ' three-letter codes below can match. A null TYP_SGN makes the Length call
                        ' throw, and the Catch at the end then drops every remaining row.
                        If rw("TYP_SGN").length > 4 Then
                            Type_sign = rw("TYP_SGN").substring(0, 4).trim
                        Else
                            Type_sign = rw("TYP_SGN").trim

                        End If
                        ' Each code selects one sign_* record of fdme and applies the same rules.
                        ' A code matching no Case changes no record, but its VALEUR still counts
                        ' in the OkSauvegarde test after the Select.
                        Select Case Type_sign
                            Case "ARB1"
                                With fdme.sign_arb1
                                    ' The second '=' below is a comparison, so ACTIVE becomes True
                                    ' only for a VALEUR equal to 1. A VALEUR of 2 gives False, and
                                    ' a null VALEUR leaves ACTIVE as it was.
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    ' An active signature takes the stored hash and USB id. A null
                                    ' column keeps the record's previous value rather than
                                    ' blanking it.
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        ' An inactive signature has both fields reset to empty
                                        ' strings, so nothing from an earlier read stays on the
                                        ' record.
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""

                                    End If
                                End With

                            Case "ARB2"
                                With fdme.sign_arb2
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""

                                    End If
                                End With

                            Case "DELE"
                                ' litBaseId links sign_delegue to .delegue, which is Nothing when
                                ' the delegue lic reports IsNull. ACTIVE and the credentials are
                                ' still filled here in that case.
                                With fdme.sign_delegue
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)

                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With
                            Case "SECR"
                                With fdme.sign_secretaire
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""

                                    End If
                                End With
                            Case "CHRO"
                                With fdme.sign_chronometreur
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With
                            Case "TUTE"
                                With fdme.sign_tut
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With

                            Case "SUIV"
                                With fdme.sign_suiv
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With
                            Case "ACCO"
                                With fdme.sign_accompagnateur
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With
                            Case "ACEA"
                                With fdme.sign_accompagnateur_ea
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With

                            ' REC and VIS are the only three-letter codes. They reach their Case
                            ' because the code is trimmed after being cut to four characters.
                            Case "REC"
                                With fdme.sign_rec
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With
                            Case "VIS"
                                With fdme.sign_vis
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With

                            Case "DOFF"
                                With fdme.sign_delegue_off
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With

                            Case "RSAL"
                                ' sign_respsalle is the record that litBaseId links to the police
                                ' person.
                                With fdme.sign_respsalle
                                    If Not IsDBNull(rw("VALEUR")) Then
                                        .ACTIVE = rw("VALEUR") = 1
                                    End If
                                    If .ACTIVE Then
                                        If Not IsDBNull(rw("MD5_PASSWORD")) Then
                                            .MD5_PASSWORD = CType(rw("MD5_PASSWORD"), String)
                                        End If
                                        If Not IsDBNull(rw("USB_ID")) Then
                                            .USB_ID = CType(rw("USB_ID"), String)
                                        End If
                                    Else
                                        .MD5_PASSWORD = ""
                                        .USB_ID = ""
                                    End If
                                End With
                        End Select
                        ' This is checked after the Select for every row with a CON_ID, so a
                        ' VALEUR of 1 clears OkSauvegarde even when the type code matched no Case.
                        ' Nothing in this method sets it back to True.
                        If Not IsDBNull(rw("VALEUR")) Then
                            If rw("VALEUR") = 1 Then
                                fdme.OkSauvegarde = False
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                ' An exception ends the whole loop; records already filled by earlier rows keep
                ' their values.
                traiterreur(False, "erreur lit signatures " & ex.Source & " " & ex.Message, True)
            End Try
        End Sub

        ''' <summary>
        ''' Reads the BLESSURES_BLE rows of the sheet's FEM_ID into two index-aligned arrays,
        ''' licence id and blessure. Both whole arrays go to each present single official and to the
        ''' four player and official lists.
        ''' </summary>
        Private Sub lit_Blessures(fdme As feuille)
            Dim adp As New OleDb.OleDbDataAdapter
            Dim ds As New DataSet
            Dim rw As DataRow
            Try
                ' FEM_ID is taken from the sheet, so litBaseId has to set it before calling this
                ' method.
                Dim sql As String = "SELECT * FROM BLESSURES_BLE WHERE (FEM_ID =" & fdme.FEM_ID & ")"
                ConnecteBase("")
                adp.SelectCommand = New OleDb.OleDbCommand(sql, connex)
                adp.Fill(ds)
                ' With no injury rows, no Maj_Blessure call is made at all, and people keep
                ' whatever injury data they had.
                If ds.Tables(0).Rows.Count <= 0 Then
                    ds.Dispose()
                    Exit Sub
                End If
                Dim i As Integer
                Dim tbblesse(-1) As blessure
                Dim tbLIC_ID(-1) As Integer
                i = 0

                ' Both arrays are sized from the row count, so index i of tbLIC_ID and tbblesse
                ' describes the same row. With 3 rows, both get indices 0 to 2.
                ReDim tbblesse(ds.Tables(0).Rows.Count - 1)
                ReDim tbLIC_ID(ds.Tables(0).Rows.Count - 1)
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    rw = ds.Tables(0).Rows(i)
                    ' A null LIC_ID fails this cast. The Catch below then abandons the whole read
                    ' before any Maj_Blessure call.
                    tbLIC_ID(i) = CType(rw("LIC_ID"), Integer)
                    tbblesse(i) = New blessure
                    With tbblesse(i)
                        ' Comment, evacuation, intervention and localisation are read only when
                        ' BLE_LOCALISATION is set; otherwise the new blessure keeps its defaults
                        ' for all four. Inside this block the three other columns are cast without
                        ' a null check.
                        If Not IsDBNull(rw.Item("BLE_LOCALISATION")) Then
                            .commentaire = CType(rw("BLE_COMMENT"), String)
                            .evacuation = CType(rw("BLE_EVACUATION"), Boolean)
                            .intervention_med = CType(rw("BLE_INTERVENTION"), Boolean)
                            ' Only the whole string is trimmed before splitting on commas. ' A, B
                            ' ' becomes 'A, B' and then {'A', ' B'}, the second piece keeping its
                            ' leading space.
                            .localisation = rw("BLE_LOCALISATION").trim().split(",")
                        End If
                        ' A null BLE_MEDICAL yields an empty array (upper bound -1) instead of
                        ' Nothing.
                        If Not IsDBNull(rw("BLE_MEDICAL")) Then
                            .Commotions_str = rw("BLE_MEDICAL").trim().split(",")
                        Else
                            ReDim .Commotions_str(-1)
                        End If

                    End With

                Next
                ' Each single role is tested with IsNothing because litBaseId sets most of them
                ' only when the sheet row has an id. It also clears delegue and speaker when their
                ' lic reports IsNull.
                With fdme
                    If Not IsNothing(.arbitre1) Then
                        .arbitre1.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.arbitre2) Then
                        .arbitre2.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.secretaire) Then
                        .secretaire.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.chronometreur) Then
                        .chronometreur.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.police) Then
                        .police.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.speaker) Then
                        .speaker.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.tuteur) Then
                        .tuteur.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.delegue) Then
                        .delegue.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.suiveur) Then
                        .suiveur.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.accompagnateur) Then
                        .accompagnateur.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.accompagnateur_ea) Then
                        .accompagnateur_ea.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    If Not IsNothing(.delegue_off) Then
                        .delegue_off.Maj_Blessure(tbLIC_ID, tbblesse)
                    End If
                    ' The four lists are used without a check; lit_Blessures is called only from
                    ' litBaseId, after LicFeuille has filled them.
                    .joueurs_rec.Maj_Blessures(tbLIC_ID, tbblesse)
                    .joueurs_vis.Maj_Blessures(tbLIC_ID, tbblesse)
                    .officiels_rec.Maj_Blessures(tbLIC_ID, tbblesse)
                    .officiels_vis.Maj_Blessures(tbLIC_ID, tbblesse)
                End With
            Catch ex As Exception
                ' The log text includes the stack trace. People updated before the failure keep
                ' their new injury data.
                traiterreur(False, "erreur lit_blessure" & ex.StackTrace & " " & ex.Message, True)
            End Try
        End Sub

        ''' <summary>
        ''' Sets the LNP flag of one person from the membership of its LIC_ID in id_lnp. With id_lnp
        ''' {12, 40}, LIC_ID 40 gives True and 7 gives False. A Nothing person is skipped, which
        ''' lets lit_LNP pass unset roles without testing them.
        ''' </summary>
        Private Sub Maj_LNP(ByRef Licencie As lic, id_lnp() As Integer)

            If IsNothing(Licencie) Then Exit Sub
            Try
                If Array.IndexOf(id_lnp, Licencie.LIC_ID) >= 0 Then
                    Licencie.LNP = True
                Else
                    Licencie.LNP = False
                End If
            Catch ex As Exception
                traiterreur(False, "erreur MajLNP" & ex.Source & " " & ex.Message, True)
            End Try
        End Sub


        ''' <summary>
        ''' Loads the licence ids flagged LNP for the sheet and updates the twelve single-role
        ''' people through Maj_LNP. Players and team officials in the four lists are not touched.
        ''' There is no Try here, so a database error goes up to litBaseId's handler.
        ''' </summary>
        Private Sub lit_LNP(fdme As feuille)
            Dim adp As New OleDb.OleDbDataAdapter
            Dim ds As New DataSet

            ' The filter keeps only rows whose LNP is present and equal to 1, so every id read
            ' below is one to mark.
            Dim sql As String = "SELECT * FROM FEUILLES_LNP WHERE (FEM_ID =" & fdme.FEM_ID & ") and not isnull(LNP) and (LNP=1)"

            ConnecteBase("")
            adp.SelectCommand = New OleDb.OleDbCommand(sql, connex)
            adp.Fill(ds)
            ' With no flagged rows, Maj_LNP is never called, so the LNP flags stay as they were
            ' instead of being set to False.
            If ds.Tables(0).Rows.Count <= 0 Then
                ds.Dispose()
                Exit Sub
            End If
            Dim i As Integer
            Dim tbLIC_ID(-1) As Integer
            i = 0
            Dim rw As DataRow
            ' One slot per row; a null LIC_ID fails the cast below.
            ReDim tbLIC_ID(ds.Tables(0).Rows.Count - 1)
            For i = 0 To ds.Tables(0).Rows.Count - 1
                rw = ds.Tables(0).Rows(i)
                tbLIC_ID(i) = CType(rw("LIC_ID"), Integer)
            Next
            ' Each listed person is set True or False from the same array. A person flagged on an
            ' earlier read is unflagged when absent now, as long as at least one row was returned.
            With fdme
                Maj_LNP(.arbitre1, tbLIC_ID)
                Maj_LNP(.arbitre2, tbLIC_ID)
                Maj_LNP(.secretaire, tbLIC_ID)
                Maj_LNP(.chronometreur, tbLIC_ID)
                Maj_LNP(.police, tbLIC_ID)
                Maj_LNP(.speaker, tbLIC_ID)
                Maj_LNP(.tuteur, tbLIC_ID)
                Maj_LNP(.delegue, tbLIC_ID)
                Maj_LNP(.suiveur, tbLIC_ID)
                Maj_LNP(.accompagnateur, tbLIC_ID)
                Maj_LNP(.accompagnateur_ea, tbLIC_ID)
                Maj_LNP(.delegue_off, tbLIC_ID)
            End With
        End Sub

        ''' <summary>
        ''' Reads the indemnites_feuille rows of a sheet and fills the frais_* record chosen by
        ''' IFM_INDEX. A record gets a lic only when the person already set on the sheet for that
        ''' role has the row's IND_ID. The two amounts are read only when a lic is attached. It must
        ''' run after litBaseId has assigned all roles, since it compares against them.
        ''' </summary>
        Private Sub lit_Frais(ByVal FEM_ID As Integer, ByVal fdme As feuille)
            Dim adp As New OleDb.OleDbDataAdapter
            Dim ds As New DataSet
            Dim rw As DataRow

            Dim sql As String = "SELECT * FROM indemnites_feuille WHERE (FEM_ID =" & FEM_ID & ")"

            ConnecteBase("")
            adp.SelectCommand = New OleDb.OleDbCommand(sql, connex)
            adp.Fill(ds)
            If ds.Tables(0).Rows.Count <= 0 Then
                ds.Dispose()
                Exit Sub
            End If

            ' Rows with a null IFM_INDEX are ignored. An index with no Case below, such as 0 or
            ' 11, changes nothing.
            For Each rw In ds.Tables(0).Rows
                If Not IsDBNull(rw("IFM_INDEX")) Then
                    ' The Try sits inside the loop, so a bad row is logged with the sheet's FEM_ID
                    ' and the next row is still read. The query above is outside it, and a failure
                    ' there goes up to litBaseId's handler.
                    Try
                        ' IFM_INDEX maps 1 and 2 to the two referees, 3 delegue, 4 secretaire, 5
                        ' chronometreur, 6 suiveur, 7 tuteur, 8 accompagnateur, 9
                        ' accompagnateur_ea and 10 delegue_off. Each case also stores the index in
                        ' index_frais as a Byte.
                        Select Case rw("IFM_INDEX")
                            Case 4
                                With fdme.frais_secretaire
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    ' When IND_ID is present and the role is set, the role's
                                    ' IND_ID is compared with the row's: equal links the person,
                                    ' different sets lic to Nothing. A null IND_ID or an absent
                                    ' person leaves lic untouched, so a lic from an earlier read
                                    ' can remain.
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.secretaire) Then
                                        If fdme.secretaire.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.secretaire
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    ' Amounts are read only for a linked person. IFM_FRAIS_RE goes
                                    ' into Indkil and IFM_INDEMNITES_RE into Indfrais, each
                                    ' converted with CSng. A null column keeps the previous
                                    ' amount.
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If
                                End With

                            Case 5
                                With fdme.frais_chronometreur
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.chronometreur) Then
                                        If fdme.chronometreur.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.chronometreur
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If

                                End With

                            Case 3
                                With fdme.frais_delegue
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.delegue) Then
                                        If fdme.delegue.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.delegue
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If
                                End With

                            Case 1
                                With fdme.frais_arb1
                                    ' An arbitre1 built from the row's own columns in litBaseId
                                    ' has IND_ID 0, so it can only link to a row whose IND_ID is
                                    ' 0.
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.arbitre1) Then
                                        If fdme.arbitre1.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.arbitre1
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If
                                End With

                            Case 2
                                With fdme.frais_arb2
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.arbitre2) Then
                                        If fdme.arbitre2.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.arbitre2
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If
                                End With
                            Case 7
                                With fdme.frais_tuteur
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.tuteur) Then
                                        If fdme.tuteur.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.tuteur
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If
                                End With

                            Case 6
                                With fdme.frais_suiv
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.suiveur) Then
                                        If fdme.suiveur.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.suiveur
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If
                                End With
                            Case 8
                                With fdme.frais_accompagnateur
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.accompagnateur) Then
                                        If fdme.accompagnateur.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.accompagnateur
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If
                                End With
                            Case 9
                                With fdme.frais_accompagnateur_ea
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.accompagnateur_ea) Then
                                        If fdme.accompagnateur_ea.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.accompagnateur_ea
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If
                                End With
                            Case 10
                                With fdme.frais_delegue_off
                                    .index_frais = CType(rw("IFM_INDEX"), Byte)
                                    If Not IsDBNull(rw("IND_ID")) And Not IsNothing(fdme.delegue_off) Then
                                        If fdme.delegue_off.IND_ID = rw("IND_ID") Then
                                            .lic = fdme.delegue_off
                                        Else
                                            .lic = Nothing
                                        End If
                                    End If
                                    If Not IsNothing(.lic) Then
                                        If Not IsDBNull(rw("IFM_FRAIS_RE")) Then
                                            .Indkil = CSng(rw("IFM_FRAIS_RE"))
                                        End If
                                        If Not IsDBNull(rw("IFM_INDEMNITES_RE")) Then
                                            .Indfrais = CSng(rw("IFM_INDEMNITES_RE"))
                                        End If
                                    End If
                                End With
                        End Select

                    Catch ex As Exception
                        ' The message names the sheet but not the failing row or the exception.
                        traiterreur(False, "erreur lecture frais feuille: " & FEM_ID, True)

                    End Try

                End If

            Next

        End Sub

        ''' <summary>
        ''' Returns the sheet for CON_ID from the cache, loading it with litBaseId when absent. With
        ''' Reload True, a cached entry is first blanked in both arrays (listeid slot to 0, listeFeu
        ''' slot to Nothing). The sheet is then read again, and the fresh copy is appended at the
        ''' end. A Nothing result means the load found no row or failed.
        ''' </summary>
        Public Function chercheID(ByVal CON_ID As Integer, Optional ByVal Reload As Boolean = False) As feuille
            ' The constructor leaves listeid as an empty array, so this test passes, and the
            ' lookup below returns -1 on an empty cache.
            If IsArray(listeid) Then
                ' IndexOf gives the first matching position or -1. The result is held as Object
                ' and compared late-bound below.
                Dim res As Object = Array.IndexOf(listeid, CON_ID)
                If res >= 0 Then
                    If Reload Then
                        ' Array.Clear blanks one slot without shrinking the array, so both arrays
                        ' keep their length and stay index-aligned.
                        Array.Clear(listeid, res, 1)
                        Array.Clear(listeFeu, res, 1)
                        Return litBaseId(CON_ID)
                    Else
                        Return listeFeu(res)
                    End If
                Else
                    Return litBaseId(CON_ID)
                End If
            Else
                Return litBaseId(CON_ID)

            End If
        End Function

        ''' <summary>
        ''' Parses a parameter XML string and lets XMLFeuille.LitParamXML write into the Param of
        ''' the rencontre's champ. The caller wraps the stored text so that FirstChild is the
        ''' FEUILLE root and PARAM_FEUILLE its child. When that child is missing, nothing is
        ''' changed.
        ''' </summary>
        Private Sub lit_param(ByRef conclusion As conc, ByVal STR_XML_PARAM As String)
            Dim Xml_act As New XMLFeuille
            Try
                Xml_act.DataXMLue = New System.Xml.XmlDocument()
                Xml_act.DataXMLue.LoadXml(STR_XML_PARAM)
                With Xml_act.DataXMLue.FirstChild
                    If Not IsNothing(.Item("PARAM_FEUILLE")) Then
                        Xml_act.LitParamXML(.Item("PARAM_FEUILLE"), conclusion.champ.Param)
                    End If
                End With

            Catch ex As Exception
                ' Parse errors, and errors raised inside LitParamXML, are reported here, and the
                ' sheet load in litBaseId carries on.
                traiterreur(True, "erreur XML Actions " & ex.Message & vbCrLf & ex.StackTrace, True)
            End Try
        End Sub

        ''' <summary>
        ''' Sets the pos field of players and officials from the JOUEURS_FEUILLE XML. Each JOU
        ''' element gives a NUM and a TYPJOU whose two-letter prefix picks one of the four lists.
        ''' The entry with that number is looked up there and receives the trailing digits of
        ''' TYPJOU.
        ''' </summary>
        Private Sub maj_pos_joueur(ByRef feuilleimp As feuille, ByVal STR_XML_JOUEUR As String)
            Dim Xml_joueurs As New XMLFeuille
            Dim OBJ_champ As System.Xml.XmlNode
            Dim num As Integer
            Dim fonction As String
            Dim liste_cible As listejoueurs = Nothing
            Try
                Xml_joueurs.DataXMLue = New System.Xml.XmlDocument()
                Xml_joueurs.DataXMLue.LoadXml(STR_XML_JOUEUR)
                With Xml_joueurs.DataXMLue.FirstChild
                    If Not IsNothing(.Item("JOUEURS_FEUILLE")) Then
                        With .Item("JOUEURS_FEUILLE")
                            ' Item returns Nothing for a missing child, and the Catch sets the
                            ' same value, so in either case the loop below does not run.
                            Try
                                OBJ_champ = .Item("JOU")
                            Catch
                                OBJ_champ = Nothing
                            End Try

                            ' Walks NextSibling from the first JOU, so each following sibling is
                            ' read as a JOU whatever its name. A sibling lacking NUM or TYPJOU
                            ' makes the InnerText access throw, and the outer Catch ends the walk.
                            While Not IsNothing(OBJ_champ)
                                ' NUM must be integer text; a non-numeric value throws and stops
                                ' the remaining elements.
                                num = CType(OBJ_champ.Item("NUM").InnerText, Integer)
                                fonction = OBJ_champ("TYPJOU").InnerText
                                ' Codes of two characters or fewer carry no position and are
                                ' skipped.
                                If fonction.Length > 2 Then
                                    ' JR and JV choose the home and visiting players, OR and OV
                                    ' the home and visiting officials. Any other prefix resets
                                    ' liste_cible to Nothing, so a list chosen for an earlier
                                    ' element is not reused.
                                    Select Case fonction.Substring(0, 2)
                                        Case "JR"
                                            liste_cible = feuilleimp.joueurs_rec
                                        Case "JV"
                                            liste_cible = feuilleimp.joueurs_vis
                                        Case "OR"
                                            liste_cible = feuilleimp.officiels_rec
                                        Case "OV"
                                            liste_cible = feuilleimp.officiels_vis
                                        Case Else
                                            liste_cible = Nothing
                                    End Select
                                    If Not IsNothing(liste_cible) Then
                                        Dim joutrouve As jou
                                        ' A number not found in the chosen list yields Nothing,
                                        ' and the element is skipped.
                                        joutrouve = liste_cible.TrouveNum(num)
                                        If Not IsNothing(joutrouve) Then
                                            ' Digits are collected from the end of the code. For
                                            ' 'JR12', p=3 gives '2', p=2 gives '12', and p=1 gives
                                            ' 'R12', which is not numeric, so pos ends as '12'.
                                            ' The p > 0 test stops before the first character, and
                                            ' a code ending in a letter such as 'JRX' leaves pos
                                            ' unchanged.
                                            Dim p As Integer = fonction.Length - 1
                                            While IsNumeric(fonction.Substring(p)) And p > 0
                                                joutrouve.pos = fonction.Substring(p)
                                                p -= 1
                                            End While
                                        End If
                                    End If
                                End If
                                ' Moves to the next sibling; Nothing after the last one ends the
                                ' loop.
                                OBJ_champ = OBJ_champ.NextSibling
                            End While

                        End With
                    End If
                End With
            Catch ex As Exception
                traiterreur(True, "erreur maj pos joueur " & ex.Message & vbCrLf & ex.StackTrace, True)
            End Try


        End Sub


        ''' <summary>
        ''' Reads one sheet by CON_ID and adds it to the cache. The first row of the joined query
        ''' fills scores, flags and people, and the private readers then add positions, signatures,
        ''' expenses, injuries and LNP flags. Returns the new sheet, or Nothing when there is no
        ''' row, the CON_ID is null, or an exception occurs. dataRef must have been called
        ''' beforehand.
        ''' </summary>
        Public Function litBaseId(CON_ID As Integer) As feuille
            Dim adp As New OleDb.OleDbDataAdapter
            Dim ds As New DataSet
            Dim rw As DataRow
            Dim sql As String
            Dim taille As Integer
            Dim nb_joueur As Integer = 0
            Try

                ' The LEFT JOIN keeps the sheet when FEUILLE_EXT_FEX has no matching row. Columns
                ' from that table, such as the JNTS ones, then come back null and their guards
                ' below skip them.
                sql = "SELECT fem.FEM_ID, fem.CON_ID, fem.FEM_STATUT,fem.TYPE_PDF, fem.FEM_INDIC_SIGN_CAP_R, fem.FEM_INDIC_SIGN_CAP_V, fem.FEM_ARB1_ID,fem.FEM_ARB2_ID, fem.FEM_INDIC_SIGN_ARB,fem.FEM_POLICE_ID, fem.FEM_INDIC_ARB_NEUTRE, fem.FEM_INDIC_ARB_CLUB, fem.FEM_INDIC_SORT, fem.FEM_INDIC_RAPPORT,fem.FEM_COMM_RAPPORT, fem.FEM_INDIC_RECLAMATION, fem.FEM_RECLAM_R, fem.FEM_RECLAM_V, fem.FEM_SCORE_MITEMPS_R, fem.FEM_SCORE_MITEMPS_V,fem.FEM_SCORE_FINAL_R, fem.FEM_SCORE_FINAL_V, fem.FEM_SCORE_PROLOG1_R, fem.FEM_SCORE_PROLOG1_V, fem.FEM_SCORE_PROLOG2_R, fem.FEM_SCORE_PROLOG2_V,fem.FEM_SCORE_PENALTY_R, fem.FEM_SCORE_PENALTY_V, fem.FEM_COMM_RESULTAT, fem.FEM_DELEGUE_ID,fem.FEM_SECRETAIRE_ID, fem.FEM_CHRONO_ID, fem.FEM_SUIVEUR_ID,fem.FEM_TUTEUR_ID, fem.FEM_INDIC_PENALITE_R, fem.FEM_INDIC_PENALITE_V, fem.FEM_INDIC_FORFAIT_R,fem.FEM_INDIC_FORFAIT_V, fem.FEM_SCORE_HOMO_R, fem.FEM_SCORE_HOMO_V, fem.FEM_DATE_SCORE_HOMO, fem.FEM_DATE_RENC, fem.FEM_HEURE_RENC,fem.SAL_ID, fem.FEM_MENTIONS,ARB1_LIC,ARB1_NOM,ARB1_PRENOM,ARB2_LIC,ARB2_NOM,ARB2_PRENOM,POLICE_LIC,POLICE_NOM,POLICE_PRENOM, DELEGUE_LIC,DELEGUE_NOM,DELEGUE_PRENOM,SECRETAIRE_LIC,SECRETAIRE_NOM,SECRETAIRE_PRENOM,TUTEUR_LIC,TUTEUR_NOM,TUTEUR_PRENOM,CHRONO_LIC,CHRONO_NOM,CHRONO_PRENOM,SUIVEUR_LIC,SUIVEUR_NOM,SUIVEUR_PRENOM,JNTS_ID,JNTS_LIC,JNTS_NOM,JNTS_PRENOM " & _
                    ",FEM_SPEAKER_ID,SPEAKER_LIC,SPEAKER_NOM,SPEAKER_PRENOM" & _
                    ",FEM_ACCOMPAGNATEUR_ID,ACCOMPAGNATEUR_LIC,ACCOMPAGNATEUR_NOM,ACCOMPAGNATEUR_PRENOM" & _
                    ",FEM_ACCOMPAGNATEUR_EA_ID,ACCOMPAGNATEUR_EA_LIC,ACCOMPAGNATEUR_EA_NOM,ACCOMPAGNATEUR_EA_PRENOM" & _
                    ",FEM_DELEGUEOFF_ID,DELEGUEOFF_LIC,DELEGUEOFF_NOM,DELEGUEOFF_PRENOM" & _
                    ",FEM_INDIC_SIGN_ARB2" & _
                    ",XML_JOUEURS_FEUILLE,XML_PARAM_FEUILLE,XML_DETAIL_FEUILLE " & _
                    " FROM feuilles AS fem LEFT JOIN FEUILLE_EXT_FEX as fex on (fem.CON_ID=fex.CON_ID) " & _
                    " WHERE (fem.CON_ID =" & CON_ID & ")"
                ConnecteBase("")
                adp.SelectCommand = New OleDb.OleDbCommand(sql, connex)
                adp.Fill(ds)
                ' With no sheet row, Nothing is returned and the cache is left unchanged.
                If ds.Tables(0).Rows.Count <= 0 Then
                    Return Nothing
                End If
                ' Only the first row is read, even if the join returns several.
                rw = ds.Tables(0).Rows(0)
                If Not IsDBNull(rw("CON_ID")) Then
                    ' taille is the current length and becomes the new last index: with 2 cached
                    ' sheets, both arrays grow to 3 and the new sheet goes at index 2. The entry
                    ' is registered before any field is read. The helpers below receive
                    ' listeFeu(taille), the cached instance itself.
                    taille = listeid.Count
                    ReDim Preserve listeid(taille)
                    ReDim Preserve listeFeu(taille)
                    listeid(taille) = CType(rw("CON_ID"), Integer)
                    listeFeu(taille) = New feuille(listeid(taille))
                    With listeFeu(taille)
                        .FEM_ID = CType(rw("FEM_ID"), Integer)
                        ' The rencontre is resolved first because the lists, score periods,
                        ' signatures and dates below all read through .conclusion. If the lookup
                        ' returns Nothing, the first access throws and the handler returns
                        ' Nothing.
                        .conclusion = data.listeRencontre.chercheID(CType(rw("CON_ID"), Integer))
                        If Not IsDBNull(rw("FEM_INDIC_ARB_CLUB")) Then .arb_club = CType(rw("FEM_INDIC_ARB_CLUB"), Boolean)
                        If Not IsDBNull(rw("FEM_INDIC_ARB_NEUTRE")) Then .arb_neutre = CType(rw("FEM_INDIC_ARB_NEUTRE"), Boolean)
                        If Not IsDBNull(rw("FEM_COMM_RAPPORT")) Then .comm_rapport = CType(rw("FEM_COMM_RAPPORT"), String)
                        If Not IsDBNull(rw("FEM_COMM_RESULTAT")) Then .Comm_Result = CType(rw("FEM_COMM_RESULTAT"), String)

                        ' Each list gets the DataG reference before LicFeuille is called with that
                        ' list's code, the sheet's FEM_ID and the matching team.
                        .joueurs_rec.dataRef(data)
                        .joueurs_vis.dataRef(data)
                        .officiels_rec.dataRef(data)
                        .officiels_vis.dataRef(data)
                        ' Player lists receive NB_jou of the rencontre's champ as their count, and
                        ' officials receive NB_off plus 2; for example, NB_off 4 passes 6 for each
                        ' side.
                        nb_joueur = .conclusion.champ.NB_jou
                        .joueurs_rec.LicFeuille("JR", .FEM_ID, .conclusion.EqRec, nb_joueur)
                        .joueurs_vis.LicFeuille("JV", .FEM_ID, .conclusion.EqVis, nb_joueur)

                        nb_joueur = .conclusion.champ.NB_off + 2
                        .officiels_rec.LicFeuille("OR", .FEM_ID, .conclusion.EqRec, nb_joueur)
                        .officiels_vis.LicFeuille("OV", .FEM_ID, .conclusion.EqVis, nb_joueur)

                        ' LitMedecin receives NB_off without the extra 2 given to LicFeuille
                        ' above.
                        .officiels_rec.LitMedecin(.FEM_ID, .conclusion.EqRec, .conclusion.champ.NB_off)
                        .officiels_vis.LitMedecin(.FEM_ID, .conclusion.EqVis, .conclusion.champ.NB_off)
                        ' police is looked up here and again, with a fallback, further down; the
                        ' later block decides its final value.
                        If Not IsDBNull(rw("FEM_POLICE_ID")) Then
                            .police = data.listelicencie.chercheID(CType(rw("FEM_POLICE_ID"), Integer))
                        End If

                        If Not IsDBNull(rw("FEM_INDIC_RAPPORT")) Then .rapport_arb = CType(rw("FEM_INDIC_RAPPORT"), Boolean)
                        If Not IsDBNull(rw("FEM_RECLAM_R")) Then .reclam_rec = CType(rw("FEM_RECLAM_R"), String)
                        If Not IsDBNull(rw("FEM_RECLAM_V")) Then .reclam_vis = CType(rw("FEM_RECLAM_V"), String)
                        If Not IsDBNull(rw("FEM_INDIC_RECLAMATION")) Then .reclamation = CType(rw("FEM_INDIC_RECLAMATION"), Boolean)
                        If Not IsDBNull(rw("SAL_ID")) Then
                            .Salle = data.listesalle.chercheID(CType(rw("SAL_ID"), Integer))
                        End If

                        If Not IsDBNull(rw("FEM_SCORE_FINAL_R")) Then .sc_Fi_rec = CType(rw("FEM_SCORE_FINAL_R"), Integer)
                        If Not IsDBNull(rw("FEM_SCORE_FINAL_V")) Then .sc_Fi_vis = CType(rw("FEM_SCORE_FINAL_V"), Integer)
                        ' Period arrays get one slot per period when NB_periodes exceeds 1,
                        ' otherwise a single slot. With 2 periods, indices 0 and 1 are zeroed, and
                        ' only index 0 is then filled from the half-time columns.
                        If .conclusion.champ.Param.NB_periodes > 1 Then
                            ReDim Preserve .sc_per_rec(.conclusion.champ.Param.NB_periodes - 1)
                            ReDim Preserve .sc_per_vis(.conclusion.champ.Param.NB_periodes - 1)
                            For p As Integer = 0 To .conclusion.champ.Param.NB_periodes - 1
                                .sc_per_rec(p) = 0
                                .sc_per_vis(p) = 0
                            Next
                        Else
                            ReDim .sc_per_rec(0)
                            ReDim .sc_per_vis(0)
                        End If
                        If Not IsDBNull(rw("FEM_SCORE_MITEMPS_R")) Then .sc_per_rec(0) = CType(rw("FEM_SCORE_MITEMPS_R"), Integer)
                        If Not IsDBNull(rw("FEM_SCORE_MITEMPS_V")) Then .sc_per_vis(0) = CType(rw("FEM_SCORE_MITEMPS_V"), Integer)
                        ' Extra-time, shoot-out and homologated scores are each copied only when
                        ' their column is not null; absent ones keep the feuille defaults.
                        If Not IsDBNull(rw("FEM_SCORE_PROLOG1_R")) Then .sc_Pr1_rec = CType(rw("FEM_SCORE_PROLOG1_R"), Integer)
                        If Not IsDBNull(rw("FEM_SCORE_PROLOG1_V")) Then .sc_Pr1_vis = CType(rw("FEM_SCORE_PROLOG1_V"), Integer)
                        If Not IsDBNull(rw("FEM_SCORE_PROLOG2_R")) Then .sc_Pr2_rec = CType(rw("FEM_SCORE_PROLOG2_R"), Integer)
                        If Not IsDBNull(rw("FEM_SCORE_PROLOG2_V")) Then .sc_Pr2_vis = CType(rw("FEM_SCORE_PROLOG2_V"), Integer)
                        If Not IsDBNull(rw("FEM_SCORE_PENALTY_R")) Then .sc_Tb_rec = CType(rw("FEM_SCORE_PENALTY_R"), Integer)
                        If Not IsDBNull(rw("FEM_SCORE_PENALTY_V")) Then .sc_Tb_vis = CType(rw("FEM_SCORE_PENALTY_V"), Integer)
                        If Not IsDBNull(rw("FEM_SCORE_HOMO_R")) Then .sc_Hom_rec = CType(rw("FEM_SCORE_HOMO_R"), Integer)
                        If Not IsDBNull(rw("FEM_SCORE_HOMO_V")) Then .sc_Hom_vis = CType(rw("FEM_SCORE_HOMO_V"), Integer)
                        If Not IsDBNull(rw("FEM_INDIC_FORFAIT_V")) Then .forfait_V = CType(rw("FEM_INDIC_FORFAIT_V"), Boolean)
                        If Not IsDBNull(rw("FEM_INDIC_FORFAIT_R")) Then .forfait_R = CType(rw("FEM_INDIC_FORFAIT_R"), Boolean)
                        If Not IsDBNull(rw("FEM_INDIC_PENALITE_V")) Then .penalite_V = CType(rw("FEM_INDIC_PENALITE_V"), Boolean)
                        If Not IsDBNull(rw("FEM_INDIC_PENALITE_R")) Then .penalite_R = CType(rw("FEM_INDIC_PENALITE_R"), Boolean)
                        ' The first referee is resolved in three steps. The licence list is tried
                        ' by id, then the referee list by licence id (taking its lic). Last, a new
                        ' lic is built from the row's ARB1 columns so the recorded licence number
                        ' and name are kept.
                        If Not IsDBNull(rw("FEM_ARB1_ID")) Then
                            .arbitre1 = data.listelicencie.chercheID(CType(rw("FEM_ARB1_ID"), Integer))
                            If IsNothing(.arbitre1) Then
                                If Not IsNothing(data.listearbitre.chercheLICID(CType(rw("FEM_ARB1_ID"), Integer))) Then
                                    .arbitre1 = data.listearbitre.chercheLICID(CType(rw("FEM_ARB1_ID"), Integer)).lic
                                End If
                            End If
                            If IsNothing(.arbitre1) Then
                                .arbitre1 = New lic
                                .arbitre1.IND_ID = 0
                                .arbitre1.LIC_ID = CType(rw("FEM_ARB1_ID"), Integer)
                                If Not IsDBNull(rw("ARB1_LIC")) Then .arbitre1.NumLicence = CType(rw("ARB1_LIC"), String)
                                If Not IsDBNull(rw("ARB1_NOM")) Then .arbitre1.nom = CType(rw("ARB1_NOM"), String)
                                If Not IsDBNull(rw("ARB1_PRENOM")) Then .arbitre1.prenom = CType(rw("ARB1_PRENOM"), String)
                            End If
                            ' Links the signature record to the person resolved above. With a null
                            ' FEM_ARB1_ID, neither arbitre1 nor this link is set.
                            .sign_arb1.lic = .arbitre1
                        End If
                        ' Same three-step chain for the second referee, except that the built lic
                        ' does not set IND_ID.
                        If Not IsDBNull(rw("FEM_ARB2_ID")) Then
                            .arbitre2 = data.listelicencie.chercheID(CType(rw("FEM_ARB2_ID"), Integer))
                            If IsNothing(.arbitre2) Then
                                If Not IsNothing(data.listearbitre.chercheLICID(CType(rw("FEM_ARB2_ID"), Integer))) Then
                                    .arbitre2 = data.listearbitre.chercheLICID(CType(rw("FEM_ARB2_ID"), Integer)).lic
                                End If
                            End If


                            If IsNothing(.arbitre2) Then
                                .arbitre2 = New lic
                                .arbitre2.LIC_ID = CType(rw("FEM_ARB2_ID"), Integer)
                                If Not IsDBNull(rw("ARB2_LIC")) Then .arbitre2.NumLicence = CType(rw("ARB2_LIC"), String)
                                If Not IsDBNull(rw("ARB2_NOM")) Then .arbitre2.nom = CType(rw("ARB2_NOM"), String)
                                If Not IsDBNull(rw("ARB2_PRENOM")) Then .arbitre2.prenom = CType(rw("ARB2_PRENOM"), String)

                            End If
                            .sign_arb2.lic = .arbitre2
                        End If
                        ' The following roles have no referee-list step: the licence list is tried
                        ' first, then a lic is built from the row's columns.
                        If Not IsDBNull(rw("FEM_CHRONO_ID")) Then
                            .chronometreur = data.listelicencie.chercheID(CType(rw("FEM_CHRONO_ID"), Integer))
                            If IsNothing(.chronometreur) Then
                                .chronometreur = New lic
                                .chronometreur.LIC_ID = CType(rw("FEM_CHRONO_ID"), Integer)
                                If Not IsDBNull(rw("CHRONO_LIC")) Then .chronometreur.NumLicence = CType(rw("CHRONO_LIC"), String)
                                If Not IsDBNull(rw("CHRONO_NOM")) Then .chronometreur.nom = CType(rw("CHRONO_NOM"), String)
                                If Not IsDBNull(rw("CHRONO_PRENOM")) Then .chronometreur.prenom = CType(rw("CHRONO_PRENOM"), String)

                            End If
                            .sign_chronometreur.lic = .chronometreur
                        End If
                        ' police is linked to sign_respsalle, the record that lit_Signatures fills
                        ' from RSAL rows.
                        If Not IsDBNull(rw("FEM_POLICE_ID")) Then
                            .police = data.listelicencie.chercheID(CType(rw("FEM_POLICE_ID"), Integer))
                            If IsNothing(.police) Then
                                .police = New lic
                                .police.LIC_ID = CType(rw("FEM_POLICE_ID"), Integer)
                                If Not IsDBNull(rw("POLICE_LIC")) Then .police.NumLicence = CType(rw("POLICE_LIC"), String)
                                If Not IsDBNull(rw("POLICE_NOM")) Then .police.nom = CType(rw("POLICE_NOM"), String)
                                If Not IsDBNull(rw("POLICE_PRENOM")) Then .police.prenom = CType(rw("POLICE_PRENOM"), String)

                            End If
                            .sign_respsalle.lic = .police
                        End If
                        ' delegue is given a lic whenever none was found, even with a null id,
                        ' built from whichever DELEGUE columns exist, with text trimmed. The
                        ' IsNull test below then decides whether it is kept.
                        If Not IsDBNull(rw("FEM_DELEGUE_ID")) Then
                            .delegue = data.listelicencie.chercheID(CType(rw("FEM_DELEGUE_ID"), Integer))
                        End If
                        If IsNothing(.delegue) Then
                            .delegue = New lic
                            If Not IsDBNull(rw("FEM_DELEGUE_ID")) Then .delegue.LIC_ID = CType(rw("FEM_DELEGUE_ID"), Integer)
                            If Not IsDBNull(rw("DELEGUE_LIC")) Then .delegue.NumLicence = CType(rw("DELEGUE_LIC").trim, String)
                            If Not IsDBNull(rw("DELEGUE_NOM")) Then .delegue.nom = CType(rw("DELEGUE_NOM").trim, String)
                            If Not IsDBNull(rw("DELEGUE_PRENOM")) Then .delegue.prenom = CType(rw("DELEGUE_PRENOM").trim, String)
                        End If
                        ' A delegue reporting IsNull becomes Nothing. sign_delegue.lic is then
                        ' Nothing too, and the IsNothing checks in lit_Blessures and lit_Frais
                        ' skip it.
                        If .delegue.IsNull Then
                            .delegue = Nothing
                        End If
                        .sign_delegue.lic = .delegue
                        ' speaker follows the delegue pattern but has no signature record to link.
                        If Not IsDBNull(rw("FEM_SPEAKER_ID")) Then
                            .speaker = data.listelicencie.chercheID(CType(rw("FEM_SPEAKER_ID"), Integer))
                        End If
                        If IsNothing(.speaker) Then
                            .speaker = New lic
                            If Not IsDBNull(rw("FEM_SPEAKER_ID")) Then .speaker.LIC_ID = CType(rw("FEM_SPEAKER_ID"), Integer)
                            If Not IsDBNull(rw("SPEAKER_LIC")) Then .speaker.NumLicence = CType(rw("SPEAKER_LIC").trim, String)
                            If Not IsDBNull(rw("SPEAKER_NOM")) Then .speaker.nom = CType(rw("SPEAKER_NOM").trim, String)
                            If Not IsDBNull(rw("SPEAKER_PRENOM")) Then .speaker.prenom = CType(rw("SPEAKER_PRENOM").trim, String)
                        End If
                        If .speaker.IsNull Then
                            .speaker = Nothing
                        End If
                        If Not IsDBNull(rw("FEM_SECRETAIRE_ID")) Then
                            .secretaire = data.listelicencie.chercheID(CType(rw("FEM_SECRETAIRE_ID"), Integer))
                            If IsNothing(.secretaire) Then
                                .secretaire = New lic
                                .secretaire.LIC_ID = CType(rw("FEM_SECRETAIRE_ID"), Integer)
                                If Not IsDBNull(rw("SECRETAIRE_LIC")) Then .secretaire.NumLicence = CType(rw("SECRETAIRE_LIC"), String)
                                If Not IsDBNull(rw("SECRETAIRE_NOM")) Then .secretaire.nom = CType(rw("SECRETAIRE_NOM"), String)
                                If Not IsDBNull(rw("SECRETAIRE_PRENOM")) Then .secretaire.prenom = CType(rw("SECRETAIRE_PRENOM"), String)

                            End If
                            .sign_secretaire.lic = .secretaire
                        End If
                        If Not IsDBNull(rw("FEM_SUIVEUR_ID")) Then
                            .suiveur = data.listelicencie.chercheID(CType(rw("FEM_SUIVEUR_ID"), Integer))
                            If IsNothing(.suiveur) Then
                                .suiveur = New lic
                                .suiveur.LIC_ID = CType(rw("FEM_SUIVEUR_ID"), Integer)
                                If Not IsDBNull(rw("SUIVEUR_LIC")) Then .suiveur.NumLicence = CType(rw("SUIVEUR_LIC"), String)
                                If Not IsDBNull(rw("SUIVEUR_NOM")) Then .suiveur.nom = CType(rw("SUIVEUR_NOM"), String)
                                If Not IsDBNull(rw("SUIVEUR_PRENOM")) Then .suiveur.prenom = CType(rw("SUIVEUR_PRENOM"), String)

                            End If
                            .sign_suiv.lic = .suiveur
                        End If
                        If Not IsDBNull(rw("FEM_ACCOMPAGNATEUR_ID")) Then
                            .accompagnateur = data.listelicencie.chercheID(CType(rw("FEM_ACCOMPAGNATEUR_ID"), Integer))
                            If IsNothing(.accompagnateur) Then
                                .accompagnateur = New lic
                                .accompagnateur.LIC_ID = CType(rw("FEM_ACCOMPAGNATEUR_ID"), Integer)
                                If Not IsDBNull(rw("ACCOMPAGNATEUR_LIC")) Then .accompagnateur.NumLicence = CType(rw("ACCOMPAGNATEUR_LIC"), String)
                                If Not IsDBNull(rw("ACCOMPAGNATEUR_NOM")) Then .accompagnateur.nom = CType(rw("ACCOMPAGNATEUR_NOM"), String)
                                If Not IsDBNull(rw("ACCOMPAGNATEUR_PRENOM")) Then .accompagnateur.prenom = CType(rw("ACCOMPAGNATEUR_PRENOM"), String)
                            End If
                            .sign_accompagnateur.lic = .accompagnateur
                        End If
                        If Not IsDBNull(rw("FEM_ACCOMPAGNATEUR_EA_ID")) Then
                            .accompagnateur_ea = data.listelicencie.chercheID(CType(rw("FEM_ACCOMPAGNATEUR_EA_ID"), Integer))
                            If IsNothing(.accompagnateur_ea) Then
                                .accompagnateur_ea = New lic
                                .accompagnateur_ea.LIC_ID = CType(rw("FEM_ACCOMPAGNATEUR_EA_ID"), Integer)
                                If Not IsDBNull(rw("ACCOMPAGNATEUR_EA_LIC")) Then .accompagnateur_ea.NumLicence = CType(rw("ACCOMPAGNATEUR_EA_LIC"), String)
                                If Not IsDBNull(rw("ACCOMPAGNATEUR_EA_NOM")) Then .accompagnateur_ea.nom = CType(rw("ACCOMPAGNATEUR_EA_NOM"), String)
                                If Not IsDBNull(rw("ACCOMPAGNATEUR_EA_PRENOM")) Then .accompagnateur_ea.prenom = CType(rw("ACCOMPAGNATEUR_EA_PRENOM"), String)
                            End If
                            .sign_accompagnateur_ea.lic = .accompagnateur_ea
                        End If
                        If Not IsDBNull(rw("FEM_DELEGUEOFF_ID")) Then
                            .delegue_off = data.listelicencie.chercheID(CType(rw("FEM_DELEGUEOFF_ID"), Integer))
                            If IsNothing(.delegue_off) Then
                                .delegue_off = New lic
                                .delegue_off.LIC_ID = CType(rw("FEM_DELEGUEOFF_ID"), Integer)
                                If Not IsDBNull(rw("DELEGUEOFF_LIC")) Then .delegue_off.NumLicence = CType(rw("DELEGUEOFF_LIC"), String)
                                If Not IsDBNull(rw("DELEGUEOFF_NOM")) Then .delegue_off.nom = CType(rw("DELEGUEOFF_NOM"), String)
                                If Not IsDBNull(rw("DELEGUEOFF_PRENOM")) Then .delegue_off.prenom = CType(rw("DELEGUEOFF_PRENOM"), String)
                            End If
                            .sign_delegue_off.lic = .delegue_off
                        End If
                        If Not IsDBNull(rw("FEM_TUTEUR_ID")) Then
                            .tuteur = data.listelicencie.chercheID(CType(rw("FEM_TUTEUR_ID"), Integer))
                            If IsNothing(.tuteur) Then
                                .tuteur = New lic
                                .tuteur.LIC_ID = CType(rw("FEM_TUTEUR_ID"), Integer)
                                If Not IsDBNull(rw("TUTEUR_LIC")) Then .tuteur.NumLicence = CType(rw("TUTEUR_LIC"), String)
                                If Not IsDBNull(rw("TUTEUR_NOM")) Then .tuteur.nom = CType(rw("TUTEUR_NOM"), String)
                                If Not IsDBNull(rw("TUTEUR_PRENOM")) Then .tuteur.prenom = CType(rw("TUTEUR_PRENOM"), String)

                            End If
                            .sign_tut.lic = .tuteur
                        End If
                        ' The captain flags set ACTIVE first. lit_Signatures may then override
                        ' them, and the check after it restores an active state when the flag is 1
                        ' and no hash was loaded.
                        If Not IsDBNull(rw("FEM_INDIC_SIGN_CAP_R")) Then
                            .sign_rec.ACTIVE = CType(rw("FEM_INDIC_SIGN_CAP_R"), Boolean)
                            ' The signer is the responsible official from the list loaded above. With none
                            ' (IndexResp below 0), the signature stays active without a lic.
                            If .sign_rec.ACTIVE And .officiels_rec.IndexResp >= 0 Then
                                .sign_rec.lic = .officiels_rec.listeJou(.officiels_rec.IndexResp).lic
                            End If
                            If .sign_rec.ACTIVE Then
                                .OkSauvegarde = False
                            End If
                        End If
                        If Not IsDBNull(rw("FEM_INDIC_SIGN_CAP_V")) Then
                            .sign_vis.ACTIVE = CType(rw("FEM_INDIC_SIGN_CAP_V"), Boolean)
                            If .sign_vis.ACTIVE And .officiels_vis.IndexResp >= 0 Then
                                .sign_vis.lic = .officiels_vis.listeJou(.officiels_vis.IndexResp).lic
                            End If
                            If .sign_vis.ACTIVE Then
                                .OkSauvegarde = False
                            End If
                        End If
                        ' The second referee's flag is read before the first's because it decides
                        ' whether the first's flag is used. With no arbitre2, the flag is ignored
                        ' here.
                        If Not IsDBNull(rw("FEM_INDIC_SIGN_ARB2")) Then
                            If Not IsNothing(.arbitre2) Then
                                .sign_arb2.ACTIVE = rw("FEM_INDIC_SIGN_ARB2") = 1
                                If .sign_arb2.ACTIVE Then
                                    .OkSauvegarde = False
                                End If
                            End If
                        End If
                        ' The first referee's flag applies only when there is no second referee or
                        ' its signature is inactive. With both referees and FEM_INDIC_SIGN_ARB2 =
                        ' 1, sign_arb1 keeps its prior state here.
                        If Not IsDBNull(rw("FEM_INDIC_SIGN_ARB")) Then
                            If Not IsNothing(.arbitre1) Then
                                If IsNothing(.arbitre2) Or Not .sign_arb2.ACTIVE Then
                                    .sign_arb1.ACTIVE = rw("FEM_INDIC_SIGN_ARB") = 1
                                    If .sign_arb1.ACTIVE Then
                                        .OkSauvegarde = False
                                    End If
                                End If
                            End If

                        End If
                        If Not IsDBNull(rw("FEM_STATUT")) Then
                            .statut = CType(rw("FEM_STATUT"), String)
                        End If
                        If Not IsDBNull(rw("TYPE_PDF")) Then
                            .Type_Pdf = CType(rw("TYPE_PDF"), Integer)
                        End If
                        If Not IsDBNull(rw("FEM_INDIC_SORT")) Then
                            .tirage_sort = CType(rw("FEM_INDIC_SORT"), Boolean)
                        End If
                        ' When tirage_sort is set, joueur_non_tire_sort always gets a lic, a blank
                        ' new one if JNTS_ID is null. arbitre1 and that person are then added to
                        ' the player list of each side whose listeclubs holds their
                        ' structlic.STR_ID. This needs arbitre1 to be set; otherwise the handler
                        ' below returns Nothing.
                        If .tirage_sort Then
                            .joueur_non_tire_sort = New lic
                            If Not IsDBNull(rw("JNTS_ID")) Then
                                .joueur_non_tire_sort = data.listelicencie.chercheID(CType(rw("JNTS_ID"), Integer))
                                If IsNothing(.joueur_non_tire_sort) Then
                                    .joueur_non_tire_sort = New lic
                                    .joueur_non_tire_sort.LIC_ID = CType(rw("JNTS_ID"), Integer)
                                    If Not IsDBNull(rw("JNTS_NOM")) Then .joueur_non_tire_sort.nom = CType(rw("JNTS_NOM"), String)
                                    If Not IsDBNull(rw("JNTS_PRENOM")) Then .joueur_non_tire_sort.prenom = CType(rw("JNTS_PRENOM"), String)
                                    If Not IsDBNull(rw("JNTS_LIC")) Then .joueur_non_tire_sort.NumLicence = CType(rw("JNTS_LIC"), String)
                                End If
                            End If
                            ' A club present in both sides' lists adds the same person to both
                            ' player lists.
                            If Array.IndexOf(.conclusion.EqRec.listeclubs, .arbitre1.structlic.STR_ID) >= 0 Then
                                .joueurs_rec.AjouteJoueur(.arbitre1)
                            End If
                            If Array.IndexOf(.conclusion.EqVis.listeclubs, .arbitre1.structlic.STR_ID) >= 0 Then
                                .joueurs_vis.AjouteJoueur(.arbitre1)
                            End If
                            If Array.IndexOf(.conclusion.EqRec.listeclubs, .joueur_non_tire_sort.structlic.STR_ID) >= 0 Then
                                .joueurs_rec.AjouteJoueur(.joueur_non_tire_sort)
                            End If
                            If Array.IndexOf(.conclusion.EqVis.listeclubs, .joueur_non_tire_sort.structlic.STR_ID) >= 0 Then
                                .joueurs_vis.AjouteJoueur(.joueur_non_tire_sort)

                            End If
                        End If

                        ' Date and time fall back to the rencontre's values when the sheet columns
                        ' are null.
                        If Not IsDBNull(rw("FEM_DATE_RENC")) Then
                            .dateRenc = CType(rw("FEM_DATE_RENC"), Date)
                        Else
                            If Not IsNothing(.conclusion.dateRenc) Then
                                .dateRenc = .conclusion.dateRenc
                            End If
                        End If
                        If Not IsDBNull(rw("FEM_HEURE_RENC")) Then
                            .HeureRenc = CType(rw("FEM_HEURE_RENC"), Date)
                        Else
                            If Not IsNothing(.conclusion.HeureRenc) Then
                                .HeureRenc = .conclusion.HeureRenc
                            End If
                        End If
                        If Not IsDBNull(rw("FEM_DATE_SCORE_HOMO")) Then
                            .date_homol = CType(rw("FEM_DATE_SCORE_HOMO"), Date)
                        End If
                        ' The stored fragment is wrapped in FEUILLE and PARAM_FEUILLE elements so
                        ' lit_param finds it as the root's child. The wrapping also lets a
                        ' fragment with several top-level elements parse as one document. The raw
                        ' text is kept on the sheet as well.
                        If Not IsDBNull(rw("XML_PARAM_FEUILLE")) Then
                            .XML_PARAM_FEUILLE = CType(rw("XML_PARAM_FEUILLE"), String)
                            lit_param(.conclusion, "<FEUILLE><PARAM_FEUILLE>" & .XML_PARAM_FEUILLE & "</PARAM_FEUILLE></FEUILLE>")
                        End If
                        ' This text is only stored; nothing here parses it.
                        If Not IsDBNull(rw("XML_DETAIL_FEUILLE")) Then
                            .XML_DETAIL_FEUILLE = CType(rw("XML_DETAIL_FEUILLE"), String)
                        End If
                        ' Positions are applied after LicFeuille has filled the four lists, since
                        ' maj_pos_joueur looks entries up there by number.
                        If Not IsDBNull(rw("XML_JOUEURS_FEUILLE")) Then
                            maj_pos_joueur(listeFeu(taille), CType("<FEUILLE><JOUEURS_FEUILLE>" & rw("XML_JOUEURS_FEUILLE") & "</JOUEURS_FEUILLE></FEUILLE>", String))
                        End If

                        ' Runs after the sheet-row flags so that a SIGNATURES_SGN row with a null
                        ' VALEUR leaves those flags in place. It also runs before the checks
                        ' below, which depend on the hashes it loads.
                        lit_Signatures(.conclusion.CON_ID, listeFeu(taille))

                        'Test pour valeur signature seulement à 1
                        If Not IsDBNull(rw("FEM_INDIC_SIGN_CAP_R")) Then
                            ' When a signer's flag in the sheet row is 1 but no hash was loaded by
                            ' lit_Signatures, the signature is forced active with the MD5 of a
                            ' fixed literal, and OkSauvegarde is cleared. VB compares a Nothing
                            ' string as equal to "", so a never-set hash also counts as empty. For
                            ' example, FEM_INDIC_SIGN_CAP_R = 1 with no REC row gives an active
                            ' sign_rec with that hash.
                            If CType(rw("FEM_INDIC_SIGN_CAP_R") = 1 And .sign_rec.MD5_PASSWORD = "", Boolean) Then
                                .sign_rec.ACTIVE = True
                                .sign_rec.MD5_PASSWORD = MD5("SUPPORT_PASSWORD_PLACEHOLDER")
                                .OkSauvegarde = False
                            End If
                        End If
                        If Not IsDBNull(rw("FEM_INDIC_SIGN_CAP_V")) Then
                            If CType(rw("FEM_INDIC_SIGN_CAP_V") = 1 And .sign_vis.MD5_PASSWORD = "", Boolean) Then
                                .sign_vis.ACTIVE = True
                                .sign_vis.MD5_PASSWORD = MD5("SUPPORT_PASSWORD_PLACEHOLDER")
                                .OkSauvegarde = False
                            End If
                        End If
                        ' For the first referee, this runs without the arbitre2 condition used
                        ' earlier, so it can activate sign_arb1 even when sign_arb2 is active.
                        If Not IsDBNull(rw("FEM_INDIC_SIGN_ARB")) Then
                            If CType(rw("FEM_INDIC_SIGN_ARB") = 1 And .sign_arb1.MD5_PASSWORD = "", Boolean) Then
                                .sign_arb1.ACTIVE = True
                                .sign_arb1.MD5_PASSWORD = MD5("SUPPORT_PASSWORD_PLACEHOLDER")
                                .OkSauvegarde = False
                            End If
                        End If
                        If Not IsDBNull(rw("FEM_INDIC_SIGN_ARB2")) Then
                            If CType(rw("FEM_INDIC_SIGN_ARB2") = 1 And .sign_arb2.MD5_PASSWORD = "", Boolean) Then
                                .sign_arb2.ACTIVE = True
                                .sign_arb2.MD5_PASSWORD = MD5("SUPPORT_PASSWORD_PLACEHOLDER")
                                .OkSauvegarde = False
                            End If
                        End If

                        ' These readers come last because they match against the people assigned
                        ' above: lit_Frais by IND_ID, lit_Blessures and lit_LNP by LIC_ID. Errors
                        ' in lit_LNP, and a failed query in lit_Frais, reach the handler below.
                        lit_Frais(.FEM_ID, listeFeu(taille))
                        lit_Blessures(listeFeu(taille))
                        lit_LNP(listeFeu(taille))
                        ' InitClubRencontre is called once every other field and list has been
                        ' filled.
                        .InitClubRencontre()


                    End With
                    ' Returns the cached instance, so later chercheID calls without Reload give
                    ' back this same object.
                    Return listeFeu(taille)
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                ' Any exception logs the CON_ID and returns Nothing. An entry already appended at
                ' taille stays in both arrays.
                traiterreur(False, "erreur listefeuille.Lit_BaseID " & CON_ID & vbCrLf & ex.Message & ex.StackTrace, True)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Finds the most recent sheet of another rencontre where team Equ played in the same group
        ''' as conc, and returns it without caching it. Only referees, player lists and the draw are
        ''' filled. Rows are tried newest first, and the first one whose side for Equ has at least
        ''' one player is returned. Returns Nothing when none qualifies or on error.
        ''' </summary>
        Public Function litDerniereFeuille(ByVal Equ As equipe, ByVal conc As conc, ByVal dateRenc As Date) As feuille
            Dim adp As New OleDb.OleDbDataAdapter
            Dim ds As New DataSet
            Dim rw As DataRow
            Dim sql As String

            Dim nb_joueur As Integer = 0
            Dim newf As feuille
            Dim nbl As Integer = -1
            Dim cont As Boolean = False
            Try

                ' Joins conclusions to sheets to filter by team (either GEQ_ID column) and by
                ' group, and excludes conc's own CON_ID. It keeps only sheets with a non-empty
                ' POLICE_NOM and sorts by date, then time, both descending.
                sql = "SELECT fem.FEM_ID, fem.CON_ID, fem.FEM_INDIC_SORT, fem.FEM_ARB1_ID,fem.FEM_ARB2_ID, fem.FEM_DATE_RENC, fem.FEM_HEURE_RENC" & _
                    ",fem.ARB1_LIC,fem.ARB1_NOM,fem.ARB1_PRENOM" & _
                    ",fem.ARB2_LIC,fem.ARB2_NOM,fem.ARB2_PRENOM" & _
                    ",fex.JNTS_ID,fex.JNTS_LIC,fex.JNTS_NOM,fex.JNTS_PRENOM " & _
                    " FROM (conclusions as con  inner join feuilles AS fem on (con.CON_ID=fem.CON_ID)) LEFT JOIN FEUILLE_EXT_FEX as fex on (fem.CON_ID=fex.CON_ID) " & _
                    " WHERE (POLICE_NOM<>'') and fem.CON_ID<>" & conc.CON_ID & " and ((con.GEQ_ID_1 =" & Equ.GEQ_ID & ") or (con.GEQ_ID_2 =" & Equ.GEQ_ID & ")) and (con.GRP_ID=" & conc.champ.GRP_ID & ") " & _
                    " ORDER BY fem.FEM_DATE_RENC DESC, fem.FEM_HEURE_RENC DESC"

                ConnecteBase("")
                adp.SelectCommand = New OleDb.OleDbCommand(sql, connex)
                adp.Fill(ds)
                If ds.Tables(0).Rows.Count <= 0 Then
                    Return Nothing
                End If
                ' cont is never set True, so the loop ends either through a Return or when nbl
                ' reaches the last index. With 3 rows, nbl runs 0, 1, 2 and the test stops after
                ' 2.
                Do Until cont Or nbl >= ds.Tables(0).Rows.Count - 1
                    nbl += 1
                    rw = ds.Tables(0).Rows(nbl)
                    If Not IsDBNull(rw("CON_ID")) Then
                        ' This feuille is not added to listeFeu or listeid. Scores, signatures,
                        ' expenses, injuries and LNP flags are not read for it.
                        newf = New feuille(CType(rw("CON_ID"), Integer))
                        With newf
                            .FEM_ID = CType(rw("FEM_ID"), Integer)
                            ' Referees use the same three-step lookup as litBaseId. arbitre1 is
                            ' needed here because it may be added to a player list below.
                            If Not IsDBNull(rw("FEM_ARB1_ID")) Then
                                .arbitre1 = data.listelicencie.chercheID(CType(rw("FEM_ARB1_ID"), Integer))
                                If IsNothing(.arbitre1) Then
                                    If Not IsNothing(data.listearbitre.chercheLICID(CType(rw("FEM_ARB1_ID"), Integer))) Then
                                        .arbitre1 = data.listearbitre.chercheLICID(CType(rw("FEM_ARB1_ID"), Integer)).lic
                                    End If
                                End If

                                If IsNothing(.arbitre1) Then
                                    .arbitre1 = New lic
                                    .arbitre1.IND_ID = 0
                                    .arbitre1.LIC_ID = CType(rw("FEM_ARB1_ID"), Integer)
                                    If Not IsDBNull(rw("ARB1_LIC")) Then .arbitre1.NumLicence = CType(rw("ARB1_LIC"), String)
                                    If Not IsDBNull(rw("ARB1_NOM")) Then .arbitre1.nom = CType(rw("ARB1_NOM"), String)
                                    If Not IsDBNull(rw("ARB1_PRENOM")) Then .arbitre1.prenom = CType(rw("ARB1_PRENOM"), String)
                                End If
                            End If
                            If Not IsDBNull(rw("FEM_ARB2_ID")) Then
                                .arbitre2 = data.listelicencie.chercheID(CType(rw("FEM_ARB2_ID"), Integer))
                                If IsNothing(.arbitre2) Then
                                    If Not IsNothing(data.listearbitre.chercheLICID(CType(rw("FEM_ARB2_ID"), Integer))) Then
                                        .arbitre2 = data.listearbitre.chercheLICID(CType(rw("FEM_ARB2_ID"), Integer)).lic
                                    End If
                                End If
                                If IsNothing(.arbitre2) Then
                                    .arbitre2 = New lic
                                    .arbitre2.LIC_ID = CType(rw("FEM_ARB2_ID"), Integer)
                                    If Not IsDBNull(rw("ARB2_LIC")) Then .arbitre2.NumLicence = CType(rw("ARB2_LIC"), String)
                                    If Not IsDBNull(rw("ARB2_NOM")) Then .arbitre2.nom = CType(rw("ARB2_NOM"), String)
                                    If Not IsDBNull(rw("ARB2_PRENOM")) Then .arbitre2.prenom = CType(rw("ARB2_PRENOM"), String)

                                End If
                            End If

                            ' The rencontre is resolved after the referees but before the lists,
                            ' which need its teams and champ counts.
                            .conclusion = data.listeRencontre.chercheID(CType(rw("CON_ID"), Integer))
                            .joueurs_rec.dataRef(data)
                            .joueurs_vis.dataRef(data)
                            .officiels_rec.dataRef(data)
                            .officiels_vis.dataRef(data)
                            nb_joueur = .conclusion.champ.NB_jou
                            .joueurs_rec.LicFeuille("JR", .FEM_ID, .conclusion.EqRec, nb_joueur)
                            .joueurs_vis.LicFeuille("JV", .FEM_ID, .conclusion.EqVis, nb_joueur)

                            nb_joueur = .conclusion.champ.NB_off + 2
                            .officiels_rec.LicFeuille("OR", .FEM_ID, .conclusion.EqRec, nb_joueur)
                            .officiels_vis.LicFeuille("OV", .FEM_ID, .conclusion.EqVis, nb_joueur)

                            .officiels_rec.LitMedecin(.FEM_ID, .conclusion.EqRec, .conclusion.champ.NB_off)
                            .officiels_vis.LitMedecin(.FEM_ID, .conclusion.EqVis, .conclusion.champ.NB_off)

                            If Not IsDBNull(rw("FEM_INDIC_SORT")) Then
                                .tirage_sort = CType(rw("FEM_INDIC_SORT"), Boolean)
                            End If
                            ' Draw handling matches litBaseId, so a person added by the draw
                            ' counts toward NbJoueurs in the test below.
                            If .tirage_sort Then
                                .joueur_non_tire_sort = New lic
                                If Not IsDBNull(rw("JNTS_ID")) Then
                                    .joueur_non_tire_sort = data.listelicencie.chercheID(CType(rw("JNTS_ID"), Integer))
                                    If IsNothing(.joueur_non_tire_sort) Then
                                        .joueur_non_tire_sort = New lic
                                        .joueur_non_tire_sort.LIC_ID = CType(rw("JNTS_ID"), Integer)
                                        If Not IsDBNull(rw("JNTS_NOM")) Then .joueur_non_tire_sort.nom = CType(rw("JNTS_NOM"), String)
                                        If Not IsDBNull(rw("JNTS_PRENOM")) Then .joueur_non_tire_sort.prenom = CType(rw("JNTS_PRENOM"), String)
                                        If Not IsDBNull(rw("JNTS_LIC")) Then .joueur_non_tire_sort.NumLicence = CType(rw("JNTS_LIC"), String)

                                    End If
                                End If
                                If Array.IndexOf(.conclusion.EqRec.listeclubs, .arbitre1.structlic.STR_ID) >= 0 Then
                                    .joueurs_rec.AjouteJoueur(.arbitre1)
                                End If
                                If Array.IndexOf(.conclusion.EqVis.listeclubs, .arbitre1.structlic.STR_ID) >= 0 Then
                                    .joueurs_vis.AjouteJoueur(.arbitre1)
                                End If
                                If Array.IndexOf(.conclusion.EqRec.listeclubs, .joueur_non_tire_sort.structlic.STR_ID) >= 0 Then
                                    .joueurs_rec.AjouteJoueur(.joueur_non_tire_sort)
                                End If
                                If Array.IndexOf(.conclusion.EqVis.listeclubs, .joueur_non_tire_sort.structlic.STR_ID) >= 0 Then
                                    .joueurs_vis.AjouteJoueur(.joueur_non_tire_sort)

                                End If
                            End If

                            ' Only the side Equ played on is checked. A sheet where that side has
                            ' no players is passed over for the next older one.
                            If .conclusion.EqRec.GEQ_ID = Equ.GEQ_ID Then
                                If .joueurs_rec.NbJoueurs > 0 Then
                                    Return newf
                                End If
                            End If
                            If .conclusion.EqVis.GEQ_ID = Equ.GEQ_ID Then
                                If .joueurs_vis.NbJoueurs > 0 Then
                                    Return newf
                                End If
                            End If
                        End With
                    End If
                    cont = False

                Loop

            Catch ex As Exception
                ' Errors are logged and fall through to the final Return Nothing, the same result
                ' as running out of rows.
                traiterreur(False, "erreur listefeuille.litDerniereEquipe " & vbCrLf & ex.Message & ex.StackTrace, True)
            End Try
            Return Nothing

        End Function
    End Class
End Namespace
