' A user control that shows a physical-quantity report in a DevExpress tree list, with two side
' trees: a component list grouped by system or by component name, and a check list of graphic ids
' and formulas for the focused row. Assigning DataSource binds the tree list, fills the component
' list through the data object's load methods, shows or hides the wiring columns by speciality
' category and renumbers the visible columns. Focus and selection handlers keep child rows
' selected along with their parent and refill the property grid and the check list, and
' double-clicking the check list raises GraphicCheckNodeDoubleClick with graphic ids. Two text
' searches keep state between calls: the component-list search keeps its matches in the search
' box's Tag and its cursor in the next button's Tag, while the report search keeps matched nodes
' in lisFilterDataObj and its cursor in its own next button's Tag. Nested formatters blank out
' default cell values such as zero quantities or a factor of 1.
Imports GardaTro.AzData
Imports NetControlEx
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DevExpress.XtraEditors


Namespace AzControl
Public Class PhysicalQuantityReport

    ''' <summary>
    ''' Set while SelectionChanged copies the focused parent's selection to its children, so the
    ''' SelectionChanged events caused by that copying return at once instead of recursing.
    ''' </summary>
    Private isOnSelectChild As Boolean
    ''' <summary>
    ''' Held False while the DataSource setter reloads the component list, and set back to True once
    ''' the reload is done.
    ''' </summary>
    Private isRaiseSumLevelChange As Boolean = True
    ''' <summary>
    ''' Chooses how the component list is filled and how a click on it is resolved: True groups it
    ''' by system, False by component name. The two toolbar buttons set it, and it carries over when
    ''' DataSource is reassigned.
    ''' </summary>
    Private isSystemList As Boolean = False
    ''' <summary>
    ''' Report-search matches from the last PhysicalDataFilter run, in the order the nodes iterator
    ''' visited them. It is Nothing before the first search and is reset to Nothing when a new
    ''' DataSource is bound.
    ''' </summary>
    Private lisFilterDataObj As List(Of TreeListNode)

#Region "公共变量&事件"
    Private _allowEdit As Boolean = False
    ''' <summary>
    ''' 设置一个值指示当前控件中的数据是否允许编辑
    ''' </summary>
    <ComponentModel.Description("设置一个值指示当前控件中的数据是否允许编辑")> _
    Public Property AllowEdit() As Boolean
        Set(ByVal value As Boolean)
            ' An unchanged value returns early, so the toolbar is only touched when the value
            ' actually flips; Load applies the initial value, which this setter would otherwise
            ' never pass on.
            If value = _allowEdit Then
                Return
            Else
                _allowEdit = value
                Me.SetEditButtonVisible(value)
            End If
        End Set
        Get
            Return _allowEdit
        End Get
    End Property

    ''' <summary>
    ''' Backing field for DataSource; the setter reads it to skip reassigning an equal object.
    ''' </summary>
    Private _dataSource As PhysicalQuantityItem
    <ComponentModel.Browsable(False)> _
    Public Property DataSource() As PhysicalQuantityItem
        Set(ByVal value As PhysicalQuantityItem)
            ' Assigning an object that Equals the current one does nothing, so expansion state and
            ' search results survive. Assigning Nothing still clears the tree list binding and
            ' then returns before the component list is reloaded.
            If Not _dataSource Is Nothing AndAlso _
                Not value Is Nothing AndAlso _
                _dataSource.Equals(value) Then
                Return
            End If
            _dataSource = value
            Me.tlPhyiscalQuantity.DataSource = _dataSource
            If _dataSource Is Nothing Then Return

            ' The component list is refilled in whichever grouping mode was last chosen with the
            ' toolbar buttons.
            isRaiseSumLevelChange = False
            If Me.isSystemList Then
                _dataSource.LoadSystemList(Me.tvwReportCptList)
            Else
                _dataSource.LoadComponentNameList(Me.tvwReportCptList)
            End If
            ' The wiring columns (model, count, reserve, factor, wiring quantity) are shown only
            ' for the 电气工程 speciality category.
            If _dataSource.KindProjData.SpecialityCategory = AzEnum.AzSpecialityCategory.电气工程 Then
                Me.SetColumnVisible(True)
            Else
                Me.SetColumnVisible(False)
            End If
            isRaiseSumLevelChange = True
            Me.tlPhyiscalQuantity.ExpandAll()
            ' Stored matches point at nodes of the previous binding, so they are dropped and the
            ' report search box is emptied.
            Me.lisFilterDataObj = Nothing
            Me.tsrTxtPhysicalTextSearch.Text = Nothing

            ' Visible columns are renumbered consecutively in collection order. For example,
            ' columns A visible, B hidden and C visible get indexes 0 and 1, and B stays hidden;
            ' this packs the display order after SetColumnVisible has changed it.
            Dim idxDisp As Integer = 0
            For Each col As TreeListColumn In Me.tlPhyiscalQuantity.Columns
                If Not col.Visible Then
                    Continue For
                End If
                col.VisibleIndex = idxDisp
                idxDisp += 1
            Next

        End Set
        Get
            Return _dataSource
        End Get
    End Property
    ''' <summary>
    ''' 设置实物量报表字体样式
    ''' </summary>
    <ComponentModel.Description("设置实物量报表字体样式")> _
    Public Overrides Property Font() As System.Drawing.Font
        Set(ByVal value As Font)
            ' Only the row appearance is affected; headers and other tree list parts keep their
            ' own fonts.
            Me.tlPhyiscalQuantity.Appearance.Row.Font = value
        End Set
        Get
            Return Me.tlPhyiscalQuantity.Appearance.Row.Font
        End Get
    End Property
    ''' <summary>
    ''' 设置实物量报表控件背景色
    ''' </summary>
    <ComponentModel.Description("设置实物量报表控件背景色")> _
    Public Overrides Property BackColor() As Color
        Set(ByVal value As Color)
            ' The empty area below the last row gets the same color, so the grid has one
            ' background whether or not it is full.
            Me.tlPhyiscalQuantity.Appearance.Row.BackColor = value
            Me.tlPhyiscalQuantity.Appearance.Empty.BackColor = value
        End Set
        Get
            Return Me.tlPhyiscalQuantity.Appearance.Row.BackColor
        End Get
    End Property
    ''' <summary>
    ''' 设置实物量报表网格线颜色
    ''' </summary>
    <ComponentModel.Description("设置实物量报表网格线颜色")> _
    Public Property GridLineColor() As Color
        Set(ByVal value As Color)
            ' One color is used for tree, horizontal and vertical lines; the getter reads the tree
            ' line color as the value for all three.
            Me.tlPhyiscalQuantity.Appearance.TreeLine.BackColor = value
            Me.tlPhyiscalQuantity.Appearance.HorzLine.BackColor = value
            Me.tlPhyiscalQuantity.Appearance.VertLine.BackColor = value
        End Set
        Get
            Return Me.tlPhyiscalQuantity.Appearance.TreeLine.BackColor
        End Get
    End Property

    ''' <summary>
    ''' Rereads the bound data without reassigning it. Callers that change items inside the same
    ''' object need this, because the DataSource setter ignores an object equal to the current one.
    ''' </summary>
    Public Sub RefreshDataSource()
        Me.tlPhyiscalQuantity.RefreshDataSource()
    End Sub

    ''' <summary>
    ''' Carries the graphic ids of a double-clicked check-list node: one id for a child node, or all
    ''' ids of the focused row for the root node. The constructor is Friend, so only this assembly
    ''' creates instances.
    ''' </summary>
    Public Class GraphicCheckNodeDoubleClickEventArgs
        Inherits EventArgs

        Private _graphicIds As String()
        Public ReadOnly Property GraphicIds() As String()
            Get
                Return _graphicIds
            End Get
        End Property

        Friend Sub New(ByVal graphicIds As String())
            Me._graphicIds = graphicIds
        End Sub
    End Class
#End Region

#Region "事件"

    ''' <summary>
    ''' Applies the current AllowEdit value to the toolbar, then attaches a formatter to each
    ''' numeric column so that default values (0 counts, 1 set, factor 1, zero quantities) display
    ''' as blank cells.
    ''' </summary>
    Private Sub PhysicalQuantityReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SetEditButtonVisible(Me.AllowEdit)
        Me.tlcWiringCount.Format.Format = New WiringCoutFormat
        Me.tlcSubtotal.Format.Format = New QuantityFormat
        Me.tlcMultiple.Format.Format = New MultipleFormat
        Me.tlcTotal.Format.Format = New QuantityFormat
        Me.tlcReserve.Format.Format = New ReserveFormat
        Me.tlcFactor.Format.Format = New FactorFormat
        Me.tlcWiringQuantity.Format.Format = New QuantityFormat
    End Sub
    Private Sub ricboFactor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ricboFactor.KeyPress
        ' The factor editor accepts digits, one decimal point and backspace. Every other
        ' typed key, including a minus sign, is swallowed.
        If e.KeyChar = Convert.ToChar(".") Then
            ' The typed point is refused when the editor text already contains a point, so a
            ' factor holds at most one decimal separator.
            Dim cmf As ComboBoxEdit = CType(sender, ComboBoxEdit)
            If cmf.Text.Contains(".") Then
                e.Handled = True
            End If
        ElseIf Not IsNumeric(e.KeyChar) AndAlso Not Convert.ToInt32(e.KeyChar) = Keys.Back Then '退格键
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the property record only for component rows. It then rebuilds the children of the
    ''' check list's first root node, one per SingleCptQuantity, keyed by graphic id and labelled
    ''' with its formula, and stores all ids on that root's Name for the double-click handler.
    ''' </summary>
    Private Sub tlPhyiscalQuantity_AfterFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles tlPhyiscalQuantity.AfterFocusNode
        Dim qntyData As PhysicalQuantityData = Me.tlPhyiscalQuantity.GetDataRecordByNode(e.Node)
        If qntyData.IsComponentData Then
            Me.gcComponentProperty.DataSource = qntyData.PhysicalQuantityItem.KindProjData.GetPropertyById(qntyData.PropertyId)
        Else
            Me.gcComponentProperty.DataSource = Nothing
        End If
        ' Each id gets a leading comma and Mid(…, 2) drops the first one. For example, ids "A" and
        ' "B" give ",A,B" and then "A,B". A row with no quantity items leaves the root name empty,
        ' and double-clicking it raises nothing.
        Dim graphicIds As String = Nothing
        Me.tvwCheckList.BeginUpdate()
        ' The check list is expected to have a root node at index 0; only that root's children are
        ' replaced.
        Me.tvwCheckList.Nodes(0).Nodes.Clear()
        For Each subQnty As SingleCptQuantity In qntyData.QuantityItem
            graphicIds &= ("," & subQnty.GraphicId)
            Me.tvwCheckList.Nodes(0).Nodes.Add(subQnty.GraphicId, subQnty.Formula)
        Next
        Me.tvwCheckList.Nodes(0).Name = Mid(graphicIds, 2)
        Me.tvwCheckList.Nodes(0).ExpandAll()

        ' Holding Ctrl while focusing a parent row also selects its children and grandchildren.
        ' Deeper levels are not touched.
        If e.Node.HasChildren AndAlso Control.ModifierKeys = Keys.Control Then
            Dim nodeTmp As TreeListNode = Nothing
            Dim childNodeTmp As TreeListNode = Nothing
            For Each nodeTmp In e.Node.Nodes
                nodeTmp.Selected = True
                If Not nodeTmp.HasChildren Then
                    Continue For
                End If
                For Each childNodeTmp In nodeTmp.Nodes
                    childNodeTmp.Selected = True
                Next
            Next
        End If
        ' BeginUpdate/EndUpdate wrap the check list rebuild only; the tree list selection changes
        ' above are not batched.
        Me.tvwCheckList.EndUpdate()
    End Sub
    ''' <summary>
    ''' Copies the focused row's selected state to its children and grandchildren, so selecting or
    ''' deselecting a group row selects or deselects its contents. Rows without children are
    ''' ignored.
    ''' </summary>
    Private Sub tlPhyiscalQuantity_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tlPhyiscalQuantity.SelectionChanged
        If Me.isOnSelectChild Then Return
        Dim focusNode As TreeListNode = Me.tlPhyiscalQuantity.FocusedNode
        If focusNode Is Nothing OrElse Not focusNode.HasChildren Then
            Return
        End If
        Me.isOnSelectChild = True
        Dim childNodeTmp As TreeListNode = Nothing
        For Each childNodeTmp In focusNode.Nodes
            childNodeTmp.Selected = focusNode.Selected
            If Not childNodeTmp.HasChildren Then
                Continue For
            End If
            For Each subChildNodeTmp As TreeListNode In childNodeTmp.Nodes
                subChildNodeTmp.Selected = focusNode.Selected
            Next
        Next
        ' Moving the top visible row down one and back again leaves the scroll position where it
        ' was.
        Me.tlPhyiscalQuantity.TopVisibleNodeIndex += 1
        Me.tlPhyiscalQuantity.TopVisibleNodeIndex -= 1
        Me.isOnSelectChild = False
    End Sub

    ''' <summary>
    ''' Switches the component list to system grouping. The mode is kept for later DataSource
    ''' assignments; DataSource must already be set when the button is used.
    ''' </summary>
    Private Sub tsrBtnLoadCptListBySystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnLoadCptListBySystem.Click
        Me.isSystemList = True
        Me.DataSource.LoadSystemList(Me.tvwReportCptList)
    End Sub

    ''' <summary>
    ''' Switches the component list back to component-name grouping, with the same requirement that
    ''' DataSource is set.
    ''' </summary>
    Private Sub tsrBtnLoadCptListByName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnLoadCptListByName.Click
        Me.isSystemList = False
        Me.DataSource.LoadComponentNameList(Me.tvwReportCptList)
    End Sub

    ''' <summary>
    ''' Searches the component list on every keystroke. The trimmed key is upper-cased and compared
    ''' against node text as it stands with a case-sensitive Contains. Empty text returns without
    ''' clearing the previous matches.
    ''' </summary>
    Private Sub tsrTxtReportCptListSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrTxtReportCptListSearch.TextChanged
        Dim txt As String = UCase(Me.tsrTxtReportCptListSearch.Text.Trim)
        If txt = "" Then Return
        '匹配包含关键字的节点
        Dim idxSearch As Integer = 0
        Dim lisSearchObj As New List(Of TreeNode)
        Dim lisSearchEnumr As New List(Of IEnumerator)
        lisSearchEnumr.Add(Me.tvwReportCptList.Nodes.GetEnumerator)
        While idxSearch >= 0
            Dim nodeEnumr As IEnumerator = lisSearchEnumr(idxSearch)
            If nodeEnumr.MoveNext Then
                Dim tmpNode As TreeNode = nodeEnumr.Current
                If tmpNode.Text.Contains(txt) Then
                    lisSearchObj.Add(tmpNode)
                End If
                If tmpNode.Nodes.Count > 0 Then
                    idxSearch += 1
                    lisSearchEnumr.Add(tmpNode.Nodes.GetEnumerator)
                End If
            Else
                lisSearchEnumr.RemoveAt(idxSearch)
                idxSearch -= 1
            End If
        End While
        ' The previous selection's colors are reset to the tree's own colors before a new match is
        ' selected.
        If Not Me.tvwReportCptList.SelectedNode Is Nothing Then
            Me.tvwReportCptList.SelectedNode.ForeColor = Me.tvwReportCptList.ForeColor
            Me.tvwReportCptList.SelectedNode.BackColor = Me.tvwReportCptList.BackColor
        End If
        ' Setting the cursor to -1 and then calling the next handler selects match 0. With no
        ' matches, that call only moves the cursor to 0 without a message; a later click on the
        ' next button then shows the not-found message, because the cursor is above -1.
        Me.tsrBtnSearchNextNode.Tag = -1
        If lisSearchObj.Count > 0 Then
            Me.tvwReportCptList.CollapseAll()
            Me.tsrTxtReportCptListSearch.Tag = lisSearchObj
        Else
            Me.tsrTxtReportCptListSearch.Tag = Nothing
        End If
        Me.tsrBtnSearchNextNode_Click(Me.tsrBtnSearchNextNode, e)
    End Sub

    Private Sub tsrMnuCancelSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrMnuCancelSelect.Click
        Me.tlPhyiscalQuantity.Selection.Clear()
    End Sub

    ''' <summary>
    ''' Steps through the stored component-list matches and wraps around. For example, with 3
    ''' matches and the cursor at 2, idxNext becomes 3, is reset to 0, and the first match is shown
    ''' again.
    ''' </summary>
    Private Sub tsrBtnSearchNextNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnSearchNextNode.Click
        If Me.tsrTxtReportCptListSearch.Tag Is Nothing Then
            If CInt(Me.tsrBtnSearchNextNode.Tag) > -1 Then
                MessageBox.Show("未找到包含""" & Me.tsrTxtReportCptListSearch.Text.Trim & """文本的节点", _
                                "节点搜索",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                Me.tsrBtnSearchNextNode.Tag = 0
            End If
            Return
        End If
        Dim idxNext As Integer = CInt(Me.tsrBtnSearchNextNode.Tag) + 1
        ' The list stored in the search box's Tag by the TextChanged handler.
        Dim lisObj As List(Of TreeNode) = Me.tsrTxtReportCptListSearch.Tag
        If idxNext >= lisObj.Count Then
            idxNext = 0
        End If
        Me.tsrBtnSearchNextNode.Tag = idxNext
        lisObj(idxNext).EnsureVisible()
        Me.tvwReportCptList.SelectedNode = lisObj(idxNext)
    End Sub

    Private Sub tsrExpandSubclass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnExpandSubclass.Click, tsrMnuPhysicalExpandSubclass.Click
        ' The 通风空调 category is excluded, and nothing is expanded for it.
        If Me.DataSource.KindProjData.SpecialityCategory = AzEnum.AzSpecialityCategory.通风空调 Then
            Return
        End If
        ' Only the direct children of root rows are expanded; roots and deeper levels keep their
        ' state.
        For Each node As TreeListNode In Me.tlPhyiscalQuantity.Nodes
            For Each subNode As TreeListNode In node.Nodes
                subNode.Expanded = True
            Next
        Next
    End Sub
    Private Sub tsrCollapseSubclass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnCollapseSubclass.Click, tsrMnuPhysicalCollapseSubclass.Click
        ' The same category exclusion as expanding; only the second level is collapsed.
        If Me.DataSource.KindProjData.SpecialityCategory = AzEnum.AzSpecialityCategory.通风空调 Then
            Return
        End If
        For Each node As TreeListNode In Me.tlPhyiscalQuantity.Nodes
            For Each subNode As TreeListNode In node.Nodes
                subNode.Expanded = False
            Next
        Next
    End Sub
    Private Sub tsrExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnExpandAll.Click, tsrMnuPhysicalExpandAll.Click
        Me.tlPhyiscalQuantity.ExpandAll()
    End Sub

    Private Sub tsrCollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnCollapseAll.Click, tsrMnuPhysicalCollapseAll.Click
        Me.tlPhyiscalQuantity.CollapseAll()
    End Sub
    ''' <summary>
    ''' 汇总选中节点
    ''' </summary>
    Public Event SummedSelectedNodeData(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Collects the ID of each selected row into a HashSet, so the same ID is passed only once, and
    ''' asks KindProjData to sum those rows. The event is raised afterwards so the host can react to
    ''' the new sums. An empty selection only shows a hint about Ctrl and Shift multi-select.
    ''' </summary>
    Private Sub tsrBtnSumSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnSumSelection.Click, tsrMnuSumSelection.Click
        If Me.tlPhyiscalQuantity.Selection.Count = 0 Then
            MessageBox.Show(Me, "请选择要进行汇总的行，组合使用""Ctrl键""、""Shift键""可进行多选。",
                            "选中汇总",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Return
        End If
        ' IDs are gathered from every selected row, including group rows that SelectionChanged
        ' selected along with their parent.
        Dim idc As New HashSet(Of Integer)
        Dim ptData As PhysicalQuantityData = Nothing
        For Each node As TreeListNode In Me.tlPhyiscalQuantity.Selection
            ptData = Me.tlPhyiscalQuantity.GetDataRecordByNode(node)
            idc.Add(ptData.ID)
        Next
        Me.DataSource.KindProjData.SumPhsyicalById(idc)
        RaiseEvent SummedSelectedNodeData(Me, New EventArgs)
    End Sub

    Private Sub tsrTxtPhysicalTextSearch_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tsrTxtPhysicalTextSearch.KeyUp
        ' Enter rebuilds the matches the same way leaving the box does, and then jumps to the
        ' first match. Leaving the box alone rebuilds the matches and resets the cursor without
        ' moving the focus.
        If e.KeyCode = Keys.Enter Then
            Me.tsrTxtPhysicalTextSearch_Leave(Me.tsrTxtPhysicalTextSearch, Nothing)
            Me.tsrBtnPhysicalTextSearchNext_Click(Me.tsrBtnPhysicalTextSearchNext, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Applies the tree list's find filter with the upper-cased text, then builds the search terms.
    ''' Each space-separated word is used as typed, plus a copy with '*' replaced by '×'. For
    ''' example, "2*2.5 BV" gives "2*2.5", "2×2.5" and "BV".
    ''' </summary>
    Private Sub tsrTxtPhysicalTextSearch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsrTxtPhysicalTextSearch.Leave
        Dim txt As String = UCase(Me.tsrTxtPhysicalTextSearch.Text.Trim)
        Me.tlPhyiscalQuantity.ApplyFindFilter(txt)
        '为条件添加乘号
        Dim lisCondition As New List(Of String)
        Dim lisResultObj As New SortedDictionary(Of Integer, ElectricPhysicalQuantityData)
        Dim conditions As String() = txt.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        For Each str As String In conditions
            lisCondition.Add(str)
            If str.Contains("*") Then
                lisCondition.Add(str.Replace("*", "×"))
            End If
        Next

        ' The old match list is emptied before the new filter's Result takes its place.
        If Me.lisFilterDataObj IsNot Nothing Then
            Me.lisFilterDataObj.Clear()
        End If
        ' The filter gets the space-separated terms and their multiplication-sign forms. A node
        ' matches when any one term occurs in its name, formula, wiring model or remark.
        Dim iter As New PhysicalDataFilter(lisCondition.ToArray())
        ' NodesIterator runs the filter's Execute on every node of the tree list.
        Me.tlPhyiscalQuantity.NodesIterator.DoOperation(iter)
        Me.lisFilterDataObj = iter.Result

        ' The cursor resets so that the next click starts at match 0.
        Me.tsrBtnPhysicalTextSearchNext.Tag = -1
    End Sub
    ''' <summary>
    ''' 实物量列表查找下一项
    ''' </summary>
    Private Sub tsrBtnPhysicalTextSearchNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsrBtnPhysicalTextSearchNext.Click
        ' Moves to the next report-search match, or shows a message when there are none. Only that
        ' node is left selected and it becomes the focused node, which also refreshes the property
        ' grid and the check list through AfterFocusNode.
        Me.tlPhyiscalQuantity.Focus()
        If Me.lisFilterDataObj Is Nothing OrElse Me.lisFilterDataObj.Count = 0 Then
            MessageBox.Show("无法查找到你所要查找的内容。",
                            "查找",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return
        End If
        Dim idxSearch As Integer = CInt(Me.tsrBtnPhysicalTextSearchNext.Tag) + 1
        ' Wraps with a notice. For example, with 2 matches and the cursor at 1, the index 2 is
        ' past the end, so it goes back to 0 and the "reached the starting point" message is shown
        ' before the first match is focused.
        If idxSearch > Me.lisFilterDataObj.Count - 1 Then
            idxSearch = 0
            MessageBox.Show("查找达到了搜索起点。",
                            "查找",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        End If
        Dim trlnd As TreeListNode = Me.lisFilterDataObj(idxSearch)
        Me.tlPhyiscalQuantity.Selection.Clear()
        trlnd.Selected = True

        Me.tlPhyiscalQuantity.FocusedNode = trlnd
        Me.tsrBtnPhysicalTextSearchNext.Tag = idxSearch
    End Sub
    ''' <summary>
    ''' A TreeListOperation that records each node whose name, formula, wiring model or remark
    ''' contains any of the search terms, compared case-sensitively.
    ''' </summary>
    Private Class PhysicalDataFilter
        Inherits TreeListOperation
        Private searchTexts As String()
        Private _result As New List(Of TreeListNode)
        Public Sub New(ByVal searchTexts As String())
            Me.searchTexts = searchTexts
        End Sub

        Public ReadOnly Property Result() As List(Of TreeListNode)
            Get
                Return Me._result
            End Get
        End Property

        Public Overrides Sub Execute(ByVal node As TreeListNode)
            ' Name, Formula and Remark are read with ToString directly. WiringModel alone is
            ' checked for Nothing and treated as empty text when absent.
            Dim name As String = node.GetValue("Name").ToString
            Dim formula As String = node.GetValue("Formula").ToString
            Dim remark As String = node.GetValue("Remark").ToString
            Dim wlModel As String = ""
            Dim wlm As Object = node.GetValue("WiringModel")
            If wlm IsNot Nothing Then wlModel = wlm.ToString
            For Each txt As String In searchTexts
                If name.Contains(txt) OrElse _
                   formula.Contains(txt) OrElse _
                   wlModel.Contains(txt) OrElse _
                   remark.Contains(txt) Then
                    Me._result.Add(node)
                    ' Leaving the loop at the first matching term adds a node once, even when
                    ' several terms match it.
                    Exit For
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Raised when a check-list node under the first root, or that root itself, is double-clicked.
    ''' </summary>
    Public Event GraphicCheckNodeDoubleClick(ByVal sender As Object, ByVal e As GraphicCheckNodeDoubleClickEventArgs)
    Private Sub tvwCheckList_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwCheckList.NodeMouseDoubleClick
        ' The root node's Name holds every id of the focused row joined by commas, so splitting it
        ' yields all graphics. A child's Name is a single id and yields a one-element array. Nodes
        ' under any other root raise nothing, and so do nodes with an empty name.
        If e.Node.Level = 0 Then
            If e.Node.Index = 0 AndAlso Not String.IsNullOrEmpty(e.Node.Name) Then
                RaiseEvent GraphicCheckNodeDoubleClick(Me, New GraphicCheckNodeDoubleClickEventArgs(e.Node.Name.Split(","c)))
            End If
        Else
            If e.Node.Parent.Index = 0 AndAlso Not String.IsNullOrEmpty(e.Node.Name) Then
                RaiseEvent GraphicCheckNodeDoubleClick(Me, New GraphicCheckNodeDoubleClickEventArgs(e.Node.Name.Split(","c)))
            End If
        End If
    End Sub

    Private Sub tvwReportCptList_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwReportCptList.AfterSelect
        If Me.isSystemList Then
            ' In system mode the node's Name is the system id. The first non-component row with
            ' that system id is focused, after the selection is cleared.
            Dim systemId As Integer = CInt(e.Node.Name)
            For Each subDt As PhysicalQuantityData In Me.DataSource.Items
                If subDt.IsComponentData = False AndAlso subDt.SystemId = systemId Then
                    Dim trlNode As TreeListNode = Me.tlPhyiscalQuantity.FindNodeByFieldValue("ID", subDt.ID)
                    ' When the first matching row has no tree list node, the search stops instead
                    ' of trying later rows.
                    If trlNode Is Nothing Then Exit For
                    Me.tlPhyiscalQuantity.Selection.Clear()
                    Me.tlPhyiscalQuantity.FocusedNode = trlNode
                    Return
                End If
            Next
        Else
            ' In component mode only leaf nodes act. A leaf's name is the system id and its root's
            ' name is the sum row's property id, which for a split component is a sub-property id.
            If e.Node.Nodes.Count > 0 Then
                Return
            End If
            ' Walks up to the root node, whose Name holds the property id.
            Dim pubNode As TreeNode = e.Node
            While Not pubNode.Parent Is Nothing
                pubNode = pubNode.Parent
            End While
            Dim systemId As Integer = CInt(e.Node.Name)
            Dim propertyId As Integer = CInt(pubNode.Name)
            ' Takes the sum items with that property id, flattens their physical items, and
            ' focuses the first one with the leaf's system id.
            For Each subDt As PhysicalQuantityData In Me.DataSource.KindProjData.SumQuantityItem.Item.Where(Function(sumData) sumData.PropertyId = propertyId).SelectMany(Function(sumData) sumData.PhysicalItem)
                If subDt.SystemId = systemId Then
                    Dim trlNode As TreeListNode = Me.tlPhyiscalQuantity.FindNodeByFieldValue("ID", subDt.ID)
                    If trlNode Is Nothing Then Exit For
                    Me.tlPhyiscalQuantity.Selection.Clear()
                    Me.tlPhyiscalQuantity.FocusedNode = trlNode
                    Return
                End If
            Next
        End If
    End Sub
#End Region

#Region "私有函数"

    ''' <summary>
    ''' 设置实物量报表编辑按钮的可见性
    ''' </summary>
    Private Sub SetEditButtonVisible(ByVal isVisible As Boolean)
        ' Each edit button and its context-menu counterpart are switched together, along with the
        ' separators that only group edit commands.
        Me.tsrBtnPhysicalInsert.Visible = isVisible '插入按钮
        Me.tsrMnuPhysicalInsert.Visible = isVisible

        Me.tsrBtnPhysicalDelete.Visible = isVisible '删除按钮
        Me.tsrMnuPhysicalDelete.Visible = isVisible

        Me.tsrBtnPhysicalCopy.Visible = isVisible '复制按钮
        Me.tsrMnuPhysicalCopy.Visible = isVisible

        Me.tsrBtnPhysicalPaste.Visible = isVisible '粘贴按钮
        Me.tsrMnuPhysicalPaste.Visible = isVisible

        Me.tsrBtnPhysicalMultipleFill.Visible = isVisible '套数填充按钮
        Me.tsrMnuPhysicalMultipleFill.Visible = isVisible

        Me.tsrBtnPhysicalReserveFill.Visible = isVisible '预留填充按钮
        Me.tsrMnuPhysicalReserveFill.Visible = isVisible

        Me.tsrBtnPhysicalFactorFill.Visible = isVisible '系数填充按钮
        Me.tsrMnuPhysicalFactorFill.Visible = isVisible

        Me.tsrBtnPhysicalPropertyEdit.Visible = isVisible '属性编辑按钮
        Me.tsrMnuPhysicalPropertyEdit.Visible = isVisible

        Me.tsrPhysicalSplEdit1.Visible = isVisible '工具栏分隔符1
        Me.tsrPhysicalSplEdit2.Visible = isVisible '工具栏分隔符2

        Me.tsrMnuPhysicalSplEdit2.Visible = isVisible
        Me.tsrPhysicalSplEdit3.Visible = isVisible '工具栏分隔符3
        Me.tsrMnuPhysicalSplEdit3.Visible = isVisible
        Me.tsrMnuPhysicalSplEdit4.Visible = isVisible
    End Sub
    Private Sub SetColumnVisible(ByVal isVisible As Boolean)
        ' These five columns belong to wiring data. The DataSource setter renumbers the visible
        ' indexes after this changes which columns are visible.
        Me.tlcWiringModel.Visible = isVisible
        Me.tlcWiringCount.Visible = isVisible
        Me.tlcReserve.Visible = isVisible
        Me.tlcFactor.Visible = isVisible
        Me.tlcWiringQuantity.Visible = isVisible
    End Sub

#End Region

#Region "Format定义类"
    ''' <summary>
    ''' 配线根数格式化器
    ''' </summary>
    Private Class WiringCoutFormat
        Implements IFormatProvider, ICustomFormatter


        ''' <summary>
        ''' Returns itself only when asked for ICustomFormatter, so a formatting call passes this
        ''' object back into Format as the provider.
        ''' </summary>
        Public Function GetFormat(ByVal formatType As System.Type) As Object Implements System.IFormatProvider.GetFormat
            If formatType Is GetType(ICustomFormatter) Then
                Return Me
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' With a different provider, the value is shown as plain text. Otherwise CByte rounds and
        ''' converts it, and a count below 1 shows blank. For example, 0 or 0.4 gives "" and 3 gives
        ''' "3". Values outside 0 to 255 make CByte throw an OverflowException.
        ''' </summary>
        Public Function Format(ByVal format1 As String, ByVal arg As Object, ByVal formatProvider As System.IFormatProvider) As String Implements System.ICustomFormatter.Format
            If formatProvider Is Nothing OrElse Not TypeOf formatProvider Is WiringCoutFormat Then
                Return arg.ToString()
            End If
            If CByte(arg) < 1 Then
                Return ""
            End If
            Return arg.ToString()
        End Function
    End Class
    ''' <summary>
    ''' 套数格式化器
    ''' </summary>
    Private Class MultipleFormat
        Implements IFormatProvider, ICustomFormatter


        ''' <summary>
        ''' Same lookup as the other formatters: this object serves as its own ICustomFormatter.
        ''' </summary>
        Public Function GetFormat(ByVal formatType As System.Type) As Object Implements System.IFormatProvider.GetFormat
            If formatType Is GetType(ICustomFormatter) Then
                Return Me
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Blanks a set count below 2, so a single set shows an empty cell. For example, 1 gives ""
        ''' and 4 gives "4"; CByte limits the value to 0 to 255.
        ''' </summary>
        Public Function Format(ByVal format1 As String, ByVal arg As Object, ByVal formatProvider As System.IFormatProvider) As String Implements System.ICustomFormatter.Format
            If formatProvider Is Nothing OrElse Not TypeOf formatProvider Is MultipleFormat Then
                Return arg.ToString()
            End If
            If CByte(arg) < 2 Then
                Return ""
            End If
            Return arg.ToString()
        End Function
    End Class
    ''' <summary>
    ''' 预留格式化器
    ''' </summary>
    Private Class ReserveFormat
        Implements IFormatProvider, ICustomFormatter


        ''' <summary>
        ''' Returns itself for ICustomFormatter requests and Nothing for any other format type.
        ''' </summary>
        Public Function GetFormat(ByVal formatType As System.Type) As Object Implements System.IFormatProvider.GetFormat
            If formatType Is GetType(ICustomFormatter) Then
                Return Me
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' A reserve of exactly 0 shows blank. Other values, such as 0.1, keep their default text.
        ''' </summary>
        Public Function Format(ByVal format1 As String, ByVal arg As Object, ByVal formatProvider As System.IFormatProvider) As String Implements System.ICustomFormatter.Format
            If formatProvider Is Nothing OrElse Not TypeOf formatProvider Is ReserveFormat Then
                Return arg.ToString()
            End If
            If CDbl(arg) = 0D Then
                Return ""
            End If
            Return arg.ToString()
        End Function
    End Class
    ''' <summary>
    ''' 系数格式化器
    ''' </summary>
    Private Class FactorFormat
        Implements IFormatProvider, ICustomFormatter


        ''' <summary>
        ''' Returns itself for ICustomFormatter requests and Nothing for any other format type.
        ''' </summary>
        Public Function GetFormat(ByVal formatType As System.Type) As Object Implements System.IFormatProvider.GetFormat
            If formatType Is GetType(ICustomFormatter) Then
                Return Me
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' A factor of exactly 1 shows blank because it leaves the quantity unchanged. For example,
        ''' 1 gives "" and 1.5 gives "1.5".
        ''' </summary>
        Public Function Format(ByVal format1 As String, ByVal arg As Object, ByVal formatProvider As System.IFormatProvider) As String Implements System.ICustomFormatter.Format
            If formatProvider Is Nothing OrElse Not TypeOf formatProvider Is FactorFormat Then
                Return arg.ToString()
            End If
            If CDbl(arg) = 1D Then
                Return ""
            End If
            Return arg.ToString()
        End Function
    End Class
    ''' <summary>
    ''' 工程量格式化器
    ''' </summary>
    Private Class QuantityFormat
        Implements IFormatProvider, ICustomFormatter


        ''' <summary>
        ''' Returns itself for ICustomFormatter requests; one class serves the subtotal, total and
        ''' wiring quantity columns.
        ''' </summary>
        Public Function GetFormat(ByVal formatType As System.Type) As Object Implements System.IFormatProvider.GetFormat
            If formatType Is GetType(ICustomFormatter) Then
                Return Me
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' A quantity of exactly 0 shows blank. Any other value, including a negative one, is shown
        ''' with its default text.
        ''' </summary>
        Public Function Format(ByVal format1 As String, ByVal arg As Object, ByVal formatProvider As System.IFormatProvider) As String Implements System.ICustomFormatter.Format
            If formatProvider Is Nothing OrElse Not TypeOf formatProvider Is QuantityFormat Then
                Return arg.ToString()
            End If
            If CDbl(arg) = 0D Then
                Return ""
            End If
            Return arg.ToString()
        End Function
    End Class
#End Region

End Class
End Namespace
