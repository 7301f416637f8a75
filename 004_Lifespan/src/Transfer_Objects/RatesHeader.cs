namespace Lifespan.Transfer_Objects {
    
    using System;
    
    
    /// <summary>
    /// Every field added here must also go into the copy constructor and Equals, or clones lose it
    /// and comparisons ignore it. The int fields marked Optional cannot hold null, so an unset code
    /// reads as 0.
    /// </summary>
    public class RatesHeader : System.ICloneable {       
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.String ActionType;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Boolean Default;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 ElementCode;

        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Boolean Marked;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.String Material;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Boolean Mechanical;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 RatesGroupCode;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 RatesHeaderCode;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 RatesItemCode;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 SubelementCode;
        
        public RatesHeader()
        {
        }
        
        /// <summary>
        /// Passing null throws NullReferenceException. ActionType and Material are shared, which is
        /// harmless because strings are immutable.
        /// </summary>
        public RatesHeader(RatesHeader o)
        {
            // Deep copy all values from source object
            ActionType = o.ActionType;
            Default = o.Default;
            ElementCode = o.ElementCode;
            Marked = o.Marked;
            Material = o.Material;
            Mechanical = o.Mechanical;
            RatesGroupCode = o.RatesGroupCode;
            RatesHeaderCode = o.RatesHeaderCode;
            RatesItemCode = o.RatesItemCode;
            SubelementCode = o.SubelementCode;
        }

        /// <summary>
        /// Method to return a copy of this object instance
        /// </summary>
        public object Clone()
        {
            return new RatesHeader(this);
        }

        /// <summary>
        /// Method to compare this object with another
        ///   return true if all fields have equivalent values, otherwise false
        /// </summary>
        public override bool Equals(object obj)
        {
            // A null argument throws rather than returning false, so callers must test for null
            // first.
            if (obj == null) {
                throw new System.NullReferenceException("Object to be compared cannot be null");
            }

            // Attempt cast
            RatesHeader t;
            try {
                // A non-RatesHeader argument makes the cast throw, and the catch turns that into
                // false.
                t = (RatesHeader) obj;
            } catch {
                return false;
            }

            // Check each field for equivalence
            if (this.ActionType != t.ActionType) return false;
            // Default and Marked both take part in equality, so changing either flag makes a
            // record unequal to its earlier clone.
            if (this.Default != t.Default) return false;
            if (this.ElementCode != t.ElementCode) return false;
            if (this.Marked != t.Marked) return false;
            if (this.Material != t.Material) return false;
            if (this.Mechanical != t.Mechanical) return false;
            if (this.RatesGroupCode != t.RatesGroupCode) return false;
            if (this.RatesHeaderCode != t.RatesHeaderCode) return false;
            if (this.RatesItemCode != t.RatesItemCode) return false;
            if (this.SubelementCode != t.SubelementCode) return false;

            return true;
        }

        /// <summary>
        /// Needed to suppress compiler warning.i.e. it is almost always necessary to
        ///   redefine the method of the base class in this case.
        /// </summary>
        public override int GetHashCode()
        {
            // The hash depends on the instance, not on the compared fields.
            return (base.GetHashCode());
        }
    }
}
