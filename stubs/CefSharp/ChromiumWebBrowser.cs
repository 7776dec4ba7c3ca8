// Stands in for CefSharp.WinForms' ChromiumWebBrowser: a plain WinForms control with no renderer.
// It takes the address it is given, fetches it through the handlers the kiosk registered
// (resource handler factory, then the custom schemes, then local files) and shows the text it got.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace CefSharp.WinForms
{
    public class ChromiumWebBrowser : Control, IWebBrowser
    {
        private readonly Dictionary<string, object> jsObjects = new Dictionary<string, object>();
        private string content = string.Empty;

        public ChromiumWebBrowser(string address)
        {
            Address = address;
            ResourceHandlerFactory = new DefaultResourceHandlerFactory();
            BackColor = Color.White;
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
        }

        public string Address { get; private set; }
        public IMenuHandler MenuHandler { get; set; }
        public DefaultResourceHandlerFactory ResourceHandlerFactory { get; private set; }
        public bool IsBrowserInitialized { get; private set; }

        public event EventHandler<IsBrowserInitializedChangedEventArgs> IsBrowserInitializedChanged;

        /// <summary>Keeps the object under its name; there is no script engine to call it.</summary>
        public void RegisterJsObject(string name, object objectToBind, bool camelCaseJavascriptNames = true)
        {
            jsObjects[name] = objectToBind;
        }

        public void Load(string url)
        {
            Address = url;
            ResourceHandler registered = ResourceHandlerFactory.Find(url);
            if (registered != null)
            {
                registered.Stream.Position = 0;
                Show(ReadAll(registered.Stream, true));
                return;
            }
            Uri uri;
            if (!Uri.TryCreate(url, UriKind.Absolute, out uri))
            {
                Show(string.Empty);
                return;
            }
            ISchemeHandlerFactory factory = Cef.FindScheme(uri.Scheme);
            if (factory != null)
            {
                var request = new Request(url);
                var response = new Response();
                ISchemeHandler handler = factory.Create();
                bool handled = handler.ProcessRequestAsync(request, response, () =>
                {
                    Show(response.ResponseStream == null ? string.Empty : ReadAll(response.ResponseStream, false));
                });
                if (!handled)
                    Show(string.Empty);
                return;
            }
            if (uri.IsFile && File.Exists(uri.LocalPath))
                Show(File.ReadAllText(uri.LocalPath));
            else
                Show(string.Empty);
        }

        /// <summary>Shows the source of the loaded page in a window of its own.</summary>
        public void ShowDevTools()
        {
            var form = new Form { Text = Address, Width = 800, Height = 600 };
            form.Controls.Add(new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, Text = content });
            form.Show();
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            // The event is raised here on the WinForms thread as soon as the handle exists;
            // CefSharp raises it later, once the browser has been created, and on a CEF thread.
            if (!IsBrowserInitialized)
            {
                IsBrowserInitialized = true;
                var handler = IsBrowserInitializedChanged;
                if (handler != null)
                    handler(this, new IsBrowserInitializedChangedEventArgs(true));
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            // The returned bool is ignored, since no context menu exists here; in CefSharp it
            // decides whether the menu is shown.
            if (e.Button == MouseButtons.Right && MenuHandler != null)
                MenuHandler.OnBeforeContextMenu(this, new ContextMenuParams());
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, content, Font, ClientRectangle, ForeColor,
                TextFormatFlags.WordBreak | TextFormatFlags.Left | TextFormatFlags.Top);
        }

        private void Show(string text)
        {
            if (IsHandleCreated && InvokeRequired)
            {
                BeginInvoke(new Action<string>(Show), text);
                return;
            }
            content = text ?? string.Empty;
            Invalidate();
        }

        private static string ReadAll(Stream stream, bool leaveOpen)
        {
            using (var reader = new StreamReader(stream, Encoding.UTF8, true, 4096, leaveOpen))
                return reader.ReadToEnd();
        }

        private class Request : IRequest
        {
            public Request(string url) { Url = url; }
            public string Url { get; private set; }
        }

        private class Response : ISchemeHandlerResponse
        {
            public Stream ResponseStream { get; set; }
            public string MimeType { get; set; }
        }

        private class ContextMenuParams : IContextMenuParams
        {
        }
    }
}
