Namespace AzControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BillQuotaQuantityReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BillQuotaQuantityReport))
        Me.splBillAndQuota = New System.Windows.Forms.SplitContainer()
        Me.tlBillAndQuota = New DevExpress.XtraTreeList.TreeList()
        Me.tlcItemCode = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcItemName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.metItemName = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.tlcItemUnit = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcItemQuantity = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tlcItemRemark = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.components = New System.ComponentModel.Container()
        Me.cmsBillAndQuota = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsrMnuBillQuotaDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuResetBillCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrMnuCollapseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuExpandAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.sbtnCollapse = New DevExpress.XtraEditors.SimpleButton()
        Me.tsrBillAndQuota = New System.Windows.Forms.ToolStrip()
        Me.tsrBillQuotaDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsrResetBillCode = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrExpandAll = New System.Windows.Forms.ToolStripButton()
        Me.tsrCollapseAll = New System.Windows.Forms.ToolStripButton()
        Me.tacBillAndQuota = New System.Windows.Forms.TabControl()
        Me.tapBillList = New System.Windows.Forms.TabPage()
        Me.splBillContent = New System.Windows.Forms.SplitContainer()
        Me.gcBillItem = New DevExpress.XtraGrid.GridControl()
        Me.gvwBillItem = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcBillItemCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcBillItemName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcBillItemUnit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.pnlBillList = New System.Windows.Forms.Panel()
        Me.txtBillSearchText = New System.Windows.Forms.TextBox()
        Me.lblSearchBill = New System.Windows.Forms.Label()
        Me.lblBillType = New System.Windows.Forms.Label()
        Me.tvwBillList = New NetControlEx.TreeViewEx()
        Me.tapBillContent = New System.Windows.Forms.TabControl()
        Me.tapBillGuid = New System.Windows.Forms.TabPage()
        Me.gcWorkContent = New DevExpress.XtraGrid.GridControl()
        Me.gvwWorkContent = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcWorkContent = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.tapBillCharacter = New System.Windows.Forms.TabPage()
        Me.gcItemCharacter = New DevExpress.XtraGrid.GridControl()
        Me.gvwItemCharacter = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcItemCharacter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.tapQuotaList = New System.Windows.Forms.TabPage()
        Me.gcQuotaItem = New DevExpress.XtraGrid.GridControl()
        Me.gvwQuotaItem = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcQuotaItemCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcQuotaItemName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcQuotaUnit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.pnlQuotaItemAddType = New System.Windows.Forms.Panel()
        Me.radInsertQuota = New System.Windows.Forms.RadioButton()
        Me.radAddQuota = New System.Windows.Forms.RadioButton()
        Me.radReplaceQuota = New System.Windows.Forms.RadioButton()
        Me.lblQuotaItemCallType = New System.Windows.Forms.Label()
        Me.pnlQuotaList = New System.Windows.Forms.Panel()
        Me.txtQuotaSearchText = New System.Windows.Forms.TextBox()
        Me.lblQuotaType = New System.Windows.Forms.Label()
        Me.lblSearchQuota = New System.Windows.Forms.Label()
        Me.tvwQuotaList = New NetControlEx.TreeViewEx()
        Me.grpWorkCharacter = New System.Windows.Forms.GroupBox()
        Me.rtxComponentCharacter = New System.Windows.Forms.RichTextBox()
        CType(Me.splBillAndQuota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splBillAndQuota.Panel1.SuspendLayout()
        Me.splBillAndQuota.Panel2.SuspendLayout()
        Me.splBillAndQuota.SuspendLayout()
        CType(Me.tlBillAndQuota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.metItemName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsBillAndQuota.SuspendLayout()
        Me.tsrBillAndQuota.SuspendLayout()
        Me.tacBillAndQuota.SuspendLayout()
        Me.tapBillList.SuspendLayout()
        CType(Me.splBillContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splBillContent.Panel1.SuspendLayout()
        Me.splBillContent.Panel2.SuspendLayout()
        Me.splBillContent.SuspendLayout()
        CType(Me.gcBillItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwBillItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBillList.SuspendLayout()
        Me.tapBillContent.SuspendLayout()
        Me.tapBillGuid.SuspendLayout()
        CType(Me.gcWorkContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwWorkContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tapBillCharacter.SuspendLayout()
        CType(Me.gcItemCharacter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwItemCharacter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tapQuotaList.SuspendLayout()
        CType(Me.gcQuotaItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwQuotaItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlQuotaItemAddType.SuspendLayout()
        Me.pnlQuotaList.SuspendLayout()
        Me.grpWorkCharacter.SuspendLayout()
        Me.SuspendLayout()
        '
        'splBillAndQuota
        '
        Me.splBillAndQuota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splBillAndQuota.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splBillAndQuota.Location = New System.Drawing.Point(0, 0)
        Me.splBillAndQuota.Margin = New System.Windows.Forms.Padding(0)
        Me.splBillAndQuota.Name = "splBillAndQuota"
        Me.splBillAndQuota.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splBillAndQuota.Panel1
        '
        Me.splBillAndQuota.Panel1.AutoScroll = True
        Me.splBillAndQuota.Panel1.Controls.Add(Me.tlBillAndQuota)
        Me.splBillAndQuota.Panel1.Controls.Add(Me.sbtnCollapse)
        Me.splBillAndQuota.Panel1.Controls.Add(Me.tsrBillAndQuota)
        Me.splBillAndQuota.Panel1.Text = "Panel1"
        '
        'splBillAndQuota.Panel2
        '
        Me.splBillAndQuota.Panel2.AutoScroll = True
        Me.splBillAndQuota.Panel2.Controls.Add(Me.tacBillAndQuota)
        Me.splBillAndQuota.Panel2.Controls.Add(Me.grpWorkCharacter)
        Me.splBillAndQuota.Panel2.Text = "Panel2"
        Me.splBillAndQuota.Size = New System.Drawing.Size(1413, 649)
        Me.splBillAndQuota.SplitterDistance = 367
        Me.splBillAndQuota.TabIndex = 33
        Me.splBillAndQuota.Text = "SplitContainerControl1"
        '
        'tlBillAndQuota
        '
        Me.tlBillAndQuota.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.tlcItemCode, Me.tlcItemName, Me.tlcItemUnit, Me.tlcItemQuantity, Me.tlcItemRemark})
        Me.tlBillAndQuota.ContextMenuStrip = Me.cmsBillAndQuota
        Me.tlBillAndQuota.Cursor = System.Windows.Forms.Cursors.Default
        Me.tlBillAndQuota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlBillAndQuota.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tlBillAndQuota.IndicatorWidth = 35
        Me.tlBillAndQuota.Location = New System.Drawing.Point(0, 25)
        Me.tlBillAndQuota.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tlBillAndQuota.LookAndFeel.UseWindowsXPTheme = True
        Me.tlBillAndQuota.Name = "tlBillAndQuota"
        Me.tlBillAndQuota.OptionsSelection.MultiSelect = True
        Me.tlBillAndQuota.OptionsSelection.SelectNodesOnRightClick = True
        Me.tlBillAndQuota.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.metItemName})
        Me.tlBillAndQuota.Size = New System.Drawing.Size(1413, 330)
        Me.tlBillAndQuota.TabIndex = 31
        '
        'tlcItemCode
        '
        Me.tlcItemCode.Caption = "项目编码"
        Me.tlcItemCode.FieldName = "ItemCode"
        Me.tlcItemCode.Name = "tlcItemCode"
        Me.tlcItemCode.OptionsColumn.AllowEdit = False
        Me.tlcItemCode.OptionsColumn.AllowSort = False
        Me.tlcItemCode.OptionsColumn.FixedWidth = True
        Me.tlcItemCode.Visible = True
        Me.tlcItemCode.VisibleIndex = 0
        Me.tlcItemCode.Width = 150
        '
        'tlcItemName
        '
        Me.tlcItemName.Caption = "项目名称"
        Me.tlcItemName.ColumnEdit = Me.metItemName
        Me.tlcItemName.FieldName = "ItemName"
        Me.tlcItemName.MinWidth = 150
        Me.tlcItemName.Name = "tlcItemName"
        Me.tlcItemName.OptionsColumn.AllowEdit = False
        Me.tlcItemName.OptionsColumn.AllowSort = False
        Me.tlcItemName.Visible = True
        Me.tlcItemName.VisibleIndex = 1
        Me.tlcItemName.Width = 702
        '
        'metItemName
        '
        Me.metItemName.Name = "metItemName"
        '
        'tlcItemUnit
        '
        Me.tlcItemUnit.Caption = "单位"
        Me.tlcItemUnit.FieldName = "ItemUnit"
        Me.tlcItemUnit.Name = "tlcItemUnit"
        Me.tlcItemUnit.OptionsColumn.AllowEdit = False
        Me.tlcItemUnit.OptionsColumn.AllowSort = False
        Me.tlcItemUnit.OptionsColumn.FixedWidth = True
        Me.tlcItemUnit.Visible = True
        Me.tlcItemUnit.VisibleIndex = 2
        Me.tlcItemUnit.Width = 80
        '
        'tlcItemQuantity
        '
        Me.tlcItemQuantity.Caption = "工程量"
        Me.tlcItemQuantity.FieldName = "ItemQuantity"
        Me.tlcItemQuantity.Name = "tlcItemQuantity"
        Me.tlcItemQuantity.OptionsColumn.AllowEdit = False
        Me.tlcItemQuantity.OptionsColumn.AllowSort = False
        Me.tlcItemQuantity.OptionsColumn.FixedWidth = True
        Me.tlcItemQuantity.Visible = True
        Me.tlcItemQuantity.VisibleIndex = 3
        Me.tlcItemQuantity.Width = 80
        '
        'tlcItemRemark
        '
        Me.tlcItemRemark.Caption = "备注"
        Me.tlcItemRemark.FieldName = "Remark"
        Me.tlcItemRemark.MinWidth = 80
        Me.tlcItemRemark.Name = "tlcItemRemark"
        Me.tlcItemRemark.OptionsColumn.AllowEdit = False
        Me.tlcItemRemark.OptionsColumn.AllowSort = False
        Me.tlcItemRemark.Visible = True
        Me.tlcItemRemark.VisibleIndex = 4
        Me.tlcItemRemark.Width = 382
        '
        'cmsBillAndQuota
        '
        Me.cmsBillAndQuota.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrMnuBillQuotaDelete, Me.tsrMnuResetBillCode, Me.ToolStripSeparator9, Me.tsrMnuCollapseAll, Me.tsrMnuExpandAll})
        Me.cmsBillAndQuota.Name = "cmsBillAndQuota"
        Me.cmsBillAndQuota.Size = New System.Drawing.Size(125, 98)
        '
        'tsrMnuBillQuotaDelete
        '
        Me.tsrMnuBillQuotaDelete.Name = "tsrMnuBillQuotaDelete"
        Me.tsrMnuBillQuotaDelete.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuBillQuotaDelete.Text = "删除"
        '
        'tsrMnuResetBillCode
        '
        Me.tsrMnuResetBillCode.Name = "tsrMnuResetBillCode"
        Me.tsrMnuResetBillCode.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuResetBillCode.Text = "重置编码"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(121, 6)
        '
        'tsrMnuCollapseAll
        '
        Me.tsrMnuCollapseAll.Name = "tsrMnuCollapseAll"
        Me.tsrMnuCollapseAll.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuCollapseAll.Text = "收缩所有"
        '
        'tsrMnuExpandAll
        '
        Me.tsrMnuExpandAll.Name = "tsrMnuExpandAll"
        Me.tsrMnuExpandAll.Size = New System.Drawing.Size(124, 22)
        Me.tsrMnuExpandAll.Text = "展开所有"
        '
        'sbtnCollapse
        '
        Me.sbtnCollapse.Appearance.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbtnCollapse.Appearance.Options.UseFont = True
        Me.sbtnCollapse.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.sbtnCollapse.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.sbtnCollapse.Location = New System.Drawing.Point(0, 355)
        Me.sbtnCollapse.Name = "sbtnCollapse"
        Me.sbtnCollapse.Size = New System.Drawing.Size(1413, 12)
        Me.sbtnCollapse.TabIndex = 33
        Me.sbtnCollapse.Text = "∨"
        '
        'tsrBillAndQuota
        '
        Me.tsrBillAndQuota.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.tsrBillAndQuota.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrBillQuotaDelete, Me.tsrResetBillCode, Me.ToolStripSeparator10, Me.tsrExpandAll, Me.tsrCollapseAll})
        Me.tsrBillAndQuota.Location = New System.Drawing.Point(0, 0)
        Me.tsrBillAndQuota.Name = "tsrBillAndQuota"
        Me.tsrBillAndQuota.Size = New System.Drawing.Size(1413, 25)
        Me.tsrBillAndQuota.TabIndex = 30
        Me.tsrBillAndQuota.Text = "ToolStrip1"
        '
        'tsrBillQuotaDelete
        '
        Me.tsrBillQuotaDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBillQuotaDelete.Image = CType(resources.GetObject("tsrBillQuotaDelete.Image"), System.Drawing.Image)
        Me.tsrBillQuotaDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBillQuotaDelete.Name = "tsrBillQuotaDelete"
        Me.tsrBillQuotaDelete.Size = New System.Drawing.Size(36, 22)
        Me.tsrBillQuotaDelete.Text = "删除"
        Me.tsrBillQuotaDelete.ToolTipText = "删除选定的定额项目"
        '
        'tsrResetBillCode
        '
        Me.tsrResetBillCode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrResetBillCode.Image = CType(resources.GetObject("tsrResetBillCode.Image"), System.Drawing.Image)
        Me.tsrResetBillCode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrResetBillCode.Name = "tsrResetBillCode"
        Me.tsrResetBillCode.Size = New System.Drawing.Size(60, 22)
        Me.tsrResetBillCode.Text = "重置编码"
        Me.tsrResetBillCode.ToolTipText = "重新排列当前分项工程的清单编号"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'tsrExpandAll
        '
        Me.tsrExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrExpandAll.Image = CType(resources.GetObject("tsrExpandAll.Image"), System.Drawing.Image)
        Me.tsrExpandAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrExpandAll.Name = "tsrExpandAll"
        Me.tsrExpandAll.Size = New System.Drawing.Size(60, 22)
        Me.tsrExpandAll.Text = "展开所有"
        Me.tsrExpandAll.ToolTipText = "展开所有的清单项目节点"
        '
        'tsrCollapseAll
        '
        Me.tsrCollapseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrCollapseAll.Image = CType(resources.GetObject("tsrCollapseAll.Image"), System.Drawing.Image)
        Me.tsrCollapseAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrCollapseAll.Name = "tsrCollapseAll"
        Me.tsrCollapseAll.Size = New System.Drawing.Size(60, 22)
        Me.tsrCollapseAll.Text = "收缩所有"
        Me.tsrCollapseAll.ToolTipText = "收缩所有的清单项目节点"
        '
        'tacBillAndQuota
        '
        Me.tacBillAndQuota.Controls.Add(Me.tapBillList)
        Me.tacBillAndQuota.Controls.Add(Me.tapQuotaList)
        Me.tacBillAndQuota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tacBillAndQuota.Location = New System.Drawing.Point(0, 0)
        Me.tacBillAndQuota.Margin = New System.Windows.Forms.Padding(0)
        Me.tacBillAndQuota.Name = "tacBillAndQuota"
        Me.tacBillAndQuota.Padding = New System.Drawing.Point(0, 0)
        Me.tacBillAndQuota.SelectedIndex = 0
        Me.tacBillAndQuota.Size = New System.Drawing.Size(1222, 278)
        Me.tacBillAndQuota.TabIndex = 31
        '
        'tapBillList
        '
        Me.tapBillList.Controls.Add(Me.splBillContent)
        Me.tapBillList.Location = New System.Drawing.Point(4, 22)
        Me.tapBillList.Name = "tapBillList"
        Me.tapBillList.Padding = New System.Windows.Forms.Padding(3)
        Me.tapBillList.Size = New System.Drawing.Size(1214, 252)
        Me.tapBillList.TabIndex = 0
        Me.tapBillList.Text = "清单导航"
        Me.tapBillList.UseVisualStyleBackColor = True
        '
        'splBillContent
        '
        Me.splBillContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splBillContent.Location = New System.Drawing.Point(3, 3)
        Me.splBillContent.Name = "splBillContent"
        '
        'splBillContent.Panel1
        '
        Me.splBillContent.Panel1.Controls.Add(Me.gcBillItem)
        Me.splBillContent.Panel1.Controls.Add(Me.pnlBillList)
        '
        'splBillContent.Panel2
        '
        Me.splBillContent.Panel2.Controls.Add(Me.tapBillContent)
        Me.splBillContent.Size = New System.Drawing.Size(1208, 246)
        Me.splBillContent.SplitterDistance = 895
        Me.splBillContent.SplitterWidth = 1
        Me.splBillContent.TabIndex = 30
        '
        'gcBillItem
        '
        Me.gcBillItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcBillItem.Location = New System.Drawing.Point(221, 0)
        Me.gcBillItem.MainView = Me.gvwBillItem
        Me.gcBillItem.Name = "gcBillItem"
        Me.gcBillItem.Size = New System.Drawing.Size(674, 246)
        Me.gcBillItem.TabIndex = 1
        Me.gcBillItem.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwBillItem})
        '
        'gvwBillItem
        '
        Me.gvwBillItem.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcBillItemCode, Me.gdcBillItemName, Me.gdcBillItemUnit})
        Me.gvwBillItem.GridControl = Me.gcBillItem
        Me.gvwBillItem.IndicatorWidth = 45
        Me.gvwBillItem.Name = "gvwBillItem"
        Me.gvwBillItem.OptionsCustomization.AllowColumnMoving = False
        Me.gvwBillItem.OptionsCustomization.AllowFilter = False
        Me.gvwBillItem.OptionsCustomization.AllowGroup = False
        Me.gvwBillItem.OptionsCustomization.AllowSort = False
        Me.gvwBillItem.OptionsView.ShowGroupPanel = False
        '
        'gdcBillItemCode
        '
        Me.gdcBillItemCode.Caption = "编号"
        Me.gdcBillItemCode.FieldName = "ItemCode"
        Me.gdcBillItemCode.Name = "gdcBillItemCode"
        Me.gdcBillItemCode.OptionsColumn.AllowEdit = False
        Me.gdcBillItemCode.Visible = True
        Me.gdcBillItemCode.VisibleIndex = 0
        Me.gdcBillItemCode.Width = 122
        '
        'gdcBillItemName
        '
        Me.gdcBillItemName.Caption = "名称"
        Me.gdcBillItemName.FieldName = "ItemName"
        Me.gdcBillItemName.Name = "gdcBillItemName"
        Me.gdcBillItemName.OptionsColumn.AllowEdit = False
        Me.gdcBillItemName.Visible = True
        Me.gdcBillItemName.VisibleIndex = 1
        Me.gdcBillItemName.Width = 461
        '
        'gdcBillItemUnit
        '
        Me.gdcBillItemUnit.Caption = "单位"
        Me.gdcBillItemUnit.FieldName = "Unit"
        Me.gdcBillItemUnit.Name = "gdcBillItemUnit"
        Me.gdcBillItemUnit.OptionsColumn.AllowEdit = False
        Me.gdcBillItemUnit.OptionsColumn.FixedWidth = True
        Me.gdcBillItemUnit.Visible = True
        Me.gdcBillItemUnit.VisibleIndex = 2
        Me.gdcBillItemUnit.Width = 74
        '
        'pnlBillList
        '
        Me.pnlBillList.Controls.Add(Me.txtBillSearchText)
        Me.pnlBillList.Controls.Add(Me.lblSearchBill)
        Me.pnlBillList.Controls.Add(Me.lblBillType)
        Me.pnlBillList.Controls.Add(Me.tvwBillList)
        Me.pnlBillList.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBillList.Location = New System.Drawing.Point(0, 0)
        Me.pnlBillList.Name = "pnlBillList"
        Me.pnlBillList.Size = New System.Drawing.Size(221, 246)
        Me.pnlBillList.TabIndex = 0
        '
        'txtBillSearchText
        '
        Me.txtBillSearchText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBillSearchText.Location = New System.Drawing.Point(40, 223)
        Me.txtBillSearchText.Name = "txtBillSearchText"
        Me.txtBillSearchText.Size = New System.Drawing.Size(178, 21)
        Me.txtBillSearchText.TabIndex = 3
        '
        'lblSearchBill
        '
        Me.lblSearchBill.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSearchBill.AutoSize = True
        Me.lblSearchBill.Location = New System.Drawing.Point(3, 227)
        Me.lblSearchBill.Name = "lblSearchBill"
        Me.lblSearchBill.Size = New System.Drawing.Size(41, 12)
        Me.lblSearchBill.TabIndex = 2
        Me.lblSearchBill.Text = "查找："
        '
        'lblBillType
        '
        Me.lblBillType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblBillType.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBillType.Location = New System.Drawing.Point(0, 0)
        Me.lblBillType.Name = "lblBillType"
        Me.lblBillType.Size = New System.Drawing.Size(221, 19)
        Me.lblBillType.TabIndex = 4
        Me.lblBillType.Text = "全国(2013)"
        Me.lblBillType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tvwBillList
        '
        Me.tvwBillList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwBillList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvwBillList.ForeColor = System.Drawing.Color.Black
        Me.tvwBillList.IsRaiseDoubleClick = True
        Me.tvwBillList.IsSelectNodeOnRightClick = False
        Me.tvwBillList.Location = New System.Drawing.Point(0, 19)
        Me.tvwBillList.Name = "tvwBillList"
        Me.tvwBillList.Size = New System.Drawing.Size(221, 201)
        Me.tvwBillList.TabIndex = 1
        '
        'tapBillContent
        '
        Me.tapBillContent.Controls.Add(Me.tapBillGuid)
        Me.tapBillContent.Controls.Add(Me.tapBillCharacter)
        Me.tapBillContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tapBillContent.Location = New System.Drawing.Point(0, 0)
        Me.tapBillContent.Name = "tapBillContent"
        Me.tapBillContent.SelectedIndex = 0
        Me.tapBillContent.Size = New System.Drawing.Size(312, 246)
        Me.tapBillContent.TabIndex = 0
        '
        'tapBillGuid
        '
        Me.tapBillGuid.Controls.Add(Me.gcWorkContent)
        Me.tapBillGuid.Location = New System.Drawing.Point(4, 22)
        Me.tapBillGuid.Name = "tapBillGuid"
        Me.tapBillGuid.Padding = New System.Windows.Forms.Padding(3)
        Me.tapBillGuid.Size = New System.Drawing.Size(304, 220)
        Me.tapBillGuid.TabIndex = 0
        Me.tapBillGuid.Text = "工作内容"
        Me.tapBillGuid.UseVisualStyleBackColor = True
        '
        'gcWorkContent
        '
        Me.gcWorkContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcWorkContent.Location = New System.Drawing.Point(3, 3)
        Me.gcWorkContent.MainView = Me.gvwWorkContent
        Me.gcWorkContent.Margin = New System.Windows.Forms.Padding(0)
        Me.gcWorkContent.Name = "gcWorkContent"
        Me.gcWorkContent.Size = New System.Drawing.Size(298, 214)
        Me.gcWorkContent.TabIndex = 0
        Me.gcWorkContent.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwWorkContent})
        '
        'gvwWorkContent
        '
        Me.gvwWorkContent.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcWorkContent})
        Me.gvwWorkContent.GridControl = Me.gcWorkContent
        Me.gvwWorkContent.IndicatorWidth = 35
        Me.gvwWorkContent.Name = "gvwWorkContent"
        Me.gvwWorkContent.OptionsCustomization.AllowColumnMoving = False
        Me.gvwWorkContent.OptionsCustomization.AllowFilter = False
        Me.gvwWorkContent.OptionsCustomization.AllowGroup = False
        Me.gvwWorkContent.OptionsCustomization.AllowSort = False
        Me.gvwWorkContent.OptionsView.ShowColumnHeaders = False
        Me.gvwWorkContent.OptionsView.ShowGroupPanel = False
        '
        'gdcWorkContent
        '
        Me.gdcWorkContent.Caption = "工作内容"
        Me.gdcWorkContent.FieldName = "Column"
        Me.gdcWorkContent.Name = "gdcWorkContent"
        Me.gdcWorkContent.OptionsColumn.AllowEdit = False
        Me.gdcWorkContent.Visible = True
        Me.gdcWorkContent.VisibleIndex = 0
        '
        'tapBillCharacter
        '
        Me.tapBillCharacter.Controls.Add(Me.gcItemCharacter)
        Me.tapBillCharacter.Location = New System.Drawing.Point(4, 22)
        Me.tapBillCharacter.Name = "tapBillCharacter"
        Me.tapBillCharacter.Padding = New System.Windows.Forms.Padding(3)
        Me.tapBillCharacter.Size = New System.Drawing.Size(304, 220)
        Me.tapBillCharacter.TabIndex = 1
        Me.tapBillCharacter.Text = "项目特征"
        Me.tapBillCharacter.UseVisualStyleBackColor = True
        '
        'gcItemCharacter
        '
        Me.gcItemCharacter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcItemCharacter.Location = New System.Drawing.Point(3, 3)
        Me.gcItemCharacter.MainView = Me.gvwItemCharacter
        Me.gcItemCharacter.Margin = New System.Windows.Forms.Padding(0)
        Me.gcItemCharacter.Name = "gcItemCharacter"
        Me.gcItemCharacter.Size = New System.Drawing.Size(298, 214)
        Me.gcItemCharacter.TabIndex = 0
        Me.gcItemCharacter.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwItemCharacter})
        '
        'gvwItemCharacter
        '
        Me.gvwItemCharacter.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcItemCharacter})
        Me.gvwItemCharacter.GridControl = Me.gcItemCharacter
        Me.gvwItemCharacter.IndicatorWidth = 35
        Me.gvwItemCharacter.Name = "gvwItemCharacter"
        Me.gvwItemCharacter.OptionsCustomization.AllowColumnMoving = False
        Me.gvwItemCharacter.OptionsCustomization.AllowFilter = False
        Me.gvwItemCharacter.OptionsCustomization.AllowGroup = False
        Me.gvwItemCharacter.OptionsCustomization.AllowSort = False
        Me.gvwItemCharacter.OptionsView.ShowColumnHeaders = False
        Me.gvwItemCharacter.OptionsView.ShowGroupPanel = False
        '
        'gdcItemCharacter
        '
        Me.gdcItemCharacter.Caption = "工作特征"
        Me.gdcItemCharacter.FieldName = "Column"
        Me.gdcItemCharacter.Name = "gdcItemCharacter"
        Me.gdcItemCharacter.OptionsColumn.AllowEdit = False
        Me.gdcItemCharacter.Visible = True
        Me.gdcItemCharacter.VisibleIndex = 0
        '
        'tapQuotaList
        '
        Me.tapQuotaList.Controls.Add(Me.gcQuotaItem)
        Me.tapQuotaList.Controls.Add(Me.pnlQuotaItemAddType)
        Me.tapQuotaList.Controls.Add(Me.pnlQuotaList)
        Me.tapQuotaList.Location = New System.Drawing.Point(4, 22)
        Me.tapQuotaList.Name = "tapQuotaList"
        Me.tapQuotaList.Padding = New System.Windows.Forms.Padding(3)
        Me.tapQuotaList.Size = New System.Drawing.Size(1214, 252)
        Me.tapQuotaList.TabIndex = 1
        Me.tapQuotaList.Text = "定额导航"
        Me.tapQuotaList.UseVisualStyleBackColor = True
        '
        'gcQuotaItem
        '
        Me.gcQuotaItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcQuotaItem.Location = New System.Drawing.Point(224, 3)
        Me.gcQuotaItem.MainView = Me.gvwQuotaItem
        Me.gcQuotaItem.Name = "gcQuotaItem"
        Me.gcQuotaItem.Size = New System.Drawing.Size(987, 220)
        Me.gcQuotaItem.TabIndex = 4
        Me.gcQuotaItem.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwQuotaItem})
        '
        'gvwQuotaItem
        '
        Me.gvwQuotaItem.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcQuotaItemCode, Me.gdcQuotaItemName, Me.gdcQuotaUnit})
        Me.gvwQuotaItem.GridControl = Me.gcQuotaItem
        Me.gvwQuotaItem.IndicatorWidth = 45
        Me.gvwQuotaItem.Name = "gvwQuotaItem"
        Me.gvwQuotaItem.OptionsCustomization.AllowColumnMoving = False
        Me.gvwQuotaItem.OptionsCustomization.AllowFilter = False
        Me.gvwQuotaItem.OptionsCustomization.AllowGroup = False
        Me.gvwQuotaItem.OptionsCustomization.AllowSort = False
        Me.gvwQuotaItem.OptionsView.ShowGroupPanel = False
        '
        'gdcQuotaItemCode
        '
        Me.gdcQuotaItemCode.Caption = "编号"
        Me.gdcQuotaItemCode.FieldName = "ItemCode"
        Me.gdcQuotaItemCode.Name = "gdcQuotaItemCode"
        Me.gdcQuotaItemCode.OptionsColumn.AllowEdit = False
        Me.gdcQuotaItemCode.Visible = True
        Me.gdcQuotaItemCode.VisibleIndex = 0
        Me.gdcQuotaItemCode.Width = 122
        '
        'gdcQuotaItemName
        '
        Me.gdcQuotaItemName.Caption = "名称"
        Me.gdcQuotaItemName.FieldName = "ItemName"
        Me.gdcQuotaItemName.Name = "gdcQuotaItemName"
        Me.gdcQuotaItemName.OptionsColumn.AllowEdit = False
        Me.gdcQuotaItemName.Visible = True
        Me.gdcQuotaItemName.VisibleIndex = 1
        Me.gdcQuotaItemName.Width = 772
        '
        'gdcQuotaUnit
        '
        Me.gdcQuotaUnit.Caption = "单位"
        Me.gdcQuotaUnit.FieldName = "Unit"
        Me.gdcQuotaUnit.Name = "gdcQuotaUnit"
        Me.gdcQuotaUnit.OptionsColumn.AllowEdit = False
        Me.gdcQuotaUnit.Visible = True
        Me.gdcQuotaUnit.VisibleIndex = 2
        '
        'pnlQuotaItemAddType
        '
        Me.pnlQuotaItemAddType.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlQuotaItemAddType.Controls.Add(Me.radInsertQuota)
        Me.pnlQuotaItemAddType.Controls.Add(Me.radAddQuota)
        Me.pnlQuotaItemAddType.Controls.Add(Me.radReplaceQuota)
        Me.pnlQuotaItemAddType.Controls.Add(Me.lblQuotaItemCallType)
        Me.pnlQuotaItemAddType.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlQuotaItemAddType.Location = New System.Drawing.Point(224, 223)
        Me.pnlQuotaItemAddType.Name = "pnlQuotaItemAddType"
        Me.pnlQuotaItemAddType.Size = New System.Drawing.Size(987, 26)
        Me.pnlQuotaItemAddType.TabIndex = 0
        '
        'radInsertQuota
        '
        Me.radInsertQuota.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radInsertQuota.AutoSize = True
        Me.radInsertQuota.Location = New System.Drawing.Point(129, 8)
        Me.radInsertQuota.Name = "radInsertQuota"
        Me.radInsertQuota.Size = New System.Drawing.Size(47, 16)
        Me.radInsertQuota.TabIndex = 50
        Me.radInsertQuota.Text = "插入"
        Me.radInsertQuota.UseVisualStyleBackColor = True
        '
        'radAddQuota
        '
        Me.radAddQuota.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radAddQuota.AutoSize = True
        Me.radAddQuota.Checked = True
        Me.radAddQuota.Location = New System.Drawing.Point(73, 8)
        Me.radAddQuota.Name = "radAddQuota"
        Me.radAddQuota.Size = New System.Drawing.Size(47, 16)
        Me.radAddQuota.TabIndex = 49
        Me.radAddQuota.TabStop = True
        Me.radAddQuota.Text = "增加"
        Me.radAddQuota.UseVisualStyleBackColor = True
        '
        'radReplaceQuota
        '
        Me.radReplaceQuota.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radReplaceQuota.AutoSize = True
        Me.radReplaceQuota.Location = New System.Drawing.Point(185, 8)
        Me.radReplaceQuota.Name = "radReplaceQuota"
        Me.radReplaceQuota.Size = New System.Drawing.Size(47, 16)
        Me.radReplaceQuota.TabIndex = 48
        Me.radReplaceQuota.Text = "替换"
        Me.radReplaceQuota.UseVisualStyleBackColor = True
        '
        'lblQuotaItemCallType
        '
        Me.lblQuotaItemCallType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblQuotaItemCallType.AutoSize = True
        Me.lblQuotaItemCallType.Location = New System.Drawing.Point(9, 9)
        Me.lblQuotaItemCallType.Name = "lblQuotaItemCallType"
        Me.lblQuotaItemCallType.Size = New System.Drawing.Size(65, 12)
        Me.lblQuotaItemCallType.TabIndex = 47
        Me.lblQuotaItemCallType.Text = "调用方式："
        '
        'pnlQuotaList
        '
        Me.pnlQuotaList.Controls.Add(Me.txtQuotaSearchText)
        Me.pnlQuotaList.Controls.Add(Me.lblQuotaType)
        Me.pnlQuotaList.Controls.Add(Me.lblSearchQuota)
        Me.pnlQuotaList.Controls.Add(Me.tvwQuotaList)
        Me.pnlQuotaList.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlQuotaList.Location = New System.Drawing.Point(3, 3)
        Me.pnlQuotaList.Name = "pnlQuotaList"
        Me.pnlQuotaList.Size = New System.Drawing.Size(221, 246)
        Me.pnlQuotaList.TabIndex = 3
        '
        'txtQuotaSearchText
        '
        Me.txtQuotaSearchText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuotaSearchText.Location = New System.Drawing.Point(40, 223)
        Me.txtQuotaSearchText.Name = "txtQuotaSearchText"
        Me.txtQuotaSearchText.Size = New System.Drawing.Size(178, 21)
        Me.txtQuotaSearchText.TabIndex = 5
        Me.txtQuotaSearchText.Tag = "69"
        '
        'lblQuotaType
        '
        Me.lblQuotaType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblQuotaType.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblQuotaType.Location = New System.Drawing.Point(0, 0)
        Me.lblQuotaType.Name = "lblQuotaType"
        Me.lblQuotaType.Size = New System.Drawing.Size(221, 19)
        Me.lblQuotaType.TabIndex = 7
        Me.lblQuotaType.Text = "福建(2012)"
        Me.lblQuotaType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSearchQuota
        '
        Me.lblSearchQuota.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSearchQuota.AutoSize = True
        Me.lblSearchQuota.Location = New System.Drawing.Point(3, 227)
        Me.lblSearchQuota.Name = "lblSearchQuota"
        Me.lblSearchQuota.Size = New System.Drawing.Size(41, 12)
        Me.lblSearchQuota.TabIndex = 4
        Me.lblSearchQuota.Text = "查找："
        '
        'tvwQuotaList
        '
        Me.tvwQuotaList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwQuotaList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvwQuotaList.ForeColor = System.Drawing.Color.Black
        Me.tvwQuotaList.IsRaiseDoubleClick = True
        Me.tvwQuotaList.IsSelectNodeOnRightClick = False
        Me.tvwQuotaList.Location = New System.Drawing.Point(0, 19)
        Me.tvwQuotaList.Name = "tvwQuotaList"
        Me.tvwQuotaList.Size = New System.Drawing.Size(221, 201)
        Me.tvwQuotaList.TabIndex = 6
        Me.tvwQuotaList.Tag = "110"
        '
        'grpWorkCharacter
        '
        Me.grpWorkCharacter.Controls.Add(Me.rtxComponentCharacter)
        Me.grpWorkCharacter.Dock = System.Windows.Forms.DockStyle.Right
        Me.grpWorkCharacter.Location = New System.Drawing.Point(1222, 0)
        Me.grpWorkCharacter.Name = "grpWorkCharacter"
        Me.grpWorkCharacter.Size = New System.Drawing.Size(191, 278)
        Me.grpWorkCharacter.TabIndex = 30
        Me.grpWorkCharacter.TabStop = False
        Me.grpWorkCharacter.Text = "工作特征"
        '
        'rtxComponentCharacter
        '
        Me.rtxComponentCharacter.BackColor = System.Drawing.Color.White
        Me.rtxComponentCharacter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxComponentCharacter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxComponentCharacter.Location = New System.Drawing.Point(3, 17)
        Me.rtxComponentCharacter.Name = "rtxComponentCharacter"
        Me.rtxComponentCharacter.ReadOnly = True
        Me.rtxComponentCharacter.Size = New System.Drawing.Size(185, 258)
        Me.rtxComponentCharacter.TabIndex = 30
        Me.rtxComponentCharacter.Text = ""
        '
        'BillQuotaQuantityReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splBillAndQuota)
        Me.Name = "BillQuotaQuantityReport"
        Me.Size = New System.Drawing.Size(1413, 649)
        Me.splBillAndQuota.Panel1.ResumeLayout(False)
        Me.splBillAndQuota.Panel1.PerformLayout()
        Me.splBillAndQuota.Panel2.ResumeLayout(False)
        CType(Me.splBillAndQuota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splBillAndQuota.ResumeLayout(False)
        CType(Me.tlBillAndQuota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.metItemName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsBillAndQuota.ResumeLayout(False)
        Me.tsrBillAndQuota.ResumeLayout(False)
        Me.tsrBillAndQuota.PerformLayout()
        Me.tacBillAndQuota.ResumeLayout(False)
        Me.tapBillList.ResumeLayout(False)
        Me.splBillContent.Panel1.ResumeLayout(False)
        Me.splBillContent.Panel2.ResumeLayout(False)
        CType(Me.splBillContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splBillContent.ResumeLayout(False)
        CType(Me.gcBillItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwBillItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBillList.ResumeLayout(False)
        Me.pnlBillList.PerformLayout()
        Me.tapBillContent.ResumeLayout(False)
        Me.tapBillGuid.ResumeLayout(False)
        CType(Me.gcWorkContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwWorkContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tapBillCharacter.ResumeLayout(False)
        CType(Me.gcItemCharacter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwItemCharacter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tapQuotaList.ResumeLayout(False)
        CType(Me.gcQuotaItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwQuotaItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlQuotaItemAddType.ResumeLayout(False)
        Me.pnlQuotaItemAddType.PerformLayout()
        Me.pnlQuotaList.ResumeLayout(False)
        Me.pnlQuotaList.PerformLayout()
        Me.grpWorkCharacter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splBillAndQuota As System.Windows.Forms.SplitContainer
    Friend WithEvents sbtnCollapse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tlBillAndQuota As DevExpress.XtraTreeList.TreeList
    Friend WithEvents tlcItemCode As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcItemName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents metItemName As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents tlcItemUnit As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcItemQuantity As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tlcItemRemark As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cmsBillAndQuota As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsrMnuBillQuotaDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuResetBillCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrMnuCollapseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrMnuExpandAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsrBillAndQuota As System.Windows.Forms.ToolStrip
    Friend WithEvents tsrBillQuotaDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrResetBillCode As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsrExpandAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrCollapseAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tacBillAndQuota As System.Windows.Forms.TabControl
    Friend WithEvents tapBillList As System.Windows.Forms.TabPage
    Friend WithEvents splBillContent As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlBillList As System.Windows.Forms.Panel
    Friend WithEvents txtBillSearchText As System.Windows.Forms.TextBox
    Friend WithEvents lblSearchBill As System.Windows.Forms.Label
    Friend WithEvents lblBillType As System.Windows.Forms.Label
    Friend WithEvents tvwBillList As NetControlEx.TreeViewEx
    Friend WithEvents tapBillContent As System.Windows.Forms.TabControl
    Friend WithEvents tapBillGuid As System.Windows.Forms.TabPage
    Friend WithEvents tapQuotaList As System.Windows.Forms.TabPage
    Friend WithEvents pnlQuotaItemAddType As System.Windows.Forms.Panel
    Friend WithEvents radAddQuota As System.Windows.Forms.RadioButton
    Friend WithEvents radReplaceQuota As System.Windows.Forms.RadioButton
    Friend WithEvents lblQuotaItemCallType As System.Windows.Forms.Label
    Friend WithEvents pnlQuotaList As System.Windows.Forms.Panel
    Friend WithEvents txtQuotaSearchText As System.Windows.Forms.TextBox
    Friend WithEvents lblQuotaType As System.Windows.Forms.Label
    Friend WithEvents lblSearchQuota As System.Windows.Forms.Label
    Friend WithEvents tvwQuotaList As NetControlEx.TreeViewEx
    Friend WithEvents grpWorkCharacter As System.Windows.Forms.GroupBox
    Friend WithEvents rtxComponentCharacter As System.Windows.Forms.RichTextBox
    Friend WithEvents gcBillItem As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwBillItem As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdcBillItemCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcBillItemName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcBillItemUnit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents tapBillCharacter As System.Windows.Forms.TabPage
    Friend WithEvents gcWorkContent As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwWorkContent As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcItemCharacter As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwItemCharacter As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcQuotaItem As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwQuotaItem As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdcQuotaItemCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcQuotaItemName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcQuotaUnit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcWorkContent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcItemCharacter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents radInsertQuota As System.Windows.Forms.RadioButton

End Class
End Namespace
