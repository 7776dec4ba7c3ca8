using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text;

namespace HelperLibrary
{
    /// <summary>
    /// The program's log: each line gets a time stamp and goes to the trace listeners and, when
    /// <see cref="IsLogToFileEnabled"/> is set, to the file given by <see cref="SetWorkingFile"/>.
    /// A file that grows past its size limit is moved to "&lt;name&gt;.old" and started anew.
    /// </summary>
    public class LogReport : IDisposable
    {
        private readonly object _sync = new object();
        private readonly List<string> _cache = new List<string>();
        private string _fileName;
        private long _maxFileSize;
        private StreamWriter _writer;

        /// <summary>
        /// How many of the last lines are kept in memory (<see cref="CachedItems"/>); 0 keeps none.
        /// </summary>
        public int MaxCachedItems { get; set; }

        public bool IsLogToFileEnabled { get; set; }

        public string[] CachedItems
        {
            get { lock (_sync) return _cache.ToArray(); }
        }

        /// <summary>
        /// Writes to this file from now on (created if missing, appended otherwise), moving it
        /// aside once it passes maxFileSize bytes. Throws UnauthorizedAccessException when the
        /// file can't be written.
        /// </summary>
        public void SetWorkingFile(string fileName, long maxFileSize)
        {
            lock (_sync)
            {
                CloseWriter();
                string folder = Path.GetDirectoryName(Path.GetFullPath(fileName));
                if (!string.IsNullOrEmpty(folder))
                    Directory.CreateDirectory(folder);
                _writer = new StreamWriter(new FileStream(fileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite), Encoding.UTF8);
                _writer.AutoFlush = true;
                _fileName = fileName;
                _maxFileSize = maxFileSize;
            }
        }

        public void WriteLine(string message)
        {
            WriteLine(message, false);
        }

        /// <summary>
        /// Writes the line; isError marks it "[Error]".
        /// </summary>
        public void WriteLine(string message, bool isError)
        {
            string line = string.Format("{0:yyyy-MM-dd HH:mm:ss.fff} {1}{2}", DateTime.Now, isError ? "[Error] " : "", message);
            Trace.WriteLine(line);
            lock (_sync)
            {
                if (MaxCachedItems > 0)
                {
                    _cache.Add(line);
                    if (_cache.Count > MaxCachedItems)
                        _cache.RemoveRange(0, _cache.Count - MaxCachedItems);
                }
                else
                {
                    _cache.Clear();
                }

                if (IsLogToFileEnabled && _writer != null)
                {
                    _writer.WriteLine(line);
                    if (_maxFileSize > 0 && _writer.BaseStream.Length > _maxFileSize)
                        RollOver();
                }
            }
        }

        /// <summary>
        /// Writes the exception with its inner exceptions and stack traces, marked as an error.
        /// </summary>
        public void WriteLine(Exception ex)
        {
            WriteLine(ex, true);
        }

        public void WriteLine(Exception ex, bool isError)
        {
            WriteLine(ExceptionEx.ToStringRecursive(ex), isError);
        }

        public void WriteLineIf(bool condition, string message)
        {
            if (condition)
                WriteLine(message);
        }

        public void WriteLineIf(bool condition, Exception ex)
        {
            if (condition)
                WriteLine(ex);
        }

        private void RollOver()
        {
            CloseWriter();
            string old = _fileName + ".old";
            if (File.Exists(old))
                File.Delete(old);
            File.Move(_fileName, old);
            _writer = new StreamWriter(new FileStream(_fileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite), Encoding.UTF8);
            _writer.AutoFlush = true;
        }

        private void CloseWriter()
        {
            if (_writer != null)
            {
                _writer.Dispose();
                _writer = null;
            }
        }

        public void Dispose()
        {
            lock (_sync)
                CloseWriter();
        }
    }
}
