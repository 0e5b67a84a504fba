Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports GardaTro.AzControl
Imports GardaTro.AzData
Imports GardaTro.AzData.CalcParameter
Imports GardaTro.AzTool
Imports Xunit

''' <summary>The three calculation-parameter editors on a single project's parameters.</summary>
Public Class ParameterEditorTests
    ''' <summary>
    ''' The host leaves boxes open because these tests answer them. The single project takes the
    ''' given parameters, or the shipped ones when Nothing is passed. T is only a Control, so
    ''' DataSource is set late-bound and the three editors need no shared type.
    ''' </summary>
    Private Shared Sub Run(Of T As Control)(editor As T, parameters As XmlDocument, test As Action(Of CalculateParamData, Form))
        Using host As New Host(closeBoxes:=False)
            Dim params As CalculateParamData = host.AddSingleProject("一号楼", parameters).CalcParamManager
            Using form As Form = Showing(editor)
                CallByName(editor, "DataSource", CallType.Let, params)
                Pump()
                test(params, form)
            End Using
        End Using
    End Sub

    ''' <summary>The rows a grid shows, each as its cells of the fields joined by spaces.</summary>
    Private Shared Function Rows(grid As GridControl, ParamArray fields() As String) As String()
        ' Reads row handles 0 to 99 and stops at the first handle with no row, so more than 100
        ' rows are cut off. Each field is read by name, so one helper serves every row type. For
        ' example, fields PipeMaterial and WiringCount on the added pipe row give "PC 7".
        Dim view As GridView = DirectCast(grid.MainView, GridView)
        Return Enumerable.Range(0, 100).Select(Function(i) view.GetRow(i)).TakeWhile(Function(r) r IsNot Nothing).
            Select(Function(r) String.Join(" ", fields.Select(Function(f) CallByName(r, f, CallType.Get)))).ToArray()
    End Function

    Private Shared Function Tabs(control As Control, name As String) As String()
        ' The page texts in tab order, used to check which tabs an editor shows.
        Return Find(Of TabControl)(control, name).TabPages.Cast(Of TabPage)().Select(Function(p) p.Text).ToArray()
    End Function

    ''' <summary>Clicks a tab's header.</summary>
    Private Shared Sub ClickTab(control As Control, tabs As String, text As String)
        Dim tabControl As TabControl = Find(Of TabControl)(control, tabs)
        ' The text must name an existing page, since FindIndex returns -1 otherwise and there is
        ' then no header rectangle to click.
        Dim index As Integer = tabControl.TabPages.Cast(Of TabPage)().ToList().FindIndex(Function(p) p.Text = text)
        Dim header As Rectangle = tabControl.GetTabRect(index)
        ' The click goes to the header's centre, and the assert after it shows that the click
        ' really changed the selected page.
        Click(tabControl, New Point(header.X + header.Width \ 2, header.Y + header.Height \ 2))
        Assert.Equal(text, tabControl.SelectedTab.Text)
    End Sub

    Private Shared Sub PressButton(control As Control, name As String)
        ' The point (5, 5) lies inside the button, so the click reaches its handler.
        Click(Find(Of SimpleButton)(control, name), New Point(5, 5))
    End Sub

    <Fact>
    Public Sub ElectricalRowsAreAddedEditedAndDeletedOnTheSelectedTab()
        Dim editor As New ElecParameterEdit()
        Run(editor, Host.Shipped("CalculateParameter.xml"),
            Sub(params, form)
                ' The electrical editor shows three tabs, in this order.
                Assert.Equal({"配管管径", "配管支架", "桥架支架"}, Tabs(editor, "tacElecParam"))
                Dim grid As GridControl = Find(Of GridControl)(editor, "gcPipeDiameter")
                ' The grid starts with one row for each pipe diameter item in the shipped
                ' parameters.
                Assert.Equal(params.PipeDiameter.Items.Length, Rows(grid, "PipeMaterial").Length)

                Click(grid, Cell(grid, 4, "PipeMaterial"))
                ' Row 4 is focused, yet the new row comes out as PC with wiring count 7 and sits
                ' right after PC 4～6, as the list after the deletion shows.
                PressButton(editor, "btnAddParam")
                Dim view As GridView = DirectCast(grid.MainView, GridView)
                ' Adding focuses the new row, so the focused handle yields the object that was
                ' just added.
                Dim added As PipeDiameterDataA = DirectCast(view.GetRow(view.FocusedRowHandle), PipeDiameterDataA)
                Click(grid, Cell(grid, view.FocusedRowHandle, "PipeDiameter"))
                Type(form, "32")
                Enter(form)
                ' The typed 32 lands on the same object the parameters hold, with material, count
                ' and area already filled in for the new row.
                Assert.Equal("PC 7 2.5 32", String.Join(" ", added.PipeMaterial, added.WiringCount, added.WiringArea, added.PipeDiameter))
                ' The grid and the parameter data stay in step: six shipped rows plus the added
                ' one.
                Assert.Equal(7, params.PipeDiameter.Items.Length)
                Click(grid, Cell(grid, 0, "PipeMaterial"))
                ' Delete removes the focused row 0, from the grid and from the data alike.
                PressButton(editor, "btnDeleteParam")
                Assert.Equal({"PC 4～6", "PC 7", "SC 1～3", "SC 4～6", "SC 1～3", "SC 4～6"}, Rows(grid, "PipeMaterial", "WiringCount"))
                Assert.Equal(6, params.PipeDiameter.Items.Length)

                ClickTab(editor, "tacElecParam", "配管支架")
                Dim hangers As Integer = params.PipeHanger.Items.Length
                ' The same add button now acts on the selected tab's grid, the pipe hangers, and
                ' not on the pipe diameters.
                PressButton(editor, "btnAddParam")
                Assert.Equal(hangers + 1, Rows(Find(Of GridControl)(editor, "gcPipeHanger"), "Diameter").Length)
                Assert.Equal(hangers + 1, params.PipeHanger.Items.Length)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheBridgeHangerRangeButtonWritesTheRangeSetInItsDialog()
        Dim parameters As XmlDocument = Host.Shipped("CalculateParameter.xml")
        ' The shipped bridge hangers are replaced by two type-A rows, 0 to 200 with L*2 and 200 to
        ' 400 with L*A. The second row declares two symbols, so the tip grid can be checked
        ' against it.
        Dim bridge As XmlElement = DirectCast(parameters.SelectSingleNode("/计算参数/通用/桥架支架"), XmlElement)
        bridge.SetAttribute("参数类型", "A")
        bridge.InnerXml = "<Hanger SizeType=""b"" StartSize=""0"" EndSize=""200"" Formula=""L*2"" HangerType=""A""><Symbol Name=""L"" Description=""桥架长度(m)"" Factor=""1""/></Hanger>" &
                          "<Hanger SizeType=""b"" StartSize=""200"" EndSize=""400"" Formula=""L*A"" HangerType=""B""><Symbol Name=""L"" Description=""桥架长度(m)"" Factor=""1""/><Symbol Name=""A"" Description=""宽度(mm)"" Factor=""0.001""/></Hanger>"
        Dim editor As New ElecParameterEdit()
        Run(editor, parameters,
            Sub(params, form)
                ClickTab(editor, "tacElecParam", "桥架支架")
                Dim grid As GridControl = Find(Of GridControl)(editor, "gcBridgeHanger")
                ' Focusing row 1's formula cell fills the symbol tip grid with that row's symbols,
                ' each as name and description.
                Click(grid, Cell(grid, 1, "Formula"))
                Dim symbols As DataGridView = Find(Of DataGridView)(editor, "dgvSymbolTip")
                Assert.Equal({"L 桥架长度(m)", "A 宽度(mm)"}, symbols.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & " " & r.Cells(1).Value))

                Click(grid, Cell(grid, 1, "SizeRange"))
                ' Clicking the range cell opens one in-place button editor; Single fails if there
                ' are none or several.
                Dim rangeEditor As ButtonEdit = All(grid).OfType(Of ButtonEdit)().Single()
                ' The dialog must open with the row's bounds 200 and 400. The end is set to 500
                ' and OK is pressed, and the answered form is returned so the test can check that
                ' it opened at all.
                Dim dialog As Form = Answering(Function(f) TypeOf f Is frmValueRangeSet,
                    Sub(f)
                        Assert.Equal({"200", "400"}, {Find(Of TextBox)(f, "txtStartValue").Text, Find(Of TextBox)(f, "txtEndValue").Text})
                        Find(Of TextBox)(f, "txtEndValue").Text = "500"
                        Find(Of Button)(f, "btnOK").PerformClick()
                    End Sub,
                    Sub() Click(rangeEditor.Controls.OfType(Of Button)().Single(), New Point(5, 5)))

                Assert.NotNull(dialog)
                ' Only row 1 changes. Its range reads back with the full-width signs, and row 0 is
                ' untouched.
                Assert.Equal({"0＜b≤200 L*2", "200＜b≤500 L*A"}, Rows(grid, "SizeRange", "Formula"))
                ' The bound is stored as an unsigned short, so the dialog's text is converted to
                ' 500US.
                Assert.Equal(500US, DirectCast(params.BridgeHanger.Items(1), BridgeHangerDataA).EndSize)
            End Sub)
    End Sub
    <Fact>
    Public Sub AirDuctMaterialsAndTheirThicknessRowsAreAddedRenamedAndDeleted()
        Dim editor As New HvacParameterEdit()
        Run(editor, Host.Shipped("CalculateParameter.xml"),
            Sub(params, form)
                ' The HVAC editor shows four tabs, in this order.
                Assert.Equal({"风管厚度", "风管支架", "冷媒管径", "管道保温厚度"}, Tabs(editor, "tacHvacParam"))
                Dim materials As TreeView = Find(Of TreeView)(editor, "tvwAirDuctThickness")
                Dim grid As GridControl = Find(Of GridControl)(editor, "gcAirDuctThickness")
                ' The shipped first material shows four thickness rows.
                Assert.Equal(4, Rows(grid, "SizeRange").Length)

                ' The toolbar add takes the typed name, and PVC becomes both the second tree node
                ' and the second material in the data.
                Press(editor, "tsrBtnAirDuctThicknessAdd")
                Type(form, "PVC")
                Enter(form)
                Dim pvc As TreeNode = materials.Nodes(1)
                Assert.Equal({"镀锌钢板", "PVC"}, params.AirDuctThickness.Items.Cast(Of AirDuctThicknessMaterialA)().Select(Function(m) m.Material))
                ' The new material has no rows yet, so its child shows an empty grid. Rows added
                ' here end up in PVC's 低压 pressure data, as the last check of this block reads.
                Click(pvc.Nodes(1))
                Assert.Empty(Rows(grid, "SizeRange"))
                PressButton(editor, "btnAddParam")
                PressButton(editor, "btnAddParam")
                Click(grid, Cell(grid, 1, "Thickness"))
                Type(form, "1.2")
                Enter(form)
                ' Each added row starts at 0.5; only row 1 was edited to 1.2.
                Assert.Equal({"0.5", "1.2"}, Rows(grid, "Thickness"))
                Click(grid, Cell(grid, 0, "Thickness"))
                PressButton(editor, "btnDeleteParam")
                Assert.Equal({"1.2"}, Rows(grid, "Thickness"))
                ' The deletion of row 0 reaches the data as well: only 1.2 is left for PVC at 低压.
                Assert.Equal({"1.2"}, params.AirDuctThickness.GetPressureData("PVC", GardaTro.AzEnum.AirDuctPressureLevel.低压).ThicknessItem.Select(Function(t) t.Thickness.ToString()))

                Click(pvc)
                ' Deleting with the material node selected removes the material with all its rows,
                ' from both the tree and the data.
                Press(editor, "tsrBtnAirDuctThicknessDelete")
                Assert.Equal({"镀锌钢板"}, materials.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                Assert.Equal({"镀锌钢板"}, params.AirDuctThickness.Items.Cast(Of AirDuctThicknessMaterialA)().Select(Function(m) m.Material))
            End Sub)
    End Sub

    <Fact>
    Public Sub PipeConnectionMaterialsAndInsulationRowsAreAddedAndDeleted()
        Dim editor As New PlumbingParameterEdit()
        Run(editor, Host.Shipped("CalculateParameter.xml"),
            Sub(params, form)
                ' The plumbing editor shows four tabs, in this order.
                Assert.Equal({"管道管径", "管道支架", "管道连接", "管道保温厚度"}, Tabs(editor, "tacPlumbingParam"))
                ClickTab(editor, "tacPlumbingParam", "管道连接")
                Dim systems As TreeView = Find(Of TreeView)(editor, "tvwConduitConnect")
                Dim water As TreeNode = Titled(systems.Nodes, "给水")
                Click(water)
                Press(editor, "tsrBtnAddConduitConnect")
                ' The typed name becomes a new material node under 给水.
                Type(form, "PPR")
                Enter(form)
                Dim grid As GridControl = Find(Of GridControl)(editor, "gcConduitConnectType")
                PressButton(editor, "btnAddParam")
                Assert.Equal("PPR", water.LastNode.Text)
                ' A new material starts with one connect type, so a single add gives two, in the
                ' grid and in the data.
                Assert.Equal(2, Rows(grid, "ConnectType").Length)
                Assert.Equal(2, params.ConduitConnect.GetConnectTypes(GardaTro.AzEnum.AzSystemType.给水, "PPR").Count)
                ' Deleting asks a box titled 提示, which is answered with its Yes button.
                Dim asked As Form = Answering(Function(f) f.Text = "提示",
                                              Sub(f) All(f).OfType(Of Button)().Single(Function(b) b.Text.Contains("Yes")).PerformClick(),
                                              Sub() Press(editor, "tsrBtnDeleteConduitConnect"))
                Assert.NotNull(asked)
                Assert.DoesNotContain("PPR", water.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                ' After the deletion the lookup for PPR gives Nothing and not an empty list.
                Assert.Null(params.ConduitConnect.GetConnectTypes(GardaTro.AzEnum.AzSystemType.给水, "PPR"))

                ClickTab(editor, "tacPlumbingParam", "管道保温厚度")
                Click(Titled(Find(Of TreeView)(editor, "tvwConduitInsulateThickness").Nodes, "采暖回水"))
                Dim thickness As GridControl = Find(Of GridControl)(editor, "gcConduitInsulateThickness")
                ' 采暖回水 has no shipped insulation rows, so its grid starts empty.
                Assert.Empty(Rows(thickness, "SizeRange"))
                PressButton(editor, "btnAddParam")
                Assert.Single(Rows(thickness, "SizeRange"))
                ' The added row goes into that system's data, not only into the grid.
                Assert.Single(params.ConduitInsulateThickness.GetSystemData(GardaTro.AzEnum.AzSystemType.采暖回水).InsulateThicknessItem)
                ' A system whose rows were all deleted starts again from the default range; 增加 focuses the row it adds.
                PressButton(editor, "btnDeleteParam")
                PressButton(editor, "btnAddParam")
                Assert.Equal({"0＜D≤200"}, Rows(thickness, "SizeRange"))
                Click(Titled(Find(Of TreeView)(editor, "tvwConduitInsulateThickness").Nodes, "给水"))
                PressButton(editor, "btnAddParam")
                ' On 给水, which has shipped rows, the added row gets handle 2 and takes the focus.
                Assert.Equal(2, DirectCast(thickness.MainView, GridView).FocusedRowHandle)
            End Sub)
    End Sub
End Class
