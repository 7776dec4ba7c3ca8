using System;

namespace HelperLibrary
{
    /// <summary>
    /// An exception the program raises on purpose, for a rule it checks itself, so that callers can
    /// tell it from a fault.
    /// </summary>
    [Serializable]
    public class PException : Exception
    {
        public PException(string message)
            : base(message)
        {
        }

        public PException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
    }
}
