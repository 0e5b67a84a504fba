Namespace AzControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ElecParameterEdit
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
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gvwBridgeHangerTypeB = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcBridgeWidth = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcBridgeHangerFactor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcBridgeHanger = New DevExpress.XtraGrid.GridControl()
        Me.gvwBridgeHangerTypeA = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcStartSize = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.beBridgeWidthRange = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.gdcFormula = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.gdcHangerType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cboBridgeHanger = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.dgvSymbolTip = New System.Windows.Forms.DataGridView()
        Me.SymbolTip = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblTip = New System.Windows.Forms.Label()
        Me.pnlElectrical = New DevExpress.XtraEditors.PanelControl()
        Me.btnAddParam = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDeleteParam = New DevExpress.XtraEditors.SimpleButton()
        Me.tacElecParam = New System.Windows.Forms.TabControl()
        Me.tapPipeDiameter = New System.Windows.Forms.TabPage()
        Me.gcPipeDiameter = New DevExpress.XtraGrid.GridControl()
        Me.gvwPipeDiameter = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcPipeMaterial = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcWiringCount = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcWiringArea = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcPipeDiameter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.tapPipeHanger = New System.Windows.Forms.TabPage()
        Me.gcPipeHanger = New DevExpress.XtraGrid.GridControl()
        Me.gvwPipeHanger = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdcPipeHangerDiameter = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gdcPipeHangerFactor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.tapBridgeHanger = New System.Windows.Forms.TabPage()
        CType(Me.gvwBridgeHangerTypeB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcBridgeHanger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwBridgeHangerTypeA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.beBridgeWidthRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBridgeHanger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvSymbolTip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlElectrical, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlElectrical.SuspendLayout()
        Me.tacElecParam.SuspendLayout()
        Me.tapPipeDiameter.SuspendLayout()
        CType(Me.gcPipeDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwPipeDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tapPipeHanger.SuspendLayout()
        CType(Me.gcPipeHanger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwPipeHanger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tapBridgeHanger.SuspendLayout()
        Me.SuspendLayout()
        '
        'gvwBridgeHangerTypeB
        '
        Me.gvwBridgeHangerTypeB.Appearance.Row.Options.UseTextOptions = True
        Me.gvwBridgeHangerTypeB.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gvwBridgeHangerTypeB.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcBridgeWidth, Me.gdcBridgeHangerFactor})
        Me.gvwBridgeHangerTypeB.GridControl = Me.gcBridgeHanger
        Me.gvwBridgeHangerTypeB.Name = "gvwBridgeHangerTypeB"
        Me.gvwBridgeHangerTypeB.OptionsCustomization.AllowColumnMoving = False
        Me.gvwBridgeHangerTypeB.OptionsCustomization.AllowGroup = False
        Me.gvwBridgeHangerTypeB.OptionsCustomization.AllowSort = False
        Me.gvwBridgeHangerTypeB.OptionsView.ShowGroupPanel = False
        '
        'gdcBridgeWidth
        '
        Me.gdcBridgeWidth.AppearanceCell.Options.UseTextOptions = True
        Me.gdcBridgeWidth.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gdcBridgeWidth.Caption = "桥架宽度(mm)"
        Me.gdcBridgeWidth.FieldName = "Width"
        Me.gdcBridgeWidth.Name = "gdcBridgeWidth"
        Me.gdcBridgeWidth.Visible = True
        Me.gdcBridgeWidth.VisibleIndex = 0
        '
        'gdcBridgeHangerFactor
        '
        Me.gdcBridgeHangerFactor.AppearanceCell.Options.UseTextOptions = True
        Me.gdcBridgeHangerFactor.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gdcBridgeHangerFactor.Caption = "支架系数"
        Me.gdcBridgeHangerFactor.FieldName = "Factor"
        Me.gdcBridgeHangerFactor.Name = "gdcBridgeHangerFactor"
        Me.gdcBridgeHangerFactor.Visible = True
        Me.gdcBridgeHangerFactor.VisibleIndex = 1
        '
        'gcBridgeHanger
        '
        Me.gcBridgeHanger.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode1.LevelTemplate = Me.gvwBridgeHangerTypeB
        GridLevelNode1.RelationName = "Level1"
        Me.gcBridgeHanger.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.gcBridgeHanger.Location = New System.Drawing.Point(3, 3)
        Me.gcBridgeHanger.MainView = Me.gvwBridgeHangerTypeA
        Me.gcBridgeHanger.Name = "gcBridgeHanger"
        Me.gcBridgeHanger.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.cboBridgeHanger, Me.RepositoryItemMemoEdit1, Me.beBridgeWidthRange})
        Me.gcBridgeHanger.Size = New System.Drawing.Size(521, 353)
        Me.gcBridgeHanger.TabIndex = 22
        Me.gcBridgeHanger.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwBridgeHangerTypeA, Me.gvwBridgeHangerTypeB})
        '
        'gvwBridgeHangerTypeA
        '
        Me.gvwBridgeHangerTypeA.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcStartSize, Me.gdcFormula, Me.gdcHangerType})
        Me.gvwBridgeHangerTypeA.GridControl = Me.gcBridgeHanger
        Me.gvwBridgeHangerTypeA.Name = "gvwBridgeHangerTypeA"
        Me.gvwBridgeHangerTypeA.OptionsCustomization.AllowColumnMoving = False
        Me.gvwBridgeHangerTypeA.OptionsCustomization.AllowFilter = False
        Me.gvwBridgeHangerTypeA.OptionsCustomization.AllowGroup = False
        Me.gvwBridgeHangerTypeA.OptionsCustomization.AllowSort = False
        Me.gvwBridgeHangerTypeA.OptionsView.RowAutoHeight = True
        Me.gvwBridgeHangerTypeA.OptionsView.ShowGroupPanel = False
        '
        'gdcStartSize
        '
        Me.gdcStartSize.AppearanceCell.Options.UseTextOptions = True
        Me.gdcStartSize.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gdcStartSize.Caption = "桥架宽度b(mm)"
        Me.gdcStartSize.ColumnEdit = Me.beBridgeWidthRange
        Me.gdcStartSize.FieldName = "SizeRange"
        Me.gdcStartSize.Name = "gdcStartSize"
        Me.gdcStartSize.OptionsColumn.FixedWidth = True
        Me.gdcStartSize.Visible = True
        Me.gdcStartSize.VisibleIndex = 0
        Me.gdcStartSize.Width = 98
        '
        'beBridgeWidthRange
        '
        Me.beBridgeWidthRange.AutoHeight = False
        Me.beBridgeWidthRange.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.beBridgeWidthRange.Name = "beBridgeWidthRange"
        Me.beBridgeWidthRange.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'gdcFormula
        '
        Me.gdcFormula.Caption = "公式"
        Me.gdcFormula.ColumnEdit = Me.RepositoryItemMemoEdit1
        Me.gdcFormula.FieldName = "Formula"
        Me.gdcFormula.Name = "gdcFormula"
        Me.gdcFormula.Visible = True
        Me.gdcFormula.VisibleIndex = 1
        Me.gdcFormula.Width = 320
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'gdcHangerType
        '
        Me.gdcHangerType.Caption = "支架类型"
        Me.gdcHangerType.ColumnEdit = Me.cboBridgeHanger
        Me.gdcHangerType.FieldName = "HangerType"
        Me.gdcHangerType.Name = "gdcHangerType"
        Me.gdcHangerType.OptionsColumn.FixedWidth = True
        Me.gdcHangerType.Visible = True
        Me.gdcHangerType.VisibleIndex = 2
        Me.gdcHangerType.Width = 85
        '
        'cboBridgeHanger
        '
        Me.cboBridgeHanger.AutoHeight = False
        Me.cboBridgeHanger.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboBridgeHanger.Items.AddRange(New Object() {"单杆吊架", "圆钢门架支架"})
        Me.cboBridgeHanger.Name = "cboBridgeHanger"
        '
        'dgvSymbolTip
        '
        Me.dgvSymbolTip.AllowUserToAddRows = False
        Me.dgvSymbolTip.AllowUserToDeleteRows = False
        Me.dgvSymbolTip.AllowUserToResizeRows = False
        Me.dgvSymbolTip.BackgroundColor = System.Drawing.Color.White
        Me.dgvSymbolTip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvSymbolTip.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSymbolTip.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvSymbolTip.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSymbolTip.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SymbolTip, Me.Description})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(245, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSymbolTip.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvSymbolTip.Dock = System.Windows.Forms.DockStyle.Right
        Me.dgvSymbolTip.Location = New System.Drawing.Point(524, 3)
        Me.dgvSymbolTip.MultiSelect = False
        Me.dgvSymbolTip.Name = "dgvSymbolTip"
        Me.dgvSymbolTip.ReadOnly = True
        Me.dgvSymbolTip.RowHeadersVisible = False
        Me.dgvSymbolTip.RowTemplate.Height = 32
        Me.dgvSymbolTip.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSymbolTip.Size = New System.Drawing.Size(151, 353)
        Me.dgvSymbolTip.TabIndex = 0
        '
        'SymbolTip
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.SymbolTip.DefaultCellStyle = DataGridViewCellStyle3
        Me.SymbolTip.HeaderText = "符号"
        Me.SymbolTip.Name = "SymbolTip"
        Me.SymbolTip.ReadOnly = True
        Me.SymbolTip.Width = 55
        '
        'Description
        '
        Me.Description.HeaderText = "说明"
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        Me.Description.Width = 90
        '
        'lblTip
        '
        Me.lblTip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblTip.ForeColor = System.Drawing.Color.Blue
        Me.lblTip.Location = New System.Drawing.Point(3, 356)
        Me.lblTip.Name = "lblTip"
        Me.lblTip.Size = New System.Drawing.Size(672, 22)
        Me.lblTip.TabIndex = 15
        Me.lblTip.Text = "说明："
        Me.lblTip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlElectrical
        '
        Me.pnlElectrical.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlElectrical.Controls.Add(Me.btnAddParam)
        Me.pnlElectrical.Controls.Add(Me.btnDeleteParam)
        Me.pnlElectrical.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlElectrical.Location = New System.Drawing.Point(0, 407)
        Me.pnlElectrical.Name = "pnlElectrical"
        Me.pnlElectrical.Size = New System.Drawing.Size(686, 32)
        Me.pnlElectrical.TabIndex = 11
        '
        'btnAddParam
        '
        Me.btnAddParam.Location = New System.Drawing.Point(4, 3)
        Me.btnAddParam.Name = "btnAddParam"
        Me.btnAddParam.Size = New System.Drawing.Size(75, 25)
        Me.btnAddParam.TabIndex = 1
        Me.btnAddParam.Text = "增加"
        '
        'btnDeleteParam
        '
        Me.btnDeleteParam.Location = New System.Drawing.Point(85, 3)
        Me.btnDeleteParam.Name = "btnDeleteParam"
        Me.btnDeleteParam.Size = New System.Drawing.Size(75, 25)
        Me.btnDeleteParam.TabIndex = 2
        Me.btnDeleteParam.Text = "删除"
        '
        'tacElecParam
        '
        Me.tacElecParam.Controls.Add(Me.tapPipeDiameter)
        Me.tacElecParam.Controls.Add(Me.tapPipeHanger)
        Me.tacElecParam.Controls.Add(Me.tapBridgeHanger)
        Me.tacElecParam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tacElecParam.Location = New System.Drawing.Point(0, 0)
        Me.tacElecParam.Name = "tacElecParam"
        Me.tacElecParam.SelectedIndex = 0
        Me.tacElecParam.Size = New System.Drawing.Size(686, 407)
        Me.tacElecParam.TabIndex = 12
        '
        'tapPipeDiameter
        '
        Me.tapPipeDiameter.Controls.Add(Me.gcPipeDiameter)
        Me.tapPipeDiameter.Location = New System.Drawing.Point(4, 22)
        Me.tapPipeDiameter.Name = "tapPipeDiameter"
        Me.tapPipeDiameter.Padding = New System.Windows.Forms.Padding(3)
        Me.tapPipeDiameter.Size = New System.Drawing.Size(678, 381)
        Me.tapPipeDiameter.TabIndex = 0
        Me.tapPipeDiameter.Text = "配管管径"
        Me.tapPipeDiameter.UseVisualStyleBackColor = True
        '
        'gcPipeDiameter
        '
        Me.gcPipeDiameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcPipeDiameter.Location = New System.Drawing.Point(3, 3)
        Me.gcPipeDiameter.MainView = Me.gvwPipeDiameter
        Me.gcPipeDiameter.Margin = New System.Windows.Forms.Padding(0)
        Me.gcPipeDiameter.Name = "gcPipeDiameter"
        Me.gcPipeDiameter.Size = New System.Drawing.Size(672, 375)
        Me.gcPipeDiameter.TabIndex = 3
        Me.gcPipeDiameter.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwPipeDiameter})
        '
        'gvwPipeDiameter
        '
        Me.gvwPipeDiameter.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcPipeMaterial, Me.gdcWiringCount, Me.gdcWiringArea, Me.gdcPipeDiameter})
        Me.gvwPipeDiameter.GridControl = Me.gcPipeDiameter
        Me.gvwPipeDiameter.Name = "gvwPipeDiameter"
        Me.gvwPipeDiameter.OptionsCustomization.AllowColumnMoving = False
        Me.gvwPipeDiameter.OptionsCustomization.AllowFilter = False
        Me.gvwPipeDiameter.OptionsCustomization.AllowGroup = False
        Me.gvwPipeDiameter.OptionsCustomization.AllowSort = False
        Me.gvwPipeDiameter.OptionsView.ShowGroupPanel = False
        '
        'gdcPipeMaterial
        '
        Me.gdcPipeMaterial.Caption = "配管材质"
        Me.gdcPipeMaterial.FieldName = "PipeMaterial"
        Me.gdcPipeMaterial.Name = "gdcPipeMaterial"
        Me.gdcPipeMaterial.Visible = True
        Me.gdcPipeMaterial.VisibleIndex = 0
        '
        'gdcWiringCount
        '
        Me.gdcWiringCount.Caption = "配线根数"
        Me.gdcWiringCount.FieldName = "WiringCount"
        Me.gdcWiringCount.Name = "gdcWiringCount"
        Me.gdcWiringCount.Visible = True
        Me.gdcWiringCount.VisibleIndex = 1
        '
        'gdcWiringArea
        '
        Me.gdcWiringArea.Caption = "配线面积"
        Me.gdcWiringArea.FieldName = "WiringArea"
        Me.gdcWiringArea.Name = "gdcWiringArea"
        Me.gdcWiringArea.Visible = True
        Me.gdcWiringArea.VisibleIndex = 2
        '
        'gdcPipeDiameter
        '
        Me.gdcPipeDiameter.Caption = "配管管径"
        Me.gdcPipeDiameter.FieldName = "PipeDiameter"
        Me.gdcPipeDiameter.Name = "gdcPipeDiameter"
        Me.gdcPipeDiameter.Visible = True
        Me.gdcPipeDiameter.VisibleIndex = 3
        '
        'tapPipeHanger
        '
        Me.tapPipeHanger.Controls.Add(Me.gcPipeHanger)
        Me.tapPipeHanger.Location = New System.Drawing.Point(4, 22)
        Me.tapPipeHanger.Name = "tapPipeHanger"
        Me.tapPipeHanger.Padding = New System.Windows.Forms.Padding(3)
        Me.tapPipeHanger.Size = New System.Drawing.Size(678, 381)
        Me.tapPipeHanger.TabIndex = 1
        Me.tapPipeHanger.Text = "配管支架"
        Me.tapPipeHanger.UseVisualStyleBackColor = True
        '
        'gcPipeHanger
        '
        Me.gcPipeHanger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcPipeHanger.Location = New System.Drawing.Point(3, 3)
        Me.gcPipeHanger.MainView = Me.gvwPipeHanger
        Me.gcPipeHanger.Name = "gcPipeHanger"
        Me.gcPipeHanger.Size = New System.Drawing.Size(672, 375)
        Me.gcPipeHanger.TabIndex = 1
        Me.gcPipeHanger.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwPipeHanger})
        '
        'gvwPipeHanger
        '
        Me.gvwPipeHanger.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gdcPipeHangerDiameter, Me.gdcPipeHangerFactor})
        Me.gvwPipeHanger.GridControl = Me.gcPipeHanger
        Me.gvwPipeHanger.Name = "gvwPipeHanger"
        Me.gvwPipeHanger.OptionsCustomization.AllowColumnMoving = False
        Me.gvwPipeHanger.OptionsCustomization.AllowFilter = False
        Me.gvwPipeHanger.OptionsCustomization.AllowGroup = False
        Me.gvwPipeHanger.OptionsCustomization.AllowSort = False
        Me.gvwPipeHanger.OptionsView.ShowGroupPanel = False
        '
        'gdcPipeHangerDiameter
        '
        Me.gdcPipeHangerDiameter.AppearanceCell.Options.UseTextOptions = True
        Me.gdcPipeHangerDiameter.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gdcPipeHangerDiameter.Caption = "配管管径(mm)"
        Me.gdcPipeHangerDiameter.FieldName = "Diameter"
        Me.gdcPipeHangerDiameter.Name = "gdcPipeHangerDiameter"
        Me.gdcPipeHangerDiameter.Visible = True
        Me.gdcPipeHangerDiameter.VisibleIndex = 0
        '
        'gdcPipeHangerFactor
        '
        Me.gdcPipeHangerFactor.AppearanceCell.Options.UseTextOptions = True
        Me.gdcPipeHangerFactor.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gdcPipeHangerFactor.Caption = "支架系数"
        Me.gdcPipeHangerFactor.FieldName = "Factor"
        Me.gdcPipeHangerFactor.Name = "gdcPipeHangerFactor"
        Me.gdcPipeHangerFactor.Visible = True
        Me.gdcPipeHangerFactor.VisibleIndex = 1
        '
        'tapBridgeHanger
        '
        Me.tapBridgeHanger.Controls.Add(Me.gcBridgeHanger)
        Me.tapBridgeHanger.Controls.Add(Me.dgvSymbolTip)
        Me.tapBridgeHanger.Controls.Add(Me.lblTip)
        Me.tapBridgeHanger.Location = New System.Drawing.Point(4, 22)
        Me.tapBridgeHanger.Name = "tapBridgeHanger"
        Me.tapBridgeHanger.Padding = New System.Windows.Forms.Padding(3)
        Me.tapBridgeHanger.Size = New System.Drawing.Size(678, 381)
        Me.tapBridgeHanger.TabIndex = 2
        Me.tapBridgeHanger.Text = "桥架支架"
        Me.tapBridgeHanger.UseVisualStyleBackColor = True
        '
        'ElecParameterEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tacElecParam)
        Me.Controls.Add(Me.pnlElectrical)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ElecParameterEdit"
        Me.Size = New System.Drawing.Size(686, 439)
        CType(Me.gvwBridgeHangerTypeB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcBridgeHanger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwBridgeHangerTypeA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.beBridgeWidthRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBridgeHanger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvSymbolTip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlElectrical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlElectrical.ResumeLayout(False)
        Me.tacElecParam.ResumeLayout(False)
        Me.tapPipeDiameter.ResumeLayout(False)
        CType(Me.gcPipeDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwPipeDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tapPipeHanger.ResumeLayout(False)
        CType(Me.gcPipeHanger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwPipeHanger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tapBridgeHanger.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblTip As System.Windows.Forms.Label
    Friend WithEvents dgvSymbolTip As System.Windows.Forms.DataGridView
    Private WithEvents gcBridgeHanger As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwBridgeHangerTypeA As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdcStartSize As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcFormula As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents gdcHangerType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cboBridgeHanger As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents SymbolTip As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlElectrical As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnAddParam As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDeleteParam As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tacElecParam As System.Windows.Forms.TabControl
    Friend WithEvents tapPipeDiameter As System.Windows.Forms.TabPage
    Friend WithEvents tapPipeHanger As System.Windows.Forms.TabPage
    Friend WithEvents tapBridgeHanger As System.Windows.Forms.TabPage
    Friend WithEvents gcPipeDiameter As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwPipeDiameter As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcPipeHanger As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwPipeHanger As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvwBridgeHangerTypeB As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents beBridgeWidthRange As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents gdcPipeMaterial As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcWiringCount As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcWiringArea As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcPipeDiameter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcBridgeWidth As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcBridgeHangerFactor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcPipeHangerDiameter As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gdcPipeHangerFactor As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
