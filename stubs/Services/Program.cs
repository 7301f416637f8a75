// Stand-in for the remote SOAP services that Lifespan's proxies call: the UPRN (address gazetteer)
// lookup, the Lifesurvey file transfer service, error reporting, and the RdSAP 2005 and RdSAP 2009
// transfer services. One HTTP listener on loopback serves them all, one path each:
//   /GovernmentUPRNLookup  /LifesurveyTransferService  /ErrorReporting  /RdSAP2005  /RdSAP2009
// and GET /Reports/<file> for the certificates RdSAP2005_Improvement_EPCReport makes; it also stands
// in for the Lifespan SAP web site's product database (GET /ProductDatabase, ProductDatabase.cs) and
// for the register of lodged certificates (GET .../RetrieveReport.aspx?rrn=, LodgedReports.cs).
// Usage: mono LifespanServices.exe PORT DATAFOLDER "SQL SERVER CONNECTION STRING"
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Threading;

namespace LifespanServices
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length < 3 || !int.TryParse(args[0], out int port))
            {
                Console.Error.WriteLine("Usage: LifespanServices PORT DATAFOLDER CONNECTIONSTRING");
                return 2;
            }
            string data = Path.GetFullPath(args[1]);
            Directory.CreateDirectory(data);
            string connectionString = args[2];

            var services = new Dictionary<string, SoapService>(StringComparer.OrdinalIgnoreCase)
            {
                ["/GovernmentUPRNLookup"] = new SoapService("http://uprnlookup.example/", new UprnLookup(connectionString)),
                ["/LifesurveyTransferService"] = new SoapService("http://lifesurvey.example/TransferService/", new LifesurveyTransfer(Path.Combine(data, "Lifesurvey"))),
                ["/ErrorReporting"] = new SoapService("http://errorreporting.example/", new ErrorReporting(Path.Combine(data, "ErrorReports"))),
                ["/RdSAP2005"] = new SoapService("http://sap-transfer.example/PPC/WebService/TransferData_Energy", new RdSAP2005(connectionString, Path.Combine(data, "RdSAP2005"))),
                ["/RdSAP2009"] = new SoapService("http://energyservice.example/PPC/WebService/TransferData_Energy", new RdSAP2009(Path.Combine(data, "RdSAP2009"))),
            };
            string reports = Path.Combine(data, "RdSAP2005", "Reports");
            var productDatabase = new ProductDatabase(Path.Combine(data, "ProductDatabase"));
            var lodgedReports = new LodgedReports(connectionString);

            var listener = new HttpListener();
            listener.Prefixes.Add("http://localhost:" + port + "/");
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            Console.WriteLine("Listening on http://localhost:" + port + "/ (data in " + data + ")");
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                ThreadPool.QueueUserWorkItem(_ => Handle(context, services, reports, productDatabase, lodgedReports));
            }
        }

        static void Handle(HttpListenerContext context, Dictionary<string, SoapService> services, string reports, ProductDatabase productDatabase, LodgedReports lodgedReports)
        {
            HttpListenerResponse response = context.Response;
            try
            {
                string path = context.Request.Url.AbsolutePath.TrimEnd('/');
                if (context.Request.HttpMethod == "POST" && services.TryGetValue(path, out SoapService service))
                {
                    service.Handle(context);
                }
                else if (context.Request.HttpMethod == "GET" && path.StartsWith("/Reports/", StringComparison.OrdinalIgnoreCase)
                    && File.Exists(Path.Combine(reports, Path.GetFileName(path))))
                {
                    byte[] file = File.ReadAllBytes(Path.Combine(reports, Path.GetFileName(path)));
                    response.ContentType = "application/pdf";
                    response.ContentLength64 = file.Length;
                    response.OutputStream.Write(file, 0, file.Length);
                }
                else if (context.Request.HttpMethod == "GET" && path.Equals("/ProductDatabase", StringComparison.OrdinalIgnoreCase))
                {
                    productDatabase.Handle(response);
                }
                else if (context.Request.HttpMethod == "GET" && path.EndsWith("/RetrieveReport.aspx", StringComparison.OrdinalIgnoreCase))
                {
                    lodgedReports.Handle(context);
                }
                else
                {
                    response.StatusCode = 404;
                }
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex);
                try { response.StatusCode = 500; } catch (InvalidOperationException) { }
            }
            finally
            {
                try { response.Close(); } catch (Exception) { }
            }
            Console.WriteLine(DateTime.Now.ToString("HH:mm:ss") + " " + context.Request.HttpMethod + " " + context.Request.Url.AbsolutePath + " " + response.StatusCode);
        }
    }
}
