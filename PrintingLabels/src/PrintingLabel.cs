using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using DYMO.Label.Framework;

namespace PrintingLabels
{
    /// <summary>
    /// A label template (a DYMO label file) opened through the label printer's SDK, whose objects take
    /// the visitor's values before it is rendered or printed.
    /// </summary>
    public class PrintingLabel : IDisposable
    {
        private const string NativeSuffix = " (DYMO Native)";
        private ILabel label;
        private string loadedFileName;
        private string printerName;

        public string TemplateFileName { get; set; }
        public bool IsInitialized { get; set; }
        /// <summary>Set once a value was written into the label; cleared by Initialize and ClearObjectValues.</summary>
        public bool IsFormatted { get; set; }
        public PrintParams PrintParams { get; set; } = new PrintParams();

        public void Initialize()
        {
            Initialize(TemplateFileName);
        }

        public void Initialize(string printerName, string templateFileName)
        {
            this.printerName = printerName;
            Initialize(templateFileName);
        }

        /// <summary>Opens the template; a file that can't be opened throws and leaves the label uninitialized.</summary>
        public void Initialize(string templateFileName)
        {
            TemplateFileName = templateFileName;
            IsInitialized = false;
            IsFormatted = false;
            label = null;
            label = Framework.Open(templateFileName);
            loadedFileName = templateFileName;
            IsInitialized = true;
        }

        public string[] ObjectNames
        {
            get { return label == null ? new string[0] : label.ObjectNames; }
        }

        /// <summary>The kind of the object in the label file; the kiosk fills the person kinds (Visitor, Host, ...) with text.</summary>
        public DTypeObject GetObjectType(string objectName)
        {
            DTypeObject type;
            if (label == null || !Enum.TryParse(label.GetObjectTypeName(objectName), out type))
                return DTypeObject.UnknownObject;
            return type;
        }

        public void SetObjectValue(string objectName, string value)
        {
            DTypeObject type = GetObjectType(objectName);
            if (type == DTypeObject.ImageObject || type == DTypeObject.ShapeObject || type == DTypeObject.UnknownObject)
                throw new NotSupportedException(string.Format("Label object '{0}' of type {1} does not take text.", objectName, type));
            label.SetObjectText(objectName, value);
            IsFormatted = true;
        }

        public void SetObjectValue(string objectName, Image value)
        {
            DTypeObject type = GetObjectType(objectName);
            if (type != DTypeObject.ImageObject)
                throw new NotSupportedException(string.Format("Label object '{0}' of type {1} does not take a picture.", objectName, type));
            using (var png = new MemoryStream())
            {
                value.Save(png, ImageFormat.Png);
                png.Position = 0;
                label.SetImagePngData(objectName, png);
            }
            IsFormatted = true;
        }

        /// <summary>Puts the template's own values back by opening it again.</summary>
        public void ClearObjectValues()
        {
            if (label != null)
                label = Framework.Open(loadedFileName);
            IsFormatted = false;
        }

        public Image RenderToPngImage()
        {
            if (label == null)
                return null;
            return Image.FromStream(new MemoryStream(label.RenderAsPng()));
        }

        public void Print(string printerName)
        {
            if (label == null)
                throw new InvalidOperationException("No label template is loaded.");
            label.Print(printerName, PrintParams.ConvertToIPrintParams());
            this.printerName = printerName;
        }

        /// <summary>Labels left in the printer, or -1 when it doesn't tell.</summary>
        public int GetConsumables()
        {
            IPrinter printer = Framework.GetPrinters().FirstOrDefault(p => p.Name == printerName);
            return printer == null ? -1 : printer.LabelsRemaining;
        }

        /// <summary>The label printers, marked " (DYMO Native)", then the system's printers.</summary>
        public static List<string> GetPrinterNames()
        {
            List<string> names = Framework.GetPrinters().Select(p => p.Name + NativeSuffix).ToList();
            names.AddRange(PrinterSettings.InstalledPrinters.Cast<string>());
            return names;
        }

        public static bool CheckIsPrinterConnected(string printerName)
        {
            IPrinter printer = Framework.GetPrinters().FirstOrDefault(p => p.Name == printerName);
            return printer != null && printer.IsConnected;
        }

        public void Dispose()
        {
            label = null;
            IsInitialized = false;
            IsFormatted = false;
        }
    }
}
