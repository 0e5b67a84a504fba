/*
 * Tests for RtfEditor, ComboBoxEx and TreeViewEx that drive the real WinForms controls. Inner
 * controls are reached by their names through Controls.Find and Items.Find. Small subclasses make
 * protected handlers (OnDropDown, OnMouseDown, WndProc) callable, so events fire without real user
 * input. Tests that need layout or selection fonts host the control in a shown Form. The assembly
 * attribute turns off test parallelization, so these tests run one at a time.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using NetControlEx;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace NetControlExTests
{
    public class RtfEditorTests
    {
        private static RichTextBox TextBox(RtfEditor editor)
        {
            // Single throws unless exactly one control with this name exists anywhere inside the
            // editor, so renaming that text box breaks every test that uses this helper.
            return (RichTextBox)editor.Controls.Find("rtxProjectDescription", true).Single();
        }

        [Fact]
        public void SavedTextOpensInANewEditor()
        {
            // The Guid in "N" format gives a new file name on each run, so the test never reads a
            // file left over from an earlier run.
            string file = Path.Combine(Path.GetTempPath(), "NetControlExTests-" + Guid.NewGuid().ToString("N") + ".rtf");
            using (RtfEditor editor = new RtfEditor())
            {
                TextBox(editor).Text = "Project description: electrical installation.";
                Assert.True(editor.SaveRtfFile(file));
            }
            // A second editor proves that the text comes from the file and not from state left in
            // the first editor.
            using (RtfEditor reopened = new RtfEditor())
            {
                Assert.True(reopened.OpenRtfFile(file));
                // Trailing newlines are trimmed, so only the saved sentence is compared.
                Assert.Equal("Project description: electrical installation.", TextBox(reopened).Text.TrimEnd('\n'));
                Assert.Equal(file, reopened.RtfFilePath);

                // A failed open must return false and keep RtfFilePath at the last file that
                // opened.
                Assert.False(reopened.OpenRtfFile(file + ".missing"));
                Assert.Equal(file, reopened.RtfFilePath);
            }
        }

        [Fact]
        public void AChineseSizeNameSetsItsPoints()
        {
            // The editor is shown in a form, so its controls have window handles before the
            // selection and fonts are used.
            using (Form form = new Form())
            using (RtfEditor editor = new RtfEditor())
            {
                form.Controls.Add(editor);
                form.Show();
                RichTextBox text = TextBox(editor);
                text.Text = "字号";
                text.SelectAll();
                ToolStripComboBox size = editor.Controls.OfType<ToolStrip>()
                    .SelectMany(strip => strip.Items.Find("tsrCboFontSize", true)).OfType<ToolStripComboBox>().Single();

                size.Text = "小二";
                // Reading back from a one-character selection inside the changed range checks the
                // font that was actually applied; the test expects 18 points.
                text.Select(1, 1);
                Assert.Equal(18f, text.SelectionFont.Size);

                // Moving into bold text and changing its size keeps it bold.
                text.Text = "编制说明";
                text.SelectAll();
                text.SelectionFont = new System.Drawing.Font(text.SelectionFont, System.Drawing.FontStyle.Bold);
                // Only the middle two characters get the new size; index 2 lies inside that range,
                // so it should read 10.5 points and still be bold.
                text.Select(1, 2);
                size.Text = "五号";
                text.Select(2, 1);
                Assert.Equal(10.5f, text.SelectionFont.Size);
                Assert.True(text.SelectionFont.Bold);
            }
        }
    }

    public class ComboBoxExTests
    {
        private class OpenedComboBox : ComboBoxEx
        {
            public void DropDownNow() { OnDropDown(EventArgs.Empty); }
        }

        [Fact]
        public void TheListFitsTheLongestItemButIsNeverNarrowerThanTheBox()
        {
            // At width 60 the longest item is wider than the box, so the list takes the measured
            // text width; at width 900 the box is wider, so the list takes the box width.
            using (OpenedComboBox box = new OpenedComboBox { Width = 60 })
            {
                string longest = "镀锌钢管DN100 热镀锌 沟槽连接";
                box.Items.AddRange(new object[] { "短", longest });
                box.DropDownNow();
                Assert.Equal(TextRenderer.MeasureText(longest, box.Font).Width, box.DropDownWidth);

                box.Width = 900;
                box.DropDownNow();
                Assert.Equal(900, box.DropDownWidth);
            }
        }
    }

    public class TreeViewExTests
    {
        private class ClickedTreeView : TreeViewEx
        {
            public void Click(MouseButtons button, System.Drawing.Point at) { OnMouseDown(new MouseEventArgs(button, 1, at.X, at.Y, 0)); }
            public void DoubleClick(System.Drawing.Point at)
            {
                // 0x0203 is WM_LBUTTONDBLCLK, and wParam 1 marks the left button. lParam packs y
                // into the high word and x into the low word, so point (5,3) gives 0x00030005.
                // Going through WndProc lets TreeViewEx flag the double-click.
                Message m = Message.Create(Handle, 0x0203, (IntPtr)1, (IntPtr)((at.Y << 16) | at.X));
                WndProc(ref m);
            }
        }

        [Fact]
        public void GetAllNodesListsEveryLevelDepthFirst()
        {
            using (TreeViewEx tree = new TreeViewEx())
            {
                TreeNode a = tree.Nodes.Add("A");
                a.Nodes.Add("A1").Nodes.Add("A1a");
                a.Nodes.Add("A2");
                tree.Nodes.Add("B");

                // Each node comes before its children, so A1a precedes A2 and B comes last.
                Assert.Equal(new[] { "A", "A1", "A1a", "A2", "B" }, tree.GetAllNodes().Select(n => n.Text));
            }
        }

        [Fact]
        public void ARightClickSelectsTheNodeUnderTheMouseOnlyWhenAsked()
        {
            using (Form form = new Form())
            using (ClickedTreeView tree = new ClickedTreeView { Dock = DockStyle.Fill })
            {
                form.Controls.Add(tree);
                tree.Nodes.Add("A");
                TreeNode b = tree.Nodes.Add("B");
                form.Show();
                // A is selected first, so a disabled right-click can be seen leaving the selection
                // alone.
                tree.SelectedNode = tree.Nodes[0];
                // The point lies 2 pixels inside B's bounds, which are only meaningful once the
                // form is shown.
                System.Drawing.Point onB = new System.Drawing.Point(b.Bounds.X + 2, b.Bounds.Y + 2);

                tree.IsSelectNodeOnRightClick = false;
                tree.Click(MouseButtons.Right, onB);
                Assert.Equal("A", tree.SelectedNode.Text);

                tree.IsSelectNodeOnRightClick = true;
                tree.Click(MouseButtons.Right, onB);
                Assert.Same(b, tree.SelectedNode);
            }
        }
    
        [Fact]
        public void ADoubleClickTogglesTheNodeOnlyWhenAsked()
        {
            using (Form form = new Form())
            using (ClickedTreeView tree = new ClickedTreeView { Dock = DockStyle.Fill })
            {
                form.Controls.Add(tree);
                TreeNode a = tree.Nodes.Add("A");
                a.Nodes.Add("A1");
                form.Show();
                System.Drawing.Point onA = new System.Drawing.Point(a.Bounds.X + 2, a.Bounds.Y + 2);

                // With the default IsRaiseDoubleClick of true, the double-click expands A because
                // A has a child.
                tree.DoubleClick(onA);
                Assert.True(a.IsExpanded);

                tree.IsRaiseDoubleClick = false;
                // A second double-click would collapse A, but with the flag false the collapse is
                // cancelled, so A stays expanded.
                tree.DoubleClick(onA);
                Assert.True(a.IsExpanded);
            }
        }
    }
}
