' Holds one sub-project of a single project: quantity records for each component keyed by graphic
' id, the system tree they belong to, and per-property bill and quota overrides. It turns these
' into three report tables. RefreshData runs the pipeline: component records are grouped by system
' and property into physical rows, component rows are summed into sum rows, and sum rows become
' bill/quota rows, so each stage reads what the one before it produced. There are two sets of the
' three tables, and IsSumByFloor picks which set the public properties and RefreshData use; only
' the system set is written to XML, Excel and the fxgc node, and read back from XML. Property
' values, catalogues and project-wide matches are reached through the parent SingleProjectData's
' ProjDocManager, so most lookups need that parent to be set.
Imports GardaTro.AzEnum
Imports System.Xml
Imports System.ComponentModel
Imports DevExpress.Spreadsheet

Namespace AzData
''' <summary>
''' 分项工程信息，包含楼层或系统工程量信息
''' </summary>
''' <remarks></remarks>
Public Class KindProjectData

    ''' <summary>
    ''' Floor-summed report tables, selected when IsSumByFloor is True; they are cleared with the
    ''' rest but are neither saved nor loaded here.
    ''' </summary>
    Private floorPhysicalItem As New PhysicalQuantityItem(Me)
    Private floorSumQuantityItem As New SumQuantityItem(Me)
    Private floorBillQuotaItem As New BillQuotaQuantityItem(Me)
    ''' <summary>
    ''' System-summed report tables; SumPhysicalDataBySystem always rebuilds systemPhysicalItem, and
    ''' these three are the only tables persisted and exported.
    ''' </summary>
    Private systemPhysicalItem As New PhysicalQuantityItem(Me)
    Private systemSumQuantityItem As New SumQuantityItem(Me)
    Private systemBillQuotaItem As New BillQuotaQuantityItem(Me)

    ''' <summary>
    ''' The list and the dictionary hold the same SimpleSystemData objects; AddSystem and Clear keep
    ''' them in step. The list keeps insertion order, which is the order written to XML, while the
    ''' dictionary gives lookup by system id.
    ''' </summary>
    Private lisSystemData As New List(Of SimpleSystemData)
    ''' <summary>
    ''' Key is the system id; CreateSystemPhysicalData and MergePhysicalSumToParent follow ParentId
    ''' links through it to walk up the tree.
    ''' </summary>
    Private dicSystemData As New Dictionary(Of Integer, SimpleSystemData)
    '单个构件信息，Key为构件在图形中的唯一编号，Value为单个构件计算信息
    Private dicSingleQuantity As New Dictionary(Of String, SingleCptQuantity)

    ''' <summary>
    ''' 是否按楼层汇总
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsSumByFloor As Boolean

    ''' <summary>
    ''' Set only by the constructor and by ReadFromXml.
    ''' </summary>
    Private _id As Byte
    ''' <summary>
    ''' 分项Id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>0表示未定义分项id，其他均为正常分项</remarks>
    Public ReadOnly Property ID As Byte
        Get
            Return _id
        End Get
    End Property

    ''' <summary>
    ''' Default name, kept when the setter is given a blank value; ReadFromXml assigns the field
    ''' directly, so a loaded name skips the trim and blank check.
    ''' </summary>
    Private _name As String = "未命名分项"
    ''' <summary>
    ''' 名称
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Name As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' Trimming first means "  A  " is stored as "A", and an all-space value counts as
            ' empty and leaves the old name in place.
            value = value.Trim
            If String.IsNullOrEmpty(value) = False Then
                _name = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Parent project; cleared by Remove once the parent has dropped this item, after which calls
    ''' that reach ProjDocManager through it cannot work.
    ''' </summary>
    Private _singleProjData As SingleProjectData
    ''' <summary>
    ''' 单体工程信息
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SingleProjData As SingleProjectData
        Get
            Return _singleProjData
        End Get
    End Property

    ''' <summary>
    ''' 与构件属性对应的算量设置值，key为构件属性id，value为QuotaMatchType的整数值
    ''' </summary>
    ''' <remarks></remarks>
    Private _userComponentBill As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Per-property quota override: key is the component property id, value is the array of quota
    ''' item ids in the order they were set. UpdateUserQuotaMatch fills it, and WriteToXml stores it
    ''' as a comma-joined string. Going by UpdateUserBillMatch and MatchBillItem, _userComponentBill
    ''' above stores a bill item id as its value.
    ''' </summary>
    Private _userComponentQuota As New Dictionary(Of Integer, Integer())


    ''' <summary>
    ''' Read-only wrapper over lisSystemData, so it reflects later AddSystem and Clear calls without
    ''' being rebuilt.
    ''' </summary>
    Private _systemItem As New ObjectModel.ReadOnlyCollection(Of SimpleSystemData)(lisSystemData)
    Public ReadOnly Property SystemItem As ObjectModel.ReadOnlyCollection(Of SimpleSystemData)
        Get
            Return _systemItem
        End Get
    End Property

    Private _specialityCategory As AzSpecialityCategory = AzSpecialityCategory.未定义
    Public ReadOnly Property SpecialityCategory As AzSpecialityCategory
        Get
            Return _specialityCategory
        End Get
    End Property

    ''' <summary>
    ''' These three properties expose whichever table set IsSumByFloor currently selects; switching
    ''' the flag does not rebuild anything, so RefreshData is needed before the newly selected set
    ''' holds current data.
    ''' </summary>
    Public ReadOnly Property PhysicalQuantityItem As PhysicalQuantityItem
        Get
            If IsSumByFloor Then
                Return floorPhysicalItem
            Else
                Return systemPhysicalItem
            End If
        End Get
    End Property

    Public ReadOnly Property SumQuantityItem As SumQuantityItem
        Get
            If IsSumByFloor Then
                Return floorSumQuantityItem
            Else
                Return systemSumQuantityItem
            End If
        End Get
    End Property

    Public ReadOnly Property BillQuotaQuantityItem As BillQuotaQuantityItem
        Get
            If IsSumByFloor Then
                Return floorBillQuotaItem
            Else
                Return systemBillQuotaItem
            End If
        End Get
    End Property

    Private _physicalSumLevel As AzReportPhysicalSumLevel = AzReportPhysicalSumLevel.Normal
    Public Property PhysicalSumLevel As AzReportPhysicalSumLevel
        Get
            Return _physicalSumLevel
        End Get
        Set(ByVal value As AzReportPhysicalSumLevel)
            ' Setting the same level again returns early and skips a costly rebuild.
            If value = _physicalSumLevel Then
                Return
            End If
            _physicalSumLevel = value
            ' Only the physical stage is rebuilt; sum and bill/quota tables keep their old
            ' contents until RefreshData is called for them.
            RefreshData(AzReportDataRefreshType.PhysicalData)
        End Set
    End Property

    ''' <summary>
    ''' Exposes the live dictionaries, not copies, so friend code that changes them changes this
    ''' item's overrides directly.
    ''' </summary>
    Friend ReadOnly Property UserComponentBill As Dictionary(Of Integer, Integer)
        Get
            Return _userComponentBill
        End Get
    End Property

    Friend ReadOnly Property UserComponentQuota As Dictionary(Of Integer, Integer())
        Get
            Return _userComponentQuota
        End Get
    End Property

    ''' <summary>
    ''' 添加一个系统信息
    ''' </summary>
    ''' <param name="systemData">系统信息</param>
    ''' <remarks></remarks>
    Public Sub AddSystem(ByVal systemData As SimpleSystemData)
        ' A system with an id already present replaces the old one; the old object is removed from
        ' the list and the new one is appended, so a replaced system moves to the end of the XML
        ' order.
        If dicSystemData.ContainsKey(systemData.Id) Then
            lisSystemData.Remove(dicSystemData(systemData.Id))
            dicSystemData.Remove(systemData.Id)
        End If
        dicSystemData.Add(systemData.Id, systemData)
        lisSystemData.Add(systemData)
    End Sub
    ''' <summary>
    ''' 添加一个构件信息
    ''' </summary>
    ''' <param name="graphicId">构件图形id</param>
    ''' <param name="floorNum">楼层编号，地上从1开始，地下为负数，-1表示第一层地下</param>
    ''' <param name="systemId">系统分项号</param>
    ''' <param name="dicComponentProperty">构件属性信息</param>
    ''' <param name="formula">计算公式</param>
    ''' <param name="multiple">计算倍数</param>
    ''' <param name="propertyId">构件属性信息对应的id，如果为0表示需要新增一个属性信息，如果为已存在的id则不新增</param>
    ''' <remarks></remarks>
    Public Function AddQuantity(ByVal graphicId As String, ByVal floorNum As SByte, ByVal systemId As Integer, ByVal dicComponentProperty As Dictionary(Of String, String), ByVal formula As String, ByVal multiple As Byte, Optional propertyId As Integer = 0) As SingleCptQuantity
        ' The property set is registered with the project manager first, and the id it returns,
        ' not the argument, is stored on the component, so components with the same property
        ' values can share one property id.
        propertyId = _singleProjData.ProjDocManager.AddComponentProperty(dicComponentProperty, propertyId)
        ' A graphic id is unique here; adding it again discards the earlier record, including its
        ' formula and multiple.
        If dicSingleQuantity.ContainsKey(graphicId) Then
            dicSingleQuantity.Remove(graphicId)
        End If
        Dim scpQ As New SingleCptQuantity(graphicId, floorNum, systemId, propertyId)
        scpQ.Formula = formula
        scpQ.Multiple = multiple
        dicSingleQuantity.Add(graphicId, scpQ)
        Return scpQ
    End Function
    ''' <summary>
    ''' 清空所有已添加的构件信息
    ''' </summary>
    ''' <remarks>
    ''' 调用该方法不会清空构件属性信息
    ''' </remarks>
    Public Sub Clear()
        ' Resets systems, component records and both table sets; the name, category, sum level and
        ' the per-property bill/quota overrides stay in place.
        lisSystemData.Clear()
        dicSystemData.Clear()
        dicSingleQuantity.Clear()
        systemPhysicalItem.Clear()
        systemSumQuantityItem.Clear()
        systemBillQuotaItem.Clear()
        floorPhysicalItem.Clear()
        floorSumQuantityItem.Clear()
        floorBillQuotaItem.Clear()
    End Sub
    ''' <summary>
    ''' 移除该分项数据
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Remove() As Boolean
        ' The parent decides whether removal succeeds; only then is the back reference cleared, so
        ' on False this item is still fully usable.
        If SingleProjData.RemoveKindProjectData(Me) Then
            _singleProjData = Nothing
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the active sum table from only those physical component rows whose ID is in the
    ''' given set, rounding with the project's CalcDigit; physical data must already be current, and
    ''' the bill/quota table is not touched.
    ''' </summary>
    Public Sub SumPhsyicalById(ByVal hashPhsicalId As HashSet(Of Integer))
        Dim physicalItem As PhysicalQuantityItem
        If IsSumByFloor Then
            physicalItem = floorPhysicalItem
        Else
            physicalItem = systemPhysicalItem
        End If
        ' The SumQuantityItem property picks the same set as the IsSumByFloor test above, so rows
        ' are read from and written to matching tables.
        Me.SumQuantityItem.Clear()
        For Each phsicalData As PhysicalQuantityData In physicalItem.Items
            If phsicalData.IsComponentData AndAlso hashPhsicalId.Contains(phsicalData.ID) Then
                Me.SumQuantityItem.AddQuantity(phsicalData)
            End If
        Next
        Me.SumQuantityItem.RefreshQuantity(_singleProjData.CalcDigit)
    End Sub

    ''' <summary>
    ''' Each stage runs for its own refresh type or for AllData, and never triggers the later stages
    ''' on its own. With AllData the order physical, then sum, then bill/quota matters because each
    ''' stage reads the table the previous one just rebuilt.
    ''' </summary>
    Public Sub RefreshData(ByVal refreshType As AzReportDataRefreshType)
        Dim billQuotaItem As BillQuotaQuantityItem
        Dim physicalItem As PhysicalQuantityItem
        Dim sumItem As SumQuantityItem
        If IsSumByFloor Then
            physicalItem = floorPhysicalItem
            sumItem = floorSumQuantityItem
            billQuotaItem = floorBillQuotaItem
        Else
            physicalItem = systemPhysicalItem
            sumItem = systemSumQuantityItem
            billQuotaItem = systemBillQuotaItem
        End If
        ' Either value of IsSumByFloor runs the same per-system grouping, which rebuilds
        ' systemPhysicalItem; physicalItem then finishes with the project's rounding digits.
        If refreshType = AzReportDataRefreshType.AllData OrElse refreshType = AzReportDataRefreshType.PhysicalData Then
            If IsSumByFloor Then
                SumPhysicalDataBySystem()
            Else
                SumPhysicalDataBySystem()
            End If
            physicalItem.RefreshData(_singleProjData.CalcDigit)
        End If
        If refreshType = AzReportDataRefreshType.AllData OrElse refreshType = AzReportDataRefreshType.SumData Then
            ' The sum table is rebuilt from scratch: system header rows are skipped and only
            ' component rows are added, then totals are recomputed with CalcDigit.
            sumItem.Clear()
            For Each phsicalData As PhysicalQuantityData In physicalItem.Items
                If phsicalData.IsComponentData = False Then
                    Continue For
                End If
                sumItem.AddQuantity(phsicalData)
            Next
            sumItem.RefreshQuantity(_singleProjData.CalcDigit)

        End If
        If refreshType = AzReportDataRefreshType.AllData OrElse refreshType = AzReportDataRefreshType.BillQuotaData Then
            ' Tag colours are read from the bill/quota rows before the table is cleared, so
            ' colours the user set survive the rebuild. Bill rows are keyed by property id; quota
            ' rows are keyed by property id and then quota id. Rows whose colour equals the
            ' default Color value are skipped.
            sumItem.RefreshBillQuota()
            Dim dicBillTagColor As New Dictionary(Of Integer, Drawing.Color)
            Dim dicQuotaTagColor As New Dictionary(Of Integer, Dictionary(Of Integer, Drawing.Color))
            For Each bqData As BillQuotaQuantityData In billQuotaItem.Item
                If bqData.TagColor = Nothing Then
                    Continue For
                End If
                If bqData.IsBillItem Then
                    dicBillTagColor.Add(bqData.SumQuantity.PropertyId, bqData.TagColor)
                Else
                    ' Within one property, only the first colour found for a given quota id is
                    ' kept.
                    If dicQuotaTagColor.ContainsKey(bqData.SumQuantity.PropertyId) Then
                        If dicQuotaTagColor(bqData.SumQuantity.PropertyId).ContainsKey(bqData.QuotaItem.ID) = False Then
                            dicQuotaTagColor(bqData.SumQuantity.PropertyId).Add(bqData.QuotaItem.ID, bqData.TagColor)
                        End If
                    Else
                        Dim dicQ As New Dictionary(Of Integer, Drawing.Color)
                        dicQ.Add(bqData.QuotaItem.ID, bqData.TagColor)
                        dicQuotaTagColor.Add(bqData.SumQuantity.PropertyId, dicQ)
                    End If
                End If
            Next
            ' The bill/quota table is rebuilt with one AddQuantity per sum row, in sum table
            ' order.
            billQuotaItem.Clear()
            For Each sumData As SumQuantityData In sumItem.Item
                billQuotaItem.AddQuantity(sumData)
            Next
            ' Colours are restored only if at least one was captured, so a table without tags
            ' skips RestoreTagColor.
            If dicBillTagColor.Count > 0 OrElse dicQuotaTagColor.Count > 0 Then
                billQuotaItem.RestoreTagColor(dicBillTagColor, dicQuotaTagColor)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 根据系统id获取系统信息
    ''' </summary>
    ''' <param name="systemId">系统id</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSystemById(ByVal systemId As Integer) As SimpleSystemData
        ' Returns Nothing for an unknown system id rather than throwing.
        If dicSystemData.ContainsKey(systemId) Then
            Return dicSystemData(systemId)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' 根据构件类型获取工程构件计算设置信息
    ''' </summary>
    ''' <param name="componentType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetComponentConfigData(ByVal componentType As AzComponentType) As AzComponentConfigData
        ' Component settings come from the project-wide system config, not from this item.
        Return SingleProjData.ProjDocManager.SystemConfig.GetComponentConfigData(componentType)
    End Function

    ''' <summary>
    ''' 根据图形id获取单个构件的计算信息，交由其他方法使用
    ''' </summary>
    ''' <param name="graphicId">构件图形id</param>
    ''' <returns></returns>
    ''' <remarks>有些时候可能需要使用者自己获取一个构件计算信息进行处理
    ''' 经测试dictionary遍历10万次，以下方法耗时平均21毫秒
    ''' </remarks>
    Public Function GetCptQuantityById(ByVal graphicId As String) As SingleCptQuantity
        ' Returns Nothing when the graphic id was never added or was cleared.
        If dicSingleQuantity.ContainsKey(graphicId) Then
            Return dicSingleQuantity(graphicId)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' 根据构件属性id获取构件图元属性内容
    ''' </summary>
    ''' <param name="propertyId">构件属性id</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPropertyById(ByVal propertyId As Integer) As Dictionary(Of String, String)
        ' Both overloads only forward to the project manager, which owns all property sets, keyed
        ' by the ids AddQuantity returned.
        Return _singleProjData.ProjDocManager.GetPropertyById(propertyId)
    End Function

    Public Function GetPropertyById(ByVal propertyId As Integer, ByVal propertyName As String) As String
        Return _singleProjData.ProjDocManager.GetPropertyById(propertyId, propertyName)
    End Function

    ''' <summary>
    ''' 获取指定构件属性设置的定额匹配信息
    ''' </summary>
    ''' <param name="propertyId">构件属性id</param>
    ''' <returns>如果设置了定额返回：定额数组，未设置定额则返回nothing</returns>
    ''' <remarks></remarks>
    Public Function GetUserQuotaMatch(ByVal propertyId As Integer) As QuotaItemData()
        ' Reads only this item's own override. Each stored id is resolved through the system
        ' catalogue, so the result has the same length and order as the stored ids; project-level
        ' matches are not consulted here, unlike MatchQuotaItem.
        If _userComponentQuota.ContainsKey(propertyId) Then
            Dim quotaItems() As Integer = _userComponentQuota(propertyId)
            Dim quotaDatas(quotaItems.Length - 1) As QuotaItemData
            For index As Integer = 0 To quotaItems.Length - 1
                quotaDatas(index) = SingleProjData.ProjDocManager.SystemBillQuotaManager.GetQuotaItemById(quotaItems(index))
            Next
            Return quotaDatas
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Bill lookup works in three steps: this item's override by property id, then the project-wide
    ''' user match, and only if that is Nothing, automatic matching from the component type and the
    ''' property values.
    ''' </summary>
    Public Function MatchBillItem(ByVal componentType As AzComponentType, ByVal propertyId As Integer) As BillItemData
        If _userComponentBill.ContainsKey(propertyId) Then
            Return _singleProjData.ProjDocManager.SystemBillQuotaManager.GetBillItemById(_userComponentBill(propertyId))
        End If
        Dim billData As BillItemData = _singleProjData.ProjDocManager.GetUserBillMatch(propertyId)
        If billData Is Nothing Then
            ' Automatic matching gets the full property dictionary, so its result depends on the
            ' values registered for this property id.
            billData = _singleProjData.ProjDocManager.SystemBillQuotaManager.MatchBillItem(componentType, propertyId, GetPropertyById(propertyId))
        End If
        Return billData
    End Function

    ''' <summary>
    ''' Quota lookup uses the same three steps as MatchBillItem: this item's override, then the
    ''' project-wide user match, then automatic matching. The result can be Nothing when none of
    ''' them yields a match.
    ''' </summary>
    Public Function MatchQuotaItem(ByVal componentType As AzComponentType, ByVal propertyId As Integer) As QuotaItemData()
        Dim quotaDatas() As QuotaItemData = Nothing
        If _userComponentQuota.ContainsKey(propertyId) Then
            Dim userQuotas() As Integer = _userComponentQuota(propertyId)
            ' ReDim sizes the array to the override's length, e.g. ids {12, 40} give a two-element
            ' result resolved in that order.
            ReDim quotaDatas(userQuotas.Length - 1)
            For index As Integer = 0 To userQuotas.Length - 1
                quotaDatas(index) = _singleProjData.ProjDocManager.SystemBillQuotaManager.GetQuotaItemById(userQuotas(index))
            Next
        Else
            quotaDatas = _singleProjData.ProjDocManager.GetUserQuotaMatch(propertyId)
            If quotaDatas Is Nothing Then
                quotaDatas = _singleProjData.ProjDocManager.SystemBillQuotaManager.MatchQuotaItem(componentType, propertyId, GetPropertyById(propertyId))
            End If
        End If
        Return quotaDatas
    End Function
    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <param name="parentSingleProjData">分项所属单体信息</param>
    ''' <param name="kindProjId">分项id</param>
    ''' <remarks></remarks>
    Friend Sub New(ByVal parentSingleProjData As SingleProjectData, ByVal kindProjId As Byte, ByVal category As AzSpecialityCategory)
        ' Friend-only: instances are created by the owning project, which supplies the id and
        ' speciality category; the name keeps its default until it is set or read.
        _singleProjData = parentSingleProjData
        _id = kindProjId
        _specialityCategory = category
    End Sub

    Friend Sub UpdateUserBillMatch(ByVal propertyId As Integer, ByVal billData As BillItemData)
        ' Passing Nothing drops only this item's override and does not call the project manager,
        ' so a project-wide match for the same property stays in effect for MatchBillItem.
        If billData Is Nothing Then
            If _userComponentBill.ContainsKey(propertyId) Then
                _userComponentBill.Remove(propertyId)
            End If
        Else
            If _userComponentBill.ContainsKey(propertyId) Then
                _userComponentBill(propertyId) = billData.ID
            Else
                _userComponentBill.Add(propertyId, billData.ID)
            End If
            ' A non-empty choice is also sent to the project manager, so it becomes the
            ' project-wide match as well as this item's override.
            _singleProjData.ProjDocManager.UpdateUserBillMatch(propertyId, billData)

        End If
    End Sub

    ''' <summary>
    ''' Same contract as UpdateUserBillMatch: Nothing removes the local override only, and an array
    ''' replaces it and is forwarded to the project.
    ''' </summary>
    Friend Sub UpdateUserQuotaMatch(ByVal propertyId As Integer, ByVal quotaDatas() As QuotaItemData)
        '检查输入条件:如果quotaDatas为Nothing，则删除对应的信息
        If quotaDatas Is Nothing Then
            If _userComponentQuota.ContainsKey(propertyId) Then
                _userComponentQuota.Remove(propertyId)
            End If
        Else
            ' Only the ids are kept locally, in array order, so quota order is preserved through
            ' save and load.
            Dim quotaIDs() As Integer = (From quotaData As QuotaItemData In quotaDatas Select quotaData.ID).ToArray
            If _userComponentQuota.ContainsKey(propertyId) Then
                _userComponentQuota(propertyId) = quotaIDs
            Else
                _userComponentQuota.Add(propertyId, quotaIDs)
            End If
            _singleProjData.ProjDocManager.UpdateUserQuotaMatch(propertyId, quotaDatas)
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the project manager, which owns the property id relationships.
    ''' </summary>
    Friend Function GetSubPropertyId(ByVal propertyId As Integer) As Integer()
        Return _singleProjData.ProjDocManager.GetSubPropertyId(propertyId)
    End Function
    ''' <summary>
    ''' 将分项工程信息写入工程文件
    ''' </summary>
    ''' <param name="nodeParent">KindProject的父节点</param>
    ''' <remarks></remarks>
    Friend Sub WriteToXml(ByVal nodeParent As XmlElement)
        ' Writes one KindProject element, whose layout ReadFromXml reads back. The enum attributes
        ' are written by name, which is how ReadFromXml parses them with Enum.TryParse.
        Dim nodeKProj As XmlElement = nodeParent.OwnerDocument.CreateElement("KindProject")
        nodeKProj.SetAttribute("Id", ID.ToString)
        nodeKProj.SetAttribute("Name", Name)
        nodeKProj.SetAttribute("SpecialityCategory", SpecialityCategory.ToString)
        nodeKProj.SetAttribute("PhysicalSumLevel", PhysicalSumLevel.ToString)

        ' ComponentGraphicItem, GraphicIgnoreItem and the category-specific element further down
        ' are written empty, so the file always has the same set of child elements.
        Dim nodeGraphic As XmlElement = nodeParent.OwnerDocument.CreateElement("ComponentGraphicItem")
        nodeKProj.AppendChild(nodeGraphic)
        ''AutoCAD配置文件
        Dim nodeGraphicIgnore As XmlElement = nodeParent.OwnerDocument.CreateElement("GraphicIgnoreItem")
        nodeKProj.AppendChild(nodeGraphicIgnore)
        ''计算设置
        Dim nodeUComponentBill As XmlElement = nodeParent.OwnerDocument.CreateElement("UserComponentBillItem")
        ' One child per bill override, holding the property id and the bill item id.
        For Each ucb As KeyValuePair(Of Integer, Integer) In UserComponentBill
            Dim nodeUCB As XmlElement = nodeParent.OwnerDocument.CreateElement("UserComponentBill")
            nodeUCB.SetAttribute("PropertyId", ucb.Key.ToString)
            nodeUCB.SetAttribute("BillId", ucb.Value.ToString)
            nodeUComponentBill.AppendChild(nodeUCB)
        Next
        nodeKProj.AppendChild(nodeUComponentBill)
        ''''自定义定额匹配数据
        Dim nodeUserQuota As XmlElement = nodeParent.OwnerDocument.CreateElement("UserComponentQuotaItem")
        For Each ucq As KeyValuePair(Of Integer, Integer()) In UserComponentQuota
            Dim nodeUCQ As XmlElement = nodeParent.OwnerDocument.CreateElement("UserComponentQuotaItem")
            nodeUCQ.SetAttribute("PropertyId", ucq.Key.ToString)
            ' Ids are each prefixed with a comma and Mid drops the first character, so ids 3 and 7
            ' become ",3,7" and then "3,7".
            Dim mulQuotaId As String = Nothing '定额可以支持关联多项定额，将多项定额用逗号分开
            For Each quotaId As Integer In ucq.Value
                mulQuotaId &= "," & quotaId
            Next
            nodeUCQ.SetAttribute("QuotaId", Mid(mulQuotaId, 2))
            nodeUserQuota.AppendChild(nodeUCQ)
        Next
        nodeKProj.AppendChild(nodeUserQuota)

        ' The name of the empty element depends on the speciality: electrical, plumbing/heating,
        ' or any other category.
        If SpecialityCategory = AzSpecialityCategory.电气工程 Then
            Dim nodePowerBox As XmlElement = nodeParent.OwnerDocument.CreateElement("PowerBoxItem")
            nodeKProj.AppendChild(nodePowerBox)
        ElseIf SpecialityCategory = AzSpecialityCategory.水暖工程 Then
            Dim nodeMainSystem As XmlElement = nodeParent.OwnerDocument.CreateElement("MainSystemItem")
            nodeKProj.AppendChild(nodeMainSystem)
        Else
            Dim nodeSystem As XmlElement = nodeParent.OwnerDocument.CreateElement("SystemItem")
            nodeKProj.AppendChild(nodeSystem)
        End If

        Dim nodeSimpleSys As XmlElement = nodeParent.OwnerDocument.CreateElement("SimpleSystemItem")
        ' Systems are written in list order with parent, id, name and order id, which ReadFromXml
        ' feeds back through AddSystem.
        For Each sysData As SimpleSystemData In lisSystemData
            Dim nodeSimSys As XmlElement = nodeParent.OwnerDocument.CreateElement("SimpleSystem")
            nodeSimSys.SetAttribute("ParentId", sysData.ParentId.ToString)
            nodeSimSys.SetAttribute("Id", sysData.Id.ToString)
            nodeSimSys.SetAttribute("Name", sysData.Name)
            nodeSimSys.SetAttribute("OrderId", sysData.OrderId.ToString)
            nodeSimpleSys.AppendChild(nodeSimSys)
        Next
        nodeKProj.AppendChild(nodeSimpleSys)

        Dim nodeSingleCpt As XmlElement = nodeParent.OwnerDocument.CreateElement("SingleComponentItem")

        ' Component records are saved with their stored property id, not the property values, so
        ' loading depends on the project having the same property ids.
        For Each itemQ As KeyValuePair(Of String, SingleCptQuantity) In dicSingleQuantity
            Dim nodeSinCpt As XmlElement = nodeParent.OwnerDocument.CreateElement("SingleComponent")
            nodeSinCpt.SetAttribute("FloorNum", itemQ.Value.FloorNum.ToString)
            nodeSinCpt.SetAttribute("SystemId", itemQ.Value.SystemId.ToString)
            nodeSinCpt.SetAttribute("PropertyId", itemQ.Value.PropertyId.ToString)
            nodeSinCpt.SetAttribute("GraphicId", itemQ.Key)
            nodeSinCpt.SetAttribute("Formula", itemQ.Value.Formula)
            nodeSinCpt.SetAttribute("Multiple", itemQ.Value.Multiple.ToString)
            nodeSingleCpt.AppendChild(nodeSinCpt)
        Next
        nodeKProj.AppendChild(nodeSingleCpt)

        ' Only the system table set is saved, in the order physical, sum, bill/quota, inside
        ' SystemReportItem; ReadFromXml looks these up by child element name.
        Dim nodeSystemReport As XmlElement = nodeParent.OwnerDocument.CreateElement("SystemReportItem")
        systemPhysicalItem.WriteToXml(nodeSystemReport)
        systemSumQuantityItem.WriteToXml(nodeSystemReport)
        systemBillQuotaItem.WriteToXml(nodeSystemReport)
        nodeKProj.AppendChild(nodeSystemReport)

        nodeParent.AppendChild(nodeKProj)
    End Sub

    ''' <summary>
    ''' 将分项信息写入Excel表格，在当前工作正中添加工作表
    ''' </summary>
    ''' <param name="workBook"></param>
    ''' <remarks></remarks>
    Friend Sub WriteToExcel(ByVal workBook As Workbook, ByVal inputTagColor As Boolean)
        '添加实物量
        Dim pSheet As Worksheet = workBook.Worksheets.Add(SingleProjData.Name & "(" & Name & ")-实物量")
        ' Each sheet is added with a name built from the project and item names and then copies a
        ' template sheet that must already exist in the workbook; electrical items use a different
        ' physical-quantity template.
        If SpecialityCategory = AzSpecialityCategory.电气工程 Then
            pSheet.CopyFrom(workBook.Worksheets("ElecPhysical"))
        Else
            pSheet.CopyFrom(workBook.Worksheets("OtherPhysical"))
        End If

        ' All three sheets come from the system table set, whatever IsSumByFloor is set to; the
        ' sum and bill/quota sheets also get the tag-colour flag.
        systemPhysicalItem.WriteToExcel(pSheet)

        Dim gSheet As Worksheet = workBook.Worksheets.Add(SingleProjData.Name & "(" & Name & ")-汇总量")
        gSheet.CopyFrom(workBook.Worksheets("Sum"))
        systemSumQuantityItem.WriteToExcel(gSheet, inputTagColor)

        Dim bSheet As Worksheet = workBook.Worksheets.Add(SingleProjData.Name & "(" & Name & ")-清单定额")
        bSheet.CopyFrom(workBook.Worksheets("BillQuota"))
        systemBillQuotaItem.WriteToExcel(bSheet, inputTagColor)


    End Sub
    ''' <summary>
    ''' 将分项数据写入成品四版的Xml节点
    ''' </summary>
    ''' <param name="nodeXml"></param>
    ''' <remarks></remarks>
    Friend Sub WriteToCXJJ(ByVal nodeXml As Xml.XmlElement)
        ' Writes an fxgc element with the item name in the mc attribute and fills it from the
        ' system bill/quota table only.
        Dim nodeProj As XmlElement = nodeXml.OwnerDocument.CreateElement("fxgc")
        nodeProj.SetAttribute("mc", Name)  ''分项名称        
        Me.systemBillQuotaItem.WriteToCXJJ(nodeProj)
        nodeXml.AppendChild(nodeProj)
    End Sub

    ''' <summary>
    ''' 从工程文件节点读取分项工程信息
    ''' </summary>
    ''' <param name="nodeData"></param>
    ''' <remarks></remarks>
    Friend Sub ReadFromXml(ByVal nodeData As Xml.XmlElement)
        ' Fields are set directly, so the Name setter's trim and blank check and the
        ' PhysicalSumLevel setter's refresh do not run during loading.
        _name = nodeData.GetAttribute("Name")
        _id = CType(nodeData.GetAttribute("Id"), Byte)
        ' The parse result is not checked; Enum.TryParse sets the output to the enum's default
        ' value when it fails, whereas the sum level below is parsed into a local and kept at its
        ' current value on failure.
        [Enum].TryParse(nodeData.GetAttribute("SpecialityCategory"), _specialityCategory)
        Dim sumLevel As AzReportPhysicalSumLevel
        If [Enum].TryParse(nodeData.GetAttribute("PhysicalSumLevel"), sumLevel) Then
            _physicalSumLevel = sumLevel
        End If
        Dim nodeUserComponentBill As XmlNode = nodeData.SelectSingleNode("./UserComponentBillItem")
        ' The Add calls assume each property id appears once in the file and that this item's
        ' dictionaries hold no entries yet.
        For Each nodeUCB As XmlElement In nodeUserComponentBill.ChildNodes
            _userComponentBill.Add(CType(nodeUCB.GetAttribute("PropertyId"), Integer), CType(nodeUCB.GetAttribute("BillId"), Integer))
        Next

        Dim nodeComponentQuota As XmlNode = nodeData.SelectSingleNode("./UserComponentQuotaItem")
        For Each nodeUQB As XmlElement In nodeComponentQuota.ChildNodes
            Dim mulQuotaId As String = nodeUQB.GetAttribute("QuotaId")
            ' Splitting with RemoveEmptyEntries reverses WriteToXml's joining: "3,7" gives {3, 7},
            ' and an empty attribute gives an empty array.
            Dim quotaId() As String = mulQuotaId.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim quotaArray(quotaId.Length - 1) As Integer
            For index As Integer = 0 To quotaId.Length - 1
                quotaArray(index) = CType(quotaId(index), Integer)
            Next
            _userComponentQuota.Add(CType(nodeUQB.GetAttribute("PropertyId"), Integer), quotaArray)
        Next
        Dim nodeSimSys As XmlNode = nodeData.SelectSingleNode("./SimpleSystemItem")
        ' Systems are loaded through AddSystem so the list and the dictionary stay in step, and
        ' the XML order becomes the list order.
        For Each nodeSys As XmlElement In nodeSimSys.ChildNodes
            Me.AddSystem(New SimpleSystemData(CType(nodeSys.GetAttribute("Id"), Integer), CType(nodeSys.GetAttribute("ParentId"), Integer), nodeSys.GetAttribute("Name"), CType(nodeSys.GetAttribute("OrderId"), UShort)))
        Next

        Dim nodeSingleCpt As XmlNode = nodeData.SelectSingleNode("./SingleComponentItem")
        For Each nodeCpt As XmlElement In nodeSingleCpt.ChildNodes
            ' Records are rebuilt with their saved property id and do not go through AddQuantity,
            ' so no property set is registered with the project manager here.
            Dim singleCptQ As New SingleCptQuantity(nodeCpt.GetAttribute("GraphicId"), CType(nodeCpt.GetAttribute("FloorNum"), SByte), CType(nodeCpt.GetAttribute("SystemId"), Integer), CType(nodeCpt.GetAttribute("PropertyId"), Integer))
            singleCptQ.Formula = nodeCpt.GetAttribute("Formula")
            singleCptQ.Multiple = CType(nodeCpt.GetAttribute("Multiple"), Byte)

            dicSingleQuantity.Add(singleCptQ.GraphicId, singleCptQ)
        Next

        ' Restores the saved system tables as they were; nothing is recomputed until RefreshData
        ' runs.
        Dim nodePhysical As XmlNode = nodeData.SelectSingleNode("./SystemReportItem/PhysicalItem")
        systemPhysicalItem.ReadFromXml(CType(nodePhysical, XmlElement))
        Dim nodeSum As XmlNode = nodeData.SelectSingleNode("./SystemReportItem/SumItem")
        systemSumQuantityItem.ReadFromXml(CType(nodeSum, XmlElement))
        Dim nodeBQ As XmlNode = nodeData.SelectSingleNode("./SystemReportItem/BillQuotaItem")
        systemBillQuotaItem.ReadFromXml(CType(nodeBQ, XmlElement))
    End Sub


    ''' <summary>
    ''' 将楼层的实物量汇总到其父节点上
    ''' </summary>
    ''' <param name="dicSingleQuantity"></param>
    ''' <param name="isMergeToRoot"></param>
    ''' <returns>返回一个已完成按楼层汇总的单个构件信息，如果是其他情况直接返回前一个SingleQuantity</returns>
    ''' <remarks>
    ''' 如果合并到根节点（isMergeToRoot）为false则只汇总到父节点
    ''' </remarks>
    Private Function MergePhysicalSumToParent(ByRef dicSingleQuantity As Dictionary(Of Integer, Dictionary(Of Integer, List(Of SingleCptQuantity))), ByVal isMergeToRoot As Boolean) As Dictionary(Of Integer, Dictionary(Of Integer, List(Of SingleCptQuantity)))
        ' Moves each system's property buckets up one level: a system whose parent id is positive
        ' is filed under that parent. A parent id of 0, for a root or for a system missing from
        ' dicSystemData, counts as root and is merged under key 0 only when isMergeToRoot is True;
        ' otherwise the system keeps its own key.
        Dim dicSignQ As New Dictionary(Of Integer, Dictionary(Of Integer, List(Of SingleCptQuantity)))
        For Each itemQ As KeyValuePair(Of Integer, Dictionary(Of Integer, List(Of SingleCptQuantity))) In dicSingleQuantity
            Dim parentId As Integer
            If Me.dicSystemData.ContainsKey(itemQ.Key) Then
                parentId = dicSystemData(itemQ.Key).ParentId
            Else
                parentId = 0
            End If
            ' For example, systems 5 and 6 with parent 2 both end up under key 2, and if both hold
            ' property 10 their component lists are joined into one.
            If parentId > 0 OrElse (parentId = 0 AndAlso isMergeToRoot = True) Then
                If dicSignQ.ContainsKey(parentId) Then
                    Dim dicQ As Dictionary(Of Integer, List(Of SingleCptQuantity)) = dicSignQ.Item(parentId)
                    For Each pItemQ As KeyValuePair(Of Integer, List(Of SingleCptQuantity)) In itemQ.Value
                        If dicQ.ContainsKey(pItemQ.Key) Then
                            ' The inner dictionaries and lists taken from the input are reused,
                            ' not copied, so AddRange also grows the list that the input map still
                            ' refers to.
                            dicQ.Item(pItemQ.Key).AddRange(pItemQ.Value)

                        Else
                            dicQ.Add(pItemQ.Key, pItemQ.Value)
                        End If
                    Next
                Else
                    dicSignQ.Add(parentId, itemQ.Value)
                End If
            Else
                dicSignQ.Add(itemQ.Key, itemQ.Value)
            End If
        Next

        Return dicSignQ
    End Function
    ''' <summary>
    ''' 将指定的单个构件信息按系统收集，返回的key为系统id，value为按属性（Key:属性Id,Value:属性值）分类的单个构件信息
    ''' </summary>
    ''' <param name="dicSingleQuantity">已存在的单个构件信息</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GroupSingleQuantityBySystem(ByVal dicSingleQuantity As Dictionary(Of String, SingleCptQuantity)) As Dictionary(Of Integer, Dictionary(Of Integer, List(Of SingleCptQuantity)))
        ' Builds a two-level map from system id to property id to the component records. For
        ' example, A(system 1, property 10), B(1, 10) and C(2, 11) give {1: {10: [A, B]}, 2: {11:
        ' [C]}}.
        Dim dicGroupSysQuantity As New Dictionary(Of Integer, Dictionary(Of Integer, List(Of SingleCptQuantity)))
        For Each itemQ As KeyValuePair(Of String, SingleCptQuantity) In dicSingleQuantity
            If dicGroupSysQuantity.ContainsKey(itemQ.Value.SystemId) Then
                If dicGroupSysQuantity.Item(itemQ.Value.SystemId).ContainsKey(itemQ.Value.PropertyId) Then
                    dicGroupSysQuantity.Item(itemQ.Value.SystemId).Item(itemQ.Value.PropertyId).Add(itemQ.Value)
                Else
                    Dim lisQuantity As New List(Of SingleCptQuantity)
                    lisQuantity.Add(itemQ.Value)
                    dicGroupSysQuantity.Item(itemQ.Value.SystemId).Add(itemQ.Value.PropertyId, lisQuantity)
                End If
            Else
                Dim lisQuantity As New List(Of SingleCptQuantity)
                Dim dicThisQ As New Dictionary(Of Integer, List(Of SingleCptQuantity))
                lisQuantity.Add(itemQ.Value)
                dicThisQ.Add(itemQ.Value.PropertyId, lisQuantity)
                dicGroupSysQuantity.Add(itemQ.Value.SystemId, dicThisQ)
            End If
        Next

        Return dicGroupSysQuantity
    End Function
    ''' <summary>
    ''' 根据指定的系统Id，创建PhysicalQuantityData及父节点PhysicalQuantityData，如果已经存在则不创建
    ''' </summary>
    ''' <param name="systemId">系统id</param>
    ''' <param name="dicSysPhsicalData">已生成的physicalQuantityData信息</param>
    ''' <remarks>
    ''' 如果此前已有physicalQuantityData存在，则不创建
    ''' </remarks>
    Private Sub CreateSystemPhysicalData(ByVal systemId As Integer, ByVal dicSysPhsicalData As Dictionary(Of Integer, PhysicalQuantityData))
        ' For a known system, the walk below collects ids from the system up to its highest known
        ' ancestor. It stops at parent id 0 or at a parent missing from dicSystemData.
        If dicSystemData.ContainsKey(systemId) Then
            Dim lisSysParentId As New List(Of Integer)
            Dim sysData As SimpleSystemData = dicSystemData(systemId)
            lisSysParentId.Add(systemId)
            '获取所有父Id
            While sysData.ParentId > 0 AndAlso dicSystemData.ContainsKey(sysData.ParentId)
                ' For example, system 9 with parent 4, and 4 with parent 1, and 1 with parent 0,
                ' gives the list [9, 4, 1].
                sysData = dicSystemData(sysData.ParentId)
                lisSysParentId.Add(sysData.Id)
            End While
            '创建物理量数据
            Dim lisPQData As New List(Of PhysicalQuantityData)(lisSysParentId.Count)
            ' Rows are created from the root down, so each parent row already exists when its
            ' child is built with it as parent; ids already in the map are skipped, so ancestors
            ' shared between systems are created once.
            For index As Integer = lisSysParentId.Count - 1 To 0 Step -1
                If dicSysPhsicalData.ContainsKey(lisSysParentId(index)) Then
                    Continue For
                End If
                sysData = dicSystemData(lisSysParentId(index))
                ' A system with no known parent becomes a top-level row with no parent row.
                If sysData.ParentId = 0 OrElse dicSystemData.ContainsKey(sysData.ParentId) = False Then
                    If _specialityCategory = AzSpecialityCategory.电气工程 Then
                        dicSysPhsicalData.Add(lisSysParentId(index), New ElectricPhysicalQuantityData(systemPhysicalItem, sysData, Nothing))
                    Else
                        dicSysPhsicalData.Add(lisSysParentId(index), New PhysicalQuantityData(systemPhysicalItem, sysData, Nothing))
                    End If
                Else
                    If _specialityCategory = AzSpecialityCategory.电气工程 Then
                        dicSysPhsicalData.Add(lisSysParentId(index), New ElectricPhysicalQuantityData(systemPhysicalItem, sysData, dicSysPhsicalData.Item(sysData.ParentId)))
                    Else
                        dicSysPhsicalData.Add(lisSysParentId(index), New PhysicalQuantityData(systemPhysicalItem, sysData, dicSysPhsicalData.Item(sysData.ParentId)))
                    End If
                End If

            Next
        Else
            '如果不存在系统信息则将状态设为未定义
            If _specialityCategory = AzSpecialityCategory.电气工程 Then
                ' An id with no system definition gets a top-level row for a placeholder system
                ' named with the id and parent 0, so its components are still reported.
                dicSysPhsicalData.Add(systemId, New ElectricPhysicalQuantityData(systemPhysicalItem, New SimpleSystemData(systemId, 0, "未定义(" & systemId & ")", 0), Nothing))
            Else
                dicSysPhsicalData.Add(systemId, New PhysicalQuantityData(systemPhysicalItem, New SimpleSystemData(systemId, 0, "未定义(" & systemId & ")", 0), Nothing))
            End If
        End If
    End Sub
    ''' <summary>
    ''' 将构件工程量按系统分项汇总
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SumPhysicalDataBySystem()
        '1、将所有构件按系统汇总-获取所有分项的实物量信息
        Dim dicGroupSysQuantity As Dictionary(Of Integer, Dictionary(Of Integer, List(Of SingleCptQuantity))) = GroupSingleQuantityBySystem(Me.dicSingleQuantity)
        '2、创建系统对应的PhysicalQuantityData
        Dim dicSysPhsicalData As Dictionary(Of Integer, PhysicalQuantityData)
        ' Rebuilds systemPhysicalItem from the component records. First it builds system rows and
        ' one component row per system and property. Next it keeps the user data of the current
        ' component rows. Then it clears the table and refills it with system rows followed by
        ' component rows, applying the kept user data.
        Dim lisParentId As New List(Of Integer)
        Dim dicComponentItem As Dictionary(Of Integer, Dictionary(Of Integer, PhysicalQuantityData))
        dicSysPhsicalData = New Dictionary(Of Integer, PhysicalQuantityData) 'key:systemId,value:PhysicalQuantityData
        dicComponentItem = New Dictionary(Of Integer, Dictionary(Of Integer, PhysicalQuantityData)) 'key1:systemId,key2:componentId,value:PhysicalData
        For Each item As KeyValuePair(Of Integer, Dictionary(Of Integer, List(Of SingleCptQuantity))) In dicGroupSysQuantity
            ' Makes sure the system's row and all its ancestor rows exist before any component row
            ' refers to them.
            CreateSystemPhysicalData(item.Key, dicSysPhsicalData)
            'key1:sysId;key2:componentId;value:PhysicalQuantityData
            If dicComponentItem.ContainsKey(item.Key) = False Then
                dicComponentItem.Add(item.Key, New Dictionary(Of Integer, PhysicalQuantityData)) '构件对应的PhysicalQuantityData
            End If
            For Each item2 As KeyValuePair(Of Integer, List(Of SingleCptQuantity)) In item.Value
                Dim physicalData As PhysicalQuantityData
                If dicComponentItem(item.Key).ContainsKey(item2.Key) Then
                    physicalData = dicComponentItem(item.Key).Item(item2.Key)
                Else
                    ' A new component row is attached to its system's row and carries that system
                    ' and the property id; electrical items use the electrical row type.
                    Dim parentData As PhysicalQuantityData = dicSysPhsicalData.Item(item.Key)
                    If _specialityCategory = AzSpecialityCategory.电气工程 Then
                        physicalData = New ElectricPhysicalQuantityData(systemPhysicalItem, parentData.System, parentData, item2.Key)
                    Else
                        physicalData = New PhysicalQuantityData(systemPhysicalItem, parentData.System, parentData, item2.Key)
                    End If
                    dicComponentItem.Item(item.Key).Add(item2.Key, physicalData)
                End If
                '汇总工程量
                For Each qData As SingleCptQuantity In item2.Value
                    ' Every record sharing this system and property is added into the same row, so
                    ' one row holds the total for one property within one system.
                    physicalData.AddQuantity(qData)
                Next
            Next
        Next
        '3、返回物理量数据，将物理量数据整理
        Dim userData As PhysicalUserData = Nothing
        ' User data is read from the table before it is cleared; the key is system id then
        ' property id, which matches how rows are rebuilt. Rows without user data are skipped.
        Dim dicUserData As New Dictionary(Of Integer, Dictionary(Of Integer, PhysicalUserData)) 'key1:systemId;key2:propertyId;value:physicalUserData
        For Each physicalData As PhysicalQuantityData In systemPhysicalItem.Items
            If physicalData.IsComponentData = False Then
                Continue For
            End If
            userData = physicalData.GetUserData
            If userData Is Nothing Then Continue For
            If dicUserData.ContainsKey(physicalData.SystemId) Then
                dicUserData.Item(physicalData.SystemId).Add(physicalData.PropertyId, userData)
            Else
                Dim dicPropertyUserData As New Dictionary(Of Integer, PhysicalUserData)
                dicPropertyUserData.Add(physicalData.PropertyId, userData)
                dicUserData.Add(physicalData.SystemId, dicPropertyUserData)
            End If
        Next
        ' The table is emptied only after its user data has been read; clearing earlier would lose
        ' user edits.
        systemPhysicalItem.Clear()

        '将所有的系统相关的信息加入
        If dicSysPhsicalData.Count = 1 AndAlso dicSysPhsicalData.First.Key = 0 Then
            '只包含了未定义系统的信息，则不将其添加到Item中
        Else
            ' System rows are added unless the only system present is id 0. In that case the table
            ' holds component rows only, without a single placeholder header.
            For Each keypPhysicalData As KeyValuePair(Of Integer, PhysicalQuantityData) In dicSysPhsicalData
                systemPhysicalItem.AddQuantity(keypPhysicalData.Value)
            Next
        End If

        '将构件的信息加入
        For Each itemPItem As KeyValuePair(Of Integer, Dictionary(Of Integer, PhysicalQuantityData)) In dicComponentItem
            For Each componentItem As KeyValuePair(Of Integer, PhysicalQuantityData) In itemPItem.Value
                ' User data is restored only where the same system and property pair existed
                ' before the rebuild.
                If dicUserData.ContainsKey(itemPItem.Key) AndAlso dicUserData(itemPItem.Key).ContainsKey(componentItem.Key) Then
                    componentItem.Value.SetUserData(dicUserData(itemPItem.Key)(componentItem.Key))
                End If
                systemPhysicalItem.AddQuantity(componentItem.Value)

                ' Electrical component rows carry child rows, which are added right after their
                ' parent row and get their own user data restored by their own property id.
                If _specialityCategory = AzSpecialityCategory.电气工程 Then
                    '从上一步构建的PhysicalData中获取子构件，比如电线导管
                    For Each elecPhysicalData As ElectricPhysicalQuantityData In CType(componentItem.Value, ElectricPhysicalQuantityData).ChildPhysicalItem
                        If dicUserData.ContainsKey(itemPItem.Key) AndAlso dicUserData(itemPItem.Key).ContainsKey(elecPhysicalData.PropertyId) Then
                            elecPhysicalData.SetUserData(dicUserData(itemPItem.Key)(elecPhysicalData.PropertyId))
                        End If
                        systemPhysicalItem.AddQuantity(elecPhysicalData)
                    Next
                End If

            Next
        Next

    End Sub

End Class


End Namespace
