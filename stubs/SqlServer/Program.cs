// Stand-in for SQL Server (stubs/SqlServer). SQL Server can't be had here, so this program listens on
// 127.0.0.1 (port from --port, default 1433) for the TDS connections of System.Data.SqlClient (013's
// SqlDBManager), accepts any log-in without encryption, and answers RPC requests (the stored procedures of
// procedures.sql) and SQL batches from one SQLite database shared with stubs/AppServer (--db). The tables it
// needs beyond the application server's own are created from schema.sql at start.
//   mono SqlServerStandIn.exe [--port 1433] [--db path/to/store.db] [--schema file.sql]...
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace SqlServerStandIn
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            int port = 1433;
            string dbPath = null;
            var schemas = new List<string>();
            string home = AppDomain.CurrentDomain.BaseDirectory;
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                switch (args[i])
                {
                    case "--port": port = int.Parse(args[i + 1]); break;
                    case "--db": dbPath = args[i + 1]; break;
                    case "--schema": schemas.Add(args[i + 1]); break;
                    default: Console.Error.WriteLine("unknown option " + args[i]); return 2;
                }
            }
            if (dbPath == null) dbPath = Environment.GetEnvironmentVariable("WELLELIA_STORE") ?? Path.Combine(home, "store.db");
            // the application server makes the store (its tables and seed) on its first request; opening the file
            // before would make an empty one that it then takes for made
            for (int i = 0; schemas.Count == 0 && !File.Exists(dbPath) && i < 1200; i++) Thread.Sleep(100);
            if (schemas.Count == 0 && !File.Exists(dbPath))
            {
                Console.Error.WriteLine("the store {0} does not exist; start the application-server stand-in first", dbPath);
                return 1;
            }
            TcpListener listener;
            try { listener = Start(port, dbPath, schemas); }
            catch (Mono.Data.Sqlite.SqliteException ex)
            {
                Console.Error.WriteLine("the store {0} can't take schema.sql (are the application server's tables there?): {1}", dbPath, ex.Message);
                return 1;
            }
            Console.WriteLine("SQL Server stand-in on 127.0.0.1:{0}, store {1}", ((IPEndPoint)listener.LocalEndpoint).Port, dbPath);
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        /// <summary>
        /// Applies the schema files (the given ones, then schema.sql), loads procedures.sql and serves
        /// connections on a background thread. Port 0 takes a free port (see the listener's LocalEndpoint).
        /// </summary>
        public static TcpListener Start(int port, string dbPath, IEnumerable<string> schemas)
        {
            string home = Path.GetDirectoryName(new Uri(typeof(Program).Assembly.CodeBase).LocalPath);
            var all = new List<string>(schemas);
            all.Add(Path.Combine(home, "schema.sql"));
            foreach (string schema in all) Store.ApplySchema(dbPath, schema);
            var procedures = Procedure.Load(Path.Combine(home, "procedures.sql"));

            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            var accept = new Thread(() =>
            {
                while (true)
                {
                    TcpClient client;
                    try { client = listener.AcceptTcpClient(); }
                    catch (Exception) { return; }
                    new Thread(() => Serve(client, dbPath, procedures)) { IsBackground = true }.Start();
                }
            }) { IsBackground = true };
            accept.Start();
            return listener;
        }

        static void Serve(TcpClient client, string dbPath, Dictionary<string, Procedure> procedures)
        {
            try
            {
                Store store = null;
                using (client)
                using (var stream = client.GetStream())
                try
                {
                    client.NoDelay = true;
                    var reader = new TdsReader(stream);
                    var w = new TdsWriter(stream);
                    byte type;
                    byte[] payload;
                    while (reader.ReadMessage(out type, out payload))
                    {
                        switch (type)
                        {
                            case PacketType.PreLogin:
                                PreLogin(w);
                                break;
                            case PacketType.Login7:
                                var login = Login.Parse(payload);
                                store = new Store(DatabasePath(dbPath, login.Database), procedures);
                                if (login.PacketSize >= 512 && login.PacketSize <= 32767) w.PacketSize = login.PacketSize;
                                w.EnvChange(1, string.IsNullOrEmpty(login.Database) ? "master" : login.Database, "master");
                                w.EnvChangeCollation();
                                w.EnvChange(2, "us_english", "");
                                w.LoginAck("Microsoft SQL Server");
                                w.EnvChange(4, w.PacketSize.ToString(), w.PacketSize.ToString());
                                w.Done(0xFD, 0, 0);
                                w.Flush(PacketType.Reply);
                                break;
                            case PacketType.SqlBatch:
                                Run(w, () => store.ExecuteBatch(SqlBatch.Parse(payload), w), 0xFD, null);
                                break;
                            case PacketType.Rpc:
                                RpcRequest rpc = null;
                                Run(w, () => { rpc = RpcRequest.Parse(payload); store.ExecuteProcedure(rpc, w); }, 0xFE, () => rpc == null ? null : rpc.ProcName);
                                break;
                            case PacketType.Attention:
                                w.Done(0xFD, TdsWriter.DoneAttention, 0);
                                w.Flush(PacketType.Reply);
                                break;
                            case PacketType.TransactionManager:
                                w.Done(0xFD, 0, 0);
                                w.Flush(PacketType.Reply);
                                break;
                            default:
                                return;
                        }
                    }
                }
                finally
                {
                    if (store != null) store.Dispose();
                }
            }
            catch (IOException) { }
            catch (Exception ex) { Console.Error.WriteLine(ex); }
        }

        static readonly HashSet<string> created = new HashSet<string>();

        /// <summary>The store of a database: the file of its name beside the store (a database the application
        /// server created, given this stand-in's tables on first use), else the store itself.</summary>
        static string DatabasePath(string dbPath, string database)
        {
            string file = string.IsNullOrEmpty(database) ? dbPath : Path.Combine(Path.GetDirectoryName(Path.GetFullPath(dbPath)), database + ".db");
            if (!File.Exists(file)) return dbPath;
            lock (created)
                if (created.Add(Path.GetFullPath(file)) && Path.GetFullPath(file) != Path.GetFullPath(dbPath))
                    Store.ApplySchema(file, Path.Combine(Path.GetDirectoryName(new Uri(typeof(Program).Assembly.CodeBase).LocalPath), "schema.sql"));
            return file;
        }

        /// <summary>Runs a request; a failure becomes an ERROR token (severity 16) in place of any partial result.</summary>
        static void Run(TdsWriter w, Action action, byte doneToken, Func<string> procName)
        {
            long mark = w.Mark;
            try
            {
                action();
            }
            catch (Exception ex)
            {
                w.Rewind(mark);
                int number = 50000;
                var pe = ex as ProcedureException;
                if (pe != null) number = pe.Number;
                else if (ex is Mono.Data.Sqlite.SqliteException && ex.Message.IndexOf("constraint", StringComparison.OrdinalIgnoreCase) >= 0) number = 2627;
                else Console.Error.WriteLine(ex);
                string message = pe != null ? pe.Message : ex.Message.Replace("\r", "").Replace("\n", " ");
                w.Error(number, 1, 16, message, procName == null ? null : procName());
                w.Done(doneToken, TdsWriter.DoneError, 0);
            }
            w.Flush(PacketType.Reply);
        }

        /// <summary>Pre-login answer: version, encryption not supported, no instance, no MARS.</summary>
        static void PreLogin(TdsWriter w)
        {
            // option table: token, offset (big-endian), length (big-endian); then the data
            byte[] tokens = { 0, 1, 2, 4 };
            byte[][] options =
            {
                new byte[] { 11, 0, 0, 0, 0, 0 }, // VERSION 11.0.0.0
                new byte[] { 2 },                 // ENCRYPTION: ENCRYPT_NOT_SUP
                new byte[] { 0 },                 // INSTOPT
                new byte[] { 0 },                 // MARS off
            };
            int offset = options.Length * 5 + 1;
            for (int i = 0; i < options.Length; i++)
            {
                w.Byte(tokens[i]);
                w.Byte((byte)(offset >> 8)); w.Byte((byte)offset);
                w.Byte(0); w.Byte((byte)options[i].Length);
                offset += options[i].Length;
            }
            w.Byte(0xFF);
            foreach (var o in options) w.Bytes(o);
            w.Flush(PacketType.Reply);
        }
    }
}
