/*
 * Computes summary statistics for a set of surveyed properties and hands them to a subscriber
 * through the StatsticsCalculated event. The constructor turns a caller-supplied criteria fragment
 * into a PropertyCode subquery predicate (stats_sql), and every query in LoadStats appends that
 * predicate. LoadStats fills one CurrentViewStats value from these groups of queries in order:
 * compliance counts and average cost, three energy-rating averages, and maintenance cost totals
 * for the lifespan window. Callers construct with a live SQLServer, subscribe to the event, then
 * call DoWork; the event is raised once, at the end, only if every step succeeded.
 */
using System;
using System.Windows.Forms;
using System.Data;
using Lifespan.Common;
using Lifespan.Business_Objects;

namespace Lifespan
{
    public class AddressListStatistics
    {
        /// <summary>
        /// Owned by this instance: it is disposed in the finalizer, so a caller must not share it
        /// with code that outlives this object.
        /// </summary>
        SQLServer server;
        /// <summary>
        /// WHERE-clause predicate restricting PropertyCode to the selected properties; built once
        /// in the constructor and reused by every query in LoadStats.
        /// </summary>
        string stats_sql = null;
        public delegate void StatisticsCompleted(CurrentViewStats Current);
        public event StatisticsCompleted StatsticsCalculated;
        /// <summary>
        /// criteria is inserted directly after the FROM table inside the subquery, so it must be
        /// SQL that is valid at that point, such as a WHERE clause; null or empty selects every
        /// property code in [Surveys - Properties].
        /// </summary>
        public AddressListStatistics(SQLServer server, string criteria)
        {
            this.server = server;

            if (!string.IsNullOrEmpty(criteria))
            {
                stats_sql = @"[PropertyCode] in ( select [Surveys - Properties].[PropertyCode] from [Surveys - Properties] " + criteria + ") ";
            }
            else
            {
                stats_sql = @"[PropertyCode] in ( select [Surveys - Properties].[PropertyCode] from [Surveys - Properties]) ";
            }
        }

        /// <summary>
        /// Result record passed to the event; being a struct, subscribers receive a copy. PM*2
        /// fields hold totals across all selected properties, while the matching PM fields hold the
        /// same totals divided by the property count.
        /// </summary>
        public struct CurrentViewStats
        {
            public double DHCompliant;
            public double DHNonCompliant;
            public double DHCost;
            public double EEEIRating;
            public double EESapRating;
            public double EEEnergyCost;
            public double EE5EIRating;
            public double EE5SapRating;
            public double EE5EnergyCost;
            public double PMRepairCost;
            public double PMReplaceCost;
            public double PMTotalCost;
            public double PMAnnualisedSum;
            public double PMRepairCost2;
            public double PMReplaceCost2;
            public double PMTotalCost2;
            public double PMAnnualisedSum2;
            public double RdSap2009_991ERating;
            public double RdSap2009_991SapRating;
            public double RdSap2009_991EnergyCost;
        }

        /// <summary>
        /// Any exception from LoadStats is discarded, so on failure the event is simply not raised
        /// and the caller gets no result.
        /// </summary>
        public void DoWork()
        {
            try
            {
                LoadStats();
            }
            catch { }
        }
        /// <summary>
        /// Fields that no step fills, for example the DH fields when the application mode is
        /// neither DH2 nor WHQS, stay at the zero set here.
        /// </summary>
        void LoadStats()
        {
            CurrentViewStats ViewStats = new CurrentViewStats();
            ViewStats.DHCompliant = 0;
            ViewStats.DHNonCompliant = 0;
            ViewStats.DHCost = 0;
            ViewStats.EEEIRating = 0;
            ViewStats.EESapRating = 0;
            ViewStats.EEEnergyCost = 0;
            ViewStats.EE5EIRating = 0;
            ViewStats.EE5SapRating = 0;
            ViewStats.EE5EnergyCost = 0;
            ViewStats.PMRepairCost = 0;
            ViewStats.PMReplaceCost = 0;
            ViewStats.PMTotalCost = 0;
            ViewStats.PMAnnualisedSum = 0;
            ViewStats.PMRepairCost2 = 0;
            ViewStats.PMReplaceCost2 = 0;
            ViewStats.PMTotalCost2 = 0;
            ViewStats.PMAnnualisedSum2 = 0;
            ViewStats.RdSap2009_991ERating = 0;
            ViewStats.RdSap2009_991SapRating = 0;
            ViewStats.RdSap2009_991EnergyCost = 0;


            string sql;
            DataRow aRow;

            //Decent 'Me' homes
            if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.DH2)
            {
                // Per-property compliance rows; each row counts once as compliant or
                // non-compliant, and its MinimumCost adds to a total that is then averaged over
                // the row count.
                sql = @"SELECT [Surveys - Decent Homes 2].Compliant, [Surveys - Decent Homes 2].MinimumCost from [Surveys - Decent Homes 2] where " + stats_sql;//uses average cost across all elements

                DataTable dhTable = server.GetDataTable(sql);
                double totalcost = 0;
                int CompliantCount = 0;
                int nonCompliantCount = 0;
                for (int i = 0; i < dhTable.Rows.Count; i++)
                {
                    DataRow row = dhTable.Rows[i];

                    if (ConvertAdapter.ToBoolean(row["Compliant"].ToString()))
                    {
                        CompliantCount++;
                    }
                    else
                    {
                        nonCompliantCount++;
                    }

                    totalcost += ConvertAdapter.ToDouble(row["MinimumCost"].ToString());
                }

                ViewStats.DHCompliant = ConvertAdapter.ToInt32(CompliantCount);
                ViewStats.DHNonCompliant = ConvertAdapter.ToInt32(nonCompliantCount);
                // Example: three rows costing 100, 200 and 300 give totalcost 600 and an average
                // of 200, passed through ConvertAdapter.ToInt32 before being stored.
                ViewStats.DHCost = ConvertAdapter.ToInt32(totalcost / dhTable.Rows.Count);
            }
            else if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
            {
                // Same counting and averaging as the DH2 branch, but reading the Cost column of
                // the WHQS table.
                sql = @"SELECT [Surveys - WHQS].Compliant, [Surveys - WHQS].Cost from [Surveys - WHQS] where " + stats_sql;//uses average cost across all elements

                DataTable whqsTable = server.GetDataTable(sql);
                double totalcost = 0;
                int CompliantCount = 0;
                int nonCompliantCount = 0;
                for (int i = 0; i < whqsTable.Rows.Count; i++)
                {
                    DataRow row = whqsTable.Rows[i];

                    if (ConvertAdapter.ToBoolean(row["Compliant"].ToString()))
                    {
                        CompliantCount++;
                    }
                    else
                    {
                        nonCompliantCount++;
                    }

                    totalcost += ConvertAdapter.ToDouble(row["Cost"].ToString());
                }

                ViewStats.DHCompliant = ConvertAdapter.ToInt32(CompliantCount);
                ViewStats.DHNonCompliant = ConvertAdapter.ToInt32(nonCompliantCount);
                ViewStats.DHCost = ConvertAdapter.ToInt32(totalcost / whqsTable.Rows.Count);

            }

            //energy sap
            sql =
                @"select AVG([Current_SAPvalue]) As AverageSAPrating, AVG([Current_EIvalue]) As AverageEIrating, AVG(" +
                @"[A_CostSaving] + [B_CostSaving] + [C_CostSaving] + [D_CostSaving] + [E_CostSaving] + [F_CostSaving] " +
                @"+ [G_CostSaving] + [H_CostSaving] + [I_CostSaving] + [J_CostSaving] + [K_CostSaving] + [L_CostSaving] " +
                @"+ [M_CostSaving] + [N_CostSaving] + [O_CostSaving] + [P_CostSaving] + [Q_CostSaving] + [R_CostSaving] " +
                @"+ [S_CostSaving] + [T_CostSaving] +  [U_CostSaving]) As AverageEnergyCost from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where " + stats_sql;

            // Each of the three energy queries returns one aggregate row; if GetDataRow gives null
            // the matching fields keep their zero. In SQL, a NULL in any of the A to U cost-saving
            // columns makes that row's sum NULL, and AVG skips it.
            aRow = server.GetDataRow(sql);
            if (aRow != null)
            {
                // Ratings are rounded to two decimals and energy costs to whole units; Math.Round
                // uses banker's rounding by default, so 2.5 becomes 2.
                ViewStats.EESapRating = Math.Round(ConvertAdapter.ToDouble(aRow["AverageSAPrating"]), 2);
                ViewStats.EEEIRating = Math.Round(ConvertAdapter.ToDouble(aRow["AverageEIrating"]), 2);
                ViewStats.EEEnergyCost = Math.Round(ConvertAdapter.ToDouble(aRow["AverageEnergyCost"]), 0);
            }


            //RdSAP 2005 Sap5
            sql = "select AVG([Current_SAPvalue]) As AverageSAPrating, AVG([Current_EIvalue]) As AverageEIrating, AVG(" +
                 @"[A_CostSaving] + [B_CostSaving] + [C_CostSaving] + [D_CostSaving] + [E_CostSaving] + [F_CostSaving] " +
                 @"+ [G_CostSaving] + [H_CostSaving] + [I_CostSaving] + [J_CostSaving] + [K_CostSaving] + [L_CostSaving] " +
                 @"+ [M_CostSaving] + [N_CostSaving] + [O_CostSaving] + [P_CostSaving] + [Q_CostSaving] + [R_CostSaving] " +
                 @"+ [S_CostSaving] + [T_CostSaving] +  [U_CostSaving]) As AverageEnergyCost from [P_Improvements_RDSAP] where " + stats_sql;

            aRow = server.GetDataRow(sql);
            if (aRow != null)
            {
                ViewStats.EE5SapRating = Math.Round(ConvertAdapter.ToDouble(aRow["AverageSAPrating"]), 2);
                ViewStats.EE5EIRating = Math.Round(ConvertAdapter.ToDouble(aRow["AverageEIrating"]), 2);
                ViewStats.EE5EnergyCost = Math.Round(ConvertAdapter.ToDouble(aRow["AverageEnergyCost"]), 0);
            }

            //RdSAP 2009 SAP9.91
            sql = "select AVG([Current_SAPvalue]) As AverageSAPrating, AVG([Current_EIvalue]) As AverageEIrating, AVG(" +
                 @"[A_CostSaving] + [B_CostSaving] + [C_CostSaving] + [D_CostSaving] + [E_CostSaving] + [F_CostSaving] " +
                 @"+ [G_CostSaving] + [H_CostSaving] + [I_CostSaving] + [J_CostSaving] + [K_CostSaving] + [L_CostSaving] " +
                 @"+ [M_CostSaving] + [N_CostSaving] + [O_CostSaving] + [P_CostSaving] + [Q_CostSaving] + [R_CostSaving] " +
                 @"+ [S_CostSaving] + [T_CostSaving] +  [U_CostSaving]) As AverageEnergyCost from [991 RdSAP2009-P_Improvements_RDSAP] where " + stats_sql;

            aRow = server.GetDataRow(sql);
            if (aRow != null)
            {
                ViewStats.RdSap2009_991SapRating = Math.Round(ConvertAdapter.ToDouble(aRow["AverageSAPrating"]), 2);
                ViewStats.RdSap2009_991ERating = Math.Round(ConvertAdapter.ToDouble(aRow["AverageEIrating"]), 2);
                ViewStats.RdSap2009_991EnergyCost = Math.Round(ConvertAdapter.ToDouble(aRow["AverageEnergyCost"]), 0);
            }

            //Maintenance Works (repair, replace)



            int StartYear = MaintenanceBusObj.FinancialYear.GetFinancialYear(DateTime.Now);
            // The SQL below has only an upper bound: any incomplete action with ActionYear below
            // EndYear is included, earlier years too.
            int EndYear = StartYear + SystemSettings.Lifespan;

            // Sums Cost plus ScaffoldCost per (ActionYear, ActionType) pair for incomplete actions
            // of the selected properties.
            sql = @"SELECT [Surveys - Maintenance - Data].ActionYear, [Surveys - Maintenance - Data].ActionType, SUM(([Surveys - Maintenance - Data].Cost + [Surveys - Maintenance - Data].ScaffoldCost)) As TotalCost from [Surveys - Properties] " +
                @"inner join [Surveys - Maintenance - Data]" +
                @"on [Surveys - Maintenance - Data].[PropertyCode] = [Surveys - Properties].[PropertyCode]" +
                @"inner join [Surveys - Maintenance - Header]" +
                @"on [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Data].[MaintenanceHeaderCode]";
            // Used only for the property count; it is applied to [Surveys - Maintenance - Data]
            // alone, so PropertyCode there is unambiguous.
            string where = @"where" + stats_sql +
                @" AND [Surveys - Maintenance - Data].Completed = 0 AND " +
                "[Surveys - Maintenance - Data].ActionYear < " + EndYear + " ";
            // Qualifies PropertyCode with [Surveys - Properties] because the joined maintenance
            // table also has a PropertyCode column, which would be ambiguous in the joined query.
            string where2 = @"where [Surveys - Properties]." + stats_sql +
                @" AND [Surveys - Maintenance - Data].Completed = 0 AND " +
                "[Surveys - Maintenance - Data].ActionYear < " + EndYear + " ";
            sql += where2;
            sql += @"GROUP BY [Surveys - Maintenance - Data].ActionYear, [Surveys - Maintenance - Data].ActionType ORDER BY [Surveys - Maintenance - Data].ActionYear, [Surveys - Maintenance - Data].ActionType";

            DataTable dt_3 = server.GetDataTable(sql);

            double TotalCost = 0;
            double TotalRepair = 0;
            double TotalReplace = 0;

            // Year-to-total map keyed by the ActionYear converted to Int16; Repair and Replace
            // rows for the same year are merged.
            System.Collections.Hashtable BDL = new System.Collections.Hashtable() ;

            MaintenanceBusObj MB = new MaintenanceBusObj() ;
            for (int i = 0; i < dt_3.Rows.Count; i++)
            {
                aRow = dt_3.Rows[i];

                // Example: rows (Y, Repair, 100) and (Y, Replace, 50) give BDL[Y] = 150,
                // TotalRepair 100, TotalReplace 50 and TotalCost 150. Action types other than
                // Repair or Replace count only in BDL and TotalCost.
                if (!BDL.Contains(ConvertAdapter.ToInt16(aRow["ActionYear"])))
                {
                    BDL.Add(ConvertAdapter.ToInt16(aRow["ActionYear"]), Convert.ToDouble(aRow["TotalCost"]));
                }
                else
                {
                    BDL[ConvertAdapter.ToInt16(aRow["ActionYear"])] = Convert.ToDouble(aRow["TotalCost"]) + Convert.ToDouble(BDL[ConvertAdapter.ToInt16(aRow["ActionYear"])]);
                }
                if (aRow["ActionType"].ToString() == "Repair")
                {
                    TotalRepair += Convert.ToDouble(aRow["TotalCost"]);
                }
                else if (aRow["ActionType"].ToString() == "Replace")
                {
                    TotalReplace += Convert.ToDouble(aRow["TotalCost"]);
                }
                TotalCost += Convert.ToDouble(aRow["TotalCost"]);
            }

            // Number of distinct properties with incomplete maintenance before EndYear; divides
            // the per-property figures below.
            long propertyCount = sqlCountPropertyCode(where, server);
            if (TotalCost > 0)
            {
                // Annualises the year map over Lifespan calendar years starting at the current
                // calendar year (not the financial StartYear), then divides by the property count.
                ViewStats.PMAnnualisedSum = Math.Round(MB.AnnualisedCost(BDL, DateTime.Now.Year, (DateTime.Now.Year + SystemSettings.Lifespan - 1), true) / propertyCount, 0);
            }
            else
            {
                ViewStats.PMAnnualisedSum = 0;
            }
            if (TotalRepair > 0)
            {
                ViewStats.PMRepairCost = Math.Round(TotalRepair / propertyCount, 0);
            }
            else
            {
                ViewStats.PMRepairCost = 0;
            }
            if (TotalReplace > 0)
            {
                // Math.Round with no digits argument rounds to a whole number, the same as the
                // zero-digit calls beside it.
                ViewStats.PMReplaceCost = Math.Round(TotalReplace / propertyCount);
            }
            else
            {
                ViewStats.PMReplaceCost = 0;
            }
            if (TotalCost > 0)
            {
                ViewStats.PMTotalCost = Math.Round(TotalCost / propertyCount, 0);
            }
            else
            {
                ViewStats.PMTotalCost = 0;
            }

            //Maintenance Works (repair, replace)

            if (TotalCost > 0)
            {
                // Same annualised figure as PMAnnualisedSum, left undivided as a total for all
                // selected properties.
                ViewStats.PMAnnualisedSum2 = Math.Round(MB.AnnualisedCost(BDL, DateTime.Now.Year, (DateTime.Now.Year + SystemSettings.Lifespan - 1), true), 0);
            }
            else
            {
                ViewStats.PMAnnualisedSum2 = 0;
            }
            ViewStats.PMRepairCost2 = Math.Round(TotalRepair, 0);
            ViewStats.PMReplaceCost2 = Math.Round(TotalReplace, 0);
            ViewStats.PMTotalCost2 = Math.Round(TotalCost, 0);

            // Raised on the thread that called DoWork, so UI subscribers must marshal to their own
            // thread.
            StatsticsCalculated(ViewStats);

        }

        /// <summary>
        /// Returns 0 when no row comes back; the criteria text must begin with the WHERE keyword
        /// because it follows the table name directly.
        /// </summary>
        private long sqlCountPropertyCode(string criteria, SQLServer server)
        {
            string sqlCount = @"SELECT COUNT(DISTINCT PropertyCode) AS Result from [Surveys - Maintenance - Data] " + criteria;
            DataRow dr = server.GetDataRow(sqlCount);
            if (dr == null) return 0;
            return ConvertAdapter.ToInt64(dr["Result"]);
        }

        ~AddressListStatistics()
        {
            server.Dispose();
        }

    }
}
