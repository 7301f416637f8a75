/*
 * Holds sixteen flags that choose which property types and statuses a property query keeps. By
 * default every type is included and every disposal status except "other" is excluded.
 * BuildHumanQuery lists the departures from "include everything, exclude nothing" as a label.
 * BuildDatabaseQuery passes each flag as a bit to two SQL functions. Equals compares the flags one
 * by one, and IsDefaulted uses it against a fresh default instance.
 */
namespace Lifespan.Business_Objects
{
    using System;
    using System.Xml.Serialization;
    using Lifespan.Common;
    using System.Windows.Forms;
    using Lifespan.Core;

    [Serializable]
    public class FilterAssetTypes : System.ICloneable {
        #region CloneInterface
        /// <summary>
        /// All fields are bools, so the copy made by the copy constructor shares nothing with the
        /// source.
        /// </summary>
        public object Clone() {
            return new FilterAssetTypes(this);
        }
        #endregion

        public bool IncludeEstate;
        public bool IncludeBlock;
        public bool IncludeDwelling;
        public bool IncludeNonDwelling;

        public bool IncludeSurveyed;
        public bool IncludeCloned;
        public bool IncludePartialCloned;
        public bool IncludeAddressOnly;
        public bool IncludeEditedCopy;

        /// <summary>
        /// The only Exclude flag that defaults to false. The readable text shows it as "Current
        /// Stock".
        /// </summary>
        public bool ExcludeOther;
        public bool ExcludeLeased;
        public bool ExcludeSold;
        public bool ExcludeDemolished;
        public bool ExcludeTransfered;
        public bool ExcludeExpired1;
        public bool ExcludeExpired2;

        /// <summary>
        /// New instances always start from the defaults, including instances rebuilt by XML
        /// deserialization before stored values are applied.
        /// </summary>
        public FilterAssetTypes() {
            this.SetToDefaults();
        }
        /// <summary>
        /// Copies all sixteen flags. A new flag must also be added to SetToDefaults, Equals and
        /// both query builders.
        /// </summary>
        public FilterAssetTypes(FilterAssetTypes o) {
            this.IncludeEstate = o.IncludeEstate;
            this.IncludeBlock = o.IncludeBlock;
            this.IncludeDwelling = o.IncludeDwelling;
            this.IncludeNonDwelling = o.IncludeNonDwelling;
            this.IncludeSurveyed = o.IncludeSurveyed;
            this.IncludeCloned = o.IncludeCloned;
            this.IncludePartialCloned = o.IncludePartialCloned;
            this.IncludeAddressOnly = o.IncludeAddressOnly;
            this.IncludeEditedCopy = o.IncludeEditedCopy;
            this.ExcludeOther = o.ExcludeOther;
            this.ExcludeLeased = o.ExcludeLeased;
            this.ExcludeSold = o.ExcludeSold;
            this.ExcludeDemolished = o.ExcludeDemolished;
            this.ExcludeTransfered = o.ExcludeTransfered;
            this.ExcludeExpired1 = o.ExcludeExpired1;
            this.ExcludeExpired2 = o.ExcludeExpired2;
        }

        public void SetToDefaults() {
            this.IncludeEstate = true;
            this.IncludeBlock = true;
            this.IncludeDwelling = true;
            this.IncludeNonDwelling = true;
            this.IncludeSurveyed = true;
            this.IncludeCloned = true;
            this.IncludePartialCloned = true;
            this.IncludeAddressOnly = true;
            this.IncludeEditedCopy = true;
            this.ExcludeOther = false;
            this.ExcludeLeased = true;
            this.ExcludeSold = true;
            this.ExcludeDemolished = true;
            this.ExcludeTransfered = true;
            this.ExcludeExpired1 = true;
            this.ExcludeExpired2 = true;
        }
        /// <summary>
        /// Include flags are listed when false and Exclude flags when true, each after " | ". The
        /// defaults are not empty: they give " | Lease Expired | Sold | Demolished | Transferred |
        /// " followed by the two expired-property prompts from SystemSettings.
        /// </summary>
        public string BuildHumanQuery() {
            string ret = string.Empty;

            if (!this.IncludeEstate) ret = ret + " | Estate";
            if (!this.IncludeBlock) ret = ret + " | Block";
            if (!this.IncludeDwelling) ret = ret + " | Dwelling";
            if (!this.IncludeNonDwelling) ret = ret + " | Non-Dwelling";
            if (!this.IncludeSurveyed) ret = ret + " | Surveyed";
            if (!this.IncludeCloned) ret = ret + " | Cloned";
            if (!this.IncludePartialCloned) ret = ret + " | Partial Cloned";
            if (!this.IncludeEditedCopy) ret = ret + " | Edited Copy";
            if (!this.IncludeAddressOnly) ret = ret + " | Address Only";

            // ExcludeLeased is labelled "Lease Expired", which matches the LeaseExpiryDate column
            // passed in BuildDatabaseQuery.
            if (this.ExcludeLeased) ret = ret + " | Lease Expired";
            if (this.ExcludeSold) ret = ret + " | Sold";
            if (this.ExcludeDemolished) ret = ret + " | Demolished";
            if (this.ExcludeTransfered) ret = ret + " | Transferred";
            if (this.ExcludeExpired1) ret = ret + " | " + SystemSettings.ExpiredProperty1Prompt;
            if (this.ExcludeExpired2) ret = ret + " | " + SystemSettings.ExpiredProperty2Prompt;

            if (this.ExcludeOther) ret = ret + " | Current Stock";

            // The prefix is added only when something was listed. With every Include true and
            // every Exclude false, the result stays an empty string.
            if (!string.IsNullOrEmpty(ret)) {
                ret = "Asset Filter Exclusions  " + ret;
            }
            return ret;
        }


        /// <summary>
        /// Produces two predicates joined by AND, and the caller's query must have [Surveys -
        /// Properties] in scope. The arguments are positional: seven status columns, then seven
        /// exclude bits in the order Other, Leased, Sold, Demolished, Transfered, Expired1,
        /// Expired2, then GETDATE(). A row is kept when that function returns 0. The second
        /// function gets SurveyType, CloneType and the nine include bits, and keeps a row when it
        /// returns 1.
        /// </summary>
        public string BuildDatabaseQuery() {
            Utilities.CreateSqlServer();
            return @"dbo.fnGetExcludeExpired( " +
            @"[Surveys - Properties].[LeaseProperty]," +
            @"[Surveys - Properties].[LeaseExpiryDate]," +
            @"[Surveys - Properties].[SoldProperty]," +
            @"[Surveys - Properties].[DemolishedProperty]," +
            @"[Surveys - Properties].[TransferedProperty]," +
            @"[Surveys - Properties].[ExpiredProperty1]," +
            @"[Surveys - Properties].[ExpiredProperty2]," +
            SqlHelpers.ConvertBooleanToBit(this.ExcludeOther) + ", " +
            SqlHelpers.ConvertBooleanToBit(this.ExcludeLeased) + ", " +
            SqlHelpers.ConvertBooleanToBit(this.ExcludeSold) + ", " +
            SqlHelpers.ConvertBooleanToBit(this.ExcludeDemolished) + ", " +
            SqlHelpers.ConvertBooleanToBit(this.ExcludeTransfered) + ", " +
            SqlHelpers.ConvertBooleanToBit(this.ExcludeExpired1) + ", " +
            SqlHelpers.ConvertBooleanToBit(this.ExcludeExpired2) +
        @", GETDATE()) = 0 AND " +
        @"dbo.fnGetIncludePropertyWithEditedCopy(" +
            @"[Surveys - Properties].SurveyType, " +
            @"CASE WHEN [Surveys - Properties].CloneType = 'Partial Survey' THEN 'Surveyed' ELSE [Surveys - Properties].CloneType END, " +
            SqlHelpers.ConvertBooleanToBit(this.IncludeEstate) +
            @"," + SqlHelpers.ConvertBooleanToBit(this.IncludeBlock) +
            @"," + SqlHelpers.ConvertBooleanToBit(this.IncludeDwelling) +
            @"," + SqlHelpers.ConvertBooleanToBit(this.IncludeNonDwelling) +
            @"," + SqlHelpers.ConvertBooleanToBit(this.IncludeSurveyed) +
            @"," + SqlHelpers.ConvertBooleanToBit(this.IncludeCloned) +
            @"," + SqlHelpers.ConvertBooleanToBit(this.IncludePartialCloned) +
            @"," + SqlHelpers.ConvertBooleanToBit(this.IncludeAddressOnly) +
            @"," + SqlHelpers.ConvertBooleanToBit(this.IncludeEditedCopy) +
            @") = 1";
        }

        /// <summary>
        /// True only when all sixteen flags match SetToDefaults.
        /// </summary>
        public bool IsDefaulted
        {
            get
            {
                FilterAssetTypes def = new FilterAssetTypes();
                def.SetToDefaults();
                return this.Equals(def);
            }
        }

        /// <summary>
        /// An object of another type makes the cast throw, and the catch turns that into false.
        /// </summary>
        public override bool Equals(object obj) {
            if (obj == null)
                return false;

            FilterAssetTypes f;
            try {
                f = (FilterAssetTypes) obj;
            } catch {
                return false;
            }

            if (this.IncludeEstate != f.IncludeEstate) return false;
            if (this.IncludeBlock != f.IncludeBlock) return false;
            if (this.IncludeDwelling != f.IncludeDwelling) return false;
            if (this.IncludeNonDwelling != f.IncludeNonDwelling) return false;
            if (this.IncludeSurveyed != f.IncludeSurveyed) return false;
            if (this.IncludeCloned != f.IncludeCloned) return false;
            if (this.IncludePartialCloned != f.IncludePartialCloned) return false;
            if (this.IncludeAddressOnly != f.IncludeAddressOnly) return false;
            if (this.IncludeEditedCopy != f.IncludeEditedCopy) return false;
            if (this.ExcludeOther != f.ExcludeOther) return false;
            if (this.ExcludeLeased != f.ExcludeLeased) return false;
            if (this.ExcludeSold != f.ExcludeSold) return false;
            if (this.ExcludeDemolished != f.ExcludeDemolished) return false;
            if (this.ExcludeTransfered != f.ExcludeTransfered) return false;
            if (this.ExcludeExpired1 != f.ExcludeExpired1) return false;
            if (this.ExcludeExpired2 != f.ExcludeExpired2) return false;

            return true;
        } 

        public override int GetHashCode() {
            return base.GetHashCode();
        }
    }
}
