/*
 * Reads and writes saved report designs in the [Custom Reports] table. The list comes through the
 * server object's GetDataTable, while the single lookup, create, update and delete each use a
 * connection of their own built from the connection string. Command binds every design field as a
 * parameter, or none when given null, in which case the caller adds @CustomReportCode itself.
 * Failures are rethrown as DataAccessException with the SQL text.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Data access for saved custom reports ([Custom Reports]). Values go in as parameters, on a
	/// connection of their own to the server's database.
	/// </summary>
	public class CustomReportDesignDao
	{
		/// <summary>
		/// Shared by both selects, so DataRowToCustomReportDesign finds every column it reads.
		/// </summary>
		private const string Columns = "[CustomReportCode],[ReportType],[ReportName],[PreparedFor],[PreparedBy],[Purpose],[DateCreated],[DateLastRevised],[ReportDesignXml]";

		public CustomReportDesignDao(){}

		/// <summary>
		/// Maps one row selected with Columns; the two dates are read as nullable values.
		/// </summary>
		public CustomReportDesign DataRowToCustomReportDesign(DataRow myRow)
		{
			CustomReportDesign design = new CustomReportDesign();
			design.CustomReportCode = ConvertAdapter.ToInt32(myRow["CustomReportCode"]);
			design.ReportType = ConvertAdapter.ToString(myRow["ReportType"]);
			design.ReportName = ConvertAdapter.ToString(myRow["ReportName"]);
			design.PreparedFor = ConvertAdapter.ToString(myRow["PreparedFor"]);
			design.PreparedBy = ConvertAdapter.ToString(myRow["PreparedBy"]);
			design.Purpose = ConvertAdapter.ToString(myRow["Purpose"]);
			design.DateCreated = ConvertAdapter.ToNullableDateTime(myRow["DateCreated"]);
			design.DateLastRevised = ConvertAdapter.ToNullableDateTime(myRow["DateLastRevised"]);
			design.ReportDesignXml = ConvertAdapter.ToString(myRow["ReportDesignXml"]);
			return design;
		}

		private static SqlCommand Command(SqlConnection connection, string sql, CustomReportDesign design)
		{
			SqlCommand command = new SqlCommand(sql, connection);
			// A null design gives a command with no parameters, for the lookup and delete that
			// bind only the code.
			if (design != null)
			{
				command.Parameters.AddWithValue("@CustomReportCode", design.CustomReportCode);
				command.Parameters.AddWithValue("@ReportType", (object)design.ReportType ?? DBNull.Value);
				command.Parameters.AddWithValue("@ReportName", (object)design.ReportName ?? DBNull.Value);
				command.Parameters.AddWithValue("@PreparedFor", (object)design.PreparedFor ?? DBNull.Value);
				command.Parameters.AddWithValue("@PreparedBy", (object)design.PreparedBy ?? DBNull.Value);
				command.Parameters.AddWithValue("@Purpose", (object)design.Purpose ?? DBNull.Value);
				// A nullable date with no value boxes to null and so is sent as DBNull.
				command.Parameters.AddWithValue("@DateCreated", (object)design.DateCreated ?? DBNull.Value);
				command.Parameters.AddWithValue("@DateLastRevised", (object)design.DateLastRevised ?? DBNull.Value);
				command.Parameters.Add("@ReportDesignXml", SqlDbType.Text).Value = (object)design.ReportDesignXml ?? DBNull.Value;
			}
			return command;
		}

		/// <summary>Every saved report, ordered by name.</summary>
		public List<CustomReportDesign> SelectMultipleCustomReport(SQLServer server)
		{
			string csql = "select " + Columns + " from [Custom Reports] order by [ReportName];";
			try
			{
				DataTable fetchedData = server.GetDataTable(csql);
				List<CustomReportDesign> data = new List<CustomReportDesign>();
				foreach (DataRow row in fetchedData.Rows)
					data.Add(DataRowToCustomReportDesign(row));
				return data;
			}
			catch (Exception ex)
			{
				// Wraps any failure, a row mapping error included, with the SQL that was run.
				throw new DataAccessException(csql, ex);
			}
		}

		/// <summary>The saved report with this code, or null.</summary>
		public CustomReportDesign SelectCustomReport(int CustomReportCode)
		{
			string csql = "select " + Columns + " from [Custom Reports] where [CustomReportCode] = @CustomReportCode;";
			// Uses a server object of its own rather than a caller's; it and the connection are
			// both disposed on return.
			using (SQLServer server = Utilities.CreateSqlServer())
			using (SqlConnection connection = new SqlConnection(server.ConnectionString))
			{
				try
				{
					SqlCommand command = Command(connection, csql, null);
					command.Parameters.AddWithValue("@CustomReportCode", CustomReportCode);
					DataTable table = new DataTable();
					// Fill opens the closed connection itself and closes it again afterwards.
					new SqlDataAdapter(command).Fill(table);
					// No matching row gives null; otherwise the first row is mapped.
					return table.Rows.Count == 0 ? null : DataRowToCustomReportDesign(table.Rows[0]);
				}
				catch (Exception ex)
				{
					throw new DataAccessException(csql, ex);
				}
			}
		}

		/// <summary>Stores a new report and returns its code.</summary>
		public int CreateCustomReport(CustomReportDesign design, SQLServer server)
		{
			// The insert leaves the bound @CustomReportCode unused; scope_identity() returns the
			// code given to this row, cast to int.
			string csql = "insert into [Custom Reports] ([ReportType],[ReportName],[PreparedFor],[PreparedBy],[Purpose],[DateCreated],[DateLastRevised],[ReportDesignXml]) values (@ReportType, @ReportName, @PreparedFor, @PreparedBy, @Purpose, @DateCreated, @DateLastRevised, @ReportDesignXml); select cast(scope_identity() as int);";
			using (SqlConnection connection = new SqlConnection(server.ConnectionString))
			{
				try
				{
					connection.Open();
					return ConvertAdapter.ToInt32(Command(connection, csql, design).ExecuteScalar());
				}
				catch (Exception ex)
				{
					throw new DataAccessException(csql, ex);
				}
			}
		}

		public void UpdateCustomReport(CustomReportDesign design, SQLServer server)
		{
			// Overwrites every column, DateCreated included, with the design's values for the row
			// whose code matches; no match changes nothing.
			string csql = "update [Custom Reports] set [ReportType] = @ReportType, [ReportName] = @ReportName, [PreparedFor] = @PreparedFor, [PreparedBy] = @PreparedBy, [Purpose] = @Purpose, [DateCreated] = @DateCreated, [DateLastRevised] = @DateLastRevised, [ReportDesignXml] = @ReportDesignXml where [CustomReportCode] = @CustomReportCode;";
			using (SqlConnection connection = new SqlConnection(server.ConnectionString))
			{
				try
				{
					connection.Open();
					Command(connection, csql, design).ExecuteNonQuery();
				}
				catch (Exception ex)
				{
					throw new DataAccessException(csql, ex);
				}
			}
		}

		public void DeleteCustomReport(int CustomReportCode, SQLServer server)
		{
			string csql = "delete from [Custom Reports] where [CustomReportCode] = @CustomReportCode;";
			using (SqlConnection connection = new SqlConnection(server.ConnectionString))
			{
				try
				{
					connection.Open();
					// Only the code is bound, so callers need not build a design to delete.
					SqlCommand command = Command(connection, csql, null);
					command.Parameters.AddWithValue("@CustomReportCode", CustomReportCode);
					command.ExecuteNonQuery();
				}
				catch (Exception ex)
				{
					throw new DataAccessException(csql, ex);
				}
			}
		}
	}
}
