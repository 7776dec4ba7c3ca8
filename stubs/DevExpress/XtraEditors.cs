// Stand-in for DevExpress.XtraEditors (DevExpress WinForms editors): ListBoxControl, here a Windows Forms ListBox
// drawn by its owner through DevExpress' DrawItem arguments.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles
    {
        Default,
        NoBorder,
        Simple,
        Flat,
        HotFlat,
        UltraFlat,
        Style3D,
        Office2003
    }
}

namespace DevExpress.XtraEditors
{
    public delegate void ListBoxDrawItemEventHandler(object sender, ListBoxDrawItemEventArgs e);

    public class ListBoxDrawItemEventArgs : EventArgs
    {
        public ListBoxDrawItemEventArgs(GraphicsCache cache, AppearanceObject appearance, Rectangle bounds, int index, DrawItemState state)
        {
            Cache = cache;
            Appearance = appearance;
            Bounds = bounds;
            Index = index;
            State = state;
        }

        public GraphicsCache Cache { get; }
        public AppearanceObject Appearance { get; }
        public Rectangle Bounds { get; }
        public int Index { get; }
        public DrawItemState State { get; }
        public bool Handled { get; set; }
    }

    public class ListBoxControl : ListBox, ISupportInitialize
    {
        public ListBoxControl()
        {
            Appearance = new AppearanceObject(() => Font);
            DrawMode = DrawMode.OwnerDrawVariable;
        }

        public AppearanceObject Appearance { get; }
        public bool ItemAutoHeight { get; set; }
        public Padding ItemPadding { get; set; }

        /// <summary>
        /// Only NoBorder survives a round trip here. Any other style is set as Fixed3D and reads
        /// back as Default, while the DevExpress property returns the style that was assigned.
        /// </summary>
        public new DevExpress.XtraEditors.Controls.BorderStyles BorderStyle
        {
            get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? DevExpress.XtraEditors.Controls.BorderStyles.NoBorder : DevExpress.XtraEditors.Controls.BorderStyles.Default; }
            set { base.BorderStyle = value == DevExpress.XtraEditors.Controls.BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.Fixed3D; }
        }

        public new event ListBoxDrawItemEventHandler DrawItem;

        public string GetItemText(int index)
        {
            return index >= 0 && index < Items.Count ? GetItemText(Items[index]) : string.Empty;
        }

        /// <summary>An index out of the list (as FindString's -1) selects nothing.</summary>
        public new void SetSelected(int index, bool value)
        {
            if (index >= 0 && index < Items.Count) base.SetSelected(index, value);
        }

        public new int FindString(string s)
        {
            return s == null ? -1 : base.FindString(s);
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            if (e.Index < 0) return;
            var args = new ListBoxDrawItemEventArgs(new GraphicsCache(e.Graphics), Appearance, e.Bounds, e.Index, e.State);
            DrawItem?.Invoke(this, args);
            if (args.Handled) return;
            e.DrawBackground();
            using (var brush = new SolidBrush(e.ForeColor))
                e.Graphics.DrawString(GetItemText(e.Index), Appearance.Font, brush, e.Bounds, Appearance.GetStringFormat());
        }

        public void BeginInit()
        {
            BeginUpdate();
        }

        public void EndInit()
        {
            if (Appearance.Options.UseFont) Font = Appearance.Font;
            EndUpdate();
        }
    }
}
