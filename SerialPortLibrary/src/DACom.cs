/*
 * Manages up to two serial ports, each set to a reader type, and turns the data they receive into
 * user ID strings raised through DataReceived. InitializeCom1Port and InitializeCom2Port close any
 * earlier port in that slot and check the name against EBSerialPort.SerialPortNames.
 * InitializePort then picks the baud rate, hooks the port's events and opens it. On each receive,
 * Com_DataReceived reads the buffer by reader type: BIOScrypt as binary through ReadBinaryInput,
 * MagReader text through GetMagUserID, and PCPRox text split per line and per CR through
 * CheckMultipleUserIDExistance. Port log and error events are relayed through this object's own
 * events, and Close or Dispose release the ports.
 */
using System;
using System.IO.Ports;
using System.Threading;
using System.Diagnostics;
using System.Text;
using System.Collections.Generic;

namespace SerialPortLibrary
{
    public class DACom : IDisposable
    {
        /// <summary>
        /// These are the default rates InitializePort gives when no positive baud is passed: 57600
        /// for BIOScrypt, 9600 for MagReader and PCPRox.
        /// </summary>
        public const int BR57600 = 57600;
        public const int BR9600 = 9600;

        /// <summary>
        /// IDs from the BIOScrypt path and from GetMagUserID (except a null or empty input) end in
        /// this terminator. CheckMultipleUserIDExistance splits on it and keeps it on each piece.
        /// </summary>
        public const string EndofData = "\r";

        public event EventHandler<EBSerialLogEventArgs> LogChanged;
        public event SerialErrorReceivedEventHandler ErrorReceived;
        public event EventHandler<EBSerialDataReceivedEventArgs> DataReceived;
        /// <summary>
        /// Raised for port setup failures other than UnauthorizedAccessException. When it has no
        /// subscribers, those failures go to the trace and LogChanged instead.
        /// </summary>
        public event EventHandler<HelperLibrary.EventArgs<Exception>> GeneralErrorReceived;

        private EBSerialPort com1;
        private EBSerialPort com2;

        /// <summary>
        /// When true, Com_DataReceived drops the first character of each collected ID other than
        /// exactly "0", e.g. "912345\r" becomes "12345\r".
        /// </summary>
        private bool serialStripLeadingDigit;

        public bool SerialStripLeadingDigit
        {
            get { return serialStripLeadingDigit; }
            set { serialStripLeadingDigit = value; }
        }

        public EBSerialPort Com2
        {
            get { return com2; }
        }

        public EBSerialPort Com1
        {
            get { return com1; }
        }


        public DACom()
        {
        }

        /// <summary>
        /// Reads every byte buffered on the port at this moment, returns its hex in ComDataHex and
        /// logs it. The ID is the unsigned little-endian value in bytes 12 to 15, as decimal text.
        /// Frames shorter than 36 bytes give "", which the caller turns into "\r". Example: bytes
        /// 12-15 of 40 E2 01 00 give 0x0001E240, so "123456".
        /// </summary>
        protected string ReadBinaryInput(EBSerialPort mscData, out string ComDataHex)
        {
            byte[] bytInputData;
            string strOutput = "";
            // BytesToRead is a snapshot; bytes that arrive after it stay in the port buffer for a
            // later DataReceived.
            long lngByte = mscData.BytesToRead;

            bytInputData = new byte[lngByte];
            mscData.Read(bytInputData, 0, (int)lngByte);
            ComDataHex = HelperLibrary.Hex.EncodeHexString(bytInputData);

            if (LogChanged != null)
            {
                LogChanged.Invoke(this, new EBSerialLogEventArgs(mscData, "Data Received", Convert.ToString(Encoding.Default.GetChars(bytInputData)), ComDataHex));
            }

            if (lngByte >= 36)
            {
                strOutput = CombineBytes(bytInputData[12], bytInputData[13], bytInputData[14], bytInputData[15]).ToString();
                CombineBytes(bytInputData[16], bytInputData[17], bytInputData[18], bytInputData[19]);
                CombineBytes(bytInputData[20], bytInputData[21], bytInputData[22], bytInputData[23]);
                CombineBytes(bytInputData[24], bytInputData[25], bytInputData[26], bytInputData[27]);

            }

            return strOutput;
        }

        /// <summary>
        /// Joins four bytes little-endian, first byte lowest, each in a whole byte of its own.
        /// Example: bytes 39 30 00 00 (hex) give 0x3039 = 12345.
        /// </summary>
        public long CombineBytes(byte bytFirstByte, byte bytSecondByte, byte bytThirdByte,
                               byte bytForthByte)
        {
            // The shifts are done as int, so a fourth byte of 0x80 or more gives a negative int.
            // The uint cast keeps the bit pattern, so the long result is always 0 to 4294967295,
            // e.g. FF FF FF FF gives 4294967295, not -1.
            return (uint)(bytForthByte << 24 | bytThirdByte << 16 | bytSecondByte << 8 | bytFirstByte);
        }

        /// <summary>
        /// With exactly two non-empty lines, the first token of the second line is used; otherwise
        /// the first token of the first line, minus its leading letters. Tokens are split on % ^ /
        /// ? ; =. Null or empty input is returned unchanged; any other input gives a result ending
        /// in "\r", which is just "\r" when no token is found.
        /// </summary>
        public string GetMagUserID(string strDataString)
        {
            if (string.IsNullOrEmpty(strDataString))
            {
                return strDataString;
            }

            string result = string.Empty;
            char[] splitter = new char[6] { '%', '^', '/', '?', ';', '=' };

            string[] strMidData = strDataString.Split(new char[2] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
            // Example: "%ABC?\r\n;98765=1?\r\n" splits into two lines, and ";98765=1?" gives the
            // tokens "98765" and "1", so the result is "98765\r".
            if (strMidData.Length == 2)
            {
                string[] strMideData2 = strMidData[1].Split(splitter, StringSplitOptions.RemoveEmptyEntries);
                if (strMideData2.Length > 0)
                {
                    result = strMideData2[0];
                }
            }
            else if (strMidData.Length > 0)
            {
                string[] strMideData2 = strMidData[0].Split(splitter, StringSplitOptions.RemoveEmptyEntries);

                if (strMideData2.Length > 0)
                {
                    result = strMideData2[0];

                    // Leading letters are stripped only in this branch: "%B12345^DOE/J^?" gives
                    // the token "B12345", then "12345", then "12345\r". A token of letters only
                    // ends as "", so the result is "\r".
                    while ((string.IsNullOrEmpty(result) == false) && (char.IsLetter(result[0])))
                    {
                        result = (result.Length > 1) ? result.Substring(1) : string.Empty;
                    }
                }
            }

            if (result.EndsWith(EndofData) == false)
            {
                result += EndofData;
            }

            return result;
        }

        /// <summary>
        /// Fills lstTempID according to the port's ComOption and applies SerialStripLeadingDigit.
        /// It then raises this object's DataReceived with the IDs gathered so far and any exception
        /// caught on the way as Error. The only exit without that event is the return for a None
        /// port.
        /// </summary>
        private void Com_DataReceived(object sender, SerialDataReceivedEventArgs e)
        {
            Exception error = null;
            string ComRawData;
            string ComDataHex = string.Empty;
            HelperLibrary.ArrayList<string> lstTempID = new HelperLibrary.ArrayList<string>();

            EBSerialPort com = sender as EBSerialPort;
            try
            {
                if (com == null)
                {
                    throw new HelperLibrary.PException("Invalid ComPort type");
                }

                // Pauses half a second before reading, so bytes still arriving after the event
                // fires are in the buffer and more of a message sent in pieces is taken by one
                // read.
                Thread.Sleep(500);
                if (com.ComOption == COMM_Option.BIOScrypt)
                {

                    lstTempID.Add(ReadBinaryInput(com, out ComDataHex));
                    // ReadBinaryInput gives decimal digits or "", so "\r" is always appended here,
                    // e.g. "123456" becomes "123456\r".
                    if (lstTempID[0].EndsWith(EndofData) == false)
                    {
                        lstTempID[0] += EndofData;
                    }
                }
                else if (com.ComOption == COMM_Option.MagReader)
                {
                    ComRawData = com.ReadExisting();
                    ComDataHex = HelperLibrary.Hex.EncodeHexString(com.Encoding.GetBytes(ComRawData));
                    if (LogChanged != null)
                    {
                        LogChanged.Invoke(this, new EBSerialLogEventArgs(com, "Data Received", ComRawData, ComDataHex));
                    }

                    lstTempID.Add(GetMagUserID(ComRawData));
                }
                else
                {
                    ComRawData = com.ReadExisting();
                    ComDataHex = HelperLibrary.Hex.EncodeHexString(com.Encoding.GetBytes(ComRawData));
                    if (LogChanged != null)
                    {
                        LogChanged.Invoke(this, new EBSerialLogEventArgs(com, "Data Received", ComRawData, ComDataHex));
                    }

                    Trace.WriteLine(string.Format("[Com DataReceived]: before splitting. PortName= {0}, BaudRate= {1}, ComRawData= {2}, ComDataHex= {3}, ComHexSeparator= {4}", com.PortName, com.BaudRate, ComRawData, ComDataHex, HelperLibrary.Hex.EncodeHexString(com.Encoding.GetBytes(com.NewLine))));
                    // Splits on the port's NewLine and drops empty pieces. For example, with
                    // NewLine "\n", "111\r\n222\r\n" gives "111\r" and "222\r", and
                    // CheckMultipleUserIDExistance keeps their CRs.
                    string[] rawData = ComRawData.Split(new string[] { com.NewLine }, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string data in rawData)
                    {
                        // This branch is reached by PCPRox, None and any undefined ComOption
                        // value; an undefined value gives no IDs but still raises DataReceived
                        // with an empty list.
                        if (com.ComOption == COMM_Option.PCPRox)
                        {
                            HelperLibrary.ArrayList<string> tempLst = CheckMultipleUserIDExistance(data);
                            foreach (string userID in tempLst)
                            {
                                // Avoid to send empty signal to service!
                                if (string.IsNullOrEmpty(userID) || userID.Replace("\r", string.Empty).Replace("\n", string.Empty).Replace("?", string.Empty).Trim().Length == 0)
                                {
                                    Trace.WriteLine(string.Format("[Warning]: {0} {1} received '{2}' hex '{3}' and ignored", com.PortName, com.ComOption, userID, HelperLibrary.Hex.EncodeHexString(Encoding.Default.GetBytes(userID))));
                                }
                                else
                                {
                                    lstTempID.Add(userID);
                                }
                            }
                        }
                        else if (com.ComOption == COMM_Option.None)
                        {
                            Trace.WriteLine(string.Format("[Warning]: {0} received '{1}' and ignored the event", com.PortName, ComRawData));
                            // Returning here skips the DataReceived event at the end, so data on a
                            // None port is only traced. Text that splits into no pieces never
                            // reaches this line and still raises the event.
                            return;
                        }
                    }
                }

                for (var i = 0; i < lstTempID.Count; i++)
                {
                    // An empty entry makes Substring(1) throw, and the catch below reports that as
                    // the event's Error.
                    if (serialStripLeadingDigit && lstTempID[i] != "0")
                    {
                        lstTempID[i] = lstTempID[i].Substring(1);
                    }
                }
            }
            catch (Exception ex)
            {
                error = ex;
                Trace.WriteLine(HelperLibrary.ExceptionEx.ToStringRecursive(ex));
            }

            if (DataReceived != null)
            {
                // com is null when the sender was not an EBSerialPort, so subscribers then get a
                // null Com, no IDs and the Error set.
                DataReceived.Invoke(this, new EBSerialDataReceivedEventArgs(e.EventType, com, lstTempID.ToArray(), error, ComDataHex));
            }
        }

        /// <summary>
        /// Cuts the text after each "\r", keeping the "\r" on each part, and keeps any tail without
        /// one as it is: "111\r222\r333" gives "111\r", "222\r" and "333". Empty input yields one
        /// empty entry, which the caller drops as blank.
        /// </summary>
        private HelperLibrary.ArrayList<string> CheckMultipleUserIDExistance(string userID)
        {
            HelperLibrary.ArrayList<string> lstTempID = new HelperLibrary.ArrayList<string>();

            int nNewLineindex = 0;
            int nCurrent = 0;

            while (nCurrent < userID.Length)
            {
                nNewLineindex = userID.IndexOf(EndofData, nCurrent);
                if (nNewLineindex >= 0)
                {
                    lstTempID.Add(userID.Substring(nCurrent, (nNewLineindex - nCurrent) + EndofData.Length));
                }
                else
                {
                    if (nCurrent >= userID.Length)
                    {
                        break;
                    }

                    lstTempID.Add(userID.Substring(nCurrent));
                    break;
                }

                // Moves past the "\r" just found. When it was the last character, nCurrent equals
                // the length and the loop ends without an empty tail.
                nCurrent = nNewLineindex + EndofData.Length;
            }

            if (lstTempID.Count == 0)
            {
                lstTempID.Add(userID);
            }

            return lstTempID;
        }

        /// <summary>
        /// Close(true, false) disposes only com1 and does not refresh the port-name list. An empty
        /// name leaves com1 null. A listed name gets a new port that stays in com1 even when
        /// opening fails. UnauthorizedAccessException is only traced.
        /// </summary>
        public void InitializeCom1Port(string com1PortName, COMM_Option com1Option, int baud1)
        {
            Close(true, false);

            List<string> portNameList = new List<string>(EBSerialPort.SerialPortNames);
            if (string.IsNullOrEmpty(com1PortName) == false)
            {
                if (portNameList.Contains(com1PortName))
                {
                    com1 = new EBSerialPort(com1PortName);
                    com1.ComOption = com1Option;

                    try
                    {
                        InitializePort(com1, baud1);
                    }
                    catch (UnauthorizedAccessException ex)
                    {
                        Trace.WriteLine(HelperLibrary.ExceptionEx.ToStringRecursive(ex));
                    }
                    catch (Exception ex)
                    {
                        if (GeneralErrorReceived != null)
                        {
                            GeneralErrorReceived.Invoke(this, new HelperLibrary.EventArgs<Exception>(ex));
                        }
                        else
                        {
                            string strMessage = HelperLibrary.ExceptionEx.ToStringRecursive(ex);
                            Trace.WriteLine(strMessage);
                            LogChanged?.Invoke(this, new EBSerialLogEventArgs(com1, strMessage, null, null));
                        }
                    }
                }
                else
                {
                    Trace.WriteLine(string.Format("Invalid first COM port: {0}", com1PortName));

                    string strMessage = string.Format("Error: Invalid first COM port: {0}", com1PortName);
                    // com1 is always null here, since the Close above cleared it, so this log
                    // event has a null sender and Com.
                    LogChanged?.Invoke(com1, new EBSerialLogEventArgs(com1, strMessage, null, null));
                }
            }
        }

        /// <summary>
        /// Follows the same steps as InitializeCom1Port, closing only com2 first.
        /// </summary>
        public void InitializeCom2Port(string com2PortName, COMM_Option com2Option, int baud2)
        {
            Close(false, true);

            List<string> portNameList = new List<string>(EBSerialPort.SerialPortNames);
            if (string.IsNullOrEmpty(com2PortName) == false)
            {
                if (portNameList.Contains(com2PortName))
                {
                    com2 = new EBSerialPort(com2PortName);
                    com2.ComOption = com2Option;

                    try
                    {
                        InitializePort(com2, baud2);
                    }
                    catch (UnauthorizedAccessException ex)
                    {
                        Trace.WriteLine(HelperLibrary.ExceptionEx.ToStringRecursive(ex));
                    }
                    catch (Exception ex)
                    {
                        if (GeneralErrorReceived != null)
                        {
                            GeneralErrorReceived.Invoke(this, new HelperLibrary.EventArgs<Exception>(ex));
                        }
                        else
                        {
                            string strMessage = HelperLibrary.ExceptionEx.ToStringRecursive(ex);
                            Trace.WriteLine(strMessage);
                            LogChanged?.Invoke(this, new EBSerialLogEventArgs(com2, strMessage, null, null));
                        }
                    }
                }
                else
                {
                    Trace.WriteLine(string.Format("Invalid second COM port: {0}", com2PortName));

                    string strMessage = string.Format("Error: Invalid second COM port: {0}", com2PortName);
                    // com2 is null here as well, so the event's sender and Com are null.
                    LogChanged?.Invoke(com2, new EBSerialLogEventArgs(com2, strMessage, null, null));
                }
            }
        }

        /// <summary>
        /// Handlers are attached and the port is opened only for a ComOption other than None, but
        /// the baud rate is set for every option. A positive baud overrides the reader type's
        /// default: PCPRox with baud 0 runs at 9600, and with 19200 it runs at 19200.
        /// </summary>
        protected void InitializePort(EBSerialPort Com, int baud)
        {
            if (Com.ComOption != COMM_Option.None)
            {
                Com.DataReceived += new SerialDataReceivedEventHandler(Com_DataReceived);
                Com.ErrorReceived += new SerialErrorReceivedEventHandler(Com_ErrorReceived);
                Com.LogChanged += new EventHandler<HelperLibrary.EventArgs<string>>(Com_LogChanged);
            }

            switch (Com.ComOption)
            {
                case COMM_Option.MagReader:
                    Com.BaudRate = BR9600;
                    break;

                case COMM_Option.BIOScrypt:
                    Com.BaudRate = BR57600;
                    break;

                case COMM_Option.PCPRox:
                    Com.BaudRate = BR9600;
                    break;

                case COMM_Option.None:
                    break;
            }

            if (baud > 0)
            {
                Com.BaudRate = baud;
            }

            if (Com.ComOption != COMM_Option.None)
            {
                if (Com.IsOpen == false)
                {
                    Com.Open();
                }
            }
        }

        /// <summary>
        /// Relays the port's own log text as Message, with the port as sender and no raw or hex
        /// data.
        /// </summary>
        private void Com_LogChanged(object sender, HelperLibrary.EventArgs<string> e)
        {
            if (LogChanged != null)
            {
                LogChanged.Invoke(sender, new EBSerialLogEventArgs(sender as EBSerialPort, e.Tag, null, null));
            }
        }

        /// <summary>
        /// Passes the port's error on unchanged, with the port, not this object, as sender.
        /// </summary>
        private void Com_ErrorReceived(object sender, SerialErrorReceivedEventArgs e)
        {
            if (ErrorReceived != null)
            {
                ErrorReceived.Invoke(sender, e);
            }
        }

        /// <summary>
        /// Closes if open, disposes and clears each chosen port. The port-name list is refreshed
        /// only when both ports are chosen, as with the defaults Dispose uses. The init methods
        /// pass one false flag, so replacing one port leaves the other running.
        /// </summary>
        public void Close(bool closePort1 = true, bool closePort2 = true)
        {
            if ((Com1 != null) && closePort1)
            {
                if (Com1.IsOpen)
                {
                    Com1.Close();
                }
                Com1.Dispose();

                com1 = null;
            }

            if ((Com2 != null) && closePort2)
            {
                if (Com2.IsOpen)
                {
                    Com2.Close();
                }
                Com2.Dispose();

                com2 = null;
            }

            if (closePort1 && closePort2)
            {
                EBSerialPort.RefreshSerialPortNames();
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            Close();
        }

        #endregion
    }
}
