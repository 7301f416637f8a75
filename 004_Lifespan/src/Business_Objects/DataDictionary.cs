/*
 * Turns internal column names from the survey data sets into labels for display.
 * GetHumanDescription takes a LifespanDataSets value and hands the field name to one lookup method
 * per module. Each lookup is a switch on the exact field-name string and returns one of three
 * things: a fixed label, a prompt read from SystemSettings, or the name unchanged. Nothing is
 * cached, so labels built from SystemSettings prompts follow the current setting values on every
 * call. An unknown module or field name is never an error; the caller simply gets the input back.
 */
using System;
using System.Data;

namespace Lifespan.Business_Objects
{
    public partial class DataDictionary
    {
        /// <summary>
        /// Sends the name to the lookup for the given module and returns that lookup's result. For
        /// example, (PropertyAddress, "SoldDate") returns "Sold Date", and (PropertyAddress,
        /// "Address1") returns whatever SystemSettings.Address1Prompt holds at the time. The same
        /// field name can give different labels in different modules: "Comments" is "Surveyor's
        /// Notes" for PropertyAddress but "Comments" for Asbestos. Callers must therefore pass the
        /// module the column really came from.
        /// </summary>
        public string GetHumanDescription(LifespanDataSets SurveyModule, string fieldname)
        {
            // The switch compares enum values, so a module needs its own case here before its
            // lookup is ever used. An integer cast to LifespanDataSets that matches no case goes
            // to the default branch.
            switch (SurveyModule)
            {
                case LifespanDataSets.ApplianceServicing:
                    return GetApplianceHumanDescription(fieldname);
                case LifespanDataSets.AsbestosSummary:
                    return GetAsbestosSummaryHumanDescription(fieldname);
                case LifespanDataSets.Asbestos:
                    return GetAsbestosHumanDescription(fieldname);
                case LifespanDataSets.AsbestosEvents:
                    return GetAsbestosEventsHumanDescription(fieldname);
                case LifespanDataSets.DecentHomes:
                    return GetDecentHomesHumanDescription(fieldname);
                case LifespanDataSets.DecentHomesAttributeList:
                    return GetDecentHomesAttributeListHumanDescription(fieldname);
                case LifespanDataSets.Ecohomes:
                    return GetEcohomesHumanDescription(fieldname);
                case LifespanDataSets.EcohomesAttributeList:
                    return GetEcohomesAttributeListHumanDescription(fieldname);
                case LifespanDataSets.HHSRS:
                    return GetHhsrsHumanDescription(fieldname);
                case LifespanDataSets.HHSRSAttributeList:
                    return GetHhsrsAttributeListHumanDescription(fieldname);
                case LifespanDataSets.PlannedMaintenance:
                    return GetPlannedMaintenanceHumanDescription(fieldname);
                case LifespanDataSets.PlannedMaintenanceData:
                    return GetPlannedMaintenanceDataHumanDescription(fieldname);
                case LifespanDataSets.PropertyAddress:
                    return GetPropertyAddressHumanDescription(fieldname);
                case LifespanDataSets.PropertyAttributes:
                    return GetPropertyAttributeHumanDescription(fieldname);
                case LifespanDataSets.RdSAP2005:
                    return GetRdSap2005HumanDescription(fieldname);
                case LifespanDataSets.RdSAP2005Improvements:
                    return GetRdSap2005ImprovementsHumanDescription(fieldname);
                case LifespanDataSets.RdSAP2009:
                    return GetRdSap2009HumanDescription(fieldname);
                case LifespanDataSets.RdSAP2009Improvements:
                    return GetRdSap2009ImprovementsHumanDescription(fieldname);
                // The three RdSAP2009_991 variants share the plain RdSAP2009 lookup, so any label
                // change there also shows up for these data sets.
                case LifespanDataSets.RdSAP2009_991_1:
                    return GetRdSap2009HumanDescription(fieldname);
                case LifespanDataSets.RdSAP2009_991_2:
                    return GetRdSap2009HumanDescription(fieldname);
                case LifespanDataSets.RdSAP2009_991_3:
                    return GetRdSap2009HumanDescription(fieldname);
                // The 991 improvements data set shares the RdSAP2009 improvements labels, in the
                // same way as the 991 main variants above.
                case LifespanDataSets.RdSAP2009_991Improvements:
                    return GetRdSap2009ImprovementsHumanDescription(fieldname);
                case LifespanDataSets.SpecialistSurveys:
                    return GetSpecialistSurveyHumanDescription(fieldname);
                case LifespanDataSets.WHQS:
                    return GetWhqsHumanDescription(fieldname);
                case LifespanDataSets.WHQSAttributeList:
                    return GetWHQSAttributeListHumanDescription(fieldname);
                case LifespanDataSets.WaterAssessments:
                    return GetWaterAssessmentHumanDescription(fieldname);
                case LifespanDataSets.WaterSamples:
                    return GetWaterSampleHumanDescription(fieldname);
                case LifespanDataSets.WaterMeasures:
                    return GetWaterMeasureHumanDescription(fieldname);
                case LifespanDataSets.WaterAssessmentEvents:
                    return GetWaterAssessmentEventHumanDescription(fieldname);
                case LifespanDataSets.HistoryData:
                    return GetHistoryDataHumanDescription(fieldname);

                // The fire and cyclical modules below follow the same pattern as the cases above.
                // Each enum value forwards to its own lookup without changing the field name.
                case LifespanDataSets.FireSummary:
                    return GetFireSummaryHumanDescription(fieldname);
                case LifespanDataSets.FireSummaryEvents:
                    return GetFireSummaryEventsHumanDescription(fieldname);
                case LifespanDataSets.FireAssessments:
                    return GetFireAssessmentHumanDescription(fieldname);
                case LifespanDataSets.FireHazards:
                    return GetFireHazardHumanDescription(fieldname);
                case LifespanDataSets.FireProtectors:
                    return GetFireRiskProtectorHumanDescription(fieldname);
                case LifespanDataSets.CyclicalHeader:
                    return GetCyclicalHeaderHumanDescription(fieldname);
                case LifespanDataSets.CyclicalData:
                    return GetCyclicalDataHumanDescription(fieldname);
                // Any module without a case returns the raw field name. The caller still gets a
                // usable string, though not a friendly one.
                default:
                    return fieldname;
            }
        }

        /// <summary>
        /// Labels for the property address table. The fields that a site can configure get their
        /// text from SystemSettings prompts: address lines, county, town, postcode, UPRN, the
        /// archetype, block, district and estate codes, the expiry fields and the analysis codes.
        /// All other fields get fixed English text. Matching is exact and case-sensitive, so
        /// "address1" gets no label and comes back unchanged.
        /// </summary>
        private string GetPropertyAddressHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                case "Address1":
                    return SystemSettings.Address1Prompt;
                case "Address2":
                    return SystemSettings.Address2Prompt;
                // Several cases here return the field name itself: AddressList,
                // DataValidationOverride, Found, Marked and others. The result is the same string
                // the default branch would give. They only show that these names are known to this
                // table.
                case "AddressList":
                    return "AddressList";
                case "ArchetypeCode":
                    return SystemSettings.ArchetypePrompt;
                case "BlockCode":
                    return SystemSettings.BlockPrompt;
                case "ClonedFromUPRN":
                    return "Cloned From UPRN";
                // CloneType is shown as "Survey Type", while SurveyType further down is shown as
                // "Asset Type". Keep this in mind before renaming either one, because the Asbestos
                // lookup uses "Survey Type" for its own SurveyType field.
                case "CloneType":
                    return "Survey Type";
                // In the address table the Comments column is labelled as the surveyor's notes,
                // not with the generic word used by the other modules.
                case "Comments":
                    return "Surveyor's Notes";
                case "ConsultantName":
                    return "Consultant Name";
                case "County":
                    return SystemSettings.CountyPrompt;
                case "DataValidationOverride":
                    return "DataValidationOverride";
                case "Declaration":
                    return "Declaration";
                case "DemolishedDate":
                    return "Demolished Date";
                case "DemolishedProperty":
                    return "Demolished";
                case "DetrArchetypeCode":
                    return "DetrArchetypeCode";
                case "DistrictCode":
                    return SystemSettings.DistrictPrompt;
                case "EstateCode":
                    return SystemSettings.EstatePrompt;
                case "Found":
                    return "Found";
                case "FoundIn":
                    return "FoundIn";
                case "LeaseExpiryDate":
                    return "Lease Expiry Date";
                case "LeaseProperty":
                    return "Leased";
                case "Marked":
                    return "Marked";
                case "NoAccess":
                    return "NoAccess";
                case "Postcode":
                    return SystemSettings.PostcodePrompt;
                case "PropertyCode":
                    return "PropertyCode";
                case "Resurvey":
                    return "Resurvey";
                case "SoldDate":
                    return "Sold Date";
                case "SoldProperty":
                    return "Sold";
                case "SurveyDate":
                    return "Survey Date";
                case "SurveyorName":
                    return "Surveyor Name";
                case "SurveyTemplate":
                    return "SurveyTemplate";
                case "SurveyType":
                    return "Asset Type";
                case "Town":
                    return SystemSettings.TownPrompt;
                case "Updated":
                    return "Updated";
                case "UPRN":
                    return SystemSettings.UPRNPrompt;
                case "Validated":
                    return "Validated";
                case "TransferedProperty":
                    return "Transferred";
                case "TransferedDate":
                    return "Transferred Date";
                case "ExpiredProperty1":
                    return SystemSettings.ExpiredProperty1Prompt;
                // The word "Date" is added straight after the prompt with no space. If
                // ExpiredProperty1Prompt were "Void", the label would be "VoidDate". Any spacing
                // has to come from the prompt text itself.
                case "ExpiredDate1":
                    return SystemSettings.ExpiredProperty1Prompt + "Date";
                case "ExpiredProperty2":
                    return SystemSettings.ExpiredProperty2Prompt;
                // This works like ExpiredDate1 but uses the second expiry prompt, so the two date
                // columns follow their own configured names.
                case "ExpiredDate2":
                    return SystemSettings.ExpiredProperty2Prompt + "Date";
                case "Rent":
                    return "Rent";
                case "Latitude":
                    return "Latitude";
                case "Longitude":
                    return "Longitude";
                case "OSgrid":
                    return "OSgrid";
                // Each AnalysisNCode and the matching AnalysisN return the same prompt. If a view
                // holds both columns, their headers will be identical.
                case "Analysis1Code":
                    return SystemSettings.Analysis1Prompt;
                case "Analysis2Code":
                    return SystemSettings.Analysis2Prompt;
                case "Analysis3Code":
                    return SystemSettings.Analysis3Prompt;
                case "Analysis4Code":
                    return SystemSettings.Analysis4Prompt;
                case "Analysis1":
                    return SystemSettings.Analysis1Prompt;
                case "Analysis2":
                    return SystemSettings.Analysis2Prompt;
                case "Analysis3":
                    return SystemSettings.Analysis3Prompt;
                case "Analysis4":
                    return SystemSettings.Analysis4Prompt;
                // GovernmentUPRN has a fixed label. It does not use SystemSettings.UPRNPrompt, so
                // renaming the UPRN prompt does not change this header.
                case "GovernmentUPRN":
                    return "Government UPRN";

                // A property field name not listed above comes back exactly as it was passed in.
                default:
                    return Fieldname;
            }
        }
        /// <summary>
        /// Labels for appliance servicing records. The unnumbered service fields (contractor,
        /// engineer, certificate, due date, further action, appointment date) are tagged "(Next)".
        /// Their copies numbered 2 to 5 are tagged "(2)" to "(5)". Letter, access and card fields 1
        /// to 3 get "(1st)", "(2nd)" and "(3rd)" instead. The Analysis fields reuse the same
        /// SystemSettings prompts as the address table.
        /// </summary>
        private string GetApplianceHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                case "ApplianceCode":
                    return "ApplianceCode";
                case "PropertyCode":
                    return "PropertyCode";
                case "ApplianceID":
                    return "Appliance ID";
                case "FuelType":
                    return "Fuel Type";
                case "Appliance":
                    return "Appliance";
                case "ApplianceType":
                    return "Appliance Type";
                case "Location1":
                    return "Location 1";
                case "Location2":
                    return "Location 2";
                case "BrandName":
                    return "Brand Name";
                case "ModelName":
                    return "Model Name";
                case "Version":
                    return "Version";
                case "SystemType":
                    return "System Type";
                case "FlueType":
                    return "Flue Type";
                // ValveType is shown as a safety valve type. The plain field name alone would not
                // give this meaning.
                case "ValveType":
                    return "Safety Valve Type";
                case "TenantAppliance":
                    return "Tenant Appliance";
                case "InstalledBy":
                    return "Installed By";
                case "InstalledDate":
                    return "Installed Date";
                case "WarrantyPeriod":
                    return "Warranty Period";
                case "WarrantyExpiryDate":
                    return "Warranty Expiry Date";
                // The unnumbered ServicedBy fields are labelled as the next visit, not as the
                // first of the numbered set. For example, ServicedByCompanyName gives "Contractor
                // Name (Next)" and ServicedByCompanyName2 gives "Contractor Name (2)".
                case "ServicedByCompanyName":
                    return "Contractor Name (Next)";
                case "ServicedByEngineerName":
                    return "Engineer Name (Next)";
                case "ServicedByCertificateNumber":
                    return "Engineer Cert No (Next)";
                // ServiceDate becomes "Service Due Date (Next)". NextServiceDate below has a
                // separate label, "Next Service Date", so the two columns stay apart in any
                // display.
                case "ServiceDate":
                    return "Service Due Date (Next)";
                case "ActionRequired":
                    return "Further Action Reqd (Next)";
                case "ActionTaken":
                    return "Action Taken (Next)";
                case "NextServiceDate":
                    return "Next Service Date";
                case "PhotoFilename":
                    return "Photo Filename";
                case "CertificateFilename":
                    return "Certificate Filename";
                case "WarrantyFilename":
                    return "Warranty Filename";
                case "ServiceComments":
                    return "Service Comments";
                // The three letter dates, the three access flags and the three card flags are
                // numbered 1 to 3 with ordinal suffixes. The numbered service blocks run from 2 to
                // 5, and their unnumbered first member takes the "(Next)" label.
                case "LetterDate1":
                    return "Date Appointment Letter Sent (1st)";
                case "LetterDate2":
                    return "Date Appointment Letter Sent (2nd)";
                case "LetterDate3":
                    return "Date Appointment Letter Sent (3rd)";
                case "Access1":
                    return "Access Gained (1st)";
                case "Access2":
                    return "Access Gained (2nd)";
                case "Access3":
                    return "Access Gained (3rd)";
                case "Card1":
                    return "Out Card Left (1st)";
                case "Card2":
                    return "Out Card Left (2nd)";
                case "Card3":
                    return "Out Card Left (3rd)";
                case "AccessComments":
                    return "Appointment Comment";
                // This starts the numbered service blocks. Each number from 2 to 5 has contractor,
                // engineer, certificate number, further action and due date entries, with the
                // number in brackets.
                case "ServicedByCompanyName2":
                    return "Contractor Name (2)";
                case "ServicedByEngineerName2":
                    return "Engineer Name (2)";
                case "ServicedByCertificateNumber2":
                    return "Engineer Cert No (2)";
                case "ActionRequired2":
                    return "Further Action Reqd (2)";
                case "ServiceDate2":
                    return "Service Due Date (2)";
                case "ServicedByCompanyName3":
                    return "Contractor Name (3)";
                case "ServicedByEngineerName3":
                    return "Engineer Name (3)";
                case "ServicedByCertificateNumber3":
                    return "Engineer Cert No (3)";
                case "ActionRequired3":
                    return "Further Action Reqd (3)";
                case "ServiceDate3":
                    return "Service Due Date (3)";
                case "ServicedByCompanyName4":
                    return "Contractor Name (4)";
                case "ServicedByEngineerName4":
                    return "Engineer Name (4)";
                case "ServicedByCertificateNumber4":
                    return "Engineer Cert No (4)";
                case "ActionRequired4":
                    return "Further Action Reqd (4)";
                case "ServiceDate4":
                    return "Service Due Date (4)";
                case "ServicedByCompanyName5":
                    return "Contractor Name (5)";
                case "ServicedByEngineerName5":
                    return "Engineer Name (5)";
                case "ServicedByCertificateNumber5":
                    return "Engineer Cert No (5)";
                case "ActionRequired5":
                    return "Further Action Reqd (5)";
                case "ServiceDate5":
                    return "Service Due Date (5)";
                // These appliance columns return their own names, which is the same result the
                // default branch would give.
                case "ApplianceNumber":
                    return "ApplianceNumber";
                case "PhotoPortrait":
                    return "PhotoPortrait";
                case "CertificatePortrait":
                    return "CertificatePortrait";
                case "WarrantyPortrait":
                    return "WarrantyPortrait";
                case "Updated":
                    return "Updated";
                // The appointment dates follow the same numbering as the service blocks: the
                // unnumbered one is the next appointment, and 2 to 5 carry their number.
                case "AppointmentDate":
                    return "Appointment Date (Next)";
                case "AppointmentDate2":
                    return "Appointment Date (2)";
                case "AppointmentDate3":
                    return "Appointment Date (3)";
                case "AppointmentDate4":
                    return "Appointment Date (4)";
                case "AppointmentDate5":
                    return "Appointment Date (5)";
                // These read the same SystemSettings analysis prompts as the property address
                // lookup. Changing a prompt therefore relabels the column in both modules.
                case "Analysis1":
                    return SystemSettings.Analysis1Prompt;
                case "Analysis2":
                    return SystemSettings.Analysis2Prompt;
                case "Analysis3":
                    return SystemSettings.Analysis3Prompt;
                case "Analysis4":
                    return SystemSettings.Analysis4Prompt;
                // An appliance field name with no case is returned unchanged.
                default:
                    return Fieldname;
            }
        }
        /// <summary>
        /// Labels for the per-property asbestos summary totals. Every Count and Cost field is shown
        /// with a "Total" prefix. CountTotal becomes "Total Risk Assessments", so it reads as the
        /// overall number of assessments, not as a risk band.
        /// </summary>
        private string GetAsbestosSummaryHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                case "AsbestosSummaryCode":
                    return "AsbestosSummaryCode";
                case "CostActual":
                    return "Total Cost Actual";
                case "CostEstimatedMaximum":
                    return "Total Cost Estimated Max";
                case "CostEstimatedMinimum":
                    return "Total Cost Estimated Min";
                case "CountDiscounted":
                    return "Total Discounted";
                case "CountNegative":
                    return "Total Negative";
                case "CountPending":
                    return "Total Pending";
                case "CountPositive":
                    return "Total Positive";
                case "CountPresumed":
                    return "Total Presumed";
                case "CountRemoved":
                    return "Total Removed";
                // The risk-band counts are labelled by band. Only the very-high band is shortened,
                // to "V. High".
                case "CountRiskVeryHigh":
                    return "Total Risk V. High";
                case "CountRiskHigh":
                    return "Total Risk High";
                case "CountRiskLow":
                    return "Total Risk Low";
                case "CountRiskMedium":
                    return "Total Risk Medium";
                case "CountRiskNone":
                    return "Total Risk None";
                case "CountTotal":
                    return "Total Risk Assessments";
                case "PropertyCode":
                    return "PropertyCode";
                default:
                    return Fieldname;
            }
        }
        /// <summary>
        /// Labels for individual asbestos assessment records. These cover the material assessment
        /// fields (MA, numbered 1 to 4), the priority assessment fields (PA, numbered 1 to 9, with
        /// subtotals 2 to 4), the risk assessment fields and the cost fields. Unlisted names fall
        /// through to the default and come back unchanged.
        /// </summary>
        private string GetAsbestosHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                case "ActionRequired":
                    return "Action Required";
                case "ActionTaken":
                    return "Action Taken";
                case "Active":
                    return "Active";
                case "AsbestosHeaderCode":
                    return "AsbestosHeaderCode";
                case "AssessmentDate":
                    return "Assessment Date";
                case "Comments":
                    return "Comments";
                case "ConsultantName":
                    return "Consultant Name";
                case "DrawingFilename":
                    return "Drawing Filename";
                case "ElementType":
                    return "Element Type";
                case "LastReviewDate":
                    return "Last Review Date";
                case "LicencedWork":
                    return "Licenced Work";
                case "LicencedWorkCostFactor":
                    return "LicencedWorkCostFactor";
                case "Location1":
                    return "Location 1";
                case "Location2":
                    return "Location 2";
                // MADescriptionN and MAScoreN pair up by number: 1 is product type, 2 is
                // condition, 3 is surface treatment and 4 is asbestos type. Each score label adds
                // "Score" to its description label.
                case "MADescription1":
                    return "Product Type";
                case "MADescription2":
                    return "Condition";
                case "MADescription3":
                    return "Surface Treatment";
                case "MADescription4":
                    return "Asbestos Type";
                case "MAScore1":
                    return "Product Type Score";
                case "MAScore2":
                    return "Condition Score";
                case "MAScore3":
                    return "Surface Treatment Score";
                case "MAScore4":
                    return "Asbestos Type Score";
                case "MATotal":
                    return "Material Assessment Score";
                case "NextReviewDate":
                    return "Next Review Date";
                // The nine priority assessment factors, from occupant activity to frequency of
                // maintenance. PADescriptionN here and PAScoreN below return the exact same label
                // for each number. A description column and a score column for one factor will
                // therefore have identical headers.
                case "PADescription1":
                    return "Occupant Activity";
                case "PADescription2":
                    return "Location";
                case "PADescription3":
                    return "Accessibility";
                case "PADescription4":
                    return "Amount";
                case "PADescription5":
                    return "Number of Occupants";
                case "PADescription6":
                    return "Frequency of Use";
                case "PADescription7":
                    return "Average Time of Use";
                case "PADescription8":
                    return "Type of Maintenance";
                case "PADescription9":
                    return "Freq of Maintenance";
                case "PAScore1":
                    return "Occupant Activity";
                case "PAScore2":
                    return "Location";
                case "PAScore3":
                    return "Accessibility";
                case "PAScore4":
                    return "Amount";
                case "PAScore5":
                    return "Number of Occupants";
                case "PAScore6":
                    return "Frequency of Use";
                case "PAScore7":
                    return "Average Time of Use";
                case "PAScore8":
                    return "Type of Maintenance";
                case "PAScore9":
                    return "Freq of Maintenance";
                // PASubTotal2, 3 and 4 are labelled as the likelihood-of-disturbance,
                // human-exposure and maintenance-activity scores. A subtotal name with any other
                // number has no case and returns unchanged.
                case "PASubTotal2":
                    return "Likelihood of Disturbance Score";
                case "PASubTotal3":
                    return "Human Exposure Potential Score";
                case "PASubTotal4":
                    return "Maintenance Activity Score";

                // PATotal is the priority assessment score. MATotal above is the material
                // assessment score, and RATotal below is the risk assessment score.
                case "PATotal":
                    return "Priority Assessment Score";
                case "PhotographFilename":
                    return "Photo Filename";
                case "PhotographPortrait":
                    return "PhotographPortrait";
                case "Quantity":
                    return "Quantity";
                // RAFactor is labelled as the risk factor, separately from the RATotal score on
                // the next case.
                case "RAFactor":
                    return "Risk Factor";
                case "RATotal":
                    return "Risk Assessment Score";
                case "SampleID":
                    return "Sample ID";
                case "SampleNumber":
                    return "SampleNumber";
                // SampleResults is shown as laboratory results. SampleNumber, SortOrder and UOM
                // keep their raw names.
                case "SampleResults":
                    return "Laboratory Results";
                case "SampleType":
                    return "Sample Type";
                case "SortOrder":
                    return "SortOrder";
                case "SurveyorName":
                    return "Surveyor Name";
                case "SurveyType":
                    return "Survey Type";
                // The total cost and unit cost labels use "Max" and "Min". The summary table uses
                // "Estimated Max" and "Estimated Min" for its own cost fields.
                case "TotalCostEstimatedMaximum":
                    return "Total Cost Max";
                case "TotalCostEstimatedMinimum":
                    return "Total Cost Min";
                case "UnitCostEstimatedMaximum":
                    return "Unit Cost Max";
                case "UnitCostEstimatedMinimum":
                    return "Unit Cost Min";
                case "UOM":
                    return "UOM";
                case "Updated":
                    return "Updated";
                default:
                    return Fieldname;
            }
        }
        /// <summary>
        /// Labels for asbestos event rows. Most code columns keep their raw names.
        /// </summary>
        private string GetAsbestosEventsHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                case "AsbestosDataCode":
                    return "AsbestosDataCode";
                case "AsbestosHeaderCode":
                    return "AsbestosHeaderCode";
                case "AsbestosSummaryCode":
                    return "AsbestosSummaryCode";
                case "Comments":
                    return "Comments";
                case "ConsultantName":
                    return "Consultant Name";
                case "PropertyCode":
                    return "PropertyCode";
                // ReviewDate is shown simply as "Date", so the event date column header does not
                // mention review.
                case "ReviewDate":
                    return "Date";
                case "SurveyorName":
                    return "Surveyor Name";

                // An event field with no case here is returned as it was passed in. Like every
                // lookup in this class, this means the label can never come back empty for a
                // non-empty name.
                default:
                    return Fieldname;
            }
        }
    }
}
