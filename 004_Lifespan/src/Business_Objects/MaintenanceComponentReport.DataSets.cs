namespace Lifespan.Business_Objects
{
    public partial class MaintenanceComponentReport
    {
        /// <summary>
        /// The datasets this report names in its SQL, with their table name (FriendlyName), the
        /// name the query refers to them by (Alias) and the FROM-clause form (FromSQLTable); each
        /// converts to the DataDictionary dataset it stands for.
        /// </summary>
        private class LifespanDataSets
        {
            public static readonly LifespanDataSets PropertyAddress = new LifespanDataSets(DataDictionary.LifespanDataSets.PropertyAddress, "Surveys - Properties");
            public static readonly LifespanDataSets PropertyAttributes = new LifespanDataSets(DataDictionary.LifespanDataSets.PropertyAttributes, "Surveys - Property Attributes");
            public static readonly LifespanDataSets PlannedMaintenanceData = new LifespanDataSets(DataDictionary.LifespanDataSets.PlannedMaintenanceData, "Surveys - Maintenance - Data");
            public static readonly LifespanDataSets PlannedMaintenanceHeader = new LifespanDataSets(DataDictionary.LifespanDataSets.PlannedMaintenance, "Surveys - Maintenance - Header");

            private readonly DataDictionary.LifespanDataSets DataSet;
            public readonly string FriendlyName;

            private LifespanDataSets(DataDictionary.LifespanDataSets DataSet, string FriendlyName)
            {
                this.DataSet = DataSet;
                this.FriendlyName = FriendlyName;
            }

            public string Alias { get { return "[" + FriendlyName + "]"; } }
            public string FromSQLTable { get { return Alias; } }

            public static implicit operator DataDictionary.LifespanDataSets(LifespanDataSets d)
            {
                return d.DataSet;
            }
        }
    }
}
