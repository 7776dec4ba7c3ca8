/*
 * Declares a listener event payload with its source, an optional log header and line ID, and a
 * message. It also holds device command strings and the reader-type and source enums.
 */
using System;

namespace SerialPortLibrary
{
    public class SerialPortListenerEventArgs : EventArgs
    {
        SourceUIType sourceUI;

        public SourceUIType SourceUI
        {
            get { return sourceUI; }
        }

        int? logLineID;

        public int? LogLineID
        {
            get { return logLineID; }
        }
        int? logHeaderID;

        public int? LogHeaderID
        {
            get { return logHeaderID; }
        }

        string message;

        public string Message
        {
            get { return message; }
        }

        public SerialPortListenerEventArgs(SourceUIType sourceUI, int? logHeaderID, string message)
        {
            this.sourceUI = sourceUI;
            this.logHeaderID = logHeaderID;
            this.message = message;
        }

        /// <summary>
        /// Chains to the three-argument constructor; without this constructor, LogLineID stays
        /// null.
        /// </summary>
        public SerialPortListenerEventArgs(SourceUIType sourceUI, int? logHeaderID, string message, int? logLineID) : this(sourceUI, logHeaderID, message)
        {
            this.logLineID = logLineID;
        }
    }


    internal class EBSerialDeviceControl
    {
        public const string OpenLength1 = "OA1";
        public const string CloseLength1 = "OA0";

        public const string BeepOpen = "OB1";
        public const string BeepClose = "OB0";
    }

    /// <summary>
    /// DACom picks its read path and default baud rate by this value; a None port gets no handlers
    /// and is not opened.
    /// </summary>
    public enum COMM_Option { None = 0, MagReader = 1, BIOScrypt = 2, PCPRox = 3 };
    public enum SourceUIType { WinService, Application }
}
