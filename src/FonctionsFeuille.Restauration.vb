' Refreshes the working Access data file from a save file and restores it from USB backups.
' MajBase first purges rows with FEM_ID at or below zero. It then uses DAO to link each user table
' of the save file into the working file under a cpy_ prefix, copying tables the working file
' lacks and updating those it already has. DirBase scans USB keys and the data folder for base
' files and reads each one's user, date and version, and it can archive and delete outdated ones.
' RestaureBase calls DirBase for USB backups, lets the user pick one, archives the current data
' file and copies the backup over it.
Imports System.IO
Imports vb = Microsoft.VisualBasic
Imports OleDb
Imports SaisieFeuilleHand.selrivan

Partial Module FonctionsFeuille

    ''' <summary>
    ''' Set to True by MajBase when a table cannot be listed, linked or merged; nothing in these
    ''' methods sets it back to False.
    ''' </summary>
    Public erreur_telech As Boolean

    ''' <summary>
    ''' The order of steps matters. The purge runs through the shared OleDb connection before any
    ''' DAO handle is opened. The cancel flag is checked before the DAO work starts. The save file
    ''' is closed as soon as its table names are read, since only the cpy_ links reach it
    ''' afterwards.
    ''' </summary>
    Public Sub MajBase(Optional ByVal NomBase As String = "")

        If NomBase = "" Then NomBase = CONST_NOMFICHDATA
        Dim DBExchange As DAO.Database = Nothing, DBPrinc As DAO.Database = Nothing
        Dim DBEngine As DAO.DBEngine = New DAO.DBEngineClass
        ' Both connect strings carry the same PassUserDb password. The save-file string is reused
        ' below as the Connect value of every cpy_ link, so the links read straight from the save
        ' file.
        Dim strBackEndConnect As String = "MS Access;pwd=" & PassUserDb & ";DATABASE=" & CONST_REPDATA & NomBase
        Dim strBackEndConnect_SVE As String = "MS Access;pwd=" & PassUserDb & ";DATABASE=" & CONST_REPDATA & CONST_NOMFICHSVE

        Dim Table As DAO.TableDef = Nothing
        Dim td As DAO.TableDef
        Dim Tab_Sve As String = "", Tabs_lnk() As String, Tabs_ss_lien() As String
        Dim Resultat As OleDbCommand
        ConnecteBase(NomBase)
        Resultat = New OleDbCommand

        Dim skl = "", i As Integer
        ConnecteBase(NomBase)
        Try

            ' Each purge has its own Try with an empty Catch, so a missing table or a failed
            ' delete does not stop the other purges or the merge.
            skl = "delete FROM  feuilles where FEM_ID<=0"
            Resultat.Connection = connex
            Resultat.CommandText = skl
            Resultat.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        Try

            skl = "delete FROM  joueurs_feuilles where FEM_ID<=0"
            Resultat.CommandText = skl
            Resultat.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        Try

            skl = "delete FROM  FEUILLES_LNP where FEM_ID<=0"
            Resultat.CommandText = skl
            Resultat.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        If ForceFinTelech Then 'si annulation alors il ne faut pas aller plus loin sinon risque de planter le systeme avec fichier dmg.df volumineux 
            Exit Sub
        End If
        Try
            ' The two False arguments open the file non-exclusive and read-write; a failure here
            ' is reported and ends the update.
            DBExchange = DBEngine.OpenDatabase(CONST_REPDATA & NomBase, False, False, strBackEndConnect)
        Catch ex As Exception
            traiterreur(False, "Erreur connection majbase1-1  Pb ouverture " & CONST_REPDATA & NomBase & vb.Chr(13) & vb.Chr(10) & ex.Message, True)
            Exit Sub
        End Try
        Try
            DBPrinc = DBEngine.OpenDatabase(CONST_REPDATA & CONST_NOMFICHSVE, False, False, strBackEndConnect_SVE)
        Catch ex As Exception
            traiterreur(False, "Erreur connection majbase1-2  " & CONST_REPDATA & CONST_NOMFICHSVE & vb.Chr(13) & vb.Chr(10) & ex.Message, True)
            Exit Sub
        End Try

        ' Only user tables whose names do not start with cpy are kept, joined with pipes. For
        ' example, "feuilles|joueurs|" becomes {feuilles, joueurs} once the trailing pipe is cut
        ' below.
        For Each td In DBPrinc.TableDefs
            Try

                If (td.Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 And Left(td.Name, 3) <> "cpy" Then
                    Tab_Sve = Tab_Sve & td.Name & "|"
                End If
            Catch ex As Exception
                traiterreur(False, "Erreur majbase2  " & ex.Message, True)
            End Try
        Next td
        DBPrinc.Close()
        DBPrinc = Nothing
        Tabs_lnk = Split(Left(Tab_Sve, Len(Tab_Sve) - 1), "|")
        Tab_Sve = ""
        Try


            ' Leftover cpy tables in the working file are dropped here so the cpy_ names created
            ' below do not clash. The other names form Tabs_ss_lien, the tables the working file
            ' already has.
            For Each td In DBExchange.TableDefs
                Try

                    If (td.Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
                        If Left(td.Name, 3) = "cpy" Then
                            efface_table(td.Name, "")
                        Else
                            Tab_Sve = Tab_Sve & td.Name & "|"
                        End If
                    End If
                Catch ex As Exception
                    erreur_telech = True
                    traiterreur(False, "Erreur majbase3-1  " & td.Name & vb.Chr(13) & vb.Chr(10) & ex.Message, True)
                End Try
            Next td
            Tabs_ss_lien = Split(Left(Tab_Sve, Len(Tab_Sve) - 1), "|")


            For i = 0 To UBound(Tabs_lnk)
                Try


                    ' Each save table gets a linked table cpy_<name> in the working file; its
                    ' Connect and SourceTableName point back to the save file.
                    Table = DBExchange.CreateTableDef("cpy_" & Tabs_lnk(i)) 'créer la table de liaison
                    Table.Connect = strBackEndConnect_SVE
                    Table.SourceTableName = Tabs_lnk(i)

                    DBExchange.TableDefs.Refresh()

                    Dim compteur As Integer = 0
                    ' Append is tried up to three times. A success sets compteur to 3, which ends
                    ' the loop, and only the third failure flags erreur_telech and reports the
                    ' error.
                    While compteur < 3
                        Try
                            DBExchange.TableDefs.Append(Table)
                            compteur = 3
                        Catch ex As Exception
                            compteur += 1
                            If compteur = 3 Then
                                erreur_telech = True
                                traiterreur(False, "Erreur majbase3-2  " & Table.SourceTableName & vb.Chr(13) & vb.Chr(10) & ex.Message, True)
                            End If
                        End Try
                    End While


                    ' A table absent from the working file is copied whole through CopieTableMaj.
                    ' A table present in both is updated through UpdateTableMaj, except PARAMETRES
                    ' (compared in upper case), which is left untouched. In every case the cpy_
                    ' link is dropped afterwards.
                    If Array.IndexOf(Tabs_ss_lien, Tabs_lnk(i)) < 0 Then
                        CopieTableMaj(DBExchange, Tabs_lnk(i))
                    Else
                        If UCase(Tabs_lnk(i)) <> "PARAMETRES" Then 'modifié à partir de la version 1.0.3
                            UpdateTableMaj(DBExchange, Tabs_lnk(i))
                        End If
                    End If
                    efface_table("cpy_" & Tabs_lnk(i), "")
                Catch ex As Exception
                    ' A failure on one table is flagged and reported, and the loop goes on with
                    ' the next table.
                    erreur_telech = True
                    traiterreur(False, "Erreur majbase3-3  " & Table.SourceTableName & vb.Chr(13) & vb.Chr(10) & ex.Message, True)

                End Try
            Next i

        Catch ex As Exception
            erreur_telech = True
            traiterreur(False, "Erreur majbase3  " & ex.Message, True)
        End Try

        ' The OleDb connection opened for the purge is released before the DAO handle on the
        ' working file is closed.
        DeconnecteBase()
        DBExchange.Close()

    End Sub

    ''' <summary>
    ''' ListeBases is emptied first and rebuilt. TesteClef False skips the USB scan, and OnlyUsb
    ''' True skips the data folder. Any exception stops the remaining scan and leaves the entries
    ''' gathered so far.
    ''' </summary>
    Public Sub DirBase(ByRef ListeBases() As selrivan.DetFich, Optional ByVal TesteClef As Boolean = True, Optional ByVal OnlyUsb As Boolean = False)
        Dim rep As String = ""
        ReDim ListeBases(-1)
        Dim elements() As String
        Dim MenageActif As Boolean = False
        Try


            Dim fs, Vol
            Dim arrvolume()
            ReDim arrvolume(-1)
            ' Drives come from the COM FileSystemObject through late binding. Vol is therefore an
            ' untyped Drive object, passed to EstClefUsb and read through its path property,
            ' giving for example "E:/" followed by CONST_NOMREPSAUVE and "/".
            fs = vb.CreateObject("Scripting.FileSystemObject")

            For Each Vol In fs.Drives
                If EstClefUsb(Vol) And TesteClef Then
                    ReDim Preserve arrvolume(arrvolume.Count)
                    rep = Vol.path & "/" & CONST_NOMREPSAUVE & "/" 'sauvegarde des bases 
                    If Directory.Exists(rep) Then
                        arrvolume(arrvolume.Count - 1) = Vol
                        For Each fil As String In Directory.GetFiles(rep)
                            ' Only names containing _datimp.mdb are taken. Nomfich is the text
                            ' before the first underscore, so club12_datimp.mdb gives club12.
                            If vb.InStr(fil.ToLower(), "_datimp.mdb") <> 0 AndAlso Path.GetExtension(fil).ToLower() = ".mdb" Then
                                ReDim Preserve ListeBases(ListeBases.Count)
                                ListeBases(ListeBases.Count - 1) = New selrivan.DetFich(Nothing)
                                ListeBases(ListeBases.Count - 1).UrlFtp = fil
                                elements = Path.GetFileNameWithoutExtension(fil).Split("_"c)
                                ListeBases(ListeBases.Count - 1).Nomfich = elements(0)
                                lit_Util_Base(ListeBases(ListeBases.Count - 1).UrlFtp, ListeBases(ListeBases.Count - 1).Util, ListeBases(ListeBases.Count - 1).DateFich, ListeBases(ListeBases.Count - 1).Version)
                                If ListeBases(ListeBases.Count - 1).DateFich = #12:00:00 AM# Or ListeBases(ListeBases.Count - 1).Version = New Version("1.0.0.0") Then
                                    ' MenageActif is set False above and not changed in this
                                    ' method. On the USB side these archive-and-delete branches
                                    ' therefore do not run, and each backup found stays listed.
                                    If MenageActif Then 'détruire si date exportUpdate manquante (ancienne base)
                                        ArchiveBase(ListeBases(ListeBases.Count - 1).UrlFtp) 'on archive avant pour être sur
                                        File.Delete(ListeBases(ListeBases.Count - 1).UrlFtp)
                                        ' ReDim Preserve to Count - 2 drops the entry just added.
                                        ' With 3 entries the upper bound becomes 1, leaving 2
                                        ' entries; with 1 entry it becomes -1, an empty array.
                                        ReDim Preserve ListeBases(ListeBases.Count - 2)
                                    End If
                                Else 'supprimer si date d'update inf à la clef utilisée 

                                    If VersionBaseOk(ListeBases(ListeBases.Count - 1).UrlFtp) <> 1 Then
                                        If MenageActif Then
                                            ArchiveBase(ListeBases(ListeBases.Count - 1).UrlFtp) 'on archive avant pour être sur
                                            File.Delete(ListeBases(ListeBases.Count - 1).UrlFtp)
                                            ReDim Preserve ListeBases(ListeBases.Count - 2)
                                        End If
                                    End If
                                End If
                            End If

                        Next fil
                    End If
                End If
            Next
            If Not OnlyUsb Then

                rep = CONST_REPDATA
                For Each fil As String In Directory.GetFiles(rep)
                    ' Local working bases are recognised by _dat.mdb; _datimp.mdb names do not
                    ' contain that text, so backups copied here are not picked up.
                    If vb.InStr(fil.ToLower(), "_dat.mdb") <> 0 AndAlso Path.GetExtension(fil).ToLower() = ".mdb" Then
                        ReDim Preserve ListeBases(ListeBases.Count)
                        ListeBases(ListeBases.Count - 1) = New selrivan.DetFich(Nothing)
                        ListeBases(ListeBases.Count - 1).UrlFtp = fil
                        elements = Path.GetFileNameWithoutExtension(fil).Split("_"c)
                        ListeBases(ListeBases.Count - 1).Nomfich = elements(0)
                        lit_Util_Base(ListeBases(ListeBases.Count - 1).UrlFtp, ListeBases(ListeBases.Count - 1).Util, ListeBases(ListeBases.Count - 1).DateFich, ListeBases(ListeBases.Count - 1).Version)
                        If ListeBases(ListeBases.Count - 1).DateFich = #12:00:00 AM# Or ListeBases(ListeBases.Count - 1).Version <= New Version("1.0.10.5") Then
                            '1.0.10.5 car ajout des données nulls type nat
                            ArchiveBase(ListeBases(ListeBases.Count - 1).UrlFtp) 'on archive avant pour être sur
                            File.Delete(ListeBases(ListeBases.Count - 1).UrlFtp)
                            ReDim Preserve ListeBases(ListeBases.Count - 2)
                        Else 'supprimer si date d'update inf à la clef utilisée 

                            ' A newer base is dropped only when VersionBaseOk returns something
                            ' other than 1 and MenageActif is on.
                            If VersionBaseOk(ListeBases(ListeBases.Count - 1).UrlFtp) <> 1 Then
                                If MenageActif Then
                                    ArchiveBase(ListeBases(ListeBases.Count - 1).UrlFtp) 'on archive avant pour être sur
                                    File.Delete(ListeBases(ListeBases.Count - 1).UrlFtp)
                                    ReDim Preserve ListeBases(ListeBases.Count - 2)
                                End If
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur DirBase  " & ex.Message & vb.Chr(13) & vb.Chr(10) & ex.StackTrace, True)
        End Try
    End Sub

    ''' <summary>
    ''' Exit Function leaves the default False, so the caller gets False when no backup is chosen
    ''' and True after a copy attempt. The NomBase argument is replaced by CONST_NOMFICHDATA before
    ''' use, so the restore always targets that file.
    ''' </summary>
    Public Function RestaureBase(Optional ByVal TesteClef As Boolean = True, Optional ByVal NomBase As String = "") As Boolean

        Dim ReponseMsgBox As MsgBoxResult
        Dim listeBase() As selrivan.DetFich
        Dim Recommencer As Boolean = True
        Dim FichSvg As String = ""
        Dim DetCle As New Cryptage.Clef
        Dim sourceCursor As Cursor = Cursor.Current
        Dim idDep As String = ""
        ReDim listeBase(-1)
        While Recommencer
            ' Only USB backups are listed. With none, TesteClef False returns at once; otherwise
            ' Retry rescans, and Abort or Ignore return False.
            DirBase(listeBase, True, True)
            If listeBase.Count < 1 Then
                If TesteClef = False Then Exit Function 'cas ou on teste seulement la clef

                ReponseMsgBox = MsgBox("Pas de Clef ou abscence de sauvegarde , introduire clef ou abandonner", MsgBoxStyle.AbortRetryIgnore, "Absence Clef")
                Recommencer = (ReponseMsgBox = MsgBoxResult.Retry)
                If ReponseMsgBox = MsgBoxResult.Abort Or ReponseMsgBox = MsgBoxResult.Ignore Then
                    Exit Function
                End If
            Else
                Recommencer = False
            End If
            ' With several backups the user picks one in Form_SelectBase. A Nothing selection, or
            ' an index that throws, ends without restoring. With exactly one backup, that backup
            ' is used directly.
            If listeBase.Count > 1 Then
                Form_SelectBase.ListeBaseSelect = listeBase
                Form_SelectBase.ShowDialog()
                Recommencer = False
                Try
                    If IsNothing(Form_SelectBase.ListeBaseSelect(Form_SelectBase.SelectedBase)) Then
                        MsgBox("Pas de Restauration de données")
                        Exit Function
                    End If
                Catch ex As Exception
                    MsgBox("Pas de Restauration de données")
                    Exit Function
                End Try
                listeBase(0) = Form_SelectBase.ListeBaseSelect(Form_SelectBase.SelectedBase)
            End If
        End While

        Try
            ' SetNomBase receives the backup's name prefix, and FichSvg keeps its full path for
            ' the copy.
            SetNomBase(listeBase(0).Nomfich)
            NomBase = CONST_NOMFICHDATA
            FichSvg = listeBase(0).UrlFtp
            Cursor.Current = Cursors.WaitCursor

        Catch ex As Exception
            Cursor.Current = sourceCursor
            traiterreur(False, "Erreur RestaureBase  " & ex.Message, True)
            Return False

        End Try
        Try
            ' The save file is removed beforehand, and any failure is ignored, such as when it
            ' does not exist.
            System.IO.File.Delete(CONST_REPDATA & CONST_NOMFICHSVE)


        Catch ex As Exception

        End Try
        Try


            ' An existing data file is archived and then overwritten, after which its user, date
            ' and version are re-read into idDep, DATE_MYSQL and VersionBase and initUtil runs.
            ' When there is no data file yet, the backup is copied without overwrite and those
            ' re-reads are skipped.
            If File.Exists(CONST_REPDATA & NomBase) Then
                CONST_DATATELECHARGEE = False
                ArchiveBase(CONST_REPDATA & NomBase)

                File.Copy(FichSvg, CONST_REPDATA & NomBase, True)
                lit_Util_Base(NomBase, idDep, DATE_MYSQL, VersionBase)
                initUtil()

                SaisieFeuilles.affmenu()
                MsgBox("les données ont été importées depuis la clef USB")
            Else
                If File.Exists(FichSvg) Then
                    CONST_DATATELECHARGEE = False
                    File.Copy(FichSvg, CONST_REPDATA & NomBase)
                    SaisieFeuilles.affmenu()
                    MsgBox("les données ont été importées depuis la clef USB")

                End If


            End If
            Cursor.Current = sourceCursor
            ' Rescanning with TesteClef False lists only the data folder into ListeBases, which
            ' also applies the local pruning of outdated bases.
            DirBase(ListeBases, False, False)

            Dim Resultat As New OleDbCommand
            ' The count serves only as a probe: if querying PhotoLic throws, lieBasePhoto is
            ' called with an empty argument.
            Try
                Resultat.Connection = connex
                Resultat.CommandText = "SELECT count(LIC_ID) from PhotoLic"
                Dim nbelement As Integer = CInt(Resultat.ExecuteScalar())
            Catch ex As Exception
                lieBasePhoto("")
            End Try

            Return True

        Catch ex As Exception
            Cursor.Current = sourceCursor
            traiterreur(False, "Erreur RestaureBase  " & ex.Message, True)
            Return False
        End Try

    End Function

End Module
