' Wraps two embedded-database connections behind one call pattern: a Jet OLE DB file in
' AccessDBClass and a SQL Server Compact file in DbClass. DbLogin opens the connection, builds one
' reusable command and starts a transaction, so every later statement runs inside a pending
' transaction. CommitTransaction or RollbackTransaction ends that transaction and immediately
' opens the next. Callers add positional values to SqlParameters, then call QueryInterfacePara or
' ExecSQLPara, which rewrite each ? into a named parameter, run the command, clear the list and
' roll back on failure. DbClass also reopens a dropped connection and retries once.
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class AccessDBClass

    ''' <summary>
    ''' Values bound in order to the ? markers of the next query or statement; every Query/Exec call
    ''' clears it, whether it succeeds or fails.
    ''' </summary>
    Public SqlParameters As New Collection
    ''' <summary>
    ''' Set True only after open, command setup and the first transaction all succeed; callers must
    ''' check it because DbLogin reports errors with a message box instead of throwing.
    ''' </summary>
    Public bLogin As Boolean
    Public m_cn As OleDbConnection
    Private oleCmd As System.Data.OleDb.OleDbCommand

    Public Sub DbLogin(ByVal DataSource As String)
        Try
           bLogin = False
            ' Calling DbLogin again reuses the connection and command objects, closing an open
            ' connection first so the new data source path takes effect.
            If m_cn Is Nothing Then
                m_cn = New OleDbConnection
            ElseIf m_cn.State = ConnectionState.Open Then
                m_cn.Close()
            End If
            m_cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataSource

            m_cn.Open()
            If oleCmd Is Nothing Then
                oleCmd = New System.Data.OleDb.OleDbCommand
            End If
            oleCmd.Connection = m_cn
            oleCmd.CommandType = CommandType.Text
            ' Must follow the Connection assignment so the transaction belongs to the connection
            ' the command uses.
            BeginTransaction()
            bLogin = True
        Catch ex As Exception
            bLogin = False
            MsgBox("打开文件" & DataSource & "不成功：" & ex.Message, MsgBoxStyle.Critical)
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Releases the command before the connection; afterwards both fields are Nothing, so DbLogin
    ''' must run again before any other call.
    ''' </summary>
    Public Sub Dispose()

        If Not oleCmd Is Nothing Then
            oleCmd.Dispose()
            oleCmd = Nothing
        End If

        If Not m_cn Is Nothing Then
            m_cn.Close()
            m_cn.Dispose()
            m_cn = Nothing
        End If

    End Sub

    ' Begin a transaction

    Public Sub BeginTransaction()
        ' Requires a successful DbLogin; with no command or connection this throws
        ' NullReferenceException.
        oleCmd.Transaction = m_cn.BeginTransaction

    End Sub

    '提交事务处理
    Public Sub CommitTransaction()
        ' Starting the next transaction right after commit keeps oleCmd always carrying an open
        ' transaction.
        oleCmd.Transaction.Commit()
        BeginTransaction()
    End Sub

    Public Sub RollbackTransaction()
        ' Discards everything since the last commit, not only the failing statement, then opens a
        ' fresh transaction.
        oleCmd.Transaction.Rollback()
        BeginTransaction()
    End Sub

    Public Function QueryInterfacePara(ByVal sSql As String, ByRef pRowSet As DataSet, ByVal sErrInfo As String) As Boolean
        Dim bSuccess As Boolean = False
        ' Numbering starts at 1, so names run @p1, @p2, ... in collection order.
        Dim lIndex As Integer = 1
        Try

            oleCmd.Parameters.Clear()
            For Each oValue As Object In SqlParameters
                ' Replaces only the first remaining ?; with two values, "a=? AND b=?" becomes
                ' "a=@p1 AND b=@p2". If values outnumber markers, IndexOf returns -1, Substring
                ' throws and the call drops into the Catch.
                sSql = sSql.Substring(0, sSql.IndexOf("?")) & "@p" & lIndex & sSql.Substring(sSql.IndexOf("?") + 1)
                oleCmd.Parameters.AddWithValue("@p" & lIndex, oValue)
                lIndex = lIndex + 1
            Next
            oleCmd.CommandText = sSql

            Dim oDs As New OleDbDataAdapter(oleCmd)

            pRowSet = New DataSet
            ' Fill runs under the pending transaction, so it sees uncommitted changes made earlier
            ' through this object.
            oDs.Fill(pRowSet)

            bSuccess = True

        Catch ex As Exception
            ' An sErrInfo of "-1" shows just the driver message, "" shows nothing, and any other
            ' text is shown as a prefix followed by the driver message.
            If sErrInfo <> "-1" Then
                If sErrInfo <> "" Then sErrInfo = sErrInfo & Err.Description
            Else
                sErrInfo = Err.Description
            End If
            '失败报错提示。
            If sErrInfo <> "" Then
                MsgBox(sErrInfo, MsgBoxStyle.Critical)
            End If

            Err.Clear()
        End Try
        SqlParameters.Clear()
        If Not bSuccess Then
            ' A failed read also rolls back, dropping uncommitted work from earlier ExecSQLPara
            ' calls made with bCommit False.
            RollbackTransaction()
        End If
        Return bSuccess
    End Function
    Public Function ExecSQLPara(ByVal sSql As String, ByVal bCommit As Boolean, ByVal sErrInfo As String, Optional ByVal CmdType As CommandType = CommandType.Text) As Boolean
        Dim bSuccess As Boolean = False
        Dim lIndex As Integer = 1
        Try
            oleCmd.Parameters.Clear()
            For Each oValue As Object In SqlParameters
                sSql = sSql.Substring(0, sSql.IndexOf("?")) & "@p" & lIndex & sSql.Substring(sSql.IndexOf("?") + 1)
                oleCmd.Parameters.AddWithValue("@p" & lIndex, oValue)
                lIndex = lIndex + 1
            Next
            oleCmd.CommandText = sSql

            oleCmd.ExecuteNonQuery()

            ' With bCommit False the change stays pending until a later commit, or is undone by
            ' the next failing call.
            If bCommit Then
                CommitTransaction()
            End If

            bSuccess = True
        Catch ex As Exception
            If sErrInfo <> "-1" Then
                If sErrInfo <> "" Then sErrInfo = sErrInfo & Err.Description
            Else
                sErrInfo = Err.Description
            End If
            '失败报错提示。
            If sErrInfo <> "" Then
                MsgBox(sErrInfo, MsgBoxStyle.Critical)
            End If

            Err.Clear()
        End Try
        SqlParameters.Clear()
        If Not bSuccess Then
            RollbackTransaction()
        End If
        Return bSuccess
    End Function
End Class

''' <summary>
''' SQL Server Compact counterpart with the same transaction rules; login state is read from the
''' connection rather than stored.
''' </summary>
Public Class DbClass
    Private m_cn As SqlCeConnection
    Private oSqlCmd As System.Data.SqlServerCe.SqlCeCommand
    Public SqlParameters As New Collection
    Public ReadOnly Property bLogin() As Boolean
        Get
            If m_cn Is Nothing Then Return False
            ' True whenever the connection is open, even if DbLogin failed after Open, for example
            ' at BeginTransaction.
            Return m_cn.State = ConnectionState.Open
        End Get
    End Property
    Public Sub DbLogin(ByVal DataSource As String, ByVal password As String)
        Try
            If m_cn Is Nothing Then
                m_cn = New SqlCeConnection
            ElseIf m_cn.State = ConnectionState.Open Then
                m_cn.Close()
            End If
            m_cn.ConnectionString = "password=" + password & ";Data Source=" & DataSource

            m_cn.Open()
            If oSqlCmd Is Nothing Then
                oSqlCmd = New System.Data.SqlServerCe.SqlCeCommand
            End If
            oSqlCmd.Connection = m_cn
            oSqlCmd.CommandType = CommandType.Text
            BeginTransaction()
        Catch ex As Exception
            ' No flag is set here; bLogin reflects whatever state the connection reached.
            MessageBox.Show("打开文件" & DataSource & "不成功：" + ex.Message, "提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Only closes the connection; the connection and command objects remain, so DbLogin can reopen
    ''' them.
    ''' </summary>
    Public Sub Dispose()

        If Not m_cn Is Nothing Then
            m_cn.Close()
        End If

    End Sub

    ' Begin a transaction

    Public Sub BeginTransaction()
        oSqlCmd.Transaction = m_cn.BeginTransaction

    End Sub

    '提交事务处理
    Public Sub CommitTransaction()
        oSqlCmd.Transaction.Commit()
        BeginTransaction()
    End Sub

    Public Sub RollbackTransaction()
        oSqlCmd.Transaction.Rollback()
        BeginTransaction()
    End Sub

    Public Function QueryInterfacePara(ByVal sSql As String, ByRef pRowSet As DataSet, ByVal sErrInfo As String) As Boolean
        ' bErr limits the reconnect-and-retry path to one attempt per call; bRetry tells Finally
        ' to keep SqlParameters for that attempt.
        Dim bErr As Boolean = False
        Dim bRetry As Boolean = False
        ' Each attempt rebuilds the SQL from this copy, because a previous pass has already
        ' replaced the ? markers.
        Dim sBaseSql As String = sSql
        Do
            Try
                Dim bSuccess As Boolean = False
                Dim lIndex As Integer = 1

                sSql = sBaseSql
                oSqlCmd.Parameters.Clear()
                For Each oValue As Object In SqlParameters
                    sSql = sSql.Substring(0, sSql.IndexOf("?")) & "@p" & lIndex & sSql.Substring(sSql.IndexOf("?") + 1)
                    oSqlCmd.Parameters.AddWithValue("@p" & lIndex, oValue)
                    lIndex = lIndex + 1
                Next
                oSqlCmd.CommandText = sSql

                Dim oDs As New SqlCeDataAdapter(oSqlCmd)

                pRowSet = New DataSet
                oDs.Fill(pRowSet)


                bSuccess = True
                Return bSuccess
            Catch ex As Exception
                ' Only a closed connection triggers recovery: it is reopened with a fresh
                ' transaction, and on the first failure the loop runs the query again. If Open
                ' itself throws, that exception leaves the method.
                If m_cn.State = ConnectionState.Closed Then
                    m_cn.Open()
                    BeginTransaction()
                    If Not bErr Then
                        bErr = True
                        bRetry = True
                        Continue Do
                    End If
                End If
                ' Reached on a second failure or when the connection was still open; after a
                ' second failure on a closed connection, the reconnect above has already run, so
                ' this rolls back the new, empty transaction.
                RollbackTransaction()
                ' Unlike AccessDBClass, sErrInfo is always used as a plain prefix to the exception
                ' text, and a message is always shown.
                MessageBox.Show(sErrInfo & ex.Message, "数据操作", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            Finally
                ' Runs on every exit but the one into the retry, so each call consumes the parameter
                ' list.
                If bRetry Then
                    bRetry = False
                Else
                    SqlParameters.Clear()
                End If
            End Try
        Loop
    End Function

    Public Function ExecSQLPara(ByVal sSql As String, ByVal bCommit As Boolean, ByVal sErrInfo As String, Optional ByVal CmdType As CommandType = CommandType.Text) As Boolean
        Dim bErr As Boolean = False
        Dim bRetry As Boolean = False
        Dim sBaseSql As String = sSql
        Do
            Try

                Dim bSuccess As Boolean = False

                Dim lIndex As Integer = 1
                sSql = sBaseSql
                oSqlCmd.Parameters.Clear()
                For Each oValue As Object In SqlParameters

                    sSql = sSql.Substring(0, sSql.IndexOf("?")) & "@p" & lIndex & sSql.Substring(sSql.IndexOf("?") + 1)
                    oSqlCmd.Parameters.AddWithValue("@p" & lIndex, oValue)
                    lIndex = lIndex + 1
                Next
                oSqlCmd.CommandText = sSql

                oSqlCmd.ExecuteNonQuery()

                If bCommit Then
                    ' CommitTransaction also begins the next transaction, so a throw from either
                    ' step enters the Catch below.
                    CommitTransaction()
                End If

                bSuccess = True
                Return bSuccess
            Catch ex As Exception
                ' Same recovery as QueryInterfacePara: after a reconnect the statement runs again
                ' in the new transaction, and the commit is repeated if bCommit was set.
                If m_cn.State = ConnectionState.Closed Then
                    m_cn.Open()
                    BeginTransaction()

                    If Not bErr Then
                        bErr = True
                        bRetry = True
                        Continue Do
                    End If
                End If
                RollbackTransaction()
                MessageBox.Show(sErrInfo & ex.Message, "数据操作", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            Finally
                ' Keeping the values on retry lets the repeated pass bind the same parameters.
                If bRetry Then
                    bRetry = False
                Else
                    SqlParameters.Clear()
                End If
            End Try
        Loop
    End Function

End Class
