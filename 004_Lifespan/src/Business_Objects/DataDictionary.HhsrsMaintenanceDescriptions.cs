/*
 * Turns raw column names into display labels for several kinds of record: HHSRS assessment rows,
 * HHSRS attribute lists, planned maintenance headers and data lines, cyclical headers and data,
 * and property attributes. Each method is a private, stateless switch over the exact,
 * case-sensitive field name. When no case matches, each method returns its argument unchanged, so
 * an unknown name is shown as its own label and a null argument comes back as null. The planned
 * maintenance data lookup is the one method that reads anything besides its argument: it takes
 * four category labels from SystemSettings at call time.
 */
using System;

namespace Lifespan.Business_Objects
{
	public partial class DataDictionary
	{
		/// <summary>
		/// Builds labels for HHSRS assessment columns, whose names take the form
		/// R&lt;criterion&gt;_&lt;hazard&gt;&lt;suffix&gt;. The suffix Risk gives the bare hazard
		/// name, while Score, Compliant and Cost add that word in parentheses. For example,
		/// "R4_6Risk" gives "Fire" and "R4_6Cost" gives "Fire (Cost)". Matching is exact, so
		/// "r4_6cost" does not match and is returned as typed.
		/// </summary>
		private string GetHhsrsHumanDescription(string Fieldname)
		{
		
			// Some cases, such as HHSRSCode, PropertyCode, Occupancy and Comments, return their
			// own name, which is what the default branch would return anyway. Only SurveyDate,
			// DwellingType and SurveyorName among the plain columns get a reworded label.
			switch (Fieldname)
			{
				case "HHSRSCode":
					return "HHSRSCode";
				case "PropertyCode":
					return "PropertyCode";
				case "SurveyDate":
					return "Assessment Date";
				case "DwellingType":
					return "Dwelling Type";
				case "Occupancy":
					return "Occupancy";
				case "Comments":
					return "Comments";
				// The Risk block lists 29 hazards: ten under criterion 1, four each under criteria
				// 2 and 3, and eleven under criterion 4. The Score, Compliant and Cost blocks
				// repeat this list in the same order. Rewording a hazard therefore means editing
				// it in all four blocks, or one hazard will show different names depending on the
				// suffix.
				case "R1_1Risk":
					return "Damp and Mould Growth";
				case "R1_2Risk":
					return "Excess Cold";
				case "R1_3Risk":
					return "Excess Heat";
				case "R1_4Risk":
					return "Asbestos and MMF";
				case "R1_5Risk":
					return "Biocides";
				case "R1_6Risk":
					return "Carbon Monoxide and Fuel Combustion Products";
				case "R1_7Risk":
					return "Lead";
				case "R1_8Risk":
					return "Radiation";
				case "R1_9Risk":
					return "Uncombusted Fuel Gas";
				case "R1_10Risk":
					return "Volatile Organic Compounds";
				case "R2_1Risk":
					return "Crowding and Space";
				case "R2_2Risk":
					return "Entry by Intruders";
				case "R2_3Risk":
					return "Lighting";
				case "R2_4Risk":
					return "Noise";
				case "R3_1Risk":
					return "Domestic Hygiene, Pest and Refuse";
				case "R3_2Risk":
					return "Food Safety";
				case "R3_3Risk":
					return "Personal Hygiene, Sanitation and Drainage";
				case "R3_4Risk":
					return "Water Supply for Domestic Purposes";
				case "R4_1Risk":
					return "Falls Associated with Baths, etc.";
				case "R4_2Risk":
					return "Falls on the Level";
				case "R4_3Risk":
					return "Falls Associated with Stairs and Steps";
				case "R4_4Risk":
					return "Falls between Levels";
				case "R4_5Risk":
					return "Electrical Hazards";
				case "R4_6Risk":
					return "Fire";
				case "R4_7Risk":
					return "Hot Surfaces and Materials";
				case "R4_8Risk":
					return "Collision and Entrapment";
				case "R4_9Risk":
					return "Explosions";
				case "R4_10Risk":
					return "Ergonomics";
				case "R4_11Risk":
					return "Structural Collapse and Failing Elements";
				// Score labels are built as the hazard name plus " (Score)". For example,
				// "R2_2Score" gives "Entry by Intruders (Score)".
				case "R1_1Score":
					return "Damp and Mould Growth (Score)";
				case "R1_2Score":
					return "Excess Cold (Score)";
				case "R1_3Score":
					return "Excess Heat (Score)";
				case "R1_4Score":
					return "Asbestos and MMF (Score)";
				case "R1_5Score":
					return "Biocides (Score)";
				case "R1_6Score":
					return "Carbon Monoxide and Fuel Combustion Products (Score)";
				case "R1_7Score":
					return "Lead (Score)";
				case "R1_8Score":
					return "Radiation (Score)";
				case "R1_9Score":
					return "Uncombusted Fuel Gas (Score)";
				case "R1_10Score":
					return "Volatile Organic Compounds (Score)";
				case "R2_1Score":
					return "Crowding and Space (Score)";
				case "R2_2Score":
					return "Entry by Intruders (Score)";
				case "R2_3Score":
					return "Lighting (Score)";
				case "R2_4Score":
					return "Noise (Score)";
				case "R3_1Score":
					return "Domestic Hygiene, Pest and Refuse (Score)";
				case "R3_2Score":
					return "Food Safety (Score)";
				case "R3_3Score":
					return "Personal Hygiene, Sanitation and Drainage (Score)";
				case "R3_4Score":
					return "Water Supply for Domestic Purposes (Score)";
				case "R4_1Score":
					return "Falls Associated with Baths, etc. (Score)";
				case "R4_2Score":
					return "Falls on the Level (Score)";
				case "R4_3Score":
					return "Falls Associated with Stairs and Steps (Score)";
				case "R4_4Score":
					return "Falls between Levels (Score)";
				case "R4_5Score":
					return "Electrical Hazards (Score)";
				case "R4_6Score":
					return "Fire (Score)";
				case "R4_7Score":
					return "Hot Surfaces and Materials (Score)";
				case "R4_8Score":
					return "Collision and Entrapment (Score)";
				case "R4_9Score":
					return "Explosions (Score)";
				case "R4_10Score":
					return "Ergonomics (Score)";
				case "R4_11Score":
					return "Structural Collapse and Failing Elements (Score)";
				// Compliant labels follow the same pattern with " (Compliant)". For example,
				// "R3_3Compliant" gives "Personal Hygiene, Sanitation and Drainage (Compliant)".
				case "R1_1Compliant":
					return "Damp and Mould Growth (Compliant)";
				case "R1_2Compliant":
					return "Excess Cold (Compliant)";
				case "R1_3Compliant":
					return "Excess Heat (Compliant)";
				case "R1_4Compliant":
					return "Asbestos and MMF (Compliant)";
				case "R1_5Compliant":
					return "Biocides (Compliant)";
				case "R1_6Compliant":
					return "Carbon Monoxide and Fuel Combustion Products (Compliant)";
				case "R1_7Compliant":
					return "Lead (Compliant)";
				case "R1_8Compliant":
					return "Radiation (Compliant)";
				case "R1_9Compliant":
					return "Uncombusted Fuel Gas (Compliant)";
				case "R1_10Compliant":
					return "Volatile Organic Compounds (Compliant)";
				case "R2_1Compliant":
					return "Crowding and Space (Compliant)";
				case "R2_2Compliant":
					return "Entry by Intruders (Compliant)";
				case "R2_3Compliant":
					return "Lighting (Compliant)";
				case "R2_4Compliant":
					return "Noise (Compliant)";
				case "R3_1Compliant":
					return "Domestic Hygiene, Pest and Refuse (Compliant)";
				case "R3_2Compliant":
					return "Food Safety (Compliant)";
				case "R3_3Compliant":
					return "Personal Hygiene, Sanitation and Drainage (Compliant)";
				case "R3_4Compliant":
					return "Water Supply for Domestic Purposes (Compliant)";
				case "R4_1Compliant":
					return "Falls Associated with Baths, etc. (Compliant)";
				case "R4_2Compliant":
					return "Falls on the Level (Compliant)";
				case "R4_3Compliant":
					return "Falls Associated with Stairs and Steps (Compliant)";
				case "R4_4Compliant":
					return "Falls between Levels (Compliant)";
				case "R4_5Compliant":
					return "Electrical Hazards (Compliant)";
				case "R4_6Compliant":
					return "Fire (Compliant)";
				case "R4_7Compliant":
					return "Hot Surfaces and Materials (Compliant)";
				case "R4_8Compliant":
					return "Collision and Entrapment (Compliant)";
				case "R4_9Compliant":
					return "Explosions (Compliant)";
				case "R4_10Compliant":
					return "Ergonomics (Compliant)";
				case "R4_11Compliant":
					return "Structural Collapse and Failing Elements (Compliant)";
				// Names without a hazard number are criterion-level totals and show only the
				// number. For example, "R2Score" gives "Criteria 2 (Score)" and "R4Compliant"
				// gives "Criteria 4 (Compliant)".
				case "R1Score":
					return "Criteria 1 (Score)";
				case "R2Score":
					return "Criteria 2 (Score)";
				case "R3Score":
					return "Criteria 3 (Score)";
				case "R4Score":
					return "Criteria 4 (Score)";
				case "R1Compliant":
					return "Criteria 1 (Compliant)";
				case "R2Compliant":
					return "Criteria 2 (Compliant)";
				case "R3Compliant":
					return "Criteria 3 (Compliant)";
				case "R4Compliant":
					return "Criteria 4 (Compliant)";
				// The bare names Compliant, Score and Cost (the last one further down) stand for
				// the whole dwelling and are labelled "Dwelling (...)".
				case "Compliant":
					return "Dwelling (Compliant)";
				case "Score":
					return "Dwelling (Score)";
				// The override flag and its reason are shown under their raw column names.
				case "CompliantOverride":
					return "CompliantOverride";
				case "CompliantOverrideReason":
					return "CompliantOverrideReason";
				case "Updated":
					return "Updated";
				case "SurveyorName":
					return "Surveyor Name";
				// The Cost block repeats the 29 hazards in the Risk order, followed by the four
				// criterion totals and the dwelling total.
				case "R1_1Cost":
					return "Damp and Mould Growth (Cost)";
				case "R1_2Cost":
					return "Excess Cold (Cost)";
				case "R1_3Cost":
					return "Excess Heat (Cost)";
				case "R1_4Cost":
					return "Asbestos and MMF (Cost)";
				case "R1_5Cost":
					return "Biocides (Cost)";
				case "R1_6Cost":
					return "Carbon Monoxide and Fuel Combustion Products (Cost)";
				case "R1_7Cost":
					return "Lead (Cost)";
				case "R1_8Cost":
					return "Radiation (Cost)";
				case "R1_9Cost":
					return "Uncombusted Fuel Gas (Cost)";
				case "R1_10Cost":
					return "Volatile Organic Compounds (Cost)";
				case "R2_1Cost":
					return "Crowding and Space (Cost)";
				case "R2_2Cost":
					return "Entry by Intruders (Cost)";
				case "R2_3Cost":
					return "Lighting (Cost)";
				case "R2_4Cost":
					return "Noise (Cost)";
				case "R3_1Cost":
					return "Domestic Hygiene, Pest and Refuse (Cost)";
				case "R3_2Cost":
					return "Food Safety (Cost)";
				case "R3_3Cost":
					return "Personal Hygiene, Sanitation and Drainage (Cost)";
				case "R3_4Cost":
					return "Water Supply for Domestic Purposes (Cost)";
				case "R4_1Cost":
					return "Falls Associated with Baths, etc. (Cost)";
				case "R4_2Cost":
					return "Falls on the Level (Cost)";
				case "R4_3Cost":
					return "Falls Associated with Stairs and Steps (Cost)";
				case "R4_4Cost":
					return "Falls between Levels (Cost)";
				case "R4_5Cost":
					return "Electrical Hazards (Cost)";
				case "R4_6Cost":
					return "Fire (Cost)";
				case "R4_7Cost":
					return "Hot Surfaces and Materials (Cost)";
				case "R4_8Cost":
					return "Collision and Entrapment (Cost)";
				case "R4_9Cost":
					return "Explosions (Cost)";
				case "R4_10Cost":
					return "Ergonomics (Cost)";
				case "R4_11Cost":
					return "Structural Collapse and Failing Elements (Cost)";
				case "R1Cost":
					return "Criteria 1 (Cost)";
				case "R2Cost":
					return "Criteria 2 (Cost)";
				case "R3Cost":
					return "Criteria 3 (Cost)";
				case "R4Cost":
					return "Criteria 4 (Cost)";
				case "Cost":
					return "Dwelling (Cost)";
				// Any name not listed above, including null, is returned as given.
				default:
					return Fieldname;
			}
		}

		/// <summary>
		/// Labels the two columns of an HHSRS attribute list: Category is shown as "HHSRS Criteria"
		/// and Attribute as "HHSRS Requirement".
		/// </summary>
		private string GetHhsrsAttributeListHumanDescription(string Fieldname)
		{
		
			// This switch has no default branch. Unmatched names drop out of it to the return
			// statement below.
			switch (Fieldname)
			{
				case "Category":
					return "HHSRS Criteria";
				case "Attribute":
					return "HHSRS Requirement";
			}
			
			// Reached for every name other than the two above. The argument, null included, is
			// returned unchanged.
			return Fieldname;
		}

		/// <summary>
		/// Labels planned maintenance header fields. The same name can get a different label here
		/// than in the data-line lookup below. For example, RatesHeaderCode is "Original Material"
		/// here but "Material" there.
		/// </summary>
		private string GetPlannedMaintenanceHumanDescription(string Fieldname)
		{

			switch(Fieldname)
			{
                // ActionType and MaintenanceGroupCode get the same labels ("Action", "Location")
                // as in the data-line lookup.
                case "ActionType":
					return "Action";
				case "MaintenanceGroupCode":
					return "Location";
				case "MaintenanceHeaderCode":
					return "MaintenanceHeaderCode";
				case "PropertyCode":
					return "PropertyCode";
				case "RatesHeaderCode":
					return "Original Material";
				case "RatesItemCode":
					return "Component";
				case "RatesHeaderCodeCurrent":
					return "RatesHeaderCodeCurrent";
				case "RatesHeaderCodeReplacement":
					return "RatesHeaderCodeReplacement";
				case "InstallationDate":
					return "Installation Date";
				case "CyclicalStartDate":
					return "Cyclical Start Date";
				case "Updated":
					return "Updated";
				// SurveyorName and SurveyDate are returned unchanged here, while the HHSRS lookup
				// shows them as "Surveyor Name" and "Assessment Date".
				case "SurveyorName":
					return "SurveyorName";
				case "SurveyDate":
					return "SurveyDate";
				// From AssetID through Comments, the cases match the cyclical header lookup entry
				// for entry. Rewording one of them in only one method makes the two screens
				// disagree.
				case "AssetID":
					return "Asset ID";
				// The two free-text description columns are shown as the equipment's manufacturer
				// and model.
				case "Description1":
					return "Manufacturer";
				case "Description2":
					return "Model";
				case "Reference":
					return "Asset Reference";
				case "MaintenanceContractorID":
					return "Maintenance Contractor";
				case "InstallationContractorID":
					return "Installation Contractor";
				case "WarrantyExpiryDate":
					return "Warranty Expiry Date";
				case "Comments":
					return "Comments";
				case "Status":
					return "Status";
				case "StatusComments":
					return "Status Comments";

				default:
					return Fieldname;
			}
		}

		/// <summary>
		/// Labels cyclical header fields. Its ten cases are a subset of the planned maintenance
		/// header cases with identical labels, so for these names both methods return the same
		/// text.
		/// </summary>
		private string GetCyclicalHeaderHumanDescription(string Fieldname)
		{

			switch(Fieldname)
			{
				case "InstallationDate":
					return "Installation Date";
				case "CyclicalStartDate":
					return "Cyclical Start Date";
				case "AssetID":
					return "Asset ID";
				case "Description1":
					return "Manufacturer";
				case "Description2":
					return "Model";
				case "Reference":
					return "Asset Reference";
				case "MaintenanceContractorID":
					return "Maintenance Contractor";
				case "InstallationContractorID":
					return "Installation Contractor";
				case "WarrantyExpiryDate":
					return "Warranty Expiry Date";
				case "Comments":
					return "Comments";

				default:
					return Fieldname;
			}
		}

		/// <summary>
		/// Labels the fields of a cyclical data entry. The boolean-named columns get short labels;
		/// for example, "IsCompleted" gives "Completed". ScheduledDate is shown as "Action Date".
		/// </summary>
		private string GetCyclicalDataHumanDescription(string Fieldname)
		{

			switch(Fieldname)
			{
				case "Cost":
					return "Cost";
				// Shown as "Cost Override", while the planned maintenance data column CostOverride
				// is shown as "Calculated Cost Override".
				case "IsCostOverridden":
					return "Cost Override";
				case "ScheduledDate":
					return "Action Date";
				case "IsCompleted":
					return "Completed";
				case "CompletedDate":
					return "Date Completed";
				case "ContractorID":
					return "Contractor";
				case "AttachedDocument":
					return "Attached Document";
				case "AttachedPhotograph":
					return "Attached Photograph";

				default:
					return Fieldname;
			}
		}

		/// <summary>
		/// Labels planned maintenance data-line fields. Most code columns, such as ElementCode and
		/// RatesDataCode, are returned unchanged. A few are renamed: ConditionCode becomes
		/// "Condition" and PriorityCode becomes "Priority".
		/// </summary>
		private string GetPlannedMaintenanceDataHumanDescription(string Fieldname)
		{

			switch(Fieldname)
			{
                case "ActionType":
					return "Action";
                case "ActionYear":
					return "Year";
				// The four category labels are read from SystemSettings on each call, not fixed
				// strings. The label is whatever prompt the setting holds at that moment, so a
				// changed prompt appears on the next lookup.
				case "Category1Code":
					return SystemSettings.Category1Prompt;
				case "Category2Code":
					return SystemSettings.Category2Prompt;
				case "Category3Code":
					return SystemSettings.Category3Prompt;
				case "Category4Code":
					return SystemSettings.Category4Prompt;
				case "Completed":
					return "Completed";
				case "ConditionCode":
					return "Condition";
				case "Cost":
					return "Cost";
				// The label adds "Calculated" to mark this column as an override of the computed
				// cost. It differs from the cyclical data label for IsCostOverridden.
				case "CostOverride":
					return "Calculated Cost Override";
				case "ElementCode":
					return "ElementCode";
				case "MaintenanceDataCode":
					return "MaintenanceDataCode";
				case "MaintenanceGroupCode":
					return "Location";
				case "MaintenanceHeaderCode":
					return "MaintenanceHeaderCode";
				case "PriorityCode":
					return "Priority";
				case "PropertyCode":
					return "PropertyCode";
				case "Quantity":
					return "Quantity";
				case "RatesDataCode":
					return "RatesDataCode";
				// Labelled "Material" here, while the header lookup calls the same column
				// "Original Material".
				case "RatesHeaderCode":
					return "Material";
				case "RatesItemCode":
					return "Component";
				case "RemainingLife":
					return "RemainingLife";
				case "ScaffoldCode":
					return "ScaffoldCode";
				case "ScaffoldCost":
					return "Scaffold Cost";
				case "ScaffoldQuantity":
					return "Scaffold Quantity";
				case "SubelementCode":
					return "SubelementCode";

				default:
					return Fieldname;
			}
		}

		/// <summary>
		/// Labels property attribute fields. Every case returns its own name and the default
		/// returns the argument, so the result always equals the input, null included.
		/// </summary>
		private string GetPropertyAttributeHumanDescription(string Fieldname)
		{

			switch(Fieldname)
			{
				case "Attribute":
					return "Attribute";
				case "AttributeCode":
					return "AttributeCode";
				case "MenuOrder":
					return "MenuOrder";
				case "PropertyCode":
					return "PropertyCode";
				case "Updated":
					return "Updated";
				case "Value":
					return "Value";
				case "ValueCode":
					return "ValueCode";
				case "SurveyorName":
					return "SurveyorName";
				case "SurveyDate":
					return "SurveyDate";

				default:
					return Fieldname;
			}
		}

	}
}
