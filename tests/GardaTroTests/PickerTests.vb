Imports System.Drawing
Imports System.Windows.Forms
Imports GardaTro.AzControl
Imports GardaTro.AzTool
Imports Xunit

''' <summary>The system picker's drop-down and the tip dialog, as the user answers them.</summary>
Public Class PickerTests
    ''' <summary>
    ''' Rows with the same Pid and Name form one group, and each row is one sub-system of that group
    ''' with its own ID. The tests expect the two Pid 1 rows under the first node and the Pid 2 row
    ''' under the second, so Nodes(0).Nodes(1) is WL2 (ID 12) and Nodes(1).Nodes(0) is WP1 (ID 21).
    ''' </summary>
    Private Shared Function Systems() As DataTable
        Dim table As New DataTable
        table.Columns.Add("Pid", GetType(Integer))
        table.Columns.Add("Name")
        table.Columns.Add("ID", GetType(Integer))
        table.Columns.Add("SubName")
        table.Rows.Add(1, "照明", 11, "WL1")
        table.Rows.Add(1, "照明", 12, "WL2")
        table.Rows.Add(2, "动力", 21, "WP1")
        Return table
    End Function

    ''' <summary>Shows the picker on the systems and clicks its drop-down button.</summary>
    Private Shared Sub Pick(checkBoxes As Boolean, test As Action(Of PopupEditForAzSystem, TreeView))
        Dim picker As New PopupEditForAzSystem()
        picker.SetBounds(10, 10, 200, 20)
        Using form As Form = Showing(picker, 400, 300, fill:=False)
            picker.CheckBoxes = checkBoxes
            picker.DataSorce = Systems()
            Pump()
            ' Single fails unless the picker holds exactly one Button. The click at (5, 5) lands
            ' inside it and is expected to open the tree.
            Click(picker.Controls.OfType(Of Button)().Single(), New Point(5, 5))
            Assert.True(picker.TreeView.Visible, "the drop-down did not open")
            ' Each test gets the tree only after the assertion above has shown it is open.
            test(picker, picker.TreeView)
        End Using
    End Sub

    <Fact>
    Public Sub ClickingASubSystemPicksItAndClosesTheDropDown()
        Pick(False, Sub(picker, tree)
                        ' Without check boxes, the text starts as the first group's first
                        ' sub-system, joined to its group name by a hyphen.
                        Assert.Equal("照明-WL1", picker.Text)
                        Click(tree.Nodes(0).Nodes(1))
                        Assert.False(tree.Visible)
                        Assert.Equal("照明-WL2", picker.Text)
                        ' The picked node's ID column value (12 for WL2) becomes the current
                        ' system id.
                        Assert.Equal(12, picker.CurSystemId)
                    End Sub)
    End Sub

    <Fact>
    Public Sub TheCheckedSubSystemsAreTheTextWhenTheDropDownCloses()
        Pick(True, Sub(picker, tree)
                       ' With check boxes nothing starts checked, so the text is the placeholder.
                       Assert.Equal("未选择", picker.Text)
                       ' The second group is expanded so its child has real bounds to click on.
                       tree.Nodes(1).Expand()
                       For Each node As TreeNode In {tree.Nodes(0).Nodes(1), tree.Nodes(1).Nodes(0)}
                           ' Clicks 8 pixels left of the node's label and halfway down it, where a
                           ' TreeView with CheckBoxes draws the box. A label at X=40, Y=18 with
                           ' height 16 gives the point (32, 26).
                           Click(tree, New Point(node.Bounds.X - 8, node.Bounds.Y + node.Bounds.Height \ 2))
                       Next
                       ' Per the test name, the checked items become the text only when the popup
                       ' closes, so it is closed here before the text is read.
                       picker.ClosePopup()
                       Pump()
                       ' Checked sub-systems are joined by commas in tree order, and their ids
                       ' follow the same order.
                       Assert.Equal("照明-WL2,动力-WP1", picker.Text)
                       Assert.Equal({12, 21}, picker.GetSelectSystemId())
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheTipDialogShowsTheButtonsAskedForAndReturnsTheOneClicked()
        Dim result As TipDialog.TipDialogResult
        Dim shown As String() = Nothing
        Dim icon As Image = Nothing
        ' The handler answers the dialog while TipDialog.Show's modal loop is running, so the
        ' result is set only after the button is clicked.
        Dim dialog As Form = Answering(Function(f) TypeOf f Is frmTipDialog,
            Sub(f)
                ' Hidden buttons are dropped and the rest are ordered by Left, so the expected
                ' array matches the on-screen order for YesNoCancel.
                shown = f.Controls.OfType(Of Button)().Where(Function(b) b.Visible).OrderBy(Function(b) b.Left).Select(Function(b) b.Text).ToArray()
                icon = Find(Of PictureBox)(f, "picTip").Image
                f.Controls.OfType(Of Button)().Single(Function(b) b.Text = "否").PerformClick()
            End Sub,
            Sub() result = TipDialog.Show(Nothing, "保存修改？", "工程数据已修改。", TipDialog.TipMessageButtons.YesNoCancel, TipDialog.TipMessageIcon.Question))

        Assert.NotNull(dialog)
        Assert.Equal({"是", "否", "取消"}, shown)
        Assert.NotNull(icon)
        Assert.Equal(TipDialog.TipDialogResult.No, result)
    End Sub
End Class
