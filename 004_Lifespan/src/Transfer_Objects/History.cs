/*
 * Records one history entry for a changed record and builds its before-and-after text by
 * reflection. The public GetChanges methods each pass their two records to one private comparer.
 * That comparer reads every public field and readable, non-indexed property of the record's type,
 * formats both values with the invariant culture and writes only the members whose text differs.
 * Clone goes through a copy constructor that copies all fourteen fields.
 */
using System;
using System.Reflection;
using System.Text;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [History Data]. The GetChanges methods fill OldData and NewData with the
    /// "Name: value" pairs of the members that differ between the record before and after a change
    /// (every set member of the new record when there was none before).
    /// </summary>
    public class History : ICloneable
    {
        public int TableOrder;
        public string TableName;
        public string RecordsetName;
        public string UPRN;
        public string Address;
        public string RecordDescription;
        public DateTime? Date;
        public string LifespanUserName;
        public string NetworkUserName;
        public string NetworkComputerName;
        public string Action;
        public string ProcedureName;
        public string OldData;
        public string NewData;

        public History()
        {
        }

        /// <summary>
        /// o must not be null. Every field is a string, an int or a nullable date, so the copy is
        /// independent of o.
        /// </summary>
        public History(History o)
        {
            this.TableOrder = o.TableOrder;
            this.TableName = o.TableName;
            this.RecordsetName = o.RecordsetName;
            this.UPRN = o.UPRN;
            this.Address = o.Address;
            this.RecordDescription = o.RecordDescription;
            this.Date = o.Date;
            this.LifespanUserName = o.LifespanUserName;
            this.NetworkUserName = o.NetworkUserName;
            this.NetworkComputerName = o.NetworkComputerName;
            this.Action = o.Action;
            this.ProcedureName = o.ProcedureName;
            this.OldData = o.OldData;
            this.NewData = o.NewData;
        }

        public object Clone()
        {
            return new History(this);
        }

        /// <summary>
        /// Each typed wrapper only fixes the argument types for the caller; the comparison is the
        /// same reflection pass whatever the type.
        /// </summary>
        public void GetChangesAddress(Address oldValue, Address newValue) { GetChanges(oldValue, newValue); }
        public void GetChangesAppliance(Appliance oldValue, Appliance newValue) { GetChanges(oldValue, newValue); }
        public void GetChangesAsbestos(Lifespan.AsbestosModule.Asbestos oldValue, Lifespan.AsbestosModule.Asbestos newValue) { GetChanges(oldValue, newValue); }
        public void GetChangesDecentHomes(DecentHomes oldValue, DecentHomes newValue) { GetChanges(oldValue, newValue); }
        public void GetChangesEcohomes(Ecohomes oldValue, Ecohomes newValue) { GetChanges(oldValue, newValue); }
        public void GetChangesMaintenance(MaintenanceHeader oldValue, MaintenanceHeader newValue) { GetChanges(oldValue, newValue); }
        public void GetChangesMaintenance(MaintenanceData oldValue, MaintenanceData newValue) { GetChanges(oldValue, newValue); }
        public void GetChangesWhqs(Whqs oldValue, Whqs newValue) { GetChanges(oldValue, newValue); }
        // The fire, HHSRS and property attribute records are compared member by member like the others.
        public void GetChangesFire(object oldValue, object newValue) { GetChanges(oldValue, newValue); }
        public void GetChangesHhsrs(object oldValue, object newValue) { GetChanges(oldValue, newValue); }
        public void GetChangesPropertyAttribute(object oldValue, object newValue) { GetChanges(oldValue, newValue); }

        private void GetChanges(object oldValue, object newValue)
        {
            StringBuilder before = new StringBuilder();
            StringBuilder after = new StringBuilder();
            // Members are read from the runtime type of newValue, or of oldValue when there is no
            // new record, so both records are expected to be of that type. With both null the loop
            // is skipped, and OldData and NewData become empty strings.
            object sample = newValue ?? oldValue;
            if (sample != null)
            {
                foreach (MemberInfo member in sample.GetType().GetMembers(BindingFlags.Public | BindingFlags.Instance))
                {
                    FieldInfo field = member as FieldInfo;
                    PropertyInfo property = member as PropertyInfo;
                    // Methods, events, nested types, write-only properties and indexers are
                    // skipped; only fields and readable, parameterless properties are compared.
                    if (field == null && (property == null || !property.CanRead || property.GetIndexParameters().Length > 0)) continue;
                    string oldText = oldValue == null ? null : Format(field != null ? field.GetValue(oldValue) : property.GetValue(oldValue, null));
                    string newText = newValue == null ? null : Format(field != null ? field.GetValue(newValue) : property.GetValue(newValue, null));
                    // Members with equal texts are left out. For a new record (oldValue null),
                    // members whose value formats as empty are left out too. For a deleted record
                    // (newValue null), newText is null and never equals oldText, so every member,
                    // empty ones included, goes into OldData.
                    if (oldText == newText || (oldValue == null && String.IsNullOrEmpty(newText))) continue;
                    // Each line is the member name, a colon and the value, ending in a newline.
                    // For example, Rent going from 100 to 120.5 writes "Rent: 100" to OldData and
                    // "Rent: 120.5" to NewData. Lines follow the order in which reflection returns
                    // the members.
                    if (oldValue != null) before.Append(member.Name).Append(": ").Append(oldText).Append(Environment.NewLine);
                    if (newValue != null) after.Append(member.Name).Append(": ").Append(newText).Append(Environment.NewLine);
                }
            }
            this.OldData = before.ToString();
            this.NewData = after.ToString();
        }

        private static string Format(object value)
        {
            // null becomes "", so a member that is null on one side and empty on the other counts
            // as unchanged. The invariant culture keeps numbers and dates formatted the same on
            // every machine; for example, 120.5 is written as "120.5", not "120,5".
            return value == null ? "" : Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture);
        }
    }
}
