/*
 * Routes each relay request by board type and returns a RelayReturn. It holds the raw answer, an
 * error flag and the state of up to eight relays. The public methods only build the command text.
 * SetRelay turns a relay number and a state into a URL query or a JSON object, and IsControlByWeb
 * chooses between SendHttpAsync and SendJsonAsync. Both senders log the request and the answer,
 * catch every exception into Error and Resp instead of throwing, and fill the relay fields through
 * SetState.
 */
using System;
using System.IO;
using System.Linq;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
using System.Xml.Linq;
using DAEIOBoard.BasicData;
using Newtonsoft.Json.Linq;

namespace RelayFormApp
{
    /// <summary>
    /// Talks to the network relay boards. Device type 1 (DF Robot) takes JSON commands over TCP at
    /// its IP address and port, such as {"get":"relayStatus"} or {"relay3":"on"}, and answers
    /// with JSON holding "relay1" … "relay8". Types 2 to 4 (ControlByWeb) take HTTP requests at
    /// their URL: state.xml reads the relays and state.xml?relay3State=1 sets one; they answer
    /// with XML holding relay1state … (or relaystate for a one-relay board).
    /// </summary>
    public class NetworkComm
    {
        /// <summary>
        /// Applies separately to the connect, to each read, and to the whole HTTP request, so a
        /// JSON exchange can take several times this long.
        /// </summary>
        private const int TimeoutMs = 3000;

        /// <summary>Sends a status command (the dialog's "Relay Status" button).</summary>
        public Task<RelayReturn> StatusCheckAsync(BDIOTDevice device, string command)
        {
            // ControlByWeb boards report their state at state.xml; the dialog's "0" names no relay.
            return IsControlByWeb(device) ? SendHttpAsync(device, "state.xml") : SendJsonAsync(device, command);
        }

        /// <summary>Toggles the relay a dialog button names, e.g. "Relay3".</summary>
        public Task<RelayReturn> FireRelay(BDIOTDevice device, string buttonName)
        {
            // Keeps only the name's digits, so "Relay3" gives "3". A null name, or one with no
            // digits, gives an empty relay number.
            return SetRelay(device, new string((buttonName ?? "").Where(char.IsDigit).ToArray()), "switch");
        }

        /// <summary>Switches the device's own relay (its Terminal) "on" or "off" (the kiosk's doors).</summary>
        public Task<RelayReturn> FireRelay(string state, BDIOTDevice device)
        {
            // A device with no Terminal gives a null relay number. That produces "relayState" in
            // the query or "relay" in the JSON, with no number.
            return SetRelay(device, device?.Terminal?.Trim(), state);
        }

        /// <summary>Sends a command as typed (the dialog's advanced mode).</summary>
        public Task<RelayReturn> FireCmd(BDIOTDevice device, string text)
        {
            return IsControlByWeb(device) ? SendHttpAsync(device, text) : SendJsonAsync(device, text);
        }

        private Task<RelayReturn> SetRelay(BDIOTDevice device, string relay, string state)
        {
            if (IsControlByWeb(device))
            {
                // The boards are sent 1 for on and 0 for off. Any other state, such as "switch"
                // from the button overload, sends 5.
                string value = state == "on" ? "1" : state == "off" ? "0" : "5";
                return SendHttpAsync(device, string.Format("state.xml?relay{0}State={1}", relay, value));
            }
            // Formatting.None keeps the command on one line, e.g. {"relay3":"on"}.
            return SendJsonAsync(device, new JObject { ["relay" + relay] = state }.ToString(Newtonsoft.Json.Formatting.None));
        }

        private static bool IsControlByWeb(BDIOTDevice device)
        {
            // A missing or non-numeric type counts as a JSON board. Every type of 2 and above goes
            // over HTTP, not just types 2 to 4.
            return int.TryParse(device?.DeviceTypeId, out int type) && type >= 2;
        }

        private async Task<RelayReturn> SendJsonAsync(BDIOTDevice device, string command)
        {
            var result = new RelayReturn();
            try
            {
                WriteLogFile.WriteLog(string.Format("Sending {0} to {1}:{2}", command, device.IpAddress, device.Port));
                using (var client = new TcpClient())
                {
                    // Port must parse as an integer. A bad value throws and ends as an error
                    // result.
                    Task connect = client.ConnectAsync(device.IpAddress, int.Parse(device.Port));
                    // The connect races a delay, and losing the race throws a timeout.
                    if (await Task.WhenAny(connect, Task.Delay(TimeoutMs)).ConfigureAwait(false) != connect)
                        throw new TimeoutException("No connection to the relay board.");
                    // Awaiting the finished task brings a failed connection out as its exception.
                    await connect.ConfigureAwait(false);

                    NetworkStream stream = client.GetStream();
                    byte[] bytes = Encoding.UTF8.GetBytes(command);
                    await stream.WriteAsync(bytes, 0, bytes.Length).ConfigureAwait(false);

                    // The answer is one JSON object; it is read until its braces close.
                    var reply = new StringBuilder();
                    var buffer = new byte[1024];
                    // Braces are counted chunk by chunk, so the loop stops once they balance. For
                    // example, a first chunk {"relay1":"on" leaves depth 1, and a second chunk }
                    // brings it to 0. Braces inside string values are counted too.
                    int depth = 0;
                    do
                    {
                        Task<int> read = stream.ReadAsync(buffer, 0, buffer.Length);
                        if (await Task.WhenAny(read, Task.Delay(TimeoutMs)).ConfigureAwait(false) != read)
                            throw new TimeoutException("The relay board did not answer.");
                        int count = await read.ConfigureAwait(false);
                        // Zero bytes means the board closed the connection, and whatever arrived
                        // so far is parsed.
                        if (count == 0)
                            break;
                        string text = Encoding.UTF8.GetString(buffer, 0, count);
                        reply.Append(text);
                        depth += text.Count(c => c == '{') - text.Count(c => c == '}');
                    } while (depth > 0 || reply.ToString().Trim().Length == 0);

                    result.Resp = reply.ToString().Trim();
                    // An incomplete or non-JSON reply throws here and becomes an error result
                    // carrying the parse message.
                    JObject answer = JObject.Parse(result.Resp);
                    // Every property goes through SetState. Names other than relay1 to relay8,
                    // such as error, are ignored there.
                    foreach (var relay in answer.Properties())
                        SetState(result, relay.Name, (string)relay.Value);
                    // Any error property marks the result as failed, whatever its value.
                    result.Error = answer["error"] != null;
                }
            }
            catch (Exception ex)
            {
                result.Error = true;
                // The raw reply is replaced by this message, so callers see only the board's
                // address, its port and the exception text.
                result.Resp = string.Format("Relay board {0}:{1} error: {2}", device?.IpAddress, device?.Port, ex.Message);
            }
            WriteLogFile.WriteLog(result.Resp);
            return result;
        }

        private async Task<RelayReturn> SendHttpAsync(BDIOTDevice device, string request)
        {
            var result = new RelayReturn();
            try
            {
                // IpAddress is taken as a URL, and a bare host name gets the http scheme from
                // UriBuilder.
                var url = new UriBuilder(device.IpAddress);
                // Port is applied only when the address's port is the scheme's default, e.g. a
                // bare host with Port 8080 gets port 8080.
                if (url.Uri.IsDefaultPort && int.TryParse(device.Port, out int port))
                    url.Port = port;
                // The request resolves relative to the base. A base path without a trailing slash
                // loses its last segment, so .../io with state.xml gives .../state.xml.
                Uri uri = new Uri(url.Uri, request);
                WriteLogFile.WriteLog("Requesting " + uri);

                using (var client = new HttpClient { Timeout = TimeSpan.FromMilliseconds(TimeoutMs) })
                {
                    // The credential is "user:password", or the password of the board's admin user.
                    if (!string.IsNullOrEmpty(device.OptCredential))
                    {
                        // A bare password such as "pw" is sent as "admin:pw", and a value
                        // containing a colon is sent as it is.
                        string login = device.OptCredential.Contains(":") ? device.OptCredential : "admin:" + device.OptCredential;
                        client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.UTF8.GetBytes(login)));
                    }
                    HttpResponseMessage response = await client.GetAsync(uri).ConfigureAwait(false);
                    // The body is read before the status check, so a failing request's body is
                    // still in Resp and is added to the error message.
                    result.Resp = await response.Content.ReadAsStringAsync().ConfigureAwait(false);
                    response.EnsureSuccessStatusCode();
                }

                // Only the root's direct children are read. Their names are lower-cased, so
                // relay2State becomes relay2state.
                foreach (XElement element in XDocument.Parse(result.Resp).Root.Elements())
                {
                    string name = element.Name.LocalName.ToLowerInvariant();
                    // A one-relay board's relaystate is treated as relay 1.
                    if (name == "relaystate")
                        name = "relay1state";
                    if (name.StartsWith("relay") && name.EndsWith("state"))
                        SetState(result, name.Substring(0, name.Length - 5), element.Value.Trim() == "1" ? "on" : "off");
                }
            }
            catch (Exception ex)
            {
                result.Error = true;
                // Unlike the JSON path, any body that arrived is kept after the message.
                result.Resp = string.Format("Relay board {0} error: {1} {2}", device?.IpAddress, ex.Message, result.Resp);
            }
            WriteLogFile.WriteLog(result.Resp);
            return result;
        }

        private static void SetState(RelayReturn result, string relay, string state)
        {
            // Matching ignores case. Unknown names, such as "error", leave the result unchanged.
            switch (relay.ToLowerInvariant())
            {
                case "relay1": result.Relay1 = state; break;
                case "relay2": result.Relay2 = state; break;
                case "relay3": result.Relay3 = state; break;
                case "relay4": result.Relay4 = state; break;
                case "relay5": result.Relay5 = state; break;
                case "relay6": result.Relay6 = state; break;
                case "relay7": result.Relay7 = state; break;
                case "relay8": result.Relay8 = state; break;
            }
        }
    }
}
