using System.Windows.Forms;

namespace HelperLibrary.Keyboard
{
    public static class HelperMethods
    {
        /// <summary>
        /// Types the key into the focused control: with Shift or Caps Lock on, UpperValue, else
        /// UpperText; otherwise Value, else Text. A key with nothing to type does nothing.
        /// </summary>
        public static void SendKeyStrokes(KeyboardControl keyboard, KeyboardKey key)
        {
            if (key == null || !key.Enabled)
                return;
            string keys;
            if (keyboard != null && (keyboard.IsShiftPressed || keyboard.IsCapsLockPressed))
                keys = !string.IsNullOrEmpty(key.UpperValue) ? key.UpperValue : key.UpperText;
            else
                keys = !string.IsNullOrEmpty(key.Value) ? key.Value : key.Text;
            if (!string.IsNullOrEmpty(keys))
                SendKeys.Send(keys);
        }
    }
}
