using System;
using System.Windows.Forms;

namespace HelperLibrary
{
    public static class ControlExtensions
    {
        /// <summary>
        /// Makes each column of a details list as wide as the wider of its header and its widest
        /// entry.
        /// </summary>
        public static void AutoFitColumns(this ListView listView)
        {
            if (listView == null)
                return;
            listView.BeginUpdate();
            try
            {
                for (int i = 0; i < listView.Columns.Count; i++)
                {
                    listView.AutoResizeColumn(i, ColumnHeaderAutoResizeStyle.ColumnContent);
                    int contentWidth = listView.Columns[i].Width;
                    listView.AutoResizeColumn(i, ColumnHeaderAutoResizeStyle.HeaderSize);
                    listView.Columns[i].Width = Math.Max(contentWidth, listView.Columns[i].Width);
                }
            }
            finally
            {
                listView.EndUpdate();
            }
        }
    }
}
