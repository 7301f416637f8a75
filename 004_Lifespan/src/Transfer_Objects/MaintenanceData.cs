/*
 * Holds one maintenance action line for a property element as public fields: its codes, year,
 * quantity, cost and scaffold figures, plus separate Original values for year, completion and
 * costs. The copy constructor, used by Clone, copies the same 29 fields that Equals compares, so a
 * clone equals its source. The texts Condition, Priority, Description and Material and the Default
 * flag are neither copied nor compared. Read-only properties derive display values from the
 * fields, and IsBeyondMaximumLifespan also reads the clock and SystemSettings.Lifespan.
 */
using System;

namespace Lifespan.Transfer_Objects {
    public class MaintenanceData : ICloneable
	{
        public string ActionType;
        /// <summary>
        /// Short, as are OriginalActionYear, RemainingLife and ScaffoldQuantity; it is widened to
        /// int for the lifespan check.
        /// </summary>
        public short ActionYear;
        public bool Completed;
        public int Category1Code;
        public int Category2Code;
        public int Category3Code;
        public int Category4Code;
        public int ConditionCode;
        /// <summary>
        /// Cost and ScaffoldCost feed TotalCost. CostOverride and the Original fields are carried
        /// and compared but used by no member here.
        /// </summary>
        public double Cost;
        public bool CostOverride;
        public int ElementCode;
        public int MaintenanceDataCode;
        public int MaintenanceGroupCode;
        public int MaintenanceHeaderCode;
        public short OriginalActionYear;
        public bool OriginalCompleted;
        public double OriginalCost;
        public double OriginalScaffoldCost;
        public int PriorityCode;
        public int PropertyCode;
        public double Quantity;
        public int RatesDataCode;
        public int RatesHeaderCode;
        public int RatesItemCode;
        public short RemainingLife;
        public string ScaffoldCode;
        public double ScaffoldCost;
        public short ScaffoldQuantity;
        public int SubelementCode;
        public string Condition;
        public bool Default;
        public string Priority;
        public string Description;
        public string Material;

		public MaintenanceData() {
		}

        /// <summary>
        /// Copies field by field. Every field here is a value type or a string, so the copy shares
        /// no mutable state with o. A null o throws.
        /// </summary>
        public MaintenanceData(MaintenanceData o) {
            this.ActionType = o.ActionType;
            this.ActionYear = o.ActionYear;
            this.Category1Code = o.Category1Code;
            this.Category2Code = o.Category2Code;
            this.Category3Code = o.Category3Code;
            this.Category4Code = o.Category4Code;
            this.Completed = o.Completed;
            this.ConditionCode = o.ConditionCode;
            this.Cost = o.Cost;
            this.CostOverride = o.CostOverride;
            this.ElementCode = o.ElementCode;
            this.MaintenanceDataCode = o.MaintenanceDataCode;
            this.MaintenanceGroupCode = o.MaintenanceGroupCode;
            this.MaintenanceHeaderCode = o.MaintenanceHeaderCode;
			this.OriginalActionYear = o.OriginalActionYear;
			this.OriginalCompleted = o.OriginalCompleted;
			this.OriginalCost = o.OriginalCost;
			this.OriginalScaffoldCost = o.OriginalScaffoldCost;
            this.PriorityCode = o.PriorityCode;
            this.PropertyCode = o.PropertyCode;
            this.Quantity = o.Quantity;
            this.RatesDataCode = o.RatesDataCode;
            this.RatesHeaderCode = o.RatesHeaderCode;
            this.RatesItemCode = o.RatesItemCode;
            this.RemainingLife = o.RemainingLife;
            this.ScaffoldCode = o.ScaffoldCode;
            this.ScaffoldCost = o.ScaffoldCost;
            this.ScaffoldQuantity = o.ScaffoldQuantity;
            this.SubelementCode = o.SubelementCode;
        }

        public object Clone() {
            return new MaintenanceData(this);
        }

        /// <summary>
        /// Throws on null rather than returning false, and returns false when the cast to
        /// MaintenanceData fails. Doubles compare with !=, so a NaN Cost or Quantity never equals
        /// anything, not even its own clone.
        /// </summary>
        public override bool Equals(object obj) {
            if (obj == null) {
                throw new NullReferenceException("Object to be compared cannot be null");
            }
            MaintenanceData m;
            try {
                m = (MaintenanceData)obj;
            } catch {
                return false;
            }
            if (this.ActionType != m.ActionType) { return false; }
            if (this.ActionYear != m.ActionYear) { return false; }
            if (this.Category1Code != m.Category1Code) { return false; }
            if (this.Category2Code != m.Category2Code) { return false; }
            if (this.Category3Code != m.Category3Code) { return false; }
            if (this.Category4Code != m.Category4Code) { return false; }
            if (this.Completed != m.Completed) { return false; }
            if (this.ConditionCode != m.ConditionCode) { return false; }
            if (this.Cost != m.Cost) { return false; }
            if (this.CostOverride != m.CostOverride) { return false; }
            if (this.ElementCode != m.ElementCode) { return false; }
            if (this.MaintenanceDataCode != m.MaintenanceDataCode) { return false; }
            if (this.MaintenanceGroupCode != m.MaintenanceGroupCode) { return false; }
            if (this.MaintenanceHeaderCode != m.MaintenanceHeaderCode) { return false; }
			if (this.OriginalActionYear != m.OriginalActionYear) { return false; }
			if (this.OriginalCompleted != m.OriginalCompleted) { return false; }
			if (this.OriginalCost != m.OriginalCost) { return false; }
			if (this.OriginalScaffoldCost != m.OriginalScaffoldCost) { return false; }
            if (this.PriorityCode != m.PriorityCode) { return false; }
            if (this.PropertyCode != m.PropertyCode) { return false; }
            if (this.Quantity != m.Quantity) { return false; }
            if (this.RatesDataCode != m.RatesDataCode) { return false; }
            if (this.RatesHeaderCode != m.RatesHeaderCode) { return false; }
            if (this.RatesItemCode != m.RatesItemCode) { return false; }
            if (this.RemainingLife != m.RemainingLife) { return false; }
            if (this.ScaffoldCode != m.ScaffoldCode) { return false; }
            if (this.ScaffoldCost != m.ScaffoldCost) { return false; }
            if (this.ScaffoldQuantity != m.ScaffoldQuantity) { return false; }
            if (this.SubelementCode != m.SubelementCode) { return false; }
            return true;
        }

        /// <summary>
        /// Returns the identity-based hash inherited from object, not one built from the compared
        /// fields.
        /// </summary>
        public override int GetHashCode() {
            return base.GetHashCode();
        }

        /// <summary>
        /// Exact, case-sensitive match on ActionType; "replace" or a null ActionType counts as not
        /// a replacement.
        /// </summary>
        public bool IsReplacement {
            get {
                return this.ActionType == "Replace";
            }
        }

        /// <summary>
        /// Sums work cost and scaffold cost; a Cost of 120.5 with a ScaffoldCost of 30 gives 150.5.
        /// </summary>
        public double TotalCost {
            get {
                return this.Cost + this.ScaffoldCost;
            }
        }

        /// <summary>
        /// Returns a single space rather than an empty string for incomplete work.
        /// </summary>
        public string WorksCompleted {
            get {
                if (Completed) {
                    return "Yes";
                } else {
                    return " ";
                }
            }
        }

        /// <summary>
        /// Replacements are described by their Material, other actions by their Description.
        /// </summary>
        public string ReplaceRepairDescription {
            get {
                if (IsReplacement) {
                    return this.Material;
                } else {
                    return this.Description;
                }
            }
        }

        /// <summary>
        /// Re-evaluated against the current clock year on every read. With current year Y and a
        /// Lifespan of 30, an ActionYear of Y+29 gives false, and Y+30 or later gives true.
        /// </summary>
        public bool IsBeyondMaximumLifespan {
            get {
                return this.ActionYear >= DateTime.Now.Year + SystemSettings.Lifespan;
            }
        }
    }
}
