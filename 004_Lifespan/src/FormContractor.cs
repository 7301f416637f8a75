/*
 * Gives the FormLookupList base the contractor list. It reads all rows through
 * LookupContractorDao, shows each ContractorName, and creates, renames or deletes rows. The group
 * argument is ignored in every override.
 */
using System.Collections;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>The contractors offered by the survey screens ([Lookup - Contractors]).</summary>
    public class FormContractor : FormLookupList
    {
        private LookupContractorDao dao = new LookupContractorDao();

        public FormContractor()
        {
            Text = "Contractors";
        }

        protected override IList GetItems(object group)
        {
            return dao.SelectMultipleLookupContractor(Utilities.CreateSqlServer());
        }

        protected override string GetText(object item)
        {
            return ((LookupContractor)item).ContractorName;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            // A null item means a new contractor, which goes to Create. Otherwise a clone of the
            // existing row takes the new name and goes to Update.
            LookupContractor row = item == null ? new LookupContractor() : (LookupContractor)((LookupContractor)item).Clone();
            row.ContractorName = text;
            if (item == null)
                dao.CreateLookupContractor(row, Utilities.CreateSqlServer());
            else
                dao.UpdateLookupContractor(row, Utilities.CreateSqlServer());
        }

        protected override void DeleteItem(object group, object item)
        {
            // Deletes by ContractorID. The name text plays no part here.
            dao.DeleteLookupContractor(((LookupContractor)item).ContractorID, Utilities.CreateSqlServer());
        }
    }
}
