using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace HelperLibrary
{
    /// <summary>
    /// A combo box of <see cref="Item"/>s that is read and set through the selected item's Tag
    /// (SelectedItemTag) or text (SelectedItemName). When the forms draw it themselves
    /// (DrawMode owner-draw) each entry gets a frame in BorderItemColor.
    /// </summary>
    public class AdvComboBox : ComboBox
    {
        public AdvComboBox()
        {
            BorderItemColor = SystemColors.Window;
        }

        /// <summary>
        /// The colour of the frame drawn round each entry.
        /// </summary>
        public Color BorderItemColor { get; set; }

        /// <summary>
        /// The Tag of the selected entry (null when none is selected or the entry has no tag).
        /// Setting it selects the first entry with an equal tag (numbers and text compare by
        /// their text), or nothing when there is none.
        /// </summary>
        [Browsable(false)]
        public object SelectedItemTag
        {
            get
            {
                Item item = SelectedItem as Item;
                return item == null ? null : item.Tag;
            }
            set
            {
                SelectedIndex = IndexOf(i => TagEquals(i.Tag, value));
            }
        }

        /// <summary>
        /// The text of the selected entry; setting it selects the first entry with that text.
        /// </summary>
        [Browsable(false)]
        public string SelectedItemName
        {
            get
            {
                object item = SelectedItem;
                return item == null ? null : GetItemText(item);
            }
            set
            {
                int index = -1;
                if (value != null)
                {
                    for (int i = 0; i < Items.Count; i++)
                    {
                        if (string.Equals(GetItemText(Items[i]), value, StringComparison.Ordinal))
                        {
                            index = i;
                            break;
                        }
                    }
                }
                SelectedIndex = index;
            }
        }

        /// <summary>
        /// Fills the list with one entry per value of the enum (text the value's name, Tag its
        /// number) and selects the given value.
        /// </summary>
        public void FillWithEnum<T>(T selectedValue) where T : struct
        {
            Items.Clear();
            foreach (object value in Enum.GetValues(typeof(T)))
                Items.Add(new Item(Enum.GetName(typeof(T), value), Convert.ToInt32(value)));
            SelectedItemTag = Convert.ToInt32(selectedValue);
        }

        private int IndexOf(Predicate<Item> match)
        {
            for (int i = 0; i < Items.Count; i++)
            {
                Item item = Items[i] as Item;
                if (item != null && match(item))
                    return i;
            }
            return -1;
        }

        private static bool TagEquals(object tag, object value)
        {
            if (value == null || tag == null)
                return false;
            if (tag.Equals(value))
                return true;
            if (tag is Enum)
                tag = Convert.ToInt64(tag);
            if (value is Enum)
                value = Convert.ToInt64(value);
            return string.Equals(Convert.ToString(tag), Convert.ToString(value), StringComparison.Ordinal);
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            base.OnDrawItem(e);
            if (e.Index < 0 || e.Index >= Items.Count)
                return;
            e.DrawBackground();
            Color fore = (e.State & DrawItemState.Selected) == DrawItemState.Selected ? SystemColors.HighlightText : ForeColor;
            TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), e.Font ?? Font, e.Bounds, fore,
                TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
            using (Pen pen = new Pen(BorderItemColor))
                e.Graphics.DrawRectangle(pen, e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1);
            e.DrawFocusRectangle();
        }
    }
}
