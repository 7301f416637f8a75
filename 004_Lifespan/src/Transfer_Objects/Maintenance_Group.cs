namespace Lifespan.Transfer_Objects {
    using System;
    
    /// <summary>
    /// Every field added here must also go into the copy constructor and Equals, or clones lose it
    /// and comparisons ignore it.
    /// </summary>
    public class Maintenance_Group : System.ICloneable {
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.String MaintenanceGroup;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 MaintenanceGroupCode;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 RatesGroupCode;

        public Maintenance_Group()
        {
        }
        
        /// <summary>
        /// Passing null throws NullReferenceException. MaintenanceGroup is shared, which is
        /// harmless because strings are immutable.
        /// </summary>
        public Maintenance_Group(Maintenance_Group o)
        {
            // Deep copy all values from source object
            MaintenanceGroup = o.MaintenanceGroup;
            MaintenanceGroupCode = o.MaintenanceGroupCode;
            RatesGroupCode = o.RatesGroupCode;
        }
        
        /// <summary>
        /// Method to return a copy of this object instance
        /// </summary>
        public object Clone()
        {
            return new Maintenance_Group(this);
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
            Maintenance_Group t;
            try {
                // A non-Maintenance_Group argument makes the cast throw, and the catch turns that
                // into false.
                t = (Maintenance_Group) obj;
            } catch {
                return false;
            }

            // Check each field for equivalence
            if (this.MaintenanceGroup != t.MaintenanceGroup) return false;
            if (this.MaintenanceGroupCode != t.MaintenanceGroupCode) return false;
            // RatesGroupCode is compared too, so the same group code under a different rates group
            // is not equal.
            if (this.RatesGroupCode != t.RatesGroupCode) return false;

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
            // Display text for lists. It is null when MaintenanceGroup was never set.
            return MaintenanceGroup;
        }
    }
}
