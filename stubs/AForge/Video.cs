// Stands in for AForge.Video and AForge.Video.DirectShow (webcam capture), written from the
// kiosk's callers. No camera is found unless a test or try plugs one in with
// FilterInfoCollection.Plug(name, imageFile); that camera then sends the image as its frames.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Threading;

namespace AForge.Video
{
    public class NewFrameEventArgs : EventArgs
    {
        public NewFrameEventArgs(Bitmap frame)
        {
            Frame = frame;
        }

        public Bitmap Frame { get; private set; }
    }

    public delegate void NewFrameEventHandler(object sender, NewFrameEventArgs eventArgs);

    public interface IVideoSource
    {
        event NewFrameEventHandler NewFrame;
        bool IsRunning { get; }
        void Start();
        void SignalToStop();
        void WaitForStop();
    }
}

namespace AForge.Video.DirectShow
{
    using AForge.Video;

    public static class FilterCategory
    {
        public static readonly Guid VideoInputDevice = new Guid("860BB310-5D01-11D0-BD3B-00A0C911CE86");
    }

    public class FilterInfo
    {
        public FilterInfo(string name, string monikerString)
        {
            Name = name;
            MonikerString = monikerString;
        }

        public string Name { get; private set; }
        public string MonikerString { get; private set; }
    }

    /// <summary>The cameras of a category at the time it is made.</summary>
    public class FilterInfoCollection : CollectionBase
    {
        private static readonly List<KeyValuePair<string, string>> plugged = new List<KeyValuePair<string, string>>();

        public FilterInfoCollection(Guid category)
        {
            if (category != FilterCategory.VideoInputDevice)
                return;
            lock (plugged)
                foreach (KeyValuePair<string, string> camera in plugged)
                    InnerList.Add(new FilterInfo(camera.Key, camera.Value));
        }

        public FilterInfo this[int index]
        {
            get { return (FilterInfo)InnerList[index]; }
        }

        /// <summary>Test or try input: a camera of this name whose frames are the image in imageFile.</summary>
        public static void Plug(string name, string imageFile)
        {
            lock (plugged)
                plugged.Add(new KeyValuePair<string, string>(name, imageFile));
        }
    }

    /// <summary>A camera that sends the image file its moniker names as frames, about ten a second.</summary>
    public class VideoCaptureDevice : IVideoSource
    {
        private readonly string source;
        private Thread thread;
        private ManualResetEvent stopEvent;

        public VideoCaptureDevice(string deviceMoniker)
        {
            source = deviceMoniker;
        }

        public event NewFrameEventHandler NewFrame;

        public bool IsRunning
        {
            get { return thread != null && thread.IsAlive; }
        }

        public void Start()
        {
            if (IsRunning)
                return;
            stopEvent = new ManualResetEvent(false);
            thread = new Thread(WorkerThread) { IsBackground = true, Name = source };
            thread.Start();
        }

        public void SignalToStop()
        {
            if (stopEvent != null)
                stopEvent.Set();
        }

        public void WaitForStop()
        {
            if (thread != null)
                thread.Join();
        }

        private void WorkerThread()
        {
            using (var image = new Bitmap(source))
            {
                do
                {
                    var handler = NewFrame;
                    if (handler != null)
                        using (var frame = new Bitmap(image))
                            handler(this, new NewFrameEventArgs(frame));
                } while (!stopEvent.WaitOne(100));
            }
        }
    }
}
