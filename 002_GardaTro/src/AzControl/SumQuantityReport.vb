' Shows a SumQuantityItem in a grid and lets callers color individual rows. SetFocusRowBackColor
' stores a color on the focused row's SumQuantityData, and the RowStyle handler paints any row
' carrying one. Font, BackColor and GridLineColor go to the grid view's appearance rather than to
' the control itself. The row indicator shows 1-based numbers, and a context menu expands or
' collapses all groups.
Imports GardaTro.AzData

Namespace AzControl
Public Class SumQuantityReport

#Region "定义使用的变量"

    Private _dataSource As SumQuantityItem
#End Region

#Region "定义属性"
    <System.ComponentModel.Browsable(False)> Public Property DataSource() As SumQuantityItem
        Get
            Return _dataSource
        End Get
        Set(ByVal Value As SumQuantityItem)
            ' Reassigning an equal non-null item is skipped, so the grid is not rebound
            ' needlessly.
            If Not Value Is Nothing AndAlso Not _dataSource Is Nothing AndAlso Value.Equals(_dataSource) Then
                Return
            End If
            _dataSource = Value
            gcSumQuantity.DataSource = _dataSource
        End Set
    End Property

    <System.ComponentModel.Description("设置汇总量报表字体样式")> _
    Public Overrides Property Font() As Font
        Get
            Return Me.gvwSumQuantity.Appearance.Row.Font
        End Get
        Set(ByVal value As Font)
            Me.gvwSumQuantity.Appearance.Row.Font = value
        End Set
    End Property

    <System.ComponentModel.Description("设置汇总量报表控件背景色")> _
    Public Overrides Property BackColor() As Color
        Get
            Return Me.gvwSumQuantity.Appearance.Row.BackColor
        End Get
        Set(ByVal value As Color)
            Me.gvwSumQuantity.Appearance.Row.BackColor = value
            ' The empty area below the last row gets the same color, so the grid background
            ' matches the rows.
            Me.gvwSumQuantity.Appearance.Empty.BackColor = value
        End Set
    End Property

    <System.ComponentModel.Description("设置汇总量报表网格线颜色")> _
    Public Property GridLineColor() As Color
        Get
            ' The getter reads only the vertical line color, which the setter keeps equal to the
            ' horizontal one.
            Return Me.gvwSumQuantity.Appearance.VertLine.BackColor
        End Get
        Set(ByVal value As Color)
            Me.gvwSumQuantity.Appearance.HorzLine.BackColor = value
            Me.gvwSumQuantity.Appearance.VertLine.BackColor = value
        End Set
    End Property

#End Region

#Region "定义构造函数和函数"

    Public Sub New()

        'This call is required by the designer.
        InitializeComponent()

    End Sub

    Public Sub RefreshDataSource()
        Me.gvwSumQuantity.RefreshData()
    End Sub

    Public Function SetFocusRowBackColor(ByVal tagColor As System.Drawing.Color) As Boolean
        If Me.gvwSumQuantity.FocusedRowHandle < 0 Then Return False
        Dim curQuantityData As SumQuantityData = Me.gvwSumQuantity.GetRow(Me.gvwSumQuantity.FocusedRowHandle)
        ' Only the data object changes and nothing here redraws the grid; RefreshDataSource lets
        ' RowStyle apply the new color. False means no data row had focus.
        curQuantityData.TagColor = tagColor
        Return True
    End Function
#End Region

    Private Sub gvSumQuantity_CustomDrawRowIndicator(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowIndicatorCustomDrawEventArgs) Handles gvwSumQuantity.CustomDrawRowIndicator
        ' Row handle 0 is labeled 1; negative handles, such as group rows, keep their default
        ' text.
        If e.RowHandle >= 0 AndAlso e.Info.IsRowIndicator Then e.Info.DisplayText = (e.RowHandle + 1).ToString()
    End Sub

    Private Sub gvwSumQuantity_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvwSumQuantity.RowStyle
        If e.RowHandle < 0 Then Return
        Dim curSumData As Object = Me.gvwSumQuantity.GetRow(e.RowHandle)
        If Not curSumData Is Nothing Then
            Dim sumQuanitityData As SumQuantityData = curSumData
            ' An unset TagColor equals the default Color, so untagged rows keep the view's normal
            ' appearance.
            If Not sumQuanitityData.TagColor = Nothing Then
                e.Appearance.BackColor = sumQuanitityData.TagColor
            End If
        End If
    End Sub

    Private Sub tsrMnuExpandGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsrMnuExpandGroup.Click
        Me.gvwSumQuantity.ExpandAllGroups()
    End Sub

    Private Sub tsrMnuCollapseGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsrMnuCollapseGroup.Click
        Me.gvwSumQuantity.CollapseAllGroups()
    End Sub

End Class
End Namespace
