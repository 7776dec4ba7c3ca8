using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace HelperLibrary.TreeList
{
    /// <summary>
    /// Colours of a row or a cell; an empty colour takes the colour of the level above.
    /// </summary>
    public class TextFormatting
    {
        public TextFormatting()
        {
            BackColor = Color.Empty;
            ForeColor = Color.Black;
        }

        public Color BackColor { get; set; }

        public Color ForeColor { get; set; }
    }

    /// <summary>
    /// One cell of a node: the text shown (Caption; a null or DBNull value gives none) and its
    /// colours.
    /// </summary>
    public class Cell
    {
        public Cell()
            : this(null)
        {
        }

        public Cell(object caption)
        {
            Caption = caption == null || caption == DBNull.Value ? null : Convert.ToString(caption);
            CellFormat = new TextFormatting();
        }

        public string Caption { get; set; }

        public TextFormatting CellFormat { get; set; }

        public override string ToString()
        {
            return Caption ?? string.Empty;
        }
    }

    public enum CheckBoxStyles
    {
        /// <summary>A plain flat box.</summary>
        None = 0,
        /// <summary>A box drawn with a 3-D border.</summary>
        ThreeD = 1,
    }

    public enum CheckBoxTypes
    {
        /// <summary>The node has no check box.</summary>
        None = 0,
        Square = 1,
    }

    /// <summary>
    /// What made a node change.
    /// </summary>
    public enum TreeListViewAction
    {
        Unknown = 0,
        MouseClick = 1,
    }

    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(Node node)
        {
            Node = node;
        }

        public Node Node { get; private set; }
    }

    /// <summary>
    /// A column header of a <see cref="TreeListView"/>. With AutoSize the columns share the
    /// view's width in proportion to their AutoSizeRatio, each at least MinWidth wide. Columns are
    /// shown in VisibleIndex order (equal indexes keep their order in Columns); -1 hides one.
    /// </summary>
    public class TreeListColumn
    {
        public TreeListColumn(string caption)
        {
            Caption = caption;
            Width = 100;
            MinWidth = 20;
        }

        public string Caption { get; set; }

        public int Width { get; set; }

        public int MinWidth { get; set; }

        public bool AutoSize { get; set; }

        public float AutoSizeRatio { get; set; }

        public int VisibleIndex { get; set; }

        internal int ActualWidth { get; set; }
    }

    public class TreeListColumnCollection : List<TreeListColumn>
    {
    }

    /// <summary>
    /// The child nodes of a node or of the view.
    /// </summary>
    public class NodeCollection : List<Node>
    {
        private readonly Node _owner;
        internal TreeListView View { get; set; }

        internal NodeCollection(Node owner)
        {
            _owner = owner;
        }

        public new void Add(Node node)
        {
            node.Parent = _owner;
            node.OwnerCollection = this;
            base.Add(node);
            Changed();
        }

        public new bool Remove(Node node)
        {
            bool removed = base.Remove(node);
            if (removed)
            {
                node.Parent = null;
                node.OwnerCollection = null;
                Changed();
            }
            return removed;
        }

        public new void Clear()
        {
            foreach (Node node in this)
            {
                node.Parent = null;
                node.OwnerCollection = null;
            }
            base.Clear();
            Changed();
        }

        internal TreeListView GetView()
        {
            if (View != null)
                return View;
            return _owner == null ? null : _owner.TreeView;
        }

        private void Changed()
        {
            TreeListView view = GetView();
            if (view != null)
                view.NodesChanged();
        }
    }

    /// <summary>
    /// A row of a <see cref="TreeListView"/>: its cells, colours, check box and child nodes.
    /// </summary>
    public class Node
    {
        private Cell[] _cells = new Cell[0];
        private CheckState _checkState = CheckState.Unchecked;

        public Node()
        {
            Nodes = new NodeCollection(this);
            RowFormat = new TextFormatting();
            CheckBoxType = CheckBoxTypes.None;
            ImageId = -1;
        }

        public NodeCollection Nodes { get; private set; }

        public Node Parent { get; internal set; }

        internal NodeCollection OwnerCollection { get; set; }

        public int Id { get; set; }

        public int ImageId { get; set; }

        public object Tag { get; set; }

        public TextFormatting RowFormat { get; set; }

        public CheckBoxStyles CheckBoxStyle { get; set; }

        public CheckBoxTypes CheckBoxType { get; set; }

        public bool Expanded { get; private set; }

        public bool Checked
        {
            get { return _checkState == CheckState.Checked; }
        }

        internal CheckState CheckState
        {
            get { return _checkState; }
        }

        internal Cell[] Cells
        {
            get { return _cells; }
        }

        internal int Level
        {
            get { return Parent == null ? 0 : Parent.Level + 1; }
        }

        internal TreeListView TreeView
        {
            get { return OwnerCollection == null ? null : OwnerCollection.GetView(); }
        }

        /// <summary>
        /// The cells, one per column, in column order.
        /// </summary>
        public void SetData(Cell[] cells)
        {
            _cells = cells ?? new Cell[0];
            Refresh();
        }

        public void Expand()
        {
            Expanded = true;
            Refresh();
        }

        internal void Collapse()
        {
            Expanded = false;
            Refresh();
        }

        /// <summary>
        /// Sets the check box to the given state; when that changes it, the view raises
        /// NodeCheckStateChanged.
        /// </summary>
        public void ChangeCheckBoxToNext(TreeListViewAction action, CheckState state)
        {
            if (_checkState == state)
                return;
            _checkState = state;
            TreeListView view = TreeView;
            if (view != null)
                view.OnNodeCheckStateChanged(new NodeEventArgs(this));
            Refresh();
        }

        private void Refresh()
        {
            TreeListView view = TreeView;
            if (view != null)
                view.NodesChanged();
        }
    }
}
