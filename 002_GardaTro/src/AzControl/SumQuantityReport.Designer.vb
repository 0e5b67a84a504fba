Namespace AzControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SumQuantityReport
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.gcSumQuantity = New DevExpress.XtraGrid.GridControl()
        Me.cmsSumQuantity = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsrMnuExpandGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuCollapseGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvwSumQuantity = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcComponentName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcQuantity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcUnit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcComponentType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcFormula = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.rimeFormula = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        CType(Me.gcSumQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsSumQuantity.SuspendLayout()
        CType(Me.gvwSumQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rimeFormula, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcSumQuantity
        '
        Me.gcSumQuantity.ContextMenuStrip = Me.cmsSumQuantity
        Me.gcSumQuantity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcSumQuantity.Location = New System.Drawing.Point(0, 0)
        Me.gcSumQuantity.MainView = Me.gvwSumQuantity
        Me.gcSumQuantity.Margin = New System.Windows.Forms.Padding(0)
        Me.gcSumQuantity.Name = "gcSumQuantity"
        Me.gcSumQuantity.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rimeFormula})
        Me.gcSumQuantity.Size = New System.Drawing.Size(1413, 649)
        Me.gcSumQuantity.TabIndex = 0
        Me.gcSumQuantity.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwSumQuantity})
        '
        'cmsSumQuantity
        '
        Me.cmsSumQuantity.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrMnuExpandGroup, Me.tsrMnuCollapseGroup})
        Me.cmsSumQuantity.Name = "cmsSumQuantity"
        Me.cmsSumQuantity.Size = New System.Drawing.Size(125, 48)
        '
        'tsrMnuExpandGroup
        '
        Me.tsrMnuExpandGroup.Name = "tsrMnuExpandGroup"
        Me.tsrMnuExpandGroup.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuExpandGroup.Text = "展开分组"
        '
        'tsrMnuCollapseGroup
        '
        Me.tsrMnuCollapseGroup.Name = "tsrMnuCollapseGroup"
        Me.tsrMnuCollapseGroup.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuCollapseGroup.Text = "收缩分组"
        '
        'gvwSumQuantity
        '
        Me.gvwSumQuantity.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcComponentName, Me.gdcQuantity, Me.gdcUnit, Me.gdcComponentType, Me.gdcFormula})
        Me.gvwSumQuantity.GridControl = Me.gcSumQuantity
        Me.gvwSumQuantity.GroupPanelText = "拖动""单位""、""类型""列至此，可进行分组"
        Me.gvwSumQuantity.IndicatorWidth = 40
        Me.gvwSumQuantity.Name = "gvwSumQuantity"
        Me.gvwSumQuantity.OptionsView.RowAutoHeight = True
        '
        'gdcComponentName
        '
        Me.gdcComponentName.Caption = "构件名称"
        Me.gdcComponentName.FieldName = "Name"
        Me.gdcComponentName.Name = "gdcComponentName"
        Me.gdcComponentName.OptionsColumn.AllowEdit = False
        Me.gdcComponentName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.gdcComponentName.OptionsFilter.AllowAutoFilter = False
        Me.gdcComponentName.OptionsFilter.AllowFilter = False
        Me.gdcComponentName.Visible = True
        Me.gdcComponentName.VisibleIndex = 0
        Me.gdcComponentName.Width = 225
        '
        'gdcQuantity
        '
        Me.gdcQuantity.Caption = "工程量"
        Me.gdcQuantity.FieldName = "Quantity"
        Me.gdcQuantity.Name = "gdcQuantity"
        Me.gdcQuantity.OptionsColumn.AllowEdit = False
        Me.gdcQuantity.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.gdcQuantity.OptionsFilter.AllowAutoFilter = False
        Me.gdcQuantity.OptionsFilter.AllowFilter = False
        Me.gdcQuantity.Visible = True
        Me.gdcQuantity.VisibleIndex = 1
        Me.gdcQuantity.Width = 90
        '
        'gdcUnit
        '
        Me.gdcUnit.Caption = "单位"
        Me.gdcUnit.FieldName = "Unit"
        Me.gdcUnit.Name = "gdcUnit"
        Me.gdcUnit.OptionsColumn.AllowEdit = False
        Me.gdcUnit.OptionsFilter.AllowFilter = False
        Me.gdcUnit.Visible = True
        Me.gdcUnit.VisibleIndex = 2
        Me.gdcUnit.Width = 83
        '
        'gdcComponentType
        '
        Me.gdcComponentType.Caption = "类型"
        Me.gdcComponentType.FieldName = "ComponentType"
        Me.gdcComponentType.Name = "gdcComponentType"
        Me.gdcComponentType.OptionsColumn.AllowEdit = False
        Me.gdcComponentType.OptionsFilter.AllowFilter = False
        Me.gdcComponentType.Visible = True
        Me.gdcComponentType.VisibleIndex = 3
        Me.gdcComponentType.Width = 80
        '
        'gdcFormula
        '
        Me.gdcFormula.Caption = "计算式"
        Me.gdcFormula.ColumnEdit = Me.rimeFormula
        Me.gdcFormula.FieldName = "Formula"
        Me.gdcFormula.Name = "gdcFormula"
        Me.gdcFormula.OptionsColumn.AllowEdit = False
        Me.gdcFormula.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.gdcFormula.OptionsFilter.AllowAutoFilter = False
        Me.gdcFormula.OptionsFilter.AllowFilter = False
        Me.gdcFormula.Visible = True
        Me.gdcFormula.VisibleIndex = 4
        Me.gdcFormula.Width = 917
        '
        'rimeFormula
        '
        Me.rimeFormula.Name = "rimeFormula"
        '
        'SumQuantityReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gcSumQuantity)
        Me.Name = "SumQuantityReport"
        Me.Size = New System.Drawing.Size(1413, 649)
        CType(Me.gcSumQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsSumQuantity.ResumeLayout(False)
        CType(Me.gvwSumQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rimeFormula, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcSumQuantity As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwSumQuantity As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdcComponentName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcQuantity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcUnit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcComponentType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcFormula As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cmsSumQuantity As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsrMnuExpandGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuCollapseGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rimeFormula As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit

End Class
End Namespace
