/*
 * A ComboBox that widens its drop-down list to fit the widest item text, and shows its current
 * text in a tooltip when the mouse enters. The tooltip's Popup handler cancels the tip when that
 * text already fits the control's width.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace NetControlEx
{
    public class ComboBoxEx : ComboBox
    {
        private ToolTip tipItem = new ToolTip();
        public ComboBoxEx()
        {
            tipItem.SetToolTip(this, this.Text);
            this.MouseEnter += new EventHandler(ComboboxEx_MouseEnter);
            tipItem.Popup += new PopupEventHandler(tipItem_Popup);
        }
        protected override void OnDropDown(EventArgs e)
        {
            base.OnDropDown(e);
            // 获得控件中所有项的最大宽度
            if (Items.Count == 0)
            {
                return;
            }
            float maxWidth = 0.0F;
            foreach (object str in Items)
            {
                maxWidth = Math.Max(maxWidth, TextRenderer.MeasureText(this.GetItemText(str), this.Font).Width);
            }
            // 如果所有项数目大于最大显示项数目，则会出现滚动条，需加上滚动条的宽度
            if (Items.Count > MaxDropDownItems)
            {
                maxWidth += SystemInformation.VerticalScrollBarWidth;
            }
            
            // 如果获取到的最大宽度比当前下拉框的宽度小，则下拉框的宽度保留不变
            if (maxWidth < this.Width)
            {
                maxWidth = this.Width;
            }
            // With items measuring up to 120 px, more items than MaxDropDownItems, and a 17 px
            // scroll bar, the width becomes 137; a 150 px box keeps 150.
            DropDownWidth = (int)maxWidth;
        }
        private void ComboboxEx_MouseEnter(object sender, EventArgs e)
        {
            tipItem.Show(this.Text, this);
        }

        private void tipItem_Popup(object sender, PopupEventArgs e)
        {
            if (TextRenderer.MeasureText(this.Text, this.Font).Width < this.Width)
            {
                // Cancelling here limits the tooltip to text narrower than nothing but the
                // control, so only clipped text gets shown.
                e.Cancel = true;
            }
        }
    }
}
