// Stands in for the DigitalPersona fingerprint SDK (namespaces DPFP, DPFP.Capture), written from
// the kiosk's callers. No reader is attached: a capture reports nothing until a test or try hands
// it a reader with Connect and a fingerprint image with Put, and then calls the kiosk's handler
// as the reader would.
using System;
using System.Drawing;
using System.IO;

namespace DPFP
{
    /// <summary>A captured fingerprint: the image bytes the reader took.</summary>
    public class Sample
    {
        private readonly byte[] data;

        public Sample(byte[] imageBytes)
        {
            data = imageBytes ?? new byte[0];
        }

        public int Size
        {
            get { return data.Length; }
        }

        internal byte[] Bytes
        {
            get { return data; }
        }
    }
}

namespace DPFP.Capture
{
    public enum CaptureFeedback
    {
        Good = 0,
        None,
        TooLight,
        TooDark,
        TooNoisy,
        LowContrast,
        NotEnoughFeatures,
        NoCentralRegion,
        NoFinger,
        TooHigh,
        TooLow,
        TooLeft,
        TooRight,
        TooStrange,
        TooFast,
        TooSkewed,
        TooShort,
        TooSlow
    }

    public interface EventHandler
    {
        void OnComplete(object Capture, string ReaderSerialNumber, Sample Sample);
        void OnFingerGone(object Capture, string ReaderSerialNumber);
        void OnFingerTouch(object Capture, string ReaderSerialNumber);
        void OnReaderConnect(object Capture, string ReaderSerialNumber);
        void OnReaderDisconnect(object Capture, string ReaderSerialNumber);
        void OnSampleQuality(object Capture, string ReaderSerialNumber, CaptureFeedback CaptureFeedback);
    }

    public class Capture
    {
        private string readerSerialNumber;

        public EventHandler EventHandler { get; set; }

        public bool IsCapturing { get; private set; }

        public void StartCapture()
        {
            IsCapturing = true;
        }

        public void StopCapture()
        {
            IsCapturing = false;
        }

        /// <summary>Test or try input: a reader with this serial number is plugged in.</summary>
        public void Connect(string serialNumber)
        {
            readerSerialNumber = serialNumber;
            if (EventHandler != null)
                EventHandler.OnReaderConnect(this, serialNumber);
        }

        /// <summary>Test or try input: the reader is unplugged.</summary>
        public void Disconnect()
        {
            string serial = readerSerialNumber;
            readerSerialNumber = null;
            if (serial != null && EventHandler != null)
                EventHandler.OnReaderDisconnect(this, serial);
        }

        /// <summary>
        /// Test or try input: a finger is laid on the reader and gives this image. Reported only while
        /// a reader is plugged in and capture is on, as touch, quality, complete and gone.
        /// </summary>
        public void Put(byte[] fingerprintImage)
        {
            if (readerSerialNumber == null || !IsCapturing || EventHandler == null)
                return;
            var sample = new Sample(fingerprintImage);
            EventHandler.OnFingerTouch(this, readerSerialNumber);
            EventHandler.OnSampleQuality(this, readerSerialNumber, sample.Size > 0 ? CaptureFeedback.Good : CaptureFeedback.None);
            EventHandler.OnComplete(this, readerSerialNumber, sample);
            EventHandler.OnFingerGone(this, readerSerialNumber);
        }
    }

    public class SampleConversion
    {
        /// <summary>The sample's image as a bitmap, or Nothing when its bytes are no image.</summary>
        public void ConvertToPicture(Sample sample, ref Bitmap bitmap)
        {
            try
            {
                using (var stream = new MemoryStream(sample.Bytes))
                using (var image = Image.FromStream(stream))
                    bitmap = new Bitmap(image);
            }
            catch (ArgumentException)
            {
                bitmap = null;
            }
        }
    }
}
