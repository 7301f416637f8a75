/*
 * Holds one water measure record as public fields, with a copy constructor behind Clone and
 * equality over all nine fields. GetHashCode mixes only four of those fields: both codes, Quantity
 * and Cost. Objects that Equals treats as equal therefore still hash alike.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    public class WaterMeasure : ICloneable
    {
        public WaterMeasure ()
        {}

        public WaterMeasure ( WaterMeasure o)
        {
            this.WaterMeasureCode = o.WaterMeasureCode;
            this.WaterAssessmentCode = o.WaterAssessmentCode;
            this.DescriptionGroup = o.DescriptionGroup;
            this.Description = o.Description;
            this.Action = o.Action;
            this.Priority = o.Priority;
            this.Quantity = o.Quantity;
            this.Cost = o.Cost;
            this.Location = o.Location;
        }

        public object Clone()
        {
            return new WaterMeasure( this );
        }

        public override bool Equals ( object obj )
        {
            // A null argument throws NullReferenceException instead of returning false, so callers
            // comparing against a value that may be null must check it first.
            if (obj == null) throw new NullReferenceException( "Object to be compared cannot be null" );

            WaterMeasure o;

            // An argument of another type fails the cast, and that is caught and returned as
            // false.
            try { o = (WaterMeasure)obj; }
            catch { return false; }

            if ( this.WaterMeasureCode != o.WaterMeasureCode ) return false;
            if ( this.WaterAssessmentCode != o.WaterAssessmentCode ) return false;
            if ( this.DescriptionGroup != o.DescriptionGroup ) return false;
            if ( this.Description != o.Description ) return false;
            if ( this.Priority != o.Priority ) return false;
            if ( this.Action != o.Action ) return false;
            if ( this.Quantity != o.Quantity ) return false;
            if ( this.Cost != o.Cost ) return false;
            if ( this.Location != o.Location ) return false;

            return true;
        }

        public override int GetHashCode ()
        {
            // Multiplication binds tighter than XOR. With codes 1 and 2 and Quantity 3, this gives
            // ((397 ^ 2) * 397) ^ 3 = 158403 ^ 3 = 158400, which is then XORed with the hash of
            // Cost.
            unchecked { return ( ( this.WaterMeasureCode * 397 ) ^ this.WaterAssessmentCode ) * 397 ^ this.Quantity ^ this.Cost.GetHashCode (); }
        }
        
        public int WaterMeasureCode;
        public int WaterAssessmentCode;
        public string DescriptionGroup;
        public string Description;
        public string Priority;
        public string Action;
        public int Quantity;
        public decimal Cost;
        public string Location;
    }
}
