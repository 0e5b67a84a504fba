' Defines two formats of the 桥架支架 parameter set. In format A each item is a width range start < b
' ≤ end with a hanger type, a formula and its symbols. Its setters trim, upper-case and check
' input, and they show a message box instead of storing a bad value. Format B is a table of widths
' and conversion factors, looked up by exact width. Both models keep items in a private list
' exposed as DataItems, sort with the items' CompareTo, and read and write the same XmlElement
' layout.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Namespace AzData.CalcParameter

<XmlRoot("Hanger")> _
Public Class BridgeHangerDataA
    Implements ICloneable, IComparable(Of BridgeHangerDataA)

    Private _formula As String
    ''' <summary>
    ''' The defaults 0 and 1200 form the initial range. They matter because StartSize and EndSize
    ''' each check against the other's current value.
    ''' </summary>
    Private _startSize As UShort = 0
    Private _endSize As UShort = 1200
    Private _sizeType As String
    Private _hangerType As String
    Private _Symbols() As FormulaSymbol


    <Browsable(False)> _
    <XmlAttribute("SizeType")> _
    <DisplayName("尺寸类型")> _
    Public Property SizeType() As String
        Get
            Return _sizeType
        End Get
        Set(value As String)
            ' A blank value is ignored without a message and the previous size type is kept.
            value = value.Trim
            If Not String.IsNullOrEmpty(value) Then
                _sizeType = value
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DisplayName("起始尺寸(mm)")> _
    <XmlAttribute("StartSize")> _
    Public Property StartSize() As UShort
        Get
            Return _startSize
        End Get
        Set(value As UShort)
            ' A start equal to or above the current end is refused with a message; with the
            ' default end of 1200, setting StartSize to 1200 is rejected.
            If value < _endSize Then
                _startSize = value
            Else
                MessageBox.Show("起始尺寸需小于终止尺寸。", "提示")
            End If
        End Set
    End Property

    <Browsable(False)> _
    <DisplayName("终止尺寸(mm)")> _
    <XmlAttribute("EndSize")> _
   Public Property EndSize() As UShort
        Get
            Return _endSize
        End Get
        Set(value As UShort)
            ' The end must stay strictly above the current start; an equal value is refused.
            If value > _startSize Then
                _endSize = value
            Else
                MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
            End If
        End Set
    End Property

    <DisplayName("桥架宽度b(mm)")> _
     <XmlIgnore()> _
    Public Property SizeRange As String
        Get
            ' Start 0 and end 1200 render as "0＜b≤1200".
            Return _startSize & "＜b≤" & _endSize
        End Get
        Set(value As String)
            ' Groups A and C of the AzRegex.ReValueRange match are taken as start and end; text
            ' that does not match is ignored silently.
            Dim svalueTemp As Match = AzRegex.ReValueRange.Match(value.Trim)
            If svalueTemp.Success Then
                If IsNumeric(svalueTemp.Groups("C").Value) AndAlso CUShort(svalueTemp.Groups("A").Value) >= CInt(svalueTemp.Groups("C").Value) Then
                    MessageBox.Show("终止尺寸须大于起始尺寸。", "提示")
                Else
                    ' Both fields are set directly, skipping the StartSize/EndSize checks. This
                    ' lets one edit move a range past the current one, e.g. from 0–1200 to
                    ' 1500–1800, which StartSize alone would refuse.
                    _startSize = CUShort(svalueTemp.Groups("A").Value)
                    _endSize = CUShort(svalueTemp.Groups("C").Value)
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
<XmlElement("Symbol")> _
    Public Property Symbols As FormulaSymbol()
        Get
            Return _Symbols
        End Get
        Set(value As FormulaSymbol())
            _Symbols = value
        End Set
    End Property


    <XmlAttribute("Formula")> _
    <DisplayName("公式")> _
    Public Property Formula() As String
        Get
            Return _formula
        End Get
        Set(value As String)
            ' An empty formula is refused with a message and the old one kept.
            value = UCase(value.Trim)
            If value.Length = 0 Then
                MessageBox.Show("计算式不能为空。", "提示")
                Return
            End If
            ' With no symbols the formula is stored unchecked. Both loaders set Formula before
            ' filling Symbols, so loaded formulas always take this path.
            If Symbols Is Nothing Then
                Me._formula = value
                Return
            End If
            '检查表达式时使用假设值替代符号，可以略过数值检查而直接通过
            Dim symbolDic As New Dictionary(Of String, String)
            For Each symbol As FormulaSymbol In Symbols
                ' Dictionary.Add throws ArgumentException if two symbols share a name.
                symbolDic.Add(symbol.Name, "1")
            Next
            Dim v As Double = 0
            ' The formula is kept only when CalcSimpleStrValue3 reports success with the
            ' placeholder values; otherwise the previous formula stays.
            If StrOperate.CalcSimpleStrValue3(value, v, symbolDic) Then
                Me._formula = value
            Else
                MessageBox.Show("计算公式有误，检查是否存在未定义的符号或不合法的运算符组合。", "提示")
            End If
        End Set
    End Property

    <XmlAttribute("HangerType")> _
   Public Property HangerType As String
        Get
            Return _hangerType
        End Get
        Set(value As String)
            ' Stored trimmed and upper-cased; an empty name is refused with a message.
            value = UCase(value.Trim)
            If value.Length = 0 Then
                MessageBox.Show("支架类型名称不能为空", "提示")
            Else
                Me._hangerType = value
            End If
        End Set
    End Property


#Region "排序接口"
    Private Function CompareTo(ByVal other As BridgeHangerDataA) As Integer Implements IComparable(Of BridgeHangerDataA).CompareTo
        ' Orders ascending by start, then by end when starts are equal; 0–400 sorts before 0–600,
        ' and both sort before 400–800.
        Dim result As Integer = _startSize.CompareTo(other._startSize)
        If result = 0 Then
            result = _endSize.CompareTo(other._endSize)
        End If
        Return result
    End Function

#End Region

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Shallow copy that shares the Symbols array with the original, which is why
        ' BridgeHangerModelA.Add replaces that array.
        Return MemberwiseClone()
    End Function
End Class


<XmlRoot("Parameter")> _
Public Class BridgeHangerModelA
    Inherits AzProjConfigModel
    Private _dataItems As New List(Of BridgeHangerDataA)
    Protected Overrides ReadOnly Property DataItems As System.Collections.IList
        Get
            Return _dataItems
        End Get
    End Property
    Public Overrides ReadOnly Property DataName As String
        Get
            Return "桥架支架"
        End Get
    End Property

    Protected Overrides ReadOnly Property DataType As System.Type
        Get
            Return GetType(BridgeHangerDataA)
        End Get
    End Property

    Public Overrides ReadOnly Property FormatType As String
        Get
            Return "A"
        End Get
    End Property
    ''' <summary>
    ''' Appends a range after the largest current end, copying the first item's size type, hanger
    ''' type, formula and symbols. Returns the new index, or -1 when the list is empty and there is
    ''' nothing to copy.
    ''' </summary>
    Public Function Add() As Integer
        If _dataItems.Count = 0 Then
            Return -1
        End If
        Dim dataObj As BridgeHangerDataA = _dataItems.Item(0).Clone
        If dataObj.Symbols IsNot Nothing Then
            ' Fresh FormulaSymbol objects keep edits to the new item's symbols from changing the
            ' first item.
            Dim symbolsNew(dataObj.Symbols.Length - 1) As FormulaSymbol
            For index As Integer = 0 To dataObj.Symbols.Length - 1
                symbolsNew(index) = New FormulaSymbol()
                symbolsNew(index).Name = dataObj.Symbols(index).Name
                symbolsNew(index).Description = dataObj.Symbols(index).Description
                symbolsNew(index).Factor = dataObj.Symbols(index).Factor
            Next
            dataObj.Symbols = symbolsNew
        End If
        Dim m_endSize As Integer = Aggregate temp In _dataItems Into Max(temp.EndSize)
        ' EndSize is raised before StartSize because each setter checks the other. With a largest
        ' end of 600, the new item gets end 700 and then start 600. Setting the start first would
        ' be refused whenever the copied end is 600 or less.
        dataObj.EndSize = m_endSize + 100
        dataObj.StartSize = m_endSize
        ' Every existing start lies below its own end and so below the largest end, so the new
        ' start exceeds all others. A sorted list therefore stays sorted without calling Sort.
        _dataItems.Add(dataObj)
        Return _dataItems.Count - 1
    End Function
    ''' <summary>
    ''' Reads one child per range with SizeType, StartSize, EndSize, Formula and HangerType
    ''' attributes, plus Symbol children with Name, Description and Factor. Any exception returns
    ''' False, and items already added are kept.
    ''' </summary>
    Public Overloads Overrides Function InitByXmlNode(nodeXml As System.Xml.XmlElement) As Boolean
        Try
            CodeName = nodeXml.GetAttribute("规范名称")
            For Each brigdeTemp As XmlElement In nodeXml.ChildNodes
                Dim dataObj As New BridgeHangerDataA()
                dataObj.SizeType = brigdeTemp.GetAttribute("SizeType")
                ' EndSize goes first so that a start at or above the default end of 1200 is
                ' accepted when the file's end is higher. The strings convert implicitly to
                ' UShort, which throws on non-numeric text.
                dataObj.EndSize = brigdeTemp.GetAttribute("EndSize")
                dataObj.StartSize = brigdeTemp.GetAttribute("StartSize")
                dataObj.Formula = brigdeTemp.GetAttribute("Formula")
                dataObj.HangerType = brigdeTemp.GetAttribute("HangerType")
                ' With no symbol children this gives a zero-length array, not Nothing.
                ReDim dataObj.Symbols(brigdeTemp.ChildNodes.Count - 1)
                For index As Integer = 0 To brigdeTemp.ChildNodes.Count - 1
                    Dim xmlVariables As XmlElement = DirectCast(brigdeTemp.ChildNodes.Item(index), XmlElement)
                    dataObj.Symbols(index) = New FormulaSymbol()
                    dataObj.Symbols(index).Name = xmlVariables.GetAttribute("Name")
                    dataObj.Symbols(index).Description = xmlVariables.GetAttribute("Description")
                    dataObj.Symbols(index).Factor = CDbl(xmlVariables.GetAttribute("Factor"))
                Next
                _dataItems.Add(dataObj)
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
    ''' Reads the layout written by WriteXmlNode with the same setter order as InitByXmlNode, but
    ''' conversion errors are not caught here.
    ''' </summary>
    Friend Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement)
        CodeName = nodeXml.GetAttribute("CodeName")

        For Each brigdeTemp As XmlElement In nodeXml.ChildNodes
            Dim dataObj As New BridgeHangerDataA()
            dataObj.SizeType = brigdeTemp.GetAttribute("SizeType")
            dataObj.EndSize = brigdeTemp.GetAttribute("EndSize")
            dataObj.StartSize = brigdeTemp.GetAttribute("StartSize")
            dataObj.Formula = brigdeTemp.GetAttribute("Formula")
            dataObj.HangerType = brigdeTemp.GetAttribute("HangerType")
            Dim index As Integer = 0
            ReDim dataObj.Symbols(brigdeTemp.ChildNodes.Count - 1)
            For Each xmlVariables As XmlElement In brigdeTemp.ChildNodes
                Dim vt As New FormulaSymbol()
                vt.Name = xmlVariables.GetAttribute("Name")
                vt.Description = xmlVariables.GetAttribute("Description")
                vt.Factor = xmlVariables.GetAttribute("Factor")
                dataObj.Symbols(index) = vt
                index += 1
            Next
            _dataItems.Add(dataObj)
        Next
    End Sub
    Friend Overrides Sub WriteXmlNode(nodeParent As System.Xml.XmlElement)
        Dim nodeThis As XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
        nodeThis.SetAttribute("DataName", Me.DataName)
        nodeThis.SetAttribute("FormatType", Me.FormatType)
        nodeThis.SetAttribute("CodeName", Me.CodeName)

        For Each item As BridgeHangerDataA In Me._dataItems
            Dim elementVT As XmlElement = nodeParent.OwnerDocument.CreateElement("Formula")
            elementVT.SetAttribute("SizeType", item.SizeType)
            elementVT.SetAttribute("StartSize", item.StartSize.ToString)
            elementVT.SetAttribute("EndSize", item.EndSize.ToString)
            elementVT.SetAttribute("Formula", item.Formula)
            elementVT.SetAttribute("HangerType", item.HangerType)
            ' Items from either reader always have an array here, zero-length when there were no
            ' symbols.
            For Each simbol As FormulaSymbol In item.Symbols
                Dim varItem As XmlElement = nodeParent.OwnerDocument.CreateElement("Symbol")
                varItem.SetAttribute("Name", simbol.Name)
                varItem.SetAttribute("Description", simbol.Description)
                varItem.SetAttribute("Factor", simbol.Factor.ToString)
                elementVT.AppendChild(varItem)
            Next
            nodeThis.AppendChild(elementVT)
        Next
        nodeParent.AppendChild(nodeThis)
    End Sub

End Class

End Namespace


Namespace AzData.CalcParameter
<XmlRoot("Factor")> _
Public Class BridgeHangerDataB
    Implements IComparable(Of BridgeHangerDataB)

    ''' <summary>
    ''' Items created by Add start with width 50 and factor 0.353.
    ''' </summary>
    Private _factor As Double = 0.353
    Private _Width As UShort = 50

    <XmlAttribute("Width")> _
    <Description("桥架宽度值，单位：mm")> _
    <DisplayName("宽度")> _
    Public Property Width() As UShort
        Get
            Return _Width
        End Get
        Set(value As UShort)
            _Width = value
        End Set
    End Property
    <DisplayName("系数")> _
    <Description("当前桥架宽度值所对应的支吊架换算系数,该值必须为大于0的数值。")> _
    <XmlAttribute("Value")> _
    Public Property Factor() As Double
        Get
            Return _factor
        End Get
        Set(value As Double)
            ' Zero or negative factors are ignored without a message, keeping the previous value.
            If value > 0 Then
                _factor = value
            End If
        End Set
    End Property

#Region "排序接口"
    Private Function CompareTo(ByVal other As BridgeHangerDataB) As Integer Implements IComparable(Of BridgeHangerDataB).CompareTo
        ' Ascending by width only; List.Sort gives equal widths no defined order.
        Return Width.CompareTo(other.Width)
    End Function

#End Region
End Class

<XmlRoot("Parameter")>
Public Class BridgeHangerModelB
    Inherits AzProjConfigModel
    Private _dataItems As New List(Of BridgeHangerDataB)
    Protected Overrides ReadOnly Property DataItems As System.Collections.IList
        Get
            Return _dataItems
        End Get
    End Property
    Public Overrides ReadOnly Property DataName As String
        Get
            Return "桥架支架"
        End Get
    End Property
    Protected Overrides ReadOnly Property DataType As System.Type
        Get
            Return GetType(BridgeHangerDataB)
        End Get
    End Property
    Public Overrides ReadOnly Property FormatType As String
        Get
            Return "B"
        End Get
    End Property
    Public Overrides Function InitByXmlNode(nodeXml As System.Xml.XmlElement) As Boolean
        Try
            CodeName = nodeXml.GetAttribute("规范名称")
            For Each brigdeTemp As XmlElement In nodeXml.ChildNodes
                Dim dataObj As New BridgeHangerDataB()
                dataObj.Width = brigdeTemp.GetAttribute("Width")
                ' Non-numeric text throws and returns False. A non-positive factor is dropped by
                ' the setter, so the default 0.353 remains.
                dataObj.Factor = brigdeTemp.GetAttribute("Value")
                _dataItems.Add(dataObj)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The new width is the largest width plus 50, so widths 50 and 100 give 150; an empty list
    ''' gets the default 50. Appends without sorting and returns the new index.
    ''' </summary>
    Public Function Add() As Integer
        Dim dataObj As New BridgeHangerDataB
        If _dataItems.Count > 0 Then
            Dim m_endSize As Integer = Aggregate temp In _dataItems Into Max(temp.Width)
            dataObj.Width = m_endSize + 50
        End If
        _dataItems.Add(dataObj)
        Return _dataItems.Count - 1
    End Function
    ''' <summary>
    ''' Needs an exact width match, and the first match wins with no interpolation between rows.
    ''' Returning 0 means not found, which no stored factor can equal because the Factor setter
    ''' keeps only values above 0.
    ''' </summary>
    Public Function GetHangerFactor(width As UShort) As Double
        For Each d As BridgeHangerDataB In _dataItems
            If d.Width = width Then
                Return d.Factor
            End If
        Next
        Return 0
    End Function
    Public Overrides Sub Sort()
        _dataItems.Sort()
    End Sub
    ''' <summary>
    ''' Uses the same Width/Value layout as InitByXmlNode and WriteXmlNode, but conversion errors
    ''' reach the caller.
    ''' </summary>
    Friend Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement)
        CodeName = nodeXml.GetAttribute("CodeName")

        For Each brigdeTemp As XmlElement In nodeXml.ChildNodes
            Dim dataObj As New BridgeHangerDataB()
            dataObj.Width = brigdeTemp.GetAttribute("Width")
            dataObj.Factor = brigdeTemp.GetAttribute("Value")
            _dataItems.Add(dataObj)
        Next
    End Sub
    Friend Overrides Sub WriteXmlNode(nodeParent As System.Xml.XmlElement)
        Dim nodeThis As XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
        nodeThis.SetAttribute("DataName", Me.DataName)
        nodeThis.SetAttribute("FormatType", Me.FormatType)
        nodeThis.SetAttribute("CodeName", Me.CodeName)

        For Each item As BridgeHangerDataB In Me._dataItems
            ' Each row becomes a Factor element with Width and Value attributes, the names both
            ' readers expect.
            Dim elementVT As XmlElement = nodeParent.OwnerDocument.CreateElement("Factor")
            elementVT.SetAttribute("Width", item.Width.ToString)
            elementVT.SetAttribute("Value", item.Factor.ToString)
            nodeThis.AppendChild(elementVT)
        Next
        nodeParent.AppendChild(nodeThis)
    End Sub
End Class
End Namespace
