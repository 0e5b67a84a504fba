' Stores a refrigerant pipe table where each row pairs a gas pipe diameter with a liquid pipe
' diameter. Rows are ordered by gas diameter. The table model loads rows from the Gas and Fluid
' attributes of XML child elements and writes them back as a Parameter element with Diameter
' children. It also appends new rows above the current largest sizes. It can look up either
' diameter from the other within a 0.1 tolerance.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Serialization
Imports GardaTro.AzEnum
Imports GardaTro.CxFuncEx

Namespace AzData.CalcParameter

    ''' <summary>
    ''' 空调冷媒管管径表的一行
    ''' </summary>
    <XmlRoot("Diameter")>
    Public Class AirConditionPipeDataA
        Implements IComparable(Of AirConditionPipeDataA)


        ''' <summary>
        ''' These defaults are what a new row keeps, including the first row Add creates on an empty
        ''' table.
        ''' </summary>
        Private _gasDiameter As Double = 15.9
        Private _fluidDiameter As Double = 9.5
#Region "属性"

        ''' <summary>气管管径(mm)</summary>
        <DisplayName("气管管径(mm)")>
        <XmlAttribute("Gas")>
        Public Property GasDiameter() As Double
            Get
                Return _gasDiameter
            End Get
            Set(value As Double)
                ' Zero or negative values are ignored without error, so the previous value,
                ' possibly the default, stays in place.
                If value > 0 Then
                    _gasDiameter = value
                End If
            End Set
        End Property

        ''' <summary>液管管径</summary>
        <XmlAttribute("Fluid")>
        <DisplayName("液管管径")>
        Public Property FluidDiameter() As Double
            Get
                Return _fluidDiameter
            End Get
            Set(value As Double)
                If value > 0 Then
                    _fluidDiameter = value
                End If
            End Set
        End Property

#End Region

        Function CompareTo(other As AirConditionPipeDataA) As Integer Implements IComparable(Of AirConditionPipeDataA).CompareTo
            ' Orders by gas diameter only; rows with equal gas diameters compare as 0, and
            ' List.Sort does not keep their relative order.
            Return GasDiameter.CompareTo(other.GasDiameter)
        End Function
    End Class

    ''' <summary>
    ''' 【类型A】空调冷媒管管径表
    ''' </summary>
    <XmlRoot("Parameter")>
    Partial Public Class AirConditionPipeModelA
        Inherits AzProjConfigModel

        Private _dataItems As New List(Of AirConditionPipeDataA)

        Protected Overrides ReadOnly Property DataItems As IList
            Get
                Return _dataItems
            End Get
        End Property

        Public Overrides ReadOnly Property DataName As String
            Get
                Return "冷媒管径"
            End Get
        End Property

        Protected Overrides ReadOnly Property DataType As Type
            Get
                Return GetType(AirConditionPipeDataA)
            End Get
        End Property

        Public Overrides ReadOnly Property FormatType As String
            Get
                Return "A"
            End Get
        End Property

        Public Overrides Function InitByXmlNode(nodeXml As XmlElement) As Boolean
            Dim row As AirConditionPipeDataA
            Try
                ' Declaring the loop variable As XmlElement makes any non-element child, such as a
                ' comment, throw InvalidCastException, which the Catch turns into False.
                For Each childNode As XmlElement In nodeXml.ChildNodes
                    row = New AirConditionPipeDataA
                    ' A missing or non-numeric attribute makes CDbl throw, so the method returns
                    ' False; rows added before the failure stay in the list.
                    row.GasDiameter = CDbl(childNode.GetAttribute("Gas"))
                    row.FluidDiameter = CDbl(childNode.GetAttribute("Fluid"))
                    ' Appends to whatever rows are already held; the list is not cleared first.
                    _dataItems.Add(row)
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' With rows (15.9, 9.5) and (19.1, 12.7) the new row gets 24.1 and 17.7; each maximum is
        ''' taken separately, so the two can come from different rows, and the returned index is
        ''' always that of the appended last row.
        ''' </summary>
        Public Function Add() As Integer
            Dim obj As New AirConditionPipeDataA
            If _dataItems.Count > 0 Then
                '获取Gas和Fluid的最大值
                Dim maxGas As Double = _dataItems.Max(Function(dataObj) dataObj.GasDiameter)
                Dim maxFluid As Double = _dataItems.Max(Function(dataObj) dataObj.FluidDiameter)
                obj.GasDiameter = maxGas + 5
                obj.FluidDiameter = maxFluid + 5
            End If
            _dataItems.Add(obj)
            Return _dataItems.Count - 1
        End Function

        ''' <summary>
        ''' 通过液管管径获取气管管径
        ''' </summary>
        ''' <param name="fluidDiameter">液管管径</param>
        ''' <returns>气管管径，如果无匹配值则返回-1</returns>
        Public Function GetGasDiameter(fluidDiameter As Double) As Double
            For Each RowItem As AirConditionPipeDataA In _dataItems
                ' The first row in list order within 0.1 mm wins, so with 9.5 in the table a query
                ' of 9.52 matches it; order after Sort decides ties.
                If Math.Abs(RowItem.FluidDiameter - fluidDiameter) < 0.1 Then
                    Return RowItem.GasDiameter
                End If
            Next
            Return -1
        End Function

        ''' <summary>
        ''' 通过气管管径获取液管管径
        ''' </summary>
        ''' <param name="gasDiameter">气体管径</param>
        ''' <returns>气液管径，如果无匹配值则返回-1</returns>
        Public Function GetFluidDiameter(gasDiameter As Double) As Double
            For Each RowItem As AirConditionPipeDataA In _dataItems
                ' Same first-match rule with the 0.1 tolerance, applied to the gas diameter.
                If Math.Abs(RowItem.GasDiameter - gasDiameter) < 0.1 Then
                    Return RowItem.FluidDiameter
                End If
            Next
            Return -1
        End Function

        Public Overrides Sub Sort()
            _dataItems.Sort()
        End Sub

        Friend Overrides Sub ReadXmlNode(nodeXml As XmlElement)
            ' Unlike InitByXmlNode this also reads CodeName and has no Try, so a bad attribute's
            ' conversion exception reaches the caller.
            Me.CodeName = nodeXml.GetAttribute("CodeName")

            Dim obj As AirConditionPipeDataA
            For Each childNode As XmlElement In nodeXml.ChildNodes
                obj = New AirConditionPipeDataA
                obj.GasDiameter = CDbl(childNode.GetAttribute("Gas"))
                obj.FluidDiameter = CDbl(childNode.GetAttribute("Fluid"))
                _dataItems.Add(obj)
            Next
        End Sub

        Friend Overrides Sub WriteXmlNode(nodeParent As XmlElement)
            ' The element is created in the parent's owner document, and DataName, FormatType and
            ' CodeName are written so the table can be recognised and CodeName read back by
            ' ReadXmlNode.
            Dim nodeThis As XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
            nodeThis.SetAttribute("DataName", DataName)
            nodeThis.SetAttribute("FormatType", FormatType)
            nodeThis.SetAttribute("CodeName", CodeName)

            Dim nodeChild As XmlElement
            For Each obj As AirConditionPipeDataA In _dataItems
                nodeChild = nodeParent.OwnerDocument.CreateElement("Diameter")
                ' Double.ToString and the CDbl used when reading both follow the current culture,
                ' so a file is read back as written only under a culture with the same decimal
                ' separator.
                nodeChild.SetAttribute("Gas", obj.GasDiameter.ToString)
                nodeChild.SetAttribute("Fluid", obj.FluidDiameter.ToString)
                nodeThis.AppendChild(nodeChild)
            Next

            nodeParent.AppendChild(nodeThis)
        End Sub
    End Class

End Namespace
