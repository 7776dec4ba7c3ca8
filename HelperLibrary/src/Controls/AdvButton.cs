using System.Windows.Forms;

namespace HelperLibrary
{
    /// <summary>
    /// The program's button: a Button whose look the forms set through the usual properties
    /// (FlatStyle, FlatAppearance, colours, font, image).
    /// </summary>
    public class AdvButton : Button
    {
    }
}
