' Holds one project's data in memory: its single projects, a table of component property sets
' keyed by integer id with parent-to-child id links, and the user's chosen bill and quota ids per
' property id. Bill and quota items are looked up through a bill/quota manager that the
' constructor either receives or builds. AddComponentProperty fills the property tables, deriving
' ids from a hash of the key/value pairs and splitting wiring, tray wiring and refrigerant pipe
' components into child property sets. ExportToXml and ReadFromXml write and rebuild this state,
' while ExportToXls and ExportToCXJJ give each single project a workbook or XML root to write
' into. When the manager reports a tag change, the handlers at the end prune the stored matches
' and clear each kind project's user selections and quantities.
Imports CA = GardaTro.AzEnum

Namespace AzData
Public Class ProjectDocumentManager

    ''' <summary>
    ''' Single projects in creation order; this order drives the export loops and the search in
    ''' GetKindProjectById.
    ''' </summary>
    Private lisSingleProjData As New List(Of SingleProjectData)
    '构件属性对应的下属属性id
    Private dicCptPropertySubId As New Dictionary(Of Integer, Integer())
    '构件属性id对应的构件属性
    Private dicCptPropety As New Dictionary(Of Integer, Dictionary(Of String, String))
    ''' <summary>
    ''' Read and written through ReadDataFromXmlNode and WriteDataToXmlNode; its name and unit
    ''' fields also fill the Excel cover and the CXJJ root.
    ''' </summary>
    Private _projProperty As New ProjectProperty
    Private _systemConfig As New SystemConfigManager
    ''' <summary>
    ''' Starts as 福建 and changes only in the QuotaTagChanged handler, which copies the manager's
    ''' QuotaProvince; ReadFromXml does not read back the Province attribute that ExportToXml
    ''' writes.
    ''' </summary>
    Private _province As CA.Province = CA.Province.福建
    ''' <summary>
    ''' WithEvents lets the two handlers at the end of the class react to this manager's
    ''' BillTagChanged and QuotaTagChanged events.
    ''' </summary>
    Private WithEvents _systemBillQuoatManager As BillQuotaDataManager
    ''' <summary>
    ''' A bill id of 0 means no bill has been chosen, and a Nothing array means no quotas have been
    ''' chosen; the tag-change handlers use these two markers to decide which entries survive.
    ''' </summary>
    Private _userComponentMatchs As New Dictionary(Of Integer, KeyValuePair(Of Integer, Integer())) 'Key:构件属性id Value:原始清单定额文件的构件id 用于目标工程文件
    ''' <summary>
    ''' Wraps the same list rather than a copy, so callers see every add and clear through
    ''' SingleProjectItem but cannot change the list themselves.
    ''' </summary>
    Private _singleProjectItem As New ObjectModel.ReadOnlyCollection(Of SingleProjectData)(lisSingleProjData)
    ''' <summary>
    ''' Written as the Version attribute; ReadFromXml refuses files whose version, rounded to one
    ''' decimal, exceeds this value.
    ''' </summary>
    Private Const CurVersion As Double = 2

    Public ReadOnly Property Province As CA.Province
        Get
            Return _province
        End Get
    End Property

    Public ReadOnly Property ProjProperty As ProjectProperty
        Get
            Return _projProperty
        End Get
    End Property

    Public ReadOnly Property SystemConfig As SystemConfigManager
        Get
            Return _systemConfig
        End Get
    End Property

    Public ReadOnly Property SingleProjectItem As ObjectModel.ReadOnlyCollection(Of SingleProjectData)
        Get
            Return _singleProjectItem
        End Get
    End Property

    Public ReadOnly Property SystemBillQuotaManager As BillQuotaDataManager
        Get
            Return _systemBillQuoatManager
        End Get
    End Property

    ''' <summary>
    ''' AzData Only
    ''' </summary>
    Friend ReadOnly Property UserComponentMatchs As Dictionary(Of Integer, KeyValuePair(Of Integer, Integer()))
        Get
            Return _userComponentMatchs
        End Get
    End Property

    ''' <summary>
    ''' Builds a private bill/quota manager from the given database; the ByRef parameter is only
    ''' read.
    ''' </summary>
    Public Sub New(ByRef sysDB As DbClass)
        _systemBillQuoatManager = New BillQuotaDataManager(sysDB)
    End Sub

    ''' <summary>
    ''' Shares an existing manager, so tag changes made through it from elsewhere also trigger this
    ''' instance's handlers.
    ''' </summary>
    Public Sub New(ByRef sysBillQuotaManager As BillQuotaDataManager)
        _systemBillQuoatManager = sysBillQuotaManager
    End Sub

    ''' <summary>
    ''' Creates, registers and returns a single project. The name is trimmed before the duplicate
    ''' check, so a request for " A " throws when a project named "A" already exists.
    ''' </summary>
    Public Function AddSingleProject(singleProjectName As String, Optional ByVal singleProjId As UInt16 = 0) As SingleProjectData
        singleProjectName = singleProjectName.Trim
        For Each spData In lisSingleProjData
            If spData.Name = singleProjectName Then
                Throw New Exception("新建单项工程失败，已存在名为""" & singleProjectName & """的单项工程。")
            End If
        Next

        ' An id of 0, or one already in use, is replaced by one more than the highest id, or by 1
        ' for an empty list. With ids 1 and 3 present, a request for 0 or 3 gets 4, while a
        ' request for the unused id 2 keeps it. CUShort throws OverflowException when the highest
        ' id is 65535.
        If singleProjId = 0 OrElse lisSingleProjData.Where(Function(dataObj) dataObj.ID = singleProjId).Count > 0 Then
            If lisSingleProjData.Count = 0 Then
                singleProjId = 1
            Else
                Dim maxId As Integer = lisSingleProjData.Max(Function(singleProjData) singleProjData.ID)
                singleProjId = CUShort(maxId + 1)
            End If
        End If

        Dim singleProj As New SingleProjectData(singleProjId, Me)
        singleProj.Name = singleProjectName

        lisSingleProjData.Add(singleProj)
        Return singleProj
    End Function

    ''' <summary>
    ''' Lets each project clear its own contents before the list is emptied; the property tables and
    ''' user matches are left untouched.
    ''' </summary>
    Public Sub ClearSingleProject()
        For Each singleProjData In lisSingleProjData
            singleProjData.Clear()
        Next
        lisSingleProjData.Clear()
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no entry, or when the stored bill id is 0 or negative, as in
    ''' quota-only entries; otherwise the item comes from the bill/quota manager.
    ''' </summary>
    Public Function GetUserBillMatch(propertyId As Integer) As BillItemData
        If _userComponentMatchs.ContainsKey(propertyId) Then
            Dim valueItem As KeyValuePair(Of Integer, Integer()) = _userComponentMatchs.Item(propertyId)
            If valueItem.Key > 0 Then
                Return _systemBillQuoatManager.GetBillItemById(valueItem.Key)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Resolves each stored quota id through the manager and keeps the stored order. Returns
    ''' Nothing when no entry exists or only a bill has been chosen.
    ''' </summary>
    Public Function GetUserQuotaMatch(propertyId As Integer) As QuotaItemData()
        If _userComponentMatchs.ContainsKey(propertyId) Then
            Dim valueItem As KeyValuePair(Of Integer, Integer()) = _userComponentMatchs.Item(propertyId)
            If valueItem.Value IsNot Nothing Then '这地方千万不能写成Key，点进去取什么什么东西监时造成不符合规范
                Dim ret(valueItem.Value.Length - 1) As QuotaItemData
                For i As Integer = 0 To valueItem.Value.Length - 1
                    ret(i) = _systemBillQuoatManager.GetQuotaItemById(valueItem.Value(i))
                Next
                Return ret
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the stored dictionary itself, so changes made by the caller alter the recorded
    ''' property set and what ExportToXml writes.
    ''' </summary>
    Public Function GetPropertyById(propertyId As Integer) As Dictionary(Of String, String)
        If dicCptPropety.ContainsKey(propertyId) Then
            Return dicCptPropety.Item(propertyId)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Dictionary.Item throws KeyNotFoundException when the property set exists but lacks
    ''' propertyName; only a missing property id yields Nothing.
    ''' </summary>
    Public Function GetPropertyById(propertyId As Integer, propertyName As String) As String
        If dicCptPropety.ContainsKey(propertyId) Then
            Return dicCptPropety.Item(propertyId).Item(propertyName)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Serialises the whole manager under a ProjectData root: header attributes, project
    ''' properties, then the ComponentItem, UserMatchItem and SingleProjectItem lists. ReadFromXml
    ''' reads back this same layout.
    ''' </summary>
    Public Function ExportToXml() As Xml.XmlDocument
        Dim xmlDoc As New Xml.XmlDocument
        Dim rootEle As Xml.XmlElement = xmlDoc.CreateElement("ProjectData")
        rootEle.SetAttribute("Province", Province.ToString)
        rootEle.SetAttribute("BillTag", SystemBillQuotaManager.BillTag.ToString)
        rootEle.SetAttribute("QuotaTag", SystemBillQuotaManager.QuotaTag.ToString)
        rootEle.SetAttribute("SaveTime", Date.Now.ToString)
        rootEle.SetAttribute("Version", CurVersion.ToString)

        '写入工程属性
        ProjProperty.WriteDataToXmlNode(rootEle)

        '构件属性
        Dim cptPropertyEle As Xml.XmlElement = xmlDoc.CreateElement("ComponentItem")
        For Each cptInfoItem In dicCptPropety
            Dim cptInfoEle As Xml.XmlElement = xmlDoc.CreateElement("Component")
            cptInfoEle.SetAttribute("ID", cptInfoItem.Key.ToString)
            ' Child ids are joined with commas: sub ids 12, 34 and 56 build ",12,34,56", and Mid
            ' from position 2 drops the leading comma to give "12,34,56". A property set without
            ' children gets an empty ChildId, which ReadFromXml treats as no link.
            If dicCptPropertySubId.ContainsKey(cptInfoItem.Key) Then
                Dim subIdStr As String = Nothing
                For Each subId In dicCptPropertySubId.Item(cptInfoItem.Key)
                    subIdStr &= "," & subId
                Next
                cptInfoEle.SetAttribute("ChildId", Mid(subIdStr, 2))
            Else
                cptInfoEle.SetAttribute("ChildId", "")
            End If
            For Each infoItem In cptInfoItem.Value
                Dim infoEle As Xml.XmlElement = xmlDoc.CreateElement("Property")
                infoEle.SetAttribute("Name", infoItem.Key)
                infoEle.SetAttribute("Value", infoItem.Value)
                cptInfoEle.AppendChild(infoEle)
            Next
            cptPropertyEle.AppendChild(cptInfoEle)
        Next
        rootEle.AppendChild(cptPropertyEle)

        '用户选择的清单定额匹配数据
        Dim userMatchEle As Xml.XmlElement = xmlDoc.CreateElement("UserMatchItem")
        For Each match In _userComponentMatchs
            Dim matchEle As Xml.XmlElement = xmlDoc.CreateElement("UserMatch")
            matchEle.SetAttribute("PropertyId", match.Key.ToString)
            matchEle.SetAttribute("BillId", match.Value.Key.ToString)
            ' An empty QuotaId marks a bill-only match, and ReadFromXml turns it back into a
            ' Nothing array.
            If match.Value.Value Is Nothing Then
                matchEle.SetAttribute("QuotaId", "")
            Else
                Dim subIdStr As String = Nothing
                For Each quotaId In match.Value.Value
                    subIdStr &= "," & quotaId
                Next
                matchEle.SetAttribute("QuotaId", Mid(subIdStr, 2))
            End If
            userMatchEle.AppendChild(matchEle)
        Next
        rootEle.AppendChild(userMatchEle)

        Dim singleProjEle As Xml.XmlElement = xmlDoc.CreateElement("SingleProjectItem")
        ' Each single project appends its own element under SingleProjectItem; the root is
        ' attached to the document only after all children are built.
        For Each singleProjData In lisSingleProjData
            singleProjData.WriteToXml(singleProjEle)
        Next
        rootEle.AppendChild(singleProjEle)
        xmlDoc.AppendChild(rootEle)
        Return xmlDoc
    End Function

    ''' <summary>
    ''' Fills the sheet found under the name Cover, renames it, and writes the project properties
    ''' into C6 to C10. Each single project then writes into the workbook, receiving
    ''' hashExportKindProjData unchanged. The function has no path that returns False.
    ''' </summary>
    Public Function ExportToXls(workBook As DevExpress.Spreadsheet.Workbook, inputTagColor As Boolean, Optional ByVal hashExportKindProjData As HashSet(Of KindProjectData) = Nothing) As Boolean


        Dim sheetCover As DevExpress.Spreadsheet.Worksheet = workBook.Worksheets.Item("Cover")
        sheetCover.Name = "封面"
        sheetCover.Cells.Item("C6").Value = ProjProperty.Name
        sheetCover.Cells.Item("C7").Value = ProjProperty.DevelopUnit
        sheetCover.Cells.Item("C8").Value = ProjProperty.WriteUnit
        sheetCover.Cells.Item("C9").Value = ProjProperty.Writer
        sheetCover.Cells.Item("C10").Value = ProjProperty.WriteDate

        For Each singleProjData In lisSingleProjData
            singleProjData.WriteToExcel(workBook, inputTagColor, hashExportKindProjData)
        Next
        
        ' Removes whichever sheet sits at index 1, four times over, so the four sheets following
        ' the first one are dropped. The workbook must hold at least five sheets at this point or
        ' RemoveAt throws.
        workBook.Worksheets.RemoveAt(1)
        workBook.Worksheets.RemoveAt(1)
        workBook.Worksheets.RemoveAt(1)
        workBook.Worksheets.RemoveAt(1)

        Return True
    End Function

    ''' <summary>
    ''' Builds a document with a GB2312 declaration and a gczjwj root carrying the project name and
    ''' fixed attribute values. Each single project adds its content to that root and receives
    ''' hashExportKindProjData unchanged.
    ''' </summary>
    Public Function ExportToCXJJ(Optional ByVal hashExportKindProjData As HashSet(Of KindProjectData) = Nothing) As Xml.XmlDocument
        Dim xmlDoc As New Xml.XmlDocument
        Dim xmlDec As Xml.XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "GB2312", "yes")
        xmlDoc.AppendChild(xmlDec)
        Dim xmlGcmcEle As Xml.XmlElement = xmlDoc.CreateElement("gczjwj")
        With xmlGcmcEle
            .SetAttribute("gcmc", ProjProperty.Name)
            .SetAttribute("ver", "1.0")
            .SetAttribute("jjlx", "工程量清单计价")
            .SetAttribute("bzlb", "预算")
            .SetAttribute("isfirstkzj", "false")
            .SetAttribute("dispzylb", "17安装")
            .SetAttribute("zylb", "安装")
            .SetAttribute("gfyear", "13清单")
        End With

        For Each singleProjData In lisSingleProjData
            singleProjData.WriteToCXJJ(xmlGcmcEle, hashExportKindProjData)
        Next

        xmlDoc.AppendChild(xmlGcmcEle)

        Return xmlDoc
    End Function

    ''' <summary>
    ''' Loads a document produced by ExportToXml, returning False only when the file version is too
    ''' new. The tables are filled with Add, so loading into a manager that already holds the same
    ''' property ids, matches or project names throws. All four sections must be present.
    ''' </summary>
    Public Function ReadFromXml(xmlDoc As Xml.XmlDocument) As Boolean
        Dim rootEle As Xml.XmlElement = DirectCast(xmlDoc.SelectSingleNode("/ProjectData"), Xml.XmlElement)

        Dim fileEditVer As Double
        ' Rounding to one decimal means "2.04" is read as 2.0 and accepted, while "2.1" is
        ' refused. A missing or unparsable Version skips the check entirely.
        If Double.TryParse(rootEle.GetAttribute("Version"), fileEditVer) Then
            If Math.Round(fileEditVer, 1) > CurVersion Then '此版本号前位代表数据结构调整，后位代表功能更新
                Return False
            End If
        End If
        ' The tags are assigned before any matches are loaded. If these setters raise the
        ' tag-change events, the handlers run on an empty _userComponentMatchs and cannot prune
        ' the matches read afterwards.
        _systemBillQuoatManager.BillTag = rootEle.GetAttribute("BillTag")
        _systemBillQuoatManager.QuotaTag = rootEle.GetAttribute("QuotaTag")
        '工程属性
        Dim projPropertyEle As Xml.XmlNode = xmlDoc.SelectSingleNode("/ProjectData/ProjProperty")
        _projProperty.ReadDataFromXmlNode(DirectCast(projPropertyEle, Xml.XmlElement))
        '构件属性
        Dim cptItemEleNode As Xml.XmlNode = xmlDoc.SelectSingleNode("/ProjectData/ComponentItem")
        For Each ele As Xml.XmlElement In cptItemEleNode.ChildNodes
            Dim cptPropertyId As Integer = CInt(ele.GetAttribute("ID"))
            Dim cptSubIdStr As String = ele.GetAttribute("ChildId")
            ' An empty ChildId leaves no entry in dicCptPropertySubId, mirroring what ExportToXml
            ' writes for property sets without children.
            If cptSubIdStr.Length > 0 Then
                Dim subId As String() = cptSubIdStr.Split(","c)
                Dim intSubId(subId.Length - 1) As Integer
                For i As Integer = 0 To subId.Length - 1
                    intSubId(i) = CInt(subId(i))
                Next
                dicCptPropertySubId.Add(cptPropertyId, intSubId)
            End If

            Dim cptItem As New Dictionary(Of String, String)(ele.ChildNodes.Count)
            For Each propertyEle As Xml.XmlElement In ele.ChildNodes
                cptItem.Add(propertyEle.GetAttribute("Name"), propertyEle.GetAttribute("Value"))
            Next
            dicCptPropety.Add(cptPropertyId, cptItem)
        Next
        '用户选择匹配数据
        Dim userMatchItemEleNode As Xml.XmlNode = xmlDoc.SelectSingleNode("/ProjectData/UserMatchItem")
        For Each ele As Xml.XmlElement In userMatchItemEleNode.ChildNodes
            Dim userQuotaIdStr As String = ele.GetAttribute("QuotaId")
            Dim matchQuotaId As Integer() = Nothing
            ' An empty QuotaId leaves matchQuotaId as Nothing, restoring the bill-only marker used
            ' by GetUserQuotaMatch and the QuotaTagChanged handler.
            If userQuotaIdStr.Length > 0 Then
                Dim subId As String() = userQuotaIdStr.Split(","c)
                ReDim matchQuotaId(subId.Length - 1)
                For i As Integer = 0 To subId.Length - 1
                    matchQuotaId(i) = CInt(subId(i))
                Next
            End If
            _userComponentMatchs.Add(CInt(ele.GetAttribute("PropertyId")), New KeyValuePair(Of Integer, Integer())(CInt(ele.GetAttribute("BillId")), matchQuotaId))
        Next
        '单项工程
        Dim singleProjEleNode As Xml.XmlNode = xmlDoc.SelectSingleNode("/ProjectData/SingleProjectItem")
        For Each ele As Xml.XmlElement In singleProjEleNode.ChildNodes
            ' Going through AddSingleProject keeps the duplicate-name check, and may assign a new
            ' id when the saved one is 0 or already taken.
            Dim singleProjData As SingleProjectData = AddSingleProject(ele.GetAttribute("Name"), CUShort(ele.GetAttribute("Id")))
            singleProjData.ReadFromXml(ele)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Sets or replaces the bill id for a property while keeping any quota ids already chosen; a
    ''' new entry starts with no quotas. billData must not be Nothing, since its ID is read
    ''' unconditionally.
    ''' </summary>
    Friend Sub UpdateUserBillMatch(propertyId As Integer, billData As BillItemData)
        If _userComponentMatchs.ContainsKey(propertyId) Then
            Dim valueItem As KeyValuePair(Of Integer, Integer()) = _userComponentMatchs.Item(propertyId)
            _userComponentMatchs.Item(propertyId) = New KeyValuePair(Of Integer, Integer())(billData.ID, valueItem.Value)
        Else
            _userComponentMatchs.Add(propertyId, New KeyValuePair(Of Integer, Integer())(billData.ID, Nothing))
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole quota id list for a property and keeps its bill id. A new entry gets bill
    ''' id 0, the no-bill marker that GetUserBillMatch skips. quotaDatas must not be Nothing,
    ''' because Select is called on it.
    ''' </summary>
    Friend Sub UpdateUserQuotaMatch(propertyId As Integer, quotaDatas() As QuotaItemData)
        Dim userAssignQuotaIds() As Integer = quotaDatas.Select(Function(quotaData) quotaData.ID).ToArray
        If _userComponentMatchs.ContainsKey(propertyId) Then
            Dim valueItem As KeyValuePair(Of Integer, Integer()) = _userComponentMatchs.Item(propertyId)
            _userComponentMatchs.Item(propertyId) = New KeyValuePair(Of Integer, Integer())(valueItem.Key, userAssignQuotaIds)
        Else
            _userComponentMatchs.Add(propertyId, New KeyValuePair(Of Integer, Integer())(0, userAssignQuotaIds))
        End If
    End Sub

    ''' <summary>
    ''' Searches single projects in list order and returns the first kind project found, or Nothing
    ''' when none has that id.
    ''' </summary>
    Public Function GetKindProjectById(kindProjId As Byte) As KindProjectData
        Dim kindProjData As KindProjectData = Nothing
        For Each singleProjData In lisSingleProjData
            kindProjData = singleProjData.GetKindProjectById(kindProjId)
            If kindProjData IsNot Nothing Then
                Exit For
            End If
        Next
        Return kindProjData
    End Function

    ''' <summary>
    ''' Returns the stored child id array itself, not a copy, or Nothing for a property without
    ''' children.
    ''' </summary>
    Friend Function GetSubPropertyId(propertyId As Integer) As Integer()
        If dicCptPropertySubId.ContainsKey(propertyId) Then
            Return dicCptPropertySubId.Item(propertyId)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' 把匹配的构件属性字典加入记录，如果是项层属性，则添加底层，如果是底层则自动生成上层，返回项层属性Id
    ''' </summary>
    Friend Function AddComponentProperty(dicProperty As Dictionary(Of String, String), Optional ByVal propertyId As Integer = 0) As Integer
        ' An id of 0 means the id is derived from the contents, so two identical property sets
        ' passed without ids share one entry.
        If propertyId = 0 Then
            propertyId = CalcPropertyHash(dicProperty)
        End If
        ' An id already present returns at once: the new dictionary is not stored and no child ids
        ' are rebuilt. A different set whose hash collides with an existing id therefore maps to
        ' the existing entry.
        If dicCptPropety.ContainsKey(propertyId) Then
            Return propertyId
        End If
        '登陆暂存构件信息
        dicCptPropety.Add(propertyId, dicProperty)
        ' Only these three component types get children; any other type is stored alone. A child
        ' set is added only if its hash is new, so parents with the same pipe or wire share one
        ' child entry. The parent's child list is added with Add, which relies on the early return
        ' above to avoid a duplicate key.
        Select Case dicProperty.Item("构件类型")
            Case "配线配管"
                '配线配管增加一组配管信息一组底层配线信息（共用一个配管信息）
                Dim pipeProperty As Dictionary(Of String, String) = GetPipeProperty(dicProperty)
                Dim pipePropertyId As Integer = CalcPropertyHash(pipeProperty)
                If Not dicCptPropety.ContainsKey(pipePropertyId) Then
                    dicCptPropety.Add(pipePropertyId, pipeProperty)
                End If
                Dim wiringPropertyNum1 As Dictionary(Of String, String) = GetWiringProperty(dicProperty, 1)
                Dim wiringPropertyIdNum1 As Integer = CalcPropertyHash(wiringPropertyNum1)
                If Not dicCptPropety.ContainsKey(wiringPropertyIdNum1) Then
                    dicCptPropety.Add(wiringPropertyIdNum1, wiringPropertyNum1)
                End If
                ' An empty second wiring spec gives the children pipe and wire 1; otherwise the
                ' children are pipe, wire 1 and wire 2. dicProperty must contain the 配线规格2 key, or
                ' Item throws.
                If String.IsNullOrEmpty(dicProperty.Item("配线规格2")) Then
                    dicCptPropertySubId.Add(propertyId, New Integer() {pipePropertyId, wiringPropertyIdNum1})
                Else
                    Dim wiringPropertyNum2 As Dictionary(Of String, String) = GetWiringProperty(dicProperty, 2)
                    Dim wiringPropertyIdNum2 As Integer = CalcPropertyHash(wiringPropertyNum2)
                    If Not dicCptPropety.ContainsKey(wiringPropertyIdNum2) Then
                        dicCptPropety.Add(wiringPropertyIdNum2, wiringPropertyNum2)
                    End If
                    dicCptPropertySubId.Add(propertyId, New Integer() {pipePropertyId, wiringPropertyIdNum1, wiringPropertyIdNum2})
                End If

            Case "桥架配线"
                Dim wiringPropertyNum1 As Dictionary(Of String, String) = GetWiringProperty(dicProperty, 1)
                Dim wiringPropertyIdNum1 As Integer = CalcPropertyHash(wiringPropertyNum1)
                If Not dicCptPropety.ContainsKey(wiringPropertyIdNum1) Then
                    dicCptPropety.Add(wiringPropertyIdNum1, wiringPropertyNum1)
                End If
                If String.IsNullOrEmpty(dicProperty.Item("配线规格2")) Then
                    dicCptPropertySubId.Add(propertyId, New Integer() {wiringPropertyIdNum1})
                Else
                    Dim wiringPropertyNum2 As Dictionary(Of String, String) = GetWiringProperty(dicProperty, 2)
                    Dim wiringPropertyIdNum2 As Integer = CalcPropertyHash(wiringPropertyNum2)
                    If Not dicCptPropety.ContainsKey(wiringPropertyIdNum2) Then
                        dicCptPropety.Add(wiringPropertyIdNum2, wiringPropertyNum2)
                    End If
                    dicCptPropertySubId.Add(propertyId, New Integer() {wiringPropertyIdNum1, wiringPropertyIdNum2})
                End If

            Case "冷媒管"
                ' The refrigerant pipe is split into a gas-line set (Key) and a liquid-line set
                ' (Value), which are stored as children in that order.
                Dim conduitProperty As KeyValuePair(Of Dictionary(Of String, String), Dictionary(Of String, String)) = SplitACConduitProperty(dicProperty)
                Dim conduitPropertyIdGas As Integer = CalcPropertyHash(conduitProperty.Key)
                Dim conduitPropertyIdLiquid As Integer = CalcPropertyHash(conduitProperty.Value)
                If Not dicCptPropety.ContainsKey(conduitPropertyIdGas) Then
                    dicCptPropety.Add(conduitPropertyIdGas, conduitProperty.Key)
                End If
                If Not dicCptPropety.ContainsKey(conduitPropertyIdLiquid) Then
                    dicCptPropety.Add(conduitPropertyIdLiquid, conduitProperty.Value)
                End If
                dicCptPropertySubId.Add(propertyId, New Integer() {conduitPropertyIdGas, conduitPropertyIdLiquid})
        End Select
        Return propertyId
    End Function

    ''' <summary>
    ''' After a bill library change, keeps only entries that have quota ids, resetting their bill id
    ''' to 0, and drops bill-only entries. For example, {5: (7, {1,2}), 6: (8, Nothing)} becomes {5:
    ''' (0, {1,2})}. Each kind project's user bill choices and quantity items are then cleared.
    ''' </summary>
    Private Sub _systemBillQuoatManager_BillTagChanged(sender As Object, e As EventArgs) Handles _systemBillQuoatManager.BillTagChanged
        '清单库改变，则用户选择和界面数据全部清除
        Dim updateMatch As New Dictionary(Of Integer, KeyValuePair(Of Integer, Integer()))
        '只有清单选择匹配不一样的时候才更新定额选择匹配
        For Each userMatchItem In Me._userComponentMatchs
            Dim mItem As KeyValuePair(Of Integer, Integer()) = userMatchItem.Value
            If mItem.Value Is Nothing Then Continue For
            updateMatch.Add(userMatchItem.Key, New KeyValuePair(Of Integer, Integer())(0, mItem.Value))
        Next
        ' A new dictionary replaces the field, so any reference obtained earlier through
        ' UserComponentMatchs now points at the cleared old one.
        _userComponentMatchs.Clear()
        _userComponentMatchs = updateMatch

        For Each singleProjData In lisSingleProjData
            For Each kingProjData In singleProjData.KindProjItem
                kingProjData.UserComponentBill.Clear()
                kingProjData.BillQuotaQuantityItem.Clear()
            Next
        Next
    End Sub

    ''' <summary>
    ''' After a quota library change, takes the province from the manager, keeps only entries with a
    ''' nonzero bill id and drops their quota ids. For example, {5: (0, {1,2}), 6: (8, {3})} becomes
    ''' {6: (8, Nothing)}. Each kind project's user quota choices and quantity items are then
    ''' cleared.
    ''' </summary>
    Private Sub _systemBillQuoatManager_QuotaTagChanged(sender As Object, e As EventArgs) Handles _systemBillQuoatManager.QuotaTagChanged
        '定额库改变，则用户选择和界面数据全部清除
        _province = SystemBillQuotaManager.QuotaProvince
        Dim updateMatch As New Dictionary(Of Integer, KeyValuePair(Of Integer, Integer()))
        '只有清单选择匹配不一样的时候才更新定额选择匹配
        For Each userMatchItem In Me._userComponentMatchs
            Dim mItem As KeyValuePair(Of Integer, Integer()) = userMatchItem.Value
            If mItem.Key = 0 Then Continue For
            updateMatch.Add(userMatchItem.Key, New KeyValuePair(Of Integer, Integer())(mItem.Key, Nothing))
        Next
        _userComponentMatchs.Clear()
        _userComponentMatchs = updateMatch

        For Each singleProjData In lisSingleProjData
            For Each kingProjData In singleProjData.KindProjItem
                kingProjData.UserComponentQuota.Clear()
                kingProjData.BillQuotaQuantityItem.Clear()
            Next
        Next
    End Sub

    ''' <summary>
    ''' Joins the pairs as key=value, separated by semicolons in the dictionary's enumeration order,
    ''' and hashes the text with StrOperate.GetBKDRHash. For example, {a=1, b=2} gives "a=1;b=2"
    ''' once Mid drops the leading semicolon. The same pairs enumerated in a different order give a
    ''' different text, and possibly a different id.
    ''' </summary>
    Private Function CalcPropertyHash(dicProperty As Dictionary(Of String, String)) As Integer
        Dim proStr As String = Nothing
        For Each propertyItem In dicProperty
            proStr &= ";" & propertyItem.Key & "=" & propertyItem.Value
        Next
        proStr = Mid(proStr, 2)
        Return StrOperate.GetBKDRHash(proStr)
    End Function

    ''' <summary>
    ''' 获取配管属性字典
    ''' </summary>
    Private Function GetPipeProperty(dicProperty As Dictionary(Of String, String)) As Dictionary(Of String, String)
        ' Builds the pipe child set from the parent's 配管规格, group, specialty and system fields.
        ' The ReWiringPipe match supplies the material from group A and the diameter from group B;
        ' when it fails, the diameter falls back to "0" and the material to the whole spec.
        Dim dicReturn As New Dictionary(Of String, String)
        Dim mt As Text.RegularExpressions.Match = AzRegex.ReWiringPipe.Match(dicProperty.Item("配管规格"))
        dicReturn.Add("构件名称", dicProperty.Item("配管规格"))
        dicReturn.Add("构件分组", dicProperty.Item("构件分组"))
        dicReturn.Add("构件类型", CA.AzComponentType.配管.ToString)
        dicReturn.Add("专业类型", dicProperty.Item("专业类型"))
        dicReturn.Add("系统类型", dicProperty.Item("系统类型"))
        '判断构件名称是否为金属软管，软管的定额名称为金属软管，和镀锌钢管不同，需要特别匹配
        If dicProperty.Item("构件名称").Contains("软管") Then
            dicReturn.Item("构件类型") = CA.AzComponentType.金属软管.ToString
            If mt.Success Then
                dicReturn.Add("公称直径(mm)", mt.Groups("B").Value)
            Else
                dicReturn.Add("公称直径(mm)", "0")
            End If
            dicReturn.Add("长度范围", "1米以内")
        Else
            dicReturn("构件名称") &= "(" & dicProperty.Item("敷设类别") & ")" '敷设类别
            If mt.Success Then
                dicReturn.Add("材质", mt.Groups("A").Value)
                dicReturn.Add("公称直径(mm)", mt.Groups("B").Value)
            Else
                dicReturn.Add("材质", dicProperty.Item("配管规格"))
                dicReturn.Add("公称直径(mm)", "0")
            End If
            dicReturn.Add("敷设类别", dicProperty.Item("敷设类别"))
        End If

        Return dicReturn
    End Function

    ''' <summary>
    ''' 获取配线属性字典 wiringNum从1开始
    ''' </summary>
    Private Function GetWiringProperty(dicProperty As Dictionary(Of String, String), wiringNum As Byte) As Dictionary(Of String, String)
        ' Builds the child set for wire 1 or 2 by reading the key 配线规格1 or 配线规格2. For 桥架配线 with
        ' 配线类型 电线, the name gets a "(CT)" suffix, so the same spec yields a different name and
        ' hash than it does under 配线配管.
        Dim dicReturn As New Dictionary(Of String, String)
        If dicProperty.Item("构件类型") = CA.AzComponentType.桥架配线.ToString AndAlso dicProperty.Item("配线类型") = "电线" Then '桥架配线不同配线类型的构件名称都不一样
            dicReturn.Add("构件名称", dicProperty.Item("配线规格" & wiringNum) & "(CT)")
        Else
            dicReturn.Add("构件名称", dicProperty.Item("配线规格" & wiringNum))
        End If
        dicReturn.Add("构件分组", dicProperty.Item("构件分组"))
        dicReturn.Add("构件类型", CA.AzComponentType.配线.ToString)
        dicReturn.Add("专业类型", dicProperty.Item("专业类型"))
        dicReturn.Add("系统类型", dicProperty.Item("系统类型"))
        Dim wiringSeries As String = dicProperty.Item("配线规格" & wiringNum)
        ' GetWiringModelInfo splits the spec into a material (Key) and a model text (Value); the
        ' cores and cross-section below are derived from the model text.
        Dim mtWiring As KeyValuePair(Of String, String) = StrOperate.GetWiringModelInfo(wiringSeries, False)
        '获得电线电缆信息
        dicReturn.Add("材质", mtWiring.Key)
        Dim mt As Text.RegularExpressions.Match
        ' An empty model, or one matching ReCableModel1, gets 1 core and area 0. A plain number
        ' such as "2.5" is taken as the area of a single core.
        If String.IsNullOrEmpty(mtWiring.Value) OrElse AzRegex.ReCableModel1.IsMatch(mtWiring.Value) Then
            dicReturn.Add("芯数", "1")
            dicReturn.Add("截面面积(㎜²)", "0")
        ElseIf IsNumeric(mtWiring.Value) Then
            dicReturn.Add("芯数", "1")
            dicReturn.Add("截面面积(㎜²)", mtWiring.Value)
        Else
            ' For a two-part model the cores are summed and the larger area is kept: groups A=3,
            ' B=4, C=2 and D=2.5 give 芯数 5 and area 4. If the match fails, ReSingleWiringModel1
            ' groups A and B are used instead, and failing that, 1 core and area 0.
            mt = AzRegex.ReTwoWiringModel1.Match(mtWiring.Value)
            If mt.Success Then
                dicReturn.Add("芯数", (CInt(mt.Groups("A").Value) + CInt(mt.Groups("C").Value)).ToString)
                If CDbl(mt.Groups("B").Value) > CDbl(mt.Groups("D").Value) Then
                    dicReturn.Add("截面面积(㎜²)", mt.Groups("B").Value)
                Else
                    dicReturn.Add("截面面积(㎜²)", mt.Groups("D").Value)
                End If
            Else
                mt = AzRegex.ReSingleWiringModel1.Match(mtWiring.Value)
                If mt.Success Then
                    dicReturn.Add("芯数", mt.Groups("A").Value)
                    dicReturn.Add("截面面积(㎜²)", mt.Groups("B").Value)
                Else
                    dicReturn.Add("芯数", "1")
                    dicReturn.Add("截面面积(㎜²)", "0")
                End If
            End If
        End If

        dicReturn.Add("配线类型", dicProperty.Item("配线类型"))
        dicReturn.Add("安装位置", dicProperty.Item("安装位置"))
        Return dicReturn
    End Function

    ''' <summary>
    ''' 空调冷媒管，拆分为气管和液管构件
    ''' </summary>
    Private Function SplitACConduitProperty(dicProperty As Dictionary(Of String, String)) As KeyValuePair(Of Dictionary(Of String, String), Dictionary(Of String, String))
        ' Builds the gas-line set from the parent, then copies it and overrides the name,
        ' diameters and insulation for the liquid line. With material M, gas 16 and liquid 9.52,
        ' the names are "M φ16" and "M φ9.52". Both sets use the same value for 公称直径 and 公称外径,
        ' together with fixed installation values.
        Dim dicReturn1 As New Dictionary(Of String, String)
        '添加通用属性
        dicReturn1.Add("构件名称", dicProperty.Item("材质") & " φ" & dicProperty.Item("气管管径(mm)"))
        dicReturn1.Add("构件分组", dicProperty.Item("构件分组"))
        dicReturn1.Add("构件类型", CA.AzComponentType.管道.ToString)
        dicReturn1.Add("专业类型", dicProperty.Item("专业类型"))
        dicReturn1.Add("系统类型", dicProperty.Item("系统类型"))
        dicReturn1.Add("材质", dicProperty.Item("材质"))
        dicReturn1.Add("保温厚度(mm)", dicProperty.Item("气管保温厚度(mm)"))
        dicReturn1.Add("公称直径(mm)", dicProperty.Item("气管管径(mm)"))
        dicReturn1.Add("公称外径(mm)", dicProperty.Item("气管管径(mm)"))
        dicReturn1.Add("安装方式", "螺纹连接")
        dicReturn1.Add("安装位置", "室内")
        dicReturn1.Add("是否刷漆", "否")
        dicReturn1.Add("是否吊架", dicProperty.Item("是否吊架"))
        dicReturn1.Add("是否保温", dicProperty.Item("是否保温"))

        Dim dicReturn2 As New Dictionary(Of String, String)
        For Each kvItem In dicReturn1
            dicReturn2.Add(kvItem.Key, kvItem.Value)
        Next
        dicReturn2.Item("构件名称") = dicProperty.Item("材质") & " φ" & dicProperty.Item("液管管径(mm)")
        dicReturn2.Item("公称直径(mm)") = dicProperty.Item("液管管径(mm)")
        dicReturn2.Item("公称外径(mm)") = dicProperty.Item("液管管径(mm)")
        dicReturn2.Item("保温厚度(mm)") = dicProperty.Item("液管保温厚度(mm)")

        Return New KeyValuePair(Of Dictionary(Of String, String), Dictionary(Of String, String))(dicReturn1, dicReturn2)
    End Function
End Class
End Namespace
