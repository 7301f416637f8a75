using System;

namespace Lifespan.Transfer_Objects {
    /// <summary>
    /// One line of work sent to the project-management service for a property: where it is, what
    /// the work is, its cost and dates. ExternalReference ties it back to the maintenance record.
    /// </summary>
    public class Programme {
        public string UPRN;
        public string Address1;
        public string Address2;
        public string Town;
        public string County;
        public string Postcode;
        public string Block;
        public string Estate;
        public string District;
        public string Work;
        public double Cost;
        public string ExternalReference;
        public DateTime StartDate;
        public DateTime? InstallationDate;
        public double? ActualCost;
    }
}
