using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Threading;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using static Lifespan.Business_Objects.DataDictionary;

namespace Lifespan
{
    /// <summary>
    /// The current filter of the main property list and the list it gives. GetProperties runs on
    /// a worker thread: it reads the properties that pass the custom and asset filters into
    /// AddressItemArray (Tag = PropertyCode, ticked when the user has selected the property),
    /// reports progress through HumanReadableQuery ("Painting user layout" when done) and starts
    /// the summary figures. The ratings thread fills the ranking column in batches.
    /// </summary>
    public class PropertyListFilter
    {
        public delegate void HumanReadableQueryDelegate(string message);

        public event HumanReadableQueryDelegate HumanReadableQuery;
        public event AddressListStatistics.StatisticsCompleted StatsticsCalculated;
        public event UpdateAddressListCallBackEventHandler UpdateAddressListEvent;
        public event HandleThreadedExceptionEventHandler PropertyRatingsThreadExceptionEvent;

        public ListViewItem[] AddressItemArray = new ListViewItem[0];
        public CustomFilterCollection CustomFilters;
        public FilterAssetTypes CurrentAssetFilter;
        public CustomFilterDesign CurrentCustomFilterDesign;
        public PropertyListQuery buildquery = new PropertyListQuery();
        public bool AutoRank;

        private SQLServer server;
        private Thread ratingsThread;
        private volatile bool stopRatings;
        private PropertyAppraisalBLL appraisal = new PropertyAppraisalBLL();
        private Dictionary<int, PropertyAppraisal> rankingCache = new Dictionary<int, PropertyAppraisal>();

        public PropertyListFilter(SQLServer server, ref ListViewItem[] addressList)
        {
            this.server = server;
            InitialiseFilters();
            // The caller's array and this one are the same list from now on.
            addressList = AddressItemArray;
        }

        /// <summary>Drops every filter: no custom filters, the default asset types, a new design.</summary>
        public void InitialiseFilters()
        {
            CustomFilters = new CustomFilterCollection();
            CurrentAssetFilter = new FilterAssetTypes();
            CurrentAssetFilter.SetToDefaults();
            CurrentCustomFilterDesign = new CustomFilterDesign();
            buildquery.RawSort(null);
        }

        /// <summary>The joins and where clause of the current filter (see Build).</summary>
        public string QueryFilter
        {
            get { return Build().sql; }
        }

        public PropertyListQuery Build()
        {
            string where = CustomFilters.BuildDatabaseQuery();
            if (!string.IsNullOrEmpty(where)) where = "(" + where + ") and ";
            where += CurrentAssetFilter.BuildDatabaseQuery();
            ArrayList tablesJoined = new ArrayList();
            tablesJoined.Add("Surveys - Properties");
            buildquery.sql = CustomFilters.BuildDatabaseQueryJoins(tablesJoined, true) + " where " + where;
            return buildquery;
        }

        /// <summary>
        /// Adds "field = value" for the control the user right-clicked: the control's name is the
        /// field of the data set, its text (the selected part of a text box, if any) the value.
        /// </summary>
        public void AddFilterBySelection(SurveyModuleItem dataSet, Control source)
        {
            if (source == null) return;
            string text = source.Text;
            TextBoxBase box = source as TextBoxBase;
            if (box != null && box.SelectionLength > 0) text = box.SelectedText;
            FieldItem field = dataSet.GetFieldItem(source.Name);
            CustomFilters.Add(new ConventionalFilter(DataDictionary.And, dataSet, field, DataDictionary.EqualTo, field.GetFieldValue(text)));
        }

        /// <summary>Thread body: loads the list for the current filter.</summary>
        public void GetProperties()
        {
            try
            {
                OnHumanReadableQuery("Waiting for the database to return results...");
                PropertyListQuery query = Build();
                DataTable table = server.GetDataTable(
                    "select distinct [Surveys - Properties].[PropertyCode], [Surveys - Properties].[UPRN], " +
                    "[Surveys - Properties].[Address1], [Surveys - Properties].[Address2], [Surveys - Properties].[Town], [Surveys - Properties].[County], [Surveys - Properties].[Postcode], " +
                    ModuleTagColumns() +
                    "[Property Details - Selected Properties - List].[PropertyCode] as [SelectedCode] " +
                    "from [Surveys - Properties] left outer join [Property Details - Selected Properties - List] " +
                    "on [Property Details - Selected Properties - List].[PropertyCode] = [Surveys - Properties].[PropertyCode] " +
                    "and [Property Details - Selected Properties - List].[UserName] = @UserName " + query.sql + query.OrderBy,
                    new SqlParameter("@UserName", SystemSettings.SQLUsername));

                ListViewItem[] items = new ListViewItem[table.Rows.Count];
                for (int i = 0; i < table.Rows.Count; i++)
                {
                    DataRow row = table.Rows[i];
                    string address = ConvertAdapter.ToString(row["Address1"]);
                    foreach (string part in new string[] { "Address2", "Town", "County" })
                        if (!String.IsNullOrEmpty(ConvertAdapter.ToString(row[part]))) address += ", " + ConvertAdapter.ToString(row[part]);
                    // Columns: UPRN, postcode, the module tags that SmartSearch marks (column 2),
                    // the property address (column 3, PropertyAddressPrompt) and the ranking.
                    string tags = "Ad";
                    foreach (string tag in ModuleTags)
                        if (row[tag] != DBNull.Value) tags += " " + tag;
                    ListViewItem item = new ListViewItem(new string[] {
                        ConvertAdapter.ToString(row["UPRN"]), ConvertAdapter.ToString(row["Postcode"]), tags,
                        address, string.Empty });
                    item.Tag = ConvertAdapter.ToInt32(row["PropertyCode"]);
                    item.Checked = row["SelectedCode"] != DBNull.Value;
                    items[i] = item;
                }
                AddressItemArray = items;
                rankingCache.Clear();
                appraisal.ClearCache();

                // "Painting user layout" makes the window show the list; the description of the
                // filter then replaces that text.
                OnHumanReadableQuery("Painting user layout");
                string human = CustomFilters.BuildHumanQuery();
                if (!CurrentAssetFilter.IsDefaulted) human += CurrentAssetFilter.BuildHumanQuery();
                OnHumanReadableQuery(human.Trim());
                // With auto rank on, the loaded list is ranked into its ranking column (4).
                if (AutoRank) StartPropertyRatingsThread(4, query.sql, false);

                if (StatsticsCalculated != null)
                {
                    AddressListStatistics statistics = new AddressListStatistics(Utilities.CreateSqlServer(), query.sql);
                    statistics.StatsticsCalculated += delegate(AddressListStatistics.CurrentViewStats current)
                    {
                        AddressListStatistics.StatisticsCompleted handler = StatsticsCalculated;
                        if (handler != null) handler(current);
                    };
                    statistics.DoWork();
                }
            }
            catch (Exception ex)
            {
                AddressItemArray = new ListViewItem[0];
                OnHumanReadableQuery("The property list could not be loaded: " + ex.Message);
                OnHumanReadableQuery("Painting user layout");
                Utilities.LogGeneralException(ex);
            }
        }

        /// <summary>The tags of column 2 after "Ad", in SmartSearch's order: a module with data for the property.</summary>
        private static readonly string[] ModuleTags = { "PA", "SN", "DH", "SS", "PM", "Asb", "HH", "Appl" };

        /// <summary>One column per tag of ModuleTags: the property's code when the module holds data for it, else NULL.</summary>
        private static string ModuleTagColumns()
        {
            string exists = "(select top 1 [{0}].[PropertyCode] from [{0}] where [{0}].[PropertyCode] = [Surveys - Properties].[PropertyCode]) as [{1}], ";
            return string.Format(exists, "Surveys - Property Attributes", "PA")
                + "(select top 1 [Z].[PropertyCode] from [Surveys - Properties] as Z where [Z].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Z].[Comments] <> '') as [SN], "
                + string.Format(exists, SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.DH2 ? "Surveys - Decent Homes 2" : "Surveys - WHQS", "DH")
                + string.Format(exists, "Surveys - Specialist Surveys", "SS")
                + string.Format(exists, "Surveys - Maintenance - Header", "PM")
                + string.Format(exists, "Surveys - Asbestos - Header", "Asb")
                + string.Format(exists, "Surveys - HHSRS", "HH")
                + string.Format(exists, "Surveys - Appliances", "Appl");
        }

        private void OnHumanReadableQuery(string message)
        {
            HumanReadableQueryDelegate handler = HumanReadableQuery;
            if (handler != null) handler(message);
        }

        public void StartPropertyRatingsThread(int subItem, string filter, bool sortWhenDone)
        {
            StartPropertyRatingsThread(subItem, filter, sortWhenDone, false);
        }

        /// <summary>
        /// Ranks every property of the list on a background thread and hands the rankings to
        /// UpdateAddressListEvent in batches; refresh drops the rankings worked out before.
        /// </summary>
        public void StartPropertyRatingsThread(int subItem, string filter, bool sortWhenDone, bool refresh)
        {
            StopPropertyRatingsThread();
            if (refresh) RefreshRankings();
            stopRatings = false;
            ListViewItem[] items = AddressItemArray;
            ratingsThread = new Thread(delegate() { RateProperties(subItem, filter, items); });
            ratingsThread.Name = "Property ratings";
            ratingsThread.IsBackground = true;
            ratingsThread.Start();
        }

        private void RateProperties(int subItem, string filter, ListViewItem[] items)
        {
            try
            {
                Dictionary<int, PropertyAppraisal> batch = new Dictionary<int, PropertyAppraisal>();
                SQLServer ratingServer = Utilities.CreateSqlServer();
                for (int i = 0; i < items.Length && !stopRatings; i++)
                {
                    int propertyCode = Convert.ToInt32(items[i].Tag);
                    PropertyAppraisal result;
                    if (!rankingCache.TryGetValue(propertyCode, out result))
                    {
                        result = appraisal.GetPropertyAppraisal(ratingServer, propertyCode, filter, SystemSettings.PropertyAppraisalEndYears,
                            SystemSettings.PropertyAppraisalInvestmentRanking, SystemSettings.PropertyAppraisalStandardRanking,
                            SystemSettings.PropertyAppraisalRdSAPRanking, SystemSettings.DecentHomesVersion);
                        rankingCache[propertyCode] = result;
                    }
                    batch[i] = result;
                    if (batch.Count >= 50 || i == items.Length - 1)
                    {
                        if (UpdateAddressListEvent != null && !stopRatings) UpdateAddressListEvent(this, new UpdateAddressListCallBackEventArgs(subItem, batch));
                        batch = new Dictionary<int, PropertyAppraisal>();
                    }
                }
            }
            catch (ThreadAbortException)
            {
            }
            catch (Exception ex)
            {
                if (PropertyRatingsThreadExceptionEvent != null) PropertyRatingsThreadExceptionEvent(this, new HandleThreadedExceptionEventArgs(ex));
            }
        }

        public void StopPropertyRatingsThread()
        {
            stopRatings = true;
            if (ratingsThread != null && ratingsThread.IsAlive && ratingsThread != Thread.CurrentThread)
                ratingsThread.Join(5000);
            ratingsThread = null;
        }

        /// <summary>Clears the ranking cells and the rankings worked out so far.</summary>
        public void RefreshRankings()
        {
            rankingCache.Clear();
            appraisal.ClearCache();
            foreach (ListViewItem item in AddressItemArray)
            {
                if (item != null && item.SubItems.Count > 4) item.SubItems[4].Text = string.Empty;
            }
        }
    }
}
