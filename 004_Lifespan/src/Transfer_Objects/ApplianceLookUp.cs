/*
 * Holds an integer code, a description and a lookup table name, each exposed both as a public
 * field and as a pass-through property. It adds a copy constructor behind Clone, and equality and
 * hashing keyed on Description.
 */
using System;

namespace Lifespan.Transfer_Objects {
    public class ApplianceLookUp : ICloneable {
        /// <summary>
        /// The underscore fields are public, so writes through _Code and through Code reach the
        /// same storage.
        /// </summary>
        public int _Code;
        public int Code {
            get {
                return this._Code;
            }
            set {
                this._Code = value;
            }
        }

        public string _Description;
        public string Description {
            get {
                return this._Description;
            }
            set {
                this._Description = value;
            }
        }

        public string _ApplianceLookUpTable;
        public string ApplianceLookUpTable {
            get {
                return this._ApplianceLookUpTable;
            }
            set {
                this._ApplianceLookUpTable = value;
            }
        }

        #region Constructors

        public ApplianceLookUp() {
        }

        /// <summary>
        /// Copies Code and Description only, so ApplianceLookUpTable is left null in the copy.
        /// </summary>
        public ApplianceLookUp(ApplianceLookUp o) {
            this.Code = o.Code;
            this.Description = o.Description;
        }

        #endregion

        #region ICloneable Members

        public object Clone() {
            return new ApplianceLookUp(this);
        }

        #endregion

        /// <summary>
        /// Equality looks only at Description. Two entries with different Codes or tables but the
        /// same text compare equal. A null argument returns false, and an argument of another type returns
        /// false.
        /// </summary>
        public override bool Equals(object obj) {
            if (obj == null) {
                return false;
            }
            try {
                ApplianceLookUp ApplianceLookUp = (ApplianceLookUp)obj;

                if (this.Description != ApplianceLookUp.Description)
                    return false;

                return true;
            } catch {
                return false;
            }
        }

        public override int GetHashCode() {
            // A null Description hashes to 0, which matches Equals, where two null Descriptions
            // compare equal.
            return this.Description == null ? 0 : this.Description.GetHashCode();
        }
    }
}
