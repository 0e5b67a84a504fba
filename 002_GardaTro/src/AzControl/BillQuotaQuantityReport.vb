' Shows a bill-and-quota tree (tlBillAndQuota) bound to a BillQuotaQuantityItem, next to bill and
' quota catalogues that a BillQuotaDataManager loads into two tree views. Selecting a catalogue
' node, or typing a search, fills the matching item grid. Double-clicking a grid row attaches that
' bill, or adds, inserts or replaces a quota on the focused tree node, then rebuilds the tree and
' restores focus. The manager's tag-changed events reload the catalogues and rebind the tree. Row
' colours come from the colour properties, or from a colour stored on each row's data, and are
' chosen while each row is painted.
Imports GardaTro.AzData
Imports DevExpress.XtraTreeList.Nodes

Namespace AzControl
Public Class BillQuotaQuantityReport
    ''' <summary>
    ''' These three colours are read only in tlBillAndQuota_NodeCellStyle, so a change shows up on
    ''' the next repaint of a row.
    ''' </summary>
    Private _quotaItemColor As Color = Color.White
    ''' <summary>
    ''' Declared WithEvents so the BillTagChanged and QuotaTagChanged handlers below follow
    ''' whichever manager is assigned through SysBillQuotaManager.
    ''' </summary>
    Private WithEvents _sysBillQuotaManager As BillQuotaDataManager
    Private _billItemColor As Color = Color.FromArgb(&HFE, &HE7, &HFD)
    Private _unMatchBillItemColor As Color = Color.FromArgb(&HFF, &HA5, &H0)

    <ComponentModel.Browsable(False)> _
    Public Property SysBillQuotaManager() As BillQuotaDataManager
        Get
            Return _sysBillQuotaManager
        End Get
        Set(value As BillQuotaDataManager)
            ' Assigning the same manager again returns early, so the catalogue trees are not
            ' reloaded.
            If _sysBillQuotaManager IsNot Nothing AndAlso value IsNot Nothing AndAlso _sysBillQuotaManager.Equals(value) Then Exit Property
            ' Nothing clears the catalogue trees, labels and item grids, but the bill-and-quota
            ' tree keeps its data source.
            If value Is Nothing Then
                _sysBillQuotaManager = Nothing
                tvwBillList.Nodes.Clear()
                tvwQuotaList.Nodes.Clear()
                lblBillType.Text = Nothing
                lblQuotaType.Text = Nothing
                gcBillItem.DataSource = Nothing
                gcQuotaItem.DataSource = Nothing
                gcWorkContent.DataSource = Nothing
                gcItemCharacter.DataSource = Nothing
            Else
                _sysBillQuotaManager = value
                lblBillType.Text = value.BillTag
                lblQuotaType.Text = value.QuotaTag
                ' The grids are not filled here. They fill only when a catalogue node is selected
                ' or a search is typed.
                _sysBillQuotaManager.LoadBillList(tvwBillList)
                _sysBillQuotaManager.LoadQuotaList(tvwQuotaList)
            End If
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public Property DataSource() As AzData.BillQuotaQuantityItem
        Get
            Return CType(tlBillAndQuota.DataSource, BillQuotaQuantityItem)
        End Get
        Set(value As AzData.BillQuotaQuantityItem)
            ' Rebinding the same item is skipped, which also skips ExpandAll. Call
            ' RefreshDataSource to show changes made inside the same item.
            If CType(tlBillAndQuota.DataSource, BillQuotaQuantityItem) IsNot Nothing AndAlso value IsNot Nothing AndAlso CType(tlBillAndQuota.DataSource, BillQuotaQuantityItem).Equals(value) Then Exit Property
            tlBillAndQuota.DataSource = value
            ' The tree is fully expanded so every quota row under each bill row is visible.
            tlBillAndQuota.ExpandAll()
        End Set
    End Property

    <ComponentModel.Description("设置清单定额报表字体样式")> Public Overrides Property Font() As System.Drawing.Font
        Get
            Return tlBillAndQuota.Appearance.Row.Font
        End Get
        Set(value As System.Drawing.Font)
            tlBillAndQuota.Appearance.Row.Font = value
        End Set
    End Property

    <ComponentModel.Description("设置清单定额报表控件背景色")> Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return tlBillAndQuota.Appearance.Row.BackColor
        End Get
        Set(value As System.Drawing.Color)
            tlBillAndQuota.Appearance.Row.BackColor = value
            ' Painting the Empty area as well makes the space below the last row match the row
            ' colour.
            tlBillAndQuota.Appearance.Empty.BackColor = value
        End Set
    End Property

    <ComponentModel.Description("设置清单定额报表网格线颜色")> Public Property GridLineColor() As System.Drawing.Color
        Get
            Return tlBillAndQuota.Appearance.TreeLine.BackColor
        End Get
        Set(value As System.Drawing.Color)
            ' One colour is applied to tree, horizontal and vertical lines. The getter reports
            ' only the tree-line colour.
            tlBillAndQuota.Appearance.TreeLine.BackColor = value
            tlBillAndQuota.Appearance.HorzLine.BackColor = value
            tlBillAndQuota.Appearance.VertLine.BackColor = value
        End Set
    End Property

    <ComponentModel.Description("设置清单项节点行背景色")> Public Property BillItemColor() As System.Drawing.Color
        Get
            Return _billItemColor
        End Get
        Set(value As System.Drawing.Color)
            _billItemColor = value
        End Set
    End Property

    <ComponentModel.Description("设置定额项节点行背景色")> Public Property QuotaItemColor() As System.Drawing.Color
        Get
            Return _quotaItemColor
        End Get
        Set(value As System.Drawing.Color)
            _quotaItemColor = value
        End Set
    End Property

    <ComponentModel.Description("设置未套用的清单项节点行背景色")> Public Property UnMatchBillItemColor() As System.Drawing.Color
        Get
            Return _unMatchBillItemColor
        End Get
        Set(value As System.Drawing.Color)
            _unMatchBillItemColor = value
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public Property FocusedNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Get
            Return tlBillAndQuota.FocusedNode
        End Get
        Set(value As DevExpress.XtraTreeList.Nodes.TreeListNode)
            tlBillAndQuota.FocusedNode = value
        End Set
    End Property

    ''' <summary>
    ''' Needed after the bound item's bill or quota lists change outside this control, because the
    ''' tree does not detect such changes.
    ''' </summary>
    Public Sub RefreshDataSource()
        tlBillAndQuota.RefreshDataSource()
    End Sub

    ''' <summary>
    ''' 设置当前焦点行的背景色到用户定义的颜色
    ''' </summary>
    ''' <returns>设置成功，返回True，否则False</returns>
    Public Function SetFocusedNodeBackColor(newColor As Color) As Boolean
        ' False is returned only when no node is focused. The tree is not repainted here, so the
        ' new colour appears when the row is next drawn.
        If tlBillAndQuota.FocusedNode Is Nothing Then Return False
        Dim itemData As AzData.BillQuotaQuantityData = CType(tlBillAndQuota.GetDataRecordByNode(tlBillAndQuota.FocusedNode), AzData.BillQuotaQuantityData)
        ' A TagColor that is not empty overrides the type-based colours in
        ' tlBillAndQuota_NodeCellStyle.
        itemData.TagColor = newColor
        Return True
    End Function


#Region "控件事件"

    ''' <summary>
    ''' Writes 1-based row numbers into the indicator of each catalogue grid. Negative handles are
    ''' not data rows and keep the default text.
    ''' </summary>
    Private Sub gvwItem_CustomDrawRowIndicator(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowIndicatorCustomDrawEventArgs) Handles gvwWorkContent.CustomDrawRowIndicator, gvwQuotaItem.CustomDrawRowIndicator, gvwQuotaItem.CustomDrawRowIndicator, gvwItemCharacter.CustomDrawRowIndicator, gvwBillItem.CustomDrawRowIndicator
        If e.RowHandle >= 0 AndAlso e.Info.IsRowIndicator Then
            e.Info.DisplayText = (e.RowHandle + 1).ToString
        End If
    End Sub

    Private Sub gvwBillItem_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvwBillItem.FocusedRowChanged
        Dim billItem As BillItemData = CType(gvwBillItem.GetRow(e.FocusedRowHandle), BillItemData)
        ' When no row is focused, the work-content and characteristic grids are emptied rather
        ' than left showing the previous bill.
        If billItem Is Nothing Then
            gcWorkContent.DataSource = Nothing
            gcItemCharacter.DataSource = Nothing
            Exit Sub
        End If
        gcWorkContent.DataSource = billItem.WorkContents
        gcItemCharacter.DataSource = billItem.WorkCharacters
    End Sub

    Private Sub gvwBillItem_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles gvwBillItem.RowClick
        ' Only a left double-click acts, so single clicks just move the grid focus.
        If e.Button <> Windows.Forms.MouseButtons.Left OrElse e.Clicks <> 2 Then Exit Sub
        If tlBillAndQuota.FocusedNode Is Nothing Then Exit Sub
        Dim itemData As AzData.BillQuotaQuantityData = CType(tlBillAndQuota.GetDataRecordByNode(tlBillAndQuota.FocusedNode), AzData.BillQuotaQuantityData)
        ' The chosen bill replaces the one on the focused node's SumQuantity, whether that node is
        ' a bill row or a quota row. Only that node is refreshed, because the tree's shape does
        ' not change.
        itemData.SumQuantity.BillData = CType(gvwBillItem.GetRow(e.RowHandle), AzData.BillItemData)
        tlBillAndQuota.RefreshNode(tlBillAndQuota.FocusedNode)
        tlBillAndQuota.Focus()
    End Sub

    Private Sub gvwQuotaItem_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles gvwQuotaItem.RowClick
        If e.Button <> Windows.Forms.MouseButtons.Left OrElse e.Clicks <> 2 Then Exit Sub
        If tlBillAndQuota.FocusedNode Is Nothing Then Exit Sub
        Dim itemData As AzData.BillQuotaQuantityData = CType(tlBillAndQuota.GetDataRecordByNode(tlBillAndQuota.FocusedNode), AzData.BillQuotaQuantityData)
        Dim oldNodeIndex As Integer
        ' Add mode, or Insert mode with a bill row focused, appends the quota at the end of the
        ' list. Replace mode, or Insert mode on a quota row, needs a quota row as the target, so a
        ' focused bill row is refused.
        If Me.radAddQuota.Checked OrElse (Me.radInsertQuota.Checked AndAlso itemData.IsBillItem) Then
            itemData.SumQuantity.QuotaDataItem.Add(CType(gvwQuotaItem.GetRow(e.RowHandle), AzData.QuotaItemData))
        Else
            If itemData.IsBillItem Then
                MessageBox.Show(Me, "选择要进行替换的定额行！", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' quotaIndex is the focused quota's place in the data list. oldNodeIndex is its place
            ' among its sibling nodes, which is used to focus the same slot after the rebuild.
            Dim quotaIndex As Integer = itemData.SumQuantity.QuotaDataItem.IndexOf(itemData.QuotaItem)
            oldNodeIndex = tlBillAndQuota.FocusedNode.ParentNode.Nodes.IndexOf(tlBillAndQuota.FocusedNode)
            If radInsertQuota.Checked Then
                ' Inserting at quotaIndex puts the new quota before the focused one. For example,
                ' with the second quota focused (index 1), the new quota takes index 1, so
                ' refocusing Nodes(1) selects the new quota.
                itemData.SumQuantity.QuotaDataItem.Insert(quotaIndex, CType(gvwQuotaItem.GetRow(e.RowHandle), AzData.QuotaItemData))
            Else
                itemData.SumQuantity.QuotaDataItem(quotaIndex) = CType(gvwQuotaItem.GetRow(e.RowHandle), AzData.QuotaItemData)
            End If
        End If

        ' The bill node is found again by key because RefreshDataSource rebuilds the nodes. For a
        ' bill row the key is its own ID, and for a quota row it is its ParentID.
        Dim parentID As Integer
        If itemData.IsBillItem Then
            parentID = itemData.ID
        Else
            parentID = itemData.ParentID
        End If
        tlBillAndQuota.RefreshDataSource()

        tlBillAndQuota.ExpandAll()
        Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tlBillAndQuota.FindNodeByKeyID(parentID)
        If radAddQuota.Checked OrElse (radInsertQuota.Checked AndAlso itemData.IsBillItem) Then
            ' An appended quota is the bill node's last child. If the bill node still has no
            ' children, the bill node itself is focused.
            If newNode.Nodes.Count = 0 Then
                tlBillAndQuota.FocusedNode = newNode
            Else
                tlBillAndQuota.FocusedNode = newNode.Nodes.LastNode
            End If
        Else
            tlBillAndQuota.FocusedNode = newNode.Nodes(oldNodeIndex)
        End If
        tlBillAndQuota.Focus()
    End Sub

    Private Sub sbtnCollapse_Click(sender As Object, e As EventArgs) Handles sbtnCollapse.Click
        ' Toggles the lower panel of the split container. The arrow text shows which way the next
        ' click will move it.
        If splBillAndQuota.Panel2Collapsed = True Then
            Me.sbtnCollapse.Text = "∨"
            splBillAndQuota.Panel2Collapsed = False
        Else
            Me.sbtnCollapse.Text = "∧"
            splBillAndQuota.Panel2Collapsed = True
        End If
    End Sub

    Private Sub _sysBillQuotaManager_BillTagChanged(sender As Object, e As EventArgs) Handles _sysBillQuotaManager.BillTagChanged
        Me.lblBillType.Text = _sysBillQuotaManager.BillTag
        _sysBillQuotaManager.LoadBillList(tvwBillList)

        ' Clearing the binding and nodes before restoring the same object forces every node to be
        ' recreated. ExpandAll is not called here, so the tree comes back with its default
        ' expansion.
        Dim oldBillItem As Object = Me.tlBillAndQuota.DataSource
        Me.tlBillAndQuota.DataSource = Nothing
        Me.tlBillAndQuota.Nodes.Clear()
        Me.tlBillAndQuota.DataSource = oldBillItem
    End Sub

    Private Sub _sysBillQuotaManager_QuotaTagChanged(sender As Object, e As EventArgs) Handles _sysBillQuotaManager.QuotaTagChanged
        Me.lblQuotaType.Text = _sysBillQuotaManager.QuotaTag
        _sysBillQuotaManager.LoadQuotaList(tvwQuotaList)

        ' Same rebuild as for the bill tag, after the quota catalogue is reloaded.
        Dim oldBillItem As Object = Me.tlBillAndQuota.DataSource
        Me.tlBillAndQuota.DataSource = Nothing
        Me.tlBillAndQuota.Nodes.Clear()
        Me.tlBillAndQuota.DataSource = oldBillItem
    End Sub

    Private Sub tlBillAndQuota_NodeCellStyle(sender As Object, e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles tlBillAndQuota.NodeCellStyle
        ' Selected rows are left alone so the selection highlight stays visible.
        If e.Node.Selected Then Exit Sub
        Dim itemData As AzData.BillQuotaQuantityData = CType(tlBillAndQuota.GetDataRecordByNode(e.Node), AzData.BillQuotaQuantityData)
        If itemData Is Nothing Then Exit Sub
        ' Comparing a Color with Nothing tests for the default value, Color.Empty. A TagColor that
        ' was never set therefore falls back to the type-based colours: valid bill rows, bill rows
        ' whose code is not valid, and quota rows.
        If itemData.TagColor = Nothing Then
            If itemData.IsBillItem Then '清单项
                If itemData.IsItemCodeValid Then
                    e.Appearance.BackColor = _billItemColor
                Else
                    e.Appearance.BackColor = _unMatchBillItemColor
                End If
            Else '定额项
                e.Appearance.BackColor = _quotaItemColor
            End If
        Else
            e.Appearance.BackColor = itemData.TagColor
        End If
    End Sub

    Private Sub tlBillAndQuota_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tlBillAndQuota.FocusedNodeChanged
        If e.Node Is Nothing Then Exit Sub
        Dim rowData As AzData.BillQuotaQuantityData = CType(tlBillAndQuota.GetDataRecordByNode(e.Node), AzData.BillQuotaQuantityData)
        ' Tab 0 holds the bill catalogue and tab 1 the quota catalogue, so the catalogue matching
        ' the focused row type is brought forward.
        If rowData.IsBillItem Then
            tacBillAndQuota.SelectedIndex = 0
        Else
            tacBillAndQuota.SelectedIndex = 1
        End If
        rtxComponentCharacter.Text = rowData.GetWorkCharacter
        ' Focus is returned to the tree so keyboard navigation continues after the tab switch.
        tlBillAndQuota.Focus()
    End Sub

    Private Sub tlBillAndQuota_CustomDrawNodeIndicator(sender As Object, e As DevExpress.XtraTreeList.CustomDrawNodeIndicatorEventArgs) Handles tlBillAndQuota.CustomDrawNodeIndicator
        Dim itemData As AzData.BillQuotaQuantityData = CType(tlBillAndQuota.GetDataRecordByNode(e.Node), AzData.BillQuotaQuantityData)
        ' Quota rows keep the default indicator. Bill rows draw it first and then write SerialNum
        ' over it, 13 pixels in from the left edge.
        If itemData Is Nothing OrElse itemData.IsBillItem = False Then Exit Sub
        e.DefaultDraw()
        e.Graphics.DrawString(itemData.SerialNum, tlBillAndQuota.Font, System.Drawing.Brushes.Black, New Rectangle(e.Bounds.Location.X + 13, e.Bounds.Location.Y, e.Bounds.Width - 13, e.Bounds.Height))
        ' Handled stops the tree from drawing the default indicator a second time over the serial
        ' number.
        e.Handled = True
    End Sub

    Private Sub tlBillAndQuota_CustomDrawColumnHeader(sender As Object, e As DevExpress.XtraTreeList.CustomDrawColumnHeaderEventArgs) Handles tlBillAndQuota.CustomDrawColumnHeader
        ' The column button in the top-left corner is captioned as the header of the indicator
        ' column that holds the serial numbers.
        If e.ColumnType = DevExpress.XtraTreeList.HitInfoType.ColumnButton Then
            e.Caption = "序号"
        End If
    End Sub

    Private Sub tsrBillQuotaDelete_Click(sender As Object, e As EventArgs) Handles tsrBillQuotaDelete.Click, tsrMnuBillQuotaDelete.Click
        If tlBillAndQuota.FocusedNode Is Nothing Then Exit Sub
        Dim itemData As AzData.BillQuotaQuantityData = CType(tlBillAndQuota.GetDataRecordByNode(tlBillAndQuota.FocusedNode), AzData.BillQuotaQuantityData)
        ' Deleting a bill row only detaches its bill, and the node stays in place. Deleting a
        ' quota row removes it from the list, and then the tree is rebuilt.
        If itemData.IsBillItem Then
            itemData.SumQuantity.BillData = Nothing
            tlBillAndQuota.RefreshNode(tlBillAndQuota.FocusedNode)
        Else
            itemData.SumQuantity.QuotaDataItem.Remove(itemData.QuotaItem)

            Dim expandNodes As New List(Of TreeListNode)
            For Each rootNode As TreeListNode In tlBillAndQuota.Nodes
                If rootNode.Expanded Then expandNodes.Add(rootNode)
            Next
            ' BeginUpdate and EndUpdate wrap the rebuild and re-expansion so the tree repaints
            ' once, fully expanded.
            tlBillAndQuota.BeginUpdate()
            tlBillAndQuota.RefreshDataSource()
            tlBillAndQuota.ExpandAll()
            tlBillAndQuota.EndUpdate()
        End If
    End Sub

    Private Sub tsrResetBillCode_Click(sender As Object, e As EventArgs) Handles tsrResetBillCode.Click, tsrMnuResetBillCode.Click
        ' With nothing bound there are no bill codes to reset. Refresh only repaints and does not
        ' rebuild nodes.
        If DataSource Is Nothing Then Exit Sub
        DataSource.ResetBillItemCode()
        tlBillAndQuota.Refresh()
    End Sub

    Private Sub tsrExpandAll_Click(sender As Object, e As EventArgs) Handles tsrExpandAll.Click, tsrMnuExpandAll.Click
        tlBillAndQuota.ExpandAll()
    End Sub

    Private Sub tsrCollapseAll_Click(sender As Object, e As EventArgs) Handles tsrCollapseAll.Click, tsrMnuCollapseAll.Click
        tlBillAndQuota.CollapseAll()
    End Sub

    Private Sub tvwBillList_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvwBillList.AfterSelect
        Dim node As TreeNode = e.Node
        Dim nodeLevelID As String = ""

        ' Builds a key from the selected node up to the root by prepending each name with a
        ' trailing comma. For a root "A", child "B" and selected node "C", the key goes from "C,"
        ' to "B,C," and then to "A,B,C,".
        While (True)
            nodeLevelID = node.Name & "," & nodeLevelID
            If node.Parent Is Nothing Then Exit While
            node = node.Parent
        End While

        gcBillItem.DataSource = SysBillQuotaManager.GetBillItemByLevleId(nodeLevelID)
    End Sub

    Private Sub tvwQuotaList_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvwQuotaList.AfterSelect
        Dim node As TreeNode = e.Node
        Dim nodeLevelID As String = ""

        While (True)
            nodeLevelID = node.Name & "," & nodeLevelID
            If node.Parent Is Nothing Then Exit While
            node = node.Parent
        End While

        ' Uses the same path key format as the bill catalogue, passed to the quota lookup.
        gcQuotaItem.DataSource = SysBillQuotaManager.GetQuotaItemByLevelId(nodeLevelID)
    End Sub

    Private Sub txtBillSearchText_TextChanged(sender As Object, e As EventArgs) Handles txtBillSearchText.TextChanged
        Dim searchText As String = txtBillSearchText.Text.Trim
        ' An empty or all-space search brings back the items of the selected catalogue node. With
        ' no node selected, the grid keeps whatever it showed.
        If searchText = "" Then
            If tvwBillList.SelectedNode Is Nothing Then Exit Sub
            Dim node As TreeNode = tvwBillList.SelectedNode
            ' Starting from Nothing gives the same key as an empty string, because VB
            ' concatenation treats Nothing as an empty string.
            Dim nodeLevelID As String = Nothing

            While (True)
                nodeLevelID = node.Name & "," & nodeLevelID
                If node.Parent Is Nothing Then Exit While
                node = node.Parent
            End While

            gcBillItem.DataSource = SysBillQuotaManager.GetBillItemByLevleId(nodeLevelID)
        Else
            ' Any non-blank text replaces the grid with search results, and the catalogue
            ' selection is ignored.
            gcBillItem.DataSource = SysBillQuotaManager.QuerBillItem(searchText)
        End If
    End Sub

    Private Sub txtQuotaSearchText_TextChanged(sender As Object, e As EventArgs) Handles txtQuotaSearchText.TextChanged
        Dim searchText As String = txtQuotaSearchText.Text.Trim
        ' Same restore-or-search logic as the bill search box, applied to the quota catalogue and
        ' grid.
        If searchText = "" Then
            If tvwQuotaList.SelectedNode Is Nothing Then Exit Sub
            Dim node As TreeNode = tvwQuotaList.SelectedNode
            Dim nodeLevelID As String = Nothing

            While (True)
                nodeLevelID = node.Name & "," & nodeLevelID
                If node.Parent Is Nothing Then Exit While
                node = node.Parent
            End While
            gcQuotaItem.DataSource = SysBillQuotaManager.GetQuotaItemByLevelId(nodeLevelID)
        Else
            gcQuotaItem.DataSource = SysBillQuotaManager.QueryQuotaItem(searchText)
        End If
    End Sub

#End Region

End Class
End Namespace
