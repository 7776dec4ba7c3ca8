// Stands in for the Windows Media Player control (AxWMPLib.AxWindowsMediaPlayer): a plain WinForms
// control that cannot decode video. It takes the file it is given, reports a missing file as
// MediaError, and reports play, pause and stop as PlayStateChange with the player's state numbers
// (1 stopped, 2 paused, 3 playing, 10 ready).
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using WMPLib;

namespace AxWMPLib
{
    public class _WMPOCXEvents_MediaErrorEvent
    {
        public _WMPOCXEvents_MediaErrorEvent(object pMediaObject)
        {
            this.pMediaObject = pMediaObject;
        }

        public object pMediaObject;
    }

    public class _WMPOCXEvents_PlayStateChangeEvent
    {
        public _WMPOCXEvents_PlayStateChangeEvent(int newState)
        {
            this.newState = newState;
        }

        public int newState;
    }

    public delegate void _WMPOCXEvents_MediaErrorEventHandler(object sender, _WMPOCXEvents_MediaErrorEvent e);

    public delegate void _WMPOCXEvents_PlayStateChangeEventHandler(object sender, _WMPOCXEvents_PlayStateChangeEvent e);

    public class AxWindowsMediaPlayer : Control, ISupportInitialize
    {
        private string url = string.Empty;
        private int playState;
        private readonly Controls controls;

        public AxWindowsMediaPlayer()
        {
            controls = new Controls(this);
            BackColor = Color.Black;
            ForeColor = Color.White;
            uiMode = "full";
            enableContextMenu = true;
        }

        public event _WMPOCXEvents_MediaErrorEventHandler MediaError;
        public event _WMPOCXEvents_PlayStateChangeEventHandler PlayStateChange;

        /// <summary>
        /// Only stored in this stub; the real control restores its saved ActiveX settings from it.
        /// </summary>
        public AxHost.State OcxState { get; set; }
        /// <summary>
        /// These three are only stored in this stub and change nothing on screen, while in the real
        /// player they set the visible controls, the right-click menu and full-screen playback.
        /// </summary>
        public string uiMode { get; set; }
        public bool enableContextMenu { get; set; }
        public bool fullScreen { get; set; }

        public IWMPControls Ctlcontrols
        {
            get { return controls; }
        }

        public string URL
        {
            get { return url; }
            set
            {
                url = value ?? string.Empty;
                Invalidate();
                if (url.Length == 0 || !File.Exists(url))
                {
                    var handler = MediaError;
                    if (handler != null)
                        handler(this, new _WMPOCXEvents_MediaErrorEvent(new Media(url, "The file could not be found.")));
                    return;
                }
                // The stub only reports ready (10) here and never starts on its own, while the
                // real player starts playing a new URL when autoStart is on, which is its default.
                SetState(10);
            }
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, Path.GetFileName(url), Font, ClientRectangle, ForeColor,
                TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }

        private void SetState(int state)
        {
            if (playState == state)
                return;
            playState = state;
            var handler = PlayStateChange;
            if (handler != null)
                handler(this, new _WMPOCXEvents_PlayStateChangeEvent(state));
        }

        private class Controls : IWMPControls
        {
            private readonly AxWindowsMediaPlayer player;

            public Controls(AxWindowsMediaPlayer player)
            {
                this.player = player;
            }

            public void play()
            {
                if (File.Exists(player.url))
                    player.SetState(3);
            }

            public void pause()
            {
                if (player.playState == 3)
                    player.SetState(2);
            }

            public void stop()
            {
                if (player.playState == 2 || player.playState == 3)
                    player.SetState(1);
            }
        }

        private class Media : IWMPMedia2
        {
            public Media(string sourceURL, string error)
            {
                this.sourceURL = sourceURL;
                Error = new ErrorItem(error);
            }

            public IWMPErrorItem Error { get; private set; }
            public string sourceURL { get; private set; }
        }

        private class ErrorItem : IWMPErrorItem
        {
            public ErrorItem(string description)
            {
                errorDescription = description;
            }

            public string errorDescription { get; private set; }
        }
    }
}
