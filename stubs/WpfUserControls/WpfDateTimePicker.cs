// Stands in for the maker's WPF date picker (WpfUserControls.WpfDateTimePicker): WPF does not run
// here, so this is a WinForms control around HelperLibrary's AdvDateTimePicker. The theme colours
// keep the WPF colour type the kiosk hands in and are drawn as their WinForms equivalents.
using System;
using System.Drawing;
using System.Windows.Forms;
using HelperLibrary;

namespace WpfUserControls
{
    public class WpfDateTimePicker : UserControl
    {
        private readonly AdvDateTimePicker picker = new AdvDateTimePicker();
        private System.Drawing.Color light = System.Drawing.Color.LightSteelBlue;
        private System.Drawing.Color mid = System.Drawing.Color.SteelBlue;
        private System.Drawing.Color dark = System.Drawing.Color.MidnightBlue;
        private bool initialized;

        /// <summary>
        /// Raised in this stub when the mouse is released over the control or its picker, unlike
        /// WPF's TouchUp, a routed event raised when a touch is lifted.
        /// </summary>
        public event EventHandler TouchUp;

        public bool PickDOB { get; set; }

        public AdvDateTimePicker.DateTimePickerFormat Format { get; set; }

        public DateTime SelectedDate
        {
            get
            {
                picker.CommitChanges();
                return picker.Value ?? DateTime.Today;
            }
            set { picker.Value = value; }
        }

        public string FormattedDateString
        {
            get
            {
                picker.CommitChanges();
                return picker.ValueText;
            }
        }

        public System.Windows.Media.Color LightColor
        {
            get { return ToMedia(light); }
            set { light = ToDrawing(value); picker.DefaultDateTimePartBackColor = light; }
        }

        public System.Windows.Media.Color MidColor
        {
            get { return ToMedia(mid); }
            set { mid = ToDrawing(value); picker.SelectedDateTimePartBackColor = mid; }
        }

        public System.Windows.Media.Color DarkColor
        {
            get { return ToMedia(dark); }
            set { dark = ToDrawing(value); picker.LabelForeColor = dark; }
        }

        public new System.Windows.Media.Color ForeColor
        {
            get { return ToMedia(base.ForeColor); }
            set { base.ForeColor = ToDrawing(value); }
        }

        public new System.Windows.Media.Color BackColor
        {
            get { return ToMedia(base.BackColor); }
            set { base.BackColor = ToDrawing(value); }
        }

        public string MyFontFamily
        {
            get { return Font.FontFamily.Name; }
            set
            {
                if (!string.IsNullOrEmpty(value))
                    Font = new Font(value, Font.Size, Font.Style);
            }
        }

        public void InitializeComponent()
        {
            if (initialized)
                return;
            initialized = true;
            picker.Format = Format;
            picker.EnableDateKeyPad = true;
            picker.Dock = DockStyle.Fill;
            picker.MouseUp += (s, e) => OnTouchUp();
            Controls.Add(picker);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            OnTouchUp();
        }

        private void OnTouchUp()
        {
            var handler = TouchUp;
            if (handler != null)
                handler(this, EventArgs.Empty);
        }

        private static System.Drawing.Color ToDrawing(System.Windows.Media.Color c)
        {
            return System.Drawing.Color.FromArgb(c.A, c.R, c.G, c.B);
        }

        private static System.Windows.Media.Color ToMedia(System.Drawing.Color c)
        {
            return System.Windows.Media.Color.FromArgb(c.A, c.R, c.G, c.B);
        }
    }
}
