/*
 * Spreads groups of works across a range of years so that yearly cost totals come out as even as
 * possible, and returns the moves needed to get there. Callers fill the command with
 * SmoothingGroup items through the list-style members and then call Smooth. Smooth sorts groups
 * and their works by cost, deals the groups out to the years with the lowest running totals first,
 * and emits a MoveWorksCommand for each works item whose year changes. Smooth empties the group
 * list as it runs. Clone, Equals and GetHashCode use only the year range and EssentialWorks, never
 * the groups.
 */
using System;
using System.Collections.Generic;
using Lifespan.Core;

namespace Lifespan.Business_Objects
{
    [Serializable]
    public class CostSmoothingCommand : ICloneable
    {
        #region VARIABLES

        public int SmoothingStartYear;
        public int SmoothingEndYear;
        public List<SmoothingWorks> EssentialWorks = new List<SmoothingWorks>();

        /// <summary>
        /// Groups waiting for Smooth, filled through Add, Insert and the indexers; marked
        /// XmlIgnore.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        private List<SmoothingGroup> list = new List<SmoothingGroup>();

        #endregion

        #region CTORS

        public CostSmoothingCommand()
        { }

        public CostSmoothingCommand(int StartYear, int EndYear)
        {
            this.list.Clear();
            this.SmoothingStartYear = StartYear;
            this.SmoothingEndYear = EndYear;
        }

        #endregion

        #region METHODS

        public List<MoveWorksCommand> Smooth()
        {
            List<MoveWorksCommand> MoveCommandList = new List<MoveWorksCommand>();

            // Largest groups go first, so the heaviest costs are placed while year totals are
            // still low; List.Sort is not stable, so groups of equal cost may come out in either
            // order.
            this.list.Sort(new SmoothingGroupsComparer());

            foreach (SmoothingGroup group in this)
            {
                // foreach over this runs through the public GetEnumerator; each group's works are
                // sorted by descending cost, which sets the order of the emitted move commands
                // within a group.
                group.SortWorks();
            }

            // prepare table
            List<YearTotal> tableOfYearTotals = new List<YearTotal>();
            // One zero total for each year from start to end inclusive; for example, 2020 to 2022
            // gives three entries.
            for (int i = SmoothingStartYear; i <= SmoothingEndYear; i++)
                tableOfYearTotals.Add(new YearTotal(i, 0));

            // The first pass keeps calendar order because every total is still zero; each later
            // pass sorts ascending by total, so the lightest years receive the next groups.
            bool forceSort = true;
            while (this.list.Count > 0)
            {
                if (forceSort == false)
                    tableOfYearTotals.Sort(new YearTotalComparer());

                forceSort = false;

                // Each year in table order takes the current head group. For example, with years
                // 2020 to 2022 and groups costing 50, 30, 20 and 10, pass one gives 2020 50, 2021
                // 30 and 2022 20; pass two sorts 2022 first, and it takes the 10 to reach 30.
                foreach (YearTotal yearTotal in tableOfYearTotals)
                {
                    SmoothingGroup currentGroup = list[0];

                    foreach (SmoothingWorks works in currentGroup.Works)
                    {
                        // Works already in the chosen year need no command.
                        if (yearTotal.Year != works.OriginalYear)
                            MoveCommandList.Add(new MoveWorksCommand(works.RatesDataCode, works.Filter, works.OriginalYear, works.OriginalYear, yearTotal.Year));
                    }

                    yearTotal.Total += currentGroup.TotalGroupCost;

                    list.RemoveAt(0);

                    // Stops mid-pass once every group is placed, so the remaining years keep their
                    // totals.
                    if (this.list.Count == 0)
                        break;
                }
            }

            return MoveCommandList;
        }

        #region ILIST IMPLEMENTATION

        public int IndexOf(SmoothingGroup item)
        {
            return list.IndexOf(item);
        }

        public void Insert(int index, SmoothingGroup item)
        {
            list.Insert(index, item);
        }

        public void RemoveAt(int index)
        {
            list.RemoveAt(index);
        }

        public SmoothingGroup this[int index]
        {
            get
            {
                return list[index];
            }
            set
            {
                list[index] = value;
            }
        }

        /// <summary>
        /// Finds the group by SmoothingGroup equality, which means the same GroupingFilter; if
        /// nothing matches, IndexOf gives -1 and the list indexer throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        public SmoothingGroup this[SmoothingGroup item]
        {
            get
            {
                return this[IndexOf(item)];
            }
            set
            {
                this[IndexOf(item)] = value;
            }
        }

        public void Add(SmoothingGroup item)
        {
            list.Add(item);
        }

        public void Clear()
        {
            list.Clear();
        }

        public bool Contains(SmoothingGroup item)
        {
            return list.Contains(item);
        }

        public void CopyTo(SmoothingGroup[] array, int arrayIndex)
        {
            list.CopyTo(array, arrayIndex);
        }

        public int Count
        {
            get { return list.Count; }
        }

        public bool IsReadOnly
        {
            get { return false; }
        }

        public bool Remove(SmoothingGroup item)
        {
            return list.Remove(item);
        }

        #region IENUMERABLE IMPLEMENTATION

        /// <summary>
        /// Changing the group list while this enumerator is in use makes it throw
        /// InvalidOperationException.
        /// </summary>
        public IEnumerator<SmoothingGroup> GetEnumerator()
        {
            return list.GetEnumerator();
        }

        #endregion

        #region HELPER CLASSES

        /// <summary>
        /// Holds the total cost of groups for each year
        /// </summary>
        internal class YearTotal
        {
            public int Year;
            public double Total;

            public YearTotal(int year, double total)
            {
                this.Year = year;
                this.Total = total;
            }

            public override string ToString()
            {
                return this.Year + " : " + this.Total;
            }
        }

        #region YearTotalComparer

        internal class YearTotalComparer : IComparer<YearTotal>
        {
            #region IComparer<YearTotal> Members

            /// <summary>
            /// Compares two YearTotal instances
            /// </summary>
            /// <param name="x"></param>
            /// <param name="y"></param>
            /// <returns>-1 if x is less than y, 0 if equal, 1 if x is Greater than y</returns>
            public int Compare(YearTotal x, YearTotal y)
            {
                return x.Total.CompareTo(y.Total);
            }

            #endregion
        }

        #endregion YearTotalComparer

        #endregion HELPER CLASSES

        #endregion ILIST IMPLEMENTATION

        #endregion

        #region ICLONABLE IMPLEMENTATION

        public object Clone()
        {
            // Copies the year range, but the copy shares the same EssentialWorks list instance;
            // its group list starts empty.
            return new CostSmoothingCommand() { SmoothingStartYear = SmoothingStartYear, SmoothingEndYear = SmoothingEndYear, EssentialWorks = EssentialWorks };
        }

        #endregion

        #region EQUALITY & HASHING

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            CostSmoothingCommand other;

            try
            {
                other = (CostSmoothingCommand)obj;
            }
            catch
            {
                return false;
            }

            if (SmoothingStartYear != other.SmoothingStartYear)
                return false;

            if (SmoothingEndYear != other.SmoothingEndYear)
                return false;

            // Compares list references, not contents, so two commands holding separate lists with
            // equal items are unequal.
            if (EssentialWorks != other.EssentialWorks)
                return false;

            return true;
        }

        public override int GetHashCode()
        {
            unchecked
            {
                int hash = SmoothingStartYear;
                hash = hash * 31 + SmoothingEndYear;
                // List<T> does not override GetHashCode, so this hash follows the list reference,
                // in line with Equals.
                hash = hash * 31 + (EssentialWorks == null ? 0 : EssentialWorks.GetHashCode());
                return hash;
            }
        }

        #endregion
    }
}
