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

        const string Schema = @"CREATE TABLE [dbo].[Lookup - Items] (
  [ItemCode] [int] IDENTITY(1,1) NOT NULL,
  [Item] [nvarchar](50) COLLATE Latin1_General_CI_AS NULL,
  [Cost] [float] NULL,
  [ServiceDate] [datetime] NULL,
  [Active] [bit] NOT NULL DEFAULT ((1)),
  CONSTRAINT [PK_Lookup - Items] PRIMARY KEY CLUSTERED ([ItemCode] ASC)) ON [PRIMARY]
GO
INSERT INTO [dbo].[Lookup - Items] ([Item], [Cost], [ServiceDate]) VALUES ('Boiler', 1200, '2020-01-14'), ('Roof', 5000.5, '2021-06-30')
GO
CREATE FUNCTION dbo.fnLabel(@item nvarchar(50), @cost float) RETURNS nvarchar(100) AS BEGIN RETURN (ISNULL(@item, '') + ' - ' + convert(varchar, @cost)) END
GO
CREATE PROCEDURE dbo.p_add_item @item nvarchar(50), @cost float = 10 AS BEGIN
  INSERT INTO [Lookup - Items] ([Item], [Cost]) VALUES (@item, @cost)
END
";

        public StandInServer() : this(null) { }

        /// <summary>With the program's own schema (004_Lifespan/src/Database) when shipped is set.</summary>
        protected StandInServer(string shipped)
        {
            Directory.CreateDirectory(folder);
            File.WriteAllText(Path.Combine(folder, "schema.sql"), Schema);
            var dir = new DirectoryInfo(Path.GetDirectoryName(typeof(StandInServer).Assembly.Location));
            while (dir != null && !Directory.Exists(Path.Combine(dir.FullName, "stubs", "SqlServer"))) dir = dir.Parent;
            if (dir == null) throw new DirectoryNotFoundException("stubs/SqlServer");
            string project = Path.Combine(dir.FullName, "stubs", "SqlServer");
            string exe = Path.Combine(project, "bin", "Debug", "net48", "SqlServerStandIn.exe");
            if (!File.Exists(exe)) Process.Start(new ProcessStartInfo("dotnet", "build \"" + project + "\"") { UseShellExecute = false }).WaitForExit();
            var l = new TcpListener(IPAddress.Loopback, 0); l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port; l.Stop();
            process = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\" --port " + port + " --data \"" + Path.Combine(folder, "data") + "\" --schema \"" + (shipped == null ? Path.Combine(folder, "schema.sql") : Path.Combine(dir.FullName, shipped)) + "\"")
            { UseShellExecute = false, RedirectStandardOutput = true });
            if (!(process.StandardOutput.ReadLine() ?? "").StartsWith("listening")) throw new Exception("stand-in did not start");
            ConnectionString = "Data Source=127.0.0.1," + port + ";user=lifespan;pwd=x;Initial Catalog=lsTest;Pooling=false;";
        }

        public void Dispose()
        {
            try { process.Kill(); process.WaitForExit(5000); } catch (InvalidOperationException) { }
            try { Directory.Delete(folder, true); } catch (IOException) { }
        }
    }
}
