// Stands in for the TwainDotNet scanner library: the state, colour and event-argument types the
// kiosk passes between its scanner service callbacks and its screens. The kiosk runs no scan
// itself here; a scanned page reaches it as these event arguments.
using System;
using System.Drawing;

namespace TwainDotNet
{
    public enum DeviceState
    {
        Idle = 0,
        Ready,
        Scanning,
        Transferring,
        Error
    }

    public enum ColourSetting
    {
        BlackAndWhite = 0,
        GreyScale,
        Colour
    }

    public class ScanningCompleteEventArgs : EventArgs
    {
        public ScanningCompleteEventArgs(string barcode1D, string barcode2D, Image frontImage, Image backImage)
        {
            Barcode1D = barcode1D;
            Barcode2D = barcode2D;
            FrontImage = frontImage;
            BackImage = backImage;
        }

        public string Barcode1D { get; private set; }
        public string Barcode2D { get; private set; }
        public Image FrontImage { get; private set; }
        public Image BackImage { get; private set; }
    }

    public class ErrorEventArgs : EventArgs
    {
        public ErrorEventArgs(Exception error)
        {
            Error = error;
        }

        public Exception Error { get; private set; }
    }
}
