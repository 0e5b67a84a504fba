' Stand-in for DevExpress (DevExpress.XtraGrid and its Columns and Views namespaces), written for
' GardaTro on System.Windows.Forms. GridControl shows the rows of its DataSource (an IListSource's
' GetList(), any IList such as a List(Of T) or String(), or any other IEnumerable such as a LINQ query
' or a Dictionary) in the columns of its MainView, a GridView: row handle = index in the bound list,
' read live, so rows the model adds or removes are there. Banded views, bands and the level tree only
' hold what the designers set; GardaTro never shows them.
Option Strict On
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid.Columns
    ''' <summary>
    ''' The XtraGrid path is imitated only as far as GardaTro uses it. GridControl.ReadRows gives
    ''' the rows, GridView keeps the focus and selection over them, and GridPainter, a CellGrid,
    ''' lays out the visible columns and turns painting and clicks back into GridView events. The
    ''' option, appearance and band classes mostly just hold what the designers set. GetColumns
    ''' hands the painter no fixed, sort, filter or grouping setting, whereas DevExpress applies all
    ''' of them.
    ''' </summary>
    Public Enum FixedStyle
        None
        Right
    End Enum
    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowSort As DefaultBoolean = DefaultBoolean.Default
        Public Property FixedWidth As Boolean
    End Class
    ''' <summary>
    ''' These are stored only, because GridPainter never reads them, whereas DevExpress uses them to
    ''' offer filtering from the column header.
    ''' </summary>
    Public Class OptionsColumnFilter
        Public Property AllowAutoFilter As Boolean = True
        Public Property AllowFilter As Boolean = True
    End Class
    Public Class GridColumn
        Inherits Component
        Public Property Name As String
        Public Property Caption As String
        ''' <summary>The row property shown; "Column" is the row itself in a list of strings.</summary>
        Public Property FieldName As String
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 75
        ''' <summary>
        ''' GetColumns does not read this, so a Right column scrolls with the others, unlike
        ''' DevExpress, which keeps a fixed column pinned to the edge of the view.
        ''' </summary>
        Public Property Fixed As FixedStyle
        ''' <summary>The cell editor; Nothing is a text box (a check box for Boolean, a list for an enum).</summary>
        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
        Public ReadOnly Property AppearanceCell As New AppearanceObject
        Public ReadOnly Property AppearanceHeader As New AppearanceObject(SystemColors.Control)
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
    End Class
    Public Class GridColumnCollection
        Friend ReadOnly Items As New List(Of GridColumn)
        Public Sub AddRange(columns As GridColumn())
            Items.AddRange(columns)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property GridControl As DevExpress.XtraGrid.GridControl
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Friend Sub New(focusedRowHandle As Integer)
            Me.FocusedRowHandle = focusedRowHandle
        End Sub
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class
    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridViewAppearances
        Public ReadOnly Property Row As New AppearanceObject
        Public ReadOnly Property Empty As New AppearanceObject
        Public ReadOnly Property HorzLine As New AppearanceObject(Color.FromArgb(208, 215, 229))
        Public ReadOnly Property VertLine As New AppearanceObject(Color.FromArgb(208, 215, 229))
        Public ReadOnly Property EvenRow As New AppearanceObject
        Public ReadOnly Property HeaderPanel As New AppearanceObject(SystemColors.Control)
    End Class
    ''' <summary>
    ''' GridPainter passes none of these to its CellGrid base, so they do not switch column moving,
    ''' filtering, grouping or sorting on or off as they do in DevExpress.
    ''' </summary>
    Public Class GridOptionsCustomization
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowRowSizing As Boolean
        Public Property AllowSort As Boolean = True
    End Class
    Public Class GridOptionsView
        ''' <summary>
        ''' Stored only: this stub draws no group panel, unlike DevExpress, which shows one above
        ''' the column headers while this is True, its default.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ShowColumnHeaders As Boolean = True
        ''' <summary>Rows grow to show wrapped and multi-line cell text.</summary>
        Public Property RowAutoHeight As Boolean
        ''' <summary>
        ''' Nothing here reads this or Appearance.EvenRow, so even rows get no colour of their own,
        ''' unlike DevExpress, which paints them with EvenRow when this is True.
        ''' </summary>
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property ShowGroupExpandCollapseButtons As Boolean = True
        Public Property ColumnHeaderAutoHeight As DefaultBoolean = DefaultBoolean.Default
    End Class
    Public Class GridOptionsSelection
        ''' <summary>Ctrl-click and Shift-click select several rows.</summary>
        Public Property MultiSelect As Boolean
    End Class
    Public Class IndicatorObjectInfoArgs
        Friend Sub New()
        End Sub
        Public ReadOnly Property IsRowIndicator As Boolean = True
        ''' <summary>The text drawn in the row's indicator cell.</summary>
        Public Property DisplayText As String
    End Class
    Public Class RowIndicatorCustomDrawEventArgs
        Inherits EventArgs
        Friend Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Info As New IndicatorObjectInfoArgs
    End Class
    Public Delegate Sub RowIndicatorCustomDrawEventHandler(sender As Object, e As RowIndicatorCustomDrawEventArgs)
    Public Class RowClickEventArgs
        Inherits MouseEventArgs
        Friend Sub New(e As MouseEventArgs, rowHandle As Integer)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
    End Class
    Public Delegate Sub RowClickEventHandler(sender As Object, e As RowClickEventArgs)
    Public Class RowStyleEventArgs
        Inherits EventArgs
        Friend Sub New(rowHandle As Integer, backColor As Color)
            Me.RowHandle = rowHandle
            Appearance = New AppearanceObject(backColor)
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As AppearanceObject
    End Class
    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)

    ''' <summary>
    ''' The rows of its GridControl's DataSource in its Columns (Visible ones, by VisibleIndex). A row
    ''' handle is the row's index in the bound list; with no row focused FocusedRowHandle is negative.
    ''' </summary>
    Public Class GridView
        Inherits BaseView
        Friend Const InvalidRow As Integer = Integer.MinValue
        Private focused As Integer = InvalidRow
        Private requestedFocus As Integer = InvalidRow
        Private raisedRow As Integer = InvalidRow
        Private raisedObject As Object
        Friend ReadOnly Selected As New List(Of Integer)

        Public ReadOnly Property Appearance As New GridViewAppearances
        Public ReadOnly Property Columns As New GridColumnCollection
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public Property GroupPanelText As String
        ''' <summary>Width of the row indicator column, where CustomDrawRowIndicator's text is drawn.</summary>
        Public Property IndicatorWidth As Integer = -1

        Friend ReadOnly Property RowCount As Integer
            Get
                Return If(GridControl Is Nothing, 0, GridControl.Rows.Count)
            End Get
        End Property

        ''' <summary>A handle that is not (yet) a row is applied by the next RefreshData.</summary>
        Public Property FocusedRowHandle As Integer
            Get
                Return focused
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < RowCount Then
                    requestedFocus = InvalidRow
                    FocusRow(value, True)
                Else
                    requestedFocus = value
                End If
            End Set
        End Property

        ''' <summary>The very object of the bound list at that index; Nothing for an invalid handle.</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            If rowHandle < 0 OrElse rowHandle >= RowCount Then Return Nothing
            Return GridControl.Rows(rowHandle)
        End Function

        Public Function GetSelectedRows() As Integer()
            Dim count As Integer = RowCount
            Dim rows As List(Of Integer) = Selected.FindAll(Function(row) row < count)
            rows.Sort()
            Return rows.ToArray()
        End Function

        ''' <summary>Removes the selected rows from the bound list itself.</summary>
        Public Sub DeleteSelectedRows()
            Dim rows As Integer() = GetSelectedRows()
            Array.Reverse(rows)
            For Each row As Integer In rows
                GridControl.Rows.RemoveAt(row)
            Next
            Selected.Clear()
            RefreshData()
        End Sub

        ''' <summary>Re-reads the rows of the same DataSource and keeps the focus on a row.</summary>
        Public Sub RefreshData()
            If GridControl Is Nothing Then Return
            GridControl.ReadRows()
            Dim count As Integer = RowCount
            Dim row As Integer = focused
            If requestedFocus >= 0 AndAlso requestedFocus < count Then
                row = requestedFocus
                requestedFocus = InvalidRow
                Selected.Clear()
            End If
            row = If(count = 0, InvalidRow, Math.Max(0, Math.Min(row, count - 1)))
            Selected.RemoveAll(Function(r) r >= count)
            If row = InvalidRow Then
                focused = InvalidRow
                Selected.Clear()
            Else
                FocusRow(row, Selected.Count = 0)
            End If
            GridControl.Painter.Changed()
        End Sub

        ''' <summary>Grouping is not offered, so there are no groups to expand or collapse.</summary>
        Public Sub ExpandAllGroups()
        End Sub
        Public Sub CollapseAllGroups()
        End Sub

        ''' <summary>Raised for each row's indicator cell while painting; Info.DisplayText is drawn there.</summary>
        Public Event CustomDrawRowIndicator As RowIndicatorCustomDrawEventHandler
        ''' <summary>Raised when another row (or another object at the focused handle) gets the focus;
        ''' never for an invalid handle.</summary>
        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        ''' <summary>Raised for each click on a row; Clicks is 2 on a double-click.</summary>
        Public Event RowClick As RowClickEventHandler
        ''' <summary>Raised for each row while painting; Appearance.BackColor is the row's colour.</summary>
        Public Event RowStyle As RowStyleEventHandler

        Friend Sub RaiseCustomDrawRowIndicator(e As RowIndicatorCustomDrawEventArgs)
            RaiseEvent CustomDrawRowIndicator(Me, e)
        End Sub
        Friend Sub RaiseRowClick(e As RowClickEventArgs)
            RaiseEvent RowClick(Me, e)
        End Sub
        Friend Sub RaiseRowStyle(e As RowStyleEventArgs)
            RaiseEvent RowStyle(Me, e)
        End Sub

        ''' <summary>Focuses a valid row (alone selected if selectOnly) and scrolls to it.</summary>
        Friend Sub FocusRow(row As Integer, selectOnly As Boolean)
            focused = row
            If selectOnly Then
                Selected.Clear()
                Selected.Add(row)
            End If
            If GridControl IsNot Nothing AndAlso GridControl.MainView Is Me Then GridControl.Painter.EnsureVisible(row)
            Dim rowObject As Object = GetRow(row)
            If row <> raisedRow OrElse rowObject IsNot raisedObject Then
                raisedRow = row
                raisedObject = rowObject
                RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(row))
            End If
            GridControl?.Invalidate()
        End Sub

        ''' <summary>After a new DataSource: the first row focused, if there is one.</summary>
        Friend Sub ResetRows()
            focused = InvalidRow
            requestedFocus = InvalidRow
            raisedRow = InvalidRow
            Selected.Clear()
            If RowCount > 0 Then FocusRow(0, True)
        End Sub
    End Class

    ''' <summary>Paints a GridControl's MainView.</summary>
    Friend Class GridPainter
        Inherits CellGrid
        Private ReadOnly grid As DevExpress.XtraGrid.GridControl

        Friend Sub New(grid As DevExpress.XtraGrid.GridControl)
            MyBase.New(grid)
            Me.grid = grid
        End Sub

        Private ReadOnly Property View As GridView
            Get
                Return TryCast(grid.MainView, GridView)
            End Get
        End Property
        Protected Overrides ReadOnly Property RowCount As Integer
            Get
                Return If(View Is Nothing, 0, View.RowCount)
            End Get
        End Property
        Protected Overrides Function GetRowObject(row As Integer) As Object
            Return View.GetRow(row)
        End Function
        Protected Overrides Function GetColumns() As List(Of CellColumn)
            Dim columns As New List(Of CellColumn)
            If View Is Nothing Then Return columns
            Dim shown As List(Of GridColumn) = View.Columns.Items.FindAll(Function(c) c.Visible)
            For Each column As GridColumn In shown.OrderBy(Function(c) c.VisibleIndex)
                columns.Add(New CellColumn With {.FieldName = column.FieldName, .Caption = column.Caption, .Width = column.Width,
                    .MinWidth = 20, .FixedWidth = column.OptionsColumn.FixedWidth, .AllowEdit = column.OptionsColumn.AllowEdit,
                    .Editor = column.ColumnEdit, .CellAlignment = column.AppearanceCell.Alignment,
                    .HeaderAlignment = column.AppearanceHeader.Alignment})
            Next
            Return columns
        End Function
        Protected Overrides ReadOnly Property RowStyle As AppearanceObject
            Get
                Return If(View Is Nothing, New AppearanceObject, View.Appearance.Row)
            End Get
        End Property
        Protected Overrides ReadOnly Property EmptyStyle As AppearanceObject
            Get
                Return If(View Is Nothing, New AppearanceObject, View.Appearance.Empty)
            End Get
        End Property
        Protected Overrides ReadOnly Property HorzLineStyle As AppearanceObject
            Get
                Return If(View Is Nothing, New AppearanceObject, View.Appearance.HorzLine)
            End Get
        End Property
        Protected Overrides ReadOnly Property VertLineStyle As AppearanceObject
            Get
                Return If(View Is Nothing, New AppearanceObject, View.Appearance.VertLine)
            End Get
        End Property
        Protected Overrides ReadOnly Property FocusedRow As Integer
            Get
                Return If(View Is Nothing, GridView.InvalidRow, View.FocusedRowHandle)
            End Get
        End Property
        Protected Overrides Function IsSelected(row As Integer) As Boolean
            Return View.Selected.Contains(row)
        End Function
        Protected Overrides ReadOnly Property IndicatorWidth As Integer
            Get
                If View Is Nothing OrElse Not View.OptionsView.ShowIndicator Then Return 0
                Return If(View.IndicatorWidth > 0, View.IndicatorWidth, 20)
            End Get
        End Property
        Protected Overrides ReadOnly Property ShowHeaders As Boolean
            Get
                Return View Is Nothing OrElse View.OptionsView.ShowColumnHeaders
            End Get
        End Property
        Protected Overrides ReadOnly Property AutoRowHeight As Boolean
            Get
                Return View IsNot Nothing AndAlso View.OptionsView.RowAutoHeight
            End Get
        End Property
        Protected Overrides Sub DrawIndicator(g As Graphics, row As Integer, bounds As Rectangle)
            Dim e As New RowIndicatorCustomDrawEventArgs(row)
            View.RaiseCustomDrawRowIndicator(e)
            DrawIndicatorDefault(g, row, bounds, e.Info.DisplayText)
        End Sub
        Protected Overrides Function RowBackColor(row As Integer, back As Color) As Color
            Dim e As New RowStyleEventArgs(row, back)
            View.RaiseRowStyle(e)
            Return e.Appearance.BackColor
        End Function
        Protected Overrides Function ClickRow(row As Integer, e As MouseEventArgs, onButton As Boolean) As Boolean
            Dim view As GridView = Me.View
            Dim modifiers As Keys = Control.ModifierKeys
            Dim used As Boolean = True
            If e.Button = MouseButtons.Left AndAlso view.OptionsSelection.MultiSelect AndAlso modifiers = Keys.Control Then
                If Not view.Selected.Remove(row) Then view.Selected.Add(row)
                view.FocusRow(row, False)
            ElseIf e.Button = MouseButtons.Left AndAlso view.OptionsSelection.MultiSelect AndAlso modifiers = Keys.Shift AndAlso view.FocusedRowHandle >= 0 Then
                view.Selected.Clear()
                For index As Integer = Math.Min(row, view.FocusedRowHandle) To Math.Max(row, view.FocusedRowHandle)
                    view.Selected.Add(index)
                Next
                view.FocusRow(row, False)
            ElseIf e.Button = MouseButtons.Left OrElse Not view.Selected.Contains(row) Then
                view.FocusRow(row, True)
                used = e.Button <> MouseButtons.Left
            End If
            view.RaiseRowClick(New RowClickEventArgs(e, row))
            Return used
        End Function
        Protected Overrides Sub MoveFocus(row As Integer)
            View.FocusedRowHandle = row
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.BandedGrid
    Public Class BandedGridColumn
        Inherits GridColumn
    End Class
    Public Class BandedGridColumnCollection
        Friend ReadOnly Items As New List(Of BandedGridColumn)
        Public Sub AddRange(columns As BandedGridColumn())
            Items.AddRange(columns)
        End Sub
    End Class
    Public Class GridBandColumnCollection
        Friend ReadOnly Items As New List(Of BandedGridColumn)
        Public Sub Add(column As BandedGridColumn)
            Items.Add(column)
        End Sub
    End Class
    Public Class GridBandCollection
        Friend ReadOnly Items As New List(Of GridBand)
        Public Sub AddRange(bands As GridBand())
            Items.AddRange(bands)
        End Sub
    End Class
    Public Class GridBand
        Inherits Component
        Public Property Name As String
        Public Property Caption As String
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 75
        Public ReadOnly Property AppearanceHeader As New AppearanceObject(SystemColors.Control)
        Public ReadOnly Property Children As New GridBandCollection
        Public ReadOnly Property Columns As New GridBandColumnCollection
    End Class
    Public Class BandedGridOptionsCustomization
        Inherits GridOptionsCustomization
        Public Property AllowBandMoving As Boolean = True
    End Class
    ''' <summary>Holds its bands and columns only: GardaTro never makes a banded view a MainView.</summary>
    Public Class BandedGridView
        Inherits GridView
        Public ReadOnly Property Bands As New GridBandCollection
        Public Shadows ReadOnly Property Columns As New BandedGridColumnCollection
        Public Shadows ReadOnly Property OptionsCustomization As New BandedGridOptionsCustomization
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    Public Class ViewRepositoryCollection
        Friend ReadOnly Items As New List(Of BaseView)
        Public Sub AddRange(views As BaseView())
            Items.AddRange(views)
        End Sub
    End Class
    Public Class GridLevelNode
        Public Property LevelTemplate As BaseView
        Public Property RelationName As String
    End Class
    Public Class GridLevelNodeCollection
        Friend ReadOnly Items As New List(Of GridLevelNode)
        Public Sub AddRange(nodes As GridLevelNode())
            Items.AddRange(nodes)
        End Sub
    End Class
    ''' <summary>Detail levels are held, not shown: GardaTro's data has no such relations.</summary>
    Public Class GridLevelTree
        Public ReadOnly Property Nodes As New GridLevelNodeCollection
    End Class

    ''' <summary>Shows, focuses, selects and edits the rows of DataSource through MainView.</summary>
    Public Class GridControl
        Inherits CellGridControl
        Private _dataSource As Object
        Private _mainView As BaseView
        Friend Rows As IList = New Object() {}
        Friend ReadOnly Painter As GridPainter

        Public Sub New()
            Painter = New GridPainter(Me)
            Cells = Painter
        End Sub

        ''' <summary>Returns the very object assigned; Nothing shows no rows.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                Painter.EndEdit(False)
                _dataSource = value
                ReadRows()
                Painter.TopRow = 0
                TryCast(_mainView, GridView)?.ResetRows()
                Painter.Changed()
            End Set
        End Property

        ''' <summary>The view whose columns show the rows; switching it switches the columns.</summary>
        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                If value Is _mainView Then Return
                Painter.EndEdit(False)
                _mainView = value
                If value IsNot Nothing Then value.GridControl = Me
                TryCast(value, GridView)?.ResetRows()
                Painter.Changed()
            End Set
        End Property
        Public ReadOnly Property ViewCollection As New ViewRepositoryCollection
        Public ReadOnly Property LevelTree As New GridLevelTree
        Public ReadOnly Property RepositoryItems As New DevExpress.XtraEditors.Repository.RepositoryItemCollection

        ''' <summary>The rows: an IListSource's GetList() or an IList, read live; any other sequence copied.</summary>
        Friend Sub ReadRows()
            If TypeOf _dataSource Is IListSource Then
                Rows = DirectCast(_dataSource, IListSource).GetList()
            ElseIf TypeOf _dataSource Is IList Then
                Rows = DirectCast(_dataSource, IList)
            ElseIf TypeOf _dataSource Is IEnumerable Then
                Rows = New ArrayList(DirectCast(_dataSource, IEnumerable).Cast(Of Object)().ToArray())
            Else
                Rows = New Object() {}
            End If
            If Rows Is Nothing Then Rows = New Object() {}
        End Sub

    End Class
End Namespace
