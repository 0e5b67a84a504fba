' Holds duct hanger factors in three levels. AirDuctHangerDataB is a row covering StartSize < size
' ≤ EndSize and StartThickness < thickness ≤ EndThickness with one factor. AirDuctHangerItemB
' groups the rows for one cross-section type and material. AirDuctHangerModelB holds the groups
' and finds a factor by first matching a group (a 通用 group accepts any cross-section) and then the
' first row whose ranges contain both values. InitByXmlNode reads a layout where element names
' carry the cross-section and material, while ReadXmlNode reads the Material/Factor layout that
' WriteXmlNode produces. Editing helpers add numbered materials, append rows above existing
' ranges, and rename or remove materials.
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Serialization
Imports GardaTro.AzEnum
Imports System.Text.RegularExpressions

Namespace AzData.CalcParameter

    ''' <summary>
    ''' 风管支架系数表的一行
    ''' </summary>
    <XmlRoot("Factor")>
    Public Class AirDuctHangerDataB
        Implements IComparable(Of AirDuctHangerDataB)

#Region "字段及初始化"

        Private _startSize As UShort = 0    ' Uint16，风管起始尺寸 (0-65535)
        Private _endSize As UShort = 4000   ' Uint16，风管结束尺寸 (0-65535)
        Private _startThickness As Double = 0
        Private _endThickness As Double = 10
        Private _factor As Double = 3.912

#End Region

#Region "属性"

        ''' <summary>风管尺寸代表的意义类型，此属性已经过期</summary>
        <XmlAttribute("SizeType")>
        <Browsable(False)>
        Public Property SizeType As String = "周长"

        ''' <summary>风管尺寸范围的结束值，在数据模型上表示ｄ(b)(上限)</summary>
        <XmlAttribute("EndSize")>
        <Browsable(False)>
        Public Property EndSize() As UShort
            Get
                Return _endSize
            End Get
            Set(value As UShort)
                ' A value not above the current start is dropped without error, as StartSize drops
                ' one not below the current end; this keeps start < end but makes the order of
                ' separate assignments matter.
                If value > _startSize Then _endSize = value
            End Set
        End Property

        ''' <summary>风管尺寸范围的起始值，在数据模型上表示ｄ(b)(下限)</summary>
        <XmlAttribute("StarSize")>
        <Browsable(False)>
        Public Property StartSize() As UShort
            Get
                Return _startSize
            End Get
            Set(value As UShort)
                If value < _endSize Then _startSize = value
            End Set
        End Property

        ''' <summary>代表风管厚度范围的结束值，在数据模型上表示δ(上限)</summary>
        <XmlAttribute("EndThickness")>
        <Browsable(False)>
        Public Property EndThickness() As Double
            Get
                Return _endThickness
            End Get
            Set(value As Double)
                If value > _startThickness Then _endThickness = value
            End Set
        End Property

        ''' <summary>代表风管厚度范围的起始值，在数据模型上表示δ(下限)</summary>
        <Browsable(False)>
        <XmlAttribute("StartThickness")>
        Public Property StartThickness() As Double
            Get
                Return _startThickness
            End Get
            Set(value As Double)
                If value < _endThickness Then _startThickness = value
            End Set
        End Property

        ''' <summary>由ｄ(b)上下限值所确定的范围，如"0＜d(b)≤4000"</summary>
        <DisplayName("风管尺寸(mm)")>
        <Description("风管尺寸范围，用于指示一定范围的风管尺寸支架系数取值")>
        <XmlIgnore()>
        Public Property SizeRange() As String
            Get
                ' Produces text such as "0＜D(b)≤4000" with a full-width less-than sign.
                Return _startSize & "＜" & "D(b)≤" & _endSize
            End Get
            Set(value As String)
                ' Groups A and C of the regex become the bounds, and both are set together only
                ' when start < end. A pair such as 5000 and 6000 can therefore replace 0 to 4000
                ' in one step, which setting StartSize first would refuse. Text that does not
                ' match leaves the range unchanged.
                Dim m As Match = AzRegex.ReIntValueRange.Match(value.Trim)
                If m.Success Then
                    ' CUShort throws OverflowException if the captured text exceeds 65535.
                    Dim startSize As UShort = CUShort(m.Groups("A").Value)
                    Dim endSize As UShort = CUShort(m.Groups("C").Value)
                    If (startSize < endSize) Then
                        _startSize = startSize
                        _endSize = endSize
                    End If
                End If
            End Set
        End Property

        ''' <summary>δ上下限所确定的范围，如"0＜δ≤10"</summary>
        <Description("风管厚度范围，用于指示一定范围的风管厚度支架系数取值")>
        <DisplayName("风管厚度(mm)")>
        <XmlIgnore()>
        Public Property ThicknessRange() As String
            Get
                Return _startThickness & "＜" & "δ≤" & _endThickness
            End Get
            Set(value As String)
                ' Same pattern for thickness, with the bounds parsed as Double.
                Dim m As Match = AzRegex.ReDblValueRange.Match(value.Trim)
                If m.Success Then
                    Dim startThickness As Double = CDbl(m.Groups("A").Value)
                    Dim endThickness As Double = CDbl(m.Groups("C").Value)
                    If (startThickness < endThickness) Then
                        _startThickness = startThickness
                        _endThickness = endThickness
                    End If
                End If
            End Set
        End Property

        ''' <summary>由当前行所确定的多个变量上下限所确定的系数值，如"4.1"</summary>
        <DisplayName("系数")>
        <Description("由当前风管尺寸范围和风管厚度范围所确定的风管支架换算系数值")>
        <XmlAttribute("Value")>
        Public Property Factor() As Double
            Get
                Return _factor
            End Get
            Set(value As Double)
                ' Zero or negative factors are ignored, keeping the previous value.
                If value > 0 Then _factor = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' 测试参数指定的尺寸和厚度值是否落入当前行所表示的上下限范围内
        ''' </summary>
        ''' <param name="size">风管尺寸值</param>
        ''' <param name="thickness">风管厚度值</param>
        Public Function IsMatch(size As Double, thickness As Double) As Boolean
            ' Lower bounds are exclusive and upper bounds inclusive. For 0 to 4000 and 0 to 10,
            ' size 4000 with thickness 10 matches, but size 0 does not.
            Return (_startSize < size AndAlso _endSize >= size AndAlso _startThickness < thickness AndAlso _endThickness >= thickness)
        End Function

        Function CompareTo(other As AirDuctHangerDataB) As Integer Implements IComparable(Of AirDuctHangerDataB).CompareTo
            ' Orders by start size, then by start thickness, which is the order GetHangerFactor
            ' scans after Sort.
            Dim result As Integer = _startSize.CompareTo(other._startSize)
            If result = 0 Then
                result = _startThickness.CompareTo(other._startThickness)
            End If
            Return result
        End Function
    End Class

    ''' <summary>
    ''' 指定材质的风管支架系数表
    ''' </summary>
    <XmlRoot("Material")>
    Public Class AirDuctHangerItemB
        Implements IComparable(Of AirDuctHangerItemB)

        ''' <summary>
        ''' Exposed as the live list through a read-only property; XmlSerializer fills it by adding
        ''' Factor elements to it.
        ''' </summary>
        Private _airDuctHangerItem As New List(Of AirDuctHangerDataB)

#Region "属性"

        ''' <summary>适用于此材质的风管截面类型</summary>
        <DisplayName("截面类型")>
        <XmlAttribute("CrossSection")>
        <Description("适用当前风管支架换算系数的截面类型")>
        Public Property CrossSection As GardaTro.AzEnum.AirDuctCrossSectionType = AirDuctCrossSectionType.矩形

        ''' <summary>风管材质的名称</summary>
        <DisplayName("材质")>
        <XmlAttribute("Name")>
        <Description("适用当前连接方式的管道材质")>
        Public Property Material As String = "镀锌钢板"

        ''' <summary>风管支架系数数据集</summary>
        <XmlElement("Factor")>
        <Browsable(False)>
        Public ReadOnly Property AirDuctHangerItem As List(Of AirDuctHangerDataB)
            Get
                Return _airDuctHangerItem
            End Get
        End Property

#End Region

        ''' <summary>
        ''' 测试当前风管截面类型和风管支架系数表的材质是否与指定的参数匹配
        ''' </summary>
        ''' <param name="crossSection">符合设定的截面类型值，如果当前表类型是通用，表示通过截面类型匹配</param>
        ''' <param name="material">符合设定的材质名称</param>
        ''' <remarks>符合设定时，可以针对一定类型的风管制定多种不同材质的风管支架系数表</remarks>
        Public Function IsMatch(crossSection As GardaTro.AzEnum.AirDuctCrossSectionType, material As String) As Boolean
            ' A 通用 group matches every requested cross-section, but the material name must still
            ' be equal.
            If Me.CrossSection = GardaTro.AzEnum.AirDuctCrossSectionType.通用 OrElse (Me.CrossSection = crossSection) Then
                If Me.Material = material Then Return True
            End If
            Return False
        End Function

        Function CompareTo(other As AirDuctHangerItemB) As Integer Implements IComparable(Of AirDuctHangerItemB).CompareTo
            ' Orders by the enum value of the cross-section, then by material name using
            ' culture-sensitive String.CompareTo.
            Dim result As Integer = CrossSection.CompareTo(other.CrossSection)
            If result = 0 Then
                result = Material.CompareTo(other.Material)
            End If
            Return result
        End Function
    End Class

    ''' <summary>
    ''' 【类型B】风管支架系数表
    ''' </summary>
    <XmlRoot("Parameter")>
    Partial Public Class AirDuctHangerModelB
        Inherits AzProjConfigModel

        Private _dataItems As New List(Of AirDuctHangerItemB)

        Protected Overrides ReadOnly Property DataItems As IList
            Get
                Return _dataItems
            End Get
        End Property

        Public Overrides ReadOnly Property DataName As String
            Get
                Return "风管支架"
            End Get
        End Property

        Protected Overrides ReadOnly Property DataType As Type
            Get
                Return GetType(AirDuctHangerItemB)
            End Get
        End Property

        Public Overrides ReadOnly Property FormatType As String
            Get
                Return "B"
            End Get
        End Property


        Public Overrides Function InitByXmlNode(nodeXml As XmlElement) As Boolean
            Dim crossSection As AzEnum.AirDuctCrossSectionType
            Dim item As AirDuctHangerItemB
            Dim data As AirDuctHangerDataB
            Try
                ' This layout is nested three deep: child element names are cross-section enum
                ' names, their children's names are materials, and the next level holds the range
                ' attributes.
                Me.CodeName = nodeXml.GetAttribute("规范名称")
                For Each nodeSection As XmlElement In nodeXml.ChildNodes
                    ' Enum.Parse throws ArgumentException for an element name that is not an enum
                    ' member, and the Catch turns it into False.
                    crossSection = CType(CByte(System.Enum.Parse(GetType(AzEnum.AirDuctCrossSectionType), nodeSection.Name)), AzEnum.AirDuctCrossSectionType)
                    For Each nodeMat As XmlElement In nodeSection.ChildNodes
                        item = New AirDuctHangerItemB
                        item.CrossSection = crossSection
                        item.Material = nodeMat.Name
                        For Each nodeMxe As XmlElement In nodeMat.ChildNodes
                            data = New AirDuctHangerDataB
                            data.SizeType = nodeMxe.GetAttribute("SizeType")
                            ' EndSize is set before StartSize so a range above the defaults is
                            ' accepted. For 5000 to 6000, setting the start first would be refused
                            ' because 5000 is not below the default end of 4000.
                            data.EndSize = CUShort(nodeMxe.GetAttribute("EndSize"))
                            data.StartSize = CUShort(nodeMxe.GetAttribute("StartSize"))
                            data.EndThickness = CDbl(nodeMxe.GetAttribute("EndThickness"))
                            data.StartThickness = CDbl(nodeMxe.GetAttribute("StartThickness"))
                            data.Factor = CDbl(nodeMxe.GetAttribute("Value"))
                            item.AirDuctHangerItem.Add(data)
                        Next
                        _dataItems.Add(item)
                    Next
                Next

                Return True
            Catch ex As Exception
                Return False
            End Try

        End Function


        ''' <summary>
        ''' 向数据项中添加一个风管截面类型下的新材质项
        ''' </summary>
        ''' <param name="crossSection">风管截面类型</param>
        ''' <returns>成功则返回添加材质项，失败则返回null（不会发生）</returns>
        Public Function AddMaterial(crossSection As GardaTro.AzEnum.AirDuctCrossSectionType) As AirDuctHangerItemB
            '获取添加材质名称中的索引
            Dim iMax As Integer
            Dim reMat As Match
            For Each mItem As AirDuctHangerItemB In _dataItems
                If mItem.CrossSection = crossSection Then
                    ' Only names of the form 材质 plus digits under the same cross-section count,
                    ' and iMax starts at 0. With 材质1 and 材质3 the new name is 材质4; with none it is
                    ' 材质1.
                    reMat = Regex.Match(mItem.Material, "^材质(?<A>\d+)$")
                    If reMat.Success Then
                        iMax = Math.Max(iMax, CInt(reMat.Groups("A").Value))
                    End If
                End If
            Next
            Dim item As New AirDuctHangerItemB
            item.CrossSection = crossSection
            item.Material = "材质" & CStr(iMax + 1)
            ' The new group starts with no factor rows.
            _dataItems.Add(item)

            Return item
        End Function

        ''' <summary>
        ''' 向指定的材质中添加一组风管支架系数
        ''' </summary>
        ''' <param name="crossSection">截面类型</param>
        ''' <param name="material">材质</param>
        ''' <returns>添加项的返回索引</returns>
        Public Function AddHangerFactor(crossSection As GardaTro.AzEnum.AirDuctCrossSectionType, material As String) As Integer
            Dim hangerItem As AirDuctHangerDataB
            ' The lookup uses IsMatch, so a 通用 group with this material can be returned for any
            ' cross-section, and the first match in list order wins.
            Dim airDuctHangerMaterial As AirDuctHangerItemB = GetHangerItemData(crossSection, material)
            If airDuctHangerMaterial Is Nothing Then
                Return -1
            Else
                hangerItem = New AirDuctHangerDataB
            End If
            ' When the group has no rows, the new row keeps the defaults of 0 to 4000, 0 to 10 and
            ' 3.912.
            Dim maxSize As UInt16
            Dim maxThickness As Double
            If airDuctHangerMaterial.AirDuctHangerItem.Count > 0 Then
                For Each RowItem As AirDuctHangerDataB In airDuctHangerMaterial.AirDuctHangerItem
                    maxSize = Math.Max(maxSize, RowItem.EndSize)
                    maxThickness = Math.Max(maxThickness, RowItem.EndThickness)
                Next
                ' If the largest end is 4000 and the largest thickness is 10, the new row covers
                ' 4000 to 4100 and 10 to 11. If maxSize + 100 exceeds 65535, TryParse writes 0
                ' back through EndSize, the setter refuses it, and the size range keeps its
                ' defaults.
                If UInt16.TryParse((maxSize + 100).ToString, hangerItem.EndSize) Then hangerItem.StartSize = maxSize
                ' The end is again set before the start so that a start above the default end of
                ' 10 is accepted.
                hangerItem.EndThickness = maxThickness + 1
                hangerItem.StartThickness = maxThickness
            End If
            airDuctHangerMaterial.AirDuctHangerItem.Add(hangerItem)
            ' Returns the row's index within that group's list, or -1 when no group matched.
            Return airDuctHangerMaterial.AirDuctHangerItem.Count - 1
        End Function

        ''' <summary>
        ''' 修改材质名称
        ''' </summary>
        ''' <param name="crossSection">截面类型</param>
        ''' <param name="oldMaterialName">旧材质名称</param>
        ''' <param name="newMaterialName">新材质名称</param>
        Public Function ModifyMaterial(crossSection As GardaTro.AzEnum.AirDuctCrossSectionType, oldMaterialName As String, newMaterialName As String) As Boolean
            Dim hangerItem As AirDuctHangerItemB = GetHangerItemData(crossSection, oldMaterialName)
            If hangerItem Is Nothing Then Return False
            ' No check is made for an existing group with the new name; later lookups return
            ' whichever matching group comes first in the list.
            hangerItem.Material = newMaterialName
            Return True
        End Function

        ''' <summary>
        ''' 移除指定截面类型下指定材质的所有风管支架系数
        ''' </summary>
        ''' <param name="crossSection">截面类型</param>
        ''' <param name="material">材质</param>
        Public Function RemoveMaterial(crossSection As GardaTro.AzEnum.AirDuctCrossSectionType, material As String) As Boolean
            Dim hangerItem As AirDuctHangerItemB = GetHangerItemData(crossSection, material)
            If hangerItem Is Nothing Then Return False
            ' Removes the group found by IsMatch, which can be a 通用 group.
            Return _dataItems.Remove(hangerItem)
        End Function

        ''' <summary>
        ''' 获取指定截面类型指定材质的风管支架系数序列
        ''' </summary>
        ''' <param name="crossSection">截面类型</param>
        ''' <param name="material">材质名称</param>
        Public Function GetHangerItemData(crossSection As GardaTro.AzEnum.AirDuctCrossSectionType, material As String) As AirDuctHangerItemB
            For Each hangerMaterial As AirDuctHangerItemB In _dataItems
                ' Returns the first matching group in list order, or Nothing when none matches.
                If hangerMaterial.IsMatch(crossSection, material) Then Return hangerMaterial
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' 获取指定截面类型指定材质，指定尺寸及厚度的风管支架系数
        ''' </summary>
        ''' <param name="crossSection">截面类型</param>
        ''' <param name="material">材质名称</param>
        ''' <param name="size">矩风管长边短边之和</param>
        ''' <param name="thickness">风管厚度</param>
        Public Function GetHangerFactor(crossSection As GardaTro.AzEnum.AirDuctCrossSectionType, material As String, size As Double, thickness As Double) As Double
            For Each hangerItem As AirDuctHangerItemB In _dataItems
                If hangerItem.IsMatch(crossSection, material) Then
                    For Each valueRange As AirDuctHangerDataB In hangerItem.AirDuctHangerItem
                        ' Returns the factor of the first row whose size and thickness ranges both
                        ' contain the values, and 0 when no group or row matches.
                        If valueRange.IsMatch(size, thickness) Then Return valueRange.Factor
                    Next
                End If
            Next
            Return 0
        End Function

        Public Overrides Sub Sort()
            For Each hangerMaterial As AirDuctHangerItemB In _dataItems
                ' Rows inside each group are sorted before the groups themselves, so scans follow
                ' ascending ranges.
                hangerMaterial.AirDuctHangerItem.Sort()
            Next
            _dataItems.Sort()
        End Sub

        Friend Overrides Sub ReadXmlNode(nodeXml As XmlElement)
            ' Reads the layout WriteXmlNode writes. There is no Try, so conversion errors reach
            ' the caller.
            Me.CodeName = nodeXml.GetAttribute("CodeName")

            Dim item As AirDuctHangerItemB
            Dim data As AirDuctHangerDataB
            For Each nodeMat As XmlElement In nodeXml.ChildNodes
                item = New AirDuctHangerItemB
                item.Material = nodeMat.GetAttribute("Name")
                ' If parsing fails, TryParse writes the enum's zero value back into CrossSection
                ' rather than leaving the 矩形 default; numeric strings are also accepted.
                System.Enum.TryParse(Of AzEnum.AirDuctCrossSectionType)(nodeMat.GetAttribute("CrossSection"), item.CrossSection)
                For Each nodeMxe As XmlElement In nodeMat.ChildNodes
                    data = New AirDuctHangerDataB
                    data.SizeType = nodeMxe.GetAttribute("SizeType")
                    ' End before start, for the same reason as in InitByXmlNode.
                    data.EndSize = CUShort(nodeMxe.GetAttribute("EndSize"))
                    data.StartSize = CUShort(nodeMxe.GetAttribute("StartSize"))
                    data.EndThickness = CDbl(nodeMxe.GetAttribute("EndThickness"))
                    data.StartThickness = CDbl(nodeMxe.GetAttribute("StartThickness"))
                    data.Factor = CDbl(nodeMxe.GetAttribute("Value"))
                    item.AirDuctHangerItem.Add(data)
                Next
                _dataItems.Add(item)
            Next

        End Sub

        Friend Overrides Sub WriteXmlNode(nodeParent As XmlElement)
            Dim nodeThis As XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
            nodeThis.SetAttribute("DataName", DataName)
            nodeThis.SetAttribute("FormatType", FormatType)
            nodeThis.SetAttribute("CodeName", CodeName)

            Dim nodeMaterial As XmlElement
            Dim nodeMxe As XmlElement
            For Each itemMat As AirDuctHangerItemB In _dataItems
                nodeMaterial = nodeParent.OwnerDocument.CreateElement("Material")
                ' The cross-section is written as its enum name, which ReadXmlNode's TryParse
                ' reads back.
                nodeMaterial.SetAttribute("CrossSection", itemMat.CrossSection.ToString)
                nodeMaterial.SetAttribute("Name", itemMat.Material)
                For Each valueRange As AirDuctHangerDataB In itemMat.AirDuctHangerItem
                    nodeMxe = nodeParent.OwnerDocument.CreateElement("Factor")
                    nodeMxe.SetAttribute("SizeType", valueRange.SizeType)
                    nodeMxe.SetAttribute("StartSize", valueRange.StartSize.ToString)
                    nodeMxe.SetAttribute("EndSize", valueRange.EndSize.ToString)
                    nodeMxe.SetAttribute("StartThickness", valueRange.StartThickness.ToString)
                    nodeMxe.SetAttribute("EndThickness", valueRange.EndThickness.ToString)
                    nodeMxe.SetAttribute("Value", valueRange.Factor.ToString)
                    nodeMaterial.AppendChild(nodeMxe)
                Next
                nodeThis.AppendChild(nodeMaterial)
            Next

            nodeParent.AppendChild(nodeThis)
        End Sub
    End Class


End Namespace
