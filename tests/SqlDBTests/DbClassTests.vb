Imports System.IO
Imports SqlDB
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DbClassTests
    Private Shared Function NewDatabase() As DbClass
        ' A file of no bytes is an empty database.
        Dim file As String = Path.Combine(Path.GetTempPath(), "SqlDBTests-" & Guid.NewGuid().ToString("N") & ".sdf")
        IO.File.WriteAllBytes(file, {})
        Dim db As New DbClass
        db.DbLogin(file, "pwd")
        Assert.True(db.bLogin)
        ' A True second argument commits the statement at once. The uncommitted inserts below pass
        ' False.
        Assert.True(db.ExecSQLPara("Create Table Box(ID int, Name nvarchar(50), Width int, Reserve float)", True, ""))
        Return db
    End Function

    Private Shared Function Rows(db As DbClass, sql As String, ParamArray values() As Object) As DataTable
        For Each value As Object In values
            ' Queued values bind to the '?' placeholders by position, in the order they are added.
            db.SqlParameters.Add(value)
        Next
        Dim ds As DataSet = Nothing
        Assert.True(db.QueryInterfacePara(sql, ds, ""))
        Return ds.Tables(0)
    End Function

    <Fact>
    Public Sub InsertsWithParametersAndQueriesThemBack()
        Dim db As DbClass = NewDatabase()
        ' Width is passed as UShort to check that a non-Integer value binds to an int column. It
        ' reads back as 600.
        For Each row As Object() In {New Object() {1, "AL1", CUShort(500), 1.5}, New Object() {2, "AL2", CUShort(600), 2.25}}
            For Each value As Object In row
                db.SqlParameters.Add(value)
            Next
            Assert.True(db.ExecSQLPara("Insert Into Box(ID,Name,Width,Reserve) Values(?,?,?,?)", False, ""))
        Next
        ' Both inserts were sent with False, so this commit makes them visible together.
        db.CommitTransaction()

        ' Width > 100 and Name <> "AL9" hold for both rows, and ordering by ID puts AL2 second.
        Dim table As DataTable = Rows(db, "Select Name,Width,Reserve From Box Where Width>? And Name<>? Order By ID", 100, "AL9")
        Assert.Equal(2, table.Rows.Count)
        Assert.Equal("AL2", table.Rows(1)("Name"))
        Assert.Equal(600, CInt(table.Rows(1)("Width")))
        Assert.Equal(2.25, CDbl(table.Rows(1)("Reserve")))

        ' A closed connection is opened again, and the statement is tried once more with its values.
        db.Dispose()
        ' The value is queued before the connection is reopened and must still bind when the
        ' statement is retried.
        db.SqlParameters.Add("AL3")
        Using New ModalCloser()
            Assert.True(db.ExecSQLPara("Insert Into Box(ID,Name) Values(3,?)", True, ""))
        End Using
        Assert.Equal("AL3", Rows(db, "Select Name From Box Where ID=?", 3).Rows(0)("Name"))
        db.Dispose()
    End Sub

    <Fact>
    Public Sub AFailingStatementRollsBackUncommittedWorkOnly()
        Dim db As DbClass = NewDatabase()
        db.SqlParameters.Add("kept")
        Assert.True(db.ExecSQLPara("Insert Into Box(ID,Name) Values(1,?)", True, ""))
        db.SqlParameters.Add("pending")
        Assert.True(db.ExecSQLPara("Insert Into Box(ID,Name) Values(2,?)", False, ""))

        Using closer As New ModalCloser()
            ' A statement on a missing table returns False and shows one message box.
            Assert.False(db.ExecSQLPara("Insert Into NoSuchTable(ID) Values(3)", True, "失败："))
            Assert.Equal(1, closer.Closed)
        End Using

        Dim table As DataTable = Rows(db, "Select Name From Box")
        ' Only the committed "kept" row survives; the uncommitted "pending" insert was rolled back
        ' by the failure.
        Assert.Equal({"kept"}, table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Name"))))
        ' No values are left queued, so none can bind to a later statement.
        Assert.Equal(0, db.SqlParameters.Count)
    End Sub

    <Fact>
    Public Sub LoginToAMissingFileFails()
        Dim db As New DbClass
        Using closer As New ModalCloser()
            ' Unlike the zero-byte file used above, a path with no file makes login show a message
            ' box and leave bLogin False.
            db.DbLogin(Path.Combine(Path.GetTempPath(), "SqlDBTests-none-" & Guid.NewGuid().ToString("N") & ".sdf"), "pwd")
            Assert.Equal(1, closer.Closed)
        End Using
        Assert.False(db.bLogin)
    End Sub
End Class
