using System;
using System.Text;

namespace HelperLibrary
{
    /// <summary>
    /// Converts bytes to hex text and back. Example: { 0x0D, 0x0A } is "0D0A".
    /// </summary>
    public static class Hex
    {
        /// <summary>
        /// Two upper-case hex digits per byte, no separators. Null gives an empty string.
        /// </summary>
        public static string EncodeHexString(byte[] sArray)
        {
            if (sArray == null)
                return string.Empty;
            StringBuilder sb = new StringBuilder(sArray.Length * 2);
            foreach (byte b in sArray)
                sb.Append(b.ToString("X2"));
            return sb.ToString();
        }

        /// <summary>
        /// Reads two hex digits per byte, in either case; spaces, dashes and line breaks between
        /// the pairs are skipped. Text of odd length or with other characters throws a
        /// FormatException.
        /// </summary>
        public static byte[] DecodeHexString(string s)
        {
            if (s == null)
                return new byte[0];
            StringBuilder digits = new StringBuilder(s.Length);
            foreach (char c in s)
            {
                if (c == ' ' || c == '-' || c == '\r' || c == '\n' || c == '\t')
                    continue;
                if (!Uri.IsHexDigit(c))
                    throw new FormatException(string.Format("'{0}' is not a hex digit", c));
                digits.Append(c);
            }
            if (digits.Length % 2 != 0)
                throw new FormatException("Hex text must have an even number of digits");
            byte[] result = new byte[digits.Length / 2];
            for (int i = 0; i < result.Length; i++)
                result[i] = Convert.ToByte(digits.ToString(i * 2, 2), 16);
            return result;
        }
    }
}
