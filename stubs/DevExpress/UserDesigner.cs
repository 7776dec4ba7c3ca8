// Stand-in for DevExpress.XtraReports.UserDesigner (the XtraReports end-user designer): a window with one design
// panel that shows the report's page and runs the New and Open commands through the command handlers added to it.
// It can't edit or save a layout.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using DevExpress.XtraReports.UI;

namespace DevExpress.XtraReports.UserDesigner
{
    /// <summary>
    /// This stub has only these three commands, while the XtraReports ReportCommand enum has many
    /// more, such as the commands for saving and editing.
    /// </summary>
    public enum ReportCommand
    {
        None,
        NewReport,
        OpenFile
    }

    public interface ICommandHandler
    {
        bool CanHandleCommand(ReportCommand command, ref bool useNextHandler);
        void HandleCommand(ReportCommand command, object[] args);
    }

    public class DesignerLoadedEventArgs : EventArgs
    {
    }

    public delegate void DesignerLoadedEventHandler(object sender, DesignerLoadedEventArgs e);

    public class XRDesignPanel : Panel
    {
        private readonly List<ICommandHandler> handlers = new List<ICommandHandler>();
        private readonly PictureBox page = new PictureBox { Dock = DockStyle.Fill, SizeMode = PictureBoxSizeMode.Zoom };

        public XRDesignPanel()
        {
            Controls.Add(page);
        }

        public XtraReport Report { get; private set; }

        public void OpenReport(XtraReport report)
        {
            Report = report;
            page.Image = Image.FromStream(new MemoryStream(report.Render()));
        }

        public void OpenReport(string fileName)
        {
            OpenReport(XtraReport.FromFile(fileName, true));
        }

        public void AddCommandHandler(ICommandHandler handler)
        {
            handlers.Insert(0, handler);
        }

        /// <summary>The last added handler that takes the command runs it.</summary>
        public void ExecCommand(ReportCommand command, object[] args)
        {
            foreach (var handler in handlers)
            {
                bool useNextHandler = false;
                if (handler.CanHandleCommand(command, ref useNextHandler))
                {
                    handler.HandleCommand(command, args);
                    if (!useNextHandler) return;
                }
            }
            // If no handler stops the command, only NewReport and OpenFile have a built-in action
            // here: NewReport opens a blank report and OpenFile opens the file named by args[0].
            // Any other command does nothing.
            if (command == ReportCommand.NewReport) OpenReport(new XtraReport());
            else if (command == ReportCommand.OpenFile) OpenReport(args[0].ToString());
        }
    }

    public class XRDesignMdiController
    {
        public event DesignerLoadedEventHandler DesignPanelLoaded;

        internal void OnDesignPanelLoaded(XRDesignPanel panel)
        {
            DesignPanelLoaded?.Invoke(panel, new DesignerLoadedEventArgs());
        }
    }

    public class XRDesignForm : Form
    {
        private readonly XRDesignPanel panel = new XRDesignPanel { Dock = DockStyle.Fill };

        public XRDesignForm()
        {
            var tools = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true };
            var newButton = new Button { Text = "New", AutoSize = true };
            var openButton = new Button { Text = "Open...", AutoSize = true };
            newButton.Click += (s, e) => panel.ExecCommand(ReportCommand.NewReport, new object[0]);
            openButton.Click += (s, e) =>
            {
                using (var dialog = new OpenFileDialog { Filter = "Template files (*.repx)|*.repx" })
                    if (dialog.ShowDialog(this) == DialogResult.OK) panel.ExecCommand(ReportCommand.OpenFile, new object[] { dialog.FileName });
            };
            tools.Controls.Add(newButton);
            tools.Controls.Add(openButton);
            Controls.Add(panel);
            Controls.Add(tools);
            Size = new Size(900, 700);
        }

        public XRDesignMdiController DesignMdiController { get; } = new XRDesignMdiController();

        public void OpenReport(XtraReport report)
        {
            panel.OpenReport(report);
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            if (panel.Report == null) panel.OpenReport(new XtraReport());
            DesignMdiController.OnDesignPanelLoaded(panel);
        }
    }
}
