''' <summary>
''' 数据库查询
''' </summary>
Public Module AzDB
    ''' <summary>
    ''' 读取整张表(Select * From 表名)
    ''' </summary>
    Public Function GetTable(ByVal db As DbClass, ByVal tableName As String) As DataTable
        ' A failed read gives an empty table, never Nothing, so callers can loop over Rows
        ' directly.
        Return GetTableBySql(db, "Select * From " & tableName)
    End Function

    ''' <summary>
    ''' 执行查询语句，SQL中的"?"依次取db.SqlParameters的值；查询失败时(DbClass已提示)返回空表
    ''' </summary>
    Public Function GetTableBySql(ByVal db As DbClass, ByVal sql As String) As DataTable
        Dim ds As DataSet = Nothing
        ' AndAlso skips ds on failure; a query returning no table also yields the empty one.
        If db.QueryInterfacePara(sql, ds, "读取数据失败：") AndAlso ds.Tables.Count > 0 Then
            Return ds.Tables(0)
        End If
        Return New DataTable
    End Function
End Module
