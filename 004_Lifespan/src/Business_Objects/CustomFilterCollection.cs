using System;
using System.Collections.Generic;
using static Lifespan.Business_Objects.DataDictionary;
using System.Collections;

namespace Lifespan.Business_Objects
{
	#region Collection Class
	/// <summary>
	/// Business Object to manage the filtering operations
	/// </summary>
	[Serializable()]
	public class CustomFilterCollection : IList<CustomFilter>
	{
		/// <summary>
		/// List of filters objects that are to be used in the insert statement
		/// </summary>
		private List<CustomFilter> list = new List<CustomFilter>();

		#region Construtors
		
		/// <summary>
		/// Constructor
		/// </summary>
		public CustomFilterCollection()
		{
		
		}
		#endregion

		#region Cloning and Deep Copy
		/// <summary>
		/// Returns a deep copy of the CustomFilterCollection
		/// </summary>
		/// <returns>Cloned CustomFilterCollection</returns>
		public CustomFilterCollection Clone()
		{
			CustomFilterCollection cfc = new CustomFilterCollection();
			foreach (CustomFilter filter in this)
			{
				cfc.Add(filter.Clone());
			}
			return cfc;
		}
		#endregion

		#region Human and Database Query Buidling Functions
		/// <summary>
		/// Returns a Human Readable version of the SQL statement to be used as a form caption
		/// </summary>
		/// <returns>Human Readable SQL string</returns>
		public string BuildHumanQuery()
		{
			string RetVal = string.Empty;
			for (int i = 0; i < this.Count; i++)
			{
				if (i > 0)
				{
					RetVal += " " + this[i].FilterCondition.HumanOperator + "  ";
				}

				RetVal += this[i].BuildHumanQuery() + Environment.NewLine;
			}
			return RetVal;
		}

		/// <summary>
		/// Returns a Database query which can be inserted within an sql 
		/// WHERE clause.
		/// </summary>
		/// <returns>Database SQL query (fragment)</returns>
		public string BuildDatabaseQuery()
		{
			string RetVal = string.Empty;
			for (int i = 0; i < this.Count; i++)
			{
				if (!(this[i] is ArtificialFilter))
				{
					if (!string.IsNullOrEmpty(RetVal))
					{
						RetVal += " " + this[i].FilterCondition.DatabaseOperator + " ";
					}

					RetVal += this[i].BuildDatabaseQuery() + Environment.NewLine;
				}
			}

			return RetVal;
		}

		/// <summary>
		/// Returns a database query fragment which defines the relationship between
		/// tables to enable the query to join correctly.
		/// </summary>
		/// <param name="TablesJoined">ArrayList of tables already joined in the query (prevents duplicates)</param>
		/// <param name="UseOuterJoins">Use outer joins in the query?</param>
		/// <returns>SQL Join Definition (SQL string fragment)</returns>
		public string BuildDatabaseQueryJoins(ArrayList TablesJoined, bool UseOuterJoins)
		{
			string RetVal = string.Empty;
			DataDictionary dd = new DataDictionary();
			string JoinTypeString;

			if (UseOuterJoins)
			{
				JoinTypeString = " LEFT OUTER";
			}
			else
			{
				JoinTypeString = " INNER";
			}

			foreach (CustomFilter CustomFilter in this)
			{
				if (!(CustomFilter is ArtificialFilter))
				{
					if (dd.IsScheduleOfRatesField(CustomFilter.FilterDataset.SurveyModule, CustomFilter.FilterField.DatabaseFieldName))
					{
						if (!TablesJoined.Contains("Surveys - Maintenance - Header") && !TablesJoined.Contains("Surveys - Maintenance - Data"))
						{
							RetVal += JoinTypeString + " join [Surveys - Maintenance - Header] on [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] ";
							TablesJoined.Add("Surveys - Maintenance - Header");
						}

						if (TablesJoined.Contains("Surveys - Maintenance - Header") && !TablesJoined.Contains("Surveys - Maintenance - Data"))
						{
							RetVal += JoinTypeString + " join [Surveys - Maintenance - Data] on [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode] ";
							TablesJoined.Add("Surveys - Maintenance - Data");
						}

						if (!TablesJoined.Contains(CustomFilter.FilterField.ForeignRelationship.PrimaryTableName))
						{
							RetVal += JoinTypeString + " JOIN [" + CustomFilter.FilterField.ForeignRelationship.PrimaryTableName + "] ON [" + CustomFilter.FilterDataset.DatabaseTableName + "].[" + CustomFilter.FilterField.DatabaseFieldName + "] = [" + CustomFilter.FilterField.ForeignRelationship.PrimaryTableName + "].[" + CustomFilter.FilterField.DatabaseFieldName + "] ";
							TablesJoined.Add(CustomFilter.FilterField.ForeignRelationship.PrimaryTableName);
						}
					}
					else if (dd.IsWaterAssessmentLinkedDataSet(CustomFilter.FilterDataset.SurveyModule))
					{
						if (!TablesJoined.Contains("Surveys - Water - Assessments"))
						{
							RetVal += JoinTypeString + " join [Surveys - Water - Assessments] on [Surveys - Water - Assessments].[PropertyCode] = [Surveys - Properties].[PropertyCode] ";
							TablesJoined.Add("Surveys - Water - Assessments");
						}

						if (!TablesJoined.Contains(CustomFilter.FilterDataset.DatabaseTableName))
						{
							RetVal += JoinTypeString + " JOIN [" + CustomFilter.FilterDataset.DatabaseTableName + "] ON [Surveys - Water - Assessments].[WaterAssessmentCode] = [" + CustomFilter.FilterDataset.DatabaseTableName + "].[WaterAssessmentCode] ";
							TablesJoined.Add(CustomFilter.FilterDataset.DatabaseTableName);
						}
					}
					else if (dd.IsFireAssessmentLinkedDataSet(CustomFilter.FilterDataset.SurveyModule))
					{
						if (!TablesJoined.Contains("Surveys - Fire - Assessments"))
						{
							RetVal += JoinTypeString + " join [Surveys - Fire - Assessments] on [Surveys - Fire - Assessments].[PropertyCode] = [Surveys - Properties].[PropertyCode] ";
							TablesJoined.Add("Surveys - Fire - Assessments");
						}

						if (!TablesJoined.Contains(CustomFilter.FilterDataset.DatabaseTableName))
						{
							RetVal += JoinTypeString + " JOIN [" + CustomFilter.FilterDataset.DatabaseTableName + "] ON [Surveys - Fire - Assessments].[FireAssessmentCode] = [" + CustomFilter.FilterDataset.DatabaseTableName + "].[FireAssessmentCode] ";
							TablesJoined.Add(CustomFilter.FilterDataset.DatabaseTableName);
						}
					}
					else if (dd.IsContractorField(CustomFilter.FilterDataset.SurveyModule, CustomFilter.FilterField.DatabaseFieldName))
					{
						if (!TablesJoined.Contains("Surveys - Maintenance - Header") && !TablesJoined.Contains("Surveys - Maintenance - Cyclical Data"))
						{
							RetVal += JoinTypeString + " join [Surveys - Maintenance - Header] on [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] ";
							TablesJoined.Add("Surveys - Maintenance - Header");
						}

						if (TablesJoined.Contains("Surveys - Maintenance - Header") && !TablesJoined.Contains("Surveys - Maintenance - Cyclical Data"))
						{
							RetVal += JoinTypeString + " join [Surveys - Maintenance - Cyclical Data] on [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode] ";
							TablesJoined.Add("Surveys - Maintenance - Cyclical Data");
						}

						if (!TablesJoined.Contains(CustomFilter.FilterField.ForeignRelationship.PrimaryTableName))
						{
							RetVal += JoinTypeString + " JOIN [" + CustomFilter.FilterField.ForeignRelationship.PrimaryTableName + "] ON [" + CustomFilter.FilterDataset.DatabaseTableName + "].[" + CustomFilter.FilterField.DatabaseFieldName + "] = [" + CustomFilter.FilterField.ForeignRelationship.PrimaryTableName + "].[ContractorID] ";
							TablesJoined.Add(CustomFilter.FilterField.ForeignRelationship.PrimaryTableName);
						}
					}
					else if (CustomFilter.FilterField.IsForeignKey)
					{
						if (!TablesJoined.Contains(CustomFilter.FilterField.ForeignRelationship.PrimaryTableName))
						{
							RetVal += JoinTypeString + " JOIN [" + CustomFilter.FilterField.ForeignRelationship.PrimaryTableName + "] ON [" + CustomFilter.FilterDataset.DatabaseTableName + "].[" + CustomFilter.FilterField.DatabaseFieldName + "] = [" + CustomFilter.FilterField.ForeignRelationship.PrimaryTableName + "].[" + CustomFilter.FilterField.DatabaseFieldName + "] ";
							TablesJoined.Add(CustomFilter.FilterField.ForeignRelationship.PrimaryTableName);
						}
					}
					else if (!TablesJoined.Contains(CustomFilter.FilterDataset.DatabaseTableName))
					{
						// Do not join the main table to itself
						if (CustomFilter.FilterDataset.DatabaseTableName != "Surveys - Properties")
						{
							RetVal += JoinTypeString + " JOIN [" + CustomFilter.FilterDataset.DatabaseTableName + "] ON [" + "Surveys - Properties" + "].PropertyCode = [" + CustomFilter.FilterDataset.DatabaseTableName + "].PropertyCode ";
						}

						TablesJoined.Add(CustomFilter.FilterDataset.DatabaseTableName);
					}
				}
			}

			return RetVal;
		}
		#endregion

		#region IList Interface Implementation
		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <param name="item"></param>
		/// <returns></returns>
		public int IndexOf(CustomFilter item)
		{
			return this.list.IndexOf(item);
		}

		/// <summary>
		/// Custom written for absolute index from a CustomGrouping.
		/// </summary>
		/// <param name="customgrouping"></param>
		/// <returns></returns>
		public int IndexOf(CustomGrouping customgrouping)
		{
			foreach (CustomFilter cf in this)
			{
				if (cf.FilterDataset.DatabaseTableName == customgrouping.GroupingDataset.DatabaseTableName && cf.FilterField.DatabaseFieldName == customgrouping.GroupingField.DatabaseFieldName)
				{
					return this.list.IndexOf(cf);
				}
				 
			}
			return -1;
		}
		
		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <param name="index"></param>
		/// <param name="item"></param>
		public void Insert(int index, CustomFilter item)
		{
			this.list.Insert(index, item);
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <param name="index"></param>
		public void RemoveAt(int index)
		{
			this.list.RemoveAt(index);
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <param name="index"></param>
		/// <returns></returns>
		public CustomFilter this[int index]
		{
			get
			{
				return this.list[index];
			}

			set
			{
				this.list[index] = value;
			}
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <param name="item"></param>
		public void Add(CustomFilter item)
		{
			if (!this.list.Contains(item))
			{
				this.list.Add(item);
			}
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		public void Clear()
		{
			this.list.Clear();
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <param name="item"></param>
		/// <returns></returns>
		public bool Contains(CustomFilter item)
		{
			return this.list.Contains(item);
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <param name="array"></param>
		/// <param name="arrayIndex"></param>
		public void CopyTo(CustomFilter[] array, int arrayIndex)
		{
			this.list.CopyTo(array, arrayIndex);
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		public int Count
		{
			get
			{
				return this.list.Count;
			}
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		public bool IsReadOnly
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <param name="item"></param>
		/// <returns></returns>
		public bool Remove(CustomFilter item)
		{
			return this.list.Remove(item);
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <returns></returns>
		public IEnumerator<CustomFilter> GetEnumerator()
		{
			return this.list.GetEnumerator();
		}

		/// <summary>
		/// IList Interface Implementation
		/// </summary>
		/// <returns></returns>
		IEnumerator IEnumerable.GetEnumerator()
		{
			return this.list.GetEnumerator();
		}
		#endregion
	}
	#endregion
}
