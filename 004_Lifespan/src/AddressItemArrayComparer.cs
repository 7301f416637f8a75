using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// Orders the rows of the property list by the text of one column: as numbers when both are
    /// numbers (the ranking column, e.g. "1,250"), otherwise as text; rows without a value go last.
    /// </summary>
    public class AddressItemArrayComparer : IComparer<ListViewItem>
    {
        public SortOrder OrderOfSort = SortOrder.Ascending;
        public int SubItemIndex;

        public int Compare(ListViewItem x, ListViewItem y)
        {
            if (OrderOfSort == SortOrder.None) return 0;
            string a = Text(x), b = Text(y);
            if (a.Length == 0 || b.Length == 0) return (a.Length == 0 ? 1 : 0) - (b.Length == 0 ? 1 : 0);
            double numberA, numberB;
            int result;
            if (double.TryParse(a, NumberStyles.Number, Utilities.culture, out numberA) && double.TryParse(b, NumberStyles.Number, Utilities.culture, out numberB))
                result = numberA.CompareTo(numberB);
            else
                result = string.Compare(a, b, StringComparison.CurrentCultureIgnoreCase);
            return OrderOfSort == SortOrder.Descending ? -result : result;
        }

        private string Text(ListViewItem item)
        {
            if (item == null || SubItemIndex < 0 || SubItemIndex >= item.SubItems.Count) return string.Empty;
            return item.SubItems[SubItemIndex].Text ?? string.Empty;
        }
    }
}
