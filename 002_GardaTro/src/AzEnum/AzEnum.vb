Namespace AzEnum

    ''' <summary>指定电气类型。</summary>
    Public Enum ElectricalSystem
        ''' <summary>动力配电</summary>
        动力
        ''' <summary>照明</summary>
        照明插座
        ''' <summary>消防电力</summary>
        消防
        ''' <summary>防雷接地</summary>
        防雷接地
        ''' <summary>应急照明</summary>
        应急
        ''' <summary>视频监视</summary>
        监视
        ''' <summary>通讯</summary>
        通讯
        ''' <summary>消防自动报警</summary>
        报警
        ''' <summary>广播系统</summary>
        广播
        ''' <summary>综合布线</summary>
        布线
        ''' <summary>公共天线</summary>
        天线
        ''' <summary>计算机网络</summary>
        网络
        ''' <summary>一键通报警</summary>
        一键通
    End Enum

    ''' <summary>指定电气所用布线类型。</summary>
    Public Enum CableType
        ''' <summary>电力电缆</summary>
        电力
        ''' <summary>控制电缆</summary>
        控制
        ''' <summary>同轴电缆</summary>
        同轴
        ''' <summary>双绞线缆</summary>
        双绞
        ''' <summary>DSL终端器</summary>
        终端
    End Enum


    ''' <summary>
    ''' Members take the values 0 to 3 in declaration order, so inserting or reordering one changes
    ''' the number behind every member after it.
    ''' </summary>
    Public Enum FormulaKeyword
        ''' <summary>权重值</summary>
        QuanZhong
        ''' <summary>单位成本</summary>
        DanWeiChengBen
        ''' <summary>成本行</summary>
        ChengBenHang
        ''' <summary>取整</summary>
        Int
    End Enum

    ''' <summary>指定成本分析类型。</summary>
    Public Enum CostType
        ''' <summary>桥架</summary>
        桥架
        ''' <summary>管道</summary>
        管道
        ''' <summary>塔架</summary>
        塔架
        ''' <summary>布线</summary>
        布线
        ''' <summary>布管</summary>
        布管
        ''' <summary>主材</summary>
        主材
        ''' <summary>模型灯</summary>
        模型灯
        ''' <summary>综合单价</summary>
        综合单价
    End Enum

    ''' <summary>指定图层对象所属的专业工程。</summary>
    Public Enum LayerFrom
        ''' <summary>给排水</summary>
        水暖
        ''' <summary>消防</summary>
        消防
        ''' <summary>通风</summary>
        通风
        ''' <summary>电气</summary>
        电气
    End Enum
End Namespace
