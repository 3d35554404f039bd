// Part of the application-server stand-in: the one SQLite store (schema Store.sql, seed Seed.sql), shared with
// the database stand-in. Its path: environment variable WELLELIA_STORE, else appSetting "StorePath"
// (relative to the application folder), else App_Data/WelleLia.db.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.IO;
using System.Web.Hosting;
using Mono.Data.Sqlite;

namespace AppServer
{
    public static class Store
    {
        /// <summary>Serializes the stand-in's own read-modify-write steps (one process).</summary>
        public static readonly object Sync = new object();
        static string path;

        public static string AppFolder
        {
            get { return HostingEnvironment.ApplicationPhysicalPath ?? AppDomain.CurrentDomain.BaseDirectory; }
        }

        public static string PathName
        {
            get
            {
                if (path != null) return path;
                string p = Environment.GetEnvironmentVariable("WELLELIA_STORE");
                if (string.IsNullOrEmpty(p)) p = ConfigurationManager.AppSettings["StorePath"];
                if (string.IsNullOrEmpty(p)) p = "App_Data/WelleLia.db";
                return path = System.IO.Path.GetFullPath(System.IO.Path.Combine(AppFolder, p));
            }
        }

        /// <summary>Creates the store from Store.sql and Seed.sql (App_Data) when it does not exist.</summary>
        public static void EnsureCreated()
        {
            lock (Sync)
            {
                if (System.IO.File.Exists(PathName)) return;
                Create(PathName, "Store.sql", "Seed.sql");
            }
        }

        /// <summary>Makes a store file from the given scripts (App_Data): the store, or a new database (schema only).</summary>
        public static void Create(string file, params string[] scripts)
        {
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(file));
            string tmp = file + ".new";
            System.IO.File.Delete(tmp);
            using (var c = new SqliteConnection("Data Source=" + tmp + ";Version=3;"))
            {
                c.Open();
                foreach (string f in scripts)
                    using (var cmd = new SqliteCommand(System.IO.File.ReadAllText(System.IO.Path.Combine(AppFolder, "App_Data", f)), c))
                        cmd.ExecuteNonQuery();
            }
            System.IO.File.Move(tmp, file);
        }

        public static SqliteConnection Open()
        {
            var c = new SqliteConnection("Data Source=" + PathName + ";Version=3;");
            c.Open();
            using (var cmd = new SqliteCommand("PRAGMA foreign_keys = ON; PRAGMA busy_timeout = 10000;", c))
                cmd.ExecuteNonQuery();
            return c;
        }

        static SqliteCommand Command(SqliteConnection c, string sql, object[] args)
        {
            var cmd = new SqliteCommand(sql, c);
            for (int i = 0; i < args.Length; i++)
                cmd.Parameters.Add(new SqliteParameter("@p" + i, args[i] ?? DBNull.Value));
            return cmd;
        }

        /// <summary>Runs a statement; parameters are @p0, @p1, ... Returns the rows changed.</summary>
        public static int Exec(string sql, params object[] args)
        {
            using (var c = Open())
            using (var cmd = Command(c, sql, args))
                return cmd.ExecuteNonQuery();
        }

        /// <summary>Runs an INSERT and returns the new row id.</summary>
        public static int Insert(string sql, params object[] args)
        {
            using (var c = Open())
            {
                using (var cmd = Command(c, sql, args)) cmd.ExecuteNonQuery();
                using (var cmd = new SqliteCommand("SELECT last_insert_rowid()", c))
                    return Convert.ToInt32(cmd.ExecuteScalar());
            }
        }

        public static T Scalar<T>(string sql, params object[] args)
        {
            using (var c = Open())
            using (var cmd = Command(c, sql, args))
            {
                object v = cmd.ExecuteScalar();
                if (v == null || v is DBNull) return default(T);
                return (T)Convert.ChangeType(v, typeof(T));
            }
        }

        public static List<T> Query<T>(string sql, Func<IDataRecord, T> read, params object[] args)
        {
            // the rows are read first, so that the reading function may query again with no read lock held
            var table = new DataTable();
            using (var c = Open())
            using (var cmd = Command(c, sql, args))
            using (var r = cmd.ExecuteReader())
            {
                for (int i = 0; i < r.FieldCount; i++)
                    table.Columns.Add(table.Columns.Contains(r.GetName(i)) ? r.GetName(i) + "#" + i : r.GetName(i), typeof(object));
                var values = new object[r.FieldCount];
                while (r.Read()) { r.GetValues(values); table.Rows.Add(values); }
            }
            var list = new List<T>();
            using (var r = table.CreateDataReader())
                while (r.Read()) list.Add(read(r));
            return list;
        }

        public static T One<T>(string sql, Func<IDataRecord, T> read, params object[] args) where T : class
        {
            var l = Query(sql, read, args);
            return l.Count > 0 ? l[0] : null;
        }

        public static int I(this IDataRecord r, string name) { object v = r[name]; return v is DBNull ? 0 : Convert.ToInt32(v); }
        public static long L(this IDataRecord r, string name) { object v = r[name]; return v is DBNull ? 0 : Convert.ToInt64(v); }
        public static string S(this IDataRecord r, string name) { object v = r[name]; return v is DBNull ? null : Convert.ToString(v); }
        public static bool B(this IDataRecord r, string name) { return I(r, name) != 0; }
        public static byte[] Bytes(this IDataRecord r, string name) { object v = r[name]; return v as byte[]; }

        /// <summary>Now as a FILETIME (the wire's time format).</summary>
        public static long Now { get { return DateTime.UtcNow.ToFileTimeUtc(); } }

        /// <summary>
        /// Writes an event. The type is the one whose name in the console (its EVENT_TYPE_n texts) says what happened:
        /// 0 Information, 1 Batch is processing (task created), 3 Processing is postponed by user, 7 Operator ends session,
        /// 9 Processing is completed (task closed), 15 Batch is locked (task opened), 16 Place batch back to queue (task
        /// cancelled), 19 User starts session.
        /// </summary>
        public static void Log(int type, int userId, int sessionId, int projectId, int batchId, int taskId, string message)
        {
            Exec("INSERT INTO EventLog (Time, Type, UserId, SessionId, ProjectId, BatchId, TaskId, Message) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7)",
                Now, type, userId, sessionId, projectId, batchId, taskId, message ?? "");
        }
    }
}
