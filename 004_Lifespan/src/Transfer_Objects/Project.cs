using System;

namespace Lifespan.Transfer_Objects {
    /// <summary>A project of the project-management service, as its Project list returns it.</summary>
    public class Project {
        public int ProjectID { get; set; }
        public string Name { get; set; }

        /// <summary>Shown in the project list.</summary>
        public string FriendlyName {
            get { return Name; }
        }
    }
}
