/*
 * Extends the lookup entry with a Default flag, which the copy constructor copies and Equals
 * compares alongside Description.
 */
using System;

namespace Lifespan.Transfer_Objects {
    public class ApplianceLookUpDetail : ApplianceLookUp {
        public bool Default;

        #region Constructors

        public ApplianceLookUpDetail() {
        }

        public ApplianceLookUpDetail(ApplianceLookUpDetail o) : base(o) {
            this.Default = o.Default;
        }

        #endregion

        /// <summary>
        /// Unlike the base class, a null argument throws NullReferenceException. A plain
        /// ApplianceLookUp fails the cast and returns false.
        /// </summary>
        public override bool Equals(object obj) {
            if (obj == null) {
                throw new NullReferenceException("Object to be compared cannot be null");
            }
            try {
                ApplianceLookUpDetail ApplianceLookUpDetail = (ApplianceLookUpDetail)obj;

                if (this.Description != ApplianceLookUpDetail.Description)
                    return false;
                if (this.Default != ApplianceLookUpDetail.Default)
                    return false;

                return true;
            }
            catch {
                return false;
            }
        }

        public override int GetHashCode() {
            // Hashes Description only, so entries that differ just in Default share a hash, and
            // equal entries still hash alike.
            return base.GetHashCode();
        }
    }
}
