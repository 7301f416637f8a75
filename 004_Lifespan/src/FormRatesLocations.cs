/*
 * Edits the location descriptions (maintenance groups) of each collection. The group list pairs
 * every collection with its survey type, both for display and to give the collection code. Items
 * come from, and are written through, the one MaintenanceGroupDao kept in a field. Each call
 * passes it a new SQL Server connection from Utilities.
 */
using System.Collections;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The location descriptions (maintenance groups) of each collection of the schedule of rates.
    /// </summary>
    public class FormRatesLocations : FormLookupList
    {
        private MaintenanceGroupDao dao = new MaintenanceGroupDao();

        public FormRatesLocations()
        {
            Text = "Location Descriptions";
        }

        protected override IList GetGroups()
        {
            ArrayList groups = new ArrayList();
            RatesGroupDao groupDao = new RatesGroupDao();
            foreach (RatesType type in new RatesTypeDao().SelectMultipleRatesType())
                foreach (RatesGroup group in groupDao.SelectMultipleRatesGroup(type.RatesTypeCode))
                    groups.Add(new object[] { type, group });
            return groups;
        }

        protected override string GetGroupText(object group)
        {
            object[] pair = (object[])group;
            return ((RatesType)pair[0]).Type + " - " + ((RatesGroup)pair[1]).Group;
        }

        protected override IList GetItems(object group)
        {
            return dao.SelectMultipleMaintenanceGroup(((RatesGroup)((object[])group)[1]).RatesGroupCode, Utilities.CreateSqlServer());
        }

        protected override string GetText(object item)
        {
            return ((Maintenance_Group)item).MaintenanceGroup;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            // An existing row is cloned and the copy is edited, so the listed object is not
            // changed by the save itself.
            Maintenance_Group row = item == null ? new Maintenance_Group() : (Maintenance_Group)((Maintenance_Group)item).Clone();
            row.MaintenanceGroup = text;
            if (item == null)
            {
                // Only a new row needs its collection set. A clone keeps the code of the row it
                // came from.
                row.RatesGroupCode = ((RatesGroup)((object[])group)[1]).RatesGroupCode;
                dao.CreateMaintenanceGroup(row, Utilities.CreateSqlServer());
            }
            else
                dao.UpdateMaintenanceGroup(row, Utilities.CreateSqlServer());
        }

        protected override void DeleteItem(object group, object item)
        {
            dao.DeleteMaintenanceGroup(((Maintenance_Group)item).MaintenanceGroupCode, Utilities.CreateSqlServer());
        }
    }
}
