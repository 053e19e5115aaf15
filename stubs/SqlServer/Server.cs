// Stand-in for Microsoft SQL Server: a plain server on this machine for the program's SqlClient connections.
// Each database (Initial Catalog) is a SQLite file in the data folder; the schema's T-SQL files are
// loaded into it at first use. Settings are arguments:
//   --port N (14330)  --data DIR (data beside the exe)  --schema DIR (Stock/Database/Schema)
//   --user NAME (sa)  --password TEXT (Stock.2024)  --database NAME (Net)  --run FILE.sql (runs it, e.g. a seed)
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace SqlServer
{
    sealed class Server
    {
        public static readonly string Name = Environment.MachineName;
        public string User = "sa", Password = "Stock.2024", Database = "Net", DataDir, SchemaDir;
        public int Port = 14330;
        readonly Dictionary<string, Catalog> catalogs = new Dictionary<string, Catalog>(StringComparer.OrdinalIgnoreCase);
        int nextSpid = 51;

        static int Main(string[] args)
        {
            SQLitePCL.raw.SetProvider(new SQLitePCL.SQLite3Provider_sqlite3());
            var srv = new Server();
            string exeDir = AppDomain.CurrentDomain.BaseDirectory;
            srv.DataDir = Path.Combine(exeDir, "data");
            srv.SchemaDir = FindUp(exeDir, Path.Combine("Stock", "Database", "Schema"));
            var runs = new List<string>();
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                string v = args[i + 1];
                switch (args[i].TrimStart('-').ToLowerInvariant())
                {
                    case "port": srv.Port = int.Parse(v); break;
                    case "data": srv.DataDir = Path.GetFullPath(v); break;
                    case "schema": srv.SchemaDir = Path.GetFullPath(v); break;
                    case "user": srv.User = v; break;
                    case "password": srv.Password = v; break;
                    case "database": srv.Database = v; break;
                    case "run": runs.Add(v); break;
                    default: Console.Error.WriteLine("unknown setting " + args[i]); return 2;
                }
            }
            Directory.CreateDirectory(srv.DataDir);
            foreach (var file in runs)
            {
                var eng = new Engine(srv, srv.Database, 1);
                try { eng.Execute(File.ReadAllText(file), null); Console.WriteLine("ran " + file); }
                catch (SqlError e) { Console.Error.WriteLine(file + ": error " + e.Number + ": " + e.Message); return 1; }
                catch (Microsoft.Data.Sqlite.SqliteException e) { var m = eng.Map(e); Console.Error.WriteLine(file + ": error " + m.Number + ": " + m.Message); return 1; }
                finally { eng.Dispose(); }
            }
            var listeners = new List<TcpListener> { new TcpListener(IPAddress.Loopback, srv.Port) };
            if (Socket.OSSupportsIPv6) listeners.Add(new TcpListener(IPAddress.IPv6Loopback, srv.Port));
            foreach (var l in listeners.ToList())
                try { l.Start(); } catch (SocketException e) when (l.LocalEndpoint.AddressFamily == AddressFamily.InterNetworkV6) { listeners.Remove(l); }
            Console.WriteLine($"SQL Server stand-in listening on localhost,{srv.Port} (data {srv.DataDir})");
            foreach (var l in listeners) new Thread(() => srv.Accept(l)) { IsBackground = true }.Start();
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        static string FindUp(string dir, string rel)
        {
            for (var d = new DirectoryInfo(dir); d != null; d = d.Parent)
                if (Directory.Exists(Path.Combine(d.FullName, rel))) return Path.Combine(d.FullName, rel);
            return rel;
        }

        void Accept(TcpListener l)
        {
            while (true)
            {
                var c = l.AcceptTcpClient();
                c.NoDelay = true;
                var s = new TdsSession(this, c, Interlocked.Increment(ref nextSpid));
                new Thread(s.Run) { IsBackground = true }.Start();
            }
        }

        // The database of that name, its schema loaded on first use.
        public Catalog Open(string name)
        {
            lock (catalogs)
            {
                if (catalogs.TryGetValue(name, out var c)) return c;
                if (name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0) throw new SqlError(4060, $"Cannot open database \"{name}\" requested by the login. The login failed.", 11);
                c = new Catalog(name, Path.Combine(DataDir, name + ".db"));
                catalogs[name] = c;
                var eng = new Engine(this, name, 0);
                try
                {
                    if (Directory.Exists(SchemaDir))
                        foreach (var f in Directory.GetFiles(SchemaDir, "*.sql").OrderBy(f => f, StringComparer.Ordinal))
                            eng.Execute(File.ReadAllText(f), null);
                    eng.LoadProcedures();
                }
                catch (Exception e) { catalogs.Remove(name); Console.Error.WriteLine("schema: " + e.Message); throw; }
                finally { eng.Dispose(); }
                return c;
            }
        }
    }
}
