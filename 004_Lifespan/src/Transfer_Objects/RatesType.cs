namespace Lifespan.Transfer_Objects {
    
    using System;
    
    
    /// <summary>
    /// Every field added here must also go into the copy constructor and Equals, or clones lose it
    /// and comparisons ignore it.
    /// </summary>
    public class RatesType : System.ICloneable {
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int16 MenuOrder;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 RatesTypeCode;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.String Type;

        public RatesType()
        {
        }
        
        /// <summary>
        /// Passing null throws NullReferenceException. The string field is shared, which is
        /// harmless because strings are immutable.
        /// </summary>
        public RatesType(RatesType o)
        {
            // Deep copy all values from source object
            MenuOrder = o.MenuOrder;
            RatesTypeCode = o.RatesTypeCode;
            Type = o.Type;
        }

        /// <summary>
        /// Method to return a copy of this object instance
        /// </summary>
        public object Clone()
        {
            return new RatesType(this);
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
            RatesType t;
            try {
                // A non-RatesType argument makes the cast throw, and the catch turns that into
                // false.
                t = (RatesType) obj;
            } catch {
                return false;
            }

            // Check each field for equivalence
            if (this.MenuOrder != t.MenuOrder) return false;
            if (this.RatesTypeCode != t.RatesTypeCode) return false;
            if (this.Type != t.Type) return false;

            return true;
        }

        /// <summary>
        /// Needed to suppress compiler warning.i.e. it is almost always necessary to
        ///   redefine the method of the base class in this case.
        /// </summary>
        public override int GetHashCode()
        {
            // The hash depends on the instance, not on MenuOrder, RatesTypeCode or Type.
            return (base.GetHashCode());
        }

        public override string ToString()
        {
            // Display text for lists and combo boxes. It is null when Type was never set.
            return Type;
        }
    }
}
