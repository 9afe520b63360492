' Stand-in for JRO ("Microsoft Jet and Replication Objects 2.6"), backed by SQLite through
' Mono.Data.Sqlite, on the same engine as the Jet OLE DB stand-in.
' JetEngine.CompactDatabase(source, destination) writes a compacted copy of the source file under
' the destination's Data Source, which must not exist yet.
Imports OleDb

Namespace JRO

    Public Class JetEngine

        Public Sub CompactDatabase(SourceConnection As String, Destconnection As String)
            Dim source = OleDbConnection.ConnectValue(SourceConnection, "Data Source")
            Dim destination = IO.Path.GetFullPath(OleDbConnection.ConnectValue(Destconnection, "Data Source"))
            If IO.File.Exists(destination) Then Throw New OleDbException("La base de données '" & destination & "' existe déjà.")
            Using db = JetDb.Open(source, False)
                db.Exec("VACUUM INTO @p0", destination)
            End Using
        End Sub

    End Class

    Public Class JetEngineClass
        Inherits JetEngine
    End Class

End Namespace
