// Stands in for the back-end server's web endpoints that the kiosk calls with HTTP (not in the repository): the
// access-control and door webhooks, the background check, contact pictures and downloads by path. A listener on the
// address it is given (127.0.0.1), serving from the same store as the in-process server and keeping what it was sent.
using System;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

namespace DAEIOBoard
{
    public sealed class WebEndpoints : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly Thread thread;

        private WebEndpoints(string prefix)
        {
            listener.Prefixes.Add(prefix);
            listener.Start();
            thread = new Thread(Serve) { IsBackground = true, Name = "DAEIOBoard.WebEndpoints" };
            thread.Start();
        }

        /// <summary>Starts serving at the prefix (e.g. http://127.0.0.1:8085/).</summary>
        public static WebEndpoints Start(string prefix) => new WebEndpoints(prefix);

        public void Dispose()
        {
            listener.Close();
        }

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (HttpListenerException) { return; }
                catch (ObjectDisposedException) { return; }
                ThreadPool.QueueUserWorkItem(_ => Answer(context));
            }
        }

        private static void Answer(HttpListenerContext context)
        {
            var request = context.Request;
            var response = context.Response;
            try
            {
                string body;
                using (var reader = new StreamReader(request.InputStream, request.ContentEncoding ?? Encoding.UTF8)) body = reader.ReadToEnd();
                var path = Uri.UnescapeDataString(request.Url.AbsolutePath);
                var store = Server.Instance.Store;
                if (!request.HttpMethod.Equals("GET", StringComparison.OrdinalIgnoreCase) && !request.HttpMethod.Equals("HEAD", StringComparison.OrdinalIgnoreCase))
                    store.Execute("INSERT INTO WebRequests (Method, Path, Body, HookSecret, DateCreated) VALUES (@M, @P, @B, @S, @Now)",
                        "@M", request.HttpMethod, "@P", path, "@B", body, "@S", request.Headers["x-hook-secret"], "@Now", DateTime.Now);

                if (path.StartsWith("/api/v1/webhooks/", StringComparison.OrdinalIgnoreCase))
                    Write(response, 200, "application/json", "{}");
                else if (path.Equals("/API/BGCheck/bg-check", StringComparison.OrdinalIgnoreCase))
                    Write(response, 200, "application/json", BackgroundCheck(store, body));
                else
                {
                    var file = path.TrimStart('/');
                    var data = store.Scalar("SELECT Data FROM Pictures WHERE FileName = @F", "@F", file) as byte[]
                        ?? store.Scalar("SELECT FileData FROM Files WHERE CurrentValue = 1 AND OriginalFileName = @F", "@F", file) as byte[];
                    if (data == null) Write(response, 404, "text/plain", "Not found: " + path);
                    else
                    {
                        response.StatusCode = 200;
                        response.ContentType = "application/octet-stream";
                        response.ContentLength64 = data.Length;
                        if (!request.HttpMethod.Equals("HEAD", StringComparison.OrdinalIgnoreCase)) response.OutputStream.Write(data, 0, data.Length);
                    }
                }
            }
            catch (Exception ex)
            {
                try { Write(response, 500, "text/plain", ex.Message); } catch (Exception) { }
            }
            finally
            {
                try { response.Close(); } catch (Exception) { }
            }
        }

        /// <summary>
        /// The subject (firstName, lastName, dob) against the store's watch list: "Passed", or "Failed" with the matching
        /// records in JsonResponse, the form the kiosk reads.
        /// </summary>
        private static string BackgroundCheck(Store store, string body)
        {
            string Field(string name)
            {
                var m = Regex.Match(body ?? "", "\"" + name + "\"\\s*:\\s*\"((?:[^\"\\\\]|\\\\.)*)\"", RegexOptions.IgnoreCase);
                return m.Success ? Regex.Unescape(m.Groups[1].Value) : null;
            }
            DateTime? dob = DateTime.TryParse(Field("dob"), CultureInfo.CurrentCulture, DateTimeStyles.None, out var d) ? d.Date : (DateTime?)null;
            var matches = store.Query(
                @"SELECT * FROM WatchlistRecords WHERE FirstName = @F COLLATE NOCASE AND LastName = @L COLLATE NOCASE AND (DOB IS NULL OR @D IS NULL OR date(DOB) = date(@D))",
                "@F", Field("firstName") ?? "", "@L", Field("lastName") ?? "", "@D", dob);
            if (matches.Rows.Count == 0) return "{\"Result\":\"Passed\"}";
            var records = string.Join(",", matches.Rows.Cast<DataRow>().Select(r =>
                "{" + string.Join(",", new[] { "firstName", "middleName", "lastName", "category", "imageUrl", "height", "weight" }.Select(n =>
                    Quote(n) + ":" + Quote(Convert.ToString(r[n == "category" ? "Category" : char.ToUpper(n[0]) + n.Substring(1)])))) + "}"));
            return "{\"Result\":\"Failed\",\"JsonResponse\":" + Quote("{\"records\":[" + records + "]}") + "}";
        }

        private static string Quote(string s) => "\"" + (s ?? "").Replace("\\", "\\\\").Replace("\"", "\\\"").Replace("\r", "\\r").Replace("\n", "\\n") + "\"";

        private static void Write(HttpListenerResponse response, int status, string type, string text)
        {
            var bytes = Encoding.UTF8.GetBytes(text);
            response.StatusCode = status;
            response.ContentType = type;
            response.ContentLength64 = bytes.Length;
            response.OutputStream.Write(bytes, 0, bytes.Length);
        }
    }
}
