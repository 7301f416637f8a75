using System;
using System.Collections.Generic;

namespace Lifespan.Transfer_Objects
{
    /// <summary>A list of programme items, as the project management service sends and takes them.</summary>
    [Serializable]
    public class ProgrammeCollection : List<Programme>
    {
    }
}
