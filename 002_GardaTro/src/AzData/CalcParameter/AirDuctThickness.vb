' Holds duct wall thickness tables as a tree of material, then pressure level, then size ranges
' that each carry a thickness, along with insulation formulas keyed by cross-section, as project
' config models. Data comes in either from an initial XML layout through InitByXmlNode or from the
' saved layout through ReadXmlNode. WriteXmlNode emits the element and attribute names that
' ReadXmlNode reads back. GetThickness walks from material to pressure level to the first fitting
' range, so calling Sort first puts ranges in ascending StartSize order. The Add, Modify and
' Remove methods edit these same lists in place.
Imports System.Text.RegularExpressions
Imports GardaTro.AzEnum

Namespace AzData.CalcParameter

    ''' <summary>
    ''' 风管按材料、压力等级、截面尺寸分组保存厚度数据，如CalcPara节点所示，
    '''一个材料管道（根据压力等级、截面尺寸）对应一个厚度
    ''' </summary>
    ''' <remarks></remarks>
    <Xml.Serialization.XmlRoot("Thickness")> _
    Public Class AirDuctThicknessDataA
        Implements IComparable(Of AirDuctThicknessDataA)

        ''' <summary>
        ''' The defaults give a range of 0–4000 with 0.5 mm for any cross-section. Because the start
        ''' is 0, the loaders can assign EndSize before StartSize and have any pair with start ≤ end
        ''' accepted.
        ''' </summary>
        Public Sub New()
            Me._thickness = 0.5
            Me._startSize = 0
            Me._endSize = 4000
            Me.CrossSection = AirDuctCrossSectionType.通用
        End Sub

#Region "属性定义"

        '数据节点都具有如下属性：StartSize、EndSize、Thickness
        '以矩形风管为例：起始尺寸表示长边，即尺寸大于起始尺寸且小于等于终止尺寸的矩形风管都具有相同的厚度
        '圆形风管可转换为矩形，故此函数可用于所有风管

        Private _CrossSection As AirDuctCrossSectionType
        <Xml.Serialization.XmlAttribute("CrossSection")> _
        <ComponentModel.DisplayName("截面类型")> _
        <ComponentModel.Description("适用当前风管厚度取值的风管截面类型，如果值为""通用""代表适用任何截面类型")> _
        Public Property CrossSection As AirDuctCrossSectionType      '截面尺寸类型
            Get
                Return _CrossSection
            End Get
            Set(value As AirDuctCrossSectionType)
                _CrossSection = value
            End Set
        End Property

        Private _endSize As UInt16
        <Xml.Serialization.XmlAttribute("EndSize")> _
        <ComponentModel.Browsable(False)> _
        Public Property EndSize As UInt16       '截面尺寸截止边长
            Get
                Return Me._endSize
            End Get
            Set(value As UInt16)
                ' An out-of-order value is dropped, not raised. With a range of 1000–2000, setting
                ' EndSize=630 leaves 2000 in place, so to move the range down to 320–630, set
                ' StartSize first.
                If value < Me._startSize Then
                    Exit Property
                End If
                Me._endSize = value
            End Set
        End Property
        Private _startSize As UInt16
        <Xml.Serialization.XmlAttribute("StartSize")> _
         <ComponentModel.Browsable(False)> _
        Public Property StartSize As UInt16     '截面尺寸起始边长
            Get
                Return Me._startSize
            End Get
            Set(value As UInt16)
                ' This mirrors the EndSize check: a start above the current end is ignored. To
                ' move 320–630 up to 1000–2000, set EndSize first.
                If value > Me._endSize Then
                    Exit Property
                End If
                Me._startSize = value
            End Set
        End Property
        <ComponentModel.DisplayName("圆形风管直径D或矩形风管长边尺寸b")> _
        <Xml.Serialization.XmlIgnore()> _
        Public Property SizeRange As String
            Get
                ' This is the display text for the property grid, e.g. "320≤D(b)≤630". It is
                ' XmlIgnore, so the range itself is saved only through StartSize and EndSize.
                Return Me._startSize & "≤D(b)≤" & Me._endSize
            End Get
            Set(value As String)
                ' After trimming, only the exact shape digits≤D(b)≤digits is accepted. Any other
                ' text leaves both bounds unchanged.
                Dim tmpMatch As Match = Text.RegularExpressions.Regex.Match(value.Trim, "^(?<A>\d+)≤D\(b\)≤(?<B>\d+)$")
                If Not tmpMatch.Success Then Exit Property
                Dim intStartSize As UInt16 = CType(tmpMatch.Groups("A").Value, UInt16)
                Dim intEndSize As UInt16 = CType(tmpMatch.Groups("B").Value, UInt16)
                ' Both fields are written directly, bypassing the setters' order checks, so any
                ' valid pair can be entered in one step. A reversed pair such as "630≤D(b)≤320" is
                ' ignored as a whole.
                If intStartSize <= intEndSize Then
                    Me._startSize = intStartSize
                    Me._endSize = intEndSize
                End If
            End Set
        End Property

        Private _thickness As Double    '厚度
        <ComponentModel.DisplayName("厚度(mm)")>  _
        <Xml.Serialization.XmlAttribute("Value")> _
        Public Property Thickness As Double     '值
            Get
                Return Me._thickness
            End Get
            Set(value As Double)
                ' Zero or negative input is ignored, so the stored thickness stays positive
                ' (default 0.5).
                If value <= 0.0 Then
                    Exit Property
                End If
                Me._thickness = value
            End Set
        End Property

#End Region

        Private Function IComparable_CompareTo(other As AirDuctThicknessDataA) As Integer _
            Implements IComparable(Of AirDuctThicknessDataA).CompareTo
            ' Ranges are ordered by StartSize only, which is the order Sort gives before
            ' GetThickness takes the first fitting range. List.Sort is not stable, so ranges with
            ' equal starts have no fixed relative order.
            Return Me._startSize.CompareTo(other._startSize)
        End Function
    End Class


    ''' <summary>
    ''' 表示空调风管厚度数据结构中的压力等级节点
    ''' </summary>
    ''' <remarks></remarks>
    <Xml.Serialization.XmlRoot("Pressure")> _
    Public Class AirDuctThicknessPressureA
        Implements IComparable(Of AirDuctThicknessPressureA)

        Public Sub New()
            Me.PressureLevel = AirDuctPressureLevel.中压
        End Sub

#Region "属性定义"

        ''' <summary>
        ''' XmlSerializer fills this list through the read-only getter, adding one item for each
        ''' repeated Thickness element.
        ''' </summary>
        Private _thicknessItem As New List(Of AirDuctThicknessDataA)

        <Xml.Serialization.XmlElement("Thickness")> _
        <ComponentModel.Browsable(False)> _
        Public ReadOnly Property ThicknessItem As List(Of AirDuctThicknessDataA)
            Get
                Return Me._thicknessItem
            End Get
        End Property
        Private _PressureLevel As AirDuctPressureLevel
        <Xml.Serialization.XmlAttribute("Name")> _
        <ComponentModel.DisplayName("压力等级")> _
        Public Property PressureLevel As AirDuctPressureLevel     '压力等级
            Get
                Return _PressureLevel
            End Get
            Set(value As AirDuctPressureLevel)
                _PressureLevel = value
            End Set
        End Property

#End Region

        Private Function IComparable_CompareTo(other As AirDuctThicknessPressureA) As Integer Implements IComparable(Of AirDuctThicknessPressureA).CompareTo
            ' Compares the numeric enum values, so Sort puts levels in the order of their
            ' underlying values.
            Return Me.PressureLevel.CompareTo(other.PressureLevel)
        End Function

    End Class

    ''' <summary>
    ''' 表示空调风管厚度数据结构中的材料节点
    ''' </summary>
    ''' <remarks></remarks>
    <Xml.Serialization.XmlRoot("Material")> _
    Public Class AirDuctThicknessMaterialA
        Implements IComparable(Of AirDuctThicknessMaterialA)

#Region "属性定义"

        Private _pressureItems As New List(Of AirDuctThicknessPressureA)
        <Xml.Serialization.XmlElement("Pressure")> _
        Public ReadOnly Property PressureItems As List(Of AirDuctThicknessPressureA)
            Get
                Return Me._pressureItems
            End Get
        End Property
        Private _Material As String
        <Xml.Serialization.XmlAttribute("Name")> _
        <ComponentModel.DisplayName("材质")> _
        <ComponentModel.Description("适用当前连接方式的管道材质")> _
        Public Property Material As String     '材料名
            Get
                Return _Material
            End Get
            Set(value As String)
                _Material = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' 获取指定压力等级的管道厚度
        ''' </summary>
        ''' <param name="pressureLevel"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetPressureData(pressureLevel As AirDuctPressureLevel) As AirDuctThicknessPressureA
            ' Linear scan that returns the first level with the requested value, or Nothing when
            ' the material has none.
            For Each pressureItem As AirDuctThicknessPressureA In Me.PressureItems
                If pressureItem.PressureLevel = pressureLevel Then
                    Return pressureItem
                End If
            Next
            Return Nothing
        End Function

        Public Function CompareTo(other As AirDuctThicknessMaterialA) As Integer Implements IComparable(Of AirDuctThicknessMaterialA).CompareTo
            ' Orders materials by name using the culture-sensitive String.CompareTo.
            Return Me.Material.CompareTo(other.Material)
        End Function
    End Class

    <Xml.Serialization.XmlRoot("Parameter")> _
    Public Class AirDuctThicknessModelA
        Inherits AzProjConfigModel

#Region "属性定义"

        ''' <summary>
        ''' Root of the material, pressure level and range tree. The base class sees it through
        ''' DataItems as a non-generic IList.
        ''' </summary>
        Private _dataItems As New List(Of AirDuctThicknessMaterialA)

        Protected Overrides ReadOnly Property DataItems As System.Collections.IList
            Get
                Return Me._dataItems
            End Get
        End Property

        Public Overrides ReadOnly Property DataName As String
            Get
                Return "风管厚度"
            End Get
        End Property

        Protected Overrides ReadOnly Property DataType As System.Type
            Get
                Return GetType(AirDuctThicknessMaterialA)
            End Get
        End Property

        Public Overrides ReadOnly Property FormatType As String
            Get
                Return "A"
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Reads the initial layout. The root's 规范名称 attribute is the code name, each child's tag
        ''' name is a material, and each grandchild is one range whose Category attribute lists
        ''' pressure levels separated by 、. Any exception, such as a non-numeric size, ends the load
        ''' with False, and materials added so far stay in the list.
        ''' </summary>
        Public Overrides Function InitByXmlNode(nodeXml As Xml.XmlElement) As Boolean
            Try
                Me.CodeName = nodeXml.GetAttribute("规范名称")
                Dim tmpDict As New Dictionary(Of AirDuctPressureLevel, AirDuctThicknessPressureA)
                Dim tmpAirDuctPressureLevel As AirDuctPressureLevel
                Dim tmpAirDuctThicknessMaterialA As AirDuctThicknessMaterialA
                For Each materialElement As Xml.XmlElement In nodeXml.ChildNodes
                    tmpAirDuctThicknessMaterialA = New AirDuctThicknessMaterialA
                    tmpAirDuctThicknessMaterialA.Material = materialElement.Name
                    ' The level lookup is reset for each material, so one material's ranges never
                    ' land in another material's level nodes.
                    tmpDict.Clear()
                    For Each pressureElement As Xml.XmlElement In materialElement.ChildNodes
                        Dim tmpThickness As New AirDuctThicknessDataA
                        ' EndSize goes first because the default start is 0, so any end is
                        ' accepted. For a range of 5000–6300, setting StartSize first would fail
                        ' against the default end of 4000. The string attributes convert
                        ' implicitly to the numeric types.
                        tmpThickness.EndSize = pressureElement.GetAttribute("EndSize")
                        tmpThickness.StartSize = pressureElement.GetAttribute("StartSize")
                        tmpThickness.Thickness = pressureElement.GetAttribute("Value")
                        ' The attribute is optional; when it is absent, the range keeps 通用 and
                        ' applies to every cross-section.
                        If Not String.IsNullOrEmpty(pressureElement.GetAttribute("CrossSection")) Then
                            [Enum].TryParse(pressureElement.GetAttribute("CrossSection"), tmpThickness.CrossSection)
                        End If
                        ' If Category names two levels, this one range object is added to both, so
                        ' editing it under one level changes it under the other. Names that do not
                        ' parse are skipped, and a range with no parsable level is not stored.
                        Dim strCategory() As String = pressureElement.GetAttribute("Category").Split("、")
                        For Each strPressureLevel As String In strCategory
                            If [Enum].TryParse(strPressureLevel, tmpAirDuctPressureLevel) Then
                                If tmpDict.ContainsKey(tmpAirDuctPressureLevel) Then
                                    tmpDict(tmpAirDuctPressureLevel).ThicknessItem.Add(tmpThickness)
                                Else
                                    ' The first range seen for a level creates the level node and
                                    ' appends it to the material, so levels keep the order in
                                    ' which they first appear in the file.
                                    Dim tmpPressure As New AirDuctThicknessPressureA
                                    tmpPressure.PressureLevel = tmpAirDuctPressureLevel
                                    tmpPressure.ThicknessItem.Add(tmpThickness)
                                    tmpAirDuctThicknessMaterialA.PressureItems.Add(tmpPressure)
                                    tmpDict.Add(tmpAirDuctPressureLevel, tmpPressure)
                                End If
                            End If
                        Next
                    Next
                    ' A material is kept even if none of its ranges named a known level.
                    Me._dataItems.Add(tmpAirDuctThicknessMaterialA)
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 获取指定材质的管道厚度
        ''' </summary>
        ''' <param name="material"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetMaterialData(material As String) As AirDuctThicknessMaterialA
            For Each materialItem As AirDuctThicknessMaterialA In Me._dataItems
                ' Returns the first material with this exact name, or Nothing. If names repeat,
                ' the later materials are never found here.
                If materialItem.Material = material Then
                    Return materialItem
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' 获取指定材质、压力等级的管道厚度
        ''' </summary>
        ''' <param name="material"></param>
        ''' <param name="pressureLevel"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetPressureData(material As String, pressureLevel As AirDuctPressureLevel) As AirDuctThicknessPressureA
            Dim tmpData As AirDuctThicknessMaterialA = Me.GetMaterialData(material)
            ' Returns Nothing when either the material or the level is missing.
            If tmpData Is Nothing Then Return Nothing
            Return tmpData.GetPressureData(pressureLevel)
        End Function


        ''' <summary>
        ''' 添加一个管道材质
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function AddMaterial() As AirDuctThicknessMaterialA
            ' intIndex starts at 0. With materials 材质1, 材质3 and 钢板, the highest N is 3 and the new
            ' name is 材质4; with no 材质N names it is 材质1. The new material starts with no pressure
            ' levels.
            Dim intIndex As Integer
            For Each airDuctThicknessMaterial As AirDuctThicknessMaterialA In Me._dataItems
                Dim tmpMatch As Match = Text.RegularExpressions.Regex.Match(airDuctThicknessMaterial.Material, "^材质(?<A>\d+)$")
                If tmpMatch.Success Then
                    intIndex = Math.Max(intIndex, CType(tmpMatch.Groups("A").Value, Integer))
                End If
            Next
            Dim tmpMaterial As New AirDuctThicknessMaterialA
            tmpMaterial.Material = "材质" & (intIndex + 1)
            Me._dataItems.Add(tmpMaterial)
            Return tmpMaterial
        End Function
        ''' <summary>
        ''' 为指定的材料、压力等级添加一项厚度值
        ''' </summary>
        ''' <param name="material">材料名</param>
        ''' <param name="pressureLevel">压力等级</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function AddThickness(material As String, pressureLevel As AirDuctPressureLevel) As Integer
            ' Returns -1 for an unknown material; otherwise the index of the new range within its
            ' level. A level that does not exist yet is created and appended to the material.
            Dim tmpData As AirDuctThicknessMaterialA = Me.GetMaterialData(material)
            If tmpData Is Nothing Then Return -1
            Dim tmpThickness As New AirDuctThicknessDataA
            Dim tmpPressure As AirDuctThicknessPressureA = tmpData.GetPressureData(pressureLevel)

            ' A new or empty pressure level gets one item with the defaults 0–4000 and 0.5.
            If tmpPressure Is Nothing Then
                tmpPressure = New AirDuctThicknessPressureA
                tmpPressure.PressureLevel = pressureLevel
                tmpData.PressureItems.Add(tmpPressure)
            ElseIf tmpPressure.ThicknessItem.Count > 0 Then
                ' Both maxima are taken over every range of the level, regardless of
                ' cross-section. The new range starts at the largest end and is one step thicker,
                ' e.g. a largest end of 630 and a largest thickness of 1.0 give 630–730 at 1.5.
                Dim intMaxEndSize As Integer = tmpPressure.ThicknessItem.Max(Function(dataObj) dataObj.EndSize)
                Dim dblMaxThickness As Double = tmpPressure.ThicknessItem.Max(Function(dataObj) dataObj.Thickness)
                Dim intNewEndSize As Integer = intMaxEndSize + 100
                ' EndSize is assigned before StartSize so the new start is checked against the new
                ' end. StartSize moves only when the end plus 100 fits in UInt16; with a largest
                ' end of 65500, StartSize stays at its default 0.
                If UInt16.TryParse(intNewEndSize.ToString, tmpThickness.EndSize) Then
                    tmpThickness.StartSize = CType(intMaxEndSize, UInt16)
                End If
                tmpThickness.Thickness = dblMaxThickness + 0.5
            End If
            tmpPressure.ThicknessItem.Add(tmpThickness)
            ' Add appends, so the last index is the new range's position.
            Return tmpPressure.ThicknessItem.Count - 1
        End Function
        ''' <summary>
        ''' 更改材料名
        ''' </summary>
        ''' <param name="oldMaterialName"></param>
        ''' <param name="newMaterialName"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ModifyMaterial(oldMaterialName As String, newMaterialName As String) As Boolean
            Dim tmpData As AirDuctThicknessMaterialA = Me.GetMaterialData(oldMaterialName)
            If tmpData Is Nothing Then Return False
            ' The rename is made in place without comparing against other names. If two materials
            ' end up with the same name, name lookups reach only the first.
            tmpData.Material = newMaterialName
            Return True
        End Function
        ''' <summary>
        ''' 移除指定材料的所有数据
        ''' </summary>
        ''' <param name="material"></param>
        ''' <remarks></remarks>
        Public Function RemoveMaterial(material As String) As Boolean
            Dim tmpData As AirDuctThicknessMaterialA = Me.GetMaterialData(material)
            If tmpData Is Nothing Then Return False
            ' Removes the object found by the lookup and returns List.Remove's result.
            Return Me._dataItems.Remove(tmpData)
        End Function
        ''' <summary>
        ''' 获取指定材质、压力等级、截面类型的管道厚度
        ''' </summary>
        ''' <param name="material">材质名</param>
        ''' <param name="pressureLevel">压力等级</param>
        ''' <param name="crossSection">截面类型</param>
        ''' <param name="maxSize">最大尺寸</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetThickness(material As String, pressureLevel As AirDuctPressureLevel, crossSection As AirDuctCrossSectionType, maxSize As Double) As Double
            ' 0.0 comes back when the material or level is missing and also when no range fits.
            Dim tmpData As AirDuctThicknessPressureA = Me.GetPressureData(material, pressureLevel)
            If tmpData Is Nothing Then Return 0.0
            For Each tmpThickness As AirDuctThicknessDataA In tmpData.ThicknessItem
                If tmpThickness.CrossSection = AirDuctCrossSectionType.通用 OrElse tmpThickness.CrossSection = crossSection Then
                    ' Ranges are open at the start and closed at the end. With 0–320 and 320–630,
                    ' a size of 320 takes the first, 321 takes the second, and 0 matches neither.
                    ' The first fitting range in list order wins, so a 通用 range listed ahead of a
                    ' section-specific one with the same sizes shadows it.
                    If tmpThickness.StartSize < maxSize AndAlso tmpThickness.EndSize >= maxSize Then
                        Return tmpThickness.Thickness
                    End If
                End If
            Next
            Return 0.0
        End Function

        ''' <summary>
        ''' Sorts from the inside out: ranges by StartSize, then levels by enum value, then
        ''' materials by name.
        ''' </summary>
        Public Overrides Sub Sort()
            For Each materialData As AirDuctThicknessMaterialA In Me._dataItems
                For Each tmpPressure As AirDuctThicknessPressureA In materialData.PressureItems
                    tmpPressure.ThicknessItem.Sort()
                Next
                materialData.PressureItems.Sort()
            Next
            Me._dataItems.Sort()
        End Sub

        ''' <summary>
        ''' Reads what WriteXmlNode writes: CodeName on the root and Material, Pressure and
        ''' Thickness nesting, with material and level taken from Name attributes. There is no catch
        ''' here, so a bad number propagates to the caller.
        ''' </summary>
        Friend Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement)
            Me.CodeName = nodeXml.GetAttribute("CodeName")
            For Each nodeM As Xml.XmlElement In nodeXml.ChildNodes
                Dim materialData As New AirDuctThicknessMaterialA
                materialData.Material = nodeM.GetAttribute("Name")
                For Each nodeP As Xml.XmlElement In nodeM.ChildNodes
                    Dim tmpPressure As New AirDuctThicknessPressureA
                    ' Each saved level is rebuilt as its own node with fresh range objects. A
                    ' range shared by several levels after InitByXmlNode comes back as separate
                    ' copies.
                    [Enum].TryParse(nodeP.GetAttribute("Name"), tmpPressure.PressureLevel)
                    For Each nodeT As Xml.XmlElement In nodeP.ChildNodes
                        Dim tmpThickness As New AirDuctThicknessDataA
                        [Enum].TryParse(nodeT.GetAttribute("CrossSection"), tmpThickness.CrossSection)
                        ' Uses the same EndSize-before-StartSize order as InitByXmlNode, for the
                        ' same reason.
                        tmpThickness.EndSize = nodeT.GetAttribute("EndSize")
                        tmpThickness.StartSize = nodeT.GetAttribute("StartSize")
                        tmpThickness.Thickness = nodeT.GetAttribute("Value")
                        tmpPressure.ThicknessItem.Add(tmpThickness)
                    Next
                    materialData.PressureItems.Add(tmpPressure)
                Next
                Me._dataItems.Add(materialData)
            Next
        End Sub

        Friend Overrides Sub WriteXmlNode(nodeParent As Xml.XmlElement)
            ' The root carries DataName, FormatType and CodeName, then one Material, Pressure and
            ' Thickness element for each object, in current list order.
            Dim rootElement As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
            rootElement.SetAttribute("DataName", Me.DataName)
            rootElement.SetAttribute("FormatType", Me.FormatType)
            rootElement.SetAttribute("CodeName", Me.CodeName)

            For Each dataObj As AirDuctThicknessMaterialA In Me._dataItems
                Dim nodeMaterial As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Material")
                nodeMaterial.SetAttribute("Name", dataObj.Material)
                For Each pressureObj As AirDuctThicknessPressureA In dataObj.PressureItems
                    Dim nodePressure As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Pressure")
                    nodePressure.SetAttribute("Name", pressureObj.PressureLevel.ToString)
                    For Each thicknessObj As AirDuctThicknessDataA In pressureObj.ThicknessItem
                        Dim nodeThickness As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Thickness")
                        nodeThickness.SetAttribute("CrossSection", thicknessObj.CrossSection.ToString)
                        nodeThickness.SetAttribute("StartSize", thicknessObj.StartSize.ToString)
                        nodeThickness.SetAttribute("EndSize", thicknessObj.EndSize.ToString)
                        nodeThickness.SetAttribute("Value", thicknessObj.Thickness.ToString)
                        nodePressure.AppendChild(nodeThickness)
                    Next
                    nodeMaterial.AppendChild(nodePressure)
                Next
                rootElement.AppendChild(nodeMaterial)
            Next
            ' The root is attached only after it is fully built.
            nodeParent.AppendChild(rootElement)
        End Sub

    End Class

#Region "风管管道计算公式"

    <Xml.Serialization.XmlRoot("Parameter")> _
    Public Class AirDuctInsulateFormulaModelA
        Inherits AzProjConfigModel

#Region "属性定义"

        ''' <summary>
        ''' Holds insulation formula records; GetFormula picks one by cross-section.
        ''' </summary>
        Private _dataItems As New List(Of AirDuctInsulateFormulaDataA)
        Protected Overrides ReadOnly Property DataItems As System.Collections.IList
            Get
                Return Me._dataItems
            End Get
        End Property

        Public Overrides ReadOnly Property DataName As String
            Get
                Return "风管保温"
            End Get
        End Property

        Protected Overrides ReadOnly Property DataType As System.Type
            Get
                Return GetType(AirDuctInsulateFormulaDataA)
            End Get
        End Property

        Public Overrides ReadOnly Property FormatType As String
            Get
                Return "A"
            End Get
        End Property

#End Region

        Public Function GetFormula(crossSection As AirDuctCrossSectionType) As AirDuctInsulateFormulaDataA
            ' Returns the first record for the cross-section, or Nothing.
            For Each tmpObj As AirDuctInsulateFormulaDataA In Me._dataItems
                If tmpObj.CrossSection = crossSection Then
                    Return tmpObj
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Reads the initial layout. Each child's tag name is the cross-section, parsed with
        ''' Enum.Parse, so an unknown name throws and the load returns False. Each grandchild
        ''' becomes one symbol, in document order. CodeName is not read here.
        ''' </summary>
        Public Overrides Function InitByXmlNode(nodeXml As Xml.XmlElement) As Boolean
            Try
                For Each nodeP As Xml.XmlElement In nodeXml.ChildNodes
                    Dim insulateDataObj As New AirDuctInsulateFormulaDataA
                    insulateDataObj.CrossSection = System.Enum.Parse(GetType(AirDuctCrossSectionType), nodeP.Name)
                    insulateDataObj.Formula = nodeP.GetAttribute("Formula")
                    ' ReDim to Count − 1 creates exactly Count slots, or an empty array when there
                    ' are no symbols. Symbols is therefore never Nothing after loading, which
                    ' WriteXmlNode's loop relies on.
                    ReDim insulateDataObj.Symbols(nodeP.ChildNodes.Count - 1)
                    For i As Integer = 0 To nodeP.ChildNodes.Count - 1
                        Dim nodeS As Xml.XmlElement = nodeP.ChildNodes(i)
                        insulateDataObj.Symbols(i) = New FormulaSymbol
                        insulateDataObj.Symbols(i).Name = nodeS.GetAttribute("Name")
                        insulateDataObj.Symbols(i).Description = nodeS.GetAttribute("Description")
                        insulateDataObj.Symbols(i).Factor = nodeS.GetAttribute("Factor")
                    Next
                    Me._dataItems.Add(insulateDataObj)
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Overrides Sub Sort()
            ' The order comes from the element type's own comparison.
            Me._dataItems.Sort()
        End Sub

        ''' <summary>
        ''' Reads the layout WriteXmlNode writes: each Insulate child takes its cross-section from
        ''' the CrossSection attribute rather than the tag name. The counter i fills Symbols in
        ''' document order.
        ''' </summary>
        Friend Overrides Sub ReadXmlNode(nodeXml As Xml.XmlElement)
            Me.CodeName = nodeXml.GetAttribute("CodeName")
            For Each nodeP As Xml.XmlElement In nodeXml.ChildNodes
                Dim tmpObj As New AirDuctInsulateFormulaDataA
                [Enum].TryParse(nodeP.GetAttribute("CrossSection"), tmpObj.CrossSection)
                tmpObj.Formula = nodeP.GetAttribute("Formula")
                Dim i As Integer = 0
                ReDim tmpObj.Symbols(nodeP.ChildNodes.Count - 1)
                For Each nodeS As Xml.XmlElement In nodeP.ChildNodes
                    tmpObj.Symbols(i) = New FormulaSymbol
                    tmpObj.Symbols(i).Name = nodeS.GetAttribute("Name")
                    tmpObj.Symbols(i).Description = nodeS.GetAttribute("Description")
                    tmpObj.Symbols(i).Factor = nodeS.GetAttribute("Factor")
                    i = i + 1
                Next
                Me._dataItems.Add(tmpObj)
            Next
        End Sub

        Friend Overrides Sub WriteXmlNode(nodeParent As Xml.XmlElement)
            ' Writes Insulate and Symbol elements with the attribute names that ReadXmlNode reads
            ' back.
            Dim rootElement As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
            rootElement.SetAttribute("DataName", Me.DataName)
            rootElement.SetAttribute("FormatType", Me.FormatType)
            rootElement.SetAttribute("CodeName", Me.CodeName)
            For Each dataObj As AirDuctInsulateFormulaDataA In Me._dataItems
                Dim nodeFormula As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Insulate")
                nodeFormula.SetAttribute("CrossSection", dataObj.CrossSection.ToString)
                nodeFormula.SetAttribute("Formula", dataObj.Formula)
                For Each dataS As FormulaSymbol In dataObj.Symbols
                    Dim nodeS As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Symbol")
                    nodeS.SetAttribute("Name", dataS.Name)
                    nodeS.SetAttribute("Description", dataS.Description)
                    nodeS.SetAttribute("Factor", dataS.Factor.ToString)
                    nodeFormula.AppendChild(nodeS)
                Next
                rootElement.AppendChild(nodeFormula)
            Next
            nodeParent.AppendChild(rootElement)
        End Sub
    End Class

#End Region

End Namespace
