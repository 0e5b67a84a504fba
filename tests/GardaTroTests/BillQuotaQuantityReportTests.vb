Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports GardaTro.AzControl
Imports GardaTro.AzData
Imports GardaTro.AzEnum
Imports Xunit

''' <summary>The bill and quota report (清单定额) and its catalogues as the user works them.</summary>
Public Class BillQuotaQuantityReportTests
    ''' <summary>
    ''' Builds a document with one single project (一号楼) holding an electrical kind, refreshes all
    ''' its data and shows the report bound to it; messages are pumped so the tree is built before
    ''' the test looks up tlBillAndQuota.
    ''' </summary>
    Private Shared Sub Run(test As Action(Of BillQuotaQuantityReport, TreeList, Form))
        Using host As New Host(closeBoxes:=False)
            Dim kind As KindProjectData = host.AddElectrical(host.AddSingleProject("一号楼"))
            kind.RefreshData(AzReportDataRefreshType.AllData)
            Dim report As New BillQuotaQuantityReport()
            Using form As Form = Showing(report, 1100, 800)
                report.SysBillQuotaManager = host.Doc.SystemBillQuotaManager
                report.DataSource = kind.BillQuotaQuantityItem
                Pump()
                test(report, Find(Of TreeList)(report, "tlBillAndQuota"), form)
            End Using
        End Using
    End Sub

    Private Shared Function Row(node As TreeListNode) As BillQuotaQuantityData
        ' Top-level nodes are bills and their children are quotas; the records behind both are
        ' BillQuotaQuantityData.
        Return DirectCast(node.Tree.GetDataRecordByNode(node), BillQuotaQuantityData)
    End Function

    ''' <summary>Each bill as "code name: quota codes".</summary>
    Private Shared Function Bills(tree As TreeList) As String()
        Return tree.Nodes.Cast(Of TreeListNode)().Select(Function(b) $"{Row(b).ItemCode} {Row(b).ItemName}: " &
            String.Join(" ", b.Nodes.Cast(Of TreeListNode)().Select(Function(q) Row(q).ItemCode))).ToArray()
    End Function

    Private Shared Sub ClickRow(tree As TreeList, node As TreeListNode)
        ' Clicking the ItemName cell focuses the row as a user would, and that also moves the
        ' catalogue tabs.
        Click(tree, Cell(tree, node, "ItemName"))
    End Sub

    ''' <summary>Selects a catalogue chapter by its path of names ("11/13") and double-clicks the item row with the code.</summary>
    Private Shared Sub DoubleClickItem(report As Control, chapters As String, path As String, items As String, code As String)
        Dim node As TreeNode = Nothing
        For Each name As String In path.Split("/"c)
            ' The string indexer of TreeNodeCollection looks nodes up by key, so each part of the
            ' path must be a node's Name.
            node = If(node Is Nothing, Find(Of TreeView)(report, chapters).Nodes, node.Nodes)(name)
        Next
        Click(node)
        Dim grid As GridControl = Find(Of GridControl)(report, items)
        Dim view As GridView = DirectCast(grid.MainView, GridView)
        ' ItemCode is read late-bound on the first 100 rows only; the item must be among them, or
        ' First throws.
        Dim index As Integer = Enumerable.Range(0, 100).First(Function(i) DirectCast(view.GetRow(i), Object).ItemCode = code)
        DoubleClick(grid, Cell(grid, index, "ItemName"))
    End Sub

    <Fact>
    Public Sub DoubleClickedCatalogueRowsBecomeTheBillOrItsQuotas()
        Run(Sub(report, tree, form)
                ' Focusing the first bill and double-clicking 030411002 replaces that bill, which
                ' then takes the code 030411002001 and the name 线槽.
                ClickRow(tree, tree.Nodes(0))
                DoubleClickItem(report, "tvwBillList", "11/13", "gcBillItem", "030411002")

                Dim bill As TreeListNode = tree.Nodes(0)
                ' The bill's only quota is focused (4-11-3, as the delete test shows); Replace
                ' swaps it for 4-11-4, then Insert puts 4-11-13 ahead of the focused 4-11-4, and
                ' each new quota takes the focus.
                ClickRow(tree, bill.Nodes(0))
                Click(Find(Of RadioButton)(report, "radReplaceQuota"), New Drawing.Point(5, 5))
                DoubleClickItem(report, "tvwQuotaList", "51/53", "gcQuotaItem", "4-11-4")
                Assert.Equal("4-11-4", Row(tree.FocusedNode).ItemCode)
                Click(Find(Of RadioButton)(report, "radInsertQuota"), New Drawing.Point(5, 5))
                DoubleClickItem(report, "tvwQuotaList", "51/53", "gcQuotaItem", "4-11-13")
                Assert.Equal("4-11-13", Row(tree.FocusedNode).ItemCode)
                ' With the bill itself focused, Add appends 4-11-14 after the existing quotas,
                ' which gives the order 4-11-13, 4-11-4, 4-11-14.
                ClickRow(tree, tree.Nodes(0))
                Click(Find(Of RadioButton)(report, "radAddQuota"), New Drawing.Point(5, 5))
                DoubleClickItem(report, "tvwQuotaList", "51/53", "gcQuotaItem", "4-11-14")

                Assert.Equal("4-11-14", Row(tree.FocusedNode).ItemCode)
                Assert.Equal("030411002001 线槽: 4-11-13 4-11-4 4-11-14", Bills(tree)(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteDropsAQuotaOrTheBillAndTheCodesAreNumberedAgain()
        Run(Sub(report, tree, form)
                Dim before As String() = Bills(tree)
                ' Deleting the focused quota 4-11-14 empties the second bill; deleting the first
                ' bill from the menu clears its bill item but keeps the row and its quota 4-11-3,
                ' so the number of rows stays the same.
                ClickRow(tree, tree.Nodes(1).Nodes(0))
                Press(report, "tsrBillQuotaDelete")
                ClickRow(tree, tree.Nodes(0))
                Press(report, "tsrMnuBillQuotaDelete")
                ' Renumbering gives the cleared row only the suffix 001, and moves the second 配管
                ' bill from 002 down to 001, since it is now the first with its code.
                Press(report, "tsrResetBillCode")

                Assert.Equal(before.Length, Bills(tree).Length)
                Assert.Equal({"030411001001 配管: 4-11-3", "030411001002 配管: 4-11-14"}, before.Take(2))
                Assert.Equal({"001 : 4-11-3", "030411001001 配管: "}, Bills(tree).Take(2))
            End Sub)
    End Sub

    <Fact>
    Public Sub TheCataloguesFollowTheFocusedRowAndFindItemsWithTheirContentsAndCharacteristics()
        Run(Sub(report, tree, form)
                Dim tabs As TabControl = Find(Of TabControl)(report, "tacBillAndQuota")
                ClickRow(tree, tree.Nodes(0).Nodes(0))
                ' Focusing a quota turns to the quota catalogue; the words 桥架 and 200 together
                ' narrow the search to the single row 4-9-5.
                Assert.Equal("tapQuotaList", tabs.SelectedTab.Name)
                Find(Of TextBox)(report, "txtQuotaSearchText").Focus()
                Type(form, "桥架 200")
                Dim quotas As GridView = DirectCast(Find(Of GridControl)(report, "gcQuotaItem").MainView, GridView)
                Assert.Equal("4-9-5", DirectCast(quotas.GetRow(0), QuotaItemData).ItemCode)
                Assert.Null(quotas.GetRow(1))

                ClickRow(tree, tree.Nodes(1))
                ' Focusing a bill turns to the bill catalogue and lists the component's
                ' characteristics as numbered lines; carriage returns are dropped so that only
                ' line feeds are compared.
                Assert.Equal("tapBillList", tabs.SelectedTab.Name)
                Assert.Equal("1、材质：SC" & vbLf & "2、公称直径(mm)：25" & vbLf & "3、敷设类别：明配", Find(Of RichTextBox)(report, "rtxComponentCharacter").Text.Replace(vbCr, ""))
                Find(Of TextBox)(report, "txtBillSearchText").Focus()
                Type(form, "030702")
                Dim bills As GridControl = Find(Of GridControl)(report, "gcBillItem")
                ' Searching 030702 shows three bills; clicking row 1 (030702005) fills the work
                ' contents grid and the characteristics grid with that item's lists.
                Click(bills, Cell(bills, 1, "ItemName"))

                ' Reads up to ten rows and stops at the first Nothing; bill rows give their code
                ' and other rows their text.
                Dim shown = Function(grid As String) Enumerable.Range(0, 10).Select(Function(i) DirectCast(Find(Of GridControl)(report, grid).MainView, GridView).GetRow(i)).
                                                      TakeWhile(Function(r) r IsNot Nothing).Select(Function(r) If(TypeOf r Is BillItemData, DirectCast(r, BillItemData).ItemCode, r.ToString()))
                Assert.Equal({"030702001", "030702005", "030702007"}, shown("gcBillItem"))
                Assert.Equal({"风管、管件、法兰、零件、支吊架制作、安装", "过跨风管落地支架制作、安装"}, shown("gcWorkContent"))
                Assert.Equal({"名称", "形状", "规格", "板材厚度", "管件、法兰等附件及支架设计要求", "接口形式"}, shown("gcItemCharacter"))
            End Sub)
    End Sub
End Class
