using System;
using System.Xml.Serialization;
using static Lifespan.Business_Objects.DataDictionary;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Business Object to manage Grouping from a user added filters (used to display additional columns on filter form)
    /// </summary>
    [Serializable()]
    [XmlInclude(typeof(ConventionalGrouping))]
    [XmlInclude(typeof(ArtificialGrouping))]
    public abstract class CustomGrouping
    {
        #region Public Members
        /// <summary>
        /// Public SurveyModule to enable the identification of the SurveyModule associated with this grouping.
        /// </summary>
        public DataDictionary.SurveyModuleItem GroupingDataset;

        /// <summary>
        /// Public Field to enable the identification of the field associated with this grouping.
        /// </summary>
        public DataDictionary.FieldItem GroupingField;
        #endregion

        #region Common Grouping Methods
        /// <summary>
        /// Required abstract method. GroupingHumanQuery is used as the caption displayed on report screen
        /// </summary>
        /// <returns>Human Readable builder of the query Items</returns>
        public abstract string BuildHumanQuery();

        /// <summary>
        ///  Required abstract method. This is the where() part of the query which identifies where the query joins to the parent database.
        /// </summary>
        /// <returns>SQl string fragment</returns>
        public abstract string BuildDatabaseQuery();

        /// <summary>
        /// Same as above, but used for the SELECT clause of the SQL string (some fields need special treatment) 
        /// </summary>
        /// <returns>SQL string fragment</returns>
        public abstract string BuildSelectQuery();

        /// <summary>
        /// THis is the group by clause of the query for all but user defined time bands.
        /// </summary>
        /// <returns>SQL string fragment</returns>
        public abstract string BuildGroupByQuery();

        #region Cloning
        /// <summary>
        /// Returns a Deep Copy of 'this' CustomGrouping collection
        /// </summary>
        /// <returns>CustomGrouping - Cloned from 'this' instance</returns>
        public abstract CustomGrouping Clone();

        
        #endregion

        /// <summary>
        /// Default Constructor required for serialization.
        /// </summary>
        public CustomGrouping()
        {
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="GroupingDataset">The SurveyModule to be used by the field</param>
        /// <param name="GroupingField">The field to be used in grouping the query</param>
        public CustomGrouping(DataDictionary.SurveyModuleItem GroupingDataset, DataDictionary.FieldItem GroupingField)
        {
            this.GroupingDataset = GroupingDataset;
            this.GroupingField = GroupingField;
        }

        #endregion

        #region Public Properties
        /// <summary>
        /// Returns the fully qualified alias given a field which is its group by condition.
        /// </summary>
        public string FullyQualifiedName
        {
            get
            {
                string RetVal = this.GroupingDataset.DatabaseTableName + "_" + this.GroupingField.GroupingFieldName;
                RetVal = RetVal.Replace(" ", "_").Replace("-","_");
                return "_" + RetVal;
            }
        }

        #endregion

        #region Protected & Shared Helper Functions
        
        /// <summary>
        /// Special treatment of datetime fields - we need to ensure that the database server recognises them
        /// to allow the query to group outputs.
        /// </summary>
        /// <param name="Field">The field to be inserted</param>
        /// <returns>Appropriately formatted field for insertion into the SQL statement</returns>
        protected string WrapFieldIfRequired(string Field)
        {
            if ((this.GroupingField.DatabaseType == "datetime") || (this.GroupingField.DatabaseType == "smalldatetime"))
            {
                return "convert(datetime, " + Field + ", 103) ";
            }
            else
            {
                return Field;
            }
        }

        /// <summary>
        /// Same as above, but used specifically for the SELECT clause of the query.
        /// </summary>
        /// <param name="Field">Field to be wrapped</param>
        /// <returns>Wrapped field</returns>
        protected string WrapSelectFieldIfRequired(string Field)
        {
            if ((this.GroupingField.DatabaseType == "datetime") || (this.GroupingField.DatabaseType == "smalldatetime"))
            {
                return "convert(varchar(10), " + Field + ", 103) ";
            }
            else if (this.GroupingField.DatabaseType.ToLowerInvariant() == "bit")
            {
                return "case "+Field+" when 1 then 'Yes' when 0 then 'No' else 'N/A' end ";
            }
            else
            {
                return Field;
            }
        }

        /// <summary>
        /// Escapes single quotes so that the value can be used as an SQL string literal.
        /// </summary>
        /// <param name="inputSQL"></param>
        /// <returns>Escaped value for use in SQL queries</returns>
        protected string SafeSqlLiteral(string inputSQL)
        {
            if (inputSQL == null)
            {
                return "";
            }
            return inputSQL.Replace("'", "''");
        }

        /// <summary>
        /// Sql Server uses the 'like' operator to perform wild card searches. 
        /// Literal characters within SQL need to be escaped as character sets.This function
        /// ensures that like justraw search terms can be inserted into an SQL query without 
        /// being interpreted as wildcard characters.
        /// </summary>
        /// <param name="inputSQL"></param>
        /// <returns>Special column escaped value with inbuilt safeguards to enable safe use in SQUL LIKE queries</returns>
        protected string SafeSqlLikeClauseLiteral(string inputSQL)
        {
            if (inputSQL == null)
            {
                return "";
            }
            string tmp_string = inputSQL;
            tmp_string = inputSQL.Replace("'", "''");
            tmp_string = tmp_string.Replace("[", "[[]");
            tmp_string = tmp_string.Replace("%", "[%]");
            //This is the character used for wild card searches in TSQL LIKE function
            tmp_string = tmp_string.Replace("_", "[_]");
            return tmp_string;
        }

        /// <summary>
        /// Equality override comparing dataset table and grouping field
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

            if (this.GroupingDataset.DatabaseTableName != TestGrouping.GroupingDataset.DatabaseTableName)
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
            return (this.GroupingDataset.DatabaseTableName + "_" + this.GroupingField.GroupingFieldName).GetHashCode();
        }
    }
    #endregion
}
