Namespace AzControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlumbingParameterEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlumbingParameterEdit))
        Me.gcConduitConnectType = New DevExpress.XtraGrid.GridControl()
        Me.gvwConduitConnectMaterial = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcSizeRange = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcConnectType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cboConnectType = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.beSizeRange = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.tacPlumbingParam = New System.Windows.Forms.TabControl()
        Me.tapConduitDiameter = New System.Windows.Forms.TabPage()
        Me.gcConduitDiameter = New DevExpress.XtraGrid.GridControl()
        Me.gvwConduitDiameter = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcNormalDiameter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcOutsideDiameter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.lblTip = New System.Windows.Forms.Label()
        Me.tapConduitHanger = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tvwConduitHanger = New NetControlEx.TreeViewEx()
        Me.gcConduitHanger = New DevExpress.XtraGrid.GridControl()
        Me.gvwConduitHanger = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcConduitHangerDiameter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcConduitHangerFactor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.tapConduitConnectType = New System.Windows.Forms.TabPage()
        Me.splConduitConnect = New System.Windows.Forms.SplitContainer()
        Me.tvwConduitConnect = New NetControlEx.TreeViewEx()
        Me.tsrConduitConnect = New System.Windows.Forms.ToolStrip()
        Me.tsrBtnAddConduitConnect = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnDeleteConduitConnect = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnConduitConnectRename = New System.Windows.Forms.ToolStripButton()
        Me.tapConduitInsulation = New System.Windows.Forms.TabPage()
        Me.gcConduitInsulateThickness = New DevExpress.XtraGrid.GridControl()
        Me.gvwConduitInsulateThickness = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcDiameterRange = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcInsulateThickness = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BandedGridView3 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.GridBand29 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn23 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand30 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn24 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand31 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.GridBand32 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn25 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand33 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn26 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand34 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn27 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.BandedGridView4 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.GridBand35 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn28 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand36 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.GridBand37 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn29 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand38 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.GridBand39 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn30 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand40 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn31 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand41 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn32 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand42 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn33 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.tvwConduitInsulateThickness = New NetControlEx.TreeViewEx()
        Me.pnlPlumbing = New DevExpress.XtraEditors.PanelControl()
        Me.btnAddParam = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDeleteParam = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.gcConduitConnectType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwConduitConnectMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboConnectType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.beSizeRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tacPlumbingParam.SuspendLayout()
        Me.tapConduitDiameter.SuspendLayout()
        CType(Me.gcConduitDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwConduitDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tapConduitHanger.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.gcConduitHanger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwConduitHanger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tapConduitConnectType.SuspendLayout()
        CType(Me.splConduitConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splConduitConnect.Panel1.SuspendLayout()
        Me.splConduitConnect.Panel2.SuspendLayout()
        Me.splConduitConnect.SuspendLayout()
        Me.tsrConduitConnect.SuspendLayout()
        Me.tapConduitInsulation.SuspendLayout()
        CType(Me.gcConduitInsulateThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwConduitInsulateThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BandedGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BandedGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPlumbing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPlumbing.SuspendLayout()
        Me.SuspendLayout()
        '
        'gcConduitConnectType
        '
        Me.gcConduitConnectType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcConduitConnectType.Location = New System.Drawing.Point(0, 0)
        Me.gcConduitConnectType.MainView = Me.gvwConduitConnectMaterial
        Me.gcConduitConnectType.Name = "gcConduitConnectType"
        Me.gcConduitConnectType.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.beSizeRange, Me.cboConnectType})
        Me.gcConduitConnectType.Size = New System.Drawing.Size(447, 346)
        Me.gcConduitConnectType.TabIndex = 0
        Me.gcConduitConnectType.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwConduitConnectMaterial})
        '
        'gvwConduitConnectMaterial
        '
        Me.gvwConduitConnectMaterial.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcSizeRange, Me.gdcConnectType})
        Me.gvwConduitConnectMaterial.GridControl = Me.gcConduitConnectType
        Me.gvwConduitConnectMaterial.Name = "gvwConduitConnectMaterial"
        Me.gvwConduitConnectMaterial.OptionsCustomization.AllowColumnMoving = False
        Me.gvwConduitConnectMaterial.OptionsCustomization.AllowFilter = False
        Me.gvwConduitConnectMaterial.OptionsCustomization.AllowSort = False
        Me.gvwConduitConnectMaterial.OptionsView.ShowGroupPanel = False
        '
        'gdcSizeRange
        '
        Me.gdcSizeRange.Caption = "管径(mm)"
        Me.gdcSizeRange.FieldName = "SizeRange"
        Me.gdcSizeRange.Name = "gdcSizeRange"
        Me.gdcSizeRange.Visible = True
        Me.gdcSizeRange.VisibleIndex = 0
        '
        'gdcConnectType
        '
        Me.gdcConnectType.Caption = "连接方式"
        Me.gdcConnectType.ColumnEdit = Me.cboConnectType
        Me.gdcConnectType.FieldName = "ConnectType"
        Me.gdcConnectType.Name = "gdcConnectType"
        Me.gdcConnectType.Visible = True
        Me.gdcConnectType.VisibleIndex = 1
        '
        'cboConnectType
        '
        Me.cboConnectType.AutoComplete = False
        Me.cboConnectType.AutoHeight = False
        Me.cboConnectType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboConnectType.Items.AddRange(New Object() {"螺纹连接", "热熔连接", "承插连接", "沟槽连接", "焊接连接"})
        Me.cboConnectType.Name = "cboConnectType"
        '
        'beSizeRange
        '
        Me.beSizeRange.AutoHeight = False
        Me.beSizeRange.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.beSizeRange.Name = "beSizeRange"
        '
        'tacPlumbingParam
        '
        Me.tacPlumbingParam.Controls.Add(Me.tapConduitDiameter)
        Me.tacPlumbingParam.Controls.Add(Me.tapConduitHanger)
        Me.tacPlumbingParam.Controls.Add(Me.tapConduitConnectType)
        Me.tacPlumbingParam.Controls.Add(Me.tapConduitInsulation)
        Me.tacPlumbingParam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tacPlumbingParam.Location = New System.Drawing.Point(0, 0)
        Me.tacPlumbingParam.Name = "tacPlumbingParam"
        Me.tacPlumbingParam.SelectedIndex = 0
        Me.tacPlumbingParam.Size = New System.Drawing.Size(622, 378)
        Me.tacPlumbingParam.TabIndex = 5
        '
        'tapConduitDiameter
        '
        Me.tapConduitDiameter.Controls.Add(Me.gcConduitDiameter)
        Me.tapConduitDiameter.Controls.Add(Me.lblTip)
        Me.tapConduitDiameter.Location = New System.Drawing.Point(4, 22)
        Me.tapConduitDiameter.Name = "tapConduitDiameter"
        Me.tapConduitDiameter.Size = New System.Drawing.Size(614, 352)
        Me.tapConduitDiameter.TabIndex = 0
        Me.tapConduitDiameter.Text = "管道管径"
        Me.tapConduitDiameter.UseVisualStyleBackColor = True
        '
        'gcConduitDiameter
        '
        Me.gcConduitDiameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcConduitDiameter.Location = New System.Drawing.Point(0, 0)
        Me.gcConduitDiameter.MainView = Me.gvwConduitDiameter
        Me.gcConduitDiameter.Name = "gcConduitDiameter"
        Me.gcConduitDiameter.Size = New System.Drawing.Size(614, 335)
        Me.gcConduitDiameter.TabIndex = 4
        Me.gcConduitDiameter.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwConduitDiameter})
        '
        'gvwConduitDiameter
        '
        Me.gvwConduitDiameter.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcNormalDiameter, Me.gdcOutsideDiameter})
        Me.gvwConduitDiameter.GridControl = Me.gcConduitDiameter
        Me.gvwConduitDiameter.Name = "gvwConduitDiameter"
        Me.gvwConduitDiameter.OptionsCustomization.AllowColumnMoving = False
        Me.gvwConduitDiameter.OptionsCustomization.AllowGroup = False
        Me.gvwConduitDiameter.OptionsCustomization.AllowSort = False
        Me.gvwConduitDiameter.OptionsView.ShowGroupPanel = False
        '
        'gdcNormalDiameter
        '
        Me.gdcNormalDiameter.AppearanceCell.Options.UseTextOptions = True
        Me.gdcNormalDiameter.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gdcNormalDiameter.Caption = "公称直径(mm)"
        Me.gdcNormalDiameter.FieldName = "NominalDiameter"
        Me.gdcNormalDiameter.Name = "gdcNormalDiameter"
        Me.gdcNormalDiameter.Visible = True
        Me.gdcNormalDiameter.VisibleIndex = 0
        Me.gdcNormalDiameter.Width = 295
        '
        'gdcOutsideDiameter
        '
        Me.gdcOutsideDiameter.AppearanceCell.Options.UseTextOptions = True
        Me.gdcOutsideDiameter.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gdcOutsideDiameter.Caption = "管外径(mm)"
        Me.gdcOutsideDiameter.FieldName = "OutsideDiameter"
        Me.gdcOutsideDiameter.Name = "gdcOutsideDiameter"
        Me.gdcOutsideDiameter.Visible = True
        Me.gdcOutsideDiameter.VisibleIndex = 1
        Me.gdcOutsideDiameter.Width = 298
        '
        'lblTip
        '
        Me.lblTip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblTip.ForeColor = System.Drawing.Color.Blue
        Me.lblTip.Location = New System.Drawing.Point(0, 335)
        Me.lblTip.Name = "lblTip"
        Me.lblTip.Size = New System.Drawing.Size(614, 17)
        Me.lblTip.TabIndex = 0
        Me.lblTip.Text = "提示：更改此处的管径参数会同步更改通风空调专业的管径参数"
        Me.lblTip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tapConduitHanger
        '
        Me.tapConduitHanger.Controls.Add(Me.SplitContainer1)
        Me.tapConduitHanger.Location = New System.Drawing.Point(4, 22)
        Me.tapConduitHanger.Name = "tapConduitHanger"
        Me.tapConduitHanger.Size = New System.Drawing.Size(614, 352)
        Me.tapConduitHanger.TabIndex = 1
        Me.tapConduitHanger.Text = "管道支架"
        Me.tapConduitHanger.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvwConduitHanger)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gcConduitHanger)
        Me.SplitContainer1.Size = New System.Drawing.Size(614, 352)
        Me.SplitContainer1.SplitterDistance = 159
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 1
        '
        'tvwConduitHanger
        '
        Me.tvwConduitHanger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwConduitHanger.IsRaiseDoubleClick = True
        Me.tvwConduitHanger.IsSelectNodeOnRightClick = False
        Me.tvwConduitHanger.Location = New System.Drawing.Point(0, 0)
        Me.tvwConduitHanger.Name = "tvwConduitHanger"
        Me.tvwConduitHanger.Size = New System.Drawing.Size(159, 352)
        Me.tvwConduitHanger.TabIndex = 0
        '
        'gcConduitHanger
        '
        Me.gcConduitHanger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcConduitHanger.Location = New System.Drawing.Point(0, 0)
        Me.gcConduitHanger.MainView = Me.gvwConduitHanger
        Me.gcConduitHanger.Name = "gcConduitHanger"
        Me.gcConduitHanger.Size = New System.Drawing.Size(454, 352)
        Me.gcConduitHanger.TabIndex = 0
        Me.gcConduitHanger.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwConduitHanger})
        '
        'gvwConduitHanger
        '
        Me.gvwConduitHanger.Appearance.Row.Options.UseTextOptions = True
        Me.gvwConduitHanger.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gvwConduitHanger.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcConduitHangerDiameter, Me.gdcConduitHangerFactor})
        Me.gvwConduitHanger.GridControl = Me.gcConduitHanger
        Me.gvwConduitHanger.Name = "gvwConduitHanger"
        Me.gvwConduitHanger.OptionsCustomization.AllowColumnMoving = False
        Me.gvwConduitHanger.OptionsCustomization.AllowGroup = False
        Me.gvwConduitHanger.OptionsCustomization.AllowSort = False
        Me.gvwConduitHanger.OptionsView.ShowGroupPanel = False
        '
        'gdcConduitHangerDiameter
        '
        Me.gdcConduitHangerDiameter.Caption = "公称直径(mm)"
        Me.gdcConduitHangerDiameter.FieldName = "Diameter"
        Me.gdcConduitHangerDiameter.Name = "gdcConduitHangerDiameter"
        Me.gdcConduitHangerDiameter.Visible = True
        Me.gdcConduitHangerDiameter.VisibleIndex = 0
        '
        'gdcConduitHangerFactor
        '
        Me.gdcConduitHangerFactor.Caption = "支架系数"
        Me.gdcConduitHangerFactor.FieldName = "Factor"
        Me.gdcConduitHangerFactor.Name = "gdcConduitHangerFactor"
        Me.gdcConduitHangerFactor.Visible = True
        Me.gdcConduitHangerFactor.VisibleIndex = 1
        '
        'tapConduitConnectType
        '
        Me.tapConduitConnectType.Controls.Add(Me.splConduitConnect)
        Me.tapConduitConnectType.Location = New System.Drawing.Point(4, 22)
        Me.tapConduitConnectType.Name = "tapConduitConnectType"
        Me.tapConduitConnectType.Padding = New System.Windows.Forms.Padding(3)
        Me.tapConduitConnectType.Size = New System.Drawing.Size(614, 352)
        Me.tapConduitConnectType.TabIndex = 3
        Me.tapConduitConnectType.Text = "管道连接"
        Me.tapConduitConnectType.UseVisualStyleBackColor = True
        '
        'splConduitConnect
        '
        Me.splConduitConnect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splConduitConnect.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splConduitConnect.Location = New System.Drawing.Point(3, 3)
        Me.splConduitConnect.Name = "splConduitConnect"
        '
        'splConduitConnect.Panel1
        '
        Me.splConduitConnect.Panel1.Controls.Add(Me.tvwConduitConnect)
        Me.splConduitConnect.Panel1.Controls.Add(Me.tsrConduitConnect)
        '
        'splConduitConnect.Panel2
        '
        Me.splConduitConnect.Panel2.Controls.Add(Me.gcConduitConnectType)
        Me.splConduitConnect.Size = New System.Drawing.Size(608, 346)
        Me.splConduitConnect.SplitterDistance = 160
        Me.splConduitConnect.SplitterWidth = 1
        Me.splConduitConnect.TabIndex = 2
        '
        'tvwConduitConnect
        '
        Me.tvwConduitConnect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwConduitConnect.IsRaiseDoubleClick = True
        Me.tvwConduitConnect.IsSelectNodeOnRightClick = False
        Me.tvwConduitConnect.LabelEdit = True
        Me.tvwConduitConnect.Location = New System.Drawing.Point(0, 25)
        Me.tvwConduitConnect.Name = "tvwConduitConnect"
        Me.tvwConduitConnect.Size = New System.Drawing.Size(160, 321)
        Me.tvwConduitConnect.TabIndex = 1
        '
        'tsrConduitConnect
        '
        Me.tsrConduitConnect.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsrConduitConnect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrBtnAddConduitConnect, Me.tsrBtnDeleteConduitConnect, Me.tsrBtnConduitConnectRename})
        Me.tsrConduitConnect.Location = New System.Drawing.Point(0, 0)
        Me.tsrConduitConnect.Name = "tsrConduitConnect"
        Me.tsrConduitConnect.Size = New System.Drawing.Size(160, 25)
        Me.tsrConduitConnect.TabIndex = 2
        Me.tsrConduitConnect.Text = "ToolStrip1"
        '
        'tsrBtnAddConduitConnect
        '
        Me.tsrBtnAddConduitConnect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnAddConduitConnect.Image = CType(resources.GetObject("tsrBtnAddConduitConnect.Image"), System.Drawing.Image)
        Me.tsrBtnAddConduitConnect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnAddConduitConnect.Name = "tsrBtnAddConduitConnect"
        Me.tsrBtnAddConduitConnect.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnAddConduitConnect.Text = "增加"
        '
        'tsrBtnDeleteConduitConnect
        '
        Me.tsrBtnDeleteConduitConnect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnDeleteConduitConnect.Image = CType(resources.GetObject("tsrBtnDeleteConduitConnect.Image"), System.Drawing.Image)
        Me.tsrBtnDeleteConduitConnect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnDeleteConduitConnect.Name = "tsrBtnDeleteConduitConnect"
        Me.tsrBtnDeleteConduitConnect.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnDeleteConduitConnect.Text = "删除"
        '
        'tsrBtnConduitConnectRename
        '
        Me.tsrBtnConduitConnectRename.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnConduitConnectRename.Image = CType(resources.GetObject("tsrBtnConduitConnectRename.Image"), System.Drawing.Image)
        Me.tsrBtnConduitConnectRename.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnConduitConnectRename.Name = "tsrBtnConduitConnectRename"
        Me.tsrBtnConduitConnectRename.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnConduitConnectRename.Text = "改名"
        '
        'tapConduitInsulation
        '
        Me.tapConduitInsulation.Controls.Add(Me.gcConduitInsulateThickness)
        Me.tapConduitInsulation.Controls.Add(Me.tvwConduitInsulateThickness)
        Me.tapConduitInsulation.Location = New System.Drawing.Point(4, 22)
        Me.tapConduitInsulation.Name = "tapConduitInsulation"
        Me.tapConduitInsulation.Size = New System.Drawing.Size(614, 352)
        Me.tapConduitInsulation.TabIndex = 2
        Me.tapConduitInsulation.Text = "管道保温厚度"
        Me.tapConduitInsulation.UseVisualStyleBackColor = True
        '
        'gcConduitInsulateThickness
        '
        Me.gcConduitInsulateThickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcConduitInsulateThickness.Location = New System.Drawing.Point(134, 0)
        Me.gcConduitInsulateThickness.MainView = Me.gvwConduitInsulateThickness
        Me.gcConduitInsulateThickness.Name = "gcConduitInsulateThickness"
        Me.gcConduitInsulateThickness.Size = New System.Drawing.Size(480, 352)
        Me.gcConduitInsulateThickness.TabIndex = 6
        Me.gcConduitInsulateThickness.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwConduitInsulateThickness, Me.BandedGridView3, Me.BandedGridView4})
        '
        'gvwConduitInsulateThickness
        '
        Me.gvwConduitInsulateThickness.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.gvwConduitInsulateThickness.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gvwConduitInsulateThickness.Appearance.Row.Options.UseTextOptions = True
        Me.gvwConduitInsulateThickness.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gvwConduitInsulateThickness.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcDiameterRange, Me.gdcInsulateThickness})
        Me.gvwConduitInsulateThickness.GridControl = Me.gcConduitInsulateThickness
        Me.gvwConduitInsulateThickness.Name = "gvwConduitInsulateThickness"
        Me.gvwConduitInsulateThickness.OptionsCustomization.AllowColumnMoving = False
        Me.gvwConduitInsulateThickness.OptionsCustomization.AllowFilter = False
        Me.gvwConduitInsulateThickness.OptionsCustomization.AllowGroup = False
        Me.gvwConduitInsulateThickness.OptionsCustomization.AllowSort = False
        Me.gvwConduitInsulateThickness.OptionsView.ShowGroupPanel = False
        '
        'gdcDiameterRange
        '
        Me.gdcDiameterRange.Caption = "管径D(mm)"
        Me.gdcDiameterRange.FieldName = "SizeRange"
        Me.gdcDiameterRange.Name = "gdcDiameterRange"
        Me.gdcDiameterRange.Visible = True
        Me.gdcDiameterRange.VisibleIndex = 0
        '
        'gdcInsulateThickness
        '
        Me.gdcInsulateThickness.Caption = "保温厚度(mm)"
        Me.gdcInsulateThickness.FieldName = "Thickness"
        Me.gdcInsulateThickness.Name = "gdcInsulateThickness"
        Me.gdcInsulateThickness.Visible = True
        Me.gdcInsulateThickness.VisibleIndex = 1
        '
        'BandedGridView3
        '
        Me.BandedGridView3.Appearance.Row.Options.UseTextOptions = True
        Me.BandedGridView3.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.BandedGridView3.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand29, Me.GridBand30, Me.GridBand31, Me.GridBand34})
        Me.BandedGridView3.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.BandedGridColumn23, Me.BandedGridColumn24, Me.BandedGridColumn25, Me.BandedGridColumn26, Me.BandedGridColumn27})
        Me.BandedGridView3.GridControl = Me.gcConduitInsulateThickness
        Me.BandedGridView3.Name = "BandedGridView3"
        Me.BandedGridView3.OptionsCustomization.AllowBandMoving = False
        Me.BandedGridView3.OptionsCustomization.AllowColumnMoving = False
        Me.BandedGridView3.OptionsCustomization.AllowFilter = False
        Me.BandedGridView3.OptionsCustomization.AllowSort = False
        Me.BandedGridView3.OptionsView.ShowColumnHeaders = False
        Me.BandedGridView3.OptionsView.ShowGroupPanel = False
        '
        'GridBand29
        '
        Me.GridBand29.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand29.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand29.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand29.Caption = "风管直径D或长边尺寸b"
        Me.GridBand29.Columns.Add(Me.BandedGridColumn23)
        Me.GridBand29.Name = "GridBand29"
        Me.GridBand29.VisibleIndex = 0
        Me.GridBand29.Width = 80
        '
        'BandedGridColumn23
        '
        Me.BandedGridColumn23.AppearanceCell.Options.UseTextOptions = True
        Me.BandedGridColumn23.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.BandedGridColumn23.Caption = "BandedGridColumn1"
        Me.BandedGridColumn23.FieldName = "SizeRange"
        Me.BandedGridColumn23.Name = "BandedGridColumn23"
        Me.BandedGridColumn23.Visible = True
        Me.BandedGridColumn23.Width = 80
        '
        'GridBand30
        '
        Me.GridBand30.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand30.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand30.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand30.Caption = "圆形风管"
        Me.GridBand30.Columns.Add(Me.BandedGridColumn24)
        Me.GridBand30.Name = "GridBand30"
        Me.GridBand30.VisibleIndex = 1
        Me.GridBand30.Width = 48
        '
        'BandedGridColumn24
        '
        Me.BandedGridColumn24.Caption = "BandedGridColumn2"
        Me.BandedGridColumn24.FieldName = "CircleValue"
        Me.BandedGridColumn24.Name = "BandedGridColumn24"
        Me.BandedGridColumn24.Visible = True
        Me.BandedGridColumn24.Width = 48
        '
        'GridBand31
        '
        Me.GridBand31.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand31.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand31.Caption = "矩形风管"
        Me.GridBand31.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand32, Me.GridBand33})
        Me.GridBand31.Name = "GridBand31"
        Me.GridBand31.VisibleIndex = 2
        Me.GridBand31.Width = 97
        '
        'GridBand32
        '
        Me.GridBand32.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand32.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand32.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand32.Caption = "中、低压系统"
        Me.GridBand32.Columns.Add(Me.BandedGridColumn25)
        Me.GridBand32.Name = "GridBand32"
        Me.GridBand32.VisibleIndex = 0
        Me.GridBand32.Width = 48
        '
        'BandedGridColumn25
        '
        Me.BandedGridColumn25.Caption = "BandedGridColumn3"
        Me.BandedGridColumn25.FieldName = "RecMiddleOrLowerPressure"
        Me.BandedGridColumn25.Name = "BandedGridColumn25"
        Me.BandedGridColumn25.Visible = True
        Me.BandedGridColumn25.Width = 48
        '
        'GridBand33
        '
        Me.GridBand33.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand33.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand33.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand33.Caption = "高压系统"
        Me.GridBand33.Columns.Add(Me.BandedGridColumn26)
        Me.GridBand33.Name = "GridBand33"
        Me.GridBand33.VisibleIndex = 1
        Me.GridBand33.Width = 49
        '
        'BandedGridColumn26
        '
        Me.BandedGridColumn26.Caption = "BandedGridColumn4"
        Me.BandedGridColumn26.FieldName = "RecHightPressure"
        Me.BandedGridColumn26.Name = "BandedGridColumn26"
        Me.BandedGridColumn26.Visible = True
        Me.BandedGridColumn26.Width = 49
        '
        'GridBand34
        '
        Me.GridBand34.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand34.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand34.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand34.Caption = "除尘系统风管"
        Me.GridBand34.Columns.Add(Me.BandedGridColumn27)
        Me.GridBand34.Name = "GridBand34"
        Me.GridBand34.VisibleIndex = 3
        Me.GridBand34.Width = 50
        '
        'BandedGridColumn27
        '
        Me.BandedGridColumn27.Caption = "BandedGridColumn5"
        Me.BandedGridColumn27.FieldName = "DustValue"
        Me.BandedGridColumn27.Name = "BandedGridColumn27"
        Me.BandedGridColumn27.Visible = True
        Me.BandedGridColumn27.Width = 50
        '
        'BandedGridView4
        '
        Me.BandedGridView4.Appearance.Row.Options.UseTextOptions = True
        Me.BandedGridView4.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.BandedGridView4.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand35, Me.GridBand36})
        Me.BandedGridView4.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.BandedGridColumn28, Me.BandedGridColumn29, Me.BandedGridColumn30, Me.BandedGridColumn31, Me.BandedGridColumn32, Me.BandedGridColumn33})
        Me.BandedGridView4.GridControl = Me.gcConduitInsulateThickness
        Me.BandedGridView4.Name = "BandedGridView4"
        Me.BandedGridView4.OptionsCustomization.AllowBandMoving = False
        Me.BandedGridView4.OptionsCustomization.AllowColumnMoving = False
        Me.BandedGridView4.OptionsCustomization.AllowGroup = False
        Me.BandedGridView4.OptionsCustomization.AllowSort = False
        Me.BandedGridView4.OptionsView.ShowColumnHeaders = False
        Me.BandedGridView4.OptionsView.ShowGroupPanel = False
        '
        'GridBand35
        '
        Me.GridBand35.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand35.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand35.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand35.Caption = "风管直径或长边尺寸b(mm)"
        Me.GridBand35.Columns.Add(Me.BandedGridColumn28)
        Me.GridBand35.Name = "GridBand35"
        Me.GridBand35.VisibleIndex = 0
        Me.GridBand35.Width = 147
        '
        'BandedGridColumn28
        '
        Me.BandedGridColumn28.AppearanceCell.Options.UseTextOptions = True
        Me.BandedGridColumn28.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.BandedGridColumn28.Caption = "风管尺寸"
        Me.BandedGridColumn28.FieldName = "SizeRange"
        Me.BandedGridColumn28.Name = "BandedGridColumn28"
        Me.BandedGridColumn28.Visible = True
        Me.BandedGridColumn28.Width = 147
        '
        'GridBand36
        '
        Me.GridBand36.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand36.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand36.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand36.Caption = "板材厚度(mm)"
        Me.GridBand36.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand37, Me.GridBand38, Me.GridBand41, Me.GridBand42})
        Me.GridBand36.Name = "GridBand36"
        Me.GridBand36.VisibleIndex = 1
        Me.GridBand36.Width = 398
        '
        'GridBand37
        '
        Me.GridBand37.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand37.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand37.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand37.Caption = "微压、低压系统风管"
        Me.GridBand37.Columns.Add(Me.BandedGridColumn29)
        Me.GridBand37.Name = "GridBand37"
        Me.GridBand37.VisibleIndex = 0
        Me.GridBand37.Width = 85
        '
        'BandedGridColumn29
        '
        Me.BandedGridColumn29.Caption = "微压、低压系统"
        Me.BandedGridColumn29.FieldName = "LowerPressureValue"
        Me.BandedGridColumn29.Name = "BandedGridColumn29"
        Me.BandedGridColumn29.Visible = True
        Me.BandedGridColumn29.Width = 85
        '
        'GridBand38
        '
        Me.GridBand38.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand38.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand38.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand38.Caption = "中压系统风管"
        Me.GridBand38.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand39, Me.GridBand40})
        Me.GridBand38.Name = "GridBand38"
        Me.GridBand38.VisibleIndex = 1
        Me.GridBand38.Width = 152
        '
        'GridBand39
        '
        Me.GridBand39.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand39.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand39.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand39.Caption = "圆形"
        Me.GridBand39.Columns.Add(Me.BandedGridColumn30)
        Me.GridBand39.Name = "GridBand39"
        Me.GridBand39.VisibleIndex = 0
        Me.GridBand39.Width = 68
        '
        'BandedGridColumn30
        '
        Me.BandedGridColumn30.Caption = "中压圆形"
        Me.BandedGridColumn30.FieldName = "CircleMiddlePressure"
        Me.BandedGridColumn30.Name = "BandedGridColumn30"
        Me.BandedGridColumn30.Visible = True
        Me.BandedGridColumn30.Width = 68
        '
        'GridBand40
        '
        Me.GridBand40.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand40.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand40.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand40.Caption = "矩形"
        Me.GridBand40.Columns.Add(Me.BandedGridColumn31)
        Me.GridBand40.Name = "GridBand40"
        Me.GridBand40.VisibleIndex = 1
        Me.GridBand40.Width = 84
        '
        'BandedGridColumn31
        '
        Me.BandedGridColumn31.Caption = "中压矩形"
        Me.BandedGridColumn31.FieldName = "RecMiddlePressure"
        Me.BandedGridColumn31.Name = "BandedGridColumn31"
        Me.BandedGridColumn31.Visible = True
        Me.BandedGridColumn31.Width = 84
        '
        'GridBand41
        '
        Me.GridBand41.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand41.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand41.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand41.Caption = "高压系统风管"
        Me.GridBand41.Columns.Add(Me.BandedGridColumn32)
        Me.GridBand41.Name = "GridBand41"
        Me.GridBand41.VisibleIndex = 2
        Me.GridBand41.Width = 74
        '
        'BandedGridColumn32
        '
        Me.BandedGridColumn32.Caption = "高压系统"
        Me.BandedGridColumn32.FieldName = "HightPressure"
        Me.BandedGridColumn32.Name = "BandedGridColumn32"
        Me.BandedGridColumn32.Visible = True
        Me.BandedGridColumn32.Width = 74
        '
        'GridBand42
        '
        Me.GridBand42.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand42.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand42.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridBand42.Caption = "除尘系统"
        Me.GridBand42.Columns.Add(Me.BandedGridColumn33)
        Me.GridBand42.Name = "GridBand42"
        Me.GridBand42.VisibleIndex = 3
        Me.GridBand42.Width = 87
        '
        'BandedGridColumn33
        '
        Me.BandedGridColumn33.Caption = "除尘系统"
        Me.BandedGridColumn33.FieldName = "DustValue"
        Me.BandedGridColumn33.Name = "BandedGridColumn33"
        Me.BandedGridColumn33.Visible = True
        Me.BandedGridColumn33.Width = 87
        '
        'tvwConduitInsulateThickness
        '
        Me.tvwConduitInsulateThickness.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvwConduitInsulateThickness.IsRaiseDoubleClick = True
        Me.tvwConduitInsulateThickness.IsSelectNodeOnRightClick = False
        Me.tvwConduitInsulateThickness.Location = New System.Drawing.Point(0, 0)
        Me.tvwConduitInsulateThickness.Name = "tvwConduitInsulateThickness"
        Me.tvwConduitInsulateThickness.Size = New System.Drawing.Size(134, 352)
        Me.tvwConduitInsulateThickness.TabIndex = 5
        '
        'pnlPlumbing
        '
        Me.pnlPlumbing.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnlPlumbing.Controls.Add(Me.btnAddParam)
        Me.pnlPlumbing.Controls.Add(Me.btnDeleteParam)
        Me.pnlPlumbing.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPlumbing.Location = New System.Drawing.Point(0, 378)
        Me.pnlPlumbing.Name = "pnlPlumbing"
        Me.pnlPlumbing.Size = New System.Drawing.Size(622, 30)
        Me.pnlPlumbing.TabIndex = 4
        '
        'btnAddParam
        '
        Me.btnAddParam.Location = New System.Drawing.Point(3, 3)
        Me.btnAddParam.Name = "btnAddParam"
        Me.btnAddParam.Size = New System.Drawing.Size(70, 23)
        Me.btnAddParam.TabIndex = 1
        Me.btnAddParam.Text = "增加"
        '
        'btnDeleteParam
        '
        Me.btnDeleteParam.Location = New System.Drawing.Point(78, 3)
        Me.btnDeleteParam.Name = "btnDeleteParam"
        Me.btnDeleteParam.Size = New System.Drawing.Size(70, 23)
        Me.btnDeleteParam.TabIndex = 2
        Me.btnDeleteParam.Text = "删除"
        '
        'PlumbingParameterEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tacPlumbingParam)
        Me.Controls.Add(Me.pnlPlumbing)
        Me.Name = "PlumbingParameterEdit"
        Me.Size = New System.Drawing.Size(622, 408)
        CType(Me.gcConduitConnectType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwConduitConnectMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboConnectType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.beSizeRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tacPlumbingParam.ResumeLayout(False)
        Me.tapConduitDiameter.ResumeLayout(False)
        CType(Me.gcConduitDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwConduitDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tapConduitHanger.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.gcConduitHanger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwConduitHanger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tapConduitConnectType.ResumeLayout(False)
        Me.splConduitConnect.Panel1.ResumeLayout(False)
        Me.splConduitConnect.Panel1.PerformLayout()
        Me.splConduitConnect.Panel2.ResumeLayout(False)
        CType(Me.splConduitConnect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splConduitConnect.ResumeLayout(False)
        Me.tsrConduitConnect.ResumeLayout(False)
        Me.tsrConduitConnect.PerformLayout()
        Me.tapConduitInsulation.ResumeLayout(False)
        CType(Me.gcConduitInsulateThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwConduitInsulateThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BandedGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BandedGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPlumbing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPlumbing.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tacPlumbingParam As System.Windows.Forms.TabControl
    Friend WithEvents tapConduitDiameter As System.Windows.Forms.TabPage
    Friend WithEvents tapConduitHanger As System.Windows.Forms.TabPage
    Friend WithEvents tapConduitInsulation As System.Windows.Forms.TabPage
    Friend WithEvents pnlPlumbing As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnAddParam As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDeleteParam As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcConduitHanger As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwConduitHanger As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcConduitDiameter As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwConduitDiameter As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblTip As System.Windows.Forms.Label
    Friend WithEvents gdcNormalDiameter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcOutsideDiameter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents tvwConduitInsulateThickness As NetControlEx.TreeViewEx
    Friend WithEvents gcConduitInsulateThickness As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwConduitInsulateThickness As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdcDiameterRange As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcInsulateThickness As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BandedGridView3 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Friend WithEvents GridBand29 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn23 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand30 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn24 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand31 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents GridBand32 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn25 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand33 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn26 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand34 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn27 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents BandedGridView4 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Friend WithEvents GridBand35 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn28 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand36 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents GridBand37 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn29 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand38 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents GridBand39 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn30 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand40 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn31 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand41 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn32 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand42 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn33 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents tapConduitConnectType As System.Windows.Forms.TabPage
    Friend WithEvents gcConduitConnectType As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwConduitConnectMaterial As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdcSizeRange As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents beSizeRange As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents cboConnectType As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents gdcConnectType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents tvwConduitConnect As NetControlEx.TreeViewEx
    Friend WithEvents splConduitConnect As System.Windows.Forms.SplitContainer
    Friend WithEvents tsrConduitConnect As System.Windows.Forms.ToolStrip
    Friend WithEvents tsrBtnAddConduitConnect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnDeleteConduitConnect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsrBtnConduitConnectRename As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tvwConduitHanger As NetControlEx.TreeViewEx
    Friend WithEvents gdcConduitHangerDiameter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcConduitHangerFactor As DevExpress.XtraGrid.Columns.GridColumn

End Class
End Namespace
