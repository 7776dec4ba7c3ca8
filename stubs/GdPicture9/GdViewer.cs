// Stands in for the GdPicture document viewer control (GdPicture9.GdViewer), written from the
// kiosk's document question: a plain WinForms control that shows images (each frame of a TIFF a
// page) itself and, having no PDF renderer, counts a PDF's pages and shows the page number.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace GdPicture9
{
    /// <summary>
    /// Keeps decoded bitmaps for an image document, or only a page count for a PDF, and a 1-based
    /// CurrentPage that DisplayPage, the wheel and the page methods move within 1 to PageCount.
    /// OnPaint draws the current bitmap fitted to the control and scaled by Zoom, or, for a PDF,
    /// the text "Page n of m". Apart from EnableMouseWheel and ZoomStep, the designer properties
    /// are only stored and change nothing that is drawn.
    /// </summary>
    public enum GdPictureStatus
    {
        OK = 0,
        GenericError = 1,
        InvalidParameter = 2,
        UnsupportedImageFormat = 4
    }

    public enum DisplayQuality { DisplayQualityLow = 0, DisplayQualityBilinear, DisplayQualityBicubic, DisplayQualityHighQualityBilinear, DisplayQualityHighQualityBicubic }
    public enum ViewerDocumentAlignment { DocumentAlignmentTopLeft = 0, DocumentAlignmentTopCenter, DocumentAlignmentTopRight, DocumentAlignmentMiddleLeft, DocumentAlignmentMiddleRight, DocumentAlignmentBottomLeft, DocumentAlignmentMiddleCenter }
    public enum ViewerDocumentPosition { DocumentPositionTopLeft = 0, DocumentPositionTopCenter, DocumentPositionMiddleCenter }
    public enum MouseButton { MouseButtonNone = 0, MouseButtonLeft, MouseButtonRight, MouseButtonMiddle }
    public enum ViewerMouseMode { MouseModeDefault = 0, MouseModeAreaSelection, MouseModePan, MouseModeMagnifier }
    public enum ViewerMouseWheelMode { MouseWheelModeZoom = 0, MouseWheelModeVerticalScroll }
    public enum ViewerZoomMode { ZoomModeCustom = 0, ZoomModeFitToViewer, ZoomModeWidthViewer, ZoomModeHeightViewer }

    public delegate void ScrollViewerEventHandler();

    public class GdViewer : Control
    {
        private const double zoomMax = 10.0;
        private readonly List<Image> pages = new List<Image>();
        private int pdfPageCount;

        public GdViewer()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
            ZoomStep = 25;
            Zoom = 1.0;
        }

        public event ScrollViewerEventHandler ScrollViewer;

        // Set by the designer; kept as they are.
        public bool AllowDropFile { get; set; }
        public bool AnimateGIF { get; set; }
        public BorderStyle BorderStyle { get; set; }
        public bool ContinuousViewMode { get; set; }
        public DisplayQuality DisplayQuality { get; set; }
        public bool DisplayQualityAuto { get; set; }
        public ViewerDocumentAlignment DocumentAlignment { get; set; }
        public ViewerDocumentPosition DocumentPosition { get; set; }
        public bool EnabledProgressBar { get; set; }
        public bool EnableMenu { get; set; }
        public bool EnableMouseWheel { get; set; }
        public bool ForceScrollBars { get; set; }
        public bool ForceTemporaryModeForImage { get; set; }
        public bool ForceTemporaryModeForPDF { get; set; }
        public float Gamma { get; set; }
        public bool HQAnnotationRendering { get; set; }
        public bool IgnoreDocumentResolution { get; set; }
        public bool KeepDocumentPosition { get; set; }
        public bool LockViewer { get; set; }
        public int MagnifierHeight { get; set; }
        public int MagnifierWidth { get; set; }
        public float MagnifierZoomX { get; set; }
        public float MagnifierZoomY { get; set; }
        public MouseButton MouseButtonForMouseMode { get; set; }
        public ViewerMouseMode MouseMode { get; set; }
        public ViewerMouseWheelMode MouseWheelMode { get; set; }
        public bool OptimizeDrawingSpeed { get; set; }
        public bool PdfDisplayFormField { get; set; }
        public bool PdfEnableLinks { get; set; }
        public bool PDFShowDialogForPassword { get; set; }
        public Color RectBorderColor { get; set; }
        public int RectBorderSize { get; set; }
        public bool RectIsEditable { get; set; }
        public bool RegionsAreEditable { get; set; }
        public bool ScrollBars { get; set; }
        public short ScrollLargeChange { get; set; }
        public short ScrollSmallChange { get; set; }
        public bool SilentMode { get; set; }
        public bool ZoomCenterAtMousePosition { get; set; }
        public ViewerZoomMode ZoomMode { get; set; }
        public int ZoomStep { get; set; }

        public double Zoom { get; set; }

        public double ZoomMax
        {
            get { return zoomMax; }
        }

        public int PageCount
        {
            get { return pages.Count > 0 ? pages.Count : pdfPageCount; }
        }

        public int CurrentPage { get; private set; }

        public GdPictureStatus DisplayFromByteArray(byte[] data)
        {
            CloseDocument();
            if (data == null || data.Length == 0)
                return GdPictureStatus.InvalidParameter;
            string head = Encoding.ASCII.GetString(data, 0, Math.Min(5, data.Length));
            if (head == "%PDF-")
            {
                pdfPageCount = Regex.Matches(Encoding.ASCII.GetString(data), @"/Type\s*/Page(?![s\w])").Count;
                if (pdfPageCount == 0)
                    return GdPictureStatus.GenericError;
            }
            else
            {
                try
                {
                    using (var stream = new MemoryStream(data))
                    using (var image = Image.FromStream(stream))
                    {
                        int frames = 1;
                        try { frames = image.GetFrameCount(FrameDimension.Page); } catch (Exception) { }
                        for (int i = 0; i < frames; i++)
                        {
                            if (frames > 1)
                                image.SelectActiveFrame(FrameDimension.Page, i);
                            pages.Add(new Bitmap(image));
                        }
                    }
                }
                catch (ArgumentException)
                {
                    return GdPictureStatus.UnsupportedImageFormat;
                }
            }
            CurrentPage = 1;
            Zoom = 1.0;
            Invalidate();
            return GdPictureStatus.OK;
        }

        public GdPictureStatus DisplayNextPage()
        {
            return DisplayPage(CurrentPage + 1);
        }

        public GdPictureStatus DisplayPreviousPage()
        {
            return DisplayPage(CurrentPage - 1);
        }

        public GdPictureStatus ZoomIN()
        {
            if (PageCount == 0)
                return GdPictureStatus.GenericError;
            Zoom = Math.Min(zoomMax, Zoom * (1 + ZoomStep / 100.0));
            Invalidate();
            return GdPictureStatus.OK;
        }

        public GdPictureStatus ZoomOUT()
        {
            if (PageCount == 0)
                return GdPictureStatus.GenericError;
            Zoom = Zoom / (1 + ZoomStep / 100.0);
            Invalidate();
            return GdPictureStatus.OK;
        }

        public void CloseDocument()
        {
            foreach (Image page in pages)
                page.Dispose();
            pages.Clear();
            pdfPageCount = 0;
            CurrentPage = 0;
        }

        public void Clear()
        {
            Invalidate();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
                CloseDocument();
            base.Dispose(disposing);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (!EnableMouseWheel || PageCount == 0)
                return;
            // Here the wheel always turns pages, with a downward turn giving the next page,
            // whatever MouseWheelMode holds; GdPicture's viewer uses that mode to choose between
            // zooming and scrolling.
            DisplayPage(CurrentPage + (e.Delta < 0 ? 1 : -1));
            var handler = ScrollViewer;
            if (handler != null)
                handler();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (CurrentPage < 1)
                return;
            if (pages.Count > 0)
            {
                Image page = pages[CurrentPage - 1];
                double fit = Math.Min((double)ClientSize.Width / page.Width, (double)ClientSize.Height / page.Height);
                int w = (int)(page.Width * fit * Zoom), h = (int)(page.Height * fit * Zoom);
                e.Graphics.DrawImage(page, (ClientSize.Width - w) / 2, 0, w, h);
            }
            else
            {
                TextRenderer.DrawText(e.Graphics, string.Format("Page {0} of {1}", CurrentPage, PageCount), Font,
                    ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            }
        }

        private GdPictureStatus DisplayPage(int page)
        {
            if (page < 1 || page > PageCount)
                return GdPictureStatus.InvalidParameter;
            CurrentPage = page;
            Invalidate();
            return GdPictureStatus.OK;
        }
    }
}
