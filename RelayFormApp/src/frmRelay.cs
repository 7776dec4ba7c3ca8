/*
 * Runs an editor and tester for networked relay devices. The user picks a device in cmbDeviceIP,
 * which is bound to RelaySettings with a placeholder at index 0, and the device's fields are
 * copied into the edit boxes. The relay buttons, the status button and the advanced command box
 * copy those fields back into the chosen BDIOTDevice and send a request through NetworkComm. Each
 * returned RelayReturn goes to SetRelayModuleStatus, which redraws the buttons and the response
 * box. Update and delete change RelaySettings and rebind the combo, and the on-screen keyboard
 * types into whichever tagged control ControlEnterFocus recorded last.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Net;
using System.Windows.Forms;
using System.Xml.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using HelperLibrary.Keyboard;
using DAEIOBoard.BasicData;
using static HelperLibrary.Keyboard.KeyboardControl;

namespace RelayFormApp
{
    public partial class frmRelay : Form
    {
        /// <summary>
        /// Created in FrmRelay_Load, so it is null until the form has loaded; every network call in
        /// this form goes through it.
        /// </summary>
        public NetworkComm networkComm { get; set; }
        /// <summary>
        /// Static, so all instances of the form share it; SetRelayModuleStatus overwrites it with
        /// each response, even one whose handling threw.
        /// </summary>
        public static RelayReturn relayStatic { get; set; }
        /// <summary>
        /// The last tagged input that raised Enter, set by ControlEnterFocus; the on-screen
        /// keyboard uses its Tag to decide where keystrokes go.
        /// </summary>
        private Control FocusedItem { get; set; }
        public DeviceTbl DeviceTable { get; set; } = new DeviceTbl();
        /// <summary>
        /// Data source of cmbDeviceIP, so a combo index is also an index into this list.
        /// FrmRelay_Load inserts a placeholder with IOTDeviceSys -1 at index 0, and any entries
        /// assigned before Load come after it.
        /// </summary>
        public List<BDIOTDevice> RelaySettings { get; set; } = new List<BDIOTDevice>();
        /// <summary>
        /// Entries removed by btnDeleteRelay_Click, kept here with CurrentValue set to false rather
        /// than discarded.
        /// </summary>
        public List<BDIOTDevice> DeleteRelays { get; set; } = new List<BDIOTDevice>();
        public BDIOTDevice SelectedRelay { get; set; } = new BDIOTDevice();

        /// <summary>
        /// Form constructor.
        /// </summary>
        public frmRelay()
        {
            // Builds the controls and attaches every handler below; FrmRelay_Load runs later,
            // before the form is first shown.
            InitializeComponent();
        }

        /// <summary>
        /// Load form components.
        /// </summary>
        /// <param name="sender">Default parameter on a FormLoad event.</param>
        /// <param name="e">Default parameter on a FormLoad event.</param>
        private void FrmRelay_Load(object sender, EventArgs e)
        {
            // Both are recreated on each load, so loading any instance of this form resets the
            // shared relayStatic to an empty result.
            networkComm = new NetworkComm();
            relayStatic = new RelayReturn();
            numPrtNumber.Value = 80;

            // The position of each entry is the device type code. SelectedIndex is stored as
            // DeviceTypeId, and index 0 means no type is chosen. Index 1 is checked as an IP
            // address and sent the JSON status command, while indexes 2 to 4 are checked as URLs,
            // sent "0" and shown without the relay buttons.
            string[] deviceTypes = { "Select a Device Connection Type", "DF Robot", "ControlByWeb X-WR-1R12-1I", "ControlByWeb Quad X-410", "ControlByWeb WebRelay-Quad" };
            cmbIOTDeviceType.Items.AddRange(deviceTypes);
            // Selecting index 0 raises cmbIOTDeviceType_SelectedIndexChanged, which shows the
            // relay controls because 0 is not greater than 1.
            cmbIOTDeviceType.SelectedIndex = 0;

            // Placeholder entry: IOTDeviceSys -1 marks it as unsaved, and btnUpdateRelay_Click
            // relies on that to choose between editing and adding.
            RelaySettings.Insert(0, new BDIOTDevice() { IOTDeviceSys = -1, IOTDeviceName = "Select or Add a New Relay Device", OptCredential = ""});
            // DisplayMember and ValueMember are set in the designer, so the combo shows
            // IOTDeviceName.
            cmbDeviceIP.DataSource = RelaySettings;
        }

        /// <summary>
        /// Test the connection of the Relay device.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private async void TestConfig_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            // The relay buttons stay disabled while the request is awaited. An async void handler
            // hands control back to the message loop at the await, so without this a click could
            // start a second request.
            ToggleEnableButton(false);
            lbl_Response.Text = "Checking Relay Status...\r\n\r\n Refer to the log file for more information. " +
                "\r\n" + Environment.CurrentDirectory + "\\ElreVexSession.log";

            // Only the address box is checked; the name, port, credentials and type are copied as
            // they stand.
            if (!string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                // Uses the entry at index 0 whatever cmbDeviceIP shows, and writes the form's
                // fields into it. btnUpdateRelay_Click later finds a -1 entry with a changed name
                // and replaces it with a fresh placeholder.
                BDIOTDevice activeRelay = RelaySettings[0];
                if (activeRelay != null)
                {
                    activeRelay.IOTDeviceName = txtRelayName.Text;
                    activeRelay.IpAddress = txtRelayIPAddr.Text;
                    activeRelay.Port = numPrtNumber.Value.ToString();
                    activeRelay.OptCredential = txtCredentials.Text;
                    // The type's combo index is stored as text, so the "Select a Device Connection
                    // Type" item is stored as "0".
                    activeRelay.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                    string command = @"{""get"":""relayStatus""}";

                    // Parsing cannot fail because the value was just made from an int. For
                    // example, type index 3 gives "3", so the command becomes "0", while types 0
                    // and 1 keep the JSON command.
                    if (int.Parse(activeRelay.DeviceTypeId) >= 2)
                    {
                        command = "0";
                    }

                    var response = await networkComm.StatusCheckAsync(activeRelay, command);
                    // SetRelayModuleStatus returns the object it was given, so status is null only
                    // when response is null.
                    RelayReturn status = SetRelayModuleStatus(response);

                    if (status != null)
                    {
                        if (string.IsNullOrWhiteSpace(status.Resp) && (string.IsNullOrWhiteSpace(status.Relay1)))
                        {
                            Cursor.Current = Cursors.Default;
                        }
                    }
                }
                else
                {
                    // Reached only when index 0 of RelaySettings holds null.
                    lbl_Response.Text = "Please save for a new device. If the problem persists, there might be some missing fields.";
                }
            }
            else
            {
                lbl_Response.Text = "Provide a valid IP Address and Port Number.";
            }
            // Every branch above ends here, so the relay buttons are enabled again after
            // validation messages as well as after a response.
            ToggleEnableButton(true);
            Cursor.Current = Cursors.Default;
            return;
        }

        /// <summary>
        /// Listens on Click event of Relay 1.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private async void Relay1_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            ToggleEnableButton(false);
            lbl_Response.Text = " Relay 1 \r\nWaiting for a Response"; 
            
            if (!string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                // Unlike TestConfig_Click, this uses the entry selected in cmbDeviceIP; when the
                // placeholder is selected, the placeholder itself receives the form's fields.
                BDIOTDevice activeRelay = RelaySettings[cmbDeviceIP.SelectedIndex];
                
                if (activeRelay != null)
                {
                    // The text box values are written into the list object itself, so they persist
                    // in RelaySettings without pressing update.
                    activeRelay.IOTDeviceName = txtRelayName.Text;
                    activeRelay.IpAddress = txtRelayIPAddr.Text;
                    activeRelay.Port = numPrtNumber.Value.ToString();
                    activeRelay.OptCredential = txtCredentials.Text;
                    activeRelay.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                }
                else
                {
                    lbl_Response.Text = "Please save for a new device. If the problem persists, there might be some missing fields.";
                }

                // The button's Name, here "Relay1", tells NetworkComm which relay to switch.
                var response = await networkComm.FireRelay(activeRelay, ((Button)sender).Name);
                // The return value is discarded because SetRelayModuleStatus has already applied
                // it to the buttons, the response box and relayStatic.
                _ = SetRelayModuleStatus(response);
            }
            else
            {
                lbl_Response.Text = "Provide a valid IP Address and Port Number.";
            }
            // Re-enables Relay1 to Relay8 on both branches, matching the disable at the start.
            ToggleEnableButton(true);
            Cursor.Current = Cursors.Default;
            return;
        }

        /// <summary>
        /// Listens on Click event of Relay 2.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private async void Relay2_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            ToggleEnableButton(false);
            lbl_Response.Text = " Relay 2 \r\nWaiting for a Response";

            if (!string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                // Same flow as Relay1_Click: the selected entry receives the form's current fields
                // before the request is sent.
                BDIOTDevice activeRelay = RelaySettings[cmbDeviceIP.SelectedIndex];

                if (activeRelay != null)
                {
                    activeRelay.IOTDeviceName = txtRelayName.Text;
                    activeRelay.IpAddress = txtRelayIPAddr.Text;
                    activeRelay.Port = numPrtNumber.Value.ToString();
                    activeRelay.OptCredential = txtCredentials.Text;
                    activeRelay.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                }
                else
                {
                    lbl_Response.Text = "Please save for a new device. If the problem persists, there might be some missing fields.";
                }

                // sender is Relay2, so "Relay2" is the name passed to FireRelay.
                var response = await networkComm.FireRelay(activeRelay, ((Button)sender).Name);
                _ = SetRelayModuleStatus(response);
            }
            else
            {
                lbl_Response.Text = "Provide a valid IP Address and Port Number.";
            }
            ToggleEnableButton(true);
            Cursor.Current = Cursors.Default;
            return;
        }

        /// <summary>
        /// Listens on Click event of Relay 3.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private async void Relay3_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            ToggleEnableButton(false);
            lbl_Response.Text = " Relay 3 \r\nWaiting for a Response";

            if (!string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                // Same flow as Relay1_Click for the third button; the selected list entry is
                // modified in place.
                BDIOTDevice activeRelay = RelaySettings[cmbDeviceIP.SelectedIndex];

                if (activeRelay != null)
                {
                    activeRelay.IOTDeviceName = txtRelayName.Text;
                    activeRelay.IpAddress = txtRelayIPAddr.Text;
                    activeRelay.Port = numPrtNumber.Value.ToString();
                    activeRelay.OptCredential = txtCredentials.Text;
                    activeRelay.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                }
                else
                {
                    lbl_Response.Text = "Please save for a new device. If the problem persists, there might be some missing fields.";
                }

                // The name "Relay3" identifies the relay to switch.
                var response = await networkComm.FireRelay(activeRelay, ((Button)sender).Name);
                _ = SetRelayModuleStatus(response);
            }
            else
            {
                lbl_Response.Text = "Provide a valid IP Address and Port Number.";
            }
            ToggleEnableButton(true);
            Cursor.Current = Cursors.Default;
            return;
        }

        /// <summary>
        /// Listens on Click event of Relay 4.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private async void Relay4_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            ToggleEnableButton(false);
            lbl_Response.Text = " Relay 4 \r\nWaiting for a Response";

            if (!string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                // Same flow as Relay1_Click; the selected entry is updated from the edit boxes
                // first.
                BDIOTDevice activeRelay = RelaySettings[cmbDeviceIP.SelectedIndex];

                if (activeRelay != null)
                {
                    activeRelay.IOTDeviceName = txtRelayName.Text;
                    activeRelay.IpAddress = txtRelayIPAddr.Text;
                    activeRelay.Port = numPrtNumber.Value.ToString();
                    activeRelay.OptCredential = txtCredentials.Text;
                    activeRelay.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                }
                else
                {
                    lbl_Response.Text = "Please save for a new device. If the problem persists, there might be some missing fields.";
                }

                // sender is Relay4, so "Relay4" is sent.
                var response = await networkComm.FireRelay(activeRelay, ((Button)sender).Name);
                _ = SetRelayModuleStatus(response);
            }
            else
            {
                lbl_Response.Text = "Provide a valid IP Address and Port Number.";
            }
            ToggleEnableButton(true);
            Cursor.Current = Cursors.Default;
            return;
        }

        /// <summary>
        /// Listens on Click event of Relay 5.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private async void Relay5_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            ToggleEnableButton(false);
            lbl_Response.Text = " Relay 5 \r\nWaiting for a Response";

            if (!string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                // Same flow as Relay1_Click; this button is shown only when a response carries a
                // non-empty Relay5 value.
                BDIOTDevice activeRelay = RelaySettings[cmbDeviceIP.SelectedIndex];

                if (activeRelay != null)
                {
                    activeRelay.IOTDeviceName = txtRelayName.Text;
                    activeRelay.IpAddress = txtRelayIPAddr.Text;
                    activeRelay.Port = numPrtNumber.Value.ToString();
                    activeRelay.OptCredential = txtCredentials.Text;
                    activeRelay.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                }
                else
                {
                    lbl_Response.Text = "Please save for a new device. If the problem persists, there might be some missing fields.";
                }

                // The name "Relay5" identifies the relay to switch.
                var response = await networkComm.FireRelay(activeRelay, ((Button)sender).Name);
                _ = SetRelayModuleStatus(response);
            }
            else
            {
                lbl_Response.Text = "Provide a valid IP Address and Port Number.";
            }
            ToggleEnableButton(true);
            Cursor.Current = Cursors.Default;
            return;
        }

        /// <summary>
        /// Listens on Click event of Relay 6.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private async void Relay6_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            ToggleEnableButton(false);
            lbl_Response.Text = " Relay 6 \r\nWaiting for a Response";

            if (!string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                // Same flow as Relay1_Click for the sixth button.
                BDIOTDevice activeRelay = RelaySettings[cmbDeviceIP.SelectedIndex];

                if (activeRelay != null)
                {
                    activeRelay.IOTDeviceName = txtRelayName.Text;
                    activeRelay.IpAddress = txtRelayIPAddr.Text;
                    activeRelay.Port = numPrtNumber.Value.ToString();
                    activeRelay.OptCredential = txtCredentials.Text;
                    activeRelay.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                }
                else
                {
                    lbl_Response.Text = "Please save for a new device. If the problem persists, there might be some missing fields.";
                }

                // sender is Relay6, so "Relay6" is sent.
                var response = await networkComm.FireRelay(activeRelay, ((Button)sender).Name);
                _ = SetRelayModuleStatus(response);
            }
            else
            {
                lbl_Response.Text = "Provide a valid IP Address and Port Number.";
            }
            ToggleEnableButton(true);
            Cursor.Current = Cursors.Default;
            return;
        }

        /// <summary>
        /// Listens on Click event of Relay 7.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private async void Relay7_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            ToggleEnableButton(false);
            lbl_Response.Text = " Relay 7 \r\nWaiting for a Response";

            if (!string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                // Same flow as Relay1_Click for the seventh button.
                BDIOTDevice activeRelay = RelaySettings[cmbDeviceIP.SelectedIndex];

                if (activeRelay != null)
                {
                    activeRelay.IOTDeviceName = txtRelayName.Text;
                    activeRelay.IpAddress = txtRelayIPAddr.Text;
                    activeRelay.Port = numPrtNumber.Value.ToString();
                    activeRelay.OptCredential = txtCredentials.Text;
                    activeRelay.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                }
                else
                {
                    lbl_Response.Text = "Please save for a new device. If the problem persists, there might be some missing fields.";
                }

                // The name "Relay7" identifies the relay to switch.
                var response = await networkComm.FireRelay(activeRelay, ((Button)sender).Name);
                _ = SetRelayModuleStatus(response);
            }
            else
            {
                lbl_Response.Text = "Provide a valid IP Address and Port Number.";
            }
            ToggleEnableButton(true);
            Cursor.Current = Cursors.Default;
            return;
        }

        /// <summary>
        /// Listens on Click event of Relay 8.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private async void Relay8_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            ToggleEnableButton(false);
            lbl_Response.Text = " Relay 8 \r\nWaiting for a Response";

            if (!string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                // Same flow as Relay1_Click for the eighth button.
                BDIOTDevice activeRelay = RelaySettings[cmbDeviceIP.SelectedIndex];

                if (activeRelay != null)
                {
                    activeRelay.IOTDeviceName = txtRelayName.Text;
                    activeRelay.IpAddress = txtRelayIPAddr.Text;
                    activeRelay.Port = numPrtNumber.Value.ToString();
                    activeRelay.OptCredential = txtCredentials.Text;
                    activeRelay.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                }
                else
                {
                    lbl_Response.Text = "Please save for a new device. If the problem persists, there might be some missing fields.";
                }

                // sender is Relay8, so "Relay8" is sent.
                var response = await networkComm.FireRelay(activeRelay, ((Button)sender).Name);
                _ = SetRelayModuleStatus(response);
            }
            else
            {
                lbl_Response.Text = "Provide a valid IP Address and Port Number.";
            }
            ToggleEnableButton(true);
            Cursor.Current = Cursors.Default;
            return;
        }

        /// <summary>
        /// Text color change when the header loses focus.
        /// </summary>
        /// <param name="sender">Default parameter on a Leave event.</param>
        /// <param name="e">Default parameter on a Leave event.</param>
        private void Header_Leave(object sender, EventArgs e)
        {
            // Turns the header text grey when it raises Leave.
            header.ForeColor = Color.Gray;
        }

        /// <summary>
        /// Checks if the form is in advance mode.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private void AdvMode_CheckedChanged(object sender, EventArgs e)
        {
            // Toggles on advCmd's current visibility rather than on advMode.Checked, and hiding
            // the box also clears any typed command so it cannot be run later.
            if (advCmd.Visible) { advCmd.Visible = false; advRun.Visible = false; advCmd.Text = null; }
            else { advCmd.Visible = true; advRun.Visible = true; }
            // The manual link flips with every change of the check box.
            linkToManual.Visible = linkToManual.Visible == true ? false : true;
        }

        /// <summary>
        /// Opens documentation relating to the device type selected.
        /// </summary>
        /// <param name="sender">Default parameter on a LinkLabel Clicked event.</param>
        /// <param name="e">Default parameter on a LinkLabel Clicked event.</param>
        private void LinkToManual_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            // Each Process.Start passes a document address to the system's default handler, so one
            // click opens three documents.
            System.Diagnostics.Process.Start("https://www.dfrobot.com/product-1218.html");
            System.Diagnostics.Process.Start("https://wiki.dfrobot.com/RLY-8-POE_Relay_Controller_DFR0289");
            System.Diagnostics.Process.Start("https://docs.google.com/document/d/DOCUMENT_ID/edit");
            // Both branches of the conditional give false, so the link is hidden after a click
            // until AdvMode_CheckedChanged flips it back.
            linkToManual.Visible = linkToManual.Visible == true ? false : false;
        }

        /// <summary>
        /// Listens to Key Press event of the advanced textbox.
        /// </summary>
        /// <param name="sender">Default parameter on a Textbox KeyPress event.</param>
        /// <param name="e">Default parameter on a Textbox KeyPress event.</param>
        private void advCmd_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Enter in the command box runs the command as if advRun were clicked, and marking the
            // key handled stops the TextBox from processing it.
            if (e.KeyChar == (char)Keys.Return)
            {
                advRun_Click(sender, e);
                e.Handled = true;
            }
        }

        /// <summary>
        /// Listens to Click event of the advanced textbox on pressing the enter button on keyboard.
        /// </summary>
        /// <param name="sender">Default parameter on a Textbox KeyPress event.</param>
        /// <param name="e">Default parameter on a Textbox KeyPress event.</param>
        private async void advRun_Click(object sender, EventArgs e)
        {
            // Sends advCmd.Text unchanged to the selected entry. Unlike the relay handlers, it
            // does not copy the edit boxes into the entry and does not disable the relay buttons,
            // so the entry's stored settings are used.
            BDIOTDevice activeRelay = RelaySettings[cmbDeviceIP.SelectedIndex];
            var response = await networkComm.FireCmd(activeRelay, advCmd.Text);
            _ = SetRelayModuleStatus(response);
        }

        /// <summary>
        /// Change a relay setting.
        /// </summary>
        /// <param name="sender">Default parameter on a Button Click event.</param>
        /// <param name="e">Default parameter on a Button Click event.</param>
        private void relayCondition_CheckedChanged(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.AppStarting;
            // Only the caption changes here; the check state is not sent to any device by this
            // handler.
            if (relayCondition.Checked)
            {
                relayCondition.Text = "Normally Closed";
            }
            else
            {
                relayCondition.Text = "Normally Open";
            }
            Cursor.Current = Cursors.Default;
        }

        /// <summary>
        /// Toggle on or off relay buttons.
        /// </summary>
        /// <param name="enable">Default value.</param>
        private void ToggleEnableButton(bool enable)
        {
            try
            {
                // OfType<Button> looks only at buttons placed directly on the form, and the Tag
                // filter narrows that to Relay1 to Relay8, the ones the designer tagged
                // "relaybuttons". RelayStatus, advRun and the edit buttons stay enabled.
                foreach (var c in (Controls.OfType<Button>()))
                {
                    if (c.Tag != null)
                    {
                        // The cast expects a string Tag; any other Tag type throws, and the catch
                        // logs and shows the error.
                        if ((string)c.Tag == "relaybuttons")
                        {
                            c.Enabled = enable;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are written to the log and also shown in full in the response box.
                WriteLogFile.WriteLog(ex.ToString());
                lbl_Response.Text = ex.ToString();
            }
        }

        /// <summary>
        /// Set the status of the relay.
        /// </summary>
        /// <param name="relayReturn">Default value.</param>
        /// <returns>RelayReturn</returns>
        private RelayReturn SetRelayModuleStatus(RelayReturn relayReturn)
        {
            try
            {
                // Relays 2 to 8 are read only when Relay1 is present. A response without Relay1
                // leaves every button as it was and updates only the response text.
                if (relayReturn.Relay1 != null)
                {
                    // The caption is "Relay" from the button's name, then the number, then the
                    // state with its first letter capitalised. For example, "on" gives "Relay 1
                    // On" and "off" gives "Relay 1 Off".
                    Relay1.Text = Relay1.Name.Substring(0, 5) + " 1 O" + relayReturn.Relay1.Substring(1);
                    // Image 1 in statusImgList is the on image and 0 the off image; any value
                    // other than exactly "on" shows off.
                    Relay1.ImageIndex = relayReturn.Relay1 == "on" ? 1 : 0;
                    Relay1.Visible = true;

                    if (relayReturn.Relay2 != null)
                    {
                        Relay2.Text = Relay2.Name.Substring(0, 5) + " 2 O" + relayReturn.Relay2.Substring(1);
                        Relay2.ImageIndex = relayReturn.Relay2 == "on" ? 1 : 0;
                        Relay2.Visible = true;
                    }
                    if (relayReturn.Relay3 != null)
                    {
                        Relay3.Text = Relay3.Name.Substring(0, 5) + " 3 O" + relayReturn.Relay3.Substring(1);
                        Relay3.ImageIndex = relayReturn.Relay3 == "on" ? 1 : 0;
                        Relay3.Visible = true;
                    }
                    if (relayReturn.Relay4 != null)
                    {
                        Relay4.Text = Relay4.Name.Substring(0, 5) + " 4 O" + relayReturn.Relay4.Substring(1);
                        Relay4.ImageIndex = relayReturn.Relay4 == "on" ? 1 : 0;
                        Relay4.Visible = true;
                    }
                    // A present Relay5 is treated as an eight-relay response. Relays 6 to 8 are
                    // read in the same block, and each of buttons 5 to 8 is shown only when its
                    // value is non-empty.
                    if (relayReturn.Relay5 != null)
                    {
                        Relay5.Text = Relay5.Name.Substring(0, 5) + " 5 O" + relayReturn.Relay5.Substring(1);
                        Relay5.ImageIndex = relayReturn.Relay5 == "on" ? 1 : 0;
                        Relay5.Visible = relayReturn.Relay5.Length > 0 ? true : false;

                        Relay6.Text = Relay6.Name.Substring(0, 5) + " 6 O" + relayReturn.Relay6.Substring(1);
                        Relay6.ImageIndex = relayReturn.Relay6 == "on" ? 1 : 0;
                        Relay6.Visible = relayReturn.Relay6.Length > 0 ? true : false;

                        Relay7.Text = Relay7.Name.Substring(0, 5) + " 7 O" + relayReturn.Relay7.Substring(1);
                        Relay7.ImageIndex = relayReturn.Relay7 == "on" ? 1 : 0;
                        Relay7.Visible = relayReturn.Relay7.Length > 0 ? true : false;

                        Relay8.Text = Relay8.Name.Substring(0, 5) + " 8 O" + relayReturn.Relay8.Substring(1);
                        Relay8.ImageIndex = relayReturn.Relay8 == "on" ? 1 : 0;
                        Relay8.Visible = relayReturn.Relay8.Length > 0 ? true : false;
                    }
                }

                // Resp is shown as it is; a null Resp leaves the box empty.
                lbl_Response.Text = relayReturn.Resp;
                // Stored for the whole class and returned unchanged, so callers may ignore the
                // return value.
                relayStatic = relayReturn;
                return relayReturn;
            }
            catch (Exception ex)
            {
                // On any exception, including a null relayReturn, the error is logged and shown,
                // and relayReturn is still stored and returned.
                WriteLogFile.WriteLog(ex.ToString());
                lbl_Response.Text = ex.ToString();
                relayStatic = relayReturn;
                return relayReturn;
            }
        }

        /// <summary>
        /// Loads the selected entry into the edit boxes, then checks its address against its device
        /// type. It also runs when the update and delete handlers rebind the combo or set
        /// SelectedIndex.
        /// </summary>
        private void DeviceIP_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                if (sender != null)
                {
                    // Rejects -1, which the combo reports while it has no data source, and any
                    // index past the end of the list.
                    if (cmbDeviceIP.SelectedIndex > -1 && cmbDeviceIP.SelectedIndex < RelaySettings.Count)
                    {
                        var selectedItem = RelaySettings[cmbDeviceIP.SelectedIndex];

                        txtRelayName.Text = selectedItem.IOTDeviceName;
                        txtRelayIPAddr.Text = selectedItem.IpAddress;

                        // The initial 1 is discarded because TryParse sets comboValue to 0 on
                        // failure. The type combo changes only when parsing succeeds, so an entry
                        // without a numeric type leaves the previous type selected.
                        int comboValue = 1;
                        if (int.TryParse(selectedItem.DeviceTypeId, out comboValue))
                        {
                            // Raises cmbIOTDeviceType_SelectedIndexChanged, which shows or hides
                            // the relay controls. A value outside 0 to 4 throws, and the catch
                            // logs it, leaving the remaining fields unloaded.
                            cmbIOTDeviceType.SelectedIndex = comboValue;
                        }

                        txtCredentials.Text = selectedItem.OptCredential;

                        // A missing or non-numeric Port shows as 0, while a number above the
                        // designer's maximum of 90000 throws and is only logged.
                        int portValue;
                        if (int.TryParse(selectedItem.Port, out portValue))
                        {
                            numPrtNumber.Value = portValue;
                        }
                        else
                        {
                            numPrtNumber.Value = 0;
                        }

                        // Checks the stored address, which equals the text box because the box was
                        // just filled from it. Types 2 to 4 need an absolute URI that includes a
                        // scheme, and on success the type index is written back to the entry.
                        if (cmbIOTDeviceType.SelectedIndex >= 2)
                        {
                            Uri uriResult;
                            _ = Uri.TryCreate(selectedItem.IpAddress, UriKind.Absolute, out uriResult);

                            if (uriResult != null)
                            {
                                lbl_Response.Text = "This URL is valid.";
                                selectedItem.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                            }
                            else
                            {
                                lbl_Response.Text = "Invalid URL Address entered.";
                            }
                        }
                        else if (cmbIOTDeviceType.SelectedIndex == 1)
                        {
                            // Type 1 needs text that IPAddress.TryParse accepts; when parsing
                            // fails, matchedIP stays null.
                            IPAddress matchedIP;
                            IPAddress.TryParse(selectedItem.IpAddress, out matchedIP);
                            if (matchedIP != null)
                            {
                                lbl_Response.Text = "This IP Address is valid.";
                                selectedItem.DeviceTypeId = "1";
                            }
                            else
                            {
                                lbl_Response.Text = "Invalid IP Address entered.";
                            }
                        }
                        else
                        {
                            // Type 0 gets no address check.
                            lbl_Response.Text = "Device Connection Type not selected. ";
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions are only logged, and the response box keeps its previous text.
                WriteLogFile.WriteLog(ex.ToString());
            }
        }

        private void btnUpdateRelay_Click(object sender, EventArgs e)
        {
            // Name and address are required; the port, credentials and type are saved as they
            // stand, including type 0.
            if (!string.IsNullOrWhiteSpace(txtRelayName.Text) && !string.IsNullOrWhiteSpace(txtRelayIPAddr.Text))
            {
                BDIOTDevice selectedItem = RelaySettings[cmbDeviceIP.SelectedIndex];
                int indexValue = cmbDeviceIP.SelectedIndex;

                // An IOTDeviceSys above -1 marks a saved entry, which is edited in place. A value
                // of -1 means the placeholder is selected, so a new entry is appended instead.
                if (selectedItem.IOTDeviceSys > -1)
                {
                    selectedItem.IOTDeviceName = txtRelayName.Text;
                    selectedItem.IpAddress = txtRelayIPAddr.Text;
                    selectedItem.Port = numPrtNumber.Value.ToString();
                    selectedItem.OptCredential = txtCredentials.Text;
                    selectedItem.DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString();
                }
                else
                {
                    // New entries get IOTDeviceSys 0, so pressing update again while one is
                    // selected edits it instead of adding another.
                    BDIOTDevice newRelay = new BDIOTDevice()
                    {
                        IOTDeviceSys = 0,
                        IOTDeviceName = txtRelayName.Text,
                        IpAddress = txtRelayIPAddr.Text,
                        Port = numPrtNumber.Value.ToString(),
                        OptCredential = txtCredentials.Text,
                        DeviceTypeId = cmbIOTDeviceType.SelectedIndex.ToString(),
                        CurrentValue = true,
                        IOTRuleSys = -1
                    };

                    RelaySettings.Add(newRelay);

                    // TestConfig_Click and the relay handlers can write the form's name into the
                    // placeholder. When that has happened, every -1 entry is removed and a fresh
                    // placeholder is put back at index 0.
                    bool isAdded = RelaySettings.Any(x => x.IOTDeviceSys == -1 && x.IOTDeviceName != "Select or Add a New Relay Device");

                    if (isAdded)
                    {
                        RelaySettings.RemoveAll(x => x.IOTDeviceSys == -1);
                        RelaySettings.Insert(0, new BDIOTDevice() { IOTDeviceSys = -1, IOTDeviceName = "Select or Add a New Relay Device", OptCredential = "" });
                    }

                    // The new entry is last in the list. For example, with the placeholder and two
                    // saved devices, it lands at index 3 and is selected below.
                    indexValue = RelaySettings.Count - 1;
                }

                // Setting DataSource to null first makes the combo read the list again, since a
                // List<T> raises no change notifications.
                cmbDeviceIP.DataSource = null;
                cmbDeviceIP.DataSource = RelaySettings;
                // Clearing DataSource also clears DisplayMember, so it is set again.
                cmbDeviceIP.DisplayMember = "IOTDeviceName";
                // Selecting the entry refreshes the edit boxes through
                // DeviceIP_SelectedIndexChanged.
                cmbDeviceIP.SelectedIndex = indexValue;
            }
            else
            {
                lbl_Response.Text = "\nEnter values for all required fields.";
            }
        }

        private void btnDeleteRelay_Click(object sender, EventArgs e)
        {
            try
            {
                // Index 0 is the placeholder, so it cannot be deleted, and nothing happens while
                // it is selected.
                if (cmbDeviceIP.SelectedIndex > 0)
                {
                    int currentIndex = cmbDeviceIP.SelectedIndex;
                    // The combo is unbound while the list changes and rebound afterwards so it
                    // shows the shorter list; rebinding clears DisplayMember, which is set again.
                    cmbDeviceIP.DataSource = null;
                    // The entry is flagged and moved to DeleteRelays instead of being dropped.
                    RelaySettings[currentIndex].CurrentValue = false;
                    DeleteRelays.Add(RelaySettings[currentIndex]);
                    RelaySettings.RemoveAt(currentIndex);
                    cmbDeviceIP.DataSource = RelaySettings;
                    cmbDeviceIP.DisplayMember = "IOTDeviceName";
                    // Selection returns to the placeholder.
                    cmbDeviceIP.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                WriteLogFile.WriteLog(ex.ToString());
            }
        }

        /// <summary>
        /// Turns a click on the on-screen keyboard into typed text for the input recorded in
        /// FocusedItem.
        /// </summary>
        private void kybdRelayManager_KeyboardKeyClick(object sender, KeyboardEventArgs e)
        {
            try
            {
                // Missing or disabled keys are ignored, and so are keys with any AdvancedKeyType,
                // so only plain character keys type anything.
                if (e.KeyboardKey == null || !e.KeyboardKey.Enabled) { return; }

                if (e.KeyboardKey.KeyType != AdvancedKeyType.None)
                {
                    return;
                }

                string keyboardText = null;

                // Shift or Caps Lock selects the upper set. Within each set, Value is preferred
                // over the visible Text, and a key with neither types nothing.
                if (kybdRelayManager.IsShiftPressed || kybdRelayManager.IsCapsLockPressed)
                {
                    if(!string.IsNullOrEmpty(e.KeyboardKey.UpperValue))
                    {
                        keyboardText = e.KeyboardKey.UpperValue;
                    }
                    else if (!string.IsNullOrEmpty(e.KeyboardKey.UpperText))
                    {
                        keyboardText = e.KeyboardKey.UpperText;
                    }
                }
                else
                {
                    if(!string.IsNullOrEmpty(e.KeyboardKey.Value))
                    {
                        keyboardText = e.KeyboardKey.Value;
                    }
                    else if(!string.IsNullOrEmpty(e.KeyboardKey.Text))
                    {
                        keyboardText = e.KeyboardKey.Text;
                    }
                }

                if(!String.IsNullOrEmpty(keyboardText))
                {
                    // Focus is moved back to the recorded input because SendKeys types into
                    // whichever control has focus. Each of the six tags wired to ControlEnterFocus
                    // has a case here. Until one of those inputs has been entered, FocusedItem is
                    // null, so the exception is logged and nothing is typed.
                    switch (FocusedItem.Tag.ToString())
                    {
                        case "RelayName":
                            txtRelayName.Focus();
                            break;
                        case "Credentials":
                            txtCredentials.Focus();
                            break;
                        case "IPAddress" :
                            txtRelayIPAddr.Focus();
                            break;
                        case "PortNumber":
                            numPrtNumber.Focus();
                            break;
                        case "RelayNumber":
                            numRelayTerminal.Focus();
                            break;
                        case "AdvQueries" :
                            advCmd.Focus();
                            break;
                    }

                    // SendKeys reads +, ^, %, ~, braces and parentheses as special codes rather
                    // than as literal characters.
                    SendKeys.Send(keyboardText);
                }
            }
            catch (Exception ex)
            {
                WriteLogFile.WriteLog(ex.ToString());
            }
        }

        private void ControlEnterFocus(object sender, EventArgs e)
        {
            // Wired to the Enter event of the six tagged inputs; the as cast gives null for any
            // sender that is not a Control.
            FocusedItem = sender as Control;
        }

        private void txtCredentials_Enter(object sender, EventArgs e)
        {
            // Entering the box always clears it and masks the typing, so a credential loaded from
            // the selected entry has to be retyped in full to change it. ControlEnterFocus also
            // runs on this same Enter event.
            txtCredentials.Text = "";
            txtCredentials.UseSystemPasswordChar = true;
        }

        private void txtCredentials_Leave(object sender, EventArgs e)
        {
            // Masking is removed only when the box is left empty; a typed credential stays hidden.
            if (txtCredentials.Text.Length == 0)
            {
                txtCredentials.UseSystemPasswordChar = false;
            }
        }

        private void cmbIOTDeviceType_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                var selectedCategory = (string)cmbIOTDeviceType.SelectedItem;
                // FindStringExact returns the position of the selected text, which equals
                // SelectedIndex because the five item strings are distinct.
                int selectedIndex = cmbIOTDeviceType.FindStringExact(selectedCategory);

                // Types 2 to 4 hide the relay number, the advanced controls and all eight relay
                // buttons, and the port box keeps its current visibility.
                if (selectedIndex > 1)
                {
                    numRelayTerminal.Visible = false;
                    lbl_Relay.Visible = false;

                    relayCondition.Visible = advCmd.Visible = advMode.Visible = advRun.Visible = false;

                    Relay1.Visible = Relay2.Visible = Relay3.Visible = Relay4.Visible = false;

                    Relay5.Visible = Relay6.Visible = Relay7.Visible = Relay8.Visible = false;
                }
                else
                {
                    // Types 0 and 1 show these controls again. advCmd and advRun follow
                    // advMode.Checked, so the advanced box reappears only while advanced mode is
                    // on.
                    numRelayTerminal.Visible = true;
                    lbl_Relay.Visible = true;
                    numPrtNumber.Visible = true;
                    relayCondition.Visible = advMode.Visible = true;
                    advCmd.Visible = advRun.Visible = advMode.Checked;

                    Relay1.Visible = Relay2.Visible = Relay3.Visible = Relay4.Visible = true;

                    Relay5.Visible = Relay6.Visible = Relay7.Visible = Relay8.Visible = true;
                }
            }
            catch (Exception ex)
            {
                WriteLogFile.WriteLog(ex.ToString());
            }
        }
    }
}
