/*
 * Shows a dialog that lists label templates from a report storage and lets the user preview,
 * print, design, import, export or delete them. Names come from the storage's standard URLs,
 * listed after a fixed placeholder entry. To open a template, its raw layout is fetched by name
 * and cached in ByteReport, its text is rewritten when needed, and it is turned into an
 * XtraReport. DataSetReportStorage then fills that report with print-mode or design-mode data. The
 * open report is kept in Report for reuse and disposed after each direct print. The current
 * template name is static, so every instance of this form shares it.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DAEIOBoard.BasicData;
using DAEIOBoard;
using PrintingLabels.Properties;
using DevExpress.Utils;
using System.Threading;
using DevExpress.XtraEditors;
using DevExpress.XtraPrinting;
using System.Reflection;
using System.Text;
using DevExpress.XtraReports.UI;
using System.Threading.Tasks;
using DevExpress.XtraReports.Extensions;
using DevExpress.XtraReports.UserDesigner;
using System.Text.RegularExpressions;

namespace PrintingLabels.Forms
{
	public partial class TemplateSelector : Form
	{
		/// <summary>
		/// Always list item 0; selecting it means no stored template, so GetSelectedReport opens an
		/// empty designer instead.
		/// </summary>
		private const string TemplateNamePlaceholder = "[Choose or Create a new Template]";
		/// <summary>
		/// This caches the raw layout of the template named ByteReportName, after any rewrite.
		/// </summary>
		private byte[] ByteReport = null;
		private string ByteReportName = null;
		/// <summary>
		/// Replacement text for any matched XtraReports assembly reference. Its absence from a
		/// layout's text is one of the two triggers for the rewrite.
		/// </summary>
		const string DevExpressAssemblyName = "DevExpress.XtraReports.v21.2";

		/// <summary>
		/// Matches the assembly name followed by 1–3 digits, a dot and 1–3 digits, so
		/// "DevExpress.XtraReports.v19.1" becomes the constant above, and any suffix such as
		/// ".Extensions" is kept.
		/// </summary>
		Regex DevExpressAssemblyPattern = new Regex(@"DevExpress\.XtraReports\.v\d\d?\d?\.\d\d?\d?");
		Regex EIOBoardAssemblyPattern = new Regex(@".EIOBoardLibrary.dll|EIOBoardLibrary,?|.Version=1\d.\d.\d.?\d?,");

		/// <summary>
		/// Designer command handler that answers New Report by opening a fresh PrintBadgeDesigner
		/// and giving it a data source straight away.
		/// </summary>
		public class NewReportCommandHandler : ICommandHandler
		{
			DevExpress.XtraReports.UserDesigner.XRDesignPanel panel;
			private bool designMode;
			private int orgSys;
			private int contSys;
			private int? guestLogSys = null;
			public NewReportCommandHandler(DevExpress.XtraReports.UserDesigner.XRDesignPanel panel, int organizationSys, int contactSys, bool designMode)
			{
				this.panel = panel;
				this.orgSys = organizationSys;
				this.contSys = contactSys;
				this.designMode = designMode;
			}
			public NewReportCommandHandler(DevExpress.XtraReports.UserDesigner.XRDesignPanel panel, int organizationSys, int contactSys, int? guestLogSys, bool designMode)
			{
				this.panel = panel;
				this.orgSys = organizationSys;
				this.contSys = contactSys;
				this.guestLogSys = guestLogSys;
				this.designMode = designMode;
			}
			/// <summary>
			/// Claims only NewReport and leaves useNextHandler unchanged; all other commands go to
			/// the designer's other handlers.
			/// </summary>
			public bool CanHandleCommand(DevExpress.XtraReports.UserDesigner.ReportCommand command, ref bool useNextHandler)
			{
				return (command == ReportCommand.NewReport);
			}
			public void HandleCommand(DevExpress.XtraReports.UserDesigner.ReportCommand command, object[] args)
			{
				// The panel's Report is the report just opened here, so the data source below is
				// attached to the new report.
				this.panel.OpenReport(new PrintBadgeDesigner(designMode));
				if (this.designMode)
				{
					DataSetReportStorage.LoadDesignModeDataSource(orgSys, panel.Report);
				}
				else
				{
					DataSetReportStorage.LoadPrintModeDataSource(orgSys, contSys, guestLogSys, panel.Report);
				}
			}
		}

		/// <summary>
		/// Designer command handler for Open File: it loads the report from the path in the command
		/// arguments, then attaches the same kind of data source as the New handler.
		/// </summary>
		public class OpenReportCommandHandler : ICommandHandler
		{
			XRDesignPanel panel;
			int orgSys;
			int contSys;
			int? guestLogSys = null;
			private bool designMode;
			public OpenReportCommandHandler(XRDesignPanel panel, int organizationSys, int contactSys, bool designMode)
			{
				this.panel = panel;
				this.orgSys = organizationSys;
				this.contSys = contactSys;
				this.designMode = designMode;
			}
			public OpenReportCommandHandler(XRDesignPanel panel, int organizationSys, int contactSys, int? guestLogSys, bool designMode)
			{
				this.panel = panel;
				this.orgSys = organizationSys;
				this.contSys = contactSys;
				this.guestLogSys = guestLogSys;
				this.designMode = designMode;
			}
			public bool CanHandleCommand(DevExpress.XtraReports.UserDesigner.ReportCommand command, ref bool useNextHandler)
			{
				return command == ReportCommand.OpenFile;
			}
			public void HandleCommand(DevExpress.XtraReports.UserDesigner.ReportCommand command, object[] args)
			{
				try
				{
					// args[0] is taken as the file path; a missing or null argument throws and
					// ends in the message box below.
					this.panel.OpenReport(args[0].ToString());
					if (designMode)
					{
						DataSetReportStorage.LoadDesignModeDataSource(orgSys, panel.Report);
					}
					else
					{
						DataSetReportStorage.LoadPrintModeDataSource(orgSys, contSys, guestLogSys, panel.Report);
					}
				}
				catch (Exception ex)
				{
					// The stack trace is shown as the message text, and the inner exception's
					// message, or else the exception's own message, becomes the caption.
					MessageBox.Show(ex.StackTrace, ex.InnerException?.Message ?? ex.Message);
				}

			}
		}

		public TemplateSelector()
		{
			InitializeComponent();
		}

		public DevExpress.XtraReports.Extensions.ReportStorageExtension ReportStorage { get; set; }
		public string WebServiceURL { get; set; }
		public int OrgSys { get; set; }
		public int ContactSys { get; set; }
		public int? GuestLogSys { get; set; } = null;
		/// <summary>
		/// This is static, so every TemplateSelector instance shares one current template name.
		/// </summary>
		private static string TemplateName { get; set; }
		/// <summary>
		/// Reused by preview and printing while it stays undisposed; PrintToGenericPrinter disposes
		/// it on every exit, so the next use rebuilds it.
		/// </summary>
		private DevExpress.XtraReports.UI.XtraReport Report { get; set; } = null;

		/// <summary>
		/// Used with a signed-in user. Besides the fields, it changes process-wide XtraReports
		/// settings and prefetches the named template's bytes unless the name is the placeholder.
		/// </summary>
		public TemplateSelector(BDUserInfo selectedUser, string webServiceURL, string templateName)
		{
			InitializeComponent();
			LoadDevExpressAssemblies();
			// These settings are global, so they also affect every other report saved or loaded in
			// the process after this constructor runs.
			DevExpress.XtraReports.Configuration.Settings.Default.StorageOptions.SavingFormat = DevExpress.XtraReports.UI.SerializationFormat.Xml; // *.repx files
			DevExpress.XtraReports.Configuration.Settings.Default.StorageOptions.ShouldKeepLoadingFormat = false;
			DevExpress.Utils.DeserializationSettings.RegisterTrustedClass(typeof(System.IO.Stream));
			// OrganizationSys is nullable; reading Value when it is null throws, so callers must
			// pass a user with an organization.
			OrgSys = selectedUser.OrganizationSys.Value;
			ContactSys = selectedUser.ContactSys;
			WebServiceURL = webServiceURL;
			ReportStorage = new DataSetReportStorage(this.OrgSys, this.WebServiceURL);
			// Registers globally, replacing any extension registered by an earlier instance;
			// XtraReports designers opened later use it.
			DevExpress.XtraReports.Extensions.ReportStorageExtension.RegisterExtensionGlobal(ReportStorage);
			btnDelete.Visible = btnShowDesigner.Visible = true;
			TemplateName = templateName;
			if (TemplateName != TemplateNamePlaceholder)
			{
				ByteReport = ReportStorage.GetData(TemplateName);
				ByteReportName = TemplateName;
			}
		}

		/// <summary>
		/// WebServiceURL has not been assigned when the storage is built in this and the next
		/// constructor, so the storage gets its default null value.
		/// </summary>
		public TemplateSelector(int orgSys, int contSys)
		{
			InitializeComponent();
			OrgSys = orgSys;
			ContactSys = contSys;
			ReportStorage = new DataSetReportStorage(this.OrgSys, this.WebServiceURL);
			DevExpress.XtraReports.Extensions.ReportStorageExtension.RegisterExtensionGlobal(ReportStorage);
			btnDelete.Visible = btnShowDesigner.Visible = btnImport.Visible = btnExport.Visible = true;
		}

		public TemplateSelector(int orgSys, int contSys, int guestLogSys)
		{
			InitializeComponent();
			this.OrgSys = orgSys;
			this.ContactSys = contSys;
			this.GuestLogSys = guestLogSys;
			ReportStorage = new DataSetReportStorage(this.OrgSys, this.WebServiceURL);
			DevExpress.XtraReports.Extensions.ReportStorageExtension.RegisterExtensionGlobal(ReportStorage);
			btnDelete.Visible = btnShowDesigner.Visible = btnImport.Visible = btnExport.Visible = true;
		}

		/// <summary>
		/// Also called by GetSelectedReport with null arguments when the placeholder is selected;
		/// it then opens an empty designer.
		/// </summary>
		private void btnShowDesigner_Click(object sender, EventArgs e)
		{
			try
			{
				Cursor = Cursors.WaitCursor;
				XRDesignForm form = new XRDesignForm();
				form.Text = "Template Designer";
				// Each panel that loads gets the design-mode New and Open handlers and design-mode
				// data, by way of the handler below.
				form.DesignMdiController.DesignPanelLoaded += new DevExpress.XtraReports.UserDesigner.DesignerLoadedEventHandler(DesignMdiController_DesignPanelLoaded_DesignMode);
				string url = this.GetSelectedUrl();
				if (!string.IsNullOrEmpty(url) && TemplateNamePlaceholder != url)
				{
					try
					{
						this.Report = this.GenerateReportByName(url);
						form.OpenReport(this.Report);
					}
					catch (Exception ex)
					{
						MessageBox.Show(ex.StackTrace, ex.InnerException?.Message ?? ex.Message);
					}
				}
				// Modal: the code below runs only after the designer closes, so the list is
				// re-read and the prior selection restored.
				form.ShowDialog(this);
				var selected = lbReportList.SelectedItem;
				FillListBox();
				if (selected != null && lbReportList.Items.Contains(selected))
				{
					lbReportList.SelectedItem = selected;
				}
				// GenerateReportByName set TemplateName to the opened template, so this selects it
				// again; with the placeholder, TemplateName keeps its earlier value.
				lbReportList.SetSelected(lbReportList.FindString(TemplateName), true);
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
			finally
			{
				Cursor = Cursors.Default;
			}
		}

		private void btnShowPreview_Click(object sender, EventArgs e)
		{
			RenderGenericPrintPreview();
		}

		/// <summary>
		/// Shows a print preview of the selected template with print-mode data. Errors are shown
		/// with their stack traces, and the cursor is always restored.
		/// </summary>
		public void RenderGenericPrintPreview(string templateSelection = "")
		{
			try
			{
				Cursor = Cursors.WaitCursor;
				// The report is reloaded whenever its DisplayName differs from the selected item or
				// it has been disposed, including when no report is held yet. templateSelection is
				// used only when the names already match.
				if (this.Report?.DisplayName != GetSelectedUrl() || this.Report?.IsDisposed == true)
				{
					this.Report = this.GetSelectedReport();
				}
				else if (templateSelection != "")
				{
					this.Report = this.GenerateReportByName(templateSelection);
				}

				if (this.Report != null)
				{
					DataSetReportStorage.LoadPrintModeDataSource(OrgSys, ContactSys, GuestLogSys, this.Report); // populate report with display data
					var printTool = new ReportPrintTool(this.Report, false);
					// The preview takes the left half of the current screen's width at desktop
					// point (0,0): a 1920-pixel-wide screen gives a 960-pixel-wide window.
					Rectangle screenBounds = Screen.FromControl(this).Bounds;
					screenBounds.Width = screenBounds.Width / 2;
					screenBounds.Location = new Point(0, 0);
					printTool.ShowPreview();
					// Set after ShowPreview, since the bounds are applied to the preview form that
					// the print tool returns.
					printTool.PreviewForm.DesktopBounds = screenBounds;
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.StackTrace, ex.InnerException?.Message ?? ex.Message);
			}
			finally
			{
				Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// Async void: callers cannot await it, and it returns before the document exists. Report
		/// is set only once the document has been built.
		/// </summary>
		public async void PrepareGenericPrinting()
		{
			try
			{
				if (this.Report == null || this.Report.IsDisposed)
				{
					try
					{
						var asyncRep = this.GenerateReportByName(TemplateSelector.TemplateName);
						// The document build is cancelled after 7.5 seconds; the exception that
						// follows is swallowed, and Report keeps its old value.
						var asyncSource = new CancellationTokenSource(TimeSpan.FromMilliseconds(7500));
						var asyncToken = asyncSource.Token;
						if (asyncRep != null)
						{
							await asyncRep.CreateDocumentAsync(asyncToken);
							this.Report = asyncRep;
						}
						return;
					}
					catch { return; }
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
		}

		/// <summary>
		/// Prints the current or named template straight to the named printer with print-mode data.
		/// An empty printerName throws before any report work, and a null one throws on Length;
		/// both end in the message box.
		/// </summary>
		public void PrintToGenericPrinter(string printerName)
		{
			try
			{
				Cursor = Cursors.WaitCursor;

				if (printerName.Length < 1)
				{
					throw new ArgumentException("The template name was not supplied.");
				}

				if (this.Report == null || this.Report.IsDisposed)
				{
					this.Report = this.GenerateReportByName(TemplateName);
				}

				if (this.Report != null)
				{
					DataSetReportStorage.LoadPrintModeDataSource(OrgSys, ContactSys, GuestLogSys, this.Report); // populate report with display data
					this.Report.Print(printerName);   // prints without a dialog
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
			finally
			{
				Cursor = Cursors.Default;
				// Runs on success and on failure, so every call leaves Report disposed and the
				// next call rebuilds it from the cached bytes.
				Report?.Dispose();
			}
		}

		private string GetSelectedUrl()
		{
			// Returns null when nothing is selected or the item is not a string.
			return lbReportList.SelectedItem as string;
		}

		/// <summary>
		/// Loads the selected template as a report. It returns null for no selection, for the
		/// placeholder, after opening the designer, or when any step fails after showing the error.
		/// </summary>
		private DevExpress.XtraReports.UI.XtraReport GetSelectedReport()
		{
			try
			{
				var url = GetSelectedUrl();
				if (string.IsNullOrEmpty(url))
				{
					return null;
				}
				if (TemplateNamePlaceholder == url)
				{
					btnShowDesigner_Click(null, null);
					return null;
				}
				// Storage is read only when the name changed or nothing is cached; choosing the
				// same template again reuses ByteReport.
				if (ByteReportName != url || ByteReport == null)
				{
					ByteReport = ReportStorage.GetData(url);
					ByteReportName = url;
				}
				// Static, so this choice is also what PrintToGenericPrinter and
				// PrepareGenericPrinting later load in any instance.
				TemplateName = url;
				// The bytes are decoded and re-encoded with the system default encoding, so the
				// rewritten layout is stored in that encoding.
				string testAsString = System.Text.Encoding.Default.GetString(ByteReport);
				// Layouts of 90 bytes or fewer skip the rewrite and go straight to loading.
				if (ByteReport.Length > 90)
				{
					// The rewrite runs when the current DevExpress name is absent or the library
					// name is present in the text. Otherwise, the bytes are loaded as
					// stored.
					if (testAsString?.IndexOf(DevExpressAssemblyName) < 0 || testAsString?.IndexOf("EIOBoardLibrary") >= 0)
					{
						// this argument set is to handle replacing a repx saved
						// by the LaunchTemplateDesigner that has  
						// Extensions.Assemblies that indicate the DX assemblies 
						// no longer in use. also the DAEIOBoard assembly which has 
						// been incorporated into PrintLabels.
						testAsString = DevExpressAssemblyPattern.Replace(testAsString, DevExpressAssemblyName);
						// Removes at most four matches, scanning from the start of the text; later
						// matches stay in the layout.
						testAsString = EIOBoardAssemblyPattern.Replace(testAsString, "", 4, 0);
						ByteReport = System.Text.Encoding.Default.GetBytes(testAsString);
					}
				}
				// The cached bytes here may be the rewritten ones, so later loads of the same name
				// start from those bytes.
				using (var stream = new MemoryStream(ByteReport))
				{
					return DevExpress.XtraReports.UI.XtraReport.FromStream(stream, true);
				}

			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
				return null;
			}
		}

		/// <summary>
		/// Does the same caching and rewrite as GetSelectedReport but takes the name directly and
		/// has no catch, so failures reach the caller. It returns null for an empty name or the
		/// placeholder.
		/// </summary>
		private DevExpress.XtraReports.UI.XtraReport GenerateReportByName(string name)
		{
			if (string.IsNullOrEmpty(name) || TemplateNamePlaceholder == name)
			{
				return null;
			}
			if (ByteReportName != name || ByteReport == null)
			{
				ByteReport = ReportStorage.GetData(name);
				ByteReportName = name;
			}
			TemplateName = name;
			string testAsString = System.Text.Encoding.Default.GetString(ByteReport);
			if (ByteReport.Length > 90)
			{
				if (testAsString?.IndexOf(DevExpressAssemblyName) < 0 || testAsString?.IndexOf("EIOBoardLibrary") >= 0)
				{
					// this argument set is to handle replacing a repx saved
					// by the LaunchTemplateDesigner that has  
					// Extensions.Assemblies that indicate the DX assemblies 
					// no longer in use. also the DAEIOBoard assembly which has 
					// been incorporated into PrintLabels.
					testAsString = DevExpressAssemblyPattern.Replace(testAsString, DevExpressAssemblyName);
					testAsString = EIOBoardAssemblyPattern.Replace(testAsString, "", 4, 0);
					ByteReport = System.Text.Encoding.Default.GetBytes(testAsString);
				}
			}

			using (var stream = new MemoryStream(ByteReport))
			{
				return DevExpress.XtraReports.UI.XtraReport.FromStream(stream, true);
			}
		}

		/// <summary>
		/// Runs for each design panel that loads in a designer window, so every panel gets its own
		/// handlers and design-mode data.
		/// </summary>
		private void DesignMdiController_DesignPanelLoaded_DesignMode(object sender, DesignerLoadedEventArgs e)
		{
			DevExpress.XtraReports.UserDesigner.XRDesignPanel panel = (DevExpress.XtraReports.UserDesigner.XRDesignPanel)sender;
			panel.AddCommandHandler(new NewReportCommandHandler(panel, OrgSys, ContactSys, true));
			panel.AddCommandHandler(new OpenReportCommandHandler(panel, OrgSys, ContactSys, true));
			DataSetReportStorage.LoadDesignModeDataSource(OrgSys, panel.Report);  // populate report with display data
		}

		/// <summary>
		/// Print-mode version of the handler above, which also passes GuestLogSys to the handlers
		/// and the data loader.
		/// </summary>
		private void DesignMdiController_DesignPanelLoaded_PrintMode(object sender, DesignerLoadedEventArgs e)
		{
			DevExpress.XtraReports.UserDesigner.XRDesignPanel panel = (DevExpress.XtraReports.UserDesigner.XRDesignPanel)sender;
			panel.AddCommandHandler(new NewReportCommandHandler(panel, OrgSys, ContactSys, GuestLogSys, false));
			panel.AddCommandHandler(new OpenReportCommandHandler(panel, OrgSys, ContactSys, GuestLogSys, false));
			DataSetReportStorage.LoadPrintModeDataSource(OrgSys, ContactSys, GuestLogSys, panel.Report);  // populate report with display data
		}

		/// <summary>
		/// Icons are made here from SVG resources, each with its own scale factor. List drawing and
		/// selection events are hooked here before the first fill.
		/// </summary>
		private void TemplateSelector_Load(object sender, EventArgs e)
		{
			var mapSVGUnder32 = 0.031;
			var mapSVGUnder128 = 0.074;
			var imageLineWidth = .083;
			btnShowDesigner.Image = DataSetReportStorage.GetSvgImageFromStream(Resources.id_card, mapSVGUnder32);
			btnDelete.Image = DataSetReportStorage.GetSvgImageFromStream(Resources.trash_icon_white, mapSVGUnder128);
			btnImport.Image = DataSetReportStorage.GetSvgImageFromStream(Resources.import_icon_white, imageLineWidth);
			btnExport.Image = DataSetReportStorage.GetSvgImageFromStream(Resources.export_icon_white, imageLineWidth);
			btnShowPreview.Image = DataSetReportStorage.GetSvgImageFromStream(Resources.print_preview_icon_white, imageLineWidth);
			btnCancel.Image = DataSetReportStorage.GetSvgImageFromStream(Resources.close_x_icon, .52);
			lbReportList.DrawItem += new ListBoxDrawItemEventHandler(lbReportList_DrawItem);
			lbReportList.MeasureItem += new MeasureItemEventHandler(lbReportList_MeasureItem);
			lbReportList.SelectedIndexChanged += new EventHandler(lbReportList_SelectedIndexChanged);
			FillListBox();
		}

		/// <summary>
		/// Rebuilds the list from storage with the placeholder first, then selects the item found
		/// for TemplateName.
		/// </summary>
		private void FillListBox()
		{
			lbReportList.Items.Clear();
			lbReportList.DataSource = null;
			var array = ReportStorage.GetStandardUrls(null);
			lbReportList.Items.Add(TemplateNamePlaceholder);
			foreach (var item in array)
			{
				lbReportList.Items.Add(item);
			}
			lbReportList.SetSelected(lbReportList.FindString(TemplateName), true);
			// When no item matches TemplateName, this falls back to index 0, the placeholder.
			lbReportList.SelectedIndex = Math.Max(0, lbReportList.SelectedIndex);
			lbReportList.Invalidate();
		}

		private void lbReportList_SelectedIndexChanged(object sender, EventArgs e)
		{
			// The placeholder counts as a selection, so preview stays enabled; previewing it opens
			// the designer through GetSelectedReport.
			btnShowPreview.Enabled = (lbReportList.SelectedItem != null);
		}

		private void btnDelete_Click(object sender, EventArgs e)
		{
			try
			{
				// A selection is needed. The placeholder is not excluded here, and its name is
				// passed to the delete call like any other.
				if (lbReportList.SelectedIndex >= 0 && !string.IsNullOrWhiteSpace(lbReportList.SelectedItem.ToString()))
				{
					var result = MessageBox.Show("Are you sure you want to delete the selected template?", "Are you sure?", MessageBoxButtons.YesNo);
					if (result == DialogResult.Yes)
					{
						this.Cursor = Cursors.WaitCursor;
						var currDB = new DAEIOBoard.DABoard();
						currDB.SetWebServiceURL(WebServiceURL);
						var orgSys = OrgSys;
						var repName = lbReportList.SelectedItem.ToString();
						currDB.DeleteReportTemplate(null, orgSys, repName);
					}
					// Refreshes even when the user answers No; the selection then returns to the
					// item for TemplateName or the placeholder.
					FillListBox();
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
			finally
			{
				Cursor = Cursors.Default;
			}
		}

		private void lbReportList_MouseDoubleClick(object sender, MouseEventArgs e)
		{
			RenderGenericPrintPreview();
		}

		/// <summary>
		/// Opens a chosen .repx file in a modal designer with design-mode handlers, then re-reads
		/// the list and restores the previous selection if it still exists.
		/// </summary>
		private void btnImport_Click(object sender, EventArgs e)
		{
			try
			{
				this.Cursor = Cursors.WaitCursor;
				// this requests the template file from user provided location
				var dialog = new OpenFileDialog();
				dialog.Title = "Select Template File";
				dialog.Filter = "Template files (*.repx)|*.repx|All files (*.*)|*.*";
				if (dialog.ShowDialog(this) == DialogResult.OK)
				{
					XRDesignForm form = new XRDesignForm() { Text = "Template Designer" };
					form.DesignMdiController.DesignPanelLoaded += new DevExpress.XtraReports.UserDesigner.DesignerLoadedEventHandler(DesignMdiController_DesignPanelLoaded_DesignMode);
					// Reads from the file directly, not through the storage, so no rewrite of
					// assembly names is applied.
					var tmpReport = DevExpress.XtraReports.UI.XtraReport.FromFile(dialog.FileName, true);
					form.OpenReport(tmpReport);
					form.ShowDialog(this);
					var selected = lbReportList.SelectedItem;
					FillListBox();
					if (selected != null && lbReportList.Items.Contains(selected))
					{
						lbReportList.SelectedItem = selected;
					}
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		private void btnExport_Click(object sender, EventArgs e)
		{
			try
			{
				Cursor = Cursors.WaitCursor;
				// With the placeholder selected, this opens the designer first and returns null,
				// so nothing is exported.
				var tmpReport = this.GetSelectedReport();
				if (tmpReport != null)
				{
					var saveDialog = new SaveFileDialog();
					saveDialog.Title = "Choose file location.";
					saveDialog.FileName = tmpReport.DisplayName;
					saveDialog.DefaultExt = "repx";
					saveDialog.Filter = "Template files (*.repx)|*.repx";
					saveDialog.AddExtension = true;
					if (saveDialog.ShowDialog(this) == DialogResult.OK)
					{
						// The saved layout takes its DisplayName from the chosen file name:
						// "C:\labels\Badge.repx" gives "Badge".
						tmpReport.DisplayName = Path.GetFileNameWithoutExtension(saveDialog.FileName);
						tmpReport.SaveLayout(saveDialog.FileName);
						var selected = lbReportList.SelectedItem;
						FillListBox();
						if (selected != null && lbReportList.Items.Contains(selected))
						{
							lbReportList.SelectedItem = selected;
						}
					}
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
			finally
			{
				Cursor = Cursors.Default;
			}
		}

		//Draws items in the control  
		void lbReportList_DrawItem(object sender, ListBoxDrawItemEventArgs e)
		{
			var brush = new SolidBrush(Color.FromArgb(249, 249, 248));
			var whiteBrush = Brushes.White;
			var text = "    " + ((sender as ListBoxControl).GetItemText(e.Index));

			//if the item state is selected then change the back color   
			if ((e.State & DrawItemState.Selected) != 0)
			{
				// Selected rows get a solid fill and bold text, then return early, so they get no
				// border.
				e.Cache.FillRectangle(Color.FromArgb(21, 154, 237), e.Bounds);
				using (var vFont = new Font(e.Appearance.Font.Name, e.Appearance.Font.Size, FontStyle.Bold))
				{
					e.Cache.DrawString(text, vFont, Brushes.White, e.Bounds, e.Appearance.GetStringFormat());
				}
				e.Handled = true;
				return;
			}
			else
			{
				// Rows that are not selected alternate between a white fill on even indexes and a
				// light fill on odd ones.
				if (e.Index % 2 == 0)
				{
					e.Cache.FillRectangle(whiteBrush, e.Bounds);
				}
				else
				{
					e.Cache.FillRectangle(brush, e.Bounds);
				}
			}
			int pWidth = 1;
			var whitePen = new Pen(Color.FromArgb(235, 235, 235), pWidth);
			var oVal = 1;
			// The border extends one pixel left, right and up: bounds (0,40,700,40) become
			// (-1,39,702,41), so its top edge overlaps the row above.
			var newBounds = new Rectangle(e.Bounds.X - oVal, e.Bounds.Y - pWidth, e.Bounds.Width + (2 * oVal), e.Bounds.Height + oVal);

			// draw the rectangle boarders around and under the items this allows us to keep and overline to 
			// mark the top edge of the item boundary
			e.Cache.DrawRectangle(whitePen, newBounds);
			e.Cache.DrawString(text, e.Appearance.Font, Brushes.Black, e.Bounds, e.Appearance.GetStringFormat());
			e.Handled = true;
		}

		/// <summary>
		/// Doubles the height the control proposes, so a proposed 20 becomes 40.
		/// </summary>
		void lbReportList_MeasureItem(object sender, System.Windows.Forms.MeasureItemEventArgs e)
		{
			e.ItemHeight = e.ItemHeight * 2;
		}

        /// <summary>
        /// Starts sixteen fire-and-forget loads so these assemblies are loaded before use. The
        /// constructor does not wait, and load failures go unobserved.
        /// </summary>
        private static void LoadDevExpressAssemblies()
        {
            // The ten-second token only stops tasks that have not started by then; it cannot stop
            // a load already running.
            var cts = new CancellationTokenSource(TimeSpan.FromSeconds(10));
            CancellationToken token = cts.Token;
            Task.Run(() => Assembly.Load("DevExpress.XtraReports.v22.2"), token);
            Task.Run(() => Assembly.Load("DevExpress.Data.v22.2"), token);
            Task.Run(() => Assembly.Load("DevExpress.XtraReports.v22.2.Extensions"), token);
            Task.Run(() => Assembly.Load("DevExpress.Printing.v22.2.Core"), token);
            Task.Run(() => Assembly.Load("DevExpress.XtraCharts.v22.2"), token);
            Task.Run(() => Assembly.Load("DevExpress.Xpo.v22.2"), token);
            Task.Run(() => Assembly.Load("DevExpress.DataAccess.v22.2"), token);
            Task.Run(() => Assembly.Load("DevExpress.Sparkline.v22.2.Core"), token);
            Task.Run(() => Assembly.Load("DevExpress.Charts.v22.2.Core"), token);
            Task.Run(() => Assembly.Load("DevExpress.PivotGrid.v22.2.Core"), token);
            Task.Run(() => Assembly.Load("DevExpress.XtraGauges.v22.2.Core"), token);
            Task.Run(() => Assembly.Load("DevExpress.Pdf.v22.2.Drawing"), token);
            Task.Run(() => Assembly.Load("DevExpress.Pdf.v22.2.Core"), token);
            Task.Run(() => Assembly.Load("DevExpress.RichEdit.v22.2.Core"), token);
            Task.Run(() => Assembly.Load("DevExpress.Office.v22.2.Core"), token);
            Task.Run(() => Assembly.Load("DevExpress.CodeParser.v22.2"), token);
        }
    }
}
