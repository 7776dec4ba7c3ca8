// Stand-in for the DYMO label printer SDK (DYMO.Label.Framework): the print settings a print job takes.
using System;

namespace DYMO.Label.Framework
{
    public interface IPrintParams
    {
        int Copies { get; set; }
        string JobTitle { get; set; }
    }

    public class LabelWriterPrintParams : IPrintParams
    {
        public int Copies { get; set; } = 1;
        public string JobTitle { get; set; }
        /// <summary>Any direction enum whose name is LeftToRight or RightToLeft; RightToLeft renders text right to left.</summary>
        public Enum FlowDirection { get; set; }
    }
}
