using System;
using System.Drawing;
using System.Windows.Forms;

namespace HelperLibrary
{
    /// <summary>
    /// Asks the user to confirm: an icon, the question, OK and Cancel. ShowDialog returns OK or
    /// Cancel (closing the box counts as Cancel).
    /// </summary>
    public class AdvConfirmBox : Form
    {
        private readonly PictureBox pictureBox;
        private readonly Label lblMessage;
        private readonly Button btnOk;
        private readonly Button btnCancel;

        protected AdvConfirmBox(string message, string title, AdvMessageBoxIcon icon)
        {
            Text = title ?? string.Empty;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            MinimizeBox = false;
            MaximizeBox = false;
            ShowInTaskbar = false;
            TopMost = true;
            ClientSize = new Size(440, 160);
            Font = new Font(FontFamily.GenericSansSerif, 10f);

            pictureBox = new PictureBox
            {
                Location = new Point(12, 12),
                Size = new Size(48, 48),
                SizeMode = PictureBoxSizeMode.CenterImage,
                Image = AdvMessageBox.GetImage(icon),
            };
            lblMessage = new Label
            {
                Location = new Point(72, 12),
                Size = new Size(356, 90),
                Text = message ?? string.Empty,
            };
            btnOk = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(232, 114), Size = new Size(90, 32) };
            btnCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(338, 114), Size = new Size(90, 32) };

            Controls.Add(pictureBox);
            Controls.Add(lblMessage);
            Controls.Add(btnOk);
            Controls.Add(btnCancel);
            AcceptButton = btnOk;
            CancelButton = btnCancel;
        }

        public static DialogResult ShowDialog(string message, string title, AdvMessageBoxIcon icon)
        {
            using (AdvConfirmBox box = new AdvConfirmBox(message, title, icon))
            {
                DialogResult result = box.ShowDialog();
                return result == DialogResult.OK ? DialogResult.OK : DialogResult.Cancel;
            }
        }
    }
}
