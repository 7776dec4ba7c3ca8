/*
 * Text direction; LeftToRight is 0 and so the default.
 */
namespace PrintingLabels
{
    public enum FlowDirection
    {
        LeftToRight,
        RightToLeft
    }
}
