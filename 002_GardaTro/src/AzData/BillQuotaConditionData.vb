Namespace AzData
''' <summary>
''' The match rules of the bill and quota libraries, read from Az_Cpt_BillCondition and
''' Az_Cpt_QuotaCondition for the library's province (Province_List.ID) and year.
''' </summary>
Partial Public Class BillQuotaDataManager

    Private Sub LoadBillConditionData(ByVal sysDB As DbClass)
        Me.dicBillCondition.Clear()
        If String.IsNullOrEmpty(Me.BillTag) Then Return
        LoadConditionData(sysDB, "Az_Cpt_BillCondition", Me.BillProvince, Me.BillYear, Me.dicBillCondition)
    End Sub

    Private Sub LoadQuotaConditionData(ByVal sysDB As DbClass)
        Me.dicQuotaCondition.Clear()
        If String.IsNullOrEmpty(Me.QuotaTag) Then Return
        LoadConditionData(sysDB, "Az_Cpt_QuotaCondition", Me.QuotaProvince, Me.QuotaYear, Me.dicQuotaCondition)
    End Sub

    ''' <summary>
    ''' Rows are read in ID order and grouped per component type in that order. A row whose
    ''' ComponentType is not an AzComponentType name is skipped. Conditions is empty or
    ''' "属性名|条件;属性名|条件"; ItemIds is "12" or "12,15".
    ''' </summary>
    Private Sub LoadConditionData(ByVal sysDB As DbClass, ByVal tableName As String, ByVal province As AzEnum.Province, ByVal year As UInt16,
                                  ByVal dicCondition As Dictionary(Of AzEnum.AzComponentType, BillQuotaMatchConditionData()))
        ' GetProvinceId runs its own query, which consumes SqlParameters, so it comes first.
        Dim provinceId As Integer = GetProvinceId(province.ToString)
        sysDB.SqlParameters.Add(provinceId)
        sysDB.SqlParameters.Add(CInt(year))
        Dim dTable As DataTable = AzDB.GetTableBySql(sysDB, "Select ComponentType,Keyword,Conditions,ItemIds From " & tableName & " Where ProvinceId=? And Year=? Order By ID")

        Dim dicRules As New Dictionary(Of AzEnum.AzComponentType, List(Of BillQuotaMatchConditionData))
        For Each dRow As DataRow In dTable.Rows
            Dim typeName As String = dRow("ComponentType").ToString
            If Not [Enum].IsDefined(GetType(AzEnum.AzComponentType), typeName) Then Continue For
            Dim componentType As AzEnum.AzComponentType = [Enum].Parse(GetType(AzEnum.AzComponentType), typeName)

            Dim conditions() As KeyValuePair(Of String, String) = Nothing
            Dim conditionText As String = dRow("Conditions").ToString
            If conditionText.Length > 0 Then
                Dim lisCondition As New List(Of KeyValuePair(Of String, String))
                For Each item As String In conditionText.Split(";"c)
                    If item.Trim.Length = 0 Then Continue For
                    Dim parts() As String = item.Split({"|"c}, 2)
                    lisCondition.Add(New KeyValuePair(Of String, String)(parts(0).Trim, parts(1).Trim))
                Next
                conditions = lisCondition.ToArray
            End If

            Dim strIds() As String = dRow("ItemIds").ToString.Split(","c)
            Dim itemIds(strIds.Length - 1) As Integer
            For i As Integer = 0 To strIds.Length - 1
                itemIds(i) = CInt(strIds(i))
            Next

            If Not dicRules.ContainsKey(componentType) Then dicRules.Add(componentType, New List(Of BillQuotaMatchConditionData))
            dicRules(componentType).Add(New BillQuotaMatchConditionData(componentType, dRow("Keyword").ToString, conditions, itemIds))
        Next
        dTable.Dispose()

        For Each rule As KeyValuePair(Of AzEnum.AzComponentType, List(Of BillQuotaMatchConditionData)) In dicRules
            dicCondition.Add(rule.Key, rule.Value.ToArray)
        Next
    End Sub

End Class
End Namespace
