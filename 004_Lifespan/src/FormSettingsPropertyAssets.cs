/*
 * Edits the names in one property asset level's lookup, chosen by LoadFormData. Each hook ignores
 * its group argument and calls AddressDao with the stored level and the result of a fresh
 * Utilities.CreateSqlServer() call. Reading, creating, renaming and deleting therefore all act on
 * that one level.
 */
using System.Collections;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The names of one property asset level (district, estate, block, archetype or one of the
    /// four analysis codes), kept in its lookup table through AddressDao.
    /// </summary>
    public class FormSettingsPropertyAssets : FormLookupList
    {
        /// <summary>
        /// Set by LoadFormData, and every DAO call below passes it to pick the level, so it is to
        /// be set before the list is used.
        /// </summary>
        private Utilities.LocationDescription location;
        private AddressDao dao = new AddressDao();

        public void LoadFormData(Utilities.LocationDescription LocationIn)
        {
            location = LocationIn;
            Text = "Property Assets - " + LocationIn;
        }

        protected override IList GetItems(object group)
        {
            return dao.SelectMultipleLocationCategory(location, Utilities.CreateSqlServer());
        }

        protected override string GetText(object item)
        {
            return ((LocationCategory)item).Name;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            // A new category gets only its name here. An edit renames what Clone returns and
            // passes that to the update.
            if (item == null)
            {
                LocationCategory category = new LocationCategory();
                category.Name = text;
                dao.CreateLocationCategory(location, category, Utilities.CreateSqlServer());
            }
            else
            {
                LocationCategory category = (LocationCategory)((LocationCategory)item).Clone();
                category.Name = text;
                dao.UpdateLocationCategory(location, category, Utilities.CreateSqlServer());
            }
        }

        protected override void DeleteItem(object group, object item)
        {
            // Deletes by the item's Code within the stored level.
            dao.DeleteLocationCategory(location, ((LocationCategory)item).Code, Utilities.CreateSqlServer());
        }
    }
}
