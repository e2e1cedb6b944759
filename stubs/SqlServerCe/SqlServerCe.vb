' Stand-in for SQL Server Compact (System.Data.SqlServerCe): the classes and members LorneVio calls,
' over Mono's Mono.Data.Sqlite. The .sdf file is an SQLite database; the T-SQL sent is translated by
' TSql.Translate, and a duplicate key is reported as SqlCeException with NativeError 25016.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Inherits DbConnection

        Friend Inner As SqliteConnection
        Private m_ConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            m_ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                m_ConnectionString = value
            End Set
        End Property

        ' The file named by Data Source, with Windows separators turned round.
        Public Overrides ReadOnly Property DataSource As String
            Get
                Dim b As New DbConnectionStringBuilder
                b.ConnectionString = m_ConnectionString
                Return CStr(b("Data Source")).Replace("\", "/")
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "3.5"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If Inner Is Nothing Then Return ConnectionState.Closed
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub Open()
            If Not IO.File.Exists(DataSource) Then Throw New SqlCeException("The database file cannot be found. Check the path to the database. [ Data Source = " & DataSource & " ]", 25046)
            Inner = New SqliteConnection("Data Source=" & DataSource)
            Inner.Open()
        End Sub

        Public Overrides Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
            Inner = Nothing
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' The isolation level is ignored and the transaction is SQLite's own, while SQL Server
        ''' Compact applies the level asked for.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return Inner.BeginTransaction()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlCeCommand("", Me)
        End Function

    End Class

    Public Class SqlCeCommand
        Inherits DbCommand

        Private ReadOnly Inner As New SqliteCommand
        Private m_Connection As SqlCeConnection
        Private m_Parameters As New SqlCeParameterCollection(Inner.Parameters)

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String)
            Me.CommandText = commandText
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.CommandText = commandText
            m_Connection = connection
        End Sub

        Public Overrides Property CommandText As String
        Public Overrides Property CommandTimeout As Integer
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Public Shadows Property Connection As SqlCeConnection
            Get
                Return m_Connection
            End Get
            Set(ByVal value As SqlCeConnection)
                m_Connection = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return m_Parameters
            End Get
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return m_Connection
            End Get
            Set(ByVal value As DbConnection)
                m_Connection = CType(value, SqlCeConnection)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction

        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Inner.CreateParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Run(Function() Inner.ExecuteNonQuery())
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return Run(Function() Inner.ExecuteScalar())
        End Function

        Public Shadows Function ExecuteReader() As DbDataReader
            Return ExecuteDbDataReader(CommandBehavior.Default)
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return Run(Function() Inner.ExecuteReader(behavior))
        End Function

        ' Runs the translated statement on the connection's SQLite database; SQLite's errors come
        ' out as SqlCeException.
        Private Function Run(Of T)(ByVal work As Func(Of T)) As T
            If m_Connection Is Nothing OrElse m_Connection.Inner Is Nothing Then Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection.")
            Inner.Connection = m_Connection.Inner
            Inner.CommandText = TSql.Translate(CommandText)
            For Each p As SqliteParameter In Inner.Parameters
                p.Value = TSql.Value(p.Value)
            Next
            Try
                Return work()
            Catch ex As SqliteException
                ' Any failure other than a duplicate key gets 25000 plus SQLite's error code as
                ' its native error, unlike SQL Server Compact, which has its own numbers for each
                ' kind of failure.
                Throw New SqlCeException(ex.Message, If(ex.Message.Contains("UNIQUE") OrElse ex.Message.Contains("PRIMARY KEY"), 25016, 25000 + CInt(ex.ErrorCode)))
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Only Count and AddWithValue are offered, unlike SqlCeParameterCollection, which also
    ''' indexes, removes and adds typed parameters.
    ''' </summary>
    Public Class SqlCeParameterCollection

        Private ReadOnly Inner As SqliteParameterCollection

        Friend Sub New(ByVal inner As SqliteParameterCollection)
            Me.Inner = inner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Inner.Count
            End Get
        End Property

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As DbParameter
            Dim p As New SqliteParameter(parameterName, value)
            Inner.Add(p)
            Return p
        End Function

    End Class

    Public Class SqlCeDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal connection As SqlCeConnection)
            MyBase.SelectCommand = New SqlCeCommand(selectCommandText, connection)
        End Sub

        Public Shadows Property SelectCommand As SqlCeCommand
            Get
                Return CType(MyBase.SelectCommand, SqlCeCommand)
            End Get
            Set(ByVal value As SqlCeCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

    End Class

    Public Class SqlCeError
        Public Property NativeError As Integer
        Public Property Message As String
    End Class

    Public Class SqlCeErrorCollection
        Inherits ObjectModel.Collection(Of SqlCeError)
    End Class

    Public Class SqlCeException
        Inherits DbException

        Public ReadOnly Property Errors As New SqlCeErrorCollection

        Public Sub New(ByVal message As String, ByVal nativeError As Integer)
            MyBase.New(message)
            Errors.Add(New SqlCeError With {.NativeError = nativeError, .Message = message})
        End Sub

        Public ReadOnly Property NativeError As Integer
            Get
                Return Errors(0).NativeError
            End Get
        End Property

    End Class

    Public Enum RepairOption
        DeleteCorruptedRows = 0
        RecoverCorruptedRows = 1
    End Enum

    ' Creates, shrinks and repairs the database file named by the connection string.
    Public Class SqlCeEngine
        Implements IDisposable

        Public Property LocalConnectionString As String

        Public Sub New(ByVal connectionString As String)
            LocalConnectionString = connectionString
        End Sub

        Public Sub CreateDatabase()
            Dim file As String = New SqlCeConnection(LocalConnectionString).DataSource
            If IO.File.Exists(file) Then Throw New SqlCeException("The database file already exists. [ " & file & " ]", 25114)
            SqliteConnection.CreateFile(file)
        End Sub

        Public Sub Shrink()
            Execute("VACUUM")
        End Sub

        ''' <summary>
        ''' Both arguments are ignored, and the database of LocalConnectionString is reindexed and
        ''' vacuumed in place. SQL Server Compact uses the given connection string for the repaired
        ''' database and deletes or recovers corrupted rows as the option says.
        ''' </summary>
        Public Sub Repair(ByVal connectionString As String, ByVal options As RepairOption)
            Execute("REINDEX")
            Execute("VACUUM")
        End Sub

        Private Sub Execute(ByVal sql As String)
            Using cn As New SqlCeConnection(LocalConnectionString)
                cn.Open()
                Dim cmd As New SqlCeCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
