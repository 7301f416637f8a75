/*
 * Starts a local SQL Server-compatible server process for tests, with one process and one
 * temporary data folder per instance. It looks for the project by walking up from the test
 * assembly, builds it only when the exe is missing, then runs it under mono on a free loopback
 * port with the shipped schema script. The constructor blocks until the process reports that it is
 * listening, and Dispose kills it and removes the folder.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using Lifespan.Common;
using Xunit;

namespace LifespanTests
{
    /// <summary>Starts the SQL Server stand-in (stubs/SqlServer, built beforehand) on a free loopback port with a temp data folder.</summary>
    public class StandInServer : IDisposable
    {
        readonly Process process;
        readonly string folder = Path.Combine(Path.GetTempPath(), "lsdb-" + Guid.NewGuid().ToString("N"));
        public readonly string ConnectionString;

        /// <summary>With the schema script shipped (a path from the repository root).</summary>
        protected StandInServer(string shipped)
        {
            Directory.CreateDirectory(folder);
            // The search walks up from the test assembly's folder to the first ancestor that holds
            // stubs/SqlServer, so the tests work from any output depth.
            var dir = new DirectoryInfo(Path.GetDirectoryName(typeof(StandInServer).Assembly.Location));
            while (dir != null && !Directory.Exists(Path.Combine(dir.FullName, "stubs", "SqlServer"))) dir = dir.Parent;
            if (dir == null) throw new DirectoryNotFoundException("stubs/SqlServer");
            string project = Path.Combine(dir.FullName, "stubs", "SqlServer");
            string exe = Path.Combine(project, "bin", "Debug", "net48", "SqlServerStandIn.exe");
            // The build runs only when the exe is absent, and WaitForExit blocks until it
            // finishes.
            if (!File.Exists(exe)) Process.Start(new ProcessStartInfo("dotnet", "build \"" + project + "\"") { UseShellExecute = false }).WaitForExit();
            // Port 0 lets the system choose a free loopback port. The listener is stopped straight
            // away so the server process can bind that port.
            var l = new TcpListener(IPAddress.Loopback, 0); l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port; l.Stop();
            process = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\" --port " + port + " --data \"" + Path.Combine(folder, "data") + "\" --schema \"" + Path.Combine(dir.FullName, shipped) + "\"")
            { UseShellExecute = false, RedirectStandardOutput = true });
            // The first line of standard output has to start with "listening". A closed stream
            // gives null, which counts as empty, and the start fails.
            if (!(process.StandardOutput.ReadLine() ?? "").StartsWith("listening")) throw new Exception("stand-in did not start");
            ConnectionString = "Data Source=127.0.0.1," + port + ";user=lifespan;pwd=x;Initial Catalog=lsTest;Pooling=false;";
        }

        public void Dispose()
        {
            // Kill throws InvalidOperationException when the process has already gone. An
            // IOException from the delete is ignored as well.
            try { process.Kill(); process.WaitForExit(5000); } catch (InvalidOperationException) { }
            try { Directory.Delete(folder, true); } catch (IOException) { }
        }
    }
}
