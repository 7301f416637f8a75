using System;
using System.Collections.Generic;

namespace Lifespan.Transfer_Objects
{
    /// <summary>The projects of a project management user.</summary>
    [Serializable]
    public class ProjectCollection : List<Project>
    {
    }
}
