/*
 * Holds one maintenance header for a property as public fields, with two nullable dates that start
 * as null. Clone goes through the copy constructor, which copies the same 13 fields that Equals
 * compares, so a clone equals its source. The type and group codes, survey details, Updated flag
 * and display texts are neither copied nor compared, and they stay at their defaults in a clone.
 */
using System;

namespace Lifespan.Transfer_Objects {
    public class MaintenanceHeader : ICloneable
    {
        public string ActionType;
        public int MaintenanceGroupCode;
        public int MaintenanceHeaderCode;
        public int PropertyCode;
        /// <summary>
        /// Null means no date is known. Equals compares it with the lifted != operator, so two
        /// nulls match and null against a date does not.
        /// </summary>
        public Nullable<DateTime> InstallationDate = null;
        public int RatesHeaderCode;
        public int RatesItemCode;
        public int RatesTypeCode;
        public int RatesGroupCode;
        public int RatesHeaderCodeCurrent;
        public int RatesHeaderCodeReplacement;
        public Nullable<DateTime> SurveyDate = null;
        public int Year;
        public double Cost;
        public bool Updated;
        public string SurveyorName;
        public string Type;
        public string MaintenanceGroup;
        public string Item;
        public string Material;
        public string Status;
        public string StatusComments;

        public MaintenanceHeader() {
        }

        /// <summary>
        /// A null o throws. The copied fields are value types, nullable dates or strings, so the
        /// copy shares no mutable state with o.
        /// </summary>
        public MaintenanceHeader(MaintenanceHeader o) {
            this.ActionType = o.ActionType;
            this.MaintenanceGroupCode = o.MaintenanceGroupCode;
            this.MaintenanceHeaderCode = o.MaintenanceHeaderCode;
            this.PropertyCode = o.PropertyCode;
            this.RatesHeaderCode = o.RatesHeaderCode;
            this.RatesItemCode = o.RatesItemCode;
            this.RatesHeaderCodeCurrent = o.RatesHeaderCodeCurrent;
            this.RatesHeaderCodeReplacement = o.RatesHeaderCodeReplacement;
            this.InstallationDate = o.InstallationDate;
            this.Year = o.Year;
            this.Cost = o.Cost;
            this.Status = o.Status;
            this.StatusComments = o.StatusComments;
        }

		public object Clone() 
		{
			return new MaintenanceHeader(this);
		}

        /// <summary>
        /// Throws on null. Any other type fails the as-cast and returns false instead of throwing.
        /// Fields are checked in order, and the first mismatch returns false.
        /// </summary>
        public override bool Equals(object obj) {
            if (obj == null) {
                throw new NullReferenceException("Object to be compared cannot be null");
            }
            MaintenanceHeader m = (obj as MaintenanceHeader);
            if (m != null) {
                if (this.ActionType != m.ActionType) { return false; }
                if (this.MaintenanceGroupCode != m.MaintenanceGroupCode) { return false; }
                if (this.MaintenanceHeaderCode != m.MaintenanceHeaderCode) { return false; }
                if (this.PropertyCode != m.PropertyCode) { return false; }
                if (this.RatesHeaderCode != m.RatesHeaderCode) { return false; }
                if (this.RatesItemCode != m.RatesItemCode) { return false; }
                if (this.RatesHeaderCodeCurrent != m.RatesHeaderCodeCurrent) { return false; }
                if (this.RatesHeaderCodeReplacement != m.RatesHeaderCodeReplacement) { return false; }
                if (this.InstallationDate != m.InstallationDate) { return false; }
                if (this.Cost != m.Cost) { return false; }
                if (this.Year != m.Year) { return false; }
                if (this.Status != m.Status) { return false; }
                if (this.StatusComments != m.StatusComments) { return false; }
                return true;
            } else {
                return false;
            }
        }

        /// <summary>
        /// Returns the inherited identity hash of object, not one built from the compared fields.
        /// </summary>
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
