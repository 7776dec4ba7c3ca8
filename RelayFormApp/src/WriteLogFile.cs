using System;
using System.Diagnostics;
using System.IO;

namespace RelayFormApp
{
    /// <summary>
    /// Appends time-stamped lines to ElreVexSession.log in the current directory, the file the
    /// dialog names in its status text.
    /// </summary>
    public static class WriteLogFile
    {
        private static readonly object sync = new object();

        public static void WriteLog(string message)
        {
            string line = string.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [Relay] {1}{2}", DateTime.Now, message, Environment.NewLine);
            try
            {
                lock (sync)
                    File.AppendAllText(Path.Combine(Environment.CurrentDirectory, "ElreVexSession.log"), line);
            }
            catch (IOException ex)
            {
                Trace.WriteLine(ex);
                Trace.Write(line);
            }
            catch (UnauthorizedAccessException ex)
            {
                Trace.WriteLine(ex);
                Trace.Write(line);
            }
        }
    }
}
