/*
 * Draws a multi-column tree and keeps a flat list of the rows that can be seen, the roots plus the
 * children of expanded nodes in order, rebuilt by NodesChanged after node, size or update changes.
 * Painting, hit testing and scrolling all index into that list, and the scroll bar's Value is the
 * index of the top row drawn. Column widths are recomputed on each paint from the shown columns.
 * BeginUpdate/EndUpdate and BeginInit/EndInit hold back rebuilds until the matching end call,
 * which rebuilds once.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace HelperLibrary.TreeList
{
    /// <summary>
    /// A tree whose rows have columns: a header row of <see cref="TreeListColumn"/>s, then the
    /// expanded nodes, each indented by level with an expand sign, an optional check box and its
    /// cells. A click on the sign expands or collapses the node, a click on the check box (when
    /// AllowCheckBoxEdit) toggles it and raises NodeCheckStateChanged.
    /// </summary>
    public class TreeListView : Control, ISupportInitialize
    {
        /// <summary>
        /// Row settings.
        /// </summary>
        [TypeConverter(typeof(ExpandableObjectConverter))]
        public class RowSetting
        {
            public RowSetting()
            {
                // Matches the DefaultValue attribute below, so the designer does not write out an
                // unchanged height.
                ItemHeight = 20;
            }

            [DefaultValue(20)]
            public int ItemHeight { get; set; }
        }

        /// <summary>
        /// Pixels per tree level; also the width of the expand-sign band and of its click area.
        /// </summary>
        private const int Indent = 16;
        private readonly VScrollBar _scroll;
        /// <summary>
        /// Rows in display order; rebuilt by NodesChanged, so it is stale while updates or
        /// initialisation are pending.
        /// </summary>
        private readonly List<Node> _visible = new List<Node>();
        /// <summary>
        /// Nesting depth of BeginUpdate calls; rebuilds wait while it is above zero.
        /// </summary>
        private int _updateCount;
        private bool _initializing;
        /// <summary>
        /// Kept apart from SelectedNode: the focus rectangle follows this node, the highlight
        /// follows the selection.
        /// </summary>
        private Node _focusedNode;

        public event EventHandler<NodeEventArgs> NodeCheckStateChanged;

        public TreeListView()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw
                | ControlStyles.UserPaint | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            Columns = new TreeListColumnCollection();
            // The root collection has no owner node, so View is set here; that is how adding a
            // root node reaches NodesChanged.
            Nodes = new NodeCollection(null) { View = this };
            RowOptions = new RowSetting();
            AllowCheckBoxEdit = true;
            // Hidden until there are more rows than fit; any scroll repaints the rows from the new
            // top index.
            _scroll = new VScrollBar { Dock = DockStyle.Right, Visible = false };
            _scroll.ValueChanged += (s, e) => Invalidate();
            Controls.Add(_scroll);
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public TreeListColumnCollection Columns { get; private set; }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public NodeCollection Nodes { get; private set; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public RowSetting RowOptions { get; private set; }

        [DefaultValue(true)]
        public bool AllowCheckBoxEdit { get; set; }

        [DefaultValue(false)]
        public bool AllowColumnReorder { get; set; }

        /// <summary>
        /// Pictures for the nodes, by their ImageId.
        /// </summary>
        public ImageList Images { get; set; }

        // Settings of a printout of the list.
        public bool FitToPageWidth { get; set; }
        public bool IsPrintFooter { get; set; }
        public PrintPageOrientation PageOrientation { get; set; }
        public bool PrintAllRows { get; set; }
        public string PrintTitle { get; set; }
        public bool PrintWithDisplayedRowHeight { get; set; }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Node FocusedNode
        {
            get { return _focusedNode; }
            // Scrolls the node into view only when it is already in the visible list; the
            // selection is left unchanged.
            set
            {
                _focusedNode = value;
                EnsureVisible(value);
                Invalidate();
            }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        internal Node SelectedNode { get; private set; }

        public void SelectNode(Node node)
        {
            // Sets the highlight only; the list neither scrolls nor moves its focus rectangle.
            SelectedNode = node;
            Invalidate();
        }

        public void BeginInit()
        {
            _initializing = true;
        }

        public void EndInit()
        {
            _initializing = false;
            // Rebuilds once for all the changes made while initialising.
            NodesChanged();
        }

        public void BeginUpdate()
        {
            _updateCount++;
        }

        public void EndUpdate()
        {
            // Never drops below zero; NodesChanged returns early while the count is still above
            // zero, so only the outermost EndUpdate rebuilds.
            if (_updateCount > 0)
                _updateCount--;
            NodesChanged();
        }

        /// <summary>
        /// Sorts the nodes of every level by the text of their first cell.
        /// </summary>
        public void Sort()
        {
            // List.Sort is not stable, so nodes with equal first-cell text may change places;
            // sorting raises no collection change, hence the explicit rebuild.
            SortLevel(Nodes);
            NodesChanged();
        }

        private static void SortLevel(List<Node> nodes)
        {
            nodes.Sort((a, b) => string.Compare(FirstText(a), FirstText(b), StringComparison.CurrentCultureIgnoreCase));
            foreach (Node node in nodes)
                SortLevel(node.Nodes);
        }

        private static string FirstText(Node node)
        {
            // A node with no first cell compares as empty text and sorts before any node with
            // text.
            return node.Cells.Length > 0 && node.Cells[0] != null ? node.Cells[0].ToString() : string.Empty;
        }

        protected internal virtual void OnNodeCheckStateChanged(NodeEventArgs e)
        {
            // Reads the delegate once so a handler removed meanwhile cannot leave it null between
            // the check and the call.
            EventHandler<NodeEventArgs> handler = NodeCheckStateChanged;
            if (handler != null)
                handler(this, e);
        }

        internal void NodesChanged()
        {
            if (_updateCount > 0 || _initializing)
                return;
            _visible.Clear();
            AddVisible(Nodes);
            // At least one row; e.g. height 200, header 21, rows 20 gives (200 - 21) / 20 = 8
            // rows.
            int rowsShown = Math.Max(1, (ClientSize.Height - HeaderHeight) / RowHeight);
            _scroll.Visible = _visible.Count > rowsShown;
            _scroll.Minimum = 0;
            // With Maximum = count - 1 and LargeChange = rows shown, the highest Value a user can
            // scroll to is count - rows shown, e.g. 30 rows and 8 shown gives 22.
            _scroll.Maximum = Math.Max(0, _visible.Count - 1);
            _scroll.LargeChange = rowsShown;
            // After a collapse shortens the list, pulls the top row back so the last page stays
            // full.
            if (_scroll.Value > Math.Max(0, _visible.Count - rowsShown))
                _scroll.Value = Math.Max(0, _visible.Count - rowsShown);
            Invalidate();
        }

        private void AddVisible(List<Node> nodes)
        {
            foreach (Node node in nodes)
            {
                // Depth first, parent before children; an expanded node under a collapsed one
                // stays hidden.
                _visible.Add(node);
                if (node.Expanded)
                    AddVisible(node.Nodes);
            }
        }

        private void EnsureVisible(Node node)
        {
            int index = _visible.IndexOf(node);
            // Nothing happens for a node not in the visible list (null, not added, or under a
            // collapsed node) or when everything already fits.
            if (index < 0 || !_scroll.Visible)
                return;
            if (index < _scroll.Value)
                _scroll.Value = index;
            else if (index >= _scroll.Value + _scroll.LargeChange)
                _scroll.Value = Math.Min(_scroll.Maximum, index - _scroll.LargeChange + 1);
        }

        private int RowHeight
        {
            // At least 8 pixels, so a zero or negative ItemHeight cannot break the row arithmetic.
            get { return Math.Max(8, RowOptions.ItemHeight); }
        }

        private int HeaderHeight
        {
            get { return Font.Height + 8; }
        }

        private int ContentWidth
        {
            // Width left for columns once the docked scroll bar takes its share.
            get { return ClientSize.Width - (_scroll.Visible ? _scroll.Width : 0); }
        }

        /// <summary>
        /// Indexes (into Columns and the nodes' cells) of the shown columns, in display order.
        /// </summary>
        private List<int> ShownColumns()
        {
            List<int> shown = new List<int>();
            // Columns with a negative VisibleIndex are left out.
            for (int i = 0; i < Columns.Count; i++)
                if (Columns[i].VisibleIndex >= 0)
                    shown.Add(i);
            // Ties on VisibleIndex fall back to position in Columns, so indexes 1, 0, 1 show in
            // the order 1, 0, 2.
            shown.Sort((a, b) => Columns[a].VisibleIndex != Columns[b].VisibleIndex
                ? Columns[a].VisibleIndex.CompareTo(Columns[b].VisibleIndex) : a.CompareTo(b));
            return shown;
        }

        private void LayoutColumns()
        {
            // First pass sums the auto-size ratios and the fixed widths of the shown columns.
            float ratios = 0f;
            int fixedWidth = 0;
            foreach (TreeListColumn column in ShownColumns().ConvertAll(i => Columns[i]))
            {
                if (column.AutoSize)
                    ratios += column.AutoSizeRatio;
                else
                    fixedWidth += column.Width;
            }
            // Free width never goes below 0, so when fixed columns overflow, auto-size columns
            // shrink to their MinWidth.
            int free = Math.Max(0, ContentWidth - fixedWidth);
            foreach (TreeListColumn column in ShownColumns().ConvertAll(i => Columns[i]))
            {
                // E.g. width 500, one fixed column of 100 and auto ratios 1 and 3 give 100 and
                // 300; if the ratios sum to 0, auto columns keep their Width.
                if (column.AutoSize && ratios > 0f)
                    column.ActualWidth = Math.Max(column.MinWidth, (int)(free * column.AutoSizeRatio / ratios));
                else
                    column.ActualWidth = Math.Max(column.MinWidth, column.Width);
            }
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            // The number of rows that fit depends on the height, so the scroll range is
            // recomputed.
            NodesChanged();
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (!_scroll.Visible)
                return;
            // Moves three rows per wheel event whatever the delta's size; a positive delta (wheel
            // away) scrolls toward the top.
            int value = _scroll.Value - Math.Sign(e.Delta) * 3;
            _scroll.Value = Math.Max(0, Math.Min(value, Math.Max(0, _visible.Count - _scroll.LargeChange)));
        }

        private Rectangle CheckBoxBounds(Node node, Rectangle row)
        {
            // Placed after the node's indent and the expand-sign band; e.g. level 2 gives x = 48
            // and the box starts at 50.
            int x = row.X + node.Level * Indent + Indent;
            // At most 14 pixels and centred, so a 20-pixel row gives a 14-pixel box 3 pixels down.
            // Painting and clicking share this method, so the click area matches the drawn box.
            int size = Math.Min(14, row.Height - 4);
            return new Rectangle(x + 2, row.Y + (row.Height - size) / 2, size, size);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // Widths are recomputed on every paint, so column changes show without a separate
            // layout call.
            LayoutColumns();
            Graphics g = e.Graphics;
            int width = ContentWidth;

            // Header
            Rectangle header = new Rectangle(0, 0, width, HeaderHeight);
            g.FillRectangle(SystemBrushes.Control, header);
            List<int> shown = ShownColumns();
            int x = 0;
            foreach (int columnIndex in shown)
            {
                TreeListColumn column = Columns[columnIndex];
                Rectangle r = new Rectangle(x, 0, column.ActualWidth, HeaderHeight);
                TextRenderer.DrawText(g, column.Caption, Font, r, SystemColors.ControlText,
                    TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                // A separator at each column's right edge.
                g.DrawLine(SystemPens.ControlDark, r.Right - 1, 2, r.Right - 1, HeaderHeight - 3);
                x += column.ActualWidth;
            }
            g.DrawLine(SystemPens.ControlDark, 0, HeaderHeight - 1, width, HeaderHeight - 1);

            // Rows
            int first = _scroll.Visible ? _scroll.Value : 0;
            int y = HeaderHeight;
            // Stops at the bottom of the client area; the last row may be cut off.
            for (int i = first; i < _visible.Count && y < ClientSize.Height; i++, y += RowHeight)
            {
                Node node = _visible[i];
                Rectangle row = new Rectangle(0, y, width, RowHeight);
                // The row's own back colour, else the control's; selection overrides both.
                Color rowBack = node.RowFormat != null && !node.RowFormat.BackColor.IsEmpty ? node.RowFormat.BackColor : BackColor;
                if (node == SelectedNode)
                    rowBack = SystemColors.Highlight;
                using (SolidBrush brush = new SolidBrush(rowBack))
                    g.FillRectangle(brush, row);

                int indent = node.Level * Indent;
                // Only nodes with children get a sign; the horizontal stroke is always drawn and
                // the vertical one turns it into a plus while collapsed.
                if (node.Nodes.Count > 0)
                {
                    Rectangle sign = new Rectangle(indent + 3, y + (RowHeight - 9) / 2, 9, 9);
                    g.DrawRectangle(SystemPens.ControlDark, sign);
                    g.DrawLine(SystemPens.ControlText, sign.Left + 2, sign.Top + 4, sign.Right - 2, sign.Top + 4);
                    if (!node.Expanded)
                        g.DrawLine(SystemPens.ControlText, sign.Left + 4, sign.Top + 2, sign.Left + 4, sign.Bottom - 2);
                }
                // Left edge of the first column's text; moved right past the check box and the
                // image when there are any.
                int contentLeft = indent + Indent;
                if (node.CheckBoxType != CheckBoxTypes.None)
                {
                    Rectangle box = CheckBoxBounds(node, row);
                    // The three flags combine: checked or not, flat or 3-D border, and greyed when
                    // check boxes can't be edited.
                    ControlPaint.DrawCheckBox(g, box, (node.Checked ? ButtonState.Checked : ButtonState.Normal)
                        | (node.CheckBoxStyle == CheckBoxStyles.None ? ButtonState.Flat : ButtonState.Normal)
                        | (AllowCheckBoxEdit ? ButtonState.Normal : ButtonState.Inactive));
                    contentLeft = box.Right + 3;
                }
                // An ImageId outside the list, such as the default -1, draws no picture.
                if (Images != null && node.ImageId >= 0 && node.ImageId < Images.Images.Count)
                {
                    Image image = Images.Images[node.ImageId];
                    g.DrawImage(image, contentLeft, y + (RowHeight - image.Height) / 2);
                    contentLeft += image.Width + 2;
                }

                x = 0;
                for (int s = 0; s < shown.Count; s++)
                {
                    int c = shown[s];
                    TreeListColumn column = Columns[c];
                    // Only the first shown column is shifted by the indent, clamped to that
                    // column's right edge so its width is never negative.
                    int left = s == 0 ? Math.Min(contentLeft, x + column.ActualWidth) : x;
                    Rectangle r = new Rectangle(left, y, x + column.ActualWidth - left, RowHeight);
                    // Cells are indexed by position in Columns, not by display order; a node with
                    // fewer cells shows nothing in the rest.
                    Cell cell = c < node.Cells.Length ? node.Cells[c] : null;
                    if (cell != null && r.Width > 0)
                    {
                        // Falls back to the row format only when the cell has none; cell back
                        // colours are skipped on the selected row so the highlight stays whole.
                        TextFormatting format = cell.CellFormat ?? node.RowFormat;
                        if (format != null && !format.BackColor.IsEmpty && node != SelectedNode)
                        {
                            using (SolidBrush brush = new SolidBrush(format.BackColor))
                                g.FillRectangle(brush, r);
                        }
                        Color fore = node == SelectedNode ? SystemColors.HighlightText
                            : format != null && !format.ForeColor.IsEmpty ? format.ForeColor : ForeColor;
                        TextRenderer.DrawText(g, cell.ToString(), Font, r, fore,
                            TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                    }
                    x += column.ActualWidth;
                }
                // Drawn only while the control has focus.
                if (node == _focusedNode && Focused)
                    ControlPaint.DrawFocusRectangle(g, row);
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            // Takes keyboard focus so the focus rectangle is drawn for the clicked row.
            Focus();
            if (e.Y < HeaderHeight)
                return;
            // E.g. header 21, rows 20, Y = 65 and Value 10 gives row (65 - 21) / 20 + 10 = 12.
            int index = (e.Y - HeaderHeight) / RowHeight + (_scroll.Visible ? _scroll.Value : 0);
            if (index < 0 || index >= _visible.Count)
                return;
            Node node = _visible[index];
            // Rebuilds the row rectangle exactly as painting does, so the box hit test matches
            // what was drawn.
            Rectangle row = new Rectangle(0, HeaderHeight + (index - (_scroll.Visible ? _scroll.Value : 0)) * RowHeight, ContentWidth, RowHeight);
            int indent = node.Level * Indent;

            // The whole Indent-wide band at the node's level toggles, wider than the 9-pixel sign;
            // a hit here skips the check-box test.
            if (node.Nodes.Count > 0 && e.X >= indent && e.X < indent + Indent)
            {
                if (node.Expanded)
                    node.Collapse();
                else
                    node.Expand();
            }
            else if (node.CheckBoxType != CheckBoxTypes.None && AllowCheckBoxEdit && CheckBoxBounds(node, row).Contains(e.Location))
            {
                // A checked box becomes unchecked; any other state becomes checked.
                node.ChangeCheckBoxToNext(TreeListViewAction.MouseClick, node.Checked ? CheckState.Unchecked : CheckState.Checked);
            }
            // Every click on a row selects and focuses its node, including clicks on the sign or
            // the box.
            SelectedNode = node;
            _focusedNode = node;
            Invalidate();
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            // Covers double clicks right of the expand-sign band; the band itself is handled by
            // the mouse-down above.
            if (SelectedNode != null && SelectedNode.Nodes.Count > 0 && e.X >= SelectedNode.Level * Indent + Indent)
            {
                if (SelectedNode.Expanded)
                    SelectedNode.Collapse();
                else
                    SelectedNode.Expand();
            }
        }
    }
}
