/*
 * Supplies the water measure descriptions to the FormLookupList base. The groups are the group
 * descriptions, the items are the measures of one group, and add, edit and delete go straight to
 * the database through the lookup DAO. Each call creates its own SQL server object and passes it
 * to the DAO.
 */
using System.Collections;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>The water risk measure descriptions of each measure group.</summary>
    public class FormSettingsWaterDescription : FormLookupList
    {
        private LookupWaterMeasureDao dao = new LookupWaterMeasureDao();

        public FormSettingsWaterDescription()
        {
            Text = "Water Descriptions";
        }

        protected override IList GetGroups()
        {
            return dao.SelectGroupDescriptions(Utilities.CreateSqlServer());
        }

        protected override IList GetItems(object group)
        {
            return dao.SelectMultipleLookupWaterMeasureByGroupDescription((string)group, Utilities.CreateSqlServer());
        }

        protected override string GetText(object item)
        {
            return ((LookupWaterMeasure)item).Description;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            // Edits work on a clone, so the listed item is not changed before the update. A new
            // row gets the selected group and an empty default priority.
            LookupWaterMeasure row = item == null ? new LookupWaterMeasure() : (LookupWaterMeasure)((LookupWaterMeasure)item).Clone();
            row.Description = text;
            if (item == null)
            {
                row.GroupDescription = (string)group;
                row.DefaultPriority = "";
                dao.CreateLookupWaterMeasure(row, Utilities.CreateSqlServer());
            }
            else
                dao.UpdateLookupWaterMeasure(row, Utilities.CreateSqlServer());
        }

        protected override void DeleteItem(object group, object item)
        {
            dao.DeleteLookupWaterMeasure(((LookupWaterMeasure)item).WaterDescriptionCode, Utilities.CreateSqlServer());
        }
    }
}
