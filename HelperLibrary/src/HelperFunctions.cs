using System;

namespace HelperLibrary
{
    /// <summary>
    /// Class HelperFunctions
    /// </summary>
    public class HelperFunctions
    {
        /// <summary>
        /// The client time zone offset
        /// </summary>
        public static TimeSpan ClientTimeZoneOffset = TimeZone.CurrentTimeZone.GetUtcOffset(DateTime.Now);

        /// <summary>
        /// The server time zone offset
        /// </summary>
        public static TimeSpan ServerTimeZoneOffset;

        /// <summary>
        /// Dates the offset.
        /// </summary>
        /// <param name="dt">The dt.</param>
        /// <param name="Inverse">if set to <c>true</c> [inverse].</param>
        /// <returns>DateTime.</returns>
        public static DateTime DateOffset(DateTime dt, bool Inverse)
        {
            // The copy keeps the ticks but not the Kind, so the result is always Unspecified.
            DateTime ret = new DateTime(dt.Ticks);
            if (!Inverse)
            {
                // Moves a server time to client time. For example, with the client at +2h and the
                // server at +0h, 10:00 becomes 12:00.
                ret = ret.Add(HelperFunctions.ClientTimeZoneOffset - HelperFunctions.ServerTimeZoneOffset);
            }
            else
            {
                ret = ret.Add(HelperFunctions.ServerTimeZoneOffset - HelperFunctions.ClientTimeZoneOffset);
            }
            return ret;
        }

        /// <summary>
        /// Correcting the date time.
        /// </summary>
        /// <param name="dt">The date time to correct</param>
        /// <returns>a corrected format c# datetime type</returns>
        public static string CorrectingDateTime(string dt)
        {
            string[] spltDt = dt.Split(' ', '/', '\\', ':', '-');
            // Four parts means a date plus hours and minutes with no seconds, so ":00" supplies
            // the seconds.
            if (spltDt.Length == 4)
            {
                return dt + ":00";
            }
            return dt;
        }

        /// <summary>
        /// Dates the offset object.
        /// </summary>
        /// <param name="dt">The dt.</param>
        /// <param name="Inverse">if set to <c>true</c> [inverse].</param>
        /// <returns>Object.</returns>
        public static object DateOffsetObj(object dt, bool Inverse)
        {
            // Null and DBNull are returned unchanged so that empty database values pass through.
            if (dt == null || dt is DBNull)
            {
                return dt;
            }
            else if (dt is string)
            {
                string s = Convert.ToString(dt);
                if (s.Length == 0)
                    return s;
                bool time = false;
                // Text no longer than the current short time string is taken as a time only. It is
                // dated today, and the result is returned as a short time.
                if (s.Length <= DateTime.Now.ToShortTimeString().Length)
                {
                    time = true;
                    s = DateTime.Now.ToShortDateString() + " " + s;
                }

                DateTime result;
                try
                {
                    // A 25-character value with "T" is read as "yyyy-MM-ddTHH:mm:ss" plus an
                    // offset such as "+02:00". The offset is cut off and ignored.
                    if ((s.IndexOf("T") > -1) && (s.Length == 25))
                    {
                        s = s.Substring(0, 19);
                        s = s.Replace('T', ' ');
                    }
                    result = HelperFunctions.DateOffset(Convert.ToDateTime(s), Inverse);
                }
                catch (Exception)
                {
                    // The retry adds missing seconds. If parsing still fails, an empty string is
                    // returned instead of throwing.
                    try
                    {
                        s = HelperFunctions.CorrectingDateTime(s);
                        result = HelperFunctions.DateOffset(Convert.ToDateTime(s), Inverse);
                    }
                    catch (Exception)
                    {
                        s = "";
                        return s;
                    }
                }
                if (time)
                    return result.ToShortTimeString();
                else
                    return result.ToString();
            }
            else if (dt is DateTime)
            {
                return HelperFunctions.DateOffset(Convert.ToDateTime(dt), Inverse);
            }
            else
            {
                // last try
                return HelperFunctions.DateOffset(Convert.ToDateTime(dt), Inverse);
            }
        }

        #region C# Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="HelperFunctions"/> class.
        /// </summary>
        public HelperFunctions()
        {
        }
        #endregion
    }
}
