/*
 * Wraps a RichTextBox in a user control with a toolbar and a context menu for editing RTF text.
 * Whenever the selection changes, or the context menu opens, the toolbar and menu are refreshed
 * from the selection's font and alignment. The click and combo handlers then apply formatting back
 * to the selection and refresh the undo button from CanUndo. Font sizes come either as plain
 * digits or as traditional Chinese size names, which are turned into points through
 * dicFontSizeMapping. Callers use OpenRtfFile, SaveRtfFile and Clear, and read RtfFilePath. The
 * screenshot button needs ScreenShotAppPath set to an existing file before ShowScreenShotButton is
 * set to true.
 */
using System;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Diagnostics;
using System.Collections.Generic;
using System.Drawing.Text;

namespace NetControlEx
{
    public partial class RtfEditor : UserControl
    {
        /// <summary>
        /// Fills the font list from the installed font families and sets the default family and
        /// size name. The size mapping is filled only after "小四" is put into the size box, so any
        /// TextChanged raised by that assignment finds neither digits nor a mapping entry and
        /// returns without touching the text.
        /// </summary>
        public RtfEditor()
        {
            InitializeComponent();

            //获取系统字体集
            InstalledFontCollection ifc = new InstalledFontCollection();
            foreach (System.Drawing.FontFamily ff in ifc.Families)
            {
                tsrCboFontName.Items.Add(ff.Name);//添加字体名称
            }
            tsrCboFontName.Text = "宋体";
            tsrCboFontSize.Text = "小四";

            // Named sizes in points, matching the items of the size box: for example "小四" gives 12
            // and "五号" gives 10.5. Adding the same key twice would throw, so this runs once per
            // control.
            dicFontSizeMapping.Add("初号", 42);
            dicFontSizeMapping.Add("小初", 36);
            dicFontSizeMapping.Add("一号", 26);
            dicFontSizeMapping.Add("小一", 24);
            dicFontSizeMapping.Add("二号", 22);
            dicFontSizeMapping.Add("小二", 18);
            dicFontSizeMapping.Add("三号", 16);
            dicFontSizeMapping.Add("小三", 15);
            dicFontSizeMapping.Add("四号", 14);
            dicFontSizeMapping.Add("小四", 12);
            dicFontSizeMapping.Add("五号", 10.5F);
            dicFontSizeMapping.Add("小五", 9);
            dicFontSizeMapping.Add("六号", 7.5F);
            dicFontSizeMapping.Add("小六", 6.5F);
            dicFontSizeMapping.Add("七号", 5.5F);
            dicFontSizeMapping.Add("八号", 5);

            // The property ends as false, so dragging with the mouse extends the selection by
            // characters rather than snapping to whole words.
            rtxProjectDescription.AutoWordSelection = true;
            rtxProjectDescription.AutoWordSelection = false;
        }

        /// <summary>
        /// Runs just before the context menu appears, so the menu shows the current selection
        /// rather than the state from the last time it was opened. The logic mirrors
        /// rtxProjectDescription_SelectionChanged, but it updates the menu items instead of the
        /// toolbar buttons.
        /// </summary>
        private void cmsProjectDescription_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            System.Drawing.Font fontSelectionFont = rtxProjectDescription.SelectionFont;

            if (rtxProjectDescription.SelectionType == RichTextBoxSelectionTypes.Empty)
            {//如果没有选中内容
                tsrMnuCopy.Enabled = false;
                tsrMnuClip.Enabled = false;
            }
            else
            {
                tsrMnuCopy.Enabled = true;
                tsrMnuClip.Enabled = true;
            }
            // SelectionFont is null when the selection mixes fonts; the bold, italic and underline
            // checks then keep whatever state they had before.
            if (fontSelectionFont != null)
            {
                if (fontSelectionFont.Bold == true)
                {
                    tsrMnuBold.CheckState = CheckState.Checked;
                }
                else
                {
                    tsrMnuBold.CheckState = CheckState.Unchecked;
                }

                if (fontSelectionFont.Italic == true)
                {
                    tsrMnuItalic.CheckState = CheckState.Checked;
                }
                else
                {
                    tsrMnuItalic.CheckState = CheckState.Unchecked;
                }

                if (fontSelectionFont.Underline == true)
                {
                    tsrMnuUnderLine.CheckState = CheckState.Checked;
                }
                else
                {
                    tsrMnuUnderLine.CheckState = CheckState.Unchecked;
                }
            }


            tsrMnuLeftAlign.CheckState = CheckState.Unchecked;
            tsrMnuCenterAlign.CheckState = CheckState.Unchecked;
            tsrMnuRightAlign.CheckState = CheckState.Unchecked;
            // Exactly one alignment item ends up checked. Any alignment that is neither Left nor
            // Center is shown as Right.
            if (rtxProjectDescription.SelectionAlignment == HorizontalAlignment.Left)
            {
                tsrMnuLeftAlign.CheckState = CheckState.Checked;
            }
            else if (rtxProjectDescription.SelectionAlignment == HorizontalAlignment.Center)
            {
                tsrMnuCenterAlign.CheckState = CheckState.Checked;
            }
            else
            {
                tsrMnuRightAlign.CheckState = CheckState.Checked;
            }
        }

        /// <summary>
        /// Keeps the toolbar in step with the caret or selection: cut and copy need selected
        /// content, and the font, style and alignment controls show the selection's values.
        /// </summary>
        private void rtxProjectDescription_SelectionChanged(object sender, EventArgs e)
        {
            if (rtxProjectDescription.SelectionType == RichTextBoxSelectionTypes.Empty)
            {//如果没有选中内容
                tsrBtnCopy.Enabled = false;
                tsrBtnClip.Enabled = false;
            }
            else
            {
                tsrBtnCopy.Enabled = true;
                tsrBtnClip.Enabled = true;
            }

            //设置原来的字号
            System.Drawing.Font fontSelectionFont = rtxProjectDescription.SelectionFont;
            if (fontSelectionFont != null)
            {
                // The name is set before the size on purpose. If the size text changes,
                // tsrCboFontSize_TextChanged rebuilds the selection font from tsrCboFontName.Text,
                // so it must already hold the selection's own family.
                tsrCboFontName.Text = fontSelectionFont.Name;
                // Rounded to one decimal. A 12-point selection shows "12", which the size handler
                // accepts as digits and re-applies to the selection. A 10.5-point selection shows
                // "10.5", which matches neither digits nor a name, so the handler returns.
                tsrCboFontSize.Text = Math.Round(fontSelectionFont.Size, 1).ToString();

                if (fontSelectionFont.Bold == true)
                {
                    tsrBtnBold.CheckState = CheckState.Checked;
                }
                else
                {
                    tsrBtnBold.CheckState = CheckState.Unchecked;
                }

                if (fontSelectionFont.Italic == true)
                {
                    tsrBtnItalic.CheckState = CheckState.Checked;
                }
                else
                {
                    tsrBtnItalic.CheckState = CheckState.Unchecked;
                }

                if (fontSelectionFont.Underline == true)
                {
                    tsrBtnUnderLine.CheckState = CheckState.Checked;
                }
                else
                {
                    tsrBtnUnderLine.CheckState = CheckState.Unchecked;
                }

            }

            tsrBtnLeftAlign.CheckState = CheckState.Unchecked;
            tsrBtnCenterAlign.CheckState = CheckState.Unchecked;
            tsrBtnRightAlign.CheckState = CheckState.Unchecked;
            if (rtxProjectDescription.SelectionAlignment == HorizontalAlignment.Left)
            {
                tsrBtnLeftAlign.CheckState = CheckState.Checked;
            }
            else if (rtxProjectDescription.SelectionAlignment == HorizontalAlignment.Center)
            {
                tsrBtnCenterAlign.CheckState = CheckState.Checked;
            }
            else
            {
                tsrBtnRightAlign.CheckState = CheckState.Checked;
            }
        }

        private void rtxProjectDescription_TextChanged(object sender, EventArgs e)
        {
            // Enables undo on any text change without checking CanUndo. If there turns out to be
            // nothing to undo, tsrBtnUndo_Click disables the button on the next click.
            tsrBtnUndo.Enabled = true;
        }

        /// <summary>
        /// 打开RTF格式文档
        /// </summary>
        private void tsrBtnOpenRtf_Click(object sender, EventArgs e)
        {
            if (ofdRtf.ShowDialog(this) == System.Windows.Forms.DialogResult.OK)
            {
                try
                {
                    // LoadFile with only a path expects RTF content. A non-RTF file picked through
                    // the "all files" filter raises an error, which is caught and shown below.
                    // Unlike OpenRtfFile, this neither clears the undo history nor updates
                    // RtfFilePath.
                    rtxProjectDescription.LoadFile(ofdRtf.FileName);
                }
                catch (Exception err)
                {
                    MessageBox.Show(this, "导入RTF文档错误，错误信息：\r" + err.Message, "提示", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
        }

        /// <summary>
        /// 导出为RTF格式文档
        /// </summary>
        private void tsrBtnSaveAs_Click(object sender, EventArgs e)
        {
            // The default file name is reset each time, so a name typed in an earlier save is not
            // offered again.
            this.sfdRtf.FileName = "编制说明";
            if ((this.sfdRtf.ShowDialog(this) == DialogResult.OK))
            {
                try
                {
                    rtxProjectDescription.SaveFile(sfdRtf.FileName);
                }
                catch (Exception err)
                {
                    MessageBox.Show(this, "导出RTF文档错误，错误信息：\r" + err.Message, "提示", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    // Returns on a failed save so the user is not offered to open a file that was
                    // not written.
                    return;
                }
                if ((MessageBox.Show(this, "编制说明导出完成，位置信息如下：\r" + this.sfdRtf.FileName + "，是否打开?", "导出", MessageBoxButtons.YesNo, MessageBoxIcon.Information) == DialogResult.Yes))
                {
                    // Starting the file path opens the saved document in whatever program the
                    // system associates with .rtf.
                    System.Diagnostics.Process.Start(this.sfdRtf.FileName);
                }
            }
        }

        /// <summary>
        /// 剪切
        /// </summary>
        private void tsrBtnClip_Click(object sender, EventArgs e)
        {
            // Cut is done as copy followed by replacing the selection with an empty string. The
            // deletion goes through the text box as an edit, so it can be undone.
            rtxProjectDescription.Copy();
            rtxProjectDescription.SelectedText = "";
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }

        /// <summary>
        /// 复制
        /// </summary>
        private void tsrBtnCopy_Click(object sender, EventArgs e)
        {
            rtxProjectDescription.Copy();
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }

        /// <summary>
        /// 粘贴
        /// </summary>		
        private void tsrBtnPaste_Click(object sender, EventArgs e)
        {
            rtxProjectDescription.Paste();
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }

        /// <summary>
        /// 屏幕截图
        /// </summary>
        private void tsrBtnScreenShot_Click(object sender, EventArgs e)
        {
            Clipboard.Clear();
            // The clipboard is cleared first, so only an image placed there while the external
            // program runs gets pasted. WaitForExit blocks the UI thread until that program
            // closes.
            Process p = Process.Start(_screenShotAppPath);
            p.WaitForExit();
            if (Clipboard.ContainsImage())
            {
                rtxProjectDescription.Paste();
            }
        }
        #region 更改常规编辑器以及格式菜单事件代码

        /// <summary>
        /// 编辑器字体类型更改时事件
        /// </summary>
        private void tsrCboFontName_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (rtxProjectDescription.SelectionFont != null)
            {
                // Size and style of the selection are carried over to the new family. Nothing
                // happens when the selection mixes fonts and SelectionFont is
                // null.
                rtxProjectDescription.SelectionFont = new System.Drawing.Font(tsrCboFontName.Text, rtxProjectDescription.SelectionFont.Size, rtxProjectDescription.SelectionFont.Style);
            }
        }

        /// <summary>
        /// 模拟字体大小框的输入模式
        /// </summary>
        private void tsrCboFontSize_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Only digits and backspace are accepted. A point, and so a fractional size
            // like 10.5, cannot be typed and is only reachable through the named sizes.
            if (!(Regex.IsMatch(e.KeyChar.ToString(), "^\\d+$") || (e.KeyChar == (char)Keys.Back)))
            {
                // Marking the key as handled drops the character, so letters and other symbols
                // never reach the text.
                e.Handled = true;
            }
        }

        /// <summary>
        /// 编辑器字体大小更改时事件
        /// </summary>
        private void tsrCboFontSize_TextChanged(object sender, EventArgs e)
        {
            // The size text is read in two ways. Plain digits are taken as points, and a known
            // size name is looked up in dicFontSizeMapping. Anything else, such as a half-typed or
            // decimal value, leaves the selection unchanged.
            float fontSize;//字体大小
            if (Regex.IsMatch(tsrCboFontSize.Text, "^\\d+$"))
            {
                fontSize = Convert.ToSingle(tsrCboFontSize.Text);
            }
            else if (dicFontSizeMapping.ContainsKey(tsrCboFontSize.Text))
            {
                fontSize = dicFontSizeMapping[tsrCboFontSize.Text];
            }
            else
            {
                return;
            }
            // Sizes below 4 points are raised to 4. For example, typing "3" applies 4 points,
            // while "小五" applies 9.
            if (fontSize < 4) fontSize = 4;
            // The style of the selection is kept when the size changes. A selection that mixes
            // fonts gets a regular style.
            System.Drawing.FontStyle fontStyle = rtxProjectDescription.SelectionFont != null ? rtxProjectDescription.SelectionFont.Style : System.Drawing.FontStyle.Regular;
            // The family comes from the font combo, not from the selection, so a mixed-font
            // selection takes the combo's family as well as the new size.
            rtxProjectDescription.SelectionFont = new System.Drawing.Font(tsrCboFontName.Text, fontSize, fontStyle);
        }

        /// <summary>
        /// 撤销输入动作
        /// </summary>
        private void tsrBtnUndo_Click(object sender, EventArgs e)
        {
            // When nothing can be undone, the click only disables the button. After a successful
            // undo, redo becomes available.
            if (rtxProjectDescription.CanUndo == true)
            {
                rtxProjectDescription.Undo();
                tsrBtnRedo.Enabled = true;    //设置重做按钮可用
            }
            else
            {
                tsrBtnUndo.Enabled = false;	//设置“撤销”按钮不可用
            }
        }

        /// <summary>
        /// 重做撤销动作
        /// </summary>
        private void tsrBtnRedo_Click(object sender, EventArgs e)
        {
            // Mirrors tsrBtnUndo_Click: a redo re-enables undo, and a click with nothing to redo
            // only disables the button.
            if (rtxProjectDescription.CanRedo == true)	//判断是否能执行重做操作。
            {
                rtxProjectDescription.Redo();	//执行重做操作
                tsrBtnUndo.Enabled = true;	//设置“撤销”按钮可用
            }
            else
            {
                tsrBtnRedo.Enabled = false;	//设置“重做”按钮不可用
            }
        }

        /// <summary>
        /// 设置字体（粗体或非粗体）
        /// </summary>
        private void tsrBtnBold_Click(object sender, EventArgs e)
        {
            // The toolbar button's check state, not the font, decides the direction. The
            // context-menu item shares this handler, so clicking it also flips the toolbar button.
            // When the selection mixes fonts, SelectionFont is null and nothing happens.
            System.Drawing.Font fontSelectionFont = rtxProjectDescription.SelectionFont;
            if (fontSelectionFont == null)
            {
              return;
            }
            if (tsrBtnBold.CheckState == CheckState.Checked) //当该图标是被按住状态时
            {
                tsrBtnBold.CheckState = CheckState.Unchecked; //取消按钮点击状态
                    // XOR removes the flag: Bold|Italic ^ Bold gives Italic, and the other style
                    // flags are kept. The selection change handler keeps the check state equal to
                    // the font's Bold flag, and that is what makes XOR act as removal here.
                    rtxProjectDescription.SelectionFont = new System.Drawing.Font(fontSelectionFont, fontSelectionFont.Style ^ System.Drawing.FontStyle.Bold); //设置字体样式为非粗体
            }
            else
            {
                tsrBtnBold.CheckState = CheckState.Checked; //设置该图标为点击状态
                    // OR adds bold while keeping italic and underline.
                    rtxProjectDescription.SelectionFont = new System.Drawing.Font(fontSelectionFont, fontSelectionFont.Style | System.Drawing.FontStyle.Bold); //设置字体样式为粗体
            }
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }

        /// <summary>
        /// 设置字体（斜体或非斜体）
        /// </summary>
        private void tsrBtnItalic_Click(object sender, EventArgs e)
        {
            // Same toggle as tsrBtnBold_Click, driven by the italic button's check state. It
            // returns without change when the selection mixes fonts.
            System.Drawing.Font fontSelectionFont = rtxProjectDescription.SelectionFont;
            if (fontSelectionFont == null)
            {
              return;
            }
            if (tsrBtnItalic.CheckState == CheckState.Checked) //当该图标是被按住状态时
            {
                tsrBtnItalic.CheckState = CheckState.Unchecked;//取消按钮点击状态
                    rtxProjectDescription.SelectionFont = new System.Drawing.Font(fontSelectionFont, fontSelectionFont.Style ^ System.Drawing.FontStyle.Italic);            //设置字体样式为非斜体
            }
            else
            {
                tsrBtnItalic.CheckState = CheckState.Checked; //设置该图标为点击状态
                    rtxProjectDescription.SelectionFont = new System.Drawing.Font(fontSelectionFont, fontSelectionFont.Style | System.Drawing.FontStyle.Italic); //设置字体样式为斜体
            }
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }

        /// <summary>
        /// 设置字体（下划线或非下划线）
        /// </summary>
        private void tsrBtnUnderLine_Click(object sender, EventArgs e)
        {
            // Same toggle as tsrBtnBold_Click, for underline.
            System.Drawing.Font fontSelectionFont = rtxProjectDescription.SelectionFont;
            if (fontSelectionFont == null)
            {
              return;
            }
            if (tsrBtnUnderLine.CheckState == CheckState.Checked)         //当该图标是被按住状态时
            {
                tsrBtnUnderLine.CheckState = CheckState.Unchecked;        //取消按钮点击状态
                    rtxProjectDescription.SelectionFont = new System.Drawing.Font(fontSelectionFont, fontSelectionFont.Style ^ System.Drawing.FontStyle.Underline);  //设置字体样式为非下划线
            }
            else
            {
                tsrBtnUnderLine.CheckState = CheckState.Checked; //设置该图标为点击状态
                    rtxProjectDescription.SelectionFont = new System.Drawing.Font(fontSelectionFont, fontSelectionFont.Style | System.Drawing.FontStyle.Underline);  //设置字体样式为下划线
            }
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }


        /// <summary>
        /// 设置选定文本的字体颜色。
        /// </summary>
        private void tsrBtnFontColor_Click(object sender, EventArgs e)
        {
            //设置颜色对话框，选择需要设置的字体颜色
            if (cldRtf.ShowDialog(this) == DialogResult.OK)
            {
                // Only a confirmed dialog changes the color; the undo refresh below runs even when
                // the dialog is cancelled.
                rtxProjectDescription.SelectionColor = cldRtf.Color;
            }
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }

        /// <summary>
        /// 设置文本选定部分左对齐
        /// </summary>
        private void tsrBtnLeftAlign_Click(object sender, EventArgs e)
        {
            // Clicking an already checked alignment button only unchecks the other two; the text
            // box's alignment is set only when this button was unchecked.
            tsrBtnCenterAlign.CheckState = CheckState.Unchecked;
            tsrBtnRightAlign.CheckState = CheckState.Unchecked;
            if (tsrBtnLeftAlign.CheckState == CheckState.Unchecked)
            {
                tsrBtnLeftAlign.CheckState = CheckState.Checked;
                rtxProjectDescription.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Left;
            }
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }

        /// <summary>
        /// 设置文本选定部分居中对齐
        /// </summary>
        private void tsrBtnCenterAlign_Click(object sender, EventArgs e)
        {
            // Same scheme as tsrBtnLeftAlign_Click, for centered text.
            tsrBtnLeftAlign.CheckState = CheckState.Unchecked;
            tsrBtnRightAlign.CheckState = CheckState.Unchecked;
            if (tsrBtnCenterAlign.CheckState == CheckState.Unchecked)
            {
                tsrBtnCenterAlign.CheckState = CheckState.Checked;
                rtxProjectDescription.SelectionAlignment = HorizontalAlignment.Center;
            }
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }

        /// <summary>
        /// 设置文本选定部分右对齐
        /// </summary>
        private void tsrBtnRightAlign_Click(object sender, EventArgs e)
        {
            // Same scheme as tsrBtnLeftAlign_Click, for right alignment.
            tsrBtnLeftAlign.CheckState = CheckState.Unchecked;
            tsrBtnCenterAlign.CheckState = CheckState.Unchecked;
            if (tsrBtnRightAlign.CheckState == CheckState.Unchecked)
            {
                tsrBtnRightAlign.CheckState = CheckState.Checked;
                rtxProjectDescription.SelectionAlignment = HorizontalAlignment.Right;
            }
            tsrBtnUndo.Enabled = rtxProjectDescription.CanUndo;
        }

        #endregion

        /// <summary>
        /// 屏幕截图程序的路径
        /// </summary>
        public string ScreenShotAppPath
        {
            // Null until first set, because the backing field has no initializer.
            get { return _screenShotAppPath; }
            set
            {
                // An empty or null value clears the path and hides the screenshot button.
                if (string.IsNullOrEmpty(value))
                {
                    _screenShotAppPath = "";
                    ShowScreenShotButton = false;
                }
                else
                {
                    // The path is trimmed and kept only if the file exists. Otherwise the previous
                    // value stays, and nothing signals the failure.
                    value = value.Trim();
                    if (File.Exists(value))
                    {
                        _screenShotAppPath = value;
                    }
                }
            }
        }
        /// <summary>
        /// Read by tsrBtnScreenShot_Click and ShowScreenShotButton. Only the ScreenShotAppPath
        /// setter writes it.
        /// </summary>
        private string _screenShotAppPath;

        /// <summary>
        /// 打开RTF格式文件
        /// </summary>
        public bool OpenRtfFile(string rtfFilePath)
        {
            // A missing file returns false before the current content or undo history is touched.
            if (!File.Exists(rtfFilePath)) return false;
            try
            {
                // The undo history is cleared before loading. RtfFilePath is updated only after
                // LoadFile succeeds, so a failed load leaves the previous path.
                rtxProjectDescription.ClearUndo();
                rtxProjectDescription.LoadFile(rtfFilePath);
                _rtfFilePath = rtfFilePath;
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Empties the text and drops the undo history. RtfFilePath keeps its last value.
        /// </summary>
        public void Clear()
        {
            rtxProjectDescription.Clear();
            rtxProjectDescription.ClearUndo();
        }

        /// <summary>
        /// 保存为RTF格式文件
        /// </summary>
        public bool SaveRtfFile(string savePath)
        {
            // Any exception from SaveFile is turned into false. RtfFilePath is not changed by
            // saving.
            try
            {
                rtxProjectDescription.SaveFile(savePath);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// 是否显示截图按钮
        /// </summary>
        public bool ShowScreenShotButton
        {
            set
            {
                // The button becomes visible only when true is requested and a screenshot path is
                // already stored. Setting ScreenShotAppPath later does not show it by itself.
                if (value && !string.IsNullOrEmpty(_screenShotAppPath))
                {
                    tsrBtnScreenShot.Visible = value;
                }
                else
                {
                    tsrBtnScreenShot.Visible = false;
                }
            }
            get
            {
                return tsrBtnScreenShot.Visible;
            }
        }

        /// <summary>
        /// The last path loaded successfully through OpenRtfFile. It stays empty until then and is
        /// not set by the toolbar open button or by saving.
        /// </summary>
        public string RtfFilePath
        {
            get { return _rtfFilePath; }
        }
        private string _rtfFilePath="";

        /// <summary>
        /// Filled by the constructor and read only by tsrCboFontSize_TextChanged.
        /// </summary>
        private Dictionary<string, float> dicFontSizeMapping = new Dictionary<string, float>();

    }
}
