/*
 * Roll choices with explicit codes; default value 0 matches no member.
 */
namespace PrintingLabels
{
    public enum RollSelection
    {
        Auto = 0x000F,
        Right = 0x0101,
        Left = 0x0102
    }
}
