Namespace AzControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PhysicalQuantityReport
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PhysicalQuantityReport))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("报表反查(双击核查数据)")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("用户自定义数据")
        Me.splPhysicalQuantity = New System.Windows.Forms.SplitContainer()
        Me.tlpPhysicalLeft = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwReportCptList = New NetControlEx.TreeViewEx()
        Me.gcComponentProperty = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcPropertyName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcPropertyValue = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.tsrReportCptList = New System.Windows.Forms.ToolStrip()
        Me.tsrBtnLoadCptListBySystem = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnLoadCptListByName = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblCptListSearch = New System.Windows.Forms.ToolStripLabel()
        Me.tsrTxtReportCptListSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.tsrBtnSearchNextNode = New System.Windows.Forms.ToolStripButton()
        Me.tvwCheckList = New NetControlEx.TreeViewEx()
        Me.tlPhyiscalQuantity = New DevExpress.XtraTreeList.TreeList()
        Me.tlcComponentName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcWiringModel = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcWiringCount = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcFormula = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.rimeFormula = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.tlcSubtotal = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcMultiple = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcTotal = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcReserve = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcFactor = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.ricboFactor = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.tlcWiringQuantity = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcUnit = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcRemark = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cmsPhysicalQuantity = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsrMnuPhysicalInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalSplEdit4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrMnuCancelSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalSplEdit1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrMnuPhysicalMultipleFill = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalReserveFill = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalFactorFill = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalSplEdit2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrMnuPhysicalPropertyEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalSplEdit3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrMnuPhysicalExpandSubclass = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalCollapseSubclass = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalExpandAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuPhysicalCollapseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrMnuSumSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrPhysicalReport = New System.Windows.Forms.ToolStrip()
        Me.tsrBtnPhysicalInsert = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnPhysicalDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnPhysicalCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnPhysicalPaste = New System.Windows.Forms.ToolStripButton()
        Me.tsrPhysicalSplEdit1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrBtnPhysicalMultipleFill = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnPhysicalReserveFill = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnPhysicalFactorFill = New System.Windows.Forms.ToolStripButton()
        Me.tsrPhysicalSplEdit2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrBtnPhysicalPropertyEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsrPhysicalSplEdit3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrBtnExpandSubclass = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnCollapseSubclass = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnExpandAll = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnCollapseAll = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnSumSelection = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrTxtPhysicalTextSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.tsrBtnPhysicalTextSearchNext = New System.Windows.Forms.ToolStripButton()
        Me.rteMultiple = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        CType(Me.splPhysicalQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splPhysicalQuantity.Panel1.SuspendLayout()
        Me.splPhysicalQuantity.Panel2.SuspendLayout()
        Me.splPhysicalQuantity.SuspendLayout()
        Me.tlpPhysicalLeft.SuspendLayout()
        CType(Me.gcComponentProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsrReportCptList.SuspendLayout()
        CType(Me.tlPhyiscalQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rimeFormula, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ricboFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsPhysicalQuantity.SuspendLayout()
        Me.tsrPhysicalReport.SuspendLayout()
        CType(Me.rteMultiple, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'splPhysicalQuantity
        '
        Me.splPhysicalQuantity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splPhysicalQuantity.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splPhysicalQuantity.Location = New System.Drawing.Point(0, 0)
        Me.splPhysicalQuantity.Margin = New System.Windows.Forms.Padding(0)
        Me.splPhysicalQuantity.Name = "splPhysicalQuantity"
        '
        'splPhysicalQuantity.Panel1
        '
        Me.splPhysicalQuantity.Panel1.AutoScroll = True
        Me.splPhysicalQuantity.Panel1.Controls.Add(Me.tlpPhysicalLeft)
        '
        'splPhysicalQuantity.Panel2
        '
        Me.splPhysicalQuantity.Panel2.Controls.Add(Me.tlPhyiscalQuantity)
        Me.splPhysicalQuantity.Panel2.Controls.Add(Me.tsrPhysicalReport)
        Me.splPhysicalQuantity.Size = New System.Drawing.Size(1404, 744)
        Me.splPhysicalQuantity.SplitterDistance = 181
        Me.splPhysicalQuantity.SplitterWidth = 1
        Me.splPhysicalQuantity.TabIndex = 28
        '
        'tlpPhysicalLeft
        '
        Me.tlpPhysicalLeft.ColumnCount = 1
        Me.tlpPhysicalLeft.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPhysicalLeft.Controls.Add(Me.tvwReportCptList, 0, 1)
        Me.tlpPhysicalLeft.Controls.Add(Me.gcComponentProperty, 0, 3)
        Me.tlpPhysicalLeft.Controls.Add(Me.tsrReportCptList, 0, 0)
        Me.tlpPhysicalLeft.Controls.Add(Me.tvwCheckList, 0, 2)
        Me.tlpPhysicalLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPhysicalLeft.Location = New System.Drawing.Point(0, 0)
        Me.tlpPhysicalLeft.Name = "tlpPhysicalLeft"
        Me.tlpPhysicalLeft.RowCount = 4
        Me.tlpPhysicalLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpPhysicalLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.40205!))
        Me.tlpPhysicalLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 28.31316!))
        Me.tlpPhysicalLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 21.28479!))
        Me.tlpPhysicalLeft.Size = New System.Drawing.Size(181, 744)
        Me.tlpPhysicalLeft.TabIndex = 28
        '
        'tvwReportCptList
        '
        Me.tvwReportCptList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwReportCptList.IsRaiseDoubleClick = True
        Me.tvwReportCptList.IsSelectNodeOnRightClick = False
        Me.tvwReportCptList.Location = New System.Drawing.Point(0, 25)
        Me.tvwReportCptList.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.tvwReportCptList.Name = "tvwReportCptList"
        Me.tvwReportCptList.Size = New System.Drawing.Size(181, 361)
        Me.tvwReportCptList.TabIndex = 36
        '
        'gcComponentProperty
        '
        Me.gcComponentProperty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcComponentProperty.Location = New System.Drawing.Point(0, 590)
        Me.gcComponentProperty.MainView = Me.GridView1
        Me.gcComponentProperty.Margin = New System.Windows.Forms.Padding(0)
        Me.gcComponentProperty.Name = "gcComponentProperty"
        Me.gcComponentProperty.Size = New System.Drawing.Size(181, 154)
        Me.gcComponentProperty.TabIndex = 37
        Me.gcComponentProperty.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcPropertyName, Me.gdcPropertyValue})
        Me.GridView1.GridControl = Me.gcComponentProperty
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowRowSizing = True
        Me.GridView1.OptionsCustomization.AllowSort = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'gdcPropertyName
        '
        Me.gdcPropertyName.Caption = "属性名"
        Me.gdcPropertyName.FieldName = "Key"
        Me.gdcPropertyName.Name = "gdcPropertyName"
        Me.gdcPropertyName.OptionsColumn.AllowEdit = False
        Me.gdcPropertyName.Visible = True
        Me.gdcPropertyName.VisibleIndex = 0
        '
        'gdcPropertyValue
        '
        Me.gdcPropertyValue.Caption = "属性值"
        Me.gdcPropertyValue.FieldName = "Value"
        Me.gdcPropertyValue.Name = "gdcPropertyValue"
        Me.gdcPropertyValue.OptionsColumn.AllowEdit = False
        Me.gdcPropertyValue.Visible = True
        Me.gdcPropertyValue.VisibleIndex = 1
        '
        'tsrReportCptList
        '
        Me.tsrReportCptList.AutoSize = False
        Me.tsrReportCptList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsrReportCptList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrBtnLoadCptListBySystem, Me.tsrBtnLoadCptListByName, Me.ToolStripSeparator3, Me.lblCptListSearch, Me.tsrTxtReportCptListSearch, Me.tsrBtnSearchNextNode})
        Me.tsrReportCptList.Location = New System.Drawing.Point(0, 0)
        Me.tsrReportCptList.Name = "tsrReportCptList"
        Me.tsrReportCptList.Size = New System.Drawing.Size(181, 25)
        Me.tsrReportCptList.TabIndex = 27
        Me.tsrReportCptList.Text = "ToolStrip4"
        '
        'tsrBtnLoadCptListBySystem
        '
        Me.tsrBtnLoadCptListBySystem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsrBtnLoadCptListBySystem.Image = CType(resources.GetObject("tsrBtnLoadCptListBySystem.Image"), System.Drawing.Image)
        Me.tsrBtnLoadCptListBySystem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnLoadCptListBySystem.Name = "tsrBtnLoadCptListBySystem"
        Me.tsrBtnLoadCptListBySystem.Size = New System.Drawing.Size(23, 22)
        Me.tsrBtnLoadCptListBySystem.Text = "系统"
        Me.tsrBtnLoadCptListBySystem.ToolTipText = "按系统刷新目录"
        '
        'tsrBtnLoadCptListByName
        '
        Me.tsrBtnLoadCptListByName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsrBtnLoadCptListByName.Image = CType(resources.GetObject("tsrBtnLoadCptListByName.Image"), System.Drawing.Image)
        Me.tsrBtnLoadCptListByName.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnLoadCptListByName.Name = "tsrBtnLoadCptListByName"
        Me.tsrBtnLoadCptListByName.Size = New System.Drawing.Size(23, 22)
        Me.tsrBtnLoadCptListByName.Text = "构件"
        Me.tsrBtnLoadCptListByName.ToolTipText = "按构件名称刷新目录"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'lblCptListSearch
        '
        Me.lblCptListSearch.Name = "lblCptListSearch"
        Me.lblCptListSearch.Size = New System.Drawing.Size(32, 22)
        Me.lblCptListSearch.Text = "查找"
        '
        'tsrTxtReportCptListSearch
        '
        Me.tsrTxtReportCptListSearch.AutoSize = False
        Me.tsrTxtReportCptListSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsrTxtReportCptListSearch.Name = "tsrTxtReportCptListSearch"
        Me.tsrTxtReportCptListSearch.Size = New System.Drawing.Size(70, 23)
        '
        'tsrBtnSearchNextNode
        '
        Me.tsrBtnSearchNextNode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsrBtnSearchNextNode.Image = CType(resources.GetObject("tsrBtnSearchNextNode.Image"), System.Drawing.Image)
        Me.tsrBtnSearchNextNode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnSearchNextNode.Name = "tsrBtnSearchNextNode"
        Me.tsrBtnSearchNextNode.Size = New System.Drawing.Size(23, 22)
        Me.tsrBtnSearchNextNode.Text = "下一个"
        '
        'tvwCheckList
        '
        Me.tvwCheckList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwCheckList.IsRaiseDoubleClick = False
        Me.tvwCheckList.IsSelectNodeOnRightClick = False
        Me.tvwCheckList.Location = New System.Drawing.Point(0, 387)
        Me.tvwCheckList.Margin = New System.Windows.Forms.Padding(0)
        Me.tvwCheckList.Name = "tvwCheckList"
        TreeNode1.Name = ""
        TreeNode1.Text = "报表反查(双击核查数据)"
        TreeNode2.Name = ""
        TreeNode2.Text = "用户自定义数据"
        Me.tvwCheckList.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Me.tvwCheckList.Size = New System.Drawing.Size(181, 203)
        Me.tvwCheckList.TabIndex = 38
        '
        'tlPhyiscalQuantity
        '
        Me.tlPhyiscalQuantity.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.tlcComponentName, Me.tlcWiringModel, Me.tlcWiringCount, Me.tlcFormula, Me.tlcSubtotal, Me.tlcMultiple, Me.tlcTotal, Me.tlcReserve, Me.tlcFactor, Me.tlcWiringQuantity, Me.tlcUnit, Me.tlcRemark})
        Me.tlPhyiscalQuantity.ContextMenuStrip = Me.cmsPhysicalQuantity
        Me.tlPhyiscalQuantity.Cursor = System.Windows.Forms.Cursors.Default
        Me.tlPhyiscalQuantity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlPhyiscalQuantity.Location = New System.Drawing.Point(0, 25)
        Me.tlPhyiscalQuantity.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tlPhyiscalQuantity.LookAndFeel.UseWindowsXPTheme = True
        Me.tlPhyiscalQuantity.Name = "tlPhyiscalQuantity"
        Me.tlPhyiscalQuantity.OptionsSelection.MultiSelect = True
        Me.tlPhyiscalQuantity.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rimeFormula, Me.ricboFactor})
        Me.tlPhyiscalQuantity.Size = New System.Drawing.Size(1222, 719)
        Me.tlPhyiscalQuantity.TabIndex = 3
        '
        'tlcComponentName
        '
        Me.tlcComponentName.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcComponentName.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcComponentName.Caption = "构件名称"
        Me.tlcComponentName.FieldName = "Name"
        Me.tlcComponentName.Name = "tlcComponentName"
        Me.tlcComponentName.OptionsColumn.AllowEdit = False
        Me.tlcComponentName.OptionsColumn.AllowSort = False
        Me.tlcComponentName.Visible = True
        Me.tlcComponentName.VisibleIndex = 0
        Me.tlcComponentName.Width = 211
        '
        'tlcWiringModel
        '
        Me.tlcWiringModel.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcWiringModel.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcWiringModel.Caption = "线规格"
        Me.tlcWiringModel.FieldName = "WiringModel"
        Me.tlcWiringModel.Name = "tlcWiringModel"
        Me.tlcWiringModel.OptionsColumn.AllowEdit = False
        Me.tlcWiringModel.OptionsColumn.AllowSort = False
        Me.tlcWiringModel.Visible = True
        Me.tlcWiringModel.VisibleIndex = 1
        Me.tlcWiringModel.Width = 81
        '
        'tlcWiringCount
        '
        Me.tlcWiringCount.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcWiringCount.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcWiringCount.Caption = "线根数"
        Me.tlcWiringCount.FieldName = "WiringCount"
        Me.tlcWiringCount.Name = "tlcWiringCount"
        Me.tlcWiringCount.OptionsColumn.AllowEdit = False
        Me.tlcWiringCount.OptionsColumn.AllowSort = False
        Me.tlcWiringCount.Visible = True
        Me.tlcWiringCount.VisibleIndex = 2
        Me.tlcWiringCount.Width = 52
        '
        'tlcFormula
        '
        Me.tlcFormula.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcFormula.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcFormula.Caption = "计算式"
        Me.tlcFormula.ColumnEdit = Me.rimeFormula
        Me.tlcFormula.FieldName = "Formula"
        Me.tlcFormula.Name = "tlcFormula"
        Me.tlcFormula.OptionsColumn.AllowSort = False
        Me.tlcFormula.Visible = True
        Me.tlcFormula.VisibleIndex = 3
        Me.tlcFormula.Width = 374
        '
        'rimeFormula
        '
        Me.rimeFormula.Name = "rimeFormula"
        '
        'tlcSubtotal
        '
        Me.tlcSubtotal.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcSubtotal.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcSubtotal.Caption = "小计"
        Me.tlcSubtotal.FieldName = "Subtotal"
        Me.tlcSubtotal.Name = "tlcSubtotal"
        Me.tlcSubtotal.OptionsColumn.AllowEdit = False
        Me.tlcSubtotal.OptionsColumn.AllowSort = False
        Me.tlcSubtotal.Visible = True
        Me.tlcSubtotal.VisibleIndex = 4
        Me.tlcSubtotal.Width = 62
        '
        'tlcMultiple
        '
        Me.tlcMultiple.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcMultiple.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcMultiple.Caption = "套数"
        Me.tlcMultiple.FieldName = "Multiple"
        Me.tlcMultiple.Name = "tlcMultiple"
        Me.tlcMultiple.OptionsColumn.AllowSort = False
        Me.tlcMultiple.Visible = True
        Me.tlcMultiple.VisibleIndex = 5
        Me.tlcMultiple.Width = 70
        '
        'tlcTotal
        '
        Me.tlcTotal.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcTotal.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcTotal.Caption = "合计"
        Me.tlcTotal.FieldName = "Total"
        Me.tlcTotal.Name = "tlcTotal"
        Me.tlcTotal.OptionsColumn.AllowEdit = False
        Me.tlcTotal.OptionsColumn.AllowSort = False
        Me.tlcTotal.Visible = True
        Me.tlcTotal.VisibleIndex = 6
        Me.tlcTotal.Width = 63
        '
        'tlcReserve
        '
        Me.tlcReserve.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcReserve.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcReserve.Caption = "预留"
        Me.tlcReserve.FieldName = "Reserve"
        Me.tlcReserve.Name = "tlcReserve"
        Me.tlcReserve.OptionsColumn.AllowSort = False
        Me.tlcReserve.Visible = True
        Me.tlcReserve.VisibleIndex = 7
        Me.tlcReserve.Width = 63
        '
        'tlcFactor
        '
        Me.tlcFactor.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcFactor.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcFactor.Caption = "系数"
        Me.tlcFactor.ColumnEdit = Me.ricboFactor
        Me.tlcFactor.FieldName = "Factor"
        Me.tlcFactor.Name = "tlcFactor"
        Me.tlcFactor.OptionsColumn.AllowSort = False
        Me.tlcFactor.Visible = True
        Me.tlcFactor.VisibleIndex = 8
        Me.tlcFactor.Width = 63
        '
        'ricboFactor
        '
        Me.ricboFactor.AutoComplete = False
        Me.ricboFactor.AutoHeight = False
        Me.ricboFactor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ricboFactor.Items.AddRange(New Object() {"1.025", "1.039"})
        Me.ricboFactor.Name = "ricboFactor"
        '
        'tlcWiringQuantity
        '
        Me.tlcWiringQuantity.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcWiringQuantity.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcWiringQuantity.Caption = "配线"
        Me.tlcWiringQuantity.FieldName = "WiringQuantity"
        Me.tlcWiringQuantity.Name = "tlcWiringQuantity"
        Me.tlcWiringQuantity.OptionsColumn.AllowEdit = False
        Me.tlcWiringQuantity.OptionsColumn.AllowSort = False
        Me.tlcWiringQuantity.Visible = True
        Me.tlcWiringQuantity.VisibleIndex = 9
        Me.tlcWiringQuantity.Width = 63
        '
        'tlcUnit
        '
        Me.tlcUnit.AppearanceCell.Options.UseTextOptions = True
        Me.tlcUnit.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcUnit.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcUnit.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcUnit.Caption = "单位"
        Me.tlcUnit.FieldName = "Unit"
        Me.tlcUnit.Name = "tlcUnit"
        Me.tlcUnit.OptionsColumn.AllowSort = False
        Me.tlcUnit.Visible = True
        Me.tlcUnit.VisibleIndex = 10
        Me.tlcUnit.Width = 53
        '
        'tlcRemark
        '
        Me.tlcRemark.AppearanceHeader.Options.UseTextOptions = True
        Me.tlcRemark.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tlcRemark.Caption = "备注"
        Me.tlcRemark.FieldName = "Remark"
        Me.tlcRemark.Name = "tlcRemark"
        Me.tlcRemark.OptionsColumn.AllowSort = False
        Me.tlcRemark.Visible = True
        Me.tlcRemark.VisibleIndex = 11
        Me.tlcRemark.Width = 72
        '
        'cmsPhysicalQuantity
        '
        Me.cmsPhysicalQuantity.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrMnuPhysicalInsert, Me.tsrMnuPhysicalDelete, Me.tsrMnuPhysicalCopy, Me.tsrMnuPhysicalPaste, Me.tsrMnuPhysicalSplEdit4, Me.tsrMnuCancelSelect, Me.tsrMnuPhysicalSplEdit1, Me.tsrMnuPhysicalMultipleFill, Me.tsrMnuPhysicalReserveFill, Me.tsrMnuPhysicalFactorFill, Me.tsrMnuPhysicalSplEdit2, Me.tsrMnuPhysicalPropertyEdit, Me.tsrMnuPhysicalSplEdit3, Me.tsrMnuPhysicalExpandSubclass, Me.tsrMnuPhysicalCollapseSubclass, Me.tsrMnuPhysicalExpandAll, Me.tsrMnuPhysicalCollapseAll, Me.ToolStripSeparator11, Me.tsrMnuSumSelection})
        Me.cmsPhysicalQuantity.Name = "cmsPhysicalQuantity"
        Me.cmsPhysicalQuantity.Size = New System.Drawing.Size(125, 342)
        '
        'tsrMnuPhysicalInsert
        '
        Me.tsrMnuPhysicalInsert.Name = "tsrMnuPhysicalInsert"
        Me.tsrMnuPhysicalInsert.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalInsert.Text = "插入"
        '
        'tsrMnuPhysicalDelete
        '
        Me.tsrMnuPhysicalDelete.Name = "tsrMnuPhysicalDelete"
        Me.tsrMnuPhysicalDelete.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalDelete.Text = "删除"
        '
        'tsrMnuPhysicalCopy
        '
        Me.tsrMnuPhysicalCopy.Name = "tsrMnuPhysicalCopy"
        Me.tsrMnuPhysicalCopy.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalCopy.Text = "复制行"
        '
        'tsrMnuPhysicalPaste
        '
        Me.tsrMnuPhysicalPaste.Name = "tsrMnuPhysicalPaste"
        Me.tsrMnuPhysicalPaste.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalPaste.Text = "粘贴行"
        '
        'tsrMnuPhysicalSplEdit4
        '
        Me.tsrMnuPhysicalSplEdit4.Name = "tsrMnuPhysicalSplEdit4"
        Me.tsrMnuPhysicalSplEdit4.Size = New System.Drawing.Size(121, 6)
        '
        'tsrMnuCancelSelect
        '
        Me.tsrMnuCancelSelect.Name = "tsrMnuCancelSelect"
        Me.tsrMnuCancelSelect.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuCancelSelect.Text = "取消选择"
        '
        'tsrMnuPhysicalSplEdit1
        '
        Me.tsrMnuPhysicalSplEdit1.Name = "tsrMnuPhysicalSplEdit1"
        Me.tsrMnuPhysicalSplEdit1.Size = New System.Drawing.Size(121, 6)
        '
        'tsrMnuPhysicalMultipleFill
        '
        Me.tsrMnuPhysicalMultipleFill.Name = "tsrMnuPhysicalMultipleFill"
        Me.tsrMnuPhysicalMultipleFill.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalMultipleFill.Text = "套数填充"
        '
        'tsrMnuPhysicalReserveFill
        '
        Me.tsrMnuPhysicalReserveFill.Name = "tsrMnuPhysicalReserveFill"
        Me.tsrMnuPhysicalReserveFill.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalReserveFill.Text = "预留填充"
        '
        'tsrMnuPhysicalFactorFill
        '
        Me.tsrMnuPhysicalFactorFill.Name = "tsrMnuPhysicalFactorFill"
        Me.tsrMnuPhysicalFactorFill.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalFactorFill.Text = "系数填充"
        '
        'tsrMnuPhysicalSplEdit2
        '
        Me.tsrMnuPhysicalSplEdit2.Name = "tsrMnuPhysicalSplEdit2"
        Me.tsrMnuPhysicalSplEdit2.Size = New System.Drawing.Size(121, 6)
        '
        'tsrMnuPhysicalPropertyEdit
        '
        Me.tsrMnuPhysicalPropertyEdit.Name = "tsrMnuPhysicalPropertyEdit"
        Me.tsrMnuPhysicalPropertyEdit.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalPropertyEdit.Text = "属性编辑"
        '
        'tsrMnuPhysicalSplEdit3
        '
        Me.tsrMnuPhysicalSplEdit3.Name = "tsrMnuPhysicalSplEdit3"
        Me.tsrMnuPhysicalSplEdit3.Size = New System.Drawing.Size(121, 6)
        '
        'tsrMnuPhysicalExpandSubclass
        '
        Me.tsrMnuPhysicalExpandSubclass.Name = "tsrMnuPhysicalExpandSubclass"
        Me.tsrMnuPhysicalExpandSubclass.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalExpandSubclass.Text = "展开子级"
        '
        'tsrMnuPhysicalCollapseSubclass
        '
        Me.tsrMnuPhysicalCollapseSubclass.Name = "tsrMnuPhysicalCollapseSubclass"
        Me.tsrMnuPhysicalCollapseSubclass.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalCollapseSubclass.Text = "收缩子级"
        '
        'tsrMnuPhysicalExpandAll
        '
        Me.tsrMnuPhysicalExpandAll.Name = "tsrMnuPhysicalExpandAll"
        Me.tsrMnuPhysicalExpandAll.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalExpandAll.Text = "展开所有"
        '
        'tsrMnuPhysicalCollapseAll
        '
        Me.tsrMnuPhysicalCollapseAll.Name = "tsrMnuPhysicalCollapseAll"
        Me.tsrMnuPhysicalCollapseAll.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuPhysicalCollapseAll.Text = "收缩所有"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(121, 6)
        '
        'tsrMnuSumSelection
        '
        Me.tsrMnuSumSelection.Name = "tsrMnuSumSelection"
        Me.tsrMnuSumSelection.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuSumSelection.Text = "汇总选中"
        '
        'tsrPhysicalReport
        '
        Me.tsrPhysicalReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.tsrPhysicalReport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrBtnPhysicalInsert, Me.tsrBtnPhysicalDelete, Me.tsrBtnPhysicalCopy, Me.tsrBtnPhysicalPaste, Me.tsrPhysicalSplEdit1, Me.tsrBtnPhysicalMultipleFill, Me.tsrBtnPhysicalReserveFill, Me.tsrBtnPhysicalFactorFill, Me.tsrPhysicalSplEdit2, Me.tsrBtnPhysicalPropertyEdit, Me.tsrPhysicalSplEdit3, Me.tsrBtnExpandSubclass, Me.tsrBtnCollapseSubclass, Me.tsrBtnExpandAll, Me.tsrBtnCollapseAll, Me.tsrBtnSumSelection, Me.ToolStripSeparator4, Me.tsrTxtPhysicalTextSearch, Me.tsrBtnPhysicalTextSearchNext})
        Me.tsrPhysicalReport.Location = New System.Drawing.Point(0, 0)
        Me.tsrPhysicalReport.Name = "tsrPhysicalReport"
        Me.tsrPhysicalReport.Size = New System.Drawing.Size(1222, 25)
        Me.tsrPhysicalReport.TabIndex = 2
        Me.tsrPhysicalReport.Text = "ToolStrip1"
        '
        'tsrBtnPhysicalInsert
        '
        Me.tsrBtnPhysicalInsert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnPhysicalInsert.Image = CType(resources.GetObject("tsrBtnPhysicalInsert.Image"), System.Drawing.Image)
        Me.tsrBtnPhysicalInsert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnPhysicalInsert.Name = "tsrBtnPhysicalInsert"
        Me.tsrBtnPhysicalInsert.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnPhysicalInsert.Text = "插入"
        '
        'tsrBtnPhysicalDelete
        '
        Me.tsrBtnPhysicalDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnPhysicalDelete.Image = CType(resources.GetObject("tsrBtnPhysicalDelete.Image"), System.Drawing.Image)
        Me.tsrBtnPhysicalDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnPhysicalDelete.Name = "tsrBtnPhysicalDelete"
        Me.tsrBtnPhysicalDelete.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnPhysicalDelete.Text = "删除"
        '
        'tsrBtnPhysicalCopy
        '
        Me.tsrBtnPhysicalCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnPhysicalCopy.Image = CType(resources.GetObject("tsrBtnPhysicalCopy.Image"), System.Drawing.Image)
        Me.tsrBtnPhysicalCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnPhysicalCopy.Name = "tsrBtnPhysicalCopy"
        Me.tsrBtnPhysicalCopy.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnPhysicalCopy.Text = "复制"
        '
        'tsrBtnPhysicalPaste
        '
        Me.tsrBtnPhysicalPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnPhysicalPaste.Image = CType(resources.GetObject("tsrBtnPhysicalPaste.Image"), System.Drawing.Image)
        Me.tsrBtnPhysicalPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnPhysicalPaste.Name = "tsrBtnPhysicalPaste"
        Me.tsrBtnPhysicalPaste.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnPhysicalPaste.Text = "粘贴"
        '
        'tsrPhysicalSplEdit1
        '
        Me.tsrPhysicalSplEdit1.Name = "tsrPhysicalSplEdit1"
        Me.tsrPhysicalSplEdit1.Size = New System.Drawing.Size(6, 25)
        '
        'tsrBtnPhysicalMultipleFill
        '
        Me.tsrBtnPhysicalMultipleFill.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnPhysicalMultipleFill.Image = CType(resources.GetObject("tsrBtnPhysicalMultipleFill.Image"), System.Drawing.Image)
        Me.tsrBtnPhysicalMultipleFill.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnPhysicalMultipleFill.Name = "tsrBtnPhysicalMultipleFill"
        Me.tsrBtnPhysicalMultipleFill.Size = New System.Drawing.Size(60, 22)
        Me.tsrBtnPhysicalMultipleFill.Text = "套数填充"
        '
        'tsrBtnPhysicalReserveFill
        '
        Me.tsrBtnPhysicalReserveFill.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnPhysicalReserveFill.Image = CType(resources.GetObject("tsrBtnPhysicalReserveFill.Image"), System.Drawing.Image)
        Me.tsrBtnPhysicalReserveFill.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnPhysicalReserveFill.Name = "tsrBtnPhysicalReserveFill"
        Me.tsrBtnPhysicalReserveFill.Size = New System.Drawing.Size(60, 22)
        Me.tsrBtnPhysicalReserveFill.Text = "预留填充"
        '
        'tsrBtnPhysicalFactorFill
        '
        Me.tsrBtnPhysicalFactorFill.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnPhysicalFactorFill.Image = CType(resources.GetObject("tsrBtnPhysicalFactorFill.Image"), System.Drawing.Image)
        Me.tsrBtnPhysicalFactorFill.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnPhysicalFactorFill.Name = "tsrBtnPhysicalFactorFill"
        Me.tsrBtnPhysicalFactorFill.Size = New System.Drawing.Size(60, 22)
        Me.tsrBtnPhysicalFactorFill.Text = "系数填充"
        '
        'tsrPhysicalSplEdit2
        '
        Me.tsrPhysicalSplEdit2.Name = "tsrPhysicalSplEdit2"
        Me.tsrPhysicalSplEdit2.Size = New System.Drawing.Size(6, 25)
        '
        'tsrBtnPhysicalPropertyEdit
        '
        Me.tsrBtnPhysicalPropertyEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnPhysicalPropertyEdit.Image = CType(resources.GetObject("tsrBtnPhysicalPropertyEdit.Image"), System.Drawing.Image)
        Me.tsrBtnPhysicalPropertyEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnPhysicalPropertyEdit.Name = "tsrBtnPhysicalPropertyEdit"
        Me.tsrBtnPhysicalPropertyEdit.Size = New System.Drawing.Size(60, 22)
        Me.tsrBtnPhysicalPropertyEdit.Text = "属性编辑"
        '
        'tsrPhysicalSplEdit3
        '
        Me.tsrPhysicalSplEdit3.Name = "tsrPhysicalSplEdit3"
        Me.tsrPhysicalSplEdit3.Size = New System.Drawing.Size(6, 25)
        '
        'tsrBtnExpandSubclass
        '
        Me.tsrBtnExpandSubclass.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnExpandSubclass.Image = CType(resources.GetObject("tsrBtnExpandSubclass.Image"), System.Drawing.Image)
        Me.tsrBtnExpandSubclass.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnExpandSubclass.Name = "tsrBtnExpandSubclass"
        Me.tsrBtnExpandSubclass.Size = New System.Drawing.Size(60, 22)
        Me.tsrBtnExpandSubclass.Text = "展开子级"
        '
        'tsrBtnCollapseSubclass
        '
        Me.tsrBtnCollapseSubclass.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnCollapseSubclass.Image = CType(resources.GetObject("tsrBtnCollapseSubclass.Image"), System.Drawing.Image)
        Me.tsrBtnCollapseSubclass.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnCollapseSubclass.Name = "tsrBtnCollapseSubclass"
        Me.tsrBtnCollapseSubclass.Size = New System.Drawing.Size(60, 22)
        Me.tsrBtnCollapseSubclass.Text = "收缩子级"
        '
        'tsrBtnExpandAll
        '
        Me.tsrBtnExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnExpandAll.Image = CType(resources.GetObject("tsrBtnExpandAll.Image"), System.Drawing.Image)
        Me.tsrBtnExpandAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnExpandAll.Name = "tsrBtnExpandAll"
        Me.tsrBtnExpandAll.Size = New System.Drawing.Size(60, 22)
        Me.tsrBtnExpandAll.Text = "展开所有"
        '
        'tsrBtnCollapseAll
        '
        Me.tsrBtnCollapseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnCollapseAll.Image = CType(resources.GetObject("tsrBtnCollapseAll.Image"), System.Drawing.Image)
        Me.tsrBtnCollapseAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnCollapseAll.Name = "tsrBtnCollapseAll"
        Me.tsrBtnCollapseAll.Size = New System.Drawing.Size(60, 22)
        Me.tsrBtnCollapseAll.Text = "收缩所有"
        '
        'tsrBtnSumSelection
        '
        Me.tsrBtnSumSelection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnSumSelection.Image = CType(resources.GetObject("tsrBtnSumSelection.Image"), System.Drawing.Image)
        Me.tsrBtnSumSelection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnSumSelection.Name = "tsrBtnSumSelection"
        Me.tsrBtnSumSelection.Size = New System.Drawing.Size(60, 22)
        Me.tsrBtnSumSelection.Text = "汇总选中"
        Me.tsrBtnSumSelection.ToolTipText = "汇总统计当前实物量报表选中的行的工程量，一般用于局部出量"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsrTxtPhysicalTextSearch
        '
        Me.tsrTxtPhysicalTextSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsrTxtPhysicalTextSearch.Name = "tsrTxtPhysicalTextSearch"
        Me.tsrTxtPhysicalTextSearch.Size = New System.Drawing.Size(100, 25)
        '
        'tsrBtnPhysicalTextSearchNext
        '
        Me.tsrBtnPhysicalTextSearchNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnPhysicalTextSearchNext.Image = CType(resources.GetObject("tsrBtnPhysicalTextSearchNext.Image"), System.Drawing.Image)
        Me.tsrBtnPhysicalTextSearchNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnPhysicalTextSearchNext.Name = "tsrBtnPhysicalTextSearchNext"
        Me.tsrBtnPhysicalTextSearchNext.Size = New System.Drawing.Size(72, 22)
        Me.tsrBtnPhysicalTextSearchNext.Text = "查找下一个"
        Me.tsrBtnPhysicalTextSearchNext.ToolTipText = "根据给定的文本值搜索当前实物量报表并定位到指定节点行"
        '
        'rteMultiple
        '
        Me.rteMultiple.Name = "rteMultiple"
        '
        'PhysicalQuantityReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splPhysicalQuantity)
        Me.Name = "PhysicalQuantityReport"
        Me.Size = New System.Drawing.Size(1404, 744)
        Me.splPhysicalQuantity.Panel1.ResumeLayout(False)
        Me.splPhysicalQuantity.Panel2.ResumeLayout(False)
        Me.splPhysicalQuantity.Panel2.PerformLayout()
        CType(Me.splPhysicalQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splPhysicalQuantity.ResumeLayout(False)
        Me.tlpPhysicalLeft.ResumeLayout(False)
        CType(Me.gcComponentProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsrReportCptList.ResumeLayout(False)
        Me.tsrReportCptList.PerformLayout()
        CType(Me.tlPhyiscalQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rimeFormula, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ricboFactor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsPhysicalQuantity.ResumeLayout(False)
        Me.tsrPhysicalReport.ResumeLayout(False)
        Me.tsrPhysicalReport.PerformLayout()
        CType(Me.rteMultiple, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splPhysicalQuantity As System.Windows.Forms.SplitContainer
    Friend WithEvents tlpPhysicalLeft As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tvwReportCptList As NetControlEx.TreeViewEx
    Friend WithEvents gcComponentProperty As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdcPropertyName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcPropertyValue As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents tsrReportCptList As System.Windows.Forms.ToolStrip
    Friend WithEvents tsrBtnLoadCptListBySystem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnLoadCptListByName As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblCptListSearch As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsrTxtReportCptListSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsrBtnSearchNextNode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tvwCheckList As NetControlEx.TreeViewEx
    Friend WithEvents tsrPhysicalReport As System.Windows.Forms.ToolStrip
    Friend WithEvents tsrBtnPhysicalInsert As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnPhysicalDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnPhysicalCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnPhysicalPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrPhysicalSplEdit1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrBtnPhysicalMultipleFill As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnPhysicalReserveFill As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnPhysicalFactorFill As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrPhysicalSplEdit2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrBtnPhysicalPropertyEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrPhysicalSplEdit3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrBtnExpandSubclass As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnCollapseSubclass As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnExpandAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnCollapseAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnSumSelection As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrTxtPhysicalTextSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsrBtnPhysicalTextSearchNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents rteMultiple As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents cmsPhysicalQuantity As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsrMnuPhysicalInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalSplEdit1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrMnuPhysicalMultipleFill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalReserveFill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalFactorFill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalSplEdit2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrMnuPhysicalPropertyEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalSplEdit3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrMnuPhysicalExpandSubclass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalCollapseSubclass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalExpandAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalCollapseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrMnuSumSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlPhyiscalQuantity As DevExpress.XtraTreeList.TreeList
    Friend WithEvents tlcComponentName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcWiringModel As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcWiringCount As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcFormula As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcSubtotal As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcMultiple As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcTotal As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcReserve As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcFactor As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcWiringQuantity As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcUnit As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcRemark As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents rimeFormula As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents ricboFactor As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents tsrMnuCancelSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuPhysicalSplEdit4 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
