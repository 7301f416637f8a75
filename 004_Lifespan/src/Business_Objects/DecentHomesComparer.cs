/*
 * Orders integer keys by looking each one up in one of two dictionaries supplied at construction,
 * either property appraisals or area items. Keys are ranked by the looked-up cost in ascending
 * order, and ties are broken by an identifier. A key that is missing from the dictionary being
 * used makes the dictionary indexer throw KeyNotFoundException.
 */
using System.Collections.Generic;
using System;
using Lifespan.Transfer_Objects;

namespace Lifespan.Business_Objects
{
    class DecentHomesComparer : IComparer<Int32>
    {
        
        /// <summary>
        /// Each constructor replaces only one of these dictionaries, so the other one stays an
        /// empty dictionary.
        /// </summary>
        private Dictionary<Int32, PropertyAppraisal> propertyCache = new Dictionary<Int32, PropertyAppraisal>();
        private Dictionary<Int32, AreaItem> areaCache = new Dictionary<Int32, AreaItem>();

        public DecentHomesComparer(Dictionary<int, PropertyAppraisal> cache)
        {
            propertyCache = cache;
        }

        public DecentHomesComparer(Dictionary<int, AreaItem> cache)
        {
            areaCache = cache;
        }

        public int Compare (int x, int y) 
        {
            int result = 0;


            // The source is chosen by count, so a property dictionary with no entries sends every
            // lookup to the area dictionary.
            if (propertyCache.Count > 0)
            {
                // Keys with an expenditure value sort before keys without one. For example, if x
                // has 500 and y has null, the result is -1, so x comes first.
                if (propertyCache[x].DecentHomesExpenditure != null && propertyCache[y].DecentHomesExpenditure != null)
                {
                    result = propertyCache[x].DecentHomesExpenditure.Value.CompareTo(propertyCache[y].DecentHomesExpenditure.Value);

                    if (result == 0)
                    {
                        // Equal expenditures fall back to UPRN, so equal costs still get a fixed
                        // order.
                        result = propertyCache[x].UPRN.CompareTo(propertyCache[y].UPRN);

                    }
                }
                else if (propertyCache[x].DecentHomesExpenditure == null && propertyCache[y].DecentHomesExpenditure == null)
                {
                    result = propertyCache[x].UPRN.CompareTo(propertyCache[y].UPRN);

                }
                else if (propertyCache[x].DecentHomesExpenditure != null)
                {
                    result = -1;
                }
                else if (propertyCache[y].DecentHomesExpenditure != null)
                {
                    result = 1;
                }
            }
            else
            {
                // Area items follow the same rules, using TotalCost and then Name.
                if (areaCache[x].TotalCost != null && areaCache[y].TotalCost != null)
                {
                    result = areaCache[x].TotalCost.Value.CompareTo(areaCache[y].TotalCost.Value);

                    if (result == 0)
                    {
                        result = areaCache[x].Name.CompareTo(areaCache[y].Name);
                    }
                }
                else if (areaCache[x].TotalCost == null && areaCache[y].TotalCost == null)
                {
                    result = areaCache[x].Name.CompareTo(areaCache[y].Name);
                }
                else if (areaCache[x].TotalCost != null)
                {
                    result = -1;
                }
                else if (areaCache[y].TotalCost != null)
                {
                    result = 1;
                }
            }

            return result;
        }
    
    
    }
}
