// Stand-in for SQL Server (stubs/SqlServer): runs the stored procedures of procedures.sql and plain SQL text
// on the SQLite store that it shares with stubs/AppServer, and writes the results as TDS tokens.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    /// <summary>
    /// One procedure of procedures.sql: statements run in order inside one transaction.
    /// A statement "RETURN SELECT ..." sets the return status, "ERROR n SELECT ..." fails the call with error n
    /// and the selected message when that message is not NULL, and "/*SORT @p*/" stands for a sort expression
    /// passed in parameter @p (a column name, optionally qualified, and asc/desc).
    /// </summary>
    public sealed class Procedure
    {
        /// <summary>
        /// The whole text after "-- PROCEDURE ", aliases included. Load files the procedure under
        /// each space-separated word of it, so when there are aliases Name itself is not a lookup
        /// key.
        /// </summary>
        public string Name;
        /// <summary>
        /// Statement texts in file order, trimmed and without trailing semicolons. ExecuteProcedure
        /// runs them in this order.
        /// </summary>
        public readonly List<string> Statements = new List<string>();

        /// <summary>
        /// A "-- PROCEDURE " header starts a procedure. Other lines starting with "--" after
        /// leading blanks are dropped, as is any text before the first header. A statement ends at
        /// a line whose last character is a semicolon, so a semicolon inside a line does not split
        /// it. For "-- PROCEDURE GetUser dbo_GetUser", both words map to the same object, and keys
        /// ignore case. A later header that reuses a word replaces the earlier mapping.
        /// </summary>
        public static Dictionary<string, Procedure> Load(string path)
        {
            var result = new Dictionary<string, Procedure>(StringComparer.OrdinalIgnoreCase);
            Procedure current = null;
            var text = new StringBuilder();
            foreach (string raw in File.ReadAllLines(path))
            {
                string line = raw.TrimEnd();
                if (line.StartsWith("-- PROCEDURE ", StringComparison.Ordinal))
                {
                    // Flushes any unterminated text into the previous procedure before switching
                    // to the new one.
                    Close(current, text);
                    current = new Procedure { Name = line.Substring(13).Trim() };
                    foreach (string alias in current.Name.Split(' '))
                        if (alias.Length > 0) result[alias] = current;
                    continue;
                }
                if (current == null || line.TrimStart().StartsWith("--", StringComparison.Ordinal)) continue;
                text.AppendLine(line);
                if (line.EndsWith(";", StringComparison.Ordinal)) Close(current, text);
            }
            // The last procedure may end without a semicolon, and its pending text still becomes a
            // statement.
            Close(current, text);
            return result;
        }

        /// <summary>
        /// Empty text adds nothing, so blank lines between statements give no empty statements. The
        /// buffer is cleared even when p is null.
        /// </summary>
        static void Close(Procedure p, StringBuilder text)
        {
            string s = text.ToString().Trim().TrimEnd(';').Trim();
            text.Length = 0;
            if (p != null && s.Length > 0) p.Statements.Add(s);
        }
    }

    /// <summary>A failure to report to the client as an ERROR token.</summary>
    public sealed class ProcedureException : Exception
    {
        /// <summary>
        /// The error number sent to the client. Program's Run puts it in the ERROR token in place
        /// of its default 50000.
        /// </summary>
        public readonly int Number;
        public ProcedureException(int number, string message) : base(message) { Number = number; }
    }

    /// <summary>ft2date(filetime): the application server's FILETIME as local 'yyyy-MM-dd HH:mm:ss' text.</summary>
    [SqliteFunction(Name = "ft2date", Arguments = 1, FuncType = FunctionType.Scalar)]
    public sealed class FileTimeToDate : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            if (args[0] == null || args[0] is DBNull) return DBNull.Value;
            long ft = Convert.ToInt64(args[0], CultureInfo.InvariantCulture);
            if (ft <= 0) return DBNull.Value;
            return Store.FormatDate(DateTime.FromFileTimeUtc(ft).ToLocalTime());
        }
    }

    /// <summary>date2ft(text): a local 'yyyy-MM-dd HH:mm:ss' date as the application server's FILETIME.</summary>
    [SqliteFunction(Name = "date2ft", Arguments = 1, FuncType = FunctionType.Scalar)]
    public sealed class DateToFileTime : SqliteFunction
    {
        /// <summary>
        /// The inverse of ft2date. The text is parsed with the invariant culture, taken as local
        /// time, and returned as a UTC FILETIME.
        /// </summary>
        public override object Invoke(object[] args)
        {
            if (args[0] == null || args[0] is DBNull) return DBNull.Value;
            DateTime d = args[0] is DateTime ? (DateTime)args[0]
                : DateTime.Parse(Convert.ToString(args[0], CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
            return DateTime.SpecifyKind(d, DateTimeKind.Local).ToFileTimeUtc();
        }
    }

    /// <summary>
    /// Program's Serve builds one Store per client connection after login and disposes it when the
    /// connection ends. The procedure table is shared by all sessions and is only read.
    /// </summary>
    public sealed class Store : IDisposable
    {
        /// <summary>
        /// A static constructor runs before the first Store is built or ApplySchema is called. So
        /// both functions are registered with Mono.Data.Sqlite before any connection of this class
        /// opens, and procedure SQL can call ft2date and date2ft.
        /// </summary>
        static Store()
        {
            SqliteFunction.RegisterFunction(typeof(FileTimeToDate));
            SqliteFunction.RegisterFunction(typeof(DateToFileTime));
        }

        readonly SqliteConnection db;
        readonly Dictionary<string, Procedure> procedures;

        public Store(string dbPath, Dictionary<string, Procedure> procedures)
        {
            this.procedures = procedures;
            // DateTimeFormat=ISO8601 has Mono.Data.Sqlite read and write dates as ISO 8601 text,
            // the form FormatDate produces.
            db = new SqliteConnection("Data Source=" + dbPath + ";Version=3;DateTimeFormat=ISO8601");
            db.Open();
            // Waits up to ten seconds for a lock held by another connection on the same file, such
            // as the application server's or another session's, before a statement fails as busy.
            Exec("PRAGMA busy_timeout=10000");
            // SQLite enforces foreign keys only on connections that switch them on, so every new
            // connection does it here.
            Exec("PRAGMA foreign_keys=ON");
        }

        public void Dispose() { db.Dispose(); }

        void Exec(string sql)
        {
            using (var cmd = new SqliteCommand(sql, db)) cmd.ExecuteNonQuery();
        }

        /// <summary>Applies a schema file (CREATE ... IF NOT EXISTS, seed rows with INSERT OR IGNORE).</summary>
        public static void ApplySchema(string dbPath, string schemaPath)
        {
            // The whole file goes to SQLite as one command inside one transaction. A failing
            // statement therefore leaves none of the file applied, and Program's Main reports that
            // SqliteException at start.
            string text = File.ReadAllText(schemaPath);
            using (var c = new SqliteConnection("Data Source=" + dbPath + ";Version=3"))
            {
                c.Open();
                using (var cmd = new SqliteCommand("PRAGMA busy_timeout=10000", c)) cmd.ExecuteNonQuery();
                // An empty file still opens the connection, which creates the database file if it
                // is missing.
                if (text.Trim().Length == 0) return;
                using (var tx = c.BeginTransaction())
                {
                    using (var cmd = new SqliteCommand(text, c, tx)) cmd.ExecuteNonQuery();
                    tx.Commit();
                }
            }
        }

        // ---- RPC ----

        public void ExecuteProcedure(RpcRequest rpc, TdsWriter w)
        {
            // This is a request named by number rather than by name. Only the sp_executesql id is
            // served; any other id fails with 2812, SQL Server's "not found" number.
            if (rpc.ProcName == null)
            {
                if (rpc.ProcId != RpcRequest.SpExecuteSql)
                    throw new ProcedureException(2812, "Could not find stored procedure with id " + rpc.ProcId + ".");
                ExecuteSql(rpc, w);
                return;
            }
            // Strips the schema and the brackets: "dbo.[GetUser]" gives "[GetUser]" after the last
            // dot, then "GetUser". The lookup ignores case.
            string name = rpc.ProcName;
            int dot = name.LastIndexOf('.');
            if (dot >= 0) name = name.Substring(dot + 1);
            name = name.Trim('[', ']');
            Procedure proc;
            if (!procedures.TryGetValue(name, out proc))
                throw new ProcedureException(2812, string.Format("Could not find stored procedure '{0}'.", rpc.ProcName));

            // Parameter names get a leading '@' so that they match the @names in the statements.
            var args = Arguments(rpc.Parameters);
            int returnValue = 0;
            long total = 0;
            // All statements of the procedure share this transaction. An exception from any of
            // them leaves it uncommitted, so disposing it rolls back the earlier statements as
            // well, and Program's Run rewinds the tokens already written.
            using (var tx = db.BeginTransaction())
            {
                foreach (string statement in proc.Statements)
                {
                    // RETURN ends the procedure: later statements are not run, and a NULL or empty
                    // result gives status 0.
                    if (statement.StartsWith("RETURN ", StringComparison.OrdinalIgnoreCase))
                    {
                        object v = Scalar(statement.Substring(7), args, tx);
                        returnValue = v == null || v is DBNull ? 0 : Convert.ToInt32(v, CultureInfo.InvariantCulture);
                        break;
                    }
                    // "ERROR 50001 SELECT ..." gives the number before the first space and the
                    // query after it. The query runs; only a non-NULL result aborts with that
                    // number and text. A NULL result moves on to the next statement.
                    if (statement.StartsWith("ERROR ", StringComparison.OrdinalIgnoreCase))
                    {
                        string rest = statement.Substring(6).TrimStart();
                        int space = rest.IndexOf(' ');
                        object message = Scalar(rest.Substring(space + 1), args, tx);
                        if (message != null && !(message is DBNull))
                            throw new ProcedureException(int.Parse(rest.Substring(0, space), CultureInfo.InvariantCulture), Convert.ToString(message, CultureInfo.InvariantCulture));
                        continue;
                    }
                    // Only statements without result columns add to the total; each result set
                    // reports its own row count.
                    total += Run(Expand(statement, args), args, tx, w, 0xFF);
                }
                tx.Commit();
            }
            // RETURNSTATUS, then DONEPROC (0xFE) carrying the summed count of affected rows.
            w.ReturnStatus(returnValue);
            w.Done(0xFE, TdsWriter.DoneCount, total);
        }

        /// <summary>sp_executesql: @stmt, @params (declarations, not needed here), then the values.</summary>
        void ExecuteSql(RpcRequest rpc, TdsWriter w)
        {
            // Parameters are positional. Index 0 is the statement text, index 1 the declarations
            // (skipped), and from index 2 on the values, bound by their own names.
            string text = null;
            var rest = new List<KeyValuePair<string, object>>();
            for (int i = 0; i < rpc.Parameters.Count; i++)
            {
                var p = rpc.Parameters[i];
                if (i == 0) text = Convert.ToString(p.Value, CultureInfo.InvariantCulture);
                else if (i > 1) rest.Add(p);
            }
            // Result sets inside the call end with 0xFF (DONEINPROC), and the call itself ends
            // like a stored procedure, with status 0.
            long total = RunText(text, Arguments(rest), w, 0xFF);
            w.ReturnStatus(0);
            w.Done(0xFE, TdsWriter.DoneCount, total);
        }

        // ---- SQL batch ----

        public void ExecuteBatch(string text, TdsWriter w)
        {
            // A batch has no parameters, so every @name in its text binds to NULL through Command.
            long total = RunText(text, new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase), w, 0xFD);
            w.Done(0xFD, TdsWriter.DoneCount, total);
        }

        /// <summary>
        /// Runs the statements in one transaction, so a failure in any of them rolls back all.
        /// Returns the summed count of affected rows.
        /// </summary>
        long RunText(string text, Dictionary<string, object> args, TdsWriter w, byte doneToken)
        {
            long total = 0;
            using (var tx = db.BeginTransaction())
            {
                foreach (string statement in SplitStatements(text))
                    total += Run(statement, args, tx, w, doneToken);
                tx.Commit();
            }
            return total;
        }

        /// <summary>
        /// Splits at semicolons outside single quotes. Each quote flips the state, so a doubled
        /// quote inside a literal flips it twice and leaves it unchanged. Pieces that are only
        /// white space are dropped, so "a;;b;" gives "a" and "b". Semicolons inside double quotes
        /// or comments still split.
        /// </summary>
        static IEnumerable<string> SplitStatements(string text)
        {
            var sb = new StringBuilder();
            bool quoted = false;
            foreach (char c in text)
            {
                if (c == '\'') quoted = !quoted;
                if (c == ';' && !quoted)
                {
                    if (sb.ToString().Trim().Length > 0) yield return sb.ToString();
                    sb.Length = 0;
                    continue;
                }
                sb.Append(c);
            }
            if (sb.ToString().Trim().Length > 0) yield return sb.ToString();
        }

        // ---- running one statement ----

        static Dictionary<string, object> Arguments(IEnumerable<KeyValuePair<string, object>> parameters)
        {
            // Keys ignore case; a name given twice keeps its last value.
            var args = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            foreach (var p in parameters)
            {
                string name = p.Key.StartsWith("@", StringComparison.Ordinal) ? p.Key : "@" + p.Key;
                args[name] = ToSqlite(p.Value);
            }
            return args;
        }

        /// <summary>
        /// Allows one- or two-digit month, day and time parts inside single quotes.
        /// </summary>
        static readonly Regex QuotedDate = new Regex(@"^'(\d{4}-\d{1,2}-\d{1,2} \d{1,2}:\d{1,2}:\d{1,2})'$");

        /// <summary>Values as the store keeps them: booleans as 0/1, dates as 'yyyy-MM-dd HH:mm:ss' text.</summary>
        static object ToSqlite(object v)
        {
            // NULL in either form becomes DBNull. Decimals are stored as REAL, and Guids as their
            // text.
            if (v == null || v is DBNull) return DBNull.Value;
            if (v is bool) return (bool)v ? 1L : 0L;
            if (v is DateTime) return FormatDate((DateTime)v);
            if (v is decimal) return (double)(decimal)v;
            if (v is Guid) return v.ToString();
            var s = v as string;
            if (s != null)
            {
                // A date handed over as a quoted SQL literal (text built for dynamic SQL) is that date.
                Match m = QuotedDate.Match(s);
                // Rewrites the date with zero-padded two-digit parts, so it compares as text in
                // date order with the stored dates.
                if (m.Success) return FormatDate(DateTime.ParseExact(m.Groups[1].Value, "yyyy-M-d H:m:s", CultureInfo.InvariantCulture));
            }
            return v;
        }

        /// <summary>
        /// Fixed width, 24-hour and invariant, so such text sorts in date order.
        /// </summary>
        public static string FormatDate(DateTime d) { return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture); }

        static readonly Regex SortPlaceholder = new Regex(@"/\*SORT (@\w+)\*/");
        static readonly Regex SortExpression = new Regex(@"^\s*((?:\w+\.)?(\w+))(?:\s+(asc|desc))?\s*$", RegexOptions.IgnoreCase);

        /// <summary>
        /// Puts a checked sort expression in place of /*SORT @p*/: a quoted column name and its direction only. The column is
        /// the qualified name ("BatchType.Name") where the statement names a column so, else the name without its table.
        /// </summary>
        static string Expand(string statement, Dictionary<string, object> args)
        {
            // Each placeholder is replaced on its own. Take @Sort = "BatchType.Name desc": if the
            // statement holds BatchType.Name in double quotes, the result is that quoted name
            // followed by DESC; otherwise it is "Name" quoted, followed by DESC. With no
            // direction, ASC is used. A missing or NULL parameter becomes empty text, which fails
            // the pattern with error 1038. So does anything beyond word characters, one dot and a
            // direction.
            return SortPlaceholder.Replace(statement, m =>
            {
                object v;
                args.TryGetValue(m.Groups[1].Value, out v);
                Match s = SortExpression.Match(Convert.ToString(v, CultureInfo.InvariantCulture) ?? "");
                if (!s.Success) throw new ProcedureException(1038, "Invalid sort expression.");
                string column = statement.Contains("\"" + s.Groups[1].Value + "\"") ? s.Groups[1].Value : s.Groups[2].Value;
                return "\"" + column + "\" " + (s.Groups[3].Success ? s.Groups[3].Value.ToUpperInvariant() : "ASC");
            });
        }

        static readonly Regex ParameterName = new Regex(@"@\w+");

        SqliteCommand Command(string sql, Dictionary<string, object> args, SqliteTransaction tx)
        {
            var cmd = new SqliteCommand(sql, db, tx);
            var bound = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            foreach (Match m in ParameterName.Matches(sql))
            {
                if (!bound.Add(m.Value)) continue;
                object v;
                if (!args.TryGetValue(m.Value, out v)) v = DBNull.Value;
                cmd.Parameters.Add(new SqliteParameter(m.Value, v));
            }
            return cmd;
        }

        object Scalar(string sql, Dictionary<string, object> args, SqliteTransaction tx)
        {
            // ExecuteScalar gives null when the query returns no row, which is why RETURN and
            // ERROR check for null as well as DBNull.
            using (var cmd = Command(sql, args, tx)) return cmd.ExecuteScalar();
        }

        /// <summary>Runs one statement; a statement with columns becomes a result set. Returns the rows counted.</summary>
        long Run(string sql, Dictionary<string, object> args, SqliteTransaction tx, TdsWriter w, byte doneToken)
        {
            using (var cmd = Command(sql, args, tx))
            using (var reader = cmd.ExecuteReader())
            {
                // A statement without result columns reports RecordsAffected, and a negative count
                // is taken as zero.
                if (reader.FieldCount == 0)
                {
                    return Math.Max(0, reader.RecordsAffected);
                }
                // All rows are read before anything is written, because each column's wire type
                // depends on every value in it, for example whether all integers fit in 32 bits.
                var columns = new List<Column>();
                var rows = new List<object[]>();
                for (int i = 0; i < reader.FieldCount; i++)
                    columns.Add(new Column { Name = reader.GetName(i), Declared = Declared(reader, i) });
                while (reader.Read())
                {
                    var values = new object[reader.FieldCount];
                    for (int i = 0; i < values.Length; i++) values[i] = reader.GetValue(i);
                    rows.Add(values);
                }
                TypeColumns(columns, rows);
                w.ColumnMetadata(columns);
                foreach (var row in rows) w.Row(columns, row);
                // DONE with the more and count bits and the row count. The method returns 0 so
                // that result-set rows are not added to the caller's total of affected rows.
                w.Done(doneToken, TdsWriter.DoneMore | TdsWriter.DoneCount, rows.Count);
                return 0;
            }
        }

        /// <summary>The declared type of a table column, else null.</summary>
        static string Declared(SqliteDataReader reader, int i)
        {
            try { return reader.GetDataTypeName(i); }
            catch (Exception) { return null; }
        }

        /// <summary>A column with no values gets the type its table declares.</summary>
        static ColumnType FromDeclared(string declared)
        {
            // Substring checks, in this order: "BIGINT" and "INTEGER" give Int, "BOOLEAN" gives
            // Bit, "DATETIME" gives DateTime, and "DOUBLE" gives Float. Anything unmatched,
            // including no declared type, gives NVarChar.
            string d = (declared ?? "").ToUpperInvariant();
            if (d.Contains("INT")) return ColumnType.Int;
            if (d.Contains("BIT") || d.Contains("BOOL")) return ColumnType.Bit;
            if (d.Contains("DATE") || d.Contains("TIME")) return ColumnType.DateTime;
            if (d.Contains("REAL") || d.Contains("FLOA") || d.Contains("DOUB")) return ColumnType.Float;
            if (d.Contains("BLOB")) return ColumnType.Binary;
            return ColumnType.NVarChar;
        }

        /// <summary>
        /// Gives each column its wire type: from a suffix of its name ("IsAdmin:bit", ":int", ":datetime",
        /// ":float", ":nvarchar"), else from the values the store holds, or with no values from the type the table declares.
        /// </summary>
        static void TypeColumns(List<Column> columns, List<object[]> rows)
        {
            for (int i = 0; i < columns.Count; i++)
            {
                Column c = columns[i];
                string hint = null;
                int colon = c.Name.LastIndexOf(':');
                // The suffix is removed from the name sent to the client, so "IsAdmin:bit" arrives
                // as IsAdmin. A colon at position 0 stays part of the name.
                if (colon > 0) { hint = c.Name.Substring(colon + 1).ToLowerInvariant(); c.Name = c.Name.Substring(0, colon); }
                // The first non-NULL value decides the kind, while every integer is checked for
                // range: values 5 and 3000000000 give BigInt, and 5 and 7 give Int.
                object sample = null;
                bool fitsInt = true;
                int longest = 0;
                foreach (var row in rows)
                {
                    object v = row[i];
                    if (v == null || v is DBNull) continue;
                    if (sample == null) sample = v;
                    if (v is long && ((long)v > int.MaxValue || (long)v < int.MinValue)) fitsInt = false;
                    var s = v as string;
                    if (s != null && s.Length > longest) longest = s.Length;
                }
                // An unknown hint, or none, falls through to inference from the values, though the
                // suffix has still been stripped.
                switch (hint)
                {
                    case "int": c.Type = ColumnType.Int; break;
                    case "bigint": c.Type = ColumnType.BigInt; break;
                    case "bit": c.Type = ColumnType.Bit; break;
                    case "float": c.Type = ColumnType.Float; break;
                    case "datetime": c.Type = ColumnType.DateTime; break;
                    case "nvarchar": c.Type = ColumnType.NVarChar; break;
                    default:
                        if (sample is bool) c.Type = ColumnType.Bit;
                        else if (sample is DateTime) c.Type = ColumnType.DateTime;
                        else if (sample is long || sample is int || sample is short || sample is byte) c.Type = fitsInt ? ColumnType.Int : ColumnType.BigInt;
                        else if (sample is double || sample is float || sample is decimal) c.Type = ColumnType.Float;
                        else if (sample is byte[]) c.Type = ColumnType.Binary;
                        else if (sample == null) c.Type = FromDeclared(c.Declared);
                        else c.Type = ColumnType.NVarChar;
                        break;
                }
                // Max is set when a string is longer than 4000 characters, the most a sized
                // nvarchar column holds in SQL Server.
                if (c.Type == ColumnType.NVarChar) c.Max = longest > 4000;
                // Values are converted in place, so the writer receives values of the chosen type.
                foreach (var row in rows) row[i] = Coerce(row[i], c.Type);
            }
        }

        static object Coerce(object v, ColumnType type)
        {
            if (v == null || v is DBNull) return DBNull.Value;
            switch (type)
            {
                // DateTime values pass through unchanged; text is parsed with the invariant
                // culture.
                case ColumnType.DateTime:
                    if (v is DateTime) return v;
                    return DateTime.Parse(Convert.ToString(v, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
                // From text, "0" and "false" (in any case) give false, and any other text gives
                // true. Numbers give true when non-zero.
                case ColumnType.Bit:
                    if (v is string) return (string)v != "0" && !string.Equals((string)v, "false", StringComparison.OrdinalIgnoreCase);
                    return Convert.ToBoolean(v, CultureInfo.InvariantCulture);
                // A DateTime in a text column is sent as store-format text.
                case ColumnType.NVarChar:
                    if (v is DateTime) return FormatDate((DateTime)v);
                    return v;
                // Other types pass through unchanged, so an Int column still carries long values.
                default:
                    return v;
            }
        }
    }
}
