/*
 * Event data holding a Programme and a Success flag, both left unset by the constructor.
 */
using System;
using Lifespan.Transfer_Objects;

namespace Lifespan.Business_Objects
{
    public class ProjectManagementProgrammeEventArgs : EventArgs
    {
        public ProjectManagementProgrammeEventArgs()
        {
            
        }
        public Programme Programme { get; set; }
        public bool Success { get; set; }
    }
}
