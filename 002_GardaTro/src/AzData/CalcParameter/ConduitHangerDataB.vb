' Holds pipe-hanger conversion factors per pipe diameter, grouped under a pipe system type, as
' objects that XmlSerializer can map to attributes and repeated Factor elements. Each factor entry
' keeps a positive diameter and factor and sorts by diameter. Each system entry owns its list of
' factors and sorts by system type, so List.Sort at either level puts them in order.
Imports GardaTro.AzData
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace AzData.CalcParameter

    ''' <summary>
    ''' 管道在一定的管径条件下的支架换算系数数据
    ''' </summary>
    ''' <remarks>用于描述在某一个管径下的管道对应的支架换算系数</remarks>
    <XmlRoot("Factor")> _
    Public Class ConduitHangerDataB
        Implements IComparable(Of ConduitHangerDataB)

        ''' <summary>
        ''' These defaults stay in place when a zero or negative value is assigned, because both
        ''' setters ignore such input.
        ''' </summary>
        Private _diameter As UShort = 15
        Private _factor As Double = 0.316

        ''' <summary>
        ''' 获取或设置配管管径(mm)
        ''' </summary>
        <XmlAttribute("Diameter"), DisplayName("配管管径(mm)"),
         Description("适用当前支架换算系数的配管管径值，单位:mm")>
        Public Property Diameter() As UShort
            Get
                Return Me._diameter
            End Get
            Set(ByVal value As UShort)
                If value > 0 Then
                    Me._diameter = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' 获取或设置管道在上述管径下的支架换算系数
        ''' </summary>
        <XmlAttribute("Value"), DisplayName("系数"),
         Description("适用当前管径的管道换算支架换算系数")>
        Public Property Factor() As Double
            Get
                Return Me._factor
            End Get
            Set(ByVal value As Double)
                If value > 0 Then
                    Me._factor = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Orders factors by ascending diameter.
        ''' </summary>
        Private Function IComparable_CompareTo(ByVal other As ConduitHangerDataB) As Integer Implements IComparable(Of GardaTro.AzData.CalcParameter.ConduitHangerDataB).CompareTo
            Return Me._diameter.CompareTo(other._diameter)
        End Function

    End Class

    ''' <summary>
    ''' 表示管道支架配置数据模型对象
    ''' </summary>
    <XmlRoot("Sysmtem")>
    Public Class ConduitHangerSystemB
        Implements IComparable(Of ConduitHangerSystemB)

        ''' <summary>
        ''' A read-only property exposes this same list, and XmlElement("Factor") makes each entry a
        ''' Factor element directly under the system element, with no wrapper element.
        ''' </summary>
        Private _hangerFactorItem As New List(Of ConduitHangerDataB)
        Private _SystemType As AzEnum.AzSystemType = AzEnum.AzSystemType.给水

        ''' <summary>
        ''' 获取或设置当前支架换算系数所适用的管道系统类型
        ''' </summary>
        <DisplayName("系统"), XmlAttribute("Name"),
         Description("适用当前管道支架换算系数的管道系统类型。")>
        Public Property SystemType() As AzEnum.AzSystemType
            Get
                Return Me._SystemType
            End Get
            Set(ByVal value As AzEnum.AzSystemType)
                Me._SystemType = value
            End Set
        End Property

        ''' <summary>
        ''' 获取当前管道系统所使用的支架支撑系数信息
        ''' </summary>
        <XmlElement("Factor"), Browsable(False)>
        Public ReadOnly Property HangerFactorItem() As List(Of ConduitHangerDataB)
            Get
                Return Me._hangerFactorItem
            End Get
        End Property

        Private Function IComparable_CompareTo(ByVal other As ConduitHangerSystemB) As Integer Implements IComparable(Of GardaTro.AzData.CalcParameter.ConduitHangerSystemB).CompareTo
            ' Orders systems by the underlying value of the enum.
            Return Me.SystemType.CompareTo(other.SystemType)
        End Function
    End Class

End Namespace
