' Holds spray-pipe diameter parameters: each row maps a sprinkler-count range within a risk level
' to a pipe diameter. The model keeps the rows in a list. It loads them either from a nested
' library layout (InitByXmlNode: risk-level elements containing Diameter elements) or from a flat
' saved layout (ReadXmlNode). WriteXmlNode writes the flat layout with the same attribute names
' ReadXmlNode reads, so saved data round-trips. Sort orders rows by start count only. Range
' setters enforce start ≤ end by ignoring values that would break it. For that reason, both
' loaders set EndCount before StartCount.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization
Imports GardaTro.AzEnum
Namespace AzData.CalcParameter
''' <summary>
''' 喷淋管径计算参数单行数据结构
''' </summary>
''' <remarks></remarks>
<XmlRoot("Diameter")>
Public Class SprayConduitDiameterDataA : Implements IComparable(Of SprayConduitDiameterDataA)
    ''' <summary>
    ''' 喷淋的危险级别
    ''' </summary>
    ''' <remarks></remarks>
    <XmlAttribute("RiskLevel")>
    <Description("喷淋系统所属的危险等级")>
    <DisplayName("危险等级")>
    Public Property RiskLevel As SprayRiskLevel = SprayRiskLevel.轻危险级

    Private _startSprinklerCount As UInt16 = 0

    <XmlAttribute("StartCount")>
    <Browsable(False)>
    Public Property StartSprinklerCount As UInt16
        Get
            Return _startSprinklerCount
        End Get
        Set(value As UInt16)
            ' A start above the current end is silently dropped, keeping start ≤ end.
            If value <= _endSprinklerCount Then
                _startSprinklerCount = value
            End If
        End Set
    End Property

    Private _endSprinklerCount As UInt16 = 1

    <XmlAttribute("EndCount")>
    <Browsable(False)>
    Public Property EndSprinklerCount As UInt16
        Get
            Return _endSprinklerCount
        End Get
        Set(value As UInt16)
            ' An end below the current start is silently dropped.
            If value >= _startSprinklerCount Then
                _endSprinklerCount = value
            End If
        End Set
    End Property

    <XmlIgnore()>
    <Description("当前管径的喷淋管管径所适用的喷淋头个数范围")>
    <DisplayName("喷淋头个数")>
    Public Property CountRange As String
        Get
            ' A single-value range shows as "3"; start 0 and end 3 show as "0＜个数≤3".
            If _startSprinklerCount = _endSprinklerCount Then
                Return _startSprinklerCount.ToString()
            End If
            Return _startSprinklerCount & "＜个数≤" & _endSprinklerCount
        End Get
        Set(value As String)
            ' Bare digits such as "4" set both bounds to 4, giving a one-count range.
            If System.Text.RegularExpressions.Regex.IsMatch(value, "^\d+$") Then
                _startSprinklerCount = CUShort(value)
                _endSprinklerCount = CUShort(value)
                Return
            End If
            ' Groups A and C of ReValueRange give start and end; text that does not match is
            ' ignored, leaving both bounds unchanged.
            Dim match As Match = AzRegex.ReValueRange.Match(value.Trim)
            If match.Success Then
                If CUShort(match.Groups("A").Value) > CUShort(match.Groups("C").Value) Then
                    MessageBox.Show("终止值须大于等于起始值。", "提示")
                    Return
                Else
                    ' Assigns the backing fields directly, because going through the property
                    ' setters in either order could reject a valid new range against the old
                    ' bounds.
                    _startSprinklerCount = CUShort(match.Groups("A").Value)
                    _endSprinklerCount = CUShort(match.Groups("C").Value)
                End If
            End If
        End Set
    End Property

    Private _diameter As Double = 25.0

    <Description("当前喷淋头个数范围所确定的喷淋管管径值")>
    <XmlAttribute("Value")>
    <DisplayName("管径(mm)")>
    Public Property Diameter As Double
        Get
            Return _diameter
        End Get
        Set(value As Double)
            ' Zero or negative diameters are ignored, keeping the previous value (25 by default).
            If value > 0 Then
                _diameter = value
            End If
        End Set
    End Property

    '实现接口排序
    Private Function CompareTo(other As SprayConduitDiameterDataA) As Integer Implements IComparable(Of SprayConduitDiameterDataA).CompareTo
        ' Only the start count is compared, so rows of different risk levels with equal starts
        ' sort as equal.
        Return Me._startSprinklerCount.CompareTo(other._startSprinklerCount)
    End Function
End Class
''' <summary>
''' 喷淋管径计算参数对象，与喷淋设计规范相对应
''' </summary>
''' <remarks></remarks>
<XmlRoot("Parameter")>
Partial Public Class SprayConduitDiameterModelA : Inherits AzProjConfigModel

    Private _dataItems As New List(Of SprayConduitDiameterDataA)

    Protected Overrides ReadOnly Property DataItems As System.Collections.IList
        Get
            Return _dataItems
        End Get
    End Property

    Public Overrides ReadOnly Property DataName As String
        Get
            Return "喷淋管径"
        End Get
    End Property

    Protected Overrides ReadOnly Property DataType As Type
        Get
            Return GetType(SprayConduitDiameterDataA)
        End Get
    End Property

    Public Overrides ReadOnly Property FormatType As String
        Get
            Return "A"
        End Get
    End Property

    ''' <summary>
    ''' Any exception (unknown risk-level element name, non-numeric attribute) returns False, but
    ''' rows added before the failure stay in the list.
    ''' </summary>
    Public Overrides Function InitByXmlNode(nodeXml As System.Xml.XmlElement) As Boolean
        Try
            Me.CodeName = nodeXml.GetAttribute("规范名称")
            For Each nodeRiskLevel As XmlElement In nodeXml.ChildNodes
                Dim riskLevel As SprayRiskLevel = System.Enum.Parse(GetType(SprayRiskLevel), nodeRiskLevel.Name)
                For Each nodeDiameter As XmlElement In nodeRiskLevel.ChildNodes
                    Dim itemData As New SprayConduitDiameterDataA
                    itemData.RiskLevel = riskLevel
                    ' End goes first because the default end is 1: setting start 5 first would
                    ' fail 5 ≤ 1 and be dropped.
                    itemData.EndSprinklerCount = nodeDiameter.GetAttribute("EndCount")
                    itemData.StartSprinklerCount = nodeDiameter.GetAttribute("StartCount")
                    ' The attribute string is converted implicitly to Double, so empty or
                    ' non-numeric text throws.
                    itemData.Diameter = nodeDiameter.GetAttribute("Value")
                    _dataItems.Add(itemData)
                Next
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Overrides Sub Sort()
        _dataItems.Sort()
    End Sub

    ''' <summary>
    ''' Reads the flat layout produced by WriteXmlNode and appends to any rows already held.
    ''' </summary>
    Friend Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement)
        Me.CodeName = nodeXml.GetAttribute("CodeName")
        For Each nodeDiameter As XmlElement In nodeXml.ChildNodes
            Dim itemData As New SprayConduitDiameterDataA
            ' TryParse does not throw on unrecognised risk-level text.
            [Enum].TryParse(nodeDiameter.GetAttribute("RiskLevel"), itemData.RiskLevel)
            ' Same end-before-start order as InitByXmlNode, for the same reason.
            itemData.EndSprinklerCount = nodeDiameter.GetAttribute("EndCount")
            itemData.StartSprinklerCount = nodeDiameter.GetAttribute("StartCount")
            itemData.Diameter = nodeDiameter.GetAttribute("Value")
            _dataItems.Add(itemData)
        Next
    End Sub

    ''' <summary>
    ''' A Parameter element records DataName, FormatType and CodeName, then gets one Diameter child
    ''' per row in current list order.
    ''' </summary>
    Friend Overrides Sub WriteXmlNode(nodeParent As System.Xml.XmlElement)
        Dim nodeSelf As XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
        nodeSelf.SetAttribute("DataName", Me.DataName)
        nodeSelf.SetAttribute("FormatType", Me.FormatType)
        nodeSelf.SetAttribute("CodeName", Me.CodeName)
        For Each itemData As SprayConduitDiameterDataA In _dataItems
            Dim nodeDiameter As XmlElement = nodeParent.OwnerDocument.CreateElement("Diameter")
            nodeDiameter.SetAttribute("RiskLevel", itemData.RiskLevel.ToString())
            nodeDiameter.SetAttribute("StartCount", itemData.StartSprinklerCount.ToString())
            nodeDiameter.SetAttribute("EndCount", itemData.EndSprinklerCount.ToString())
            nodeDiameter.SetAttribute("Value", itemData.Diameter.ToString())
            nodeSelf.AppendChild(nodeDiameter)
        Next
        nodeParent.AppendChild(nodeSelf)
    End Sub
End Class
End Namespace
