' Stores which connection method applies to each pipe diameter range, arranged as a tree of system
' type, then material, then diameter ranges, and answers lookups such as the method for a given
' diameter. ConduitConnectModelA owns the list of systems, each system owns its materials and each
' material owns its range entries. The model's add, rename, remove and lookup methods walk down
' that tree by system type and material name. The tree is loaded from and written to
' System/Material/ConnectType XML elements, and the reader and writer share the same attribute
' names, so a written node reads back. Property setters drop invalid values silently, so callers
' see the previous or default value instead of an error.
Imports GardaTro.AzData
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization


Namespace AzData.CalcParameter

    ''' <summary>
    ''' 表示材质支持的连接方式及适用管道直径等数据对象
    ''' </summary>
    ''' <remarks>主要用于描述 PP-R ., 热熔连接，连接数据信息</remarks>
    <XmlRoot("ConnectType")> _
    Public Class ConduitConnectTypeDataA
        Implements IComparable(Of ConduitConnectTypeDataA)

        ''' <summary>
        ''' The defaults give a fresh entry the range 0＜D≤200, and the setter checks below keep
        ''' StartSize strictly below EndSize.
        ''' </summary>
        Private _endSize As UShort = 200
        Private _startSize As UShort = 0
        ''' <summary>
        ''' This connection type is kept whenever ConnectType is assigned an empty or blank string.
        ''' </summary>
        Private _connectType As String = "热熔连接"

        ''' <summary>
        ''' 获取或设置范围时结束管径值(不使用)
        ''' </summary>
        <XmlAttribute("EndSize"), Browsable(False)> _
        Public Property EndSize() As UShort
            Get
                Return Me._endSize
            End Get
            Set(ByVal value As UShort)
                ' An end at or below the current start is ignored, so when both bounds are loaded
                ' the end must be set first. With the defaults 0 and 200, setting StartSize 200
                ' first would be rejected, while setting EndSize 250 and then StartSize 200 gives
                ' 200＜D≤250.
                If value > Me._startSize Then
                    Me._endSize = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' 获取或设置范围时起始管径值(不使用)
        ''' </summary>
        <XmlAttribute("StartSize"), Browsable(False)> _
        Public Property StartSize() As UShort
            Get
                Return Me._startSize
            End Get
            Set(ByVal value As UShort)
                ' A start at or above the current end is ignored without error, and the previous
                ' start remains.
                If value < Me._endSize Then
                    Me._startSize = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' 获取或设置管径范围文本(起始管径＜D≤结束管径)
        ''' </summary>
        <XmlIgnore(), DisplayName("管径(mm)"), Description("管道尺寸范围，用于指示一定范围的管道管径连接方式取值")>
        Public Property SizeRange() As String
            Get
                ' Shows the range in the half-open form that GetConnectType tests, for example
                ' 32＜D≤110 for start 32 and end 110.
                Return Me._startSize & "＜D≤" & Me._endSize
            End Get
            Set(ByVal value As String)
                ' The lower bound is read from regex group A and the upper bound from group C;
                ' text that does not match leaves both bounds unchanged.
                Dim mt As Match = AzRegex.ReIntValueRange.Match(value.Trim)
                If Not mt.Success Then
                    Exit Property
                End If
                ' CUShort throws for a number outside 0 to 65535.
                Dim leftValue As UShort = CUShort(mt.Groups("A").Value), rightValue As UShort = CUShort(mt.Groups("C").Value)
                ' An empty or reversed range such as 110＜D≤32 is dropped whole, so the two bounds
                ' are either applied together or not at all.
                If leftValue >= rightValue Then
                    Exit Property
                End If
                ' Both fields are written directly, not through the properties, which avoids the
                ' order dependence between the EndSize and StartSize setters.
                Me._startSize = leftValue
                Me._endSize = rightValue
            End Set
        End Property

        ''' <summary>
        ''' 获取或设置当前属性所管理的连接方式
        ''' </summary>
        <XmlAttribute("Value"), DisplayName("连接方式"), Description("当前所指定管径范围所适用的连接方式。")>
        Public Property ConnectType() As String
            Get
                Return Me._connectType
            End Get
            Set(ByVal value As String)
                ' The value is stored trimmed and upper-cased; a blank value keeps the previous
                ' connection type.
                value = UCase(value.Trim)
                If Not (String.IsNullOrEmpty(value)) Then
                    Me._connectType = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Orders entries by ascending lower bound, so Sort lists the ranges from the smallest
        ''' diameter upward.
        ''' </summary>
        Private Function IComparable_CompareTo(ByVal other As ConduitConnectTypeDataA) As Integer Implements IComparable(Of GardaTro.AzData.CalcParameter.ConduitConnectTypeDataA).CompareTo
            Return Me._startSize.CompareTo(other._startSize)
        End Function

    End Class

    ''' <summary>
    ''' One pipe material and the list of diameter ranges, with their connection methods, that apply
    ''' to it.
    ''' </summary>
    <XmlRoot("Material")>
    Public Class ConduitConnectMaterialA
        Implements IComparable(Of ConduitConnectMaterialA)

        Private _material As String = "PPR"
        ''' <summary>
        ''' Exposed through a read-only property; the XML loaders, XmlSerializer and other callers
        ''' fill it by adding to this same list.
        ''' </summary>
        Private _connectTypeItem As New List(Of ConduitConnectTypeDataA)

        ''' <summary>
        ''' 获取或设置适用管道材质
        ''' </summary>
        <XmlAttribute("Name"), DisplayName("材质"), Description("适用当前连接方式的管道材质")>
        Public Property Material() As String
            Get
                Return Me._material
            End Get
            Set(ByVal value As String)
                ' Names are stored trimmed and upper-cased, so name lookups elsewhere must pass
                ' that form; a blank name keeps the previous one.
                value = value.Trim
                If Not String.IsNullOrEmpty(value) Then
                    Me._material = UCase(value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' 获取或设置当前材质适用的连接方式集合
        ''' </summary>
        <XmlElement("ConnectType"), DisplayName("连接方式"), Description("使用当前材质的管道连接方式集")>
        Public ReadOnly Property ConnectTypeItem() As List(Of ConduitConnectTypeDataA)
            Get
                Return Me._connectTypeItem
            End Get
        End Property

        Private Function IComparable_CompareTo(ByVal other As ConduitConnectMaterialA) As Integer Implements IComparable(Of ConduitConnectMaterialA).CompareTo
            ' Orders materials by name using the culture-sensitive String.CompareTo.
            Return Me.Material.CompareTo(other.Material)
        End Function
    End Class

    ''' <summary>
    ''' One pipe system type and the materials configured for it.
    ''' </summary>
    <XmlRoot("System")>
    Public Class ConduitConnectSystemA
        Implements IComparable(Of ConduitConnectSystemA)

        Private _materialItem As New List(Of ConduitConnectMaterialA)
        Private _SystemType As AzEnum.AzSystemType = AzEnum.AzSystemType.给水

        <DisplayName("系统类型"), XmlAttribute("Name"), Description("适用当前管道连接方式的管道所属系统类型")>
        Public Property SystemType() As AzEnum.AzSystemType
            Get
                Return Me._SystemType
            End Get
            Set(ByVal value As AzEnum.AzSystemType)
                Me._SystemType = value
            End Set
        End Property

        ''' <summary>不使用属性</summary>
        <XmlElement("Material"), Browsable(False)>
        Public ReadOnly Property MaterialItem() As List(Of ConduitConnectMaterialA)
            Get
                Return Me._materialItem
            End Get
        End Property

        ''' <summary>
        ''' 获取指定材质数据对象
        ''' </summary>
        Public Function GetMaterialData(ByVal material As String) As ConduitConnectMaterialA
            ' Returns the first material whose stored name equals the argument, or Nothing.
            ' Because stored names are trimmed and upper-cased, the argument must be in that form
            ' to match under VB's default binary string comparison.
            For Each itmX As ConduitConnectMaterialA In Me._materialItem
                If itmX.Material = material Then
                    Return itmX
                End If
            Next
            Return Nothing
        End Function

        Private Function IComparable_CompareTo(ByVal other As ConduitConnectSystemA) As Integer Implements IComparable(Of ConduitConnectSystemA).CompareTo
            ' Orders systems by the underlying value of the enum.
            Return Me.SystemType.CompareTo(other.SystemType)
        End Function
    End Class

    ''' <summary>
    ''' 表示管道连接方式配置数据模型
    ''' </summary>
    <XmlRoot("Parameter")>
    Partial Public Class ConduitConnectModelA
        Inherits AzProjConfigModel

        ''' <summary>
        ''' Root of the tree; the lookups below stop at the first system with a matching type, so
        ''' each type is meant to appear once.
        ''' </summary>
        Private _dataItems As New List(Of ConduitConnectSystemA)

        Protected Overrides ReadOnly Property DataItems() As System.Collections.IList
            Get
                ' Hands the base class the same list object as the typed field, so whatever the
                ' base does through it acts on this model's systems.
                Return Me._dataItems
            End Get
        End Property

        Public Overrides ReadOnly Property DataName() As String
            Get
                Return "管道连接"
            End Get
        End Property

        Protected Overrides ReadOnly Property DataType() As System.Type
            Get
                Return GetType(ConduitConnectSystemA)
            End Get
        End Property

        Public Overrides ReadOnly Property FormatType() As String
            Get
                Return "A"
            End Get
        End Property

        ''' <summary>
        ''' 通过XML节点初始化配置数据对象，在XML文档节点跟读数据后调用
        ''' </summary>
        ''' <param name="nodeXml">包含配置数据 的XML节点数据对象</param>
        Public Overrides Function InitByXmlNode(ByVal nodeXml As System.Xml.XmlElement) As Boolean
            ' Appends to the existing systems without clearing them, so calling this twice
            ' duplicates every entry. Any exception, such as a non-element child or a missing size
            ' attribute, is caught and returned as False, but systems completed before the failure
            ' stay in the list.
            Try
                Dim dataSystem As ConduitConnectSystemA
                Dim nodeSys, nodeMat, nodeConn As Xml.XmlElement
                Dim connectData As ConduitConnectTypeDataA
                Dim dataMat As ConduitConnectMaterialA
                For Each nodeSys In nodeXml.ChildNodes
                    '先遍历管道系统
                    dataSystem = New ConduitConnectSystemA
                    ' The property is passed ByRef, so VB copies the value back after the call;
                    ' when the name does not parse, TryParse writes back the enum's zero value and
                    ' the default is not kept.
                    System.Enum.TryParse(nodeSys.GetAttribute("Name"), dataSystem.SystemType)
                    For Each nodeMat In nodeSys.ChildNodes
                        dataMat = New ConduitConnectMaterialA
                        ' A missing Name attribute reads as an empty string, which the setter
                        ' ignores, so the material keeps the default PPR.
                        dataMat.Material = nodeMat.GetAttribute("Name")
                        For Each nodeConn In nodeMat.ChildNodes
                            connectData = New ConduitConnectTypeDataA
                            ' The end is set before the start because each setter checks against
                            ' the other bound. GetAttribute returns an empty string for a missing
                            ' attribute, and CUShort then throws.
                            connectData.EndSize = CUShort(nodeConn.GetAttribute("EndSize"))
                            connectData.StartSize = CUShort(nodeConn.GetAttribute("StartSize"))
                            connectData.ConnectType = nodeConn.GetAttribute("Value")
                            dataMat.ConnectTypeItem.Add(connectData)
                        Next
                        dataSystem.MaterialItem.Add(dataMat)
                    Next
                    Me._dataItems.Add(dataSystem)
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 根据指定的系统类型创建新的管道材质并添加到系统对象中
        ''' </summary>
        ''' <param name="systemType">材质所属管道系统</param>
        ''' <returns>创建成功并添加到系统中则返回新建的材质对象</returns>
        Public Function AddMaterial(ByVal systemType As AzEnum.AzSystemType) As ConduitConnectMaterialA
            ' A new material gets the generated name 材质N, where N is one higher than the largest N
            ' already used by a name of exactly that form in the system.
            Dim dataSystem As ConduitConnectSystemA = GetSystemData(systemType)
            Dim dataMat As New ConduitConnectMaterialA
            dataMat.Material = "材质1"
            ' A missing system is created on demand, so the first material added to a new system
            ' is named 材质1.
            If dataSystem Is Nothing Then
                dataSystem = New ConduitConnectSystemA
                dataSystem.SystemType = systemType
                Me._dataItems.Add(dataSystem)
            Else
                Dim mt As Match, maxID As Integer = 0
                For Each itmX As ConduitConnectMaterialA In dataSystem.MaterialItem
                    ' For example, existing names 材质1, 材质3 and PPR give maxID 3 and the new name
                    ' 材质4; if no names match, the result is 材质1.
                    mt = Regex.Match(itmX.Material, "^材质(?<A>\d+)$")
                    If mt.Success Then
                        maxID = Math.Max(maxID, CInt(mt.Groups("A").Value))
                    End If
                Next
                dataMat.Material = "材质" & CStr(maxID + 1)
            End If
            ' The returned object is the one stored in the list, so callers rename or fill it in
            ' place.
            dataSystem.MaterialItem.Add(dataMat)
            Return dataMat
        End Function

        ''' <summary>
        ''' 向指定的系统、材质配置数据对象中添加新的连接方式对象，并返回新建对象在材质连接方式集合中索引
        ''' </summary>
        Public Function AddConnectType(ByVal systemType As AzEnum.AzSystemType, ByVal material As String) As Integer
            ' An unknown material is created through AddMaterial and then renamed to the requested
            ' name, which the setter trims and upper-cases; a blank name leaves the generated 材质N.
            Dim dataMaterial As ConduitConnectMaterialA = GetMaterialData(systemType, material)
            If dataMaterial Is Nothing Then
                dataMaterial = Me.AddMaterial(systemType)
                dataMaterial.Material = material
            End If
            Dim connectData As New ConduitConnectTypeDataA
            Dim maxEndSize As Integer
            Dim sizeText As String
            ' Each new range continues 50 mm above the highest end in the list, so a largest
            ' EndSize of 110 gives a new entry of 110＜D≤160. An empty list keeps the default
            ' 0＜D≤200.
            If dataMaterial.ConnectTypeItem.Count > 0 Then
                maxEndSize = (From itmX In dataMaterial.ConnectTypeItem Select itmX.EndSize).Max
                sizeText = (maxEndSize + 50).ToString
                ' EndSize is assigned first so that the StartSize setter accepts a start at or
                ' above the default end of 200; for example, a largest end of 200 gives 200＜D≤250.
                ' The property goes ByRef into TryParse and is written back through its setter.
                UShort.TryParse(sizeText, connectData.EndSize)
                connectData.StartSize = CUShort(maxEndSize)
            End If
            dataMaterial.ConnectTypeItem.Add(connectData)
            ' The new entry is always appended last, so its index is Count - 1 until Sort reorders
            ' the list.
            Return dataMaterial.ConnectTypeItem.Count - 1
        End Function

        ''' <summary>
        ''' 修改指定系统中指定材质的名称
        ''' </summary>
        ''' <param name="systemType">材质所属管道系统</param>
        ''' <param name="oldName">原材质名称</param>
        ''' <param name="newName">新材质名称</param>
        ''' <returns>找到材质并修改成功则返回 True</returns>
        Public Function ModifyMaterialName(ByVal systemType As AzEnum.AzSystemType, ByVal oldName As String, ByVal newName As String) As Boolean
            ' True only means the material was found; the new name still goes through the setter,
            ' so it is stored upper-cased and a blank name is ignored.
            Dim dataMaterial As ConduitConnectMaterialA = GetMaterialData(systemType, oldName)
            If Not dataMaterial Is Nothing Then
                dataMaterial.Material = newName
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' 从指定系统类型的配置数据中移除指定的材质数据
        ''' </summary>
        ''' <param name="systemType">材质所属管道系统</param>
        ''' <param name="material">要移除的材质名称</param>
        Public Function RemoveMaterial(ByVal systemType As AzEnum.AzSystemType, ByVal material As String) As Boolean
            Dim dataSystem As ConduitConnectSystemA = GetSystemData(systemType)
            If dataSystem Is Nothing Then
                ' Exit Function returns the Boolean default False here, and likewise for an
                ' unknown material below.
                Exit Function
            End If
            Dim dataMaterial As ConduitConnectMaterialA = dataSystem.GetMaterialData(material)
            If dataMaterial Is Nothing Then
                Exit Function
            End If
            ' Returns the result of List.Remove, which is True once the found object has been
            ' taken out of the system's list.
            Return dataSystem.MaterialItem.Remove(dataMaterial)
        End Function

        ''' <summary>
        ''' 获取系统中指定材质数据使用的连接方式数据集合
        ''' </summary>
        Public Function GetConnectTypes(ByVal systemType As AzEnum.AzSystemType, ByVal material As String) As List(Of ConduitConnectTypeDataA)
            Dim dataSystem As ConduitConnectSystemA = GetSystemData(systemType)
            If dataSystem Is Nothing Then
                Return Nothing
            End If
            Dim dataMaterial As ConduitConnectMaterialA = dataSystem.GetMaterialData(material)
            If dataMaterial Is Nothing Then
                Return Nothing
            End If

            ' The live list is returned, not a copy, so adding or editing items through it changes
            ' the model.
            Return dataMaterial.ConnectTypeItem
        End Function

        ''' <summary>
        ''' 获取当前配置数据对象中指定系统类型的管道连接配置数据对象
        ''' </summary>
        Public Function GetSystemData(ByVal systemType As AzEnum.AzSystemType) As ConduitConnectSystemA
            ' Linear scan that returns the first system with this type, or Nothing.
            For Each itmX As ConduitConnectSystemA In Me._dataItems
                If itmX.SystemType = systemType Then
                    Return itmX
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' 获取配置数据对象中指定系统、材质的管道配置数据
        ''' </summary>
        Public Function GetMaterialData(ByVal systemType As AzEnum.AzSystemType, ByVal material As String) As ConduitConnectMaterialA
            Dim dataSystem As ConduitConnectSystemA = GetSystemData(systemType)
            If dataSystem Is Nothing Then
                Return Nothing
            End If
            Return dataSystem.GetMaterialData(material)
        End Function

        ''' <summary>
        ''' 获取指定系统、材质的管道，在指定管径的情况下采用的连接方式
        ''' </summary>
        Public Function GetConnectType(ByVal systemType As AzEnum.AzSystemType, ByVal material As String, ByVal diameter As Double) As String
            ' Only the first system with the matching type is examined, and within it only the
            ' first material with the exact name; the inner Return Nothing statements end the
            ' search there and do not move on to a later duplicate.
            For Each itmS As ConduitConnectSystemA In Me._dataItems
                If itmS.SystemType <> systemType Then
                    Continue For
                End If
                For Each itmM As ConduitConnectMaterialA In itmS.MaterialItem
                    If itmM.Material <> material Then
                        Continue For
                    End If

                    For Each itmT As ConduitConnectTypeDataA In itmM.ConnectTypeItem
                        ' Ranges exclude the start and include the end, and the first entry in
                        ' list order wins. With 0＜D≤32 and 32＜D≤110, a diameter of 32 takes the
                        ' first entry and 32.5 the second, while 0 or anything above 110 gives
                        ' Nothing.
                        If itmT.StartSize < diameter AndAlso itmT.EndSize >= diameter Then
                            Return itmT.ConnectType
                        End If
                    Next
                    Return Nothing
                Next
                Return Nothing
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' 对象中的数据项进行排序
        ''' </summary>
        Public Overrides Sub Sort()
            ' Sorts each material's ranges by start, then each system's materials by name, then
            ' the systems by type. List.Sort is not stable, so entries with equal keys may change
            ' their relative order.
            For Each itmX As ConduitConnectSystemA In Me._dataItems
                For Each itmY As ConduitConnectMaterialA In itmX.MaterialItem
                    itmY.ConnectTypeItem.Sort()
                Next
                itmX.MaterialItem.Sort()
            Next
            Me._dataItems.Sort()
        End Sub

        ''' <summary>
        ''' Same traversal as InitByXmlNode, but it also reads CodeName from the node and lets any
        ''' exception reach the caller; like InitByXmlNode, it appends to existing items.
        ''' </summary>
        Friend Overrides Sub ReadXmlNode(nodeXml As System.Xml.XmlElement)
            CodeName = nodeXml.GetAttribute("CodeName")
            Dim dataSystem As ConduitConnectSystemA
            Dim nodeSys, nodeMat, nodeConn As Xml.XmlElement
            Dim connectData As ConduitConnectTypeDataA
            Dim dataMat As ConduitConnectMaterialA
            For Each nodeSys In nodeXml.ChildNodes
                '先遍历管道系统
                dataSystem = New ConduitConnectSystemA
                ' As in InitByXmlNode, a name that does not parse leaves the enum's zero value
                ' through the ByRef copy-back.
                System.Enum.TryParse(nodeSys.GetAttribute("Name"), dataSystem.SystemType)
                For Each nodeMat In nodeSys.ChildNodes
                    dataMat = New ConduitConnectMaterialA
                    dataMat.Material = nodeMat.GetAttribute("Name")
                    For Each nodeConn In nodeMat.ChildNodes
                        connectData = New ConduitConnectTypeDataA
                        ' The end is set before the start for the same setter-order reason as in
                        ' InitByXmlNode.
                        connectData.EndSize = CUShort(nodeConn.GetAttribute("EndSize"))
                        connectData.StartSize = CUShort(nodeConn.GetAttribute("StartSize"))
                        connectData.ConnectType = nodeConn.GetAttribute("Value")
                        dataMat.ConnectTypeItem.Add(connectData)
                    Next
                    dataSystem.MaterialItem.Add(dataMat)
                Next
                Me._dataItems.Add(dataSystem)
            Next
        End Sub

        Friend Overrides Sub WriteXmlNode(nodeParent As System.Xml.XmlElement)
            ' Writes one Parameter element holding the whole tree, using the element and attribute
            ' names that ReadXmlNode reads, so a written node loads back into the same structure.
            Dim nodeData As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("Parameter")
            nodeData.SetAttribute("DataName", Me.DataName)
            nodeData.SetAttribute("FormatType", Me.FormatType)
            nodeData.SetAttribute("CodeName", Me.CodeName)
            Dim nodeSys As Xml.XmlElement
            Dim nodeMat As Xml.XmlElement
            Dim nodeTyp As Xml.XmlElement

            '管道系统配置输出
            For Each itmS As ConduitConnectSystemA In Me._dataItems
                ' Elements are created from the parent's owner document so they can be appended
                ' inside that document.
                nodeSys = nodeParent.OwnerDocument.CreateElement("System")
                ' The enum is written by name, which Enum.TryParse accepts when the node is read
                ' back.
                nodeSys.SetAttribute("Name", itmS.SystemType.ToString)
                '管道材质管径配置输出
                For Each itmM As ConduitConnectMaterialA In itmS.MaterialItem
                    nodeMat = nodeParent.OwnerDocument.CreateElement("Material")
                    nodeMat.SetAttribute("Name", itmM.Material)
                    '材质管道连接方式
                    For Each itmT As ConduitConnectTypeDataA In itmM.ConnectTypeItem
                        nodeTyp = nodeParent.OwnerDocument.CreateElement("ConnectType")
                        nodeTyp.SetAttribute("StartSize", itmT.StartSize.ToString)
                        nodeTyp.SetAttribute("EndSize", itmT.EndSize.ToString)
                        nodeTyp.SetAttribute("Value", itmT.ConnectType)
                        nodeMat.AppendChild(nodeTyp)
                    Next
                    nodeSys.AppendChild(nodeMat)
                Next
                nodeData.AppendChild(nodeSys)
            Next
            ' The finished element is appended as the last child of nodeParent only after all its
            ' children have been built.
            nodeParent.AppendChild(nodeData)
        End Sub
    End Class
End Namespace
