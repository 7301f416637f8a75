// Part of the stand-in for the remote SOAP services (see Program.cs): error reporting. Each
// ApplicationPostJob is recorded as one numbered text file in the data folder; the number is the
// job number returned.
using System;
using System.IO;
using System.Linq;

namespace LifespanServices
{
    class ErrorReporting
    {
        readonly string folder;

        public ErrorReporting(string folder)
        {
            this.folder = folder;
            Directory.CreateDirectory(folder);
        }

        public int ApplicationPostJob(string application, string version, string contactName, string email, string summary, string details)
        {
            lock (this)
            {
                int job = Directory.GetFiles(folder, "*.txt").Select(f => int.TryParse(Path.GetFileNameWithoutExtension(f), out int n) ? n : 0)
                    .DefaultIfEmpty(0).Max() + 1;
                File.WriteAllText(Path.Combine(folder, job + ".txt"),
                    "Job: " + job + "\r\nReceived: " + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "\r\nApplication: " + application + " " + version
                    + "\r\nContact: " + contactName + " <" + email + ">\r\nSummary: " + summary + "\r\n\r\n" + details + "\r\n");
                return job;
            }
        }
    }
}
