using System.Collections.Generic;
using System.Xml.Serialization;

namespace Lifespan.Transfer_Objects {
    /// <summary>The project-management service's reply to GET Project/?pmid=: the user's projects.</summary>
    [XmlRoot("ProjectCollection")]
    public class ProjectCollection : List<Project> {
    }
}
