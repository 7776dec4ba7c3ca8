using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace HelperLibrary.GroupGridView
{
    /// <summary>
    /// What a status board groups its people by.
    /// </summary>
    public enum GroupingBy
    {
        None = 0,
        Location = 1,
        Group = 2,
        LocationThenGroup = 3,
        ResourceLocation = 4,

        Groups = Group,
    }

    /// <summary>
    /// How a status board lays out its groups: one grid with group header rows, one grid per
    /// group side by side, or one group at a time.
    /// </summary>
    public enum GroupingType
    {
        Header = 0,
        GroupColumnRepeat = 1,
        GroupRow = 2,
    }

    /// <summary>
    /// A read-only grid of one group of a status board. BindData fills it from a table whose
    /// columns are named like the grid's columns; when GroupIndex names the (hidden) group
    /// column, row 0 is a header row showing the group's value and the data rows follow.
    /// </summary>
    public class GroupGridView : DataGridView
    {
        private DataTable _dataSource;
        private bool _enableTransparentGrid;

        public GroupGridView()
        {
            DoubleBuffered = true;
        }

        /// <summary>
        /// Index of the column that holds the group value, or null when the grid is not grouped.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? GroupIndex { get; set; }

        /// <summary>
        /// Draws the parent's background image behind the cells, which are then left clear.
        /// </summary>
        [DefaultValue(false)]
        public bool EnableTransparentGrid
        {
            get { return _enableTransparentGrid; }
            set
            {
                _enableTransparentGrid = value;
                if (value)
                {
                    DefaultCellStyle.BackColor = Color.Transparent;
                    RowsDefaultCellStyle.BackColor = Color.Transparent;
                }
                Invalidate();
            }
        }

        /// <summary>
        /// The table last given to <see cref="BindData"/>.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public new DataTable DataSource
        {
            get { return _dataSource; }
        }

        /// <summary>
        /// Shows the table's rows: each grid column takes the value of the table column with the
        /// same name. With a GroupIndex a header row carrying the value of groupByField (from the
        /// first row) comes first, in bold.
        /// </summary>
        public void BindData(DataTable dt, string groupByField)
        {
            _dataSource = dt;
            Rows.Clear();
            if (dt == null || ColumnCount == 0)
                return;

            if (GroupIndex.HasValue && dt.Rows.Count > 0 && !string.IsNullOrEmpty(groupByField) && dt.Columns.Contains(groupByField))
            {
                int headerIndex = Rows.Add();
                DataGridViewRow header = Rows[headerIndex];
                int firstVisible = -1;
                foreach (DataGridViewColumn column in Columns)
                {
                    if (column.Visible)
                    {
                        firstVisible = column.Index;
                        break;
                    }
                }
                object groupValue = dt.Rows[0][groupByField];
                header.Cells[GroupIndex.Value].Value = groupValue;
                if (firstVisible >= 0)
                    header.Cells[firstVisible].Value = groupValue;
                header.DefaultCellStyle.Font = new Font(Font, FontStyle.Bold);
            }

            foreach (DataRow row in dt.Rows)
            {
                int index = Rows.Add();
                DataGridViewRow gridRow = Rows[index];
                foreach (DataGridViewColumn column in Columns)
                {
                    if (dt.Columns.Contains(column.Name))
                    {
                        object value = row[column.Name];
                        gridRow.Cells[column.Index].Value = value == DBNull.Value ? null : value;
                    }
                }
            }
        }

        /// <summary>
        /// Scrolls so that the row is the first one shown; an index outside the grid is brought
        /// into range.
        /// </summary>
        public void ScrollToRow(int rowIndex)
        {
            if (Rows.Count == 0)
                return;
            int index = Math.Max(0, Math.Min(rowIndex, Rows.Count - 1));
            if (Rows[index].Visible)
                FirstDisplayedScrollingRowIndex = index;
        }

        protected override void PaintBackground(Graphics graphics, Rectangle clipBounds, Rectangle gridBounds)
        {
            Image image = _enableTransparentGrid && Parent != null ? Parent.BackgroundImage : null;
            if (image == null)
            {
                base.PaintBackground(graphics, clipBounds, gridBounds);
                return;
            }
            Rectangle parentArea = Parent.ClientRectangle;
            parentArea.Offset(-Left, -Top);
            graphics.DrawImage(image, parentArea);
        }
    }
}
