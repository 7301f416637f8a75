using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>The project management service's record of the logged on user.</summary>
    [Serializable]
    public class ProjectManagementUser
    {
        public int UserID;
        public string Username;
    }
}
