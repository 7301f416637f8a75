using System;
using System.IO;
using System.Windows.Forms;

namespace Lifespan.Core
{
    /// <summary>
    /// A plain text log in the "Logs" folder beside the program: one file per name, each line
    /// stamped with the time. Each line is appended and the file closed again, so nothing is lost on a crash.
    /// </summary>
    public class LogFile : IDisposable
    {
        private StreamWriter writer;
        public string LogName;
        public string FilePath;

        public LogFile(string logName)
        {
            LogName = logName;
            string folder = Path.Combine(Application.StartupPath, "Logs");
            Directory.CreateDirectory(folder);
            FilePath = Path.Combine(folder, logName + ".log");
        }

        private void Write(string text)
        {
            // Opened for each line, so two logs of the same name (one form calling another) can both write.
            File.AppendAllText(FilePath, String.Format("{0:yyyy-MM-dd HH:mm:ss}  {1}", DateTime.Now, text) + Environment.NewLine);
        }

        public void WriteToLog(string message) { Write(message); }
        public void WriteExceptionToLog(string message) { Write("EXCEPTION: " + message); }
        public void WriteSeparatorToLog() { Write(new string('-', 60)); }
        public void WriteLogSectionHeader(string section) { Write("==== START " + section + " ===="); }
        public void WriteLogSectionFooter(string section) { Write("==== END " + section + " ===="); }
        public void WriteLogFileHeader() { Write("==== " + LogName + " started by " + Environment.UserName + " on " + Environment.MachineName + " ===="); }
        public void WriteSuccessfulLogFileFooter() { Write("==== " + LogName + " completed successfully ===="); }
        public void WriteFatalExceptionLogFileFooter() { Write("==== " + LogName + " stopped by an error ===="); }

        public void Dispose()
        {
            if (writer != null)
            {
                writer.Dispose();
                writer = null;
            }
        }
    }
}
