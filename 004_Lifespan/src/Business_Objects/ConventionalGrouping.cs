using System;
using System.Text;
using static Lifespan.Business_Objects.DataDictionary;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Business Object to manage Conventional Grouping from a user added filters (used to display additional columns on filter form)
    /// </summary>
    [Serializable()]
    public class ConventionalGrouping : CustomGrouping
    {
        #region Base Implementations
        
        #region Construction
        /// <summary>
        /// Default minimum constructor. This is not meant to be used in practive. It is required for deserialization.
        /// </summary>
        public ConventionalGrouping()
        {
        }

        /// <summary>
        /// Constructor accepting dataset and field
        /// </summary>
        /// <param name="GroupingDataset"></param>
        /// <param name="GroupingField"></param>
        public ConventionalGrouping(DataDictionary.SurveyModuleItem GroupingDataset, DataDictionary.FieldItem GroupingField)
        {
            this.GroupingDataset = GroupingDataset;
            this.GroupingField = GroupingField;
        }
        #endregion

        #region Human, Database, Select and Group By Functions
        /// <summary>
        /// Returns a human readable version of the SQL query - this is used as a caption for the query.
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
        /// Returns a fragment of the where clause of the search SQL.
        /// </summary>
        /// <returns></returns>
        public override string BuildDatabaseQuery()
        {
            if (GroupingDataset == null || GroupingField == null)
            {
                throw new Exception("CustomGrouping has not been initialised properly.");
            }

            StringBuilder sb = new StringBuilder();
            DataDictionary dd = new DataDictionary();

            if (this.GroupingField.IsForeignKey)
            {
                if (this.GroupingField.ForeignRelationship.PrimaryTableName == "Lookup - Rates Header" && this.GroupingField.DatabaseFieldName == "RatesHeaderCode")
                {
                    sb.Append("[Lookup - Rates Groups].[Group], [Lookup - Rates Items].[Item], [Lookup - Rates Header].[Material]");
                }
                else if (this.GroupingField.ForeignRelationship.PrimaryTableName == "Lookup - Rates Items" && this.GroupingField.DatabaseFieldName == "RatesItemCode")
                {
                    sb.Append("[Lookup - Rates Groups].[Group], [Lookup - Rates Items].[Item]");
                }
                else
                {
                    sb.Append(this.WrapFieldIfRequired("[" + this.GroupingField.ForeignRelationship.PrimaryTableName + "].[" + this.GroupingField.ForeignRelationship.PrimaryFieldName + "]"));
                }
            }
            else
            {
                sb.Append(this.WrapFieldIfRequired("[" + this.GroupingDataset.DatabaseTableName + "].[" + this.GroupingField.DatabaseFieldName + "]"));
            }

            sb.Append(", ");

            return sb.ToString();
        }

        /// <summary>
        /// Same as BuildDatabaseQuery, but some fields such as datetime fields with custom user time bands
        /// to be wrapped.
        /// </summary>
        /// <returns></returns>
        public override string BuildSelectQuery()
        {
            if (this.GroupingDataset == null || this.GroupingField == null)
            {
                throw new Exception("CustomGrouping has not been initialised properly.");
            }

            StringBuilder sb = new StringBuilder();
            DataDictionary dd = new DataDictionary();

            if (this.GroupingField.IsForeignKey)
            {
                if (this.GroupingField.ForeignRelationship.PrimaryTableName == "Lookup - Rates Header" && this.GroupingField.DatabaseFieldName == "RatesHeaderCode")
                {
                    sb.Append("([Lookup - Rates Groups].[Group] + ' - ' + [Lookup - Rates Items].[Item] + ' - ' + [Lookup - Rates Header].[Material])");
                }
                else if (this.GroupingField.ForeignRelationship.PrimaryTableName == "Lookup - Rates Items" && this.GroupingField.DatabaseFieldName == "RatesItemCode")
                {
                    sb.Append("([Lookup - Rates Groups].[Group] + ' - ' + [Lookup - Rates Items].[Item])");
                }
                else
                {
                    sb.Append(this.WrapSelectFieldIfRequired("[" + this.GroupingField.ForeignRelationship.PrimaryTableName + "].[" + this.GroupingField.ForeignRelationship.PrimaryFieldName + "]"));
                }
            }
            else
            {
                sb.Append(this.WrapSelectFieldIfRequired("[" + this.GroupingDataset.DatabaseTableName + "].[" + this.GroupingField.DatabaseFieldName + "]"));
            }

            sb.Append(" as "+this.FullyQualifiedName +", ");

            return sb.ToString();
        }

        /// <summary>
        /// Same as above, but used as the group by clause for GROUP BY.
        /// </summary>
        /// <returns></returns>
        public override string BuildGroupByQuery()
        {
            if (this.GroupingDataset == null || this.GroupingField == null)
            {
                throw new Exception("CustomGrouping has not been initialised properly.");
            }

            StringBuilder sb = new StringBuilder();
            DataDictionary dd = new DataDictionary();

            if (this.GroupingField.IsForeignKey)
            {
                if (this.GroupingField.ForeignRelationship.PrimaryTableName == "Lookup - Rates Header" && this.GroupingField.DatabaseFieldName == "RatesHeaderCode")
                {
                    sb.Append("[Lookup - Rates Groups].[Group], [Lookup - Rates Items].[Item], [Lookup - Rates Header].[Material]");
                }
                else if (this.GroupingField.ForeignRelationship.PrimaryTableName == "Lookup - Rates Items" && this.GroupingField.DatabaseFieldName == "RatesItemCode")
                {
                    sb.Append("[Lookup - Rates Groups].[Group], [Lookup - Rates Items].[Item]");
                }
                else
                {
                    sb.Append(this.WrapFieldIfRequired("[" + this.GroupingField.ForeignRelationship.PrimaryTableName + "].[" + this.GroupingField.ForeignRelationship.PrimaryFieldName + "]"));
                }
            }
            else if ((this.GroupingField.DatabaseType == "datetime") || (this.GroupingField.DatabaseType == "smalldatetime"))
            {
                sb.Append("convert(datetime, [" + this.GroupingDataset.DatabaseTableName + "].[" + this.GroupingField.DatabaseFieldName + "], 103) ");
                //For a datetime field, we must include both the datetime value
                sb.Append(", ");
                //and the varchar value used in the select clause
                sb.Append("convert(varchar(10), [" + this.GroupingDataset.DatabaseTableName + "].[" + this.GroupingField.DatabaseFieldName + "], 103) ");
            }
            else
            {
                sb.Append(this.WrapFieldIfRequired("[" + this.GroupingDataset.DatabaseTableName + "].[" + this.GroupingField.DatabaseFieldName + "]"));
            }

            sb.Append(", ");

            return sb.ToString();
        }

        #region Cloning
        /// <summary>
        /// Returns a Deep Copy of 'this' CustomGrouping collection
        /// </summary>
        /// <returns>CustomGrouping - Cloned from 'this' instance</returns>
        public override CustomGrouping Clone()
        {
            CustomGrouping NewGrouping = new ConventionalGrouping(this.GroupingDataset, this.GroupingField);
            return NewGrouping;
        }
        #endregion

        #region Equality Checking
        /// <summary>
        /// Equality override comparing the grouping field
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                throw new NullReferenceException("Object to be compared cannot be null");
            }

            CustomGrouping TestGrouping;

            try
            {
                TestGrouping = (CustomGrouping)obj;
            }
            catch
            {
                return false;
            }

            if (this.GroupingField.GroupingFieldName != TestGrouping.GroupingField.GroupingFieldName)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// GetHashCode Override Requirement (used when in collections)
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        /// <summary>
        /// Human Readable version of the group for use with queries which ahve been saved in the view
        /// area of the DataExplorer
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            return this.GroupingField.HumanFieldName;
        }
        #endregion 
        #endregion
        #endregion
    }
}
