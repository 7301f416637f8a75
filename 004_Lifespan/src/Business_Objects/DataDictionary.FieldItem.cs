using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Lifespan.Business_Objects
{
    // --DataDictionary 
    //
    // The purpose of the DataDictionary is to describe to the Search engine how
    // they may use the Lifespan database to locate samples of interest.
    //
    // This class (DataDictionary) is simply a container for lists of FieldItem objects.
    // There is one list for each database table or 'SurveyModule'.
    //
    // DataDictionary.CommonDataItems is a list of fields that are common to all SurveyModules.
    public partial class DataDictionary
    {

        #region Nested Classes

        // --SurveyModuleItem
        public partial class SurveyModuleItem
        {
            // overriden method:
            public override bool Equals(Object obj)
            {
                if (obj == null)
                {
                    throw new NullReferenceException("Object to be compared cannot be null");
                }
                else
                {
                    // Any object that is not a SurveyModuleItem makes the cast fail, and that
                    // counts as not equal.
                    try
                    {
                        SurveyModuleItem PassedInSMI = (SurveyModuleItem)obj;
                        // Two items are equal when their SurveyModule values match; no other
                        // member is compared.
                        if (this.SurveyModule != PassedInSMI.SurveyModule)
                            return (false);
                    }
                    catch
                    {
                        return (false);
                    }
                }
                // Reached only when the cast worked and the SurveyModule values matched.
                return true;
            }

            public override int GetHashCode()
            {
                return this.SurveyModule.GetHashCode();
            }

        }                   // Represents a Database table (SurveyModule)


        // --FieldItem
        [Serializable()]
        public partial class FieldItem
        {
            // Fields
            public bool IsArtificialGroupingField;
            public bool IsForeignKey;
            public Relationship ForeignRelationship;

            private string _HumanFieldName;
            public string DatabaseFieldName;
            public string DatabaseType;

            public SurveyModuleItem ParentSurveyModule; // Database Table Name

            // Properties
            public string HumanFieldName
            {
                get
                {
                    // Both null and empty fall back to the database column name, so a field always
                    // has some display name once DatabaseFieldName is set.
                    if (string.IsNullOrEmpty(_HumanFieldName))
                    {
                        return (DatabaseFieldName);
                    }
                    else
                    {
                        return (_HumanFieldName);
                    }
                }
                set { _HumanFieldName = value; }
            }

            public string GroupingFieldName
            { 
                get 
                {
                    // For ordinary fields, sample data should be
                    // grouped by its own field data.
                    // However, if the field is a foreign key, all 
                    // data in the same group as the foreign 
                    // primay's table's foreign key should
                    // be grouped together.
                    if (IsForeignKey)
                    {
                        // For a foreign key the grouping name comes from the related table's
                        // primary field, so ForeignRelationship must be set whenever IsForeignKey
                        // is true, or this throws.
                        return (this.ForeignRelationship.PrimaryFieldName);
                    }
                    else
                    {
                        return (this.DatabaseFieldName);
                    }
                } 
            }

            /// <summary>
            /// The operator list is computed from DatabaseType, so it is left out of XML
            /// serialization and rebuilt after loading.
            /// </summary>
            [XmlIgnore()]
            public List<ComparisonOperator> ComparisonOptions
            {
                get
                {
                    // Returns list of valid operators for a field of a 
                    // particular database datatype.
                    List<ComparisonOperator> List = new List<ComparisonOperator>();

                    // Type names are matched exactly as written in lower case, so "INT" or
                    // "NVarChar" fall through to the default and throw. A new list is built on
                    // every read, so callers may change it without affecting other fields.
                    switch (this.DatabaseType)
                    {
                        case "bit":
                            List.Add(DataDictionary.EqualTo);
                            List.Add(DataDictionary.NotEqualTo);
                            break;
                        // Long text types get only the containment operators, not equality.
                        case "text":
                        case "ntext":
                            List.Add(DataDictionary.Containing);
                            List.Add(DataDictionary.DoesNotContain);
                            break;
                        case "varchar":
                        case "nvarchar":
                        case "char":
                        case "nchar":
                            List.Add(DataDictionary.Containing);
                            List.Add(DataDictionary.DoesNotContain);
                            List.Add(DataDictionary.EqualTo);
                            List.Add(DataDictionary.NotEqualTo);
                            break;
                        case "datetime":
                            List.Add(DataDictionary.EqualTo);
                            List.Add(DataDictionary.NotEqualTo);
                            List.Add(DataDictionary.LessThanOrEqualTo);
                            List.Add(DataDictionary.GreaterThanOrEqualTo);
                            break;
                        // Every numeric and money type gets the same four range operators as
                        // datetime; string containment is never offered for them.
                        case "float":
                        case "real":
                        case "bigint":
                        case "int":
                        case "smallint":
                        case "tinyint":
                        case "decimal":
                        case "numeric":
                        case "money":
                        case "smallmoney":
                            List.Add(DataDictionary.EqualTo);
                            List.Add(DataDictionary.NotEqualTo);
                            List.Add(DataDictionary.LessThanOrEqualTo);
                            List.Add(DataDictionary.GreaterThanOrEqualTo);
                            break;
                        // Any database type not listed here stops the caller with an exception
                        // rather than returning an empty list of operators.
                        default:
                            throw (new Exception("Database Data Type '" + this.DatabaseType + "' not recognised."));
                    }
                    return (List);
                }
            }

            public bool IsTextField
            {
                get
                {
                    // Unlike ComparisonOptions, these checks ignore case, so "NTEXT" counts as
                    // text here. A null DatabaseType throws.
                    return ((this.DatabaseType.ToLowerInvariant() == "ntext") || (this.DatabaseType.ToLowerInvariant() == "text"));
                }
            }

            public bool IsBooleanField
            {
                get
                {
                    // "bit" in any case marks a yes/no field, which offers only equal and not
                    // equal.
                    return (this.DatabaseType.ToLowerInvariant() == "bit");
                }
            }

        }                   // Represents a database field (a column in the appropriate SurveyModule, and describes its data type)

        #endregion

    }
}
