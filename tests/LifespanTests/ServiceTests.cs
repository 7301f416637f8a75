extern alias services;
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Web.Services.Protocols;
using Lifespan.LifesurveyTransferService;
using Xunit;

namespace LifespanTests
{
    public class ServiceTests
    {
        static TransferService Service()
        {
            var free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            int port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            string data = Path.Combine(Path.GetTempPath(), "svc" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(data, "Lifesurvey"));
            File.WriteAllText(Path.Combine(data, "Lifesurvey", "users.txt"), "company\tAcme\tboss\tpw\ndea\tAcme\tsam\tspw\n");
            new Thread(() => services::LifespanServices.Program.Main(new[] { port.ToString(), data, "" })) { IsBackground = true }.Start();
            var service = new TransferService { Url = "http://localhost:" + port + "/LifesurveyTransferService" };
            for (int i = 0; i < 50; i++)
            {
                try { service.HelloWorld(); break; } catch (WebException) { Thread.Sleep(100); }
            }
            return service;
        }

        [Fact]
        public void SurveyFileSentInChunksReachesTheSurveyorOnce()
        {
            TransferService service = Service();
            byte[] file = Enumerable.Range(0, 10000).Select(i => (byte)i).ToArray();
            Assert.True(service.LifespanUploadRequest("boss", "pw", "sam", "s1.zip", file.Take(6000).ToArray(), 0));
            Assert.True(service.LifespanUploadRequest("boss", "pw", "sam", "s1.zip", file.Skip(6000).ToArray(), 6000));
            Assert.Equal(new[] { "s1.zip" }, service.SurveyorRequestAllOutstandingUploads("sam", "spw"));

            string id = service.SurveyorDownloadRequest("sam", "spw", "s1.zip");
            var received = new MemoryStream();
            while (received.Length < service.GetFileSize(id))
            {
                byte[] chunk = service.DownloadChunk(id, received.Length, 4096);
                received.Write(chunk, 0, chunk.Length);
            }
            service.DownloadComplete(id);
            Assert.Equal(file, received.ToArray());
            Assert.Empty(service.SurveyorRequestAllOutstandingUploads("sam", "spw"));
        }

        [Fact]
        public void WrongPasswordComesBackAsSoapFault()
        {
            TransferService service = Service();
            Assert.False(service.AuthenticateCompanyUser("boss", "wrong"));
            Assert.Throws<SoapException>(() => service.LifespanRequestCompanyUsers("boss", "wrong"));
        }
    }
}
