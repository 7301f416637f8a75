// Stand-in for the RdSAP data-transfer (remote editing session) service that Lifespan's RdSAP 9.91
// screen calls (UserControlRdSAP2009_991.BeginWebEditSession, FormRdSAPBrowser). Listens on loopback
// and keeps each session as files in a data folder:
//   {id}.session.xml   <Session><SessionID/><Variant/><PropertyCode/><UPRN/><Mode/><Created/></Session>
//   {id}.data.xml      the RdSAPDataTransfer document last PUT for the session, stored as received
// GET {base}/Session/{variant}?UPRN=&PropertyCode=&Mode=  -> <Session><SessionID>guid</SessionID>...</Session>
// PUT {base}/Session/{variant}/{id}                      -> stores the body (well-formed XML) for a known session
// GET {base}/Session/{variant}/{id}                      -> the session's stored data as XML (what the editor shows)
// With the program's database (CONNECTIONSTRING), a PUT also rates and saves the session's survey
// (Rating.cs) and the session keeps the outcome as {id}.rating.xml.
// Usage: RdSAPDataTransferService PORT DATAFOLDER [CONNECTIONSTRING]
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Xml.Linq;

namespace RdSAPDataTransferService
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length < 2)
            {
                Console.Error.WriteLine("usage: RdSAPDataTransferService PORT DATAFOLDER");
                return 2;
            }
            string data = Path.GetFullPath(args[1]);
            Directory.CreateDirectory(data);
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + int.Parse(args[0]) + "/");
            listener.Prefixes.Add("http://localhost:" + int.Parse(args[0]) + "/");
            listener.Start();
            Console.WriteLine("listening on 127.0.0.1:" + args[0]);
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                try
                {
                    Handle(context, data, args.Length > 2 ? args[2] : null);
                }
                catch (Exception ex)
                {
                    Reply(context, 500, new XElement("Error", ex.Message).ToString());
                }
            }
        }

        public static void Handle(HttpListenerContext context, string data, string connectionString)
        {
            HttpListenerRequest request = context.Request;
            string[] segments = request.Url.AbsolutePath.Trim('/').Split('/');
            int at = Array.FindLastIndex(segments, s => s.Equals("Session", StringComparison.OrdinalIgnoreCase));
            int rest = at < 0 ? -1 : segments.Length - at - 1;
            Console.WriteLine(request.HttpMethod + " " + request.Url.PathAndQuery);

            if (request.HttpMethod == "GET" && rest == 1)
            {
                string id = Guid.NewGuid().ToString();
                XElement session = new XElement("Session",
                    new XElement("SessionID", id),
                    new XElement("Variant", segments[at + 1]),
                    new XElement("PropertyCode", request.QueryString["PropertyCode"] ?? string.Empty),
                    new XElement("UPRN", request.QueryString["UPRN"] ?? string.Empty),
                    new XElement("Mode", request.QueryString["Mode"] ?? string.Empty),
                    new XElement("Created", DateTime.UtcNow.ToString("s")));
                session.Save(Path.Combine(data, id + ".session.xml"));
                Reply(context, 200, session.ToString(SaveOptions.DisableFormatting));
                return;
            }
            if (rest != 2)
            {
                Reply(context, 404, "<Error>Not found</Error>");
                return;
            }
            Guid guid;
            if (!Guid.TryParse(segments[at + 2], out guid) || !File.Exists(Path.Combine(data, guid + ".session.xml")))
            {
                Reply(context, 404, "<Error>No such session</Error>");
                return;
            }
            string dataFile = Path.Combine(data, guid + ".data.xml");
            if (request.HttpMethod == "PUT")
            {
                XDocument body;
                using (StreamReader reader = new StreamReader(request.InputStream, request.ContentEncoding ?? Encoding.UTF8))
                    body = XDocument.Parse(reader.ReadToEnd());
                body.Save(dataFile);
                if (connectionString != null)
                {
                    XElement session = XDocument.Load(Path.Combine(data, guid + ".session.xml")).Root;
                    Rating.RateAndSave(body, session, connectionString).Save(Path.Combine(data, guid + ".rating.xml"));
                }
                Reply(context, 200, string.Empty);
            }
            else if (request.HttpMethod == "GET")
            {
                XElement session = XDocument.Load(Path.Combine(data, guid + ".session.xml")).Root;
                if (File.Exists(dataFile))
                    session.Add(XDocument.Load(dataFile).Root);
                if (File.Exists(Path.Combine(data, guid + ".rating.xml")))
                    session.Add(XDocument.Load(Path.Combine(data, guid + ".rating.xml")).Root);
                Reply(context, 200, session.ToString());
            }
            else
            {
                Reply(context, 405, "<Error>Method not allowed</Error>");
            }
        }

        private static void Reply(HttpListenerContext context, int status, string xml)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(xml);
            context.Response.StatusCode = status;
            context.Response.ContentType = "application/xml";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }
    }
}
