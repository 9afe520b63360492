' Picks which local Access database the application works on, checks its version and last update
' date, copies it with the photo folder onto a single USB key, and merges staging tables named
' "cpy_" plus a table name into live tables through DAO. SelectionneBaseTravail settles the
' current base name, renaming a legacy DataFeuille.mdb if needed, and hands it to SetNomBase,
' which derives the data and backup file names. SauveBase closes the shared connex before copying,
' then calls ArchiveBasePhoto and SauveUsb in that order. CopieTableMaj and UpdateTableMaj both do
' nothing once ForceFinTelech is True. All routines share module-level CONST_ values, the connex
' connection and the Form_VisuTelech progress window.
Imports System.IO
Imports OleDb
Imports SaisieFeuilleHand.selrivan

Partial Module FonctionsFeuille


    Sub SelectionneBaseTravail()
        Try

            ' Receives the STR_NUM read by lit_Util_Base; a non-empty value becomes the new base
            ' name.
            Dim passage As String = ""
            DirBase(ListeBases, False, False)

            LitBaseCourante()
            ' An empty CONST_BASECOURANTE after LitBaseCourante means no base was recorded, so
            ' default file names are set before any selection.
            If CONST_BASECOURANTE = "" Then

                CONST_NOMFICHDATA = "DataFeuille.mdb"
                CONST_NOMFICHSVE = "DataFeuilleImp.mdb"
                CONST_MODEESSAI = False
                ' The legacy file is renamed only when no other base is listed. For example,
                ' STR_NUM "1234" renames DataFeuille.mdb to "1234_dat.mdb", and "1234" becomes the
                ' current base.
                If IO.File.Exists(CONST_REPDATA & CONST_NOMFICHDATA) = True And ListeBases.Count = 0 Then

                    lit_Util_Base(CONST_NOMFICHDATA, passage, DATE_MYSQL, VersionBase)
                    If passage <> "" Then

                        ' RenameFile takes only the new file name, so the file stays in
                        ' CONST_REPDATA.
                        My.Computer.FileSystem.RenameFile(CONST_REPDATA & CONST_NOMFICHDATA, passage & "_dat.mdb")
                        CONST_BASECOURANTE = passage
                        SetNomBase(CONST_BASECOURANTE)

                    End If

                End If
                ' With several bases, the dialog reopens until SelectedBase indexes an existing
                ' entry; an out-of-range index throws and is handled as "no selection".
                If ListeBases.Count > 1 Then

                    Dim testselect As Boolean = True
                    While testselect
                        testselect = False
                        Form_SelectBase.ListeBaseSelect = ListeBases
                        Form_SelectBase.ShowDialog()
                        Try
                            If IsNothing((Form_SelectBase.ListeBaseSelect(Form_SelectBase.SelectedBase))) = True Then
                                MsgBox("Pas de Bases sélectionnée")
                                testselect = True
                            End If
                        Catch ex As Exception
                            MsgBox("Pas de Bases sélectionnée")
                            testselect = True
                        End Try
                    End While
                End If
                If ListeBases.Count > 0 Then

                    ' A failure here is reported through traiterreur and does not abort the outer
                    ' routine.
                    Try
                        SetNomBase(ListeBases(0).Nomfich)
                    Catch ex As Exception
                        traiterreur(False, "Erreur RestaureBase  " & ex.Message, True)
                    End Try

                End If
            Else
                ' A recorded base name is reused as is, and still goes through SetNomBase so the
                ' file names and saved state are rebuilt.
                SetNomBase(CONST_BASECOURANTE)
            End If

        Catch ex As Exception
            traiterreur(False, "Erreur selectionne Base Travail" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
    ''' <summary>
    ''' Derives both file names from one base name, e.g. "1234" gives "1234_dat.mdb" and
    ''' "1234_datImp.mdb". DeconnecteBase runs first so the next ConnecteBase opens the new file,
    ''' then SauveBaseCourante stores the name.
    ''' </summary>
    Sub SetNomBase(NomBaseCourante As String)

        CONST_BASECOURANTE = NomBaseCourante
        CONST_NOMFICHDATA = NomBaseCourante & "_dat.mdb"
        CONST_NOMFICHSVE = NomBaseCourante & "_datImp.mdb"
        DeconnecteBase()
        SauveBaseCourante()

    End Sub
    Function VersionBaseOk(NomBase As String) As Byte

        Dim sql As String
        Dim dtc As OleDbCommand
        ' si pas ok retourne 2
        ' si date superieur a 7 jours retourne 3
        ' si ok retourne 1
        Dim dtp As Date


        Try
            sql = "select VALEUR from parametres where PARAM='VERSION'"
            ConnecteBase(NomBase)

            dtc = New OleDbCommand(sql, connex)
            ' A null or badly formed VERSION value throws here and ends in the Catch, which
            ' returns 2.
            VersionBase = New Version(dtc.ExecuteScalar)
            If Not IsNothing(VersionBase) Then

                If VersionBase > New Version("1.0.10.7") Then

                    ' determine la date du derner fichier telecharge
                    sql = "select Max(DATE_MAJ) from miseajour "
                    dtc = New OleDbCommand(sql, connex)
                    dtp = dtc.ExecuteScalar

                    DeconnecteBase()
                    ' DateDiff with DateInterval.Day counts day boundaries crossed between the two
                    ' values, not whole 24-hour periods.
                    If DateDiff(DateInterval.Day, dtp, Now()) > 7 Then
                        Return 3
                    Else
                        Return 1
                    End If

                Else
                    DeconnecteBase()
                    Return 2
                End If

            End If

        Catch ex As Exception
            DeconnecteBase()
            Return 2
        End Try
    End Function
    ''' <summary>
    ''' Returns its results through the ByRef parameters. On any exception they fall back to "", the
    ''' Date default and 1.0.0.0.
    ''' </summary>
    Sub lit_Util_Base(NomBase As String, ByRef STR_NUM As String, ByRef DateTelech As Date, ByRef VersionBase As Version)

        Dim sql As String
        Dim dta As New OleDbDataAdapter
        Dim dts As New DataSet
        Dim dtc As OleDbCommand
        Dim rw As DataRow

        Try

            sql = "select mi.DATE_MAJ,str.STR_NUM from miseajour as mi left join structures as str on mi.STR_ID=str.STR_ID"

            ConnecteBase(NomBase)
            dta.SelectCommand = New OleDbCommand(sql, connex)
            dta.Fill(dts)
            If dts.Tables(0).Rows.Count > 0 Then

                ' Each row overwrites the outputs, so with several miseajour rows the last row
                ' returned wins; the query sets no order.
                For Each rw In dts.Tables(0).Rows

                    ' The left join can yield a null STR_NUM, which fails to convert to String and
                    ' sends control to the Catch.
                    STR_NUM = rw.Item("STR_NUM")
                    DateTelech = CDate(rw.Item("DATE_MAJ"))
                Next
            Else
                ' With no miseajour rows, the Date default stands for "never downloaded".
                DateTelech = Nothing
                STR_NUM = ""

            End If
            sql = "select VALEUR from parametres where PARAM='VERSION'"

            dtc = New OleDbCommand(sql, connex)
            VersionBase = New Version(dtc.ExecuteScalar)
            If IsNothing(VersionBase) Then
                VersionBase = New Version("1.0.0.0")
            End If
        Catch ex As Exception
            DateTelech = Nothing
            STR_NUM = ""
            VersionBase = New Version("1.0.0.0")
        End Try

        ' Placed after the Try so the connection is closed on both the success and the error path.
        DeconnecteBase()

    End Sub
    ''' <summary>
    ''' Opens its own Jet connection, separate from connex, and recreates the table from raw column
    ''' text. Example: NomTable "T" and Champ "ID INTEGER" run "DROP TABLE T", then "CREATE TABLE
    ''' T(ID INTEGER);".
    ''' </summary>
    Sub CreateTable(NomTable As String, Champ As String, Optional NomBase As String = "")

        Dim OleConnex As New OleDbConnection
        Dim oledtc As OleDbCommand
        Try

            If NomBase = "" Then
                NomBase = CONST_NOMFICHDATA
            End If

            OleConnex.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & CONST_REPDATA & NomBase & ";Persist Security Info=True;Jet OLEDB:Database Password=" & PassUserDb

            OleConnex.Open()

            oledtc = New OleDbCommand
            oledtc.Connection = OleConnex
            oledtc.CommandType = CommandType.Text
            oledtc.CommandText = "DROP TABLE " & NomTable
            ' A failed DROP, for instance when the table does not exist yet, is ignored so the
            ' CREATE still runs.
            Try
                oledtc.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            oledtc.CommandText = "CREATE TABLE " & NomTable & "(" & Champ & ");"
            oledtc.ExecuteNonQuery()

            OleConnex.Dispose()
        Catch ex As Exception
            traiterreur(False, "Erreur de création de la table" & vbCrLf & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after the copy completes; Abort or an error leaves the Boolean default
    ''' False.
    ''' </summary>
    Function SauveBase(Optional NomBase As String = "") As Boolean
        Dim tstok As Boolean = True
        Dim NomRepUsb As String = ""
        Dim Test As MsgBoxResult

        Dim CurrentCursor As Cursor = Cursor.Current

        Try


            If NomBase = "" Then
                NomBase = CONST_NOMFICHDATA

            End If

            Dim fs, d
            Dim dr(-1)

            ' The late-bound Scripting.FileSystemObject supplies the drive list that EstClefUsb
            ' filters.
            fs = CreateObject("Scripting.FileSystemObject")

            ' Scans the drives again on every pass; the loop ends only when exactly one key is
            ' found or the user chooses Abort. Ignore behaves the same as Retry.
            While tstok

                dr = {}
                For Each d In fs.Drives

                    If EstClefUsb(d) = True Then

                        ' Grows the array by one slot for each matching drive.
                        ReDim Preserve dr(dr.Count)
                        dr(dr.Count - 1) = d

                    End If
                Next

                If dr.Count < 1 Then
                    Test = MsgBox("Pas de Clef Usb Introduite , introduire clef ou abandonner", MsgBoxStyle.AbortRetryIgnore, "Absence Clef")
                    tstok = Test = MsgBoxResult.Retry Or Test = MsgBoxResult.Ignore
                    If Test = MsgBoxResult.Abort Then Exit Function
                Else
                    tstok = False
                End If
                If dr.Count > 1 Then

                    Test = MsgBox("Plus d'une clef USB Présente , ne conserver qu'une seule clef", MsgBoxStyle.AbortRetryIgnore, "Absence Clef")
                    tstok = Test = MsgBoxResult.Retry Or Test = MsgBoxResult.Ignore
                    If Test = MsgBoxResult.Abort Then Exit Function
                End If


            End While


            ' Builds the target folder on the single key, e.g. a drive Path of "E:" gives "E:/" &
            ' CONST_NOMREPSAUVE & "/".
            NomRepUsb = dr(0).path & "/" & CONST_NOMREPSAUVE & "/"

            Form_VisuTelech.ControlBox = False
            Form_VisuTelech.Show()
            Form_VisuTelech.AddAction("Sauvegarde données feuille vers  " & NomRepUsb)

            If Not Directory.Exists(NomRepUsb) Then
                Directory.CreateDirectory(NomRepUsb)
            End If
            Cursor.Current = Cursors.WaitCursor


            ' Closes the shared connection so the database file is not held open while it is
            ' copied.
            If connex.State = ConnectionState.Open Then
                connex.Close()
            End If

            ' Removes the previous backup first, because File.Copy without overwrite throws if the
            ' target already exists; a failed delete is ignored here.
            Try
                IO.File.Delete(NomRepUsb & CONST_NOMFICHSVE)
            Catch ex As Exception

            End Try

            IO.File.Copy(CONST_REPDATA & NomBase, NomRepUsb & CONST_NOMFICHSVE)
            ' The database copy comes before the photos and SauveUsb, so a failure in the database
            ' copy stops the later steps.
            ArchiveBasePhoto(NomRepUsb)
            Form_VisuTelech.AddAction("Sauvegarde " & CONST_NOMFICHSVE)
            SauveUsb(NomRepUsb)
            Cursor.Current = CurrentCursor
            MsgBox("Les données ont été sauvegardée dans le répertoire " & NomRepUsb)
            Form_VisuTelech.Close()
            Return True

        Catch ex As Exception
            Cursor.Current = CurrentCursor
            traiterreur(False, "Erreur SauveBase  " & ex.Message, True)
            Form_VisuTelech.Close()
        End Try

    End Function
    ''' <summary>
    ''' Exports PhotoLic to a CSV inside CONST_REPDATA Photos, then copies the whole Photos tree
    ''' into NomRep, so the CSV travels with the photos.
    ''' </summary>
    Sub ArchiveBasePhoto(NomRep As String)

        Dim NomBasePhoto As String = CONST_REPDATA & "Photos/PhotoLic.mdb"


        Dim NomCsvPhoto As String = NomRep & "PhotoLic.csv"
        Dim NomCsvPhotRac As String = CONST_REPDATA & "Photos/PhotoLic.csv"
        Dim sqle As String

        Dim dtac As New OleDbDataAdapter
        Dim dtst As New DataSet
        Dim ecrit As StreamWriter
        Dim rw As DataRow

        Try

            ConnecteBasePhoto("")

            sqle = "SELECT  LIC_ID,PHOTOCODE,DATE_MAJ from PhotoLic"

            dtac.SelectCommand = New OleDbCommand(sqle, connexPhoto)
            dtac.Fill(dtst)
            ecrit = File.CreateText(NomCsvPhotRac)
            For Each rw In dtst.Tables(0).Rows

                ' Each field is wrapped in double quotes and separated by ";", e.g. LIC_ID 12 and
                ' PHOTOCODE X7 give "12";"X7";"…".
                ecrit.WriteLine("""" & rw.Item("LIC_ID") & """;""" & rw.Item("PHOTOCODE") & """;""" & rw.Item("DATE_MAJ") & """")

            Next
            ecrit.Close()
            dtst.Dispose()
            DeconnecteBasePhoto()


            Dim di As New IO.DirectoryInfo(CONST_REPDATA & "Photos/Temp")
            ' Photos/Temp is deleted before the copy loops, so it is never copied to the key.
            If Directory.Exists(CONST_REPDATA & "Photos/Temp") Then
                Directory.Delete(CONST_REPDATA & "Photos/Temp", True)
            End If

            Form_VisuTelech.AddAction("Copie Répertoire Photos ")
            For Each Foldertocopy In Directory.EnumerateDirectories(CONST_REPDATA & "Photos/")

                Form_VisuTelech.AddAction("Copie Répertoire Photos/" & Path.GetFileName(Foldertocopy))
                ' The third argument set to True overwrites existing files from an earlier backup.
                My.Computer.FileSystem.CopyDirectory(Foldertocopy, NomRep & "Photos/" & Path.GetFileName(Foldertocopy), True)
            Next

            For Each Filetocopy In Directory.EnumerateFiles(CONST_REPDATA & "Photos")

                Form_VisuTelech.AddAction("Copie Fichier Photos/" & Path.GetFileName(Filetocopy))
                My.Computer.FileSystem.CopyFile(Filetocopy, NomRep & "Photos/" & Path.GetFileName(Filetocopy), True)

            Next
        Catch ex As Exception
            traiterreur(False, "Erreur ArchiveBasePhoto " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds NomTable from the structure of cpy_NomTable (fields, attributes, defaults,
    ''' indexes), then copies every row into it. Without a staging table it does nothing.
    ''' </summary>
    Sub CopieTableMaj(ByRef Mabase As DAO.Database, NomTable As String)

        Dim f, fnew As DAO.Field
        Dim i As DAO.Index
        Dim TableTemp As DAO.TableDef
        Dim FeuilleTemp As DAO.TableDef = Nothing
        Dim requet As String
        Dim Compt As Integer
        Dim newtablestruct As DAO.TableDef
        If ForceFinTelech = True Then
            Exit Sub
        End If


        ' recherche si table temp presente
        For Compt = 0 To Mabase.TableDefs.Count - 1
            ' The scan keeps the last matching name; DAO table names are unique, so there is at
            ' most one match.
            If Mabase.TableDefs.Item(Compt).Name = "cpy_" & NomTable Then
                FeuilleTemp = Mabase.TableDefs.Item(Compt)
            End If
        Next

        If Not IsNothing(FeuilleTemp) Then


            ' creation de la table
            Try

                TableTemp = Mabase.CreateTableDef(NomTable)
                newtablestruct = TableTemp

                For Each f In FeuilleTemp.Fields
                    fnew = newtablestruct.CreateField(f.Name, f.Type, f.Size)
                    fnew.Attributes = f.Attributes
                    fnew.DefaultValue = f.DefaultValue
                    fnew.OrdinalPosition = f.OrdinalPosition
                    fnew.Required = f.Required
                    newtablestruct.Fields.Append(fnew)
                Next


                For Each i In FeuilleTemp.Indexes

                    Dim indexnew As DAO.Index = newtablestruct.CreateIndex(i.Name)
                    indexnew.Primary = i.Primary
                    indexnew.Unique = i.Unique
                    indexnew.Required = i.Required
                    indexnew.IgnoreNulls = i.IgnoreNulls
                    indexnew.Fields = i.Fields
                    newtablestruct.Indexes.Append(indexnew)
                Next

                newtablestruct = Nothing


                ' The TableDef is appended only after all its fields and indexes are added. If
                ' creation fails, the error is reported and the INSERT below still runs.
                Mabase.TableDefs.Append(TableTemp)

            Catch ex As Exception
                traiterreur(False, "Erreur CopieTableMaj  " & NomTable & " -> " & ex.Message, True)
            End Try

            'insertion des enregistrements
            requet = "INSERT INTO " & NomTable & " SELECT cpy.* FROM cpy_" & NomTable & " as cpy "
            Try
                Mabase.Execute(requet)
            Catch ex As Exception
                traiterreur(False, "Erreur CopieTableMaj  " & ex.Message, True)
            End Try

        End If


    End Sub
    ''' <summary>
    ''' Inserts staging rows whose primary key is absent from NomTable, then overwrites matched rows
    ''' when the staging DATE_MAJ is newer. Both tables need a DATE_MAJ column, and a table without
    ''' a primary key is skipped.
    ''' </summary>
    Sub UpdateTableMaj(ByRef Mabase As DAO.Database, NomTable As String)

        Dim CleTable As String = ""
        Dim fp As DAO.Field
        Dim i As DAO.Index
        Dim FeuilleTemp As DAO.TableDef = Nothing
        Dim Champs() As String = {}
        Dim requet As String
        Dim critere As String = ""
        Dim updatecrit As String = ""
        Dim Compt As Integer

        If ForceFinTelech = True Then
            Exit Sub
        End If
        Try

            Form_VisuTelech.AddAction("----Maj Table " & NomTable)

            ' recherche si table temp presente

            For Compt = 0 To Mabase.TableDefs.Count - 1
                If Mabase.TableDefs.Item(Compt).Name = "cpy_" & NomTable Then
                    FeuilleTemp = Mabase.TableDefs.Item(Compt)
                End If
            Next

            If Not IsNothing(FeuilleTemp) Then

                ' lecture cle 
                CleTable = ""
                For Each i In FeuilleTemp.Indexes
                    If i.Primary = True Then
                        For Each fp In i.Fields
                            CleTable = CleTable & fp.Name & "|"
                        Next
                    End If
                Next
                ' Drops the trailing "|" before splitting, e.g. "ID|NUM|" gives {"ID","NUM"}.
                If CleTable <> "" Then Champs = Split(Left(CleTable, Len(CleTable) - 1), "|")
                If Champs.Count > 0 Then

                    updatecrit = updatecrit & ""
                    For Each fp In FeuilleTemp.Fields

                        ' Every staging field is assigned, key fields included, so matched rows
                        ' become full copies of the staging row.
                        updatecrit = updatecrit & "ori." & fp.Name & "=cpy." & fp.Name & ","
                    Next
                    If updatecrit <> "" Then updatecrit = updatecrit.Substring(0, updatecrit.Length - 1)

                    For Compt = 0 To Champs.Count - 1
                        critere = critere & "(cpy." & Champs(Compt) & " = ori." & Champs(Compt) & ") and "
                    Next
                    ' Removes the trailing " and " (5 characters), e.g. keys ID and NUM give
                    ' "(cpy.ID = ori.ID) and (cpy.NUM = ori.NUM)".
                    critere = critere.Substring(0, critere.Length - 5)

                    ' insertion des nouveaux enregistrements
                    requet = "INSERT INTO " & NomTable & " SELECT cpy.* FROM cpy_" & NomTable & " as cpy left join " & NomTable & " as ori on  " & critere & "  where isnull(ori." & Champs(0) & ")"
                    ' A null first key field in ori marks a staging row with no match. The insert
                    ' runs before the update, and freshly inserted rows have equal DATE_MAJ, so
                    ' the update leaves them alone.
                    Try
                        Mabase.Execute(requet)
                    Catch ex As Exception
                        traiterreur(False, "Erreur UpdateTableMaj  " & NomTable & " " & requet & vbCrLf & ex.Message, True)
                    End Try
                    ' update des enregistrements

                    requet = "UPDATE " & NomTable & " as ori INNER JOIN   cpy_" & NomTable & " as cpy on  " & critere & " set " & updatecrit & " where (cpy.DATE_MAJ>ori.DATE_MAJ) "
                    ' Rows where either DATE_MAJ is null fail the comparison and are left
                    ' unchanged.
                    Try
                        Mabase.Execute(requet)
                    Catch ex As Exception
                        traiterreur(False, "Erreur UpdateTableMaj  " & NomTable & " " & requet & vbCrLf & ex.Message, True)
                    End Try

                End If

            End If

        Catch ex As Exception
            traiterreur(False, "Erreur UpdateTableMaj  " & NomTable & " " & ex.Source & vbCrLf & ex.Message, True)
        End Try


    End Sub

End Module
