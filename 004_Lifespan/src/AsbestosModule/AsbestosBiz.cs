/*
 * Applies the asbestos survey rules to Asbestos records: loading, validating, saving and copying
 * them through AsbestosDao, and recomputing dependent fields when the sample type, sample results
 * or other state changes. The change handlers first reset the dependent fields, then call
 * ApplyCoreLogic. ApplyCoreLogic fills the instance's dynamic option lists and then derives
 * Active, SortOrder, unit costs, total costs and risk scores from them, in that order. The public
 * option lists are shared state on the instance, so score lookups only succeed against the lists
 * filled by the most recent PopulateDynamicLists call. Validate must run before ValidationMessage
 * is read.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using System.Web;

namespace Lifespan.AsbestosModule
{
  public class AsbestosBiz
  {
    /// <summary>
    /// Replaced with a new instance on every Validate call, so it holds only the rules and message
    /// of the latest call. It is null until Validate first runs, and ValidationMessage dereferences
    /// it.
    /// </summary>
    private Common.Validation.Validator validator;

    /// <summary>
    /// Fixed survey-type and sample-type options are rebuilt by PopulateStaticLists.
    /// SampleResultsList is rebuilt from the record's SampleType by PopulateDynamicLists.
    /// </summary>
    public List<Common.ListItem> SurveyTypeList = new List<Common.ListItem>();
    public List<Common.ListItem> SampleTypeList = new List<Common.ListItem>();
    public List<Common.ListItem> SampleResultsList = new List<Common.ListItem>();

    /// <summary>
    /// Location, element, unit, surveyor and consultant lists are read from the database by
    /// PopulateStaticLists. ActionList is set by PopulateDynamicLists instead, and SetActive reads
    /// it to decide Active.
    /// </summary>
    public List<Common.ListItem> Location1List = new List<Common.ListItem>();
    public List<Common.ListItem> Location2List = new List<Common.ListItem>();
    public List<Common.ListItem> ElementList = new List<Common.ListItem>();
    public List<Common.ListItem> UomList = new List<Common.ListItem>();
    public List<Common.ListItem> ActionList = new List<Common.ListItem>();
    public List<Common.ListItem> SurveyorNameList = new List<Common.ListItem>();
    public List<Common.ListItem> ConsultantNameList = new List<Common.ListItem>();

    /// <summary>
    /// Material assessment option lists, replaced per sample type by PopulateDynamicLists; each
    /// item's Value holds the numeric score that findRiskScore converts with Convert.ToInt32.
    /// </summary>
    public List<Common.ListItem> MADescription1List = new List<Common.ListItem>();
    public List<Common.ListItem> MADescription2List = new List<Common.ListItem>();
    public List<Common.ListItem> MADescription3List = new List<Common.ListItem>();
    public List<Common.ListItem> MADescription4List = new List<Common.ListItem>();

    /// <summary>
    /// Priority assessment option lists, filled and scored the same way as the MADescription lists.
    /// PAScore1 stands alone in PATotal, while scores 2–4, 5–7 and 8–9 are averaged in groups.
    /// </summary>
    public List<Common.ListItem> PADescription1List = new List<Common.ListItem>();
    public List<Common.ListItem> PADescription2List = new List<Common.ListItem>();
    public List<Common.ListItem> PADescription3List = new List<Common.ListItem>();
    public List<Common.ListItem> PADescription4List = new List<Common.ListItem>();
    public List<Common.ListItem> PADescription5List = new List<Common.ListItem>();
    public List<Common.ListItem> PADescription6List = new List<Common.ListItem>();
    public List<Common.ListItem> PADescription7List = new List<Common.ListItem>();
    public List<Common.ListItem> PADescription8List = new List<Common.ListItem>();
    public List<Common.ListItem> PADescription9List = new List<Common.ListItem>();

    #region Søk opp data- og (evt. listebasert) objekttyper

    /// <summary>
    /// Returns all records under the property with SurveyType normalised by
    /// BackwardCompatibleSurveyType. The objects returned by the DAO are modified in place and then
    /// collected into the returned list.
    /// </summary>
    public List<Asbestos> LoadAllUnderProperty(int propertyCode, Common.SQLServer server)
    {
      List<Asbestos> RawList = new AsbestosDao().SelectAllUnderProperty(propertyCode, server);
      // Must translate stored survey type values to match new enumeration
      List<Asbestos> TranslatedList = new List<Asbestos>();
      foreach (Asbestos asb in RawList)
      {
        asb.SurveyType = BackwardCompatibleSurveyType(asb.SurveyType);
        TranslatedList.Add(asb);
      }
      return TranslatedList;
    }

    /// <summary>
    /// Loads one record by header code. A null result from the DAO is returned as is, skipping the
    /// SurveyType normalisation.
    /// </summary>
    public Asbestos Load(int asbestosHeaderCode, Common.SQLServer server)
    {
      Asbestos Result = new AsbestosDao().Select(asbestosHeaderCode, server);
      // Must backward compatible survey type for the newly loaded Asbestos object
      if (Result != null)
      {
        Result.SurveyType = BackwardCompatibleSurveyType(Result.SurveyType);
      }
      return Result;
    }

    /// <summary>
    /// Same as the header-code overload, except that the record is looked up by property code and
    /// sample ID. SetSampleID uses this same DAO lookup to probe for unused IDs.
    /// </summary>
    public Asbestos Load(int propertyCode, string sampleId, Common.SQLServer server)
    { 
      Asbestos Result = new AsbestosDao().Select(propertyCode, sampleId, server);
      // Must backward compatible survey type for the newly loaded Asbestos object
      if (Result != null)
      {
        Result.SurveyType = BackwardCompatibleSurveyType(Result.SurveyType);
      }
      return Result;
    }

    #endregion

    #region Valider datastruktur

    /// <summary>
    /// Builds one rule per field of the record, each labelled through GetHumanFieldDescription, and
    /// runs them all. The quantity check below runs only if every rule passed.
    /// </summary>
    public bool Validate(Asbestos asbestosNewIn)
    {
      // Opprett en ny valideringsinstans
      validator = new Common.Validation.Validator();

      // Finn riktig visningsverdi for klienten, deretter legg til valideringsregel for aktuelt felt
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.ActionRequired, true, Common.InputType.FreeText, GetHumanFieldDescription("ActionRequired"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.ActionTaken, false, Common.InputType.FreeText, GetHumanFieldDescription("ActionTaken"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.Active, false, Common.InputType.Boolean, GetHumanFieldDescription("Active"), 5));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.AsbestosHeaderCode, false, Common.InputType.Integer, GetHumanFieldDescription("AsbestosHeaderCode"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.AsbestosSummaryCode, false, Common.InputType.Integer, GetHumanFieldDescription("AsbestosSummaryCode"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.AssessmentDate, true, Common.InputType.Date, GetHumanFieldDescription("AssessmentDate"), 19));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.Comments, false, Common.InputType.FreeText, GetHumanFieldDescription("Comments"), 1073741823));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.ConsultantName, true, Common.InputType.FreeText, GetHumanFieldDescription("ConsultantName"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.DrawingFilename, false, Common.InputType.FreeText, GetHumanFieldDescription("DrawingFilename"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.ElementType, true, Common.InputType.FreeText, GetHumanFieldDescription("ElementType"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.LastReviewDate, false, Common.InputType.Date, GetHumanFieldDescription("LastReviewDate"), 19));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.LicencedWork, false, Common.InputType.Boolean, GetHumanFieldDescription("LicencedWork"), 5));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.Location1, true, Common.InputType.FreeText, GetHumanFieldDescription("Location1"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.Location2, true, Common.InputType.FreeText, GetHumanFieldDescription("Location2"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.MADescription1, true, Common.InputType.FreeText, GetHumanFieldDescription("MADescription1"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.MADescription2, true, Common.InputType.FreeText, GetHumanFieldDescription("MADescription2"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.MADescription3, true, Common.InputType.FreeText, GetHumanFieldDescription("MADescription3"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.MADescription4, true, Common.InputType.FreeText, GetHumanFieldDescription("MADescription4"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.MAScore1, false, Common.InputType.Integer, GetHumanFieldDescription("MAScore1"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.MAScore2, false, Common.InputType.Integer, GetHumanFieldDescription("MAScore2"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.MAScore3, false, Common.InputType.Integer, GetHumanFieldDescription("MAScore3"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.MAScore4, false, Common.InputType.Integer, GetHumanFieldDescription("MAScore4"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.MATotal, false, Common.InputType.Integer, GetHumanFieldDescription("MATotal"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.NextReviewDate, false, Common.InputType.Date, GetHumanFieldDescription("NextReviewDate"), 19));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PADescription1, true, Common.InputType.FreeText, GetHumanFieldDescription("PADescription1"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PADescription2, true, Common.InputType.FreeText, GetHumanFieldDescription("PADescription2"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PADescription3, true, Common.InputType.FreeText, GetHumanFieldDescription("PADescription3"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PADescription4, true, Common.InputType.FreeText, GetHumanFieldDescription("PADescription4"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PADescription5, true, Common.InputType.FreeText, GetHumanFieldDescription("PADescription5"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PADescription6, true, Common.InputType.FreeText, GetHumanFieldDescription("PADescription6"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PADescription7, true, Common.InputType.FreeText, GetHumanFieldDescription("PADescription7"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PADescription8, true, Common.InputType.FreeText, GetHumanFieldDescription("PADescription8"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PADescription9, true, Common.InputType.FreeText, GetHumanFieldDescription("PADescription9"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PAScore1, false, Common.InputType.Integer, GetHumanFieldDescription("PAScore1"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PAScore2, false, Common.InputType.Integer, GetHumanFieldDescription("PAScore2"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PAScore3, false, Common.InputType.Integer, GetHumanFieldDescription("PAScore3"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PAScore4, false, Common.InputType.Integer, GetHumanFieldDescription("PAScore4"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PAScore5, false, Common.InputType.Integer, GetHumanFieldDescription("PAScore5"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PAScore6, false, Common.InputType.Integer, GetHumanFieldDescription("PAScore6"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PAScore7, false, Common.InputType.Integer, GetHumanFieldDescription("PAScore7"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PAScore8, false, Common.InputType.Integer, GetHumanFieldDescription("PAScore8"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PAScore9, false, Common.InputType.Integer, GetHumanFieldDescription("PAScore9"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PASubTotal2, false, Common.InputType.Integer, GetHumanFieldDescription("PASubTotal2"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PASubTotal3, false, Common.InputType.Integer, GetHumanFieldDescription("PASubTotal3"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PASubTotal4, false, Common.InputType.Integer, GetHumanFieldDescription("PASubTotal4"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PATotal, false, Common.InputType.Integer, GetHumanFieldDescription("PATotal"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PhotographFilename, false, Common.InputType.FreeText, GetHumanFieldDescription("PhotographFilename"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.PropertyCode, false, Common.InputType.Integer, GetHumanFieldDescription("PropertyCode"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.Quantity, true, Common.InputType.Integer, GetHumanFieldDescription("Quantity"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.RAFactor, false, Common.InputType.FreeText, GetHumanFieldDescription("RAFactor"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.RATotal, false, Common.InputType.Integer, GetHumanFieldDescription("RATotal"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.SampleID, true, Common.InputType.FreeText, GetHumanFieldDescription("SampleID"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.SampleResults, true, Common.InputType.FreeText, GetHumanFieldDescription("SampleResults"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.SampleType, true, Common.InputType.FreeText, GetHumanFieldDescription("SampleType"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.SortOrder, false, Common.InputType.Integer, GetHumanFieldDescription("SortOrder"), 9));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.SurveyorName, true, Common.InputType.FreeText, GetHumanFieldDescription("SurveyorName"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.SurveyType, true, Common.InputType.FreeText, GetHumanFieldDescription("SurveyType"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.TotalCostEstimatedMaximum, false, Common.InputType.Numeric, GetHumanFieldDescription("TotalCostEstimatedMaximum"), 15));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.TotalCostEstimatedMinimum, false, Common.InputType.Numeric, GetHumanFieldDescription("TotalCostEstimatedMinimum"), 15));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.UnitCostEstimatedMaximum, false, Common.InputType.Numeric, GetHumanFieldDescription("UnitCostEstimatedMaximum"), 15));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.UnitCostEstimatedMinimum, false, Common.InputType.Numeric, GetHumanFieldDescription("UnitCostEstimatedMinimum"), 15));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.UOM, true, Common.InputType.FreeText, GetHumanFieldDescription("UOM"), 50));
      validator.AddRule(new Common.Validation.ValidationRule(asbestosNewIn.Updated, false, Common.InputType.Boolean, GetHumanFieldDescription("Updated"), 5));

      bool isValid = validator.Validate();

      // Add integer-as-a-number validation

      if (isValid
        && !String.Equals(asbestosNewIn.SampleType, "Discounted")
        && !String.Equals(asbestosNewIn.SampleType, "No Suspect Material")
        && !String.Equals(asbestosNewIn.SampleType, "Presumed No Access"))
      {
        // The three no-material sample types are exempt because SampleType_Changed sets their
        // Quantity to 0. Example: SampleType "Sampled" with Quantity 0 fails here, and the rule
        // message is replaced with this text. The same Quantity under "Discounted" passes.
        if (Common.ConvertAdapter.ToInt32(asbestosNewIn.Quantity) < 1)
        {
          validator.ValidationMessage = new StringBuilder("Invalid Quantity (should be a Whole Number Greater than Zero)");
          return false;
        }
      }

      return isValid;
    }

    /// <summary>
    /// Reads the message of the validator built by the last Validate call, so it throws
    /// NullReferenceException if Validate has not yet run on this instance.
    /// </summary>
    public string ValidationMessage
    {
      get { return validator.ValidationMessage.ToString(); }
    }

    #endregion

    #region Endre LST

    /// <summary>
    /// Makes sure the property has a summary record before the survey is written, creating an empty
    /// one if the DAO returns none. The summary code is stored on the record so that the create or
    /// update carries it.
    /// </summary>
    public void Save(Asbestos asbestos, Common.EditMode editMode, Common.SQLServer server)
    {
      AsbestosDao dao = new AsbestosDao();

      int? asbestosSummaryCode = dao.GetAsbestosSummaryCode(asbestos.PropertyCode, server);
      if (asbestosSummaryCode.HasValue)
      {
        asbestos.AsbestosSummaryCode = asbestosSummaryCode.Value;
      }
      else
      {
        // Add a summary record and return it's code
        asbestos.AsbestosSummaryCode = dao.CreateEmptyAsbestosSummary(asbestos.PropertyCode, server);
      }

      // Only Create inserts a row and writes the new header code back to the record. Every other
      // edit mode goes through Update, which relies on AsbestosHeaderCode already being set.
      if (editMode == Common.EditMode.Create)
      {
          // Add asbestos survey and return it's code
          asbestos.AsbestosHeaderCode = dao.Create(asbestos, server);
      }
      else
      {
        // Update existing asbestos survey
        dao.Update(asbestos, server);
      }
    }

    /// <summary>
    /// Deletes by header code through the DAO. No summary record is touched here.
    /// </summary>
    public void Remove(int asbestosHeaderCode, Common.SQLServer server)
    {
      new AsbestosDao().Delete(asbestosHeaderCode, server);
    }

    /// <summary>
    /// Copies one record onto each target property inside a single transaction. On any exception
    /// the transaction is rolled back and the exception is rethrown. An empty target list just
    /// opens and commits an empty transaction.
    /// </summary>
    public void Copy(Asbestos asbestosToCopy, List<int> propertyCodesToUpdate, Common.SQLServer server)
    {
      try
      {
        AsbestosDao asbestosDao = new AsbestosDao();
        server.BeginTransaction();

        foreach (int propertyCode in propertyCodesToUpdate)
        {
          // Each target gets its own clone. The property code, sample ID and the codes set by Save
          // are therefore assigned on a fresh object each time, never on asbestosToCopy.
          Asbestos currentAsbestos = (Asbestos)asbestosToCopy.Clone();
          // Assign target property
          currentAsbestos.PropertyCode = propertyCode;

          // Update sampleid to default value
          SetSampleID(currentAsbestos, server, Common.EditMode.Create);

          // Update asbestos survey for each valid target
          Save(currentAsbestos, Common.EditMode.Create, server);
        }

        server.CommitTransaction();
      }
      catch (Exception ex)
      {
        server.RollbackTransaction();
        throw ex;
      }
    }

    #endregion

    #region Grunnleggende kjernelogikk og datahåndtering

    /// <summary>
    /// Resets the dependent fields when the sample type changes, regenerates the sample ID for new
    /// records, then recomputes through ApplyCoreLogic. The reset must come first, because
    /// ApplyCoreLogic scores the descriptions against lists that depend on the new type.
    /// </summary>
    public void SampleType_Changed(Asbestos asbestos, Common.SQLServer server, Common.EditMode editMode)
    {
      if (asbestos.SampleType == "Discounted"
        || asbestos.SampleType == "No Suspect Material"
        || asbestos.SampleType == "Presumed No Access") // Reset the dependent items
      {
        // Presumed No Access gets results "Presumed", while Discounted and No Suspect Material
        // both get "Discounted". These placeholder texts match the single entries
        // PopulateDynamicLists builds for these types, so findRiskScore can resolve them.
        if (asbestos.SampleType == "Presumed No Access")
        {
          asbestos.SampleResults = "Presumed";
          asbestos.MADescription1 = "No access presumed";
        }
        else
        {
          asbestos.SampleResults = "Discounted";
          asbestos.MADescription1 = "Discounted suspect material";
        }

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
        // Clears the review dates, licensed work and quantity, so no-material records carry no
        // work or cost. SetProductDetails also zeroes their unit costs, which keeps the totals at
        // 0.
        asbestos.LastReviewDate = null;
        asbestos.NextReviewDate = null;
        asbestos.LicencedWork = false;
        asbestos.Quantity = 0;
      }
      else
      {
        // For any other type, the results, descriptions and actions are emptied so the user picks
        // them again, and empty descriptions score 0 in findRiskScore. Review dates, licensed work
        // and quantity are left as they were.
        asbestos.SampleResults = String.Empty;
        asbestos.MADescription1 = String.Empty;
        asbestos.MADescription2 = String.Empty;
        asbestos.MADescription3 = String.Empty;
        asbestos.MADescription4 = String.Empty;
        asbestos.PADescription1 = String.Empty;
        asbestos.PADescription2 = String.Empty;
        asbestos.PADescription3 = String.Empty;
        asbestos.PADescription4 = String.Empty;
        asbestos.PADescription5 = String.Empty;
        asbestos.PADescription6 = String.Empty;
        asbestos.PADescription7 = String.Empty;
        asbestos.PADescription8 = String.Empty;
        asbestos.PADescription9 = String.Empty;
        asbestos.ActionTaken = String.Empty;
        asbestos.ActionRequired = String.Empty;
      }

      // SetSampleID returns early for Update, so changing the type of an existing record keeps its
      // old ID.
      SetSampleID(asbestos, server, editMode);
      ApplyCoreLogic(asbestos, server);
    }

    /// <summary>
    /// Adjusts the fields that depend on the result before recomputing. A Negative result fills
    /// MADescription4 with the placeholder that PopulateDynamicLists puts into MADescription4List
    /// for negative results, so the score lookup succeeds.
    /// </summary>
    public void SampleResults_Changed(Asbestos asbestos, Common.SQLServer server)
    {
      // The check lists Sampled, Positive and Presumed. For any other sample type, only
      // ApplyCoreLogic runs.
      if (asbestos.SampleType == "Sampled"
          || asbestos.SampleType == "Positive"
          || asbestos.SampleType == "Presumed") // Sample types for flexing decisions
      {
        if (asbestos.SampleResults == "Negative")
        {
          asbestos.MADescription4 = "Negative Suspect Material";
          asbestos.ActionTaken = "Not Applicable";
          asbestos.ActionRequired = "Not Applicable";
          asbestos.LastReviewDate = null;
          asbestos.NextReviewDate = null;
        }
        else
        {
          asbestos.ActionTaken = "";
          asbestos.ActionRequired = "";

          // Only the negative placeholder is cleared. An asbestos type chosen earlier is kept when
          // switching between non-negative results.
          if (asbestos.MADescription4 == "Negative Suspect Material")
          {
            asbestos.MADescription4 = String.Empty;
          }
        }
      }

      ApplyCoreLogic(asbestos, server);
    }

    /// <summary>
    /// Recomputes the derived fields after any other edit, using the same sequence that the two
    /// change handlers end with.
    /// </summary>
    public void State_Changed(Asbestos asbestos, Common.SQLServer server)
    {
      ApplyCoreLogic(asbestos, server);
    }

    /// <summary>
    /// Delegates to the DAO by header code. No Asbestos object is changed here.
    /// </summary>
    public void RemovePhoto(int asbestosHeaderCode, Common.SQLServer server)
    {
      new AsbestosDao().RemovePhotoLink(asbestosHeaderCode, server);
    }

    /// <summary>
    /// Delegates to the DAO by header code. No Asbestos object is changed here.
    /// </summary>
    public void RemovePlan(int asbestosHeaderCode, Common.SQLServer server)
    {
      new AsbestosDao().RemovePlanLink(asbestosHeaderCode, server);
    }

    /// <summary>
    /// Only Windows Forms Form objects are handled; any other object type throws.
    /// </summary>
    public void ToggleControls(Object form, Asbestos asbestos)
    {
      if (form is Form) ToggleWindowsControls((Form)form, asbestos);
      else throw new Exception("Form type is not currently supported.");
    }

    /// <summary>
    /// Controls are found by name anywhere in the form's control tree, and the first match is used.
    /// If no control has the name, indexing the empty result array throws IndexOutOfRangeException.
    /// Sample types outside the two groups below leave every control as it was.
    /// </summary>
    private void ToggleWindowsControls(Form form, Asbestos asbestos)
    {
      if (asbestos.SampleType == "Sampled" || asbestos.SampleType == "Presumed")
      {
        // Sampled and Presumed records are editable, and the Negative case below narrows that.
        form.Controls.Find("SampleResults", true)[0].Enabled = true;
        form.Controls.Find("LicensedWork", true)[0].Enabled = true;
        form.Controls.Find("Quantity", true)[0].Enabled = true;

        // A Negative result locks the action, review dates and asbestos type, which
        // SampleResults_Changed fills with fixed values in that case.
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
      else if (asbestos.SampleType == "Presumed No Access"
        || asbestos.SampleType == "Discounted"
        || asbestos.SampleType == "No Suspect Material")
      {
        // No-material types lock every dependent field, since SampleType_Changed has already set
        // them to fixed placeholders.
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
    /// Replaces the fixed lists with new instances whose Text and Value are identical, then loads
    /// the database-backed lists. None of these depend on the current record.
    /// </summary>
    public void PopulateStaticLists(Common.SQLServer server)
    {
      SurveyTypeList = new List<Common.ListItem>();
      SurveyTypeList.Add(new Common.ListItem("Management", "Management"));
      SurveyTypeList.Add(new Common.ListItem("Demolition and Refurbishment", "Demolition and Refurbishment"));
      SampleTypeList = new List<Common.ListItem>();
      SampleTypeList.Add(new Common.ListItem("Sampled", "Sampled"));
      SampleTypeList.Add(new Common.ListItem("Presumed", "Presumed"));
      SampleTypeList.Add(new Common.ListItem("Discounted", "Discounted"));
      SampleTypeList.Add(new Common.ListItem("Presumed No Access", "Presumed No Access"));
      SampleTypeList.Add(new Common.ListItem("No Suspect Material", "No Suspect Material"));

      AsbestosDao dao = new AsbestosDao();
      Location1List = dao.GetLocation1List(server);
      Location2List = dao.GetLocation2List(server);
      ElementList = dao.GetElementList(server);
      UomList = dao.GetUomList(server);
      SurveyorNameList = dao.GetSurveyorNameList(server);
      ConsultantNameList = dao.GetConsultantNameList(server);
    }

    /// <summary>
    /// Rebuilds the options that depend on SampleType and SampleResults. ApplyCoreLogic calls it
    /// first because SetActive and CalculateAsbestosScores read these lists.
    /// </summary>
    public void PopulateDynamicLists(Asbestos asbestos, Common.SQLServer server)
    {
      SampleResultsList = GetSampleResultsList(asbestos);
      AsbestosDao dao = new AsbestosDao();

      // SampleResultsList is rebuilt for any type. The description and action lists, however, are
      // only replaced for the five sample types tested here; any other value keeps the lists from
      // the previous call.
      if (asbestos.SampleType == "Discounted"
        || asbestos.SampleType == "No Suspect Material"
        || asbestos.SampleType == "Presumed No Access")
      {
        if (asbestos.SampleType == "Presumed No Access")
        {
          // No-material types get single-entry lists whose Value "0" gives each description a
          // score of 0. The texts match what SampleType_Changed writes.
          MADescription1List = new List<Common.ListItem>();
          MADescription1List.Add(new Common.ListItem("No access presumed", "0"));
        }
        else
        {
          MADescription1List = new List<Common.ListItem>();
          MADescription1List.Add(new Common.ListItem("Discounted suspect material", "0"));
        }

        MADescription2List = new List<Common.ListItem>(); 
        MADescription2List.Add(new Common.ListItem("Not Applicable", "0"));
        MADescription3List = new List<Common.ListItem>();
        MADescription3List.Add(new Common.ListItem("Not Applicable", "0"));
        MADescription4List = new List<Common.ListItem>();
        MADescription4List.Add(new Common.ListItem("Not Applicable", "0"));
        PADescription1List = new List<Common.ListItem>();
        PADescription1List.Add(new Common.ListItem("Not Applicable", "0"));
        PADescription2List = new List<Common.ListItem>();
        PADescription2List.Add(new Common.ListItem("Not Applicable", "0"));
        PADescription3List = new List<Common.ListItem>();
        PADescription3List.Add(new Common.ListItem("Not Applicable", "0"));
        PADescription4List = new List<Common.ListItem>();
        PADescription4List.Add(new Common.ListItem("Not Applicable", "0"));
        PADescription5List = new List<Common.ListItem>();
        PADescription5List.Add(new Common.ListItem("Not Applicable", "0"));
        PADescription6List = new List<Common.ListItem>();
        PADescription6List.Add(new Common.ListItem("Not Applicable", "0"));
        PADescription7List = new List<Common.ListItem>();
        PADescription7List.Add(new Common.ListItem("Not Applicable", "0"));
        PADescription8List = new List<Common.ListItem>();
        PADescription8List.Add(new Common.ListItem("Not Applicable", "0"));
        PADescription9List = new List<Common.ListItem>();
        PADescription9List.Add(new Common.ListItem("Not Applicable", "0"));
        // SetActive returns before looking up ActionList for these sample types, so this Value is
        // never converted to a boolean there.
        ActionList = new List<Common.ListItem>();
        ActionList.Add(new Common.ListItem("Not Applicable", "Not Applicable"));
      }
      else if (asbestos.SampleType == "Sampled" || asbestos.SampleType == "Presumed")
      {
        // Sampled and Presumed records choose from database lists. MADescription4List and
        // ActionList also depend on the result.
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

        // SampleResults must not be null here, because ToLowerInvariant is called on it. This
        // comparison ignores case, unlike the exact "Negative" checks elsewhere in the class.
        if (asbestos.SampleResults.ToLowerInvariant() == "negative")
        {
          // Clear empties the existing list instances in place before the placeholder is added, so
          // any holder of the previous reference sees the change.
          ActionList.Clear();
          ActionList.Add(new Common.ListItem("Not Applicable", "Not Applicable"));
          MADescription4List.Clear();
          MADescription4List.Add(new Common.ListItem("Negative Suspect Material", "0"));
        }
        else
        {
          ActionList = dao.GetActionList(server);
          MADescription4List = dao.GetMADescription4List(server);
        }
      }
    }

    /// <summary>
    /// The order matters. The lists come first because SetActive and the score lookups read them.
    /// Active comes before SortOrder and scoring, which branch on it. Unit costs come before
    /// totals, which multiply them.
    /// </summary>
    private void ApplyCoreLogic(Asbestos asbestos, Common.SQLServer server)
    {
      PopulateDynamicLists(asbestos, server);
      SetActive(asbestos, server);
      SetSortOrder(asbestos);
      SetProductDetails(asbestos, server);
      CalculateTotalCosts(asbestos);
      CalculateAsbestosScores(asbestos);
    }

    /// <summary>
    /// Builds new sample IDs from the value GetUprn returns for the property, a type infix and the
    /// lowest unused number. Update keeps the existing ID.
    /// </summary>
    private void SetSampleID(Asbestos asbestos, Common.SQLServer server, Common.EditMode editMode)
    {
      if (editMode == Common.EditMode.Update) return;

      string infix;
      switch (asbestos.SampleType)
      {
        case "Sampled": infix = "-S-"; break;
        case "Presumed": infix = "-P-"; break;
        case "Presumed No Access": infix = "-NAP-"; break;
        case "Discounted": infix = "-D-"; break;    
        case "No Suspect Material": infix = "-NSM-"; break;
        // An unrecognised or empty sample type gives an empty SampleID without querying the
        // database.
        default:
        {
          asbestos.SampleID = String.Empty;
          return;
        }
      }

      AsbestosDao dao = new AsbestosDao();
      string prefix = dao.GetUprn(asbestos.PropertyCode, server);
      int suffix = 1;
      bool found = true;

      // Probes suffixes from 1 upward, with one DAO select each, until no record under the
      // property has that ID. Example: with X-S-1 and X-S-2 taken, X-S-3 is chosen. If only X-S-2
      // exists, X-S-1 is used, since the search stops at the first free number.
      while (found)
      {
        if (dao.Select(asbestos.PropertyCode, prefix + infix + suffix, server) != null)
        {
          suffix++;
        }
        else
        {
          found = false;
        }
      }

      asbestos.SampleID = prefix + infix + suffix; 
    }

    /// <summary>
    /// Sort rank from SampleResults: active Positive 1, Presumed 2, Pending 3, any inactive one of
    /// those 4, Negative 5, Discounted 6, and 0 for empty or unknown results. Example: Presumed No
    /// Access has results "Presumed" but is inactive, so it gets 4. This relies on SetActive having
    /// run first.
    /// </summary>
    private void SetSortOrder(Asbestos asbestos)
    {
      switch (asbestos.SampleResults)
      {
      case "Positive":   asbestos.SortOrder = asbestos.Active ? 1 : 4; break;
      case "Presumed":   asbestos.SortOrder = asbestos.Active ? 2 : 4; break;
      case "Pending":    asbestos.SortOrder = asbestos.Active ? 3 : 4; break;
      case "Negative":   asbestos.SortOrder = 5; break;
      case "Discounted": asbestos.SortOrder = 6; break;
      default:
        asbestos.SortOrder = 0;
        break;
      }
    }

    /// <summary>
    /// Active is false for the no-material types and for Negative results. Otherwise ActionTaken is
    /// matched against ActionList ignoring case, and that item's Value, converted to boolean,
    /// decides. No match, or the exact text "None", leaves the record active. Example: ActionTaken
    /// "" after SampleResults_Changed matches nothing, so Active becomes true.
    /// </summary>
    private void SetActive(Asbestos asbestos, Common.SQLServer server)
    {
      if (asbestos.SampleType == "Discounted"
        || asbestos.SampleType == "No Suspect Material"
        || asbestos.SampleType == "Presumed No Access"
        || asbestos.SampleResults == "Negative")
      {
        asbestos.Active = false;
        return;
      }

      int actionIndex = -1;

      for (int i = 0; i < ActionList.Count; i++)
      {
        // ActionTaken must be non-null whenever ActionList has items, because ToLowerInvariant is
        // called on it.
        if (asbestos.ActionTaken.ToLowerInvariant() == this.ActionList[i].Text.ToLowerInvariant())
        {
          actionIndex = i;
          break;
        }
      }

      if (actionIndex < 0 || asbestos.ActionTaken == "None")
      {
        asbestos.Active = true;
      }
      else
      {
        asbestos.Active = Common.ConvertAdapter.ToBoolean(ActionList[actionIndex].Value);
      }
    }

    /// <summary>
    /// Unit costs and UOM come from the product details looked up by MADescription1. An empty
    /// product type or a no-material type gives zero costs and UOM "Not Applicable" without a
    /// database call.
    /// </summary>
    private void SetProductDetails(Asbestos asbestos, Common.SQLServer server)
    {
      if (String.IsNullOrEmpty(asbestos.MADescription1)
        || (asbestos.SampleType == "Discounted" || asbestos.SampleType == "No Suspect Material" || asbestos.SampleType == "Presumed No Access"))
      {
        asbestos.UnitCostEstimatedMinimum = 0;
        asbestos.UnitCostEstimatedMaximum = 0;
        asbestos.UOM = "Not Applicable";
      }
      else
      {
        AsbestosDao.ProductDetails pd = new AsbestosDao().GetProductDetails(asbestos.MADescription1, server);
        asbestos.UnitCostEstimatedMinimum = pd.MinimumCost;
        asbestos.UnitCostEstimatedMaximum = pd.MaximumCost;
        asbestos.UOM = pd.Uom;
      }
    }

    /// <summary>
    /// Totals are Quantity times the unit costs, except for Negative results, which cost 0.
    /// Example: Quantity 12 with unit costs 5 to 8 gives totals of 60 to 96. This must run after
    /// SetProductDetails so the unit costs are current.
    /// </summary>
    private void CalculateTotalCosts(Asbestos asbestos)
    {
      if (asbestos.SampleResults == "Negative")
      {
        asbestos.TotalCostEstimatedMaximum = 0;
        asbestos.TotalCostEstimatedMinimum = 0;
      }
      else
      {
        asbestos.TotalCostEstimatedMaximum = asbestos.Quantity * asbestos.UnitCostEstimatedMaximum;
        asbestos.TotalCostEstimatedMinimum = asbestos.Quantity * asbestos.UnitCostEstimatedMinimum;
      }
    }

    /// <summary>
    /// Inactive records get every score, subtotal and total set to zero and an empty RAFactor.
    /// Active records first look up each description's score in the matching list. MATotal then
    /// sums the four material scores, PATotal adds PAScore1 to three rounded-up group averages,
    /// RATotal adds MATotal and PATotal, and RAFactor bands RATotal.
    /// </summary>
    private void CalculateAsbestosScores(Asbestos asbestos)
    {
      if (!asbestos.Active)
      {
        asbestos.MAScore1 = 0;
        asbestos.MAScore2 = 0;
        asbestos.MAScore3 = 0;
        asbestos.MAScore4 = 0;
        asbestos.PAScore1 = 0;
        asbestos.PAScore2 = 0;
        asbestos.PAScore3 = 0;
        asbestos.PAScore4 = 0;
        asbestos.PAScore5 = 0;
        asbestos.PAScore6 = 0;
        asbestos.PAScore7 = 0;
        asbestos.PAScore8 = 0;
        asbestos.PAScore9 = 0;
        asbestos.MATotal = 0;
        asbestos.PASubTotal2 = 0;
        asbestos.PASubTotal3 = 0;
        asbestos.PASubTotal4 = 0;
        asbestos.PATotal = 0;
        asbestos.RATotal = 0;
        asbestos.RAFactor = String.Empty;
        return;
      }

      // Each lookup throws if a non-empty description is missing from its list, so the lists must
      // match the record's current sample type and results.
      asbestos.MAScore1 = findRiskScore(MADescription1List, asbestos.MADescription1);
      asbestos.MAScore2 = findRiskScore(MADescription2List, asbestos.MADescription2);
      asbestos.MAScore3 = findRiskScore(MADescription3List, asbestos.MADescription3);
      asbestos.MAScore4 = findRiskScore(MADescription4List, asbestos.MADescription4);

      asbestos.PAScore1 = findRiskScore(PADescription1List, asbestos.PADescription1);
      asbestos.PAScore2 = findRiskScore(PADescription2List, asbestos.PADescription2);
      asbestos.PAScore3 = findRiskScore(PADescription3List, asbestos.PADescription3);
      asbestos.PAScore4 = findRiskScore(PADescription4List, asbestos.PADescription4);
      asbestos.PAScore5 = findRiskScore(PADescription5List, asbestos.PADescription5);
      asbestos.PAScore6 = findRiskScore(PADescription6List, asbestos.PADescription6);
      asbestos.PAScore7 = findRiskScore(PADescription7List, asbestos.PADescription7);
      asbestos.PAScore8 = findRiskScore(PADescription8List, asbestos.PADescription8);
      asbestos.PAScore9 = findRiskScore(PADescription9List, asbestos.PADescription9);

      // For a Negative result, the individual scores are kept but every total and subtotal is
      // zeroed and RAFactor is emptied.
      if (asbestos.SampleResults == "Negative")
      {
        asbestos.MATotal = 0;
        asbestos.PASubTotal2 = 0;
        asbestos.PASubTotal3 = 0;
        asbestos.PASubTotal4 = 0; 
        asbestos.PATotal = 0;
        asbestos.RATotal = 0;
        asbestos.RAFactor = String.Empty;
        return;
      }

      // Example: material scores 2, 2, 1, 2 give MATotal 7. PAScore1 is 1, and the groups 1,2,2 →
      // 2, then 1,1,1 → 1, then 1,2 → 2 give PATotal 6. RATotal is 13, which is Medium.
      asbestos.MATotal = asbestos.MAScore1 + asbestos.MAScore2 + asbestos.MAScore3 + asbestos.MAScore4;
      asbestos.PASubTotal2 = calculatePASubTotal2(asbestos);
      asbestos.PASubTotal3 = calculatePASubTotal3(asbestos);
      asbestos.PASubTotal4 = calculatePASubTotal4(asbestos);
      asbestos.PATotal = asbestos.PAScore1 + asbestos.PASubTotal2 + asbestos.PASubTotal3 + asbestos.PASubTotal4;
      asbestos.RATotal = asbestos.MATotal + asbestos.PATotal;
      asbestos.RAFactor = calculateRAFactor(asbestos.RATotal);
    }

    /// <summary>
    /// Summarises the stored records of a property without recomputing them, so it reflects the
    /// values last saved. Every record adds to TotalCount and to both cost totals, discounted ones
    /// included.
    /// </summary>
    public Summary CalculateSummary(int propertyCode, Common.SQLServer server)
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
      summary.TotalEstimatedMinCost = 0;
      summary.TotalEstimatedMaxCost = 0;

      AsbestosDao dao = new AsbestosDao();
      List<Asbestos> asbestosList = dao.SelectAllUnderProperty(propertyCode, server);

      foreach (Asbestos asbestos in asbestosList)
      {
        summary.TotalCount += 1;
        summary.TotalEstimatedMinCost += asbestos.TotalCostEstimatedMinimum;
        summary.TotalEstimatedMaxCost += asbestos.TotalCostEstimatedMaximum;

        // No-material types count as discounted whatever their SampleResults. The rest are counted
        // by result, with inactive Positive, Presumed and Pending records counted as removed
        // instead. Other results, such as empty, add only to the totals.
        if (asbestos.SampleType == "Discounted"
            || asbestos.SampleType == "No Suspect Material"
            || asbestos.SampleType == "Presumed No Access")
        {
          summary.DiscountedCount += 1;
        }
        else
        {
          switch (asbestos.SampleResults)
          {
            case "Positive": if (asbestos.Active) { summary.PositiveCount += 1; } else { summary.RemovedCount += 1; } break;
            case "Presumed": summary.PresumedCount += asbestos.Active ? 1 : 0; summary.RemovedCount += !asbestos.Active ? 1 : 0; break;
            case "Pending": summary.PendingCount += asbestos.Active ? 1 : 0; summary.RemovedCount += !asbestos.Active ? 1 : 0; break;
            case "Negative": summary.NegativeCount += 1; break;
          }
        }

        // Both "Very High" and "V High" count as very high, though calculateRAFactor produces only
        // "V High". An empty RAFactor, as set for inactive records, falls into no band.
        switch (asbestos.RAFactor)
        {
          case "Low": summary.LowCount += 1; break;
          case "Medium": summary.MediumCount += 1; break;
          case "High": summary.HighCount += 1; break;
          case "Very High":
          case "V High": summary.VeryHighCount += 1; break;
        }
      }

      return summary;
    }

    /// <summary>
    /// Display label that overrides SampleType based on ActionTaken, using exact, case-sensitive
    /// matches. "Remove" shows as Removed, and the two encapsulation actions show as Encapsulated.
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

    #endregion

    #region Hjelpefunksjoner

    /// <summary>
    /// Maps field names to the labels used in validation messages. Score fields share their
    /// description's label, and unknown names are returned unchanged.
    /// </summary>
    public string GetHumanFieldDescription(string fieldName)
    {
      switch (fieldName)
      {
      case "ActionRequired": return "Action Required";
      case "ActionTaken": return "Action Taken";
      case "Active": return "Active";
      case "AsbestosHeaderCode": return "AsbestosHeaderCode";
      case "AssessmentDate": return "Assessment Date";
      case "Comments": return "Comments";
      case "ConsultantName": return "Consultant Name";
      case "DrawingFilename": return "Drawing Filename";
      case "ElementType": return "Element Type";
      case "LastReviewDate": return "Last Review Date";
      case "LicencedWork": return "Licenced Work";
      case "LicencedWorkCostFactor": return "LicencedWorkCostFactor";
      case "Location1": return "Location 1";
      case "Location2": return "Location 2";
      case "MADescription1": return "Product Type";
      case "MADescription2": return "Condition";
      case "MADescription3": return "Surface Treatment";
      case "MADescription4": return "Asbestos Type";
      case "MAScore1": return "Product Type Score";
      case "MAScore2": return "Condition Score";
      case "MAScore3": return "Surface Treatment Score";
      case "MAScore4": return "Asbestos Type Score";
      case "MATotal": return "Material Assessment Score";
      case "NextReviewDate": return "Next Review Date";
      case "PADescription1": return "Occupant Activity";
      case "PADescription2": return "Location";
      case "PADescription3": return "Accessibility";
      case "PADescription4": return "Amount";
      case "PADescription5": return "Number of Occupants";
      case "PADescription6": return "Frequency of Use";
      case "PADescription7": return "Average Time of Use";
      case "PADescription8": return "Type of Maintenance";
      case "PADescription9": return "Freq of Maintenance";
      case "PAScore1": return "Occupant Activity";
      case "PAScore2": return "Location";
      case "PAScore3": return "Accessibility";
      case "PAScore4": return "Amount";
      case "PAScore5": return "Number of Occupants";
      case "PAScore6": return "Frequency of Use";
      case "PAScore7": return "Average Time of Use";
      case "PAScore8": return "Type of Maintenance";
      case "PAScore9": return "Freq of Maintenance";
      case "PASubTotal2": return "Likelihood of Disturbance Score";
      case "PASubTotal3": return "Human Exposure Potential Score";
      case "PASubTotal4": return "Maintenance Activity Score";
      case "PATotal": return "Priority Assessment Score";
      case "PhotographFilename": return "Photo Filename";
      case "PhotographPortrait": return "PhotographPortrait";
      case "Quantity": return "Quantity";
      case "RAFactor": return "Risk Factor";
      case "RATotal": return "Risk Assessment Score";
      case "SampleID": return "Sample ID";
      case "SampleNumber": return "SampleNumber";
      case "SampleResults": return "Laboratory Results";
      case "SampleType": return "Sample Type";
      case "SortOrder": return "SortOrder";
      case "SurveyorName": return "Surveyor Name";
      case "SurveyType": return "Survey Type";
      case "TotalCostEstimatedMaximum": return "Total Cost Max";
      case "TotalCostEstimatedMinimum": return "Total Cost Min";
      case "UnitCostEstimatedMaximum": return "Unit Cost Max";
      case "UnitCostEstimatedMinimum": return "Unit Cost Min";
      case "UOM": return "UOM";
      case "Updated": return "Updated";
      default: return fieldName;
      }
    }

    /// <summary>
    /// Results allowed for each sample type; an unknown or empty type gives an empty list. Presumed
    /// No Access offers only "Presumed", and both Discounted and No Suspect Material offer only
    /// "Discounted", matching what SampleType_Changed writes.
    /// </summary>
    private List<Common.ListItem> GetSampleResultsList(Asbestos asbestos)
    {
      List<Common.ListItem> sampleResultsList = new List<Common.ListItem>();

      switch (asbestos.SampleType)
      {
        case "Sampled": 
          sampleResultsList.Add(new Common.ListItem("Pending", "Pending"));
          sampleResultsList.Add(new Common.ListItem("Positive", "Positive"));
          sampleResultsList.Add(new Common.ListItem("Negative", "Negative"));
          break;
        case "Presumed":
          sampleResultsList.Add(new Common.ListItem("Presumed", "Presumed"));
          sampleResultsList.Add(new Common.ListItem("Positive", "Positive"));
          sampleResultsList.Add(new Common.ListItem("Negative", "Negative"));
          break;
        case "Presumed No Access":
          sampleResultsList.Add(new Common.ListItem("Presumed", "Presumed"));
          break;
        case "Discounted":
        case "No Suspect Material":
          sampleResultsList.Add(new Common.ListItem("Discounted", "Discounted"));
          break;
      }
      return sampleResultsList;
    }

    /// <summary>
    /// Returns 0 for a null or empty description. Otherwise it returns the integer Value of the
    /// first item whose Text matches ignoring case. A non-empty description with no match throws.
    /// </summary>
    private int findRiskScore(List<Common.ListItem> riskList, string description)
    {
      if (String.IsNullOrEmpty(description))
      {
        return 0;
      }

      foreach (Common.ListItem li in riskList)
      {
        if (li.Text.ToLowerInvariant() == description.ToLowerInvariant()) return Convert.ToInt32(li.Value);
      }
      throw new Exception("Invalid Description " + description);
    }

    /// <summary>
    /// Rounded-up average of PAScore2 to PAScore4; a sum of zero or less gives 0. Example: a sum of
    /// 7 gives floor(7/3) = 2, plus 1 for the remainder, so 3. A sum of 6 gives exactly 2.
    /// </summary>
    private int calculatePASubTotal2(Asbestos asbestos)
    {
      int toAdd = 0;
      double total = asbestos.PAScore2 + asbestos.PAScore3 + asbestos.PAScore4;
      if (total <= 0) return 0;
      if ((total % 3) > 0) { toAdd = 1; } else { toAdd = 0; }

      return (int)Math.Floor(total / 3) + toAdd;
    }

    /// <summary>
    /// The same rounded-up average over PAScore5 to PAScore7. Example: a sum of 4 gives 1 plus 1,
    /// so 2.
    /// </summary>
    private int calculatePASubTotal3(Asbestos asbestos)
    {
      int toAdd = 0;
      double total = asbestos.PAScore5 + asbestos.PAScore6 + asbestos.PAScore7;
      if (total <= 0) return 0;
      if ((total % 3) > 0) { toAdd = 1; } else { toAdd = 0; }

      return (int)Math.Floor(total / 3) + toAdd;
    }

    /// <summary>
    /// Rounded-up average of PAScore8 and PAScore9. Example: a sum of 3 gives floor(1.5) = 1, plus
    /// 1 for the remainder, so 2.
    /// </summary>
    private int calculatePASubTotal4(Asbestos asbestos)
    {
      int toAdd = 0;
      double total = asbestos.PAScore8 + asbestos.PAScore9;
      if (total <= 0) return 0;
      if ((total % 2) > 0) { toAdd = 1; } else { toAdd = 0; }

      return (int)Math.Floor(total / 2) + toAdd;
    }

    /// <summary>
    /// Bands: below 8 is Low, 8–13 Medium, 14–19 High, and 20 or more "V High". Example: 13 gives
    /// Medium and 14 gives High.
    /// </summary>
    private string calculateRAFactor(int raTotal)
    {
      if (raTotal < 8) return "Low";
      if (raTotal >= 8 && raTotal < 14) return "Medium";
      if (raTotal >= 14 && raTotal < 20) return "High";
      if (raTotal >= 20) return "V High";

      throw new Exception("Invalid RATotal Value");
    }

    /// <summary>
    /// A stored "3", or the new text in any casing, maps to Demolition and Refurbishment. Every
    /// other value, including "Management" itself, maps to Management. A null value throws when
    /// ToLowerInvariant is called.
    /// </summary>
    private string BackwardCompatibleSurveyType(string SurveyType)
    {
      string s = "Management";
      // This method improves compatiblity with stored Asbestos records
      if (SurveyType == "3" || SurveyType.ToLowerInvariant() == "demolition and refurbishment")
      {
        s = "Demolition and Refurbishment";
      }
      return s;
    }

    /// <summary>
    /// Active is checked before the result, so an inactive Positive record is green. Active
    /// Presumed or Positive results are red, and everything else is black.
    /// </summary>
    public Color GetDisplayColour(Asbestos asbestos)
    {
      Color color;
      if (!asbestos.Active)
      {
        color = Color.Green;
      }
      else if (asbestos.SampleResults == "Presumed" || asbestos.SampleResults == "Positive")
      {
        color = Color.Red;
      }
      else
      {
        color = Color.Black;
      }
      return color;
    }

    #endregion
  }
}
