using System;

namespace Lifespan
{
    /// <summary>
    /// The WHERE part and ORDER BY of the property list query, made by PropertyListFilter.Build.
    /// sql holds the joins and the where clause, to follow "from [Surveys - Properties] ".
    /// </summary>
    public class PropertyListQuery
    {
        public string sql = string.Empty;
        public string OrderBy = " order by [Surveys - Properties].[UPRN]";

        /// <summary>Sorts on the given column list, e.g. "[Postcode] DESC".</summary>
        public void RawSort(string SortCriteria)
        {
            OrderBy = String.IsNullOrEmpty(SortCriteria) ? " order by [Surveys - Properties].[UPRN]" : " order by " + SortCriteria;
        }
    }
}
