/*
 * Abstract base for a query filter that subclasses turn into readable text and into SQL. It holds
 * either a chosen dataset, field, operator and list of values, or a raw SQL fragment flagged by
 * IsRawSql. The protected helpers quote a value as a SQL literal according to the field's database
 * type and the operator. Equality compares the database-facing members instead of references, with
 * separate rules for raw SQL and normal filters. The XmlInclude attributes let XML serialization
 * handle a CustomFilter-typed member holding either named subclass.
 */
namespace Lifespan.Business_Objects
{
	using System;
	using System.Collections.Generic;
    using System.Xml.Serialization;
    using Lifespan.Common;
    using System.Windows.Forms;
    using Lifespan.Core;

    [Serializable]
    [XmlInclude(typeof(ConventionalFilter))]
    [XmlInclude(typeof(ArtificialFilter))]
    public abstract class CustomFilter {
        // used to establish if there is a user supplied value, or a dataset lookup
        #region Properties

        public DataDictionary.ComparisonOperator FilterCondition;
        public DataDictionary.SurveyModuleItem FilterDataset;
        public DataDictionary.FieldItem FilterField;
        public DataDictionary.ComparisonOperator FilterOperator;
        /// <summary>
        /// Starts as an empty list, so the equality loops in MembersAreEqual can enumerate it on a
        /// new filter.
        /// </summary>
        public List<DataDictionary.FieldValue> FilterValues = new List<DataDictionary.FieldValue>();

        public bool IsFreeTextValue;
        public bool IsRawSql;
        public string RawHumanQuery;
        public string RawSqlQuery;

        #endregion

        public CustomFilter() {
        }

        #region Methods
               
        public abstract string BuildHumanQuery();
        public abstract string BuildDatabaseQuery();

        #region Protected Helpers

        protected string WrapFieldIfRequired(string Field) {
            if (FilterField.DatabaseType == "datetime" || FilterField.DatabaseType == "smalldatetime") {
                return Field;
            } else {
                return Field;
            }
        }
        /// <summary>
        /// Needs FilterField and FilterOperator set. The date check comes first, so a date field
        /// uses convert style 103 (dd/mm/yyyy) whatever the operator. Containing and DoesNotContain
        /// get LIKE escaping inside %...%, and all others are plainly quoted. For example, O'Brien
        /// becomes 'O''Brien'.
        /// </summary>
        protected string WrapValueIfRequired(string Value) {
            //before applying any mods and appending quotes, we sanitize the input strings to protect against SQL injection attack
            if (FilterField.DatabaseType == "datetime" || FilterField.DatabaseType == "smalldatetime") {
                return "convert(datetime, '" + SafeSqlLiteral(Value) + "', 103)";
            } else {
                if (FilterOperator == DataDictionary.Containing || FilterOperator == DataDictionary.DoesNotContain) {
                    return "'%" + SafeSqlLikeClauseLiteral(Value) + "%'";
                } else {
                    return "'" + SafeSqlLiteral(Value) + "'";
                }
            }
            
        }
        /// <summary>
        /// Null becomes an empty string. Otherwise each single quote is doubled, so the value
        /// cannot end the surrounding literal.
        /// </summary>
        protected string SafeSqlLiteral(string inputSQL) {
            if (inputSQL == null) {
                return "";
            }

            return inputSQL.Replace("'", "''");
        }
        /// <summary>
        /// The [ replacement must run before % and _, or the brackets added around them would be
        /// escaped again. Trace for 50%_a[: after [ it is 50%_a[[], after % it is 50[%]_a[[], and
        /// after _ it is 50[%][_]a[[].
        /// </summary>
        protected string SafeSqlLikeClauseLiteral(string inputSQL) {
            string returnSQL = inputSQL;

            if (inputSQL == null) {
                return "";
            }

            returnSQL = inputSQL;
            returnSQL = inputSQL.Replace("'", "''");
            returnSQL = returnSQL.Replace("[", "[[]");
            returnSQL = returnSQL.Replace("%", "[%]");
            returnSQL = returnSQL.Replace("_", "[_]");

            return returnSQL;
        }
        #endregion

        #endregion

        public abstract CustomFilter Clone();

        #region Implementation - Equality, Comparison, Searching
        /// <summary>
        /// Null and non-CustomFilter objects are unequal. Any two CustomFilters, even of different
        /// subclasses, go to the member comparison.
        /// </summary>
        public override bool Equals(object obj) {
            if (obj == null)
                return false;

            if (!(obj is CustomFilter))
                return false;

            CustomFilter target = (CustomFilter)obj;
            return MembersAreEqual(this, target);
        }
        /// <summary>
        /// Both filters must agree on IsRawSql. Raw filters compare only the condition operator and
        /// the SQL text. Normal filters compare the condition, table name, grouping field name and
        /// operator, then check the values by containment in each direction. Order is ignored and
        /// repeats are not counted, so {A, A, B} equals {B, A}.
        /// </summary>
        static bool MembersAreEqual(CustomFilter source, CustomFilter target) {
            // Sql Check
            if (target.IsRawSql && !source.IsRawSql) return false;
            if (!target.IsRawSql && source.IsRawSql) return false;
            if (target.IsRawSql && source.IsRawSql) {
                if (source.FilterCondition.DatabaseOperator != target.FilterCondition.DatabaseOperator) return false;
                if (source.RawSqlQuery != target.RawSqlQuery) return false;
            } else {
                // Normal Fields
                if (source.FilterCondition.DatabaseOperator != target.FilterCondition.DatabaseOperator) return false;
                if (source.FilterDataset.DatabaseTableName != target.FilterDataset.DatabaseTableName) return false;
                if (source.FilterField.GroupingFieldName != target.FilterField.GroupingFieldName) return false;
                if (source.FilterOperator.DatabaseOperator != target.FilterOperator.DatabaseOperator) return false;
                
                // Search through filters
                foreach (DataDictionary.FieldValue Item in source.FilterValues) {
                    if (!(target.FilterValues.Contains(Item))) return false;
                }
                foreach (DataDictionary.FieldValue Item in target.FilterValues) {
                    if (!(source.FilterValues.Contains(Item))) return false;
                }
            }

            return true;
        }
        public override int GetHashCode() {
            return base.GetHashCode();
        }

        // Equality Operator for class
        public static bool operator ==(CustomFilter a, CustomFilter b) {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b)) {
                // Also covers both operands being null, before MembersAreEqual would dereference
                // them.
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null)) {
                return false;
            }

            // Return true if the fields match:
            return MembersAreEqual(a,b);
        }
        /// <summary>
        /// Negates ==, so it keeps the same null handling.
        /// </summary>
        public static bool operator !=(CustomFilter a, CustomFilter b) {
            return !(a == b);
        }

        #endregion
    }
}
