using System;
using System.Text;
using static Lifespan.Business_Objects.DataDictionary;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Custom business object enabling artificial grouping.
    /// </summary>
    [Serializable()]
    public class ArtificialGrouping : CustomGrouping
    {
        #region Base Implementations

        #region Construction
        /// <summary>
        /// Default serializable constructor. Not to be used under normal conditions.
        /// </summary>
        public ArtificialGrouping()
        {
        }

        /// <summary>
        /// GroupingQuery used to send databaseparameters to object
        /// </summary>
        /// <param name="GroupingDataset"></param>
        /// <param name="GroupingField"></param>
        public ArtificialGrouping(DataDictionary.SurveyModuleItem GroupingDataset, DataDictionary.FieldItem GroupingField)
        {
            this.GroupingDataset = GroupingDataset;
            this.GroupingField = GroupingField;
        }
        #endregion

        #region Human, Query Builder and Select/Group By
        /// <summary>
        /// Human readable version of the query details
        /// </summary>
        /// <returns></returns>
        public override string BuildHumanQuery()
        {
            if (this.GroupingDataset == null || this.GroupingField == null)
            {
                throw new Exception("CustomGrouping has not been initialised properly.");
            }

            StringBuilder sb = new StringBuilder();
            sb.Append(this.GroupingField.HumanFieldName);
            sb.Append(", ");

            return sb.ToString();
        }

        /// <summary>
        /// Returns a database query fragment usable within the WHERE clause of the main SQL statement. NOT.
        /// For this artificial grouping class, we do not want to join the main query in any way so we simply return an empty string.
        /// </summary>
        /// <returns></returns>
        public override string BuildDatabaseQuery()
        {
            return string.Empty;
        }

        /// <summary>
        /// Used for the select clause of the main SQL query - again blank since this grouping does not affect the query.
        /// </summary>
        /// <returns></returns>
        public override string BuildSelectQuery()
        {
            return string.Empty;
        }

        /// <summary>
        /// See above
        /// </summary>
        /// <returns></returns>
        public override string BuildGroupByQuery()
        {
            return string.Empty;
        }
        #endregion

        #region Cloning
        /// <summary>
        /// Returns a Shallow Copy of 'this' CustomGrouping collection
        /// </summary>
        /// <returns>CustomGrouping - Cloned from 'this' instance</returns>
        public override CustomGrouping Clone()
        {
            ArtificialGrouping NewGrouping = new ArtificialGrouping(this.GroupingDataset, this.GroupingField);
            return NewGrouping;
        }
        #endregion

        #endregion
    }
}
