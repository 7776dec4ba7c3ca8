using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using HelperLibrary.Keyboard;

namespace HelperLibrary
{
    /// <summary>
    /// A date / time entry made of one box per part (month, day, year, hour, minute, second,
    /// AM/PM) with a caption above each, in the order the format gives. Value is null until the
    /// boxes are committed with a valid date (CommitChanges); empty boxes commit as null.
    /// Optional: a number pad below the boxes (EnableDateKeyPad) and lists of the allowed values
    /// to pick from while typing (EnableDateTimeList).
    /// </summary>
    public class AdvDateTimePicker : UserControl, ISupportInitialize
    {
        /// <summary>
        /// Layout of the parts. Custom takes its parts from CustomFormat (y, M, d, h, H, m, s, t).
        /// </summary>
        public enum DateTimePickerFormat
        {
            ShortDate = 0,
            MMDDYYYY = 1,
            LongDate = 2,
            Medium = 3,
            Full = 4,
            DateTime12Hour = 5,
            Time24Hour = 6,
            Custom = 7,

            DateTime = DateTime12Hour,
            DateTimeDisplay = DateTime12Hour,
            LongDateTime = DateTime12Hour,
            ShortDateShortTime = DateTime12Hour,
        }

        /// <summary>
        /// Colours for one part box, raised before the box is drawn; Selected tells whether the
        /// box has the focus.
        /// </summary>
        public class FormattingDateTimePartEventArgs : EventArgs
        {
            public FormattingDateTimePartEventArgs(string part, bool selected, Color backColor, Color foreColor)
            {
                Part = part;
                Selected = selected;
                BackColor = backColor;
                ForeColor = foreColor;
            }

            public string Part { get; private set; }

            public bool Selected { get; private set; }

            public Color BackColor { get; set; }

            public Color ForeColor { get; set; }
        }

        private enum PartKind { Month, Day, Year, Hour12, Hour24, Minute, Second, AmPm }

        private sealed class Part
        {
            public PartKind Kind;
            public TextBox Box;
            public Label Caption;
        }

        public TextBox txtYear;
        public TextBox txtMonth;
        public TextBox txtDay;
        private TextBox txtHour;
        private TextBox txtMinute;
        private TextBox txtSecond;
        private TextBox txtAmPm;

        private readonly FlowLayoutPanel pnlParts;
        private readonly KeyboardControl keyPad;
        private readonly List<Part> _parts = new List<Part>();
        private DateTimePickerFormat _format = DateTimePickerFormat.ShortDate;
        private string _customFormat = "MM/dd/yyyy HH:mm";
        private DateTime? _value;
        private bool _initializing;
        private bool _enableDateKeyPad;
        private bool _enableDateTimeList;
        private Font _labelFont;
        private Color _labelForeColor = SystemColors.ControlText;
        private string _labelYearText = "Year";
        private string _labelMonthText = "Month";
        private string _labelDayText = "Day";
        private TextBox _lastFocused;

        public event EventHandler ValueChanged;

        public event EventHandler<FormattingDateTimePartEventArgs> FormattingDateTimePart;

        public AdvDateTimePicker()
        {
            CurrentCalendar = new GregorianCalendar();
            SelectedDateTimePartBackColor = SystemColors.Info;
            DefaultDateTimePartBackColor = SystemColors.Window;

            txtYear = NewBox(4);
            txtMonth = NewBox(2);
            txtDay = NewBox(2);
            txtHour = NewBox(2);
            txtMinute = NewBox(2);
            txtSecond = NewBox(2);
            txtAmPm = NewBox(2);

            pnlParts = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true, WrapContents = false, BackColor = Color.Transparent };
            keyPad = new KeyboardControl { Dock = DockStyle.Fill, KeyboardType = KeyboardControl.KeyboardTypes.Numeric, Visible = false };
            keyPad.KeyboardKeyClick += keyPad_KeyboardKeyClick;
            Controls.Add(keyPad);
            Controls.Add(pnlParts);
            BuildParts();
        }

        private TextBox NewBox(int maxLength)
        {
            TextBox box = new TextBox { MaxLength = maxLength, TextAlign = HorizontalAlignment.Center, Width = 24 + maxLength * 10 };
            box.Enter += Part_FocusChanged;
            box.Leave += Part_FocusChanged;
            box.KeyPress += (s, e) => OnKeyPress(e);
            box.Click += (s, e) => OnClick(e);
            return box;
        }

        [DefaultValue(DateTimePickerFormat.ShortDate)]
        public DateTimePickerFormat Format
        {
            get { return _format; }
            set { _format = value; BuildParts(); }
        }

        /// <summary>
        /// The pattern of Format Custom; by default date and time (the kiosk's event time screens set Custom and leave this).
        /// </summary>
        public string CustomFormat
        {
            get { return _customFormat; }
            set { _customFormat = value; BuildParts(); }
        }

        /// <summary>
        /// The calendar the parts are read in.
        /// </summary>
        public Calendar CurrentCalendar { get; set; }

        [DefaultValue(false)]
        public bool EnableDateKeyPad
        {
            get { return _enableDateKeyPad; }
            set { _enableDateKeyPad = value; keyPad.Visible = value; }
        }

        [DefaultValue(false)]
        public bool EnableDateTimeList
        {
            get { return _enableDateTimeList; }
            set { _enableDateTimeList = value; BuildParts(); }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public KeyboardKeyStyle NumericKeyboardDefaultKeyStyle
        {
            get { return keyPad.DefaultKeyStyle; }
        }

        public Color SelectedDateTimePartBackColor { get; set; }

        public Color DefaultDateTimePartBackColor { get; set; }

        public Font LabelFont
        {
            get { return _labelFont ?? Font; }
            set { _labelFont = value; ApplyCaptions(); }
        }

        public Color LabelForeColor
        {
            get { return _labelForeColor; }
            set { _labelForeColor = value; ApplyCaptions(); }
        }

        public string LabelYearText
        {
            get { return _labelYearText; }
            set { _labelYearText = value; ApplyCaptions(); }
        }

        public string LabelMonthText
        {
            get { return _labelMonthText; }
            set { _labelMonthText = value; ApplyCaptions(); }
        }

        public string LabelDayText
        {
            get { return _labelDayText; }
            set { _labelDayText = value; ApplyCaptions(); }
        }

        /// <summary>
        /// The committed value; setting it fills the boxes (null empties them).
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DateTime? Value
        {
            get { return _value; }
            set
            {
                bool changed = _value != value;
                _value = value;
                ShowValue();
                if (changed)
                    OnValueChanged(EventArgs.Empty);
            }
        }

        /// <summary>
        /// The value as text in the picker's format, or null when there is none.
        /// </summary>
        [Browsable(false)]
        public string ValueText
        {
            get { return _value.HasValue ? _value.Value.ToString(DisplayPattern(), CultureInfo.CurrentCulture) : null; }
        }

        /// <summary>
        /// True when the boxes hold a complete, existing date and time.
        /// </summary>
        [Browsable(false)]
        public bool CanParseValue
        {
            get
            {
                DateTime parsed;
                return TryParseParts(out parsed);
            }
        }

        /// <summary>
        /// True when the boxes are all empty or hold a valid date.
        /// </summary>
        [Browsable(false)]
        public bool IsValueValid
        {
            get { return AllEmpty() || CanParseValue; }
        }

        /// <summary>
        /// Takes the boxes into Value: a valid date becomes the value, empty boxes make it null;
        /// anything else leaves Value as it was.
        /// </summary>
        public void CommitChanges()
        {
            DateTime parsed;
            if (AllEmpty())
                SetValueQuietly(null);
            else if (TryParseParts(out parsed))
                SetValueQuietly(parsed);
        }

        private void SetValueQuietly(DateTime? value)
        {
            if (_value == value)
                return;
            _value = value;
            OnValueChanged(EventArgs.Empty);
        }

        /// <summary>
        /// Moves the focus to the first box that is empty or out of range.
        /// </summary>
        public void FocusFirstInvalidDateTimePart()
        {
            foreach (Part part in _parts)
            {
                if (!PartValid(part))
                {
                    part.Box.Focus();
                    part.Box.SelectAll();
                    return;
                }
            }
        }

        /// <summary>
        /// Focuses the first box, its text selected when selectAll.
        /// </summary>
        public void SelectFirstDateTimePart(bool selectAll)
        {
            if (_parts.Count == 0)
                return;
            TextBox box = _parts[0].Box;
            box.Focus();
            _lastFocused = box;
            if (selectAll)
                box.SelectAll();
        }

        /// <summary>
        /// Recolours every box through FormattingDateTimePart.
        /// </summary>
        public void ValidateDateTimePartFormat()
        {
            foreach (Part part in _parts)
                FormatPart(part);
        }

        /// <summary>
        /// Lays the parts out again, e.g. after the font or size changed.
        /// </summary>
        public void ValidateLayout()
        {
            ApplyCaptions();
            foreach (Part part in _parts)
                part.Box.Font = Font;
            pnlParts.PerformLayout();
            PerformLayout();
            Invalidate(true);
        }

        public void BeginInit()
        {
            _initializing = true;
        }

        public void EndInit()
        {
            _initializing = false;
            BuildParts();
        }

        protected virtual void OnValueChanged(EventArgs e)
        {
            EventHandler handler = ValueChanged;
            if (handler != null)
                handler(this, e);
        }

        private void Part_FocusChanged(object sender, EventArgs e)
        {
            TextBox box = (TextBox)sender;
            if (box.Focused)
                _lastFocused = box;
            foreach (Part part in _parts)
                if (part.Box == box)
                    FormatPart(part);
        }

        private void FormatPart(Part part)
        {
            bool selected = part.Box.Focused;
            FormattingDateTimePartEventArgs e = new FormattingDateTimePartEventArgs(part.Kind.ToString(), selected,
                selected ? SelectedDateTimePartBackColor : DefaultDateTimePartBackColor, ForeColor);
            EventHandler<FormattingDateTimePartEventArgs> handler = FormattingDateTimePart;
            if (handler != null)
                handler(this, e);
            part.Box.BackColor = e.BackColor;
            part.Box.ForeColor = e.ForeColor;
        }

        private void keyPad_KeyboardKeyClick(object sender, KeyboardEventArgs e)
        {
            TextBox box = _lastFocused ?? (_parts.Count > 0 ? _parts[0].Box : null);
            if (box == null || e.KeyboardKey == null || !e.KeyboardKey.Enabled)
                return;
            box.Focus();
            if (string.Compare(e.KeyboardKey.Value, "Clear", StringComparison.OrdinalIgnoreCase) == 0)
                box.Clear();
            else
                HelperMethods.SendKeyStrokes(keyPad, e.KeyboardKey);
        }

        /// <summary>
        /// The .NET pattern the value is shown in.
        /// </summary>
        private string DisplayPattern()
        {
            DateTimeFormatInfo info = CultureInfo.CurrentCulture.DateTimeFormat;
            switch (_format)
            {
                case DateTimePickerFormat.MMDDYYYY:
                    return "MM/dd/yyyy";
                case DateTimePickerFormat.LongDate:
                    return info.LongDatePattern;
                case DateTimePickerFormat.Medium:
                    return "MMM d, yyyy";
                case DateTimePickerFormat.Full:
                    return info.FullDateTimePattern;
                case DateTimePickerFormat.DateTime12Hour:
                    return info.ShortDatePattern + " h:mm tt";
                case DateTimePickerFormat.Time24Hour:
                    return "HH:mm";
                case DateTimePickerFormat.Custom:
                    return string.IsNullOrEmpty(_customFormat) ? info.ShortDatePattern : _customFormat;
                default:
                    return info.ShortDatePattern;
            }
        }

        /// <summary>
        /// The parts of the display pattern, in order, each once.
        /// </summary>
        private List<PartKind> PartKinds()
        {
            string pattern = DisplayPattern();
            if (_format == DateTimePickerFormat.Full)
                pattern = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern + " h:mm:ss tt";
            List<PartKind> kinds = new List<PartKind>();
            bool quoted = false;
            foreach (char c in pattern)
            {
                if (c == '\'' || c == '"')
                {
                    quoted = !quoted;
                    continue;
                }
                if (quoted)
                    continue;
                PartKind kind;
                switch (c)
                {
                    case 'y': kind = PartKind.Year; break;
                    case 'M': kind = PartKind.Month; break;
                    case 'd': kind = PartKind.Day; break;
                    case 'h': kind = PartKind.Hour12; break;
                    case 'H': kind = PartKind.Hour24; break;
                    case 'm': kind = PartKind.Minute; break;
                    case 's': kind = PartKind.Second; break;
                    case 't': kind = PartKind.AmPm; break;
                    default: continue;
                }
                if (!kinds.Contains(kind))
                    kinds.Add(kind);
            }
            // "dddd" is the weekday name, not a part of its own.
            return kinds;
        }

        private TextBox BoxFor(PartKind kind)
        {
            switch (kind)
            {
                case PartKind.Year: return txtYear;
                case PartKind.Month: return txtMonth;
                case PartKind.Day: return txtDay;
                case PartKind.Hour12:
                case PartKind.Hour24: return txtHour;
                case PartKind.Minute: return txtMinute;
                case PartKind.Second: return txtSecond;
                default: return txtAmPm;
            }
        }

        private string CaptionFor(PartKind kind)
        {
            switch (kind)
            {
                case PartKind.Year: return _labelYearText;
                case PartKind.Month: return _labelMonthText;
                case PartKind.Day: return _labelDayText;
                case PartKind.Hour12:
                case PartKind.Hour24: return "Hour";
                case PartKind.Minute: return "Minute";
                case PartKind.Second: return "Second";
                default: return "AM/PM";
            }
        }

        private string[] ListFor(PartKind kind)
        {
            List<string> values = new List<string>();
            switch (kind)
            {
                case PartKind.Month: for (int i = 1; i <= 12; i++) values.Add(i.ToString()); break;
                case PartKind.Day: for (int i = 1; i <= 31; i++) values.Add(i.ToString()); break;
                case PartKind.Year: for (int i = DateTime.Today.Year + 10; i >= 1900; i--) values.Add(i.ToString()); break;
                case PartKind.Hour12: for (int i = 1; i <= 12; i++) values.Add(i.ToString()); break;
                case PartKind.Hour24: for (int i = 0; i <= 23; i++) values.Add(i.ToString("00")); break;
                case PartKind.Minute:
                case PartKind.Second: for (int i = 0; i <= 59; i++) values.Add(i.ToString("00")); break;
                default: values.Add(CultureInfo.CurrentCulture.DateTimeFormat.AMDesignator); values.Add(CultureInfo.CurrentCulture.DateTimeFormat.PMDesignator); break;
            }
            return values.ToArray();
        }

        private void BuildParts()
        {
            if (_initializing || pnlParts == null)
                return;
            pnlParts.SuspendLayout();
            pnlParts.Controls.Clear();
            _parts.Clear();
            int tabIndex = 0;
            foreach (PartKind kind in PartKinds())
            {
                Part part = new Part { Kind = kind, Box = BoxFor(kind) };
                part.Box.MaxLength = kind == PartKind.Year ? 4 : kind == PartKind.AmPm ? Math.Max(2, CultureInfo.CurrentCulture.DateTimeFormat.PMDesignator.Length) : 2;
                part.Box.TabIndex = tabIndex++;
                part.Box.AutoCompleteCustomSource.Clear();
                if (_enableDateTimeList)
                {
                    part.Box.AutoCompleteCustomSource.AddRange(ListFor(kind));
                    part.Box.AutoCompleteSource = AutoCompleteSource.CustomSource;
                    part.Box.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
                }
                else
                {
                    part.Box.AutoCompleteMode = AutoCompleteMode.None;
                }
                part.Caption = new Label { AutoSize = true, Anchor = AnchorStyles.Left | AnchorStyles.Right, TextAlign = ContentAlignment.MiddleCenter };
                // A column of its own per part (Mono's TableLayoutPanel takes the whole row's width as its preferred size).
                FlowLayoutPanel cell = new FlowLayoutPanel { FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoSize = true, BackColor = Color.Transparent, Margin = new Padding(2) };
                cell.Controls.Add(part.Caption);
                cell.Controls.Add(part.Box);
                pnlParts.Controls.Add(cell);
                _parts.Add(part);
            }
            pnlParts.ResumeLayout();
            ApplyCaptions();
            ShowValue();
        }

        private void ApplyCaptions()
        {
            foreach (Part part in _parts)
            {
                part.Caption.Text = CaptionFor(part.Kind);
                part.Caption.Font = LabelFont;
                part.Caption.ForeColor = _labelForeColor;
            }
        }

        private void ShowValue()
        {
            foreach (Part part in _parts)
            {
                if (!_value.HasValue)
                {
                    part.Box.Text = string.Empty;
                    continue;
                }
                DateTime v = _value.Value;
                Calendar cal = CurrentCalendar ?? new GregorianCalendar();
                switch (part.Kind)
                {
                    case PartKind.Year: part.Box.Text = cal.GetYear(v).ToString(); break;
                    case PartKind.Month: part.Box.Text = cal.GetMonth(v).ToString(); break;
                    case PartKind.Day: part.Box.Text = cal.GetDayOfMonth(v).ToString(); break;
                    case PartKind.Hour12: part.Box.Text = (v.Hour % 12 == 0 ? 12 : v.Hour % 12).ToString(); break;
                    case PartKind.Hour24: part.Box.Text = v.Hour.ToString("00"); break;
                    case PartKind.Minute: part.Box.Text = v.Minute.ToString("00"); break;
                    case PartKind.Second: part.Box.Text = v.Second.ToString("00"); break;
                    default: part.Box.Text = v.ToString("tt", CultureInfo.CurrentCulture); break;
                }
            }
        }

        private bool AllEmpty()
        {
            foreach (Part part in _parts)
                if (part.Box.Text.Trim().Length > 0)
                    return false;
            return true;
        }

        private static bool ReadInt(TextBox box, int min, int max, out int value)
        {
            return int.TryParse(box.Text.Trim(), NumberStyles.None, CultureInfo.InvariantCulture, out value) && value >= min && value <= max;
        }

        private bool PartValid(Part part)
        {
            int n;
            switch (part.Kind)
            {
                case PartKind.Year: return ReadInt(part.Box, 1, 9999, out n);
                case PartKind.Month: return ReadInt(part.Box, 1, 12, out n);
                case PartKind.Day:
                    {
                        if (!ReadInt(part.Box, 1, 31, out n))
                            return false;
                        int year, month;
                        if (_parts.Exists(p => p.Kind == PartKind.Year) && _parts.Exists(p => p.Kind == PartKind.Month)
                            && ReadInt(txtYear, 1, 9999, out year) && ReadInt(txtMonth, 1, 12, out month))
                            return n <= (CurrentCalendar ?? new GregorianCalendar()).GetDaysInMonth(year, month);
                        return true;
                    }
                case PartKind.Hour12: return ReadInt(part.Box, 1, 12, out n);
                case PartKind.Hour24: return ReadInt(part.Box, 0, 23, out n);
                case PartKind.Minute:
                case PartKind.Second: return ReadInt(part.Box, 0, 59, out n);
                default:
                    {
                        string t = part.Box.Text.Trim();
                        DateTimeFormatInfo info = CultureInfo.CurrentCulture.DateTimeFormat;
                        return string.Equals(t, info.AMDesignator, StringComparison.OrdinalIgnoreCase)
                            || string.Equals(t, info.PMDesignator, StringComparison.OrdinalIgnoreCase);
                    }
            }
        }

        /// <summary>
        /// Reads the boxes; parts the format leaves out are taken from today (date) or zero (time).
        /// </summary>
        private bool TryParseParts(out DateTime result)
        {
            result = DateTime.MinValue;
            if (_parts.Count == 0)
                return false;
            foreach (Part part in _parts)
                if (!PartValid(part))
                    return false;

            Calendar cal = CurrentCalendar ?? new GregorianCalendar();
            DateTime today = DateTime.Today;
            int year = cal.GetYear(today), month = cal.GetMonth(today), day = cal.GetDayOfMonth(today);
            int hour = 0, minute = 0, second = 0;
            bool pm = false, twelve = false;
            foreach (Part part in _parts)
            {
                string text = part.Box.Text.Trim();
                switch (part.Kind)
                {
                    case PartKind.Year: year = int.Parse(text); break;
                    case PartKind.Month: month = int.Parse(text); break;
                    case PartKind.Day: day = int.Parse(text); break;
                    case PartKind.Hour12: hour = int.Parse(text) % 12; twelve = true; break;
                    case PartKind.Hour24: hour = int.Parse(text); break;
                    case PartKind.Minute: minute = int.Parse(text); break;
                    case PartKind.Second: second = int.Parse(text); break;
                    default: pm = string.Equals(text, CultureInfo.CurrentCulture.DateTimeFormat.PMDesignator, StringComparison.OrdinalIgnoreCase); break;
                }
            }
            if (twelve && pm)
                hour += 12;
            try
            {
                result = cal.ToDateTime(year, month, day, hour, minute, second, 0);
                return true;
            }
            catch (ArgumentOutOfRangeException)
            {
                return false;
            }
        }
    }
}
