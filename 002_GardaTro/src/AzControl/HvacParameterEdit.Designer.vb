Namespace AzControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HvacParameterEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HvacParameterEdit))
        Me.gcAirDuctThickness = New DevExpress.XtraGrid.GridControl()
        Me.gvwAirDuctThickness = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcAirDuctSizeRange = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcAirDuctCrossSection = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcAirDuctThickness = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.beAirDuctSize2 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.beAirDuctThickness = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.pnlOperate = New DevExpress.XtraEditors.PanelControl()
        Me.btnDeleteParam = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAddParam = New DevExpress.XtraEditors.SimpleButton()
        Me.tacHvacParam = New System.Windows.Forms.TabControl()
        Me.tapAirDuctThickness = New System.Windows.Forms.TabPage()
        Me.splAirDuctThickness = New System.Windows.Forms.SplitContainer()
        Me.tvwAirDuctThickness = New NetControlEx.TreeViewEx()
        Me.tsrAirDuctThickness = New System.Windows.Forms.ToolStrip()
        Me.tsrBtnAirDuctThicknessAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnAirDuctThicknessDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnAirDuctThicknessRename = New System.Windows.Forms.ToolStripButton()
        Me.pnlAirDuctInsulateThickness = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAirDuctInsulateThickness = New DevExpress.XtraEditors.TextEdit()
        Me.tapAirDuctHanger = New System.Windows.Forms.TabPage()
        Me.splAirDuctHanger = New System.Windows.Forms.SplitContainer()
        Me.tvwAirDuctHanger = New NetControlEx.TreeViewEx()
        Me.tsrAirDuctHanger = New System.Windows.Forms.ToolStrip()
        Me.tsrBtnAirDuctHangerAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnAirDuctHangerDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnAirDuctHangerRename = New System.Windows.Forms.ToolStripButton()
        Me.gcAirDuctHanger = New DevExpress.XtraGrid.GridControl()
        Me.gvwAirDuctHanger = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcSizeRange = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcThicknessRange = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcHangerFactor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BandedGridView1 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.GridBand15 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn12 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand16 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn13 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand17 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.GridBand18 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn14 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand19 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn15 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand20 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn16 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.BandedGridView2 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridView()
        Me.GridBand21 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn17 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand22 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.GridBand23 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn18 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand24 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.GridBand25 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn19 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand26 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn20 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand27 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn21 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.GridBand28 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.BandedGridColumn22 = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.tapAirConditionPipeDiameter = New System.Windows.Forms.TabPage()
        Me.gcAirConditionPipeDiameter = New DevExpress.XtraGrid.GridControl()
        Me.gvwAirConditionPipeDiameter = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcGasDiameter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcFluidDiameter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.tapPipeInsulateThickness = New System.Windows.Forms.TabPage()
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
        Me.lblAirDuctThicknessTip = New System.Windows.Forms.Label()
        CType(Me.gcAirDuctThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwAirDuctThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.beAirDuctSize2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.beAirDuctThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlOperate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOperate.SuspendLayout()
        Me.tacHvacParam.SuspendLayout()
        Me.tapAirDuctThickness.SuspendLayout()
        CType(Me.splAirDuctThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splAirDuctThickness.Panel1.SuspendLayout()
        Me.splAirDuctThickness.Panel2.SuspendLayout()
        Me.splAirDuctThickness.SuspendLayout()
        Me.tsrAirDuctThickness.SuspendLayout()
        CType(Me.pnlAirDuctInsulateThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAirDuctInsulateThickness.SuspendLayout()
        CType(Me.txtAirDuctInsulateThickness.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tapAirDuctHanger.SuspendLayout()
        CType(Me.splAirDuctHanger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splAirDuctHanger.Panel1.SuspendLayout()
        Me.splAirDuctHanger.Panel2.SuspendLayout()
        Me.splAirDuctHanger.SuspendLayout()
        Me.tsrAirDuctHanger.SuspendLayout()
        CType(Me.gcAirDuctHanger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwAirDuctHanger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BandedGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BandedGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tapAirConditionPipeDiameter.SuspendLayout()
        CType(Me.gcAirConditionPipeDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwAirConditionPipeDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tapPipeInsulateThickness.SuspendLayout()
        CType(Me.gcConduitInsulateThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwConduitInsulateThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BandedGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BandedGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcAirDuctThickness
        '
        Me.gcAirDuctThickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcAirDuctThickness.Location = New System.Drawing.Point(0, 0)
        Me.gcAirDuctThickness.MainView = Me.gvwAirDuctThickness
        Me.gcAirDuctThickness.Name = "gcAirDuctThickness"
        Me.gcAirDuctThickness.Size = New System.Drawing.Size(550, 300)
        Me.gcAirDuctThickness.TabIndex = 1
        Me.gcAirDuctThickness.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwAirDuctThickness})
        '
        'gvwAirDuctThickness
        '
        Me.gvwAirDuctThickness.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.gvwAirDuctThickness.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.gvwAirDuctThickness.Appearance.Row.Options.UseTextOptions = True
        Me.gvwAirDuctThickness.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gvwAirDuctThickness.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcAirDuctSizeRange, Me.gdcAirDuctCrossSection, Me.gdcAirDuctThickness})
        Me.gvwAirDuctThickness.GridControl = Me.gcAirDuctThickness
        Me.gvwAirDuctThickness.Name = "gvwAirDuctThickness"
        Me.gvwAirDuctThickness.OptionsCustomization.AllowColumnMoving = False
        Me.gvwAirDuctThickness.OptionsCustomization.AllowFilter = False
        Me.gvwAirDuctThickness.OptionsCustomization.AllowGroup = False
        Me.gvwAirDuctThickness.OptionsCustomization.AllowSort = False
        Me.gvwAirDuctThickness.OptionsView.ShowGroupPanel = False
        '
        'gdcAirDuctSizeRange
        '
        Me.gdcAirDuctSizeRange.Caption = "风管直径D或长边尺寸b(mm)"
        Me.gdcAirDuctSizeRange.FieldName = "SizeRange"
        Me.gdcAirDuctSizeRange.Name = "gdcAirDuctSizeRange"
        Me.gdcAirDuctSizeRange.Visible = True
        Me.gdcAirDuctSizeRange.VisibleIndex = 0
        '
        'gdcAirDuctCrossSection
        '
        Me.gdcAirDuctCrossSection.Caption = "截面类型"
        Me.gdcAirDuctCrossSection.FieldName = "CrossSection"
        Me.gdcAirDuctCrossSection.Name = "gdcAirDuctCrossSection"
        Me.gdcAirDuctCrossSection.Visible = True
        Me.gdcAirDuctCrossSection.VisibleIndex = 1
        '
        'gdcAirDuctThickness
        '
        Me.gdcAirDuctThickness.Caption = "风管壁厚(mm)"
        Me.gdcAirDuctThickness.FieldName = "Thickness"
        Me.gdcAirDuctThickness.Name = "gdcAirDuctThickness"
        Me.gdcAirDuctThickness.Visible = True
        Me.gdcAirDuctThickness.VisibleIndex = 2
        '
        'beAirDuctSize2
        '
        Me.beAirDuctSize2.Appearance.Options.UseTextOptions = True
        Me.beAirDuctSize2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.beAirDuctSize2.AutoHeight = False
        Me.beAirDuctSize2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.beAirDuctSize2.Name = "beAirDuctSize2"
        Me.beAirDuctSize2.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'beAirDuctThickness
        '
        Me.beAirDuctThickness.AutoHeight = False
        Me.beAirDuctThickness.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.beAirDuctThickness.Name = "beAirDuctThickness"
        Me.beAirDuctThickness.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'pnlOperate
        '
        Me.pnlOperate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnlOperate.Controls.Add(Me.btnDeleteParam)
        Me.pnlOperate.Controls.Add(Me.btnAddParam)
        Me.pnlOperate.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOperate.Location = New System.Drawing.Point(0, 415)
        Me.pnlOperate.Name = "pnlOperate"
        Me.pnlOperate.Size = New System.Drawing.Size(708, 32)
        Me.pnlOperate.TabIndex = 3
        '
        'btnDeleteParam
        '
        Me.btnDeleteParam.Location = New System.Drawing.Point(86, 5)
        Me.btnDeleteParam.Name = "btnDeleteParam"
        Me.btnDeleteParam.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteParam.TabIndex = 1
        Me.btnDeleteParam.Text = "删除"
        '
        'btnAddParam
        '
        Me.btnAddParam.Location = New System.Drawing.Point(5, 5)
        Me.btnAddParam.Name = "btnAddParam"
        Me.btnAddParam.Size = New System.Drawing.Size(75, 23)
        Me.btnAddParam.TabIndex = 0
        Me.btnAddParam.Text = "增加"
        '
        'tacHvacParam
        '
        Me.tacHvacParam.Controls.Add(Me.tapAirDuctThickness)
        Me.tacHvacParam.Controls.Add(Me.tapAirDuctHanger)
        Me.tacHvacParam.Controls.Add(Me.tapAirConditionPipeDiameter)
        Me.tacHvacParam.Controls.Add(Me.tapPipeInsulateThickness)
        Me.tacHvacParam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tacHvacParam.Location = New System.Drawing.Point(0, 0)
        Me.tacHvacParam.Name = "tacHvacParam"
        Me.tacHvacParam.SelectedIndex = 0
        Me.tacHvacParam.Size = New System.Drawing.Size(708, 415)
        Me.tacHvacParam.TabIndex = 4
        '
        'tapAirDuctThickness
        '
        Me.tapAirDuctThickness.Controls.Add(Me.splAirDuctThickness)
        Me.tapAirDuctThickness.Location = New System.Drawing.Point(4, 22)
        Me.tapAirDuctThickness.Name = "tapAirDuctThickness"
        Me.tapAirDuctThickness.Size = New System.Drawing.Size(700, 389)
        Me.tapAirDuctThickness.TabIndex = 0
        Me.tapAirDuctThickness.Text = "风管厚度"
        Me.tapAirDuctThickness.UseVisualStyleBackColor = True
        '
        'splAirDuctThickness
        '
        Me.splAirDuctThickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splAirDuctThickness.Location = New System.Drawing.Point(0, 0)
        Me.splAirDuctThickness.Name = "splAirDuctThickness"
        '
        'splAirDuctThickness.Panel1
        '
        Me.splAirDuctThickness.Panel1.Controls.Add(Me.tvwAirDuctThickness)
        Me.splAirDuctThickness.Panel1.Controls.Add(Me.tsrAirDuctThickness)
        '
        'splAirDuctThickness.Panel2
        '
        Me.splAirDuctThickness.Panel2.Controls.Add(Me.gcAirDuctThickness)
        Me.splAirDuctThickness.Panel2.Controls.Add(Me.pnlAirDuctInsulateThickness)
        Me.splAirDuctThickness.Size = New System.Drawing.Size(700, 389)
        Me.splAirDuctThickness.SplitterDistance = 149
        Me.splAirDuctThickness.SplitterWidth = 1
        Me.splAirDuctThickness.TabIndex = 3
        '
        'tvwAirDuctThickness
        '
        Me.tvwAirDuctThickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwAirDuctThickness.IsRaiseDoubleClick = True
        Me.tvwAirDuctThickness.Location = New System.Drawing.Point(0, 25)
        Me.tvwAirDuctThickness.Name = "tvwAirDuctThickness"
        Me.tvwAirDuctThickness.Size = New System.Drawing.Size(149, 364)
        Me.tvwAirDuctThickness.TabIndex = 0
        '
        'tsrAirDuctThickness
        '
        Me.tsrAirDuctThickness.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsrAirDuctThickness.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrBtnAirDuctThicknessAdd, Me.tsrBtnAirDuctThicknessDelete, Me.tsrBtnAirDuctThicknessRename})
        Me.tsrAirDuctThickness.Location = New System.Drawing.Point(0, 0)
        Me.tsrAirDuctThickness.Name = "tsrAirDuctThickness"
        Me.tsrAirDuctThickness.Size = New System.Drawing.Size(149, 25)
        Me.tsrAirDuctThickness.TabIndex = 1
        Me.tsrAirDuctThickness.Text = "ToolStrip1"
        '
        'tsrBtnAirDuctThicknessAdd
        '
        Me.tsrBtnAirDuctThicknessAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnAirDuctThicknessAdd.Image = CType(resources.GetObject("tsrBtnAirDuctThicknessAdd.Image"), System.Drawing.Image)
        Me.tsrBtnAirDuctThicknessAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnAirDuctThicknessAdd.Name = "tsrBtnAirDuctThicknessAdd"
        Me.tsrBtnAirDuctThicknessAdd.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnAirDuctThicknessAdd.Text = "增加"
        '
        'tsrBtnAirDuctThicknessDelete
        '
        Me.tsrBtnAirDuctThicknessDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnAirDuctThicknessDelete.Image = CType(resources.GetObject("tsrBtnAirDuctThicknessDelete.Image"), System.Drawing.Image)
        Me.tsrBtnAirDuctThicknessDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnAirDuctThicknessDelete.Name = "tsrBtnAirDuctThicknessDelete"
        Me.tsrBtnAirDuctThicknessDelete.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnAirDuctThicknessDelete.Text = "删除"
        '
        'tsrBtnAirDuctThicknessRename
        '
        Me.tsrBtnAirDuctThicknessRename.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnAirDuctThicknessRename.Image = CType(resources.GetObject("tsrBtnAirDuctThicknessRename.Image"), System.Drawing.Image)
        Me.tsrBtnAirDuctThicknessRename.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnAirDuctThicknessRename.Name = "tsrBtnAirDuctThicknessRename"
        Me.tsrBtnAirDuctThicknessRename.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnAirDuctThicknessRename.Text = "改名"
        '
        'pnlAirDuctInsulateThickness
        '
        Me.pnlAirDuctInsulateThickness.Controls.Add(Me.lblAirDuctThicknessTip)
        Me.pnlAirDuctInsulateThickness.Controls.Add(Me.LabelControl1)
        Me.pnlAirDuctInsulateThickness.Controls.Add(Me.txtAirDuctInsulateThickness)
        Me.pnlAirDuctInsulateThickness.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAirDuctInsulateThickness.Location = New System.Drawing.Point(0, 300)
        Me.pnlAirDuctInsulateThickness.Name = "pnlAirDuctInsulateThickness"
        Me.pnlAirDuctInsulateThickness.Size = New System.Drawing.Size(550, 89)
        Me.pnlAirDuctInsulateThickness.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(5, 70)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(84, 14)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "风管保温厚度："
        '
        'txtAirDuctInsulateThickness
        '
        Me.txtAirDuctInsulateThickness.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAirDuctInsulateThickness.EditValue = CType(20, Short)
        Me.txtAirDuctInsulateThickness.Location = New System.Drawing.Point(91, 68)
        Me.txtAirDuctInsulateThickness.Name = "txtAirDuctInsulateThickness"
        Me.txtAirDuctInsulateThickness.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.False
        Me.txtAirDuctInsulateThickness.Properties.Mask.EditMask = "[1-9]\d{0,2}"
        Me.txtAirDuctInsulateThickness.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.txtAirDuctInsulateThickness.Size = New System.Drawing.Size(454, 20)
        Me.txtAirDuctInsulateThickness.TabIndex = 1
        '
        'tapAirDuctHanger
        '
        Me.tapAirDuctHanger.Controls.Add(Me.splAirDuctHanger)
        Me.tapAirDuctHanger.Location = New System.Drawing.Point(4, 22)
        Me.tapAirDuctHanger.Name = "tapAirDuctHanger"
        Me.tapAirDuctHanger.Size = New System.Drawing.Size(700, 389)
        Me.tapAirDuctHanger.TabIndex = 1
        Me.tapAirDuctHanger.Text = "风管支架"
        Me.tapAirDuctHanger.UseVisualStyleBackColor = True
        '
        'splAirDuctHanger
        '
        Me.splAirDuctHanger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splAirDuctHanger.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splAirDuctHanger.Location = New System.Drawing.Point(0, 0)
        Me.splAirDuctHanger.Name = "splAirDuctHanger"
        '
        'splAirDuctHanger.Panel1
        '
        Me.splAirDuctHanger.Panel1.Controls.Add(Me.tvwAirDuctHanger)
        Me.splAirDuctHanger.Panel1.Controls.Add(Me.tsrAirDuctHanger)
        '
        'splAirDuctHanger.Panel2
        '
        Me.splAirDuctHanger.Panel2.Controls.Add(Me.gcAirDuctHanger)
        Me.splAirDuctHanger.Size = New System.Drawing.Size(700, 389)
        Me.splAirDuctHanger.SplitterDistance = 145
        Me.splAirDuctHanger.SplitterWidth = 1
        Me.splAirDuctHanger.TabIndex = 4
        '
        'tvwAirDuctHanger
        '
        Me.tvwAirDuctHanger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwAirDuctHanger.IsRaiseDoubleClick = True
        Me.tvwAirDuctHanger.Location = New System.Drawing.Point(0, 25)
        Me.tvwAirDuctHanger.Name = "tvwAirDuctHanger"
        Me.tvwAirDuctHanger.Size = New System.Drawing.Size(145, 364)
        Me.tvwAirDuctHanger.TabIndex = 2
        '
        'tsrAirDuctHanger
        '
        Me.tsrAirDuctHanger.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsrAirDuctHanger.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrBtnAirDuctHangerAdd, Me.tsrBtnAirDuctHangerDelete, Me.tsrBtnAirDuctHangerRename})
        Me.tsrAirDuctHanger.Location = New System.Drawing.Point(0, 0)
        Me.tsrAirDuctHanger.Name = "tsrAirDuctHanger"
        Me.tsrAirDuctHanger.Size = New System.Drawing.Size(145, 25)
        Me.tsrAirDuctHanger.TabIndex = 5
        Me.tsrAirDuctHanger.Text = "ToolStrip1"
        '
        'tsrBtnAirDuctHangerAdd
        '
        Me.tsrBtnAirDuctHangerAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnAirDuctHangerAdd.Image = CType(resources.GetObject("tsrBtnAirDuctHangerAdd.Image"), System.Drawing.Image)
        Me.tsrBtnAirDuctHangerAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnAirDuctHangerAdd.Name = "tsrBtnAirDuctHangerAdd"
        Me.tsrBtnAirDuctHangerAdd.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnAirDuctHangerAdd.Text = "增加"
        '
        'tsrBtnAirDuctHangerDelete
        '
        Me.tsrBtnAirDuctHangerDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnAirDuctHangerDelete.Image = CType(resources.GetObject("tsrBtnAirDuctHangerDelete.Image"), System.Drawing.Image)
        Me.tsrBtnAirDuctHangerDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnAirDuctHangerDelete.Name = "tsrBtnAirDuctHangerDelete"
        Me.tsrBtnAirDuctHangerDelete.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnAirDuctHangerDelete.Text = "删除"
        '
        'tsrBtnAirDuctHangerRename
        '
        Me.tsrBtnAirDuctHangerRename.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnAirDuctHangerRename.Image = CType(resources.GetObject("tsrBtnAirDuctHangerRename.Image"), System.Drawing.Image)
        Me.tsrBtnAirDuctHangerRename.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnAirDuctHangerRename.Name = "tsrBtnAirDuctHangerRename"
        Me.tsrBtnAirDuctHangerRename.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnAirDuctHangerRename.Text = "改名"
        '
        'gcAirDuctHanger
        '
        Me.gcAirDuctHanger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcAirDuctHanger.Location = New System.Drawing.Point(0, 0)
        Me.gcAirDuctHanger.MainView = Me.gvwAirDuctHanger
        Me.gcAirDuctHanger.Name = "gcAirDuctHanger"
        Me.gcAirDuctHanger.Size = New System.Drawing.Size(554, 389)
        Me.gcAirDuctHanger.TabIndex = 3
        Me.gcAirDuctHanger.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwAirDuctHanger, Me.BandedGridView1, Me.BandedGridView2})
        '
        'gvwAirDuctHanger
        '
        Me.gvwAirDuctHanger.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.gvwAirDuctHanger.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.gvwAirDuctHanger.Appearance.Row.Options.UseTextOptions = True
        Me.gvwAirDuctHanger.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gvwAirDuctHanger.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcSizeRange, Me.gdcThicknessRange, Me.gdcHangerFactor})
        Me.gvwAirDuctHanger.GridControl = Me.gcAirDuctHanger
        Me.gvwAirDuctHanger.Name = "gvwAirDuctHanger"
        Me.gvwAirDuctHanger.OptionsCustomization.AllowColumnMoving = False
        Me.gvwAirDuctHanger.OptionsCustomization.AllowFilter = False
        Me.gvwAirDuctHanger.OptionsCustomization.AllowGroup = False
        Me.gvwAirDuctHanger.OptionsCustomization.AllowSort = False
        Me.gvwAirDuctHanger.OptionsView.ShowGroupPanel = False
        '
        'gdcSizeRange
        '
        Me.gdcSizeRange.Caption = "风管直径D或长边尺寸b(mm)"
        Me.gdcSizeRange.FieldName = "SizeRange"
        Me.gdcSizeRange.Name = "gdcSizeRange"
        Me.gdcSizeRange.Visible = True
        Me.gdcSizeRange.VisibleIndex = 0
        '
        'gdcThicknessRange
        '
        Me.gdcThicknessRange.Caption = "风管厚度(mm)"
        Me.gdcThicknessRange.FieldName = "ThicknessRange"
        Me.gdcThicknessRange.Name = "gdcThicknessRange"
        Me.gdcThicknessRange.Visible = True
        Me.gdcThicknessRange.VisibleIndex = 1
        Me.gdcThicknessRange.Width = 88
        '
        'gdcHangerFactor
        '
        Me.gdcHangerFactor.Caption = "支架系数"
        Me.gdcHangerFactor.FieldName = "Factor"
        Me.gdcHangerFactor.Name = "gdcHangerFactor"
        Me.gdcHangerFactor.Visible = True
        Me.gdcHangerFactor.VisibleIndex = 2
        '
        'BandedGridView1
        '
        Me.BandedGridView1.Appearance.Row.Options.UseTextOptions = True
        Me.BandedGridView1.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.BandedGridView1.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand15, Me.GridBand16, Me.GridBand17, Me.GridBand20})
        Me.BandedGridView1.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.BandedGridColumn12, Me.BandedGridColumn13, Me.BandedGridColumn14, Me.BandedGridColumn15, Me.BandedGridColumn16})
        Me.BandedGridView1.GridControl = Me.gcAirDuctHanger
        Me.BandedGridView1.Name = "BandedGridView1"
        Me.BandedGridView1.OptionsCustomization.AllowBandMoving = False
        Me.BandedGridView1.OptionsCustomization.AllowColumnMoving = False
        Me.BandedGridView1.OptionsCustomization.AllowFilter = False
        Me.BandedGridView1.OptionsCustomization.AllowSort = False
        Me.BandedGridView1.OptionsView.ShowColumnHeaders = False
        Me.BandedGridView1.OptionsView.ShowGroupPanel = False
        '
        'GridBand15
        '
        Me.GridBand15.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand15.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand15.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand15.Caption = "风管直径D或长边尺寸b"
        Me.GridBand15.Columns.Add(Me.BandedGridColumn12)
        Me.GridBand15.Name = "GridBand15"
        Me.GridBand15.VisibleIndex = 0
        Me.GridBand15.Width = 80
        '
        'BandedGridColumn12
        '
        Me.BandedGridColumn12.AppearanceCell.Options.UseTextOptions = True
        Me.BandedGridColumn12.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.BandedGridColumn12.Caption = "BandedGridColumn1"
        Me.BandedGridColumn12.FieldName = "SizeRange"
        Me.BandedGridColumn12.Name = "BandedGridColumn12"
        Me.BandedGridColumn12.Visible = True
        Me.BandedGridColumn12.Width = 80
        '
        'GridBand16
        '
        Me.GridBand16.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand16.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand16.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand16.Caption = "圆形风管"
        Me.GridBand16.Columns.Add(Me.BandedGridColumn13)
        Me.GridBand16.Name = "GridBand16"
        Me.GridBand16.VisibleIndex = 1
        Me.GridBand16.Width = 48
        '
        'BandedGridColumn13
        '
        Me.BandedGridColumn13.Caption = "BandedGridColumn2"
        Me.BandedGridColumn13.FieldName = "CircleValue"
        Me.BandedGridColumn13.Name = "BandedGridColumn13"
        Me.BandedGridColumn13.Visible = True
        Me.BandedGridColumn13.Width = 48
        '
        'GridBand17
        '
        Me.GridBand17.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand17.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand17.Caption = "矩形风管"
        Me.GridBand17.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand18, Me.GridBand19})
        Me.GridBand17.Name = "GridBand17"
        Me.GridBand17.VisibleIndex = 2
        Me.GridBand17.Width = 97
        '
        'GridBand18
        '
        Me.GridBand18.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand18.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand18.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand18.Caption = "中、低压系统"
        Me.GridBand18.Columns.Add(Me.BandedGridColumn14)
        Me.GridBand18.Name = "GridBand18"
        Me.GridBand18.VisibleIndex = 0
        Me.GridBand18.Width = 48
        '
        'BandedGridColumn14
        '
        Me.BandedGridColumn14.Caption = "BandedGridColumn3"
        Me.BandedGridColumn14.FieldName = "RecMiddleOrLowerPressure"
        Me.BandedGridColumn14.Name = "BandedGridColumn14"
        Me.BandedGridColumn14.Visible = True
        Me.BandedGridColumn14.Width = 48
        '
        'GridBand19
        '
        Me.GridBand19.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand19.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand19.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand19.Caption = "高压系统"
        Me.GridBand19.Columns.Add(Me.BandedGridColumn15)
        Me.GridBand19.Name = "GridBand19"
        Me.GridBand19.VisibleIndex = 1
        Me.GridBand19.Width = 49
        '
        'BandedGridColumn15
        '
        Me.BandedGridColumn15.Caption = "BandedGridColumn4"
        Me.BandedGridColumn15.FieldName = "RecHightPressure"
        Me.BandedGridColumn15.Name = "BandedGridColumn15"
        Me.BandedGridColumn15.Visible = True
        Me.BandedGridColumn15.Width = 49
        '
        'GridBand20
        '
        Me.GridBand20.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand20.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand20.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand20.Caption = "除尘系统风管"
        Me.GridBand20.Columns.Add(Me.BandedGridColumn16)
        Me.GridBand20.Name = "GridBand20"
        Me.GridBand20.VisibleIndex = 3
        Me.GridBand20.Width = 50
        '
        'BandedGridColumn16
        '
        Me.BandedGridColumn16.Caption = "BandedGridColumn5"
        Me.BandedGridColumn16.FieldName = "DustValue"
        Me.BandedGridColumn16.Name = "BandedGridColumn16"
        Me.BandedGridColumn16.Visible = True
        Me.BandedGridColumn16.Width = 50
        '
        'BandedGridView2
        '
        Me.BandedGridView2.Appearance.Row.Options.UseTextOptions = True
        Me.BandedGridView2.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.BandedGridView2.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand21, Me.GridBand22})
        Me.BandedGridView2.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.BandedGridColumn17, Me.BandedGridColumn18, Me.BandedGridColumn19, Me.BandedGridColumn20, Me.BandedGridColumn21, Me.BandedGridColumn22})
        Me.BandedGridView2.GridControl = Me.gcAirDuctHanger
        Me.BandedGridView2.Name = "BandedGridView2"
        Me.BandedGridView2.OptionsCustomization.AllowBandMoving = False
        Me.BandedGridView2.OptionsCustomization.AllowColumnMoving = False
        Me.BandedGridView2.OptionsCustomization.AllowGroup = False
        Me.BandedGridView2.OptionsCustomization.AllowSort = False
        Me.BandedGridView2.OptionsView.ShowColumnHeaders = False
        Me.BandedGridView2.OptionsView.ShowGroupPanel = False
        '
        'GridBand21
        '
        Me.GridBand21.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand21.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand21.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand21.Caption = "风管直径或长边尺寸b(mm)"
        Me.GridBand21.Columns.Add(Me.BandedGridColumn17)
        Me.GridBand21.Name = "GridBand21"
        Me.GridBand21.VisibleIndex = 0
        Me.GridBand21.Width = 147
        '
        'BandedGridColumn17
        '
        Me.BandedGridColumn17.AppearanceCell.Options.UseTextOptions = True
        Me.BandedGridColumn17.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.BandedGridColumn17.Caption = "风管尺寸"
        Me.BandedGridColumn17.FieldName = "SizeRange"
        Me.BandedGridColumn17.Name = "BandedGridColumn17"
        Me.BandedGridColumn17.Visible = True
        Me.BandedGridColumn17.Width = 147
        '
        'GridBand22
        '
        Me.GridBand22.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand22.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand22.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand22.Caption = "板材厚度(mm)"
        Me.GridBand22.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand23, Me.GridBand24, Me.GridBand27, Me.GridBand28})
        Me.GridBand22.Name = "GridBand22"
        Me.GridBand22.VisibleIndex = 1
        Me.GridBand22.Width = 398
        '
        'GridBand23
        '
        Me.GridBand23.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand23.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand23.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand23.Caption = "微压、低压系统风管"
        Me.GridBand23.Columns.Add(Me.BandedGridColumn18)
        Me.GridBand23.Name = "GridBand23"
        Me.GridBand23.VisibleIndex = 0
        Me.GridBand23.Width = 85
        '
        'BandedGridColumn18
        '
        Me.BandedGridColumn18.Caption = "微压、低压系统"
        Me.BandedGridColumn18.FieldName = "LowerPressureValue"
        Me.BandedGridColumn18.Name = "BandedGridColumn18"
        Me.BandedGridColumn18.Visible = True
        Me.BandedGridColumn18.Width = 85
        '
        'GridBand24
        '
        Me.GridBand24.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand24.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand24.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand24.Caption = "中压系统风管"
        Me.GridBand24.Children.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand25, Me.GridBand26})
        Me.GridBand24.Name = "GridBand24"
        Me.GridBand24.VisibleIndex = 1
        Me.GridBand24.Width = 152
        '
        'GridBand25
        '
        Me.GridBand25.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand25.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand25.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand25.Caption = "圆形"
        Me.GridBand25.Columns.Add(Me.BandedGridColumn19)
        Me.GridBand25.Name = "GridBand25"
        Me.GridBand25.VisibleIndex = 0
        Me.GridBand25.Width = 68
        '
        'BandedGridColumn19
        '
        Me.BandedGridColumn19.Caption = "中压圆形"
        Me.BandedGridColumn19.FieldName = "CircleMiddlePressure"
        Me.BandedGridColumn19.Name = "BandedGridColumn19"
        Me.BandedGridColumn19.Visible = True
        Me.BandedGridColumn19.Width = 68
        '
        'GridBand26
        '
        Me.GridBand26.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand26.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand26.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand26.Caption = "矩形"
        Me.GridBand26.Columns.Add(Me.BandedGridColumn20)
        Me.GridBand26.Name = "GridBand26"
        Me.GridBand26.VisibleIndex = 1
        Me.GridBand26.Width = 84
        '
        'BandedGridColumn20
        '
        Me.BandedGridColumn20.Caption = "中压矩形"
        Me.BandedGridColumn20.FieldName = "RecMiddlePressure"
        Me.BandedGridColumn20.Name = "BandedGridColumn20"
        Me.BandedGridColumn20.Visible = True
        Me.BandedGridColumn20.Width = 84
        '
        'GridBand27
        '
        Me.GridBand27.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand27.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand27.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand27.Caption = "高压系统风管"
        Me.GridBand27.Columns.Add(Me.BandedGridColumn21)
        Me.GridBand27.Name = "GridBand27"
        Me.GridBand27.VisibleIndex = 2
        Me.GridBand27.Width = 74
        '
        'BandedGridColumn21
        '
        Me.BandedGridColumn21.Caption = "高压系统"
        Me.BandedGridColumn21.FieldName = "HightPressure"
        Me.BandedGridColumn21.Name = "BandedGridColumn21"
        Me.BandedGridColumn21.Visible = True
        Me.BandedGridColumn21.Width = 74
        '
        'GridBand28
        '
        Me.GridBand28.AppearanceHeader.Options.UseTextOptions = True
        Me.GridBand28.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridBand28.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridBand28.Caption = "除尘系统"
        Me.GridBand28.Columns.Add(Me.BandedGridColumn22)
        Me.GridBand28.Name = "GridBand28"
        Me.GridBand28.VisibleIndex = 3
        Me.GridBand28.Width = 87
        '
        'BandedGridColumn22
        '
        Me.BandedGridColumn22.Caption = "除尘系统"
        Me.BandedGridColumn22.FieldName = "DustValue"
        Me.BandedGridColumn22.Name = "BandedGridColumn22"
        Me.BandedGridColumn22.Visible = True
        Me.BandedGridColumn22.Width = 87
        '
        'tapAirConditionPipeDiameter
        '
        Me.tapAirConditionPipeDiameter.Controls.Add(Me.gcAirConditionPipeDiameter)
        Me.tapAirConditionPipeDiameter.Location = New System.Drawing.Point(4, 22)
        Me.tapAirConditionPipeDiameter.Name = "tapAirConditionPipeDiameter"
        Me.tapAirConditionPipeDiameter.Size = New System.Drawing.Size(700, 389)
        Me.tapAirConditionPipeDiameter.TabIndex = 2
        Me.tapAirConditionPipeDiameter.Text = "冷媒管径"
        Me.tapAirConditionPipeDiameter.UseVisualStyleBackColor = True
        '
        'gcAirConditionPipeDiameter
        '
        Me.gcAirConditionPipeDiameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcAirConditionPipeDiameter.Location = New System.Drawing.Point(0, 0)
        Me.gcAirConditionPipeDiameter.MainView = Me.gvwAirConditionPipeDiameter
        Me.gcAirConditionPipeDiameter.Name = "gcAirConditionPipeDiameter"
        Me.gcAirConditionPipeDiameter.Size = New System.Drawing.Size(700, 389)
        Me.gcAirConditionPipeDiameter.TabIndex = 0
        Me.gcAirConditionPipeDiameter.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwAirConditionPipeDiameter})
        '
        'gvwAirConditionPipeDiameter
        '
        Me.gvwAirConditionPipeDiameter.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcGasDiameter, Me.gdcFluidDiameter})
        Me.gvwAirConditionPipeDiameter.GridControl = Me.gcAirConditionPipeDiameter
        Me.gvwAirConditionPipeDiameter.Name = "gvwAirConditionPipeDiameter"
        Me.gvwAirConditionPipeDiameter.OptionsCustomization.AllowColumnMoving = False
        Me.gvwAirConditionPipeDiameter.OptionsCustomization.AllowGroup = False
        Me.gvwAirConditionPipeDiameter.OptionsCustomization.AllowSort = False
        Me.gvwAirConditionPipeDiameter.OptionsView.ShowGroupPanel = False
        '
        'gdcGasDiameter
        '
        Me.gdcGasDiameter.AppearanceCell.Options.UseTextOptions = True
        Me.gdcGasDiameter.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gdcGasDiameter.Caption = "气管管径(mm)"
        Me.gdcGasDiameter.FieldName = "GasDiameter"
        Me.gdcGasDiameter.Name = "gdcGasDiameter"
        Me.gdcGasDiameter.Visible = True
        Me.gdcGasDiameter.VisibleIndex = 0
        '
        'gdcFluidDiameter
        '
        Me.gdcFluidDiameter.AppearanceCell.Options.UseTextOptions = True
        Me.gdcFluidDiameter.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gdcFluidDiameter.Caption = "液管管径(mm)"
        Me.gdcFluidDiameter.FieldName = "FluidDiameter"
        Me.gdcFluidDiameter.Name = "gdcFluidDiameter"
        Me.gdcFluidDiameter.Visible = True
        Me.gdcFluidDiameter.VisibleIndex = 1
        '
        'tapPipeInsulateThickness
        '
        Me.tapPipeInsulateThickness.Controls.Add(Me.gcConduitInsulateThickness)
        Me.tapPipeInsulateThickness.Controls.Add(Me.tvwConduitInsulateThickness)
        Me.tapPipeInsulateThickness.Location = New System.Drawing.Point(4, 22)
        Me.tapPipeInsulateThickness.Name = "tapPipeInsulateThickness"
        Me.tapPipeInsulateThickness.Size = New System.Drawing.Size(700, 389)
        Me.tapPipeInsulateThickness.TabIndex = 3
        Me.tapPipeInsulateThickness.Text = "管道保温厚度"
        Me.tapPipeInsulateThickness.UseVisualStyleBackColor = True
        '
        'gcConduitInsulateThickness
        '
        Me.gcConduitInsulateThickness.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcConduitInsulateThickness.Location = New System.Drawing.Point(134, 0)
        Me.gcConduitInsulateThickness.MainView = Me.gvwConduitInsulateThickness
        Me.gcConduitInsulateThickness.Name = "gcConduitInsulateThickness"
        Me.gcConduitInsulateThickness.Size = New System.Drawing.Size(566, 389)
        Me.gcConduitInsulateThickness.TabIndex = 5
        Me.gcConduitInsulateThickness.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwConduitInsulateThickness, Me.BandedGridView3, Me.BandedGridView4})
        '
        'gvwConduitInsulateThickness
        '
        Me.gvwConduitInsulateThickness.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.gvwConduitInsulateThickness.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand29.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand30.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand32.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand33.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand34.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand35.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand36.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand37.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand38.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand39.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand40.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand41.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.GridBand42.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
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
        Me.tvwConduitInsulateThickness.Location = New System.Drawing.Point(0, 0)
        Me.tvwConduitInsulateThickness.Name = "tvwConduitInsulateThickness"
        Me.tvwConduitInsulateThickness.Size = New System.Drawing.Size(134, 389)
        Me.tvwConduitInsulateThickness.TabIndex = 4
        '
        'lblAirDuctThicknessTip
        '
        Me.lblAirDuctThicknessTip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAirDuctThicknessTip.Location = New System.Drawing.Point(2, 3)
        Me.lblAirDuctThicknessTip.Name = "lblAirDuctThicknessTip"
        Me.lblAirDuctThicknessTip.Size = New System.Drawing.Size(540, 62)
        Me.lblAirDuctThicknessTip.TabIndex = 4
        Me.lblAirDuctThicknessTip.Text = "提示：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "1、风管厚度取值来源于《通风与空调工程施工质量验收规范》2002版、2016版第4章所规定的" & _
            "风管厚度取值。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2、截面类型为""通用""时代表当前风管厚度同时适用圆形风管和矩形风管。"
        Me.lblAirDuctThicknessTip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HvacParameterEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tacHvacParam)
        Me.Controls.Add(Me.pnlOperate)
        Me.Name = "HvacParameterEdit"
        Me.Size = New System.Drawing.Size(708, 447)
        CType(Me.gcAirDuctThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwAirDuctThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.beAirDuctSize2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.beAirDuctThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlOperate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOperate.ResumeLayout(False)
        Me.tacHvacParam.ResumeLayout(False)
        Me.tapAirDuctThickness.ResumeLayout(False)
        Me.splAirDuctThickness.Panel1.ResumeLayout(False)
        Me.splAirDuctThickness.Panel1.PerformLayout()
        Me.splAirDuctThickness.Panel2.ResumeLayout(False)
        CType(Me.splAirDuctThickness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splAirDuctThickness.ResumeLayout(False)
        Me.tsrAirDuctThickness.ResumeLayout(False)
        Me.tsrAirDuctThickness.PerformLayout()
        CType(Me.pnlAirDuctInsulateThickness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAirDuctInsulateThickness.ResumeLayout(False)
        Me.pnlAirDuctInsulateThickness.PerformLayout()
        CType(Me.txtAirDuctInsulateThickness.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tapAirDuctHanger.ResumeLayout(False)
        Me.splAirDuctHanger.Panel1.ResumeLayout(False)
        Me.splAirDuctHanger.Panel1.PerformLayout()
        Me.splAirDuctHanger.Panel2.ResumeLayout(False)
        CType(Me.splAirDuctHanger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splAirDuctHanger.ResumeLayout(False)
        Me.tsrAirDuctHanger.ResumeLayout(False)
        Me.tsrAirDuctHanger.PerformLayout()
        CType(Me.gcAirDuctHanger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwAirDuctHanger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BandedGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BandedGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tapAirConditionPipeDiameter.ResumeLayout(False)
        CType(Me.gcAirConditionPipeDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwAirConditionPipeDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tapPipeInsulateThickness.ResumeLayout(False)
        CType(Me.gcConduitInsulateThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwConduitInsulateThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BandedGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BandedGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlOperate As DevExpress.XtraEditors.PanelControl
    Friend WithEvents tacHvacParam As System.Windows.Forms.TabControl
    Friend WithEvents tapAirDuctThickness As System.Windows.Forms.TabPage
    Friend WithEvents tapAirDuctHanger As System.Windows.Forms.TabPage
    Friend WithEvents tapAirConditionPipeDiameter As System.Windows.Forms.TabPage
    Friend WithEvents gcAirDuctThickness As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwAirDuctThickness As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tvwAirDuctThickness As NetControlEx.TreeViewEx
    Friend WithEvents btnDeleteParam As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddParam As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcAirDuctHanger As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwAirDuctHanger As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BandedGridView1 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Friend WithEvents GridBand15 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn12 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand16 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn13 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand17 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents GridBand18 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn14 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand19 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn15 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand20 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn16 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents BandedGridView2 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Friend WithEvents GridBand21 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn17 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand22 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents GridBand23 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn18 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand24 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents GridBand25 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn19 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand26 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn20 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand27 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn21 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand28 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BandedGridColumn22 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents tvwAirDuctHanger As NetControlEx.TreeViewEx
    Friend WithEvents gcAirConditionPipeDiameter As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwAirConditionPipeDiameter As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdcGasDiameter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcFluidDiameter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcSizeRange As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcThicknessRange As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcHangerFactor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents tapPipeInsulateThickness As System.Windows.Forms.TabPage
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
    Friend WithEvents tvwConduitInsulateThickness As NetControlEx.TreeViewEx
    Friend WithEvents pnlAirDuctInsulateThickness As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtAirDuctInsulateThickness As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents beAirDuctSize2 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents beAirDuctThickness As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents splAirDuctHanger As SplitContainer
    Friend WithEvents tsrAirDuctHanger As ToolStrip
    Friend WithEvents tsrBtnAirDuctHangerAdd As ToolStripButton
    Friend WithEvents tsrBtnAirDuctHangerDelete As ToolStripButton
    Friend WithEvents tsrBtnAirDuctHangerRename As ToolStripButton
    Friend WithEvents gdcAirDuctSizeRange As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcAirDuctCrossSection As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcAirDuctThickness As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents splAirDuctThickness As SplitContainer
    Friend WithEvents tsrAirDuctThickness As ToolStrip
    Friend WithEvents tsrBtnAirDuctThicknessAdd As ToolStripButton
    Friend WithEvents tsrBtnAirDuctThicknessDelete As ToolStripButton
    Friend WithEvents tsrBtnAirDuctThicknessRename As ToolStripButton
    Friend WithEvents lblAirDuctThicknessTip As System.Windows.Forms.Label
End Class
End Namespace
