' Stand-in for DevExpress (DevExpress.XtraTreeList and its Columns, Nodes and Nodes.Operations
' namespaces), written for GardaTro on System.Windows.Forms. TreeList shows the rows of its
' DataSource's GetList() as a tree built from the rows' ID and ParentID (ParentID 0 = a root; children
' in list order), in columns whose Format.Format formats the cell text; nodes can be focused,
' multi-selected, expanded and edited in place, with the events GardaTro handles.
Option Strict On
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations

Namespace DevExpress.XtraTreeList.Nodes
    Public Class TreeListNodes
        Implements IEnumerable
        Private ReadOnly tree As TreeList
        Friend ReadOnly Items As New List(Of TreeListNode)
        Friend Sub New(tree As TreeList)
            Me.tree = tree
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        ''' <summary>The last node, or Nothing when there is none.</summary>
        Public ReadOnly Property LastNode As TreeListNode
            Get
                Return If(Items.Count = 0, Nothing, Items(Items.Count - 1))
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As TreeListNode
            Get
                Return Items(index)
            End Get
        End Property
        Public Function IndexOf(node As TreeListNode) As Integer
            Return Items.IndexOf(node)
        End Function
        Public Sub Clear()
            Items.Clear()
            tree.NodesChanged()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    ''' <summary>A row of the tree: one object of the bound list.</summary>
    Public Class TreeListNode
        Friend ReadOnly Tree As TreeList
        Friend ReadOnly Row As Object
        Friend Parent As TreeListNode
        Friend Level As Integer
        Private _expanded As Boolean
        Friend Sub New(tree As TreeList, row As Object)
            Me.Tree = tree
            Me.Row = row
            Nodes = New TreeListNodes(tree)
        End Sub
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                If value = _expanded Then Return
                _expanded = value
                Tree.NodesChanged()
            End Set
        End Property
        Friend Sub SetExpanded(value As Boolean)
            _expanded = value
        End Sub
        ''' <summary>Whether the node is in the tree's Selection; setting it raises SelectionChanged.</summary>
        Public Property Selected As Boolean
            Get
                Return Tree.Selection.Items.Contains(Me)
            End Get
            Set(value As Boolean)
                Tree.SetSelected(Me, value)
            End Set
        End Property
        Public ReadOnly Property HasChildren As Boolean
            Get
                Return Nodes.Count > 0
            End Get
        End Property
        Public ReadOnly Property Nodes As TreeListNodes
        Public ReadOnly Property ParentNode As TreeListNode
            Get
                Return Parent
            End Get
        End Property
        ''' <summary>The row's value of a field (by name or column); Nothing where the row lacks it.</summary>
        Public Function GetValue(column As Object) As Object
            Dim fieldName As String = If(TypeOf column Is TreeListColumn, DirectCast(column, TreeListColumn).FieldName, CStr(column))
            Dim field As PropertyDescriptor = FindField(Row, fieldName)
            Return If(field Is Nothing, Nothing, field.GetValue(Row))
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Nodes.Operations
    Public MustInherit Class TreeListOperation
        Public MustOverride Sub Execute(node As TreeListNode)
    End Class
    Public Class TreeListNodesIterator
        Private ReadOnly tree As DevExpress.XtraTreeList.TreeList
        Friend Sub New(tree As DevExpress.XtraTreeList.TreeList)
            Me.tree = tree
        End Sub
        ''' <summary>Executes the operation on every node, all levels, parents before their children.</summary>
        Public Sub DoOperation(operation As TreeListOperation)
            For Each node As TreeListNode In tree.AllNodes()
                operation.Execute(node)
            Next
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Columns
    Public Class TreeListOptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property FixedWidth As Boolean
    End Class
    Public Class TreeListColumn
        Inherits Component
        Friend Tree As DevExpress.XtraTreeList.TreeList
        Private _visible As Boolean
        Private _visibleIndex As Integer = -1
        Public Property Name As String
        Public Property Caption As String
        Public Property FieldName As String
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Tree?.Painter.Changed()
            End Set
        End Property
        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                ' VisibleIndex and Visible are stored apart in this stub: setting an index of 0 or
                ' more does not make the column visible, and GetColumns shows only columns whose
                ' Visible is set, whereas in DevExpress a non-negative VisibleIndex shows the
                ' column and -1 hides it.
                _visibleIndex = value
                Tree?.Painter.Changed()
            End Set
        End Property
        Public Property Width As Integer = 75
        Public Property MinWidth As Integer = 20
        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
        ''' <summary>Format.Format formats the cell text: String.Format(Format, "{0}", value).</summary>
        Public ReadOnly Property Format As New FormatInfo
        Public ReadOnly Property AppearanceCell As New AppearanceObject
        Public ReadOnly Property AppearanceHeader As New AppearanceObject(SystemColors.Control)
        Public ReadOnly Property OptionsColumn As New TreeListOptionsColumn
    End Class
    Public Class TreeListColumnCollection
        Implements IEnumerable
        Private ReadOnly tree As DevExpress.XtraTreeList.TreeList
        Friend ReadOnly Items As New List(Of TreeListColumn)
        Friend Sub New(tree As DevExpress.XtraTreeList.TreeList)
            Me.tree = tree
        End Sub
        Public Sub AddRange(columns As TreeListColumn())
            For Each column As TreeListColumn In columns
                column.Tree = tree
                Items.Add(column)
            Next
            tree.Painter.Changed()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraTreeList
    ''' <summary>
    ''' HitInfoType holds only None and ColumnButton in this stub, unlike DevExpress, whose
    ''' enumeration also names cells, columns, rows, buttons and the other areas of the control.
    ''' </summary>
    Public Enum HitInfoType
        None
        ''' <summary>The header cell above the row indicators.</summary>
        ColumnButton
    End Enum
    Public Class TreeListAppearanceCollection
        Public ReadOnly Property Row As New AppearanceObject
        Public ReadOnly Property Empty As New AppearanceObject
        Public ReadOnly Property TreeLine As New AppearanceObject(Color.Gray)
        Public ReadOnly Property HorzLine As New AppearanceObject(Color.FromArgb(208, 215, 229))
        Public ReadOnly Property VertLine As New AppearanceObject(Color.FromArgb(208, 215, 229))
    End Class
    Public Class TreeListOptionsSelection
        ''' <summary>Ctrl-click and Shift-click select several nodes.</summary>
        Public Property MultiSelect As Boolean
        ''' <summary>A right-click on an unselected node focuses and selects it.</summary>
        Public Property SelectNodesOnRightClick As Boolean
    End Class
    Public Class TreeListMultiSelection
        Implements IEnumerable
        Private ReadOnly tree As TreeList
        Friend ReadOnly Items As New List(Of TreeListNode)
        Friend Sub New(tree As TreeList)
            Me.tree = tree
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Sub Clear()
            tree.SetSelection(New TreeListNode() {})
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class
    Public Class NodeEventArgs
        Inherits EventArgs
        Friend Sub New(node As TreeListNode)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As TreeListNode
    End Class
    Public Delegate Sub NodeEventHandler(sender As Object, e As NodeEventArgs)
    Public Class FocusedNodeChangedEventArgs
        Inherits NodeEventArgs
        Friend Sub New(node As TreeListNode)
            MyBase.New(node)
        End Sub
    End Class
    Public Delegate Sub FocusedNodeChangedEventHandler(sender As Object, e As FocusedNodeChangedEventArgs)
    Public Class GetCustomNodeCellStyleEventArgs
        Inherits NodeEventArgs
        Friend Sub New(node As TreeListNode, backColor As Color)
            MyBase.New(node)
            Appearance = New AppearanceObject(backColor)
        End Sub
        Public ReadOnly Property Appearance As AppearanceObject
    End Class
    Public Delegate Sub GetCustomNodeCellStyleEventHandler(sender As Object, e As GetCustomNodeCellStyleEventArgs)
    Public Class CustomDrawNodeIndicatorEventArgs
        Inherits EventArgs
        Private ReadOnly defaultDrawing As Action
        Friend Sub New(node As TreeListNode, graphics As Graphics, bounds As Rectangle, defaultDrawing As Action)
            Me.Node = node
            Me.Graphics = graphics
            Me.Bounds = bounds
            Me.defaultDrawing = defaultDrawing
        End Sub
        Public ReadOnly Property Node As TreeListNode
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Graphics As Graphics
        ''' <summary>True: the handler drew the cell, the default drawing is skipped.</summary>
        Public Property Handled As Boolean
        Public Sub DefaultDraw()
            defaultDrawing()
        End Sub
    End Class
    Public Delegate Sub CustomDrawNodeIndicatorEventHandler(sender As Object, e As CustomDrawNodeIndicatorEventArgs)
    Public Class CustomDrawColumnHeaderEventArgs
        Inherits EventArgs
        Friend Sub New(columnType As HitInfoType)
            Me.ColumnType = columnType
        End Sub
        Public ReadOnly Property ColumnType As HitInfoType
        ''' <summary>The text drawn in the header cell.</summary>
        Public Property Caption As String
    End Class
    Public Delegate Sub CustomDrawColumnHeaderEventHandler(sender As Object, e As CustomDrawColumnHeaderEventArgs)

    ''' <summary>
    ''' Shows the rows of DataSource (an IListSource, through GetList()) as a tree by their ID and
    ''' ParentID. Focusing a node selects it alone; Ctrl-click and Shift-click select more.
    ''' </summary>
    Public Class TreeList
        Inherits CellGridControl
        Private _dataSource As Object
        Private _focusedNode As TreeListNode
        Friend ReadOnly Painter As TreeListPainter
        ''' <summary>The nodes shown, in order: roots, and the children of expanded nodes.</summary>
        Friend ReadOnly VisibleNodes As New List(Of TreeListNode)

        Public Sub New()
            Nodes = New TreeListNodes(Me)
            Selection = New TreeListMultiSelection(Me)
            NodesIterator = New TreeListNodesIterator(Me)
            Painter = New TreeListPainter(Me)
            Cells = Painter
            Columns = New TreeListColumnCollection(Me)
        End Sub

        ''' <summary>Returns the very object assigned; a new one builds new, collapsed nodes and focuses
        ''' the first.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                BuildNodes(False)
            End Set
        End Property
        ''' <summary>Focusing a node makes it visible and selects it alone; raises FocusedNodeChanged and,
        ''' for a node, AfterFocusNode.</summary>
        Public Property FocusedNode As TreeListNode
            Get
                Return _focusedNode
            End Get
            Set(value As TreeListNode)
                FocusNode(value, True)
            End Set
        End Property
        Public Property IndicatorWidth As Integer = -1
        ''' <summary>Index in the shown nodes of the node at the top of the view.</summary>
        Public Property TopVisibleNodeIndex As Integer
            Get
                Return Painter.TopRow
            End Get
            Set(value As Integer)
                Painter.TopRow = value
            End Set
        End Property
        Public ReadOnly Property Appearance As New TreeListAppearanceCollection
        Public ReadOnly Property Columns As TreeListColumnCollection
        Public ReadOnly Property Nodes As TreeListNodes
        Public ReadOnly Property NodesIterator As TreeListNodesIterator
        Public ReadOnly Property Selection As TreeListMultiSelection
        Public ReadOnly Property OptionsSelection As New TreeListOptionsSelection
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property RepositoryItems As New DevExpress.XtraEditors.Repository.RepositoryItemCollection

        ''' <summary>Nothing is filtered out: the caller searches the nodes itself.</summary>
        Public Sub ApplyFindFilter(text As String)
        End Sub
        ''' <summary>Painting waits for the message loop anyway, so EndUpdate just repaints.</summary>
        Public Sub BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            Invalidate()
        End Sub
        Public Sub ExpandAll()
            For Each node As TreeListNode In AllNodes()
                node.SetExpanded(True)
            Next
            NodesChanged()
        End Sub
        Public Sub CollapseAll()
            For Each node As TreeListNode In AllNodes()
                node.SetExpanded(False)
            Next
            NodesChanged()
        End Sub
        ''' <summary>Rebuilds the nodes from the (changed) list; rows still there keep their expanded,
        ''' selected and focused state.</summary>
        Public Sub RefreshDataSource()
            BuildNodes(True)
        End Sub
        Public Sub RefreshNode(node As TreeListNode)
            ' The node argument is ignored and the whole control is repainted, whereas DevExpress
            ' refreshes the given node.
            Invalidate()
        End Sub
        Public Function FindNodeByFieldValue(fieldName As String, value As Object) As TreeListNode
            Return AllNodes().FirstOrDefault(Function(node) Equals(node.GetValue(fieldName), value))
        End Function
        Public Function FindNodeByKeyID(keyID As Object) As TreeListNode
            ' The stub always looks in the fixed field ID, whereas DevExpress looks in the field
            ' named by the tree's KeyFieldName.
            Return FindNodeByFieldValue("ID", keyID)
        End Function
        ''' <summary>The very row object of the bound list behind the node.</summary>
        Public Function GetDataRecordByNode(node As TreeListNode) As Object
            Return If(node Is Nothing, Nothing, node.Row)
        End Function

        Public Event AfterFocusNode As NodeEventHandler
        Public Event FocusedNodeChanged As FocusedNodeChangedEventHandler
        ''' <summary>Raised on every change of Selection, by the user or by code.</summary>
        Public Event SelectionChanged As EventHandler
        ''' <summary>Raised for each cell of an unselected row while painting; Appearance.BackColor is used.</summary>
        Public Event NodeCellStyle As GetCustomNodeCellStyleEventHandler
        ''' <summary>Raised for each row's indicator cell while painting.</summary>
        Public Event CustomDrawNodeIndicator As CustomDrawNodeIndicatorEventHandler
        ''' <summary>Raised for the header cell above the indicators; its Caption is drawn there.</summary>
        Public Event CustomDrawColumnHeader As CustomDrawColumnHeaderEventHandler

        Friend Sub RaiseNodeCellStyle(e As GetCustomNodeCellStyleEventArgs)
            RaiseEvent NodeCellStyle(Me, e)
        End Sub
        Friend Sub RaiseCustomDrawNodeIndicator(e As CustomDrawNodeIndicatorEventArgs)
            RaiseEvent CustomDrawNodeIndicator(Me, e)
        End Sub
        Friend Sub RaiseCustomDrawColumnHeader(e As CustomDrawColumnHeaderEventArgs)
            RaiseEvent CustomDrawColumnHeader(Me, e)
        End Sub

        ''' <summary>All nodes, parents before their children.</summary>
        Friend Function AllNodes() As List(Of TreeListNode)
            Dim list As New List(Of TreeListNode)
            AddNodes(Nodes, list, False)
            Return list
        End Function
        Private Shared Sub AddNodes(nodes As TreeListNodes, list As List(Of TreeListNode), shownOnly As Boolean)
            For Each node As TreeListNode In nodes.Items
                list.Add(node)
                If node.Expanded OrElse Not shownOnly Then AddNodes(node.Nodes, list, shownOnly)
            Next
        End Sub

        Private Sub BuildNodes(keepState As Boolean)
            Painter.EndEdit(False)
            Dim old As List(Of TreeListNode) = AllNodes()
            Dim expandedRows As New HashSet(Of Object)(old.Where(Function(n) n.Expanded).Select(Function(n) n.Row))
            Dim selectedRows As New HashSet(Of Object)(Selection.Items.Select(Function(n) n.Row))
            Dim focusedRow As Object = If(_focusedNode Is Nothing, Nothing, _focusedNode.Row)
            Nodes.Items.Clear()
            Selection.Items.Clear()
            Dim rows As IList = If(TypeOf _dataSource Is IListSource, DirectCast(_dataSource, IListSource).GetList(), TryCast(_dataSource, IList))
            Dim all As New List(Of TreeListNode)
            Dim byId As New Dictionary(Of Object, TreeListNode)
            If rows IsNot Nothing Then
                For Each row As Object In rows
                    Dim node As New TreeListNode(Me, row)
                    all.Add(node)
                    Dim id As Object = node.GetValue("ID")
                    If id IsNot Nothing AndAlso Not byId.ContainsKey(id) Then byId.Add(id, node)
                Next
            End If
            For Each node As TreeListNode In all
                ' Keys, parents and roots come from the fixed field names ID and ParentID and the
                ' fixed root value 0, whereas DevExpress reads them from KeyFieldName,
                ' ParentFieldName and RootValue.
                Dim parentId As Object = node.GetValue("ParentID")
                Dim parent As TreeListNode = Nothing
                If parentId IsNot Nothing AndAlso Not parentId.Equals(0) Then byId.TryGetValue(parentId, parent)
                node.Parent = If(parent Is node, Nothing, parent)
                If node.Parent Is Nothing Then Nodes.Items.Add(node) Else node.Parent.Nodes.Items.Add(node)
            Next
            Dim focus As TreeListNode = Nothing
            For Each node As TreeListNode In AllNodes()
                node.Level = If(node.Parent Is Nothing, 0, node.Parent.Level + 1)
                If Not keepState Then Continue For
                node.SetExpanded(expandedRows.Contains(node.Row))
                If selectedRows.Contains(node.Row) Then Selection.Items.Add(node)
                If node.Row Is focusedRow Then focus = node
            Next
            If Not keepState Then Painter.TopRow = 0
            Dim previous As TreeListNode = _focusedNode
            _focusedNode = Nothing
            NodesChanged()
            Dim target As TreeListNode = If(focus, If(Nodes.Count = 0, Nothing, Nodes(0)))
            If target Is Nothing AndAlso previous IsNot Nothing Then RaiseEvent FocusedNodeChanged(Me, New FocusedNodeChangedEventArgs(Nothing))
            FocusNode(target, focus Is Nothing)
            If keepState OrElse (selectedRows.Count > 0 AndAlso Selection.Count = 0) Then RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Re-reads the shown nodes after expanding, collapsing or clearing; a focused node that
        ''' is no longer shown passes the focus to its nearest shown parent.</summary>
        Friend Sub NodesChanged()
            VisibleNodes.Clear()
            AddNodes(Nodes, VisibleNodes, True)
            If _focusedNode IsNot Nothing AndAlso Not VisibleNodes.Contains(_focusedNode) Then
                Dim node As TreeListNode = _focusedNode.Parent
                While node IsNot Nothing AndAlso Not VisibleNodes.Contains(node)
                    node = node.Parent
                End While
                FocusNode(node, True)
            End If
            Painter.Changed()
        End Sub

        Friend Sub FocusNode(node As TreeListNode, selectIt As Boolean)
            Dim parent As TreeListNode = If(node Is Nothing, Nothing, node.Parent)
            While parent IsNot Nothing
                parent.Expanded = True
                parent = parent.Parent
            End While
            If node IsNot _focusedNode Then
                _focusedNode = node
                RaiseEvent FocusedNodeChanged(Me, New FocusedNodeChangedEventArgs(node))
                If node IsNot Nothing Then RaiseEvent AfterFocusNode(Me, New NodeEventArgs(node))
            End If
            If selectIt AndAlso node IsNot Nothing Then SetSelection(New TreeListNode() {node})
            Painter.EnsureVisible(VisibleNodes.IndexOf(node))
            Invalidate()
        End Sub

        Friend Sub SetSelected(node As TreeListNode, selected As Boolean)
            If selected = Selection.Items.Contains(node) Then Return
            If selected Then Selection.Items.Add(node) Else Selection.Items.Remove(node)
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            Invalidate()
        End Sub

        Friend Sub SetSelection(nodes As IList(Of TreeListNode))
            If Selection.Items.Count = nodes.Count AndAlso Selection.Items.All(AddressOf nodes.Contains) Then Return
            Selection.Items.Clear()
            Selection.Items.AddRange(nodes)
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            Invalidate()
        End Sub

    End Class

    ''' <summary>Paints a TreeList: the first column indented by level, with the expand buttons.</summary>
    Friend Class TreeListPainter
        Inherits CellGrid
        Private ReadOnly tree As TreeList

        Friend Sub New(tree As TreeList)
            MyBase.New(tree)
            Me.tree = tree
        End Sub

        Protected Overrides ReadOnly Property RowCount As Integer
            Get
                Return tree.VisibleNodes.Count
            End Get
        End Property
        Protected Overrides Function GetRowObject(row As Integer) As Object
            Return tree.VisibleNodes(row).Row
        End Function
        Protected Overrides Function GetColumns() As List(Of CellColumn)
            Dim columns As New List(Of CellColumn)
            If tree.Columns Is Nothing Then Return columns
            Dim shown As List(Of TreeListColumn) = tree.Columns.Items.FindAll(Function(c) c.Visible)
            For Each column As TreeListColumn In shown.OrderBy(Function(c) c.VisibleIndex)
                columns.Add(New CellColumn With {.FieldName = column.FieldName, .Caption = column.Caption, .Width = column.Width,
                    .MinWidth = column.MinWidth, .FixedWidth = column.OptionsColumn.FixedWidth, .AllowEdit = column.OptionsColumn.AllowEdit,
                    .Editor = column.ColumnEdit, .Format = column.Format.Format, .CellAlignment = column.AppearanceCell.Alignment,
                    .HeaderAlignment = column.AppearanceHeader.Alignment})
            Next
            Return columns
        End Function
        Protected Overrides ReadOnly Property RowStyle As AppearanceObject
            Get
                Return tree.Appearance.Row
            End Get
        End Property
        Protected Overrides ReadOnly Property EmptyStyle As AppearanceObject
            Get
                Return tree.Appearance.Empty
            End Get
        End Property
        Protected Overrides ReadOnly Property HorzLineStyle As AppearanceObject
            Get
                Return tree.Appearance.HorzLine
            End Get
        End Property
        Protected Overrides ReadOnly Property VertLineStyle As AppearanceObject
            Get
                Return tree.Appearance.VertLine
            End Get
        End Property
        Protected Overrides ReadOnly Property FocusedRow As Integer
            Get
                Return tree.VisibleNodes.IndexOf(tree.FocusedNode)
            End Get
        End Property
        Protected Overrides Function IsSelected(row As Integer) As Boolean
            Return tree.VisibleNodes(row).Selected
        End Function
        Protected Overrides ReadOnly Property IndicatorWidth As Integer
            Get
                Return If(tree.IndicatorWidth > 0, tree.IndicatorWidth, 16)
            End Get
        End Property
        Protected Overrides ReadOnly Property ShowHeaders As Boolean
            Get
                Return True
            End Get
        End Property
        Protected Overrides ReadOnly Property AutoRowHeight As Boolean
            Get
                Return False
            End Get
        End Property
        Protected Overrides Function CornerCaption() As String
            ' This stub raises CustomDrawColumnHeader only for the corner header above the
            ' indicators, never for the column headers themselves, whereas DevExpress raises it
            ' for every column header as well.
            Dim e As New CustomDrawColumnHeaderEventArgs(HitInfoType.ColumnButton)
            tree.RaiseCustomDrawColumnHeader(e)
            Return e.Caption
        End Function
        Protected Overrides Sub DrawIndicator(g As Graphics, row As Integer, bounds As Rectangle)
            Dim e As New CustomDrawNodeIndicatorEventArgs(tree.VisibleNodes(row), g, bounds, Sub() DrawIndicatorDefault(g, row, bounds, Nothing))
            tree.RaiseCustomDrawNodeIndicator(e)
            If Not e.Handled Then DrawIndicatorDefault(g, row, bounds, Nothing)
        End Sub
        Protected Overrides Function CellBackColor(row As Integer, back As Color) As Color
            Dim e As New GetCustomNodeCellStyleEventArgs(tree.VisibleNodes(row), back)
            tree.RaiseNodeCellStyle(e)
            Return e.Appearance.BackColor
        End Function
        Protected Overrides Function Indent(row As Integer) As Integer
            Return tree.VisibleNodes(row).Level * 16 + 18
        End Function
        Protected Overrides Sub DrawExpandButton(g As Graphics, row As Integer, bounds As Rectangle)
            Dim node As TreeListNode = tree.VisibleNodes(row)
            If Not node.HasChildren Then Return
            Dim box As New Rectangle(bounds.X + 4, bounds.Y + (bounds.Height - 9) \ 2, 8, 8)
            Using pen As New Pen(tree.Appearance.TreeLine.BackColor)
                g.FillRectangle(Brushes.White, box)
                g.DrawRectangle(pen, box)
                g.DrawLine(Pens.Black, box.X + 2, box.Y + 4, box.Right - 2, box.Y + 4)
                If Not node.Expanded Then g.DrawLine(Pens.Black, box.X + 4, box.Y + 2, box.X + 4, box.Bottom - 2)
            End Using
        End Sub
        ''' <summary>A missing value is blank and never reaches the formatter.</summary>
        Protected Overrides Function CellText(column As CellColumn, value As Object) As String
            If value Is Nothing Then Return ""
            If column.Format Is Nothing Then Return value.ToString()
            Return String.Format(column.Format, "{0}", value)
        End Function
        Protected Overrides Function ClickRow(row As Integer, e As MouseEventArgs, onButton As Boolean) As Boolean
            Dim node As TreeListNode = tree.VisibleNodes(row)
            Dim modifiers As Keys = Control.ModifierKeys
            If onButton AndAlso node.HasChildren Then
                node.Expanded = Not node.Expanded
            ElseIf e.Button = MouseButtons.Right Then
                If tree.OptionsSelection.SelectNodesOnRightClick AndAlso Not node.Selected Then tree.FocusNode(node, True)
            ElseIf tree.OptionsSelection.MultiSelect AndAlso modifiers = Keys.Control Then
                tree.FocusNode(node, False)
                node.Selected = Not node.Selected
            ElseIf tree.OptionsSelection.MultiSelect AndAlso modifiers = Keys.Shift AndAlso tree.FocusedNode IsNot Nothing Then
                Dim from As Integer = tree.VisibleNodes.IndexOf(tree.FocusedNode)
                Dim range As List(Of TreeListNode) = tree.VisibleNodes.GetRange(Math.Min(from, row), Math.Abs(from - row) + 1)
                tree.FocusNode(node, False)
                tree.SetSelection(range)
            Else
                tree.FocusNode(node, True)
                If e.Clicks < 2 OrElse Not node.HasChildren Then Return False
                node.Expanded = Not node.Expanded
            End If
            Return True
        End Function
        Protected Overrides Sub MoveFocus(row As Integer)
            tree.FocusedNode = tree.VisibleNodes(row)
        End Sub
        Protected Overrides Function KeyLeftRight(key As Keys) As Boolean
            Dim node As TreeListNode = tree.FocusedNode
            If node Is Nothing Then Return True
            If key = Keys.Right Then
                node.Expanded = True
            ElseIf node.Expanded AndAlso node.HasChildren Then
                node.Expanded = False
            ElseIf node.Parent IsNot Nothing Then
                tree.FocusedNode = node.Parent
            End If
            Return True
        End Function
    End Class
End Namespace
