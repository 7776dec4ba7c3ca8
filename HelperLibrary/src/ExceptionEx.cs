using System;
using System.Text;

namespace HelperLibrary
{
    public static class ExceptionEx
    {
        /// <summary>
        /// The exception and each inner exception in turn, outermost first: type, message and
        /// stack trace of every level.
        /// </summary>
        public static string ToStringRecursive(this Exception ex)
        {
            if (ex == null)
                return string.Empty;
            StringBuilder sb = new StringBuilder();
            int level = 0;
            for (Exception e = ex; e != null; e = e.InnerException, level++)
            {
                if (level > 0)
                    sb.AppendLine(string.Format("---> Inner exception {0}:", level));
                sb.AppendLine(string.Format("{0}: {1}", e.GetType().FullName, e.Message));
                if (!string.IsNullOrEmpty(e.StackTrace))
                    sb.AppendLine(e.StackTrace);
            }
            return sb.ToString();
        }
    }
}
