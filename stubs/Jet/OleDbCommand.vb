' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), DAO 3.6 and JRO, backed by
' SQLite through Mono.Data.Sqlite.
' OleDbCommand runs one Jet SQL statement on an open OleDbConnection; its ? parameters are bound
' by position, whatever their names.

Namespace OleDb

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand

        Private _commandText As String = ""
        Private _connection As OleDbConnection
        Private _transaction As DbTransaction
        Private ReadOnly _parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(commandText As String)
            _commandText = commandText
        End Sub

        Public Sub New(commandText As String, connection As OleDbConnection)
            _commandText = commandText
            _connection = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _commandText
            End Get
            Set(value As String)
                _commandText = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer = 30

        Public Overrides Property CommandType As CommandType = CommandType.Text

        Public Overrides Property DesignTimeVisible As Boolean

        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _connection
            End Get
            Set(value As OleDbConnection)
                _connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _connection
            End Get
            Set(value As DbConnection)
                _connection = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _transaction
            End Get
            Set(value As DbTransaction)
                _transaction = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ''' <summary>
        ''' Cancel does nothing in this stub, and Prepare below does nothing either, whereas the
        ''' real OleDbCommand asks the provider to cancel a running command and to prepare the
        ''' statement.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Run("ExecuteNonQuery", CommandBehavior.Default).Affected
        End Function

        ' The first column of the first row; Nothing when there is no row.
        Public Overrides Function ExecuteScalar() As Object
            Dim r = Run("ExecuteScalar", CommandBehavior.Default)
            If r.Table Is Nothing OrElse r.Table.Rows.Count = 0 OrElse r.Table.Columns.Count = 0 Then Return Nothing
            Return r.Table.Rows(0)(0)
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Dim r = Run("ExecuteReader", behavior)
            Return New OleDbDataReader(If(r.Table, New DataTable()), r.Schema, r.Affected,
                                       If((behavior And CommandBehavior.CloseConnection) <> 0, _connection, Nothing))
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        Private Function Run(method As String, behavior As CommandBehavior) As JetResult
            If _connection Is Nothing Then Throw New InvalidOperationException(method & " : la propriété Connection n'a pas été initialisée.")
            If _connection.Db Is Nothing Then Throw New InvalidOperationException(method & " requiert une connexion ouverte et disponible. L'état actuel de la connexion est Fermé.")
            Dim values As New List(Of Object)
            For Each p As OleDbParameter In _parameters
                values.Add(p.Value)
            Next
            ' Only the text and the parameter values are passed on. CommandType and the stored
            ' transaction are not used, so the text always runs as plain SQL. The real
            ' OleDbCommand honours StoredProcedure or TableDirect and runs inside its Transaction.
            Return _connection.Db.Execute(_commandText, values, behavior)
        End Function

    End Class

End Namespace
