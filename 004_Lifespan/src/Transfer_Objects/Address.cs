/*
 * Carries one property's survey record between the database and the rest of the program as public
 * fields. It has a copy constructor that Clone uses to make a field-for-field duplicate, and a
 * read-only property that builds a one-line postal address from five of the fields. Every field is
 * a string, number, bool or nullable date, so the duplicate shares nothing changeable with its
 * source. The record holds both the numeric area codes and the matching names, and the class
 * itself does not keep the two in step.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Surveys - Properties]; the *Name fields hold the looked-up area names.
    /// </summary>
    public class Address : ICloneable
    {
        public string Address1;
        public string Address2;
        public bool AddressList;
        public int Analysis1Code;
        public int Analysis2Code;
        public int Analysis3Code;
        public int Analysis4Code;
        public int ArchetypeCode;
        public int BlockCode;
        public string CloneType;
        public string ClonedFromUPRN;
        public string Comments;
        public string ConsultantName;
        public string County;
        public bool DataValidationOverride;
        public string Declaration;
        public DateTime? DemolishedDate;
        public bool DemolishedProperty;
        public int DetrArchetypeCode;
        public int DistrictCode;
        public int EstateCode;
        public DateTime? ExpiredDate1;
        public DateTime? ExpiredDate2;
        public bool ExpiredProperty1;
        public bool ExpiredProperty2;
        public bool Found;
        public string FoundIn;
        public string GovernmentUPRN;
        public DateTime? LeaseExpiryDate;
        public bool LeaseProperty;
        public bool Marked;
        public bool NoAccess;
        public string Postcode;
        public int PropertyCode;
        public double Rent;
        public bool Resurvey;
        public DateTime? SoldDate;
        public bool SoldProperty;
        public DateTime? SurveyDate;
        public bool SurveyTemplate;
        public string SurveyType;
        public string SurveyorName;
        public string Town;
        public DateTime? TransferedDate;
        public bool TransferedProperty;
        public string UPRN;
        public bool Updated;
        public bool Validated;
        public string DistrictName;
        public string EstateName;
        public string BlockName;
        public string ArchetypeName;
        public string Analysis1Name;
        public string Analysis2Name;
        public string Analysis3Name;
        public string Analysis4Name;
        public string PropertyNotes;

        public Address()
        {
        }

        /// <summary>
        /// Copies each of the 57 fields one by one. A field added to the class but not added here
        /// comes out of Clone with its default value (null, 0 or false). o must not be null, since
        /// its fields are read directly.
        /// </summary>
        public Address(Address o)
        {
            this.Address1 = o.Address1;
            this.Address2 = o.Address2;
            this.AddressList = o.AddressList;
            this.Analysis1Code = o.Analysis1Code;
            this.Analysis2Code = o.Analysis2Code;
            this.Analysis3Code = o.Analysis3Code;
            this.Analysis4Code = o.Analysis4Code;
            this.ArchetypeCode = o.ArchetypeCode;
            this.BlockCode = o.BlockCode;
            this.CloneType = o.CloneType;
            this.ClonedFromUPRN = o.ClonedFromUPRN;
            this.Comments = o.Comments;
            this.ConsultantName = o.ConsultantName;
            this.County = o.County;
            this.DataValidationOverride = o.DataValidationOverride;
            this.Declaration = o.Declaration;
            this.DemolishedDate = o.DemolishedDate;
            this.DemolishedProperty = o.DemolishedProperty;
            this.DetrArchetypeCode = o.DetrArchetypeCode;
            this.DistrictCode = o.DistrictCode;
            this.EstateCode = o.EstateCode;
            this.ExpiredDate1 = o.ExpiredDate1;
            this.ExpiredDate2 = o.ExpiredDate2;
            this.ExpiredProperty1 = o.ExpiredProperty1;
            this.ExpiredProperty2 = o.ExpiredProperty2;
            this.Found = o.Found;
            this.FoundIn = o.FoundIn;
            this.GovernmentUPRN = o.GovernmentUPRN;
            this.LeaseExpiryDate = o.LeaseExpiryDate;
            this.LeaseProperty = o.LeaseProperty;
            this.Marked = o.Marked;
            this.NoAccess = o.NoAccess;
            this.Postcode = o.Postcode;
            this.PropertyCode = o.PropertyCode;
            this.Rent = o.Rent;
            this.Resurvey = o.Resurvey;
            this.SoldDate = o.SoldDate;
            this.SoldProperty = o.SoldProperty;
            this.SurveyDate = o.SurveyDate;
            this.SurveyTemplate = o.SurveyTemplate;
            this.SurveyType = o.SurveyType;
            this.SurveyorName = o.SurveyorName;
            this.Town = o.Town;
            this.TransferedDate = o.TransferedDate;
            this.TransferedProperty = o.TransferedProperty;
            this.UPRN = o.UPRN;
            this.Updated = o.Updated;
            this.Validated = o.Validated;
            this.DistrictName = o.DistrictName;
            this.EstateName = o.EstateName;
            this.BlockName = o.BlockName;
            this.ArchetypeName = o.ArchetypeName;
            this.Analysis1Name = o.Analysis1Name;
            this.Analysis2Name = o.Analysis2Name;
            this.Analysis3Name = o.Analysis3Name;
            this.Analysis4Name = o.Analysis4Name;
            this.PropertyNotes = o.PropertyNotes;
        }

        /// <summary>
        /// Returns a new Address built by the copy constructor, typed as object for ICloneable, so
        /// callers cast it back; editing the copy leaves this one unchanged.
        /// </summary>
        public object Clone()
        {
            return new Address(this);
        }

        /// <summary>
        /// Address lines, town, county and postcode, the empty ones left out, joined by commas.
        /// </summary>
        public string FormattedAddress
        {
            // Walks Address1, Address2, Town, County and Postcode in that order, trims each one
            // and skips those that are null, empty or only whitespace. For example, Address1 " 1
            // Main St", Address2 null, Town "  ", County "Shire" and Postcode "X1 1AA " give "1
            // Main St, Shire, X1 1AA". With all five empty the result is "". The string is rebuilt
            // on every read.
            get
            {
                string result = "";
                foreach (string part in new string[] { Address1, Address2, Town, County, Postcode })
                {
                    // IsNullOrEmpty is tested first so Trim is never called on null; the Trim test
                    // then drops parts made only of whitespace.
                    if (String.IsNullOrEmpty(part) || part.Trim().Length == 0) continue;
                    // The separator is added only once result holds something, so no leading or
                    // trailing comma appears; the stored fields themselves stay untrimmed.
                    result += (result.Length > 0 ? ", " : "") + part.Trim();
                }
                return result;
            }
        }
    }
}
