/*
 * Works out maintenance cost figures from a list of MaintenanceData entries, and adds helpers for
 * component life, property filter SQL and financial years. Entries are summed by repair or
 * replacement and by year, and getAnnualTotals groups them into a year-to-cost table.
 * AnnualisedCost turns that table into one yearly figure, either discounted with
 * SystemSettings.DiscountRate or as a plain average. GetComponentLife and
 * GetPropertyAssetsCriteria build SQL text, and the nested FinancialYear class reads the financial
 * month and day from SystemSettings.
 */
using System;
using System.Collections;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using static Lifespan.Core.Utilities;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// This class holds the list of maintenanec attributes for a maintenance defnition.
    /// </summary>
    public class MaintenanceBusObj
    {
        /// <summary>
        /// Every loop below casts each element to MaintenanceData, so any other element type throws
        /// when the loop reaches it.
        /// </summary>
        public ArrayList MaintenanceAttributeList = new ArrayList();

        #region [] Constructors []

        /// <summary>
        /// Create an empty array list of maintenance attributes
        /// </summary>
        public MaintenanceBusObj()
        {
        }

        /// <summary>
        /// Create an array list of maintenance attributes
        /// </summary>
        public MaintenanceBusObj(ArrayList maintenanceAttributeListIn)
        {
            // Stores the caller's list reference, so later changes to that list show up in every
            // total here.
            MaintenanceAttributeList = maintenanceAttributeListIn;
        }
        #endregion //Constructors

        #region [] Properties / Helper Methods []
        /// <summary>
        /// Sums repair entries (IsReplacement false) across all years, with no year range.
        /// </summary>
        public double TotalRepairCost
        {
            get
            {
                double totalRepairCost = 0.0;
                foreach (MaintenanceData data in MaintenanceAttributeList)
                {
                    if (data.IsReplacement == false)
                        totalRepairCost += data.TotalCost;
                }
                return totalRepairCost;
            }
        }

        /// <summary>
        /// Counts replacement entries whose ActionYear is before endYear, which is exclusive;
        /// startYear does not filter anything.
        /// </summary>
        public double TotalReplacementCost(int startYear, int endYear)
        {
            double totalReplacementCost = 0.0;
            foreach (MaintenanceData data in MaintenanceAttributeList)
            {
                if (data.ActionYear < endYear && data.IsReplacement)
                    totalReplacementCost += data.TotalCost;
            }
            return totalReplacementCost;
        }

        /// <summary>
        /// Sums repair and replacement entries alike, taking only those with ActionYear before
        /// endYear.
        /// </summary>
        public double TotalMaintenanceCost(int startYear, int endYear)
        {
            double totalMaintenanceCost = 0.0;
            foreach (MaintenanceData data in MaintenanceAttributeList)
            {
                if (data.ActionYear < endYear)
                    totalMaintenanceCost += data.TotalCost;
            }
            return totalMaintenanceCost;
        }


        /// <summary>
        /// Annualises from the current year through current year plus Lifespan inclusive, so the
        /// figure is spread over Lifespan + 1 years.
        /// </summary>
        public double AnnualisedCost()
        {
            return this.AnnualisedCost(getAnnualTotals(), DateTime.Now.Year, DateTime.Now.Year + SystemSettings.Lifespan);
        }

        public double AnnualisedCost(Hashtable annualtotals, int StartYear, int EndYear, bool IsStartMinYear = false)
        {
            double annualisedcost = 0;
            // Both bounds count, so StartYear 2020 and EndYear 2029 give YearCount 10.
            int YearCount = EndYear - StartYear + 1;

            if (SystemSettings.DiscountRate > 0)
            {
                // A setting of 5 becomes a rate of 0.05.
                double discountrate = SystemSettings.DiscountRate / 100;

                //find the start maintenance year from annualtotals...
                short startyear = Convert.ToInt16(StartYear);
                // Looks back to 1900 so the discounting starts at the earliest year with a cost,
                // even if it is before StartYear; year keys are looked up as short values.
                for (short i = Convert.ToInt16(1900); i <= EndYear; i++)
                    if (annualtotals.ContainsKey(i))
                        startyear = Math.Min(startyear, i);

                int year = 1;
                // The earliest year is discounted by one full period (year = 1), and the counter
                // advances every year, whether or not that year has a cost.
                for (short i = startyear; i <= EndYear; i++)
                {
                    if (annualtotals.ContainsKey(i))
                        annualisedcost += Math.Round(((ConvertAdapter.ToDouble(annualtotals[i]) * 1) / Math.Pow(1 + discountrate, year)), 2);
                    year++;
                }

                // Annuity factor over YearCount; at 0.05 over 10 years, (1 - 1/1.05^10)/0.05 is
                // about 7.7217, so a present value of 7721.7 annualises to 1000.
                double df = Math.Round((1 - 1 / Math.Pow(1 + discountrate, YearCount)) / discountrate, 13);
                annualisedcost = annualisedcost / df;
            }
            else
            {
                // IsStartMinYear only matters in this undiscounted branch.
                short startyear = 0;

                if (IsStartMinYear)
                {
                    startyear = 1900;
                }
                else
                {
                    startyear = ConvertAdapter.ToInt16(StartYear);
                }

                for (short i = startyear; i <= EndYear; i++)
                {
                    if (annualtotals.ContainsKey(i))
                        annualisedcost += ConvertAdapter.ToDouble(annualtotals[i]);
                }
                // Plain average over the inclusive range, for example 5000 over 10 years gives
                // 500.
                annualisedcost = Math.Round(annualisedcost / YearCount);
            }
            return Math.Round(annualisedcost);
        }

        /// <summary>
        /// Treats maxActionYear as exclusive and counts the annuity over SystemSettings.Lifespan,
        /// not over the span of years summed.
        /// </summary>
        public double OLD_AnnualisedCost(Hashtable annualtotals, int maxActionYear)
        {
            double annualisedcost = 0, df;

            if (SystemSettings.DiscountRate > 0)
            {
                double pv = SystemSettings.DiscountRate / 100;

                DateTime dteYear;
                dteYear = System.DateTime.Now;
                short startyear = Convert.ToInt16(dteYear.Year);
                for (short i = Convert.ToInt16(1900); i < maxActionYear; i++)
                    if (annualtotals.ContainsKey(i))
                        startyear = Math.Min(startyear, i);

                int year = 1;
                for (short i = startyear; i < maxActionYear; i++)
                {
                    if (annualtotals.ContainsKey(i))
                        annualisedcost += Math.Round(((ConvertAdapter.ToDouble(annualtotals[i]) * 1) / Math.Pow(1 + pv, year)), 2);
                    // The discount period only grows once the loop reaches the current year, so
                    // all earlier years share exponent 1.
                    if (i >= DateTime.Now.Year)
                        year++;
                }

                df = Math.Round((1 - 1 / Math.Pow(1 + pv, SystemSettings.Lifespan)) / pv, 13);
                annualisedcost = annualisedcost / df;
            }
            else
            {
                // Without a discount rate, only years from the current year up to maxActionYear
                // are summed.
                for (short i = ConvertAdapter.ToInt16(DateTime.Now.Year); i < maxActionYear; i++)
                    if (annualtotals.ContainsKey(i))
                        annualisedcost += ConvertAdapter.ToDouble(annualtotals[i]);

                annualisedcost = Math.Round(annualisedcost / SystemSettings.Lifespan);
            }
            return Math.Round(annualisedcost);
        }

        /// <summary> 
        /// Return a hashtable with Year and Total cost of works..
        /// </summary>
        public Hashtable getAnnualTotals()
        {
            // Adds each entry's TotalCost to the running total for its ActionYear, so several
            // entries in one year collapse into a single key.
            Hashtable ht = new Hashtable();
            foreach (MaintenanceData data in MaintenanceAttributeList)
            {
                if (!ht.ContainsKey(data.ActionYear))
                    ht.Add(data.ActionYear, 0.0);

                ht[data.ActionYear] = ConvertAdapter.ToDouble(ht[data.ActionYear]) + data.TotalCost;
            }
            return ht;
        }

        /// <summary>
        /// Returns the first entry, in list order, whose Completed is false.
        /// </summary>
        public MaintenanceData getFirstReplaceOrRepair()
        {
            foreach (MaintenanceData data in MaintenanceAttributeList)
            {
                if (data.Completed == false)
                    return data;
            }
            // Thrown when the list is empty or every entry is completed.
            throw new Exception("Could not find a first replacement for this maintenance header.");
        }
        #endregion //Properties / Helper Methods

        /// <summary>
        /// Reads Life from the first Replace row for the given rates header; any failure, including
        /// no row, leaves the result at 0.
        /// </summary>
        public int GetComponentLife(SQLServer server, long lngRatesHeaderCode)
        {
            int intLife = 0;

            try
            {
                //get the first replace action
                intLife = ConvertAdapter.ToInt32(server.GetDataRow("SELECT TOP 1 [Life] FROM [Lookup - Rates Data] WHERE [RatesHeaderCode]=" + lngRatesHeaderCode + " AND ActionType = 'Replace'")[0]);
            }
            catch{ /*Ignore errors*/ }

            return intLife;
        }
        /// <summary>
        /// Builds a SQL WHERE fragment for property codes: the single highlighted property, every
        /// checked address item, or all items when paApplyAll is used.
        /// </summary>
        public string GetPropertyAssetsCriteria(int PropertyCode, paApply intApply, string strTableName, string strTableCriteria)
        {
            string strCriteria = "";

            //Add Property Criteria...
            if (intApply == paApply.paApplyHighlightedOnly)
            {
                //Add the filter based on property code...
                strCriteria = "[PropertyCode]='" + PropertyCode + "'";
            }
            else
            {
                // Each item's Tag holds its property code, and each code is joined with a trailing
                // " OR".
                foreach (System.Windows.Forms.ListViewItem item in PropertyFilter.AddressItemArray)
                {
                    if ((item.Checked || (intApply == paApply.paApplyAll)))
                    {
                        if (string.IsNullOrEmpty(strTableName))
                        {
                            strCriteria += "[PropertyCode]='" + ConvertAdapter.ToInt32(item.Tag) + "' OR";
                        }
                        else
                        {
                            strCriteria += "[" + strTableName + "].[PropertyCode]='" + ConvertAdapter.ToInt32(item.Tag) + "' OR";
                        }
                    }
                }

                //Remove the last OR
                strCriteria = strCriteria.Substring(0, strCriteria.Length - 3);
            }

            //enclose the criteria inside sub query (required if the filter is applied outside"the asset join" operation)...
            if (!string.IsNullOrEmpty(strTableName))
            {
                // With a table name, the codes are wrapped in an IN subquery against that table,
                // so the filter works outside the asset join.
                strCriteria = "PropertyCode IN (SELECT [" + strTableName + "].[PropertyCode] FROM [" + strTableName + "] WHERE " + strCriteria + ")";
            }

            //Add in any additional Criteria...
            if (!string.IsNullOrEmpty(strTableCriteria))
            {
                // Extra criteria are ANDed after the property part.
                strCriteria = strCriteria + " AND " + strTableCriteria;
            }

            //Return the criteria built...
            return strCriteria;
        }

        /// <summary>
        /// Returns the current Financial year based on System Settings
        /// </summary>
        internal static class FinancialYear
        {
            /// <summary>
            /// Returns the financial year that the given date falls in
            /// </summary>
            /// <param name="varDate">Date to evaluate</param>
            /// <returns>Financial year series</returns>
            public static int GetFinancialYear(System.DateTime varDate)
            {

                int _currentFenYear;
                int _fynMonth = SystemSettings.FinancialMonth;
                int _fynDay = SystemSettings.FinancialDay;
                int _currentDay;
                int _currentMonth;
                int _currentYear;
                _currentDay = varDate.Day;
                _currentMonth = varDate.Month;
                _currentYear = varDate.Year;
                // A date on or after the financial start month and day belongs to that calendar
                // year's financial year; otherwise it belongs to the year before, so with a start
                // of 6 April, 5 April of year Y gives Y-1 and 6 April gives Y.
                if ((_currentMonth > _fynMonth) || (_currentMonth == _fynMonth && _currentDay >= _fynDay))
                {
                        _currentFenYear = _currentYear;
                }
                else
                {
                        _currentFenYear = _currentYear - 1;
                }
                return _currentFenYear;
            }

          private static string FinancialMonthName{
            get {
                string[] arrMoy = { "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December" };
                int fymMoy = (SystemSettings.FinancialMonth);
                // FinancialMonth must be 1 to 12; it indexes the English month names from zero.
                if((fymMoy >= 1) && (fymMoy <= 12)){                    
                    return arrMoy[fymMoy - 1];
                }else{
                    throw new Exception("Months of year is out of range "+fymMoy);
                }                  
            }
          }
          private static DateTime GetFinancialYearStartDate()
          {
            // Builds day, month name and current year as text and parses it with
            // Convert.ToDateTime under the current culture.
            return Convert.ToDateTime(SystemSettings.FinancialDay + " " + FinancialMonthName + " " + DateTime.Now.Year);
          }
        }
    } //end maintenance object
}
