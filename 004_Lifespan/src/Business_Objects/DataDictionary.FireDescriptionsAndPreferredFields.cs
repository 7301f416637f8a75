/*
 * Maps raw column names from the history log and the fire survey tables to display labels, and
 * decides whether a column counts as preferred for each survey dataset. The private
 * GetXxxHumanDescription methods match a column name exactly and return its label; some key, note
 * and flag columns get an empty string, and any unlisted name is returned unchanged.
 * GetPreferredField takes a LifespanDataSets value, picks the per-dataset lookup for it and passes
 * the column name on, so the answer always comes from one enum switch followed by one string
 * switch. Every method here is a stateless switch on its arguments, shares no fields and can be
 * called in any order.
 */
using System;
using System.Windows.Forms;

namespace Lifespan.Business_Objects
{
    public partial class DataDictionary
    {
        #region "Human Descriptions"


        /// <summary>
        /// Turns a history-log column name into its label by exact, case-sensitive match. For
        /// example "DataBeforeChange" gives "Data Before Change", but "databeforechange" matches no
        /// case and comes back unchanged. A null name also reaches the default branch, because a C#
        /// string switch sends null there, so the method returns null for null.
        /// </summary>
        private string GetHistoryDataHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                // Several labels here differ from their column text, such as "TableOrder" giving
                // "Order" and "RecordsetName" giving "Module". A label therefore can't be turned
                // back into its column name by removing spaces; only this table links the two.
                case "TableOrder":
                    return ("Order");
                case "TableName":
                    return ("Table Name");
                case "RecordsetName":
                    return ("Module");
                // "UPRN", "Address" and "Action" return the same text the default branch would, so
                // removing these cases would not change the output. Keeping them lists every known
                // history column in one place.
                case "UPRN":
                    return ("UPRN");
                case "Address":
                    return ("Address");
                case "RecordDescription":
                    return ("Record Description");
                // The bare column "Date" is labelled "Date Changed", which adds meaning the column
                // name lacks.
                case "Date":
                    return ("Date Changed");
                // The two user-name columns differ only in their prefix; both keep "UserName" as
                // one word in the label, unlike "Network Computer Name".
                case "LifespanUserName":
                    return ("Lifespan UserName");
                case "NetworkUserName":
                    return ("Network UserName");
                case "NetworkComputerName":
                    return ("Network Computer Name");
                case "Action":
                    return ("Action");
                case "ProcedureName":
                    return ("Procedure");
                case "DataBeforeChange":
                    return ("Data Before Change");
                case "DataAfterChange":
                    return ("Data After Change");

                // Unknown columns fall back to their own name, so a new history column shows its
                // raw name until a case is added here. Adding a case whose string is already
                // listed is a compile error, since C# rejects duplicate case labels.
                default:
                    return (Fieldname); 
            }
        }


        /// <summary>
        /// Gives the display label for each column of the fire summary record. Most labels are full
        /// phrases or questions rather than spaced-out names; for example "OutstandingNotices"
        /// gives a whole question about notices served on the premises. The match is exact and
        /// case-sensitive, and unlisted or null names fall through to the default branch.
        /// </summary>
        private string GetFireSummaryHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                // "FireSummaryCode" and "PropertyCode" return an empty string rather than their
                // name. An empty label is therefore a chosen result for these keys and can't be
                // read as a missing entry, which would echo the name through the default branch
                // instead.
                case "FireSummaryCode":
                    return ("");
                case "PropertyCode":
                    return ("");
                // "IsFireAssessmentRequired" and "ReasonNotRequired" are labelled as a question
                // and its follow-up; the wording of the second depends on the first being answered
                // no.
                case "IsFireAssessmentRequired":
                    return ("Is a Fire Risk Assessment Required?"); 
                case "ReasonNotRequired":
                    return ("Reason for assessment not being required"); 
                case "ResponsiblePerson":
                    return ("Responsible Person");
                case "AssessorName":
                    return ("Name of Assessor");
                case "OriginalAssessmentDate":
                    return ("Date of Original Assessment");
                case "LastAssessmentDate":
                    return ("Date of Last Assessment");
                case "NextReviewDate":
                    return ("Date of Next Review");
                case "PropertyDescription":
                    return ("Description of Property");
                case "OccupantsAtRisk":
                    return ("Are there any Occupants Especially at Risk from Fire?");
                case "RecordedFireIncidents":
                    return ("Recorded Incidents of Fire");
                case "EnforcingAuthority": 
                    return ("Name(s) of Enforcing Authority");
                case "OutstandingNotices": 
                    return ("Are there any outstanding alterations, enforcement or prohibition notices served on the premises?");
                // The three source columns (ignition, fuel, oxygen) are labelled in parallel as
                // "Sources of ..."; a new source column added here should follow the same pattern
                // to match.
                case "IgnitionSources": 
                    return ("Sources of Ignition");
                case "FuelSources":
                    return ("Sources of Fuel");
                case "OxygenSources":
                    return ("Sources of Oxygen");
                // Likelihood, consequence and overall risk each have a main column and an
                // "AdditionalComments" column; the comment labels repeat the main label and add "
                // - Any Additional Comments".
                case "LikelihoodOfFire":
                    return ("Likelihood of Fire");
                case "LikelihoodAdditionalComments": 
                    return ("Likelihood of Fire - Any Additional Comments");
                case "DetectionAndWarning": 
                    return ("Detection and Warning");
                case "FireFighting": 
                    return ("Fire Fighting" );
                case "EscapeRoutes":
                    return ("Escape Routes");
                case "Lighting":
                    return ("Lighting");
                case "Maintenance":
                    return ("Maintenance");
                case "FireSafetyManager":
                    return ("Fire Safety is Managed by");
                case "CompetentPerson":
                    return ("Competent Person Appointed");
                case "FireSafetyArrangements":
                    return ("Is there a suitable record of fire safety arrangements?");
                case "LikelyConsequence": 
                     return ("Likely Consequence of Fire");
                case "LikelyConsequenceAdditionalComments":
                    return(" Likely Consequence of Fire - Any Additional Comments");
                case "FireRisk":
                    return ("Fire Risk");
                case "FireRiskAdditionalComments":
                    return ("Fire Risk - Any Additional Comments");

                // Any column not listed above, including names that differ only in case, is
                // returned unchanged.
                default:
                    return (Fieldname); 
            }
        }


        /// <summary>
        /// Labels the columns of a fire summary event. The three key columns ("FireEventCode",
        /// "FireSummaryCode", "PropertyCode") return an empty string, and five columns get text.
        /// </summary>
        private string GetFireSummaryEventsHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                case "FireEventCode":
                    return ("");
                case "FireSummaryCode":
                    return ("");
                case "PropertyCode":
                    return ("");
                case "SurveyorName":
                    return ("Surveyor Name"); 
                case "ConsultantName":
                    return ("Consultant Name"); 
                case "Comments":
                    return ("Comments");
                // "EventDate" is shortened to "Date" while "ReviewDate" is expanded to "Next
                // Review Date", so the two date columns read differently from their names.
                case "EventDate":
                    return ("Date"); 
                case "ReviewDate":
                    return ("Next Review Date");
                                  
                // Unlisted names, and null, are returned as given.
                default:
                    return (Fieldname); 
            }
        }

        /// <summary>
        /// Labels the columns of a fire assessment. Only six names get visible text: floor, room or
        /// location, surveyor, assessment date, assessment type and consultant. The other sixteen
        /// listed names, covering keys, note columns and the "Other..." present, tested and
        /// description columns, all return an empty string.
        /// </summary>
        private string GetFireAssessmentHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                // Every case from here down to "PeopleAtRiskNotes", apart from "FloorNumber" and
                // "RoomLocation", returns the empty string. Giving one of them a label only needs
                // its return value changed; removing the case would instead make it echo its
                // column name through the default branch.
                case "FireAssessmentCode":
                    return ("");
                case "PropertyCode":
                    return ("");
                // "FloorNumber" is labelled just "Floor", and "RoomLocation" gets a slash,
                // "Room/Location", which can't be derived from the name by inserting spaces.
                case "FloorNumber":
                    return ("Floor"); 
                case "RoomLocation":
                    return ("Room/Location"); 
                case "AssessmentNotes":
                    return ("");
                case "InternalOrExternal":
                    return ("");
                case "OtherIgnitionDescription":
                    return ("");
                case "OtherFuelDescription":
                     return ("");
                case "OtherOxygenDescription": 
                    return ("");
                case "OtherIgnitionPresent":
                    return ("");
                case "OtherIgnitionTested":
                    return ("");
                case "OtherFuelPresent": 
                    return ("");
                case "OtherOxygenPresent":
                    return ("");
                case "IgnitionNotes": 
                    return ("");
                case "FuelNotes":
                    return ("");
                case "OxygenNotes":
                    return ("");
                case "OtherNotes":
                    return ("");
                case "PeopleAtRiskNotes":
                    return ("");
                case "SurveyorName":
                    return ("Surveyor Name"); 
                case "AssessmentDate": 
                    return ("Assessment Date"); 
                // "AssessmentTypeCode" drops the "Code" suffix in its label, so a label of
                // "Assessment Type" refers to the code column and not to a separate type column.
                case "AssessmentTypeCode":
                    return ("Assessment Type");
                case "ConsultantName":
                    return ("Consultant Name");
                // Names not in the table come back unchanged, so any new assessment column shows
                // its raw name until it is listed.
                default:
                    return (Fieldname); 
            }
        }

        /// <summary>
        /// Labels the columns of a fire hazard row. The three code columns return an empty string,
        /// and the two flag columns lose their "Is" prefix: "IsPresent" gives "Present" and
        /// "IsPATTested" gives "PAT Tested".
        /// </summary>
        private string GetFireHazardHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                case "FireHazardCode":
                    return ("");
                case "FireAssessmentCode":
                    return ("");
                case "IsPresent":
                    return ("Present"); 
                case "IsPATTested":
                    return ("PAT Tested"); 
                case "FireDescriptionCode":
                    return ("");
                // Any other name, including a mis-cased "ispresent", is returned as given.
                default:
                    return (Fieldname); 
            }
        }


        /// <summary>
        /// Labels the columns of a fire risk protector row. Matching is case-sensitive, so
        /// "isCompliant" and "Compliant" are separate cases even though both return "Compliant"; a
        /// caller passing either spelling gets the same label.
        /// </summary>
        private string GetFireRiskProtectorHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                // The code columns "FireAssessmentCode", "FireDescriptionCode" and "FireRiskCode"
                // return an empty string, as does the flag "isNotApplicable", while the other flag
                // "isCompliant" gets a label.
                case "FireAssessmentCode":
                    return ("");
                case "isCompliant":
                    return ("Compliant"); 
                case "isNotApplicable":
                    return ("");
                // "Quantity", "Priority", "Action", "Cost", "Note", "Compliant" and "Completed"
                // return the same text the default branch would produce, so their cases don't
                // change the result.
                case "Quantity":
                    return ("Quantity");
                case "Priority":
                    return ("Priority");
                case "Action":
                    return ("Action");
                case "FireDescriptionCode":
                    return ("");
                case "FireRiskCode":
                    return ("");
                case "Cost":
                    return ("Cost");
                case "Note":
                    return ("Note"); 
                case "Compliant":
                    return ("Compliant");
                case "Completed":
                    return ("Completed");
                // "CompletedDate" is reordered to "Date Completed", the only label in this table
                // whose word order differs from its column name.
                case "CompletedDate":
                    return ("Date Completed");
                // Unlisted names fall back to the name itself.
                default:
                    return (Fieldname); 
            }
        }

        #endregion

        /// <summary>
        /// Specify which fields are preferred in the Advanced Query Tool
        /// </summary>
        public bool GetPreferredField(LifespanDataSets SurveyModule, string fieldname)
        {
            // Chooses the lookup by dataset, then asks that lookup about the column. For example
            // (PropertyAddress, "Postcode") reaches GetPropertyAddressPreferredField and returns
            // true, and (PropertyAddress, "Rent") returns false. The column name is passed through
            // untouched, so case and null handling depend only on the lookup that is chosen.
            switch (SurveyModule)
            {
                case LifespanDataSets.ApplianceServicing:
                    return (GetAppliancePreferredField(fieldname));
                case LifespanDataSets.AsbestosSummary:
                    return (GetAsbestosSummaryPreferredField(fieldname));
                case LifespanDataSets.Asbestos:
                    return (GetAsbestosPreferredField(fieldname));
                case LifespanDataSets.AsbestosEvents:
                    return (GetAsbestosEventsPreferredField(fieldname));
                case LifespanDataSets.DecentHomes:
                    return (GetDecentHomesPreferredField(fieldname));
                // The attribute-list datasets (DecentHomesAttributeList, EcohomesAttributeList,
                // HHSRSAttributeList, WHQSAttributeList) return true without looking at the column
                // name. Every column of these datasets counts as preferred, including a null or
                // unknown name.
                case LifespanDataSets.DecentHomesAttributeList:
                    return (true);
                case LifespanDataSets.Ecohomes:
                    return (GetEcohomesPreferredField(fieldname));
                case LifespanDataSets.EcohomesAttributeList:
                    return (true);
                // Dataset names and lookup names do not always match in case: HHSRS maps to
                // GetHhsrsPreferredField and WHQS to GetWhqsPreferredField.
                case LifespanDataSets.HHSRS:
                    return (GetHhsrsPreferredField(fieldname));
                case LifespanDataSets.HHSRSAttributeList:
                    return (true);
                case LifespanDataSets.PlannedMaintenance:
                    return (GetPlannedMaintenancePreferredField(fieldname));
                case LifespanDataSets.PlannedMaintenanceData:
                    return (GetPlannedMaintenanceDataPreferredField(fieldname));
                case LifespanDataSets.PropertyAddress:
                    return (GetPropertyAddressPreferredField(fieldname));
                case LifespanDataSets.PropertyAttributes:
                    return (GetPropertyAttributePreferredField(fieldname));
                case LifespanDataSets.RdSAP2005:
                    return (GetRdSap2005PreferredField(fieldname));
                case LifespanDataSets.RdSAP2005Improvements:
                    return (GetRdSap2005ImprovementsPreferredField(fieldname));
                case LifespanDataSets.RdSAP2009:
                    return (GetRdSap2009PreferredField(fieldname));
                case LifespanDataSets.RdSAP2009Improvements:
                    return (GetRdSap2009ImprovementsPreferredField(fieldname));
                // The three RdSAP2009_991 data datasets share GetRdSap2009PreferredField, and
                // RdSAP2009_991Improvements shares GetRdSap2009ImprovementsPreferredField. A
                // change to either RdSAP2009 lookup therefore changes the answer for four datasets
                // at once.
                case LifespanDataSets.RdSAP2009_991_1:
                    return (GetRdSap2009PreferredField(fieldname));
                case LifespanDataSets.RdSAP2009_991_2:
                    return (GetRdSap2009PreferredField(fieldname));
                case LifespanDataSets.RdSAP2009_991_3:
                    return (GetRdSap2009PreferredField(fieldname));
                case LifespanDataSets.RdSAP2009_991Improvements:
                    return (GetRdSap2009ImprovementsPreferredField(fieldname));
                case LifespanDataSets.SpecialistSurveys:
                    return (GetSpecialistSurveyPreferredField(fieldname));
                case LifespanDataSets.WHQS:
                    return (GetWhqsPreferredField(fieldname));
                case LifespanDataSets.WHQSAttributeList:
                    return (true);
                // Each water dataset has its own lookup, so assessments, samples, measures and
                // events can prefer different columns even where the column names are the same.
                case LifespanDataSets.WaterAssessments:
                    return (GetWaterAssessmentPreferredField(fieldname));
                case LifespanDataSets.WaterSamples:
                    return (GetWaterSamplePreferredField(fieldname));
                case LifespanDataSets.WaterMeasures:
                    return (GetWaterMeasurePreferredField(fieldname));
                case LifespanDataSets.WaterAssessmentEvents:
                    return (GetWaterAssessmentEventPreferredField(fieldname));
                case LifespanDataSets.HistoryData:
                    return (GetHistoryDataPreferredField(fieldname));
                case LifespanDataSets.FireSummary: 
                    return (GetFireSummaryPreferredField(fieldname));
                case LifespanDataSets.FireSummaryEvents: 
                    return (GetFireSummaryEventsPreferredField(fieldname));
                case LifespanDataSets.FireAssessments:
                    return (GetFireAssessmentPreferredField(fieldname));
                case LifespanDataSets.FireHazards:
                    return (GetFireHazardPreferredField(fieldname));
                // FireProtectors is answered by GetFireRiskProtectorPreferredField, which matches
                // the GetFireRiskProtectorHumanDescription naming rather than the dataset name.
                case LifespanDataSets.FireProtectors:
                    return (GetFireRiskProtectorPreferredField(fieldname));
                case LifespanDataSets.CyclicalHeader:
                    return (GetCyclicalHeaderPreferredField(fieldname)); 
                case LifespanDataSets.CyclicalData:
                    return (GetCyclicalDataPreferredField(fieldname)); 

                // A dataset value not listed above, including an integer cast to LifespanDataSets
                // that names no member, makes every column preferred. This is the opposite of the
                // per-dataset lookups in this file, which default to false for unknown columns.
                default:
                    return (true);
            }
        }

        /// <summary>
        /// Reports whether a property address column is preferred. Only names listed with true give
        /// true; any other name, including a mis-cased one such as "PostCode" or a null, reaches
        /// the default branch and gives false. For example "UPRN" and "Town" give true, while
        /// "Comments" and "Latitude" give false.
        /// </summary>
        private bool GetPropertyAddressPreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                // Each case that returns false gives the same answer as leaving the name out, so
                // removing one changes nothing; only switching a case to true, or adding a new
                // true case, changes which columns count as preferred. Adding a name that is
                // already listed fails to compile.
                case "Address1":
                    return (true);
                case "Address2":
                    return (true);
                case "AddressList":
                    return (false); 
                case "ArchetypeCode":
                    return (true);
                case "BlockCode":
                    return (true);
                // "ClonedFromUPRN" is not preferred while "CloneType" is, so of the two clone
                // columns only the type counts.
                case "ClonedFromUPRN": 
                    return (false); 
                case "CloneType":
                    return (true);
                case "Comments": 
                    return (false); 
                case "ConsultantName":
                    return (true);
                case "County":
                    return (true);
                case "DataValidationOverride": 
                    return (false); 
                case "Declaration": 
                    return (false); 
                case "DemolishedDate":
                    return (true);
                case "DemolishedProperty":
                    return (true);
                case "DetrArchetypeCode": 
                    return (false); 
                case "DistrictCode":
                    return (true);
                case "EstateCode":
                    return (true);
                case "Found": 
                    return (false); 
                case "FoundIn": 
                    return (false); 
                // Lease, sale, demolition, transfer and both expiry groups each pair a flag with a
                // date, and every one of those flags and dates is preferred.
                case "LeaseExpiryDate":
                    return (true);
                case "LeaseProperty":
                    return (true);
                case "Marked": 
                    return (false); 
                case "NoAccess": 
                    return (false); 
                case "Postcode":
                    return (true);
                case "PropertyCode": 
                    return (false); 
                case "Resurvey": 
                    return (false); 
                case "SoldDate":
                    return (true);
                case "SoldProperty":
                    return (true);
                case "SurveyDate":
                    return (true);
                case "SurveyorName":
                    return (true);
                case "SurveyTemplate": 
                    return (false); 
                case "SurveyType":
                    return (true);
                case "Town":
                    return (true);
                case "Updated": 
                    return (false); 
                case "UPRN":
                    return (true);
                case "Validated": 
                    return (false); 
                case "TransferedProperty":
                    return (true);
                case "TransferedDate":
                    return (true);
                case "ExpiredProperty1":
                    return (true);
                case "ExpiredDate1":
                    return (true);
                case "ExpiredProperty2":
                    return (true);
                case "ExpiredDate2":
                    return (true);
                // Rent and the three location columns ("Latitude", "Longitude", "OSgrid") are not
                // preferred.
                case "Rent": 
                    return (false); 
                case "Latitude": 
                    return (false); 
                case "Longitude": 
                    return (false); 
                case "OSgrid": 
                    return (false); 
                // The four "AnalysisNCode" columns are preferred, but the matching plain
                // "AnalysisN" columns below return false, so only the code form of each analysis
                // field counts.
                case "Analysis1Code":
                    return (true);
                case "Analysis2Code":
                    return (true);
                case "Analysis3Code":
                    return (true);
                case "Analysis4Code":
                    return (true);
                case "Analysis1": 
                    return (false); 
                case "Analysis2": 
                    return (false); 
                case "Analysis3": 
                    return (false); 
                case "Analysis4": 
                    return (false); 
                // "GovernmentUPRN" is preferred alongside "UPRN", so both identifiers count.
                case "GovernmentUPRN":
                    return (true); 

                // Any column not named above is not preferred.
                default:
                    return (false);
            }
        }

        /// <summary>
        /// Reports whether an appliance servicing column is preferred. Columns of the first service
        /// visit, such as "ServiceDate" and "ServicedByEngineerName", give true, while the numbered
        /// repeats for visits 2 to 5 all give false. Unlisted, mis-cased and null names give false.
        /// </summary>
        private bool GetAppliancePreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                // The two key columns are not preferred, while the appliance's identity, type,
                // location, make, model and installation details are.
                case "ApplianceCode":
                    return (false); 
                case "PropertyCode":
                    return (false); 
                case "ApplianceID":
                    return (true);
                case "FuelType":
                    return (true);
                case "Appliance":
                    return (true);
                case "ApplianceType":
                    return (true);
                case "Location1":
                    return (true);
                case "Location2":
                    return (true);
                case "BrandName":
                    return (true);
                case "ModelName":
                    return (true);
                case "Version":
                    return (false);
                case "SystemType":
                    return (true);
                case "FlueType":
                    return (true);
                case "ValveType":
                    return (true);
                case "TenantAppliance":
                    return (false);
                case "InstalledBy":
                    return (true);
                case "InstalledDate":
                    return (true); 
                // "WarrantyPeriod" is not preferred but "WarrantyExpiryDate" is, so of the two
                // warranty columns only the date counts.
                case "WarrantyPeriod":
                    return (false);
                case "WarrantyExpiryDate": 
                    return (true); 
                case "ServicedByCompanyName":
                    return (true);
                case "ServicedByEngineerName":
                    return (true);
                // "ServicedByCertificateNumber" is not preferred even for the first visit, unlike
                // the company and engineer names beside it.
                case "ServicedByCertificateNumber": 
                    return (false); 
                case "ServiceDate":
                    return (true);
                case "ActionRequired":
                    return (false);
                case "ActionTaken":
                    return (false);
                case "NextServiceDate":
                    return (true);
                // File-name, portrait, letter-date, access and card columns all return false.
                case "PhotoFilename": 
                    return (false); 
                case "CertificateFilename": 
                    return (false); 
                case "WarrantyFilename": 
                    return (false);
                case "ServiceComments":
                    return (false);
                case "LetterDate1":
                    return (false);
                case "LetterDate2":
                    return (false);
                case "LetterDate3":
                    return (false);
                case "Access1":
                    return (false);
                case "Access2":
                    return (false);
                case "Access3":
                    return (false);
                case "Card1": 
                    return (false); 
                case "Card2": 
                    return (false); 
                case "Card3": 
                    return (false); 
                case "AccessComments":
                    return (false);
                // Every column numbered 2 to 5 for company, engineer, certificate, action and
                // service date returns false. For example "ServicedByCompanyName" gives true but
                // "ServicedByCompanyName2" gives false.
                case "ServicedByCompanyName2":
                    return (false);
                case "ServicedByEngineerName2":
                    return (false);
                case "ServicedByCertificateNumber2":
                    return (false);
                case "ActionRequired2":
                    return (false);
                case "ServiceDate2":
                    return (false);
                case "ServicedByCompanyName3":
                    return (false);
                case "ServicedByEngineerName3":
                    return (false);
                case "ServicedByCertificateNumber3":
                    return (false);
                case "ActionRequired3":
                    return (false);
                case "ServiceDate3":
                    return (false);
                case "ServicedByCompanyName4":
                    return (false);
                case "ServicedByEngineerName4":
                    return (false);
                case "ServicedByCertificateNumber4":
                    return (false);
                case "ActionRequired4":
                    return (false);
                case "ServiceDate4":
                    return (false);
                case "ServicedByCompanyName5":
                    return (false);
                case "ServicedByEngineerName5":
                    return (false);
                case "ServicedByCertificateNumber5":
                    return (false);
                case "ActionRequired5":
                    return (false);
                case "ServiceDate5":
                    return (false);
                case "ApplianceNumber": 
                    return (false); 
                case "PhotoPortrait": 
                    return (false); 
                case "CertificatePortrait": 
                    return (false); 
                case "WarrantyPortrait": 
                    return (false); 
                case "Updated": 
                    return (false); 



                // Appointments follow the same rule: "AppointmentDate" is preferred and
                // "AppointmentDate2" to "AppointmentDate5" are not.
                case "AppointmentDate":
                    return (true);
                case "AppointmentDate2":
                    return (false);
                case "AppointmentDate3":
                    return (false);
                case "AppointmentDate4":
                    return (false);
                case "AppointmentDate5":
                    return (false);
                default:
                    return (false);
            }
        }
        /// <summary>
        /// Reports whether an asbestos summary column is preferred. All listed count columns and
        /// both estimated cost bounds give true; the summary and property codes, "CostActual" and
        /// any unlisted name give false.
        /// </summary>
        private bool GetAsbestosSummaryPreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                case "AsbestosSummaryCode": 
                    return (false); 
                // "CostActual" is not preferred while "CostEstimatedMaximum" and
                // "CostEstimatedMinimum" are.
                case "CostActual":
                    return (false);
                case "CostEstimatedMaximum":
                    return (true);
                case "CostEstimatedMinimum":
                    return (true);
                case "CountDiscounted":
                    return (true);
                case "CountNegative":
                    return (true);
                case "CountPending":
                    return (true);
                case "CountPositive":
                    return (true);
                case "CountPresumed":
                    return (true);
                case "CountRemoved":
                    return (true);
                // All five risk-level counts, from "CountRiskVeryHigh" to "CountRiskNone", and
                // "CountTotal" are preferred.
                case "CountRiskVeryHigh":
                    return (true);
                case "CountRiskHigh":
                    return (true);
                case "CountRiskLow":
                    return (true);
                case "CountRiskMedium":
                    return (true);
                case "CountRiskNone":
                    return (true);
                case "CountTotal":
                    return (true);
                case "PropertyCode":
                    return (false);
                default:
                    return (false);
            }
        }

        /// <summary>
        /// Reports whether an asbestos item column is preferred. Descriptions are preferred and
        /// their scores are not. For example "MADescription1" and "PADescription9" give true, while
        /// "MAScore1", "PAScore9", "MATotal", "PATotal" and every "PASubTotal" give false.
        /// </summary>
        private bool GetAsbestosPreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                case "ActionRequired":
                    return (true);
                case "ActionTaken":
                    return (true);
                // "Active", "AsbestosHeaderCode" and "Comments" are not preferred, while the
                // action, assessment date and consultant columns around them are.
                case "Active":
                    return (false);
                case "AsbestosHeaderCode":
                    return (false);
                case "AssessmentDate":
                    return (true);
                case "Comments":
                    return (false);
                case "ConsultantName":
                    return (true);
                case "DrawingFilename":
                    return (false);
                case "ElementType":
                    return (true);
                case "LastReviewDate":
                    return (true);
                // Both licensed-work columns return false.
                case "LicencedWork":
                    return (false);
                case "LicencedWorkCostFactor":
                    return (false);
                case "Location1":
                    return (true);
                case "Location2":
                    return (true);
                case "MADescription1":
                    return (true);
                case "MADescription2":
                    return (true);
                case "MADescription3":
                    return (true);
                case "MADescription4":
                    return (true);
                case "MAScore1":
                    return (false);
                case "MAScore2":
                    return (false);
                case "MAScore3":
                    return (false);
                case "MAScore4":
                    return (false);
                case "MATotal":
                    return (false);
                case "NextReviewDate":
                    return (true);
                case "PADescription1":
                    return (true);
                case "PADescription2":
                    return (true);
                case "PADescription3":
                    return (true);
                case "PADescription4":
                    return (true);
                case "PADescription5":
                    return (true);
                case "PADescription6":
                    return (true);
                case "PADescription7":
                    return (true);
                case "PADescription8":
                    return (true);
                case "PADescription9":
                    return (true);
                // The nine "PAScoreN" columns and the three "PASubTotalN" columns (2 to 4) all
                // return false; there is no "PASubTotal1" case, so that name would reach the
                // default branch, which also gives false.
                case "PAScore1":
                    return (false);
                case "PAScore2":
                    return (false);
                case "PAScore3":
                    return (false);
                case "PAScore4":
                    return (false);
                case "PAScore5":
                    return (false);
                case "PAScore6":
                    return (false);
                case "PAScore7":
                    return (false);
                case "PAScore8":
                    return (false);
                case "PAScore9":
                    return (false);
                case "PASubTotal2":
                    return (false);
                case "PASubTotal3":
                    return (false);
                case "PASubTotal4":
                    return (false);
                case "PATotal":
                    return (false);
                case "PhotographFilename":
                    return (false);
                case "PhotographPortrait":
                    return (false);
                case "Quantity":
                    return (true);
                // "RAFactor" is preferred but "RATotal" is not.
                case "RAFactor":
                    return (true);
                case "RATotal":
                    return (false);
                // "SampleID", "SampleResults" and "SampleType" are preferred, but "SampleNumber"
                // is not.
                case "SampleID":
                    return (true);
                case "SampleNumber":
                    return (false);
                case "SampleResults":
                    return (true);
                case "SampleType":
                    return (true);
                case "SortOrder":
                    return (false);
                case "SurveyorName":
                    return (true);
                case "SurveyType":
                    return (true);
                // Total cost estimates are preferred and the unit cost estimates below are not, so
                // only the totals count.
                case "TotalCostEstimatedMaximum":
                    return (true);
                case "TotalCostEstimatedMinimum":
                    return (true);
                case "UnitCostEstimatedMaximum":
                    return (false);
                case "UnitCostEstimatedMinimum":
                    return (false);
                case "UOM":
                    return (true);
                case "Updated":
                    return (false); 

                // Unlisted columns are not preferred.
                default:
                    return (false);
            }
        }

        /// <summary>
        /// Reports whether an asbestos event column is preferred. "Comments", "ConsultantName",
        /// "ReviewDate" and "SurveyorName" give true; the four code columns and every unlisted or
        /// null name give false.
        /// </summary>
        private bool GetAsbestosEventsPreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                // The header, data and summary codes and the property code all return false, which
                // is also what the default branch would return.
                case "AsbestosDataCode": 
                    return (false); 
                case "AsbestosHeaderCode": 
                    return (false); 
                case "AsbestosSummaryCode": 
                    return (false); 
                case "Comments":
                    return (true);
                case "ConsultantName":
                    return (true);
                case "PropertyCode": 
                    return (false); 
                case "ReviewDate":
                    return (true);
                case "SurveyorName":
                    return (true);
                default:
                    return (false);
            }
        }

        /// <summary>
        /// Reports whether a decent homes column is preferred. Each attribute's main flag and age
        /// column are preferred, while its Cost, MinimumCost, Override, Poor and Completed columns
        /// are not. For example "DH2Key5" and "DH2KeyAge5" give true, and "DH2Key5Cost",
        /// "DH2KeyPoor5" and "DH2Key5Completed" give false. Unlisted, mis-cased and null names give
        /// false.
        /// </summary>
        private bool GetDecentHomesPreferredField(string Fieldname)
        {
            switch (Fieldname)
            {
                // "Compliant" and "CompliantOverride" are preferred, but "CompliantOverrideReason"
                // and "Comments" are not.
                case "Comments":
                    return (false);
                case "Compliant":
                    return (true);
                case "CompliantOverride":
                    return (true);
                case "CompliantOverrideReason":
                    return (false);
                // "DH2Compliant" is preferred, while the sub-level "DH2KeyCompliant" and
                // "DH2OtherCompliant" below return false.
                case "DH2Compliant":
                    return (true);
                // The keys are listed in text order, so "DH2Key10" and "DH2Key11" come before
                // "DH2Key2"; the order has no effect on the result.
                case "DH2Key1":
                    return (true);
                case "DH2Key10":
                    return (true);
                case "DH2Key10Cost":
                    return (false);
                case "DH2Key10MinimumCost":
                    return (false);
                case "DH2Key10Override":
                    return (false);
                case "DH2Key11":
                    return (true);
                case "DH2Key11Cost":
                    return (false);
                case "DH2Key11MinimumCost":
                    return (false);
                case "DH2Key11Override":
                    return (false);
                case "DH2Key1Cost":
                    return (false);
                case "DH2Key1MinimumCost":
                    return (false);
                case "DH2Key1Override":
                    return (false);
                case "DH2Key2":
                    return (true);
                case "DH2Key2Cost":
                    return (false);
                case "DH2Key2MinimumCost":
                    return (false);
                case "DH2Key2Override":
                    return (false);
                case "DH2Key3":
                    return (true);
                case "DH2Key3Cost":
                    return (false);
                case "DH2Key3MinimumCost":
                    return (false);
                case "DH2Key3Override":
                    return (false);
                case "DH2Key4":
                    return (true);
                case "DH2Key4Cost":
                    return (false);
                case "DH2Key4MinimumCost":
                    return (false);
                case "DH2Key4Override":
                    return (false);
                case "DH2Key5":
                    return (true);
                case "DH2Key5Cost":
                    return (false);
                case "DH2Key5MinimumCost":
                    return (false);
                case "DH2Key5Override":
                    return (false);
                case "DH2Key6":
                    return (true);
                case "DH2Key6Cost":
                    return (false);
                case "DH2Key6MinimumCost":
                    return (false);
                case "DH2Key6Override":
                    return (false);
                case "DH2Key7":
                    return (true);
                case "DH2Key7Cost":
                    return (false);
                case "DH2Key7MinimumCost":
                    return (false);
                case "DH2Key7Override":
                    return (false);
                case "DH2Key8":
                    return (true);
                case "DH2Key8Cost":
                    return (false);
                case "DH2Key8MinimumCost":
                    return (false);
                case "DH2Key8Override":
                    return (false);
                case "DH2Key9":
                    return (true);
                case "DH2Key9Cost":
                    return (false);
                case "DH2Key9MinimumCost":
                    return (false);
                case "DH2Key9Override":
                    return (false);
                // All eleven "DH2KeyAgeN" columns give true and all eleven "DH2KeyPoorN" columns
                // give false.
                case "DH2KeyAge1":
                    return (true);
                case "DH2KeyAge10":
                    return (true);
                case "DH2KeyAge11":
                    return (true);
                case "DH2KeyAge2":
                    return (true);
                case "DH2KeyAge3":
                    return (true);
                case "DH2KeyAge4":
                    return (true);
                case "DH2KeyAge5":
                    return (true);
                case "DH2KeyAge6":
                    return (true);
                case "DH2KeyAge7":
                    return (true);
                case "DH2KeyAge8":
                    return (true);
                case "DH2KeyAge9":
                    return (true);
                case "DH2KeyCompliant":
                    return (false);
                case "DH2KeyMinimumCost":
                    return (false);
                case "DH2KeyPoor1":
                    return (false);
                case "DH2KeyPoor10":
                    return (false);
                case "DH2KeyPoor11":
                    return (false);
                case "DH2KeyPoor2":
                    return (false);
                case "DH2KeyPoor3":
                    return (false);
                case "DH2KeyPoor4":
                    return (false);
                case "DH2KeyPoor5":
                    return (false);
                case "DH2KeyPoor6":
                    return (false);
                case "DH2KeyPoor7":
                    return (false);
                case "DH2KeyPoor8":
                    return (false);
                case "DH2KeyPoor9":
                    return (false);
                // The DH2 aggregate columns, namely the key and other totals, the minimum costs
                // and "DH2NonCompliantAttributes", all return false.
                case "DH2KeyTotalCost":
                    return (false);
                case "DH2MinimumCost":
                    return (false);
                case "DH2NonCompliantAttributes":
                    return (false);
                // The three "DH2OtherN" attributes follow the same rule as the keys: the flag and
                // age give true, and the cost, minimum cost, override and poor columns give false.
                case "DH2Other1":
                    return (true);
                case "DH2Other1Cost":
                    return (false);
                case "DH2Other1MinimumCost":
                    return (false);
                case "DH2Other1Override":
                    return (false);
                case "DH2Other2":
                    return (true);
                case "DH2Other2Cost":
                    return (false);
                case "DH2Other2MinimumCost":
                    return (false);
                case "DH2Other2Override":
                    return (false);
                case "DH2Other3":
                    return (true);
                case "DH2Other3Cost":
                    return (false);
                case "DH2Other3MinimumCost":
                    return (false);
                case "DH2Other3Override":
                    return (false);
                case "DH2OtherAge1":
                    return (true);
                case "DH2OtherAge2":
                    return (true);
                case "DH2OtherAge3":
                    return (true);
                case "DH2OtherCompliant":
                    return (false);
                case "DH2OtherMinimumCost":
                    return (false);
                case "DH2OtherPoor1":
                    return (false);
                case "DH2OtherPoor2":
                    return (false);
                case "DH2OtherPoor3":
                    return (false);
                case "DH2OtherTotalCost":
                    return (false);
                case "DH2TotalCost":
                    return (false);
                // The six DH3 attributes keep the same rule of flag true, cost and override false;
                // "DH3Compliant" is preferred, while DH3's totals and non-compliant count are not.
                case "DH3_1":
                    return (true);
                case "DH3_1Cost":
                    return (false);
                case "DH3_1MinimumCost":
                    return (false);
                case "DH3_1Override":
                    return (false);
                case "DH3_2":
                    return (true);
                case "DH3_2Cost":
                    return (false);
                case "DH3_2MinimumCost":
                    return (false);
                case "DH3_2Override":
                    return (false);
                case "DH3_3":
                    return (true);
                case "DH3_3Cost":
                    return (false);
                case "DH3_3MinimumCost":
                    return (false);
                case "DH3_3Override":
                    return (false);
                case "DH3_4":
                    return (true);
                case "DH3_4Cost":
                    return (false);
                case "DH3_4MinimumCost":
                    return (false);
                case "DH3_4Override":
                    return (false);
                case "DH3_5":
                    return (true);
                case "DH3_5Cost":
                    return (false);
                case "DH3_5MinimumCost":
                    return (false);
                case "DH3_5Override":
                    return (false);
                case "DH3_6":
                    return (true);
                case "DH3_6Cost":
                    return (false);
                case "DH3_6MinimumCost":
                    return (false);
                case "DH3_6Override":
                    return (false);
                case "DH3Compliant":
                    return (true);
                case "DH3MinimumCost":
                    return (false);
                case "DH3NonCompliantAttributes":
                    return (false);
                case "DH3TotalCost":
                    return (false);
                // Each DH4 sub-item has its own compliance column, such as "DH4_1Compliant", and
                // each of these gives true; DH2 and DH3 items have no per-item compliance column
                // here.
                case "DH4_1":
                    return (true);
                case "DH4_1Compliant":
                    return (true);
                case "DH4_1Cost":
                    return (false);
                case "DH4_1MinimumCost":
                    return (false);
                case "DH4_1Override":
                    return (false);
                case "DH4_2":
                    return (true);
                case "DH4_2Compliant":
                    return (true);
                case "DH4_2Cost":
                    return (false);
                case "DH4_2MinimumCost":
                    return (false);
                case "DH4_2Override":
                    return (false);
                case "DH4_3":
                    return (true);
                case "DH4_3Compliant":
                    return (true);
                case "DH4_3Cost":
                    return (false);
                case "DH4_3MinimumCost":
                    return (false);
                case "DH4_3Override":
                    return (false);
                case "DH4Compliant":
                    return (true);
                case "DH4MinimumCost":
                    return (false);
                case "DH4NonCompliantAttributes":
                    return (false);
                case "DH4TotalCost":
                    return (false);
                // "DHCode" and "PropertyCode" are not preferred, while "DwellingType" is.
                case "DHCode":
                    return (false);
                case "DwellingType":
                    return (true);
                case "MinimumCost":
                    return (false);
                case "PropertyCode":
                    return (false);
                // "TotalCost" is preferred while "MinimumCost" and the two non-compliant totals
                // are not.
                case "TotalCost":
                    return (true);
                case "TotalNonCompliantAttributes":
                    return (false);
                case "TotalNonCompliantCategories":
                    return (false);
                case "Updated":
                    return (false); 

                // "SurveyDate" is preferred and "RescheduleDate" is not.
                case "SurveyDate":
                    return (true);
                case "RescheduleDate":
                    return (false);
                // Every Completed column from DH1 to DH4 returns false. DH1 appears only through
                // these Completed columns, so any other DH1 name falls to the default branch,
                // which also gives false.
                case "DH1_1Completed":
                    return (false);
                case "DH1_2Completed":
                    return (false);
                case "DH1_3Completed":
                    return (false);
                case "DH1_4Completed":
                    return (false);
                case "DH1_5Completed":
                    return (false);
                case "DH1_6Completed":
                    return (false);
                case "DH1_7Completed":
                    return (false);
                case "DH1_8Completed":
                    return (false);
                case "DH1_9Completed":
                    return (false);
                case "DH2Key1Completed":
                    return (false);
                case "DH2Key2Completed":
                    return (false);
                case "DH2Key3Completed":
                    return (false);
                case "DH2Key4Completed":
                    return (false);
                case "DH2Key5Completed":
                    return (false);
                case "DH2Key6Completed":
                    return (false);
                case "DH2Key7Completed":
                    return (false);
                case "DH2Key8Completed":
                    return (false);
                case "DH2Key9Completed":
                    return (false);
                case "DH2Key10Completed":
                    return (false);
                case "DH2Key11Completed":
                    return (false);
                case "DH2Other1Completed":
                    return (false);
                case "DH2Other2Completed":
                    return (false);
                case "DH2Other3Completed":
                    return (false);
                case "DH3_1Completed":
                    return (false);
                case "DH3_2Completed":
                    return (false);
                case "DH3_3Completed":
                    return (false);
                case "DH3_4Completed":
                    return (false);
                case "DH3_5Completed":
                    return (false);
                case "DH3_6Completed":
                    return (false);
                case "DH4_1Completed":
                    return (false);
                case "DH4_2Completed":
                    return (false);
                case "DH4_3Completed":
                    return (false);

                // "ArchiveDate" is not preferred and "SurveyorName" is.
                case "ArchiveDate":
                    return (false);
                case "SurveyorName":
                    return (true);
                
 
                // Any column not listed is not preferred.
                default:
                    return (false);
            }
        }
      
    }
}
