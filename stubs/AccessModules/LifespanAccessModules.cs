// Stand-in for LifespanAccessModules.ade, the Access project of the legacy modules (Custom Reports,
// Cost Modelling, Component Updating, LifeEnergy SAP 2001) that 004's OpenLifeSpan starts with
// Microsoft Access; neither is here. Like the modules it reads SYSTEM.INI beside it, the file the
// program wrote before starting it, and says which module and which database it was asked for: in a
// window, on its output and in LifespanAccessModules.log beside it.
using System;
using System.IO;
using System.Windows.Forms;

namespace LifespanAccessModules
{
    internal static class Program
    {
        private static void Main()
        {
            // The program starts this file by a path with a backslash before its name.
            string folder = Path.GetDirectoryName(typeof(Program).Assembly.Location.Replace('\\', '/'));
            string[] ini = File.ReadAllLines(Path.Combine(folder, "SYSTEM.INI"));
            string text = string.Format("Asked for the module \"{0}\" on database {1} at {2} (user {3}).",
                Read(ini, "Access Options", "AccessOptionDescription"), Read(ini, "Application Options", "SQLDatabase"),
                Read(ini, "Application Options", "SQLServer"), Read(ini, "Application Options", "SQLUsername"));
            Console.WriteLine(text);
            File.AppendAllText(Path.Combine(folder, "LifespanAccessModules.log"), DateTime.Now.ToString("s") + " " + text + Environment.NewLine);
            if (!string.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")))
                MessageBox.Show(text, "Lifespan Access modules (stand-in)", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        // The key's value in the section, as an INI file is read: names in any case, blanks around them.
        private static string Read(string[] ini, string section, string key)
        {
            bool inSection = false;
            foreach (string line in ini)
            {
                string text = line.Trim();
                int equals = text.IndexOf('=');
                if (text.StartsWith("["))
                    inSection = string.Equals(text.Trim('[', ']').Trim(), section, StringComparison.OrdinalIgnoreCase);
                else if (inSection && equals > 0 && string.Equals(text.Substring(0, equals).Trim(), key, StringComparison.OrdinalIgnoreCase))
                    return text.Substring(equals + 1).Trim();
            }
            return "";
        }
    }
}
