/*
 * Edits attributes and their value lists through the FormLookupList hooks. GetGroups puts a fixed
 * text entry first, then the attributes the DAO returns. A group that is a LookupPropertyAttribute
 * selects that attribute's values, and any other group selects the attribute list itself. SaveItem
 * and DeleteItem send each row to LookupPropertyValueDao or LookupPropertyAttributeDao along the
 * same split.
 */
using System.Collections;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The property attributes, and the values of each attribute that has a value list: the first
    /// entry of the picker lists the attributes, each further entry the values of one.
    /// </summary>
    public class FormSettingsPropertyAttributes : FormLookupList
    {
        private const string AllAttributes = "(Attributes)";

        public FormSettingsPropertyAttributes()
        {
            Text = "Property Attributes";
        }

        protected override IList GetGroups()
        {
            ArrayList groups = new ArrayList();
            groups.Add(AllAttributes);
            groups.AddRange(new LookupPropertyAttributeDao().SelectMultipleLookupPropertyAttribute());
            return groups;
        }

        protected override string GetGroupText(object group)
        {
            // Attributes show their name; the fixed entry shows its own text.
            return group is LookupPropertyAttribute ? ((LookupPropertyAttribute)group).Attribute : group.ToString();
        }

        protected override IList GetItems(object group)
        {
            if (group is LookupPropertyAttribute)
                return new LookupPropertyValueDao().SelectMultipleLookupPropertyValue(((LookupPropertyAttribute)group).AttributeCode);
            // The fixed entry, or any group that is not an attribute, lists the attributes.
            return new LookupPropertyAttributeDao().SelectMultipleLookupPropertyAttribute();
        }

        protected override string GetText(object item)
        {
            // Picks the name by the item's type, so one method serves both lists.
            return item is LookupPropertyAttribute ? ((LookupPropertyAttribute)item).Attribute : ((LookupPropertyValue)item).Value;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            if (group is LookupPropertyAttribute)
            {
                LookupPropertyValueDao dao = new LookupPropertyValueDao();
                // Unlike the element form, an edit changes the listed item object itself before
                // the update is sent.
                LookupPropertyValue row = item == null ? new LookupPropertyValue() : (LookupPropertyValue)item;
                row.Value = text;
                if (item == null)
                {
                    // Only a new value is tied to the group's attribute and given a menu order one
                    // past the current count: with 3 values listed, it gets 4. An edited value
                    // keeps its attribute code and order.
                    row.AttributeCode = ((LookupPropertyAttribute)group).AttributeCode;
                    row.MenuOrder = (short)(Items.Count + 1);
                    dao.CreateLookupPropertyValue(row);
                }
                else
                    dao.UpdateLookupPropertyValue(row);
            }
            else
            {
                LookupPropertyAttributeDao dao = new LookupPropertyAttributeDao();
                LookupPropertyAttribute row = item == null ? new LookupPropertyAttribute() : (LookupPropertyAttribute)item;
                row.Attribute = text;
                if (item == null)
                {
                    row.MenuOrder = (short)(Items.Count + 1);
                    dao.CreateLookupPropertyAttribute(row);
                }
                else
                    dao.UpdateLookupPropertyAttribute(row);
            }
        }

        protected override void DeleteItem(object group, object item)
        {
            // Branches on the item's type, so the group argument is not read: an attribute is
            // deleted by AttributeCode, a value by ValueCode.
            if (item is LookupPropertyAttribute)
                new LookupPropertyAttributeDao().DeleteLookupPropertyAttribute(((LookupPropertyAttribute)item).AttributeCode);
            else
                new LookupPropertyValueDao().DeleteLookupPropertyValue(((LookupPropertyValue)item).ValueCode);
        }
    }
}
