/*
 * Holds one drawing record as public fields, with a copy constructor behind Clone and value
 * equality. Equals and GetHashCode use the same five fields. SpecialistDescription is left out of
 * copying, comparing and hashing.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    public class Drawing : ICloneable
    {
        public Drawing ()
        {}

        /// <summary>
        /// Copies field by field, so strings are shared rather than duplicated.
        /// SpecialistDescription is not copied, so it stays null in a clone.
        /// </summary>
        public Drawing ( Drawing o)
        {
            this.Description = o.Description;
            this.DrawingCode = o.DrawingCode;
            this.Filename = o.Filename;
            this.PropertyCode = o.PropertyCode;
            this.SpecialistCode = o.SpecialistCode;
        }

        public object Clone()
        {
            return new Drawing( this );
        }

        public override bool Equals ( object obj )
        {
            if (obj == null) return false;

            Drawing o;

            // An argument of another type makes the cast throw, and that is caught and reported as
            // not equal.
            try { o = (Drawing)obj; }
            catch { return false; }

            if ( this.Description != o.Description ) return false;
            if ( this.DrawingCode != o.DrawingCode ) return false;
            if ( this.Filename != o.Filename ) return false;
            if ( this.PropertyCode != o.PropertyCode ) return false;
            if ( this.SpecialistCode != o.SpecialistCode ) return false;

            return true;
        }

        public override int GetHashCode ()
        {
            unchecked
            {
                // Folds in the five fields that Equals compares, starting at 17 and multiplying by
                // 31 before each one. A null string counts as 0. Overflow wraps under unchecked
                // instead of throwing, so objects that are equal always hash alike.
                int hash = 17;
                hash = hash * 31 + ( this.Description == null ? 0 : this.Description.GetHashCode() );
                hash = hash * 31 + this.DrawingCode;
                hash = hash * 31 + ( this.Filename == null ? 0 : this.Filename.GetHashCode() );
                hash = hash * 31 + this.PropertyCode;
                hash = hash * 31 + this.SpecialistCode;
                return hash;
            }
        }
        
        public string Description;
        public int DrawingCode;
        public string Filename;
        public int PropertyCode;
        public int SpecialistCode;
        public string SpecialistDescription;
    }
}
