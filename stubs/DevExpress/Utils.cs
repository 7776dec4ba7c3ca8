// Stand-in for DevExpress.Utils (DevExpress WinForms controls): appearance settings, the drawing cache handed to
// owner-draw handlers, SVG images and the list of classes trusted when layouts are read.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Xml.Linq;

namespace DevExpress.Utils
{
    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
    }

    public class AppearanceObject
    {
        private readonly Func<Font> defaultFont;
        private Font font;

        public AppearanceObject(Func<Font> defaultFont)
        {
            this.defaultFont = defaultFont;
        }

        public AppearanceOptions Options { get; } = new AppearanceOptions();

        public Font Font
        {
            get { return Options.UseFont && font != null ? font : defaultFont(); }
            set { font = value; }
        }

        public StringFormat GetStringFormat()
        {
            return new StringFormat(StringFormatFlags.NoWrap) { LineAlignment = StringAlignment.Center, Trimming = StringTrimming.EllipsisCharacter };
        }
    }

    public static class DeserializationSettings
    {
        private static readonly HashSet<Type> trusted = new HashSet<Type>();

        /// <summary>
        /// This stub only collects the types, and nothing in it reads the set back. DevExpress
        /// checks its trusted classes when it deserializes layouts.
        /// </summary>
        public static void RegisterTrustedClass(Type type)
        {
            lock (trusted) trusted.Add(type);
        }
    }
}

namespace DevExpress.Utils.Drawing
{
    public class GraphicsCache
    {
        public GraphicsCache(Graphics graphics)
        {
            Graphics = graphics;
        }

        public Graphics Graphics { get; }

        public void FillRectangle(Color color, Rectangle rect)
        {
            using (var brush = new SolidBrush(color)) Graphics.FillRectangle(brush, rect);
        }

        public void FillRectangle(Brush brush, Rectangle rect)
        {
            Graphics.FillRectangle(brush, rect);
        }

        public void DrawRectangle(Pen pen, Rectangle rect)
        {
            Graphics.DrawRectangle(pen, rect);
        }

        public void DrawString(string text, Font font, Brush brush, Rectangle rect, StringFormat format)
        {
            Graphics.DrawString(text, font, brush, rect, format);
        }
    }
}

namespace DevExpress.Utils.Svg
{
    public interface ISvgPaletteProvider
    {
    }

    /// <summary>An SVG picture of the size its width/height (or viewBox) give; the stand-in paints no shapes.</summary>
    public class SvgImage
    {
        public double Width { get; private set; }
        public double Height { get; private set; }

        public static SvgImage FromStream(Stream stream)
        {
            var svg = XDocument.Load(stream).Root;
            var box = ((string)svg.Attribute("viewBox") ?? "0 0 16 16").Split(new[] { ' ', ',' }, StringSplitOptions.RemoveEmptyEntries);
            return new SvgImage { Width = Length(svg, "width", box[2]), Height = Length(svg, "height", box[3]) };
        }

        private static double Length(XElement svg, string name, string fallback)
        {
            return double.Parse(((string)svg.Attribute(name) ?? fallback).Replace("px", ""), CultureInfo.InvariantCulture);
        }

        public Image Render(ISvgPaletteProvider palette, double scale)
        {
            return new Bitmap(Math.Max(1, (int)Math.Round(Width * scale)), Math.Max(1, (int)Math.Round(Height * scale)));
        }
    }
}
