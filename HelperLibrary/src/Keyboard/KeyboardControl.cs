/*
 * An on-screen keyboard control. BuildLayout turns the chosen layout into rows of keys, and
 * OnPaint first runs LayoutKeys to size those keys to the control, then draws them. KeyAt
 * hit-tests mouse positions against the bounds from the last paint. The mouse handlers track the
 * held and hovered key; a left-button release over the same key that was pressed calls PressKey.
 * PressKey updates the Shift and Caps Lock flags around raising KeyboardKeyClick. BuildLayout
 * resets all of the shared state (rows, held and hover key, both flags), so changing KeyboardType
 * discards any latched Shift or Caps Lock.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace HelperLibrary.Keyboard
{
    /// <summary>
    /// On-screen keyboard. It draws the keys of the layout chosen by <see cref="KeyboardType"/>,
    /// scaled to fit its client area less its Padding, and raises <see cref="KeyboardKeyClick"/>
    /// when a key is pressed and released. Shift holds for the next key, Caps Lock until pressed
    /// again; both show the keys' upper captions. The control never takes the focus, so the text
    /// box being typed into keeps it.
    /// </summary>
    public class KeyboardControl : UserControl
    {
        /// <summary>
        /// Layouts. Several names share one layout: the full QWERTY keyboard (Full, Standard, Normal,
        /// Text, ...), e-mail/web (Email, Url), the number pad with sign and decimal point
        /// (NumberPad, Calculator), digits only (Numeric, NumericPad, ...), an IP address pad
        /// (TCP_IP) and letters only (Alphabetic, Name).
        /// </summary>
        public enum KeyboardTypes
        {
            /// <summary>
            /// Only these six values are distinct layouts, and BuildLayout switches on them. Every
            /// alias below shares one of these values, so it selects the same case; for values with
            /// several names, ToString may return any of those names.
            /// </summary>
            Full = 0,
            Email = 1,
            NumberPad = 2,
            Numeric = 3,
            TCP_IP = 4,
            Alphabetic = 5,

            Standard = Full,
            StandardQWERTY = Full,
            QWERTY = Full,
            QWERTY_Small = Full,
            Normal = Full,
            Default = Full,
            Text = Full,
            MultiLine = Full,
            Alphanumeric = Full,
            AlphaNumeric = Full,
            numericandtext = Full,
            StatusBoardComments = Full,
            Url = Email,
            UrlKeyboard = Email,
            Calculator = NumberPad,
            /// <summary>
            /// Numbers_Format_Enabled maps to the full keyboard, while Numbers_No_Format_Enabled
            /// below maps to the digits-only pad.
            /// </summary>
            Numbers_Format_Enabled = Full,
            NUMERIC = Numeric,
            Numpad = Numeric,
            NumericPad = Numeric,
            DefaultNumericPad = Numeric,
            Numbers_No_Format_Enabled = Numeric,
            FullScreenNumericKeyboard = Numeric,
            Name = Alphabetic,
        }

        /// <summary>
        /// What a key does. None (also named Key, Normal, Standard, ...) types its value; Shift and
        /// CapsLock change the case and are handled by the control itself.
        /// </summary>
        public enum AdvancedKeyType
        {
            /// <summary>
            /// Only Shift and CapsLock get their own handling in PressKey and OnPaint. Every alias
            /// equals None, so clicking a key of any alias type releases a latched Shift.
            /// </summary>
            None = 0,
            Shift = 1,
            CapsLock = 2,

            Key = None,
            KeyboardKey = None,
            Keyboard_Key = None,
            Normal = None,
            RegularKey = None,
            Standard = None,
            Standard_Key = None,
            Default = None,
            FUNCTION = None,
        }

        private KeyboardTypes _keyboardType = KeyboardTypes.Full;
        /// <summary>
        /// Rows from top to bottom, keys from left to right. BuildLayout replaces the whole list;
        /// LayoutKeys, KeyAt and OnPaint only read it.
        /// </summary>
        private List<List<KeyboardKey>> _rows = new List<List<KeyboardKey>>();
        /// <summary>
        /// Set when the left button goes down, and cleared on any button release in OnMouseUp.
        /// </summary>
        private KeyboardKey _keyDown;
        private KeyboardKey _keyHover;
        /// <summary>
        /// Shift is one-shot: PressKey clears it after the next typing key. Caps Lock stays on
        /// until it is clicked again.
        /// </summary>
        private bool _isShiftPressed;
        private bool _isCapsLockPressed;

        /// <summary>
        /// Raised when a key is clicked, after Shift / Caps Lock have been applied.
        /// </summary>
        public event EventHandler<KeyboardEventArgs> KeyboardKeyClick;

        /// <summary>
        /// Raised for each key before it is drawn; a handler may change the key (e.g. disable it).
        /// </summary>
        public event EventHandler<KeyboardEventArgs> PaintKeyboardKey;

        public KeyboardControl()
        {
            // Turning off Selectable is what keeps a click here from moving the focus away from
            // the target control.
            SetStyle(ControlStyles.Selectable, false);
            // ResizeRedraw repaints on every resize, and each repaint recomputes the key bounds,
            // because LayoutKeys runs inside OnPaint.
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw
                | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            // OnPaint falls back to system colours for any colour this style leaves empty.
            DefaultKeyStyle = new KeyboardKeyStyle();
            BuildLayout();
        }

        [DefaultValue(KeyboardTypes.Full)]
        public KeyboardTypes KeyboardType
        {
            get { return _keyboardType; }
            set
            {
                // Setting this property always rebuilds the layout, even when the value is
                // unchanged, so a latched Shift or Caps Lock is cleared.
                _keyboardType = value;
                BuildLayout();
                Invalidate();
            }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public KeyboardKeyStyle DefaultKeyStyle { get; private set; }

        /// <summary>
        /// The key the mouse is holding down, or null.
        /// </summary>
        public KeyboardKey KeyboardKeyDown
        {
            get { return _keyDown; }
            // Every assignment invalidates the whole control, so OnMouseMove assigns only when the
            // hovered key actually changes.
            set { _keyDown = value; Invalidate(); }
        }

        /// <summary>
        /// The key under the mouse, or null.
        /// </summary>
        public KeyboardKey KeyboardKeyHover
        {
            get { return _keyHover; }
            set { _keyHover = value; Invalidate(); }
        }

        [Browsable(false)]
        public bool IsShiftPressed
        {
            get { return _isShiftPressed; }
        }

        [Browsable(false)]
        public bool IsCapsLockPressed
        {
            get { return _isCapsLockPressed; }
        }

        private static KeyboardKey K(string lower, string upper, float width = 1f)
        {
            // Both values are escaped, but the captions stay raw. For example, K("=", "+") shows
            // "+" on the key in upper case but sends "{+}".
            return new KeyboardKey(lower, Escape(lower), upper, Escape(upper), width, AdvancedKeyType.None);
        }

        private static KeyboardKey Special(string text, string value, float width, AdvancedKeyType type = AdvancedKeyType.None)
        {
            // The value is passed to the key unescaped, so "{BACKSPACE}" stays a SendKeys command.
            // Shift and Caps get an empty value because PressKey handles them itself.
            return new KeyboardKey(text, value, text, value, width, type);
        }

        /// <summary>
        /// A single character SendKeys treats as a command is put in braces: "+" becomes "{+}".
        /// </summary>
        private static string Escape(string s)
        {
            // Only single characters are escaped: "%" becomes "{%}", while ".com" and
            // "{BACKSPACE}" pass through unchanged.
            return s.Length == 1 && "+^%~(){}[]".IndexOf(s[0]) >= 0 ? "{" + s + "}" : s;
        }

        private static List<KeyboardKey> Letters(string lower)
        {
            List<KeyboardKey> row = new List<KeyboardKey>();
            foreach (char c in lower)
                row.Add(K(c.ToString(), char.ToUpperInvariant(c).ToString()));
            return row;
        }

        private static List<KeyboardKey> Pad(params string[] keys)
        {
            List<KeyboardKey> row = new List<KeyboardKey>();
            foreach (string k in keys)
            {
                // "Back" and "Clear" are the only words with special values. Every other entry
                // becomes its own caption and value in both cases.
                if (k == "Back")
                    row.Add(Special("Back", "{BACKSPACE}", 1f));
                else if (k == "Clear")
                    row.Add(Special("Clear", "Clear", 1f));
                else
                    row.Add(new KeyboardKey(k, k, k, k, 1f, AdvancedKeyType.None));
            }
            return row;
        }

        private void BuildLayout()
        {
            // The flags and key references are cleared because the old keys are about to be
            // discarded.
            _isShiftPressed = false;
            _isCapsLockPressed = false;
            _keyDown = null;
            _keyHover = null;
            List<List<KeyboardKey>> rows = new List<List<KeyboardKey>>();
            switch (_keyboardType)
            {
                case KeyboardTypes.NumberPad:
                    rows.Add(Pad("7", "8", "9", "Back"));
                    rows.Add(Pad("4", "5", "6", "Clear"));
                    rows.Add(Pad("1", "2", "3", "-"));
                    // This row is three units wide against four in the rows above, so LayoutKeys
                    // centres it with half a unit of space on each side.
                    rows.Add(Pad("0", ".", "+"));
                    break;
                case KeyboardTypes.Numeric:
                    rows.Add(Pad("7", "8", "9", "Back"));
                    rows.Add(Pad("4", "5", "6", "Clear"));
                    rows.Add(Pad("1", "2", "3", "."));
                    // A single key four units wide spans the full width of the three-digit rows
                    // plus Back.
                    rows.Add(new List<KeyboardKey> { new KeyboardKey("0", "0", "0", "0", 4f, AdvancedKeyType.None) });
                    break;
                case KeyboardTypes.TCP_IP:
                    rows.Add(Pad("7", "8", "9"));
                    rows.Add(Pad("4", "5", "6"));
                    rows.Add(Pad("1", "2", "3"));
                    rows.Add(Pad(".", "0", "Back"));
                    break;
                // The Full, Email and Alphabetic layouts all share this branch.
                default:
                    // Alphabetic skips the digit row, so it has four rows instead of five. Full's
                    // widest row is this one: 12 keys plus a 1.5-wide Back, 13.5 units.
                    if (_keyboardType != KeyboardTypes.Alphabetic)
                    {
                        List<KeyboardKey> digits = new List<KeyboardKey>();
                        string lower = "1234567890-=";
                        string upper = "!@#$%^&*()_+";
                        for (int i = 0; i < lower.Length; i++)
                            digits.Add(K(lower[i].ToString(), upper[i].ToString()));
                        digits.Add(Special("Back", "{BACKSPACE}", 1.5f));
                        rows.Add(digits);
                    }
                    List<KeyboardKey> row1 = Letters("qwertyuiop");
                    List<KeyboardKey> row2 = Letters("asdfghjkl");
                    List<KeyboardKey> row3 = Letters("zxcvbnm");
                    if (_keyboardType == KeyboardTypes.Alphabetic)
                    {
                        // In Alphabetic the top row is 10 + 1.5 = 11.5 units, and the Caps row 1.5
                        // + 1 + 9 = 11.5, so both are widest.
                        row1.Add(Special("Back", "{BACKSPACE}", 1.5f));
                        row2.Insert(0, K("'", "'"));
                        row3.Add(K("-", "-"));
                    }
                    else
                    {
                        row2.Add(K(";", ":"));
                        row2.Add(K("'", "\""));
                        row3.Add(K(",", "<"));
                        row3.Add(K(".", ">"));
                        row3.Add(K("/", "?"));
                    }
                    // Caps and Shift are inserted only after the other keys are added, so they end
                    // up leftmost. On Full the rows become 1.5 + 9 + 2 = 12.5 and 2 + 7 + 3 = 12
                    // units.
                    row2.Insert(0, Special("Caps", "", 1.5f, AdvancedKeyType.CapsLock));
                    row3.Insert(0, Special("Shift", "", 2f, AdvancedKeyType.Shift));
                    rows.Add(row1);
                    rows.Add(row2);
                    rows.Add(row3);
                    List<KeyboardKey> bottom = new List<KeyboardKey>();
                    if (_keyboardType == KeyboardTypes.Email)
                    {
                        bottom.Add(K("@", "@"));
                        bottom.Add(K("_", "_"));
                        // The Email bottom row is 1 + 1 + 4 + 1.5 + 1 = 8.5 units, so the space
                        // bar is narrower than the 7-unit one of the other layouts.
                        bottom.Add(Special("Space", " ", 4f));
                        bottom.Add(K(".com", ".com", 1.5f));
                        bottom.Add(K(":", ":"));
                    }
                    else
                    {
                        bottom.Add(Special("Space", " ", 7f));
                    }
                    rows.Add(bottom);
                    break;
            }
            // The list is swapped in only once it is complete, so painting and hit testing never
            // see a half-built layout.
            _rows = rows;
        }

        /// <summary>
        /// Places every key in the client area less Padding: a row is one key high, and a key
        /// unit is as wide as the widest row allows; rows are centred.
        /// </summary>
        private void LayoutKeys()
        {
            // Math.Max keeps the area at least one pixel wide and high when Padding exceeds the
            // client size.
            Rectangle area = new Rectangle(Padding.Left, Padding.Top,
                Math.Max(1, ClientSize.Width - Padding.Horizontal), Math.Max(1, ClientSize.Height - Padding.Vertical));
            if (_rows.Count == 0)
                return;
            // Starting at 1 keeps the divisor positive even if every row were empty.
            float maxUnits = 1f;
            foreach (List<KeyboardKey> row in _rows)
            {
                float units = 0f;
                foreach (KeyboardKey key in row)
                    units += key.Width;
                maxUnits = Math.Max(maxUnits, units);
            }
            // Example: a Full layout (13.5 units) in a 675-pixel-wide area gives 50 pixels per
            // unit. Five rows in 250 pixels are 50 pixels high each.
            float unit = area.Width / maxUnits;
            float height = (float)area.Height / _rows.Count;
            float y = area.Top;
            foreach (List<KeyboardKey> row in _rows)
            {
                float units = 0f;
                foreach (KeyboardKey key in row)
                    units += key.Width;
                // With those numbers, the 7-unit space bar starts (675 - 350) / 2 = 162.5 pixels
                // from the left edge of the area.
                float x = area.Left + (area.Width - units * unit) / 2f;
                foreach (KeyboardKey key in row)
                {
                    key.Bounds = new RectangleF(x, y, key.Width * unit, height);
                    x += key.Width * unit;
                }
                y += height;
            }
        }

        private KeyboardKey KeyAt(Point p)
        {
            // The bounds tested here come from the last paint, and a point outside every key gives
            // null.
            foreach (List<KeyboardKey> row in _rows)
                foreach (KeyboardKey key in row)
                    if (key.Bounds.Contains(p))
                        return key;
            return null;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            LayoutKeys();
            Graphics g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            bool upper = _isShiftPressed || _isCapsLockPressed;
            Color back = DefaultKeyStyle.BackColor.IsEmpty ? SystemColors.Control : DefaultKeyStyle.BackColor;
            Color fore = DefaultKeyStyle.ForeColor.IsEmpty ? ForeColor : DefaultKeyStyle.ForeColor;
            using (StringFormat format = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
            using (Pen border = new Pen(DefaultKeyStyle.BorderColor.IsEmpty ? SystemColors.ControlDark : DefaultKeyStyle.BorderColor))
            {
                foreach (List<KeyboardKey> row in _rows)
                {
                    foreach (KeyboardKey key in row)
                    {
                        // The handler runs for every key on every repaint, just before that key is
                        // drawn, so changes it makes (such as disabling the key) show at once.
                        EventHandler<KeyboardEventArgs> paintHandler = PaintKeyboardKey;
                        if (paintHandler != null)
                            paintHandler(this, new KeyboardEventArgs(key));
                        // The 2-pixel inset leaves gaps between keys. A key too small to draw is
                        // skipped, but its bounds still receive clicks.
                        RectangleF r = RectangleF.Inflate(key.Bounds, -2f, -2f);
                        if (r.Width <= 0 || r.Height <= 0)
                            continue;
                        bool latched = (key.KeyType == AdvancedKeyType.Shift && _isShiftPressed)
                            || (key.KeyType == AdvancedKeyType.CapsLock && _isCapsLockPressed);
                        Color face = back;
                        // Disabled takes precedence over held or latched, and held or latched over
                        // hover.
                        if (!key.Enabled)
                            face = ControlPaint.Light(back);
                        else if (key == _keyDown || latched)
                            face = ControlPaint.Dark(back, 0.1f);
                        else if (key == _keyHover)
                            face = ControlPaint.Light(back, 0.5f);
                        using (SolidBrush brush = new SolidBrush(face))
                            g.FillRectangle(brush, r);
                        g.DrawRectangle(border, r.X, r.Y, r.Width, r.Height);
                        // The upper caption is shown while either flag is on. A key with no
                        // UpperText keeps its normal caption.
                        string caption = upper && !string.IsNullOrEmpty(key.UpperText) ? key.UpperText : key.Text;
                        using (SolidBrush textBrush = new SolidBrush(key.Enabled ? fore : SystemColors.GrayText))
                            g.DrawString(caption, Font, textBrush, r, format);
                    }
                }
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            // Only the left button starts a press, and a press on a gap sets a null key.
            if (e.Button == MouseButtons.Left)
                KeyboardKeyDown = KeyAt(e.Location);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            KeyboardKey key = KeyAt(e.Location);
            if (key != _keyHover)
                KeyboardKeyHover = key;
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            KeyboardKeyHover = null;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            // The held key is always cleared, so it redraws released. The click counts only if the
            // button is released over the same key, so dragging off a key cancels the press.
            KeyboardKey down = _keyDown;
            KeyboardKeyDown = null;
            if (down != null && e.Button == MouseButtons.Left && KeyAt(e.Location) == down)
                PressKey(down);
        }

        /// <summary>
        /// Does what a click on the key does: Shift and Caps Lock toggle, then KeyboardKeyClick is
        /// raised; after any other key a pressed Shift is released. A disabled key does nothing.
        /// </summary>
        private void PressKey(KeyboardKey key)
        {
            if (key == null || !key.Enabled)
                return;
            // Toggling happens before the event is raised, so handlers already see the new Shift
            // or Caps Lock state.
            if (key.KeyType == AdvancedKeyType.Shift)
                _isShiftPressed = !_isShiftPressed;
            else if (key.KeyType == AdvancedKeyType.CapsLock)
                _isCapsLockPressed = !_isCapsLockPressed;

            EventHandler<KeyboardEventArgs> handler = KeyboardKeyClick;
            if (handler != null)
                handler(this, new KeyboardEventArgs(key));

            // Shift is released only after handlers have run, so a typing key is sent while
            // IsShiftPressed is still true. Caps Lock is left on.
            if (key.KeyType == AdvancedKeyType.None && _isShiftPressed)
                _isShiftPressed = false;
            Invalidate();
        }
    }
}
