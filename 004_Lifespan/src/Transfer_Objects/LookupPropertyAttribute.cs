/*
 * Holds one lookup row describing a property attribute, with its code, name, menu position,
 * specialist code and five mandatory flags, as plain fields.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Lookup - Property - Attributes].
    /// </summary>
    public class LookupPropertyAttribute
    {
        public int AttributeCode;
        public string Attribute;
        public short MenuOrder;
        public bool ValueList;
        public int SpecialistCode;
        public bool Mandatory1;
        public bool Mandatory2;
        public bool Mandatory3;
        public bool Mandatory4;
        public bool Mandatory5;
    }
}
