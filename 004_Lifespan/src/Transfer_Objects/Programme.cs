using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One item of work sent to, or reported back by, the project management service.
    /// ExternalReference ties it to the Lifespan record; InstallationDate and ActualCost are set
    /// once the work is completed.
    /// </summary>
    [Serializable]
    public class Programme
    {
        public string UPRN;
        public string Address1;
        public string Address2;
        public string Town;
        public string County;
        public string Postcode;
        public string District;
        public string Estate;
        public string Block;
        public string Work;
        public string ExternalReference;
        public double Cost;
        public DateTime StartDate;
        public DateTime? InstallationDate;
        public double? ActualCost;
    }
}
