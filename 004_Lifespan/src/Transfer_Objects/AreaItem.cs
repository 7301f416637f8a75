using System;

namespace Lifespan.Transfer_Objects
{
    #region External Interface

    // Abstraction of a group of properties and the number owned by the client
    internal class AreaItem : ICloneable, IEquatable<AreaItem>
    {
        /// <summary>
        /// Fields default to zero, with the costs null and the name empty until set. A new field
        /// must also be added to the copy constructor, Equals and GetHashCode, or clones and
        /// comparisons will drift.
        /// </summary>
        private int code;
        private uint quantity;
        private uint ranking;
        private uint capitalInvestmentRanking;
        private uint decentHomesRanking;
        private uint rdSAPRanking;
        private float percentage;
        private Nullable<float> cost = null;
        private Nullable<float> totalCost = null;
        private Nullable<float> sapDifference = null;
        private string name = string.Empty;

        #region Public Properties

        /// <summary>
        /// Capital Investment Ranking of a group of properties
        /// </summary>
        public uint CapitalInvestmentRanking
        {
            get { return capitalInvestmentRanking; }
            set { capitalInvestmentRanking = value; }
        }

        /// <summary>
        /// Decent Homes Ranking of a group of properties
        /// </summary>
        public uint DecentHomesRanking
        {
            get { return decentHomesRanking; }
            set { decentHomesRanking = value; }
        }

        /// <summary>
        /// RdSAP Ranking of a group of properties
        /// </summary>
        public uint RdSAPRanking
        {
            get { return rdSAPRanking; }
            set { rdSAPRanking = value; }
        }

        /// <summary>
        /// Code classifying the group
        /// </summary>
        public int Code
        {
            get { return code; }
            set { code = value; }
        }

        /// <summary>
        /// Number of properties in the group
        /// </summary>
        public uint Quantity
        {
            get { return quantity; }
            set { quantity = value; }
        }

        /// <summary>
        /// The relativity of the group in comparision to the other groups in this plan
        /// </summary>
        public uint Ranking
        {
            get { return ranking; }
            set { ranking = value; }
        }

        /// <summary>
        /// The what percentage of the total property portfolio that this group comprises
        /// </summary>
        public float Percentage
        {
            get { return percentage; }
            set { percentage = value; }
        }

        /// <summary>
        /// The cost per property in this group
        /// </summary>
        public Nullable<float> Cost
        {
            get { return cost; }
            set { cost = value; }
        }

        /// <summary>
        /// The total cost of the group (quantity x cost)
        /// </summary>
        public Nullable<float> TotalCost
        {
            // TotalCost is stored, not derived. Changing Quantity or Cost leaves it as it was: 12
            // properties at 1500 give 18000 only if the caller writes it.
            get { return totalCost; }
            set { totalCost = value; }
        }

        /// <summary>
        /// The SAP difference for the properties in this group
        /// </summary>
        public Nullable<float> SAPDifference
        {
            get { return sapDifference; }
            set { sapDifference = value; }
        }

        /// <summary>
        /// A name for this group
        /// </summary>
        public string Name
        {
            get { return name; }
            set { name = value; }
        }
        #endregion

        #region Constructors

        /// <summary>
        /// Default Constructor
        /// </summary>
        public AreaItem() { }

        /// <summary>
        /// Copy Constructor
        /// </summary>
        public AreaItem(AreaItem areaItem)
        {
            // Every field is copied, so a clone compares equal to its source. Name is shared, but
            // strings are immutable.
            CapitalInvestmentRanking = areaItem.CapitalInvestmentRanking;
            DecentHomesRanking = areaItem.DecentHomesRanking;
            RdSAPRanking = areaItem.RdSAPRanking;
            Code = areaItem.Code;
            Quantity = areaItem.Quantity;
            Ranking = areaItem.Ranking;
            Percentage = areaItem.Percentage;
            Cost = areaItem.Cost;
            TotalCost = areaItem.TotalCost;
            SAPDifference = areaItem.SAPDifference;
            Name = areaItem.Name;
        }

        #endregion

        public override bool Equals(object obj)
        {
            bool blnEquals = false;

            // Anything that is not an AreaItem, including null, is unequal.
            if (obj is AreaItem)
            {
                AreaItem areaItem = (AreaItem)obj;
                blnEquals = Equals(areaItem);
            }

            return blnEquals;
        }

        public override int GetHashCode()
        {
            // The hash is built from the same fields that Equals compares, so equal items always
            // get equal hashes. A null cost adds nothing to the string.
            return (CapitalInvestmentRanking.ToString() + DecentHomesRanking.ToString() + RdSAPRanking.ToString() + Code.ToString() + Quantity.ToString() + Ranking.ToString() + Percentage.ToString() + Cost + TotalCost + SAPDifference + Name).GetHashCode();
        }

        #region ICloneable Members

        public object Clone()
        {
            return new AreaItem(this);
        }

        #endregion

        #region IEquatable<AreaItem> Members

        public bool Equals(AreaItem other)
        {
            bool blnEquals = false;

            // Comparisons are exact, floats included. Two null costs count as equal; a null and a
            // value do not.
            if ((CapitalInvestmentRanking == other.CapitalInvestmentRanking)
                && (DecentHomesRanking == other.DecentHomesRanking)
                && (RdSAPRanking == other.RdSAPRanking)
                && (Code == other.Code)
                && (Quantity == other.Quantity)
                && (Ranking == other.Ranking)
                && (Percentage == other.Percentage)
                && (Cost == other.Cost)
                && (TotalCost == other.TotalCost)
                && (SAPDifference == other.SAPDifference)
                && (Name == other.Name))
            {
                blnEquals = true;
            }

            return blnEquals;
        }

        #endregion
    }

    #endregion
}
