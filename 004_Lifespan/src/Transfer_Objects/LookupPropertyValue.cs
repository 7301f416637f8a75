using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Lookup - Property - Values].
    /// </summary>
    public class LookupPropertyValue
    {
        public int ValueCode;
        public int AttributeCode;
        public short MenuOrder;
        public string Value;
    }
}
