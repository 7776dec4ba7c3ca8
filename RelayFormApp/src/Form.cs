/*
 * Declares three plain property-bag classes for IoT devices, user integrations and integration
 * doors, with no methods, validation or shared state, so whatever fills them supplies all values.
 */
using Newtonsoft.Json.Linq;
using System.Drawing.Drawing2D;
using System.Security.Policy;
using System.Timers;
using System.Windows.Forms;


namespace RelayFormApp
{
    public class IOTDevice
    {
        public int IOTDeviceSys { get; set; }
        public string IOTDeviceName { get; set; }
        public string IpAddress { get; set; }
        /// <summary>
        /// Port is held as a string, so callers must convert it before any numeric use.
        /// </summary>
        public string Port { get; set; }
        public string Terminal { get; set; }
        public string DeviceTypeId { get; set; }
        public string CurrentValue { get; set; }
        public bool ActiveDevice { get; set; }
        public int IOTRuleSys { get; set; }
    }
    public class UserIntegration
    {
        public string IntegrationName { get; set; }
        public string IntegrationID { get; set; }
    }
    public class IntegrationDoor
    {
        public string DoorName { get; set; }
        public string DoorID { get; set; }
    }
}
