using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Reflection;
using Lifespan.Common;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// The Decent Homes (DH2) assessment of a property: criterion A (DH1, HHSRS hazards), B (DH2,
    /// state of repair: key and other components), C (DH3, modern facilities) and D (DH4, thermal
    /// comfort). Each item has a flag that is true when it complies, a cost, a cost override and a
    /// minimum cost, named after the item (DH1_1, DH1_1Cost, DH1_1Override, DH1_1MinimumCost).
    /// </summary>
    public class DecentHomesBusObj
    {
        private static readonly FieldInfo[] Fields = typeof(DecentHomes).GetFields(BindingFlags.Public | BindingFlags.Instance);

        private static object Get(DecentHomes dh, string name)
        {
            return typeof(DecentHomes).GetField(name).GetValue(dh);
        }

        private static void Set(DecentHomes dh, string name, object value)
        {
            typeof(DecentHomes).GetField(name).SetValue(dh, value);
        }

        private static List<string> Items(string prefix, int count)
        {
            List<string> items = new List<string>();
            for (int i = 1; i <= count; i++) items.Add(prefix + i);
            return items;
        }

        /// <summary>
        /// Works out the cost of each failing item, the minimum cost, the compliance of each
        /// criterion and of the property, and the totals. With keepCosts false a failing item whose
        /// cost is not overridden takes the cost of [Decent Homes 2 - Costs]; with keepCosts true
        /// the costs stay as they were set (the cost-override form). A complying item costs nothing.
        /// </summary>
        public DecentHomes CalculateDecentHomes(DecentHomes dh, SQLServer server, bool keepCosts)
        {
            Hashtable unitCosts = new Hashtable();
            if (!keepCosts)
            {
                // A thermal comfort item (DH4_n) costs what its chosen type (Value) costs; a type
                // costing nothing complies. The other items have one row each.
                foreach (DataRow row in server.GetDataTable("select [AttributeFieldName], [Value], [Cost] from [Decent Homes 2 - Costs]").Rows)
                {
                    string item = ConvertAdapter.ToString(row["AttributeFieldName"]);
                    if (!item.StartsWith("DH4_") || ConvertAdapter.ToString(row["Value"]) == (string)Get(dh, item))
                        unitCosts[item] = ConvertAdapter.ToDouble(row["Cost"]);
                }
                foreach (string item in Items("DH4_", 3))
                    Set(dh, item + "Compliant", !unitCosts.ContainsKey(item) || (double)unitCosts[item] == 0);
                // A state of repair component fails when it is past its lifetime and in poor condition.
                DecentHomesDao dao = new DecentHomesDao();
                foreach (string item in Items("DH2Key", 11).Concat(Items("DH2Other", 3)))
                {
                    string ageField = item.StartsWith("DH2Key") ? "DH2KeyAge" + item.Substring(6) : "DH2OtherAge" + item.Substring(8);
                    Set(dh, item, !(IsOld((string)Get(dh, ageField), dao.GetDecentHomesLifetime(dh.DwellingType, item, server))
                        && (bool)Get(dh, ageField.Replace("Age", "Poor"))));
                }
            }

            double total = 0, minimum = 0;
            bool dh1 = Criterion(dh, Items("DH1_", 9), "", 0, keepCosts, unitCosts, ref total, ref minimum, "DH1");
            double keyTotal = 0, keyMinimum = 0, otherTotal = 0, otherMinimum = 0;
            bool keys = Criterion(dh, Items("DH2Key", 11), "", 0, keepCosts, unitCosts, ref keyTotal, ref keyMinimum, "DH2Key");
            // Other components: two or more failing fail the criterion.
            bool others = Criterion(dh, Items("DH2Other", 3), "", 1, keepCosts, unitCosts, ref otherTotal, ref otherMinimum, "DH2Other");
            dh.DH2Compliant = keys && others;
            dh.DH2TotalCost = keyTotal + otherTotal;
            dh.DH2MinimumCost = keyMinimum + otherMinimum;
            total += dh.DH2TotalCost;
            minimum += dh.DH2MinimumCost;
            // Modern facilities: three or more lacking fail the criterion.
            bool dh3 = Criterion(dh, Items("DH3_", 6), "", 2, keepCosts, unitCosts, ref total, ref minimum, "DH3");
            bool dh4 = Criterion(dh, Items("DH4_", 3), "Compliant", 0, keepCosts, unitCosts, ref total, ref minimum, "DH4");

            dh.DH2NonCompliantAttributes = (short)(dh.DH2KeyNonCompliantAttributes + dh.DH2OtherNonCompliantAttributes);
            dh.TotalNonCompliantAttributes = (short)(dh.DH1NonCompliantAttributes + dh.DH2NonCompliantAttributes + dh.DH3NonCompliantAttributes + dh.DH4NonCompliantAttributes);
            dh.TotalNonCompliantCategories = (short)((dh1 ? 0 : 1) + (dh.DH2Compliant ? 0 : 1) + (dh3 ? 0 : 1) + (dh4 ? 0 : 1));
            dh.Compliant = dh.CompliantOverride || (dh1 && dh.DH2Compliant && dh3 && dh4);
            dh.TotalCost = total;
            dh.MinimumCost = minimum;
            return dh;
        }

        /// <summary>
        /// One criterion (or the key/other half of DH2): fails when more than allowedFailures of
        /// its items fail. The minimum cost is that of the cheapest failing items whose repair
        /// brings the count of failures down to allowedFailures. Adds the criterion's total and
        /// minimum cost to total and minimum, and sets its Compliant, TotalCost and MinimumCost.
        /// </summary>
        private bool Criterion(DecentHomes dh, List<string> items, string compliantSuffix, int allowedFailures, bool keepCosts,
            Hashtable unitCosts, ref double total, ref double minimum, string criterion)
        {
            List<string> failing = new List<string>();
            double criterionTotal = 0;
            foreach (string item in items)
            {
                bool complies = (bool)Get(dh, item + compliantSuffix);
                if (complies)
                {
                    Set(dh, item + "Cost", 0.0);
                    Set(dh, item + "Override", false);
                }
                else
                {
                    if (!keepCosts && !(bool)Get(dh, item + "Override"))
                    {
                        Set(dh, item + "Cost", unitCosts.ContainsKey(item) ? (double)unitCosts[item] : 0.0);
                    }
                    failing.Add(item);
                    criterionTotal += (double)Get(dh, item + "Cost");
                }
                Set(dh, item + "MinimumCost", 0.0);
            }

            failing.Sort((a, b) => ((double)Get(dh, a + "Cost")).CompareTo((double)Get(dh, b + "Cost")));
            double criterionMinimum = 0;
            for (int i = 0; i < failing.Count - allowedFailures; i++)
            {
                Set(dh, failing[i] + "MinimumCost", Get(dh, failing[i] + "Cost"));
                criterionMinimum += (double)Get(dh, failing[i] + "Cost");
            }

            bool compliant = failing.Count <= allowedFailures;
            Set(dh, criterion + "Compliant", compliant);
            Set(dh, criterion + "TotalCost", criterionTotal);
            Set(dh, criterion + "MinimumCost", criterionMinimum);
            Set(dh, criterion + "NonCompliantAttributes", (short)failing.Count);
            total += criterionTotal;
            minimum += criterionMinimum;
            return compliant;
        }

        /// <summary>
        /// "Old", or an age in years beyond the component's lifetime (-1: none given).
        /// </summary>
        private static bool IsOld(string Age, int lifetime)
        {
            int years;
            return Age == "Old" || (int.TryParse(Age, out years) && lifetime >= 0 && years > lifetime);
        }

        /// <summary>
        /// After maintenance work on the components that a rate is linked to (its DH2Key1..11 and
        /// DH2Other1..3 flags), gives those components of each property the new age and condition,
        /// recalculates the assessment and stores it. A component fails when it is past its
        /// lifetime ("Old", or older than the lifetime of [Decent Homes 2 - Ages]) and in poor
        /// condition (worse); an ignored component complies. Properties without an assessment are
        /// left alone.
        /// </summary>
        public void UpdateDH2Data(ArrayList PropertyCodes, int RatesDataCode, bool Ignored, string Age, bool Worse, SQLServer server)
        {
            RatesData rates = new RatesDao().SelectRatesData(RatesDataCode, server);
            if (rates == null) return;
            DecentHomesDao dao = new DecentHomesDao();
            foreach (object propertyCode in PropertyCodes)
            {
                DecentHomes dh = dao.SelectDecentHomes(ConvertAdapter.ToInt32(propertyCode), server);
                if (dh == null) continue;
                bool changed = false;
                foreach (string item in Items("DH2Key", 11).Concat(Items("DH2Other", 3)))
                {
                    if (!(bool)typeof(RatesData).GetField(item).GetValue(rates)) continue;
                    string ageField = item.StartsWith("DH2Key") ? "DH2KeyAge" + item.Substring(6) : "DH2OtherAge" + item.Substring(8);
                    string poorField = ageField.Replace("Age", "Poor");
                    Set(dh, ageField, Age);
                    Set(dh, poorField, Worse);
                    Set(dh, item, Ignored || !(IsOld(Age, dao.GetDecentHomesLifetime(dh.DwellingType, item, server)) && Worse));
                    changed = true;
                }
                if (!changed) continue;
                CalculateDecentHomes(dh, server, false);
                dao.UpdateDecentHomes(dh, server);
            }
        }
    }
}
