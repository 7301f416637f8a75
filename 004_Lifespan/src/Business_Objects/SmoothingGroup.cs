/*
 * Defines the units that cost smoothing moves around. A SmoothingGroup collects SmoothingWorks
 * items under one grouping filter and reports their summed cost, and two comparers order works and
 * groups from the largest cost to the smallest. Groups and works compare equal on selected fields,
 * through both Equals and the overloaded == and != operators, while GetHashCode defers to object.
 */
using System;
using System.Collections.Generic;

namespace Lifespan.Business_Objects
{
    #region SmoothingGroup

    [Serializable]
    public class SmoothingGroup
    {
        #region PUBLIC PROPERTIES

        /// <summary>
        /// Marked XmlIgnore, so XML serialization skips the works, and a deserialized group starts
        /// with an empty list and a TotalGroupCost of 0.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public List<SmoothingWorks> Works = new List<SmoothingWorks>();
        public ConventionalFilter GroupingFilter;

        /// <summary>
        /// Summed again on every read, so it reflects later changes to Works; an empty group totals
        /// 0.
        /// </summary>
        public double TotalGroupCost
        {
            get
            {
                double total = 0;
                foreach (SmoothingWorks works in this.Works)
                {
                    total += works.TotalCost;
                }

                return total;
            }
        }

        #endregion

        #region CTORS

        public SmoothingGroup()
        { }

        public SmoothingGroup(ConventionalFilter groupingFilter)
        {
            this.GroupingFilter = groupingFilter;
        }

        #endregion

        #region METHODS

        /// <summary>
        /// Sorts the works list descending by their TotalCost property
        /// </summary>
        public void SortWorks()
        {
            // Equal costs may trade places because List.Sort is not stable.
            this.Works.Sort(new SmoothingWorksComparer());
        }

        #endregion

        #region EQUALITY & HASHING

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // The is test turns an object of another type into false rather than an invalid cast.
            if (!(obj is SmoothingGroup))
                return false;

            SmoothingGroup other = (SmoothingGroup)obj;

            return MembersAreEqual(this, other);
        }

        /// <summary>
        /// Only GroupingFilter takes part, compared with the != operator of ConventionalFilter;
        /// Works are ignored, so two groups with the same filter are equal whatever they contain.
        /// </summary>
        private static bool MembersAreEqual(SmoothingGroup a, SmoothingGroup b)
        {
            if (a.GroupingFilter != b.GroupingFilter)
                return false;

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        public static bool operator ==(SmoothingGroup a, SmoothingGroup b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
                return true;

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
                return false;

            // Neither side is null here; the casts to object in the checks above keep them from
            // calling this operator again.
            return MembersAreEqual(a, b);
        }

        public static bool operator !=(SmoothingGroup a, SmoothingGroup b)
        {
            return !(a == b);
        }

        public override string ToString()
        {
            // A null GroupingFilter throws NullReferenceException here.
            return GroupingFilter.BuildHumanQuery();
        }

        #endregion
    }

    #endregion SmoothingGroup

    #region SmoothingWorks

    [Serializable]
    public class SmoothingWorks
    {
        #region VARIABLES

        /// <summary>
        /// Equality uses RatesDataCode, Filter and OriginalYear; TotalCost only drives sorting and
        /// group totals.
        /// </summary>
        public int RatesDataCode;
        public double TotalCost;
        /// <summary>
        /// Smooth compares this year with the target year to decide whether a move command is
        /// needed; the three-argument constructor leaves it at 0.
        /// </summary>
        public int OriginalYear;
        public ConventionalFilter Filter;

        #endregion

        #region CTORS

        public SmoothingWorks()
        { }

        public SmoothingWorks(ConventionalFilter filter, int RatesDataCode, double TotalCost)
        {
            this.Filter = filter;
            this.RatesDataCode = RatesDataCode;
            this.TotalCost = TotalCost;
        }

        #endregion

        #region EQUALITY & HASHING

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            if (!(obj is SmoothingWorks))
                return false;

            SmoothingWorks other = (SmoothingWorks)obj;

            return MembersAreEqual(this, other);
        }

        private static bool MembersAreEqual(SmoothingWorks a, SmoothingWorks b)
        {
            if (a.RatesDataCode != b.RatesDataCode)
                return false;

            if (a.Filter != b.Filter)
                return false;

            if (a.OriginalYear != b.OriginalYear)
                return false;

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        public static bool operator ==(SmoothingWorks a, SmoothingWorks b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
                return true;

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
                return false;

            return MembersAreEqual(a, b);
        }

        public static bool operator !=(SmoothingWorks a, SmoothingWorks b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Goes through the three-argument constructor, so the copy carries Filter, RatesDataCode
        /// and TotalCost, and its OriginalYear starts at 0.
        /// </summary>
        public SmoothingWorks Clone()
        {
            return new SmoothingWorks(this.Filter, this.RatesDataCode, this.TotalCost);
        }

        public override string ToString()
        {
            // A works in 2021 with code 7 prints as "2021 : 7 - " followed by its filter's query
            // text.
            return this.OriginalYear + " : " + this.RatesDataCode + " - " + this.Filter.BuildHumanQuery();
        }

        #endregion EQUALITY & HASHING
    }

    #endregion SmoothingWorks

    #region SmoothingWorksComparer

    public class SmoothingWorksComparer : IComparer<SmoothingWorks>
    {
        #region IComparer<SmoothingWorks> Members

        /// <summary>
        /// Compares two SmoothingWorks instances for a descending sort by TotalCost
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <returns>-1 if x is Greater than y, 0 if equal, 1 if x is less than y</returns>
        public int Compare(SmoothingWorks x, SmoothingWorks y)
        {
            // For costs 10 and 40, this computes 40.CompareTo(10) = 1, so the 40 works sorts ahead
            // of the 10.
            return y.TotalCost.CompareTo(x.TotalCost);
        }

        #endregion
    }

    #endregion SmoothingWorksComparer

    #region SmoothingGroupsComparer

    public class SmoothingGroupsComparer : IComparer<SmoothingGroup>
    {
        #region IComparer<SmoothingGroup> Members

        /// <summary>
        /// Compares two SmoothingGroup instances for a descending sort by TotalGroupCost
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <returns>-1 if x is Greater than y, 0 if equal, 1 if x is less than y</returns>
        public int Compare(SmoothingGroup x, SmoothingGroup y)
        {
            // TotalGroupCost is summed anew on every comparison; for groups of 80 and 120, this
            // returns 1 and puts the 120 group first.
            return y.TotalGroupCost.CompareTo(x.TotalGroupCost);
        }

        #endregion
    }

    #endregion  SmoothingGroupsComparer
}
