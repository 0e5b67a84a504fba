' Keeps the physical-quantity entries of one specialty project and moves them between memory, XML,
' a DevExpress worksheet and WinForms tree views. Entries live in one list. For electrical
' projects a second list holds the same entries as the electrical type: RefreshData rebuilds it,
' ReadFromXml fills it, and GetList hands it to data binding. IDs come from a running counter that
' AddQuantity bumps, Clear resets and ReadFromXml lifts to the highest loaded ID. WriteToExcel
' first sorts entries by parent ID into top-level systems, child systems and components, then
' passes those maps to an electrical or a general writer that lays out outlined rows. The two tree
' loaders read the project's system list and summed quantities rather than the entry list.
Imports System.Xml
Imports DevExpress.Spreadsheet
Imports GardaTro.AzEnum
Imports System.Collections.ObjectModel
Namespace AzData
''' <summary>
''' 物理量管理
''' </summary>
Public Class PhysicalQuantityItem
    Implements ComponentModel.IListSource
    ''' <summary>
    ''' Highest ID handed out so far; the next AddQuantity uses this plus one, so IDs start at 1
    ''' after Clear.
    ''' </summary>
    Private serialId As Integer
    ''' <summary>
    ''' Every entry, in add or load order until RefreshData sorts it.
    ''' </summary>
    Private lisPhysicalData As New List(Of PhysicalQuantityData)
    ''' <summary>
    ''' Same entries as the electrical type, filled only for electrical projects by RefreshData or
    ''' ReadFromXml; AddQuantity does not touch it, so it lags until the next RefreshData.
    ''' </summary>
    Private lisElecPhysicalData As New List(Of ElectricPhysicalQuantityData)
    Private _kindProjData As KindProjectData
    ''' <summary>
    ''' Read-only view built once in the constructor over lisPhysicalData.
    ''' </summary>
    Private _items As ReadOnlyCollection(Of PhysicalQuantityData)

#Region "属性"
    ''' <summary>
    ''' 专业工程
    ''' </summary>
    Public ReadOnly Property KindProjData() As KindProjectData
        Get
            Return _kindProjData
        End Get
    End Property
    Public ReadOnly Property Items() As ReadOnlyCollection(Of PhysicalQuantityData)
        Get
            Return _items
        End Get
    End Property
#End Region

    ''' 加载
    ''' <summary>
    ''' 加载系统列表
    ''' </summary>
    Public Sub LoadSystemList(ByVal tvwList As TreeView)
        tvwList.BeginUpdate()
        tvwList.Nodes.Clear()
        ' Maps system ID to its tree node, so each system is added once and a child can find its
        ' parent's node.
        Dim dicNodes As New Dictionary(Of Integer, TreeNode)
        Dim nodet As SimpleSystemData
        Dim lisParent As List(Of SimpleSystemData)
        Dim x As Integer
        For Each sysData As SimpleSystemData In KindProjData.SystemItem
            ' A system already placed as an ancestor of an earlier one is skipped.
            If dicNodes.ContainsKey(sysData.Id) Then
            ElseIf sysData.ParentId = 0 OrElse _kindProjData.GetSystemById(sysData.ParentId) Is Nothing Then
                ' A system whose parent was never added is listed at the top, as its row is.
                dicNodes.Add(sysData.Id, tvwList.Nodes.Add(sysData.Id.ToString, sysData.Name))
            Else
                nodet = sysData
                lisParent = New List(Of SimpleSystemData)
                ' Walks up the parent chain collecting each known ancestor, nearest first,
                ' stopping at a root or at a parent ID the project does not know. For system 5
                ' under 3 under 1 (parent 0), lisParent ends as [3, 1].
                Do Until nodet.ParentId = 0 OrElse _kindProjData.GetSystemById(nodet.ParentId) Is Nothing
                    lisParent.Add(_kindProjData.GetSystemById(nodet.ParentId))
                    nodet = lisParent(lisParent.Count - 1)
                Loop
                ' Ancestors are added farthest first, so each parent node exists before its child
                ' is put under it; in the example 1 goes to the top, then 3 under 1.
                For x = lisParent.Count - 1 To 0 Step -1
                    If dicNodes.ContainsKey(lisParent(x).Id) Then
                    ElseIf lisParent(x).ParentId = 0 OrElse _kindProjData.GetSystemById(lisParent(x).ParentId) Is Nothing Then
                        dicNodes.Add(lisParent(x).Id, tvwList.Nodes.Add(lisParent(x).Id.ToString, lisParent(x).Name))
                    Else
                        dicNodes.Add(lisParent(x).Id, dicNodes(lisParent(x).ParentId).Nodes.Add(lisParent(x).Id.ToString, lisParent(x).Name))
                    End If
                Next
                ' By now the direct parent is in dicNodes, so the system hangs under it; in the
                ' example 5 goes under 3.
                dicNodes.Add(sysData.Id, dicNodes(sysData.ParentId).Nodes.Add(sysData.Id.ToString, sysData.Name))
            End If
        Next
        tvwList.EndUpdate()
    End Sub
    ''' <summary>
    ''' 加载构件
    ''' </summary>
    Public Sub LoadComponentNameList(ByVal tvwList As TreeView)
        ' Builds one top node per summed quantity, with that summary's entries grouped by system
        ' beneath it. Each quantity is appended to the node text as |工程量:value, rounded to the
        ' project's CalcDigit. Only one parent level is shown: a system with a parent gets a node
        ' for that parent, but further ancestors get none.
        tvwList.BeginUpdate()
        tvwList.Nodes.Clear()
        Dim dicNodes As New Dictionary(Of Integer, TreeNode)
        ' For each parent system, the sum of its child systems' rounded quantities, used
        ' afterwards to label the parent node.
        Dim dicSystemCount As New Dictionary(Of Integer, Double)
        ' Entries of the current summary grouped by their system object.
        Dim dicDatas As New Dictionary(Of SimpleSystemData, List(Of PhysicalQuantityData))
        Dim currentValue, currentSysValue As Double
        Dim nodex As TreeNode
        Dim listData As List(Of PhysicalQuantityData)
        For Each sumPhysicalItem As SumQuantityData In KindProjData.SumQuantityItem.Item
            currentValue = 0
            ' These maps hold state for one summary only, so parent nodes are never shared between
            ' summaries.
            dicNodes.Clear()
            dicSystemCount.Clear()
            dicDatas.Clear()
            For Each physicalDataItem As PhysicalQuantityData In sumPhysicalItem.PhysicalItem
                If dicDatas.ContainsKey(physicalDataItem.System) Then
                    dicDatas(physicalDataItem.System).Add(physicalDataItem)
                Else
                    listData = New List(Of PhysicalQuantityData)
                    listData.Add(physicalDataItem)
                    dicDatas.Add(physicalDataItem.System, listData)
                End If
            Next
            nodex = tvwList.Nodes.Add(sumPhysicalItem.PropertyId.ToString, sumPhysicalItem.Name)
            For Each obj As KeyValuePair(Of SimpleSystemData, List(Of PhysicalQuantityData)) In dicDatas
                ' Wiring summaries total each entry's WiringQuantity, so every entry in them must
                ' be an electrical entry; other summaries total Total. Each system sum is rounded
                ' before it is added to the parent and summary totals, so those totals are sums of
                ' rounded values.
                If sumPhysicalItem.ComponentType = AzComponentType.配线 Then
                    currentSysValue = Math.Round(obj.Value.Sum(Function(physicalData As PhysicalQuantityData) CType(physicalData, ElectricPhysicalQuantityData).WiringQuantity), _kindProjData.SingleProjData.CalcDigit)
                Else
                    currentSysValue = Math.Round(obj.Value.Sum(Function(physicalData As PhysicalQuantityData) physicalData.Total), _kindProjData.SingleProjData.CalcDigit)
                End If
                ' A system whose parent was never added is listed at the top, as its row is.
                If obj.Key.ParentId = 0 OrElse _kindProjData.GetSystemById(obj.Key.ParentId) Is Nothing Then
                    nodex.Nodes.Add(obj.Key.Id.ToString, obj.Key.Name & "|工程量:" & currentSysValue)
                Else
                    ' The first child of a parent creates the parent node and a zero running sum;
                    ' later children reuse both.
                    If dicNodes.ContainsKey(obj.Key.ParentId) = False Then
                        dicNodes.Add(obj.Key.ParentId, nodex.Nodes.Add(obj.Key.ParentId.ToString, _kindProjData.GetSystemById(obj.Key.ParentId).Name))
                        dicSystemCount.Add(obj.Key.ParentId, 0)
                    End If
                    dicNodes(obj.Key.ParentId).Nodes.Add(obj.Key.Id.ToString, obj.Key.Name & "|工程量:" & currentSysValue)
                    ' For systems A = 1.25 and B = 2.5 under parent P, P's sum becomes 3.75 and
                    ' the summary total also grows by 3.75.
                    dicSystemCount(obj.Key.ParentId) += currentSysValue
                End If
                currentValue += currentSysValue
            Next
            ' Totals are known only after all systems are summed, so they are appended to the
            ' existing node text here rather than set when the nodes were made.
            nodex.Text = nodex.Text & "|工程量:" & Math.Round(currentValue, _kindProjData.SingleProjData.CalcDigit)
            For Each obj As KeyValuePair(Of Integer, Double) In dicSystemCount
                ' nodex is reused to hold each parent node in turn, since the summary node is
                ' finished.
                nodex = dicNodes(obj.Key)
                nodex.Text = nodex.Text & "|工程量:" & Math.Round(obj.Value, _kindProjData.SingleProjData.CalcDigit)
            Next
        Next
        tvwList.EndUpdate()
    End Sub

    Friend Sub New(ByVal kindProjData As KindProjectData)
        ' The ReadOnlyCollection wraps lisPhysicalData itself, so later adds, sorts and clears
        ' show through Items without rebuilding it.
        _items = New ReadOnlyCollection(Of PhysicalQuantityData)(lisPhysicalData)
        _kindProjData = kindProjData
    End Sub

    Friend Sub AddQuantity(ByVal physicalData As PhysicalQuantityData)
        ' IDs are assigned here, not by the caller: with serialId at 4 the new entry gets ID 5.
        serialId += 1
        physicalData.SetId(serialId)
        lisPhysicalData.Add(physicalData)
    End Sub
    Friend Sub Clear()
        ' Resetting the counter restarts IDs at 1; each entry's own Clear runs before the lists
        ' drop it.
        serialId = 0
        For Each physicalData As PhysicalQuantityData In lisPhysicalData
            physicalData.Clear()
        Next
        lisPhysicalData.Clear()
        lisElecPhysicalData.Clear()
    End Sub

    Friend Sub RefreshData(ByVal calcDigit As Byte)
        ' Sort uses the entries' own ordering, so every entry must be comparable; WriteToXml then
        ' writes in this sorted order.
        lisPhysicalData.Sort()
        If KindProjData.SpecialityCategory = AzSpecialityCategory.电气工程 Then
            ' The electrical list is rebuilt from scratch in sorted order; the conversion at the
            ' assignment below throws if any entry is not an electrical entry.
            lisElecPhysicalData.Clear()
            lisElecPhysicalData.Capacity = lisPhysicalData.Count
            Dim elecPhysicalData As ElectricPhysicalQuantityData
            For Each physicalData As PhysicalQuantityData In lisPhysicalData
                physicalData.RefreshData(calcDigit)
                elecPhysicalData = physicalData
                lisElecPhysicalData.Add(elecPhysicalData)
            Next
        Else
            For Each physicalData As PhysicalQuantityData In lisPhysicalData
                physicalData.RefreshData(calcDigit)
            Next
        End If
    End Sub

    Friend Sub WriteToXml(ByVal nodeParent As XmlElement)
        ' All entries go under one new PhysicalItem element appended to nodeParent. ReadFromXml
        ' resolves ParentId only against entries read before it, so a parent's element must come
        ' before its children's.
        Dim nodePhysical As XmlElement = nodeParent.OwnerDocument.CreateElement("PhysicalItem")
        For Each physicalData As PhysicalQuantityData In lisPhysicalData
            physicalData.WriteToXml(nodePhysical)
        Next
        nodeParent.AppendChild(nodePhysical)
    End Sub

    Friend Sub WriteToExcel(ByVal workSheet As Worksheet)
        ' Builds three maps from the entry list: system ID to its child system IDs, parent ID to
        ' the component IDs under it, and ID to entry. A system entry without a parent becomes a
        ' key with an empty list; one with a parent is listed under its parent's key.
        Dim dicSystemId As New Dictionary(Of Integer, List(Of Integer))
        Dim dicComponentId As New Dictionary(Of Integer, List(Of Integer))
        Dim dicPhysicalData As New Dictionary(Of Integer, PhysicalQuantityData)
        For Each physicalData As PhysicalQuantityData In lisPhysicalData
            If physicalData.IsComponentData Then
                If dicComponentId.ContainsKey(physicalData.ParentID) = False Then
                    dicComponentId.Add(physicalData.ParentID, New List(Of Integer))
                End If
                dicComponentId(physicalData.ParentID).Add(physicalData.ID)
            Else
                If physicalData.Parent Is Nothing Then
                    ' Add throws if the key already exists, so a top-level system must come before
                    ' its child systems in the list, since a child creates its parent's key below.
                    dicSystemId.Add(physicalData.ID, New List(Of Integer))
                Else
                    If dicSystemId.ContainsKey(physicalData.ParentID) = False Then
                        dicSystemId.Add(physicalData.ParentID, New List(Of Integer))
                    End If
                    dicSystemId(physicalData.ParentID).Add(physicalData.ID)
                End If
            End If
            ' IDs must be unique here; a repeated ID throws.
            dicPhysicalData.Add(physicalData.ID, physicalData)
        Next
        If _kindProjData.SpecialityCategory = AzSpecialityCategory.电气工程 Then
            WriteElecToExcel(workSheet, dicSystemId, dicComponentId, dicPhysicalData)
        Else
            WriteUnElecToExcel(workSheet, dicSystemId, dicComponentId, dicPhysicalData)
        End If
    End Sub
    Private Sub WriteElecToExcel(ByVal workSheet As Worksheet,
                        ByVal dicSystemId As Dictionary(Of Integer, List(Of Integer)),
                        ByVal dicComponentId As Dictionary(Of Integer, List(Of Integer)),
                        ByVal dicPhysicalData As Dictionary(Of Integer, PhysicalQuantityData))
        Dim elecPhysicalData As ElectricPhysicalQuantityData
        Dim currentRow As Integer
        ' Cells are zero-based: data starts at row index 2, column 0 holds system names and
        ' columns 1 to 12 hold entry fields.
        Dim startRow As Integer = 2
        Dim startSubRow As Integer
        ' With no system entries at all, every entry is written as a flat row with no outline
        ' groups.
        If dicSystemId.Count = 0 Then
            For Each obj As KeyValuePair(Of Integer, PhysicalQuantityData) In dicPhysicalData
                elecPhysicalData = CType(obj.Value, ElectricPhysicalQuantityData)
                workSheet.Cells(startRow, 1).Value = elecPhysicalData.Name
                workSheet.Cells(startRow, 2).Value = elecPhysicalData.WiringModel
                workSheet.Cells(startRow, 4).Value = elecPhysicalData.Formula
                ' Empty cells stand for defaults: subtotal and total appear only when the subtotal
                ' is positive, and the multiple only above 1. Wiring fields appear only for
                ' entries with a wiring model, each only when positive, or for the factor only
                ' when not 1.
                If elecPhysicalData.Subtotal > 0 Then
                    workSheet.Cells(startRow, 5).Value = elecPhysicalData.Subtotal.ToString
                    workSheet.Cells(startRow, 7).Value = elecPhysicalData.Total.ToString
                End If
                If elecPhysicalData.Multiple > 1 Then
                    workSheet.Cells(startRow, 6).Value = elecPhysicalData.Multiple.ToString
                End If
                If String.IsNullOrEmpty(elecPhysicalData.WiringModel) = False Then
                    If elecPhysicalData.WiringCount > 0 Then
                        workSheet.Cells(startRow, 3).Value = elecPhysicalData.WiringCount.ToString
                    End If
                    If elecPhysicalData.Reserve > 0 Then
                        workSheet.Cells(startRow, 8).Value = elecPhysicalData.Reserve.ToString
                    End If
                    If elecPhysicalData.Factor <> 1 Then
                        workSheet.Cells(startRow, 9).Value = elecPhysicalData.Factor.ToString
                    End If
                    If elecPhysicalData.WiringQuantity > 0 Then
                        workSheet.Cells(startRow, 10).Value = elecPhysicalData.WiringQuantity.ToString
                    End If
                End If
                workSheet.Cells(startRow, 11).Value = elecPhysicalData.Unit
                workSheet.Cells(startRow, 12).Value = elecPhysicalData.Remark
                startRow += 1
            Next
            Exit Sub
        End If
        For Each systemIdInfo As KeyValuePair(Of Integer, List(Of Integer)) In dicSystemId
            ' A top-level system with no child systems is added to its own list, so it is written
            ' as one red row with its components and gets no green header or outer group.
            If systemIdInfo.Value.Count = 0 Then
                systemIdInfo.Value.Add(systemIdInfo.Key)
            Else
                workSheet.Cells(startRow, 0).Value = dicPhysicalData(systemIdInfo.Key).Name
                workSheet.Cells(startRow, 0).Font.Bold = True
                workSheet.Cells(startRow, 0).Font.Color = Color.Green
                startRow += 1
                ' currentRow marks the first row after the green header, where the outer group
                ' starts.
                currentRow = startRow
            End If
            For Each systemId As Integer In systemIdInfo.Value
                workSheet.Cells(startRow, 0).Value = dicPhysicalData(systemId).Name
                workSheet.Cells(startRow, 0).Font.Color = Color.Red
                startRow += 1
                ' startSubRow marks this system's first component row, where its inner group
                ' starts.
                startSubRow = startRow
                ' Every system written here must own at least one component row, or this lookup
                ' throws. A component's own child row (its second wiring set) follows it.
                For Each componentId As Integer In dicComponentId(systemId).SelectMany(Function(id) If(dicComponentId.ContainsKey(id), {id}.Concat(dicComponentId(id)), {id}))
                    ' Only one nested level is followed: a component under a component is written,
                    ' but its own children are not.
                    elecPhysicalData = CType(dicPhysicalData(componentId), ElectricPhysicalQuantityData)
                    workSheet.Cells(startRow, 1).Value = elecPhysicalData.Name
                    workSheet.Cells(startRow, 2).Value = elecPhysicalData.WiringModel
                    workSheet.Cells(startRow, 4).Value = elecPhysicalData.Formula
                    If elecPhysicalData.Subtotal > 0 Then
                        workSheet.Cells(startRow, 5).Value = elecPhysicalData.Subtotal.ToString
                        workSheet.Cells(startRow, 7).Value = elecPhysicalData.Total.ToString
                    End If
                    If elecPhysicalData.Multiple > 1 Then
                        workSheet.Cells(startRow, 6).Value = elecPhysicalData.Multiple.ToString
                    End If
                    If String.IsNullOrEmpty(elecPhysicalData.WiringModel) = False Then
                        If elecPhysicalData.WiringCount > 0 Then
                            workSheet.Cells(startRow, 3).Value = elecPhysicalData.WiringCount.ToString
                        End If
                        If elecPhysicalData.Reserve > 0 Then
                            workSheet.Cells(startRow, 8).Value = elecPhysicalData.Reserve.ToString
                        End If
                        If elecPhysicalData.Factor <> 1 Then
                            workSheet.Cells(startRow, 9).Value = elecPhysicalData.Factor.ToString
                        End If
                        If elecPhysicalData.WiringQuantity > 0 Then
                            workSheet.Cells(startRow, 10).Value = elecPhysicalData.WiringQuantity.ToString
                        End If
                    End If
                    workSheet.Cells(startRow, 11).Value = elecPhysicalData.Unit
                    workSheet.Cells(startRow, 12).Value = elecPhysicalData.Remark
                    startRow += 1
                Next
                ' Grouping with collapse False outlines the rows but leaves them expanded.
                workSheet.Rows.Group(startSubRow, startRow - 1, False)
            Next
            If systemIdInfo.Value.Count > 1 OrElse systemIdInfo.Value(0) <> systemIdInfo.Key Then
                ' Example: header at row 2, child system C1 at row 3 with components at 4 and 5,
                ' and C2 at 6 with one component at 7, give inner groups 4–5 and 7–7 and an outer
                ' group 3–7.
                workSheet.Rows.Group(currentRow, startRow - 1, False)
            End If
        Next
    End Sub
    Private Sub WriteUnElecToExcel(ByVal workSheet As Worksheet,
                                    ByVal dicSystemId As Dictionary(Of Integer, List(Of Integer)),
                                    ByVal dicComponentId As Dictionary(Of Integer, List(Of Integer)),
                                    ByVal dicPhysicalData As Dictionary(Of Integer, PhysicalQuantityData))
        Dim physicalData As PhysicalQuantityData
        Dim currentRow As Integer
        ' Same layout as the electrical writer with fewer columns: 1 name, 2 formula, 3 subtotal,
        ' 4 multiple, 5 total, 6 unit, 7 remark.
        Dim startRow As Integer = 2
        Dim startSubRow As Integer
        If dicSystemId.Count = 0 Then
            For Each obj As KeyValuePair(Of Integer, PhysicalQuantityData) In dicPhysicalData
                physicalData = obj.Value
                workSheet.Cells(startRow, 1).Value = physicalData.Name
                workSheet.Cells(startRow, 2).Value = physicalData.Formula
                If physicalData.Subtotal > 0 Then
                    workSheet.Cells(startRow, 3).Value = physicalData.Subtotal.ToString
                    workSheet.Cells(startRow, 5).Value = physicalData.Total.ToString
                End If
                If physicalData.Multiple > 1 Then
                    workSheet.Cells(startRow, 4).Value = physicalData.Multiple.ToString
                End If
                workSheet.Cells(startRow, 6).Value = physicalData.Unit
                workSheet.Cells(startRow, 7).Value = physicalData.Remark
                startRow += 1
            Next
            Exit Sub
        End If
        For Each systemIdInfo As KeyValuePair(Of Integer, List(Of Integer)) In dicSystemId
            If systemIdInfo.Value.Count = 0 Then
                systemIdInfo.Value.Add(systemIdInfo.Key)
            Else
                workSheet.Cells(startRow, 0).Value = dicPhysicalData(systemIdInfo.Key).Name
                workSheet.Cells(startRow, 0).Font.Bold = True
                workSheet.Cells(startRow, 0).Font.Color = Color.Green
                startRow += 1
                currentRow = startRow
            End If
            For Each systemId As Integer In systemIdInfo.Value
                workSheet.Cells(startRow, 0).Value = dicPhysicalData(systemId).Name
                workSheet.Cells(startRow, 0).Font.Color = Color.Red
                startRow += 1
                startSubRow = startRow
                ' Unlike the electrical writer, only components directly under a system are
                ' written; components whose parent is another component are not reached.
                For Each componentId As Integer In dicComponentId(systemId)
                    physicalData = dicPhysicalData(componentId)
                    workSheet.Cells(startRow, 1).Value = physicalData.Name
                    workSheet.Cells(startRow, 2).Value = physicalData.Formula
                    If physicalData.Subtotal > 0 Then
                        workSheet.Cells(startRow, 3).Value = physicalData.Subtotal.ToString
                        workSheet.Cells(startRow, 5).Value = physicalData.Total.ToString
                    End If
                    If physicalData.Multiple > 1 Then
                        workSheet.Cells(startRow, 4).Value = physicalData.Multiple.ToString
                    End If
                    workSheet.Cells(startRow, 6).Value = physicalData.Unit
                    workSheet.Cells(startRow, 7).Value = physicalData.Remark
                    startRow += 1
                Next
                workSheet.Rows.Group(startSubRow, startRow - 1, False)
            Next
            ' The outer group is drawn only when a green header was written, not for a system that
            ' was given its own ID as its only child.
            If systemIdInfo.Value.Count > 1 OrElse systemIdInfo.Value(0) <> systemIdInfo.Key Then
                workSheet.Rows.Group(currentRow, startRow - 1, False)
            End If
        Next
    End Sub

    Friend Sub ReadFromXml(ByVal nodeData As XmlElement)
        ' Entries are appended to the existing lists, not put in place of them.
        Dim parentSys As SimpleSystemData = Nothing
        Dim parentData As PhysicalQuantityData = Nothing
        Dim parentId As Integer
        Dim systemId As Integer
        Dim dicPhysicalData As New Dictionary(Of Integer, PhysicalQuantityData)
        If _kindProjData.SpecialityCategory = AzSpecialityCategory.电气工程 Then
            Dim elecPhysicalData As ElectricPhysicalQuantityData
            ' Every child node must be an element carrying numeric ParentId and SystemId
            ' attributes; a missing attribute reads as an empty string, and CInt throws on it.
            For Each nodeChild As XmlElement In nodeData.ChildNodes
                parentId = CInt(nodeChild.GetAttribute("ParentId"))
                If parentId = 0 Then
                    parentData = Nothing
                Else
                    ' A nonzero ParentId must name an entry read earlier in this call, or the
                    ' lookup throws.
                    parentData = dicPhysicalData(parentId)
                End If
                systemId = CInt(nodeChild.GetAttribute("SystemId"))
                parentSys = _kindProjData.GetSystemById(systemId)
                ' An unknown SystemId still gets a SimpleSystemData with that ID and a 未定义 label,
                ' so the entry keeps a system.
                If parentSys Is Nothing Then
                    parentSys = New SimpleSystemData(systemId, 0, "未定义(" & systemId & ")", 0)
                End If
                elecPhysicalData = New ElectricPhysicalQuantityData(Me, parentSys, parentData)
                ' The entry reads its own fields, including the ID that keys it for later
                ' children.
                elecPhysicalData.ReadFromXml(nodeChild)
                lisPhysicalData.Add(elecPhysicalData)
                lisElecPhysicalData.Add(elecPhysicalData)
                dicPhysicalData.Add(elecPhysicalData.ID, elecPhysicalData)
            Next
        Else
            Dim physicalData As PhysicalQuantityData
            For Each nodeChild As XmlElement In nodeData.ChildNodes
                parentId = CInt(nodeChild.GetAttribute("ParentId"))
                If parentId = 0 Then
                    parentData = Nothing
                Else
                    parentData = dicPhysicalData(parentId)
                End If
                systemId = CInt(nodeChild.GetAttribute("SystemId"))
                parentSys = _kindProjData.GetSystemById(systemId)
                If parentSys Is Nothing Then
                    parentSys = New SimpleSystemData(systemId, 0, "未定义(" & systemId & ")", 0)
                End If
                physicalData = New PhysicalQuantityData(Me, parentSys, parentData)
                physicalData.ReadFromXml(nodeChild)
                lisPhysicalData.Add(physicalData)
                dicPhysicalData.Add(physicalData.ID, physicalData)
            Next
        End If
        If lisPhysicalData.Count > 0 Then
            ' The counter is lifted to the highest loaded ID so the next AddQuantity continues
            ' after it: loaded IDs 1, 2 and 7 make the next one 8.
            serialId = lisPhysicalData.Max(Function(dataObj) dataObj.ID)
        End If
    End Sub

    Private ReadOnly Property ContainsListCollection() As Boolean Implements System.ComponentModel.IListSource.ContainsListCollection
        Get
            Return True
        End Get
    End Property

    Private Function GetList() As System.Collections.IList Implements System.ComponentModel.IListSource.GetList
        ' Binding sees the electrical list for electrical projects, so entries added since the
        ' last RefreshData or load do not appear there.
        If KindProjData.SpecialityCategory = AzSpecialityCategory.电气工程 Then
            Return lisElecPhysicalData
        End If
        Return lisPhysicalData
    End Function
End Class
End Namespace
