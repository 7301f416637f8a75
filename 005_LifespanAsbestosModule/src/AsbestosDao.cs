using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Reflection;

using Lifespan;
using Lifespan.Common;

namespace Lifespan.AsbestosModule {
	#region AsbestosDao

	/// <summary>
	/// Implements the Data Access Object for the asbestos records of the
	/// "Surveys - Asbestos - Header" table, their summary row in "Surveys - Asbestos - Summary"
	/// and the asbestos lookups. The columns carry the names of the properties of Asbestos.
	/// </summary>
	public class AsbestosDao {

		/// <summary>
		/// The costs and unit of one product type (the first material-assessment factor).
		/// </summary>
		public class ProductDetails {
			public double MinimumCost;
			public double MaximumCost;
			public string Uom;
		}

		public AsbestosDao() {}

		#region Asbestos records

		private static readonly PropertyInfo[] Properties = typeof(Asbestos).GetProperties(BindingFlags.Public | BindingFlags.Instance);

		public Asbestos ReadDataRow(DataRow row) {
			Asbestos asbestos = new Asbestos();
			foreach (PropertyInfo p in Properties) {
				if (!p.CanWrite || !row.Table.Columns.Contains(p.Name)) continue;
				object value = row[p.Name];
				if (p.PropertyType == typeof(string)) p.SetValue(asbestos, ConvertAdapter.ToString(value), null);
				else if (p.PropertyType == typeof(int)) p.SetValue(asbestos, ConvertAdapter.ToInt32(value), null);
				else if (p.PropertyType == typeof(bool)) p.SetValue(asbestos, ConvertAdapter.ToBoolean(value), null);
				else if (p.PropertyType == typeof(double)) p.SetValue(asbestos, ConvertAdapter.ToDouble(value), null);
				else if (p.PropertyType == typeof(DateTime?)) p.SetValue(asbestos, ConvertAdapter.ToNullableDateTime(value), null);
			}
			return asbestos;
		}

		private List<Asbestos> ReadTable(DataTable table) {
			List<Asbestos> list = new List<Asbestos>();
			foreach (DataRow row in table.Rows) list.Add(ReadDataRow(row));
			return list;
		}

		/// <summary>
		/// Returns null when no record has this code.
		/// </summary>
		public Asbestos Select(int asbestosHeaderCode, SQLServer server) {
			List<Asbestos> list = ReadTable(server.GetDataTable("select * from [Surveys - Asbestos - Header] where [AsbestosHeaderCode] = @code",
				new SqlParameter("@code", asbestosHeaderCode)));
			return list.Count == 0 ? null : list[0];
		}

		/// <summary>
		/// The record of the property with this sample ID; null when none.
		/// </summary>
		public Asbestos Select(int propertyCode, string sampleId, SQLServer server) {
			List<Asbestos> list = ReadTable(server.GetDataTable("select * from [Surveys - Asbestos - Header] where [PropertyCode] = @property and [SampleID] = @sample",
				new SqlParameter("@property", propertyCode), new SqlParameter("@sample", sampleId ?? string.Empty)));
			return list.Count == 0 ? null : list[0];
		}

		public List<Asbestos> SelectAllUnderProperty(int propertyCode, SQLServer server) {
			return ReadTable(server.GetDataTable("select * from [Surveys - Asbestos - Header] where [PropertyCode] = @property order by [SortOrder], [AsbestosHeaderCode]",
				new SqlParameter("@property", propertyCode)));
		}

		/// <summary>
		/// The properties written: every readable one except the key, which the database assigns.
		/// </summary>
		private List<PropertyInfo> Written() {
			List<PropertyInfo> list = new List<PropertyInfo>();
			foreach (PropertyInfo p in Properties) {
				if (p.CanRead && p.Name != "AsbestosHeaderCode" && p.GetIndexParameters().Length == 0) list.Add(p);
			}
			return list;
		}

		private SqlParameter[] Parameters(List<PropertyInfo> written, Asbestos asbestos) {
			SqlParameter[] parameters = new SqlParameter[written.Count + 1];
			for (int i = 0; i < written.Count; i++) {
				parameters[i] = new SqlParameter("@" + written[i].Name, written[i].GetValue(asbestos, null) ?? DBNull.Value);
			}
			parameters[written.Count] = new SqlParameter("@AsbestosHeaderCode", asbestos.AsbestosHeaderCode);
			return parameters;
		}

		/// <summary>
		/// Inserts the record and sets its AsbestosHeaderCode to the code the database gave it.
		/// </summary>
		public void Create(Asbestos asbestos, SQLServer server) {
			List<PropertyInfo> written = Written();
			List<string> names = new List<string>(), values = new List<string>();
			foreach (PropertyInfo p in written) {
				names.Add("[" + p.Name + "]");
				values.Add("@" + p.Name);
			}
			string sql = "insert into [Surveys - Asbestos - Header] (" + string.Join(", ", names) + ") values (" + string.Join(", ", values) + "); select @@IDENTITY;";
			try {
				asbestos.AsbestosHeaderCode = ConvertAdapter.ToInt32(server.ExecuteScalar(sql, Parameters(written, asbestos)));
			} catch (Exception E) {
				throw new DataAccessException(sql, E);
			}
		}

		public void Update(Asbestos asbestos, SQLServer server) {
			List<PropertyInfo> written = Written();
			List<string> sets = new List<string>();
			foreach (PropertyInfo p in written) sets.Add("[" + p.Name + "] = @" + p.Name);
			string sql = "update [Surveys - Asbestos - Header] set " + string.Join(", ", sets) + " where [AsbestosHeaderCode] = @AsbestosHeaderCode";
			try {
				server.Execute(sql, Parameters(written, asbestos));
			} catch (Exception E) {
				throw new DataAccessException(sql, E);
			}
		}

		/// <summary>
		/// Deletes the record and its events.
		/// </summary>
		public void Delete(int asbestosHeaderCode, SQLServer server) {
			string sql = "delete from [Surveys - Asbestos - Data] where [AsbestosHeaderCode] = @code; delete from [Surveys - Asbestos - Header] where [AsbestosHeaderCode] = @code";
			try {
				server.Execute(sql, new SqlParameter("@code", asbestosHeaderCode));
			} catch (Exception E) {
				throw new DataAccessException(sql, E);
			}
		}

		public void RemovePhotoLink(int asbestosHeaderCode, SQLServer server) {
			server.Execute("update [Surveys - Asbestos - Header] set [PhotographFilename] = '' where [AsbestosHeaderCode] = @code",
				new SqlParameter("@code", asbestosHeaderCode));
		}

		public void RemovePlanLink(int asbestosHeaderCode, SQLServer server) {
			server.Execute("update [Surveys - Asbestos - Header] set [DrawingFilename] = '' where [AsbestosHeaderCode] = @code",
				new SqlParameter("@code", asbestosHeaderCode));
		}

		#endregion

		#region Summary and property

		/// <summary>
		/// The code of the property's summary row; null when it has none.
		/// </summary>
		public int? GetAsbestosSummaryCode(int propertyCode, SQLServer server) {
			object code = server.ExecuteScalar("select top 1 [AsbestosSummaryCode] from [Surveys - Asbestos - Summary] where [PropertyCode] = @property",
				new SqlParameter("@property", propertyCode));
			if (code == null || code == DBNull.Value) return null;
			return ConvertAdapter.ToInt32(code);
		}

		/// <summary>
		/// Adds a summary row with no comments for the property and returns its code.
		/// </summary>
		public int CreateEmptyAsbestosSummary(int propertyCode, SQLServer server) {
			return ConvertAdapter.ToInt32(server.ExecuteScalar("insert into [Surveys - Asbestos - Summary] ([PropertyCode], [Comments]) values (@property, ''); select @@IDENTITY;",
				new SqlParameter("@property", propertyCode)));
		}

		public string GetUprn(int propertyCode, SQLServer server) {
			return ConvertAdapter.ToString(server.ExecuteScalar("select [UPRN] from [Surveys - Properties] where [PropertyCode] = @property",
				new SqlParameter("@property", propertyCode)));
		}

		#endregion

		#region Lookups

		/// <summary>
		/// One item per row: the text from the first column, the value from the second.
		/// </summary>
		private List<ListItem> ListOf(SQLServer server, string sql, params SqlParameter[] parameters) {
			List<ListItem> list = new List<ListItem>();
			foreach (DataRow row in server.GetDataTable(sql, parameters).Rows) {
				list.Add(new ListItem(ConvertAdapter.ToString(row[0]), ConvertAdapter.ToString(row[1])));
			}
			return list;
		}

		private List<ListItem> DescriptionList(string table, SQLServer server) {
			return ListOf(server, "select [Description], [Description] from [" + table + "] order by [Order]");
		}

		public List<ListItem> GetLocation1List(SQLServer server) { return DescriptionList("Lookup - Asbestos - Location1", server); }
		public List<ListItem> GetLocation2List(SQLServer server) { return DescriptionList("Lookup - Asbestos - Location2", server); }
		public List<ListItem> GetElementList(SQLServer server) { return DescriptionList("Lookup - Asbestos - Element", server); }

		public List<ListItem> GetActionList(SQLServer server) {
			return ListOf(server, "select [Description], [Active] from [Lookup - Asbestos - Action] order by [Order]");
		}

		/// <summary>
		/// The units the product types are costed in.
		/// </summary>
		public List<ListItem> GetUomList(SQLServer server) {
			return ListOf(server, "select distinct [UOM], [UOM] from [Lookup - Asbestos - Material] where [UOM] <> '' order by [UOM]");
		}

		public List<ListItem> GetSurveyorNameList(SQLServer server) {
			return ListOf(server, "select distinct [SurveyorName], [SurveyorName] from [Surveys - Asbestos - Header] where [SurveyorName] <> '' order by [SurveyorName]");
		}

		public List<ListItem> GetConsultantNameList(SQLServer server) {
			return ListOf(server, "select distinct [ConsultantName], [ConsultantName] from [Surveys - Asbestos - Header] where [ConsultantName] <> '' order by [ConsultantName]");
		}

		/// <summary>
		/// The choices of one material-assessment factor (NameOrder 1 product type, 2 extent of
		/// damage, 3 surface treatment, 4 asbestos type): the description with its score.
		/// </summary>
		private List<ListItem> MaterialList(int factor, SQLServer server) {
			return ListOf(server, "select [ShortDescription], [Score] from [Lookup - Asbestos - Material] where [NameOrder] = @factor order by [DescriptionOrder]",
				new SqlParameter("@factor", factor.ToString()));
		}

		public List<ListItem> GetMADescription1List(SQLServer server) { return MaterialList(1, server); }
		public List<ListItem> GetMADescription2List(SQLServer server) { return MaterialList(2, server); }
		public List<ListItem> GetMADescription3List(SQLServer server) { return MaterialList(3, server); }
		public List<ListItem> GetMADescription4List(SQLServer server) { return MaterialList(4, server); }

		/// <summary>
		/// The choices of the n-th priority-assessment sub-factor, counting the sub-factors in
		/// order of factor (NameOrder) then sub-factor (SubNameOrder): the description with its score.
		/// </summary>
		private List<ListItem> PriorityList(int subFactor, SQLServer server) {
			List<ListItem> list = new List<ListItem>();
			string current = null;
			int count = 0;
			foreach (DataRow row in server.GetDataTable("select [NameOrder], [SubNameOrder], [ShortDescription], [Score] from [Lookup - Asbestos - Priority] order by [NameOrder], [SubNameOrder], [DescriptionOrder]").Rows) {
				string key = ConvertAdapter.ToString(row["NameOrder"]) + "/" + ConvertAdapter.ToString(row["SubNameOrder"]);
				if (key != current) {
					current = key;
					count++;
				}
				if (count == subFactor) list.Add(new ListItem(ConvertAdapter.ToString(row["ShortDescription"]), ConvertAdapter.ToString(row["Score"])));
			}
			return list;
		}

		public List<ListItem> GetPADescription1List(SQLServer server) { return PriorityList(1, server); }
		public List<ListItem> GetPADescription2List(SQLServer server) { return PriorityList(2, server); }
		public List<ListItem> GetPADescription3List(SQLServer server) { return PriorityList(3, server); }
		public List<ListItem> GetPADescription4List(SQLServer server) { return PriorityList(4, server); }
		public List<ListItem> GetPADescription5List(SQLServer server) { return PriorityList(5, server); }
		public List<ListItem> GetPADescription6List(SQLServer server) { return PriorityList(6, server); }
		public List<ListItem> GetPADescription7List(SQLServer server) { return PriorityList(7, server); }
		public List<ListItem> GetPADescription8List(SQLServer server) { return PriorityList(8, server); }
		public List<ListItem> GetPADescription9List(SQLServer server) { return PriorityList(9, server); }

		/// <summary>
		/// The costs and unit of a product type; zero costs and no unit when it is not listed.
		/// </summary>
		public ProductDetails GetProductDetails(string productType, SQLServer server) {
			ProductDetails details = new ProductDetails();
			DataTable table = server.GetDataTable("select [MinimumCost], [MaximumCost], [UOM] from [Lookup - Asbestos - Material] where [NameOrder] = '1' and [ShortDescription] = @product",
				new SqlParameter("@product", productType ?? string.Empty));
			if (table.Rows.Count > 0) {
				details.MinimumCost = ConvertAdapter.ToDouble(table.Rows[0]["MinimumCost"]);
				details.MaximumCost = ConvertAdapter.ToDouble(table.Rows[0]["MaximumCost"]);
				details.Uom = ConvertAdapter.ToString(table.Rows[0]["UOM"]);
			} else {
				details.Uom = string.Empty;
			}
			return details;
		}

		#endregion
	}

	#endregion
}
