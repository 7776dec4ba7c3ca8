using System;

namespace HelperLibrary
{
    public static class AdvConvert
    {
        /// <summary>
        /// Reads a yes/no value: "true", "1", "yes", "y", "on" give true and "false", "0", "no",
        /// "n", "off" give false (letter case and spaces ignored); anything else, empty text or
        /// null gives null.
        /// </summary>
        public static bool? ToBoolean(object value)
        {
            if (value == null || value == DBNull.Value)
                return null;
            if (value is bool)
                return (bool)value;
            switch (Convert.ToString(value).Trim().ToLowerInvariant())
            {
                case "true":
                case "1":
                case "yes":
                case "y":
                case "on":
                    return true;
                case "false":
                case "0":
                case "no":
                case "n":
                case "off":
                    return false;
                default:
                    return null;
            }
        }
    }
}
