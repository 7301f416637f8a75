/*
 * Holds the business rules for asbestos survey records. It loads records with the survey type
 * normalised, validates and saves them, copies one record to several properties, and recomputes
 * derived fields when the user changes the sample type, the sample results or other state. The
 * public list fields are the option lists a form binds to. PopulateStaticLists and
 * PopulateDynamicLists fill them, and the active-status and scoring steps then look up actions and
 * descriptions in those same lists, so an instance carries state between calls. Each change
 * handler ends in ApplyCoreLogic, which refreshes the dynamic lists first and then sets active
 * status, sort order, unit costs, total costs and risk scores in that order. ToggleControls
 * enables or disables named controls on a Windows Forms form or an ASP.NET page to match the
 * current sample type and result.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Collections.Generic;
using System.Text;
using Lifespan.Common;
using Lifespan.Common.Validation;
using System.Drawing;
using ListItem = Lifespan.Common.ListItem;

namespace Lifespan.AsbestosModule
{
    /// <summary>
    /// Instance state is the validator plus the option lists. Scoring and active-status logic read
    /// those lists, so the same instance that populated them must run the change handlers.
    /// </summary>
    public class AsbestosBiz
	{
		#region Global Variables
		/// <summary>
		/// Created anew by each Validate call and read by ValidationMessage. It stays null until
		/// Validate first runs, so ValidationMessage must not be read before then.
		/// </summary>
		private Validator validator;

		/// <summary>
		/// Each option list starts empty and is replaced with a new list by the populate methods.
		/// The exception is PopulateDynamicLists, which clears ActionList and MADescription4List in
		/// place for negative results.
		/// </summary>
		public List<ListItem> SurveyTypeList = new List<ListItem>();
		public List<ListItem> SampleTypeList = new List<ListItem>();
		/// <summary>
		/// Rebuilt from the record's sample type on every PopulateDynamicLists call.
		/// </summary>
		public List<ListItem> SampleResultsList = new List<ListItem>();
		public List<ListItem> Location1List = new List<ListItem>();
		public List<ListItem> Location2List = new List<ListItem>();
		public List<ListItem> ElementList = new List<ListItem>();
		public List<ListItem> UomList = new List<ListItem>();
		/// <summary>
		/// Read by SetActive, which turns the Value of the item whose text matches ActionTaken into
		/// the record's active flag.
		/// </summary>
		public List<ListItem> ActionList = new List<ListItem>();
		/// <summary>
		/// Filled from the data layer in PopulateStaticLists, together with the consultant,
		/// location, element and unit lists.
		/// </summary>
		public List<ListItem> SurveyorNameList = new List<ListItem>();
		public List<ListItem> ConsultantNameList = new List<ListItem>();
		/// <summary>
		/// The four MA lists and the nine PA lists are paired by number with the record's
		/// MADescription and PADescription fields. Each item's Value is the integer score that
		/// findRiskScore copies into the matching MAScore or PAScore field.
		/// </summary>
		public List<ListItem> MADescription1List = new List<ListItem>();
		public List<ListItem> MADescription2List = new List<ListItem>();
		public List<ListItem> MADescription3List = new List<ListItem>();
		public List<ListItem> MADescription4List = new List<ListItem>();
		public List<ListItem> PADescription1List = new List<ListItem>();
		public List<ListItem> PADescription2List = new List<ListItem>();
		public List<ListItem> PADescription3List = new List<ListItem>();
		public List<ListItem> PADescription4List = new List<ListItem>();
		public List<ListItem> PADescription5List = new List<ListItem>();
		public List<ListItem> PADescription6List = new List<ListItem>();
		public List<ListItem> PADescription7List = new List<ListItem>();
		public List<ListItem> PADescription8List = new List<ListItem>();
		public List<ListItem> PADescription9List = new List<ListItem>();
		#endregion

		#region Constructor
		public AsbestosBiz()
		{
		}
		#endregion

		#region Load Methods
        /// <summary>
        /// Returns every record under the property with SurveyType normalised. The DAO's list is
        /// walked once, and each record is changed in place before being added, so the returned
        /// items are the same objects the DAO produced.
        /// </summary>
        public List<Asbestos> LoadAllUnderProperty(int propertyCode, SQLServer server)
		{
            List<Asbestos> baseAsbestosList = new AsbestosDao().SelectAllUnderProperty(propertyCode, server);
            List<Asbestos> asbestosList = new List<Asbestos>();
            foreach (Asbestos asbestos in baseAsbestosList)
            {
                //Resolve potentially weak legacy surveyType values to improve general compatibility
                asbestos.SurveyType = BackwardCompatibleSurveyType(asbestos.SurveyType);
                asbestosList.Add(asbestos);
            }
            return asbestosList;
		}

        /// <summary>
        /// Returns null when no record has this header code; normalisation is applied only to a
        /// found record.
        /// </summary>
        public Asbestos Load(int asbestosHeaderCode, SQLServer server)
		{
            Asbestos asbestos = new AsbestosDao().Select(asbestosHeaderCode, server);
            if (asbestos != null)
            {
                //Resolve potentially weak legacy surveyType values to improve general compatibility
                asbestos.SurveyType = BackwardCompatibleSurveyType(asbestos.SurveyType);
            }
            return asbestos;
		}

		/// <summary>
		/// Looks a record up by property and sample ID, the same key SetSampleID probes when
		/// searching for a free ID. Returns null when none exists.
		/// </summary>
		public Asbestos Load(int propertyCode, string sampleId, SQLServer server)
		{
			Asbestos asbestos = new AsbestosDao().Select(propertyCode, sampleId, server);
			if (asbestos != null)
			{
				//Resolve potentially weak legacy surveyType values to improve general compatibility
				asbestos.SurveyType = BackwardCompatibleSurveyType(asbestos.SurveyType);
			}
			return asbestos;
		}
		#endregion

		#region Validate Methods
		/// <summary>
		/// Builds a fresh Validator with one rule per field and runs it, then applies a quantity
		/// rule the generic rules cannot express. Returns false when either stage fails; the reason
		/// is then available through ValidationMessage.
		/// </summary>
		public bool Validate(Asbestos asbestosNewIn)
		{
			//Rule arguments
			//	0: RuleValue - variable to perform validation on
			//	1: RequiredStatus - whether or not this field is considered mandatory
			//	2: InputType - type (int, decimal, datetime, etc)
			//	3: Human readable field description
			//	4: Length - max acceptable integer length (includes decimal places as well). Also specified with NVARCHAR size for validation support
			validator = new Validator();

			// The required string fields here are mostly dropdown-driven. For placeholder sample
			// types, SampleType_Changed writes "Not Applicable" into many of them, so those
			// records can still satisfy the required flag.
			validator.AddRule(new ValidationRule(asbestosNewIn.ActionRequired, true, InputType.String, GetHumanFieldDescription("ActionRequired"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.ActionTaken, false, InputType.String, GetHumanFieldDescription("ActionTaken"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.Active, false, InputType.Boolean, GetHumanFieldDescription("Active"), 5));
			validator.AddRule(new ValidationRule(asbestosNewIn.AsbestosHeaderCode, false, InputType.Integer, GetHumanFieldDescription("AsbestosHeaderCode"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.AsbestosSummaryCode, false, InputType.Integer, GetHumanFieldDescription("AsbestosSummaryCode"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.AssessmentDate, true, InputType.DateTime, GetHumanFieldDescription("AssessmentDate"), 19));
			// The Comments limit is far above the 50 used for the other strings, which leaves that
			// field effectively unbounded.
			validator.AddRule(new ValidationRule(asbestosNewIn.Comments, false, InputType.String, GetHumanFieldDescription("Comments"), 1073741823));
			validator.AddRule(new ValidationRule(asbestosNewIn.ConsultantName, true, InputType.String, GetHumanFieldDescription("ConsultantName"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.DrawingFilename, false, InputType.String, GetHumanFieldDescription("DrawingFilename"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.ElementType, true, InputType.String, GetHumanFieldDescription("ElementType"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.LastReviewDate, false, InputType.DateTime, GetHumanFieldDescription("LastReviewDate"), 19));
			validator.AddRule(new ValidationRule(asbestosNewIn.LicencedWork, false, InputType.Boolean, GetHumanFieldDescription("LicencedWork"), 5));
			validator.AddRule(new ValidationRule(asbestosNewIn.Location1, true, InputType.String, GetHumanFieldDescription("Location1"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.Location2, true, InputType.String, GetHumanFieldDescription("Location2"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.MADescription1, true, InputType.String, GetHumanFieldDescription("MADescription1"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.MADescription2, true, InputType.String, GetHumanFieldDescription("MADescription2"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.MADescription3, true, InputType.String, GetHumanFieldDescription("MADescription3"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.MADescription4, true, InputType.String, GetHumanFieldDescription("MADescription4"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.MAScore1, false, InputType.Integer, GetHumanFieldDescription("MAScore1"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.MAScore2, false, InputType.Integer, GetHumanFieldDescription("MAScore2"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.MAScore3, false, InputType.Integer, GetHumanFieldDescription("MAScore3"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.MAScore4, false, InputType.Integer, GetHumanFieldDescription("MAScore4"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.MATotal, false, InputType.Integer, GetHumanFieldDescription("MATotal"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.NextReviewDate, false, InputType.DateTime, GetHumanFieldDescription("NextReviewDate"), 19));
			validator.AddRule(new ValidationRule(asbestosNewIn.PADescription1, true, InputType.String, GetHumanFieldDescription("PADescription1"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PADescription2, true, InputType.String, GetHumanFieldDescription("PADescription2"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PADescription3, true, InputType.String, GetHumanFieldDescription("PADescription3"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PADescription4, true, InputType.String, GetHumanFieldDescription("PADescription4"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PADescription5, true, InputType.String, GetHumanFieldDescription("PADescription5"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PADescription6, true, InputType.String, GetHumanFieldDescription("PADescription6"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PADescription7, true, InputType.String, GetHumanFieldDescription("PADescription7"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PADescription8, true, InputType.String, GetHumanFieldDescription("PADescription8"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PADescription9, true, InputType.String, GetHumanFieldDescription("PADescription9"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PAScore1, false, InputType.Integer, GetHumanFieldDescription("PAScore1"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PAScore2, false, InputType.Integer, GetHumanFieldDescription("PAScore2"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PAScore3, false, InputType.Integer, GetHumanFieldDescription("PAScore3"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PAScore4, false, InputType.Integer, GetHumanFieldDescription("PAScore4"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PAScore5, false, InputType.Integer, GetHumanFieldDescription("PAScore5"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PAScore6, false, InputType.Integer, GetHumanFieldDescription("PAScore6"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PAScore7, false, InputType.Integer, GetHumanFieldDescription("PAScore7"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PAScore8, false, InputType.Integer, GetHumanFieldDescription("PAScore8"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PAScore9, false, InputType.Integer, GetHumanFieldDescription("PAScore9"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PASubTotal2, false, InputType.Integer, GetHumanFieldDescription("PASubTotal2"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PASubTotal3, false, InputType.Integer, GetHumanFieldDescription("PASubTotal3"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PASubTotal4, false, InputType.Integer, GetHumanFieldDescription("PASubTotal4"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PATotal, false, InputType.Integer, GetHumanFieldDescription("PATotal"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.PhotographFilename, false, InputType.String, GetHumanFieldDescription("PhotographFilename"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.PropertyCode, false, InputType.Integer, GetHumanFieldDescription("PropertyCode"), 9));
			// The lower bound of 1 for Quantity is not set by this rule. It is enforced by the
			// custom check after Validate, which exempts the three placeholder sample types.
			validator.AddRule(new ValidationRule(asbestosNewIn.Quantity, true, InputType.Integer, GetHumanFieldDescription("Quantity"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.RAFactor, false, InputType.String, GetHumanFieldDescription("RAFactor"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.RATotal, false, InputType.Integer, GetHumanFieldDescription("RATotal"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.SampleID, true, InputType.String, GetHumanFieldDescription("SampleID"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.SampleResults, true, InputType.String, GetHumanFieldDescription("SampleResults"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.SampleType, true, InputType.String, GetHumanFieldDescription("SampleType"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.SortOrder, false, InputType.Integer, GetHumanFieldDescription("SortOrder"), 9));
			validator.AddRule(new ValidationRule(asbestosNewIn.SurveyorName, true, InputType.String, GetHumanFieldDescription("SurveyorName"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.SurveyType, true, InputType.String, GetHumanFieldDescription("SurveyType"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.TotalCostEstimatedMaximum, false, InputType.Decimal, GetHumanFieldDescription("TotalCostEstimatedMaximum"), 15));
			validator.AddRule(new ValidationRule(asbestosNewIn.TotalCostEstimatedMinimum, false, InputType.Decimal, GetHumanFieldDescription("TotalCostEstimatedMinimum"), 15));
			validator.AddRule(new ValidationRule(asbestosNewIn.UnitCostEstimatedMaximum, false, InputType.Decimal, GetHumanFieldDescription("UnitCostEstimatedMaximum"), 15));
			validator.AddRule(new ValidationRule(asbestosNewIn.UnitCostEstimatedMinimum, false, InputType.Decimal, GetHumanFieldDescription("UnitCostEstimatedMinimum"), 15));
			validator.AddRule(new ValidationRule(asbestosNewIn.UOM, true, InputType.String, GetHumanFieldDescription("UOM"), 50));
			validator.AddRule(new ValidationRule(asbestosNewIn.Updated, false, InputType.Boolean, GetHumanFieldDescription("Updated"), 5));

			//Perform validation
			bool validationPassed = validator.Validate();

			//Custom validation
			if (validationPassed && !string.Equals(asbestosNewIn.SampleType, "Discounted") && !string.Equals(asbestosNewIn.SampleType, "No Suspect Material") && !string.Equals(asbestosNewIn.SampleType, "Presumed No Access") && Lifespan.Common.ConvertAdapter.ToInt32(asbestosNewIn.Quantity) < 1)
			{
				// This check runs only when every rule has already passed, so rule failures keep
				// their own message; replacing the message makes this the only text the caller
				// sees. Example: SampleType "Sampled" with Quantity 0 passes the rules, then fails
				// here. SampleType "Discounted" with Quantity 0, as SampleType_Changed sets it, is
				// accepted.
				validator.ValidationMessage = new StringBuilder("Invalid Quantity (should be a Whole Number Greater than Zero)");
				return false;
			}

			return validationPassed;
		}

		/// <summary>
		/// Reflects only the most recent Validate call.
		/// </summary>
		public string ValidationMessage
		{
			get { return validator.ValidationMessage.ToString(); }
		}
		#endregion

		/// <summary>
		/// Makes sure the property has a summary row before writing. The existing summary code is
		/// reused; otherwise an empty summary is created and its new code is taken, and the record
		/// is linked to it. EditMode.Create inserts; any other mode updates. This method neither
		/// validates nor recomputes derived fields.
		/// </summary>
		public void Save(Asbestos asbestos, EditMode editMode, SQLServer server)
		{

			AsbestosDao asbestosDao = new AsbestosDao();
			// The lookup runs on every save, including updates, so the summary code is re-derived
			// from the record's property code each time.
			int? asbestosSummaryCode = asbestosDao.GetAsbestosSummaryCode(asbestos.PropertyCode, server);
			if (asbestosSummaryCode.HasValue)
			{
				asbestos.AsbestosSummaryCode = asbestosSummaryCode.Value;
			}
			else
			{
				// First record for this property: the summary is created here so the record has
				// one to point to.
				asbestos.AsbestosSummaryCode = asbestosDao.CreateEmptyAsbestosSummary(asbestos.PropertyCode, server);
			}

			if (editMode == EditMode.Create)
			{
				asbestosDao.Create(asbestos, server);
			}
			else
			{
				asbestosDao.Update(asbestos, server);
			}
		}

		public void Remove(int asbestosHeaderCode, SQLServer server)
		{
			new AsbestosDao().Delete(asbestosHeaderCode, server);
		}

        /// <summary>
        /// Inserts one clone of the template per target property inside a single transaction.
        /// Either every copy is committed, or on any exception all are rolled back and the
        /// exception is rethrown. Each clone gets its own property code and a new sample ID built
        /// from that property's reference, and Save links it to that property's summary, creating
        /// one if needed. An empty list of property codes just opens and commits an empty
        /// transaction.
        /// </summary>
        public void Copy(Asbestos asbestosToCopy, List<int> propertyCodesToUpdate, SQLServer server)
		{
			try
			{
				AsbestosDao asbestosDao = new AsbestosDao();

				// Started before the loop so that the rollback in the catch covers every copy made
				// so far.
				server.BeginTransaction();

				Asbestos asbestos;
				foreach (int propertyCode in propertyCodesToUpdate)
				{
					// Cloning gives each target its own object, so the property code and sample ID
					// set below do not carry over between iterations.
					asbestos = (Asbestos)asbestosToCopy.Clone();
					asbestos.PropertyCode = propertyCode;
					// Runs before Save because the ID depends on the new PropertyCode.
					// EditMode.Create forces a fresh ID instead of keeping the template's.
					SetSampleID(asbestos, server, EditMode.Create);
					Save(asbestos, EditMode.Create, server);
				}

				server.CommitTransaction();
			}
			catch (Exception ex)
			{
				// A failure partway through the list undoes the copies already made before the
				// exception propagates.
				server.RollbackTransaction();
				throw ex;
			}
		}

		#region Sample Change & State Change Methods - Setting Core Logic & Data
		/// <summary>
		/// Resets dependent fields when the sample type changes, assigns a new sample ID unless
		/// editing, and reruns ApplyCoreLogic. Placeholder types get fixed texts, so required-field
		/// validation passes and the record is treated as inactive. Assessed types get the result,
		/// description and action texts emptied, so the user must choose them again.
		/// </summary>
		public void SampleType_Changed(Asbestos asbestos, SQLServer server, EditMode editMode)
		{
			// Discounted, No Suspect Material and Presumed No Access are the three placeholder
			// types tested throughout this class; they carry no material or priority assessment.
			if (asbestos.SampleType == "Discounted" || asbestos.SampleType == "No Suspect Material" || asbestos.SampleType == "Presumed No Access")
			{
				//Set presumed / discounted values
				if (asbestos.SampleType == "Presumed No Access")
				{
					// Presumed No Access is the only placeholder type whose result becomes
					// "Presumed"; the other two become "Discounted". These texts match the single
					// items PopulateDynamicLists puts in the result and MADescription1 lists for
					// the same types.
					asbestos.SampleResults = "Presumed";
					asbestos.MADescription1 = "No access presumed";
				}
				else
				{
					asbestos.SampleResults = "Discounted";
					asbestos.MADescription1 = "Discounted suspect material";
				}

				//Set unused values
				asbestos.MADescription2 = "Not Applicable";
				asbestos.MADescription3 = "Not Applicable";
				asbestos.MADescription4 = "Not Applicable";
				asbestos.PADescription1 = "Not Applicable";
				asbestos.PADescription2 = "Not Applicable";
				asbestos.PADescription3 = "Not Applicable";
				asbestos.PADescription4 = "Not Applicable";
				asbestos.PADescription5 = "Not Applicable";
				asbestos.PADescription6 = "Not Applicable";
				asbestos.PADescription7 = "Not Applicable";
				asbestos.PADescription8 = "Not Applicable";
				asbestos.PADescription9 = "Not Applicable";
				asbestos.ActionTaken = "Not Applicable";
				asbestos.ActionRequired = "Not Applicable";
				asbestos.LastReviewDate = null;
				asbestos.NextReviewDate = null;
				asbestos.LicencedWork = false;
				// Quantity 0 is accepted for these types by the custom check in Validate. Together
				// with the zero unit costs from SetProductDetails, it gives zero totals.
				asbestos.Quantity = 0;
			}
			else
			{
				//Unset unused values
				asbestos.SampleResults = string.Empty;
				// Dates, LicencedWork and Quantity are left as they are when switching to an
				// assessed type. An empty MADescription1 makes SetProductDetails zero the unit
				// costs, empty descriptions score 0 in findRiskScore, and an empty ActionTaken
				// normally matches no ActionList item, so SetActive marks the record active.
				asbestos.MADescription1 = string.Empty;
				asbestos.MADescription2 = string.Empty;
				asbestos.MADescription3 = string.Empty;
				asbestos.MADescription4 = string.Empty;
				asbestos.PADescription1 = string.Empty;
				asbestos.PADescription2 = string.Empty;
				asbestos.PADescription3 = string.Empty;
				asbestos.PADescription4 = string.Empty;
				asbestos.PADescription5 = string.Empty;
				asbestos.PADescription6 = string.Empty;
				asbestos.PADescription7 = string.Empty;
				asbestos.PADescription8 = string.Empty;
				asbestos.PADescription9 = string.Empty;
				asbestos.ActionTaken = string.Empty;
				asbestos.ActionRequired = string.Empty;
			}

			// The ID symbol depends on the new type, so the ID is rebuilt here. In update mode,
			// SetSampleID keeps the existing ID.
			SetSampleID(asbestos, server, editMode);

			// Must follow the field resets so that lists, active status, sort order, costs and
			// scores all reflect the new values.
			ApplyCoreLogic(asbestos, server);
		}

		/// <summary>
		/// For assessed records, a Negative result fills the asbestos type and action fields with
		/// fixed texts and clears both review dates. Any other result empties the action fields and
		/// removes the Negative filler from MADescription4, leaving a user-chosen asbestos type
		/// untouched. Other sample types keep their fields. ApplyCoreLogic then runs in every case.
		/// </summary>
		public void SampleResults_Changed(Asbestos asbestos, SQLServer server)
		{
			if (asbestos.SampleType == "Sampled" || asbestos.SampleType == "Positive" || asbestos.SampleType == "Presumed")
			{
				if (asbestos.SampleResults == "Negative")
				{
					// This is the only item PopulateDynamicLists puts in MADescription4List for a
					// Negative result, so findRiskScore can still match it.
					asbestos.MADescription4 = "Negative Suspect Material";
					asbestos.ActionTaken = "Not Applicable";
					asbestos.ActionRequired = "Not Applicable";
					asbestos.LastReviewDate = null;
					asbestos.NextReviewDate = null;
				}
				else
				{
					asbestos.ActionTaken = string.Empty;
					asbestos.ActionRequired = string.Empty;

					// Only the filler text is cleared, so after leaving Negative the user must
					// pick an asbestos type again from the full list.
					if (asbestos.MADescription4 == "Negative Suspect Material")
					{
						asbestos.MADescription4 = string.Empty;
					}
				}
			}

			ApplyCoreLogic(asbestos, server);
		}

		/// <summary>
		/// Recomputes derived values after any other field change, such as action taken, quantity
		/// or a description, without resetting any input field.
		/// </summary>
		public void State_Changed(Asbestos asbestos, SQLServer server)
		{
			ApplyCoreLogic(asbestos, server);
		}

        /// <summary>
        /// Delegates to the DAO to remove the photo link of the record with this header code.
        /// </summary>
        public void RemovePhoto(int asbestosHeaderCode, SQLServer server)
		{
			new AsbestosDao().RemovePhotoLink(asbestosHeaderCode, server);
		}

		/// <summary>
		/// Delegates to the DAO to remove the plan link of the record with this header code.
		/// </summary>
		public void RemovePlan(int asbestosHeaderCode, SQLServer server)
		{
			new AsbestosDao().RemovePlanLink(asbestosHeaderCode, server);
		}
		#endregion

		/// <summary>
		/// Takes the UI object as object and dispatches on its runtime type; any other type throws.
		/// Sample types outside the five known ones change no control.
		/// </summary>
		public void ToggleControls(object form, Asbestos asbestos)
		{
            if (form is System.Windows.Forms.Form)
            {
                ToggleWindowsControls((Form)form, asbestos);
            }
            else if (form is System.Web.UI.Page)
            {
                ToggleWebControls((Page)form, asbestos);
            }
            else
            {
                throw new Exception("Form type is not currently supported.");
            }
		}

        /// <summary>
        /// Controls.Find with true searches nested containers, and indexing [0] needs each named
        /// control to exist somewhere on the form; otherwise an IndexOutOfRangeException is thrown.
        /// Sampled and Presumed enable the assessment controls. The action, review-date and
        /// asbestos-type controls are disabled when the result is Negative, matching the fixed
        /// texts SampleResults_Changed writes. Placeholder types disable every listed control.
        /// </summary>
        private void ToggleWindowsControls(Form form, Asbestos asbestos)
        {
            if (asbestos.SampleType == "Sampled" || asbestos.SampleType == "Presumed")
            {
                form.Controls.Find("SampleResults", true)[0].Enabled = true;
                form.Controls.Find("LicensedWork", true)[0].Enabled = true;
                form.Controls.Find("Quantity", true)[0].Enabled = true;
                if (asbestos.SampleResults == "Negative")
                {
                    form.Controls.Find("ActionRequired", true)[0].Enabled = false;
                    form.Controls.Find("ActionTaken", true)[0].Enabled = false;
                    form.Controls.Find("LastReviewDate", true)[0].Enabled = false;
                    form.Controls.Find("NextReviewDate", true)[0].Enabled = false;
                    form.Controls.Find("MADescription4", true)[0].Enabled = false;
                }
                else
                {
                    form.Controls.Find("ActionRequired", true)[0].Enabled = true;
                    form.Controls.Find("ActionTaken", true)[0].Enabled = true;
                    form.Controls.Find("LastReviewDate", true)[0].Enabled = true;
                    form.Controls.Find("NextReviewDate", true)[0].Enabled = true;
                    form.Controls.Find("MADescription4", true)[0].Enabled = true;
                }
                // Enabled regardless of the result, so a Negative record keeps its product,
                // condition and priority inputs editable.
                form.Controls.Find("MADescription1", true)[0].Enabled = true;
                form.Controls.Find("MADescription2", true)[0].Enabled = true;
                form.Controls.Find("MADescription3", true)[0].Enabled = true;
                form.Controls.Find("PADescription1", true)[0].Enabled = true;
                form.Controls.Find("PADescription2", true)[0].Enabled = true;
                form.Controls.Find("PADescription3", true)[0].Enabled = true;
                form.Controls.Find("PADescription4", true)[0].Enabled = true;
                form.Controls.Find("PADescription5", true)[0].Enabled = true;
                form.Controls.Find("PADescription6", true)[0].Enabled = true;
                form.Controls.Find("PADescription7", true)[0].Enabled = true;
                form.Controls.Find("PADescription8", true)[0].Enabled = true;
                form.Controls.Find("PADescription9", true)[0].Enabled = true;
            }
            else if (asbestos.SampleType == "Presumed No Access" || asbestos.SampleType == "Discounted" || asbestos.SampleType == "No Suspect Material")
            {
                // Quantity and LicensedWork are locked as well, because SampleType_Changed has
                // already set them to 0 and false for these types.
                form.Controls.Find("SampleResults", true)[0].Enabled = false;
                form.Controls.Find("ActionRequired", true)[0].Enabled = false;
                form.Controls.Find("ActionTaken", true)[0].Enabled = false;
                form.Controls.Find("LastReviewDate", true)[0].Enabled = false;
                form.Controls.Find("NextReviewDate", true)[0].Enabled = false;
                form.Controls.Find("LicensedWork", true)[0].Enabled = false;
                form.Controls.Find("Quantity", true)[0].Enabled = false;
                form.Controls.Find("MADescription1", true)[0].Enabled = false;
                form.Controls.Find("MADescription2", true)[0].Enabled = false;
                form.Controls.Find("MADescription3", true)[0].Enabled = false;
                form.Controls.Find("MADescription4", true)[0].Enabled = false;
                form.Controls.Find("PADescription1", true)[0].Enabled = false;
                form.Controls.Find("PADescription2", true)[0].Enabled = false;
                form.Controls.Find("PADescription3", true)[0].Enabled = false;
                form.Controls.Find("PADescription4", true)[0].Enabled = false;
                form.Controls.Find("PADescription5", true)[0].Enabled = false;
                form.Controls.Find("PADescription6", true)[0].Enabled = false;
                form.Controls.Find("PADescription7", true)[0].Enabled = false;
                form.Controls.Find("PADescription8", true)[0].Enabled = false;
                form.Controls.Find("PADescription9", true)[0].Enabled = false;
            }

        }

		/// <summary>
		/// Applies the same enable rules as ToggleWindowsControls. A name that FindControl cannot
		/// resolve gives null and then a NullReferenceException on Enabled. A control that is not a
		/// WebControl fails the cast with an InvalidCastException.
		/// </summary>
		private void ToggleWebControls(Page form, Asbestos asbestos)
		{
			if (asbestos.SampleType == "Sampled" || asbestos.SampleType == "Presumed")
			{
				((WebControl)form.FindControl("SampleResults")).Enabled = true;
				((WebControl)form.FindControl("LicensedWork")).Enabled = true;
				((WebControl)form.FindControl("Quantity")).Enabled = true;
				// Mirrors the Windows Forms branch: a Negative result locks the action,
				// review-date and asbestos-type controls.
				if (asbestos.SampleResults == "Negative")
				{
					((WebControl)form.FindControl("ActionRequired")).Enabled = false;
					((WebControl)form.FindControl("ActionTaken")).Enabled = false;
					((WebControl)form.FindControl("LastReviewDate")).Enabled = false;
					((WebControl)form.FindControl("NextReviewDate")).Enabled = false;
					((WebControl)form.FindControl("MADescription4")).Enabled = false;
				}
				else
				{
					((WebControl)form.FindControl("ActionRequired")).Enabled = true;
					((WebControl)form.FindControl("ActionTaken")).Enabled = true;
					((WebControl)form.FindControl("LastReviewDate")).Enabled = true;
					((WebControl)form.FindControl("NextReviewDate")).Enabled = true;
					((WebControl)form.FindControl("MADescription4")).Enabled = true;
				}
				((WebControl)form.FindControl("MADescription1")).Enabled = true;
				((WebControl)form.FindControl("MADescription2")).Enabled = true;
				((WebControl)form.FindControl("MADescription3")).Enabled = true;
				((WebControl)form.FindControl("PADescription1")).Enabled = true;
				((WebControl)form.FindControl("PADescription2")).Enabled = true;
				((WebControl)form.FindControl("PADescription3")).Enabled = true;
				((WebControl)form.FindControl("PADescription4")).Enabled = true;
				((WebControl)form.FindControl("PADescription5")).Enabled = true;
				((WebControl)form.FindControl("PADescription6")).Enabled = true;
				((WebControl)form.FindControl("PADescription7")).Enabled = true;
				((WebControl)form.FindControl("PADescription8")).Enabled = true;
				((WebControl)form.FindControl("PADescription9")).Enabled = true;
			}
			else if (asbestos.SampleType == "Presumed No Access" || asbestos.SampleType == "Discounted" || asbestos.SampleType == "No Suspect Material")
			{
				((WebControl)form.FindControl("SampleResults")).Enabled = false;
				((WebControl)form.FindControl("ActionRequired")).Enabled = false;
				((WebControl)form.FindControl("ActionTaken")).Enabled = false;
				((WebControl)form.FindControl("LastReviewDate")).Enabled = false;
				((WebControl)form.FindControl("NextReviewDate")).Enabled = false;
				((WebControl)form.FindControl("LicensedWork")).Enabled = false;
				((WebControl)form.FindControl("Quantity")).Enabled = false;
				((WebControl)form.FindControl("MADescription1")).Enabled = false;
				((WebControl)form.FindControl("MADescription2")).Enabled = false;
				((WebControl)form.FindControl("MADescription3")).Enabled = false;
				((WebControl)form.FindControl("MADescription4")).Enabled = false;
				((WebControl)form.FindControl("PADescription1")).Enabled = false;
				((WebControl)form.FindControl("PADescription2")).Enabled = false;
				((WebControl)form.FindControl("PADescription3")).Enabled = false;
				((WebControl)form.FindControl("PADescription4")).Enabled = false;
				((WebControl)form.FindControl("PADescription5")).Enabled = false;
				((WebControl)form.FindControl("PADescription6")).Enabled = false;
				((WebControl)form.FindControl("PADescription7")).Enabled = false;
				((WebControl)form.FindControl("PADescription8")).Enabled = false;
				((WebControl)form.FindControl("PADescription9")).Enabled = false;
			}

		}

		#region Dynamic List Logic & Methods
		/// <summary>
		/// Fills the lists that do not depend on the current record. Survey and sample types are
		/// fixed in code, with text equal to value; the other lists come from the database. Each
		/// list field is replaced with a new instance.
		/// </summary>
		public void PopulateStaticLists(SQLServer server)
		{
			SurveyTypeList = new List<ListItem>();
			SurveyTypeList.Add(new ListItem("Management", "Management"));
			// These two texts are the only values BackwardCompatibleSurveyType produces, so loaded
			// records always match one of them.
			SurveyTypeList.Add(new ListItem("Demolition and Refurbishment", "Demolition and Refurbishment"));

			SampleTypeList = new List<ListItem>();
			// These five texts are the sample types that SetSampleID, GetSampleResultsList and the
			// toggle methods recognise.
			SampleTypeList.Add(new ListItem("Sampled", "Sampled"));
			SampleTypeList.Add(new ListItem("Presumed", "Presumed"));
			SampleTypeList.Add(new ListItem("Discounted", "Discounted"));
			SampleTypeList.Add(new ListItem("Presumed No Access", "Presumed No Access"));
			SampleTypeList.Add(new ListItem("No Suspect Material", "No Suspect Material"));

			AsbestosDao dao = new AsbestosDao();
			Location1List = dao.GetLocation1List(server);
			Location2List = dao.GetLocation2List(server);
			ElementList = dao.GetElementList(server);
			UomList = dao.GetUomList(server);
			SurveyorNameList = dao.GetSurveyorNameList(server);
			ConsultantNameList = dao.GetConsultantNameList(server);
		}

        /// <summary>
        /// Rebuilds the result, description and action lists for the record's sample type.
        /// Placeholder types get one-item lists whose texts match what SampleType_Changed writes,
        /// each with value "0". Sampled and Presumed load the description lists from the database;
        /// for a Negative result, the action and asbestos-type lists shrink to one fixed item. For
        /// any other sample type, only SampleResultsList changes (to empty), and the remaining
        /// lists keep their previous contents.
        /// </summary>
        public void PopulateDynamicLists(Asbestos asbestos, SQLServer server)
		{
			SampleResultsList = GetSampleResultsList(asbestos);

			AsbestosDao dao = new AsbestosDao();

            if (asbestos.SampleType == "Discounted" || asbestos.SampleType == "No Suspect Material" || asbestos.SampleType == "Presumed No Access")
			{
                if (asbestos.SampleType == "Presumed No Access")
				{
					MADescription1List = new List<ListItem>();
					// The value "0" parses cleanly in findRiskScore, although placeholder records
					// are inactive and CalculateAsbestosScores clears their scores without looking
					// them up.
					MADescription1List.Add(new ListItem("No access presumed", "0"));
				}
				else
				{
					MADescription1List = new List<ListItem>();
					MADescription1List.Add(new ListItem("Discounted suspect material", "0"));
				}

				MADescription2List = new List<ListItem>();
				MADescription2List.Add(new ListItem("Not Applicable", "0"));

				MADescription3List = new List<ListItem>();
				MADescription3List.Add(new ListItem("Not Applicable", "0"));

				MADescription4List = new List<ListItem>();
				MADescription4List.Add(new ListItem("Not Applicable", "0"));

				PADescription1List = new List<ListItem>();
				PADescription1List.Add(new ListItem("Not Applicable", "0"));

				PADescription2List = new List<ListItem>();
				PADescription2List.Add(new ListItem("Not Applicable", "0"));

				PADescription3List = new List<ListItem>();
				PADescription3List.Add(new ListItem("Not Applicable", "0"));

				PADescription4List = new List<ListItem>();
				PADescription4List.Add(new ListItem("Not Applicable", "0"));

				PADescription5List = new List<ListItem>();
				PADescription5List.Add(new ListItem("Not Applicable", "0"));

				PADescription6List = new List<ListItem>();
				PADescription6List.Add(new ListItem("Not Applicable", "0"));

				PADescription7List = new List<ListItem>();
				PADescription7List.Add(new ListItem("Not Applicable", "0"));

				PADescription8List = new List<ListItem>();
				PADescription8List.Add(new ListItem("Not Applicable", "0"));

				PADescription9List = new List<ListItem>();
				PADescription9List.Add(new ListItem("Not Applicable", "0"));

				ActionList = new List<ListItem>();
				// Unlike the description lists, this item's value equals its text. SetActive never
				// converts it, because placeholder records return early there.
				ActionList.Add(new ListItem("Not Applicable", "Not Applicable"));
			}
			else if (asbestos.SampleType == "Sampled" || asbestos.SampleType == "Presumed")
			{
				// MADescription4List and ActionList are handled by the Negative check below,
				// because their contents depend on the result.
				MADescription1List = dao.GetMADescription1List(server);
				MADescription2List = dao.GetMADescription2List(server);
				MADescription3List = dao.GetMADescription3List(server);
				PADescription1List = dao.GetPADescription1List(server);
				PADescription2List = dao.GetPADescription2List(server);
				PADescription3List = dao.GetPADescription3List(server);
				PADescription4List = dao.GetPADescription4List(server);
				PADescription5List = dao.GetPADescription5List(server);
				PADescription6List = dao.GetPADescription6List(server);
				PADescription7List = dao.GetPADescription7List(server);
				PADescription8List = dao.GetPADescription8List(server);
				PADescription9List = dao.GetPADescription9List(server);

				// Compared in lower case, so "NEGATIVE" also matches here, while SetActive,
				// CalculateTotalCosts and SampleResults_Changed compare exactly. SampleResults
				// must not be null; SampleType_Changed sets it to an empty string rather than
				// null.
				if (asbestos.SampleResults.ToLowerInvariant() == "negative")
				{
					// Clear and Add change the current list objects instead of allocating new
					// ones, so any reference already holding these lists sees the single fixed
					// item.
					ActionList.Clear();
					ActionList.Add(new ListItem("Not Applicable", "Not Applicable"));
					MADescription4List.Clear();
					MADescription4List.Add(new ListItem("Negative Suspect Material", "0"));
				}
				else
				{
					ActionList = dao.GetActionList(server);
					MADescription4List = dao.GetMADescription4List(server);
				}
			}
		}
		#endregion

		#region Core Logic Methods
        /// <summary>
        /// The order matters. The lists come first because SetActive reads ActionList and
        /// CalculateAsbestosScores reads the description lists. SetActive runs before SetSortOrder
        /// and CalculateAsbestosScores, which both depend on Active. SetProductDetails runs before
        /// CalculateTotalCosts, which multiplies the unit costs it sets.
        /// </summary>
        private void ApplyCoreLogic(Asbestos asbestos, SQLServer server)
		{
			PopulateDynamicLists(asbestos, server);
			SetActive(asbestos, server);
			SetSortOrder(asbestos);
			SetProductDetails(asbestos, server);
			CalculateTotalCosts(asbestos);
			CalculateAsbestosScores(asbestos);
		}

        /// <summary>
        /// Builds IDs of the form property reference, type symbol, number, where the number is the
        /// smallest one from 1 upward not already used in this property. Example: if the -S-1 and
        /// -S-2 IDs exist and a Sampled record is created, probes 1 and 2 find records and 3 is
        /// free, giving -S-3. If -S-1 is later deleted, the next Sampled record reuses 1. Each
        /// probe is one query, so n existing IDs of a kind cost n+1 lookups.
        /// </summary>
        private void SetSampleID(Asbestos asbestos, SQLServer server, EditMode editMode)
		{
			//If EditMode is Edit, the sample ID gets left alone
			if (editMode == EditMode.Update)
				return;

			string sampleIdSymbol;

			//Get the Symbol
			switch (asbestos.SampleType)
			{
                case "Sampled":
					sampleIdSymbol = "-S-";
					break;
                case "Presumed":
					sampleIdSymbol = "-P-";
					break;
                case "Presumed No Access":
					sampleIdSymbol = "-NAP-";
					break;
                case "Discounted":
					sampleIdSymbol = "-D-";
					break;
                case "No Suspect Material":
					sampleIdSymbol = "-NSM-";
					break;
				// Unknown or empty sample types get an empty ID and no database lookup.
				default:
					asbestos.SampleID = string.Empty;
					return;
			}

			AsbestosDao dao = new AsbestosDao();
			// The property reference forms the ID prefix. It is read once and reused for every
			// probe.
			string uprn = dao.GetUprn(asbestos.PropertyCode, server);
			// Numbering restarts at 1 for each symbol, so Sampled and Presumed records of one
			// property are numbered independently.
			int count = 1;
			bool isRegistered = true;

			while (isRegistered)
			{
				// The lookup uses the property code as well as the candidate ID, so uniqueness is
				// checked only within this property.
				Asbestos compareAsbestos = dao.Select(asbestos.PropertyCode, uprn + sampleIdSymbol + count, server);
				if (compareAsbestos != null)
				{
					count++;
				}
				else
				{
					isRegistered = false;
				}
			}

			asbestos.SampleID = uprn + sampleIdSymbol + count;
		}

		/// <summary>
		/// Ranks records by result and active flag: active Positive 1, active Presumed 2, active
		/// Pending 3, any inactive one of those three 4, Negative 5, Discounted 6, and anything
		/// else, including an empty result, 0. Example: a Presumed No Access record has result
		/// "Presumed" and SetActive makes it inactive, so it gets 4, not 6.
		/// </summary>
		private void SetSortOrder(Asbestos asbestos)
		{
			switch (asbestos.SampleResults)
			{

				case "Positive":
					if (asbestos.Active)
						asbestos.SortOrder = 1;
					else
						asbestos.SortOrder = 4;
					break;

				case "Presumed":
					if (asbestos.Active)
						asbestos.SortOrder = 2;
					else
						asbestos.SortOrder = 4;
					break;

				case "Pending":
					if (asbestos.Active)
						asbestos.SortOrder = 3;
					else
						asbestos.SortOrder = 4;
					break;

				case "Negative":
					asbestos.SortOrder = 5;
					break;

				case "Discounted":
					asbestos.SortOrder = 6;
					break;

				default:
					asbestos.SortOrder = 0;
					break;
			}
		}

        /// <summary>
        /// Placeholder types and Negative results are always inactive. Otherwise ActionTaken is
        /// matched case-insensitively against the ActionList texts; the first match's Value becomes
        /// the flag. No match, or the exact text "None", leaves the record active. Example:
        /// ActionTaken "remove" matches an item with text "Remove", and that item's value decides.
        /// ActionTaken must not be null, because it is lower-cased.
        /// </summary>
        private void SetActive(Asbestos asbestos, SQLServer server)
		{
			//Below doesn't apply to discounted asbestos
			if (asbestos.SampleType == "Discounted" || asbestos.SampleType == "No Suspect Material" || asbestos.SampleType == "Presumed No Access" || asbestos.SampleResults == "Negative")
			{
				asbestos.Active = false;
				return;
			}

			//Determine Active / Archived Status
			int actionTakenListItemIndex = -1;

			//Find the List Item index
			for (int i = 0; i < ActionList.Count; i++)
			{
				if (asbestos.ActionTaken.ToLowerInvariant() == ActionList[i].Text.ToLowerInvariant())
				{
					actionTakenListItemIndex = i;
					break;
				}
			}

			//Apply
			if (actionTakenListItemIndex < 0 || asbestos.ActionTaken == "None")
			{
				asbestos.Active = true;
			}
			else
			{
				// Conversion is done by ConvertAdapter.ToBoolean, so the active meaning of each
				// action comes from the data in ActionList, not from this code.
				asbestos.Active = ConvertAdapter.ToBoolean(ActionList[actionTakenListItemIndex].Value);
			}
		}

        /// <summary>
        /// Unit costs and unit of measure follow the product type in MADescription1. They are
        /// looked up from the database when it is set for an assessed type; otherwise they are
        /// zeroed and set to "Not Applicable". Manual edits to these fields are overwritten on
        /// every ApplyCoreLogic run.
        /// </summary>
        private void SetProductDetails(Asbestos asbestos, SQLServer server)
		{
			//Overwrite Cost & Units of Measurement
			if (string.IsNullOrEmpty(asbestos.MADescription1) || asbestos.SampleType == "Discounted" || asbestos.SampleType == "No Suspect Material" || asbestos.SampleType == "Presumed No Access")
			{
				// Zero unit costs make CalculateTotalCosts produce zero totals whatever the
				// quantity.
				asbestos.UnitCostEstimatedMinimum = 0.0;
				asbestos.UnitCostEstimatedMaximum = 0.0;
				asbestos.UOM = "Not Applicable";
				return;
			}

			AsbestosDao dao = new AsbestosDao();
			AsbestosDao.ProductDetails productDetails = dao.GetProductDetails(asbestos.MADescription1, server);
			asbestos.UnitCostEstimatedMinimum = productDetails.MinimumCost;
			asbestos.UnitCostEstimatedMaximum = productDetails.MaximumCost;
			asbestos.UOM = productDetails.Uom;
		}

		/// <summary>
		/// Totals are quantity times unit cost. Example: Quantity 12 with unit costs 10.0 to 15.5
		/// gives totals of 120.0 to 186.0. A Negative result forces both totals to 0 regardless of
		/// quantity.
		/// </summary>
		private void CalculateTotalCosts(Asbestos asbestos)
		{
			//Zero out total cost for negative results
			if (asbestos.SampleResults == "Negative")
			{
				asbestos.TotalCostEstimatedMaximum = 0.0;
				asbestos.TotalCostEstimatedMinimum = 0.0;
				return;
			}

			//Calculate Total Cost
			asbestos.TotalCostEstimatedMaximum = asbestos.Quantity * asbestos.UnitCostEstimatedMaximum;
			asbestos.TotalCostEstimatedMinimum = asbestos.Quantity * asbestos.UnitCostEstimatedMinimum;
		}

		/// <summary>
		/// Inactive records have every score, subtotal, total and the risk factor cleared. Active
		/// records take each score from the matching option list, sum the material scores into
		/// MATotal, and combine the priority scores into PATotal through rounded-up subtotals. Both
		/// totals are then added into RATotal, which is banded into RAFactor. The lists must
		/// already hold the current descriptions, so PopulateDynamicLists has to run first.
		/// </summary>
		private void CalculateAsbestosScores(Asbestos asbestos)
		{
			//Zero out scores for archived asbestos
			if (asbestos.Active == false)
			{
				//MAScores
				asbestos.MAScore1 = 0;
				asbestos.MAScore2 = 0;
				asbestos.MAScore3 = 0;
				asbestos.MAScore4 = 0;
				//PAScores
				asbestos.PAScore1 = 0;
				asbestos.PAScore2 = 0;
				asbestos.PAScore3 = 0;
				asbestos.PAScore4 = 0;
				asbestos.PAScore5 = 0;
				asbestos.PAScore6 = 0;
				asbestos.PAScore7 = 0;
				asbestos.PAScore8 = 0;
				asbestos.PAScore9 = 0;
				//MATotal
				asbestos.MATotal = 0;
				//PAScore subtotals
				asbestos.PASubTotal2 = 0;
				asbestos.PASubTotal3 = 0;
				asbestos.PASubTotal4 = 0;
				//PATotal
				asbestos.PATotal = 0;
				//RATotal
				asbestos.RATotal = 0;
				//RAFactor
				asbestos.RAFactor = string.Empty;
				return;
			}

			//Set Complimentary Integer Values for MADescriptions
			asbestos.MAScore1 = findRiskScore(MADescription1List, asbestos.MADescription1);
			asbestos.MAScore2 = findRiskScore(MADescription2List, asbestos.MADescription2);
			asbestos.MAScore3 = findRiskScore(MADescription3List, asbestos.MADescription3);
			asbestos.MAScore4 = findRiskScore(MADescription4List, asbestos.MADescription4);

			//Set Complimentary Integer Values for PADescriptions
			asbestos.PAScore1 = findRiskScore(PADescription1List, asbestos.PADescription1);
			asbestos.PAScore2 = findRiskScore(PADescription2List, asbestos.PADescription2);
			asbestos.PAScore3 = findRiskScore(PADescription3List, asbestos.PADescription3);
			asbestos.PAScore4 = findRiskScore(PADescription4List, asbestos.PADescription4);
			asbestos.PAScore5 = findRiskScore(PADescription5List, asbestos.PADescription5);
			asbestos.PAScore6 = findRiskScore(PADescription6List, asbestos.PADescription6);
			asbestos.PAScore7 = findRiskScore(PADescription7List, asbestos.PADescription7);
			asbestos.PAScore8 = findRiskScore(PADescription8List, asbestos.PADescription8);
			asbestos.PAScore9 = findRiskScore(PADescription9List, asbestos.PADescription9);

			//Calculate MATotal
			if (asbestos.SampleResults == "Negative")
			{
				asbestos.MATotal = 0;
				asbestos.PASubTotal2 = 0;
				asbestos.PASubTotal3 = 0;
				asbestos.PASubTotal4 = 0;
				asbestos.PATotal = 0;
				asbestos.RATotal = 0;
				asbestos.RAFactor = string.Empty;
			}
			else
			{
				// Example: material scores 2, 1, 1 and 3 give MATotal 7. With PAScore1 at 2 and
				// subtotals of 2, 1 and 2, PATotal is 7, RATotal is 14 and RAFactor is "High".
				asbestos.MATotal = asbestos.MAScore1 + asbestos.MAScore2 + asbestos.MAScore3 + asbestos.MAScore4;

				//Calculate PASubTotal2, PASubTotal3, PASubTotal4
				asbestos.PASubTotal2 = calculatePASubTotal2(asbestos);
				asbestos.PASubTotal3 = calculatePASubTotal3(asbestos);
				asbestos.PASubTotal4 = calculatePASubTotal4(asbestos);

				//Calculate PATotal
				asbestos.PATotal = asbestos.PAScore1 + asbestos.PASubTotal2 + asbestos.PASubTotal3 + asbestos.PASubTotal4;

				//Calculate RATotal & RAFactor
				asbestos.RATotal = asbestos.MATotal + asbestos.PATotal;
				asbestos.RAFactor = calculateRAFactor(asbestos.RATotal);
			}
		}
		#endregion

		#region Pass Thru Methods
        /// <summary>
        /// Counts records and sums costs for a property, reading straight from the data layer
        /// without normalising survey types. Every record adds to TotalCount and both cost sums.
        /// Placeholder types count as discounted; otherwise the result decides, with inactive
        /// Positive, Presumed and Pending records counted as removed. Any other result lands in no
        /// status bucket. Risk bands are counted separately from status.
        /// </summary>
        public Summary CalculateSummary(int propertyCode, SQLServer server)
        {
            Summary summary = new Summary();
            summary.PositiveCount = 0;
            summary.PresumedCount = 0;
            summary.PendingCount = 0;
            summary.RemovedCount = 0;
            summary.NegativeCount = 0;
            summary.DiscountedCount = 0;
            summary.TotalCount = 0;
            summary.LowCount = 0;
            summary.MediumCount = 0;
            summary.HighCount = 0;
            summary.VeryHighCount = 0;
            summary.TotalEstimatedMinCost = 0.0;
            summary.TotalEstimatedMaxCost = 0.0;

            AsbestosDao dao = new AsbestosDao();
            List<Asbestos> baseAsbestosList = dao.SelectAllUnderProperty(propertyCode, server);
            foreach (Asbestos asbestos in baseAsbestosList)
            {
                summary.TotalCount = summary.TotalCount + 1;
                // Costs come from the stored totals, so records saved after ApplyCoreLogic add
                // nothing when they are Negative or a placeholder type.
                summary.TotalEstimatedMinCost = summary.TotalEstimatedMinCost + asbestos.TotalCostEstimatedMinimum;
                summary.TotalEstimatedMaxCost = summary.TotalEstimatedMaxCost + asbestos.TotalCostEstimatedMaximum;

                if (asbestos.SampleType == "Discounted" || asbestos.SampleType == "No Suspect Material" || asbestos.SampleType == "Presumed No Access")
                {
                    summary.DiscountedCount = summary.DiscountedCount + 1;
                }
                else
                {
                    switch (asbestos.SampleResults)
                    {
                        case "Positive":
                            if (asbestos.Active)
                            {
                                summary.PositiveCount = summary.PositiveCount + 1;
                            }
                            else
                            {
                                summary.RemovedCount = summary.RemovedCount + 1;
                            }
                            break;

                        case "Presumed":
                            if (asbestos.Active)
                            {
                                summary.PresumedCount = summary.PresumedCount + 1;
                            }
                            else
                            {
                                summary.RemovedCount = summary.RemovedCount + 1;
                            }
                            break;

                        case "Pending":
                            if (asbestos.Active)
                            {
                                summary.PendingCount = summary.PendingCount + 1;
                            }
                            else
                            {
                                summary.RemovedCount = summary.RemovedCount + 1;
                            }
                            break;

                        case "Negative":
                            summary.NegativeCount = summary.NegativeCount + 1;
                            break;
                    }
                }

                // Both "Very High" and "V High" count as very high; calculateRAFactor produces "V
                // High". Records with an empty RAFactor, such as inactive or Negative ones after
                // scoring, fall in no band.
                switch (asbestos.RAFactor)
                {
                    case "Low":
                        summary.LowCount = summary.LowCount + 1;
                        break;
                    case "Medium":
                        summary.MediumCount = summary.MediumCount + 1;
                        break;
                    case "High":
                        summary.HighCount = summary.HighCount + 1;
                        break;
                    case "Very High":
                    case "V High":
                        summary.VeryHighCount = summary.VeryHighCount + 1;
                        break;
                }

            }

            return summary;
        }
		#endregion

		/// <summary>
		/// The action taken overrides the sample type for display. "Remove" shows "Removed", either
		/// encapsulation action shows "Encapsulated", and every other action shows the stored
		/// sample type. Matching is exact and case-sensitive.
		/// </summary>
		public string GetDisplaySampleType(Asbestos asbestos)
		{
			string displaySampleType;

			if (asbestos.ActionTaken == "Remove")
			{
				displaySampleType = "Removed";
			}
			else if (asbestos.ActionTaken == "Physically encapsulate" || asbestos.ActionTaken == "Repair and physically encapsulate")
			{
				displaySampleType = "Encapsulated";
			}
			else
			{
				displaySampleType = asbestos.SampleType;
			}

			return displaySampleType;
		}

		/// <summary>
		/// Maps property names to the labels used in validation messages. Each PAScore shares the
		/// label of its PADescription. Names without a case come back unchanged.
		/// </summary>
		public string GetHumanFieldDescription(string fieldName)
		{
			switch (fieldName)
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
				case "PASubTotal2":
					return "Likelihood of Disturbance Score";
				case "PASubTotal3":
					return "Human Exposure Potential Score";
				case "PASubTotal4":
					return "Maintenance Activity Score";
				case "PATotal":
					return "Priority Assessment Score";
				case "PhotographFilename":
					return "Photo Filename";
				case "PhotographPortrait":
					return "PhotographPortrait";
				case "Quantity":
					return "Quantity";
				case "RAFactor":
					return "Risk Factor";
				case "RATotal":
					return "Risk Assessment Score";
				case "SampleID":
					return "Sample ID";
				case "SampleNumber":
					return "SampleNumber";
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
					return fieldName;
			}
		}

		#region Private Methods
		/// <summary>
		/// Lists the allowed results for each sample type. Sampled offers Pending, Positive and
		/// Negative; Presumed offers Presumed, Positive and Negative. Each placeholder type offers
		/// only the result SampleType_Changed assigns to it. Any other type gives an empty list.
		/// </summary>
		private List<ListItem> GetSampleResultsList(Asbestos asbestos)
		{
			List<ListItem> sampleResultsList = new List<ListItem>();

            if (asbestos.SampleType == "Sampled")
			{
                sampleResultsList.Add(new ListItem("Pending", "Pending"));
                sampleResultsList.Add(new ListItem("Positive", "Positive"));
                sampleResultsList.Add(new ListItem("Negative", "Negative"));
			}
            else if (asbestos.SampleType == "Presumed")
			{
                sampleResultsList.Add(new ListItem("Presumed", "Presumed"));
                sampleResultsList.Add(new ListItem("Positive", "Positive"));
                sampleResultsList.Add(new ListItem("Negative", "Negative"));
			}
            else if (asbestos.SampleType == "Presumed No Access")
			{
                sampleResultsList.Add(new ListItem("Presumed", "Presumed"));
			}
            else if (asbestos.SampleType == "Discounted" || asbestos.SampleType == "No Suspect Material")
			{
                sampleResultsList.Add(new ListItem("Discounted", "Discounted"));
			}

			return sampleResultsList;
		}

		/// <summary>
		/// Returns 0 for a null or empty description. Otherwise it returns the Value of the first
		/// item whose text matches case-insensitively, converted to an integer. A description not
		/// in the list throws, and so does a Value that Convert.ToInt32 cannot convert. Example:
		/// "good" against an item with text "Good" and value "1" returns 1.
		/// </summary>
		private int findRiskScore(List<ListItem> riskList, string description)
		{
			if (string.IsNullOrEmpty(description))
				return 0;

			foreach (ListItem item in riskList)
			{
				if (item.Text.ToLowerInvariant() == description.ToLowerInvariant())
				{
					return Convert.ToInt32(item.Value);
				}
			}
			throw new Exception("Invalid Description " + description);
		}

		/// <summary>
		/// Rounded-up average of PAScore2 to PAScore4: floor(sum / 3), plus 1 when the sum leaves a
		/// remainder. Example: scores 1, 2 and 2 sum to 5; floor(5/3) is 1 and 5 % 3 is 2, giving
		/// 2. Scores 1, 1 and 1 give exactly 1. A sum of 0 or below returns 0.
		/// </summary>
		private int calculatePASubTotal2(Asbestos asbestos)
		{
			int ceilInt = 0;
			double subTotal = asbestos.PAScore2 + asbestos.PAScore3 + asbestos.PAScore4;
			if (subTotal > 0)
			{
				if (subTotal % 3 > 0)
					ceilInt = 1;
				else
					ceilInt = 0;

				return (int)Math.Floor(subTotal / 3) + ceilInt;
			}
			else
				return 0;
		}

		/// <summary>
		/// Same rounded-up average over PAScore5 to PAScore7. Example: 0, 1 and 1 sum to 2;
		/// floor(2/3) is 0, plus 1 for the remainder, giving 1.
		/// </summary>
		private int calculatePASubTotal3(Asbestos asbestos)
		{
			int ceilInt = 0;
			double subTotal = asbestos.PAScore5 + asbestos.PAScore6 + asbestos.PAScore7;
			if (subTotal > 0)
			{
				if (subTotal % 3 > 0)
					ceilInt = 1;
				else
					ceilInt = 0;

				return (int)Math.Floor(subTotal / 3) + ceilInt;
			}
			else
				return 0;
		}

		/// <summary>
		/// Rounded-up average of the two maintenance scores. Example: 1 and 2 sum to 3; floor(1.5)
		/// is 1, plus 1 for the remainder, giving 2. Scores 2 and 2 give exactly 2.
		/// </summary>
		private int calculatePASubTotal4(Asbestos asbestos)
		{
			int ceilInt = 0;
			double subTotal = asbestos.PAScore8 + asbestos.PAScore9;
			if (subTotal > 0)
			{
				if (subTotal % 2 > 0)
					ceilInt = 1;
				else
					ceilInt = 0;

				return (int)Math.Floor(subTotal / 2) + ceilInt;
			}
			else
				return 0;
		}

		/// <summary>
		/// Bands: below 8 is Low, 8 to 13 Medium, 14 to 19 High, and 20 or more "V High". Example:
		/// 7 is Low, 8 Medium, 19 High and 20 "V High". A negative total falls into Low.
		/// </summary>
		private string calculateRAFactor(int raTotal)
		{
			if (raTotal < 8)
				return "Low";
            else if (raTotal >= 8 && raTotal < 14)
                return "Medium";
            else if (raTotal >= 14 && raTotal < 20)
                return "High";
            else if (raTotal >= 20)
                return "V High";
            else
				throw new Exception("Invalid RATotal Value");
		}

        /// <summary>
        /// Maps stored survey types to the two current texts. "3", or "demolition and
        /// refurbishment" in any casing, becomes "Demolition and Refurbishment"; every other value,
        /// including an empty one, becomes "Management".
        /// </summary>
        private string BackwardCompatibleSurveyType(string SurveyType)
        {
            string BackwardCompatibleSurveyType = "Management";
            if (SurveyType == "3" || SurveyType.ToLowerInvariant() == "demolition and refurbishment")
            {
                BackwardCompatibleSurveyType = "Demolition and Refurbishment";
            }

            return BackwardCompatibleSurveyType;
        }

        /// <summary>
        /// Inactive records are green whatever their result. Active records are red when the result
        /// is Presumed or Positive and black otherwise, for example Pending. SetActive makes every
        /// Negative record inactive, so negatives processed by ApplyCoreLogic show green.
        /// </summary>
        public Color GetDisplayColour(Asbestos asbestos)
        {
            //If Asbestos Archived display in Green
            Color displayColour;
            if (asbestos.Active == false)
            {
                displayColour = Color.Green;
            }
            //If Presumed / Positive display in Red
            else
            {
                if (asbestos.SampleResults == "Presumed" || asbestos.SampleResults == "Positive")
                {
                    displayColour = Color.Red;
                }
                //If Pending / Discounted / Negative display in Black
                else
                {
                    displayColour = Color.Black;
                }
            }

            return displayColour;
        }
		#endregion

    }
}
