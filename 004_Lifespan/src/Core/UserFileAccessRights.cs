using System;
using System.IO;

namespace Lifespan.Core
{
    /// <summary>
    /// Whether this user can write a file: an existing file is opened for writing (and closed
    /// unchanged); for a file not there yet a scratch file is created and removed in its folder.
    /// </summary>
    public class UserFileAccessRights
    {
        private string path;

        public UserFileAccessRights(string path)
        {
            this.path = path;
        }

        public bool canWrite()
        {
            try
            {
                if (File.Exists(path))
                {
                    using (new FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)) { }
                }
                else
                {
                    string scratch = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(path)), Guid.NewGuid().ToString("N") + ".tmp");
                    using (new FileStream(scratch, FileMode.CreateNew, FileAccess.Write, FileShare.None, 1, FileOptions.DeleteOnClose)) { }
                }
                return true;
            }
            catch (UnauthorizedAccessException)
            {
                return false;
            }
            catch (IOException)
            {
                return false;
            }
        }
    }
}
