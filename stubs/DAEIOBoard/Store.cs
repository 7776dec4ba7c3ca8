// Stands in for the back-end server's database (not in the repository): a local SQLite file through
// Mono.Data.Sqlite. Its schema ships beside this assembly (schema.sql) and is applied to a new file.
// The file is named by the appSetting "DAEIOBoard.DataFile" of the kiosk's config; without it, eioboard.db beside the kiosk.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.IO;
using System.Linq;
using Mono.Data.Sqlite;

namespace DAEIOBoard
{
    internal sealed class Store
    {
        public const string DataFileSetting = "DAEIOBoard.DataFile";

        private readonly string connectionString;

        public Store(string dataFile)
        {
            DataFile = dataFile;
            connectionString = string.Format("Data Source={0};Version=3;Default Timeout=30;", dataFile);
            bool isNew = !File.Exists(dataFile) || new FileInfo(dataFile).Length == 0;
            if (isNew)
            {
                var dir = Path.GetDirectoryName(dataFile);
                if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
                var schema = Path.Combine(Path.GetDirectoryName(typeof(Store).Assembly.Location) ?? ".", "schema.sql");
                using (var cn = Open())
                using (var cmd = new SqliteCommand(File.ReadAllText(schema), cn))
                    cmd.ExecuteNonQuery();
            }
        }

        public string DataFile { get; }

        public static string ConfiguredDataFile()
        {
            var file = ConfigurationManager.AppSettings[DataFileSetting];
            if (string.IsNullOrWhiteSpace(file)) file = "eioboard.db";
            return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file));
        }

        private SqliteConnection Open()
        {
            var cn = new SqliteConnection(connectionString);
            cn.Open();
            return cn;
        }

        private static SqliteCommand Command(SqliteConnection cn, string sql, object[] nameValues)
        {
            var cmd = new SqliteCommand(sql, cn);
            for (int i = 0; nameValues != null && i + 1 < nameValues.Length; i += 2)
            {
                var v = nameValues[i + 1];
                if (v is Enum) v = Convert.ToInt32(v);
                cmd.Parameters.AddWithValue((string)nameValues[i], v ?? DBNull.Value);
            }
            return cmd;
        }

        public DataTable Query(string sql, params object[] nameValues)
        {
            using (var cn = Open())
            using (var cmd = Command(cn, sql, nameValues))
            using (var reader = cmd.ExecuteReader())
                return Load(reader);
        }

        public int Execute(string sql, params object[] nameValues)
        {
            using (var cn = Open())
            using (var cmd = Command(cn, sql, nameValues))
                return cmd.ExecuteNonQuery();
        }

        public object Scalar(string sql, params object[] nameValues)
        {
            using (var cn = Open())
            using (var cmd = Command(cn, sql, nameValues))
            {
                var v = cmd.ExecuteScalar();
                return v is DBNull ? null : v;
            }
        }

        /// <summary>Runs an INSERT and returns the new row's key.</summary>
        public long Insert(string sql, params object[] nameValues)
        {
            using (var cn = Open())
            using (var cmd = Command(cn, sql, nameValues))
            {
                cmd.ExecuteNonQuery();
                using (var id = new SqliteCommand("SELECT last_insert_rowid()", cn))
                    return Convert.ToInt64(id.ExecuteScalar());
            }
        }

        /// <summary>Runs SQL the kiosk wrote itself, as given; each result with columns becomes a table.</summary>
        public List<DataTable> RunGiven(string sql)
        {
            var tables = new List<DataTable>();
            using (var cn = Open())
            using (var cmd = new SqliteCommand(sql, cn))
            using (var reader = cmd.ExecuteReader())
            {
                do
                {
                    if (reader.FieldCount > 0) tables.Add(LoadOne(reader));
                } while (reader.NextResult());
            }
            return tables;
        }

        public void KeepAnomaly(string sql, string error)
        {
            try
            {
                Execute("INSERT INTO Anomalies (SQLString, ErrorMessage, DateCreated) VALUES (@SQLString, @ErrorMessage, @Now)",
                    "@SQLString", sql, "@ErrorMessage", error, "@Now", DateTime.Now);
            }
            catch (SqliteException)
            {
                // The store itself failed; the caller gets the original error.
            }
        }

        private static DataTable Load(IDataReader reader)
        {
            return LoadOne(reader);
        }

        private static DataTable LoadOne(IDataReader reader)
        {
            var t = new DataTable();
            for (int i = 0; i < reader.FieldCount; i++)
            {
                var type = reader.GetFieldType(i) ?? typeof(object);
                var name = reader.GetName(i);
                while (t.Columns.Contains(name)) name += "1";
                t.Columns.Add(name, type == typeof(DBNull) ? typeof(object) : type);
            }
            var values = new object[reader.FieldCount];
            while (reader.Read())
            {
                for (int i = 0; i < reader.FieldCount; i++)
                {
                    object v;
                    try { v = reader.GetValue(i); }
                    catch (FormatException) { v = DBNull.Value; }
                    if (v != null && !(v is DBNull) && t.Columns[i].DataType != typeof(object) && !t.Columns[i].DataType.IsInstanceOfType(v))
                        v = DataMapper.ConvertTo(v, t.Columns[i].DataType) ?? (object)DBNull.Value;
                    values[i] = v ?? DBNull.Value;
                }
                t.Rows.Add(values);
            }
            return DatesOfExpressions(t);
        }

        private static readonly System.Text.RegularExpressions.Regex IsoDate =
            new System.Text.RegularExpressions.Regex(@"^\d{4}-\d{2}-\d{2}[ T]\d{2}:\d{2}(:\d{2}(\.\d+)?)?$");

        /// <summary>A computed column (no declared type) that holds only stored dates is read back as dates, as the server's would be.</summary>
        private static DataTable DatesOfExpressions(DataTable t)
        {
            foreach (DataColumn col in t.Columns.Cast<DataColumn>().ToList())
            {
                if (col.DataType != typeof(string) || t.Rows.Count == 0) continue;
                var values = t.Rows.Cast<DataRow>().Select(r => r[col]).ToList();
                if (values.All(v => v is DBNull) || !values.All(v => v is DBNull || IsoDate.IsMatch((string)v))) continue;
                var dates = new DataColumn(col.ColumnName + "~", typeof(DateTime));
                t.Columns.Add(dates);
                foreach (DataRow r in t.Rows)
                    r[dates] = r[col] is DBNull ? (object)DBNull.Value : DateTime.Parse((string)r[col], System.Globalization.CultureInfo.InvariantCulture);
                int ordinal = col.Ordinal;
                t.Columns.Remove(col);
                dates.ColumnName = col.ColumnName;
                dates.SetOrdinal(ordinal);
            }
            return t;
        }
    }
}
