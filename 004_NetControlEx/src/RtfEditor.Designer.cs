namespace NetControlEx
{
    partial class RtfEditor
    {
        /// <summary>
        /// 设计器必需的变量。
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        internal System.Windows.Forms.ContextMenuStrip cmsProjectDescription;
        internal System.Windows.Forms.ToolStripMenuItem tsrMnuClip;
        internal System.Windows.Forms.ToolStripMenuItem tsrMnuCopy;
        internal System.Windows.Forms.ToolStripMenuItem tsrMnuPaste;
        internal System.Windows.Forms.ToolStripMenuItem 格式ToolStripMenuItem;
        internal System.Windows.Forms.ToolStripMenuItem tsrMnuBold;
        internal System.Windows.Forms.ToolStripMenuItem tsrMnuItalic;
        internal System.Windows.Forms.ToolStripMenuItem tsrMnuUnderLine;
        internal System.Windows.Forms.ToolStripSeparator ToolStripSeparator5;
        internal System.Windows.Forms.ToolStripMenuItem tsrMnuLeftAlign;
        internal System.Windows.Forms.ToolStripMenuItem tsrMnuCenterAlign;
        internal System.Windows.Forms.ToolStripMenuItem tsrMnuRightAlign;
        internal System.Windows.Forms.RichTextBox rtxProjectDescription;
        internal System.Windows.Forms.ColorDialog cldRtf;
        internal System.Windows.Forms.SaveFileDialog sfdRtf;
        internal System.Windows.Forms.OpenFileDialog ofdRtf;
        internal System.Windows.Forms.ToolStrip tsrEditTool;
        internal System.Windows.Forms.ToolStripButton tsrBtnSaveAs;
        internal System.Windows.Forms.ToolStripButton tsrBtnOpenRtf;
        internal System.Windows.Forms.ToolStripSeparator toolStripSeparator;
        internal System.Windows.Forms.ToolStripButton tsrBtnClip;
        internal System.Windows.Forms.ToolStripButton tsrBtnCopy;
        internal System.Windows.Forms.ToolStripButton tsrBtnPaste;
        internal System.Windows.Forms.ToolStripButton tsrBtnScreenShot;
        internal System.Windows.Forms.ToolStripSeparator ToolStripSeparator7;
        internal System.Windows.Forms.ToolStripComboBox tsrCboFontName;
        internal System.Windows.Forms.ToolStripComboBox tsrCboFontSize;
        internal System.Windows.Forms.ToolStripSeparator ToolStripSeparator6;
        internal System.Windows.Forms.ToolStripButton tsrBtnUndo;
        internal System.Windows.Forms.ToolStripButton tsrBtnRedo;
        internal System.Windows.Forms.ToolStripSeparator ToolStripSeparator2;
        internal System.Windows.Forms.ToolStripButton tsrBtnBold;
        internal System.Windows.Forms.ToolStripButton tsrBtnItalic;
        internal System.Windows.Forms.ToolStripButton tsrBtnUnderLine;
        internal System.Windows.Forms.ToolStripSeparator ToolStripSeparator3;
        internal System.Windows.Forms.ToolStripButton tsrBtnFontColor;
        internal System.Windows.Forms.ToolStripSeparator ToolStripSeparator4;
        internal System.Windows.Forms.ToolStripButton tsrBtnLeftAlign;
        internal System.Windows.Forms.ToolStripButton tsrBtnCenterAlign;
        internal System.Windows.Forms.ToolStripButton tsrBtnRightAlign;

        /// <summary>
        /// 清理所有正在使用的资源。
        /// </summary>
        /// <param name="disposing">如果应释放托管资源，为 true；否则为 false。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))  
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region 组件设计器生成的代码

        /// <summary>
        /// 设计器支持所需的方法 - 不要修改
        /// 使用代码编辑器修改此方法的内容。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RtfEditor));
            this.cmsProjectDescription = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsrMnuClip = new System.Windows.Forms.ToolStripMenuItem();
            this.tsrMnuCopy = new System.Windows.Forms.ToolStripMenuItem();
            this.tsrMnuPaste = new System.Windows.Forms.ToolStripMenuItem();
            this.格式ToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.tsrMnuBold = new System.Windows.Forms.ToolStripMenuItem();
            this.tsrMnuItalic = new System.Windows.Forms.ToolStripMenuItem();
            this.tsrMnuUnderLine = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripSeparator5 = new System.Windows.Forms.ToolStripSeparator();
            this.tsrMnuLeftAlign = new System.Windows.Forms.ToolStripMenuItem();
            this.tsrMnuCenterAlign = new System.Windows.Forms.ToolStripMenuItem();
            this.tsrMnuRightAlign = new System.Windows.Forms.ToolStripMenuItem();
            this.rtxProjectDescription = new System.Windows.Forms.RichTextBox();
            this.cldRtf = new System.Windows.Forms.ColorDialog();
            this.sfdRtf = new System.Windows.Forms.SaveFileDialog();
            this.ofdRtf = new System.Windows.Forms.OpenFileDialog();
            this.tsrEditTool = new System.Windows.Forms.ToolStrip();
            this.tsrBtnSaveAs = new System.Windows.Forms.ToolStripButton();
            this.tsrBtnOpenRtf = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator = new System.Windows.Forms.ToolStripSeparator();
            this.tsrBtnClip = new System.Windows.Forms.ToolStripButton();
            this.tsrBtnCopy = new System.Windows.Forms.ToolStripButton();
            this.tsrBtnPaste = new System.Windows.Forms.ToolStripButton();
            this.tsrBtnScreenShot = new System.Windows.Forms.ToolStripButton();
            this.ToolStripSeparator7 = new System.Windows.Forms.ToolStripSeparator();
            this.tsrCboFontName = new System.Windows.Forms.ToolStripComboBox();
            this.tsrCboFontSize = new System.Windows.Forms.ToolStripComboBox();
            this.ToolStripSeparator6 = new System.Windows.Forms.ToolStripSeparator();
            this.tsrBtnUndo = new System.Windows.Forms.ToolStripButton();
            this.tsrBtnRedo = new System.Windows.Forms.ToolStripButton();
            this.ToolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.tsrBtnBold = new System.Windows.Forms.ToolStripButton();
            this.tsrBtnItalic = new System.Windows.Forms.ToolStripButton();
            this.tsrBtnUnderLine = new System.Windows.Forms.ToolStripButton();
            this.ToolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.tsrBtnFontColor = new System.Windows.Forms.ToolStripButton();
            this.ToolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
            this.tsrBtnLeftAlign = new System.Windows.Forms.ToolStripButton();
            this.tsrBtnCenterAlign = new System.Windows.Forms.ToolStripButton();
            this.tsrBtnRightAlign = new System.Windows.Forms.ToolStripButton();
            this.cmsProjectDescription.SuspendLayout();
            this.tsrEditTool.SuspendLayout();
            this.SuspendLayout();
            // 
            // cmsProjectDescription
            // 
            this.cmsProjectDescription.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsrMnuClip,
            this.tsrMnuCopy,
            this.tsrMnuPaste,
            this.格式ToolStripMenuItem});
            this.cmsProjectDescription.Name = "cmsProjectDescription";
            this.cmsProjectDescription.Size = new System.Drawing.Size(101, 92);
            this.cmsProjectDescription.Opening += new System.ComponentModel.CancelEventHandler(this.cmsProjectDescription_Opening);
            // 
            // tsrMnuClip
            // 
            this.tsrMnuClip.Image = ((System.Drawing.Image)(resources.GetObject("tsrMnuClip.Image")));
            this.tsrMnuClip.Name = "tsrMnuClip";
            this.tsrMnuClip.Size = new System.Drawing.Size(100, 22);
            this.tsrMnuClip.Text = "剪切";
            this.tsrMnuClip.Click += new System.EventHandler(this.tsrBtnClip_Click);
            // 
            // tsrMnuCopy
            // 
            this.tsrMnuCopy.Image = ((System.Drawing.Image)(resources.GetObject("tsrMnuCopy.Image")));
            this.tsrMnuCopy.Name = "tsrMnuCopy";
            this.tsrMnuCopy.Size = new System.Drawing.Size(100, 22);
            this.tsrMnuCopy.Text = "复制";
            this.tsrMnuCopy.Click += new System.EventHandler(this.tsrBtnCopy_Click);
            // 
            // tsrMnuPaste
            // 
            this.tsrMnuPaste.Image = ((System.Drawing.Image)(resources.GetObject("tsrMnuPaste.Image")));
            this.tsrMnuPaste.Name = "tsrMnuPaste";
            this.tsrMnuPaste.Size = new System.Drawing.Size(100, 22);
            this.tsrMnuPaste.Text = "粘贴";
            this.tsrMnuPaste.Click += new System.EventHandler(this.tsrBtnPaste_Click);
            // 
            // 格式ToolStripMenuItem
            // 
            this.格式ToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsrMnuBold,
            this.tsrMnuItalic,
            this.tsrMnuUnderLine,
            this.ToolStripSeparator5,
            this.tsrMnuLeftAlign,
            this.tsrMnuCenterAlign,
            this.tsrMnuRightAlign});
            this.格式ToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("格式ToolStripMenuItem.Image")));
            this.格式ToolStripMenuItem.Name = "格式ToolStripMenuItem";
            this.格式ToolStripMenuItem.Size = new System.Drawing.Size(100, 22);
            this.格式ToolStripMenuItem.Text = "格式";
            // 
            // tsrMnuBold
            // 
            this.tsrMnuBold.Image = ((System.Drawing.Image)(resources.GetObject("tsrMnuBold.Image")));
            this.tsrMnuBold.Name = "tsrMnuBold";
            this.tsrMnuBold.Size = new System.Drawing.Size(112, 22);
            this.tsrMnuBold.Text = "加粗";
            this.tsrMnuBold.Click += new System.EventHandler(this.tsrBtnBold_Click);
            // 
            // tsrMnuItalic
            // 
            this.tsrMnuItalic.Image = ((System.Drawing.Image)(resources.GetObject("tsrMnuItalic.Image")));
            this.tsrMnuItalic.Name = "tsrMnuItalic";
            this.tsrMnuItalic.Size = new System.Drawing.Size(112, 22);
            this.tsrMnuItalic.Text = "斜体";
            this.tsrMnuItalic.Click += new System.EventHandler(this.tsrBtnItalic_Click);
            // 
            // tsrMnuUnderLine
            // 
            this.tsrMnuUnderLine.Image = ((System.Drawing.Image)(resources.GetObject("tsrMnuUnderLine.Image")));
            this.tsrMnuUnderLine.Name = "tsrMnuUnderLine";
            this.tsrMnuUnderLine.Size = new System.Drawing.Size(112, 22);
            this.tsrMnuUnderLine.Text = "下划线";
            this.tsrMnuUnderLine.Click += new System.EventHandler(this.tsrBtnUnderLine_Click);
            // 
            // ToolStripSeparator5
            // 
            this.ToolStripSeparator5.Name = "ToolStripSeparator5";
            this.ToolStripSeparator5.Size = new System.Drawing.Size(109, 6);
            // 
            // tsrMnuLeftAlign
            // 
            this.tsrMnuLeftAlign.Image = ((System.Drawing.Image)(resources.GetObject("tsrMnuLeftAlign.Image")));
            this.tsrMnuLeftAlign.Name = "tsrMnuLeftAlign";
            this.tsrMnuLeftAlign.Size = new System.Drawing.Size(112, 22);
            this.tsrMnuLeftAlign.Text = "左对齐";
            this.tsrMnuLeftAlign.Click += new System.EventHandler(this.tsrBtnLeftAlign_Click);
            // 
            // tsrMnuCenterAlign
            // 
            this.tsrMnuCenterAlign.Image = ((System.Drawing.Image)(resources.GetObject("tsrMnuCenterAlign.Image")));
            this.tsrMnuCenterAlign.Name = "tsrMnuCenterAlign";
            this.tsrMnuCenterAlign.Size = new System.Drawing.Size(112, 22);
            this.tsrMnuCenterAlign.Text = "居中";
            this.tsrMnuCenterAlign.Click += new System.EventHandler(this.tsrBtnCenterAlign_Click);
            // 
            // tsrMnuRightAlign
            // 
            this.tsrMnuRightAlign.Image = ((System.Drawing.Image)(resources.GetObject("tsrMnuRightAlign.Image")));
            this.tsrMnuRightAlign.Name = "tsrMnuRightAlign";
            this.tsrMnuRightAlign.Size = new System.Drawing.Size(112, 22);
            this.tsrMnuRightAlign.Text = "右对齐";
            this.tsrMnuRightAlign.Click += new System.EventHandler(this.tsrBtnRightAlign_Click);
            // 
            // rtxProjectDescription
            // 
            this.rtxProjectDescription.ContextMenuStrip = this.cmsProjectDescription;
            this.rtxProjectDescription.Dock = System.Windows.Forms.DockStyle.Fill;
            this.rtxProjectDescription.Font = new System.Drawing.Font("宋体", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.rtxProjectDescription.HideSelection = false;
            this.rtxProjectDescription.Location = new System.Drawing.Point(0, 25);
            this.rtxProjectDescription.Name = "rtxProjectDescription";
            this.rtxProjectDescription.Size = new System.Drawing.Size(892, 585);
            this.rtxProjectDescription.TabIndex = 36;
            this.rtxProjectDescription.Text = "";
            this.rtxProjectDescription.SelectionChanged += new System.EventHandler(this.rtxProjectDescription_SelectionChanged);
            this.rtxProjectDescription.TextChanged += new System.EventHandler(this.rtxProjectDescription_TextChanged);
            // 
            // sfdRtf
            // 
            this.sfdRtf.Filter = "RTF文档|*.rtf";
            // 
            // ofdRtf
            // 
            this.ofdRtf.Filter = "RTF格式|*.rtf|所有文件|*.*";
            // 
            // tsrEditTool
            // 
            this.tsrEditTool.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(227)))), ((int)(((byte)(236)))), ((int)(((byte)(251)))));
            this.tsrEditTool.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsrBtnSaveAs,
            this.tsrBtnOpenRtf,
            this.toolStripSeparator,
            this.tsrBtnClip,
            this.tsrBtnCopy,
            this.tsrBtnPaste,
            this.tsrBtnScreenShot,
            this.ToolStripSeparator7,
            this.tsrCboFontName,
            this.tsrCboFontSize,
            this.ToolStripSeparator6,
            this.tsrBtnUndo,
            this.tsrBtnRedo,
            this.ToolStripSeparator2,
            this.tsrBtnBold,
            this.tsrBtnItalic,
            this.tsrBtnUnderLine,
            this.ToolStripSeparator3,
            this.tsrBtnFontColor,
            this.ToolStripSeparator4,
            this.tsrBtnLeftAlign,
            this.tsrBtnCenterAlign,
            this.tsrBtnRightAlign});
            this.tsrEditTool.Location = new System.Drawing.Point(0, 0);
            this.tsrEditTool.Name = "tsrEditTool";
            this.tsrEditTool.Size = new System.Drawing.Size(892, 25);
            this.tsrEditTool.TabIndex = 35;
            this.tsrEditTool.Text = "ToolStrip1";
            // 
            // tsrBtnSaveAs
            // 
            this.tsrBtnSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnSaveAs.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnSaveAs.Image")));
            this.tsrBtnSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnSaveAs.Name = "tsrBtnSaveAs";
            this.tsrBtnSaveAs.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnSaveAs.Text = "另存为";
            this.tsrBtnSaveAs.ToolTipText = "将编制说明以RTF格式导出到指定的目录下";
            this.tsrBtnSaveAs.Click += new System.EventHandler(this.tsrBtnSaveAs_Click);
            // 
            // tsrBtnOpenRtf
            // 
            this.tsrBtnOpenRtf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnOpenRtf.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnOpenRtf.Image")));
            this.tsrBtnOpenRtf.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnOpenRtf.Name = "tsrBtnOpenRtf";
            this.tsrBtnOpenRtf.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnOpenRtf.Text = "打开(&O)";
            this.tsrBtnOpenRtf.ToolTipText = "打开指定的RTF格式的文档";
            this.tsrBtnOpenRtf.Click += new System.EventHandler(this.tsrBtnOpenRtf_Click);
            // 
            // toolStripSeparator
            // 
            this.toolStripSeparator.Name = "toolStripSeparator";
            this.toolStripSeparator.Size = new System.Drawing.Size(6, 25);
            // 
            // tsrBtnClip
            // 
            this.tsrBtnClip.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnClip.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnClip.Image")));
            this.tsrBtnClip.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnClip.Name = "tsrBtnClip";
            this.tsrBtnClip.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnClip.Text = "剪切(&U)";
            this.tsrBtnClip.Click += new System.EventHandler(this.tsrBtnClip_Click);
            // 
            // tsrBtnCopy
            // 
            this.tsrBtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnCopy.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnCopy.Image")));
            this.tsrBtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnCopy.Name = "tsrBtnCopy";
            this.tsrBtnCopy.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnCopy.Text = "复制(&C)";
            this.tsrBtnCopy.Click += new System.EventHandler(this.tsrBtnCopy_Click);
            // 
            // tsrBtnPaste
            // 
            this.tsrBtnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnPaste.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnPaste.Image")));
            this.tsrBtnPaste.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnPaste.Name = "tsrBtnPaste";
            this.tsrBtnPaste.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnPaste.Text = "粘贴(&P)";
            this.tsrBtnPaste.Click += new System.EventHandler(this.tsrBtnPaste_Click);
            // 
            // tsrBtnScreenShot
            // 
            this.tsrBtnScreenShot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnScreenShot.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnScreenShot.Image")));
            this.tsrBtnScreenShot.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnScreenShot.Name = "tsrBtnScreenShot";
            this.tsrBtnScreenShot.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnScreenShot.Text = "截图";
            this.tsrBtnScreenShot.ToolTipText = "屏幕截图";
            this.tsrBtnScreenShot.Visible = false;
            this.tsrBtnScreenShot.Click += new System.EventHandler(this.tsrBtnScreenShot_Click);
            // 
            // ToolStripSeparator7
            // 
            this.ToolStripSeparator7.Name = "ToolStripSeparator7";
            this.ToolStripSeparator7.Size = new System.Drawing.Size(6, 25);
            // 
            // tsrCboFontName
            // 
            this.tsrCboFontName.AutoSize = false;
            this.tsrCboFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.tsrCboFontName.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.tsrCboFontName.Name = "tsrCboFontName";
            this.tsrCboFontName.Size = new System.Drawing.Size(121, 25);
            this.tsrCboFontName.SelectedIndexChanged += new System.EventHandler(this.tsrCboFontName_SelectedIndexChanged);
            // 
            // tsrCboFontSize
            // 
            this.tsrCboFontSize.AutoSize = false;
            this.tsrCboFontSize.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.tsrCboFontSize.Items.AddRange(new object[] {
            "初号",
            "小初",
            "一号",
            "小一",
            "二号",
            "小二",
            "三号",
            "小三",
            "四号",
            "小四",
            "五号",
            "小五",
            "六号",
            "小六",
            "七号",
            "八号"});
            this.tsrCboFontSize.Name = "tsrCboFontSize";
            this.tsrCboFontSize.Size = new System.Drawing.Size(50, 25);
            this.tsrCboFontSize.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.tsrCboFontSize_KeyPress);
            this.tsrCboFontSize.TextChanged += new System.EventHandler(this.tsrCboFontSize_TextChanged);
            // 
            // ToolStripSeparator6
            // 
            this.ToolStripSeparator6.Name = "ToolStripSeparator6";
            this.ToolStripSeparator6.Size = new System.Drawing.Size(6, 25);
            // 
            // tsrBtnUndo
            // 
            this.tsrBtnUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnUndo.Enabled = false;
            this.tsrBtnUndo.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnUndo.Image")));
            this.tsrBtnUndo.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnUndo.Name = "tsrBtnUndo";
            this.tsrBtnUndo.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnUndo.Text = "撤销";
            this.tsrBtnUndo.ToolTipText = "撤销";
            this.tsrBtnUndo.Click += new System.EventHandler(this.tsrBtnUndo_Click);
            // 
            // tsrBtnRedo
            // 
            this.tsrBtnRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnRedo.Enabled = false;
            this.tsrBtnRedo.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnRedo.Image")));
            this.tsrBtnRedo.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnRedo.Name = "tsrBtnRedo";
            this.tsrBtnRedo.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnRedo.Text = "重做";
            this.tsrBtnRedo.ToolTipText = "重做";
            this.tsrBtnRedo.Click += new System.EventHandler(this.tsrBtnRedo_Click);
            // 
            // ToolStripSeparator2
            // 
            this.ToolStripSeparator2.Name = "ToolStripSeparator2";
            this.ToolStripSeparator2.Size = new System.Drawing.Size(6, 25);
            // 
            // tsrBtnBold
            // 
            this.tsrBtnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnBold.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnBold.Image")));
            this.tsrBtnBold.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnBold.Name = "tsrBtnBold";
            this.tsrBtnBold.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnBold.Text = "ToolStripButton1";
            this.tsrBtnBold.ToolTipText = "加粗";
            this.tsrBtnBold.Click += new System.EventHandler(this.tsrBtnBold_Click);
            // 
            // tsrBtnItalic
            // 
            this.tsrBtnItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnItalic.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnItalic.Image")));
            this.tsrBtnItalic.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnItalic.Name = "tsrBtnItalic";
            this.tsrBtnItalic.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnItalic.Text = "ToolStripButton2";
            this.tsrBtnItalic.ToolTipText = "斜体";
            this.tsrBtnItalic.Click += new System.EventHandler(this.tsrBtnItalic_Click);
            // 
            // tsrBtnUnderLine
            // 
            this.tsrBtnUnderLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnUnderLine.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnUnderLine.Image")));
            this.tsrBtnUnderLine.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnUnderLine.Name = "tsrBtnUnderLine";
            this.tsrBtnUnderLine.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnUnderLine.Text = "ToolStripButton3";
            this.tsrBtnUnderLine.ToolTipText = "下划线";
            this.tsrBtnUnderLine.Click += new System.EventHandler(this.tsrBtnUnderLine_Click);
            // 
            // ToolStripSeparator3
            // 
            this.ToolStripSeparator3.Name = "ToolStripSeparator3";
            this.ToolStripSeparator3.Size = new System.Drawing.Size(6, 25);
            // 
            // tsrBtnFontColor
            // 
            this.tsrBtnFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnFontColor.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnFontColor.Image")));
            this.tsrBtnFontColor.ImageTransparentColor = System.Drawing.Color.Violet;
            this.tsrBtnFontColor.Name = "tsrBtnFontColor";
            this.tsrBtnFontColor.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnFontColor.Text = "ToolStripButton1";
            this.tsrBtnFontColor.ToolTipText = "设置选定文本的字体颜色";
            this.tsrBtnFontColor.Click += new System.EventHandler(this.tsrBtnFontColor_Click);
            // 
            // ToolStripSeparator4
            // 
            this.ToolStripSeparator4.Name = "ToolStripSeparator4";
            this.ToolStripSeparator4.Size = new System.Drawing.Size(6, 25);
            // 
            // tsrBtnLeftAlign
            // 
            this.tsrBtnLeftAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnLeftAlign.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnLeftAlign.Image")));
            this.tsrBtnLeftAlign.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnLeftAlign.Name = "tsrBtnLeftAlign";
            this.tsrBtnLeftAlign.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnLeftAlign.Text = "ToolStripButton4";
            this.tsrBtnLeftAlign.ToolTipText = "左对齐";
            this.tsrBtnLeftAlign.Click += new System.EventHandler(this.tsrBtnLeftAlign_Click);
            // 
            // tsrBtnCenterAlign
            // 
            this.tsrBtnCenterAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnCenterAlign.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnCenterAlign.Image")));
            this.tsrBtnCenterAlign.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnCenterAlign.Name = "tsrBtnCenterAlign";
            this.tsrBtnCenterAlign.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnCenterAlign.Text = "ToolStripButton5";
            this.tsrBtnCenterAlign.ToolTipText = "居中";
            this.tsrBtnCenterAlign.Click += new System.EventHandler(this.tsrBtnCenterAlign_Click);
            // 
            // tsrBtnRightAlign
            // 
            this.tsrBtnRightAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tsrBtnRightAlign.Image = ((System.Drawing.Image)(resources.GetObject("tsrBtnRightAlign.Image")));
            this.tsrBtnRightAlign.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsrBtnRightAlign.Name = "tsrBtnRightAlign";
            this.tsrBtnRightAlign.Size = new System.Drawing.Size(23, 22);
            this.tsrBtnRightAlign.Text = "ToolStripButton6";
            this.tsrBtnRightAlign.ToolTipText = "右对齐";
            this.tsrBtnRightAlign.Click += new System.EventHandler(this.tsrBtnRightAlign_Click);
            // 
            // RtfEditor
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.rtxProjectDescription);
            this.Controls.Add(this.tsrEditTool);
            this.Name = "RtfEditor";
            this.Size = new System.Drawing.Size(892, 610);
            this.cmsProjectDescription.ResumeLayout(false);
            this.tsrEditTool.ResumeLayout(false);
            this.tsrEditTool.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
