// Stand-in for the DYMO label printer SDK (DYMO.Label.Framework): a label opened from a label file (the XML
// of a DieCutLabel: ObjectInfo elements each holding one TextObject, ImageObject, ... and its Bounds, in twips),
// whose objects take text or a PNG picture, rendered to PNG and "printed" (kept, see Framework).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace DYMO.Label.Framework
{
    public interface ILabel
    {
        string[] ObjectNames { get; }
        /// <summary>The element name of the object in the label file: TextObject, ImageObject, ...</summary>
        string GetObjectTypeName(string objectName);
        void SetObjectText(string objectName, string text);
        void SetImagePngData(string objectName, Stream pngData);
        byte[] RenderAsPng();
        void Print(string printerName, IPrintParams printParams);
    }

    internal class LabelFile : ILabel
    {
        private const float TwipsPerPixel = 15f; // 96 dpi
        private readonly XElement root;

        public LabelFile(string xml)
        {
            root = XDocument.Parse(xml).Root;
        }

        private IEnumerable<XElement> Objects
        {
            get { return root.Descendants("ObjectInfo").Select(i => i.Elements().FirstOrDefault(e => e.Name.LocalName != "Bounds")).Where(o => o != null); }
        }

        private XElement Find(string objectName)
        {
            var found = Objects.FirstOrDefault(o => (string)o.Element("Name") == objectName);
            if (found == null) throw new ArgumentException("The label has no object named '" + objectName + "'.");
            return found;
        }

        public string[] ObjectNames
        {
            get { return Objects.Select(o => (string)o.Element("Name")).Where(n => n != null).ToArray(); }
        }

        public string GetObjectTypeName(string objectName)
        {
            return Find(objectName).Name.LocalName;
        }

        public void SetObjectText(string objectName, string text)
        {
            var o = Find(objectName);
            if (o.Name.LocalName == "ImageObject" || o.Name.LocalName == "ShapeObject")
                throw new InvalidOperationException(o.Name.LocalName + " '" + objectName + "' holds no text.");
            var element = o.Element("StyledText")?.Element("Element");
            if (element != null)
            {
                element.ElementsAfterSelf("Element").Remove();
                element.SetElementValue("String", text ?? "");
            }
            else
            {
                o.SetElementValue("Text", text ?? "");
            }
        }

        public void SetImagePngData(string objectName, Stream pngData)
        {
            var o = Find(objectName);
            if (o.Name.LocalName != "ImageObject")
                throw new InvalidOperationException(o.Name.LocalName + " '" + objectName + "' holds no picture.");
            var bytes = new MemoryStream();
            pngData.CopyTo(bytes);
            o.Element("ImageLocation")?.Remove();
            o.SetElementValue("Image", Convert.ToBase64String(bytes.ToArray()));
        }

        private static string TextOf(XElement o)
        {
            var styled = o.Element("StyledText");
            if (styled != null) return string.Concat(styled.Elements("Element").Select(e => (string)e.Element("String")));
            return (string)o.Element("Text") ?? "";
        }

        private static float Attr(XElement e, string name)
        {
            float value;
            return e != null && float.TryParse((string)e.Attribute(name), NumberStyles.Float, CultureInfo.InvariantCulture, out value) ? value : 0f;
        }

        public byte[] RenderAsPng()
        {
            return Render(false);
        }

        private byte[] Render(bool rightToLeft)
        {
            var paper = root.Element("DrawCommands")?.Elements().FirstOrDefault();
            float width = Attr(paper, "Width"), height = Attr(paper, "Height");
            if ((string)root.Element("PaperOrientation") == "Landscape") { var w = width; width = height; height = w; }
            foreach (var bounds in root.Descendants("Bounds"))
            {
                if (paper == null)
                {
                    width = Math.Max(width, Attr(bounds, "X") + Attr(bounds, "Width"));
                    height = Math.Max(height, Attr(bounds, "Y") + Attr(bounds, "Height"));
                }
            }
            using (var bitmap = new Bitmap(Math.Max(1, (int)(width / TwipsPerPixel)), Math.Max(1, (int)(height / TwipsPerPixel))))
            using (var g = Graphics.FromImage(bitmap))
            {
                g.Clear(Color.White);
                g.SmoothingMode = SmoothingMode.AntiAlias;
                foreach (var o in Objects)
                {
                    var b = o.Parent.Element("Bounds");
                    var rect = new RectangleF(Attr(b, "X") / TwipsPerPixel, Attr(b, "Y") / TwipsPerPixel, Attr(b, "Width") / TwipsPerPixel, Attr(b, "Height") / TwipsPerPixel);
                    switch (o.Name.LocalName)
                    {
                        case "ImageObject":
                            var data = (string)o.Element("Image");
                            if (string.IsNullOrEmpty(data)) break;
                            using (var image = Image.FromStream(new MemoryStream(Convert.FromBase64String(data))))
                            {
                                float scale = Math.Min(rect.Width / image.Width, rect.Height / image.Height);
                                g.DrawImage(image, rect.X, rect.Y, image.Width * scale, image.Height * scale);
                            }
                            break;
                        case "ShapeObject":
                            using (var pen = new Pen(Color.Black, Math.Max(1f, Attr(o.Element("LineWidth"), "Value") / TwipsPerPixel)))
                            {
                                if ((string)o.Element("ShapeType") == "HorizontalLine") g.DrawLine(pen, rect.Left, rect.Top + rect.Height / 2, rect.Right, rect.Top + rect.Height / 2);
                                else if ((string)o.Element("ShapeType") == "Ellipse") g.DrawEllipse(pen, rect.X, rect.Y, rect.Width, rect.Height);
                                else g.DrawRectangle(pen, rect.X, rect.Y, rect.Width, rect.Height);
                            }
                            break;
                        default:
                            DrawText(g, o, rect, rightToLeft);
                            break;
                    }
                }
                var png = new MemoryStream();
                bitmap.Save(png, ImageFormat.Png);
                return png.ToArray();
            }
        }

        private static void DrawText(Graphics g, XElement o, RectangleF rect, bool rightToLeft)
        {
            string text = o.Name.LocalName == "DateTimeObject" ? DateTime.Now.ToString(CultureInfo.CurrentCulture) : TextOf(o);
            if (string.IsNullOrEmpty(text)) return;
            var font = o.Descendants("Font").FirstOrDefault();
            string family = (string)font?.Attribute("Family") ?? "Arial";
            float size = Attr(font, "Size") > 0 ? Attr(font, "Size") : 12f;
            var style = (string)font?.Attribute("Bold") == "True" ? FontStyle.Bold : FontStyle.Regular;
            using (var format = new StringFormat(rightToLeft ? StringFormatFlags.DirectionRightToLeft : 0))
            {
                // Shrinks the text until it fits its bounds, as the label's ShrinkToFit does.
                for (; ; size -= 0.5f)
                {
                    using (var f = new Font(family, size, style, GraphicsUnit.Point))
                    {
                        if (size <= 4f || g.MeasureString(text, f, (int)Math.Max(1, rect.Width), format).Height <= rect.Height)
                        {
                            g.DrawString(text, f, Brushes.Black, rect, format);
                            return;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Unlike the DYMO SDK, which sends a job to the named printer, this stub renders the label
        /// to a PNG and hands it to Framework.Keep once per copy, together with the printer name,
        /// the job title and the text of the label's text objects joined by newlines.
        /// </summary>
        public void Print(string printerName, IPrintParams printParams)
        {
            var printer = Framework.GetPrinters().FirstOrDefault(p => string.Equals(p.Name, printerName, StringComparison.OrdinalIgnoreCase));
            if (printer == null || !printer.IsConnected)
                throw new InvalidOperationException("The label printer '" + printerName + "' is not connected.");
            var lw = printParams as LabelWriterPrintParams;
            byte[] png = Render(lw != null && Convert.ToString(lw.FlowDirection) == "RightToLeft");
            string text = string.Join(Environment.NewLine, Objects.Where(o => o.Name.LocalName != "ImageObject" && o.Name.LocalName != "ShapeObject").Select(TextOf));
            for (int i = 0; i < printParams.Copies; i++)
            {
                Framework.Keep(printer.Name, printParams.JobTitle, text, png);
            }
        }
    }
}
