' Holds project data: descriptive project properties, per-floor quantities of single components, a
' single project that owns numbered kind projects, and summed quantities that gather physical
' items and link bill and quota items. SingleProjectData keeps its kind projects in an ordered
' list and in a dictionary keyed by id. The list drives XML, Excel and CXJJ export, the dictionary
' serves lookup, and AddKindProject is the only place that adds to both. Each class writes itself
' as an XML element under a parent and reads the same attributes back, so attribute names must
' match between each write and read pair. SumQuantityData either accumulates physical items and
' recomputes its total through RefreshQuantity, or, when built as a converted component, carries a
' fixed formula and quantity and accepts no items.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports GardaTro.AzEnum

Namespace AzData
    ''' <summary>
    ''' Descriptive fields of a project. The setters trim text, but ReadDataFromXmlNode writes the
    ''' fields directly, so stored values come back untrimmed and without the blank-name check.
    ''' </summary>
    Public Class ProjectProperty
        ''' <summary>
        ''' Both dates start at the moment the object is constructed. After that, the create date
        ''' can change only through ReadDataFromXmlNode.
        ''' </summary>
        Private _writeDate As Date = Now
        Private _createDate As Date = Now
        Private _name As String = "未命名工程"
        Private _writeUnit As String
        Private _writer As String
        Private _developUnit As String
        Private _designUnit As String
        Private _constructUnit As String

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' A blank or whitespace-only name is ignored, so the previous name (initially
                ' 未命名工程) stays.
                value = value.Trim
                If value.Length = 0 Then Return

                _name = value
            End Set
        End Property

        Public Property DevelopUnit As String
            Get
                Return _developUnit
            End Get
            Set(value As String)
                ' Unlike Name, the unit and writer setters accept an empty string after trimming.
                _developUnit = value.Trim
            End Set
        End Property

        Public Property DesignUnit As String
            Get
                Return _designUnit
            End Get
            Set(value As String)
                _designUnit = value.Trim
            End Set
        End Property

        Public Property ConstructUnit As String
            Get
                Return _constructUnit
            End Get
            Set(value As String)
                _constructUnit = value.Trim
            End Set
        End Property

        Public Property WriteUnit As String
            Get
                Return _writeUnit
            End Get
            Set(value As String)
                _writeUnit = value.Trim
            End Set
        End Property

        Public Property Writer As String
            Get
                Return _writer
            End Get
            Set(value As String)
                _writer = value.Trim
            End Set
        End Property

        Public Property WriteDate As Date
            Get
                Return _writeDate
            End Get
            Set(value As Date)
                _writeDate = value
            End Set
        End Property

        Public ReadOnly Property CreateTime As Date
            Get
                Return _createDate
            End Get
        End Property

        ''' <summary>
        ''' Appends one ProjProperty element to nodeParent. Dates are written with Date.ToString,
        ''' which is the text ReadDataFromXmlNode converts back.
        ''' </summary>
        Friend Sub WriteDataToXmlNode(nodeParent As Xml.XmlElement)
            Dim nodeProperty As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("ProjProperty")
            With nodeProperty
                .SetAttribute("Name", Name)
                .SetAttribute("DevelopUnit", DevelopUnit)
                .SetAttribute("DesignUnit", DesignUnit)
                .SetAttribute("ConstructUnit", ConstructUnit)
                .SetAttribute("WriteUnit", WriteUnit)
                .SetAttribute("Writer", Writer)
                .SetAttribute("WriteDate", WriteDate.ToString)
                .SetAttribute("CreateDate", CreateTime.ToString)
            End With
            nodeParent.AppendChild(nodeProperty)
        End Sub

        Friend Sub ReadDataFromXmlNode(nodeData As Xml.XmlElement)
            _name = nodeData.GetAttribute("Name")
            _developUnit = nodeData.GetAttribute("DevelopUnit")
            _designUnit = nodeData.GetAttribute("DesignUnit")
            _constructUnit = nodeData.GetAttribute("ConstructUnit")
            _writeUnit = nodeData.GetAttribute("WriteUnit")
            _writer = nodeData.GetAttribute("Writer")
            ' The attribute strings are converted to Date implicitly, so the stored text must
            ' parse as a date under the current culture.
            _writeDate = nodeData.GetAttribute("WriteDate")
            _createDate = nodeData.GetAttribute("CreateDate")
        End Sub

        ''' <summary>
        ''' A Friend constructor, so instances are created only inside this assembly.
        ''' </summary>
        Friend Sub New()

        End Sub
    End Class

    ''' <summary>
    ''' Quantity of one component, identified by graphic id, floor, system and property ids.
    ''' Quantity is the formula's value multiplied by Multiple and changes only through Formula and
    ''' Multiple.
    ''' </summary>
    Public Class SingleCptQuantity
        Private _graphicId As String
        Private _floorNum As SByte
        Private _formula As String = ""
        Private _quantity As Double
        ''' <summary>
        ''' Multiplier applied to the formula value; the Multiple setter keeps it at 1 or more.
        ''' </summary>
        Private _multiple As Byte = 1
        Private _systemId As Integer
        Private _propertyId As Integer

        Public ReadOnly Property FloorNum As SByte
            Get
                Return _floorNum
            End Get
        End Property

        Public ReadOnly Property SystemId As Integer
            Get
                Return _systemId
            End Get
        End Property

        Public ReadOnly Property PropertyId As Integer
            Get
                Return _propertyId
            End Get
        End Property

        Public ReadOnly Property GraphicId As String
            Get
                Return _graphicId
            End Get
        End Property

        Public Property Formula As String
            Get
                Return _formula
            End Get
            Set(value As String)
                value = value.Trim

                Dim calcValue As Double ' 计算式的计算结果
                ' An empty formula is dropped only when the stored formula is also empty. A plain
                ' number such as 2.5 with Multiple 3 gives Quantity 7.5 without calling the
                ' evaluator; other text goes to StrOperate.CalcSimpleStrValue5. If evaluation
                ' fails, both Formula and Quantity keep their old values.
                If value.Length = 0 AndAlso value = _formula Then
                    Return
                ElseIf System.Text.RegularExpressions.Regex.IsMatch(value, "^\d+(\.\d+)?$") Then
                    _quantity = CDbl(value) * _multiple
                    _formula = value
                ElseIf StrOperate.CalcSimpleStrValue5(value, calcValue, Nothing) Then
                    _quantity = calcValue * _multiple
                    _formula = value
                End If
            End Set
        End Property

        Public Property Multiple As Byte
            Get
                Return _multiple
            End Get
            Set(value As Byte)
                ' Rescales the existing quantity instead of re-evaluating the formula: the old
                ' multiplier is divided out, then the new one is applied. For example, Quantity 6
                ' with Multiple 2 set to 3 gives 6 / 2 * 3 = 9. Values 0 and 1 both store 1.
                If value = _multiple Then Return

                _quantity /= _multiple
                If value < 2 Then
                    _multiple = 1
                Else
                    _multiple = value
                End If
                _quantity *= _multiple
            End Set
        End Property

        Public ReadOnly Property Quantity As Double
            Get
                Return _quantity
            End Get
        End Property

        ''' <summary>
        ''' Identity fields are fixed here and exposed read-only. Formula starts empty and Quantity
        ''' starts at 0.
        ''' </summary>
        Friend Sub New(graphicId As String, floorNum As SByte, systemId As Integer, propertyId As Integer)
            _graphicId = graphicId
            _floorNum = floorNum
            _systemId = systemId
            _propertyId = propertyId
        End Sub
    End Class

    ''' <summary>
    ''' 单项工程数据存储
    ''' </summary>
    Public Class SingleProjectData
        ''' <summary>
        ''' Kind projects are held twice: the list keeps insertion order for export and for the
        ''' KindProjItem view, and the dictionary maps each id to the same object. Both must be
        ''' changed together.
        ''' </summary>
        Private lisKindProjData As New List(Of KindProjectData)
        Private dicProjKindData As New Dictionary(Of Byte, KindProjectData)
        Private _id As UInt16
        ''' <summary>
        ''' Number of decimal places. The setter rejects values above 5, but ReadFromXml assigns the
        ''' stored value without that check.
        ''' </summary>
        Private _calcDigit As Byte = 2
        Private _name As String = "单项工程"
        Private _projDocManager As ProjectDocumentManager
        ''' <summary>
        ''' Created during field initialization with a reference back to this single project.
        ''' </summary>
        Private _calcParamManager As New CalculateParamData(Me)
        ''' <summary>
        ''' Wraps lisKindProjData without copying, so it reflects later additions and removals.
        ''' </summary>
        Private _kindProjItem As ReadOnlyCollection(Of KindProjectData) = New ReadOnlyCollection(Of KindProjectData)(lisKindProjData)

        ''' <summary>
        ''' 获取当前工程数据唯一标识
        ''' </summary>
        ''' <value>16位无符号整数</value>
        ''' <returns>返回对象ID值</returns>
        ''' <remarks>项目数据对象唯一标识</remarks>
        Public ReadOnly Property ID As UInt16
            Get
                Return _id
            End Get
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                value = value.Trim
                If value.Length = 0 Then Return

                _name = value
            End Set
        End Property

        Public ReadOnly Property ProjDocManager As ProjectDocumentManager
            Get
                Return _projDocManager
            End Get
        End Property

        Public ReadOnly Property CalcParamManager As CalculateParamData
            Get
                Return _calcParamManager
            End Get
        End Property

        Public ReadOnly Property KindProjItem As ReadOnlyCollection(Of KindProjectData)
            Get
                Return _kindProjItem
            End Get
        End Property

        Public Property CalcDigit As Byte
            Get
                Return _calcDigit
            End Get
            Set(value As Byte)
                ' Values above 5 are ignored and the old digit count stays.
                If value > 5 Then Return
                _calcDigit = value
            End Set
        End Property

        ''' <summary>
        ''' 清理项目数据
        ''' </summary>
        Public Sub Clear()
            ' Each kind project first clears its own data; then both containers are emptied so the
            ' list and dictionary stay consistent.
            For Each entry As KeyValuePair(Of Byte, KindProjectData) In dicProjKindData
                entry.Value.Clear()
            Next

            lisKindProjData.Clear()
            dicProjKindData.Clear()
        End Sub

        ''' <summary>
        ''' Returns Nothing for an id that is not registered.
        ''' </summary>
        Public Function GetKindProjectById(kindProjId As Byte) As KindProjectData
            If dicProjKindData.ContainsKey(kindProjId) Then
                Return dicProjKindData.Item(kindProjId)
            End If

            Return Nothing
        End Function

        Friend Sub New(id As UInt16, ByRef projDocManager As ProjectDocumentManager)
            _id = id
            _projDocManager = projDocManager
        End Sub

        ''' <summary>
        ''' Names are compared after trimming and must be unique within this single project;
        ''' otherwise an exception is thrown before anything is added. A requested id of 0, or one
        ''' already in use, is replaced by the lowest free id counting up from 1. For example, with
        ''' ids 1, 2 and 4 taken, a request for 2 receives 3.
        ''' </summary>
        Public Function AddKindProject(name As String, specialityCategory As AzSpecialityCategory, Optional kindProjId As Byte = 0) As KindProjectData
            name = name.Trim
            For Each kindProjData As KindProjectData In lisKindProjData
                If kindProjData.Name = name Then
                    Throw New Exception("新建分项工程失败，当前单项工程已存在名为""" & name & """分项工程。")
                End If
            Next

            If kindProjId = 0 OrElse dicProjKindData.ContainsKey(kindProjId) Then
                kindProjId = 1
                While dicProjKindData.ContainsKey(kindProjId)
                    kindProjId += 1
                End While
            End If

            ' The new kind project gets this single project as its parent and is registered in
            ' both the list and the dictionary under the same id.
            Dim kindProjectData As New KindProjectData(Me, kindProjId, specialityCategory)
            kindProjectData.Name = name
            lisKindProjData.Add(kindProjectData)
            dicProjKindData.Add(kindProjId, kindProjectData)
            Return kindProjectData
        End Function

        ''' <summary>
        ''' 删除分项工程
        ''' </summary>
        ''' <param name="kindProjData">被删除的分项工程对象</param>
        ''' <returns>删除成功则返回True，否则返回False</returns>
        Friend Function RemoveKindProjectData(kindProjData As KindProjectData) As Boolean
            ' Because of AndAlso, the dictionary is touched only when the object was in the list.
            ' True requires removal from both.
            If lisKindProjData.Remove(kindProjData) AndAlso dicProjKindData.Remove(kindProjData.ID) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Builds a ProjectSingle element with name, id and digit attributes, the calculation
        ''' parameters, an empty FloorItem element and a ProjectKindItem element holding each kind
        ''' project in list order.
        ''' </summary>
        Friend Sub WriteToXml(nodeParent As Xml.XmlElement)
            Dim nodeSingleProject As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("ProjectSingle")
            With nodeSingleProject
                .SetAttribute("Name", Name)
                .SetAttribute("Id", ID.ToString)
                .SetAttribute("CalcDigit", CalcDigit.ToString)
            End With
            CalcParamManager.WriteToXml(nodeSingleProject)

            ' FloorItem is written without content, and ReadFromXml does not read it.
            Dim nodeFloor As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("FloorItem")
            nodeSingleProject.AppendChild(nodeFloor)

            Dim nodeKindProject As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("ProjectKindItem")
            For Each kindProjData As KindProjectData In lisKindProjData
                kindProjData.WriteToXml(nodeKindProject)
            Next
            nodeSingleProject.AppendChild(nodeKindProject)

            If nodeSingleProject.ChildNodes.Count > 0 Then nodeParent.AppendChild(nodeSingleProject)
        End Sub

        ''' <summary>
        ''' A Nothing set exports every kind project; otherwise only those in the set are exported,
        ''' still in list order.
        ''' </summary>
        Friend Sub WriteToExcel(workBook As DevExpress.Spreadsheet.Workbook,
                                inputTagColor As Boolean,
                                hashExportKindProjData As HashSet(Of KindProjectData))
            If hashExportKindProjData Is Nothing Then
                For Each kindProjData As KindProjectData In lisKindProjData
                    kindProjData.WriteToExcel(workBook, inputTagColor)
                Next
            Else
                For Each kindProjData As KindProjectData In lisKindProjData
                    If hashExportKindProjData.Contains(kindProjData) Then kindProjData.WriteToExcel(workBook, inputTagColor)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Wraps the exported kind projects in a dxgc element named after this project and one dwgc
        ''' element with fixed attribute values.
        ''' </summary>
        Friend Sub WriteToCXJJ(nodeXml As Xml.XmlElement, hashExportKindProjData As HashSet(Of KindProjectData))
            Dim nodeDxgc As Xml.XmlElement = nodeXml.OwnerDocument.CreateElement("dxgc")
            nodeDxgc.SetAttribute("mc", Name)
            Dim nodeDwgc As Xml.XmlElement = nodeXml.OwnerDocument.CreateElement("dwgc")
            nodeDwgc.SetAttribute("mc", "安装工程")
            nodeDwgc.SetAttribute("zylb", "安装")
            nodeDwgc.SetAttribute("dispzylb", "17安装")
            If hashExportKindProjData Is Nothing Then
                For Each kindProjData As KindProjectData In lisKindProjData
                    kindProjData.WriteToCXJJ(nodeDwgc)
                Next
            Else
                For Each kindProjData As KindProjectData In lisKindProjData
                    If hashExportKindProjData.Contains(kindProjData) Then kindProjData.WriteToCXJJ(nodeDwgc)
                Next
            End If
            nodeDxgc.AppendChild(nodeDwgc)
            ' The dxgc element is attached only when at least one kind project wrote a child into
            ' dwgc. An export set that excludes all of this project's kind projects therefore
            ' leaves nodeXml unchanged.
            If nodeDwgc.ChildNodes.Count > 0 Then nodeXml.AppendChild(nodeDxgc)
        End Sub

        ''' <summary>
        ''' Attributes are assigned to fields directly, with implicit conversion from text for Id
        ''' and CalcDigit. Existing kind projects are not cleared here, so a stored name that
        ''' matches one already present makes AddKindProject throw.
        ''' </summary>
        Friend Sub ReadFromXml(nodeData As Xml.XmlElement)
            _name = nodeData.GetAttribute("Name")
            _id = nodeData.GetAttribute("Id")
            _calcDigit = nodeData.GetAttribute("CalcDigit")
            ' Expects a CalculateParameter child element, which is read before the kind projects
            ' are rebuilt.
            Dim nodeCalcParam As Xml.XmlElement = nodeData.SelectSingleNode("./CalculateParameter")
            _calcParamManager.ReadFromXml(nodeCalcParam)

            Dim nodeCollectionKind As Xml.XmlNode = nodeData.SelectSingleNode("./ProjectKindItem")
            For Each nodeKindProject As Xml.XmlElement In nodeCollectionKind.ChildNodes
                ' Each kind project is recreated through AddKindProject with the stored Id and an
                ' undefined speciality category, then fills itself from its element. A stored Id
                ' of 0 or a duplicate is renumbered.
                Dim kindProjData As KindProjectData = AddKindProject(nodeKindProject.GetAttribute("Name"),
                                                                     AzSpecialityCategory.未定义, nodeKindProject.GetAttribute("Id"))
                kindProjData.ReadFromXml(nodeKindProject)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Summed quantity for one component property within a kind project, together with its matched
    ''' bill item and quota items. Instances sort by component configuration order, then by name.
    ''' </summary>
    Public Class SumQuantityData
        Implements IComparable(Of SumQuantityData)

        ''' <summary>
        ''' Cleared while MatchBillQuota refills the quota collection, so that automatic matching
        ''' raises no QuotaItemChanged events.
        ''' </summary>
        Private isRaiseQuotaItemChanged As Boolean = True ' 允许激发定额更改事件
        ''' <summary>
        ''' True for a converted component: quantity and formula are fixed, Add refuses items, and
        ''' RefreshQuantity leaves the total alone.
        ''' </summary>
        Private isConvertComponent As Boolean ' 是否转换构件类型标识
        Private lisPhysical As New List(Of PhysicalQuantityData)
        Private _quantity As Double
        Private _propertyId As Integer
        ''' <summary>
        ''' Formula shows / when none is set, and the setter maps blank input back to /.
        ''' </summary>
        Private _formula As String = "/"
        Private _billData As BillItemData
        Private _sumQuantityItem As SumQuantityItem
        Private _componentType As AzComponentType = AzComponentType.未定义
        ''' <summary>
        ''' WithEvents lets QuotaDataItem_CollectionChanged forward each collection change as
        ''' QuotaItemChanged.
        ''' </summary>
        Private WithEvents _quotaDataItem As New ObservableCollection(Of QuotaItemData)
        Private _physicalItem As ReadOnlyCollection(Of PhysicalQuantityData) = New ReadOnlyCollection(Of PhysicalQuantityData)(lisPhysical)

        Friend Event BillItemChanged(sender As Object, e As BillItemChangedEventArgs)
        Friend Event QuotaItemChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)

        ''' <summary>
        ''' 定额对象与项目数据对象汇总量关联接口属性
        ''' </summary>
        ''' <value>关联对象属性为SumQuantityItem类型</value>
        ''' <returns>返回关联的汇总量集合对象</returns>
        <ComponentModel.Browsable(False)>
        Public ReadOnly Property SumQuantityItem As SumQuantityItem
            Get
                Return _sumQuantityItem
            End Get
        End Property

        <ComponentModel.Browsable(False)>
        Public ReadOnly Property PropertyId As Integer
            Get
                Return _propertyId
            End Get
        End Property

        ''' <summary>
        ''' 获取当前构件类型属性名称。
        ''' </summary>
        ''' <value>为AzEnum.AzComponentType枚举类型</value>
        ''' <returns>构件类型属性值类型应该为枚举类型数据</returns>
        <ComponentModel.Browsable(True),
        ComponentModel.DisplayName("构件类型"),
        ComponentModel.Description("获取当前汇总量对应的构件类型")>
        Public ReadOnly Property ComponentType As AzComponentType
            Get
                Return _componentType
            End Get
        End Property

        ''' <summary>
        ''' 获取当前汇总量对应的构件名称
        ''' </summary>
        <ComponentModel.Description("当前构件汇总量对应的构件名称值"),
        ComponentModel.DisplayName("构件名称")>
        Public ReadOnly Property Name As String
            Get
                ' A converted component has no property entry, so the enum name serves as its
                ' name.
                If isConvertComponent Then Return _componentType.ToString
                Return _sumQuantityItem.KindProjData.GetPropertyById(_propertyId, "构件名称")
            End Get
        End Property

        ''' <summary>
        ''' 获取或设置当前汇总量的计算式
        ''' </summary>
        ''' <value>字符串类型</value>
        ''' <returns>返回字符串类型属性值</returns>
        <ComponentModel.Description("获取或设置当前汇总量的计算式"),
         ComponentModel.DisplayName("计算式")>
        Public Property Formula As String
            Get
                Return _formula
            End Get
            Set(value As String)
                value = value.Trim

                If value.Length = 0 Then
                    _formula = "/"
                Else
                    _formula = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' 获取当前对象汇总计算出的工程量数
        ''' </summary>
        ''' <value>工程量为双精度浮点数</value>
        ''' <returns>返回工程量</returns>
        <ComponentModel.DisplayName("工程量"),
        ComponentModel.Description("当前数据对象工程量值")>
        Public ReadOnly Property Quantity As Double
            Get
                Return _quantity
            End Get
        End Property

        <ComponentModel.Browsable(False)>
        Public Property BillData As BillItemData
            Get
                Return _billData
            End Get
            Set(value As BillItemData)
                ' Setting Nothing raises BillItemChanged only when a bill was assigned, and
                ' setting an object equal to the current one does nothing. Otherwise the stored
                ' item is the one the system bill manager returns for value.ID, not the passed
                ' object itself, and the event carries the old and new items.
                Dim billItemChangedEventArgs As BillItemChangedEventArgs = Nothing
                If value Is Nothing Then
                    If _billData Is Nothing Then Return

                    billItemChangedEventArgs = New BillItemChangedEventArgs(_billData, Nothing)
                Else
                    If _billData IsNot Nothing AndAlso _billData.Equals(value) Then Return

                    billItemChangedEventArgs = New BillItemChangedEventArgs(_billData,
                                                                            _sumQuantityItem.KindProjData.SingleProjData.
                                                                             ProjDocManager.SystemBillQuotaManager.GetBillItemById(value.ID))
                End If

                ' Taken from the event arguments, so the stored item and the reported new item are
                ' the same object.
                _billData = billItemChangedEventArgs.NewItem

                RaiseEvent BillItemChanged(Me, billItemChangedEventArgs)
            End Set
        End Property

        ''' <summary>
        ''' 定额对象与项目数据对象工程量关联接口属性
        ''' </summary>
        ''' <value>关联对象属性为QuotaItemData集合类型</value>
        ''' <returns>返回当前汇总量关联的定额集合</returns>
        <ComponentModel.Browsable(False)>
        Public ReadOnly Property QuotaDataItem As ObservableCollection(Of QuotaItemData)
            Get
                Return _quotaDataItem
            End Get
        End Property

        <ComponentModel.Browsable(False)>
        Public ReadOnly Property PhysicalItem As ReadOnlyCollection(Of PhysicalQuantityData)
            Get
                Return _physicalItem
            End Get
        End Property

        Public ReadOnly Property Unit As String
            Get
                ' Ducts and pipe painting are measured in ㎡, supports in kg and pipe insulation in
                ' m³. Other types take their unit from the kind project's component configuration.
                Select Case _componentType
                    Case AzComponentType.风管, AzComponentType.管道刷漆
                        Return "㎡"
                    Case AzComponentType.桥架支吊架, AzComponentType.线槽支吊架, AzComponentType.配管支吊架, AzComponentType.管道支吊架, AzComponentType.风管支吊架
                        Return "kg"
                    Case AzComponentType.管道保温
                        Return "m³"
                    Case Else
                        Return _sumQuantityItem.KindProjData.GetComponentConfigData(_componentType).Unit
                End Select
            End Get
        End Property

        <ComponentModel.Browsable(False)>
        Public ReadOnly Property OrderId As UInt16
            Get
                ' The order comes from the first physical item added; with no items it is 0.
                If lisPhysical.Count = 0 Then Return 0
                Return lisPhysical(0).OrderId
            End Get
        End Property

        ''' <summary>
        ''' Stays Color.Empty until set; WriteToXml stores an empty attribute in that case.
        ''' </summary>
        Friend Property TagColor As Color

        ''' <summary>
        ''' Accepts an item whose property id matches this sum, or any item whose component type is
        ''' in AzCommonData.HashCombineCptType regardless of property id. Converted components
        ''' accept nothing. Returns whether the item was kept.
        ''' </summary>
        Friend Function Add(physicalQuantityData As PhysicalQuantityData) As Boolean
            If isConvertComponent Then Return False

            If physicalQuantityData.PropertyId = _propertyId OrElse
                AzCommonData.HashCombineCptType.Contains(physicalQuantityData.ComponentType) Then
                lisPhysical.Add(physicalQuantityData)
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Empties the items and zeroes the quantity but keeps the formula, bill and quotas.
        ''' </summary>
        Friend Sub Clear()
            _quantity = 0
            lisPhysical.Clear()
        End Sub

        ''' <summary>
        ''' Recomputes the total from the physical items, rounded to calcDigit decimals. Converted
        ''' components keep their fixed value.
        ''' </summary>
        Friend Sub RefreshQuantity(calcDigit As Byte)
            If isConvertComponent Then Return

            If lisPhysical.Count = 0 Then
                _quantity = 0
                Return
            End If

            Select Case _componentType
                Case AzComponentType.配线
                    ' Every item must be an ElectricPhysicalQuantityData here, since CType on any
                    ' other type throws. The sum uses WiringQuantity instead of Total.
                    _quantity = Math.Round(lisPhysical.Sum(Function(physicalData) CType(physicalData, ElectricPhysicalQuantityData).WiringQuantity), calcDigit)

                Case AzComponentType.风管
                    Dim windCount As Double = lisPhysical.Sum(Function(physicalData) physicalData.Total)
                    ' The perimeter in mm is converted to metres, rounded to 3 places and
                    ' multiplied by the summed length, and the formula text is rewritten. For
                    ' example, a 1600 mm perimeter over items totalling 12.5 gives 1.6 * 12.5 =
                    ' 20.
                    Dim surfaceArea As Double = Math.Round(_sumQuantityItem.KindProjData.GetPropertyById(_propertyId, "截面周长(mm)") / 1000.0R, 3)
                    _quantity = Math.Round(surfaceArea * windCount, calcDigit)
                    _formula = "风管表面积：" & surfaceArea & "【截面周长】*" & windCount & "【长度】=" & _quantity

                Case Else
                    _quantity = Math.Round(lisPhysical.Sum(Function(physicalData) physicalData.Total), calcDigit)
            End Select
        End Sub

        ''' <summary>
        ''' Replaces the bill and quotas with the kind project's automatic matches. _billData is set
        ''' directly, so BillItemChanged is not raised, and quota events are suppressed during the
        ''' refill. A Nothing result leaves the quota collection empty.
        ''' </summary>
        Friend Sub MatchBillQuota()
            _billData = _sumQuantityItem.KindProjData.MatchBillItem(_componentType, _propertyId)

            isRaiseQuotaItemChanged = False
            _quotaDataItem.Clear()

            Dim lisQuotaData As QuotaItemData() = _sumQuantityItem.KindProjData.MatchQuotaItem(_componentType, _propertyId)

            If Not lisQuotaData Is Nothing Then
                For Each quotaData As QuotaItemData In lisQuotaData
                    _quotaDataItem.Add(quotaData)
                Next
            End If

            isRaiseQuotaItemChanged = True
        End Sub

        ''' <summary>
        ''' Only combined component types yield child ids, taken from the kind project's
        ''' sub-property ids: the first two for 配线配管, the first for 桥架配线, and all of them for 冷媒管.
        ''' Other types return Nothing. The sub-id array must hold at least as many entries as are
        ''' taken.
        ''' </summary>
        Friend Function GetChildIds() As Integer()
            If AzCommonData.HashCombineCptType.Contains(_componentType) Then
                Dim lisSubId As Integer() = _sumQuantityItem.KindProjData.GetSubPropertyId(_propertyId)
                Select Case _componentType
                    Case AzComponentType.配线配管
                        Return {lisSubId(0), lisSubId(1)}
                    Case AzComponentType.桥架配线
                        Return {lisSubId(0)}
                    Case AzComponentType.冷媒管
                        Return lisSubId
                    Case Else
                        Return Nothing
                End Select
            Else
                Return Nothing
            End If
        End Function

        Friend Sub New(sumQuantityItem As SumQuantityItem, propertyId As Integer)
            isConvertComponent = False
            _sumQuantityItem = sumQuantityItem
            _propertyId = propertyId
            ' If the stored 构件类型 text does not parse, TryParse writes the enum's zero value into
            ' _componentType.
            [Enum].TryParse(Of AzComponentType)(_sumQuantityItem.KindProjData.GetPropertyById(propertyId, "构件类型"), _componentType)
        End Sub

        ''' <summary>
        ''' Converted form: the enum value doubles as the property id, which ReadFromXml parses back
        ''' into the component type.
        ''' </summary>
        Friend Sub New(sumQuantityItem As SumQuantityItem, convertComponentType As AzComponentType, formula As String, quantity As Double)
            isConvertComponent = True
            _sumQuantityItem = sumQuantityItem
            _propertyId = convertComponentType
            _componentType = convertComponentType
            _formula = formula
            _quantity = quantity
        End Sub

        ''' <summary>
        ''' Writes PropertyId, Formula, Quantity, TagColor as ARGB integer text, and the
        ''' IsCovertComponent flag. ReadFromXml reads the same names, including that spelling.
        ''' </summary>
        Friend Sub WriteToXml(nodeParent As Xml.XmlElement)
            Dim nodeSumData As Xml.XmlElement = nodeParent.OwnerDocument.CreateElement("SumData")
            nodeSumData.SetAttribute("PropertyId", PropertyId.ToString)
            nodeSumData.SetAttribute("Formula", Formula)
            nodeSumData.SetAttribute("Quantity", Quantity.ToString)
            If TagColor = Nothing Then
                nodeSumData.SetAttribute("TagColor", "")
            Else
                nodeSumData.SetAttribute("TagColor", TagColor.ToArgb.ToString)
            End If
            If isConvertComponent Then
                nodeSumData.SetAttribute("IsCovertComponent", "1")
            Else
                nodeSumData.SetAttribute("IsCovertComponent", "0")
            End If
            nodeParent.AppendChild(nodeSumData)
        End Sub

        ''' <summary>
        ''' PropertyId is not read here, so the object must already have been constructed with it.
        ''' The Quantity text is converted to Double implicitly.
        ''' </summary>
        Friend Overridable Sub ReadFromXml(nodeData As Xml.XmlElement)
            _formula = nodeData.GetAttribute("Formula")
            _quantity = nodeData.GetAttribute("Quantity")

            Dim colorArgb As String = nodeData.GetAttribute("TagColor")
            If colorArgb.Length > 0 Then
                TagColor = Color.FromArgb(CInt(colorArgb))
            End If

            If nodeData.GetAttribute("IsCovertComponent") = "1" Then
                isConvertComponent = True
                ' For a converted entry, the component type is recovered by parsing the numeric
                ' property id.
                [Enum].TryParse(Of AzComponentType)(_propertyId.ToString, _componentType)
            End If
        End Sub

        Private Sub QuotaDataItem_CollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs) Handles _quotaDataItem.CollectionChanged
            If isRaiseQuotaItemChanged Then RaiseEvent QuotaItemChanged(Me, e)
        End Sub

        ''' <summary>
        ''' Private implementation reachable through IComparable(Of SumQuantityData), for example
        ''' when sorting. It orders by the component configuration OrderId of each type, then by
        ''' Name using String.CompareTo.
        ''' </summary>
        Private Function CompareTo(other As SumQuantityData) As Integer Implements System.IComparable(Of SumQuantityData).CompareTo
            Dim result As Integer = Me.SumQuantityItem.KindProjData.GetComponentConfigData(_componentType).OrderId.CompareTo(Me.SumQuantityItem.KindProjData.GetComponentConfigData(other._componentType).OrderId)
            If result = 0 Then Return Me.Name.CompareTo(other.Name)
            Return result
        End Function
    End Class
End Namespace
