/*
 * A plain data record for one cyclical maintenance entry of a property, with copying and value
 * equality. The copy constructor copies each field and Clone uses it; since every field is a value
 * type, a nullable date or a string, a clone shares no mutable state with its source. Equals
 * compares all eleven fields, while GetHashCode combines the same fields except Cost, so two
 * objects that are Equal always give the same hash. That makes instances usable as keys in
 * dictionaries and sets.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    public class CyclicalData : ICloneable
    {
        // Public Fields
        public int CyclicalDataCode;
        public int MaintenanceHeaderCode;
        public int PropertyCode;
        public double Cost;
        public bool IsCostOverridden;
        public DateTime? ScheduledDate;
        public bool IsCompleted;
        public DateTime? CompletedDate;
        public int ContractorID;
        public string AttachedDocument;
        public string AttachedPhotograph;

        // Constructor
        public CyclicalData()
        {
        }

        /// <summary>
        /// Field-by-field copy; a null o throws NullReferenceException on the first read.
        /// </summary>
        public CyclicalData(CyclicalData o)
        {
            CyclicalDataCode = o.CyclicalDataCode;
            MaintenanceHeaderCode = o.MaintenanceHeaderCode;
            PropertyCode = o.PropertyCode;
            Cost = o.Cost;
            IsCostOverridden = o.IsCostOverridden;
            ScheduledDate = o.ScheduledDate;
            IsCompleted = o.IsCompleted;
            CompletedDate = o.CompletedDate;
            ContractorID = o.ContractorID;
            AttachedDocument = o.AttachedDocument;
            AttachedPhotograph = o.AttachedPhotograph;
        }

        // Clone
        public object Clone()
        {
            // Returns object, as ICloneable requires, so callers cast back to CyclicalData.
            return new CyclicalData(this);
        }

        // Equals
        public override bool Equals(object obj)
        {
            // No instance equals null.
            if (obj == null)
            {
                return false;
            }

            CyclicalData o;
            // An obj of an unrelated type makes the cast throw InvalidCastException, caught here
            // to return false; a subclass instance passes the cast and is compared on these fields
            // only.
            try
            {
                o = (CyclicalData)obj;
            }
            catch
            {
                return false;
            }

            if (this.CyclicalDataCode != o.CyclicalDataCode)
            {
                return false;
            }

            if (this.MaintenanceHeaderCode != o.MaintenanceHeaderCode)
            {
                return false;
            }

            if (this.PropertyCode != o.PropertyCode)
            {
                return false;
            }

            // Exact double comparison: 10.1 and a computed 10.0999999 count as different.
            if (this.Cost != o.Cost)
            {
                return false;
            }

            if (this.IsCostOverridden != o.IsCostOverridden)
            {
                return false;
            }

            // Nullable comparison: two nulls are equal, a null and a date are not.
            if (this.ScheduledDate != o.ScheduledDate)
            {
                return false;
            }

            if (this.IsCompleted != o.IsCompleted)
            {
                return false;
            }

            if (this.CompletedDate != o.CompletedDate)
            {
                return false;
            }

            if (this.ContractorID != o.ContractorID)
            {
                return false;
            }

            // String == compares content ordinally, and two null strings count as equal.
            if (this.AttachedDocument != o.AttachedDocument)
            {
                return false;
            }

            if (this.AttachedPhotograph != o.AttachedPhotograph)
            {
                return false;
            }

            return true;
        }

        // GetHashCode
        public override int GetHashCode()
        {
            // Built from the same fields as Equals. Cost is left out because doubles that compare
            // equal can hash differently.
            unchecked
            {
                // Seed 17, multiplier 31; unchecked lets overflow wrap instead of throwing. With
                // CyclicalDataCode 5: 17*31+5 = 532; then MaintenanceHeaderCode 2 gives 532*31+2 =
                // 16494.
                int hash = 17;
                hash = hash * 31 + CyclicalDataCode;
                hash = hash * 31 + MaintenanceHeaderCode;
                hash = hash * 31 + PropertyCode;
                hash = hash * 31 + IsCostOverridden.GetHashCode();
                // A null nullable hashes to 0, consistent with Equals treating two nulls as equal.
                hash = hash * 31 + ScheduledDate.GetHashCode();
                hash = hash * 31 + IsCompleted.GetHashCode();
                hash = hash * 31 + CompletedDate.GetHashCode();
                hash = hash * 31 + ContractorID;
                // Null strings add 0, matching Equals, where two nulls are equal.
                hash = hash * 31 + (AttachedDocument == null ? 0 : AttachedDocument.GetHashCode());
                hash = hash * 31 + (AttachedPhotograph == null ? 0 : AttachedPhotograph.GetHashCode());
                return hash;
            }
        }
    }
}
