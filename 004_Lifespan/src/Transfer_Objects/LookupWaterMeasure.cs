/*
 * Carries one lookup row as public fields: a code, group and item description, a decimal unit cost
 * and a default priority. Clone goes through the copy constructor, which copies all five fields,
 * so a clone equals its source under the field-by-field Equals.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    public class LookupWaterMeasure : ICloneable
    {
        public int WaterDescriptionCode;
        public string GroupDescription;
        public string Description;
        public decimal UnitCost;
        public string DefaultPriority;

        public LookupWaterMeasure()
        {
        }

        public LookupWaterMeasure(LookupWaterMeasure o)
        {
            this.WaterDescriptionCode = o.WaterDescriptionCode;
            this.GroupDescription = o.GroupDescription;
            this.Description = o.Description;
            this.UnitCost = o.UnitCost;
            this.DefaultPriority = o.DefaultPriority;
        }

        public object Clone()
        {
            return new LookupWaterMeasure(this);
        }

        /// <summary>
        /// Throws on null instead of returning false. Any object that is not a LookupWaterMeasure
        /// makes the cast fail, and the catch returns false. Strings compare by value.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                throw new NullReferenceException("Object to be compared cannot be null");
            }
            LookupWaterMeasure l;
            try
            {
                l = (LookupWaterMeasure)obj;
            }
            catch
            {
                return false;
            }
            if (this.WaterDescriptionCode != l.WaterDescriptionCode) { return false; }
            if (this.GroupDescription != l.GroupDescription) { return false; }
            if (this.Description != l.Description) { return false; }
            if (this.UnitCost != l.UnitCost) { return false; }
            if (this.DefaultPriority != l.DefaultPriority) { return false; }
            return true;
        }

        public override string ToString()
        {
            // Falls back to the literal text "description" when Description is null or empty, so
            // the result is never null or empty.
            if (string.IsNullOrEmpty(this.Description))
            {
                return "description";
            }

            return this.Description;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
