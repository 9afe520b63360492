' Holds one team's players or officials on a match sheet as a fixed-size array of jou slots, where
' a slot whose lic is Nothing counts as free. Slots are created by Init, then filled from the
' database by LicFeuille or LitMedecin, or one at a time by AjouteJoueur. The reset, count and
' search methods all walk the same array, so they expect every slot to hold a jou object. dataRef
' must be called before LicFeuille or LitMedecin, because both look licensees up through the
' shared DataG list. IndexCapt records which slot holds the captain or the responsible official.
Namespace selrivan
Public Class listejoueurs
    ''' <summary>
    ''' Slot array; a slot counts as occupied only when its lic is set, and most loops below read
    ''' each slot's lic without first checking the slot itself.
    ''' </summary>
    Public listeJou() As jou
    ''' <summary>
    ''' Stays -1 when no captain or responsible is flagged; LicFeuille sets it to the row index of
    ''' the flagged entry, and if several rows are flagged the last one wins.
    ''' </summary>
    Public IndexCapt As Integer
    ''' <summary>
    ''' Shared data holder set by dataRef; its listelicencie resolves LIC_ID values to lic objects.
    ''' </summary>
    Private data As DataG

    ''' <summary>
    ''' New(14), for example, leaves 14 slots (indexes 0 to 13), each holding a fresh jou with no
    ''' lic.
    ''' </summary>
    Sub New(NbreJou As Int16)

        ' A zero-length array gives Init's ReDim Preserve something to resize.
        ReDim listeJou(-1)

        IndexCapt = -1
        Init(NbreJou)

    End Sub
    ''' <summary>
    ''' Resizes to NbJou slots and keeps existing entries, filling only the Nothing slots, so
    ''' calling it again with a larger count keeps current players; the default of 0 empties the
    ''' array.
    ''' </summary>
    Sub Init(Optional ByVal NbJou As Integer = 0)

        ReDim Preserve listeJou(NbJou - 1)

        For Compt As Integer = 0 To NbJou - 1
            If IsNothing(listeJou(Compt)) Then listeJou(Compt) = New jou
        Next

    End Sub
    ''' <summary>
    ''' Returns the index of the first slot flagged responsable, or -1 when none is flagged.
    ''' </summary>
    Function IndexResp() As Integer
        For i As Integer = 0 To listeJou.Count - 1
            If listeJou(i).responsable Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Gives the responsible official's licence, or Nothing when no slot is flagged responsable.
    ''' </summary>
    Function Off_Responsable() As lic

        If IndexResp() >= 0 Then
            Return listeJou(IndexResp()).lic
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Only stores the reference; the ByRef parameter is not reassigned.
    ''' </summary>
    Public Sub dataRef(ByRef dataClass As DataG)
        data = dataClass
    End Sub
    ''' <summary>
    ''' Clears match statistics, playing time and each licensee's injury, but keeps numbers,
    ''' licensees, typeJou and the buts2 and buts3 counters.
    ''' </summary>
    Sub Raz_Table()
        Try
            For Each jou As jou In listeJou
                If Not IsNothing(jou) Then
                    jou.arrets = 0
                    jou.nb_2mn = 0
                    jou.tirs = 0
                    jou.buts = 0
                    jou.avert = False
                    jou.disqal = False
                    jou.TpsJeu = 0
                    jou._7m = 0
                    If Not IsNothing(jou.lic) Then jou.lic.blessure = Nothing
                End If

            Next
        Catch ex As Exception
            ' If one slot throws, the error goes to traiterreur and the slots after it are left
            ' unreset.
            traiterreur(False, "Erreur Raz_Table Joueurs ou Officiels", True)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike Raz_Table, this also clears buts2 and buts3 but keeps TpsJeu and the injuries.
    ''' </summary>
    Sub RazDataTable()
        Try
            For Each jou As jou In listeJou
                If Not IsNothing(jou) Then
                    jou.arrets = 0
                    jou.nb_2mn = 0
                    jou.tirs = 0
                    jou.buts = 0
                    jou.buts2 = 0
                    jou.buts3 = 0
                    jou.avert = False
                    jou.disqal = False
                    jou._7m = 0
                End If

            Next
        Catch ex As Exception
            traiterreur(False, "Erreur RazData Table Joueurs ou Officiels", True)
        End Try

    End Sub
    ''' <summary>
    ''' Also renumbers typeJou from a counter of non-Nothing slots, so TypeJ "J" gives J1, J2, J3
    ''' without gaps, and marks every licensee LNP = True.
    ''' </summary>
    Sub RazData(ByVal TypeJ As String)
        Try
            Dim compt As Integer = 0
            For Each jou As jou In listeJou
                If Not IsNothing(jou) Then
                    compt += 1
                    With jou
                        .typeJou = TypeJ & compt
                        .arrets = 0
                        .nb_2mn = 0
                        .tirs = 0
                        .buts = 0
                        .avert = False
                        .disqal = False
                        ._7m = 0
                        .TpsJeu = 0
                        If Not IsNothing(.lic) Then
                            .lic.LNP = True
                            .lic.blessure = Nothing
                        End If
                    End With

                End If
            Next
        Catch ex As Exception
            traiterreur(False, "Erreur RazData Joueurs ou Officiels", True)
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the array with the sorted copy that trie returns.
    ''' </summary>
    Sub tri(Optional ByVal TypeTri As String = "Nom", Optional ByVal OrdreTri As Boolean = True)

        listeJou = trie(TypeTri, OrdreTri)

    End Sub

    ''' <summary>
    ''' Sorts by passing each jou itself as the key to the chosen comparer, which also receives
    ''' OrdreTri, then copies the result into a new array of the same length, leaving listeJou
    ''' untouched.
    ''' </summary>
    Function trie(Optional ByVal TypeTri As String = "Nom", Optional ByVal OrdreTri As Boolean = True) As jou()
        Dim requete1 As System.Linq.IOrderedEnumerable(Of jou)
        Dim Tristock(-1) As jou
        Dim Compt As Integer = 0


        ' The key is compared case-insensitively, so "nom", "Nom" and "NOM" all select the name
        ' comparer.
        Select Case TypeTri.ToUpper
            Case "NOM" 'on trie selon le nom

                requete1 = listeJou.OrderBy(Function(jou) jou, New CompareNoms(OrdreTri))

            Case "NUM"
                requete1 = listeJou.OrderBy(Function(jou) jou, New CompareNums(OrdreTri))
            Case "LIC"
                requete1 = listeJou.OrderBy(Function(jou) jou, New CompareLics(OrdreTri))
        End Select

        ' Count runs the lazy ordered query once to size the array, and the For Each below runs it
        ' again to copy the entries.
        ReDim Tristock(requete1.Count - 1)

        For Each jou As jou In requete1
            Tristock(Compt) = jou
            Compt = Compt + 1
        Next
        Return Tristock

    End Function
    ''' <summary>
    ''' Reads the medical staff rows for sheet FEM_ID and the team's GEQ_ID and puts them at fixed
    ''' slots: type "K" (or "2") at OffsetMedecin and type "M" (or "1") at OffsetMedecin + 1, which
    ''' are slots 4 and 5 with the default.
    ''' </summary>
    Sub LitMedecin(ByVal FEM_ID As Integer, ByRef equ As equipe, Optional OffsetMedecin As Integer = 4)
        Dim da_lic As New OleDb.OleDbDataAdapter
        Dim ds_lic As DataSet = New DataSet
        Dim dr_lic As DataRow
        Dim compt As Integer
        Dim requete As String
        Dim IndexM As Integer = 0

        Try
            requete = "SELECT FEM_ID,GEQ_NUM,TYPMED, LIC_ID, NUM_LICENCE,NOM,PRENOM FROM medecins AS EMF  WHERE (FEM_ID =?) and (GEQ_NUM=?) order by TYPMED"
            ConnecteBase("")
            da_lic.SelectCommand = New OleDb.OleDbCommand(requete, connex)
            da_lic.SelectCommand.Parameters.AddWithValue("@FEM_ID", FEM_ID)
            da_lic.SelectCommand.Parameters.AddWithValue("@GEQ_NUM", equ.GEQ_ID)
            da_lic.Fill(ds_lic)

            ' Ensures that both medical slots exist; with offset 4 and only 3 slots, the array
            ' grows to 6 and slots 3 to 5 stay Nothing until they are filled.
            If 2 + OffsetMedecin > listeJou.Count Then
                ReDim Preserve listeJou(2 + OffsetMedecin - 1)
            End If
            For compt = 0 To ds_lic.Tables(0).Rows.Count - 1
                dr_lic = ds_lic.Tables(0).Rows(compt)
                If Not IsDBNull(dr_lic.Item("TYPMED")) Then
                    ' Only the first character of TYPMED is tested; it is normalised to the letter
                    ' in the row, and that letter is then copied into typeJou.
                    Select Case dr_lic.Item("TYPMED").substring(0, 1).trim
                        Case "1", "M"
                            dr_lic.Item("TYPMED") = "M"
                            IndexM = OffsetMedecin + 1
                        Case "2", "K"
                            dr_lic.Item("TYPMED") = "K"
                            IndexM = OffsetMedecin
                    End Select
                    ' Each row replaces its slot with a new jou, so a second row of the same type
                    ' overwrites the first.
                    listeJou(IndexM) = New jou
                    With listeJou(IndexM)
                        .typeJou = dr_lic.Item("TYPMED")
                        If Not IsDBNull(dr_lic.Item("LIC_ID")) Then
                            'recherche dans la base licencie
                            .lic = data.listelicencie.chercheID(dr_lic.Item("LIC_ID"))
                        Else

                            .lic = Nothing
                        End If
                        ' When LIC_ID is null or not found in the shared list and a name is
                        ' present, a stand-alone lic is built whose LIC_ID is minus the row index,
                        ' e.g. 0 for row 0 and -2 for row 2.
                        If IsNothing(.lic) Then

                            If Not IsDBNull(dr_lic.Item("NOM")) Then
                                ' il n'y avait aucun medecin
                                .lic = New lic
                                .lic.LIC_ID = -1 * compt ' pas de licence donc numero negatif
                                .lic.nom = dr_lic.Item("NOM")
                                .lic.prenom = dr_lic.Item("PRENOM")
                                .lic.NumLicence = dr_lic.Item("NUM_LICENCE")
                            End If
                        End If
                    End With

                End If
            Next
            ' Slots from the offset on whose typeJou is longer than two characters are renamed by
            ' position, so only OffsetMedecin and OffsetMedecin + 1 become "K" and "M"; this reads
            ' typeJou on each of these slots, so each must hold a jou.
            For c = OffsetMedecin To listeJou.Count - 1
                With listeJou(c)
                    If .typeJou.Length > 2 Then
                        Select Case c
                            Case OffsetMedecin + 1
                                .typeJou = "M"
                            Case OffsetMedecin
                                .typeJou = "K"
                        End Select
                    End If
                End With
            Next
        Catch ex As Exception
            traiterreur(False, "erreur lecture Médecins " & vbNewLine & ex.Message, True)
        End Try
        ' Runs after the Try block, so the dataset is released whether or not the read failed.
        ds_lic.Dispose()
    End Sub



    ''' <summary>
    ''' Loads players (TypeJou starting with J) or officials (starting with O) for the sheet and
    ''' team, and discards the previous array contents.
    ''' </summary>
    Sub LicFeuille(TypeJou As String, ByVal FEM_ID As Integer, ByRef equ As equipe, Optional ByVal NbJou As Integer = 0)
        Dim da_lic As New OleDb.OleDbDataAdapter
        Dim ds_lic As DataSet = New DataSet
        Dim dr_lic As DataRow
        Dim compt As Integer
        Dim requete As String = ""

        Try
            ' Both tests use the first letter in upper case, so "joueur" and "J" pick the same
            ' query.
            If Left(UCase(TypeJou), 1) = "J" Then

                requete = "SELECT FEM_ID, LIC_ID, EJO_NUM_JOUEUR , EJO_INDIC_CAPITAINE , EJO_NB_BUTS ,EJO_NB_TIRS,EJO_NB_ARRETS, EJO_NB_7M,EJO_NB_DBL,EJO_NB_BUTS2 ,EJO_NB_TIRS2,EJO_NB_ARRETS2, EJO_NB_7M2,EJO_NB_DBL2,EJO_NB_BUTS3 ,EJO_NB_TIRS3,EJO_NB_ARRETS3, EJO_NB_7M3,EJO_NB_DBL3, EJO_NB_AVERTISSEMENT as AVERT, EJO_NB_2MN AS 2MN,EJO_INDIC_DISQUALIFICATION as DISQ,TPS_JEU, EJO_INDIC_RAPPORT,LIC_NUM_LICENCE,IND_NOM,IND_PRENOM,LNP FROM joueurs_feuilles AS ejo WHERE (FEM_ID =?) and (GEQ_NUM=?) order by EJO_NUM_JOUEUR"
            End If
            If Left(UCase(TypeJou), 1) = "O" Then

                requete = "SELECT FEM_ID, LIC_ID, EOF_NB_AVERTISSEMENT as AVERT, EOF_NB_2MN AS 2MN, EOF_INDIC_DISQUALIFICATION as DISQ, EOF_INDIC_RESPONSABLE , GEQ_NUM ,LIC_NUM_LICENCE,IND_NOM,IND_PRENOM,LNP FROM officiels_feuilles AS eof  WHERE (FEM_ID =?) and (GEQ_NUM=?) order by EOF_INDIC_RESPONSABLE desc"
            End If

            ConnecteBase("")

            da_lic.SelectCommand = New OleDb.OleDbCommand(requete, connex)
            da_lic.SelectCommand.Parameters.AddWithValue("@FEM_ID", FEM_ID)
            da_lic.SelectCommand.Parameters.AddWithValue("@GEQ_NUM", equ.GEQ_ID)
            da_lic.Fill(ds_lic)
            ' With NbJou 0 the array is sized to the row count; otherwise it gets NbJou slots and
            ' the slots after the rows are padded below.
            If NbJou = 0 Then
                ReDim Me.listeJou(ds_lic.Tables(0).Rows.Count - 1)
            Else
                ReDim Me.listeJou(NbJou - 1)
            End If
            For compt = 0 To ds_lic.Tables(0).Rows.Count - 1
                dr_lic = ds_lic.Tables(0).Rows(compt)
                Me.listeJou(compt) = New jou
                With Me.listeJou(compt)
                    .typeJou = TypeJou
                    ' A licensee missing from the shared list gets a new lic with an ID from
                    ' GenereID and the names from the row; when LIC_ID is null, lic stays Nothing
                    ' and the slot counts as free.
                    If Not IsDBNull(dr_lic.Item("LIC_ID")) Then
                        'recherche dans la base licencie
                        .lic = data.listelicencie.chercheID(dr_lic.Item("LIC_ID"))
                        If IsNothing(.lic) Then
                            .lic = New lic
                            .lic.LIC_ID = data.listelicencie.GenereID()
                            .lic.nom = dr_lic.Item("IND_NOM")
                            .lic.prenom = dr_lic.Item("IND_PRENOM")
                            .lic.NumLicence = dr_lic.Item("LIC_NUM_LICENCE")
                        End If
                        If Not IsDBNull(dr_lic.Item("LNP")) Then
                            .lic.LNP = dr_lic.Item("LNP")
                        End If
                    End If

                    ' Each statistic is copied only when its column is non-null; otherwise the
                    ' default from the new jou is kept.
                    If Not IsDBNull(dr_lic.Item("AVERT")) Then
                        .avert = dr_lic.Item("AVERT")
                    End If
                    If Not IsDBNull(dr_lic.Item("2MN")) Then
                        .nb_2mn = dr_lic.Item("2MN")
                    End If
                    If Not IsDBNull(dr_lic.Item("DISQ")) Then
                        .disqal = dr_lic.Item("DISQ")
                    End If


                    If Left(UCase(TypeJou), 1) = "J" Then
                        If Not IsDBNull(dr_lic.Item("EJO_INDIC_CAPITAINE")) Then
                            ' A slot is the captain only when the column equals 1.
                            .capitaine = (dr_lic.Item("EJO_INDIC_CAPITAINE") = 1)
                            If .capitaine Then IndexCapt = compt
                        End If


                        If Not IsDBNull(dr_lic.Item("EJO_NUM_JOUEUR")) Then
                            .numero = dr_lic.Item("EJO_NUM_JOUEUR")
                        End If
                        'si saisie joueurs continue
                        If Not IsDBNull(dr_lic.Item("EJO_NB_BUTS")) Then
                            .buts = dr_lic.Item("EJO_NB_BUTS")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_DBL")) Then
                            .dbl = dr_lic.Item("EJO_NB_DBL")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_TIRS")) Then
                            .tirs = dr_lic.Item("EJO_NB_TIRS")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_ARRETS")) Then
                            .arrets = dr_lic.Item("EJO_NB_ARRETS")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_7M")) Then
                            ._7m = dr_lic.Item("EJO_NB_7M")
                        End If

                        If Not IsDBNull(dr_lic.Item("EJO_NB_BUTS2")) Then
                            .buts2 = dr_lic.Item("EJO_NB_BUTS2")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_DBL2")) Then
                            .dbl2 = dr_lic.Item("EJO_NB_DBL2")
                        End If

                        If Not IsDBNull(dr_lic.Item("EJO_NB_TIRS2")) Then
                            .tirs2 = dr_lic.Item("EJO_NB_TIRS2")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_ARRETS2")) Then
                            .arrets2 = dr_lic.Item("EJO_NB_ARRETS2")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_7M2")) Then
                            ._7m2 = dr_lic.Item("EJO_NB_7M2")
                        End If

                        If Not IsDBNull(dr_lic.Item("EJO_NB_BUTS3")) Then
                            .buts3 = dr_lic.Item("EJO_NB_BUTS3")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_DBL3")) Then
                            .dbl3 = dr_lic.Item("EJO_NB_DBL3")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_TIRS3")) Then
                            .tirs3 = dr_lic.Item("EJO_NB_TIRS3")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_ARRETS3")) Then
                            .arrets3 = dr_lic.Item("EJO_NB_ARRETS3")
                        End If
                        If Not IsDBNull(dr_lic.Item("EJO_NB_7M3")) Then
                            ._7m3 = dr_lic.Item("EJO_NB_7M3")
                        End If

                        If Not IsDBNull(dr_lic.Item("EJO_INDIC_RAPPORT")) Then
                            .rapport = dr_lic.Item("EJO_INDIC_RAPPORT")
                        End If
                        If Not IsDBNull(dr_lic.Item("TPS_JEU")) Then
                            .TpsJeu = dr_lic.Item("TPS_JEU")
                        End If
                    End If

                    ' Officials are read with the responsible flag descending, so a flagged
                    ' responsible normally lands in slot 0 and IndexCapt is set to that index.
                    If Left(UCase(TypeJou), 1) = "O" Then

                        If Not IsDBNull(dr_lic.Item("EOF_INDIC_RESPONSABLE")) Then

                            .responsable = (dr_lic.Item("EOF_INDIC_RESPONSABLE") = 1)
                            If .responsable Then IndexCapt = compt

                        End If
                    End If
                    ' pos is 1-based; for TypeJou "J", row 0 gets pos 1 and typeJou "J1".
                    .pos = compt + 1
                    .typeJou = TypeJou & .pos
                End With


            Next
            ' compt equals the row count once the row loop ends (0 when there are no rows); with 3
            ' rows and NbJou 14, slots 3 to 13 get pos 3 to 13 and typeJou "J3" to "J13".
            For compt = compt To listeJou.Length - 1
                listeJou(compt) = New jou
                With listeJou(compt)
                    .pos = compt
                    .typeJou = TypeJou & compt
                End With
            Next
        Catch ex As Exception
            ' Any failure, including more rows than NbJou slots, goes to traiterreur together with
            ' the stack trace.
            traiterreur(False, "erreur liste joueurs.licfeuille " & vbNewLine & ex.Message & " " & ex.StackTrace, True)
        End Try
        ds_lic.Dispose()
    End Sub

    ''' <summary>
    ''' The scan runs from the last slot down to slot 0, so IndexLibre ends on the lowest free slot;
    ''' the licensee is added only when no slot already holds the same LIC_ID and a free slot
    ''' exists, otherwise nothing happens.
    ''' </summary>
    Sub AjouteJoueur(licencie As lic)
        Dim IndexLibre As Integer = -1
        Dim Compt As Integer
        Dim JouDejaSaisie As Boolean = False
        'cherche emplacement libre
        For Compt = listeJou.Count - 1 To 0 Step -1
            If IsNothing(listeJou(Compt).lic) Then
                IndexLibre = Compt
            ElseIf listeJou(Compt).lic.LIC_ID = licencie.LIC_ID Then
                JouDejaSaisie = True
            End If

        Next

        If Not JouDejaSaisie And IndexLibre >= 0 Then
            listeJou(IndexLibre).lic = licencie
        End If

    End Sub

    ''' <summary>
    ''' Counts occupied slots, meaning slots whose lic is set.
    ''' </summary>
    Function NbJoueurs() As Integer
        Dim total As Integer = 0
        For Each jou As jou In Me.listeJou
            If Not IsNothing(jou.lic) Then
                total = total + 1
            End If
        Next
        Return total
    End Function


    ''' <summary>
    ''' Hands the whole injured list to each licensee's own AjouteBlesses, and swallows exceptions
    ''' per slot so that one failure does not stop the rest.
    ''' </summary>
    Sub AjouteBlesses(ByRef ListeBlesse() As lic)
        Dim ListIDBlesse(ListeBlesse.Count - 1) As Integer
        Dim Compt As Integer


        For Compt = 0 To ListeBlesse.Count - 1
            ListIDBlesse(Compt) = ListeBlesse(Compt).LIC_ID
        Next
        For Each jou As jou In Me.listeJou
            Try
                If Not IsNothing(jou.lic) Then
                    jou.lic.AjouteBlesses(ListeBlesse)
                End If
            Catch ex As Exception
                'jou devrait être non null
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Forwards both arrays to every licensee, which applies its own matching.
    ''' </summary>
    Sub Maj_Blessures(id_lic_bless() As Integer, lst_blessures() As blessure)

        For Each Jou As jou In Me.listeJou
            If Not IsNothing(Jou.lic) Then
                Jou.lic.Maj_Blessure(id_lic_bless, lst_blessures)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Overwrites every licensee's LNP flag: True when its LIC_ID is in id_lnp, otherwise False, so
    ''' an empty array clears all of them.
    ''' </summary>
    Sub Maj_Lnp(id_lnp() As Integer)

        For Each Jou As jou In Me.listeJou
            If Not IsNothing(Jou.lic) Then
                If Array.IndexOf(id_lnp, Jou.lic.LIC_ID) >= 0 Then
                    Jou.lic.LNP = True
                Else
                    Jou.lic.LNP = False
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Counts a licensee when the last letter of TypeMut, upper-cased, is B, C or D, or when the
    ''' first letter is an upper-case "E"; for example "AB" and "E" each count once, and an empty
    ''' TypeMut never counts.
    ''' </summary>
    Function NbLicBCDE() As Integer
        Dim total As Integer = 0
        Dim Ef As String = ""
        Dim E As Boolean = False
        For Each Jou As jou In Me.listeJou

            If Not IsNothing(Jou.lic) Then
                If Jou.lic.TypeMut.Length > 0 Then
                    Ef = Jou.lic.TypeMut.Substring(Jou.lic.TypeMut.Length - 1, 1).ToUpper
                Else
                    Ef = ""
                End If
                If Jou.lic.TypeMut.Length > 0 Then E = (Jou.lic.TypeMut.Substring(0, 1) = "E") Else E = False
                If Ef = "B" Or Ef = "C" Or Ef = "D" Or E Then total += 1
            End If
        Next
        Return total
    End Function
    ''' <summary>
    ''' Here the first letter is upper-cased before the test, so "e..." also counts.
    ''' </summary>
    Function NbLicE() As Integer
        Dim total As Integer = 0
        For Each Jou As jou In Me.listeJou
            If Not IsNothing(Jou.lic) Then
                If Jou.lic.TypeMut.Length > 0 Then
                    If Jou.lic.TypeMut.Substring(0, 1).ToUpper = "E" Then total += 1
                End If
            End If
        Next

        Return total
    End Function
    ''' <summary>
    ''' Counts licensees whose TypeMut ends in D, in either case.
    ''' </summary>
    Function NbLicD() As Integer
        Dim total As Integer = 0


        For Each Jou As jou In Me.listeJou

            If Not IsNothing(Jou.lic) Then
                If Jou.lic.TypeMut.Length > 0 Then


                    If Jou.lic.TypeMut.Substring(Jou.lic.TypeMut.Length - 1, 1).ToUpper = "D" Then total += 1
                End If
            End If
        Next

        Return total
    End Function
    ''' <summary>
    ''' Counts licensees whose TypeMut ends in B or D, in either case.
    ''' </summary>
    Function NbLicBD() As Integer
        Dim total As Integer = 0


        For Each Jou As jou In Me.listeJou

            If Not IsNothing(Jou.lic) Then
                If Jou.lic.TypeMut.Length > 0 Then


                    If Jou.lic.TypeMut.Substring(Jou.lic.TypeMut.Length - 1, 1).ToUpper = "B" Or Jou.lic.TypeMut.Substring(Jou.lic.TypeMut.Length - 1, 1).ToUpper = "D" Then total += 1
                End If
            End If
        Next

        Return total
    End Function



    ''' <summary>
    ''' Counts occupied slots whose licensee has Jipes set to False.
    ''' </summary>
    Function NbNonJIPES() As Integer
        Dim total As Integer = 0
        For Each Jou As jou In Me.listeJou
            If Not IsNothing(Jou.lic) Then
                If Not Jou.lic.Jipes Then
                    total += 1
                End If
            End If
        Next
        Return total
    End Function
    ''' <summary>
    ''' Grows the result by one per match, keeping slot order, and returns an empty array when there
    ''' is no match.
    ''' </summary>
    Function ListeNonJIPES() As jou()
        Dim total As jou() = {}
        For Each Jou As jou In Me.listeJou
            If Not IsNothing(Jou.lic) Then
                If Not Jou.lic.Jipes Then
                    ReDim Preserve total(total.Length)
                    total(total.Length - 1) = Jou
                End If
            End If
        Next
        Return total
    End Function
    ''' <summary>
    ''' Same collection pattern as ListeNonJIPES, keyed on Certif.
    ''' </summary>
    Function ListeNonCertif() As jou()
        Dim total As jou() = {}
        For Each Jou As jou In Me.listeJou
            If Not IsNothing(Jou.lic) Then
                If Not Jou.lic.Certif Then
                    ReDim Preserve total(total.Length)
                    total(total.Length - 1) = Jou
                End If
            End If
        Next
        Return total
    End Function
    ''' <summary>
    ''' Collects every occupied slot whose licence Niveau differs from NivAuto.
    ''' </summary>
    Function ListeNonPro(ByVal NivAuto As Integer) As jou()
        Dim total As jou() = {}
        For Each Jou As jou In Me.listeJou
            If Not IsNothing(Jou.lic) Then
                If Jou.lic.Niveau <> NivAuto Then
                    ReDim Preserve total(total.Length)
                    total(total.Length - 1) = Jou
                End If
            End If
        Next
        Return total
    End Function
    ''' <summary>
    ''' Counts licensees whose TypeMut ends in C, in either case.
    ''' </summary>
    Function NbLicC() As Integer
        Dim total As Integer = 0


        For Each Jou As jou In Me.listeJou

            If Not IsNothing(Jou.lic) Then
                If Jou.lic.TypeMut.Length > 0 Then


                    If Jou.lic.TypeMut.Substring(Jou.lic.TypeMut.Length - 1, 1).ToUpper = "C" Then total += 1
                End If
            End If
        Next

        Return total
    End Function
    ''' <summary>
    ''' Sums the three goal counters of occupied slots only; a slot without a licensee adds nothing
    ''' even if its counters are set.
    ''' </summary>
    Function TotalButs() As Integer
        Dim total As Integer = 0

        For Each Jou As jou In Me.listeJou
            If Not IsNothing(Jou.lic) Then total += Jou.buts + Jou.buts2 + Jou.buts3
        Next

        Return total
    End Function
    ''' <summary>
    ''' Returns True when any licensee that is not IsNull has a non-numeric or non-positive numero;
    ''' the scan continues after the first hit, but the result cannot change back.
    ''' </summary>
    Function NumManquant() As Boolean
        Dim total As Boolean = False

        For Each Jou As jou In Me.listeJou
            If Not IsNothing(Jou.lic) Then
                If Not Jou.lic.IsNull Then
                    If Not IsNumeric(Jou.numero) Then
                        total = True

                    ElseIf Jou.numero <= 0 Then
                        total = True
                    End If

                End If
            End If
        Next

        Return total
    End Function
    ''' <summary>
    ''' Returns the first occupied slot with this pos; an empty slot with the same pos is skipped.
    ''' </summary>
    Function TrouvePos(Pos As Integer) As jou
        For Each Jou As jou In Me.listeJou
            If Jou.pos = Pos And Not IsNothing(Jou.lic) Then
                Return Jou
            End If
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Matching uses lic.Egale; a Nothing argument returns Nothing without scanning.
    ''' </summary>
    Function TrouveLic(liccherch As lic) As jou
        If Not IsNothing(liccherch) Then
            For Each Jou As jou In Me.listeJou
                If Not IsNothing(Jou.lic) Then
                    If Jou.lic.Egale(liccherch) Then
                        Return Jou
                    End If
                End If
            Next
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Unlike TrouvePos, this does not check lic, so an empty slot whose numero matches can be
    ''' returned.
    ''' </summary>
    Function TrouveNum(Num As Integer) As jou
        For Each Jou As jou In Me.listeJou
            If Jou.numero = Num Then
                Return Jou
            End If
        Next

        Return Nothing
    End Function
End Class

End Namespace
