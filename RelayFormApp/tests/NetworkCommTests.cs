/*
 * Tests the relay network client against two loopback endpoints, and tests the relay dialog's
 * check of the IP address typed in. The first test fires relay 3 on a Board built with port 0 and
 * reads its status back as eight relay states. The second dials a TcpListener that never accepts
 * and expects an error worded as no answer. The third fills the dialog's private controls, found
 * by reflection on their field names, and clicks update. xUnit makes a new instance for each test,
 * so the constructor moves the working directory to the temp folder before every test.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading.Tasks;
using System.Windows.Forms;
using DAEIOBoard.BasicData;
using RelayBoard;
using RelayFormApp;
using Xunit;

namespace RelayFormApp.Tests
{
    public class NetworkCommTests
    {
        public NetworkCommTests()
        {
            // WriteLogFile writes ElreVexSession.log into the current directory.
            Environment.CurrentDirectory = Path.GetTempPath();
        }

        /// <summary>
        /// Only the port changes between tests; name, address, type id and terminal are fixed.
        /// </summary>
        private static BDIOTDevice DfRobot(int port)
        {
            return new BDIOTDevice { IOTDeviceName = "Door", IpAddress = "127.0.0.1", Port = port.ToString(), DeviceTypeId = "1", Terminal = "1" };
        }

        [Fact]
        public async Task FireRelay3_ThenStatusShowsOnlyRelay3On()
        {
            using (var board = new Board(0))
            {
                var comm = new NetworkComm();
                BDIOTDevice device = DfRobot(board.Port);

                Assert.False((await comm.FireRelay(device, "Relay3")).Error);
                // The eight relay fields are compared in order, so the test fails unless relay 3
                // is on and every other relay is off.
                RelayReturn status = await comm.StatusCheckAsync(device, @"{""get"":""relayStatus""}");

                Assert.False(status.Error);
                Assert.Equal(new[] { "off", "off", "on", "off", "off", "off", "off", "off" },
                    new[] { status.Relay1, status.Relay2, status.Relay3, status.Relay4, status.Relay5, status.Relay6, status.Relay7, status.Relay8 });
            }
        }

        [Fact]
        public async Task BoardThatDoesNotAnswer_GivesError()
        {
            // Connections are taken into the listener's backlog but never answered.
            var silent = new TcpListener(IPAddress.Loopback, 0);
            // Port 0 lets the system pick a free port, which is read back from LocalEndpoint
            // below.
            silent.Start();
            try
            {
                // No timeout is set here, so the test finishes only if FireRelay gives up by
                // itself and returns an error.
                RelayReturn result = await new NetworkComm().FireRelay("on", DfRobot(((IPEndPoint)silent.LocalEndpoint).Port));

                Assert.True(result.Error);
                Assert.Contains("did not answer", result.Resp);
                Assert.DoesNotContain("failed", result.Resp);
            }
            finally
            {
                // Stopping in finally frees the port even when an assertion above throws.
                silent.Stop();
            }
        }

        [Fact]
        public void DialogUpdate_DfRobotWithBadIp_IsRefused()
        {
            using (var dialog = new frmRelay { RelaySettings = new List<BDIOTDevice>() })
            {
                // Show is needed because PerformClick does nothing on a button that cannot be
                // selected, and a control on a form that is not visible cannot be selected.
                dialog.Show();
                Control<TextBox>(dialog, "txtRelayName").Text = "Front door";
                // 300 is outside the 0 to 255 range of an IPv4 part.
                Control<TextBox>(dialog, "txtRelayIPAddr").Text = "300.1.2.3";
                Control<ComboBox>(dialog, "cmbIOTDeviceType").SelectedIndex = 1;

                Control<Button>(dialog, "btnUpdateRelay").PerformClick();

                Assert.Equal("Invalid IP Address entered.", Control<TextBox>(dialog, "lbl_Response").Text);
                dialog.Close();
            }
        }

        private static T Control<T>(frmRelay dialog, string name)
        {
            // A misspelt name makes GetField return null, which throws NullReferenceException; a
            // field of another type throws InvalidCastException.
            return (T)typeof(frmRelay).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(dialog);
        }
    }
}
