using System;
using System.Diagnostics;

namespace KioskGemalto
{
    public class GemaltoSettings
    {
        public bool ReceiveDriversLicenseData { get; set; }
        public bool EnableLogging { get; set; }
        public bool SendImages { get; set; }

        public GemaltoSettings(bool receiveDriversLicenseData, bool enableLogging, bool sendImages)
        {
            ReceiveDriversLicenseData = receiveDriversLicenseData;
            EnableLogging = enableLogging;
            SendImages = sendImages;
        }
    }

    /// <summary>
    /// The kiosk's name for IntegrationGemalto: it starts the reader in callback mode with the
    /// settings the kiosk gives and passes on each document the reader recognised.
    /// </summary>
    public class GemaltoConnector
    {
        private readonly string deviceName;
        private IntegrationGemalto integration;

        public GemaltoConnector(string deviceName)
        {
            this.deviceName = deviceName;
        }

        public event EventHandler<DataSendEventArgs> DocumentDataProcessed;

        public bool IsRunning => integration != null && integration.IsGemaltoScannerRunning();

        public bool StartWihSettings(GemaltoSettings settings)
        {
            integration = new IntegrationGemalto(settings, 0, 0, 0, deviceName, Guid.Empty, GemaltoType.CR5400, false);
            // A push with no data is a document the reader does not support; it is not passed on.
            integration.PushSend += (s, e) => { if (e.PushToSend.PushEventData != null) DocumentDataProcessed?.Invoke(this, new DataSendEventArgs(e.PushToSend.PushEventData)); };
            integration.DeviceMessage += (s, e) => Trace.WriteLine(string.Format("{0}: {1} {2}", deviceName, e.Message, e.OriginalException));

            if (!integration.InitialiseWithCallbacks())
                return false;
            integration.SetSettings();
            return true;
        }

        public void Stop()
        {
            integration?.Shutdown();
        }
    }
}
