namespace Lifespan.Transfer_Objects {
    
    using System;
    
    
    /// <summary>
    /// Every field added here must also go into the copy constructor and Equals, or clones lose it
    /// and comparisons ignore it.
    /// </summary>
    public class RatesGroup : System.ICloneable {
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.String Group;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Boolean Marked;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 RatesGroupCode;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 RatesTypeCode;

        public RatesGroup()
        {
        }
        
        /// <summary>
        /// Passing null throws NullReferenceException. Group is shared, which is harmless because
        /// strings are immutable.
        /// </summary>
        public RatesGroup(RatesGroup o)
        {
            // Deep copy all values from source object
            Group = o.Group;
            Marked = o.Marked;
            RatesGroupCode = o.RatesGroupCode;
            RatesTypeCode = o.RatesTypeCode;
        }

        /// <summary>
        /// Method to return a copy of this object instance
        /// </summary>
        public object Clone()
        {
            return new RatesGroup(this);
        }

        /// <summary>
        /// Method to compare this object with another
        ///   return true if all fields have equivalent values, otherwise false
        /// </summary>
        public override bool Equals(object obj)
        {
            // A null argument is never equal to this instance.
            if (obj == null) {
                return false;
            }

            // Attempt cast
            RatesGroup t;
            try {
                // A non-RatesGroup argument makes the cast throw, and the catch turns that into
                // false.
                t = (RatesGroup) obj;
            } catch {
                return false;
            }

            // Check each field for equivalence
            if (this.Group != t.Group) return false;
            // Marked takes part in equality, so toggling the mark makes a record unequal to its
            // earlier clone.
            if (this.Marked != t.Marked) return false;
            if (this.RatesGroupCode != t.RatesGroupCode) return false;
            if (this.RatesTypeCode != t.RatesTypeCode) return false;

            return true;
        }

        /// <summary>
        /// Needed to suppress compiler warning.i.e. it is almost always necessary to
        ///   redefine the method of the base class in this case.
        /// </summary>
        public override int GetHashCode()
        {
            // The hash depends on the four compared fields, not on the instance.
            unchecked {
                int hash = 17;
                hash = hash * 31 + (Group == null ? 0 : Group.GetHashCode());
                hash = hash * 31 + Marked.GetHashCode();
                hash = hash * 31 + RatesGroupCode;
                hash = hash * 31 + RatesTypeCode;
                return hash;
            }
        }

        public override string ToString()
        {
            // Display text for lists. It is null when Group was never set.
            return Group;
        }
    }
}
