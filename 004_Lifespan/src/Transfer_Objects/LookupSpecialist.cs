using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Lookup - Specialist Surveys - 2].
    /// </summary>
    public class LookupSpecialist
    {
        public int SpecialistCode;
        public string Specialist;
        public short MenuOrder;
        public bool Default;
        public bool NotSpecialist;
    }
}
