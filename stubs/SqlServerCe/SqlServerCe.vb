' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which runs on Windows only: the members
' that SqlDB's DbClass calls, handing on to SQLite through Mono's Mono.Data.Sqlite, so that the SQL
' really runs and the data lasts in the file. The password of the connection string is accepted and
' not enforced. As with SQL Server Compact, opening a file that does not exist fails.
Imports System.Data
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Implements IDisposable

        Friend ReadOnly Inner As New SqliteConnection()
        Private _connectionString As String = ""

        ''' <summary>"password=...;Data Source=..." as SQL Server Compact takes it.</summary>
        Public Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = value
                Dim dataSource As String = ""
                For Each pair As String In value.Split(";"c)
                    Dim at As Integer = pair.IndexOf("="c)
                    If at > 0 AndAlso String.Equals(pair.Substring(0, at).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                        dataSource = pair.Substring(at + 1).Trim()
                    End If
                Next
                ' Only the Data Source key reaches SQLite; any other key of the connection string
                ' that SQL Server Compact reads, such as its mode or maximum database size, is
                ' dropped here.
                Inner.ConnectionString = New SqliteConnectionStringBuilder() With {.DataSource = dataSource, .FailIfMissing = True}.ConnectionString
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Function BeginTransaction() As SqlCeTransaction
            Return New SqlCeTransaction(Inner.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeTransaction
        Friend ReadOnly Inner As SqliteTransaction

        Friend Sub New(inner As SqliteTransaction)
            Me.Inner = inner
        End Sub

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly _inner As SqliteParameterCollection

        Friend Sub New(inner As SqliteParameterCollection)
            _inner = inner
        End Sub

        Public Sub Clear()
            _inner.Clear()
        End Sub

        ''' <summary>
        ''' SQL Server Compact's AddWithValue returns the SqlCeParameter it adds; this one returns
        ''' nothing, so the parameter cannot be changed after it is added.
        ''' </summary>
        Public Sub AddWithValue(parameterName As String, value As Object)
            _inner.AddWithValue(parameterName, value)
        End Sub
    End Class

    Public Class SqlCeCommand
        Implements IDisposable

        Friend ReadOnly Inner As New SqliteCommand()
        Private _connection As SqlCeConnection
        Private _transaction As SqlCeTransaction

        Public ReadOnly Property Parameters As New SqlCeParameterCollection(Inner.Parameters)

        Public Property Connection As SqlCeConnection
            Get
                Return _connection
            End Get
            Set(value As SqlCeConnection)
                _connection = value
                Inner.Connection = If(value Is Nothing, Nothing, value.Inner)
            End Set
        End Property

        Public Property Transaction As SqlCeTransaction
            Get
                Return _transaction
            End Get
            Set(value As SqlCeTransaction)
                _transaction = value
                Inner.Transaction = If(value Is Nothing, Nothing, value.Inner)
            End Set
        End Property

        Public Property CommandType As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        Public Property CommandText As String
            Get
                Return Inner.CommandText
            End Get
            Set(value As String)
                Inner.CommandText = value
            End Set
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Private ReadOnly _inner As SqliteDataAdapter

        Public Sub New(selectCommand As SqlCeCommand)
            _inner = New SqliteDataAdapter(selectCommand.Inner)
        End Sub

        Public Function Fill(dataSet As DataSet) As Integer
            Return _inner.Fill(dataSet)
        End Function
    End Class

End Namespace
