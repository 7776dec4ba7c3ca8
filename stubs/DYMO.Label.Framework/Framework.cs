// Stand-in for the DYMO label printer SDK (DYMO.Label.Framework): opens label files and lists the label printers.
// No printer can be had here: the printers are the names in the appSetting "DYMO.Printers" (separated by ';'),
// and what they print is kept as PNG files in the folder the appSetting "DYMO.PrintFolder" names (relative to
// the program's folder; default: DYMO.Printed in the temp folder) and in PrintedLabels.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;

namespace DYMO.Label.Framework
{
    public interface IPrinter
    {
        string Name { get; }
        bool IsConnected { get; }
        /// <summary>Labels left on the roll, -1 when the printer does not report it.</summary>
        int LabelsRemaining { get; }
    }

    /// <summary>One label that a printer put out: the printer, the job, the text on it and its PNG file.</summary>
    public class PrintedLabel
    {
        public string PrinterName { get; internal set; }
        public string JobTitle { get; internal set; }
        public string Text { get; internal set; }
        public string FileName { get; internal set; }
    }

    public static class Framework
    {
        private static readonly List<PrintedLabel> printed = new List<PrintedLabel>();

        public static ILabel Open(string fileName)
        {
            return new LabelFile(File.ReadAllText(fileName));
        }

        public static IEnumerable<IPrinter> GetPrinters()
        {
            string names = ConfigurationManager.AppSettings["DYMO.Printers"] ?? "";
            return names.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries)
                .Select(n => (IPrinter)new LabelPrinter(n.Trim())).ToList();
        }

        public static IReadOnlyList<PrintedLabel> PrintedLabels
        {
            get { lock (printed) return printed.ToList(); }
        }

        internal static string PrintFolder
        {
            get
            {
                string folder = ConfigurationManager.AppSettings["DYMO.PrintFolder"];
                return string.IsNullOrEmpty(folder) ? Path.Combine(Path.GetTempPath(), "DYMO.Printed") : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder);
            }
        }

        internal static void Keep(string printerName, string jobTitle, string text, byte[] png)
        {
            Directory.CreateDirectory(PrintFolder);
            lock (printed)
            {
                string file = Path.Combine(PrintFolder, string.Format("{0:yyyyMMdd-HHmmss-fff}-{1}.png", DateTime.Now, printed.Count + 1));
                File.WriteAllBytes(file, png);
                printed.Add(new PrintedLabel { PrinterName = printerName, JobTitle = jobTitle, Text = text, FileName = file });
            }
        }

        private class LabelPrinter : IPrinter
        {
            public LabelPrinter(string name) { Name = name; }
            public string Name { get; }
            public bool IsConnected { get { return true; } }
            public int LabelsRemaining { get { return -1; } }
        }
    }
}
