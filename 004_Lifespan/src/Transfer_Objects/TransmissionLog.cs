using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of a transmission log: whether a record has been sent to the handheld.
    /// </summary>
    public class TransmissionLog
    {
        public int MaintenanceHeaderCode;
        public int MaintenanceDataCode;
        public int AttributeCode;
        public bool Transmitted;
    }
}
