// Stands in for Microsoft SQL Server: listens on loopback and speaks TDS to System.Data.SqlClient, keeping each
// catalog in an SQLite file <data>/<catalog>.db, created on first use from the schema script(s).
//   mono SqlServerStandIn.exe --port 14330 --data /path/to/folder [--schema [GLOB=]script.sql]... [--catalog NAME]... [--verbose]
// --catalog creates that catalog (running its schema script) before listening, so a long script does not delay a login.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text.RegularExpressions;
using System.Threading;

namespace SqlServerStandIn
{
    public class Server
    {
        public string Name = "SQLSTANDIN", DataDir;
        public bool Verbose;
        public readonly List<KeyValuePair<string, string>> Scripts = new List<KeyValuePair<string, string>>();
        readonly object createLock = new object();
        readonly List<SqliteDb> keepers = new List<SqliteDb>(); // one idle connection per catalog keeps its WAL file in place

        public string PathOf(string catalog)
        {
            foreach (var c in Path.GetInvalidFileNameChars()) catalog = catalog.Replace(c, '_');
            return Path.Combine(DataDir, catalog.ToLowerInvariant() + ".db");
        }

        /// <summary>The catalog a data file was created for (its name as first given, kept in a side file).</summary>
        public string CatalogName(string file) { var n = file + ".name"; return File.Exists(n) ? File.ReadAllText(n) : null; }

        public static bool Glob(string pattern, string name)
            => Regex.IsMatch(name, "^" + Regex.Escape(pattern).Replace("\\*", ".*").Replace("\\?", ".") + "$", RegexOptions.IgnoreCase);

        /// <summary>Creates the catalog's file on first use and runs the schema script chosen for it.</summary>
        public void EnsureCatalog(string catalog)
        {
            string path = PathOf(catalog);
            lock (createLock)
            {
                if (File.Exists(path)) { if (!keepers.Any(k => k.Path == path)) keepers.Add(new SqliteDb(path)); return; }
                string tmp = path + ".new";
                File.Delete(tmp);
                using (var s = new Session(this))
                {
                    s.Open(tmp, catalog);
                    bool system = new[] { "master", "tempdb", "model", "msdb" }.Contains(catalog.ToLowerInvariant());
                    var script = system ? null : Scripts.FirstOrDefault(x => Glob(x.Key, catalog)).Value;
                    if (script != null) s.RunScript(File.ReadAllText(script), catalog);
                }
                File.WriteAllText(path + ".name", catalog);
                File.Move(tmp, path);
                keepers.Add(new SqliteDb(path));
            }
        }

        public static int Main(string[] args)
        {
            var srv = new Server(); int port = 1433; string bind = "127.0.0.1"; var precreate = new List<string>();
            for (int i = 0; i < args.Length; i++)
            {
                switch (args[i])
                {
                    case "--port": port = int.Parse(args[++i]); break;
                    case "--data": srv.DataDir = Path.GetFullPath(args[++i]); break;
                    case "--bind": bind = args[++i]; break;
                    case "--verbose": srv.Verbose = true; break;
                    case "--catalog": precreate.Add(args[++i]); break;
                    case "--schema":
                        {
                            string a = args[++i]; int eq = a.IndexOf('=');
                            srv.Scripts.Add(eq > 0 && !File.Exists(a) ? new KeyValuePair<string, string>(a.Substring(0, eq), a.Substring(eq + 1)) : new KeyValuePair<string, string>("*", a));
                            break;
                        }
                    default: Console.Error.WriteLine("usage: SqlServerStandIn --port N --data DIR [--schema [GLOB=]FILE.sql]... [--catalog NAME]... [--bind 127.0.0.1] [--verbose]"); return 2;
                }
            }
            if (srv.DataDir == null) { Console.Error.WriteLine("--data is required"); return 2; }
            Directory.CreateDirectory(srv.DataDir);
            foreach (var c in precreate) srv.EnsureCatalog(c);
            var listener = new TcpListener(IPAddress.Parse(bind), port);
            listener.Start();
            Console.WriteLine("listening on " + bind + ":" + ((IPEndPoint)listener.LocalEndpoint).Port);
            Console.Out.Flush();
            while (true)
            {
                var c = listener.AcceptTcpClient();
                c.NoDelay = true;
                new Thread(() => new TdsConnection(c, srv).Run()) { IsBackground = true }.Start();
            }
        }
    }
}
