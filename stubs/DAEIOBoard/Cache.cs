// Stands in for the offline cache of the maker's data-access library DAEIOBoard (not in the repository): data sets
// kept by DSName as XML files in the folder "cache" beside the kiosk, and the status updates made while offline,
// queued as their SQL and replayed to the server when it answers again.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;

namespace DAEIOBoard
{
    internal static class Cache
    {
        private static readonly object Gate = new object();

        private static string Folder => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cache");

        private static string FileOf(DSName name) => Path.Combine(Folder, name + ".xml");

        private static string QueueFile => Path.Combine(Folder, "StatusUpdates.sql");

        public static CacheOperationResult Save(DSName name, DataSet data)
        {
            var r = new CacheOperationResult { Data = data };
            try
            {
                lock (Gate)
                {
                    Directory.CreateDirectory(Folder);
                    if (data == null) File.Delete(FileOf(name));
                    else data.WriteXml(FileOf(name), XmlWriteMode.WriteSchema);
                }
                r.Success = true;
            }
            catch (Exception ex)
            {
                r.Error = ex;
            }
            return r;
        }

        public static CacheOperationResult Load(DSName name)
        {
            var r = new CacheOperationResult();
            try
            {
                lock (Gate)
                {
                    if (!File.Exists(FileOf(name))) throw new FileNotFoundException(string.Format("Nothing of {0} is cached.", name), FileOf(name));
                    var ds = new DataSet();
                    ds.ReadXml(FileOf(name), XmlReadMode.ReadSchema);
                    r.Data = ds;
                }
                r.Success = true;
            }
            catch (Exception ex)
            {
                r.Error = ex;
            }
            return r;
        }

        public static DateTime Age(DSName name)
        {
            lock (Gate)
                return File.Exists(FileOf(name)) ? File.GetLastWriteTime(FileOf(name)) : DateTime.MinValue;
        }

        public static void Clear(DSName name)
        {
            lock (Gate)
            {
                if (!Directory.Exists(Folder)) return;
                if (name == DSName.All)
                {
                    foreach (var f in Directory.GetFiles(Folder)) File.Delete(f);
                }
                else if (File.Exists(FileOf(name))) File.Delete(FileOf(name));
            }
        }

        public static bool HasQueuedStatus()
        {
            lock (Gate)
                return File.Exists(QueueFile) && new FileInfo(QueueFile).Length > 0;
        }

        /// <summary>Queues one status statement; statements are kept one a line, their line breaks escaped.</summary>
        public static void QueueStatus(string sql)
        {
            lock (Gate)
            {
                Directory.CreateDirectory(Folder);
                File.AppendAllText(QueueFile, sql.Replace("\\", "\\\\").Replace("\r", "\\r").Replace("\n", "\\n") + Environment.NewLine);
            }
        }

        /// <summary>Changes the cached status of a contact (StatusView and Board), so the board shows it while offline.</summary>
        public static void UpdateStatus(int contactSys, int statusSys, string status, string comment, string color, object returningDate)
        {
            foreach (var name in new[] { DSName.StatusView, DSName.Board, DSName.User })
            {
                var loaded = Load(name);
                if (!loaded.Success) continue;
                bool changed = false;
                foreach (DataTable t in loaded.Data.Tables)
                {
                    if (!t.Columns.Contains("ContactSys")) continue;
                    foreach (DataRow row in t.Rows.Cast<DataRow>().Where(x => !(x["ContactSys"] is DBNull) && Convert.ToInt32(x["ContactSys"]) == contactSys))
                    {
                        Set(row, "StatusSys", statusSys);
                        Set(row, "Status", status);
                        Set(row, "Comment", comment);
                        Set(row, "Color", color);
                        Set(row, "ReturningDate", returningDate);
                        changed = true;
                    }
                }
                if (changed) Save(name, loaded.Data);
            }
        }

        private static string Unescape(string line)
        {
            var sb = new System.Text.StringBuilder();
            for (int i = 0; i < line.Length; i++)
            {
                if (line[i] != '\\' || i + 1 >= line.Length) { sb.Append(line[i]); continue; }
                char c = line[++i];
                sb.Append(c == 'n' ? '\n' : c == 'r' ? '\r' : c);
            }
            return sb.ToString();
        }

        private static void Set(DataRow row, string column, object value)
        {
            if (!row.Table.Columns.Contains(column)) return;
            try { row[column] = value == null ? DBNull.Value : DataMapper.ConvertTo(value, row.Table.Columns[column].DataType) ?? DBNull.Value; }
            catch (FormatException) { }
        }

        /// <summary>Sends the queued statements in order; the ones sent leave the queue, the rest stay for the next try.</summary>
        public static CacheOperationResult ReplayStatus(DABoard board, int userSys, long sessionSys)
        {
            var r = new CacheOperationResult();
            lock (Gate)
            {
                var lines = File.Exists(QueueFile) ? File.ReadAllLines(QueueFile).Where(l => l.Length > 0).ToList() : new List<string>();
                int done = 0;
                try
                {
                    foreach (var line in lines)
                    {
                        var sql = Unescape(line);
                        Server.Instance.RunBatch(sql);
                        done++;
                    }
                    r.Success = true;
                }
                catch (Exception ex)
                {
                    r.Error = ex;
                    r.Lines = lines.Skip(done).ToList();
                }
                File.WriteAllLines(QueueFile, lines.Skip(done));
            }
            return r;
        }
    }
}
