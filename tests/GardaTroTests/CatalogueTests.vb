Imports System.Windows.Forms
Imports GardaTro.AzData
Imports Xunit

''' <summary>
''' Tests of the bill and quota catalogue: chapter trees, and item lookup by chapter, by words or by
''' code.
''' </summary>
Public Class CatalogueTests
    Private Shared Function Chapters(nodes As TreeNodeCollection) As String()
        ' Each node reads "Name Text", plus its child count in brackets when it has children, e.g.
        ' "11 电气设备安装工程 (3)".
        Return nodes.Cast(Of TreeNode)().Select(Function(n) n.Name & " " & n.Text & If(n.Nodes.Count > 0, " (" & n.Nodes.Count & ")", "")).ToArray()
    End Function

    <Fact>
    Public Sub ChaptersFillATreeAndItemsAreFoundByChapterAndText()
        Using host As New Host(), tree As New TreeView()
            Dim catalogue As BillQuotaDataManager = host.Doc.SystemBillQuotaManager

            catalogue.LoadBillList(tree)
            Assert.Equal({"11 电气设备安装工程 (3)", "21 给排水、采暖、燃气工程 (2)", "31 通风空调工程 (1)", "41 刷油、防腐蚀、绝热工程 (2)"}, Chapters(tree.Nodes))
            Assert.Equal({"12 电缆安装", "13 配管、配线", "14 附属工程"}, Chapters(tree.Nodes(0).Nodes))
            ' Loading the bills also selects the first chapter.
            Assert.Same(tree.Nodes(0), tree.SelectedNode)
            ' Loading quotas into the same tree puts the quota subchapters 52 to 55 under the
            ' first node.
            catalogue.LoadQuotaList(tree)
            Assert.Equal({"52 电缆敷设", "53 配管、配线", "54 桥架、线槽安装", "55 铁构件制作安装"}, Chapters(tree.Nodes(0).Nodes))

            ' The chapter path is a list of ids, each followed by a comma, here chapter 11 then
            ' subchapter 13.
            Assert.Equal({"030411001", "030411002", "030411003", "030411004"}, catalogue.GetBillItemByLevleId("11,13,").Select(Function(b) b.ItemCode))
            Assert.Equal({"031208002", "031208003"}, catalogue.QuerBillItem("管道 绝热").Select(Function(b) b.ItemCode))
            Assert.Equal({"030702001", "030702005", "030702007"}, catalogue.QuerBillItem("030702").Select(Function(b) b.ItemCode))
            Assert.Equal({"4-9-5"}, catalogue.QueryQuotaItem("桥架 200").Select(Function(q) q.ItemCode))

            ' With no quota library chosen the bill chapters still load.
            Dim billsOnly As New BillQuotaDataManager(host.SysDb)
            billsOnly.BillTag = "福建(2017)"
            ' A tag that names no quota library reads back as Nothing.
            billsOnly.QuotaTag = "未定义(2017)"
            Assert.Null(billsOnly.QuotaTag)
            ' Emptied first, so that the count checks only the bill chapters loaded here.
            tree.Nodes.Clear()
            billsOnly.LoadBillList(tree)
            Assert.Equal(4, tree.Nodes.Count)
        End Using
    End Sub
End Class
