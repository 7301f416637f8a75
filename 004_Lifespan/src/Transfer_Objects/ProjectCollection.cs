using System.Collections.Generic;

namespace Lifespan.Transfer_Objects {
    /// <summary>The project-management service's reply to GET Project/?pmid=: the user's projects.</summary>
    public class ProjectCollection : List<Project> {
    }
}
