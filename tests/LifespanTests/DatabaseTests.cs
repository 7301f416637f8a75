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

    public class DatabaseTests : IClassFixture<StandInServer>
    {
        readonly StandInServer server;
        public DatabaseTests(StandInServer s) { server = s; }

        [Fact]
        public void InsertSelectUpdateDeleteThroughSqlServer()
        {
            using (var db = new SQLServer(server.ConnectionString))
            {
                int code = Convert.ToInt32(db.ExecuteScalar("INSERT INTO [Lookup - Items] ([Item], [Cost], [ServiceDate]) VALUES ('Gutter', 12.5, convert(datetime, '03/02/2022', 103)); SELECT @@IDENTITY;"));
                Assert.True(code > 2);
                DataRow row = db.GetDataRow("select top 1 [Item], [Cost], [ServiceDate], [Active] from [dbo].[Lookup - Items] where [ItemCode] = " + code);
                Assert.Equal("Gutter", row["Item"]);
                Assert.Equal(12.5, row["Cost"]);
                Assert.Equal(new DateTime(2022, 2, 3), row["ServiceDate"]);
                Assert.Equal(true, row["Active"]);
                db.Execute("UPDATE [Lookup - Items] SET [Cost] = 20 WHERE [ItemCode] = " + code);
                Assert.Equal(20.0, db.ExecuteScalar("select Cost from [Lookup - Items] where ItemCode = " + code));
                db.Execute("DELETE FROM [Lookup - Items] WHERE [ItemCode] = " + code);
                Assert.Null(db.GetDataRow("select * from [Lookup - Items] where [ItemCode] = " + code));
            }
        }

        [Fact]
        public void RolledBackTransactionLeavesNoRow()
        {
            using (var db = new SQLServer(server.ConnectionString))
            {
                db.BeginTransaction();
                db.Execute("INSERT INTO [Lookup - Items] ([Item]) VALUES ('Temporary')");
                Assert.Equal(1, db.ExecuteScalar("select count(*) from [Lookup - Items] where [Item] = 'temporary'"));
                db.RollbackTransaction();
                Assert.Equal(0, db.GetDataTable("select * from [Lookup - Items] where [Item] = 'Temporary'").Rows.Count);
            }
        }

        [Fact]
        public void ParametersArriveThroughRpc()
        {
            using (var c = new SqlConnection(server.ConnectionString))
            {
                c.Open();
                var cmd = new SqlCommand("select [Item] from [Lookup - Items] where [Cost] > @min and [ServiceDate] < @before", c);
                cmd.Parameters.AddWithValue("@min", 1000);
                cmd.Parameters.AddWithValue("@before", new DateTime(2021, 1, 1));
                Assert.Equal("Boiler", cmd.ExecuteScalar());
            }
        }

        [Fact]
        public void BadStatementRaisesSqlException()
        {
            using (var db = new SQLServer(server.ConnectionString))
            {
                var e = Assert.Throws<SqlException>(() => db.Execute("select * from [No Such Table]"));
                Assert.Equal(208, e.Number);
            }
        }

        [Fact]
        public void TransactSqlDialectIsTranslated()
        {
            using (var db = new SQLServer(server.ConnectionString))
            {
                DataRow r = db.GetDataRow("select top 1 convert(varchar, [ServiceDate], 103) as D, dbo.fnLabel([Item], [Cost]) as L, [Item] + ' (' + [Item] + ')' as C, " +
                    "ISNULL(null, 5) as N, case when [Cost] > 1 then 'big' else 'small' end AS [Size], datediff(day, [ServiceDate], dateadd(Day, 2, [ServiceDate])) as Days from [Lookup - Items] order by [Cost] desc");
                Assert.Equal("30/06/2021", r["D"]);
                Assert.Equal("Roof - 5000.5", r["L"]);
                Assert.Equal("Roof (Roof)", r["C"]);
                Assert.Equal(2, r["Days"]);
                Assert.Equal("big", r["Size"]);
                db.Execute("IF NOT EXISTS (select [Item] from [Lookup - Items] where [Item] = 'Drain') BEGIN EXEC p_add_item @item = N'Drain' END");
                db.Execute("IF NOT EXISTS (select [Item] from [Lookup - Items] where [Item] = 'Drain') BEGIN EXEC p_add_item @item = N'Drain' END");
                Assert.Equal(1, db.ExecuteScalar("select count(*) from [Lookup - Items] where [Item] = 'Drain'"));
                db.Execute("UPDATE LI SET [Cost] = 11 FROM [Lookup - Items] AS LI WHERE LI.[Item] = 'Drain'");
                Assert.Equal(11.0, db.ExecuteScalar("DECLARE @Events table (Cost float); insert @Events select [Cost] from [Lookup - Items] where [Item] = 'Drain'; select top 1 Cost from @Events"));
            }
        }
    }
}
