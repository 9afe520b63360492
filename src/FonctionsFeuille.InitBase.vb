' Brings the local Jet database into a usable state at startup. It opens the data file, and if the
' OLE DB open fails it deletes the file and recreates it empty through DAO. A base whose
' structures table is missing or has fewer than 100 rows is treated as new: the user goes through
' the login dialog, then the data is downloaded, or the .bak01 archive is restored when the
' download fails. After that, a series of probes each runs a COUNT on one table or column; a probe
' that throws is read as "missing", and the table is then created with its indexes or the columns
' are added with ALTER TABLE. Each probe sits between ConnecteBase and DeconnecteBase on the
' connection connex, which is closed before the final True.
Option Explicit On

Imports DAO
Imports System.IO
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports OleDb
Imports System.IO.Packaging
Imports System.Runtime.Serialization.Formatters
Imports MigraDoc.RtfRendering
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop

Partial Module FonctionsFeuille

    ''' <summary>
    ''' Opens the local Jet database and, if needed, rebuilds it, fills it from the federation
    ''' service or the archive, then adds missing tables, columns and indexes. Returns False when
    ''' the file cannot be recreated or initialisation cannot go on, otherwise True.
    ''' </summary>
    Public Function InitBase(Optional ByVal NomBase As String = "") As Object
        ' newbase is reused as a flag. First it means "structures has too few rows". After that,
        ' in each probe, it means "this table or column is missing". Each value only drives the If
        ' right after it, except the copy kept in newbaseEmf.
        Dim newbase As Boolean = False
        ' A single command object serves every query. Its Connection is set again to connex before
        ' each use because connex is closed and reopened between steps.
        Dim Cmden As OleDb.OleDbCommand = New OleDb.OleDbCommand
        Dim Base_Locale As String
        Dim nbLignes As Integer

        ' NomBase is joined directly to CONST_REPDATA to build the full path in every step below.
        ' An empty name selects the standard data file.
        If NomBase = "" Then NomBase = CONST_NOMFICHDATA
        ' A missing file is restored before the connection string is built, when no club's base is
        ' asked by name (CONST_BASECOURANTE empty): the restored base is then the one opened.
        If Not File.Exists(CONST_REPDATA & NomBase) AndAlso CONST_BASECOURANTE = "" AndAlso RestaureBase(False, "") Then NomBase = CONST_NOMFICHDATA

        ' Keeps the path of the file actually opened, so the new-base branch can tell whether it
        ' must move that file to the standard name.
        Base_Locale = CONST_REPDATA & NomBase

        ' The connection is dropped first because an OleDbConnection does not accept a new
        ' ConnectionString while it is open.
        DeconnecteBase()

        ' Uses the Jet 4.0 provider with the database password PassUserDb. DAO CreateDatabase
        ' below receives the same password, so a recreated file opens with this same string.
        connex.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & CONST_REPDATA & NomBase _
        & ";Persist Security Info=True;Jet OLEDB:Database Password=" & PassUserDb

        Try
            ' Any open failure, whether from a missing file, a damaged file or a wrong password,
            ' leads to rebuilding the file rather than stopping.
            connex.Open()
        Catch ex As Exception
            Dim MaBase As DAO.Database
            If My.Computer.FileSystem.FileExists(CONST_REPDATA & NomBase) Then

                Try
                    ' The file attributes are reset to Normal before deleting, so a read-only flag
                    ' does not block DeleteFile. If the delete still fails, the function returns
                    ' False before creating anything.
                    File.SetAttributes(CONST_REPDATA & NomBase, FileAttributes.Normal)
                    My.Computer.FileSystem.DeleteFile(CONST_REPDATA & NomBase)
                Catch ex1 As Exception
                    traiterreur(False, "Supression du fichier " & NomBase & " échouée: " & vbCr & ex1.ToString, True)
                    Return False
                End Try
            End If
            Dim dbe As New DAO.DBEngineClass
            ' DAO creates an empty Jet file at the same path, with the same password and with the
            ' sort language and code page set in the connect string. The new file has no
            ' structures table, so the count below throws and the new-base branch runs.
            MaBase = dbe.CreateDatabase(CONST_REPDATA & NomBase, ";LANGID=0x0409;CP=1252;COUNTRY=0;pwd=" & PassUserDb)
            If MaBase IsNot Nothing Then
                ' Only the file on disk is needed, so the DAO handle is closed before OLE DB opens
                ' the file again.
                MaBase.Close()
            End If
            Try
                connex.Open()
            Catch exopn As Exception
                traiterreur(False, "Erreur : " & exopn.ToString, True)
                traiterreur(True, "Impossible de recréer la base de donnée." & vbCr & "L'application va se terminer !", True)
                ' Returns False: the file could not be opened even after being
                ' recreated.
                Return False
            End Try
        End Try

        Try
            ' schema.ini is rewritten from an embedded resource into the data folder on every
            ' start. The Jet text driver reads this file for the layout of text files in that
            ' folder. A write failure is only reported, and startup continues.
            Dim sw As StreamWriter = File.CreateText(CONST_REPDATA + "/schema.ini")
            sw.Write(My.Resources.schema)
            sw.Close()
        Catch exfc As Exception
            traiterreur(False, "Erreur copie schéma table : " & exfc.ToString, True)
        End Try

        Try
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(STR_ID) from structures"
            ' Example: a freshly created file has no structures table, so ExecuteScalar throws and
            ' newbase becomes True. A table holding 42 rows gives 42 < 100, which is also True. A
            ' table with 250 rows skips the branch.
            newbase = (CInt(Cmden.ExecuteScalar) < 100)
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            ' Closed so the file is not held open while the dialog runs and while it may be moved
            ' below.
            If connex.State = ConnectionState.Open Then connex.Close()

            If Not Form_Connexion.Visible Then

                ' BaseInit is True only while the modal dialog is shown from here, and it is reset
                ' once ShowDialog returns. If the form is already visible, it is not shown again.
                Form_Connexion.BaseInit = True
                Form_Connexion.ShowDialog()
                Form_Connexion.BaseInit = False
            End If
            ' A base opened under a different file name is moved to the standard name, replacing a
            ' file already there, and the connection string follows it, so the download fills the
            ' standard file.
            If Base_Locale <> CONST_REPDATA & CONST_NOMFICHDATA Then
                My.Computer.FileSystem.MoveFile(Base_Locale, CONST_REPDATA & CONST_NOMFICHDATA, True)
                NomBase = CONST_NOMFICHDATA
                connex.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & CONST_REPDATA & CONST_NOMFICHDATA _
                & ";Persist Security Info=True;Jet OLEDB:Database Password=" & PassUserDb
            End If

            SaisieFeuilles.affmenu()
            ' When Ok_Telech returns False, the .bak01 archive overwrites the data file and
            ' VersionBaseOk on the result decides the outcome. Case 2 quits the application. Case
            ' 3 continues with a warning that the data is more than 7 days old. Any other value
            ' continues with the archived base. All of these paths return at once, skipping every
            ' schema probe below. If there is no archive, the application exits.
            If Not Ok_Telech(SaisieFeuilles.util_en_cours, True) Then
                If File.Exists(CONST_REPDATA & CONST_NOMFICHDATA & ".bak01") Then
                    File.Copy(CONST_REPDATA & CONST_NOMFICHDATA & ".bak01", CONST_REPDATA & CONST_NOMFICHDATA, True)

                    Select Case VersionBaseOk(CONST_REPDATA & CONST_NOMFICHDATA)
                        Case 2
                            MsgBox("Version de la base de donnée incorrecte , téléchargement requis")
                            Application.Exit()
                            Return False
                        Case 3
                            MsgBox("Attention les données ont été téléchargées  depuis plus de 7 jours , téléchargement requis")
                            Return True
                    End Select
                    MsgBox("Pas de téléchargement base, la base archivée a été récupérée")
                    Return True
                Else
                    MsgBox("Pas de base enregistrée, une connexion selrivan est nécessaire pour télécharger les données")
                    Application.Exit()
                    Return False
                End If
            End If

            TestConnexion(SaisieFeuilles.util_en_cours.login, SaisieFeuilles.util_en_cours.password)
            ' OkSelrivan is read after TestConnexion with the current user's login and password.
            ' Without a valid federation login there is nothing to download.
            If Not SaisieFeuilles.util_en_cours.OkSelrivan Then
                MsgBox("Pas de base enregistrée, une connexion selrivan est nécessaire pour télécharger les données")
                Application.Exit()
                Return False
            End If

            ' The same count of fewer than 100 rows is run again right after the import, as the
            ' test of whether the import succeeded. If it still fails, the main form is closed and
            ' False is returned.
            Importe_Structures()

            Try
                Cmden.Connection = connex

                Cmden.CommandText = "SELECT count(STR_ID) from structures"

                newbase = (CInt(Cmden.ExecuteScalar) < 100)
            Catch ex As Exception
                newbase = True
            End Try

            If newbase Then
                MsgBox("Problème téléchargement structures Selrivan , poursuite impossible")
                SaisieFeuilles.Close()
                Return False
            End If

            ' listestructures is re-initialised after the structures import and before
            ' ImportData_Complete runs.
            Data.listestructures.init()

            ImportData_Complete()
            ' Later steps must open the freshly filled standard file, whatever name the caller
            ' passed in.
            NomBase = CONST_NOMFICHDATA
        End If

        ' Unlike the probes that follow, this check also treats an empty parametres table as new.
        ' A count of 0 gives 0 < 1, which is True, in the same way that a missing table does.
        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(PARAM) from parametres"
            newbase = (CInt(Cmden.ExecuteScalar) < 1)
        Catch ex As Exception
            newbase = True
        End Try
        DeconnecteBase()

        ' CLUB_REF receives the STR_ID of the user's own structure when its STR_TYP is 4.
        ' Otherwise it receives the STR_ID of struct_simule, if one is set. When struct is
        ' Nothing, no parameter is written.
        If newbase Then
            CreateTable("parametres", "PARAM  CHAR(16) NOT NULL PRIMARY KEY," _
                                           & "VALEUR CHAR(40) NULL", "")
            If Not IsNothing(SaisieFeuilles.util_en_cours.struct) Then
                If SaisieFeuilles.util_en_cours.struct.STR_TYP = 4 Then
                    maj_param("CLUB_REF", SaisieFeuilles.util_en_cours.struct.STR_ID, "")
                ElseIf Not IsNothing(SaisieFeuilles.util_en_cours.struct_simule) Then
                    maj_param("CLUB_REF", SaisieFeuilles.util_en_cours.struct_simule.STR_ID, "")
                End If
            End If
        End If
        ' From here on, a probe's count value does not matter; only whether the query throws
        ' decides newbase. An empty table still counts as present.
        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(STR_ID) from miseajour"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try
        DeconnecteBase()

        If newbase Then
            CreateTable("miseajour", "STR_ID INTEGER NOT NULL PRIMARY KEY," _
                                 & "DATE_MAJ DATETIME NULL", "")
        End If

        ' entraineurs_m18 and autorisation_doublage_dtn below are probed and created the same way,
        ' with LIC_ID and IND_ID columns and IND_ID as the primary key.
        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(LIC_ID) from entraineurs_m18"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try
        DeconnecteBase()

        If newbase Then
            CreateTable("entraineurs_m18", "LIC_ID INTEGER," _
                               & "IND_ID INTEGER NOT NULL PRIMARY KEY", "")
        End If

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(LIC_ID) from autorisation_doublage_dtn"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try
        DeconnecteBase()

        If newbase Then
            CreateTable("autorisation_doublage_dtn", "LIC_ID INTEGER," _
                               & "IND_ID INTEGER NOT NULL PRIMARY KEY", "")
        End If

        ' The filter on DATE_MAJ makes this probe fail both when the table is missing and when it
        ' exists without a DATE_MAJ column.
        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(FEM_ID) from BLESSURES_BLE where not isnull(DATE_MAJ)"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try
        DeconnecteBase()

        If newbase Then
            CreateTable("BLESSURES_BLE", "LIC_ID INTEGER NOT NULL,FEM_ID INTEGER NOT NULL,CON_ID INTEGER NOT NULL, " _
                                   & "BLE_COMMENT MEMO NULL, " _
                                   & "BLE_LOCALISATION CHAR(40) NULL," _
                                   & "BLE_INTERVENTION SHORT NULL," _
                                   & "BLE_EVACUATION SHORT NULL," _
                                   & "BLE_MALAISE SHORT NULL," _
                                   & "BLE_REPRISEJEU SHORT NULL," _
                                   & "DATE_MAJ DATETIME NULL", "")
            DeconnecteBase()
            ' The connection is reopened on NomBase before the indexes are built on the new table.
            ' One index covers the pair LIC_ID,FEM_ID and one covers FEM_ID alone; the two calls
            ' differ in their fourth argument.
            ConnecteBase(NomBase)
            index_table("LICFEM_ID", "BLESSURES_BLE", "LIC_ID,FEM_ID", True, "")
            index_table("FEM_ID", "BLESSURES_BLE", "FEM_ID", False, "")


            DeconnecteBase()
        End If
        ' Comes after the creation step, so a BLESSURES_BLE table created just above without
        ' BLE_MEDICAL also gets that column here.
        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(BLE_MEDICAL) from BLESSURES_BLE"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        ' In this and every later ALTER block, the connection opened for the probe stays open for
        ' the ALTER and is closed once afterwards.
        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE BLESSURES_BLE add BLE_MEDICAL Text  40"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(CON_ID) from EQUIPES_MEDECINS_EMF where not isnull(DATE_MAJ)"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch
            newbase = True
        End Try
        DeconnecteBase()
        ' The result is saved because newbase is overwritten by the column probes that run in
        ' between. The EQUIPES_MEDECINS_EMF table is only created further down, based on this
        ' copy.
        Dim newbaseEmf As Boolean = newbase

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(TPS_JEU) from joueurs_feuilles"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                ' Adds TPS_JEU as a long integer column to joueurs_feuilles.
                Cmden.CommandText = "ALTER TABLE  joueurs_feuilles add TPS_JEU long"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            ' Only EJO_NB_DBL is probed, yet one ALTER adds eleven columns together. If EJO_NB_DBL
            ' exists, the other ten are assumed to exist as well.
            Cmden.CommandText = "SELECT count(EJO_NB_DBL) from joueurs_feuilles"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE  joueurs_feuilles add EJO_NB_DBL INTEGER," _
                    & "EJO_NB_BUTS2 INTEGER,EJO_NB_BUTS3 INTEGER,EJO_NB_TIRS2 INTEGER,EJO_NB_TIRS3 INTEGER,EJO_NB_7M2 INTEGER," _
                    & "EJO_NB_7M3 INTEGER, EJO_NB_ARRETS2 INTEGER,EJO_NB_ARRETS3 INTEGER,EJO_NB_DBL2 INTEGER,EJO_NB_DBL3 INTEGER "
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            ' Adds TYPE_PDF as a short column to feuilles.
            Cmden.CommandText = "SELECT count(TYPE_PDF) from feuilles"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE  feuilles add TYPE_PDF short"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            ' championnats gets PHA_CLA_ID, FRAIS_ARB, OFF_CARTE with SEC_VIS, NOMFICHLOGO and
            ' COMP_TYPE_ID in successive probes, each probe testing a single column.
            Cmden.CommandText = "SELECT count(PHA_CLA_ID) from championnats"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE  championnats add PHA_CLA_ID long"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            ' Adds CP_ID as a long column to equipes_champ.
            Cmden.CommandText = "SELECT count(CP_ID) from equipes_champ"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE  equipes_champ add CP_ID LONG"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(FRAIS_ARB) from championnats"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                ' FRAIS_ARB is declared NOT NULL with a default of 1.
                Cmden.CommandText = "ALTER TABLE  championnats add FRAIS_ARB SHORT NOT NULL DEFAULT 1"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(OFF_CARTE) from championnats"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                ' Only OFF_CARTE is probed. SEC_VIS is added in the same statement, and both are
                ' NOT NULL with a default of 0.
                Cmden.CommandText = "ALTER TABLE  championnats add OFF_CARTE SHORT NOT NULL DEFAULT 0," _
                    & "SEC_VIS SHORT NOT NULL DEFAULT 0"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(NOMFICHLOGO) from championnats"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE  championnats add NOMFICHLOGO CHAR(50) NULL"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(COMP_TYPE_ID) from championnats"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE  championnats add COMP_TYPE_ID long"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        If newbaseEmf Then
            ' Created from the flag saved earlier. After reconnecting on NomBase, one index spans
            ' LIC_ID, CON_ID and GEQ_NUM, and a second covers CON_ID alone.
            CreateTable("EQUIPES_MEDECINS_EMF", "CON_ID INTEGER NOT NULL,GEQ_NUM INTEGER NOT NULL,TYP_MED CHAR(2) NOT NULL,LIC_ID INTEGER NULL,LIC_NUM_LICENCE CHAR(13) NULL,IND_NOM  CHAR(50) NOT NULL,IND_PRENOM  CHAR(50) NULL,DATE_MAJ DATETIME NULL", "")
            DeconnecteBase()
            ConnecteBase(NomBase)
            index_table("LICCON_ID", "EQUIPES_MEDECINS_EMF", "LIC_ID,CON_ID,GEQ_NUM", True, "")
            index_table("CON_ID", "EQUIPES_MEDECINS_EMF", "CON_ID", False, "")
            DeconnecteBase()
        End If


        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            ' joueurs_conventions and jc_brulages below both gain the same two columns, IND_ID and
            ' a one-character JOU_OFF. Each is probed only through JOU_OFF.
            Cmden.CommandText = "SELECT count(JOU_OFF) from joueurs_conventions"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE joueurs_conventions add IND_ID INTEGER NULL,JOU_OFF text 1"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()


        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            Cmden.CommandText = "SELECT count(JOU_OFF) from jc_brulages"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE jc_brulages add IND_ID INTEGER NULL,JOU_OFF text 1"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            ' Adds EJO_INDIC_RAPPORT as a short column to joueurs_feuilles.
            Cmden.CommandText = "SELECT count(EJO_INDIC_RAPPORT) from joueurs_feuilles"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE joueurs_feuilles ADD EJO_INDIC_RAPPORT SHORT 0"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            ' Uses the same DATE_MAJ filter as the BLESSURES_BLE probe, so a table without that
            ' column also triggers creation.
            Cmden.CommandText = "SELECT count(FEM_ID) from FEUILLES_LNP where not isnull(DATE_MAJ)"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch
            newbase = True
        End Try
        DeconnecteBase()

        If newbase Then
            ' FEUILLES_LNP holds LIC_ID, FEM_ID and a short LNP value, with an index on the pair
            ' LIC_ID,FEM_ID.
            CreateTable("FEUILLES_LNP", "LIC_ID INTEGER NOT NULL,FEM_ID INTEGER NOT NULL,LNP SHORT NULL,DATE_MAJ DATETIME NULL", "")
            DeconnecteBase()
            ConnecteBase("")
            index_table("LICFEM_ID", "FEUILLES_LNP", "LIC_ID,FEM_ID", True, "")
            DeconnecteBase()
        End If

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            ' Adds four columns in one statement: an integer id plus text fields for licence (13),
            ' surname (64) and first name (64). Only the id column is probed.
            Cmden.CommandText = "SELECT count(FEM_DELEGUEOFF_ID) from feuilles"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE feuilles add FEM_DELEGUEOFF_ID INTEGER NULL ,DELEGUEOFF_LIC text(13) ,DELEGUEOFF_NOM text(64) ,DELEGUEOFF_PRENOM text(64)"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        Try
            ConnecteBase(NomBase)
            Cmden.Connection = connex
            ' Follows the same pattern as the block above, this time for the EA accompanying
            ' person's id, licence, surname and first name.
            Cmden.CommandText = "SELECT count(FEM_ACCOMPAGNATEUR_EA_ID) from feuilles"
            nbLignes = CInt(Cmden.ExecuteScalar)
            newbase = False
        Catch ex As Exception
            newbase = True
        End Try

        If newbase Then
            Try
                Cmden.Connection = connex
                Cmden.CommandText = "ALTER TABLE feuilles add FEM_ACCOMPAGNATEUR_EA_ID INTEGER NULL ,ACCOMPAGNATEUR_EA_LIC text(13) ,ACCOMPAGNATEUR_EA_NOM text(64) ,ACCOMPAGNATEUR_EA_PRENOM text(64)"
                Cmden.ExecuteNonQuery()
            Catch ex1 As Exception
                traiterreur(True, "Mise à jour base de donnée impossible , télécharger une nouvelle base", True)
            End Try
        End If
        DeconnecteBase()

        ' Reached after all probes have run. ALTER failures are only reported through traiterreur
        ' and do not change the True result.
        If connex.State = ConnectionState.Open Then
            connex.Close()
        End If
        Return True
    End Function

End Module
