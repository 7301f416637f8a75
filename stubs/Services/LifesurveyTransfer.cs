// Part of the stand-in for the remote SOAP services (see Program.cs): the Lifesurvey transfer
// service, which passes survey files between a company (Lifespan) and its surveyors (DEA users).
// Data folder layout:
//   users.txt                          one user a line: company|dea <TAB> company name <TAB> user <TAB> password
//   ToSurveyor/<surveyor>/<file>       sent by the company (LifespanUploadRequest), waiting for the surveyor
//   ToCompany/<company>/<file>         sent by surveyors, waiting for the company
// A download request gives a transfer id; GetFileSize/DownloadChunk read through it and
// DownloadComplete removes the file, which is then no longer outstanding.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace LifespanServices
{
    class LifesurveyTransfer
    {
        readonly string folder;
        readonly Dictionary<string, string> transfers = new Dictionary<string, string>();

        public LifesurveyTransfer(string folder)
        {
            this.folder = folder;
            Directory.CreateDirectory(folder);
        }

        class User { public string Kind, Company, Name, Password; }

        List<User> Users()
        {
            string file = Path.Combine(folder, "users.txt");
            if (!File.Exists(file))
                return new List<User>();
            return File.ReadAllLines(file).Select(l => l.Split('\t')).Where(f => f.Length >= 4)
                .Select(f => new User { Kind = f[0].Trim().ToLowerInvariant(), Company = f[1].Trim(), Name = f[2].Trim(), Password = f[3] }).ToList();
        }

        User Find(string kind, string username, string password)
        {
            return Users().FirstOrDefault(u => u.Kind == kind && string.Equals(u.Name, username, StringComparison.OrdinalIgnoreCase) && u.Password == password);
        }

        User Login(string kind, string username, string password)
        {
            return Find(kind, username, password) ?? throw new UnauthorizedAccessException("Invalid user name or password.");
        }

        static string Safe(string name)
        {
            name = Path.GetFileName(name ?? "");
            if (name.Length == 0 || name == "." || name == "..")
                throw new ArgumentException("Invalid file name.");
            return name;
        }

        static string[] Files(string dir)
        {
            return Directory.Exists(dir) ? Directory.GetFiles(dir).Select(Path.GetFileName).OrderBy(n => n).ToArray() : new string[0];
        }

        string Open(string path)
        {
            if (!File.Exists(path))
                throw new FileNotFoundException("No such file is waiting: " + Path.GetFileName(path));
            string id = Guid.NewGuid().ToString();
            lock (transfers) transfers[id] = path;
            return id;
        }

        string Transfer(string transferId)
        {
            lock (transfers)
            {
                if (transferId != null && transfers.TryGetValue(transferId, out string path))
                    return path;
            }
            throw new ArgumentException("Unknown transfer id.");
        }

        public bool AuthenticateCompanyUser(string username, string password) => Find("company", username, password) != null;

        public bool AuthenticateDeaUser(string username, string password) => Find("dea", username, password) != null;

        public byte[] DownloadChunk(string transferId, long offset, int bufferSize)
        {
            using (var stream = new FileStream(Transfer(transferId), FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                if (offset >= stream.Length || bufferSize <= 0)
                    return new byte[0];
                stream.Position = offset;
                byte[] buffer = new byte[Math.Min(Math.Min(bufferSize, SoapService.MaxRequestLength), stream.Length - offset)];
                int read = 0;
                while (read < buffer.Length)
                    read += stream.Read(buffer, read, buffer.Length - read);
                return buffer;
            }
        }

        public void DownloadComplete(string transferId)
        {
            string path = Transfer(transferId);
            lock (transfers) transfers.Remove(transferId);
            File.Delete(path);
        }

        public long GetFileSize(string transferId) => new FileInfo(Transfer(transferId)).Length;

        public int GetMaxRequestLength() => SoapService.MaxRequestLength;

        public string HelloWorld() => "Hello World";

        public string LifespanDownloadRequest(string username, string password, string fileName)
        {
            User user = Login("company", username, password);
            return Open(Path.Combine(folder, "ToCompany", Safe(user.Company), Safe(fileName)));
        }

        public string[] LifespanRequestAllOutstandingUploads(string username, string password)
        {
            User user = Login("company", username, password);
            return Files(Path.Combine(folder, "ToCompany", Safe(user.Company)));
        }

        public string[] LifespanRequestAllUsers(string username, string password)
        {
            Login("company", username, password);
            return Users().Where(u => u.Kind == "dea").Select(u => u.Name).OrderBy(n => n).ToArray();
        }

        public string[] LifespanRequestCompanyOutstandingUploads(string username, string password)
        {
            return LifespanRequestCompanyUsers(username, password)
                .SelectMany(s => Files(Path.Combine(folder, "ToSurveyor", Safe(s))).Select(f => s + "/" + f)).ToArray();
        }

        public string[] LifespanRequestCompanyUsers(string username, string password)
        {
            User user = Login("company", username, password);
            return Users().Where(u => u.Kind == "dea" && string.Equals(u.Company, user.Company, StringComparison.OrdinalIgnoreCase))
                .Select(u => u.Name).OrderBy(n => n).ToArray();
        }

        public bool LifespanUploadRequest(string username, string password, string surveyor, string fileName, byte[] buffer, long offset)
        {
            Login("company", username, password);
            if (!Users().Any(u => u.Kind == "dea" && string.Equals(u.Name, surveyor, StringComparison.OrdinalIgnoreCase)))
                throw new ArgumentException("Unknown surveyor " + surveyor + ".");
            string dir = Path.Combine(folder, "ToSurveyor", Safe(surveyor));
            Directory.CreateDirectory(dir);
            using (var stream = new FileStream(Path.Combine(dir, Safe(fileName)), offset == 0 ? FileMode.Create : FileMode.OpenOrCreate, FileAccess.Write))
            {
                if (offset > stream.Length)
                    throw new ArgumentException("Offset " + offset + " is past the end of the file (" + stream.Length + ").");
                stream.Position = offset;
                if (buffer != null)
                    stream.Write(buffer, 0, buffer.Length);
            }
            return true;
        }

        public string SurveyorDownloadRequest(string username, string password, string fileName)
        {
            User user = Login("dea", username, password);
            return Open(Path.Combine(folder, "ToSurveyor", Safe(user.Name), Safe(fileName)));
        }

        public string[] SurveyorRequestAllOutstandingUploads(string username, string password)
        {
            User user = Login("dea", username, password);
            return Files(Path.Combine(folder, "ToSurveyor", Safe(user.Name)));
        }
    }
}
