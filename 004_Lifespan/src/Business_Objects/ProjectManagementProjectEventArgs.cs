using System;
using Lifespan.Transfer_Objects;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// This will returns the projects
    /// </summary>
    public class ProjectManagementProjectEventArgs : EventArgs
    {
        /// <summary>
        /// Gets or sets the projects.
        /// </summary>
        /// <value>The projects.</value>
        public ProjectCollection Projects
        {
            // This is null when retrieval failed; Exception is set in that case.
            get;
            set;
        }
        /// <summary>
        /// Gets or sets the exception.
        /// </summary>
        /// <value>The exception.</value>
        public Exception Exception
        {
            // This is set only on failure, so a null value means Projects holds the result.
            get;
            set;
        }
    }
}
