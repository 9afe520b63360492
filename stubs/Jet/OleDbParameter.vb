' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), DAO 3.6 and JRO, backed by
' SQLite through Mono.Data.Sqlite.
' OleDbParameter and OleDbParameterCollection: the values of a command's ? markers, in order.

Imports System.Collections

Namespace OleDb

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter

        Private _dbType As DbType = DbType.Object

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Overrides Property DbType As DbType
            Get
                Return _dbType
            End Get
            Set(value As DbType)
                _dbType = value
            End Set
        End Property

        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input

        Public Overrides Property IsNullable As Boolean

        Public Overrides Property ParameterName As String = ""

        Public Overrides Property Size As Integer

        Public Overrides Property SourceColumn As String = ""

        Public Overrides Property SourceColumnNullMapping As Boolean

        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current

        ''' <summary>
        ''' DbType stays Object whatever Value is set to, while the real OleDbParameter infers
        ''' DbType from the value when none was set.
        ''' </summary>
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            _dbType = DbType.Object
        End Sub

    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly _items As New List(Of OleDbParameter)

        Friend Sub New()
        End Sub

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter(parameterName, value)
            _items.Add(p)
            Return p
        End Function

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _items
            End Get
        End Property

        Public Overrides Function Add(value As Object) As Integer
            ' A Nothing value is added as is, and a parameter already held by another collection
            ' is accepted. The real OleDbParameterCollection throws ArgumentNullException or
            ' ArgumentException in those cases.
            _items.Add(DirectCast(value, OleDbParameter))
            Return _items.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            _items.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return _items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            DirectCast(_items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _items.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return _items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return _items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            _items.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            _items.Remove(TryCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            _items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            _items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return _items(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return _items(IndexOf(parameterName))
        End Function

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _items(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            _items(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub

    End Class

End Namespace
