/*
 * Holds one appliance record as a flat set of public fields and gives it value semantics: a copy
 * constructor, a Clone built on that constructor, a field-by-field Equals, and a hash taken from
 * the two integer codes. Service history is stored as five numbered slots of parallel fields. The
 * unsuffixed names act as the first slot and the suffixes 2 to 5 as the rest. The copy constructor
 * and Equals each list the fields by hand, so a new field must be added to both; otherwise clones
 * will drop its value and comparisons will ignore it.
 */
using System;

namespace Lifespan.Transfer_Objects {
    /// <summary>
    /// Every field is an int, bool, double, string or nullable DateTime. All of them are value
    /// types or immutable strings, so a copy made field by field shares no mutable state with its
    /// source.
    /// </summary>
    public class Appliance : ICloneable {
        /// <summary>
        /// ApplianceCode and PropertyCode are the only inputs to GetHashCode. If either changes
        /// after the record is used as a key in a hash-based set or dictionary, lookups stop
        /// finding it.
        /// </summary>
        public int ApplianceCode;
        public int PropertyCode;
        public string ApplianceID;
        public string FuelType;
        public string ApplianceName;
        public string ApplianceType;
        public string Location1;
        public string Location2;
        public string BrandName;
        public string ModelName;
        public string Version;
        public string SystemType;
        public string FlueType;
        public string ValveType;
        public bool TenantAppliance;
        public string InstalledBy;
        public DateTime? InstalledDate;
        public string WarrantyPeriod;
        public DateTime? WarrantyExpiryDate;
        /// <summary>
        /// ServicedByCompanyName, ServicedByEngineerName, ServicedByCertificateNumber, ServiceDate
        /// and ActionRequired form service slot 1, together with AppointmentDate and ServiceCost
        /// further down. Slots 2 to 5 repeat these names with a numeric suffix, while ActionTaken
        /// and NextServiceDate exist only for slot 1.
        /// </summary>
        public string ServicedByCompanyName;
        public string ServicedByEngineerName;
        public string ServicedByCertificateNumber;
        public DateTime? ServiceDate;
        public string ActionRequired;
        public string ActionTaken;
        public DateTime? NextServiceDate;
        public string PhotoFilename;
        public string CertificateFilename;
        public string WarrantyFilename;
        public string ServiceComments;
        /// <summary>
        /// LetterDate, Access and Card come in three numbered sets, 1 to 3, separate from the five
        /// service slots.
        /// </summary>
        public DateTime? LetterDate1;
        public DateTime? LetterDate2;
        public DateTime? LetterDate3;
        public bool Access1;
        public bool Access2;
        public bool Access3;
        public bool Card1;
        public bool Card2;
        public bool Card3;
        public string AccessComments;
        public string ServicedByCompanyName2;
        public string ServicedByEngineerName2;
        public string ServicedByCertificateNumber2;
        public string ActionRequired2;
        public DateTime? ServiceDate2;
        public string ServicedByCompanyName3;
        public string ServicedByEngineerName3;
        public string ServicedByCertificateNumber3;
        public string ActionRequired3;
        public DateTime? ServiceDate3;
        public string ServicedByCompanyName4;
        public string ServicedByEngineerName4;
        public string ServicedByCertificateNumber4;
        public string ActionRequired4;
        public DateTime? ServiceDate4;
        public string ServicedByCompanyName5;
        public string ServicedByEngineerName5;
        public string ServicedByCertificateNumber5;
        public string ActionRequired5;
        public DateTime? ServiceDate5;
        public int ApplianceNumber;
        public bool PhotoPortrait;
        public bool CertificatePortrait;
        public bool WarrantyPortrait;
        /// <summary>
        /// Updated is copied and compared like any other field, so two records that differ only in
        /// this flag are unequal.
        /// </summary>
        public bool Updated;
        /// <summary>
        /// The appointment dates are set to null explicitly, which is also the default for a
        /// nullable field, so a new record has no appointment in any slot.
        /// </summary>
        public DateTime? AppointmentDate = null;
        public DateTime? AppointmentDate2 = null;
        public DateTime? AppointmentDate3 = null;
        public DateTime? AppointmentDate4 = null;
        public DateTime? AppointmentDate5 = null;
        /// <summary>
        /// Costs are doubles and Equals compares them with !=, so they match only on exactly the
        /// same binary value; for example, 0.1 + 0.2 does not equal 0.3.
        /// </summary>
        public double ServiceCost;
        public double ServiceCost2;
        public double ServiceCost3;
        public double ServiceCost4;
        public double ServiceCost5;

        /// <summary>
        /// Leaves every field at its default: 0 for codes and costs, false for flags, and null for
        /// strings and dates.
        /// </summary>
        public Appliance() {
        }

        /// <summary>
        /// Copies each field of o in declaration order, and o must not be null or the first read
        /// throws NullReferenceException. Strings are shared by reference while dates, flags, codes
        /// and costs are copied by value, so later edits to the copy never alter o.
        /// </summary>
        public Appliance(Appliance o) {
            this.ApplianceCode = o.ApplianceCode;
            this.PropertyCode = o.PropertyCode;
            this.ApplianceID = o.ApplianceID;
            this.FuelType = o.FuelType;
            this.ApplianceName = o.ApplianceName;
            this.ApplianceType = o.ApplianceType;
            this.Location1 = o.Location1;
            this.Location2 = o.Location2;
            this.BrandName = o.BrandName;
            this.ModelName = o.ModelName;
            this.Version = o.Version;
            this.SystemType = o.SystemType;
            this.FlueType = o.FlueType;
            this.ValveType = o.ValveType;
            this.TenantAppliance = o.TenantAppliance;
            this.InstalledBy = o.InstalledBy;
            this.InstalledDate = o.InstalledDate;
            this.WarrantyPeriod = o.WarrantyPeriod;
            this.WarrantyExpiryDate = o.WarrantyExpiryDate;
            this.ServicedByCompanyName = o.ServicedByCompanyName;
            this.ServicedByEngineerName = o.ServicedByEngineerName;
            this.ServicedByCertificateNumber = o.ServicedByCertificateNumber;
            this.ServiceDate = o.ServiceDate;
            this.ActionRequired = o.ActionRequired;
            this.ActionTaken = o.ActionTaken;
            this.NextServiceDate = o.NextServiceDate;

            this.PhotoFilename = o.PhotoFilename;
            this.CertificateFilename = o.CertificateFilename;
            this.WarrantyFilename = o.WarrantyFilename;
            this.ServiceComments = o.ServiceComments;

            this.LetterDate1 = o.LetterDate1;
            this.LetterDate2 = o.LetterDate2;
            this.LetterDate3 = o.LetterDate3;
            this.Access1 = o.Access1;
            this.Access2 = o.Access2;
            this.Access3 = o.Access3;
            this.Card1 = o.Card1;
            this.Card2 = o.Card2;
            this.Card3 = o.Card3;
            this.AccessComments = o.AccessComments;
            // Slots 2 to 5 are copied in the same order each time: company, engineer, certificate,
            // action, date. The appointment dates and costs for all slots follow after Updated.
            this.ServicedByCompanyName2 = o.ServicedByCompanyName2;
            this.ServicedByEngineerName2 = o.ServicedByEngineerName2;
            this.ServicedByCertificateNumber2 = o.ServicedByCertificateNumber2;
            this.ActionRequired2 = o.ActionRequired2;
            this.ServiceDate2 = o.ServiceDate2;
            this.ServicedByCompanyName3 = o.ServicedByCompanyName3;
            this.ServicedByEngineerName3 = o.ServicedByEngineerName3;
            this.ServicedByCertificateNumber3 = o.ServicedByCertificateNumber3;
            this.ActionRequired3 = o.ActionRequired3;
            this.ServiceDate3 = o.ServiceDate3;
            this.ServicedByCompanyName4 = o.ServicedByCompanyName4;
            this.ServicedByEngineerName4 = o.ServicedByEngineerName4;
            this.ServicedByCertificateNumber4 = o.ServicedByCertificateNumber4;
            this.ActionRequired4 = o.ActionRequired4;
            this.ServiceDate4 = o.ServiceDate4;
            this.ServicedByCompanyName5 = o.ServicedByCompanyName5;
            this.ServicedByEngineerName5 = o.ServicedByEngineerName5;
            this.ServicedByCertificateNumber5 = o.ServicedByCertificateNumber5;
            this.ActionRequired5 = o.ActionRequired5;
            this.ServiceDate5 = o.ServiceDate5;
            this.ApplianceNumber = o.ApplianceNumber;
            this.PhotoPortrait = o.PhotoPortrait;
            this.CertificatePortrait = o.CertificatePortrait;
            this.WarrantyPortrait = o.WarrantyPortrait;
            this.Updated = o.Updated;
            this.AppointmentDate = o.AppointmentDate;
            this.AppointmentDate2 = o.AppointmentDate2;
            this.AppointmentDate3 = o.AppointmentDate3;
            this.AppointmentDate4 = o.AppointmentDate4;
            this.AppointmentDate5 = o.AppointmentDate5;
            this.ServiceCost = o.ServiceCost;
            this.ServiceCost2 = o.ServiceCost2;
            this.ServiceCost3 = o.ServiceCost3;
            this.ServiceCost4 = o.ServiceCost4;
            this.ServiceCost5 = o.ServiceCost5;
        }

        #region ICloneable Members

        /// <summary>
        /// Returns a new Appliance made through the copy constructor, typed as object as ICloneable
        /// requires, so callers cast the result back to Appliance.
        /// </summary>
        public object Clone() {
            return new Appliance(this);
        }

        #endregion

        /// <summary>
        /// Compares fields in declaration order and returns false at the first difference. A null
        /// argument throws NullReferenceException. An argument of another type makes the cast throw
        /// InvalidCastException, which the catch turns into false.
        /// </summary>
        public override bool Equals(object obj) {
            if (obj == null) {
                throw new NullReferenceException("Object to be compared cannot be null");
            }
            try {
                // The local variable has the same name as the class, so inside this block
                // Appliance.X reads the argument's field, not a static member.
                Appliance Appliance = (Appliance)obj;
                if (this.ApplianceCode != Appliance.ApplianceCode)
                    return false;
                if (this.PropertyCode != Appliance.PropertyCode)
                    return false;
                // Strings compare with the string == operator, which is ordinal and
                // case-sensitive. "Boiler" and "boiler" differ, two nulls match, and null does not
                // match an empty string.
                if (this.ApplianceID != Appliance.ApplianceID)
                    return false;
                if (this.FuelType != Appliance.FuelType)
                    return false;
                if (this.ApplianceName != Appliance.ApplianceName)
                    return false;
                if (this.ApplianceType != Appliance.ApplianceType)
                    return false;
                if (this.Location1 != Appliance.Location1)
                    return false;
                if (this.Location2 != Appliance.Location2)
                    return false;
                if (this.BrandName != Appliance.BrandName)
                    return false;
                if (this.ModelName != Appliance.ModelName)
                    return false;
                if (this.Version != Appliance.Version)
                    return false;
                if (this.SystemType != Appliance.SystemType)
                    return false;
                if (this.FlueType != Appliance.FlueType)
                    return false;
                if (this.ValveType != Appliance.ValveType)
                    return false;
                if (this.TenantAppliance != Appliance.TenantAppliance)
                    return false;
                if (this.InstalledBy != Appliance.InstalledBy)
                    return false;
                // Nullable dates use lifted comparison: both null match, and a null never matches
                // a date. Otherwise the DateTime values compare by ticks, ignoring Kind, so
                // 10:00:00 and 10:00:01 on the same day differ.
                if (this.InstalledDate != Appliance.InstalledDate)
                    return false;
                if (this.WarrantyPeriod != Appliance.WarrantyPeriod)
                    return false;
                if (this.WarrantyExpiryDate != Appliance.WarrantyExpiryDate)
                    return false;
                if (this.ServicedByCompanyName != Appliance.ServicedByCompanyName)
                    return false;
                if (this.ServicedByEngineerName != Appliance.ServicedByEngineerName)
                    return false;
                if (this.ServicedByCertificateNumber != Appliance.ServicedByCertificateNumber)
                    return false;
                if (this.ServiceDate != Appliance.ServiceDate)
                    return false;
                if (this.ActionRequired != Appliance.ActionRequired)
                    return false;
                if (this.ActionTaken != Appliance.ActionTaken)
                    return false;
                if (this.NextServiceDate != Appliance.NextServiceDate)
                    return false;
                if (this.PhotoFilename != Appliance.PhotoFilename)
                    return false;
                if (this.CertificateFilename != Appliance.CertificateFilename)
                    return false;
                if (this.WarrantyFilename != Appliance.WarrantyFilename)
                    return false;
                if (this.ServiceComments != Appliance.ServiceComments)
                    return false;
                if (this.LetterDate1 != Appliance.LetterDate1)
                    return false;
                if (this.LetterDate2 != Appliance.LetterDate2)
                    return false;
                if (this.LetterDate3 != Appliance.LetterDate3)
                    return false;
                // Access and Card flags compare as plain bools by position, so swapping the values
                // of Access1 and Access2 makes two records unequal.
                if (this.Access1 != Appliance.Access1)
                    return false;
                if (this.Access2 != Appliance.Access2)
                    return false;
                if (this.Access3 != Appliance.Access3)
                    return false;
                if (this.Card1 != Appliance.Card1)
                    return false;
                if (this.Card2 != Appliance.Card2)
                    return false;
                if (this.Card3 != Appliance.Card3)
                    return false;
                if (this.AccessComments != Appliance.AccessComments)
                    return false;
                // Each extra service slot is compared field by field like slot 1. A slot whose
                // strings and date are all null matches only another slot that is null in the same
                // fields.
                if (this.ServicedByCompanyName2 != Appliance.ServicedByCompanyName2)
                    return false;
                if (this.ServicedByEngineerName2 != Appliance.ServicedByEngineerName2)
                    return false;
                if (this.ServicedByCertificateNumber2 != Appliance.ServicedByCertificateNumber2)
                    return false;
                if (this.ActionRequired2 != Appliance.ActionRequired2)
                    return false;
                if (this.ServiceDate2 != Appliance.ServiceDate2)
                    return false;
                if (this.ServicedByCompanyName3 != Appliance.ServicedByCompanyName3)
                    return false;
                if (this.ServicedByEngineerName3 != Appliance.ServicedByEngineerName3)
                    return false;
                if (this.ServicedByCertificateNumber3 != Appliance.ServicedByCertificateNumber3)
                    return false;
                if (this.ActionRequired3 != Appliance.ActionRequired3)
                    return false;
                if (this.ServiceDate3 != Appliance.ServiceDate3)
                    return false;
                if (this.ServicedByCompanyName4 != Appliance.ServicedByCompanyName4)
                    return false;
                if (this.ServicedByEngineerName4 != Appliance.ServicedByEngineerName4)
                    return false;
                if (this.ServicedByCertificateNumber4 != Appliance.ServicedByCertificateNumber4)
                    return false;
                if (this.ActionRequired4 != Appliance.ActionRequired4)
                    return false;
                if (this.ServiceDate4 != Appliance.ServiceDate4)
                    return false;
                if (this.ServicedByCompanyName5 != Appliance.ServicedByCompanyName5)
                    return false;
                if (this.ServicedByEngineerName5 != Appliance.ServicedByEngineerName5)
                    return false;
                if (this.ServicedByCertificateNumber5 != Appliance.ServicedByCertificateNumber5)
                    return false;
                if (this.ActionRequired5 != Appliance.ActionRequired5)
                    return false;
                if (this.ServiceDate5 != Appliance.ServiceDate5)
                    return false;
                // ApplianceNumber is checked apart from ApplianceCode, so two records with the
                // same code but different numbers are unequal.
                if (this.ApplianceNumber != Appliance.ApplianceNumber)
                    return false;
                if (this.PhotoPortrait != Appliance.PhotoPortrait)
                    return false;
                if (this.CertificatePortrait != Appliance.CertificatePortrait)
                    return false;
                if (this.WarrantyPortrait != Appliance.WarrantyPortrait)
                    return false;
                if (this.Updated != Appliance.Updated)
                    return false;
                if (this.AppointmentDate != Appliance.AppointmentDate)
                    return false;
                if (this.AppointmentDate2 != Appliance.AppointmentDate2)
                    return false;
                if (this.AppointmentDate3 != Appliance.AppointmentDate3)
                    return false;
                if (this.AppointmentDate4 != Appliance.AppointmentDate4)
                    return false;
                if (this.AppointmentDate5 != Appliance.AppointmentDate5)
                    return false;
                // Exact double comparison treats 0.0 and -0.0 as the same value, so those two
                // costs count as equal.
                if (this.ServiceCost != Appliance.ServiceCost)
                    return false;
                if (this.ServiceCost2 != Appliance.ServiceCost2)
                    return false;
                if (this.ServiceCost3 != Appliance.ServiceCost3)
                    return false;
                if (this.ServiceCost4 != Appliance.ServiceCost4)
                    return false;
                if (this.ServiceCost5 != Appliance.ServiceCost5)
                    return false;

                // Reached only when every field has matched.
                return true;
            } catch {
                // Only an exception inside the try lands here. With a non-null argument, the cast
                // is the only step that can throw.
                return false;
            }
        }

        /// <summary>
        /// Returns a hash built from fields Equals compares, so records equal by value hash alike.
        /// </summary>
        public override int GetHashCode() {
            // unchecked lets the multiply and add wrap on overflow instead of throwing in a
            // checked build. For example, ApplianceCode 2 and PropertyCode 5 give 2 * 31 + 5 = 67.
            // Records that differ only in other fields share a hash, which is allowed because only
            // equal records must match.
            return unchecked(this.ApplianceCode * 31 + this.PropertyCode);
        }
    }
}
