/*
 * Lists and edits the names in the one maintenance category passed to LoadFormData. Every hook
 * ignores its group argument and hands the stored category to LookupCategoryDao with the row.
 * LoadFormData is therefore to be called before the list is used; until then the field holds the
 * enum's default value.
 */
using System.Collections;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>The names of one of the four maintenance categories (LookupCategoryDao).</summary>
    public class FormSettingsMaintenanceCategories : FormLookupList
    {
        private Utilities.MaintenanceCategoryDescription category;
        private LookupCategoryDao dao = new LookupCategoryDao();

        public void LoadFormData(Utilities.MaintenanceCategoryDescription CategoryIn)
        {
            category = CategoryIn;
            Text = "Maintenance Categories - " + CategoryIn;
        }

        protected override IList GetItems(object group)
        {
            return dao.SelectMultipleLookupCategory(category);
        }

        protected override string GetText(object item)
        {
            return ((LookupCategory)item).CategoryName;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            // New rows start empty, and edits work on what Clone returns. No menu order is set
            // here, unlike the element and attribute lists.
            LookupCategory row = item == null ? new LookupCategory() : (LookupCategory)((LookupCategory)item).Clone();
            row.CategoryName = text;
            if (item == null)
                dao.CreateLookupCategory(category, row);
            else
                dao.UpdateLookupCategory(category, row);
        }

        protected override void DeleteItem(object group, object item)
        {
            dao.DeleteLookupCategory(category, ((LookupCategory)item).CategoryCode);
        }
    }
}
