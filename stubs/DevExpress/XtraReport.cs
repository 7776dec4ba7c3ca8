// Stand-in for DevExpress.XtraReports.UI (DevExpress XtraReports): a report read from its XML layout (.repx:
// bands holding XRLabel controls, each with Text or an ExpressionBindings "[Field]" expression, located in
// hundredths of an inch), filled from its DataSource's first row, rendered as a PNG page. No printer can be had:
// Print keeps the page as a PNG in the folder the appSetting "DevExpress.PrintFolder" names (relative to the
// program's folder; default: DevExpress.Printed in the temp folder) and in PrintedPages.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Configuration;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Threading;
using System.Threading.Tasks;
using System.Xml.Linq;

namespace DevExpress.XtraReports.UI
{
    public enum SerializationFormat
    {
        Code,
        Xml
    }

    public class XtraReport : Component
    {
        private static readonly List<string> printedPages = new List<string>();
        private XElement layout = new XElement("XtraReportsLayoutSerializer", new XAttribute("ControlType", "DevExpress.XtraReports.UI.XtraReport"), new XElement("Bands"));
        private byte[] document;

        public string DisplayName { get; set; } = string.Empty;
        public object DataSource { get; set; }
        public string DataMember { get; set; } = string.Empty;
        public bool IsDisposed { get; private set; }

        /// <summary>The files of the pages that Print put out.</summary>
        public static IReadOnlyList<string> PrintedPages
        {
            get { lock (printedPages) return printedPages.ToList(); }
        }

        public static XtraReport FromStream(Stream stream, bool loadState)
        {
            var root = XDocument.Load(stream).Root;
            return new XtraReport { layout = root, DisplayName = (string)root.Attribute("DisplayName") ?? (string)root.Attribute("Name") ?? string.Empty };
        }

        public static XtraReport FromFile(string path, bool loadState)
        {
            using (var stream = File.OpenRead(path)) return FromStream(stream, loadState);
        }

        /// <summary>
        /// This stub always writes the XML layout, whatever
        /// Settings.Default.StorageOptions.SavingFormat holds. In XtraReports that setting chooses
        /// between the code and XML formats when a layout is saved.
        /// </summary>
        public void SaveLayout(string fileName)
        {
            layout.SetAttributeValue("DisplayName", DisplayName);
            layout.Save(fileName);
        }

        public Task CreateDocumentAsync(CancellationToken token)
        {
            return Task.Run(() =>
            {
                token.ThrowIfCancellationRequested();
                document = Render();
            }, token);
        }

        public void Print(string printerName)
        {
            string folder = ConfigurationManager.AppSettings["DevExpress.PrintFolder"];
            folder = string.IsNullOrEmpty(folder) ? Path.Combine(Path.GetTempPath(), "DevExpress.Printed") : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder);
            Directory.CreateDirectory(folder);
            lock (printedPages)
            {
                string file = Path.Combine(folder, string.Format("{0:yyyyMMdd-HHmmss-fff}-{1}.png", DateTime.Now, printedPages.Count + 1));
                File.WriteAllBytes(file, Render());
                printedPages.Add(file);
            }
        }

        private static float Hundredths(XElement e, string name, int part, float fallback)
        {
            var parts = ((string)e.Attribute(name) ?? "").Split(',');
            float value;
            return parts.Length > part && float.TryParse(parts[part], NumberStyles.Float, CultureInfo.InvariantCulture, out value) ? value : fallback;
        }

        private DataRow FirstRow()
        {
            var table = DataSource as DataTable;
            var set = DataSource as DataSet;
            if (set != null && set.Tables.Count > 0)
                table = set.Tables.Contains(DataMember ?? "") ? set.Tables[DataMember] : set.Tables[0];
            return table != null && table.Rows.Count > 0 ? table.Rows[0] : null;
        }

        /// <summary>The page: each band below the one before, its labels' bound or own text at their places.</summary>
        internal byte[] Render()
        {
            const float pixels = 0.96f; // hundredths of an inch at 96 dpi
            var row = FirstRow();
            using (var page = new Bitmap((int)(Hundredths(layout, "PageWidth", 0, 850) * pixels), (int)(Hundredths(layout, "PageHeight", 0, 1100) * pixels)))
            using (var g = Graphics.FromImage(page))
            {
                g.Clear(Color.White);
                float top = Hundredths(layout, "Margins", 2, 100) * pixels;
                foreach (var band in layout.Element("Bands")?.Elements() ?? Enumerable.Empty<XElement>())
                {
                    foreach (var label in band.Descendants().Where(c => ((string)c.Attribute("ControlType") ?? "").EndsWith("XRLabel")))
                    {
                        string text = (string)label.Attribute("Text") ?? "";
                        var binding = label.Element("ExpressionBindings")?.Elements().FirstOrDefault(b => (string)b.Attribute("PropertyName") == "Text");
                        var field = binding == null ? null : Regex.Match((string)binding.Attribute("Expression") ?? "", @"^\[(.+)\]$");
                        if (field != null && field.Success && row != null && row.Table.Columns.Contains(field.Groups[1].Value))
                            text = Convert.ToString(row[field.Groups[1].Value]);
                        var rect = new RectangleF(Hundredths(label, "LocationFloat", 0, 0) * pixels, top + Hundredths(label, "LocationFloat", 1, 0) * pixels,
                            Hundredths(label, "SizeF", 0, 100) * pixels, Hundredths(label, "SizeF", 1, 23) * pixels);
                        using (var font = new Font("Arial", 9.75f))
                            g.DrawString(text, font, Brushes.Black, rect);
                    }
                    top += Hundredths(band, "HeightF", 0, 0) * pixels;
                }
                var png = new MemoryStream();
                page.Save(png, ImageFormat.Png);
                return png.ToArray();
            }
        }

        protected override void Dispose(bool disposing)
        {
            IsDisposed = true;
            document = null;
            base.Dispose(disposing);
        }
    }

    public class ReportPrintTool : DevExpress.XtraPrinting.PrintTool
    {
        private readonly XtraReport report;

        /// <summary>
        /// The createDocument argument is ignored here. The page is rendered only when ShowPreview
        /// asks for it, while the XtraReports tool builds the document at construction when the
        /// argument is true.
        /// </summary>
        public ReportPrintTool(XtraReport report, bool createDocument)
        {
            this.report = report;
        }

        protected override byte[] CreatePage()
        {
            return report.Render();
        }
    }
}

namespace DevExpress.XtraReports.Configuration
{
    public class StorageOptions
    {
        public DevExpress.XtraReports.UI.SerializationFormat SavingFormat { get; set; }
        public bool ShouldKeepLoadingFormat { get; set; } = true;
    }

    public class Settings
    {
        public static Settings Default { get; } = new Settings();
        public StorageOptions StorageOptions { get; } = new StorageOptions();
    }
}

namespace DevExpress.XtraReports.Extensions
{
    /// <summary>Where the designer and the code read report layouts by name (url).</summary>
    public abstract class ReportStorageExtension
    {
        public static ReportStorageExtension Global { get; private set; }

        public static void RegisterExtensionGlobal(ReportStorageExtension extension)
        {
            Global = extension;
        }

        public abstract byte[] GetData(string url);
        public abstract string[] GetStandardUrls(ITypeDescriptorContext context);
    }
}

namespace DevExpress.XtraPrinting
{
    /// <summary>Shows a document's page in a preview window.</summary>
    public abstract class PrintTool
    {
        public System.Windows.Forms.Form PreviewForm { get; private set; }

        protected abstract byte[] CreatePage();

        public void ShowPreview()
        {
            var picture = new System.Windows.Forms.PictureBox
            {
                Dock = System.Windows.Forms.DockStyle.Fill,
                SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom,
                Image = Image.FromStream(new MemoryStream(CreatePage()))
            };
            PreviewForm = new System.Windows.Forms.Form { Text = "Print Preview" };
            PreviewForm.Controls.Add(picture);
            PreviewForm.Show();
        }
    }
}
