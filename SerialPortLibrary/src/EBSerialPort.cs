/*
 * Extends SerialPort with a device-type tag, a free string cache, a log event and door-control
 * writes. Every constructor calls Init, which forwards the base events to same-named events so
 * that the sender is this port. The hiding Open and Close methods raise LogChanged with "Opened"
 * or "Closed". The port-name array and the management query are static and shared by all
 * instances; RefreshSerialPortNames resets the names, and any instance's Close resets the query.
 */
using System;
using System.IO.Ports;
using System.ComponentModel;
using System.Management;
using System.Diagnostics;

namespace SerialPortLibrary
{
    /// <summary>
    /// Re-raises the base port events with this object as the sender, so handlers can cast the
    /// sender back to this type.
    /// </summary>
    public class EBSerialPort : SerialPort
    {
        /// <summary>
        /// Null means the names have not been read since the last refresh.
        /// </summary>
        static string[] serialPortNames;
        /// <summary>
        /// Built lazily by SerialPortDetails and set back to null by Close on any instance.
        /// </summary>
        static ManagementObjectSearcher serialPortDetails;

        /// <summary>
        /// DACom reads this tag to choose the baud rate and how to parse incoming data; here it
        /// only appears in trace output.
        /// </summary>
        COMM_Option comOption;

        string cache;

        public string Cache
        {
            get { return cache; }
            set { cache = value; }
        }

        public event EventHandler<HelperLibrary.EventArgs<string>> LogChanged;

        [MonitoringDescription("SerialDataReceived")]
        public new event SerialDataReceivedEventHandler DataReceived;
        [MonitoringDescription("SerialErrorReceived")]
        public new event SerialErrorReceivedEventHandler ErrorReceived;
        [MonitoringDescription("SerialPinChanged")]
        public new event SerialPinChangedEventHandler PinChanged;

        /// <summary>
        /// Creates a port with default settings and forwards the base port events.
        /// </summary>
        public EBSerialPort() : base()
        {
            Init();
        }

        /// <summary>
        /// The container overload calls Init as well, so forwarding works however the port is
        /// created.
        /// </summary>
        public EBSerialPort(IContainer container) : base(container)
        {
            Init();
        }

        public EBSerialPort(string portName) : base(portName)
        {
            Init();
        }

        public EBSerialPort(string portName, int baudRate) : base(portName, baudRate)
        {
            Init();
        }

        public EBSerialPort(string portName, int baudRate, Parity parity) : base(portName, baudRate, parity)
        {
            Init();
        }

        public EBSerialPort(string portName, int baudRate, Parity parity, int dataBits) : base(portName, baudRate, parity, dataBits)
        {
            Init();
        }

        public EBSerialPort(string portName, int baudRate, Parity parity, int dataBits, StopBits stopBits) :
            base(portName, baudRate, parity, dataBits, stopBits)
        {
            Init();
        }

        /// <summary>
        /// Each constructor calls this exactly once, so each forwarding handler is attached once
        /// per instance. SerialPort raises these events on a secondary thread.
        /// </summary>
        private void Init()
        {
            base.DataReceived += new SerialDataReceivedEventHandler(EBSerialPort_DataReceived);
            base.ErrorReceived += new SerialErrorReceivedEventHandler(EBSerialPort_ErrorReceived);
            base.PinChanged += new SerialPinChangedEventHandler(EBSerialPort_PinChanged);
        }

        private void EBSerialPort_PinChanged(object sender, SerialPinChangedEventArgs e)
        {
            if (PinChanged != null)
            {
                PinChanged(this, e);
            }
        }

        private void EBSerialPort_ErrorReceived(object sender, SerialErrorReceivedEventArgs e)
        {
            if (ErrorReceived != null)
            {
                ErrorReceived(this, e);
            }
        }

        /// <summary>
        /// With no subscriber the base event is consumed and dropped here.
        /// </summary>
        private void EBSerialPort_DataReceived(object sender, SerialDataReceivedEventArgs e)
        {
            if (DataReceived != null)
            {
                DataReceived(this, e);
            }
        }

        public COMM_Option ComOption
        {
            get { return comOption; }
            set { comOption = value; }
        }

        public override string ToString()
        {
            return base.ToString();
        }

        /// <summary>
        /// Hides the base Open, so the log message appears only when the call is made through this
        /// type.
        /// </summary>
        public new void Open()
        {
            base.Open();
            if (LogChanged != null)
            {
                LogChanged(this, HelperLibrary.EventArgs<string>.Create("Opened"));
            }
        }

        /// <summary>
        /// This hides the base Close, so a call through a SerialPort reference, or Dispose, raises
        /// no "Closed" log. If base.Close throws, neither the log nor the query reset happens.
        /// </summary>
        public new void Close()
        {
            base.Close();
            if (LogChanged != null)
            {
                LogChanged(this, HelperLibrary.EventArgs<string>.Create("Closed"));
            }
            // Clears the cached static port query so that the next access builds a fresh one.
            serialPortDetails = null;
        }

        /// <summary>
        /// The trace line is written before Write, so it is recorded even when Write throws, for
        /// example when the port is not open.
        /// </summary>
        public void OpenDoorControl()
        {
            Trace.WriteLine(string.Format("[{0} {1}] writes : {2}" , PortName, ComOption, EBSerialDeviceControl.OpenLength1));
            // The command text is written with the port's encoding and current settings.
            this.Write(EBSerialDeviceControl.OpenLength1);
        }

        /// <summary>
        /// The close-door command is written the same way as the open command: traced first, then
        /// sent with the port's encoding.
        /// </summary>
        public void CloseDoorControl()
        {
            Trace.WriteLine(string.Format("[{0} {1}] writes : {2}", PortName, ComOption, EBSerialDeviceControl.CloseLength1));
            this.Write(EBSerialDeviceControl.CloseLength1);
        }

        /// <summary>
        /// The beep commands follow the same trace-then-write order.
        /// </summary>
        public void BeepDoorOpen()
        {
            Trace.WriteLine(string.Format("[{0} {1}] writes : {2}", PortName, ComOption, EBSerialDeviceControl.BeepOpen));
            this.Write(EBSerialDeviceControl.BeepOpen);
        }

        public void BeepDoorClose()
        {
            Trace.WriteLine(string.Format("[{0} {1}] writes : {2}", PortName, ComOption, EBSerialDeviceControl.BeepClose));
            this.Write(EBSerialDeviceControl.BeepClose);
        }

        /// <summary>
        /// Only the names are cleared; the next SerialPortNames read calls GetPortNames again.
        /// </summary>
        public static void RefreshSerialPortNames()
        {
            EBSerialPort.serialPortNames = null;
        }

        /// <summary>
        /// Port names are cached until RefreshSerialPortNames is called, so ports added later are
        /// not listed until then.
        /// </summary>
        public static string[] SerialPortNames
        {
            get
            {
                if (serialPortNames == null)
                {
                    serialPortNames = SerialPort.GetPortNames();
                    // Falls back to an empty array so that callers never receive null.
                    if (serialPortNames == null)
                    {
                        serialPortNames = new string[]{};
                    }
                }
                return EBSerialPort.serialPortNames;
            }
        }

        /// <summary>
        /// Returns the same searcher until Close clears it; the query is only built here, not run.
        /// </summary>
        public static ManagementObjectSearcher SerialPortDetails
        {
            get
            {
                if (serialPortDetails == null)
                    serialPortDetails = new ManagementObjectSearcher(
                        "Select Name, PNPDeviceID, Description FROM Win32_PnPEntity WHERE PNPClass = 'Ports' AND Status <> 'Error' AND Status <> 'Degraded'");
                return serialPortDetails;
            }
        }
    }
}
