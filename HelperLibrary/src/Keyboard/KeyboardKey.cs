using System;
using System.Drawing;

namespace HelperLibrary.Keyboard
{
    /// <summary>
    /// One key of a <see cref="KeyboardControl"/>. Text and UpperText are the captions without and
    /// with Shift / Caps Lock; Value and UpperValue what the key types, in SendKeys notation
    /// ("{BACKSPACE}", "{+}"). Where a value is empty the caption is typed.
    /// </summary>
    public class KeyboardKey
    {
        public KeyboardKey(string text, string value, string upperText, string upperValue, float width, KeyboardControl.AdvancedKeyType keyType)
        {
            Text = text;
            Value = value;
            UpperText = upperText;
            UpperValue = upperValue;
            Width = width;
            KeyType = keyType;
            Enabled = true;
        }

        public string Text { get; set; }

        public string Value { get; set; }

        public string UpperText { get; set; }

        public string UpperValue { get; set; }

        public bool Enabled { get; set; }

        public KeyboardControl.AdvancedKeyType KeyType { get; set; }

        /// <summary>
        /// Width in key units (a letter key is 1).
        /// </summary>
        internal float Width { get; private set; }

        /// <summary>
        /// Where the key was last drawn, in the control's client coordinates.
        /// </summary>
        internal RectangleF Bounds { get; set; }

        public override string ToString()
        {
            return Text;
        }
    }

    /// <summary>
    /// Colours of the keys; an empty colour falls back to the control's own.
    /// </summary>
    public class KeyboardKeyStyle
    {
        public KeyboardKeyStyle()
        {
            BackColor = Color.Gainsboro;
            ForeColor = Color.Empty;
            BorderColor = Color.DimGray;
        }

        public Color BackColor { get; set; }

        public Color ForeColor { get; set; }

        public Color BorderColor { get; set; }
    }

    /// <summary>
    /// Event data for a key of a <see cref="KeyboardControl"/>.
    /// </summary>
    public class KeyboardEventArgs : EventArgs
    {
        public KeyboardEventArgs(KeyboardKey keyboardKey)
        {
            KeyboardKey = keyboardKey;
        }

        public KeyboardKey KeyboardKey { get; private set; }
    }
}
