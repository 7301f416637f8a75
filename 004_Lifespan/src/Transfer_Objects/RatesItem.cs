namespace Lifespan.Transfer_Objects {
    
    using System;
    
    
    /// <summary>
    /// Every field added here must also go into the copy constructor and Equals, or clones lose it
    /// and comparisons ignore it.
    /// </summary>
    public class RatesItem : System.ICloneable {
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.String Item;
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
        public System.Int32 RatesItemCode;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 SpecialistCode;

        public RatesItem()
        {
        }
        
        /// <summary>
        /// Passing null throws NullReferenceException. Item is shared, which is harmless because
        /// strings are immutable.
        /// </summary>
        public RatesItem(RatesItem o)
        {
            // Deep copy all values from source object
            Item = o.Item;
            Marked = o.Marked;
            RatesGroupCode = o.RatesGroupCode;
            RatesItemCode = o.RatesItemCode;
            SpecialistCode = o.SpecialistCode;
        }

        /// <summary>
        /// Method to return a copy of this object instance
        /// </summary>
        public object Clone()
        {
            return new RatesItem(this);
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
            RatesItem t;
            try {
                // A non-RatesItem argument makes the cast throw, and the catch turns that into
                // false.
                t = (RatesItem) obj;
            } catch {
                return false;
            }

            // Check each field for equivalence
            if (this.Item != t.Item) return false;
            // Marked takes part in equality, so toggling the mark makes a record unequal to its
            // earlier clone.
            if (this.Marked != t.Marked) return false;
            if (this.RatesGroupCode != t.RatesGroupCode) return false;
            if (this.RatesItemCode != t.RatesItemCode) return false;
            if (this.SpecialistCode != t.SpecialistCode) return false;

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

        public override string ToString()
        {
            // Display text for lists. It is null when Item was never set.
            return Item;
        }
    }
}
