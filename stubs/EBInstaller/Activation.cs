// Stands in for the maker's activation library (EBInstaller), written from the kiosk's callers.
// Activation stays in force and is not to be had here: ValidateRegistration always refuses, no
// trial days are granted, and the trial form only says so and closes without a result.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace EBInstaller
{
    public enum EBInterfaces
    {
        EIOBoard = 0
    }

    public class ActivationException : Exception
    {
        public ActivationException(string message) : base(message)
        {
        }
    }

    public class InstallationSession
    {
        public InstallationSession(EBInterfaces ebInterface)
        {
            EBInterface = ebInterface;
        }

        public EBInterfaces EBInterface { get; private set; }

        /// <summary>No trial is granted.</summary>
        public int GetTrialDaysLeft()
        {
            return 0;
        }
    }

    public static class SoftwareActivation
    {
        /// <summary>Always refuses: this copy has no registration that can be checked here.</summary>
        public static void ValidateRegistration(InstallationSession session, Version appVersion, bool showDialogs)
        {
            throw new ActivationException(string.Format("{0} {1} is not activated.", ApplicationName(session.EBInterface), appVersion));
        }

        public static string ApplicationName(EBInterfaces ebInterface)
        {
            return ebInterface.ToString();
        }
    }

    public class FormActivation : Form
    {
        public enum FormMode
        {
            Trial = 0,
            Editing,
            Activation
        }

        public static event EventHandler OnFormActivation_Init;

        public Label lblTitle;
        public Label lblMessage;
        public Button btnClose;

        public FormActivation()
        {
            lblTitle = new Label { Dock = DockStyle.Top, Height = 40, Font = new Font(Font.FontFamily, 14f, FontStyle.Bold), TextAlign = ContentAlignment.MiddleCenter };
            lblMessage = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter, Text = "This copy is not activated, and activation is not available here." };
            btnClose = new Button { Dock = DockStyle.Bottom, Height = 40, Text = "Close", DialogResult = DialogResult.Cancel };
            Controls.Add(lblMessage);
            Controls.Add(btnClose);
            Controls.Add(lblTitle);
            CancelButton = btnClose;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(480, 240);
            var handler = OnFormActivation_Init;
            if (handler != null)
                handler(this, EventArgs.Empty);
        }

        public InstallationSession InstSess { get; set; }
        public Version AppVersion { get; set; }
        public FormMode? FormModeResult { get; set; }
    }

    /// <summary>The trial form: it grants no trial and leaves FormModeResult as the caller set it.</summary>
    public class FormTrial : FormActivation
    {
        public int? TrialDaysLeft { get; set; }
    }
}
