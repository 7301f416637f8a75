/*
 * Builds a two-level lookup editor on FormLookupList. The group list interleaves each survey type
 * with its own collections, so choosing a type edits that type's collections and choosing an
 * indented collection edits its components. The overrides decide what to load, show, save or
 * delete from the runtime class of the group or item (RatesType, RatesGroup or RatesItem). Each
 * call opens a fresh DAO, so nothing read from the database is kept between calls.
 */
using System.Collections;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The schedule of rates' collections (rates groups) of each survey type, and the components
    /// (rates items) of each collection: picking a survey type lists its collections, picking a
    /// collection lists its components.
    /// </summary>
    public class FormRatesCollectionsComponents : FormLookupList
    {
        public FormRatesCollectionsComponents()
        {
            Text = "Collections / Component Descriptions";
        }

        protected override IList GetGroups()
        {
            ArrayList groups = new ArrayList();
            RatesGroupDao groupDao = new RatesGroupDao();
            foreach (RatesType type in new RatesTypeDao().SelectMultipleRatesType())
            {
                groups.Add(type);
                // The collections follow their type straight away, so the list runs type 1, its
                // collections, type 2, its collections, and so on; GetGroupText tells the two
                // kinds apart.
                groups.AddRange(groupDao.SelectMultipleRatesGroup(type.RatesTypeCode));
            }
            return groups;
        }

        protected override string GetGroupText(object group)
        {
            if (group is RatesType)
                return ((RatesType)group).Type + " (collections)";
            // The four leading spaces indent each collection under the type listed just above it.
            return "    " + ((RatesGroup)group).Group + " (components)";
        }

        protected override IList GetItems(object group)
        {
            if (group is RatesType)
                return new RatesGroupDao().SelectMultipleRatesGroup(((RatesType)group).RatesTypeCode);
            if (group is RatesGroup)
                return new RatesItemDao().SelectMultipleRatesItem(((RatesGroup)group).RatesGroupCode);
            // Any group that is neither a type nor a collection has no items to list.
            return null;
        }

        protected override string GetText(object item)
        {
            // Under a type the items are collections, and under a collection they are components,
            // so any item that is not a RatesGroup is read as a RatesItem.
            return item is RatesGroup ? ((RatesGroup)item).Group : ((RatesItem)item).Item;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            if (group is RatesType)
            {
                RatesGroupDao dao = new RatesGroupDao();
                // A null item means a new row; otherwise the listed object itself is edited and
                // written back.
                RatesGroup row = item == null ? new RatesGroup() : (RatesGroup)item;
                row.Group = text;
                // The parent code is set on update as well as on create, tying the row to the
                // selected type.
                row.RatesTypeCode = ((RatesType)group).RatesTypeCode;
                if (item == null)
                    dao.CreateRatesGroup(row);
                else
                    dao.UpdateRatesGroup(row);
            }
            else
            {
                RatesItemDao dao = new RatesItemDao();
                RatesItem row = item == null ? new RatesItem() : (RatesItem)item;
                row.Item = text;
                row.RatesGroupCode = ((RatesGroup)group).RatesGroupCode;
                if (item == null)
                    dao.CreateRatesItem(row);
                else
                    dao.UpdateRatesItem(row);
            }
        }

        protected override void DeleteItem(object group, object item)
        {
            // The kind of row to delete is chosen from the item's class, not from the group.
            if (item is RatesGroup)
                new RatesGroupDao().DeleteRatesGroup(((RatesGroup)item).RatesGroupCode);
            else
                new RatesItemDao().DeleteRatesItem(((RatesItem)item).RatesItemCode);
        }
    }
}
