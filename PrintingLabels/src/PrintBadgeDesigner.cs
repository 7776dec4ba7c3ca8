using DevExpress.XtraReports.UI;

namespace PrintingLabels
{
    /// <summary>
    /// The blank badge report the designer's New command opens; designMode tells whether it gets design-mode
    /// (fields only) or print-mode (the visitor's values) data.
    /// </summary>
    public class PrintBadgeDesigner : XtraReport
    {
        public PrintBadgeDesigner(bool designMode)
        {
            IsDesignMode = designMode;
            DisplayName = "Badge";
        }

        public bool IsDesignMode { get; }
    }
}
