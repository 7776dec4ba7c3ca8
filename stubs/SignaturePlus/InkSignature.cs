// Stands in for the SignaturePlus signature pad control (SignaturePlus.InkSignature): a plain
// WinForms surface that takes strokes from the mouse or pen, with a Clear button, and gives the
// signature back as PNG bytes. Written from the kiosk's callers.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;

namespace SignaturePlus
{
    public class InkSignature : UserControl
    {
        private readonly Panel pad = new Panel();
        private readonly Button btnClear = new Button();
        private Bitmap ink;
        private Point? lastPoint;

        public InkSignature()
        {
            btnClear.Text = "Clear";
            btnClear.Dock = DockStyle.Bottom;
            btnClear.Height = 40;
            btnClear.Click += (s, e) => Clear();
            pad.Dock = DockStyle.Fill;
            pad.BackColor = Color.White;
            pad.BorderStyle = BorderStyle.FixedSingle;
            pad.MouseDown += PadMouseDown;
            pad.MouseMove += PadMouseMove;
            pad.MouseUp += (s, e) => lastPoint = null;
            pad.Paint += PadPaint;
            pad.Resize += (s, e) => EnsureInk();
            Controls.Add(pad);
            Controls.Add(btnClear);
        }

        public event EventHandler ResetSignature;

        /// <summary>True once a stroke has been drawn or a signature set.</summary>
        public bool SignatureComplete { get; set; }

        /// <summary>Does nothing: there is no ink overlay to load here.</summary>
        public static void TestInkOverlay()
        {
        }

        /// <summary>The signature as PNG bytes, or Nothing when the pad is empty.</summary>
        public byte[] SignatureImage()
        {
            if (!SignatureComplete || ink == null)
                return null;
            using (var stream = new MemoryStream())
            {
                ink.Save(stream, ImageFormat.Png);
                return stream.ToArray();
            }
        }

        /// <summary>Shows a stored signature (image bytes) on the pad.</summary>
        public void SetSignature(byte[] imageData)
        {
            if (imageData == null || imageData.Length == 0)
                return;
            using (var stream = new MemoryStream(imageData))
            using (var image = Image.FromStream(stream))
            {
                EnsureInk();
                using (var g = Graphics.FromImage(ink))
                {
                    g.Clear(Color.White);
                    g.DrawImage(image, 0, 0, ink.Width, ink.Height);
                }
            }
            SignatureComplete = true;
            pad.Invalidate();
        }

        public void SetButtonStyle(Font font, Color backColor, Color foreColor)
        {
            btnClear.Font = font;
            btnClear.BackColor = backColor;
            btnClear.ForeColor = foreColor;
        }

        private void Clear()
        {
            if (ink != null)
                using (var g = Graphics.FromImage(ink))
                    g.Clear(Color.White);
            SignatureComplete = false;
            pad.Invalidate();
            var handler = ResetSignature;
            if (handler != null)
                handler(this, EventArgs.Empty);
        }

        private void EnsureInk()
        {
            int w = Math.Max(1, pad.ClientSize.Width), h = Math.Max(1, pad.ClientSize.Height);
            if (ink != null && ink.Width >= w && ink.Height >= h)
                return;
            var bigger = new Bitmap(Math.Max(w, ink == null ? 1 : ink.Width), Math.Max(h, ink == null ? 1 : ink.Height));
            using (var g = Graphics.FromImage(bigger))
            {
                g.Clear(Color.White);
                if (ink != null)
                    g.DrawImageUnscaled(ink, 0, 0);
            }
            if (ink != null)
                ink.Dispose();
            ink = bigger;
        }

        private void PadMouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
                lastPoint = e.Location;
        }

        private void PadMouseMove(object sender, MouseEventArgs e)
        {
            if (lastPoint == null || e.Button != MouseButtons.Left)
                return;
            EnsureInk();
            using (var g = Graphics.FromImage(ink))
            using (var pen = new Pen(Color.Black, 2f) { StartCap = LineCap.Round, EndCap = LineCap.Round })
            {
                g.SmoothingMode = SmoothingMode.AntiAlias;
                g.DrawLine(pen, lastPoint.Value, e.Location);
            }
            lastPoint = e.Location;
            SignatureComplete = true;
            pad.Invalidate();
        }

        private void PadPaint(object sender, PaintEventArgs e)
        {
            if (ink != null)
                e.Graphics.DrawImageUnscaled(ink, 0, 0);
        }
    }
}
