Namespace AzControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ElecSystemEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ElecSystemEditor))
        Me.splMain = New System.Windows.Forms.SplitContainer()
        Me.tvwPowerBoxList = New NetControlEx.TreeViewEx()
        Me.cmsPowerEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsrMnuAddPower = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuDeletePower = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuCopyPower = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrMnuMoveUpPower = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrMnuMoveDownPower = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsrMnuRenamePower = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsrPowerEdit = New System.Windows.Forms.ToolStrip()
        Me.tsrBtnAddPower = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnDeletePower = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnRenamePower = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnMoveUpPower = New System.Windows.Forms.ToolStripButton()
        Me.tsrBtnMoveDownPower = New System.Windows.Forms.ToolStripButton()
        Me.gcElecCircuit = New DevExpress.XtraGrid.GridControl()
        Me.gvwElecCircuit = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcCircuitName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcWiringModel1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcWiringCount1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcWiringModel2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcWiringCount2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcPipeModel = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcLoadName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcLayType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcSystemType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcWiringType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcSlackFactor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcIsUseSlack = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.prgDefaultCircuit = New System.Windows.Forms.PropertyGrid()
        Me.pnlButton = New System.Windows.Forms.Panel()
        Me.btnExtractVertSystem = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExtractHorizSystem = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCreateCircuit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDeleteCircuit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCopyCircuit = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        Me.cmsPowerEdit.SuspendLayout()
        Me.tsrPowerEdit.SuspendLayout()
        CType(Me.gcElecCircuit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwElecCircuit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'splMain
        '
        Me.splMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splMain.Location = New System.Drawing.Point(0, 0)
        Me.splMain.Name = "splMain"
        '
        'splMain.Panel1
        '
        Me.splMain.Panel1.Controls.Add(Me.tvwPowerBoxList)
        Me.splMain.Panel1.Controls.Add(Me.tsrPowerEdit)
        '
        'splMain.Panel2
        '
        Me.splMain.Panel2.Controls.Add(Me.gcElecCircuit)
        Me.splMain.Panel2.Controls.Add(Me.prgDefaultCircuit)
        Me.splMain.Panel2.Controls.Add(Me.pnlButton)
        Me.splMain.Size = New System.Drawing.Size(949, 403)
        Me.splMain.SplitterDistance = 148
        Me.splMain.SplitterWidth = 2
        Me.splMain.TabIndex = 2
        '
        'tvwPowerBoxList
        '
        Me.tvwPowerBoxList.ContextMenuStrip = Me.cmsPowerEdit
        Me.tvwPowerBoxList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwPowerBoxList.IsRaiseDoubleClick = True
        Me.tvwPowerBoxList.IsSelectNodeOnRightClick = False
        Me.tvwPowerBoxList.Location = New System.Drawing.Point(0, 25)
        Me.tvwPowerBoxList.Name = "tvwPowerBoxList"
        Me.tvwPowerBoxList.Size = New System.Drawing.Size(148, 378)
        Me.tvwPowerBoxList.TabIndex = 2
        '
        'cmsPowerEdit
        '
        Me.cmsPowerEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrMnuAddPower, Me.tsrMnuDeletePower, Me.tsrMnuCopyPower, Me.toolStripSeparator1, Me.tsrMnuMoveUpPower, Me.tsrMnuMoveDownPower, Me.toolStripSeparator2, Me.tsrMnuRenamePower})
        Me.cmsPowerEdit.Name = "cmsPowerEdit"
        Me.cmsPowerEdit.Size = New System.Drawing.Size(113, 148)
        '
        'tsrMnuAddPower
        '
        Me.tsrMnuAddPower.Name = "tsrMnuAddPower"
        Me.tsrMnuAddPower.Size = New System.Drawing.Size(112, 22)
        Me.tsrMnuAddPower.Text = "增加"
        '
        'tsrMnuDeletePower
        '
        Me.tsrMnuDeletePower.Name = "tsrMnuDeletePower"
        Me.tsrMnuDeletePower.Size = New System.Drawing.Size(112, 22)
        Me.tsrMnuDeletePower.Text = "删除"
        '
        'tsrMnuCopyPower
        '
        Me.tsrMnuCopyPower.Name = "tsrMnuCopyPower"
        Me.tsrMnuCopyPower.Size = New System.Drawing.Size(112, 22)
        Me.tsrMnuCopyPower.Text = "复制"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(109, 6)
        '
        'tsrMnuMoveUpPower
        '
        Me.tsrMnuMoveUpPower.Name = "tsrMnuMoveUpPower"
        Me.tsrMnuMoveUpPower.Size = New System.Drawing.Size(112, 22)
        Me.tsrMnuMoveUpPower.Text = "上移"
        Me.tsrMnuMoveUpPower.Visible = False
        '
        'tsrMnuMoveDownPower
        '
        Me.tsrMnuMoveDownPower.Name = "tsrMnuMoveDownPower"
        Me.tsrMnuMoveDownPower.Size = New System.Drawing.Size(112, 22)
        Me.tsrMnuMoveDownPower.Text = "下移"
        Me.tsrMnuMoveDownPower.Visible = False
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(109, 6)
        Me.toolStripSeparator2.Visible = False
        '
        'tsrMnuRenamePower
        '
        Me.tsrMnuRenamePower.Name = "tsrMnuRenamePower"
        Me.tsrMnuRenamePower.Size = New System.Drawing.Size(112, 22)
        Me.tsrMnuRenamePower.Text = "重命名"
        '
        'tsrPowerEdit
        '
        Me.tsrPowerEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsrPowerEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsrBtnAddPower, Me.tsrBtnDeletePower, Me.tsrBtnRenamePower, Me.tsrBtnMoveUpPower, Me.tsrBtnMoveDownPower})
        Me.tsrPowerEdit.Location = New System.Drawing.Point(0, 0)
        Me.tsrPowerEdit.Name = "tsrPowerEdit"
        Me.tsrPowerEdit.Size = New System.Drawing.Size(148, 25)
        Me.tsrPowerEdit.TabIndex = 1
        Me.tsrPowerEdit.Text = "toolStrip1"
        '
        'tsrBtnAddPower
        '
        Me.tsrBtnAddPower.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnAddPower.Image = CType(resources.GetObject("tsrBtnAddPower.Image"), System.Drawing.Image)
        Me.tsrBtnAddPower.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnAddPower.Name = "tsrBtnAddPower"
        Me.tsrBtnAddPower.Size = New System.Drawing.Size(24, 22)
        Me.tsrBtnAddPower.Text = "增"
        Me.tsrBtnAddPower.ToolTipText = "在指定专业类别增加一个配电箱"
        '
        'tsrBtnDeletePower
        '
        Me.tsrBtnDeletePower.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnDeletePower.Image = CType(resources.GetObject("tsrBtnDeletePower.Image"), System.Drawing.Image)
        Me.tsrBtnDeletePower.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnDeletePower.Name = "tsrBtnDeletePower"
        Me.tsrBtnDeletePower.Size = New System.Drawing.Size(24, 22)
        Me.tsrBtnDeletePower.Text = "删"
        Me.tsrBtnDeletePower.ToolTipText = "删除当前选中的配电箱"
        '
        'tsrBtnRenamePower
        '
        Me.tsrBtnRenamePower.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnRenamePower.Image = CType(resources.GetObject("tsrBtnRenamePower.Image"), System.Drawing.Image)
        Me.tsrBtnRenamePower.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnRenamePower.Name = "tsrBtnRenamePower"
        Me.tsrBtnRenamePower.Size = New System.Drawing.Size(24, 22)
        Me.tsrBtnRenamePower.Text = "改"
        Me.tsrBtnRenamePower.ToolTipText = "对当前选中的配电箱节点进行重命名"
        '
        'tsrBtnMoveUpPower
        '
        Me.tsrBtnMoveUpPower.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnMoveUpPower.Image = CType(resources.GetObject("tsrBtnMoveUpPower.Image"), System.Drawing.Image)
        Me.tsrBtnMoveUpPower.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnMoveUpPower.Name = "tsrBtnMoveUpPower"
        Me.tsrBtnMoveUpPower.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnMoveUpPower.Text = "上移"
        Me.tsrBtnMoveUpPower.ToolTipText = "将选中的配电箱节点上移一个位置"
        Me.tsrBtnMoveUpPower.Visible = False
        '
        'tsrBtnMoveDownPower
        '
        Me.tsrBtnMoveDownPower.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsrBtnMoveDownPower.Image = CType(resources.GetObject("tsrBtnMoveDownPower.Image"), System.Drawing.Image)
        Me.tsrBtnMoveDownPower.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsrBtnMoveDownPower.Name = "tsrBtnMoveDownPower"
        Me.tsrBtnMoveDownPower.Size = New System.Drawing.Size(36, 22)
        Me.tsrBtnMoveDownPower.Text = "下移"
        Me.tsrBtnMoveDownPower.ToolTipText = "将选中的配电箱节点下移一个位置"
        Me.tsrBtnMoveDownPower.Visible = False
        '
        'gcElecCircuit
        '
        Me.gcElecCircuit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcElecCircuit.Location = New System.Drawing.Point(0, 0)
        Me.gcElecCircuit.MainView = Me.gvwElecCircuit
        Me.gcElecCircuit.Name = "gcElecCircuit"
        Me.gcElecCircuit.Size = New System.Drawing.Size(621, 369)
        Me.gcElecCircuit.TabIndex = 7
        Me.gcElecCircuit.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwElecCircuit})
        '
        'gvwElecCircuit
        '
        Me.gvwElecCircuit.Appearance.EvenRow.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.gvwElecCircuit.Appearance.EvenRow.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.gvwElecCircuit.Appearance.EvenRow.Options.UseBorderColor = True
        Me.gvwElecCircuit.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcCircuitName, Me.gdcWiringModel1, Me.gdcWiringCount1, Me.gdcWiringModel2, Me.gdcWiringCount2, Me.gdcPipeModel, Me.gdcLoadName, Me.gdcLayType, Me.gdcSystemType, Me.gdcWiringType, Me.gdcSlackFactor, Me.gdcIsUseSlack})
        Me.gvwElecCircuit.GridControl = Me.gcElecCircuit
        Me.gvwElecCircuit.Name = "gvwElecCircuit"
        Me.gvwElecCircuit.OptionsCustomization.AllowColumnMoving = False
        Me.gvwElecCircuit.OptionsCustomization.AllowFilter = False
        Me.gvwElecCircuit.OptionsCustomization.AllowGroup = False
        Me.gvwElecCircuit.OptionsCustomization.AllowSort = False
        Me.gvwElecCircuit.OptionsSelection.MultiSelect = True
        Me.gvwElecCircuit.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvwElecCircuit.OptionsView.EnableAppearanceEvenRow = True
        Me.gvwElecCircuit.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvwElecCircuit.OptionsView.ShowGroupPanel = False
        Me.gvwElecCircuit.OptionsView.ShowIndicator = False
        '
        'gdcCircuitName
        '
        Me.gdcCircuitName.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcCircuitName.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcCircuitName.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcCircuitName.Caption = "回路" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "编号"
        Me.gdcCircuitName.FieldName = "CircuitName"
        Me.gdcCircuitName.Name = "gdcCircuitName"
        Me.gdcCircuitName.Visible = True
        Me.gdcCircuitName.VisibleIndex = 0
        Me.gdcCircuitName.Width = 60
        '
        'gdcWiringModel1
        '
        Me.gdcWiringModel1.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcWiringModel1.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcWiringModel1.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcWiringModel1.Caption = "配线" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "规格1"
        Me.gdcWiringModel1.FieldName = "WiringModel1"
        Me.gdcWiringModel1.Name = "gdcWiringModel1"
        Me.gdcWiringModel1.Visible = True
        Me.gdcWiringModel1.VisibleIndex = 1
        '
        'gdcWiringCount1
        '
        Me.gdcWiringCount1.AppearanceCell.Options.UseTextOptions = True
        Me.gdcWiringCount1.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcWiringCount1.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcWiringCount1.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcWiringCount1.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcWiringCount1.Caption = "配线" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "根数1"
        Me.gdcWiringCount1.FieldName = "WiringCount1"
        Me.gdcWiringCount1.Name = "gdcWiringCount1"
        Me.gdcWiringCount1.OptionsColumn.FixedWidth = True
        Me.gdcWiringCount1.Visible = True
        Me.gdcWiringCount1.VisibleIndex = 2
        Me.gdcWiringCount1.Width = 45
        '
        'gdcWiringModel2
        '
        Me.gdcWiringModel2.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcWiringModel2.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcWiringModel2.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcWiringModel2.Caption = "配线" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "规格2"
        Me.gdcWiringModel2.FieldName = "WiringModel2"
        Me.gdcWiringModel2.Name = "gdcWiringModel2"
        Me.gdcWiringModel2.Visible = True
        Me.gdcWiringModel2.VisibleIndex = 3
        '
        'gdcWiringCount2
        '
        Me.gdcWiringCount2.AppearanceCell.Options.UseTextOptions = True
        Me.gdcWiringCount2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcWiringCount2.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcWiringCount2.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcWiringCount2.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcWiringCount2.Caption = "配型" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "根数2"
        Me.gdcWiringCount2.FieldName = "WiringCount2"
        Me.gdcWiringCount2.Name = "gdcWiringCount2"
        Me.gdcWiringCount2.OptionsColumn.FixedWidth = True
        Me.gdcWiringCount2.Visible = True
        Me.gdcWiringCount2.VisibleIndex = 4
        Me.gdcWiringCount2.Width = 45
        '
        'gdcPipeModel
        '
        Me.gdcPipeModel.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcPipeModel.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcPipeModel.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcPipeModel.Caption = "配管" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "规格"
        Me.gdcPipeModel.FieldName = "PipeModel"
        Me.gdcPipeModel.Name = "gdcPipeModel"
        Me.gdcPipeModel.Visible = True
        Me.gdcPipeModel.VisibleIndex = 5
        Me.gdcPipeModel.Width = 51
        '
        'gdcLoadName
        '
        Me.gdcLoadName.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcLoadName.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcLoadName.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcLoadName.Caption = "负荷"
        Me.gdcLoadName.FieldName = "LoadName"
        Me.gdcLoadName.Name = "gdcLoadName"
        Me.gdcLoadName.Visible = True
        Me.gdcLoadName.VisibleIndex = 6
        Me.gdcLoadName.Width = 51
        '
        'gdcLayType
        '
        Me.gdcLayType.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcLayType.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcLayType.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcLayType.Caption = "敷设" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "方式"
        Me.gdcLayType.FieldName = "LayType"
        Me.gdcLayType.Name = "gdcLayType"
        Me.gdcLayType.Visible = True
        Me.gdcLayType.VisibleIndex = 7
        Me.gdcLayType.Width = 51
        '
        'gdcSystemType
        '
        Me.gdcSystemType.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcSystemType.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcSystemType.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcSystemType.Caption = "系统" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "类型"
        Me.gdcSystemType.FieldName = "SystemType"
        Me.gdcSystemType.Name = "gdcSystemType"
        Me.gdcSystemType.OptionsColumn.FixedWidth = True
        Me.gdcSystemType.Visible = True
        Me.gdcSystemType.VisibleIndex = 8
        Me.gdcSystemType.Width = 74
        '
        'gdcWiringType
        '
        Me.gdcWiringType.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcWiringType.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcWiringType.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcWiringType.Caption = "配线" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "类型"
        Me.gdcWiringType.FieldName = "WiringType"
        Me.gdcWiringType.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Right
        Me.gdcWiringType.Name = "gdcWiringType"
        Me.gdcWiringType.OptionsColumn.FixedWidth = True
        Me.gdcWiringType.Visible = True
        Me.gdcWiringType.VisibleIndex = 9
        Me.gdcWiringType.Width = 60
        '
        'gdcSlackFactor
        '
        Me.gdcSlackFactor.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcSlackFactor.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcSlackFactor.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcSlackFactor.Caption = "松弛" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "系数"
        Me.gdcSlackFactor.FieldName = "SlackFactor"
        Me.gdcSlackFactor.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Right
        Me.gdcSlackFactor.Name = "gdcSlackFactor"
        Me.gdcSlackFactor.Width = 50
        '
        'gdcIsUseSlack
        '
        Me.gdcIsUseSlack.AppearanceHeader.Options.UseTextOptions = True
        Me.gdcIsUseSlack.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gdcIsUseSlack.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.gdcIsUseSlack.Caption = "使用" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "系数"
        Me.gdcIsUseSlack.FieldName = "IsUseSlackFactor"
        Me.gdcIsUseSlack.Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Right
        Me.gdcIsUseSlack.Name = "gdcIsUseSlack"
        Me.gdcIsUseSlack.OptionsColumn.FixedWidth = True
        Me.gdcIsUseSlack.Width = 36
        '
        'prgDefaultCircuit
        '
        Me.prgDefaultCircuit.Dock = System.Windows.Forms.DockStyle.Right
        Me.prgDefaultCircuit.Location = New System.Drawing.Point(621, 0)
        Me.prgDefaultCircuit.Name = "prgDefaultCircuit"
        Me.prgDefaultCircuit.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.prgDefaultCircuit.Size = New System.Drawing.Size(178, 369)
        Me.prgDefaultCircuit.TabIndex = 6
        Me.prgDefaultCircuit.ToolbarVisible = False
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.btnExtractVertSystem)
        Me.pnlButton.Controls.Add(Me.btnExtractHorizSystem)
        Me.pnlButton.Controls.Add(Me.btnCreateCircuit)
        Me.pnlButton.Controls.Add(Me.btnDeleteCircuit)
        Me.pnlButton.Controls.Add(Me.btnCopyCircuit)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 369)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(799, 34)
        Me.pnlButton.TabIndex = 5
        '
        'btnExtractVertSystem
        '
        Me.btnExtractVertSystem.Location = New System.Drawing.Point(397, 5)
        Me.btnExtractVertSystem.Name = "btnExtractVertSystem"
        Me.btnExtractVertSystem.Size = New System.Drawing.Size(88, 23)
        Me.btnExtractVertSystem.TabIndex = 1
        Me.btnExtractVertSystem.Text = "系统识别(B型)"
        '
        'btnExtractHorizSystem
        '
        Me.btnExtractHorizSystem.Location = New System.Drawing.Point(299, 5)
        Me.btnExtractHorizSystem.Name = "btnExtractHorizSystem"
        Me.btnExtractHorizSystem.Size = New System.Drawing.Size(88, 23)
        Me.btnExtractHorizSystem.TabIndex = 2
        Me.btnExtractHorizSystem.Text = "系统识别(A型)"
        '
        'btnCreateCircuit
        '
        Me.btnCreateCircuit.Location = New System.Drawing.Point(5, 5)
        Me.btnCreateCircuit.Name = "btnCreateCircuit"
        Me.btnCreateCircuit.Size = New System.Drawing.Size(88, 23)
        Me.btnCreateCircuit.TabIndex = 3
        Me.btnCreateCircuit.Text = "新建回路"
        '
        'btnDeleteCircuit
        '
        Me.btnDeleteCircuit.Location = New System.Drawing.Point(103, 5)
        Me.btnDeleteCircuit.Name = "btnDeleteCircuit"
        Me.btnDeleteCircuit.Size = New System.Drawing.Size(88, 23)
        Me.btnDeleteCircuit.TabIndex = 4
        Me.btnDeleteCircuit.Text = "删除回路"
        '
        'btnCopyCircuit
        '
        Me.btnCopyCircuit.Location = New System.Drawing.Point(201, 5)
        Me.btnCopyCircuit.Name = "btnCopyCircuit"
        Me.btnCopyCircuit.Size = New System.Drawing.Size(88, 23)
        Me.btnCopyCircuit.TabIndex = 5
        Me.btnCopyCircuit.Text = "复制回路"
        '
        'ElecSystemEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splMain)
        Me.Name = "ElecSystemEditor"
        Me.Size = New System.Drawing.Size(949, 403)
        Me.splMain.Panel1.ResumeLayout(False)
        Me.splMain.Panel1.PerformLayout()
        Me.splMain.Panel2.ResumeLayout(False)
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splMain.ResumeLayout(False)
        Me.cmsPowerEdit.ResumeLayout(False)
        Me.tsrPowerEdit.ResumeLayout(False)
        Me.tsrPowerEdit.PerformLayout()
        CType(Me.gcElecCircuit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwElecCircuit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents splMain As System.Windows.Forms.SplitContainer
    Private WithEvents tsrPowerEdit As System.Windows.Forms.ToolStrip
    Private WithEvents tsrBtnAddPower As System.Windows.Forms.ToolStripButton
    Private WithEvents tsrBtnDeletePower As System.Windows.Forms.ToolStripButton
    Private WithEvents tsrBtnRenamePower As System.Windows.Forms.ToolStripButton
    Private WithEvents tsrBtnMoveUpPower As System.Windows.Forms.ToolStripButton
    Private WithEvents tsrBtnMoveDownPower As System.Windows.Forms.ToolStripButton
    Private WithEvents gcElecCircuit As DevExpress.XtraGrid.GridControl
    Private WithEvents gvwElecCircuit As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents gdcCircuitName As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcWiringModel1 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcWiringCount1 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcWiringModel2 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcWiringCount2 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcPipeModel As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcLoadName As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcLayType As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcSystemType As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcWiringType As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcSlackFactor As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gdcIsUseSlack As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents prgDefaultCircuit As System.Windows.Forms.PropertyGrid
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Private WithEvents btnExtractVertSystem As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnExtractHorizSystem As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnCreateCircuit As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnDeleteCircuit As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnCopyCircuit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tvwPowerBoxList As NetControlEx.TreeViewEx
    Private WithEvents cmsPowerEdit As System.Windows.Forms.ContextMenuStrip
    Private WithEvents tsrMnuAddPower As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsrMnuDeletePower As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsrMnuCopyPower As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsrMnuMoveUpPower As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsrMnuMoveDownPower As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsrMnuRenamePower As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
