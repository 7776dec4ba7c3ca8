using System.Drawing;
using System.Windows.Forms;

namespace HelperLibrary.Common
{
    /// <summary>
    /// Lets the user pick a colour, starting from ReturnColor; after OK, ReturnColor holds the
    /// colour picked, after Cancel it is unchanged.
    /// </summary>
    public class ColorPicker
    {
        public Color ReturnColor { get; set; }

        public DialogResult ShowDialog()
        {
            using (ColorDialog dialog = new ColorDialog { Color = ReturnColor, FullOpen = true, AnyColor = true })
            {
                DialogResult result = dialog.ShowDialog();
                if (result == DialogResult.OK)
                    ReturnColor = dialog.Color;
                return result;
            }
        }
    }
}
