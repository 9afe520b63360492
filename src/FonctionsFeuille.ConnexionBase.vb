' Manages the Jet database files under CONST_REPDATA through the module-wide connex connection,
' and reports every failure through traiterreur rather than throwing it. ConnecteBase opens connex
' on a file and DeconnecteBase closes it. compacteBase closes the connection first so the JRO
' engine can rewrite the file. InitBaseParam builds parametres.mdb with DAO when it is absent or
' cannot be opened, then probes for the paramchamp table and creates it through CreateTable when
' the probe fails.
Imports FonctionsVB6
Imports OleDb
Imports System.IO
Imports System.IO.Directory
Imports System.IO.File
Imports System.IO.Path
Imports ICSharpCode.SharpZipLib
Imports System.Reflection
Imports System.Security.Cryptography

Imports System.Net.Mail
Imports System.Runtime.InteropServices


Partial Module FonctionsFeuille

#Region "Bases données"

    'Compacte la base MDB du fichier pointé par l'option du menu BASES\Compacte
    Function compacteBase(Optional ByVal NomBase As String = "") As Boolean
        ' Records whether the original file has already been moved aside, so the error handler
        ' knows whether it must restore it.
        Dim renomme As Boolean = False
        Try
            If NomBase = "" Then NomBase = CONST_NOMFICHDATA
            ' The shared connection is closed first because Jet cannot compact a file that is held
            ' open.
            If connex.State = ConnectionState.Open Then connex.Close()
            Dim oJet As JRO.JetEngine = New JRO.JetEngineClass

            '' Le fichier de sauvegarde ne doit pas exister sinon sortie en erreur . on essaie de le supprimer
            Try
                System.IO.File.Delete(CONST_REPDATA & NomBase & ".bak")
            Catch ex As Exception
            End Try
            ' RenameFile takes only the new file name, so the backup stays in CONST_REPDATA beside
            ' the original.
            My.Computer.FileSystem.RenameFile(CONST_REPDATA & NomBase, NomBase & ".bak")
            renomme = True
            ' Compaction reads the .bak copy and writes a fresh file under the original name,
            ' using the same password for both; for NomBase "data.mdb" it reads data.mdb.bak and
            ' produces data.mdb.
            oJet.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & CONST_REPDATA & NomBase & ".bak;Jet OLEDB:Database Password=" & PassUserDb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & CONST_REPDATA & NomBase & ";Jet OLEDB:Database Password=" & PassUserDb)
        Catch ex As Exception
            ' There is something to undo only after the rename. Any partial output is deleted and
            ' the .bak file is renamed back, and errors during this restore are ignored.
            If renomme Then
                Try
                    If System.IO.File.Exists(CONST_REPDATA & NomBase) Then System.IO.File.Delete(CONST_REPDATA & NomBase)
                    My.Computer.FileSystem.RenameFile(CONST_REPDATA & NomBase & ".bak", NomBase)
                Catch ex1 As Exception
                End Try
            End If
            traiterreur(False, "Compactage de la base " & NomBase & " impossible : " & ex.ToString, True)
        End Try
    End Function

    ''' <summary>déconnexion de la base de données</summary>
    Function DeconnecteBase() As Boolean

        Try
            connex.Close()
        Catch ex As Exception
            traiterreur(False, "DéConnexion à la base de données impossibles , veuillez contacter le support " & ex.ToString, True)
        End Try
    End Function

    'ouverture base
    'connexion à la base de données
    Function ConnecteBase(Optional ByVal NomBase As String = "") As Boolean
        Dim blocalement As String = ""
        Try
            If NomBase = "" Then NomBase = CONST_NOMFICHDATA
            blocalement = System.IO.Path.GetDirectoryName(NomBase)
            ' A bare file name is placed in CONST_REPDATA, while a name that carries a directory
            ' is used as given; "x.mdb" becomes CONST_REPDATA & "x.mdb", but the full path passed
            ' by InitBaseParam is left unchanged.
            If blocalement = "" Then blocalement = CONST_REPDATA Else blocalement = "" '' blocal ment ='C:/completsbdd' alors que nombase = 'completsbdd/.....mdb' et inversement

            If IsNothing(connex) Then connex = New OleDbConnection
            ' An already open connection is kept as it is, even when it points at a file other
            ' than NomBase.
            If connex.State <> ConnectionState.Open Then
                connex.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & blocalement & NomBase & ";Persist Security Info=True;Jet OLEDB:Database Password=" & PassUserDb
                connex.Open()
            End If

        Catch ex As Exception
            traiterreur(True, "Connexion à la base de données " & NomBase & " impossible , veuillez contacter le support " & ex.ToString, True)
        End Try
    End Function

    Sub InitBaseParam()
        Dim ficbase As String = CONST_REPDATA & "parametres.mdb"
        Dim oWS As DAO.DBEngine = New DAO.DBEngine
        Dim db As DAO.Database
        Try
            'créer la base si elle n'existe pas
            If Not System.IO.File.Exists(ficbase) Then
                ' DAO creates an empty, password-protected file and closes it at once, since only
                ' the file on disk is needed here.
                db = oWS.CreateDatabase(ficbase, ";LANGID=0x0409;CP=1252;COUNTRY=0;pwd=" & PassUserDb)
                If db IsNot Nothing Then
                    db.Close()
                End If
            End If

            '' tenter l'ouverture de la base de données , si pb on la recrée
            Try
                'ouvre la base
                connex.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & ficbase & ";Persist Security Info=True;Jet OLEDB:Database Password=" & PassUserDb
                connex.Open()

            Catch ex As Exception
                '' pas de connexion on tente de recreer
                If File.Exists(ficbase) Then
                    Try
                        ' Resetting the attributes lets a read-only file be deleted before it is
                        ' recreated.
                        SetAttributes(ficbase, FileAttributes.Normal)
                        File.Delete(ficbase)
                    Catch ex1 As Exception
                        traiterreur(False, "Supression du fichier " & ficbase & " échouée: " & vbCr & ex1.ToString, True)
                    End Try
                End If
                'le fichier n'existe plus
                db = oWS.CreateDatabase(ficbase, ";LANGID=0x0409;CP=1252;COUNTRY=0;pwd=" & PassUserDb)
                If db IsNot Nothing Then
                    db.Close()
                End If
            End Try

            Dim create As Boolean = False
            Dim chargeParam As New OleDbCommand
            '' tester la présence d'une table
            Try
                ' If the earlier open succeeded, this call reuses that connection; otherwise it
                ' opens connex on the full path of the new file.
                ConnecteBase(ficbase)

                chargeParam.Connection = connex
                chargeParam.CommandText = "SELECT * from paramchamp"
                ' The query serves only as an existence test: any exception, such as a missing
                ' table, sets create.
                Dim nbLignes As Integer = CInt(chargeParam.ExecuteScalar())
            Catch ex As Exception
                create = True
            End Try
            ' The connection is closed before CreateTable runs, and CreateTable receives the bare
            ' name "parametres.mdb" rather than the full path.
            DeconnecteBase()
            If create Then
                ' GRP_ID is the only primary key column, so the table holds at most one parameter
                ' row per GRP_ID.
                CreateTable("paramchamp", "COM_ID INTEGER NOT NULL ,PHA_ID INTEGER NOT NULL ,GRP_ID INTEGER NOT NULL PRIMARY KEY" & _
                                         ",NB_PERIODES SHORT NOT NULL,DUREE_PERIODE INTEGER NOT NULL" & _
                                         " ,CHRONO_UP SHORT NOT NULL,DUREE_EXCLUSION INTEGER NOT NULL,NB_TTO SHORT NOT NULL,DUREE_TTO INTEGER  NOT NULL" & _
                                         ",NB_TTO1 SHORT NOT NULL,NB_TTO2 SHORT NOT NULL,NB_TTO3 SHORT NOT NULL" & _
                                         ",NB_TTO4 SHORT NOT NULL,NB_TTO5 SHORT NOT NULL" & _
                                         ",NB_TTO6 SHORT NOT NULL", "parametres.mdb")
                DeconnecteBase()
            End If
        Catch ex As Exception
            traiterreur(False, "Erreur initialisation base parametres : " & ex.StackTrace, True)
        End Try
    End Sub
#End Region

End Module
