/*
 * Carries one log entry for a port. DACom fills the raw text and hex for received data and passes
 * null for both on status and error messages.
 */
using System;

namespace SerialPortLibrary
{
    public class EBSerialLogEventArgs : EventArgs
    {
        EBSerialPort com;
        string comDataHex;
        string comRawData;
        string message;

        public string Message
        {
            get { return message; }
        }

        public string ComRawData
        {
            get { return comRawData; }
        }

        public string ComDataHex
        {
            get { return comDataHex; }
        }

        public EBSerialPort Com
        {
            get { return com; }
        }

        public EBSerialLogEventArgs(EBSerialPort com, string message, string comRawData, string comDataHex)
        {
            this.com = com;
            this.comRawData = comRawData;
            this.comDataHex = comDataHex;
            this.message = message;
        }
    }
}
