// Stand-in for the project-management REST service that Lifespan's project-management screens call
// (CustomReports_ProjectManagement, ProjectManagementProject). Listens on loopback, asks for Basic
// credentials and answers from a data folder:
//   users.xml                 <Users><User><Name/><Password/><UserID/></User>...</Users>
//   projects-{UserID}.xml     <ProjectCollection><Project><ProjectID/><Name/></Project>...</ProjectCollection>
//   programmes/{ProjectID}/   each POSTed programme collection, stored as received; a work counts as
//                             completed once its Programme element carries an InstallationDate
// GET  {base}/User/              -> <ProjectManagementUser><UserID>n</UserID></ProjectManagementUser>
// GET  {base}/Project/?pmid=n    -> the user's projects (only the signed-in user's own)
// POST {base}/Programme/{id}     -> stores the body for a project of the signed-in user
// GET  {base}/Programme/{id}[?completed=true] -> the project's stored works (only completed ones)
// Usage: ProjectManagementService PORT DATAFOLDER
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

namespace ProjectManagementService
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length < 2)
            {
                Console.Error.WriteLine("usage: ProjectManagementService PORT DATAFOLDER");
                return 2;
            }
            string data = Path.GetFullPath(args[1]);
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + int.Parse(args[0]) + "/");
            listener.Prefixes.Add("http://localhost:" + int.Parse(args[0]) + "/");
            listener.AuthenticationSchemes = AuthenticationSchemes.Basic;
            listener.Start();
            Console.WriteLine("listening on 127.0.0.1:" + args[0]);
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                try
                {
                    Handle(context, data);
                }
                catch (Exception ex)
                {
                    Reply(context, 500, "<Error>" + SecurityElement(ex.Message) + "</Error>");
                }
            }
        }

        private static string SecurityElement(string s)
        {
            return System.Security.SecurityElement.Escape(s);
        }

        /// <summary>The signed-in user's ID, or null when the name and password match no user.</summary>
        public static string UserID(string data, string name, string password)
        {
            string file = Path.Combine(data, "users.xml");
            if (!File.Exists(file))
                return null;
            XElement user = XDocument.Load(file).Root.Elements("User")
                .FirstOrDefault(u => (string)u.Element("Name") == name && (string)u.Element("Password") == password);
            return user == null ? null : (string)user.Element("UserID");
        }

        public static void Handle(HttpListenerContext context, string data)
        {
            HttpListenerBasicIdentity identity = context.User == null ? null : context.User.Identity as HttpListenerBasicIdentity;
            string userID = identity == null ? null : UserID(data, identity.Name, identity.Password);
            if (userID == null)
            {
                Reply(context, 401, "<Error>Unknown user name or password</Error>");
                return;
            }
            string[] segments = context.Request.Url.AbsolutePath.Trim('/').Split('/');
            string resource = segments.Length > 0 ? segments[segments.Length - (segments.Length > 1 && context.Request.HttpMethod == "POST" ? 2 : 1)] : string.Empty;
            string projectsFile = Path.Combine(data, "projects-" + userID + ".xml");

            if (context.Request.HttpMethod == "GET" && resource.Equals("User", StringComparison.OrdinalIgnoreCase))
            {
                Reply(context, 200, "<ProjectManagementUser><UserID>" + SecurityElement(userID) + "</UserID></ProjectManagementUser>");
            }
            else if (context.Request.HttpMethod == "GET" && resource.Equals("Project", StringComparison.OrdinalIgnoreCase))
            {
                if (context.Request.QueryString["pmid"] != userID)
                    Reply(context, 403, "<Error>Projects of another user</Error>");
                else
                    Reply(context, 200, File.Exists(projectsFile) ? XDocument.Load(projectsFile).Root.ToString(SaveOptions.DisableFormatting) : "<ProjectCollection />");
            }
            else if (context.Request.HttpMethod == "GET" && segments.Length > 1 && segments[segments.Length - 2].Equals("Programme", StringComparison.OrdinalIgnoreCase))
            {
                string projectID = segments[segments.Length - 1];
                if (!OwnProject(projectsFile, projectID))
                {
                    Reply(context, 404, "<Error>No such project</Error>");
                    return;
                }
                bool completedOnly = string.Equals(context.Request.QueryString["completed"], "true", StringComparison.OrdinalIgnoreCase);
                XElement result = new XElement("ArrayOfProgramme");
                string folder = Path.Combine(data, "programmes", projectID);
                if (Directory.Exists(folder))
                {
                    foreach (string file in Directory.GetFiles(folder, "*.xml").OrderBy(f => f))
                    {
                        XElement root = XDocument.Load(file).Root;
                        result.Name = root.Name;
                        foreach (XElement programme in root.Elements().Where(e => e.Name.LocalName == "Programme"))
                        {
                            XElement installed = programme.Elements().FirstOrDefault(e => e.Name.LocalName == "InstallationDate");
                            bool completed = installed != null && !string.IsNullOrEmpty(installed.Value);
                            if (completed || !completedOnly)
                                result.Add(programme);
                        }
                    }
                }
                Reply(context, 200, result.ToString(SaveOptions.DisableFormatting));
            }
            else if (context.Request.HttpMethod == "POST" && resource.Equals("Programme", StringComparison.OrdinalIgnoreCase))
            {
                string projectID = segments[segments.Length - 1];
                if (!OwnProject(projectsFile, projectID))
                {
                    Reply(context, 404, "<Error>No such project</Error>");
                    return;
                }
                XDocument body;
                using (StreamReader reader = new StreamReader(context.Request.InputStream, Encoding.UTF8))
                    body = XDocument.Parse(reader.ReadToEnd());
                string folder = Path.Combine(data, "programmes", projectID);
                Directory.CreateDirectory(folder);
                body.Save(Path.Combine(folder, DateTime.UtcNow.Ticks + ".xml"));
                Reply(context, 200, string.Empty);
            }
            else
            {
                Reply(context, 404, "<Error>Not found</Error>");
            }
        }

        private static bool OwnProject(string projectsFile, string projectID)
        {
            return File.Exists(projectsFile) && XDocument.Load(projectsFile).Root.Elements("Project").Any(p => (string)p.Element("ProjectID") == projectID);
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
