' Stand-in for the OLE DB classes (System.Data.OleDb) that SAM Terminal calls, for machines that
' have neither OLE DB nor the Access engine (Mono implements no OLE DB). It is compiled into the
' program when it is not built on Windows, and hands on to SQLite (Mono.Data.Sqlite): the
' connection string's Data Source is the SQLite database file and its Provider is not used.
' Only the members the program calls are here.
' The given SQL stays as the program writes it, with two adaptations for SQLite: "?" placeholders
' are bound by position, and an UPDATE's "[table]." prefixes are dropped, since SQLite refuses a
' table prefix on a SET column.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
        [Char] = 129
    End Enum

    Public Class OleDbConnection
        Inherits DbConnection

        Friend ReadOnly Sqlite As New SqliteConnection()
        Private connection As String = ""

        Public Overrides Property ConnectionString As String
            Get
                Return connection
            End Get
            Set(value As String)
                connection = value
                Dim source As Match = Regex.Match(value, "Data Source=([^;]*)", RegexOptions.IgnoreCase)
                Sqlite.ConnectionString = "Data Source=" & source.Groups(1).Value & ";FailIfMissing=True"
            End Set
        End Property

        Public Overrides Sub Open()
            Sqlite.Open()
        End Sub

        Public Overrides Sub Close()
            Sqlite.Close()
        End Sub

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Sqlite.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Sqlite.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Sqlite.ServerVersion
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Sqlite.ChangeDatabase(databaseName)
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return Sqlite.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function
    End Class

    Public Class OleDbParameter
        Inherits DbParameter

        Public Overrides Property DbType As DbType = DbType.String
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            DbType = DbType.String
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly items As New List(Of OleDbParameter)

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            items.Add(p)
            Return p
        End Function

        Public Overloads Function Add(parameterName As String, type As OleDbType, size As Integer, Optional sourceColumn As String = "") As OleDbParameter
            ' Only OleDbType.Integer becomes DbType.Int32 and every other type becomes
            ' DbType.String, and ToSqlite passes neither type nor size on to SQLite, whereas OLE
            ' DB sends each parameter with its declared type and size.
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .Size = size, .SourceColumn = sourceColumn,
                                              .DbType = If(type = OleDbType.Integer, DbType.Int32, DbType.String)}
            items.Add(p)
            Return p
        End Function

        Public Overrides Function Add(value As Object) As Integer
            items.Add(CType(value, OleDbParameter))
            Return items.Count - 1
        End Function

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return items
            End Get
        End Property

        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            items.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return items.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return items.FindIndex(Function(p) p.ParameterName = parameterName)
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            items.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            items.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return items(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return items(IndexOf(parameterName))
        End Function

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            items(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            items(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class

    Public Class OleDbCommand
        Inherits DbCommand

        Private ReadOnly params As New OleDbParameterCollection
        Private oleConnection As OleDbConnection

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            oleConnection = connection
        End Sub

        Public Overrides Property CommandText As String
        ''' <summary>
        ''' Setting this has no effect here, since ToSqlite does not hand it to the SQLite command;
        ''' OLE DB applies it to the command it runs.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.None

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return params
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return params
            End Get
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return oleConnection
            End Get
            Set(value As DbConnection)
                oleConnection = CType(value, OleDbConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction

        ''' <summary>The SQLite command for the text and parameters as they stand now.</summary>
        Private Function ToSqlite() As SqliteCommand
            Dim sql As String = CommandText
            If sql.TrimStart().StartsWith("UPDATE", StringComparison.OrdinalIgnoreCase) Then
                sql = Regex.Replace(sql, "\[[^\]]*\]\.(?=\[)", "")
            End If
            Dim cmd As New SqliteCommand(sql, oleConnection.Sqlite)
            ' When the text holds any "@", the parameters are bound by name, and otherwise by
            ' order; OLE DB binds by order whatever the placeholders are called.
            Dim positional As Boolean = Not sql.Contains("@")
            For Each p As OleDbParameter In params
                cmd.Parameters.Add(New SqliteParameter(If(positional, Nothing, p.ParameterName), If(p.Value, DBNull.Value)))
            Next
            Return cmd
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ToSqlite().ExecuteReader(behavior)
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Does nothing, whereas the OLE DB Cancel tries to stop the command that is running.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>
        ''' Does nothing, whereas the OLE DB Prepare makes a prepared version of the command on the
        ''' data source.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return reader.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property
    End Class

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property UpdateCommand As OleDbCommand
            Get
                Return CType(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property
    End Class

End Namespace
