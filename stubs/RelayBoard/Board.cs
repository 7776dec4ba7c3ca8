// Stand-in for a network relay board with eight relays, which can't be had here. It listens on
// 127.0.0.1 at the port its user picks (0 picks a free one, see Port) and answers what
// RelayFormApp.NetworkComm sends: JSON over TCP like a DF Robot board ({"get":"relayStatus"},
// {"relay3":"on"|"off"|"switch"}, answered with {"relay1":"off",…,"relay8":"off"}) and HTTP GET
// state.xml[?relayNState=0|1|5] like a ControlByWeb board (answered with <datavalues> XML).
// All relays start off. Run alone (RelayBoard.exe PORT) it serves until Enter is pressed.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using Newtonsoft.Json.Linq;

namespace RelayBoard
{
    public class Board : IDisposable
    {
        private readonly TcpListener listener;
        private readonly bool[] relays = new bool[8];
        private readonly object sync = new object();

        public Board(int port)
        {
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Task.Run(AcceptLoop);
        }

        public int Port => ((IPEndPoint)listener.LocalEndpoint).Port;

        /// <summary>The state of relay 1 … 8 (index 0 … 7).</summary>
        public bool[] Relays
        {
            get { lock (sync) return (bool[])relays.Clone(); }
        }

        public void Dispose()
        {
            listener.Stop();
        }

        public static void Main(string[] args)
        {
            using (var board = new Board(args.Length > 0 ? int.Parse(args[0]) : 0))
            {
                Console.WriteLine("Relay board listening on 127.0.0.1:{0}; Enter stops it.", board.Port);
                Console.ReadLine();
            }
        }

        private async Task AcceptLoop()
        {
            while (true)
            {
                TcpClient client;
                try
                {
                    client = await listener.AcceptTcpClientAsync();
                }
                catch (Exception)
                {
                    return; // stopped
                }
                _ = Task.Run(() => Serve(client));
            }
        }

        private void Serve(TcpClient client)
        {
            using (client)
            {
                try
                {
                    NetworkStream stream = client.GetStream();
                    var buffer = new byte[4096];
                    var pending = new StringBuilder();
                    int count;
                    while ((count = stream.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        pending.Append(Encoding.UTF8.GetString(buffer, 0, count));
                        string text = pending.ToString();
                        if (text.StartsWith("GET "))
                        {
                            if (!text.Contains("\r\n\r\n"))
                                continue;
                            byte[] reply = Encoding.UTF8.GetBytes(AnswerHttp(text.Substring(4, text.IndexOf(' ', 4) - 4)));
                            stream.Write(reply, 0, reply.Length);
                            return;
                        }
                        // One JSON object a command; answered as soon as its braces close.
                        if (text.Count(c => c == '{') > text.Count(c => c == '}') || text.Trim().Length == 0)
                            continue;
                        pending.Clear();
                        byte[] answer = Encoding.UTF8.GetBytes(AnswerJson(text));
                        stream.Write(answer, 0, answer.Length);
                    }
                }
                catch (IOException)
                {
                }
            }
        }

        private string AnswerJson(string command)
        {
            JObject json;
            try
            {
                json = JObject.Parse(command);
            }
            catch (Exception)
            {
                return "{\"error\":\"bad command\"}";
            }
            lock (sync)
            {
                foreach (var item in json.Properties().Where(p => p.Name.StartsWith("relay")))
                {
                    if (!int.TryParse(item.Name.Substring(5), out int relay) || relay < 1 || relay > 8)
                        return "{\"error\":\"no such relay\"}";
                    string state = (string)item.Value;
                    relays[relay - 1] = state == "switch" ? !relays[relay - 1] : state == "on";
                }
                var status = new JObject();
                for (int i = 0; i < 8; i++)
                    status["relay" + (i + 1)] = relays[i] ? "on" : "off";
                return status.ToString(Newtonsoft.Json.Formatting.None);
            }
        }

        private string AnswerHttp(string target)
        {
            string path = target.Split('?')[0];
            if (!path.EndsWith("state.xml"))
                return "HTTP/1.1 404 Not Found\r\nContent-Length: 0\r\nConnection: close\r\n\r\n";
            var body = new StringBuilder("<?xml version=\"1.0\" encoding=\"utf-8\"?><datavalues>");
            lock (sync)
            {
                string query = target.Contains("?") ? target.Substring(target.IndexOf('?') + 1) : "";
                foreach (string pair in query.Split(new[] { '&' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    string[] kv = pair.Split('=');
                    string name = kv[0].ToLowerInvariant();
                    if (kv.Length == 2 && name.StartsWith("relay") && name.EndsWith("state") && int.TryParse(name.Substring(5, name.Length - 10), out int relay) && relay >= 1 && relay <= 8)
                        relays[relay - 1] = kv[1] == "5" ? !relays[relay - 1] : kv[1] == "1";
                }
                for (int i = 0; i < 8; i++)
                    body.AppendFormat("<relay{0}state>{1}</relay{0}state>", i + 1, relays[i] ? 1 : 0);
            }
            body.Append("</datavalues>");
            byte[] bytes = Encoding.UTF8.GetBytes(body.ToString());
            return string.Format("HTTP/1.1 200 OK\r\nContent-Type: text/xml\r\nContent-Length: {0}\r\nConnection: close\r\n\r\n{1}", bytes.Length, body);
        }
    }
}
