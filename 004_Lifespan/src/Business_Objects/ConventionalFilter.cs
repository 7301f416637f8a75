using System;
using System.Text;
using static Lifespan.Business_Objects.DataDictionary;

namespace Lifespan.Business_Objects
{
	#region ConventionalFilter

	/// <summary>
	/// Serializable Business Object for filtering operations. 
	/// Conventional filters join directly with the fields of the parent dataset.
	/// </summary>
	[Serializable()]
	public class ConventionalFilter : CustomFilter
	{
		/// <summary>
		/// Default Constructor required for serialization.
		/// </summary>
		public ConventionalFilter()
		{
			
		}

		/// <summary>
		/// Special constructor to handle raw sql queries as filters
		/// </summary>
		/// <param name="FilterDataset">SurveyModule associated with query</param>
		/// <param name="RawSqlQuery">Unsafe Sql string which yields a list of propertycodes as output</param>
		/// <param name="RawHumanQuery">SQL query translated to Human Readable Form</param>
		public ConventionalFilter(DataDictionary.SurveyModuleItem FilterDataset, string RawSqlQuery, string RawHumanQuery)
		{
			FilterCondition = DataDictionary.And;
			this.FilterDataset = FilterDataset;
			IsRawSql = true;
			this.RawSqlQuery = RawSqlQuery;
			this.RawHumanQuery = RawHumanQuery;
			FilterField = new FieldItem(FilterDataset, string.Empty, string.Empty);
		}

		/// <summary>
		/// Constructor to intialise the class with list of values as the condition.
		/// </summary>
		/// <param name="FilterCondition">And/Or to be applied on Insert</param>
		/// <param name="FilterDataset">SurveyModuleItem object defining the Dataset</param>
		/// <param name="FilterField">FieldItem object defining the Filter Field</param>
		/// <param name="FilterOperator">ComparisonOperator object</param>
		/// <param name="FilterValues">List of FieldValue objects to be used as comparison condition</param>
		public ConventionalFilter(DataDictionary.ComparisonOperator FilterCondition, DataDictionary.SurveyModuleItem FilterDataset, DataDictionary.FieldItem FilterField, DataDictionary.ComparisonOperator FilterOperator, System.Collections.Generic.List<DataDictionary.FieldValue> FilterValues)
		{
			this.FilterCondition = FilterCondition;
			this.FilterDataset = FilterDataset;
			this.FilterField = FilterField;
			this.FilterOperator = FilterOperator;
			this.FilterValues = FilterValues;
			this.IsFreeTextValue = false;
		}

		/// <summary>
		/// Constructor to intialise the class with single value as the condition.
		/// </summary>
		/// <param name="FilterCondition">And/Or to be applied on Insert</param>
		/// <param name="FilterDataset">SurveyModuleItem object defining the Dataset</param>
		/// <param name="FilterField">FieldItem object defining the Filter Field</param>
		/// <param name="FilterOperator">ComparisonOperator object</param>
		/// <param name="FilterValue">Single FieldValue object to be used as comparison condition</param>
		public ConventionalFilter(DataDictionary.ComparisonOperator FilterCondition, DataDictionary.SurveyModuleItem FilterDataset, DataDictionary.FieldItem FilterField, DataDictionary.ComparisonOperator FilterOperator, DataDictionary.FieldValue FilterValue)
		{
			this.FilterCondition = FilterCondition;
			this.FilterDataset = FilterDataset;
			this.FilterField = FilterField;
			this.FilterOperator = FilterOperator;
			this.FilterValues.Add(FilterValue);
			this.IsFreeTextValue = false;
		}

		/// <summary>
		/// Constructor to intialise the class with list of values as the condition. In this case the values
		/// are used as free text (for example "hello", "world').
		/// </summary>
		/// <param name="FilterCondition">And/Or to be applied on Insert</param>
		/// <param name="FilterDataset">SurveyModuleItem object defining the Dataset</param>
		/// <param name="FilterField">FieldItem object defining the Filter Field</param>
		/// <param name="FilterOperator">ComparisonOperator object</param>
		/// <param name="FilterValues">List of FieldValue objects to be used as comparison condition</param>
		/// <param name="IsFreeTextValue">Is the Values collection to be used as free text</param>
		public ConventionalFilter(DataDictionary.ComparisonOperator FilterCondition, DataDictionary.SurveyModuleItem FilterDataset, DataDictionary.FieldItem FilterField, DataDictionary.ComparisonOperator FilterOperator, System.Collections.Generic.List<FieldValue> FilterValues, bool IsFreeTextValue)
		{
			this.FilterCondition = FilterCondition;
			this.FilterDataset = FilterDataset;
			this.FilterField = FilterField;
			this.FilterOperator = FilterOperator;
			this.FilterValues = FilterValues;
			this.IsFreeTextValue = IsFreeTextValue;
		}


		/// <summary>
		/// Returns a copy of the CustomFilter
		/// </summary>
		/// <returns>ConventionalFilter (cloned and constructed from parent)</returns>
		public override CustomFilter Clone()
		{
			if (this.IsRawSql)
			{
				return new ConventionalFilter(this.FilterDataset, this.RawSqlQuery, this.RawHumanQuery);	
			}
			else
			{
				return new ConventionalFilter(this.FilterCondition, this.FilterDataset, this.FilterField, this.FilterOperator, this.FilterValues, this.IsFreeTextValue);
			}
		}

		/// <summary>
		/// Builds a human readable version of the SQL query to be used as a caption.
		/// </summary>
		/// <returns>Human Readable String of the Object</returns>
		public override string BuildHumanQuery()
		{
			StringBuilder sb = new StringBuilder();

			if (this.IsRawSql)
			{
				sb.Append(this.RawHumanQuery + " ");	
			}
			else
			{
				sb.Append(this.FilterField.HumanFieldName + " ");
				sb.Append(this.FilterOperator.HumanOperator + ": ");

				for (int i = 0; i < this.FilterValues.Count; i++)
				{
					sb.Append("'" + this.FilterValues[i].HumanValue + "' ");
				}
			}

			return sb.ToString();
		}

		/// <summary>
		/// Builds an SQL query for use within the WHERE clause of the main select statement
		/// This is a fragment of the SQL string. 
		/// </summary>
		/// <returns>SQL string - fragment of a larger sql string</returns>
		public override string BuildDatabaseQuery()
		{
			StringBuilder sb = new StringBuilder();

			sb.Append("(");

			if (this.IsRawSql)
			{
				sb.Append(" (" + this.RawSqlQuery + ") ");
			}
			else
			{
				string Junction;

				if (this.FilterOperator.Equals(DataDictionary.Containing) || this.FilterOperator.Equals(DataDictionary.EqualTo))
				{
					Junction = " OR ";
				}
				else
				{
					Junction = " AND ";
				}

				for (int i = 0; i < this.FilterValues.Count; i++)
				{
				
					sb.Append("(");
					sb.Append(this.WrapFieldIfRequired("[" + FilterDataset.DatabaseTableName + "].[" + this.FilterField.DatabaseFieldName + "]"));
					sb.Append(" " + this.FilterOperator.DatabaseOperator + " ");
					sb.Append(" " + WrapValueIfRequired(this.FilterValues[i].DatabaseValue) + " ");
					sb.Append(")");

					if (i < this.FilterValues.Count - 1)
					{
						sb.Append(Junction);
					}
				}
			}

			sb.Append(")");

			return sb.ToString();
		}
	}

	#endregion

	#region ArtificialFilter

	/// <summary>
	/// Serializable business object for filtering operations. 
	/// Artificial Filters do not join with the parent dataset by directly - they
	/// instead use a Types & IDs methodology which enables the query to join with
	/// characterisitcs of any object type that supports it.
	/// </summary>
	[Serializable()]
	public class ArtificialFilter : CustomFilter
	{
		/// <summary>
		/// Default Constructor required for serialization.
		/// </summary>
		public ArtificialFilter()
		{
		}

		/// <summary>
		/// Constructor to intialise the class with list of values as the condition.
		/// </summary>
		/// <param name="FilterCondition">And/Or to be applied on Insert</param>
		/// <param name="FilterDataset">SurveyModuleItem object defining the Dataset</param>
		/// <param name="FilterField">FieldItem object defining the Filter Field</param>
		/// <param name="FilterOperator">ComparisonOperator object</param>
		/// <param name="FilterValues">List of FieldValue objects to be used as comparison condition</param>
		public ArtificialFilter(DataDictionary.ComparisonOperator FilterCondition, DataDictionary.SurveyModuleItem FilterDataset, DataDictionary.FieldItem FilterField, DataDictionary.ComparisonOperator FilterOperator, System.Collections.Generic.List<DataDictionary.FieldValue> FilterValues)
		{
			this.FilterCondition = FilterCondition;
			this.FilterDataset = FilterDataset;
			this.FilterField = FilterField;
			this.FilterOperator = FilterOperator;
			this.FilterValues = FilterValues;
		}

		/// <summary>
		/// Constructor to intialise the class with single value as the condition.
		/// </summary>
		/// <param name="FilterCondition">And/Or to be applied on Insert</param>
		/// <param name="FilterDataset">SurveyModuleItem object defining the Dataset</param>
		/// <param name="FilterField">FieldItem object defining the Filter Field</param>
		/// <param name="FilterOperator">ComparisonOperator object</param>
		/// <param name="FilterValue">Single FieldValue object to be used as comparison condition</param>
		public ArtificialFilter(DataDictionary.ComparisonOperator FilterCondition, DataDictionary.SurveyModuleItem FilterDataset, DataDictionary.FieldItem FilterField, DataDictionary.ComparisonOperator FilterOperator, DataDictionary.FieldValue FilterValue)
		{
			this.FilterCondition = FilterCondition;
			this.FilterDataset = FilterDataset;
			this.FilterField = FilterField;
			this.FilterOperator = FilterOperator;
			this.FilterValues.Add(FilterValue);
		}

		/// <summary>
		/// Returns a copy of the CustomFilter
		/// </summary>
		/// <returns>ArtificialFilter (cloned and constructed from parent)</returns>
		public override CustomFilter Clone()
		{
			return new ArtificialFilter(this.FilterCondition, this.FilterDataset, this.FilterField, this.FilterOperator, this.FilterValues);
		}

		/// <summary>
		/// Populates a human readable string which defines the SQL basis of the query
		/// </summary>
		/// <returns>Human Readable string containing SQL details</returns>
		public override string BuildHumanQuery()
		{
			if (this.FilterDataset == null || this.FilterField == null || this.FilterOperator == null || (this.FilterValues == null && string.IsNullOrEmpty(this.RawHumanQuery)))
			{
				throw new Exception("CustomFilter has not been initialised properly.");
			}

			StringBuilder sb = new StringBuilder();

			if (this.IsRawSql)
			{
				sb.Append(this.RawHumanQuery + " ");	
			}
			else
			{
				sb.Append(this.FilterField.HumanFieldName + " ");
				sb.Append(this.FilterOperator.HumanOperator + ": ");

				for (int i = 0; i < this.FilterValues.Count; i++)
				{
					sb.Append("'" + this.FilterValues[i].HumanValue + "' ");
				}
			}

			return sb.ToString();
		}

		/// <summary>
		/// Populates a database query fragment that can be used within the sql WHERE clause
		/// </summary>
		/// <returns>Database query fragment</returns>
		public override string BuildDatabaseQuery()
		{
			if (this.FilterDataset == null || this.FilterField == null || this.FilterOperator == null || (this.FilterValues == null && string.IsNullOrEmpty(this.RawSqlQuery)))
			{
				throw new Exception("CustomFilter has not been initialised properly.");
			}
			return string.Empty;
		}
	}
	#endregion
}
