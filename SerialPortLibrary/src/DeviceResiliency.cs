/*
 * Watches WMI for the device-change and power events its two queries select. When one arrives and
 * at least one Ports-class PnP device not in Error or Degraded status is present, it raises
 * DeviceChanged. The watchers, queries, settings and port-name snapshot are static, so all
 * instances share them; each constructor call replaces SerialPortNames, and the dictionary
 * constructor also replaces the settings. StartMonitoring reads the shared settings, so they must
 * have been set by a dictionary constructor; it starts watching only when some setting parses as a
 * positive integer.
 */
using System;
using System.Collections.Generic;
using System.IO.Ports;
using System.Management;

namespace SerialPortLibrary
{
    public class DeviceResiliency
    {
        static Dictionary<string, string> serialPortSettings;
        static ManagementObjectSearcher serialPortDetails;
        public static string[] SerialPortNames;

        public event EventHandler<HelperLibrary.EventArgs<bool>> DeviceChanged;

        /// <summary>
        /// Device_EventArrived raises DeviceChanged directly, so an override of this method does
        /// not see those events.
        /// </summary>
        protected virtual void OnDeviceChanged(HelperLibrary.EventArgs<bool> e)
        {
            if (DeviceChanged != null)
                DeviceChanged(this, e);
        }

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

        /// <summary>
        /// WITHIN 30 and WITHIN 2 are the WQL polling intervals, in seconds, for these event
        /// classes.
        /// </summary>
        static WqlEventQuery deviceArrivalQuery = new WqlEventQuery("SELECT * FROM Win32_DeviceChangeEvent WITHIN 30 WHERE EventType = 2");
        static WqlEventQuery devicePowerStateQuery = new WqlEventQuery("SELECT * FROM Win32_PowerManagementEvent WITHIN 2 WHERE EventType = 7 OR EventType =18");
        private static ManagementEventWatcher deviceCreation = new ManagementEventWatcher(deviceArrivalQuery);
        private static ManagementEventWatcher devicePowerStateResumed = new ManagementEventWatcher(devicePowerStateQuery);

        public DateTime DateUpdated = DateTime.Today;
        public bool Monitoring = false;

        public DeviceResiliency()
        {
            SerialPortNames = System.IO.Ports.SerialPort.GetPortNames();
        }

        public DeviceResiliency(Dictionary<string, string> commSettings)
        {
            SerialPortNames = System.IO.Ports.SerialPort.GetPortNames();

            serialPortSettings = commSettings;
        }

        public void StartMonitoring()
        {
            // Monitoring is recomputed on each call: values "0" and "3" set it to true, while "0"
            // and "COM3" leave it false and nothing starts.
            Monitoring = false;

            int iCommPort = 0;
            foreach (var item in serialPortSettings.Values)
            {
                if (int.TryParse(item, out iCommPort))
                {
                    if (iCommPort > 0)
                        Monitoring = true;
                }
            }

            if (Monitoring == false)
                return;

            // Removing the handler first keeps repeated calls from attaching it twice, so one
            // event raises DeviceChanged once.
            deviceCreation.EventArrived -= new EventArrivedEventHandler(Device_EventArrived);
            devicePowerStateResumed.EventArrived -= new EventArrivedEventHandler(Device_EventArrived);

            deviceCreation.EventArrived += new EventArrivedEventHandler(Device_EventArrived);
            devicePowerStateResumed.EventArrived += new EventArrivedEventHandler(Device_EventArrived);
            
            deviceCreation.Start();
            devicePowerStateResumed.Start();
        }

        /// <summary>
        /// Stops the watcher that fired while the query runs and restarts it in finally, even when
        /// no port is found or the query throws. DeviceChanged is raised, always with true, only
        /// when the query returns at least one device.
        /// </summary>
        private void Device_EventArrived(object sender, EventArrivedEventArgs e)
        {
            (sender as ManagementEventWatcher).Stop();
            try
            {
                ManagementObjectSearcher searcher = new ManagementObjectSearcher
                    ("SELECT * FROM Win32_PnPEntity WHERE PNPClass = 'Ports' AND Status <> 'Error' AND Status <> 'Degraded'");
                if (searcher != null)
                {
                    // 　シリアルポートの一覧列挙
                    if (searcher.Get().Count == 0)
                        return;

                    DeviceChanged?.Invoke(this, new HelperLibrary.EventArgs<bool>(true));
                }
            }
            finally
            {
                (sender as ManagementEventWatcher).Start();
            }
        }
    }
}
