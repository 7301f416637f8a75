/*
 * Reads and writes key/value pairs in an INI file through the Win32 profile-string functions in
 * kernel32. The constructor stores the path that every read and write uses. A separate method
 * copies a given file into the Internet cache folder as SYSTEM.INI and returns which path to use.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;
using System.IO;

namespace Lifespan.Common
{
    /// <summary>
    /// Stores or loads data in an INI file
    /// </summary>
    public class IniFile
    {
        /// <summary>
        /// Path handed to every kernel32 call; set only by the constructor.
        /// </summary>
        private string filename;

        [DllImport("kernel32", EntryPoint = "WritePrivateProfileString")]
        private static extern long WritePrivateProfileString(string section, string key, string val, string filePath);

        [DllImport("kernel32", EntryPoint = "GetPrivateProfileString")]
        private static extern int GetPrivateProfileString(string section, string key, string def, StringBuilder retVal, int size, string filePath);

        /// <summary>
        /// Class Constructor simply sets FileName
        /// </summary>
        public IniFile(string file)
        {
            filename = file;

        }

        public string MoveSystemIniFileIfNeeded(string currentlocation)
        {
            try
            {
                string internetTempFolder = Environment.GetFolderPath(Environment.SpecialFolder.InternetCache);
                string newINIFilePath = Path.Combine(internetTempFolder, "SYSTEM.INI");
                // An existing copy is kept rather than overwritten.
                if (!File.Exists(newINIFilePath))
                    File.Copy(currentlocation, newINIFilePath);
                return newINIFilePath;
            }
            catch
            {
                // Any failure while finding the folder or copying falls back to the path passed
                // in.
                return currentlocation;
            }
        }

        /// <summary>
        /// Writes Value to selected Section / Key
        /// </summary>
        public void IniWriteValue(string Section, string Key, string Value)
        {
            WritePrivateProfileString(Section, Key, Value, filename);
        }

        /// <summary>
        /// Read saved Value from Section / Key
        /// </summary>
        public string IniReadValue(string Section, string Key)
        {
            // The buffer holds 1000 characters including the terminator, so longer values come
            // back cut short.
            StringBuilder temp = new StringBuilder(1000);
            GetPrivateProfileString(Section, Key, "", temp, 1000, filename);
            return temp.ToString();
        }
    }
}
