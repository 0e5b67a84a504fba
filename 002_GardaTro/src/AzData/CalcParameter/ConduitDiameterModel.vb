' Keeps the table of nominal diameters (DN) and their matching outside diameters (DE), and
' converts between the two. ConduitDiameterModelA owns a flat list of entries, which it loads from
' Diameter elements carrying DN and DE attributes and writes back in the same shape. Both
' conversions search the list in order with a 0.1 tolerance.
Imports GardaTro.AzData
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace AzData.CalcParameter


    ''' <summary>
    ''' 表示管道配置信息
    ''' </summary>
    <XmlRoot("Diameter")>
    Public Class ConduitDiameterDataA
        Implements IComparable(Of ConduitDiameterDataA)

        ''' <summary>
        ''' A fresh entry keeps these defaults of DN 15 and DE 22, as does an entry whose XML value
        ''' is zero or negative.
        ''' </summary>
        Private _nominalDiameter As Double = 15.0#
        Private _outsideDiameter As Double = 22.0#

        ''' <summary>
        ''' 获取或设置公称直径(DN,mm)
        ''' </summary>
        <XmlAttribute("DN"), DisplayName("公称直径(mm)")>
        Public Property NominalDiameter() As Double
            Get
                Return Me._nominalDiameter
            End Get
            Set(value As Double)
                ' Zero or negative values are ignored without error, here and in the DE setter.
                If value > 0 Then
                    Me._nominalDiameter = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' 获取或设置外径(DE,mm)
        ''' </summary>
        <XmlAttribute("DE"), DisplayName("外径(mm)")>
        Public Property OutsideDiameter() As Double
            Get
                Return Me._outsideDiameter
            End Get
            Set(value As Double)
                If value > 0 Then
                    Me._outsideDiameter = value
                End If
            End Set
        End Property

#Region "IComparable(Of ConduitDiameterData) Interface"

        Private Function IComparable_compareTo(other As ConduitDiameterDataA) As Integer Implements IComparable(Of ConduitDiameterDataA).CompareTo
            ' Orders entries by ascending DN for Sort.
            Return Me._nominalDiameter.CompareTo(other._nominalDiameter)
        End Function

#End Region


    End Class

    ''' <summary>
    ''' 表示管道管径数据模型
    ''' </summary>
    <XmlRoot("Parameter")>
    Partial Public Class ConduitDiameterModelA
        Inherits AzProjConfigModel

        ''' <summary>
        ''' The lookups return the first matching entry, so when DN values repeat only the earliest
        ''' one counts.
        ''' </summary>
        Private _dataItems As New List(Of ConduitDiameterDataA)

        Protected Overrides ReadOnly Property DataItems() As System.Collections.IList
            Get
                Return Me._dataItems
            End Get
        End Property

        Public Overrides ReadOnly Property DataName() As String
            Get
                Return "管道管径"
            End Get
        End Property

        Protected Overrides ReadOnly Property DataType() As System.Type
            Get
                Return GetType(ConduitDiameterDataA)
            End Get
        End Property

        Public Overrides ReadOnly Property FormatType() As String
            Get
                Return "A"
            End Get
        End Property

        ''' <summary>
        ''' Appends to any items already loaded. DN and DE are parsed with CDbl under the current
        ''' culture, and values that are not positive leave the defaults.
        ''' </summary>
        Public Overrides Function InitByXmlNode(ByVal nodeXml As System.Xml.XmlElement) As Boolean
            Dim nodeData As Xml.XmlElement
            nodeData = CType(nodeXml.FirstChild, Xml.XmlElement)
            ' Only the first child is checked for DN and DE. A later child missing either makes
            ' CDbl throw. A node with no children adds no items, and a non-element first child
            ' throws instead of returning False.
            If nodeData IsNot Nothing AndAlso Not (nodeData.HasAttribute("DN") AndAlso nodeData.HasAttribute("DE")) Then
                Return False
            End If

            For Each nodeData In nodeXml.ChildNodes
                Dim itemData As New ConduitDiameterDataA
                itemData.NominalDiameter = CDbl(nodeData.GetAttribute("DN"))
                itemData.OutsideDiameter = CDbl(nodeData.GetAttribute("DE"))
                Me._dataItems.Add(itemData)
            Next
            Return True
        End Function

        ''' <summary>
        ''' 创建新的管径项并返回索引号
        ''' </summary>
        Public Function Add() As Integer
            Dim itemData As New ConduitDiameterDataA
            If Me._dataItems.Count > 0 Then
                ' A new item continues from the largest DN: with a largest DN of 100 it gets DN
                ' 110 and DE 115, the DE being derived from that DN, not from any existing DE. An
                ' empty list gives the defaults 15 and 22.
                Dim maxDN As Double = (From itmX As ConduitDiameterDataA In Me._dataItems Select itmX.NominalDiameter).Max
                itemData.NominalDiameter = maxDN + 10
                itemData.OutsideDiameter = maxDN + 15
            End If
            Me._dataItems.Add(itemData)
            ' The new item is last, so its index is Count - 1 until Sort reorders the list.
            Return Me._dataItems.Count - 1
        End Function

        ''' <summary>
        ''' 根据公称直径获取对应的管道外径值
        ''' </summary>
        ''' <param name="normalDiameter">公称直径(DN)</param>
        ''' <returns>返回外径,失败则返回负值</returns>
        ''' <remarks>失败时返回负数</remarks>
        Public Function GetOutsideDiameter(ByVal normalDiameter As Double) As Double
            For Each itemData As ConduitDiameterDataA In Me._dataItems
                ' Matches within 0.1, so 25.05 finds DN 25. The first match in list order wins,
                ' and -1 means no entry matched.
                If Math.Abs(itemData.NominalDiameter - normalDiameter) < 0.1 Then
                    Return itemData.OutsideDiameter
                End If
            Next
            Return -1.0#
        End Function

        ''' <summary>
        ''' 根据管道外径数据，查询对应的公称直径
        ''' </summary>
        ''' <returns>返回公称直径,失败则返回负值</returns>
        ''' <remarks>失败时返回负数</remarks>
        Public Function GetNormalDiameter(ByVal outsideDiameter As Double) As Double
            For Each itemData As ConduitDiameterDataA In Me._dataItems
                ' The same tolerance search in the other direction; for example, an outside
                ' diameter of 32.04 finds the entry with DE 32.
                If Math.Abs(itemData.OutsideDiameter - outsideDiameter) < 0.1 Then
                    Return itemData.NominalDiameter
                End If
            Next
            Return -1.0#
        End Function

        ''' <summary>
        '''对象中的数据项进行排序
        ''' </summary>
        Public Overrides Sub Sort()
            Me._dataItems.Sort()
        End Sub

        ''' <summary>
        ''' Works like InitByXmlNode without the first-child check, appending items and taking
        ''' CodeName from the node. A missing DN or DE makes CDbl throw to the caller, and a
        ''' non-element child fails the cast in the loop.
        ''' </summary>
        Friend Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement)
            Me.CodeName = nodeXml.GetAttribute("CodeName")
            Dim dataItem As ConduitDiameterDataA
            For Each nodeData As Xml.XmlElement In nodeXml.ChildNodes
                dataItem = New ConduitDiameterDataA
                dataItem.NominalDiameter = CDbl(nodeData.GetAttribute("DN"))
                dataItem.OutsideDiameter = CDbl(nodeData.GetAttribute("DE"))
                Me._dataItems.Add(dataItem)
            Next
        End Sub

        Friend Overrides Sub WriteXmlNode(nodeParent As System.Xml.XmlElement)
            Dim nodeData As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
            nodeData.SetAttribute("DataName", Me.DataName)
            nodeData.SetAttribute("FormatType", Me.FormatType)
            nodeData.SetAttribute("CodeName", Me.CodeName)

            For Each dataItem As ConduitDiameterDataA In Me._dataItems
                Dim nodeItem As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Diameter")
                ' ToString formats with the current culture, which matches the CDbl parsing used
                ' when the node is read.
                nodeItem.SetAttribute("DN", dataItem.NominalDiameter.ToString)
                nodeItem.SetAttribute("DE", dataItem.OutsideDiameter.ToString)
                nodeData.AppendChild(nodeItem)
            Next
            nodeParent.AppendChild(nodeData)
        End Sub

    End Class
End Namespace
