/*
 * Print quality modes; Text is 0 and so the default.
 */
namespace PrintingLabels
{
    public enum LabelWriterPrintQuality
    {
        Text,
        BarcodeAndGraphics,
        Auto
    }
}
