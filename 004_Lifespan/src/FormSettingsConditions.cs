/*
 * Gives FormLookupList two groups, condition codes and priority codes, keyed by their caption
 * strings. Each callback picks the DAO by comparing the group with the Conditions constant, or by
 * the item's runtime type. Anything that is not a condition is therefore handled as a priority.
 * Edits work on a clone of the selected item, and a new item's MenuOrder is one past the current
 * item count.
 */
using System.Collections;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>The condition codes and the priority codes of the maintenance surveys.</summary>
    public class FormSettingsConditions : FormLookupList
    {
        /// <summary>
        /// These strings are both the captions shown in the list and the keys compared in every
        /// callback.
        /// </summary>
        private const string Conditions = "Condition codes";
        private const string Priorities = "Priority codes";

        public FormSettingsConditions()
        {
            Text = "Condition Codes / Priority Codes";
        }

        protected override IList GetGroups()
        {
            return new string[] { Conditions, Priorities };
        }

        protected override IList GetItems(object group)
        {
            // Any group other than Conditions returns priorities.
            if ((string)group == Conditions)
                return new LookupConditionDao().SelectMultipleLookupCondition();
            return new LookupPriorityDao().SelectMultipleLookupPriority();
        }

        protected override string GetText(object item)
        {
            // The runtime type, not the group, decides which text property is read.
            return item is LookupCondition ? ((LookupCondition)item).Condition : ((LookupPriority)item).Priority;
        }

        protected override void SaveItem(object group, object item, string text)
        {
            if ((string)group == Conditions)
            {
                LookupConditionDao dao = new LookupConditionDao();
                // The change is applied to a clone, so the listed object itself is not modified
                // here.
                LookupCondition row = item == null ? new LookupCondition() : (LookupCondition)((LookupCondition)item).Clone();
                row.Condition = text;
                if (item == null)
                {
                    // Places the new row after those shown: with 5 items listed, MenuOrder becomes
                    // 6.
                    row.MenuOrder = (short)(Items.Count + 1);
                    dao.CreateLookupCondition(row);
                }
                else
                    dao.UpdateLookupCondition(row);
            }
            else
            {
                LookupPriorityDao dao = new LookupPriorityDao();
                LookupPriority row = item == null ? new LookupPriority() : (LookupPriority)((LookupPriority)item).Clone();
                row.Priority = text;
                if (item == null)
                {
                    // Same numbering as conditions: one past the current item count.
                    row.MenuOrder = (short)(Items.Count + 1);
                    dao.CreateLookupPriority(row);
                }
                else
                    dao.UpdateLookupPriority(row);
            }
        }

        protected override void DeleteItem(object group, object item)
        {
            // The group argument is ignored; the item's type chooses the DAO and its code key.
            if (item is LookupCondition)
                new LookupConditionDao().DeleteLookupCondition(((LookupCondition)item).ConditionCode);
            else
                new LookupPriorityDao().DeleteLookupPriority(((LookupPriority)item).PriorityCode);
        }
    }
}
