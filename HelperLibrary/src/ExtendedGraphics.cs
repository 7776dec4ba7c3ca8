using System;
using System.Drawing;
using System.Globalization;

namespace HelperLibrary
{
    public static class ExtendedGraphics
    {
        /// <summary>
        /// Reads a colour stored as text: hex "RRGGBB" or "AARRGGBB", with or without a leading
        /// '#', or a colour name ("Red"). Empty or unreadable text gives <paramref name="defaultColor"/>.
        /// Example: "FF8000" is orange (255, 128, 0).
        /// </summary>
        public static Color ParseColor(string value, Color defaultColor)
        {
            if (string.IsNullOrWhiteSpace(value))
                return defaultColor;
            string s = value.Trim();
            string hex = s.StartsWith("#") ? s.Substring(1) : s;
            uint argb;
            if ((hex.Length == 6 || hex.Length == 8)
                && uint.TryParse(hex, NumberStyles.HexNumber, CultureInfo.InvariantCulture, out argb))
            {
                if (hex.Length == 6)
                    argb |= 0xFF000000;
                return Color.FromArgb(unchecked((int)argb));
            }
            Color named = Color.FromName(s);
            return named.IsKnownColor ? named : defaultColor;
        }

        /// <summary>
        /// The opposite colour on each channel, alpha kept: white gives black.
        /// </summary>
        public static Color InvertColor(Color color)
        {
            return Color.FromArgb(color.A, 255 - color.R, 255 - color.G, 255 - color.B);
        }

        /// <summary>
        /// The colour as HTML hex text, e.g. "#FF8000".
        /// </summary>
        public static string GetHexFromColor(Color color)
        {
            return string.Format("#{0:X2}{1:X2}{2:X2}", color.R, color.G, color.B);
        }
    }
}
