/*
 * Edits a two-level lookup of elements and their sub-elements through the FormLookupList hooks.
 * GetGroups puts a fixed text entry first, then the elements the DAO returns. GetItems and
 * SaveItem branch on the group: the text entry means the element list itself, and a LookupElement
 * means that element's sub-elements. Saves and deletes go straight to LookupElementDao or
 * LookupSubElementDao.
 */
using System.Collections;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The element descriptions, and the sub-element descriptions of each element: the first
    /// entry of the picker lists the elements, each further entry the sub-elements of one.
    /// </summary>
    public class FormSettingsElements : FormLookupList
    {
        private const string AllElements = "(Elements)";

        public FormSettingsElements()
        {
            Text = "Element Descriptions";
        }

        protected override IList GetGroups()
        {
            ArrayList groups = new ArrayList();
            groups.Add(AllElements);
            groups.AddRange(new LookupElementDao().SelectMultipleLookupElement());
            return groups;
        }

        protected override IList GetItems(object group)
        {
            // Any group that is not a LookupElement, here the fixed text entry, falls through to
            // the full element list.
            if (group is LookupElement)
                return new LookupSubElementDao().SelectMultipleLookupSubElement(((LookupElement)group).ElementCode);
            return new LookupElementDao().SelectMultipleLookupElement();
        }

        protected override string GetText(object item)
        {
            // The item's type, not the group, picks the name: elements show ElementName, and
            // anything else is cast as a sub-element.
            return item is LookupElement ? ((LookupElement)item).ElementName : ((LookupSubElement)item).SubelementName;
        }

        protected override string GetGroupText(object group)
        {
            return group is LookupElement ? ((LookupElement)group).ElementName : group.ToString();
        }

        protected override void SaveItem(object group, object item, string text)
        {
            if (group is LookupElement)
            {
                LookupSubElementDao dao = new LookupSubElementDao();
                // New rows start from an empty LookupSubElement, and edits work on what Clone
                // returns. Either way the name comes from the text and the parent code from the
                // group.
                LookupSubElement row = item == null ? new LookupSubElement() : (LookupSubElement)((LookupSubElement)item).Clone();
                row.SubelementName = text;
                row.ElementCode = ((LookupElement)group).ElementCode;
                if (item == null)
                {
                    // Only new rows get a menu order, one past the current item count: with 4
                    // sub-elements listed, the new one gets 5. An edit keeps its stored order.
                    row.MenuOrder = (short)(Items.Count + 1);
                    dao.CreateLookupSubElement(row);
                }
                else
                    dao.UpdateLookupSubElement(row);
            }
            else
            {
                LookupElementDao dao = new LookupElementDao();
                LookupElement row = item == null ? new LookupElement() : (LookupElement)((LookupElement)item).Clone();
                row.ElementName = text;
                if (item == null)
                {
                    row.MenuOrder = (short)(Items.Count + 1);
                    dao.CreateLookupElement(row);
                }
                else
                    dao.UpdateLookupElement(row);
            }
        }

        protected override void DeleteItem(object group, object item)
        {
            // Branches on the item's type, so the group argument is not read.
            if (item is LookupElement)
                new LookupElementDao().DeleteLookupElement(((LookupElement)item).ElementCode);
            else
                new LookupSubElementDao().DeleteLookupSubElement(((LookupSubElement)item).SubelementCode);
        }
    }
}
