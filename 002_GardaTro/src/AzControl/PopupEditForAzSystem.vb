' Shows a drop-down editor holding a two-level tree of systems, built from a table with Pid, Name,
' ID and SubName columns. Assigning the table rebuilds the tree and preselects the first child. In
' single-select mode, clicking a child closes the popup, and the popup-closed override then copies
' that node's ID and "parent-child" caption into the editor. With checkboxes on, closing the popup
' or calling RefreshText lists every checked child in the text, and GetSelectSystemId returns
' their IDs.
Imports DevExpress.XtraEditors
Imports NetControlEx

Namespace AzControl
Public Class PopupEditForAzSystem
    Inherits PopupContainerEdit

#Region "定义需要使用的变量"
    ''' <summary>
    ''' 老的SystemID
    ''' </summary>
    Private _oldSystemId As Integer = 0
    ''' <summary>
    ''' 当前的SystemID
    ''' </summary>
    Private _curSystemId As Integer = 0
    Private _dataSource As DataTable
    Private tvwSystem As TreeViewEx

#End Region

#Region "定义属性"

    ''' <summary>
    ''' The data source setter and popup closing both read this mode to choose the caption, so set
    ''' it before assigning the table to get the matching initial text.
    ''' </summary>
    Public Property CheckBoxes() As Boolean
        Get
            Return tvwSystem.CheckBoxes
        End Get
        Set(ByVal value As Boolean)
            tvwSystem.CheckBoxes = value

            If (value) Then
                tvwSystem.DrawMode = TreeViewDrawMode.OwnerDrawText
            Else
                tvwSystem.DrawMode = TreeViewDrawMode.Normal
            End If
        End Set
    End Property
    ''' <summary>
    ''' 获取选中的SystemId
    ''' </summary>
    Public ReadOnly Property CurSystemId() As Integer
        Get
            Return _curSystemId
        End Get

    End Property


    ''' <summary>
    ''' Only SetCurrentSystemId and an empty table change this; choosing a node in the popup does
    ''' not.
    ''' </summary>
    Public ReadOnly Property OldSystemId() As Integer
        Get
            Return _oldSystemId
        End Get

    End Property


    ''' <summary>
    ''' 返回Treeview
    ''' </summary>
    Public ReadOnly Property TreeView() As TreeViewEx
        Get
            Return tvwSystem
        End Get

    End Property
    ''' <summary>
    ''' 数据源
    ''' </summary>
    Public Property DataSorce() As DataTable
        Get
            Return _dataSource
        End Get
        Set(ByVal value As DataTable)
            If value Is Nothing OrElse (Not (value.Columns.Contains("Pid") AndAlso value.Columns.Contains("Name") AndAlso value.Columns.Contains("ID")) AndAlso value.Columns.Contains("SubName")) Then

                If Not _dataSource Is Nothing Then
                    _dataSource.Dispose()
                    _dataSource = Nothing
                End If
            End If
            _dataSource = value

            ' An empty or missing table resets both IDs and leaves a placeholder caption that
            ' depends on checkbox mode.
            If _dataSource Is Nothing OrElse _dataSource.Rows.Count = 0 Then
                _curSystemId = 0
                _oldSystemId = 0
                tvwSystem.Nodes.Clear()

                If tvwSystem.CheckBoxes Then
                    Me.Text = "未选择"
                Else
                    Me.Text = "未定义"
                End If
                Return
            End If

            tvwSystem.BeginUpdate()
            tvwSystem.Nodes.Clear()

            ' Maps each Pid text to its root node, so rows sharing a Pid land under one root
            ' captioned by the first such row; rows (Pid 1, Name A, ID 10, SubName X) and (Pid 1,
            ' Name A, ID 11, SubName Y) give root A with children X and Y, named 10 and 11.
            Dim parentNodes As New Dictionary(Of String, TreeNode)

            For Each row As DataRow In _dataSource.Rows
                Dim pidKey As String = row("Pid").ToString()

                If Not parentNodes.ContainsKey(pidKey) Then
                    parentNodes.Add(pidKey, tvwSystem.Nodes.Add(pidKey, row("Name").ToString()))
                End If
                parentNodes(pidKey).Nodes.Add(row("ID").ToString(), row("SubName").ToString())
            Next

            ' Preselects the first child of the first root, so the ID and caption start as 10 and
            ' "A-X" in that example; child names must parse as integers here and wherever IDs are
            ' read back.
            If tvwSystem.Nodes.Count > 0 AndAlso tvwSystem.Nodes(0).Nodes.Count > 0 Then
                tvwSystem.SelectedNode = tvwSystem.Nodes(0).Nodes(0)
                _curSystemId = Integer.Parse(tvwSystem.SelectedNode.Name)
                Me.Text = tvwSystem.SelectedNode.Parent.Text + "-" + tvwSystem.SelectedNode.Text
            End If

            ' In checkbox mode the preselection sets only the ID, and the caption stays a
            ' placeholder until nodes are checked.
            If tvwSystem.CheckBoxes Then
                Me.Text = "未选择"
            End If
            tvwSystem.EndUpdate()

        End Set
    End Property

#End Region

#Region "定义函数和事件"

    ''' <summary>
    ''' 构造方法
    ''' </summary>
    Public Sub New()
        tvwSystem = New TreeViewEx
        tvwSystem.Dock = DockStyle.Fill

        Me.Properties.PopupControl = New DevExpress.XtraEditors.PopupContainerControl
        ' Sized from the editor width at construction: width 100 gives a 150 by 200 popup.
        Me.Properties.PopupControl.Width = Integer.Parse((Me.Width * 1.5).ToString)
        Me.Properties.PopupControl.Height = Integer.Parse((Me.Width * 2).ToString)
        Me.Properties.PopupControl.Controls.Add(tvwSystem)

        AddHandler tvwSystem.NodeMouseClick, AddressOf tvwSystem_NodeMouseClick
        AddHandler tvwSystem.NodeMouseDoubleClick, AddressOf tvwSystem_NodeMouseDoubleClick
    End Sub

    Public Function SetCurrentSystemId(ByVal systemId As Integer) As Boolean
        Dim selectSystemNode As TreeNode = Nothing
        ' Both IDs take the requested value even when no node matches; the selection is then
        ' cleared and False returned.
        _oldSystemId = systemId
        _curSystemId = systemId
        For Each firstNode As TreeNode In tvwSystem.Nodes
            For Each subNode As TreeNode In firstNode.Nodes
                ' Only second-level nodes are searched, since root node names hold Pid values
                ' rather than system IDs.
                If Integer.Parse(subNode.Name) = systemId Then
                    selectSystemNode = subNode
                    Exit For
                End If
            Next
            If Not selectSystemNode Is Nothing Then Exit For
        Next

        tvwSystem.SelectedNode = selectSystemNode

        If selectSystemNode Is Nothing Then
            Me.Text = "未定义"
            Return False
        End If

        Me.Text = selectSystemNode.Parent.Text + "-" + selectSystemNode.Text

        Return True
    End Function


    Public Function GetSelectSystemId() As Integer()
        ' The query is deferred, so each Count and indexed access below re-runs it over the
        ' checked second-level nodes.
        Dim nodes As TreeNode() = Me.TreeView.GetAllNodes()
        Dim querySelect As IEnumerable(Of TreeNode) = From nodeSystem As TreeNode In nodes _
                Where nodeSystem.Level = 1 AndAlso nodeSystem.Checked _
                Select nodeSystem

        If querySelect.Count() = 0 Then Return New Integer() {}
        Dim surplusSystemId(querySelect.Count() - 1) As Integer
        For countNum As Integer = 0 To querySelect.Count - 1
            surplusSystemId(countNum) = CInt(querySelect(countNum).Name)
        Next
        Return surplusSystemId
    End Function

    Public Sub RefreshText()
        Call OnPopupClosed(PopupCloseMode.Normal)
    End Sub

    Protected Overrides Sub OnPopupClosed(ByVal closeMode As PopupCloseMode)
        MyBase.OnPopupClosed(closeMode)

        If tvwSystem.CheckBoxes Then
            Dim nodes As TreeNode() = tvwSystem.GetAllNodes
            Dim querySelect As IEnumerable(Of TreeNode) = From tvwNode As TreeNode In nodes _
                    Where tvwNode.Level > 0 AndAlso tvwNode.Checked _
                    Select tvwNode
            Dim allNodeText As String = ""
            For Each selectNode As TreeNode In querySelect
                ' Each checked child appends ",Parent-Child" and the leading comma is trimmed
                ' afterwards, so checking X under A and Y under B yields "A-X,B-Y".
                allNodeText += "," + selectNode.Parent.Text + "-" + selectNode.Text
            Next

            allNodeText = allNodeText.Trim(","c)
            If String.IsNullOrEmpty(allNodeText) Then
                Me.Text = "未选择"
            Else
                Me.Text = allNodeText
            End If
        Else
            ' A selected root is ignored, leaving the previous ID and caption in effect.
            If (tvwSystem.SelectedNode IsNot Nothing) AndAlso (tvwSystem.SelectedNode.Level <> 0) Then
                _curSystemId = Integer.Parse(tvwSystem.SelectedNode.Name)
                Me.Text = tvwSystem.SelectedNode.Parent.Text + "-" + tvwSystem.SelectedNode.Text
            End If
        End If
    End Sub

    Private Sub tvwSystem_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        ' Selecting the clicked child before closing lets OnPopupClosed read it; roots and
        ' checkbox mode keep the popup open.
        If e.Node.Level <> 0 AndAlso Not tvwSystem.CheckBoxes Then
            tvwSystem.SelectedNode = e.Node
            Me.ClosePopup()
        End If
    End Sub

    Private Sub tvwSystem_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        If e.Node.Level <> 0 AndAlso Not tvwSystem.CheckBoxes Then
            Me.ClosePopup()
        End If
    End Sub

#End Region

End Class
End Namespace
