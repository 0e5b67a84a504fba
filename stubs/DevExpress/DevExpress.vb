' Bare compile surface of the DevExpress API that 002_GardaTro/src calls: every member is an empty
' auto-property or an empty method, with no behaviour. devexpress-spec.md says what each caller relies
' on at run time. Type names that the code spells out must stay exactly as they are; the helper types
' (collections, option and appearance holders, delegates) are reached only through properties, so
' their names are free. In a separate assembly write "Namespace DevExpress..." without "Global.".
Option Strict On
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.Utils
    Public Enum HorzAlignment
        [Default]   ' zero value only; not referenced
        Near
        Center
    End Enum
    Public Enum WordWrap
        [Default]   ' zero value only; not referenced
        Wrap
        NoWrap
    End Enum
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]   ' not referenced
    End Enum
    Public Class AppearanceOptions
        Public Property UseTextOptions As Boolean
        Public Property UseFont As Boolean
        Public Property UseBorderColor As Boolean
    End Class
    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property WordWrap As WordWrap
    End Class
    Public Class AppearanceObject
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BorderColor As Color
        Public Property Font As Font
        Public ReadOnly Property Options As AppearanceOptions
        Public ReadOnly Property TextOptions As TextOptions
    End Class
    Public Class FormatInfo
        Public Property Format As IFormatProvider
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    Public Class UserLookAndFeel
        Public Property UseDefaultLookAndFeel As Boolean
        Public Property UseWindowsXPTheme As Boolean
    End Class
End Namespace

Namespace DevExpress.Spreadsheet
    Public Class CellValue
        Public Shared Widening Operator CType(v As String) As CellValue
            Return Nothing
        End Operator
        Public Shared Widening Operator CType(v As Double) As CellValue
            Return Nothing
        End Operator
        Public Shared Widening Operator CType(v As Date) As CellValue
            Return Nothing
        End Operator
    End Class
    Public Class SpreadsheetFont
        Public Property Bold As Boolean
        Public Property Color As Color
    End Class
    Public Class CellRange
        Public Property FillColor As Color
    End Class
    Public Class Cell
        Inherits CellRange
        Public Property Value As CellValue
        Public ReadOnly Property Font As SpreadsheetFont
    End Class
    Public Class CellCollection
        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return Nothing
            End Get
        End Property
        Default Public ReadOnly Property Item(reference As String) As Cell
            Get
                Return Nothing
            End Get
        End Property
    End Class
    Public Class RangeProvider
        Default Public ReadOnly Property Item(reference As String) As CellRange
            Get
                Return Nothing
            End Get
        End Property
    End Class
    Public Class RowCollection
        Public Sub Group(first As Integer, last As Integer, collapsed As Boolean)
        End Sub
    End Class
    Public Class Worksheet
        Public Property Name As String
        Public ReadOnly Property Cells As CellCollection
        Public ReadOnly Property Range As RangeProvider
        Public ReadOnly Property Rows As RowCollection
        Public Sub CopyFrom(source As Worksheet)
        End Sub
    End Class
    Public Class WorksheetCollection
        Default Public ReadOnly Property Item(name As String) As Worksheet
            Get
                Return Nothing
            End Get
        End Property
        Public Function Add(name As String) As Worksheet
            Return Nothing
        End Function
        Public Sub RemoveAt(index As Integer)
        End Sub
    End Class
    Public Class Workbook
        Public ReadOnly Property Worksheets As WorksheetCollection
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Ellipsis    ' zero value only; not referenced (New EditorButton() with no argument is used)
        Combo
    End Enum
    Public Enum TextEditStyles
        Standard    ' zero value only; not referenced
        HideTextEditor
    End Enum
    Public Enum BorderStyles
        NoBorder
        Simple
        Flat
    End Enum
    Public Class EditorButton
        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
        End Sub
    End Class
    Public Class EditorButtonCollection
        Public Sub AddRange(buttons As EditorButton())
        End Sub
    End Class
    Public Class ComboBoxItemCollection
        Public Sub AddRange(items As Object())
        End Sub
    End Class
    Public Class ButtonPressedEventArgs
        Inherits EventArgs
    End Class
    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)
End Namespace

Namespace DevExpress.XtraEditors.Mask
    Public Enum MaskType
        None        ' zero value only; not referenced
        RegEx
    End Enum
    Public Class MaskProperties
        Public Property EditMask As String
        Public Property MaskType As MaskType
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property AutoHeight As Boolean
        Public Event KeyPress As KeyPressEventHandler
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Public Property AllowNullInput As DevExpress.Utils.DefaultBoolean
        Public ReadOnly Property Mask As DevExpress.XtraEditors.Mask.MaskProperties
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
    End Class
    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Public ReadOnly Property Buttons As DevExpress.XtraEditors.Controls.EditorButtonCollection
        Public Property TextEditStyle As DevExpress.XtraEditors.Controls.TextEditStyles
        Public Event ButtonClick As DevExpress.XtraEditors.Controls.ButtonPressedEventHandler
    End Class
    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Public Property AutoComplete As Boolean
        Public ReadOnly Property Items As DevExpress.XtraEditors.Controls.ComboBoxItemCollection
    End Class
    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit
    End Class
    Public Class RepositoryItemPopupContainerEdit
        Inherits RepositoryItemButtonEdit
        Public Property PopupControl As DevExpress.XtraEditors.PopupContainerControl
    End Class
    Public Class RepositoryItemCollection
        Public Sub AddRange(items As RepositoryItem())
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Enum PopupCloseMode
        Normal
    End Enum
    Public Class SimpleButton
        Inherits Control
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
        Public Property ButtonStyle As DevExpress.XtraEditors.Controls.BorderStyles
    End Class
    Public Class PanelControl
        Inherits Control
        Implements ISupportInitialize
        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
    Public Class LabelControl
        Inherits Control
    End Class
    Public Class TextEdit
        Inherits Control
        Public Property EditValue As Object
        Public ReadOnly Property Properties As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Public Event EditValueChanged As EventHandler
    End Class
    Public Class ButtonEdit
        Inherits TextEdit
    End Class
    Public Class ComboBoxEdit
        Inherits ButtonEdit
    End Class
    Public Class PopupContainerEdit
        Inherits ButtonEdit
        Public Shadows ReadOnly Property Properties As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Public Sub ClosePopup()
        End Sub
        Protected Overridable Sub OnPopupClosed(closeMode As PopupCloseMode)
        End Sub
    End Class
    Public Class PopupContainerControl
        Inherits Control
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Enum FixedStyle
        None        ' zero value only; not referenced
        Right
    End Enum
    Public Class OptionsColumn
        Public Property AllowEdit As Boolean
        Public Property AllowSort As DevExpress.Utils.DefaultBoolean
        Public Property FixedWidth As Boolean
    End Class
    Public Class OptionsColumnFilter
        Public Property AllowAutoFilter As Boolean
        Public Property AllowFilter As Boolean
    End Class
    Public Class GridColumn
        Inherits Component
        Public Property Name As String
        Public Property Caption As String
        Public Property FieldName As String
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer
        Public Property Width As Integer
        Public Property Fixed As FixedStyle
        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
        Public ReadOnly Property AppearanceCell As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceHeader As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property OptionsColumn As OptionsColumn
        Public ReadOnly Property OptionsFilter As OptionsColumnFilter
    End Class
    Public Class GridColumnCollection
        Public Sub AddRange(columns As GridColumn())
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
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class
    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridViewAppearances
        Public ReadOnly Property Row As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property Empty As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property HorzLine As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property VertLine As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property EvenRow As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property HeaderPanel As DevExpress.Utils.AppearanceObject
    End Class
    Public Class GridOptionsCustomization
        Public Property AllowColumnMoving As Boolean
        Public Property AllowFilter As Boolean
        Public Property AllowGroup As Boolean
        Public Property AllowRowSizing As Boolean
        Public Property AllowSort As Boolean
    End Class
    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean
        Public Property ShowIndicator As Boolean
        Public Property ShowColumnHeaders As Boolean
        Public Property RowAutoHeight As Boolean
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property ShowGroupExpandCollapseButtons As Boolean
        Public Property ColumnHeaderAutoHeight As DevExpress.Utils.DefaultBoolean
    End Class
    Public Class GridOptionsSelection
        Public Property MultiSelect As Boolean
    End Class
    Public Class IndicatorObjectInfoArgs
        Public ReadOnly Property IsRowIndicator As Boolean
        Public Property DisplayText As String
    End Class
    Public Class RowIndicatorCustomDrawEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Info As IndicatorObjectInfoArgs
    End Class
    Public Delegate Sub RowIndicatorCustomDrawEventHandler(sender As Object, e As RowIndicatorCustomDrawEventArgs)
    Public Class RowClickEventArgs
        Inherits MouseEventArgs
        Public Sub New()
            MyBase.New(MouseButtons.None, 0, 0, 0, 0)
        End Sub
        Public ReadOnly Property RowHandle As Integer
    End Class
    Public Delegate Sub RowClickEventHandler(sender As Object, e As RowClickEventArgs)
    Public Class RowStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
    End Class
    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)
    Public Class GridView
        Inherits DevExpress.XtraGrid.Views.Base.BaseView
        Public ReadOnly Property Appearance As GridViewAppearances
        Public ReadOnly Property Columns As DevExpress.XtraGrid.Columns.GridColumnCollection
        Public ReadOnly Property OptionsCustomization As GridOptionsCustomization
        Public ReadOnly Property OptionsView As GridOptionsView
        Public ReadOnly Property OptionsSelection As GridOptionsSelection
        Public Property GroupPanelText As String
        Public Property IndicatorWidth As Integer
        Public Property FocusedRowHandle As Integer
        Public Function GetRow(rowHandle As Integer) As Object
            Return Nothing
        End Function
        Public Function GetSelectedRows() As Integer()
            Return Nothing
        End Function
        Public Sub DeleteSelectedRows()
        End Sub
        Public Sub RefreshData()
        End Sub
        Public Sub ExpandAllGroups()
        End Sub
        Public Sub CollapseAllGroups()
        End Sub
        Public Event CustomDrawRowIndicator As RowIndicatorCustomDrawEventHandler
        Public Event FocusedRowChanged As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventHandler
        Public Event RowClick As RowClickEventHandler
        Public Event RowStyle As RowStyleEventHandler
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.BandedGrid
    Public Class BandedGridColumn
        Inherits DevExpress.XtraGrid.Columns.GridColumn
    End Class
    Public Class BandedGridColumnCollection
        Public Sub AddRange(columns As BandedGridColumn())
        End Sub
    End Class
    Public Class GridBandColumnCollection
        Public Sub Add(column As BandedGridColumn)
        End Sub
    End Class
    Public Class GridBandCollection
        Public Sub AddRange(bands As GridBand())
        End Sub
    End Class
    Public Class GridBand
        Inherits Component
        Public Property Name As String
        Public Property Caption As String
        Public Property VisibleIndex As Integer
        Public Property Width As Integer
        Public ReadOnly Property AppearanceHeader As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property Children As GridBandCollection
        Public ReadOnly Property Columns As GridBandColumnCollection
    End Class
    Public Class BandedGridOptionsCustomization
        Inherits DevExpress.XtraGrid.Views.Grid.GridOptionsCustomization
        Public Property AllowBandMoving As Boolean
    End Class
    Public Class BandedGridView
        Inherits DevExpress.XtraGrid.Views.Grid.GridView
        Public ReadOnly Property Bands As GridBandCollection
        Public Shadows ReadOnly Property Columns As BandedGridColumnCollection
        Public Shadows ReadOnly Property OptionsCustomization As BandedGridOptionsCustomization
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    Public Class ViewRepositoryCollection
        Public Sub AddRange(views As DevExpress.XtraGrid.Views.Base.BaseView())
        End Sub
    End Class
    Public Class GridLevelNode
        Public Property LevelTemplate As DevExpress.XtraGrid.Views.Base.BaseView
        Public Property RelationName As String
    End Class
    Public Class GridLevelNodeCollection
        Public Sub AddRange(nodes As GridLevelNode())
        End Sub
    End Class
    Public Class GridLevelTree
        Public ReadOnly Property Nodes As GridLevelNodeCollection
    End Class
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize
        Public Property DataSource As Object
        Public Property MainView As DevExpress.XtraGrid.Views.Base.BaseView
        Public ReadOnly Property ViewCollection As ViewRepositoryCollection
        Public ReadOnly Property LevelTree As GridLevelTree
        Public ReadOnly Property RepositoryItems As DevExpress.XtraEditors.Repository.RepositoryItemCollection
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Nodes
    Public Class TreeListNodes
        Implements IEnumerable
        Public ReadOnly Property Count As Integer
        Public ReadOnly Property LastNode As TreeListNode
        Default Public ReadOnly Property Item(index As Integer) As TreeListNode
            Get
                Return Nothing
            End Get
        End Property
        Public Function IndexOf(node As TreeListNode) As Integer
            Return -1
        End Function
        Public Sub Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Nothing
        End Function
    End Class
    Public Class TreeListNode
        Public Property Expanded As Boolean
        Public Property Selected As Boolean
        Public ReadOnly Property HasChildren As Boolean
        Public ReadOnly Property Nodes As TreeListNodes
        Public ReadOnly Property ParentNode As TreeListNode
        Public Function GetValue(column As Object) As Object
            Return Nothing
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Nodes.Operations
    Public MustInherit Class TreeListOperation
        Public MustOverride Sub Execute(node As DevExpress.XtraTreeList.Nodes.TreeListNode)
    End Class
    Public Class TreeListNodesIterator
        Public Sub DoOperation(operation As TreeListOperation)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Columns
    Public Class TreeListOptionsColumn
        Public Property AllowEdit As Boolean
        Public Property AllowSort As Boolean
        Public Property FixedWidth As Boolean
    End Class
    Public Class TreeListColumn
        Inherits Component
        Public Property Name As String
        Public Property Caption As String
        Public Property FieldName As String
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer
        Public Property Width As Integer
        Public Property MinWidth As Integer
        Public Property ColumnEdit As DevExpress.XtraEditors.Repository.RepositoryItem
        Public ReadOnly Property Format As DevExpress.Utils.FormatInfo
        Public ReadOnly Property AppearanceCell As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceHeader As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property OptionsColumn As TreeListOptionsColumn
    End Class
    Public Class TreeListColumnCollection
        Implements IEnumerable
        Public Sub AddRange(columns As TreeListColumn())
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Nothing
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraTreeList
    Public Enum HitInfoType
        None        ' zero value only; not referenced
        ColumnButton
    End Enum
    Public Class TreeListAppearanceCollection
        Public ReadOnly Property Row As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property Empty As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property TreeLine As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property HorzLine As DevExpress.Utils.AppearanceObject
        Public ReadOnly Property VertLine As DevExpress.Utils.AppearanceObject
    End Class
    Public Class TreeListOptionsSelection
        Public Property MultiSelect As Boolean
        Public Property SelectNodesOnRightClick As Boolean
    End Class
    Public Class TreeListMultiSelection
        Implements IEnumerable
        Public ReadOnly Property Count As Integer
        Public Sub Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Nothing
        End Function
    End Class
    Public Class NodeEventArgs
        Inherits EventArgs
        Public ReadOnly Property Node As DevExpress.XtraTreeList.Nodes.TreeListNode
    End Class
    Public Delegate Sub NodeEventHandler(sender As Object, e As NodeEventArgs)
    Public Class FocusedNodeChangedEventArgs
        Inherits NodeEventArgs
    End Class
    Public Delegate Sub FocusedNodeChangedEventHandler(sender As Object, e As FocusedNodeChangedEventArgs)
    Public Class GetCustomNodeCellStyleEventArgs
        Inherits NodeEventArgs
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
    End Class
    Public Delegate Sub GetCustomNodeCellStyleEventHandler(sender As Object, e As GetCustomNodeCellStyleEventArgs)
    Public Class CustomDrawNodeIndicatorEventArgs
        Inherits EventArgs
        Public ReadOnly Property Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Graphics As Graphics
        Public Property Handled As Boolean
        Public Sub DefaultDraw()
        End Sub
    End Class
    Public Delegate Sub CustomDrawNodeIndicatorEventHandler(sender As Object, e As CustomDrawNodeIndicatorEventArgs)
    Public Class CustomDrawColumnHeaderEventArgs
        Inherits EventArgs
        Public ReadOnly Property ColumnType As HitInfoType
        Public Property Caption As String
    End Class
    Public Delegate Sub CustomDrawColumnHeaderEventHandler(sender As Object, e As CustomDrawColumnHeaderEventArgs)
    Public Class TreeList
        Inherits Control
        Implements ISupportInitialize
        Public Property DataSource As Object
        Public Property FocusedNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Public Property IndicatorWidth As Integer
        Public Property TopVisibleNodeIndex As Integer
        Public ReadOnly Property Appearance As TreeListAppearanceCollection
        Public ReadOnly Property Columns As DevExpress.XtraTreeList.Columns.TreeListColumnCollection
        Public ReadOnly Property Nodes As DevExpress.XtraTreeList.Nodes.TreeListNodes
        Public ReadOnly Property NodesIterator As DevExpress.XtraTreeList.Nodes.Operations.TreeListNodesIterator
        Public ReadOnly Property Selection As TreeListMultiSelection
        Public ReadOnly Property OptionsSelection As TreeListOptionsSelection
        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property RepositoryItems As DevExpress.XtraEditors.Repository.RepositoryItemCollection
        Public Sub ApplyFindFilter(text As String)
        End Sub
        Public Sub BeginUpdate()
        End Sub
        Public Sub EndUpdate()
        End Sub
        Public Sub ExpandAll()
        End Sub
        Public Sub CollapseAll()
        End Sub
        Public Sub RefreshDataSource()
        End Sub
        Public Sub RefreshNode(node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        End Sub
        Public Function FindNodeByFieldValue(fieldName As String, value As Object) As DevExpress.XtraTreeList.Nodes.TreeListNode
            Return Nothing
        End Function
        Public Function FindNodeByKeyID(keyID As Object) As DevExpress.XtraTreeList.Nodes.TreeListNode
            Return Nothing
        End Function
        Public Function GetDataRecordByNode(node As DevExpress.XtraTreeList.Nodes.TreeListNode) As Object
            Return Nothing
        End Function
        Public Event AfterFocusNode As NodeEventHandler
        Public Event FocusedNodeChanged As FocusedNodeChangedEventHandler
        Public Event SelectionChanged As EventHandler
        Public Event NodeCellStyle As GetCustomNodeCellStyleEventHandler
        Public Event CustomDrawNodeIndicator As CustomDrawNodeIndicatorEventHandler
        Public Event CustomDrawColumnHeader As CustomDrawColumnHeaderEventHandler
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
