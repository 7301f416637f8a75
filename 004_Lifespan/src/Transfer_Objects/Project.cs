using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>A project of the project management service.</summary>
    [Serializable]
    public class Project
    {
        public int ProjectID;
        public string Name;

        public override string ToString()
        {
            return Name;
        }
    }
}
