// Starts the stand-in for the back-end server's web endpoints (DAEIOBoard.WebEndpoints) from the command line:
//   mono DAEIOBoard.Listener.exe [prefix]   (default http://127.0.0.1:8085/); the store is the one its config names.
using System;
using System.Threading;

namespace DAEIOBoard.Listener
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            var prefix = args.Length > 0 ? args[0] : "http://127.0.0.1:8085/";
            using (WebEndpoints.Start(prefix))
            {
                Console.WriteLine("Serving " + prefix + " until stopped.");
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
