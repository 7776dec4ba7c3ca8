// Stands in for the maker's WPF face enrolment screen (WpfUserControls.WpfFaceSignIn): WPF does not
// run here, so FaceSignIn is a WinForms control. Its view model works through the face scanner link
// (TemperatureServiceHost.TempSensorWebSocket): it asks the scanner for the user's record, registers
// the user on it, and takes the face picture the scanner sends back.
using System;
using System.Drawing;
using System.Windows.Forms;
using TemperatureServiceHost;

namespace WpfUserControls.WpfFaceSignIn
{
    public class FaceEnrollmentProgressEventArgs : EventArgs
    {
        public FaceEnrollmentProgressEventArgs(bool disableButtons)
        {
            DisableButtons = disableButtons;
        }

        public bool DisableButtons { get; private set; }
    }

    public class FaceSignInViewModel
    {
        public enum FaceSignInMode
        {
            Prompt = 0,
            Enrolling,
            EnrollCompleted,
            PreviouslyEnrolled,
            ScannerError
        }

        private const int BackupNumber = 50;
        private readonly string biometricId;
        private readonly string contactName;
        private readonly TempSensorWebSocket scanner;
        private readonly HelperLibrary.LogReport log;
        private bool subscribed;

        internal FaceSignInViewModel(string biometricId, string contactName, TempSensorWebSocket scanner, HelperLibrary.LogReport log)
        {
            this.biometricId = biometricId;
            this.contactName = contactName;
            this.scanner = scanner;
            this.log = log;
        }

        public event EventHandler Decline;
        public event EventHandler ScreenUpdate;
        public event EventHandler<FaceEnrollmentProgressEventArgs> FaceEnrollmentProgress;

        public string FaceEnrollmentTitle { get; set; }
        public string FaceEnrollmentPromptMessage { get; set; }
        public string FacePreviouslyEnrolledPromptMessage { get; set; }
        public string FaceEnrollmentRetakeDirections { get; set; }
        public string FaceEnrollmentDirections { get; set; }
        public string FaceSignWelcomeMessage { get; set; }
        public string FaceEnrollmentRegisterBtnText { get; set; }
        public string FaceEnrollmentDeclineBtnText { get; set; }
        public string FaceEnrollmentConfirmBtnText { get; set; }
        public string FaceEnrollmentRetakeBtnText { get; set; }

        public FaceSignInMode Mode { get; private set; }
        public bool PreviouslyEnrolled { get; private set; }
        public byte[] RawImage { get; private set; }
        public bool EnrollCancelled { get; set; }

        /// <summary>Starts over and asks the scanner whether it already holds this user.</summary>
        public void Reset()
        {
            EnrollCancelled = false;
            PreviouslyEnrolled = false;
            RawImage = null;
            SetMode(FaceSignInMode.Prompt);
            RequestUserInfo();
        }

        /// <summary>Registers the user on the scanner, which then takes the face and sends it back.</summary>
        internal void Register()
        {
            int enrollId;
            if (scanner == null || !scanner.Running || !int.TryParse(biometricId, out enrollId))
            {
                SetMode(FaceSignInMode.ScannerError);
                return;
            }
            RawImage = null;
            SetMode(FaceSignInMode.Enrolling);
            RaiseProgress(true);
            scanner.setuserinfo(enrollId, contactName, BackupNumber, 0, 0.0, null);
            RequestUserInfo();
        }

        internal void OnDecline()
        {
            var handler = Decline;
            if (handler != null)
                handler(this, EventArgs.Empty);
        }

        public void DeleteUser(string id)
        {
            int enrollId;
            if (scanner != null && scanner.Running && int.TryParse(id, out enrollId))
                scanner.deleteuser(enrollId, 13);
        }

        public void CleanUp()
        {
            if (subscribed && scanner != null)
                scanner.UserInfoRequestSent -= OnUserInfo;
            subscribed = false;
        }

        private void RequestUserInfo()
        {
            int enrollId;
            if (scanner == null || !scanner.Running || !int.TryParse(biometricId, out enrollId))
                return;
            if (!subscribed)
            {
                scanner.UserInfoRequestSent += OnUserInfo;
                subscribed = true;
            }
            scanner.getuserinfo(enrollId, BackupNumber);
        }

        private void OnUserInfo(object sender, FaceDataEventArgs e)
        {
            if (e == null || e.UserId != biometricId || EnrollCancelled)
                return;
            if (log != null)
                log.WriteLine(string.Format("Face data received for {0}", e.UserId));
            RawImage = e.Image;
            if (Mode == FaceSignInMode.Enrolling)
            {
                SetMode(FaceSignInMode.EnrollCompleted);
                RaiseProgress(false);
            }
            else if (e.Image != null)
            {
                PreviouslyEnrolled = true;
                SetMode(FaceSignInMode.PreviouslyEnrolled);
            }
        }

        private void SetMode(FaceSignInMode mode)
        {
            Mode = mode;
            var handler = ScreenUpdate;
            if (handler != null)
                handler(this, EventArgs.Empty);
        }

        private void RaiseProgress(bool disableButtons)
        {
            var handler = FaceEnrollmentProgress;
            if (handler != null)
                handler(this, new FaceEnrollmentProgressEventArgs(disableButtons));
        }
    }

    public class FaceSignIn : UserControl
    {
        private readonly FaceSignInViewModel viewModel;
        private readonly Action resetTimer;
        private readonly PictureBox picture = new PictureBox();
        private bool initialized;

        public FaceSignIn(int biometricSys, string biometricID, string contactName, TempSensorWebSocket scanner, HelperLibrary.LogReport log, Action resetTimer)
        {
            this.resetTimer = resetTimer;
            viewModel = new FaceSignInViewModel(biometricID, contactName, scanner, log);
            viewModel.ScreenUpdate += (s, e) => ShowMode();
            FaceEnrollmentTitle = new Label();
            FaceEnrollmentPromptMessage = new Label();
            FaceEnrollmentDirections = new Label();
            FaceScannerErrorMessage = new Label();
            FacePreviouslyEnrolledPromptMessage = new Label();
            FaceEnrollmentDeclineBtn = new Button();
            FaceEnrollmentRegisterBtn = new Button();
            FaceEnrollmentRetakeBtn = new Button();
        }

        /// <summary>
        /// Raised in this stub when the mouse is released over the control or any of its three
        /// buttons, after resetTimer runs; WPF's TouchUp is a routed event raised when a touch is
        /// lifted.
        /// </summary>
        public event EventHandler TouchUp;

        /// <summary>
        /// Read-only here and always the view model built in the constructor, unlike WPF, where
        /// DataContext can be set and is inherited from the parent element when it is not set.
        /// </summary>
        public object DataContext
        {
            get { return viewModel; }
        }

        public Label FaceEnrollmentTitle { get; private set; }
        public Label FaceEnrollmentPromptMessage { get; private set; }
        public Label FaceEnrollmentDirections { get; private set; }
        public Label FaceScannerErrorMessage { get; private set; }
        public Label FacePreviouslyEnrolledPromptMessage { get; private set; }
        public Button FaceEnrollmentDeclineBtn { get; private set; }
        public Button FaceEnrollmentRegisterBtn { get; private set; }
        public Button FaceEnrollmentRetakeBtn { get; private set; }

        public void InitializeComponent()
        {
            if (initialized)
                return;
            initialized = true;
            var layout = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 3, RowCount = 4 };
            for (int i = 0; i < 3; i++)
                layout.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 33.3f));
            layout.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            layout.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            layout.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
            layout.RowStyles.Add(new RowStyle(SizeType.AutoSize));
            foreach (Label label in new[] { FaceEnrollmentTitle, FaceEnrollmentPromptMessage, FaceEnrollmentDirections, FaceScannerErrorMessage, FacePreviouslyEnrolledPromptMessage })
            {
                label.AutoSize = false;
                label.Dock = DockStyle.Fill;
                label.TextAlign = ContentAlignment.MiddleCenter;
            }
            var messages = new Panel { Dock = DockStyle.Fill, Height = 60 };
            messages.Controls.AddRange(new Control[] { FaceEnrollmentPromptMessage, FaceEnrollmentDirections, FaceScannerErrorMessage, FacePreviouslyEnrolledPromptMessage });
            picture.Dock = DockStyle.Fill;
            picture.SizeMode = PictureBoxSizeMode.Zoom;
            layout.Controls.Add(FaceEnrollmentTitle, 0, 0);
            layout.SetColumnSpan(FaceEnrollmentTitle, 3);
            layout.Controls.Add(messages, 0, 1);
            layout.SetColumnSpan(messages, 3);
            layout.Controls.Add(picture, 0, 2);
            layout.SetColumnSpan(picture, 3);
            layout.Controls.Add(FaceEnrollmentDeclineBtn, 0, 3);
            layout.Controls.Add(FaceEnrollmentRetakeBtn, 1, 3);
            layout.Controls.Add(FaceEnrollmentRegisterBtn, 2, 3);
            foreach (Button button in new[] { FaceEnrollmentDeclineBtn, FaceEnrollmentRetakeBtn, FaceEnrollmentRegisterBtn })
            {
                button.Dock = DockStyle.Fill;
                button.Height = 50;
                button.MouseUp += (s, e) => OnTouchUp();
            }
            FaceEnrollmentDeclineBtn.Click += (s, e) => viewModel.OnDecline();
            FaceEnrollmentRegisterBtn.Click += (s, e) => viewModel.Register();
            FaceEnrollmentRetakeBtn.Click += (s, e) => viewModel.Register();
            Controls.Add(layout);
            ShowMode();
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            OnTouchUp();
        }

        private void OnTouchUp()
        {
            if (resetTimer != null)
                resetTimer();
            var handler = TouchUp;
            if (handler != null)
                handler(this, EventArgs.Empty);
        }

        private void ShowMode()
        {
            if (InvokeRequired)
            {
                BeginInvoke(new Action(ShowMode));
                return;
            }
            FaceSignInViewModel.FaceSignInMode mode = viewModel.Mode;
            if (viewModel.FaceEnrollmentTitle != null)
                FaceEnrollmentTitle.Text = viewModel.FaceEnrollmentTitle;
            FaceEnrollmentPromptMessage.Visible = mode == FaceSignInViewModel.FaceSignInMode.Prompt;
            FaceEnrollmentDirections.Visible = mode == FaceSignInViewModel.FaceSignInMode.Enrolling;
            FaceScannerErrorMessage.Visible = mode == FaceSignInViewModel.FaceSignInMode.ScannerError;
            FacePreviouslyEnrolledPromptMessage.Visible = mode == FaceSignInViewModel.FaceSignInMode.PreviouslyEnrolled;
            FaceEnrollmentRegisterBtn.Visible = mode == FaceSignInViewModel.FaceSignInMode.Prompt || mode == FaceSignInViewModel.FaceSignInMode.ScannerError;
            FaceEnrollmentRetakeBtn.Visible = mode == FaceSignInViewModel.FaceSignInMode.EnrollCompleted || mode == FaceSignInViewModel.FaceSignInMode.PreviouslyEnrolled;
            FaceEnrollmentDeclineBtn.Visible = mode != FaceSignInViewModel.FaceSignInMode.Enrolling;
            Image old = picture.Image;
            picture.Image = null;
            if (old != null)
                old.Dispose();
            if (viewModel.RawImage != null)
            {
                try
                {
                    using (var stream = new System.IO.MemoryStream(viewModel.RawImage))
                    using (var image = Image.FromStream(stream))
                        picture.Image = new Bitmap(image);
                }
                catch (ArgumentException)
                {
                }
            }
        }
    }
}
