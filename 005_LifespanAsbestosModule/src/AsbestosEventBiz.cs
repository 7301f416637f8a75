/*
 * Handles asbestos event records between callers and the data access objects: loading them,
 * validating an AsbestosEvent, saving or deleting it, and filling an action pick list. Each data
 * call builds a fresh AsbestosEventDao or AsbestosDao and passes along the caller's SQLServer, so
 * the class holds no connection of its own. Its only state is the validator from the last Validate
 * call, which ValidationMessage reads, and the ActionList that PopulateStaticLists fills. Validate
 * must therefore run before ValidationMessage is read, and PopulateStaticLists before ActionList
 * holds any items.
 */
#region Usings
using System;
using System.Collections.Generic;

using Lifespan.Common;
using Lifespan.Common.Validation;
#endregion

namespace Lifespan.AsbestosModule
{
    public class AsbestosEventBiz
    {
        #region Fields

        /// <summary>
        /// Null until Validate runs, and each Validate call replaces it. Reading ValidationMessage
        /// before any Validate call throws NullReferenceException.
        /// </summary>
        private Validator validator;
        /// <summary>
        /// Starts empty, and PopulateStaticLists replaces it wholesale rather than appending to it.
        /// </summary>
        public List<ListItem> ActionList = new List<ListItem>();

        #endregion

        #region Methods

        #region Public
        public List<AsbestosEvent> LoadAllUnderAssessment(int asbestosHeaderCode, SQLServer server)
        {
            AsbestosEventDao asbestosEventDao = new AsbestosEventDao();

            return asbestosEventDao.SelectAllUnderAssessment(asbestosHeaderCode, server);
        }

        public AsbestosEvent Load(int asbestosDataCode, SQLServer server)
        {
            AsbestosEventDao asbestosEventBiz = new AsbestosEventDao();

            return asbestosEventBiz.Select(asbestosDataCode, server);
        }

        public bool Validate(AsbestosEvent asbestosEventIn)
        {
            // A new validator is built on each call, so rules from earlier calls don't pile up.
            // Each rule is labelled through GetHumanFieldDescription, so messages show readable
            // field names.
            validator = new Validator();
            validator.AddRule(new ValidationRule(asbestosEventIn.ActionRequired, true, InputType.TextBox, GetHumanFieldDescription("ActionRequired"), 50));
            validator.AddRule(new ValidationRule(asbestosEventIn.AsbestosDataCode, false, InputType.Numeric, GetHumanFieldDescription("AsbestosDataCode"), 9));
            validator.AddRule(new ValidationRule(asbestosEventIn.AsbestosHeaderCode, false, InputType.Numeric, GetHumanFieldDescription("AsbestosHeaderCode"), 9));
            validator.AddRule(new ValidationRule(asbestosEventIn.AsbestosSummaryCode, false, InputType.Numeric, GetHumanFieldDescription("AsbestosSummaryCode"), 9));
            validator.AddRule(new ValidationRule(asbestosEventIn.Comments, true, InputType.TextBox, GetHumanFieldDescription("Comments"), 1073741823));
            validator.AddRule(new ValidationRule(asbestosEventIn.ConsultantName, true, InputType.TextBox, GetHumanFieldDescription("ConsultantName"), 50));
            validator.AddRule(new ValidationRule(asbestosEventIn.PropertyCode, false, InputType.Numeric, GetHumanFieldDescription("PropertyCode"), 9));
            validator.AddRule(new ValidationRule(asbestosEventIn.ReviewDate, true, InputType.TextBox, GetHumanFieldDescription("ReviewDate"), 19));
            validator.AddRule(new ValidationRule(asbestosEventIn.SurveyorName, true, InputType.TextBox, GetHumanFieldDescription("SurveyorName"), 50));

            return validator.Validate();
        }

        public string ValidationMessage
        {
            get { return validator.ValidationMessage.ToString(); }
        }

        public void Save(AsbestosEvent asbestosEventIn, EditMode editMode, SQLServer server)
        {
            AsbestosDao asbestosDao = new AsbestosDao();
            AsbestosEventDao asbestosEventDao = new AsbestosEventDao();

            // The summary code is always looked up from the event's property before either create
            // or update, and it overwrites whatever the caller had set.
            asbestosEventIn.AsbestosSummaryCode = asbestosDao.GetAsbestosSummaryCode(asbestosEventIn.PropertyCode, server).Value;

            // Any mode other than Create goes to Update.
            if (editMode == EditMode.Create)
            {
                asbestosEventDao.Create(asbestosEventIn, server);
            }
            else
            {
                asbestosEventDao.Update(asbestosEventIn, server);
            }
        }

        public void Remove(int asbestosDataCode, SQLServer server)
        {
            AsbestosEventDao asbestosEventDao = new AsbestosEventDao();
            asbestosEventDao.Delete(asbestosDataCode, server);
        }

        public void PopulateStaticLists(SQLServer server)
        {
            AsbestosDao asbestosDao = new AsbestosDao();

            ActionList = asbestosDao.GetActionList(server);
        }

        #endregion

        #region Field Descriptions

        /// <summary>
        /// Names without a case are returned unchanged, so an unknown field still gets a label;
        /// several of the cases also map a name to itself.
        /// </summary>
        public string GetHumanFieldDescription(string fieldName)
        {
            switch(fieldName)
            {
                case "ActionRequired":
                    return "Action Required";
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
                case "ReviewDate":
                    // ReviewDate is shown to users simply as Date.
                    return "Date";
                case "SurveyorName":
                    return "Surveyor Name";
                default:
                    return fieldName;
            }
        }

        #endregion

        #endregion
    }
}
