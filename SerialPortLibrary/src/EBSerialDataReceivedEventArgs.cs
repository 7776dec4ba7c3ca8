/*
 * Holds one receive result from DACom: the event type, the port, the IDs, any caught exception and
 * the hex of the received data. StatusSys stays 0 unless the second constructor sets it.
 */
using System;
using System.Text;
using System.IO.Ports;

namespace SerialPortLibrary
{
    public class EBSerialDataReceivedEventArgs : EventArgs
    {
        Exception error;
        public string ComDataHex { get; }
        public int StatusSys { get; }

        public Exception Error
        {
            get { return error; }
        }

        public string ComDataRaw
        {
            // Decodes the hex back to text with the port's Encoding; with empty or null hex, or no
            // port, it returns ComDataHex as it is.
            get { return (string.IsNullOrEmpty(ComDataHex) || Com == null) ? ComDataHex : Com.Encoding.GetString(HelperLibrary.Hex.DecodeHexString(ComDataHex)); }
        }

        SerialData serialData;

        public SerialData EventType
        {
            get { return serialData; }
        }

        EBSerialPort com;
        string[] userID;

        public string[] UserID
        {
            get { return userID; }
        }

        public EBSerialPort Com
        {
            get { return com; }
        }

        public EBSerialDataReceivedEventArgs(SerialData serialData, EBSerialPort com, string[] userID, Exception error, string comDataHex)
        {
            this.serialData = serialData;
            this.com = com;
            this.userID = userID;

            this.error = error;
            this.ComDataHex = comDataHex;
        }

        public EBSerialDataReceivedEventArgs(SerialData serialData, EBSerialPort com, string[] userID, Exception error, string comDataHex, int statusSys) : this(serialData, com, userID, error, comDataHex )
        {
            this.StatusSys = statusSys;
        }
    }
}
