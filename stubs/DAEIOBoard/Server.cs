// Stands in for the back-end server behind DAEIOBoard's web service (not in the repository): it takes the kiosk's
// T-SQL batches, splits them into statements, runs one handler per stored procedure against the local SQLite
// store (Store.cs) and hands the results back as the tables Table, Table1, … of one DataSet.
// Other statements (the kiosk's plain SELECTs and UPDATE) run on the store as given.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace DAEIOBoard
{
    internal sealed partial class Server
    {
        private static readonly object InstanceLock = new object();
        private static Server instance;

        private readonly Dictionary<string, Procedure> procedures = new Dictionary<string, Procedure>(StringComparer.OrdinalIgnoreCase);

        private Server(Store store)
        {
            Store = store;
            RegisterStartupAndEmployeeProcedures();
            RegisterOtherProcedures();
            RegisterGuestProcedures();
            RegisterBoardProcedures();
        }

        public static Server Instance
        {
            get
            {
                lock (InstanceLock)
                {
                    var file = Store.ConfiguredDataFile();
                    if (instance == null || !string.Equals(instance.Store.DataFile, file, StringComparison.Ordinal) || !System.IO.File.Exists(file))
                        instance = new Server(new Store(file));
                    return instance;
                }
            }
        }

        public Store Store { get; }

        public void Ping() => Store.Scalar("SELECT 1");

        /// <summary>Runs a batch; each statement that returns rows adds its tables in order.</summary>
        public DataSet RunBatch(string sql)
        {
            var result = new DataSet("NewDataSet");
            foreach (var statement in SqlBatch.Split(sql))
            {
                try
                {
                    foreach (var table in RunStatement(statement)) AddTable(result, table);
                }
                catch (Exception ex)
                {
                    Store.KeepAnomaly(sql, ex.Message);
                    throw;
                }
            }
            return result;
        }

        /// <summary>Runs one procedure with named arguments ("@Name", value, "@Name2", value2, …).</summary>
        public DataSet Call(string procedure, params object[] nameValues)
        {
            var args = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i + 1 < nameValues.Length; i += 2) args[(string)nameValues[i]] = nameValues[i + 1];
            var result = new DataSet("NewDataSet");
            foreach (var table in RunProcedure(procedure, args, new List<object>())) AddTable(result, table);
            return result;
        }

        /// <summary>Runs one procedure and hands each of its tables back in a DataSet of its own.</summary>
        public DataSet[] CallMany(string procedure, params object[] nameValues) => Split(Call(procedure, nameValues));

        /// <summary>Hands each table of a DataSet back in a DataSet of its own.</summary>
        public static DataSet[] Split(DataSet ds)
        {
            return ds.Tables.Cast<DataTable>().ToList().Select(t =>
            {
                ds.Tables.Remove(t);
                t.TableName = "Table";
                var one = new DataSet("NewDataSet");
                one.Tables.Add(t);
                return one;
            }).ToArray();
        }

        private static void AddTable(DataSet ds, DataTable table)
        {
            table.TableName = ds.Tables.Count == 0 ? "Table" : "Table" + ds.Tables.Count;
            ds.Tables.Add(table);
        }

        private IEnumerable<DataTable> RunStatement(SqlStatement statement)
        {
            if (statement.IsExec) return RunProcedure(statement.Procedure, statement.Named, statement.Positional);
            if (TimeQuery.IsMatch(statement.Text)) return new[] { ServerTime() };
            return Store.RunGiven(statement.Text);
        }

        private static readonly Regex TimeQuery = new Regex(@"^\s*SELECT\s+datediff\s*\(\s*mi\s*,\s*getdate\s*\(\s*\)\s*,\s*GetUTCDate\s*\(\s*\)\s*\)", RegexOptions.IgnoreCase);

        /// <summary>
        /// SQL Server would run the whole SELECT, but here only the leading datediff call is
        /// matched and anything after it is ignored. The answer is always the two columns
        /// ServerTimeZoneOffset and ServerTime, both taken from this machine's own clock.
        /// </summary>
        private static DataTable ServerTime()
        {
            var now = DateTime.Now;
            var t = new DataTable();
            t.Columns.Add("ServerTimeZoneOffset", typeof(int));
            t.Columns.Add("ServerTime", typeof(DateTime));
            t.Rows.Add((int)Math.Round((now.ToUniversalTime() - now).TotalMinutes), now);
            return t;
        }

        private IEnumerable<DataTable> RunProcedure(string name, Dictionary<string, object> named, List<object> positional)
        {
            var bare = name.Trim('[', ']');
            // Only a dbo prefix is removed, so a name qualified with any other schema fails the
            // lookup below, where SQL Server would resolve it in that schema.
            if (bare.StartsWith("dbo.", StringComparison.OrdinalIgnoreCase)) bare = bare.Substring(4).Trim('[', ']');
            if (!procedures.TryGetValue(bare, out var proc))
                throw new InvalidOperationException(string.Format("Could not find stored procedure '{0}'.", bare));
            var args = new Dictionary<string, object>(named, StringComparer.OrdinalIgnoreCase);
            // SQL Server rejects extra positional arguments, names the procedure does not declare,
            // and a missing parameter that has no default. This stub drops positional arguments
            // past the registered list and keeps undeclared named ones. An omitted parameter just
            // reads as absent to the body, so Has gives false and Raw gives null.
            for (int i = 0; i < positional.Count && i < proc.Parameters.Length; i++) args[proc.Parameters[i]] = positional[i];
            var ctx = new ProcedureContext(Store, args);
            return proc.Body(ctx) ?? Enumerable.Empty<DataTable>();
        }

        private void Register(string name, string parameters, Func<ProcedureContext, IEnumerable<DataTable>> body)
        {
            procedures[name] = new Procedure
            {
                Parameters = parameters.Split(new[] { ',', ' ' }, StringSplitOptions.RemoveEmptyEntries),
                Body = body,
            };
        }

        private sealed class Procedure
        {
            public string[] Parameters;
            public Func<ProcedureContext, IEnumerable<DataTable>> Body;
        }
    }

    /// <summary>The arguments of one procedure call and the store it runs on.</summary>
    internal sealed class ProcedureContext
    {
        private readonly Dictionary<string, object> args;

        public ProcedureContext(Store store, Dictionary<string, object> args)
        {
            Store = store;
            this.args = args;
        }

        public Store Store { get; }

        public bool Has(string name) => args.TryGetValue(name, out var v) && v != null && !(v is DBNull);

        public object Raw(string name) => args.TryGetValue(name, out var v) && !(v is DBNull) ? v : null;

        public int? Int(string name)
        {
            var v = Raw(name);
            if (v == null) return null;
            if (v is bool b) return b ? 1 : 0;
            if (v is string s)
            {
                if (s.Trim().Length == 0) return null;
                if (s.Equals("true", StringComparison.OrdinalIgnoreCase)) return 1;
                if (s.Equals("false", StringComparison.OrdinalIgnoreCase)) return 0;
                return (int)decimal.Parse(s, CultureInfo.InvariantCulture);
            }
            if (v is Enum) return Convert.ToInt32(v);
            return Convert.ToInt32(v, CultureInfo.InvariantCulture);
        }

        public string Str(string name)
        {
            var v = Raw(name);
            return v == null ? null : Convert.ToString(v, CultureInfo.InvariantCulture);
        }

        public bool? Bool(string name)
        {
            var v = Raw(name);
            if (v == null) return null;
            if (v is bool b) return b;
            if (v is string s) return s == "1" || s.Equals("true", StringComparison.OrdinalIgnoreCase);
            return Convert.ToDecimal(v, CultureInfo.InvariantCulture) != 0;
        }

        public DateTime? Date(string name)
        {
            var v = Raw(name);
            if (v == null) return null;
            if (v is DateTime d) return d;
            return SqlBatch.ParseDate(Convert.ToString(v, CultureInfo.InvariantCulture));
        }

        public List<int> Ints(string name)
        {
            var s = Str(name);
            if (string.IsNullOrWhiteSpace(s)) return new List<int>();
            return s.Split(',').Select(x => x.Trim()).Where(x => x.Length > 0).Select(x => int.Parse(x, CultureInfo.InvariantCulture)).ToList();
        }

        public DataTable Query(string sql, params object[] nameValues) => Store.Query(sql, nameValues);

        public int Execute(string sql, params object[] nameValues) => Store.Execute(sql, nameValues);

        public object Scalar(string sql, params object[] nameValues) => Store.Scalar(sql, nameValues);

        public long Insert(string sql, params object[] nameValues) => Store.Insert(sql, nameValues);
    }

    internal sealed class SqlStatement
    {
        public string Text;
        public bool IsExec;
        public string Procedure;
        public Dictionary<string, object> Named = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        public List<object> Positional = new List<object>();
    }

    /// <summary>Splits a T-SQL batch into statements and reads the arguments of its EXEC statements.</summary>
    internal static class SqlBatch
    {
        private static readonly HashSet<string> StatementStarts = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
            { "EXEC", "EXECUTE", "SELECT", "UPDATE", "INSERT", "DELETE" };

        private enum Kind { Word, String, Number, Punct }

        private struct Token
        {
            public Kind Kind;
            public string Text;
            public int Start;
            public int End;
        }

        public static List<SqlStatement> Split(string sql)
        {
            var tokens = Tokenize(sql ?? "");
            var statements = new List<SqlStatement>();
            int i = 0;
            while (i < tokens.Count)
            {
                if (tokens[i].Kind == Kind.Punct && tokens[i].Text == ";") { i++; continue; }
                int start = i, depth = 0;
                i++;
                while (i < tokens.Count)
                {
                    var t = tokens[i];
                    if (t.Kind == Kind.Punct && t.Text == "(") depth++;
                    else if (t.Kind == Kind.Punct && t.Text == ")") depth--;
                    else if (depth == 0 && t.Kind == Kind.Punct && t.Text == ";") break;
                    else if (depth == 0 && t.Kind == Kind.Word && StatementStarts.Contains(t.Text) && !IsInsertSelect(tokens, start, t)) break;
                    i++;
                }
                statements.Add(Build(sql, tokens, start, i));
            }
            return statements;
        }

        private static bool IsInsertSelect(List<Token> tokens, int start, Token t)
            => t.Text.Equals("SELECT", StringComparison.OrdinalIgnoreCase) && tokens[start].Text.Equals("INSERT", StringComparison.OrdinalIgnoreCase);

        private static SqlStatement Build(string sql, List<Token> tokens, int start, int end)
        {
            var st = new SqlStatement { Text = sql.Substring(tokens[start].Start, tokens[end - 1].End - tokens[start].Start) };
            var first = tokens[start].Text;
            if (!first.Equals("EXEC", StringComparison.OrdinalIgnoreCase) && !first.Equals("EXECUTE", StringComparison.OrdinalIgnoreCase)) return st;
            st.IsExec = true;
            int i = start + 1;
            // EXEC @ret = name …
            if (i + 2 < end && tokens[i].Text.StartsWith("@") && tokens[i + 1].Text == "=") i += 2;
            if (i >= end) throw new FormatException("EXEC without a procedure name: " + st.Text);
            st.Procedure = tokens[i].Text;
            i++;
            while (i < end)
            {
                if (tokens[i].Kind == Kind.Punct && tokens[i].Text == ",") { i++; continue; }
                string name = null;
                if (tokens[i].Kind == Kind.Word && tokens[i].Text.StartsWith("@") && i + 1 < end && tokens[i + 1].Text == "=")
                {
                    name = tokens[i].Text;
                    i += 2;
                }
                int vs = i;
                int depth = 0;
                while (i < end && !(depth == 0 && tokens[i].Kind == Kind.Punct && tokens[i].Text == ","))
                {
                    if (tokens[i].Text == "(") depth++;
                    if (tokens[i].Text == ")") depth--;
                    i++;
                }
                var value = Value(tokens, vs, i);
                if (name != null) st.Named[name] = value; else st.Positional.Add(value);
            }
            return st;
        }

        private static object Value(List<Token> tokens, int start, int end)
        {
            if (start >= end) return null;
            bool negative = false;
            if (tokens[start].Text == "-" && end - start == 2) { negative = true; start++; }
            var t = tokens[start];
            if (end - start == 1)
            {
                switch (t.Kind)
                {
                    case Kind.String: return t.Text;
                    case Kind.Number:
                        var n = decimal.Parse(t.Text, CultureInfo.InvariantCulture);
                        if (negative) n = -n;
                        return n == Math.Truncate(n) && Math.Abs(n) <= long.MaxValue ? (object)(long)n : n;
                    case Kind.Word:
                        // SQL Server gives DEFAULT the parameter's declared default value, but
                        // this stub passes null, so the handler sees the argument as not given.
                        if (t.Text.Equals("NULL", StringComparison.OrdinalIgnoreCase) || t.Text.Equals("DEFAULT", StringComparison.OrdinalIgnoreCase)) return null;
                        if (t.Text.Equals("true", StringComparison.OrdinalIgnoreCase)) return 1L;
                        if (t.Text.Equals("false", StringComparison.OrdinalIgnoreCase)) return 0L;
                        return t.Text;
                }
            }
            // SQL Server does not accept a function call as an EXEC argument; this stub does. Only
            // the first token is checked, so getdate or GetUTCDate followed by any parenthesised
            // tokens gives this machine's local or UTC time at parse time.
            if (t.Kind == Kind.Word && (t.Text.Equals("getdate", StringComparison.OrdinalIgnoreCase) || t.Text.Equals("GetUTCDate", StringComparison.OrdinalIgnoreCase)))
                return t.Text.Equals("getdate", StringComparison.OrdinalIgnoreCase) ? DateTime.Now : DateTime.UtcNow;
            throw new FormatException("Unsupported argument: " + string.Join(" ", tokens.Skip(start).Take(end - start).Select(x => x.Text)));
        }

        private static List<Token> Tokenize(string s)
        {
            var list = new List<Token>();
            int i = 0;
            while (i < s.Length)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < s.Length && s[i + 1] == '-')
                {
                    while (i < s.Length && s[i] != '\n') i++;
                    continue;
                }
                if (c == '/' && i + 1 < s.Length && s[i + 1] == '*')
                {
                    // T-SQL block comments nest, but here the first closing mark ends the comment,
                    // so the text after a nested one is tokenized as code.
                    int e = s.IndexOf("*/", i + 2, StringComparison.Ordinal);
                    i = e < 0 ? s.Length : e + 2;
                    continue;
                }
                int start = i;
                if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < s.Length && s[i + 1] == '\''))
                {
                    if (c != '\'') i++;
                    i++;
                    var sb = new StringBuilder();
                    while (true)
                    {
                        if (i >= s.Length) throw new FormatException("Unclosed quotation mark in the SQL text.");
                        if (s[i] == '\'')
                        {
                            if (i + 1 < s.Length && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; }
                            i++;
                            break;
                        }
                        sb.Append(s[i++]);
                    }
                    list.Add(new Token { Kind = Kind.String, Text = sb.ToString(), Start = start, End = i });
                    continue;
                }
                if (char.IsDigit(c) || (c == '.' && i + 1 < s.Length && char.IsDigit(s[i + 1])))
                {
                    while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    list.Add(new Token { Kind = Kind.Number, Text = s.Substring(start, i - start), Start = start, End = i });
                    continue;
                }
                if (c == '[')
                {
                    int e = s.IndexOf(']', i);
                    i = e < 0 ? s.Length : e + 1;
                    while (i < s.Length && (s[i] == '.' || s[i] == '['))
                    {
                        if (s[i] == '[') { e = s.IndexOf(']', i); i = e < 0 ? s.Length : e + 1; }
                        else { i++; while (i < s.Length && IsWordChar(s[i])) i++; }
                    }
                    list.Add(new Token { Kind = Kind.Word, Text = s.Substring(start, i - start).Replace("[", "").Replace("]", ""), Start = start, End = i });
                    continue;
                }
                if (IsWordChar(c))
                {
                    while (i < s.Length && (IsWordChar(s[i]) || s[i] == '.' || (s[i] == '[' && i > 0 && s[i - 1] == '.')))
                    {
                        if (s[i] == '[') { int e = s.IndexOf(']', i); i = e < 0 ? s.Length : e + 1; }
                        else i++;
                    }
                    list.Add(new Token { Kind = Kind.Word, Text = s.Substring(start, i - start).Replace("[", "").Replace("]", ""), Start = start, End = i });
                    continue;
                }
                i++;
                if ((c == '<' || c == '>' || c == '!') && i < s.Length && (s[i] == '=' || s[i] == '>')) i++;
                list.Add(new Token { Kind = Kind.Punct, Text = s.Substring(start, i - start), Start = start, End = i });
            }
            return list;
        }

        private static bool IsWordChar(char c) => char.IsLetterOrDigit(c) || c == '_' || c == '@' || c == '#' || c == '$';

        /// <summary>Reads the dates the kiosk writes ('yyyyMMdd HH:mm:ss', ISO, or its own culture's form).</summary>
        public static DateTime ParseDate(string s)
        {
            string[] formats = { "yyyyMMdd HH:mm:ss", "yyyyMMdd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd" };
            if (DateTime.TryParseExact(s.Trim(), formats, CultureInfo.InvariantCulture, DateTimeStyles.None, out var d)) return d;
            return DateTime.Parse(s, CultureInfo.CurrentCulture);
        }
    }
}
