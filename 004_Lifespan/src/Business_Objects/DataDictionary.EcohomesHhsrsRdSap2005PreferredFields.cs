/*
 * Six private lookups answer, for one column name, whether that name is in a fixed "preferred"
 * subset of one record kind's fields: Ecohomes, HHSRS, planned maintenance headers, planned
 * maintenance data, property attributes and RdSap2005. Each method is one string switch that
 * returns a constant bool per case label, with a default of false. They read no fields and share
 * no state, so they can be called in any order and give the same answer every time. The same
 * column name can get different answers in different lookups (SurveyDate is true for HHSRS and
 * RdSap2005 but false for both planned maintenance kinds), so callers must choose the lookup that
 * matches the record kind.
 */
namespace Lifespan.Business_Objects
{
    /// <summary>
    /// DataDictionary
    /// </summary>
    public partial class DataDictionary
    {
        /// <summary>
        /// Ecohomes lookup: Fieldname is compared with each case label in turn, by exact,
        /// case-sensitive match, and the constant for the first match is returned. A name that
        /// matches no label, including null, falls to the default and returns false. For example,
        /// "Man1" returns true, "man1" returns false, and "Man1a" returns false. Because the
        /// default is false, every case that returns false gives the same result as leaving that
        /// name out; only the true cases change behaviour.
        /// </summary>
        private bool GetEcohomesPreferredField(string Fieldname)
        {
            // A C# switch on a string compares ordinally, so case and spacing must match exactly;
            // " SiteReference" with a leading space is not found. Listing the same label twice in
            // one switch is a compile error, so each name has exactly one answer in each method.
            switch (Fieldname)
            {
                // Of the record-level fields listed first, SiteReference, HouseType, AgeBand,
                // AssessmentDate and LastUpdatedDate are preferred; Comments is the only one of
                // them that is not.
                case "SiteReference": //TEXT(30)
                    return true;
                case "HouseType": //TEXT(30)
                    return true;
                case "AgeBand": //TEXT(30)
                    return true;
                // Listing Comments as false does not change the outcome, because an unlisted name
                // also returns false. The entry still shows that the name was classified on
                // purpose. Deleting it leaves behaviour unchanged, but changing it to true adds
                // Comments to the preferred set.
                case "Comments": //TEXT(100)
                    return false;
                case "AssessmentDate": //DATETIME
                    return true;
                case "LastUpdatedDate": //DATETIME
                    return true;

                // Within each credit group the pattern is the same: the plain numbered code (Man1
                // to Man4) returns true, and its lettered or OptionN breakdowns (Man1a,
                // Man1bOption2 and so on) return false. So "Man3" is preferred but "Man3b" is not.
                case "Man1":
                    return true;
                case "Man1a":
                    return false;
                case "Man1b":
                    return false;
                case "Man1bOption1":
                    return false;
                case "Man1bOption2":
                    return false;
                // Man2 follows the group pattern: the numbered code is true and its a/b breakdowns
                // below it are false.
                case "Man2":
                    return true;
                case "Man2a":
                    return false;
                case "Man2b":
                    return false;
                case "Man3":
                    return true;
                case "Man3a":
                    return false;
                case "Man3b":
                    return false;
                // Man4 is true; all four of its breakdowns, including the two-level Man4aOption1a
                // and Man4aOption1b, are false.
                case "Man4":
                    return true;
                case "Man4a":
                    return false;
                case "Man4aOption1a":
                    return false;
                case "Man4aOption1b":
                    return false;
                case "Man4aOption2":
                    return false;
                // Each group ends with a ...Total name that returns true, so the group total is
                // always in the preferred set for the groups listed here: ManTotal, EneTotal,
                // TraTotal, PolTotal, WatTotal, HeaTotal and WasTotal.
                case "ManTotal":
                    return true;

                // The Ene group has the most entries in this method. Ene1 to Ene6 return true, and
                // every lettered or OptionN breakdown of them returns false. For example,
                // Ene1eOption3 returns false.
                case "Ene1":
                    return true;
                case "Ene1a":
                    return false;
                case "Ene1aOption1":
                    return false;
                case "Ene1aOption2":
                    return false;
                case "Ene1b":
                    return false;
                case "Ene1bOption1":
                    return false;
                case "Ene1bOption2":
                    return false;
                case "Ene1bOption3":
                    return false;
                case "Ene1c":
                    return false;
                case "Ene1d":
                    return false;
                case "Ene1e":
                    return false;
                case "Ene1eOption1":
                    return false;
                case "Ene1eOption2":
                    return false;
                case "Ene1eOption3":
                    return false;
                case "Ene1f":
                    return false;
                // Ene2 is true, while its a to d breakdowns are false.
                case "Ene2":
                    return true;
                case "Ene2a":
                    return false;
                case "Ene2b":
                    return false;
                case "Ene2c":
                    return false;
                case "Ene2d":
                    return false;
                // Ene3 and Ene4 follow the same rule; their Option breakdowns return false.
                case "Ene3":
                    return true;
                case "Ene3a":
                    return false;
                case "Ene3aOption1":
                    return false;
                case "Ene3aOption2":
                    return false;
                case "Ene3b":
                    return false;
                case "Ene4":
                    return true;
                case "Ene4a":
                    return false;
                case "Ene4aOption1":
                    return false;
                case "Ene4aOption2":
                    return false;
                // Ene5 and Ene6 each have only lettered breakdowns, and all of those return false.
                case "Ene5":
                    return true;
                case "Ene5a":
                    return false;
                case "Ene6":
                    return true;
                case "Ene6a":
                    return false;
                case "Ene6b":
                    return false;
                // EneTotal returns true, like the other group totals.
                case "EneTotal":
                    return true;

                // The Tra group has a single numbered code. Tra1 returns true, and the urban and
                // rural option names below it return false.
                case "Tra1":
                    return true;
                // Tra1IsRural is the only breakdown name in this method that returns true. Every
                // other sub-field of a numbered code, lettered or OptionN, returns false, so this
                // entry breaks the group pattern deliberately and should be kept when editing.
                case "Tra1IsRural":
                    return true;
                // The two Urban options and four Rural options are all false, whichever value
                // Tra1IsRural holds. This lookup depends only on the name, not on any record
                // value.
                case "Tra1UrbanOption1":
                    return false;
                case "Tra1UrbanOption2":
                    return false;
                case "Tra1RuralOption1":
                    return false;
                case "Tra1RuralOption2":
                    return false;
                case "Tra1RuralOption3":
                    return false;
                case "Tra1RuralOption4":
                    return false;
                case "TraTotal":
                    return true;

                // The Pol group has one code: Pol1 is true, Pol1a and its two options are false,
                // and PolTotal is true.
                case "Pol1":
                    return true;
                case "Pol1a":
                    return false;
                case "Pol1aOption1":
                    return false;
                case "Pol1aOption2":
                    return false;
                case "PolTotal":
                    return true;

                // Wat1 has the longest run of lettered breakdowns, a to i, plus three options on
                // Wat1c. All of them return false, and only Wat1 itself returns true.
                case "Wat1":
                    return true;
                case "Wat1a":
                    return false;
                case "Wat1b":
                    return false;
                case "Wat1c":
                    return false;
                case "Wat1cOption1":
                    return false;
                case "Wat1cOption2":
                    return false;
                case "Wat1cOption3":
                    return false;
                case "Wat1d":
                    return false;
                case "Wat1e":
                    return false;
                case "Wat1f":
                    return false;
                case "Wat1g":
                    return false;
                case "Wat1h":
                    return false;
                case "Wat1i":
                    return false;
                // Wat2 is true, Wat2a is false and WatTotal is true, the same shape as the other
                // groups.
                case "Wat2":
                    return true;
                case "Wat2a":
                    return false;
                case "WatTotal":
                    return true;

                // Hea1, Hea2 and Hea3 are true. Their a breakdowns and the four Hea3a options are
                // false.
                case "Hea1":
                    return true;
                case "Hea1a":
                    return false;
                case "Hea2":
                    return true;
                case "Hea2a":
                    return false;
                case "Hea3":
                    return true;
                case "Hea3a":
                    return false;
                case "Hea3aOption1":
                    return false;
                case "Hea3aOption2":
                    return false;
                case "Hea3aOption3":
                    return false;
                case "Hea3aOption4":
                    return false;
                case "HeaTotal":
                    return true;

                // Was1 to Was3 are true. Was1a to Was1d, Was2a with its options, and Was3a are
                // false.
                case "Was1":
                    return true;
                case "Was1a":
                    return false;
                case "Was1b":
                    return false;
                case "Was1c":
                    return false;
                case "Was1d":
                    return false;
                case "Was2":
                    return true;
                case "Was2a":
                    return false;
                case "Was2aOption1":
                    return false;
                case "Was2aOption2":
                    return false;
                case "Was3":
                    return true;
                case "Was3a":
                    return false;
                case "WasTotal":
                    return true;

                // Total, which stands apart from the per-group totals, also returns true.
                case "Total":
                    return true;

                // Any other name, including null, an empty string or a name with different
                // capitalisation, returns false. Adding a new Ecohomes column has no effect here
                // unless a case label returning true is added for it.
                default:
                    return false;
            }
        }

        /// <summary>
        /// HHSRS lookup: same exact, case-sensitive switch with a default of false. Item-level rows
        /// come in four parallel families: Risk, Score, Compliant and Cost. Among these only the
        /// Risk family is preferred at item level, while the group-level and overall compliance and
        /// cost values are preferred and the scores are not. For example, "R2_3Risk" returns true,
        /// "R2_3Score" returns false and "R2Cost" returns true.
        /// </summary>
        private bool GetHhsrsPreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                // The identifying columns HHSRSCode and PropertyCode return false, the same answer
                // an unlisted name would get.
                case "HHSRSCode":// UNIQUEIDENTIFIER
                    return false;
                case "PropertyCode":// TEXT(10)
                    return false;
                // SurveyDate, DwellingType and Occupancy are preferred; Comments below them is
                // not.
                case "SurveyDate":// DATETIME
                    return true;
                case "DwellingType":// TEXT(35)
                    return true;
                case "Occupancy":// TEXT(15)
                    return true;
                case "Comments":// TEXT(100)
                    return false;
                // Every item Risk name returns true. There are 29 items: R1_1 to R1_10, R2_1 to
                // R2_4, R3_1 to R3_4 and R4_1 to R4_11. A suffix outside these ranges, such as
                // R2_5Risk or R1_11Risk, has no label, so it falls to the default and returns
                // false.
                case "R1_1Risk":// TEXT(25)
                    return true;
                case "R1_2Risk":// TEXT(25)
                    return true;
                case "R1_3Risk":// TEXT(25)
                    return true;
                case "R1_4Risk":// TEXT(25)
                    return true;
                case "R1_5Risk":// TEXT(25)
                    return true;
                case "R1_6Risk":// TEXT(25)
                    return true;
                case "R1_7Risk":// TEXT(25)
                    return true;
                case "R1_8Risk":// TEXT(25)
                    return true;
                case "R1_9Risk":// TEXT(25)
                    return true;
                case "R1_10Risk":// TEXT(25)
                    return true;
                case "R2_1Risk":// TEXT(25)
                    return true;
                case "R2_2Risk":// TEXT(25)
                    return true;
                case "R2_3Risk":// TEXT(25)
                    return true;
                case "R2_4Risk":// TEXT(25)
                    return true;
                case "R3_1Risk":// TEXT(25)
                    return true;
                case "R3_2Risk":// TEXT(25)
                    return true;
                case "R3_3Risk":// TEXT(25)
                    return true;
                case "R3_4Risk":// TEXT(25)
                    return true;
                case "R4_1Risk":// TEXT(25)
                    return true;
                case "R4_2Risk":// TEXT(25)
                    return true;
                case "R4_3Risk":// TEXT(25)
                    return true;
                case "R4_4Risk":// TEXT(25)
                    return true;
                case "R4_5Risk":// TEXT(25)
                    return true;
                case "R4_6Risk":// TEXT(25)
                    return true;
                case "R4_7Risk":// TEXT(25)
                    return true;
                case "R4_8Risk":// TEXT(25)
                    return true;
                case "R4_9Risk":// TEXT(25)
                    return true;
                case "R4_10Risk":// TEXT(25)
                    return true;
                case "R4_11Risk":// TEXT(25)
                    return true;
                // Every item Score name returns false, for the same 29 items as the Risk names. If
                // these labels were removed, the results would not change.
                case "R1_1Score":// INT
                    return false;
                case "R1_2Score":// INT
                    return false;
                case "R1_3Score":// INT
                    return false;
                case "R1_4Score":// INT
                    return false;
                case "R1_5Score":// INT
                    return false;
                case "R1_6Score":// INT
                    return false;
                case "R1_7Score":// INT
                    return false;
                case "R1_8Score":// INT
                    return false;
                case "R1_9Score":// INT
                    return false;
                case "R1_10Score":// INT
                    return false;
                case "R2_1Score":// INT
                    return false;
                case "R2_2Score":// INT
                    return false;
                case "R2_3Score":// INT
                    return false;
                case "R2_4Score":// INT
                    return false;
                case "R3_1Score":// INT
                    return false;
                case "R3_2Score":// INT
                    return false;
                case "R3_3Score":// INT
                    return false;
                case "R3_4Score":// INT
                    return false;
                case "R4_1Score":// INT
                    return false;
                case "R4_2Score":// INT
                    return false;
                case "R4_3Score":// INT
                    return false;
                case "R4_4Score":// INT
                    return false;
                case "R4_5Score":// INT
                    return false;
                case "R4_6Score":// INT
                    return false;
                case "R4_7Score":// INT
                    return false;
                case "R4_8Score":// INT
                    return false;
                case "R4_9Score":// INT
                    return false;
                case "R4_10Score":// INT
                    return false;
                case "R4_11Score":// INT
                    return false;
                // Every item Compliant name returns false as well. Compliance is preferred only at
                // group and overall level, further down.
                case "R1_1Compliant":// INT
                    return false;
                case "R1_2Compliant":// INT
                    return false;
                case "R1_3Compliant":// INT
                    return false;
                case "R1_4Compliant":// INT
                    return false;
                case "R1_5Compliant":// INT
                    return false;
                case "R1_6Compliant":// INT
                    return false;
                case "R1_7Compliant":// INT
                    return false;
                case "R1_8Compliant":// INT
                    return false;
                case "R1_9Compliant":// INT
                    return false;
                case "R1_10Compliant":// INT
                    return false;
                case "R2_1Compliant":// INT
                    return false;
                case "R2_2Compliant":// INT
                    return false;
                case "R2_3Compliant":// INT
                    return false;
                case "R2_4Compliant":// INT
                    return false;
                case "R3_1Compliant":// INT
                    return false;
                case "R3_2Compliant":// INT
                    return false;
                case "R3_3Compliant":// INT
                    return false;
                case "R3_4Compliant":// INT
                    return false;
                case "R4_1Compliant":// INT
                    return false;
                case "R4_2Compliant":// INT
                    return false;
                case "R4_3Compliant":// INT
                    return false;
                case "R4_4Compliant":// INT
                    return false;
                case "R4_5Compliant":// INT
                    return false;
                case "R4_6Compliant":// INT
                    return false;
                case "R4_7Compliant":// INT
                    return false;
                case "R4_8Compliant":// INT
                    return false;
                case "R4_9Compliant":// INT
                    return false;
                case "R4_10Compliant":// INT
                    return false;
                case "R4_11Compliant":// INT
                    return false;
                // The four group scores, R1Score to R4Score, are not preferred, even though the
                // group compliance and cost names next to them are.
                case "R1Score":// INT
                    return false;
                case "R2Score":// INT
                    return false;
                case "R3Score":// INT
                    return false;
                case "R4Score":// INT
                    return false;
                // Group compliance names R1Compliant to R4Compliant return true. These are the
                // only Compliant names with true besides the overall Compliant and
                // CompliantOverride.
                case "R1Compliant":// TEXT(3)
                    return true;
                case "R2Compliant":// TEXT(3)
                    return true;
                case "R3Compliant":// TEXT(3)
                    return true;
                case "R4Compliant":// TEXT(3)
                    return true;
                // The overall Compliant returns true and the overall Score returns false, the same
                // split as at group level.
                case "Compliant":// TEXT(3)
                    return true;
                case "Score":// INT
                    return false;
                // CompliantOverride is preferred but CompliantOverrideReason is not, so the
                // override value counts without its reason text.
                case "CompliantOverride":// TEXT(3)
                    return true;
                case "CompliantOverrideReason":// TEXT(100)
                    return false;
                // Here Updated is false and SurveyorName is true. The planned maintenance and
                // property attribute lookups return false for SurveyorName, so the answer for this
                // name depends on which lookup is called.
                case "Updated":// DATETIME
                    return false;
                case "SurveyorName":// TEXT(30)
                    return true;
                // All 29 item Cost names return false, so cost is preferred only at group and
                // overall level.
                case "R1_1Cost":// MONEY
                    return false;
                case "R1_2Cost":// MONEY
                    return false;
                case "R1_3Cost":// MONEY
                    return false;
                case "R1_4Cost":// MONEY
                    return false;
                case "R1_5Cost":// MONEY
                    return false;
                case "R1_6Cost":// MONEY
                    return false;
                case "R1_7Cost":// MONEY
                    return false;
                case "R1_8Cost":// MONEY
                    return false;
                case "R1_9Cost":// MONEY
                    return false;
                case "R1_10Cost":// MONEY
                    return false;
                case "R2_1Cost":// MONEY
                    return false;
                case "R2_2Cost":// MONEY
                    return false;
                case "R2_3Cost":// MONEY
                    return false;
                case "R2_4Cost":// MONEY
                    return false;
                case "R3_1Cost":// MONEY
                    return false;
                case "R3_2Cost":// MONEY
                    return false;
                case "R3_3Cost":// MONEY
                    return false;
                case "R3_4Cost":// MONEY
                    return false;
                case "R4_1Cost":// MONEY
                    return false;
                case "R4_2Cost":// MONEY
                    return false;
                case "R4_3Cost":// MONEY
                    return false;
                case "R4_4Cost":// MONEY
                    return false;
                case "R4_5Cost":// MONEY
                    return false;
                case "R4_6Cost":// MONEY
                    return false;
                case "R4_7Cost":// MONEY
                    return false;
                case "R4_8Cost":// MONEY
                    return false;
                case "R4_9Cost":// MONEY
                    return false;
                case "R4_10Cost":// MONEY
                    return false;
                case "R4_11Cost":// MONEY
                    return false;
                // Group costs R1Cost to R4Cost and the overall Cost return true, so the HHSRS
                // preferred set ends with these five cost names.
                case "R1Cost":// MONEY
                    return true;
                case "R2Cost":// MONEY
                    return true;
                case "R3Cost":// MONEY
                    return true;
                case "R4Cost":// MONEY
                    return true;
                case "Cost":// MONEY
                    return true;
                // Unlisted names, null and wrongly cased names such as "r1cost" return false.
                default:
                    return false;
            }
        }

        /// <summary>
        /// Planned maintenance header lookup: five of its twelve labelled names return true
        /// (ActionType, MaintenanceGroupCode, RatesHeaderCode, RatesItemCode and InstallationDate).
        /// Everything else, listed or not, returns false. It uses the same exact, case-sensitive
        /// match as the other lookups.
        /// </summary>
        private bool GetPlannedMaintenancePreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                // ActionType, MaintenanceGroupCode, RatesHeaderCode and RatesItemCode are also
                // true in the planned maintenance data lookup, so both kinds agree on these four.
                case "ActionType":// TEXT(20)
                    return true;
                case "MaintenanceGroupCode":// TEXT(100)
                    return true;
                // MaintenanceHeaderCode and PropertyCode are false here and in the data lookup.
                case "MaintenanceHeaderCode":// INT
                    return false;
                case "PropertyCode":// TEXT(10)
                    return false;
                case "RatesHeaderCode":// TEXT(40)
                    return true;
                case "RatesItemCode":// TEXT(10)
                    return true;
                // The Current and Replacement variants of RatesHeaderCode return false, while
                // RatesHeaderCode itself is true. Only the exact label counts; a name that merely
                // starts with a true name does not inherit its answer.
                case "RatesHeaderCodeCurrent":// TEXT(40)
                    return false;
                case "RatesHeaderCodeReplacement":// TEXT(40)
                    return false;
                // Updated, SurveyorName and SurveyDate are all false here. The HHSRS lookup
                // returns true for SurveyorName and SurveyDate, so passing a planned maintenance
                // name to the wrong lookup can change the result.
                case "Updated":// DATETIME
                    return false;
                case "SurveyorName":// TEXT(30)
                    return false;
                case "SurveyDate":// DATETIME
                    return false;
                // InstallationDate is preferred and is the one header name here with no
                // counterpart in the data lookup.
                case "InstallationDate":// TEXT(30)
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Planned maintenance data lookup: the labels are in alphabetical order. Seventeen of the
        /// twenty-five return true and eight return false. Order has no effect on a string switch,
        /// so keeping the alphabetical order only helps finding entries. An unlisted or null name
        /// returns false.
        /// </summary>
        private bool GetPlannedMaintenanceDataPreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                // ActionType and ActionYear are both preferred, as are the four category codes
                // below them.
                case "ActionType":// TEXT(20)
                    return true;
                case "ActionYear":// INT
                    return true;
                case "Category1Code":// TEXT(10)
                    return true;
                case "Category2Code":// TEXT(10)
                    return true;
                case "Category3Code":// TEXT(10)
                    return true;
                case "Category4Code":// TEXT(10)
                    return true;
                // Completed and ConditionCode return true, as do both Cost and CostOverride.
                case "Completed":// TEXT(3)
                    return true;
                case "ConditionCode":// TEXT(10)
                    return true;
                case "Cost":// MONEY
                    return true;
                case "CostOverride":// MONEY
                    return true;
                // ElementCode, MaintenanceDataCode and MaintenanceHeaderCode are not preferred,
                // while MaintenanceGroupCode between them is.
                case "ElementCode":// TEXT(10)
                    return false;
                case "MaintenanceDataCode":// INT
                    return false;
                case "MaintenanceGroupCode":// TEXT(100)
                    return true;
                case "MaintenanceHeaderCode":// INT
                    return false;
                // PriorityCode and Quantity are preferred; PropertyCode between them is not.
                case "PriorityCode":// INT
                    return true;
                case "PropertyCode":// TEXT(10)
                    return false;
                case "Quantity":// FLOAT(51)
                    return true;
                // RatesDataCode and RemainingLife are false. RatesHeaderCode and RatesItemCode,
                // which sit between them alphabetically, are true.
                case "RatesDataCode":// INT
                    return false;
                case "RatesHeaderCode":// TEXT(40)
                    return true;
                case "RatesItemCode":// TEXT(10)
                    return true;
                case "RemainingLife":// INT
                    return false;
                // Of the scaffold names, only ScaffoldCode is not preferred; ScaffoldCost and
                // ScaffoldQuantity are.
                case "ScaffoldCode":// TEXT(20)
                    return false;
                case "ScaffoldCost":// MONEY
                    return true;
                case "ScaffoldQuantity":// INT
                    return true;
                // SubelementCode is false, like ElementCode, so neither element identifier is in
                // the preferred set.
                case "SubelementCode":// TEXT(10)
                    return false;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Property attribute lookup: only two names return true, Attribute and Value. The other
        /// seven labels and every unlisted name return false.
        /// </summary>
        private bool GetPropertyAttributePreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                // Attribute returns true while AttributeCode returns false. The match is on the
                // whole string, so the shared prefix has no effect.
                case "Attribute":// TEXT(50)
                    return true;
                case "AttributeCode":// TEXT(10)
                    return false;
                case "MenuOrder":// INT
                    return false;
                case "PropertyCode":// TEXT(10)
                    return false;
                case "Updated":// DATETIME
                    return false;
                // Value returns true and ValueCode returns false, the same split as Attribute and
                // AttributeCode.
                case "Value":// TEXT(255)
                    return true;
                case "ValueCode":// TEXT(10)
                    return false;
                // SurveyorName and SurveyDate are false here, unlike in the HHSRS and RdSap2005
                // lookups.
                case "SurveyorName":// TEXT(30)
                    return false;
                case "SurveyDate":// DATETIME
                    return false;
                default:
                    return false;
            }
        }

        /// <summary>
        /// RdSap2005 lookup, the largest switch: it uses the same exact, case-sensitive match with
        /// a default of false. Preferred names are mostly the main-dwelling and heating inputs.
        /// Measurements, extension and second-extension details, per-window and per-rooflight rows,
        /// names starting with an underscore, evidence columns and the result or rating columns all
        /// return false. From "NoOfOpenFlues" onward the labels carry no type comment, but they
        /// follow the same rule.
        /// </summary>
        private bool GetRdSap2005PreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                // Comments returns false in each of the three lookups that list it (Ecohomes,
                // HHSRS and this one).
                case "Comments":// TEXT(100)
                    return false;
                case "CloneType":// TEXT(255)
                    return true;
                // Among the age bands only AgeBandMain is preferred. AgeBandExtension and
                // AgeBandRoof here, and AgeBandExtension2, AgeBandRoofExtension and
                // AgeBandRoofExtension2 further down, all return false.
                case "AgeBandExtension":// INT
                    return false;
                case "AgeBandMain":// INT
                    return true;
                case "AgeBandRoof":// INT
                    return false;
                // Basement measurements and insulation return false, while BasementPresent returns
                // true. The same split applies to the conservatory names.
                case "BasementFloorArea":// FLOAT(51)
                    return false;
                case "BasementFloorHeight":// FLOAT(51)
                    return false;
                case "BasementFloorInsulation":// TEXT(1)
                    return false;
                case "BasementFloorPerimeter":// FLOAT(51)
                    return false;
                case "BasementPresent":// TEXT(1)
                    return true;
                // All five Block names, from BlockCorridorType to BlockWallLength, return true.
                case "BlockCorridorType":// INT
                    return true;
                case "BlockFloorLevel":// INT
                    return true;
                case "BlockFloorType":// INT
                    return true;
                case "BlockNoOfStoreys":// INT
                    return true;
                case "BlockWallLength":// FLOAT(51)
                    return true;
                // The boiler inputs BoilerEfficiency, BoilerManufacturer, BoilerModel,
                // BoilerSelect and BoilerVersion return true. BoilerDatabaseVersion,
                // BoilerDatabaseDate and BoilerCode further down return false.
                case "BoilerEfficiency":// INT
                    return true;
                case "BoilerManufacturer":// TEXT(50)
                    return true;
                case "BoilerModel":// TEXT(50)
                    return true;
                case "BoilerSelect":// INT
                    return true;
                case "BoilerVersion":// TEXT(30)
                    return true;
                // CO2emissions returns false, as do the other result columns: the DER, EI, TER and
                // SAP values, ratings and bands, PrimaryEnergy, PrimaryEnergyM2, EnergyCode and
                // EnergyCost.
                case "CO2emissions":// FLOAT(51)
                    return false;
                case "Competency":// TEXT(1)
                    return true;
                case "ConservatoryArea":// FLOAT(51)
                    return false;
                case "ConservatoryDoubleGlazed":// TEXT(1)
                    return false;
                case "ConservatoryHeight":// FLOAT(51)
                    return false;
                case "ConservatoryPerimeter":// FLOAT(51)
                    return false;
                // ConservatoryPresent returns true, while the area, height, perimeter and glazing
                // names around it return false. ConservatoryType further down also returns true.
                case "ConservatoryPresent":// TEXT(1)
                    return true;
                case "ConsultantName":// TEXT(50)
                    return true;
                // All four Cylinder names from CylinderInsulationThickness to CylinderStatPresent
                // return true. SolarHeatingCylinderSize further down does not.
                case "CylinderInsulationThickness":// TEXT(50)
                    return true;
                case "CylinderInsulationType":// TEXT(1)
                    return true;
                case "CylinderSize":// INT
                    return true;
                case "CylinderStatPresent":// TEXT(1)
                    return true;
                case "DERrating":// SHORT
                    return false;
                case "DERvalue":// INT
                    return false;
                // DimensionType returns false, while the glazing names after it split between main
                // and extension.
                case "DimensionType":// TEXT(20)
                    return false;
                // Glazing is preferred only for the main dwelling. DoubleGlazingInstalledMain and
                // DoubleGlazingPercentageMain return true, and the Extension and Extension2
                // versions return false.
                case "DoubleGlazingInstalledMain":// TEXT(1)
                    return true;
                case "DoubleGlazingPercentageMain":// INT
                    return true;
                case "DoubleGlazingInstalledExtension":// TEXT(1)
                    return false;
                case "DoubleGlazingPercentageExtension":// INT
                    return false;
                // DwellingType1 and DwellingType2 both return true.
                case "DwellingType1":// TEXT(20)
                    return true;
                case "DwellingType2":// TEXT(255)
                    return true;
                case "EIband":// TEXT(5)
                    return false;
                case "EIrating":// SHORT
                    return false;
                case "EIvalue":// INT
                    return false;
                case "EnergyCode":// TEXT(10)
                    return false;
                case "EnergyCost":// MONEY
                    return false;
                // Every floor area, height and perimeter name returns false, for the main dwelling
                // and for both extensions. A numbered floor outside those listed (none beyond
                // Seventh) has no label and also returns false.
                case "FirstFloorArea":// FLOAT(51)
                    return false;
                case "FirstFloorAreaExtension":// FLOAT(51)
                    return false;
                case "FirstFloorHeight":// FLOAT(51)
                    return false;
                case "FirstFloorHeightExtension":// FLOAT(51)
                    return false;
                case "GroundFloorArea":// FLOAT(51)
                    return false;
                case "GroundFloorAreaExtension":// FLOAT(51)
                    return false;
                case "GroundFloorHeight":// FLOAT(51)
                    return false;
                case "GroundFloorHeightExtension":// FLOAT(51)
                    return false;
                case "GroundFloorPerimeter":// SHORT
                    return false;
                case "GroundFloorPerimeterExtension":// SHORT
                    return false;
                // ImmersionType, LELpercentage, MainsGasAvailable and the counts NoOfOpenChimneys,
                // NoOfRooms and NoOfStoreys return true.
                case "ImmersionType":// INT
                    return true;
                case "LELpercentage":// INT
                    return true;
                case "MainsGasAvailable":// TEXT(1)
                    return true;
                case "NoOfOpenChimneys":// INT
                    return true;
                case "NoOfRooms":// INT
                    return true;
                case "NoOfStoreys":// INT
                    return true;
                // NoOfStoreysExtension returns true, but NoOfStoreysExtension2 further down
                // returns false. This is one of the few extension names in the preferred set.
                case "NoOfStoreysExtension":// INT
                    return true;
                // PrimaryEnergy and PrimaryEnergyM2 are results and return false.
                case "PrimaryEnergy":// FLOAT(51)
                    return false;
                case "PrimaryEnergyM2":// FLOAT(51)
                    return false;
                // All six primary heating inputs (control type, emitter type and types 1 to 4)
                // return true. PrimaryHeatingType2RDSAP further down also returns true, but
                // PrimaryHeatingGroup returns false.
                case "PrimaryHeatingControlType":// INT
                    return true;
                case "PrimaryHeatingEmitterType":// INT
                    return true;
                case "PrimaryHeatingType1":// INT
                    return true;
                case "PrimaryHeatingType2":// INT
                    return true;
                case "PrimaryHeatingType3":// INT
                    return true;
                case "PrimaryHeatingType4":// INT
                    return true;
                // PropertyCode returns false, as it does in every lookup that lists it.
                case "PropertyCode":// TEXT(10)
                    return false;
                // PVpercentage and PVpresent return true. Because matching is case-sensitive,
                // "PVPresent" with a capital P has no label, falls to the default and returns
                // false instead of true.
                case "PVpercentage":// INT
                    return true;
                case "PVpresent":// TEXT(1)
                    return true;
                // Region returns true.
                case "Region":// INT
                    return true;
                // Roof construction, insulation type, insulation thickness and RoofFloorArea
                // return false for main and extension alike.
                case "RoofConstructionExtension":// TEXT(1)
                    return false;
                case "RoofConstructionMain":// TEXT(1)
                    return false;
                case "RoofFloorArea":// FLOAT(51)
                    return false;
                case "RoofInsulationThicknessExtension":// TEXT(50)
                    return false;
                case "RoofInsulationThicknessMain":// TEXT(50)
                    return false;
                case "RoofInsulationTypeExtension":// TEXT(1)
                    return false;
                case "RoofInsulationTypeMain":// TEXT(1)
                    return false;
                // Every SAP name listed here returns false, and so does SAPValueOld at the end.
                // "SAPValue" with a capital V would not match the label "SAPvalue" but would still
                // return false.
                case "SAPband":// TEXT(5)
                    return false;
                case "SAPrating":// SHORT
                    return false;
                case "SAPsystem":// TEXT(10)
                    return false;
                case "SAPvalue":// INT
                    return false;
                case "SAPversion":// TEXT(10)
                    return false;
                // SecondaryHeatingType1 and SecondaryHeatingType2 return true.
                case "SecondaryHeatingType1":// INT
                    return true;
                case "SecondaryHeatingType2":// INT
                    return true;
                case "SecondFloorArea":// FLOAT(51)
                    return false;
                case "SecondFloorAreaExtension":// FLOAT(51)
                    return false;
                case "SecondFloorHeight":// FLOAT(51)
                    return false;
                case "SecondFloorHeightExtension":// FLOAT(51)
                    return false;
                // SolarHeatingPresent returns true, while SolarHeatingCylinderSize further down
                // returns false.
                case "SolarHeatingPresent":// TEXT(1)
                    return true;
                // SurveyDate and SurveyorName are preferred here as in HHSRS. The planned
                // maintenance and property attribute lookups give false for both.
                case "SurveyDate":// DATETIME
                    return true;
                case "SurveyorName":// TEXT(50)
                    return true;
                // Telephone returns false, as do the TER and Third floor names after it.
                case "Telephone":// TEXT(25)
                    return false;
                case "TERrating":// SHORT
                    return false;
                case "TERvalue":// INT
                    return false;
                case "ThirdFloorArea":// FLOAT(51)
                    return false;
                case "ThirdFloorAreaExtension":// FLOAT(51)
                    return false;
                case "ThirdFloorHeight":// FLOAT(51)
                    return false;
                case "ThirdFloorHeightExtension":// FLOAT(51)
                    return false;
                // VentilationType returns true. Every wall name that follows (construction,
                // insulation, area and location, main, extension and Alt) returns false.
                case "VentilationType":// INT
                    return true;
                case "WallAreaAlt":// INT
                    return false;
                case "WallConstructionAlt":// INT
                    return false;
                case "WallConstructionExtension":// TEXT(1)
                    return false;
                case "WallConstructionMain":// TEXT(1)
                    return false;
                case "WallInsulationAlt":// TEXT(1)
                    return false;
                case "WallInsulationExtension":// TEXT(1)
                    return false;
                case "WallInsulationMain":// TEXT(1)
                    return false;
                case "WallLocationAlt":// INT
                    return false;
                // WaterHeatingType returns false, while WaterHeatingTypeRDSAP and WaterHeatingFuel
                // further down return true. Each is a separate label with its own answer.
                case "WaterHeatingType":// TEXT(1)
                    return false;
                // Window areas for the main dwelling and the extension return false.
                case "WindowAreaMain":// FLOAT(51)
                    return false;
                case "WindowAreaExtension":// FLOAT(51)
                    return false;
                // NoOfOpenFlues and NoOfGasFires return false, even though NoOfOpenChimneys above
                // returns true.
                case "NoOfOpenFlues":
                    return false;
                case "NoOfGasFires":
                    return false;
                case "SolarHeatingCylinderSize":
                    return false;
                case "BoilerDatabaseVersion":
                    return false;
                case "BoilerDatabaseDate":
                    return false;
                case "BoilerCode":
                    return false;
                // AutoFanAssisted, NoOfWarmAir and Updated return false.
                case "AutoFanAssisted":
                    return false;
                case "NoOfWarmAir":
                    return false;
                case "Updated":
                    return false;
                // CHPFuel, CHPFraction, CHPElectricalEfficiency, CHPHeatEfficiency and
                // MainsDistributionType return true. CommunityHeatingKnown, placed between them,
                // returns false.
                case "CHPFuel":
                    return true;
                case "CommunityHeatingKnown":
                    return false;
                case "MainsDistributionType":
                    return true;
                case "CHPFraction":
                    return true;
                case "CHPElectricalEfficiency":
                    return true;
                case "CHPHeatEfficiency":
                    return true;
                // FlueType, FanAssistedPresent, MeterType and NoOfHeatedRooms return true. The
                // underscore-prefixed _FlueType and _FanAssisted further down are separate labels
                // and return false.
                case "FlueType":
                    return true;
                case "FanAssistedPresent":
                    return true;
                case "MeterType":
                    return true;
                case "NoOfHeatedRooms":
                    return true;
                // The first to third floor perimeters for the main dwelling and the extension
                // return false, like the other floor measurements.
                case "FirstFloorPerimeter":
                    return false;
                case "SecondFloorPerimeter":
                    return false;
                case "ThirdFloorPerimeter":
                    return false;
                case "FirstFloorPerimeterExtension":
                    return false;
                case "SecondFloorPerimeterExtension":
                    return false;
                case "ThirdFloorPerimeterExtension":
                    return false;
                // PrimaryHeatingGroup and CondensingBoiler return false.
                case "PrimaryHeatingGroup":
                    return false;
                case "CondensingBoiler":
                    return false;
                // The whole Extension2 set (age band, storeys, wall, roof, window area and
                // glazing) returns false, including NoOfStoreysExtension2, whose Extension
                // counterpart returns true.
                case "AgeBandExtension2":
                    return false;
                case "NoOfStoreysExtension2":
                    return false;
                case "WallConstructionExtension2":
                    return false;
                case "WallInsulationExtension2":
                    return false;
                case "RoofConstructionExtension2":
                    return false;
                case "RoofInsulationTypeExtension2":
                    return false;
                case "RoofInsulationThicknessExtension2":
                    return false;
                case "WindowAreaExtension2":
                    return false;
                case "DoubleGlazingPercentageExtension2":
                    return false;
                case "DoubleGlazingInstalledExtension2":
                    return false;
                // WindowLocation, WindowType and WindowArea are each numbered 1 to 12, and all 36
                // names return false. A thirteenth entry such as WindowArea13 has no label and
                // also returns false.
                case "WindowLocation1":
                    return false;
                case "WindowLocation2":
                    return false;
                case "WindowLocation3":
                    return false;
                case "WindowLocation4":
                    return false;
                case "WindowLocation5":
                    return false;
                case "WindowLocation6":
                    return false;
                case "WindowLocation7":
                    return false;
                case "WindowLocation8":
                    return false;
                case "WindowLocation9":
                    return false;
                case "WindowLocation10":
                    return false;
                case "WindowLocation11":
                    return false;
                case "WindowLocation12":
                    return false;
                case "WindowType1":
                    return false;
                case "WindowType2":
                    return false;
                case "WindowType3":
                    return false;
                case "WindowType4":
                    return false;
                case "WindowType5":
                    return false;
                case "WindowType6":
                    return false;
                case "WindowType7":
                    return false;
                case "WindowType8":
                    return false;
                case "WindowType9":
                    return false;
                case "WindowType10":
                    return false;
                case "WindowType11":
                    return false;
                case "WindowType12":
                    return false;
                case "WindowArea1":
                    return false;
                case "WindowArea2":
                    return false;
                case "WindowArea3":
                    return false;
                case "WindowArea4":
                    return false;
                case "WindowArea5":
                    return false;
                case "WindowArea6":
                    return false;
                case "WindowArea7":
                    return false;
                case "WindowArea8":
                    return false;
                case "WindowArea9":
                    return false;
                case "WindowArea10":
                    return false;
                case "WindowArea11":
                    return false;
                case "WindowArea12":
                    return false;
                // Fourth to seventh floor area, height and perimeter names return false for the
                // main dwelling and the extension.
                case "FourthFloorArea":
                    return false;
                case "FifthFloorArea":
                    return false;
                case "SixthFloorArea":
                    return false;
                case "SeventhFloorArea":
                    return false;
                case "FourthFloorHeight":
                    return false;
                case "FifthFloorHeight":
                    return false;
                case "SixthFloorHeight":
                    return false;
                case "SeventhFloorHeight":
                    return false;
                case "FourthFloorPerimeter":
                    return false;
                case "FifthFloorPerimeter":
                    return false;
                case "SixthFloorPerimeter":
                    return false;
                case "SeventhFloorPerimeter":
                    return false;
                case "FourthFloorAreaExtension":
                    return false;
                case "FifthFloorAreaExtension":
                    return false;
                case "SixthFloorAreaExtension":
                    return false;
                case "SeventhFloorAreaExtension":
                    return false;
                case "FourthFloorHeightExtension":
                    return false;
                case "FifthFloorHeightExtension":
                    return false;
                case "SixthFloorHeightExtension":
                    return false;
                case "SeventhFloorHeightExtension":
                    return false;
                case "FourthFloorPerimeterExtension":
                    return false;
                case "FifthFloorPerimeterExtension":
                    return false;
                case "SixthFloorPerimeterExtension":
                    return false;
                case "SeventhFloorPerimeterExtension":
                    return false;
                // Every floor measurement for Extension2, from GroundFloor to SeventhFloor,
                // returns false.
                case "GroundFloorAreaExtension2":
                    return false;
                case "FirstFloorAreaExtension2":
                    return false;
                case "SecondFloorAreaExtension2":
                    return false;
                case "ThirdFloorAreaExtension2":
                    return false;
                case "FourthFloorAreaExtension2":
                    return false;
                case "FifthFloorAreaExtension2":
                    return false;
                case "SixthFloorAreaExtension2":
                    return false;
                case "SeventhFloorAreaExtension2":
                    return false;
                case "GroundFloorHeightExtension2":
                    return false;
                case "FirstFloorHeightExtension2":
                    return false;
                case "SecondFloorHeightExtension2":
                    return false;
                case "ThirdFloorHeightExtension2":
                    return false;
                case "FourthFloorHeightExtension2":
                    return false;
                case "FifthFloorHeightExtension2":
                    return false;
                case "SixthFloorHeightExtension2":
                    return false;
                case "SeventhFloorHeightExtension2":
                    return false;
                case "GroundFloorPerimeterExtension2":
                    return false;
                case "FirstFloorPerimeterExtension2":
                    return false;
                case "SecondFloorPerimeterExtension2":
                    return false;
                case "ThirdFloorPerimeterExtension2":
                    return false;
                case "FourthFloorPerimeterExtension2":
                    return false;
                case "FifthFloorPerimeterExtension2":
                    return false;
                case "SixthFloorPerimeterExtension2":
                    return false;
                case "SeventhFloorPerimeterExtension2":
                    return false;
                // Glazing area names for the main dwelling and the extension return false, unlike
                // DoubleGlazingTypeMain and DoubleGlazingMultipleMain further down.
                case "DoubleGlazingAreaMain":
                    return false;
                case "SingleGlazingAreaMain":
                    return false;
                case "DoubleGlazingAreaExtension":
                    return false;
                case "SingleGlazingAreaExtension":
                    return false;
                // All eleven labels starting with an underscore return false. The underscore is
                // part of the label, so "StoreType" without it also falls to the default and also
                // returns false.
                case "_StoreType":
                    return false;
                case "_MainType":
                    return false;
                case "_AutoCombi":
                    return false;
                case "_StorageCombi":
                    return false;
                case "_Combi":
                    return false;
                case "_FlueType":
                    return false;
                case "_FanAssisted":
                    return false;
                case "_StoreVolume":
                    return false;
                case "_StoreInsulationType":
                    return false;
                case "_StoreInsulationThickness":
                    return false;
                case "_LastYearOfManufacture":
                    return false;
                // Rooflight1 to Rooflight12 return false.
                case "Rooflight1":
                    return false;
                case "Rooflight2":
                    return false;
                case "Rooflight3":
                    return false;
                case "Rooflight4":
                    return false;
                case "Rooflight5":
                    return false;
                case "Rooflight6":
                    return false;
                case "Rooflight7":
                    return false;
                case "Rooflight8":
                    return false;
                case "Rooflight9":
                    return false;
                case "Rooflight10":
                    return false;
                case "Rooflight11":
                    return false;
                case "Rooflight12":
                    return false;
                // Roof age bands and roof floor areas for the extensions return false.
                case "AgeBandRoofExtension":
                    return false;
                case "AgeBandRoofExtension2":
                    return false;
                case "RoofFloorAreaExtension":
                    return false;
                case "RoofFloorAreaExtension2":
                    return false;
                // The heating and fuel code names (primary, controls, secondary and water) return
                // false.
                case "HeatingCodePrimary":
                    return false;
                case "FuelCodePrimary":
                    return false;
                case "HeatingCodeControls":
                    return false;
                case "HeatingCodeSecondary":
                    return false;
                case "FuelCodeSecondary":
                    return false;
                case "HeatingCodeWater":
                    return false;
                case "FuelCodeWater":
                    return false;
                // WaterHeatingFuel, TransactionType, ConservatoryType, TerrainType and WTPresent
                // return true.
                case "WaterHeatingFuel":
                    return true;
                case "TransactionType":
                    return true;
                case "ConservatoryType":
                    return true;
                case "TerrainType":
                    return true;
                case "WTPresent":
                    return true;
                // Ground floor construction and insulation names, main and both extensions, return
                // false.
                case "GroundFloorConstruction":
                    return false;
                case "GroundFloorInsulation":
                    return false;
                case "GroundFloorConstructionExtension":
                    return false;
                case "GroundFloorInsulationExtension":
                    return false;
                case "GroundFloorConstructionExtension2":
                    return false;
                case "GroundFloorInsulationExtension2":
                    return false;
                // Rooms-in-roof insulation type and thickness return false for all three parts of
                // the dwelling.
                case "RoomsInRoofInsulationTypeMain":
                    return false;
                case "RoomsInRoofInsulationThicknessMain":
                    return false;
                case "RoomsInRoofInsulationTypeExtension":
                    return false;
                case "RoomsInRoofInsulationThicknessExtension":
                    return false;
                case "RoomsInRoofInsulationTypeExtension2":
                    return false;
                case "RoomsInRoofInsulationThicknessExtension2":
                    return false;
                // DoubleGlazingTypeMain and DoubleGlazingMultipleMain return true, adding to the
                // two preferred main-dwelling glazing names above.
                case "DoubleGlazingTypeMain":
                    return true;
                case "DoubleGlazingMultipleMain":
                    return true;
                // Roof access and extra roof insulation names return false for the main dwelling
                // and both extensions, as does FirstFloorInsulation.
                case "RoofAccessMain":
                    return false;
                case "RoofAccessExtension":
                    return false;
                case "RoofAccessExtension2":
                    return false;
                case "RoofInsulationExtraMain":
                    return false;
                case "RoofInsulationExtraExtension":
                    return false;
                case "RoofInsulationExtraExtension2":
                    return false;
                case "FirstFloorInsulation":
                    return false;
                // WelshEPC, ScotlandCR, ScotlandER and RPD return false.
                case "WelshEPC":
                    return false;
                case "ScotlandCR":
                    return false;
                case "ScotlandER":
                    return false;
                case "RPD":
                    return false;
                // PrimaryHeatingType2RDSAP and WaterHeatingTypeRDSAP return true. For
                // PrimaryHeatingType2 both its plain and RDSAP names are preferred; for
                // WaterHeatingType only the RDSAP name is.
                case "PrimaryHeatingType2RDSAP":
                    return true;
                case "WaterHeatingTypeRDSAP":
                    return true;
                // Every insulation Evidence name (wall, floor, roof and rooms-in-roof, across
                // main, extensions and Alt) returns false.
                case "WallInsulationEvidenceMain":
                    return false;
                case "WallInsulationEvidenceExtension":
                    return false;
                case "WallInsulationEvidenceExtension2":
                    return false;
                case "WallInsulationEvidenceAlt":
                    return false;
                case "BasementFloorInsulationEvidence":
                    return false;
                case "GroundFloorInsulationEvidence":
                    return false;
                case "FirstFloorInsulationEvidence":
                    return false;
                case "GroundFloorInsulationEvidenceExtension":
                    return false;
                case "GroundFloorInsulationEvidenceExtension2":
                    return false;
                case "RoofInsulationEvidenceMain":
                    return false;
                case "RoofInsulationEvidenceExtension":
                    return false;
                case "RoofInsulationEvidenceExtension2":
                    return false;
                case "RoomsInRoofInsulationEvidenceMain":
                    return false;
                case "RoomsInRoofInsulationEvidenceExtension":
                    return false;
                case "RoomsInRoofInsulationEvidenceExtension2":
                    return false;
                // SAPValueOld and EIValueOld return false, like the current SAP and EI results.
                case "SAPValueOld":
                    return false;
                case "EIValueOld":
                    return false;

                // Unlisted names, null and wrongly cased names return false here as in every
                // lookup. A new RdSap2005 column is preferred only if a case label returning true
                // is added for it.
                default:
                    return false;
            }
        }
    }
}
