/*
 * Comparers that order integer keys for ListView sorting by looking each key up in a dictionary
 * supplied to their constructor. Each class has two modes, one per constructor, and Compare picks
 * the mode at run time by testing whether one dictionary is empty. The mode not chosen keeps its
 * empty default dictionary. Within a mode, both items are first classed by whether they have a
 * value: PropertyRankingsComparer puts unranked (zero) items first, while the other two comparers
 * put items with a value before those without. Ties and double-missing cases fall back to UPRN or
 * to Name, and a key absent from the dictionary in use throws KeyNotFoundException.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using Lifespan.Transfer_Objects;
using Lifespan.Core;
using System.Windows.Forms;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// This class allows sorting of the ListView items based on a dictionary
    /// </summary>
    internal class PropertyRankingsComparer : IComparer<int>
    {
        #region Variables

        /// <summary>
        /// Indexed directly by the key, so every key compared in this mode must also be a valid
        /// position in this array; it is read only to break ties between two unranked items by
        /// their Text.
        /// </summary>
        ListViewItem[] addressItemArray;
        /// <summary>
        /// Filled only by the two-argument constructor; whether it is empty decides which mode
        /// Compare uses.
        /// </summary>
        Dictionary<int, uint> propertyToRankings = new Dictionary<int, uint>();
        /// <summary>
        /// Read only when propertyToRankings is empty.
        /// </summary>
        Dictionary<int, PropertyAppraisal> propertyToRankingsPropAppr = new Dictionary<int, PropertyAppraisal>();
        #endregion

        #region Constructor

        /// <summary>
        /// Both dictionaries stay empty here, so Compare goes to the appraisal branch and any key
        /// lookup throws KeyNotFoundException.
        /// </summary>
        public PropertyRankingsComparer()
        {
        }

        public PropertyRankingsComparer(Dictionary<int, uint> rankings, ListViewItem[] addressArray)
        {
            this.propertyToRankings = rankings;
            this.addressItemArray = addressArray;
        }

        public PropertyRankingsComparer(Dictionary<int, PropertyAppraisal> rankings)
        {
            this.propertyToRankingsPropAppr = rankings;
        }

        #endregion

        #region Classes
        /// <summary>
        /// Compares two properties using overall ranking to see who is higher in the list
        /// </summary>
        /// <param name="x">Key of a property used in the list view</param>
        /// <param name="y">Key of a property used in the list view</param>
        public int Compare(int x, int y)
        {
            int returnValue = 0;

            // An empty rankings dictionary passed to the two-argument constructor also lands in
            // this appraisal branch.
            if (this.propertyToRankings.Count == 0)
            {
                // Both ranked: ascending by OverallRanking, so ranks 2 and 5 give a negative
                // result and 2 sorts first.
                if (this.propertyToRankingsPropAppr[x].OverallRanking > 0 && this.propertyToRankingsPropAppr[y].OverallRanking > 0)
                {
                    uint xComparer = this.propertyToRankingsPropAppr[x].OverallRanking;
                    returnValue = xComparer.CompareTo(this.propertyToRankingsPropAppr[y].OverallRanking);
                }
                else if (this.propertyToRankingsPropAppr[x].OverallRanking == 0 && this.propertyToRankingsPropAppr[y].OverallRanking == 0)
                {
                    // Both unranked: ordered by UPRN instead.
                    returnValue = this.propertyToRankingsPropAppr[x].UPRN.CompareTo(this.propertyToRankingsPropAppr[y].UPRN);
                }
                else if (this.propertyToRankingsPropAppr[x].OverallRanking == 0)
                {
                    // Zero means unranked, and unranked items go before ranked ones: ranks 0 and 3
                    // give -1, so the 0 comes first.
                    returnValue = -1;
                }
                else
                {
                    returnValue = 1;
                }
            }
            else
            {
                // Same rules as above, but using the raw rankings, with ties between unranked
                // items broken by the ListView item text.
                if (this.propertyToRankings[x] > 0 && this.propertyToRankings[y] > 0)
                {
                    returnValue = this.propertyToRankings[x].CompareTo(this.propertyToRankings[y]);
                }
                else if (this.propertyToRankings[x] == 0 && this.propertyToRankings[y] == 0)
                {
                    // string.CompareTo uses the current culture's ordering.
                    returnValue = this.addressItemArray[x].Text.CompareTo(this.addressItemArray[y].Text);
                }
                else if (this.propertyToRankings[x] == 0)
                {
                    returnValue = -1;
                }
                else
                {
                    returnValue = 1;
                }
            }

            return returnValue;
        }
        #endregion
    }

    /// <summary>
    /// This class allows sorting of the ListView items based on a dictionary
    /// </summary>
    internal class RdSAPComparer : IComparer<int>
    {
        /// <summary>
        /// Whichever constructor is used, the other cache keeps its empty default, and that
        /// emptiness selects the mode.
        /// </summary>
        private Dictionary<int, PropertyAppraisal> propertyCache = new Dictionary<int, PropertyAppraisal>();
        private Dictionary<int, AreaItem> areaCache = new Dictionary<int, AreaItem>();
        public RdSAPComparer(Dictionary<int, PropertyAppraisal> cache)
        {
            this.propertyCache = cache;
        }

        public RdSAPComparer(Dictionary<int, AreaItem> cache)
        {
            this.areaCache = cache;
        }

        /// <summary>
        /// Compares two properties or areas using their RdSAP difference
        /// </summary>
        /// <param name="x">Key of a property or area used in the list view</param>
        /// <param name="y">Key of a property or area used in the list view</param>
        public int Compare(int x, int y)
        {
            int returnValue = 0;
            // An empty property cache falls through to the area branch, where lookups in an empty
            // area cache throw.
            if (this.propertyCache.Count > 0)
            {
                // Both have a value: ascending by RdSAPDifference, with UPRN as the tie-breaker.
                if (this.propertyCache[x].RdSAPDifference != null && this.propertyCache[y].RdSAPDifference != null)
                {
                    returnValue = this.propertyCache[x].RdSAPDifference.Value.CompareTo(this.propertyCache[y].RdSAPDifference.Value);
                    if (returnValue == 0)
                    {
                        returnValue = this.propertyCache[x].UPRN.CompareTo(this.propertyCache[y].UPRN);
                    }
                }
                else if (this.propertyCache[x].RdSAPDifference == null && this.propertyCache[y].RdSAPDifference == null)
                {
                    returnValue = this.propertyCache[x].UPRN.CompareTo(this.propertyCache[y].UPRN);
                }
                else if (this.propertyCache[x].RdSAPDifference != null)
                {
                    // Unlike PropertyRankingsComparer, items with a value go first: x = -4 and y =
                    // null give -1.
                    returnValue = -1;
                }
                else if (this.propertyCache[y].RdSAPDifference != null)
                {
                    // Reached whenever x has no value and y has one.
                    returnValue = 1;
                }

            }
            else
            {
                // Area mode follows the same rules using SAPDifference, with Name as the
                // tie-breaker.
                if (this.areaCache[x].SAPDifference != null && this.areaCache[y].SAPDifference != null)
                {
                    returnValue = this.areaCache[x].SAPDifference.Value.CompareTo(this.areaCache[y].SAPDifference.Value);
                    if (returnValue == 0)
                    {
                        returnValue = this.areaCache[x].Name.CompareTo(this.areaCache[y].Name);
                    }
                }
                else if (this.areaCache[x].SAPDifference == null && this.areaCache[y].SAPDifference == null)
                {
                    returnValue = this.areaCache[x].Name.CompareTo(this.areaCache[y].Name);
                }
                else if (this.areaCache[x].SAPDifference != null)
                {
                    returnValue = -1;
                }
                else if (this.areaCache[y].SAPDifference != null)
                {
                    returnValue = 1;
                }
            }

            return returnValue;
        }
    }

    /// <summary>
    /// This class allows sorting of the ListView items based on a dictionary
    /// </summary>
    internal class PropertyMaintenanceComparer : IComparer<int>
    {
        /// <summary>
        /// As with RdSAPComparer, only one cache is filled, and the property cache being empty
        /// selects area mode.
        /// </summary>
        private Dictionary<int, PropertyAppraisal> propertyCache = new Dictionary<int, PropertyAppraisal>();
        private Dictionary<int, AreaItem> areaItemsCache = new Dictionary<int, AreaItem>();

        public PropertyMaintenanceComparer(Dictionary<int, PropertyAppraisal> cache)
        {
            this.propertyCache = cache;
        }

        public PropertyMaintenanceComparer(Dictionary<int, AreaItem> cache)
        {
            this.areaItemsCache = cache;
        }

        /// <summary>
        /// Orders by CapitalInvestmentExpenditure for properties or Cost for areas, ascending, with
        /// known values before missing ones and UPRN or Name breaking ties.
        /// </summary>
        public int Compare(int x, int y)
        {
            int returnValue = 0;
            if (this.propertyCache.Count > 0)
            {
                if (this.propertyCache[x].CapitalInvestmentExpenditure != null && this.propertyCache[y].CapitalInvestmentExpenditure != null)
                {
                    returnValue = this.propertyCache[x].CapitalInvestmentExpenditure.Value.CompareTo(this.propertyCache[y].CapitalInvestmentExpenditure.Value);
                    if (returnValue == 0)
                    {
                        returnValue = this.propertyCache[x].UPRN.CompareTo(this.propertyCache[y].UPRN);
                    }
                }
                else if (this.propertyCache[x].CapitalInvestmentExpenditure == null && this.propertyCache[y].CapitalInvestmentExpenditure == null)
                {
                    returnValue = this.propertyCache[x].UPRN.CompareTo(this.propertyCache[y].UPRN);
                }
                else if (this.propertyCache[x].CapitalInvestmentExpenditure != null)
                {
                    // Only x has a value, so it sorts first: 1200 against null gives -1.
                    returnValue = -1;
                }
                else if (this.propertyCache[y].CapitalInvestmentExpenditure != null)
                {
                    returnValue = 1;
                }

            }
            else
            {

                // Area mode compares Cost, then Name.
                if (this.areaItemsCache[x].Cost != null && this.areaItemsCache[y].Cost != null)
                {
                    returnValue = this.areaItemsCache[x].Cost.Value.CompareTo(this.areaItemsCache[y].Cost.Value);
                    if (returnValue == 0)
                    {
                        returnValue = this.areaItemsCache[x].Name.CompareTo(this.areaItemsCache[y].Name);
                    }
                }
                else if (this.areaItemsCache[x].Cost == null && this.areaItemsCache[y].Cost == null)
                {
                    returnValue = this.areaItemsCache[x].Name.CompareTo(this.areaItemsCache[y].Name);
                }
                else if (this.areaItemsCache[x].Cost != null)
                {
                    returnValue = -1;
                }
                else if (this.areaItemsCache[y].Cost != null)
                {
                    returnValue = 1;
                }
            }

            return returnValue;
        }
    }
}
