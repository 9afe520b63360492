' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), DAO 3.6 and JRO, backed by
' SQLite through Mono.Data.Sqlite.
' OleDbConnection: "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<file>;...;Jet OLEDB:Database
' Password=..." opens <file>, which holds a SQLite database under its .mdb name. The password is
' accepted and not used.

Namespace OleDb

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private _connectionString As String = ""
        Private _db As JetDb

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                If _db IsNot Nothing Then Throw New InvalidOperationException("Impossible de modifier la propriété 'ConnectionString' lorsque la connexion est ouverte.")
                _connectionString = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return ConnectValue(_connectionString, "Data Source")
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(_db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Overrides Sub Open()
            If _db IsNot Nothing Then Throw New InvalidOperationException("La connexion n'a pas été fermée. L'état actuel de la connexion est Ouvert.")
            If DataSource = "" Then Throw New InvalidOperationException("La propriété ConnectionString n'a pas été initialisée.")
            ' Only Data Source is read here. Provider and the other keys are ignored, whereas the
            ' real OleDbConnection loads the provider named by Provider.
            _db = JetDb.Open(DataSource, False)
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If _db Is Nothing Then Return
            _db.Dispose()
            _db = Nothing
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' Transactions always throw NotSupportedException in this stub, while the real Jet
        ''' provider supports BeginTransaction.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Throw New NotSupportedException()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Friend ReadOnly Property Db As JetDb
            Get
                Return _db
            End Get
        End Property

        ' The value of key in "key=value;key=value" (keys ignore case), or "".
        Friend Shared Function ConnectValue(connect As String, key As String) As String
            For Each part In If(connect, "").Split(";"c)
                Dim eq = part.IndexOf("="c)
                If eq > 0 AndAlso part.Substring(0, eq).Trim().Equals(key, StringComparison.OrdinalIgnoreCase) Then Return part.Substring(eq + 1).Trim()
            Next
            Return ""
        End Function

    End Class

End Namespace
