using System.IO;

namespace Lifespan.Data_Access_Objects
{
    public partial class LifesurveyDataProvider
    {
        /// <summary>
        /// Starts the named local database (surveys or lsEPC) empty, so that the copy which follows
        /// creates its tables afresh.
        /// </summary>
        private void InitialiseSDF(string DatabaseName)
        {
            string file = Path.Combine(this.LocalPath, DatabaseName + ".sdf");
            if (File.Exists(file)) File.Delete(file);
        }
    }
}
