' Holds one rule read from the bill–quota match library and tests component properties against it.
' The rule has a name keyword, property conditions and candidate item ids. IsMatch first checks
' the keyword against the 构件名称 entry. It then evaluates each condition in turn by building an
' expression string and passing it to StrOperate.CalcLogicExpression. A missing key or a failed
' evaluation ends in the catch block, so the result is False rather than an exception.
Imports GardaTro.AzData
Namespace AzData
''' <summary>
''' 清单定额匹配记录的库查询所得规则数据
''' </summary>
''' <remarks></remarks>
Public Structure BillQuotaMatchConditionData

    ''' <summary>
    ''' 构件类型
    ''' </summary>
    ''' <remarks></remarks>
    Private _componentType As AzEnum.AzComponentType
    Public ReadOnly Property ComponentType As AzEnum.AzComponentType
        Get
            Return _componentType
        End Get
    End Property

    ''' <summary>
    ''' 用于匹配构件名称的关键词
    ''' </summary>
    ''' <remarks></remarks>
    Private _keyword As String
    Public ReadOnly Property Keyword As String
        Get
            Return _keyword
        End Get
    End Property

    ''' <summary>
    ''' 用于匹配设置规格型号的属性条件
    ''' </summary>
    ''' <remarks></remarks>
    Private _conditions() As KeyValuePair(Of String, String)
    Public ReadOnly Property Conditions() As KeyValuePair(Of String, String)()
        Get
            Return _conditions
        End Get
    End Property

    ''' <summary>
    ''' 符合属性条件的清单项目Id:不得超过1个
    ''' </summary>
    ''' <remarks></remarks>
    Private _itemIds() As Integer
    Public ReadOnly Property ItemIds As Integer()
        Get
            Return _itemIds
        End Get
    End Property

    Friend Sub New(componentType As AzEnum.AzComponentType, keyword As String, conditions() As KeyValuePair(Of String, String), itemIds() As Integer)
        _componentType = componentType
        _conditions = conditions
        _itemIds = itemIds
        ' An empty keyword leaves _keyword as Nothing, and IsMatch then skips the name check
        ' entirely.
        If Not String.IsNullOrEmpty(keyword) Then
            _keyword = keyword
        End If
    End Sub

    ''' <summary>
    ''' 判断指定构件属性是否符合当前设置的规则
    ''' </summary>
    ''' <param name="dicProperty">构件属性字典</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsMatch(dicProperty As Dictionary(Of String, String)) As Boolean
        Try
            '匹配关键词
            If Me._keyword IsNot Nothing AndAlso Not StrOperate.IsContain(dicProperty("构件名称"), _keyword) Then
                Return False
            ElseIf Me._conditions Is Nothing Then
                Return True
            End If
            '匹配属性条件
            For Each itemCondition As KeyValuePair(Of String, String) In _conditions
                ' A quoted condition compares strings, so the property value is wrapped in quotes
                ' too: property "DN25" and condition "='DN25'" give "'DN25'='DN25'".
                If itemCondition.Value.Contains("'") Then '字符串类型的属性比较大小
                    If Not StrOperate.CalcLogicExpression("'" & dicProperty(itemCondition.Key) & "'" & itemCondition.Value) Then
                        Return False
                    End If
                ElseIf Not StrOperate.CalcLogicExpression(dicProperty(itemCondition.Key) & itemCondition.Value) Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception '属性缺失，返回false
            Return False
        End Try
    End Function
End Structure
End Namespace
