using System.Collections.Generic;
using System.Windows.Forms;

namespace NetControlEx
{
    /// <summary>
    /// Tree view that can keep a double-click from expanding or collapsing a node, selects the node
    /// under the mouse on a right-click, and lists all of its nodes.
    /// </summary>
    public class TreeViewEx : TreeView
    {
        private bool isDoubleClicking;

        /// <summary>
        /// False keeps a double-click from expanding or collapsing the node; NodeMouseDoubleClick is
        /// raised all the same.
        /// </summary>
        public bool IsRaiseDoubleClick { get; set; } = true;

        /// <summary>
        /// True selects the node under the mouse on a right-click, before a context menu opens.
        /// </summary>
        public bool IsSelectNodeOnRightClick { get; set; } = true;

        /// <summary>
        /// Every node of every level, depth first.
        /// </summary>
        public TreeNode[] GetAllNodes()
        {
            List<TreeNode> nodes = new List<TreeNode>();
            AddNodes(Nodes, nodes);
            return nodes.ToArray();
        }

        private static void AddNodes(TreeNodeCollection from, List<TreeNode> to)
        {
            foreach (TreeNode node in from)
            {
                to.Add(node);
                AddNodes(node.Nodes, to);
            }
        }

        protected override void WndProc(ref Message m)
        {
            const int WM_LBUTTONDBLCLK = 0x0203;
            isDoubleClicking = m.Msg == WM_LBUTTONDBLCLK && !IsRaiseDoubleClick;
            try
            {
                base.WndProc(ref m);
            }
            finally
            {
                isDoubleClicking = false;
            }
        }

        /// <summary>
        /// With DrawMode set to OwnerDrawText, the tree still draws the node texts itself.
        /// </summary>
        protected override void OnDrawNode(DrawTreeNodeEventArgs e)
        {
            e.DrawDefault = true;
            base.OnDrawNode(e);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right && IsSelectNodeOnRightClick)
            {
                TreeNode node = GetNodeAt(e.Location);
                if (node != null) SelectedNode = node;
            }
            base.OnMouseDown(e);
        }

        protected override void OnBeforeExpand(TreeViewCancelEventArgs e)
        {
            if (isDoubleClicking) e.Cancel = true;
            base.OnBeforeExpand(e);
        }

        protected override void OnBeforeCollapse(TreeViewCancelEventArgs e)
        {
            if (isDoubleClicking) e.Cancel = true;
            base.OnBeforeCollapse(e);
        }
    }
}
