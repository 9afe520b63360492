' Rebuilds the local database from the remote service in one long procedure, then swaps it in for
' the live data file. ImportData_Complete picks the structure whose identifiers go into the
' request parameters, deletes and recreates a working file, then runs a fixed sequence of steps,
' each calling Importe_Data, replace_table and index_table with up to three attempts. Several
' steps copy a secondary download into a table loaded earlier, so the order of the steps matters.
' The module flags erreur_telech and ForceFinTelech decide the outcome of each pass. The pass loop
' ends on a clean pass, on a forced stop, or after the third failed pass, which uploads an error
' file and asks the application to exit.
Imports OleDb
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Net.Mail

Partial Friend Module FonctionsFeuille

    ''' <summary>
    ''' Runs a full download. It returns before touching any database when Ok_Telech refuses the
    ''' current user or when the user has no structure. Otherwise it shows a wait cursor and the
    ''' progress form until the pass loop ends. On success it archives the live data file,
    ''' overwrites it with the working file, reports the download, and refreshes the menu, the list
    ''' of bases and the publication data.
    ''' </summary>
    Public Sub ImportData_Complete()
        Dim chaine As String
        Dim chaine2 As String
        Dim client As WebClient = New WebClient
        Dim oldad As OleDbDataAdapter = New OleDbDataAdapter
        Dim oldset As DataSet = New DataSet
        Dim listresp() As String = {""}
        Dim i As Integer
        Dim param_sup As String = ""
        Dim r1() As String
        Dim principal, tabl, nomFich As String
        Dim data_loaded As Boolean
        Dim j, ind, k As Integer
        ' Holds the identifier of the structure whose data is requested. It is sent later through
        ' maj_datetelech, so it must come from the same structure as param_sup.
        Dim str_idtelech As Integer

        ' Fills the shared MACAdress field before any request is made.
        MACAdress = GetMACAddress()
        DateTime.Now.ToFileTimeUtc()

        ' Both guards run before DeconnecteBase, so a refused download leaves the current
        ' connection and the files as they were.
        If (Not Ok_Telech(SaisieFeuilles.util_en_cours, False)) Then Exit Sub

        If Information.IsNothing(SaisieFeuilles.util_en_cours.struct) Then Exit Sub

        ' Closes the connection before the working file is deleted and rebuilt below, so that file
        ' is not held open.
        DeconnecteBase()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Clears any stop request left by an earlier run. Within the loop this method only reads
        ' the flag after each pass, where a set flag ends the loop as if the pass had succeeded.
        ForceFinTelech = False

        If Information.IsNothing(SaisieFeuilles.util_en_cours.struct) Then Exit Sub

        ' For any structure type other than 4, the request targets the simulated structure, and
        ' the method stops if none is set. Type 4 uses the user's own structure. Either way
        ' param_sup carries the comité id, the structure id and the season. For example, comité
        ' 12, structure 345 and season 7 give "&_STR_COMITE_ID=12&_STR_ID=345&_DS_ID=7". The local
        ' database name is set from the same structure's STR_NUM.
        If (SaisieFeuilles.util_en_cours.struct.STR_TYP <> 4) Then
            If Information.IsNothing(SaisieFeuilles.util_en_cours.struct_simule) Then Exit Sub
            param_sup = "&_STR_COMITE_ID=" & CStr(SaisieFeuilles.util_en_cours.struct_simule.STR_COMITE) & "&_STR_ID=" & CStr(SaisieFeuilles.util_en_cours.struct_simule.STR_ID) & "&_DS_ID=" & CStr(CONST_SAISON)
            str_idtelech = SaisieFeuilles.util_en_cours.struct_simule.STR_ID
            SetNomBase(SaisieFeuilles.util_en_cours.struct_simule.STR_NUM)
        Else
            param_sup = "&_STR_COMITE_ID=" & CStr(SaisieFeuilles.util_en_cours.struct.STR_COMITE) & "&_STR_ID=" & CStr(SaisieFeuilles.util_en_cours.struct.STR_ID) & "&_DS_ID=" & CStr(CONST_SAISON)
            str_idtelech = SaisieFeuilles.util_en_cours.struct.STR_ID
            SetNomBase(SaisieFeuilles.util_en_cours.struct.STR_NUM)
        End If

        ' The working file CONST_NOMFICHSVE is rebuilt from nothing each run. The live file
        ' CONST_NOMFICHDATA is overwritten only after the loop ends with data_loaded set, so a
        ' failed or abandoned download leaves it untouched.
        nomFich = CONST_NOMFICHSVE
        If (File.Exists(CONST_REPDATA & nomFich)) Then
            File.Delete(CONST_REPDATA & nomFich)
        End If
        CreeBase(nomFich)

        ' principal and tabl are used only by the first step. ind counts passes from 1, and
        ' data_loaded ends the outer loop once a pass is accepted.
        principal = "combinaisons_lic"
        tabl = "combinaisons_lic"
        ind = 1
        data_loaded = False
        j = 0

        ' With the title-bar controls hidden, the user cannot close the progress window while the
        ' passes run. The window is closed at the end of the method.
        Form_VisuTelech.ControlBox = False

        ' Each pass repeats the connection test and every table step in the same order. The loop
        ' runs at most three passes.
        While (Not data_loaded) And ind <= 3
            ' Cleared at the start of each pass, so only failures in the current pass decide
            ' whether another pass runs.
            erreur_telech = False
            Form_VisuTelech.Show()
            Form_VisuTelech.AddAction("Test Connexion ")
            TestConnexion(SaisieFeuilles.util_en_cours.login, SaisieFeuilles.util_en_cours.password)
            j = 0
            ' This is the retry pattern every step below follows. j counts attempts 0 to 2 and is
            ' passed to Importe_Data. A step succeeds only when the download, the table
            ' replacement and every index call succeed, and success sets j to 10, which ends the
            ' loop and acts as the marker tested next. Three failures leave j at 3.
            While j <= 2 'importe les combinaisons utiles pour
                If Importe_Data("combinaisons_lic", 12, param_sup, j) Then
                    If (replace_table(principal, tabl, nomFich)) Then
                        If (index_table("LICCOMB_ID", principal, "LICCOMB_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            ' A step that ends without the marker flags the whole pass as failed. The pass still
            ' goes on to compaction before it is judged.
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            ' This reset is unconditional, so the licences step always runs. In the steps after
            ' it, only success resets j. After any failed step, j stays at 3, every later While j
            ' <= 2 loop in the pass is skipped, and each of those steps flags erreur_telech again.
            j = 0
            While j <= 2 'Importe licences
                ' replace_table takes the local table name first and the downloaded table name
                ' second. Here they differ only in case; in later steps they differ entirely, such
                ' as jc_brulages and joueurs_conv_brulages.
                If Importe_Data("licences", 1, param_sup, j) Then
                    If (replace_table("Licences", "licences", nomFich)) Then
                        ' VB's And evaluates both operands, so both indexes are built even when
                        ' the first call fails, and the step passes only if both return True. As
                        ' in most steps, the table's own id gets the call with True and the extra
                        ' lookup column gets False.
                        If (index_table("LIC_ID", "Licences", "LIC_ID", True, nomFich) And index_table("STR_ID", "Licences", "STR_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  licence2
            While j <= 2
                ' Must run after the licences step, because its rows are added to Licences and
                ' checked against what Licences already holds.
                If Importe_Data("licences2", 3, param_sup, j) Then
                    If (replace_table("Licences2", "licences2", nomFich)) Then
                        ' The left join with isnull keeps only Licences2 rows whose LIC_ID is not
                        ' yet in Licences. For example, if Licences holds ids 1 and 2 and
                        ' Licences2 holds 2 and 3, only 3 is inserted. SELECT lic2.* without a
                        ' column list requires both tables to have the same columns in the same
                        ' order.
                        chaine = "INSERT INTO Licences SELECT lic2.* FROM Licences2 as lic2 left join Licences as lic on  lic.LIC_ID=lic2.LIC_ID where isnull(lic.LIC_ID)"
                        Try
                            Dim command As OleDbCommand = New OleDbCommand(chaine, connex)
                            command.ExecuteNonQuery()
                            ' The marker is set only after the insert succeeds. A SQL error is
                            ' caught and counted as a failed attempt, so the download and the
                            ' table replacement are repeated.
                            j = 10
                        Catch ex As Exception
                            j = j + 1
                        End Try

                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  licence3
            While j <= 2
                ' Licences3 goes through the same anti-join after Licences2 has been merged, so
                ' for any LIC_ID the first source that supplies it wins: Licences, then Licences2,
                ' then Licences3.
                If Importe_Data("licences3", 7, param_sup, j) Then
                    If (replace_table("Licences3", "licences3", nomFich)) Then
                        chaine = "INSERT INTO Licences SELECT lic3.* FROM Licences3 as lic3 left join Licences as lic on  lic.LIC_ID=lic3.LIC_ID where isnull(lic.LIC_ID)"
                        Try
                            Dim command As OleDbCommand = New OleDbCommand(chaine, connex)
                            command.ExecuteNonQuery()
                            j = 10
                        Catch ex As Exception
                            j = j + 1
                        End Try

                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'arbitre
            While j <= 2
                If Importe_Data("arbitres", 18, param_sup, j) Then
                    If (replace_table("arbitres", "arbitres", nomFich)) Then
                        ' The first index spans ARB_ID and LIC_ID together, and a separate
                        ' single-column index on LIC_ID is added for lookups by licence.
                        If (index_table("ARBLIC_ID", "arbitres", "ARB_ID,LIC_ID", True, nomFich) And index_table("LIC_ID", "arbitres", "LIC_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  championnats
            While j <= 2
                If Importe_Data("championnats", 4, param_sup, j) Then
                    If (replace_table("championnats", "championnats", nomFich)) Then
                        If (index_table("GRP_ID", "championnats", "GRP_ID", True, nomFich)) Then
                            ' Once the table is indexed, every row's DS_ID is overwritten with the
                            ' current season constant, whatever the download held. The step counts
                            ' as done only if this update succeeds.
                            chaine = "UPDATE championnats set DS_ID=" & CStr(CONST_SAISON)
                            Try
                                Dim command As OleDbCommand = New OleDbCommand(chaine, connex)
                                command.ExecuteNonQuery()
                                j = 10
                            Catch ex As Exception
                                j = j + 1
                            End Try
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  equipes_champ
            While j <= 2
                If Importe_Data("equipes_champ", 5, param_sup, j) Then
                    If (replace_table("equipes_champ", "equipes_champ", nomFich)) Then
                        ' The index spans GEQ_ID and TYP_EQ, so one GEQ_ID can appear once for
                        ' each TYP_EQ.
                        If (index_table("GEQ_ID_typ", "equipes_champ", "GEQ_ID,TYP_EQ", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If


            'importation  conclusions
            While j <= 2
                If Importe_Data("conclusions", 6, param_sup, j) Then
                    If (replace_table("conclusions", "conclusions", nomFich)) Then
                        If (index_table("CON_ID", "conclusions", "CON_ID", True, nomFich) And index_table("GRP_ID", "conclusions", "GRP_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If


            'importation  clubs_conventions
            While j <= 2
                If Importe_Data("clubs_conventions", 20, param_sup, j) Then
                    If (replace_table("clubs_conventions", "clubs_conventions", nomFich)) Then
                        If (index_table("CPSTR_ID", "clubs_conventions", "CP_ID,STR_CONV", True, nomFich) And index_table("STR_MASTER", "clubs_conventions", "STR_MASTER", False, nomFich)) Then
                            ' As with championnats, DS_ID is forced to the current season on every
                            ' row after indexing, and a failed update costs one attempt.
                            chaine = "UPDATE clubs_conventions set DS_ID=" & CStr(CONST_SAISON)
                            Try
                                Dim command As OleDbCommand = New OleDbCommand(chaine, connex)
                                command.ExecuteNonQuery()
                                j = 10
                            Catch ex As Exception
                                j = j + 1
                            End Try
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If


            ' brulages must be loaded before the joueurs_conv_brulages step, which inserts into
            ' it.
            While j <= 2 'Brulages
                If Importe_Data("brulages", 19, param_sup, j) Then
                    If (replace_table("brulages", "brulages", nomFich)) Then
                        If (index_table("LICNJ_ID", "brulages", "LIC_ID,NJ_ID", True, nomFich) And index_table("LIC_ID", "brulages", "LIC_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  joueurs_conv_brulages
            While j <= 2
                If Importe_Data("joueurs_conv_brulages", 10, param_sup, j) Then
                    If (replace_table("jc_brulages", "joueurs_conv_brulages", nomFich)) Then
                        If (index_table("LICCPNJ_ID", "jc_brulages", "LIC_ID,CP_ID,NJ_ID", True, nomFich) And index_table("CPLIC_ID", "jc_brulages", "CP_ID,LIC_ID", False, nomFich)) Then
                            ' Adds data from jc_brulages to brulages only for licences that have
                            ' no brulages row at all. The join matches on LIC_ID alone, so a
                            ' licence that already has a row for one NJ_ID gets none of its other
                            ' NJ_ID rows. The remaining rows collapse to one per LIC_ID and NJ_ID,
                            ' with each column taken as its own maximum, so values in one result
                            ' row can come from different source rows. For example, rows with
                            ' BJO_NB_MATCHS 2 and 5 give 5.
                            chaine = "INSERT INTO brulages SELECT jc.LIC_ID,jc.NJ_ID,MAX(jc.BJO_NB_MATCHS) as BJO_NB_MATCHS ,MAX(jc.BJO_INDIC_MANUEL) as BJO_INDIC_MANUEL,MAX(jc.BJO_INDIC_AUTO) as BJO_INDIC_AUTO,MAX(jc.BJO_DATE_MANUEL) as BJO_DATE_MANUEL,MAX(jc.BJO_DATE_AUTO) as BJO_DATE_AUTO,MAX(jc.DATE_MAJ) as DATE_MAJ  FROM jc_brulages as jc left join brulages as bru on  bru.LIC_ID=jc.LIC_ID where isnull(bru.LIC_ID) GROUP BY jc.LIC_ID,jc.NJ_ID"
                            Try
                                Dim command As OleDbCommand = New OleDbCommand(chaine, connex)
                                command.ExecuteNonQuery()

                                'sauvegarde des donnees conventions
                                CreateTable("joueurs_conventions", "LIC_ID INTEGER NOT NULL ,IND_ID INTEGER NOT NULL,CP_ID INTEGER NOT NULL,JOU_OFF TEXT (1),DATE_MAJ DATETIME,DATE_VALID DATETIME ", nomFich)
                                DeconnecteBase()
                                ' The connection is closed and reopened on the working file
                                ' between creating the table and indexing it. The two index_table
                                ' results here are not part of the success test.
                                ConnecteBase(nomFich)
                                index_table("CPLIC_ID", "joueurs_conventions", "CP_ID,LIC_ID,JOU_OFF", True, nomFich)
                                index_table("LIC_ID", "joueurs_conventions", "LIC_ID", False, nomFich)
                                ' Writes one row per LIC_ID, CP_ID, JOU_OFF and IND_ID, keeping
                                ' the latest DATE_MAJ and the earliest DATE_VALID. For example,
                                ' two rows validated on days 3 and 9 and updated on days 4 and 10
                                ' give DATE_VALID day 3 and DATE_MAJ day 10.
                                chaine = "INSERT INTO joueurs_conventions SELECT LIC_ID,IND_ID,CP_ID,JOU_OFF,MAX(DATE_MAJ) as DATE_MAJ,MIN(DATE_VALID) as DATE_VALID from jc_brulages GROUP BY LIC_ID,CP_ID,JOU_OFF,IND_ID"
                                command = New OleDbCommand(chaine, connex)
                                command.ExecuteNonQuery()

                                j = 10
                            Catch ex As Exception
                                j = j + 1
                            End Try

                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If


            'importation  feuilles
            While j <= 2
                If Importe_Data("feuilles", 31, param_sup, j) Then
                    If (replace_table("feuilles", "feuilles", nomFich)) Then
                        ' Here the True argument goes with CON_ID and False with FEM_ID.
                        If (index_table("FEM_ID", "feuilles", "FEM_ID", False, nomFich) And index_table("CON_ID", "feuilles", "CON_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  joueursfeuilles
            While j <= 2
                If Importe_Data("joueursfeuilles", 29, param_sup, j) Then
                    If (replace_table("joueurs_feuilles", "joueursfeuilles", nomFich)) Then
                        ' The first index spans FEM_ID, LIC_ID and GEQ_NUM together, and
                        ' single-column indexes on FEM_ID and LIC_ID follow. All three calls must
                        ' return True for the step to pass.
                        If (index_table("FEMLIC_ID", "joueurs_feuilles", "FEM_ID,LIC_ID,GEQ_NUM", True, nomFich) And index_table("FEM_ID", "joueurs_feuilles", "FEM_ID", False, nomFich) And index_table("LIC_ID", "joueurs_feuilles", "LIC_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  officielsfeuilles
            While j <= 2
                If Importe_Data("officielsfeuilles", 30, param_sup, j) Then
                    If (replace_table("officiels_feuilles", "officielsfeuilles", nomFich)) Then
                        ' Built the same way as joueurs_feuilles, with the same three index
                        ' layouts applied to officiels_feuilles.
                        If (index_table("FEMLIC_ID", "officiels_feuilles", "FEM_ID,LIC_ID,GEQ_NUM", True, nomFich) And index_table("FEM_ID", "officiels_feuilles", "FEM_ID", False, nomFich) And index_table("LIC_ID", "officiels_feuilles", "LIC_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  salles
            While j <= 2
                If Importe_Data("salles", 15, param_sup, j) Then
                    If (replace_table("salles", "salles", nomFich)) Then
                        ' SAL_ID gets the True call and STR_ID a lookup index.
                        If (index_table("SAL_ID", "salles", "SAL_ID", True, nomFich) And index_table("STR_ID", "salles", "STR_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  sallesclubs
            While j <= 2
                If Importe_Data("sallesclubs", 16, param_sup, j) Then
                    If (replace_table("sallesclubs", "sallesclubs", nomFich)) Then
                        ' The first index covers each SAL_ID and STR_ID pair, and both columns are
                        ' also indexed on their own.
                        If (index_table("SALSTR_ID", "sallesclubs", "SAL_ID,STR_ID", True, nomFich) And index_table("SAL_ID", "sallesclubs", "SAL_ID", False, nomFich) And index_table("STR_ID", "sallesclubs", "STR_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  sanctions
            While j <= 2
                If Importe_Data("sanctions", 17, param_sup, j) Then
                    If (replace_table("sanctions", "sanctions", nomFich)) Then
                        ' The index on the sanction's own DSA_ID gets True, and IND_ID is indexed
                        ' for lookups by person.
                        If (index_table("DSA_ID", "sanctions", "DSA_ID", True, nomFich) And index_table("IND_ID", "sanctions", "IND_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  suiveur_delegue
            While j <= 2
                If Importe_Data("suiveur_delegue", 21, param_sup, j) Then
                    If (replace_table("suiveur_delegue", "suiveur_delegue", nomFich)) Then
                        ' The first index covers LIC_ID with HTC_FONCTION, so a licence can appear
                        ' once for each HTC_FONCTION, plus separate IND_ID and LIC_ID indexes.
                        If (index_table("HTCLIC_ID", "suiveur_delegue", "LIC_ID,HTC_FONCTION", True, nomFich) And index_table("IND_ID", "suiveur_delegue", "IND_ID", False, nomFich) And index_table("LIC_ID", "suiveur_delegue", "LIC_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  off_table
            While j <= 2
                If Importe_Data("off_table", 14, param_sup, j) Then
                    If (replace_table("off_table", "off_table", nomFich)) Then
                        ' The index on TEC_ID gets True, and IND_ID is indexed for lookups by
                        ' person.
                        If (index_table("TEC_ID", "off_table", "TEC_ID", True, nomFich) And index_table("IND_ID", "off_table", "IND_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  indemnites_feuille
            While j <= 2
                If Importe_Data("indemnites_feuille", 22, param_sup, j) Then
                    If (replace_table("indemnites_feuille", "indemnites_feuille", nomFich)) Then
                        ' The first index covers the pair FEM_ID and IND_ID, and each column also
                        ' gets its own index.
                        If (index_table("IFM_IND", "indemnites_feuille", "FEM_ID,IND_ID", True, nomFich) And index_table("IND_ID", "indemnites_feuille", "IND_ID", False, nomFich) And index_table("FEM_ID", "indemnites_feuille", "FEM_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  indemnites_conclusion
            While j <= 2
                If Importe_Data("indemnites_conclusion", 23, param_sup, j) Then
                    If (replace_table("indemnites_conclusion", "indemnites_conclusion", nomFich)) Then
                        ' Mirrors indemnites_feuille, keyed on CON_ID with IND_ID instead of
                        ' FEM_ID.
                        If (index_table("INC_IND", "indemnites_conclusion", "CON_ID,IND_ID", True, nomFich) And index_table("IND_ID", "indemnites_conclusion", "IND_ID", False, nomFich) And index_table("CON_ID", "indemnites_conclusion", "CON_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation  feuille_ext
            While j <= 2
                If Importe_Data("feuille_ext", 24, param_sup, j) Then
                    ' The local table is FEUILLE_EXT_FEX, filled from the download named
                    ' feuille_ext.
                    If (replace_table("FEUILLE_EXT_FEX", "feuille_ext", nomFich)) Then
                        If (index_table("FEMCON_ID", "FEUILLE_EXT_FEX", "FEM_ID,CON_ID", True, "")) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If


            'importation  signatures
            While j <= 2
                If Importe_Data("signatures", 25, param_sup, j) Then
                    ' The local table is SIGNATURES_SGN, with its first index spanning TYP_SGN and
                    ' CON_ID.
                    If (replace_table("SIGNATURES_SGN", "signatures", nomFich)) Then
                        If (index_table("LICCON_ID", "SIGNATURES_SGN", "TYP_SGN,CON_ID", True, "") And index_table("CON_ID", "SIGNATURES_SGN", "CON_ID", False, "")) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If


            While j <= 2 'importation  blessures
                If Importe_Data("blessures2", 32, param_sup, j) Then
                    ' The download blessures2 fills the local table BLESSURES_BLE, indexed on
                    ' FEM_ID and LIC_ID together.
                    If (replace_table("BLESSURES_BLE", "blessures2", nomFich)) Then
                        If (index_table("FEM_LIC_ID", "BLESSURES_BLE", "FEM_ID,LIC_ID", True, "")) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            'importation medecins
            While j <= 2 'medecin feuille
                If Importe_Data("medecins", 27, param_sup, j) Then
                    If (replace_table("medecins", "medecins", nomFich)) Then
                        ' The index on EMF_ID gets True, and FEM_ID is indexed for lookups by
                        ' sheet.
                        If (index_table("EMF_ID", "medecins", "EMF_ID", True, nomFich) And index_table("FEM_ID", "medecins", "FEM_ID", False, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            While j <= 2 'reserves
                If Importe_Data("reserves", 33, param_sup, j) Then
                    If (replace_table("reserves", "reserves", nomFich)) Then
                        ' Like equipes_vap and equ_convention, this table gets a single index on
                        ' GEQ_ID.
                        If (index_table("GEQ_ID", "reserves", "GEQ_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            While j <= 2 'typeslicense
                ' The download typlicchpt fills a local table of the same name, with one index on
                ' TYPLIC_ID.
                If Importe_Data("typlicchpt", 101, param_sup, j) Then
                    If (replace_table("typlicchpt", "typlicchpt", nomFich)) Then
                        If (index_table("TYPLIC_ID", "typlicchpt", "TYPLIC_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            While j <= 2 'vap
                If Importe_Data("equipes_vap", 40, param_sup, j) Then
                    If (replace_table("equipes_vap", "equipes_vap", nomFich)) Then
                        If (index_table("GEQ_ID", "equipes_vap", "GEQ_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            While j <= 2
                If Importe_Data("entraineurs_m18", 41, param_sup, j) Then
                    If (replace_table("entraineurs_m18", "entraineurs_m18", nomFich)) Then
                        ' This table and autorisation_doublage_dtn below each get a single index
                        ' on IND_ID.
                        If (index_table("IND_ID", "entraineurs_m18", "IND_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            While j <= 2
                If Importe_Data("autorisation_doublage_dtn", 42, param_sup, j) Then
                    If (replace_table("autorisation_doublage_dtn", "autorisation_doublage_dtn", nomFich)) Then
                        If (index_table("IND_ID", "autorisation_doublage_dtn", "IND_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            While j <= 2 'statut clubs
                If Importe_Data("equ_convention", 34, param_sup, j) Then
                    If (replace_table("equ_convention", "equ_convention", nomFich)) Then
                        If (index_table("GEQ_ID", "equ_convention", "GEQ_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            While j <= 2
                ' The index on LIC_ID gets True, and it is the only index on this table.
                If Importe_Data("joueurs_dtn", 35, param_sup, j) Then
                    If (replace_table("joueurs_dtn", "joueurs_dtn", nomFich)) Then
                        If (index_table("LIC_ID", "joueurs_dtn", "LIC_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If
            While j <= 2
                If Importe_Data("jou_surclasst_ligue", 36, param_sup, j) Then
                    If (replace_table("jou_surclasst_ligue", "jou_surclasst_ligue", nomFich)) Then
                        ' The index spans LIC_ID and NIV_MIN, so one licence may appear once for
                        ' each NIV_MIN value.
                        If (index_table("LICNIV_ID", "jou_surclasst_ligue", "LIC_ID,NIV_MIN", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If
            While j <= 2
                ' photos must be loaded before photos2 and photos3, which are merged into it.
                If Importe_Data("photos", 37, param_sup, j) Then
                    If (replace_table("photos", "photos", nomFich)) Then
                        If (index_table("LIC_ID", "photos", "LIC_ID", True, nomFich)) Then
                            j = 10
                        Else
                            j = j + 1
                        End If
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If
            While j <= 2 'photos2
                If Importe_Data("photos2", 38, param_sup, j) Then
                    If (replace_table("photos2", "photos2", nomFich)) Then
                        ' Same anti-join as for licences: only photos2 rows whose LIC_ID is not
                        ' yet in photos are added. So photos, then photos2, then photos3 supply a
                        ' licence's row.
                        chaine = "INSERT INTO photos SELECT pho2.* FROM photos2 as pho2 left join photos as pho on  pho.LIC_ID=pho2.LIC_ID where isnull(pho.LIC_ID)"
                        Try
                            Dim command As OleDbCommand = New OleDbCommand(chaine, connex)
                            command.ExecuteNonQuery()
                            j = 10
                        Catch ex As Exception
                            j = j + 1
                        End Try
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            While j <= 2 'photos3
                If Importe_Data("photos3", 39, param_sup, j) Then
                    If (replace_table("photos3", "photos3", nomFich)) Then
                        ' Runs after photos2 has been merged, so rows already added from photos2
                        ' are skipped here as well.
                        chaine = "INSERT INTO photos SELECT pho3.* FROM photos3 as pho3 left join photos as pho on  pho.LIC_ID=pho3.LIC_ID where isnull(pho.LIC_ID)"
                        Try
                            Dim command As OleDbCommand = New OleDbCommand(chaine, connex)
                            command.ExecuteNonQuery()
                            j = 10
                        Catch ex As Exception
                            j = j + 1
                        End Try
                    Else
                        j = j + 1
                    End If
                Else
                    j = j + 1
                End If
            End While
            If j <> 10 Then
                erreur_telech = True
            Else
                j = 0
            End If

            Form_VisuTelech.AddAction("** Début Compactage Base ** ")
            ' Compaction runs at the end of every pass, failed ones included, before the pass is
            ' judged.
            compacteBase(nomFich)
            Form_VisuTelech.AddAction("** Fin Compactage Base ** ")

            ' A forced stop also sets data_loaded, which ends the loop. The test after the loop
            ' checks ForceFinTelech first, so the working file is not copied in that case.
            If Not erreur_telech Or ForceFinTelech Then
                data_loaded = True
            Else
                ' ind counts passes. A failed pass 1 sets ind to 2 and retries. A failed pass 2
                ' sets ind to 3 and deletes and recreates the working file before the last
                ' pass. A failed pass 3 sets ind to 4, which uploads the error file and asks the
                ' application to exit.
                ind = ind + 1
                If ind = 3 Then
                    File.Delete(CONST_REPDATA & nomFich)
                    CreeBase(nomFich)
                End If
                If ind > 3 Then
                    UploadFichErreur()
                    ' Application.Exit does not end this method. With ind at 4 the loop stops,
                    ' neither branch after it runs unless ForceFinTelech was set, and the cursor
                    ' and progress form are then reset.
                    System.Windows.Forms.Application.Exit()
                End If
                ' Each failed pass clears the flag. It is set back to True only after a successful
                ' copy.
                CONST_DATATELECHARGEE = False
            End If
        End While

        ' After a stop, the live file is left alone and only the menu is redrawn. The working file
        ' keeps whatever the interrupted pass wrote into it.
        If ForceFinTelech Then
            MsgBox("Le téléchargement a été abandonné et la base restaurée à son état d'origine")
            SaisieFeuilles.affmenu()
        ElseIf data_loaded Then
            ' Closes the connection so the live file and the working file are not held open while
            ' they are archived and copied.
            DeconnecteBase()

            ' The live file is archived before File.Copy overwrites it, with True allowing the
            ' overwrite. The copy is skipped if the working file is missing.
            ArchiveBase(CONST_REPDATA & CONST_NOMFICHDATA)
            If File.Exists(CONST_REPDATA & CONST_NOMFICHSVE) Then
                File.Copy(CONST_REPDATA & CONST_NOMFICHSVE, CONST_REPDATA & CONST_NOMFICHDATA, True)
            End If

            'envoie de la date de telech sur le portail
            maj_datetelech(str_idtelech, DATE_MYSQL_CONNECT, CONST_NOMFICHDATA)

            'lie la base photo a la base bdd
            lieBasePhoto("")

            ' Set only on this path, after the copy and the photo base link, then the menu is
            ' redrawn to reflect it.
            CONST_DATATELECHARGEE = True
            SaisieFeuilles.affmenu()

            'reinitialise la liste des fichiers bases
            DirBase(ListeBases, False, False)
            ' The list of bases is rebuilt first, then the publication data is initialised from
            ' the new file.
            Fonctions_pdf.InitDataPub()
        End If

        ' Runs on every path that reached the pass loop, including a forced stop and the exit
        ' request after the third failed pass.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Form_VisuTelech.Close()

    End Sub

End Module
