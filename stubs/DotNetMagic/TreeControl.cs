// Stand-in for Crownwood DotNetMagic's TreeControl, Node, NodeCollection and their event types
// (not served). TreeControl is a Control that holds a WinForms TreeView filling it; each Node
// keeps a TreeNode that shows it. The tree's events reach the callers as (TreeControl, NodeEventArgs),
// and the TreeView's clicks and focus are raised on the TreeControl itself.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Crownwood.DotNetMagic.Controls
{
    public enum TreeControlStyles { Button, HasCheckBoxes, HasHotTracking, HasPlusMinus, List, TreeView, ArrowsText, Explorer, GroupOfficeLight, HideAllButtons, HideExpandButtons, StandardPlain, TextOnly }
    public enum TreeBorderStyle { None }
    public enum LineBoxVisibility { Never, Nowhere, Visible, None }
    public enum CheckStates { Active, CheckBoxes }
    public enum SelectMode { FullRow, Single, Line }
    public enum ScrollVisibility { Never, Auto }
    public enum Indicators { All }

    public class NodeCollection : CollectionBase
    {
        private readonly TreeControl ownerTree;
        private readonly Node ownerNode;

        internal NodeCollection(TreeControl ownerTree)
        {
            this.ownerTree = ownerTree;
        }

        internal NodeCollection(Node ownerNode)
        {
            this.ownerNode = ownerNode;
        }

        internal Node OwnerNode
        {
            get { return ownerNode; }
        }

        private TreeNodeCollection Shown
        {
            get { return ownerNode != null ? ownerNode.TreeNode.Nodes : ownerTree.View.Nodes; }
        }

        public Node this[int index]
        {
            get { return (Node)List[index]; }
        }

        public Node Add(Node value)
        {
            List.Add(value);
            return value;
        }

        public void Insert(int index, Node value)
        {
            List.Insert(index, value);
        }

        public void Remove(Node value)
        {
            List.Remove(value);
        }

        internal int IndexOf(Node value)
        {
            return List.IndexOf(value);
        }

        protected override void OnInsert(int index, object value)
        {
            Node node = (Node)value;
            if (node.Owner != null && node.Owner != this) node.Owner.Remove(node);
        }

        protected override void OnInsertComplete(int index, object value)
        {
            Node node = (Node)value;
            node.Owner = this;
            Shown.Insert(index, node.TreeNode);
            TreeControl tree = ownerTree ?? ownerNode.TreeControl;
            if (tree != null) tree.ShowImages(node);
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            Node node = (Node)value;
            node.Owner = null;
            node.TreeNode.Remove();
        }

        protected override void OnClear()
        {
            foreach (Node node in InnerList) node.Owner = null;
            Shown.Clear();
        }
    }

    public class Node
    {
        private readonly TreeNode treeNode = new TreeNode();
        private readonly NodeCollection nodes;
        private Image image;

        public Node()
        {
            treeNode.Tag = this;
            nodes = new NodeCollection(this);
        }

        public Node(string text) : this()
        {
            Text = text;
        }

        internal TreeNode TreeNode
        {
            get { return treeNode; }
        }

        /// <summary>The collection the node is in, or Nothing.</summary>
        internal NodeCollection Owner { get; set; }

        internal TreeControl TreeControl
        {
            get { return treeNode.TreeView == null ? null : treeNode.TreeView.Parent as TreeControl; }
        }

        public string Text
        {
            get { return treeNode.Text; }
            set { treeNode.Text = value; }
        }

        public object Tag { get; set; }

        public NodeCollection Nodes
        {
            get { return nodes; }
        }

        public bool Checked
        {
            get { return treeNode.Checked; }
            set { treeNode.Checked = value; }
        }

        public Image Image
        {
            get { return image; }
            set
            {
                image = value;
                if (TreeControl != null) TreeControl.ShowImages(this);
            }
        }

        /// <summary>The node's own font, else the tree's.</summary>
        public Font NodeFont
        {
            get { return treeNode.NodeFont ?? (TreeControl != null ? TreeControl.Font : Control.DefaultFont); }
            set { treeNode.NodeFont = value; }
        }

        public Color BackColor
        {
            get { return treeNode.BackColor; }
            set { treeNode.BackColor = value; }
        }

        public bool Expanded
        {
            get { return treeNode.IsExpanded; }
            set
            {
                if (value) treeNode.Expand();
                else treeNode.Collapse();
            }
        }

        public Node Parent
        {
            get { return Owner == null ? null : Owner.OwnerNode; }
        }

        public int Index
        {
            get { return Owner == null ? -1 : Owner.IndexOf(this); }
        }

        public Node NextNode
        {
            get { return Owner != null && Index + 1 < Owner.Count ? Owner[Index + 1] : null; }
        }

        public Node PreviousNode
        {
            get { return Owner != null && Index > 0 ? Owner[Index - 1] : null; }
        }

        public void Select()
        {
            if (TreeControl != null) TreeControl.SelectedNode = this;
        }

        public void Expand()
        {
            treeNode.Expand();
        }

        public void Remove()
        {
            if (Owner != null) Owner.Remove(this);
        }
    }

    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(Node node)
        {
            Node = node;
        }

        public Node Node { get; private set; }
    }

    public class CancelNodeEventArgs : NodeEventArgs
    {
        public CancelNodeEventArgs(Node node) : base(node)
        {
        }

        public bool Cancel { get; set; }
    }

    public class LabelEditEventArgs : NodeEventArgs
    {
        public LabelEditEventArgs(Node node, string label) : base(node)
        {
            Label = label;
        }

        public string Label { get; set; }
        public bool Cancel { get; set; }
    }

    public delegate void NodeEventHandler(TreeControl tc, NodeEventArgs e);
    public delegate void CancelNodeEventHandler(TreeControl tc, CancelNodeEventArgs e);
    public delegate void LabelEditEventHandler(TreeControl tc, LabelEditEventArgs e);

    public class TreeControl : Control
    {
        private readonly TreeView view = new TreeView();
        private readonly NodeCollection nodes;
        private readonly Dictionary<Image, int> imageIndexes = new Dictionary<Image, int>();
        private TreeBorderStyle borderStyle;
        private CheckStates checkStates;
        private LineBoxVisibility lineVisibility = LineBoxVisibility.Visible;
        private SelectMode selectMode;
        private bool clickPending;

        public TreeControl()
        {
            nodes = new NodeCollection(this);
            SetStyle(ControlStyles.Selectable, false);
            view.Dock = DockStyle.Fill;
            view.HideSelection = false;
            view.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            view.AfterSelect += delegate (object sender, TreeViewEventArgs e)
            {
                if (e.Node == null) return;
                if (GroupAutoCollapse) CollapseOtherGroups(e.Node);
                AfterSelect?.Invoke(this, new NodeEventArgs((Node)e.Node.Tag));
            };
            view.AfterExpand += delegate (object sender, TreeViewEventArgs e)
            {
                if (GroupAutoCollapse) CollapseOtherGroups(e.Node);
            };
            view.AfterCheck += delegate (object sender, TreeViewEventArgs e)
            {
                AfterCheck?.Invoke(this, new NodeEventArgs((Node)e.Node.Tag));
            };
            view.BeforeLabelEdit += delegate (object sender, NodeLabelEditEventArgs e)
            {
                LabelEditEventArgs args = new LabelEditEventArgs((Node)e.Node.Tag, e.Node.Text);
                BeforeLabelEdit?.Invoke(this, args);
                e.CancelEdit = args.Cancel;
            };
            view.AfterLabelEdit += delegate (object sender, NodeLabelEditEventArgs e)
            {
                // No label means the edit was left unchanged or abandoned: nothing was edited.
                if (e.Label == null) return;
                LabelEditEventArgs args = new LabelEditEventArgs((Node)e.Node.Tag, e.Label);
                AfterLabelEdit?.Invoke(this, args);
                e.CancelEdit = args.Cancel;
            };
            view.MouseUp += delegate (object sender, MouseEventArgs e)
            {
                if (e.Button != MouseButtons.Right) return;
                TreeNode hit = view.GetNodeAt(e.Location);
                if (hit == null) return;
                view.SelectedNode = hit;
                CancelNodeEventArgs args = new CancelNodeEventArgs((Node)hit.Tag);
                ShowContextMenuNode?.Invoke(this, args);
                if (!args.Cancel && ContextMenuStrip != null) ContextMenuStrip.Show(view, e.Location);
            };
            // Mono raises the TreeView's Click before the clicked node is selected; the control
            // raises it after, on the mouse button's release.
            view.Click += delegate (object sender, EventArgs e) { clickPending = true; };
            view.MouseUp += delegate (object sender, MouseEventArgs e)
            {
                if (!clickPending) return;
                clickPending = false;
                OnClick(e);
            };
            view.DoubleClick += delegate (object sender, EventArgs e) { OnDoubleClick(e); };
            view.MouseClick += delegate (object sender, MouseEventArgs e) { OnMouseClick(e); };
            view.MouseDown += delegate (object sender, MouseEventArgs e) { OnMouseDown(e); };
            view.GotFocus += delegate (object sender, EventArgs e) { OnGotFocus(e); };
            view.DragDrop += delegate (object sender, DragEventArgs e) { ClientDragDrop?.Invoke(this, e); };
            Controls.Add(view);
        }

        internal TreeView View
        {
            get { return view; }
        }

        public NodeCollection Nodes
        {
            get { return nodes; }
        }

        public Node SelectedNode
        {
            get { return view.SelectedNode == null ? null : (Node)view.SelectedNode.Tag; }
            set { view.SelectedNode = value == null ? null : value.TreeNode; }
        }

        public Node FocusNode { get; set; }

        /// <summary>Lets the user edit a node's text in place.</summary>
        public bool AutoEdit
        {
            get { return view.LabelEdit; }
            set { view.LabelEdit = value; }
        }

        public TreeBorderStyle BorderStyle
        {
            get { return borderStyle; }
            set
            {
                borderStyle = value;
                view.BorderStyle = value == TreeBorderStyle.None ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
            }
        }

        /// <summary>Any check state shows a check box on every node.</summary>
        public CheckStates CheckStates
        {
            get { return checkStates; }
            set
            {
                checkStates = value;
                view.CheckBoxes = true;
            }
        }

        /// <summary>Opening or selecting into one top-level group collapses the other groups.</summary>
        public bool GroupAutoCollapse { get; set; }
        public ScrollVisibility HorizontalScrollbar { get; set; }
        public Color HotBackColor { get; set; }
        public Color HotForeColor { get; set; }
        public bool IgnoreEnsureDisplayedH { get; set; }
        public Indicators Indicators { get; set; }

        public LineBoxVisibility LineVisibility
        {
            get { return lineVisibility; }
            set
            {
                lineVisibility = value;
                view.ShowLines = value == LineBoxVisibility.Visible;
            }
        }

        public SelectMode SelectMode
        {
            get { return selectMode; }
            set
            {
                selectMode = value;
                view.FullRowSelect = value == SelectMode.FullRow;
            }
        }

        public Color SelectedNoFocusBackColor { get; set; }

        public event NodeEventHandler AfterSelect;
        public event NodeEventHandler AfterCheck;
        public event LabelEditEventHandler AfterLabelEdit;
        public event LabelEditEventHandler BeforeLabelEdit;
        public event CancelNodeEventHandler ShowContextMenuNode;
        public event DragEventHandler ClientDragDrop;

        public void ClearSelection()
        {
            view.SelectedNode = null;
        }

        public void DeselectAll()
        {
            view.SelectedNode = null;
        }

        public void CollapseAll()
        {
            view.CollapseAll();
        }

        public void ExpandAll()
        {
            view.ExpandAll();
        }

        public Node GetFirstNode()
        {
            return nodes.Count > 0 ? nodes[0] : null;
        }

        /// <summary>The list-like styles show no expand buttons; the others show plus and minus.</summary>
        public void SetTreeControlStyle(TreeControlStyles styles)
        {
            bool buttons = styles != TreeControlStyles.List && styles != TreeControlStyles.TextOnly && styles != TreeControlStyles.HideAllButtons && styles != TreeControlStyles.HideExpandButtons;
            view.ShowPlusMinus = buttons;
            view.ShowRootLines = buttons;
        }

        /// <summary>Collapses the top-level groups other than the node's own, and other than the one holding the selection.</summary>
        private void CollapseOtherGroups(TreeNode node)
        {
            TreeNode selected = view.SelectedNode;
            while (node.Parent != null) node = node.Parent;
            while (selected != null && selected.Parent != null) selected = selected.Parent;
            foreach (TreeNode group in view.Nodes)
            {
                if (group != node && group != selected && group.IsExpanded) group.Collapse();
            }
            // Mono redraws only the rows of the node being toggled, so the whole tree is drawn again.
            view.Invalidate();
        }

        public new bool Focus()
        {
            return view.Focus();
        }

        /// <summary>Gives the node and its children the index of their image in the tree's image list.</summary>
        internal void ShowImages(Node node)
        {
            if (node.Image == null)
            {
                node.TreeNode.ImageIndex = -1;
                node.TreeNode.SelectedImageIndex = -1;
            }
            else
            {
                if (view.ImageList == null)
                {
                    // Index 0 is blank: nodes without an image show it.
                    ImageList images = new ImageList();
                    images.ColorDepth = ColorDepth.Depth32Bit;
                    images.ImageSize = node.Image.Size;
                    images.Images.Add(new Bitmap(images.ImageSize.Width, images.ImageSize.Height));
                    view.ImageList = images;
                }
                int index;
                if (!imageIndexes.TryGetValue(node.Image, out index))
                {
                    index = view.ImageList.Images.Count;
                    view.ImageList.Images.Add(node.Image);
                    imageIndexes.Add(node.Image, index);
                }
                node.TreeNode.ImageIndex = index;
                node.TreeNode.SelectedImageIndex = index;
            }
            foreach (Node child in node.Nodes) ShowImages(child);
        }

        protected override void WndProc(ref Message m)
        {
            // The context menu is shown by the right-click handler, after ShowContextMenuNode.
            const int WM_CONTEXTMENU = 0x007B;
            if (m.Msg != WM_CONTEXTMENU) base.WndProc(ref m);
        }

        protected override void OnBackColorChanged(EventArgs e)
        {
            base.OnBackColorChanged(e);
            view.BackColor = BackColor;
        }

        protected override void OnForeColorChanged(EventArgs e)
        {
            base.OnForeColorChanged(e);
            view.ForeColor = ForeColor;
        }
    }
}
