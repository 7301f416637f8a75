using System;
using System.Collections.Generic;

namespace Lifespan.Business_Objects
{
    /// <summary>Orders data dictionary fields by the name the user sees, ignoring case.</summary>
    public class DataDictionaryFieldItemStringComparer : IComparer<DataDictionary.FieldItem>
    {
        public int Compare(DataDictionary.FieldItem x, DataDictionary.FieldItem y)
        {
            return string.Compare(x.HumanFieldName, y.HumanFieldName, StringComparison.CurrentCultureIgnoreCase);
        }
    }
}
