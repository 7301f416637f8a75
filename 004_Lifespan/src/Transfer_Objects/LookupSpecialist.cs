using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Lookup - Specialist Surveys - 2].
    /// </summary>
    public class LookupSpecialist
    {
        // Properties: the document form binds its combo to these by name (DisplayMember/ValueMember).
        public int SpecialistCode { get; set; }
        public string Specialist { get; set; }
        public short MenuOrder;
        public bool Default;
        public bool NotSpecialist;
    }
}
