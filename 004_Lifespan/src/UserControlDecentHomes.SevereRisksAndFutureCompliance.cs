/*
 * Checks one surveyed dwelling, held as a DataTable row or as a DecentHomes transfer object, for
 * severe HHSRS risk ratings and projects when its DH2 components will need replacing. The risk
 * methods look for the exact text "5 - Severe" and return a pass flag, a count or a summed cost.
 * For the projection, setFutureComplianceFieldsToDecentHomes copies a row into a DecentHomes
 * object. GetFutureNonCompliantDH2Year then combines the key and other component methods, which
 * call the per-component methods. Those read lifetimes from StateOfRepairLifeMap by field name and
 * dwelling type, and count years from DateTime.Now.Year.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using System.Data.Common;
using System.Collections;
using Lifespan.Common;
using dotnetCHARTING;

namespace Lifespan
{
    public partial class UserControlDecentHomes : UserControl
    {
        #region Survey Date Calculations

        /// <summary>
        /// Returns false as soon as any of 29 fixed risk columns holds exactly "5 - Severe": ten in
        /// H1, four in H2, four in H3 and eleven in H4. It returns true only when none does. The
        /// match is exact and case-sensitive, so text such as "5 - severe" is not treated as
        /// severe. rowindex must be a valid row index, and each listed column that is reached must
        /// exist, because indexing a DataRow by a missing name throws.
        /// </summary>
        private bool GetHHSRSSevereRisksCompliant(DataTable table, int rowindex)
        {
            #region H1


            // Checking stops at the first severe rating, so later columns are not read for that
            // row.
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_1Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_2Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_3Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_4Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_5Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_6Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_7Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_8Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_9Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_10Risk"]) == "5 - Severe")
                return false;
            #endregion
            #region H2
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R2_1Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R2_2Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R2_3Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R2_4Risk"]) == "5 - Severe")
                return false;
            #endregion
            #region H3
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R3_1Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R3_2Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R3_3Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R3_4Risk"]) == "5 - Severe")
                return false;
            #endregion
            #region H4
            // H4 runs from R4_1Risk to R4_11Risk. A column added to any group here must also be
            // added to GetHHSRSSevereRisksCount so the two methods keep agreeing.
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_1Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_2Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_3Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_4Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_5Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_6Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_7Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_8Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_9Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_10Risk"]) == "5 - Severe")
                return false;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_11Risk"]) == "5 - Severe")
                return false;
            #endregion
            // Reached only when none of the 29 checks matched, which is exactly the case where
            // GetHHSRSSevereRisksCount returns 0 for the same row.
            return true;
        }

        /// <summary>
        /// Sums the cost paired with each severe risk, finding the pairs by column name instead of
        /// a fixed list. Any column whose name contains Risk and whose value is "5 - Severe" adds
        /// the value of the column with the same name but Risk replaced by Cost. This scans every
        /// column in the table, not only R1_1Risk to R4_11Risk. A row with no severe column returns
        /// 0.
        /// </summary>
        private double GetHHSRSSevereRisksCost(DataTable table, int rowindex)
        {
            double totalCost = 0;
            string str = string.Empty;
            // cycle through columns with Risk in their name
            for (int i = 0; i < table.Columns.Count; i++)
            {
                // get out the cost of each severe risk and add to total
                if (table.Columns[i].ColumnName.Contains("Risk") &&
                    ConvertAdapter.ToString(table.Rows[rowindex].ItemArray.GetValue(i)) == "5 - Severe")
                {
                    // Example: R2_3Risk becomes R2_3Cost. String.Replace changes every occurrence
                    // of Risk in the name. The resulting column must exist, because the column
                    // collection's name indexer returns null for an unknown name, and reading
                    // Ordinal would then throw.
                    str = table.Columns[i].ColumnName.Replace("Risk", "Cost");
                    // Example: R1_1Risk severe with R1_1Cost 1200, and R4_2Risk severe with
                    // R4_2Cost 350.5, give a total of 1550.5.
                    totalCost += ConvertAdapter.ToDouble(table.Rows[rowindex].ItemArray.GetValue(table.Columns[str].Ordinal));
                }
            }
            return totalCost;
        }

        /// <summary>
        /// Counts how many of the same 29 columns checked by GetHHSRSSevereRisksCompliant hold
        /// exactly "5 - Severe", so the result is 0 to 29. Unlike the compliant check, it never
        /// stops early, so every listed column must exist in the table.
        /// </summary>
        private int GetHHSRSSevereRisksCount(DataTable table, int rowindex)
        {
            int count = 0;
            #region H1
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_1Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_2Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_3Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_4Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_5Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_6Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_7Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_8Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_9Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R1_10Risk"]) == "5 - Severe")
                count++;
            #endregion
            #region H2
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R2_1Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R2_2Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R2_3Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R2_4Risk"]) == "5 - Severe")
                count++;
            #endregion
            #region H3
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R3_1Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R3_2Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R3_3Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R3_4Risk"]) == "5 - Severe")
                count++;
            #endregion
            #region H4
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_1Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_2Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_3Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_4Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_5Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_6Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_7Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_8Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_9Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_10Risk"]) == "5 - Severe")
                count++;
            if (ConvertAdapter.ToString(table.Rows[rowindex]["R4_11Risk"]) == "5 - Severe")
                count++;
            #endregion
            // For example, a row where only R1_2Risk and R4_7Risk are severe returns 2.
            return count;
        }

        /// <summary>
        /// Counts how many of the ten columns DH2Key1 to DH2Key10 convert to false through
        /// ConvertAdapter.ToBoolean, giving 0 to 10. Each column is tested on its own, so the order
        /// of the checks does not change the result.
        /// </summary>
        private int GetDH2FailingKeyComponentsCount(DataTable table, int rowindex)
        {
            int count = 0;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key1"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key2"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key3"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key4"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key5"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key6"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key7"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key8"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key9"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Key10"]))
                count++;
            return count;
        }

        /// <summary>
        /// Uses the same rule for DH2Other1 to DH2Other3, giving 0 to 3. For example, true, false,
        /// false gives 2.
        /// </summary>
        private int GetDH2FailingOtherComponentsCount(DataTable table, int rowindex)
        {
            int count = 0;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Other1"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Other2"]))
                count++;
            if (!ConvertAdapter.ToBoolean(table.Rows[rowindex]["DH2Other3"]))
                count++;
            return count;
        }

        /// <summary>
        /// Maps each DH2 field name to three lifetimes in years, which the year methods compare
        /// against the component age. Index 0 is used for House or Bungalow, index 1 for Flat (Less
        /// than 6 Storeys), and index 2 for any other dwelling type. The map has 14 entries:
        /// DH2Key1 to DH2Key11 and DH2Other1 to DH2Other3. Every read builds a new Hashtable and
        /// new lists, so each lookup rebuilds all entries, and changes made to a returned list
        /// never reach later reads.
        /// </summary>
        private Hashtable StateOfRepairLifeMap
        {
            get
            {
                    // Hashtable stores values as object, so readers cast each entry back to
                    // List<int>. Looking up an unknown key yields null instead of throwing.
                    Hashtable stateOfRepairLifeMap = new Hashtable();
                    // values for house or bungalow half house, flat (less than 6 storeys), flat  (6 or more storeys)
                    List<int> lifetimes = new List<int>();
                    lifetimes.Add(80);
                    lifetimes.Add(80);
                    lifetimes.Add(80);
                    stateOfRepairLifeMap.Add("DH2Key1", lifetimes);
                    // A new list is created before each entry because the Hashtable keeps a
                    // reference to the list it is given. Reusing one list would make every key
                    // share the last values added.
                    lifetimes = new List<int>();
                    lifetimes.Add(60);
                    lifetimes.Add(60);
                    lifetimes.Add(30);
                    stateOfRepairLifeMap.Add("DH2Key2", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(50);
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    stateOfRepairLifeMap.Add("DH2Key3", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(50);
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    stateOfRepairLifeMap.Add("DH2Key4", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(50);
                    lifetimes.Add(50);
                    // DH2Key5 has 0 for the third dwelling type. Any age of 1 or more gives a
                    // negative offset there, which is clamped to 0 and projects the current year.
                    // For example, age 5 gives 0 - 5 + 1 = -4, then 0.
                    lifetimes.Add(0);
                    stateOfRepairLifeMap.Add("DH2Key5", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(40);
                    lifetimes.Add(40);
                    lifetimes.Add(30);
                    stateOfRepairLifeMap.Add("DH2Key6", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(40);
                    lifetimes.Add(40);
                    lifetimes.Add(30);
                    stateOfRepairLifeMap.Add("DH2Key7", lifetimes);
                    lifetimes = new List<int>();
                    // DH2Key8 has the shortest lifetime, 15 years for every dwelling type. An age
                    // of 10 projects 15 - 10 + 1 = 6 years ahead.
                    lifetimes.Add(15);
                    lifetimes.Add(15);
                    lifetimes.Add(15);
                    stateOfRepairLifeMap.Add("DH2Key8", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    stateOfRepairLifeMap.Add("DH2Key9", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    stateOfRepairLifeMap.Add("DH2Key10", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    stateOfRepairLifeMap.Add("DH2Key11", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    lifetimes.Add(30);
                    stateOfRepairLifeMap.Add("DH2Other1", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(40);
                    lifetimes.Add(40);
                    lifetimes.Add(40);
                    stateOfRepairLifeMap.Add("DH2Other2", lifetimes);
                    lifetimes = new List<int>();
                    lifetimes.Add(40);
                    lifetimes.Add(40);
                    lifetimes.Add(40);
                    stateOfRepairLifeMap.Add("DH2Other3", lifetimes);
                    return stateOfRepairLifeMap;
            }
        }

        /// <summary>
        /// Copies the columns used by the future compliance projection from one row into a new
        /// DecentHomes object, converting each value through ConvertAdapter. The row must contain
        /// every named column, since indexing a DataRow by a missing name throws. Ages stay as
        /// strings because the year methods accept either the text Old or a whole number of years.
        /// </summary>
        private Lifespan.Transfer_Objects.DecentHomes setFutureComplianceFieldsToDecentHomes(DataRow myRow)
        {
            Lifespan.Transfer_Objects.DecentHomes decenthomes = new Lifespan.Transfer_Objects.DecentHomes();

            decenthomes.Compliant = ConvertAdapter.ToBoolean(myRow["Compliant"]);
            // DwellingType is later compared with exact strings to choose a lifetime. Any other
            // text falls through to the third lifetime in each list.
            decenthomes.DwellingType = ConvertAdapter.ToString(myRow["DwellingType"]);

            decenthomes.DH2Compliant = ConvertAdapter.ToBoolean(myRow["DH2Compliant"]);
            decenthomes.DH2Key1 = ConvertAdapter.ToBoolean(myRow["DH2Key1"]);
            decenthomes.DH2Key10 = ConvertAdapter.ToBoolean(myRow["DH2Key10"]);
            decenthomes.DH2Key10Cost = ConvertAdapter.ToDouble(myRow["DH2Key10Cost"]);
            decenthomes.DH2Key11 = ConvertAdapter.ToBoolean(myRow["DH2Key11"]);
            decenthomes.DH2Key11Cost = ConvertAdapter.ToDouble(myRow["DH2Key11Cost"]);
            decenthomes.DH2Key1Cost = ConvertAdapter.ToDouble(myRow["DH2Key1Cost"]);
            decenthomes.DH2Key2 = ConvertAdapter.ToBoolean(myRow["DH2Key2"]);
            decenthomes.DH2Key2Cost = ConvertAdapter.ToDouble(myRow["DH2Key2Cost"]);
            decenthomes.DH2Key3 = ConvertAdapter.ToBoolean(myRow["DH2Key3"]);
            decenthomes.DH2Key3Cost = ConvertAdapter.ToDouble(myRow["DH2Key3Cost"]);
            decenthomes.DH2Key4 = ConvertAdapter.ToBoolean(myRow["DH2Key4"]);
            decenthomes.DH2Key4Cost = ConvertAdapter.ToDouble(myRow["DH2Key4Cost"]);
            decenthomes.DH2Key5 = ConvertAdapter.ToBoolean(myRow["DH2Key5"]);
            decenthomes.DH2Key5Cost = ConvertAdapter.ToDouble(myRow["DH2Key5Cost"]);
            decenthomes.DH2Key6 = ConvertAdapter.ToBoolean(myRow["DH2Key6"]);
            decenthomes.DH2Key6Cost = ConvertAdapter.ToDouble(myRow["DH2Key6Cost"]);
            decenthomes.DH2Key7 = ConvertAdapter.ToBoolean(myRow["DH2Key7"]);
            decenthomes.DH2Key7Cost = ConvertAdapter.ToDouble(myRow["DH2Key7Cost"]);
            decenthomes.DH2Key8 = ConvertAdapter.ToBoolean(myRow["DH2Key8"]);
            decenthomes.DH2Key8Cost = ConvertAdapter.ToDouble(myRow["DH2Key8Cost"]);
            decenthomes.DH2Key9 = ConvertAdapter.ToBoolean(myRow["DH2Key9"]);
            decenthomes.DH2Key9Cost = ConvertAdapter.ToDouble(myRow["DH2Key9Cost"]);
            decenthomes.DH2KeyAge1 = ConvertAdapter.ToString(myRow["DH2KeyAge1"]);
            decenthomes.DH2KeyAge10 = ConvertAdapter.ToString(myRow["DH2KeyAge10"]);
            decenthomes.DH2KeyAge11 = ConvertAdapter.ToString(myRow["DH2KeyAge11"]);
            decenthomes.DH2KeyAge2 = ConvertAdapter.ToString(myRow["DH2KeyAge2"]);
            decenthomes.DH2KeyAge3 = ConvertAdapter.ToString(myRow["DH2KeyAge3"]);
            decenthomes.DH2KeyAge4 = ConvertAdapter.ToString(myRow["DH2KeyAge4"]);
            decenthomes.DH2KeyAge5 = ConvertAdapter.ToString(myRow["DH2KeyAge5"]);
            decenthomes.DH2KeyAge6 = ConvertAdapter.ToString(myRow["DH2KeyAge6"]);
            decenthomes.DH2KeyAge7 = ConvertAdapter.ToString(myRow["DH2KeyAge7"]);
            decenthomes.DH2KeyAge8 = ConvertAdapter.ToString(myRow["DH2KeyAge8"]);
            decenthomes.DH2KeyAge9 = ConvertAdapter.ToString(myRow["DH2KeyAge9"]);
            decenthomes.DH2KeyPoor1 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor1"]);
            decenthomes.DH2KeyPoor10 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor10"]);
            decenthomes.DH2KeyPoor11 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor11"]);
            decenthomes.DH2KeyPoor2 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor2"]);
            decenthomes.DH2KeyPoor3 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor3"]);
            decenthomes.DH2KeyPoor4 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor4"]);
            decenthomes.DH2KeyPoor5 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor5"]);
            decenthomes.DH2KeyPoor6 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor6"]);
            decenthomes.DH2KeyPoor7 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor7"]);
            decenthomes.DH2KeyPoor8 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor8"]);
            decenthomes.DH2KeyPoor9 = ConvertAdapter.ToBoolean(myRow["DH2KeyPoor9"]);
            decenthomes.DH2Other1 = ConvertAdapter.ToBoolean(myRow["DH2Other1"]);
            decenthomes.DH2Other1Cost = ConvertAdapter.ToDouble(myRow["DH2Other1Cost"]);
            decenthomes.DH2Other2 = ConvertAdapter.ToBoolean(myRow["DH2Other2"]);
            decenthomes.DH2Other2Cost = ConvertAdapter.ToDouble(myRow["DH2Other2Cost"]);
            decenthomes.DH2Other3 = ConvertAdapter.ToBoolean(myRow["DH2Other3"]);
            decenthomes.DH2Other3Cost = ConvertAdapter.ToDouble(myRow["DH2Other3Cost"]);
            decenthomes.DH2OtherAge1 = ConvertAdapter.ToString(myRow["DH2OtherAge1"]);
            decenthomes.DH2OtherAge2 = ConvertAdapter.ToString(myRow["DH2OtherAge2"]);
            decenthomes.DH2OtherAge3 = ConvertAdapter.ToString(myRow["DH2OtherAge3"]);
            decenthomes.DH2OtherPoor1 = ConvertAdapter.ToBoolean(myRow["DH2OtherPoor1"]);
            decenthomes.DH2OtherPoor2 = ConvertAdapter.ToBoolean(myRow["DH2OtherPoor2"]);
            decenthomes.DH2OtherPoor3 = ConvertAdapter.ToBoolean(myRow["DH2OtherPoor3"]);
            decenthomes.DH2TotalCost = ConvertAdapter.ToDouble(myRow["DH2TotalCost"]);

            return decenthomes;
        }

        /// <summary>
        /// Combines the key and other component projections. Each sub-method returns false when it
        /// supplies a year, and only those years are collected. If neither supplies one, this
        /// returns true and leaves ReplacementYear as the caller passed it. Otherwise it returns
        /// false with the earlier year; for example, a key year of 2031 and an other year of 2028
        /// give 2028.
        /// </summary>
        private bool GetFutureNonCompliantDH2Year(Lifespan.Transfer_Objects.DecentHomes Decenthomes, ref int ReplacementYear)
        {
            List<int> ReplacementYears = new List<int>();

            // The -1 is only added to the list when the call returns false, and by then the callee
            // has already overwritten it with a real year.
            int kYear = -1;
            if (!GetFutureNonCompliantDH2KeyYear(Decenthomes, ref kYear))
                ReplacementYears.Add(kYear);
            int oYear = -1;
            if (!GetFutureNonCompliantDH2OtherYear(Decenthomes, ref oYear))
                ReplacementYears.Add(oYear);

            if (ReplacementYears.Count == 0)
                return true;

            // An ascending sort puts the earliest projected year at index 0.
            ReplacementYears.Sort();
            ReplacementYear = ReplacementYears[0];
            return false;
        }

        /// <summary>
        /// Walks the key components in a fixed order. A component whose DH2KeyN flag is false adds
        /// no year; one whose flag is true is passed to a per-component method. Walls (DH2Key1) and
        /// roof (DH2Key3) use GetFutureNonCompliantWallsOrRoofYear, which only projects when the
        /// Poor flag is set; the rest use GetFutureNonCompliantCriteriaYear, which always projects.
        /// ReplacementYear is passed by ref, so each call overwrites it, and the final assignment
        /// sets it to the earliest collected year.
        /// </summary>
        private bool GetFutureNonCompliantDH2KeyYear(Lifespan.Transfer_Objects.DecentHomes Decenthomes, ref int ReplacementYear)
        {
            int keysPassed = 0;
            // Incremented together with each Add below, so it always equals
            // ReplacementYears.Count.
            int keysFailedWhichCanBeCompliant = 0;
            List<int> ReplacementYears = new List<int>();

            // walls
            if (!Decenthomes.DH2Key1)
            {
                keysPassed++;
            }
            else 
            {
                // Under the walls-or-roof rule, a wall not marked poor returns true and adds no
                // year, even when its flag is set.
                if (!GetFutureNonCompliantWallsOrRoofYear(Decenthomes.DH2KeyAge1, Decenthomes.DH2KeyPoor1, Decenthomes.DwellingType, "DH2Key1", ref ReplacementYear))
                {
                    keysFailedWhichCanBeCompliant++;
                    // The year just written through the ref parameter is saved here before the
                    // next component's call can overwrite it.
                    ReplacementYears.Add(ReplacementYear);
                }
            }

            // windows
            if (!Decenthomes.DH2Key2)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge2, Decenthomes.DH2KeyPoor2, Decenthomes.DwellingType, "DH2Key2", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }

            // roof
            if (!Decenthomes.DH2Key3)
                keysPassed++;
            else if (!GetFutureNonCompliantWallsOrRoofYear(Decenthomes.DH2KeyAge3, Decenthomes.DH2KeyPoor3, Decenthomes.DwellingType, "DH2Key3", ref ReplacementYear))
            {
                // The roof follows the same poor-only rule as the walls, using the DH2Key3
                // lifetimes of 50, 30 and 30 years.
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }

            // gutter
            if (!Decenthomes.DH2Key4)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge4, Decenthomes.DH2KeyPoor4, Decenthomes.DwellingType, "DH2Key4", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }

            // electrics
            if (!Decenthomes.DH2Key5)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge5, Decenthomes.DH2KeyPoor5, Decenthomes.DwellingType, "DH2Key5", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }

            // Components 6 and later all use the criteria rule, so each set flag adds a year.
            if (!Decenthomes.DH2Key6)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge6, Decenthomes.DH2KeyPoor6, Decenthomes.DwellingType, "DH2Key6", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }
            if (!Decenthomes.DH2Key7)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge7, Decenthomes.DH2KeyPoor7, Decenthomes.DwellingType, "DH2Key7", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }
            if (!Decenthomes.DH2Key7)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge7, Decenthomes.DH2KeyPoor7, Decenthomes.DwellingType, "DH2Key7", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }
            if (!Decenthomes.DH2Key8)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge8, Decenthomes.DH2KeyPoor8, Decenthomes.DwellingType, "DH2Key8", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }
            if (!Decenthomes.DH2Key9)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge9, Decenthomes.DH2KeyPoor9, Decenthomes.DwellingType, "DH2Key9", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }
            if (!Decenthomes.DH2Key10)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge10, Decenthomes.DH2KeyPoor10, Decenthomes.DwellingType, "DH2Key10", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }
            if (!Decenthomes.DH2Key11)
                keysPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2KeyAge11, Decenthomes.DH2KeyPoor11, Decenthomes.DwellingType, "DH2Key11", ref ReplacementYear))
            {
                keysFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }

            // Any set flag, other than a wall or roof that is not marked poor, reaches this branch
            // with at least one year collected.
            if (keysFailedWhichCanBeCompliant > 0)
            {
                // no year determined
                if (ReplacementYears.Count == 0)
                    return true;

                // still failing dh2
                ReplacementYears.Sort();
                // The earliest key year is chosen. For example, windows due in 2040 and gutters
                // due in 2033 give 2033.
                ReplacementYear = ReplacementYears[0];
                return false;
            }
            
            // pass dh2
            return true;
       }

        /// <summary>
        /// Applies the criteria rule to DH2Other1 to DH2Other3, each looked up in
        /// StateOfRepairLifeMap under its own field name, and collects a year for each set flag.
        /// Every criteria call overwrites ReplacementYear, so on a true return the caller's
        /// variable may still hold a year. GetFutureNonCompliantDH2Year ignores the value in that
        /// case.
        /// </summary>
        private bool GetFutureNonCompliantDH2OtherYear(Lifespan.Transfer_Objects.DecentHomes Decenthomes, ref int ReplacementYear)
        {
            int otherPassed = 0;

            int otherFailedWhichCanBeCompliant = 0;
            List<int> ReplacementYears = new List<int>();

            if (!Decenthomes.DH2Other1)
                otherPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2OtherAge1, Decenthomes.DH2OtherPoor1, Decenthomes.DwellingType, "DH2Other1", ref ReplacementYear))
            {
                otherFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }

            if (!Decenthomes.DH2Other2)
                otherPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2OtherAge2, Decenthomes.DH2OtherPoor2, Decenthomes.DwellingType, "DH2Other2", ref ReplacementYear))
            {
                otherFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }

            if (!Decenthomes.DH2Other3)
                otherPassed++;
            else if (!GetFutureNonCompliantCriteriaYear(Decenthomes.DH2OtherAge3, Decenthomes.DH2OtherPoor3, Decenthomes.DwellingType, "DH2Other3", ref ReplacementYear))
            {
                otherFailedWhichCanBeCompliant++;
                ReplacementYears.Add(ReplacementYear);
            }

            if (otherFailedWhichCanBeCompliant > 1)
            {
                // no year determined
                if (ReplacementYears.Count == 0)
                    return true;

                // still failing dh2
                ReplacementYears.Sort();
                // Example for a house: DH2Other2 aged 10 projects 40 - 10 + 1 = 31 years ahead,
                // and DH2Other3 aged 35 projects 40 - 35 + 1 = 6 years ahead. The second year is
                // the one chosen.
                ReplacementYear = ReplacementYears[0];
                return false;
            }

            // pass dh2
            return true;
        }
    
        /// <summary>
        /// Projects the year a component reaches the end of its lifetime and returns false in every
        /// case, so callers record a year for each component they pass in. An Age of "Old" gives
        /// the current year. Otherwise the lifetime is looked up by Fieldname, which must be a key
        /// of StateOfRepairLifeMap: a missing key gives null, and indexing that list would then
        /// throw.
        /// </summary>
        private bool GetFutureNonCompliantCriteriaYear(string Age, bool Poor, string DwellingType, string Fieldname, ref int ReplacementYear)
        {
            // Old is matched exactly and case-sensitively; any other text is converted to a number
            // below.
            if (Age == "Old")
                ReplacementYear = DateTime.Now.Year;
            else
            {
                int lifetime;
                List<int> lifetimes = (List<int>)StateOfRepairLifeMap[Fieldname];
                // Only these two exact strings select index 0 or index 1; every other value uses
                // index 2.
                if (DwellingType == "House or Bungalow")
                    lifetime = lifetimes[0];
                else if (DwellingType == "Flat (Less than 6 Storeys)")
                    lifetime = lifetimes[1];
                else
                    lifetime = lifetimes[2];

                int a = ConvertAdapter.ToInt32(Age);
                // The + 1 places the year one past the lifetime. Example: windows (DH2Key2) aged
                // 20 in a house give 60 - 20 + 1 = 41 years ahead.
                int b = lifetime - a + 1;
                // An age past the lifetime gives a negative offset. Clamping it to 0 makes an
                // overdue component project the current year; for example, age 70 against 60 gives
                // -9, then 0.
                if (b < 0)
                    b = 0;
                // The result uses the clock's current year, so the same data projects a later year
                // when run in a later calendar year.
                ReplacementYear = DateTime.Now.Year + b;
            }
                
            return false;
        }

        /// <summary>
        /// Uses the same projection as GetFutureNonCompliantCriteriaYear, but only for components
        /// marked poor. A poor component sets ReplacementYear and returns false. A component not
        /// marked poor returns true and leaves ReplacementYear unchanged, so the caller records no
        /// year for it.
        /// </summary>
        private bool GetFutureNonCompliantWallsOrRoofYear(string Age, bool Poor, string DwellingType, string Fieldname, ref int ReplacementYear)
        {
            if (Poor)
            {
                if (Age == "Old")
                    ReplacementYear = DateTime.Now.Year;
                else
                {
                    int lifetime;
                    // Example: a roof (DH2Key3) aged 12 in a Flat (Less than 6 Storeys) has a
                    // lifetime of 30, giving 30 - 12 + 1 = 19 years ahead.
                    List<int> lifetimes = (List<int>)StateOfRepairLifeMap[Fieldname];
                    if (DwellingType == "House or Bungalow")
                        lifetime = lifetimes[0];
                    else if (DwellingType == "Flat (Less than 6 Storeys)")
                        lifetime = lifetimes[1];
                    else
                        lifetime = lifetimes[2];

                    int a = ConvertAdapter.ToInt32(Age);
                    int b = lifetime - a + 1;
                    if (b < 0)
                        b = 0;
                    ReplacementYear = DateTime.Now.Year + b;
                }
                return false;
            }

            // doesnt need replacing while it's still not poor
            return true;
        }

        #endregion 
    }
}
