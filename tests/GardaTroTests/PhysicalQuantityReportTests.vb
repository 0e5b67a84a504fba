Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports GardaTro
Imports GardaTro.AzControl
Imports GardaTro.AzData
Imports GardaTro.AzEnum
Imports Xunit

''' <summary>The physical quantity report (实物量) as the user works it, on the host's electrical sample.</summary>
Public Class PhysicalQuantityReportTests
    ''' <summary>
    ''' Binds the host's electrical sample, refreshed, to a shown report. Boxes stay open so that a
    ''' test can answer them. The test gets the kind project, the report, its tree list and the
    ''' form.
    ''' </summary>
    Private Shared Sub Run(test As Action(Of KindProjectData, PhysicalQuantityReport, TreeList, Form))
        Using host As New Host(closeBoxes:=False)
            Dim kind As KindProjectData = host.AddElectrical(host.AddSingleProject("一号楼"))
            kind.RefreshData(AzReportDataRefreshType.AllData)
            Dim report As New PhysicalQuantityReport()
            Using form As Form = Showing(report)
                report.DataSource = kind.PhysicalQuantityItem
                Pump()
                test(kind, report, Find(Of TreeList)(report, "tlPhyiscalQuantity"), form)
            End Using
        End Using
    End Sub

    Private Shared Function Node(tree As TreeList, name As String) As TreeListNode
        ' Looks up the node whose Name field matches. System rows and component rows both carry a
        ' Name, such as "动力" or "SC20".
        Return tree.FindNodeByFieldValue("Name", name)
    End Function

    <Fact>
    Public Sub ClickingASystemSelectsItsRowsAndOnlyTheSelectedRowsAreSummed()
        Run(Sub(kind, report, tree, form)
                Dim summed As Integer = 0
                AddHandler report.SummedSelectedNodeData, Sub() summed += 1

                ' Clicking the 动力 system row selects its rows, so the sum covers only E3 and E4:
                ' the cable's 30 m, the tray's 20 m, and a hanger weight that comes from the tray
                ' through the shipped parameters.
                Click(tree, Cell(tree, Node(tree, "动力"), "Name"))
                Press(report, "tsrBtnSumSelection")

                ' The sum raises its event once for each press.
                Assert.Equal(1, summed)
                Assert.Equal({"YJV-4*25+1*16 30m", "钢制槽式桥架 200×100 20m", "支吊架 16kg"},
                             kind.SumQuantityItem.Item.Select(Function(s) $"{s.Name} {s.Quantity}{s.Unit}"))
            End Sub)
    End Sub

    <Fact>
    Public Sub SetsReserveAndFactorTypedIntoTheRowRecomputeIt()
        Run(Sub(kind, report, tree, form)
                Dim sc20 As TreeListNode = Node(tree, "SC20")
                ' This is the row object behind the node, so the later asserts read the values
                ' that the cell editors wrote.
                Dim row As ElectricPhysicalQuantityData = DirectCast(tree.GetDataRecordByNode(sc20), ElectricPhysicalQuantityData)
                Click(tree, Cell(tree, sc20, "Name"))

                Click(tree, Cell(tree, sc20, "Multiple"))
                Type(form, "3")
                Enter(form)
                Click(tree, Cell(tree, sc20, "Reserve"))
                Type(form, "1.5")
                Enter(form)
                Click(tree, Cell(tree, sc20, "Factor"))
                Type(form, "1.0a39") ' the factor box takes digits and one point only
                Enter(form)

                ' The subtotal 10 comes from E1's two graphics, 6 + 2*2, and 10 × 3 sets gives the
                ' total 30. The letter is dropped from the factor, leaving 1.039. The wiring
                ' figure matches (10 + 1.5) × 3 sets × 3 wires × 1.039 = 107.5365.
                Assert.Equal({3.0, 30.0, 1.5, 1.039, 107.5365}, {CDbl(row.Multiple), row.Total, row.Reserve, row.Factor, Math.Round(row.WiringQuantity, 4)})
            End Sub)
    End Sub

    <Fact>
    Public Sub TheFocusedRowShowsItsPropertiesAndGraphicsWhichADoubleClickHandsToTheHost()
        Run(Sub(kind, report, tree, form)
                Dim graphics As New List(Of String)
                AddHandler report.GraphicCheckNodeDoubleClick, Sub(sender, e) graphics.Add(String.Join(",", e.GraphicIds))

                ' Focusing a component row fills the property grid and the graphic check list.
                Click(tree, Cell(tree, Node(tree, "SC20"), "Formula"))

                Dim properties As GridView = DirectCast(Find(Of GridControl)(report, "gcComponentProperty").MainView, GridView)
                Dim shown = Enumerable.Range(0, 4).Select(Function(i) DirectCast(properties.GetRow(i), KeyValuePair(Of String, String)))
                ' The first four properties appear in template order. The group stays empty, and
                ' 专业类型 comes from the configuration, since the sample never sets it.
                Assert.Equal({"构件名称=照明回路WL1", "构件分组=", "构件类型=配线配管", "专业类型=强电"}, shown.Select(Function(p) p.Key & "=" & p.Value))
                Dim checkList As TreeView = Find(Of TreeView)(report, "tvwCheckList")
                ' The first check node holds this row's graphics, one child for each formula.
                Assert.Equal({"6", "2*2"}, checkList.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))

                DoubleClick(checkList.Nodes(0))
                DoubleClick(checkList.Nodes(0).Nodes(1))
                DoubleClick(checkList.Nodes(1))
                ' A double-click on the parent hands over all of its graphic ids. A double-click
                ' on a child hands over only that child's id, and the third double-click adds no
                ' entry.
                Assert.Equal({"E1a,E1b", "E1b"}, graphics)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheListsAndSearchesFocusTheRowsTheyFind()
        Run(Sub(kind, report, tree, form)
                Dim list As TreeView = Find(Of TreeView)(report, "tvwReportCptList")
                Press(report, "tsrBtnLoadCptListBySystem")
                Click(list.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text.StartsWith("动力")))
                ' A node in the system list focuses the tree row of that system.
                Assert.Equal("动力", tree.FocusedNode.GetValue("Name"))

                Press(report, "tsrBtnLoadCptListByName")
                Dim search As ToolStripTextBox = DirectCast(Item(report, "tsrTxtReportCptListSearch"), ToolStripTextBox)
                search.Focus()
                Type(form, "SC2")
                Dim found As String = list.SelectedNode.FullPath
                Press(report, "tsrBtnSearchNextNode")
                ' Typing selects the first name that matches, and the next button moves to the
                ' following one. Each node's text carries the quantity after "|工程量:".
                Assert.Equal({"SC20(暗配)|工程量:10", "SC25(明配)|工程量:10"}, {found, list.SelectedNode.FullPath})
                Click(list.SelectedNode.Nodes(0))
                Assert.Equal("SC25(明配)", tree.FocusedNode.GetValue("Name"))

                Dim text As ToolStripTextBox = DirectCast(Item(report, "tsrTxtPhysicalTextSearch"), ToolStripTextBox)
                text.Focus()
                Type(form, "yjv 2*2")
                Enter(form)
                ' The text search ignores case and matches either word. SC20 is found first, by
                ' its formula 2*2, and the YJV model finds the 桥架配线 row next.
                Assert.Equal("SC20", tree.FocusedNode.GetValue("Name"))
                Press(report, "tsrBtnPhysicalTextSearchNext")
                Assert.Equal("桥架配线", tree.FocusedNode.GetValue("Name"))
                ' Searching past the last match shows a 查找 box and starts again at the first
                ' match.
                Dim wrapped As Form = Acknowledging("查找", Sub() Press(report, "tsrBtnPhysicalTextSearchNext"))
                Assert.NotNull(wrapped)
                Assert.Equal("SC20", tree.FocusedNode.GetValue("Name"))
                ' A star in the search also finds the multiplication sign.
                text.Text = ""
                text.Focus()
                Type(form, "200*100")
                Enter(form)
                Assert.Equal("钢制槽式桥架 200×100", tree.FocusedNode.GetValue("Name"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ALeafOfAComponentThatTheSumsSplitFocusesItsRow()
        Run(Sub(kind, report, tree, form)
                Dim list As TreeView = Find(Of TreeView)(report, "tvwReportCptList")
                Press(report, "tsrBtnLoadCptListByName")
                Click(tree, Cell(tree, Node(tree, "动力"), "Name"))
                ' SC20's quantity belongs to the 照明 system, yet its leaf still focuses the SC20
                ' row while the 动力 row is focused.
                Click(list.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text.StartsWith("SC20(暗配)")).Nodes(0))
                Assert.Equal("SC20", tree.FocusedNode.GetValue("Name"))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheComponentListNamesAParentSystemNodeAfterThatSystem()
        Using host As New Host()
            Dim kind As KindProjectData = host.AddElectrical(host.AddSingleProject("一号楼"))
            ' System 3 has parent 1, so WL1 nests under 照明.
            kind.AddSystem(New SimpleSystemData(3, 1, "WL1", 3))
            kind.AddQuantity("E5", 1, 3, host.Component(AzComponentType.配管, AzCptPropertyName.ComponentName, "SC32(明配)"), "6", 1)
            ' A system whose parent was never added is a root row.
            kind.AddSystem(New SimpleSystemData(4, 9, "WL2", 4))
            kind.AddQuantity("E6", 1, 4, host.Component(AzComponentType.配管, AzCptPropertyName.ComponentName, "SC40(明配)"), "2", 1)
            kind.RefreshData(AzReportDataRefreshType.AllData)
            Assert.Contains("[WL2]", Host.ReportRows(kind))
            Using list As New TreeView()
                kind.PhysicalQuantityItem.LoadComponentNameList(list)
                Dim pipe As TreeNode = list.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text.StartsWith("SC32(明配)"))
                ' The component node leads to its parent system and then to its own system, each
                ' with quantity 6.
                Assert.Equal("SC32(明配)|工程量:6\照明|工程量:6\WL1|工程量:6", pipe.Nodes(0).Nodes(0).FullPath)
                ' The system list names each system once, a sub-system listed after its own system too.
                kind.AddSystem(New SimpleSystemData(5, 3, "WL1a", 5))
                kind.PhysicalQuantityItem.LoadSystemList(list)
                ' Only top-level systems are roots. WL2 is a root because parent 9 was never
                ' added, and WL1a sits under WL1, which sits under 照明.
                Assert.Equal({"照明", "动力", "WL2"}, list.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                Assert.Equal("照明\WL1\WL1a", list.Nodes(0).Nodes.Cast(Of TreeNode)().Single().Nodes(0).FullPath)
            End Using
        End Using
    End Sub
End Class
