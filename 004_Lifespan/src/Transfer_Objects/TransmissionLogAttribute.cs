namespace Lifespan.Transfer_Objects {
    
    using System;
    
    
    /// <summary>
    /// Flat record with public fields and no validation. Every field added here must also go into
    /// the copy constructor and Equals, or clones lose it and comparisons ignore it.
    /// </summary>
    public class TransmissionLogAttribute : System.ICloneable {
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.String Attribute;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 AttributeCode;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.String ErrorDescription;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int16 Order;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 PropertyCode;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.String Type;

        public TransmissionLogAttribute()
        {
        }
        
        /// <summary>
        /// Passing null throws NullReferenceException on the first read. The strings are shared
        /// with the source, which is harmless because .NET strings are immutable.
        /// </summary>
        public TransmissionLogAttribute(TransmissionLogAttribute o)
        {
            // Deep copy all values from source object
            Attribute = o.Attribute;
            AttributeCode = o.AttributeCode;
            ErrorDescription = o.ErrorDescription;
            Order = o.Order;
            PropertyCode = o.PropertyCode;
            Type = o.Type;
        }

        /// <summary>
        /// Method to return a copy of this object instance
        /// </summary>
        public object Clone()
        {
            // Returned as object, so callers must cast back to TransmissionLogAttribute.
            return new TransmissionLogAttribute(this);
        }

        /// <summary>
        /// Method to compare this object with another
        ///   return true if all fields have equivalent values, otherwise false
        /// </summary>
        public override bool Equals(object obj)
        {
            // A null argument is never equal to this record.
            if (obj == null) {
                return false;
            }

            // Attempt cast
            TransmissionLogAttribute t;
            try {
                // An object of any other type makes the cast throw, and the catch turns that into
                // false rather than an error.
                t = (TransmissionLogAttribute) obj;
            } catch {
                return false;
            }

            // Check each field for equivalence
            if (this.Attribute != t.Attribute) return false;
            if (this.AttributeCode != t.AttributeCode) return false;
            if (this.ErrorDescription != t.ErrorDescription) return false;
            if (this.Order != t.Order) return false;
            if (this.PropertyCode != t.PropertyCode) return false;
            if (this.Type != t.Type) return false;

            return true;
        }

        /// <summary>
        /// Needed to suppress compiler warning.i.e. it is almost always necessary to
        ///   redefine the method of the base class in this case.
        /// </summary>
        public override int GetHashCode()
        {
            // The hash comes from the same field values that Equals compares.
            unchecked {
                int h = 17;
                h = h * 31 + (Attribute == null ? 0 : Attribute.GetHashCode());
                h = h * 31 + AttributeCode.GetHashCode();
                h = h * 31 + (ErrorDescription == null ? 0 : ErrorDescription.GetHashCode());
                h = h * 31 + Order.GetHashCode();
                h = h * 31 + PropertyCode.GetHashCode();
                h = h * 31 + (Type == null ? 0 : Type.GetHashCode());
                return h;
            }
        }
    }
}
