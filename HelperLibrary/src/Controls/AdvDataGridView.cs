using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace HelperLibrary
{
    /// <summary>
    /// What a grid puts on the clipboard for a cell when the user copies it (Ctrl+C).
    /// </summary>
    public interface ICopyDataGridViewCell
    {
        string GetCellText(DataGridViewCell cell);
    }

    /// <summary>
    /// The program's grid: a DataGridView that can draw its column headers with a gradient, sort
    /// a bound table by a list of columns, hide the column that holds the row id, and copy the
    /// current cell through an <see cref="ICopyDataGridViewCell"/>.
    /// </summary>
    public class AdvDataGridView : DataGridView
    {
        /// <summary>
        /// Copies the cell's formatted value as text (an empty cell gives empty text).
        /// </summary>
        [Serializable]
        public class CopyDataGridViewCellClass : ICopyDataGridViewCell
        {
            public string GetCellText(DataGridViewCell cell)
            {
                if (cell == null)
                    return string.Empty;
                object value = cell.FormattedValue ?? cell.Value;
                return value == null || value == DBNull.Value ? string.Empty : Convert.ToString(value);
            }
        }

        private List<string> _columnSortingList;
        private string _columnIDCaption;

        /// <summary>
        /// Headers are filled top to bottom from the header back colour to a darker shade.
        /// </summary>
        [DefaultValue(false)]
        public bool UseGradientHeaders { get; set; }

        /// <summary>
        /// Whether a printout of the grid ends with a footer line.
        /// </summary>
        [DefaultValue(false)]
        public bool IsPrintFooter { get; set; }

        /// <summary>
        /// Copies the current cell on Ctrl+C; null leaves the grid's own copy.
        /// </summary>
        public ICopyDataGridViewCell CopyDataGridViewCell { get; set; }

        /// <summary>
        /// Columns a bound table is sorted by, first to last ("Name DESC" sorts descending).
        /// </summary>
        public List<string> ColumnSortingList
        {
            get { return _columnSortingList; }
            set
            {
                _columnSortingList = value;
                ApplySorting();
            }
        }

        /// <summary>
        /// Name of the column that holds the row id; it is kept in the grid but not shown.
        /// </summary>
        public string ColumnIDCaption
        {
            get { return _columnIDCaption; }
            set
            {
                _columnIDCaption = value;
                HideIdColumn();
            }
        }

        private void ApplySorting()
        {
            if (_columnSortingList == null || _columnSortingList.Count == 0)
                return;
            DataView view = DataSource as DataView;
            if (view == null && DataSource is DataTable)
                view = ((DataTable)DataSource).DefaultView;
            if (view != null)
                view.Sort = string.Join(", ", _columnSortingList);
        }

        private void HideIdColumn()
        {
            if (!string.IsNullOrEmpty(_columnIDCaption) && Columns.Contains(_columnIDCaption))
                Columns[_columnIDCaption].Visible = false;
        }

        protected override void OnDataBindingComplete(DataGridViewBindingCompleteEventArgs e)
        {
            base.OnDataBindingComplete(e);
            HideIdColumn();
        }

        protected override void OnDataSourceChanged(EventArgs e)
        {
            ApplySorting();
            base.OnDataSourceChanged(e);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (CopyDataGridViewCell != null && e.Control && e.KeyCode == Keys.C && CurrentCell != null)
            {
                string text = CopyDataGridViewCell.GetCellText(CurrentCell);
                if (string.IsNullOrEmpty(text))
                    Clipboard.Clear();
                else
                    Clipboard.SetText(text);
                e.Handled = true;
                return;
            }
            base.OnKeyDown(e);
        }

        protected override void OnCellPainting(DataGridViewCellPaintingEventArgs e)
        {
            base.OnCellPainting(e);
            if (e.Handled || !UseGradientHeaders || e.RowIndex != -1 || e.CellBounds.Width <= 0 || e.CellBounds.Height <= 0)
                return;
            Color top = ColumnHeadersDefaultCellStyle.BackColor.IsEmpty ? SystemColors.Control : ColumnHeadersDefaultCellStyle.BackColor;
            using (LinearGradientBrush brush = new LinearGradientBrush(e.CellBounds, top, ControlPaint.Dark(top, 0.05f), LinearGradientMode.Vertical))
                e.Graphics.FillRectangle(brush, e.CellBounds);
            e.Paint(e.CellBounds, DataGridViewPaintParts.All & ~DataGridViewPaintParts.Background);
            e.Handled = true;
        }
    }
}
