''' <summary>
''' 公共数据
''' </summary>
Public Module AzCommonData
    ''' <summary>
    ''' 物量合并的构件类型：这些构件拆分为子构件(配管与配线、气管与液管)汇总
    ''' </summary>
    Public ReadOnly HashCombineCptType As New HashSet(Of AzEnum.AzComponentType) From {AzEnum.AzComponentType.配线配管, AzEnum.AzComponentType.桥架配线, AzEnum.AzComponentType.冷媒管}
End Module
