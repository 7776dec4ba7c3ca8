using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using System.Data;


namespace HelperLibrary
{
    /// <summary>
    /// Read-only text column that paints each cell with a fixed font size and colour, taking the
    /// background and font style from extra columns in the row's table.
    /// </summary>
    public class ColumnStyle : DataGridTextBoxColumn
    {
        int _fontSize = 10;
        Color _foreColor = Color.Black;

        public ColumnStyle(int fontSize, Color foreColor)
        {
            _fontSize = fontSize;
            _foreColor = foreColor;
        }

        /// <summary>
        /// Left empty so a cell never enters edit mode and no edit box is shown.
        /// </summary>
        protected override void Edit(CurrencyManager Source, int Rownum, Rectangle Bounds, bool ReadOnly, string InstantText, bool CellIsVisible)
        {
        }

        protected override void Paint(Graphics g, Rectangle Bounds, CurrencyManager Source, int RowNum, Brush BackBrush, Brush ForeBrush, bool AlignToRight)
        {
            object objValue = GetColumnValueAtRow(Source, RowNum);
            string text = objValue.ToString();

            string strColorColName = string.Format("{0}_Color", MappingName);

            // A sibling column named "<MappingName>_Color" holds the cell's background as a hex
            // string.
            if (((DataRowView)Source.List[RowNum]).Row.Table.Columns.Contains(strColorColName))
            {
                // extract hex value from table str
                string hex = ((DataRowView)Source.List[RowNum]).Row[strColorColName].ToString();
                // For example, "FF8000" gives red 255, green 128, blue 0.
                Color color = HexToRgbColor(hex);
                BackBrush = new SolidBrush(color);
            }

            // always fill background to make sure it is not drawn over by adjacent column
            g.FillRectangle(BackBrush, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height);

            // Rows whose table has no FontStyle column are drawn in the regular style.
            Font font = new Font(new FontFamily(System.Drawing.Text.GenericFontFamilies.SansSerif), _fontSize, FontStyle.Regular);

            if (((DataRowView)Source.List[RowNum]).Row.Table.Columns.Contains("FontStyle"))
            {
                string fs= ((DataRowView)Source.List[RowNum]).Row["FontStyle"].ToString();
                FontStyle fontStyle;
                // Only one style applies per cell, and any unlisted value falls back to Regular.
                switch (fs)
                {
                    case "Bold":
                        fontStyle = FontStyle.Bold;
                        break;
                    case "Italic":
                        fontStyle = FontStyle.Italic;
                        break;
                    case "Regular":
                        fontStyle = FontStyle.Regular;
                        break;
                    case "Strikeout":
                        fontStyle = FontStyle.Strikeout;
                        break;
                    case "Underline":
                        fontStyle = FontStyle.Underline;
                        break;
                    default:
                        fontStyle = FontStyle.Regular;
                        break;

                }
                font = new Font(new FontFamily(System.Drawing.Text.GenericFontFamilies.SansSerif), _fontSize, fontStyle);
            }

                // The text "null" is shown as an empty cell, in any letter case.
                if (text.ToLower() == "null")
                    text = "";

            g.DrawString(text, font, new SolidBrush(_foreColor), Bounds.X, Bounds.Y);
        }

        private Color HexToRgbColor(string hex)
        {
            try
            {
                int red, green, blue;

                //Get long from hex string
                long l = long.Parse(hex, System.Globalization.NumberStyles.HexNumber);

                //Convert to RGB
                red = (int)((l & 0xff0000) >> 16);
                // Only the low 24 bits are used, so extra leading hex digits have no effect.
                green = (int)((l & 0x00ff00) >> 8);
                blue = (int)((l & 0x0000ff));
                return Color.FromArgb(red, green, blue);
            }
            catch
            {
                // Text that is not valid hex gives a white background.
                return Color.White;
            }
        }

    }
}
