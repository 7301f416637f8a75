using System;
using System.Collections;
using System.Collections.Generic;

namespace Lifespan.Business_Objects {
    /// <summary>
    /// This is a class to hold a collection of CustomGroupings.
    /// </summary>
    [Serializable]
    public class CustomGroupingCollection : IList<CustomGrouping> {

        #region IList<CustomGrouping>

        /// <summary>
        /// Backing store for the IList implementation. Add reorders items so every non-artificial
        /// grouping comes before any artificial one, but Insert and the indexer setter write
        /// straight through and can break that order.
        /// </summary>
        private List<CustomGrouping> list = new List<CustomGrouping>();

        #region Default Construcotr

        public CustomGroupingCollection() {
        }

        #endregion

        /// <summary>
        /// Returns the fields that make up the Order By Clause in a human readable form
        /// </summary>
        public string BuildHumanQuery() {
            // An empty collection gives an empty string. Each grouping's text ends with a newline,
            // including the last one.
            string qry = string.Empty;
            for (int c = 0; c < this.Count; c++) {
                qry += this[c].BuildHumanQuery() + Environment.NewLine;

            }
            return qry;
        }

        /// <summary>
        /// Starts to build up the database queries that relate to the grouping fields, this includes the field names, aliases if there are any,
        /// tables that need to be brought into the query are used here not in the BuildDatabaseQueryJoins method
        /// </summary>
        public string BuildDatabaseQueryFieldList() {
            string qry = string.Empty;

            // handle the special case for rates fields which combine two fields together to make on output value
            bool itemCodeFound = false;
            // Tracks whether a RatesHeaderCode grouping has already appeared, so a later
            // RatesItemCode adds nothing of its own.
            bool headerCodeFound = false;

            for (int c = 0; c < Count; c++) {
                // Header and item codes become one output value. If the item code came first, the
                // header contributes only [Lookup - Rates Header].[Material].
                if (this[c].GroupingField.DatabaseFieldName == "RatesHeaderCode") {
                  if (itemCodeFound) {
                        // This literal ends in ", " with no newline. It relies on the later string
                        // building to accept a trailing comma, and it differs from the other
                        // branches.
                        qry += "[Lookup - Rates Header].[Material], ";
                    }
                    else {
                        qry += this[c].BuildDatabaseQuery() + Environment.NewLine;
                    }
                    headerCodeFound = true;
                }
                else if (this[c].GroupingField.DatabaseFieldName == "RatesItemCode") {
                    // If the header code has already been emitted, the item code adds no column.
                    // With header then item, only the header's own query appears. With item then
                    // header, the item query is followed by Material.
                    if (!headerCodeFound) {
                        qry += this[c].BuildDatabaseQuery() + Environment.NewLine;
                    }

                    itemCodeFound = true;
                }
                else {
                    qry += this[c].BuildDatabaseQuery() + Environment.NewLine;
                }
            }

            return qry;
        }

        /// <summary>
        /// Builds up the select list for the Outer Select of the Sql Query, this allows for grouping and rounding values
        /// </summary>
        public string BuildSelectQueryFieldList() {
            string qry = string.Empty;

            for (int c = 0; c < Count; c++) {
                qry += this[c].BuildSelectQuery() + Environment.NewLine;
            }

            return qry;
        }

        /// <summary>
        /// Builds up the grouping columns for the grouping query and the output
        /// </summary>
        public string BuildGroupByQueryFieldList() {
            string qry = string.Empty;

            // handle the special case for rates fields which combine two fields together to make on output value
            bool itemCodeFound = false;
            bool headerCodeFound = false;

            for (int c = 0; c < Count; c++) {
                // Uses the same header/item rule and order as BuildDatabaseQueryFieldList. The two
                // methods must stay in step, or the select and group-by lists will not match.
                if (this[c].GroupingField.DatabaseFieldName == "RatesHeaderCode") {
                    if (itemCodeFound) {
                        qry += "[Lookup - Rates Header].[Material], ";
                    }
                    else {
                        qry += this[c].BuildGroupByQuery() + Environment.NewLine;
                    }
                    headerCodeFound = true;
                }
                else if (this[c].GroupingField.DatabaseFieldName == "RatesItemCode") {
                    if (!headerCodeFound) {
                        qry += this[c].BuildGroupByQuery() + Environment.NewLine;
                    }

                    itemCodeFound = true;
                }
                else {
                    qry += this[c].BuildGroupByQuery() + Environment.NewLine;
                }
            }

            return qry;
        }

        /// <summary>
        /// Builds up the joins in the database query, this is built on fields that might not otherwise be required, but are required
        /// because this field is grouping on that field.  For example a report consist of label value pairs : asbestos risk 1, properties 56
        ///                                                                                                     asbestos risk 2, properties 32
        /// Here grouping is operating on the asbestos table, but in the output is the full name from a join against the lookup table
        /// </summary>
        public string BuildDatabaseQueryJoins(ArrayList TablesJoined) {
            string qry = string.Empty;

            // Used only to ask whether a field belongs to the schedule of rates for the grouping's
            // survey module.
            DataDictionary dd = new DataDictionary();

            // TablesJoined is shared with the caller and changed here. Each table name added
            // prevents a second join to the same table, both within this loop and in later
            // callers.
            foreach (CustomGrouping grouping in this) {
                // an Artificial Grouping won't be linked to a table
                if (!(grouping is ArtificialGrouping)) {
                    if (dd.IsScheduleOfRatesField(grouping.GroupingDataset.SurveyModule, grouping.GroupingField.DatabaseFieldName)) {
                        // The maintenance header is joined to properties only when neither the
                        // header nor the maintenance data table is already in the query.
                        if (!TablesJoined.Contains("Surveys - Maintenance - Header") && !TablesJoined.Contains("Surveys - Maintenance - Data")) {
                            qry += "inner join [Surveys - Maintenance - Header] on [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] ";
                            TablesJoined.Add("Surveys - Maintenance - Header");
                        }

                        // A rates header grouping joins from the grouping's own field to the
                        // header, then to items, then to groups. The order matters because each ON
                        // clause uses the table joined just before it.
                        if (grouping.GroupingField.ForeignRelationship.PrimaryTableName == "Lookup - Rates Header" && grouping.GroupingField.DatabaseFieldName == "RatesHeaderCode") {
                            if (!TablesJoined.Contains("Lookup - Rates Header")) {
                                qry += "INNER JOIN [Lookup - Rates Header] ON [" + grouping.GroupingDataset.DatabaseTableName + "].[" + grouping.GroupingField.DatabaseFieldName + "] = [Lookup - Rates Header].[RatesHeaderCode] ";
                                TablesJoined.Add("Lookup - Rates Header");
                            }
                            if (!TablesJoined.Contains("Lookup - Rates Items")) {
                                qry += "INNER JOIN [Lookup - Rates Items] ON [Lookup - Rates Items].[RatesItemCode] = [Lookup - Rates Header].[RatesItemCode] ";
                                TablesJoined.Add("Lookup - Rates Items");
                            }
                            if (!TablesJoined.Contains("Lookup - Rates Groups")) {
                                qry += "INNER JOIN [Lookup - Rates Groups] ON [Lookup - Rates Items].[RatesGroupCode] = [Lookup - Rates Groups].[RatesGroupCode] ";
                               
                                TablesJoined.Add("Lookup - Rates Groups");
                            }
                        }
                        else if (grouping.GroupingField.ForeignRelationship.PrimaryTableName == "Lookup - Rates Items" && grouping.GroupingField.DatabaseFieldName == "RatesItemCode") {
                            // A rates item grouping reaches the items through RatesHeaderCode on
                            // the dataset table, so it brings in the same header, items and groups
                            // chain.
                            if (!TablesJoined.Contains("Lookup - Rates Header")) {
                                qry += "INNER JOIN [Lookup - Rates Header] ON [" + grouping.GroupingDataset.DatabaseTableName + "].[RatesHeaderCode] = [Lookup - Rates Header].[RatesHeaderCode] ";
                                TablesJoined.Add("Lookup - Rates Header");
                            }
                            if (!TablesJoined.Contains("Lookup - Rates Items")) {
                                qry += "INNER JOIN [Lookup - Rates Items] ON [Lookup - Rates Items].[RatesItemCode] = [Lookup - Rates Header].[RatesItemCode] ";
                                TablesJoined.Add("Lookup - Rates Items");
                            }
                            if (!TablesJoined.Contains("Lookup - Rates Groups")) {
                                qry += "INNER JOIN [Lookup - Rates Groups] ON [Lookup - Rates Items].[RatesGroupCode] = [Lookup - Rates Groups].[RatesGroupCode] ";
                              
                                TablesJoined.Add("Lookup - Rates Groups");
                            }
                        }
                        else if (!TablesJoined.Contains(grouping.GroupingField.ForeignRelationship.PrimaryTableName)) {
                            qry += "INNER JOIN [" + grouping.GroupingField.ForeignRelationship.PrimaryTableName + "] ON [" + grouping.GroupingDataset.DatabaseTableName + "].[" + grouping.GroupingField.DatabaseFieldName + "] = [" + grouping.GroupingField.ForeignRelationship.PrimaryTableName + "].[" + grouping.GroupingField.DatabaseFieldName + "] ";
                            TablesJoined.Add(grouping.GroupingField.ForeignRelationship.PrimaryTableName);
                        }
                    }
                    else if (grouping.GroupingField.IsForeignKey) {
                        if (!TablesJoined.Contains(grouping.GroupingField.ForeignRelationship.PrimaryTableName)) {
                            qry += "INNER JOIN [" + grouping.GroupingField.ForeignRelationship.PrimaryTableName + "] ON [" + grouping.GroupingDataset.DatabaseTableName + "].[" + grouping.GroupingField.DatabaseFieldName + "] = [" + grouping.GroupingField.ForeignRelationship.PrimaryTableName + "].[" + grouping.GroupingField.DatabaseFieldName + "] ";
                            TablesJoined.Add(grouping.GroupingField.ForeignRelationship.PrimaryTableName);
                        }
                    }
                    else {
                        // A plain field joins its own dataset table to properties by PropertyCode.
                        if (!TablesJoined.Contains(grouping.GroupingDataset.DatabaseTableName)) {
                            // Surveys - Properties is the base table of the query. It is recorded
                            // as joined but never joined to itself.
                            if (grouping.GroupingDataset.DatabaseTableName != "Surveys - Properties") {
                                qry += "INNER JOIN [" + grouping.GroupingDataset.DatabaseTableName + "] ON [Surveys - Properties].PropertyCode = [" + grouping.GroupingDataset.DatabaseTableName + "].PropertyCode ";
                            }
                            // Recorded even when no join was written, so that later groupings on
                            // the properties table are skipped.
                            TablesJoined.Add(grouping.GroupingDataset.DatabaseTableName);
                        }
                    }
                }
            }

            return qry;
        }

        /// <summary>
        /// Specifies whether a report has an artificial grouping, artificial groupings are used extensively in calculating summaries of totals (in conjunction with CustomSummary's).
        /// An Artificial Grouping is one created to determine a group, such as the maintenance cycles grouping used in the Planned Maintenance Report.
        /// </summary>
        public bool ContainsArtificialGrouping() {
            foreach (CustomGrouping grouping in this) {
                if (grouping is ArtificialGrouping) {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Used to create a deep clone of this object, used to save custom reports from original templates, so we don't
        /// accidentally damage the templates, that clone can then be modified without the origins being changed
        /// </summary>
        /// <returns>A new instance of CustomGroupingCollection</returns>
        public CustomGroupingCollection Clone() {
            // Each grouping is copied through its own Clone, so changing the copy leaves the
            // template's groupings untouched.
            CustomGroupingCollection clone = new CustomGroupingCollection();

            foreach (CustomGrouping grouping in this) {
                // Goes through Add, so the clone also keeps non-artificial groupings ahead of
                // artificial ones.
                clone.Add(grouping.Clone());
            }

            return clone;
        }

        #region IList<Grouping> Members

        public int IndexOf(CustomGrouping item) {
            return list.IndexOf(item);
        }

        /// <summary>
        /// Inserts at the given position without the ordering check that Add performs.
        /// </summary>
        public void Insert(int index, CustomGrouping item) {
            list.Insert(index, item);
        }

        public void RemoveAt(int index) {
            list.RemoveAt(index);
        }

        public CustomGrouping this[int index] {
            get {
                return list[index];
            }
            set {
                list[index] = value;
            }
        }

        /// <summary>
        /// We need to control the addition of new items into the list, because artificial groupings can't be calculated until after
        /// the rest of the query has completed (they work out the groups from what is in the dataset), and the way the code
        /// creates the sql statement, artificial groupings are always placed after normal groupings, therefore any new normal
        /// groupings have to come before artificial groupings.
        /// </summary>
        public void Add(CustomGrouping item) {
            // new artificial grouping can only go at the end
            if (item is ArtificialGrouping) {
                list.Add(item);
            }
            else {
                bool added = false;
                // new non artificial grouping comes before any artificial groupings
                for (int c = 0; c < this.Count; c++) {
                    if (this[c] is ArtificialGrouping) {
                        list.Insert(c, item);
                        added = true;
                        break;
                    }
                }

                if (!added) {
                    list.Add(item);
                }
            }
        }

        public void Clear() {
            list.Clear();
        }

        public bool Contains(CustomGrouping item) {
            return list.Contains(item);
        }

        public void CopyTo(CustomGrouping[] array, int arrayIndex) {
            list.CopyTo(array, arrayIndex);
        }

        public int Count {
            get {
                return list.Count;
            }
        }

        public bool IsReadOnly {
            get {
                return false;
            }
        }

        public bool Remove(CustomGrouping item) {
            return list.Remove(item);
        }

        #endregion

        #region IEnumerable<Grouping> Members

        public IEnumerator<CustomGrouping> GetEnumerator() {
            return list.GetEnumerator();
        }

        #endregion

        #region IEnumerable Members

        IEnumerator IEnumerable.GetEnumerator() {
            return list.GetEnumerator();
        }

        #endregion

        #endregion




    }
}
